''' <summary>
''' A ComboBox that completes what the user types to the first list item starting with it, selects
''' that item and leaves the completed part selected, so typing on replaces it.
''' </summary>
Public Class ComboAutoComplete
    Inherits ComboBox

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        MyBase.OnKeyPress(e)
        ' Control keys (Backspace, Enter, Escape) keep their usual behaviour.
        If e.Handled OrElse Char.IsControl(e.KeyChar) Then Exit Sub

        Dim Escrit As String = Text.Substring(0, SelectionStart) & e.KeyChar
        Dim Index As Integer = FindString(Escrit)
        If Index >= 0 Then
            SelectedIndex = Index
            Text = GetItemText(Items(Index))
            SelectionStart = Escrit.Length
            SelectionLength = Text.Length - Escrit.Length
            e.Handled = True
        End If
    End Sub
End Class
