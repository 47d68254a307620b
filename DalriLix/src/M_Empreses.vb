''' <summary>
''' Looks up a company name by code through the shared FPG connection, which must already be open,
''' and makes that company current by storing its code and name globally and showing both on the
''' main form.
''' </summary>
Module M_Empreses
    Friend Function Descripcio_Empresa(codi As String) As String
        Dim sql As String = "SELECT CNOMBRE FROM EMPRESA WHERE CODEMP = ?"
        Dim cmd As Odbc.OdbcCommand
        Dim resultat As String
        cmd = FPG.CreateCommand
        cmd.CommandText = sql
        cmd.Parameters.AddWithValue("CODEMP", codi)
        Dim dr As Odbc.OdbcDataReader = cmd.ExecuteReader
        If dr.Read Then
            resultat = Trim(dr("CNOMBRE"))
        Else
            ' An unknown code gives "-".
            resultat = "-"
        End If
        dr.Close()
        dr = Nothing
        Return resultat
    End Function
    Friend Sub Assignar_Empresa(codi As String)
        EmpresaFP = codi
        EmpresaFP_Desc = Descripcio_Empresa(EmpresaFP)
        F_Principal.M_Empresa.Text = EmpresaFP & ": " & EmpresaFP_Desc
    End Sub
End Module
