' Turns the NumPad decimal key into a comma character before the base text box handles it, only
' when the current culture's decimal separator is a comma; other messages pass through untouched.
Imports System.Threading
Public Class NumericTextBox
    Inherits TextBox

    Public Overrides Function PreProcessMessage(ByRef msg As System.Windows.Forms.Message) As Boolean


        ' Check for the NumPad decimal key.
        If (msg.Msg = &H102 AndAlso (msg.WParam.Equals(CType(Keys.Delete, IntPtr)) AndAlso msg.LParam.Equals(CType(&H530001, IntPtr)))) Then
            If Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator = "," Then
                msg.WParam = CType(44, IntPtr)
                msg.LParam = CType(&H330001, IntPtr)
            End If
        End If

        Return MyBase.PreProcessMessage(msg)
    End Function
End Class
