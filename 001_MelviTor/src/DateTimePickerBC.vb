''' <summary>
''' A DateTimePicker that paints its BackColor, so the focus colours of the forms show on it too.
''' </summary>
Public Class DateTimePickerBC
    Inherits DateTimePicker

    Private _backColor As Color = SystemColors.Window

    <System.ComponentModel.Browsable(True)> _
    Public Overrides Property BackColor() As Color
        Get
            Return _backColor
        End Get
        Set(ByVal value As Color)
            _backColor = value
            MyBase.BackColor = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        Using Pinzell As New SolidBrush(_backColor)
            e.Graphics.FillRectangle(Pinzell, ClientRectangle)
        End Using
    End Sub
End Class
