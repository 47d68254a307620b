''' <summary>
''' A DateTimePicker that paints its BackColor behind the date, so the focus colours of the forms
''' show on it too.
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

    ''' <summary>
    ''' The base draws the box and its drop-down button; the date and the check box are drawn again
    ''' here on the BackColor, leaving the button and the border as they are.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim Area As New Rectangle(2, 2, Width - SystemInformation.VerticalScrollBarWidth - 4, Height - 4)
        Using Fons As New SolidBrush(_backColor)
            e.Graphics.FillRectangle(Fons, Area)
        End Using
        If ShowCheckBox Then
            ControlPaint.DrawCheckBox(e.Graphics, New Rectangle(Area.X + 1, (Height - 13) \ 2, 13, 13), If(Checked, ButtonState.Checked, ButtonState.Normal))
            Area = New Rectangle(Area.X + 16, Area.Y, Area.Width - 16, Area.Height)
        End If
        Dim Lletra As Color = If(Enabled AndAlso (Checked OrElse Not ShowCheckBox), ForeColor, SystemColors.GrayText)
        TextRenderer.DrawText(e.Graphics, Text, Font, Area, Lletra, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
    End Sub
End Class
