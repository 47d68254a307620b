Module M_Principal
    'Constants generals del sistema

    Friend Const VERSIO As String = "DalriLix 1.06"
    Friend Const INI As String = "dalrilix.ini"
    Friend RutaFP As String
    Friend EmpresaFP As String
    Friend ConexioFP As String
    Friend EmpresaFP_Desc As String
    Friend RutaLocal As String
    Friend FPG As Odbc.OdbcConnection
    Friend FPE As Odbc.OdbcConnection
    Friend RutaGeneral As String
    Friend RutaEmpresa As String
    Friend TR As Odbc.OdbcTransaction
    Friend Rutina As String
    Friend Decimals As Short
    Friend Format_Preu As String


    'Protecció aplicació
    Friend Const ProductId As String = "5333883349634344"

    Friend EquipId As String
    Friend MachineID As String
    Friend Llicencia_calc As String
    Friend Llicencia_loc As String
    Friend Gracia_calc As String
    Friend Gracia_loc As String
    Friend Dies_Gracia As Long
    Friend Consulta_loc As Date
    Friend Resultat_loc As Boolean
    Friend Llicencia_Acceptada As Boolean
    Friend Intents_loc As Integer

    ' Paraules que es graven en el Registre.
    Friend MACaddress As String     ' MAC address
    Friend DriveSerial As String    ' Serial del disc dur
    Friend CPUId As String          ' Identificador del Processador Principal
    Friend Llicencia As String      ' Keycode
    Friend Modus_En_Linia As Boolean

    Friend AZ_5333883349634344 As Long  'Paraula Result
    Friend Data_Server As Date

    ''' <summary>
    ''' The ini file needs at least four lines: data path, company code, ODBC connection string
    ''' prefix and decimal count. LineInput throws if the file is shorter, and the file is closed
    ''' all the same. RutaLocal must end with a separator.
    ''' </summary>
    Friend Sub Llegir_Fitxer_INI()
        Dim Fitxer_Temp(4) As String
        Dim Contador_linia As Short
        FileOpen(1, RutaLocal & INI, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Try
            For Contador_linia = 1 To 4
                Fitxer_Temp(Contador_linia) = LineInput(1)
            Next
        Finally
            FileClose(1)
        End Try
        RutaFP = Fitxer_Temp(1)
        EmpresaFP = Fitxer_Temp(2)
        ConexioFP = Fitxer_Temp(3)
        Decimals = CShort(Fitxer_Temp(4))
        ' RutaFP must end with a separator. Example: "C:\app\" gives "C:\app\dbf\" here, and
        ' company "01" gives "C:\app\dbf01\".
        RutaGeneral = RutaFP & "dbf\"
        Format_Preu = "#,##0"
        ' Example: Decimals 2 gives "#,##0.00". Zero or negative values keep "#,##0".
        If Decimals > 0 Then
            Format_Preu &= "." & StrDup(Decimals, "0")
        End If
    End Sub
    Friend Sub Assignar_RutaEmpresa(Empresa As String)
        RutaEmpresa = RutaFP & "dbf" & Empresa & "\"
    End Sub

    Friend Sub Obrir_FPG()
        FPG = New Odbc.OdbcConnection
        ' The folder path is appended directly, so ConexioFP must end exactly where the data path
        ' belongs.
        FPG.ConnectionString = ConexioFP & RutaGeneral
        FPG.Open()
    End Sub
    Friend Sub Obrir_FPE()
        FPE = New Odbc.OdbcConnection
        FPE.ConnectionString = ConexioFP & RutaEmpresa
        FPE.Open()
    End Sub
    Friend Sub Tancar_FPG()
        ' The disposed object stays assigned, so Obrir_FPG must run again before the connection is
        ' reused.
        If FPG Is Nothing = False Then
            FPG.Close()
            FPG.Dispose()
        End If
    End Sub

    Friend Sub Tancar_FPE()
        If FPE Is Nothing = False Then
            FPE.Close()
            FPE.Dispose()
        End If
    End Sub

    Public Function DataSqlVFP(ByVal DATA As String) As String
        ' A single space or the zero date 30/12/1899 gives the empty VFP date {}. CDate parses
        ' with the current culture, so this day-first literal assumes a day-first locale.
        If DATA = Space(1) Then Return "{}"
        If CDate(DATA) = CDate("30/12/1899") Then Return "{}"
        Dim ANY As String
        Dim MES As String
        Dim DIA As String
        ' Extrau el  dia mes i any de la data 
        With CDate(DATA)
            ANY = .Year
            MES = .Month
            DIA = .Day
        End With
        ' No zero padding: day 5 of month 3 gives "DATE(year,3,5)".
        Return "DATE(" & ANY & "," & MES & "," & DIA & ")"
    End Function

    Private Function FormulariObert(ByVal formulari As Form) As Boolean

        For Each myForm As Form In My.Application.OpenForms
            If myForm Is formulari Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Always writes month first between # signs, whatever the current culture.
    ''' </summary>
    Public Function DataSql(ByVal DATA As Date) As String
        ' Extrau el  dia mes i any de la data 
        Dim ANY As String = DATA.Year
        Dim MES As String = DATA.Month
        Dim DIA As String = DATA.Day
        'Retorna mes dia any entre coixinets
        Return "#" & MES & "/" & DIA & "/" & ANY & "#"
    End Function
End Module
