''' <summary>Ajuda, Activació and the licence routines, against the refusing licence service.</summary>
<Collection("Programa")>
Public Class LlicenciaTests
    ' Gracia reads the rows of its own application code.
    Private Const Aplicacio As String = "<APPLICATION_CODE>"

    Public Sub New()
        Programa.Reiniciar()
        ' The local licence table is emptied so that rows from an earlier test cannot change what
        ' Gracia reads or the attempt count.
        Programa.Executar(Programa.Llicencies(), "DELETE FROM ZALTAREX")
    End Sub

    Private Shared Function Gracia() As String()
        ' Gracia returns the stored licence row as an array of strings. The tests read it by
        ' position.
        Return New JaltaTor.NS_JaltaTor.C_JaltaTor().Gracia()
    End Function

    <Fact>
    Public Sub ActivatingWithTheRefusingServiceStoresNothing()
        Programa.Ui(Sub() Programa.Principal.M_Ajuda.PerformClick())
        Dim Ajuda = Programa.Pantalla(Of F_Help)()
        ' The help screen shows the program's name and version.
        Assert.Equal("DalriLix 1.06", Programa.Ui(Function() Ajuda.L_VERSIO.Text))
        Programa.Ui(Sub() Ajuda.B_ACTIVACIO.PerformClick())
        Dim A = Programa.Pantalla(Of F_Activacio)()
        ' The activation screen keeps the screen it was opened from and shows the machine ID as
        ' its product key.
        Assert.Same(Ajuda, A.VincDe)
        Assert.Equal(M_Principal.MachineID, Programa.Ui(Function() A.TXT_PRODUCT_KEY.Text))
        Assert.NotEqual("", M_Principal.MachineID)

        ' With the refusing service, B_REST fills in neither the licence nor the grace date.
        Programa.Ui(Sub() A.B_REST.PerformClick())
        Assert.Equal("", Programa.Ui(Function() A.TXT_LICENSE.Text))
        Assert.Equal("", Programa.Ui(Function() A.TXT_GRACE.Text))

        ' Activating closes both screens. It stores no row and leaves the licence value as
        ' Reiniciar set it.
        Programa.Ui(Sub() A.B_ACTIVACIO.PerformClick())
        Assert.True(A.IsDisposed)
        Assert.True(Ajuda.IsDisposed)
        Assert.Equal(0L, CLng(Programa.Executar(Programa.Llicencies(), "SELECT COUNT(*) FROM ZALTAREX")))
        Assert.Equal(20120804L, M_Principal.AZ_5333883349634344)
    End Sub

    <Fact>
    Public Sub ARowRegisteredLocallyIsReadBackByGracia()
        ' A row written with Registrar_en_Local is read back by Gracia. Positions 1, 3, 5 and 6
        ' hold the equipment ID, the licence, the date and the flag that were registered.
        M_Llicencia.Registrar_en_Local(Aplicacio, "L-1", "31/12/2099", Today, True)
        Dim Info = Gracia()
        Assert.Equal(M_Principal.EquipId, Info(1))
        Assert.Equal("L-1", Info(3))
        Assert.Equal(Today, CDate(Info(5)))
        Assert.True(CBool(Info(6)))
        Assert.Equal("0", Info(8))
    End Sub

    <Fact>
    Public Sub TheGraceDaysCountFromTheStoresDateToTheGraceDate()
        ' Gracia_loc is shared state, so its value is saved here and restored in Finally for the
        ' other tests.
        Dim Abans = M_Principal.Gracia_loc
        Try
            M_Principal.Gracia_loc = Today.AddDays(10).ToShortDateString()
            ' ValidarLlicencia counts days from Data_Server, which it sets to today, to the grace
            ' date: +10 ahead, -5 behind, and 0 when the text "-" is not a date.
            Assert.Equal(10L, M_Llicencia.ValidarLlicencia())
            Assert.Equal(Today, M_Principal.Data_Server)
            M_Principal.Gracia_loc = Today.AddDays(-5).ToShortDateString()
            Assert.Equal(-5L, M_Llicencia.ValidarLlicencia())
            M_Principal.Gracia_loc = "-"
            Assert.Equal(0L, M_Llicencia.ValidarLlicencia())
        Finally
            M_Principal.Gracia_loc = Abans
        End Try
    End Sub

    <Fact>
    Public Sub TheServiceIsAskedAgainOnANewDayOrAfterAFailedCheck()
        M_Principal.Data_Server = Today
        M_Principal.Consulta_loc = Today.AddDays(-1)
        M_Principal.Resultat_loc = True
        ' CalConnectar is True when the last check was before Data_Server, or when the last check
        ' failed. A successful check made on the same day gives False.
        Assert.True(M_Llicencia.CalConnectar())
        M_Principal.Consulta_loc = Today
        Assert.False(M_Llicencia.CalConnectar())
        M_Principal.Resultat_loc = False
        Assert.True(M_Llicencia.CalConnectar())
    End Sub

    <Fact>
    Public Sub AFailedUpdateCountsAnAttempt()
        M_Llicencia.Registrar_en_Local(Aplicacio, "L-1", "", Today, False)
        ' An update against the refusing service raises INTENTS on the stored row to 1 and leaves
        ' the licence value unchanged.
        M_Llicencia.Connectar_Actualitzar()
        Assert.Equal(1, CInt(Programa.Executar(Programa.Llicencies(), "SELECT INTENTS FROM ZALTAREX")))
        Assert.Equal(20120804L, M_Principal.AZ_5333883349634344)
    End Sub
End Class
