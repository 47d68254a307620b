''' <summary>
''' Lists the companies of EMPRESA; choosing one (double click or Enter) opens its data and shows it
''' in the menu.
''' </summary>
Public Class F_EmpresaSel
    Implements M_Interfaces.IForms

    Private DT_Empreses As New DataTable

    Private Sub F_EmpresaSel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Carregar_Form(Me, Nothing)
        Refrescar()
    End Sub

    Private Sub F_EmpresaSel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Finalitzar()
    End Sub

    Private Sub Seleccionar()
        If G_Empreses.CurrentRow Is Nothing Then Exit Sub
        Dim Codi As String = Trim(G_Empreses.CurrentRow.Cells("CODEMP").Value.ToString)
        Assignar_RutaEmpresa(Codi)
        Tancar_FPE()
        Obrir_FPE()
        M_Empreses.Assignar_Empresa(Codi)
        Me.Close()
    End Sub

    Private Sub G_Empreses_DoubleClick(sender As Object, e As EventArgs) Handles G_Empreses.DoubleClick
        ' The grid goes on handling the double click after this, so the form closes afterwards.
        BeginInvoke(New MethodInvoker(AddressOf Seleccionar))
    End Sub

    Private Sub G_Empreses_KeyDown(sender As Object, e As KeyEventArgs) Handles G_Empreses.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Seleccionar()
        End If
    End Sub

    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
    End Sub

    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        DT_Empreses.Dispose()
        Me.Dispose()
    End Sub

    Public Sub Guardar(Registre As DataRow) Implements M_Interfaces.IForms.Guardar
    End Sub

    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        Dim DA As New Odbc.OdbcDataAdapter("SELECT CODEMP, CNOMBRE FROM EMPRESA ORDER BY CODEMP", FPG)
        DT_Empreses.Clear()
        DA.Fill(DT_Empreses)
        G_Empreses.DataSource = DT_Empreses
    End Sub
End Class
