Imports JaltaTor.NS_JaltaTor

Module M_Llicencia
    ''' <summary>
    ''' Days of grace left: from Data_Server, the licence service's date or, when the service gives
    ''' none, the licence store's, to the grace date in Gracia_loc. A grace that is not a date gives 0.
    ''' </summary>
    Friend Function ValidarLlicencia() As Long
        Dim JG As I_JaltaTor = New C_JaltaTor
        Dim DataServei As String = JG.Get_DataServer()
        If IsDate(DataServei) Then
            Data_Server = CDate(DataServei)
        Else
            Data_Server = JG.DataServer()
        End If
        If Not IsDate(Gracia_loc) Then Return 0
        Return DateDiff(DateInterval.Day, Data_Server.Date, CDate(Gracia_loc).Date)
    End Function

    ''' <summary>
    ''' The service is asked again once a day, and after every failed check.
    ''' </summary>
    Friend Function CalConnectar() As Boolean
        Return Consulta_loc.Date < Data_Server.Date Or Not Resultat_loc
    End Function

    ''' <summary>
    ''' Asks the licence service as F_Activacio's Carregar does. A licence and grace in the answer
    ''' are stored and validated; otherwise the failed attempt is counted in the store.
    ''' </summary>
    Friend Sub Connectar_Actualitzar()
        Dim JG As I_JaltaTor = New C_JaltaTor
        Dim R As Object() = JG.Llicencia_Actualitzar(ProductId, NZ(Llicencia_loc, "-"), MachineID, EquipId, NZ(Gracia_loc, "-"))
        If R IsNot Nothing AndAlso Len(NZ(R(2), "")) > 0 AndAlso Len(NZ(R(6), "")) > 0 Then
            Registrar_en_Local(ProductId, R(2), R(6), Data_Server, True)
            Llicencia_loc = R(2)
            Gracia_loc = R(6)
            Dies_Gracia = ValidarLlicencia()
            AZ_5333883349634344 = IIf(Dies_Gracia > 0, 19620328, 20120804)
        Else
            JG.IncrementarIntents()
        End If
    End Sub

    ''' <summary>
    ''' Adds this machine's row to the licence store. Gracia keeps the newest row per machine.
    ''' </summary>
    Friend Sub Registrar_en_Local(codi_aplicacio As String, llicencia As String, gracia As String, consulta As Date, resultat As Boolean)
        C_JaltaTor.ObrirAcc()
        Try
            Dim CMD = C_JaltaTor.CG.CreateCommand
            CMD.CommandText = "INSERT INTO ZALTAREX (CODI_APLICACIO, EQUIP, LLICENCIA, ESTAT, CONSULTA, RESULTAT, LLICENCIA_ACCEPTADA, INTENTS) VALUES (?, ?, ?, ?, ?, ?, ?, 0)"
            CMD.Parameters.AddWithValue("@CODI_APLICACIO", codi_aplicacio)
            CMD.Parameters.AddWithValue("@EQUIP", EquipId)
            CMD.Parameters.AddWithValue("@LLICENCIA", llicencia)
            CMD.Parameters.AddWithValue("@ESTAT", gracia)
            CMD.Parameters.AddWithValue("@CONSULTA", consulta)
            CMD.Parameters.AddWithValue("@RESULTAT", resultat)
            CMD.Parameters.AddWithValue("@LLICENCIA_ACCEPTADA", resultat)
            CMD.ExecuteNonQuery()
        Finally
            C_JaltaTor.TancarAcc()
        End Try
    End Sub
End Module
