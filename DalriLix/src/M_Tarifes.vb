Module M_Tarifes
    ''' <summary>
    ''' Deletes the ATIPICAS entry keyed by all seven values. True when a row was deleted.
    ''' </summary>
    Friend Function Esborrar_Registre_Tarifa(CCLAVEC As String, CCODCLI As String, CCLAVEA As String, CREF As String, CCODDIV As String, CPROP1 As String, CPROP2 As String) As Boolean
        Dim cmd As Odbc.OdbcCommand = FPE.CreateCommand
        cmd.CommandText = "DELETE FROM ATIPICAS WHERE CCLAVEC = ? AND CCODCLI = ? AND CCLAVEA = ? AND CREF = ? AND CCODDIV = ? AND CPROP1 = ? AND CPROP2 = ?"
        ' ODBC parameters bind by position, in the order of the ? marks.
        cmd.Parameters.AddWithValue("CCLAVEC", CCLAVEC)
        cmd.Parameters.AddWithValue("CCODCLI", CCODCLI)
        cmd.Parameters.AddWithValue("CCLAVEA", CCLAVEA)
        cmd.Parameters.AddWithValue("CREF", CREF)
        cmd.Parameters.AddWithValue("CCODDIV", CCODDIV)
        cmd.Parameters.AddWithValue("CPROP1", CPROP1)
        cmd.Parameters.AddWithValue("CPROP2", CPROP2)
        Return cmd.ExecuteNonQuery() > 0
    End Function
End Module
