Imports System.Data.Odbc
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs the program as it starts: F_Principal, the default instance, on one thread with a message
''' loop that every form of the tests lives on. Each test starts from the test data, company 01,
''' no screen open and no licence.
''' </summary>
Public Class Programa
    ''' <summary>
    ''' A control created on the forms' thread. Invoke through it runs code on that thread.
    ''' </summary>
    Private Shared Marshal As Control
    ''' <summary>
    ''' The timer on the forms' thread and the test thread both use this queue, so every access
    ''' locks it.
    ''' </summary>
    Private Shared ReadOnly Respostes As New Queue(Of String)
    ''' <summary>Caption and text of every message box and dialog answered.</summary>
    Public Shared ReadOnly Vistos As New List(Of String)

    ''' <summary>
    ''' xUnit builds this once as the collection fixture. Every test class in the "Programa"
    ''' collection shares the one thread and main window.
    ''' </summary>
    Public Sub New()
        ' The constructor waits on this event until Marshal has its handle; calling Invoke before
        ' then would fail.
        Dim Llest As New ManualResetEvent(False)
        Dim Fil As New Thread(Sub()
                                  Marshal = New Control
                                  Marshal.CreateControl()
                                  ' A modal dialog blocks the Ui call that opened it. The timer
                                  ' ticks inside that dialog's message loop and answers it every
                                  ' 100 ms.
                                  Dim Rellotge As New Windows.Forms.Timer With {.Interval = 100}
                                  AddHandler Rellotge.Tick, AddressOf Respondre
                                  Rellotge.Start()
                                  Llest.Set()
                                  ' Application.Run with no form keeps the message loop running
                                  ' for as long as the process lives.
                                  Application.Run()
                              End Sub)
        ' As a background thread, the loop does not keep the test process alive at the end.
        Fil.IsBackground = True
        ' Windows Forms and the common file dialogs need an STA thread.
        Fil.SetApartmentState(ApartmentState.STA)
        Fil.Start()
        Llest.WaitOne()
        M_Principal.RutaLocal = "c:\TalnovioDalriLix\"
        ' After the INI is read, the licence table is emptied and the data loaded before the main
        ' window is shown, so it opens on a known state.
        M_Principal.Llegir_Fitxer_INI()
        Executar(Llicencies(), "DELETE FROM ZALTAREX")
        CarregarDades()
        Ui(Sub() Global.DalriLix.My.MyProject.Forms.F_Principal.Show())
    End Sub

    Friend Shared ReadOnly Property Principal As F_Principal
        Get
            Return Global.DalriLix.My.MyProject.Forms.F_Principal
        End Get
    End Property

    ''' <summary>Runs the action on the forms' thread; an exception comes back to the test.</summary>
    Public Shared Sub Ui(Accio As Action)
        Dim Errada As Exception = Nothing
        ' Invoke waits for the action to finish. The exception is caught on the forms' thread and
        ' rethrown on the test thread, wrapped with the original as its inner exception.
        Marshal.Invoke(Sub()
                           Try
                               Accio()
                           Catch ex As Exception
                               Errada = ex
                           End Try
                       End Sub)
        If Errada IsNot Nothing Then Throw New TargetInvocationException(Errada)
    End Sub

    Public Shared Function Ui(Of T)(Funcio As Func(Of T)) As T
        Dim Resultat As T
        ' The result is assigned inside the closure. Invoke finishes before Resultat is returned.
        Ui(Sub() Resultat = Funcio())
        Return Resultat
    End Function

    ''' <summary>
    ''' The next dialogs get these answers in order: a button's text ("Yes", "No", "OK") or, for a
    ''' file dialog, the file's path.
    ''' </summary>
    Public Shared Sub Contestar(ParamArray Botons() As String)
        SyncLock Respostes
            ' Clearing first drops answers left over from earlier dialogs. Contestar() with no
            ' arguments just empties the queue.
            Respostes.Clear()
            For Each B As String In Botons
                Respostes.Enqueue(B)
            Next
        End SyncLock
    End Sub

    Private Shared Sub Respondre(sender As Object, e As EventArgs)
        ' OpenForms is copied to an array first, because answering a dialog closes it and changes
        ' the collection.
        For Each Dialeg As Form In Application.OpenForms.Cast(Of Form).ToArray()
            ' Non-modal or hidden forms are skipped. Forms tagged "contestat" are also skipped, so
            ' a dialog that is still closing is not answered twice.
            If Not Dialeg.Modal OrElse Not Dialeg.Visible OrElse Dialeg.Tag = "contestat" Then Continue For
            Dim Resposta As String
            SyncLock Respostes
                ' With no answer queued the dialog stays open, and the rest of this tick is
                ' skipped.
                If Respostes.Count = 0 Then Exit Sub
                Resposta = Respostes.Dequeue()
            End SyncLock
            Dialeg.Tag = "contestat"
            ' The dialog's text comes from a private "msgbox_text" field when its type has one,
            ' otherwise it is empty. It is recorded as "caption: text".
            Dim Camp = Dialeg.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Vistos.Add(Dialeg.Text & ": " & If(Camp Is Nothing, "", Camp.GetValue(Dialeg)))
            Dim Botons = Controls(Dialeg).OfType(Of Button)()
            ' An answer containing "/" is taken as a path. It goes into the topmost plain
            ' ComboBox, the file name box, and then Save or Open is clicked. Any other answer
            ' clicks the button whose text, without "&", equals it; First throws when there is
            ' none.
            If Resposta.Contains("/") Then
                Controls(Dialeg).OfType(Of ComboBox)().Where(Function(c) c.GetType() Is GetType(ComboBox)).OrderBy(Function(c) c.Top).First().Text = Resposta
                Botons.First(Function(b) b.Text = "Save" OrElse b.Text = "Open" OrElse b.Text = "&Open").PerformClick()
            Else
                Botons.First(Function(b) b.Text.Replace("&", "") = Resposta).PerformClick()
            End If
        Next
    End Sub

    Private Shared Function Controls(Pare As Control) As IEnumerable(Of Control)
        ' Returns every descendant depth-first, each parent before its own children.
        Return Pare.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    ''' <summary>Test data, company 01, no screen open, no licence and no answers left.</summary>
    Public Shared Sub Reiniciar()
        ' The forms are closed before the data is reloaded, so no screen is left showing old rows.
        Ui(Sub() Tancar_Forms())
        Contestar()
        Vistos.Clear()
        CarregarDades()
        ' Tests that need a licence overwrite this value with 19620328.
        M_Principal.AZ_5333883349634344 = 20120804
        Ui(Sub()
               ' The company path is set before the connection is closed and reopened, so the
               ' connection points at company 01's folder.
               Assignar_RutaEmpresa("01")
               Tancar_FPE()
               Obrir_FPE()
               M_Empreses.Assignar_Empresa("01")
           End Sub)
    End Sub

    Public Shared Function Dades(Empresa As String) As String
        ' Each company's tables live in a folder named "dbf" plus its code under RutaFP.
        Return ConexioFP & RutaFP & "dbf" & Empresa & "\"
    End Function

    Public Shared Function Llicencies() As String
        Return JaltaTor.NS_JaltaTor.C_JaltaTor.RutaACC("c:\cospivasp\dalrilix.ini")
    End Function

    Private Shared Sub CarregarDades()
        Dim Base As String = Nothing
        ' data.sql sits next to the test assembly. A "-- database: " line switches the target
        ' database and empties its tables, and every other non-blank line runs as one statement.
        For Each Linia As String In IO.File.ReadAllLines(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.sql"))
            If Linia.StartsWith("-- database: ") Then
                ' 13 is the length of "-- database: ", so Base gets the rest of the line.
                Base = Linia.Substring(13)
                Executar(ConexioFP & Base, "TRUNCATE EMPRESA, IVAS, FAMILIAS, GRUPCLI, ARTICULO, ATIPICAS")
            ElseIf Linia.Trim <> "" Then
                Executar(ConexioFP & Base, Linia)
            End If
        Next
    End Sub

    Public Shared Function Executar(Connexio As String, Sql As String, ParamArray Valors() As Object) As Object
        Using C As New OdbcConnection(Connexio)
            C.Open()
            Dim Cmd = C.CreateCommand()
            Cmd.CommandText = Sql
            For Each V In Valors
                ' ODBC parameters are positional "?" marks, so the names stay empty and the values
                ' must come in the order of the marks.
                Cmd.Parameters.AddWithValue("", V)
            Next
            ' Only SQL text starting with "SELECT" in capitals returns the first column of the
            ' first row. Anything else returns the count of affected rows.
            If Sql.StartsWith("SELECT") Then Return Cmd.ExecuteScalar()
            Return Cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>The open screen of this type, with its pending paints done.</summary>
    Public Shared Function Pantalla(Of T As Form)() As T
        Return Ui(Function()
                      Application.DoEvents()
                      ' DoEvents first handles pending messages such as the screen's opening and
                      ' painting. LastOrDefault gives the most recent MDI child of that type, or
                      ' Nothing.
                      Return Principal.MdiChildren.OfType(Of T)().LastOrDefault()
                  End Function)
    End Function

    ''' <summary>A shortcut key pressed on the main window.</summary>
    Public Shared Sub Drecera(Tecles As Keys)
        Ui(Sub()
               ' &H104 is WM_SYSKEYDOWN, the message for keys pressed with Alt. It carries only
               ' the key code, while ProcessCmdKey also receives the full keys with their
               ' modifiers.
               Dim Missatge = Message.Create(Principal.Handle, &H104, New IntPtr(Tecles And Keys.KeyCode), IntPtr.Zero)
               Principal.GetType().GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Principal, {Missatge, Tecles})
           End Sub)
    End Sub

    ''' <summary>Calls a private handler or method of the program.</summary>
    Public Shared Function Cridar(Objecte As Object, Nom As String, ParamArray Arguments() As Object) As Object
        ' The method is looked up by name on the object's runtime type, public or not. Its return
        ' value comes back, and exceptions pass through Ui.
        Return Ui(Function() Objecte.GetType().GetMethod(Nom, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Objecte, Arguments))
    End Function
End Class

''' <summary>
''' Every class tagged "Programa" shares this fixture. xUnit runs one collection's tests one at a
''' time, which the shared thread, data and queue depend on.
''' </summary>
<CollectionDefinition("Programa")>
Public Class ProgramaCollection
    Implements ICollectionFixture(Of Programa)
End Class
