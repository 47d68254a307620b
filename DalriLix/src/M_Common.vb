Module M_Common
    ''' <summary>
    ''' Returns var2 when var is DBNull or Nothing, otherwise var itself. Both tests always run
    ''' because Or does not short-circuit.
    ''' </summary>
    Friend Function NZ(ByVal var As Object, ByVal var2 As Object) As Object
        If IsDBNull(var) Or var Is Nothing Then
            NZ = var2
        Else
            NZ = var
        End If
    End Function

    Friend Sub Posicio(DGV As DataGridView, registre As Integer)
        Try
            If registre > 0 Then
                DGV.CurrentCell = DGV.Rows(registre).Cells(1)
            End If
        Catch ex As Exception
            ' If the requested row index is out of range, the cursor goes to the last row instead,
            ' and an empty grid keeps none. Row 0 is never selected explicitly.
            If DGV.Rows.Count > 0 Then DGV.CurrentCell = DGV.Rows(DGV.Rows.Count - 1).Cells(1)
        End Try
    End Sub

    Friend Sub Check_Data(sender As Object, e As ConvertEventArgs)
        Try
            Date.Parse(e.Value)
        Catch ex As Exception
            ' An empty date mask that fails to parse is bound as DBNull instead of an invalid
            ' date.
            If e.Value.ToString = "  /  /" Then e.Value = DBNull.Value
        End Try
    End Sub
    ''' <summary>
    ''' The arrays are 1-based and index 0 is ignored. Returns the first row whose columns
    ''' 1..Columnes all match, or 0 when none does. With no columns the first row matches.
    ''' </summary>
    Friend Function Index_Valor_Matriu(Objecte_Original(,) As String, Objecte_Valors() As String, Columnes As Integer, Registres As Integer) As Integer
        Dim Valor As Boolean
        For Registre As Integer = 1 To Registres
            Valor = True
            For Columna As Integer = 1 To Columnes
                If Objecte_Original(Columna, Registre) = Objecte_Valors(Columna) Then
                    Valor = True
                Else
                    Valor = False
                    Exit For
                End If
            Next
            If Valor = True Then Return Registre
        Next Registre
        Return 0
    End Function
End Module
