' Gives every form the same keyboard and focus behaviour. Carregar_Form is called once per form:
' it wires focus highlighting on editable controls, Enter-as-Tab on combo boxes and Teclat on the
' form's KeyPress, then asks the form, through IForms, to apply its permissions. Teclat turns
' Enter into Tab or Down and Escape into undo, and filters typing in controls named TXTN*. The
' remaining helpers resize grids, close secondary forms and refresh a form through IForms.
Imports MelviTor

Module M_Forms
    ''' <summary>
    ''' Highlights the focused control in pale violet red and, for text-like controls, selects the
    ''' whole content so typing replaces it; Control_LostFocus undoes the colour.
    ''' </summary>
    Friend Sub Control_GotFocus(sender As Object, e As EventArgs)
        Dim t_Control As TextBox = Nothing
        Dim c_Control As ComboBox = Nothing
        Dim ch_Control As CheckBox = Nothing
        Dim m_Control As MaskedTextBox = Nothing
        Dim d_Control As DateTimePickerBC = Nothing

        If TypeOf sender Is TextBox Then
            t_Control = CType(sender, TextBox)
            With t_Control
                .SelectAll()
                .BackColor = Color.PaleVioletRed
            End With
        ElseIf TypeOf sender Is MaskedTextBox Then
            m_Control = CType(sender, MaskedTextBox)
            With m_Control
                .SelectAll()
                .BackColor = Color.PaleVioletRed
            End With
        ElseIf TypeOf sender Is ComboBox Then
            c_Control = CType(sender, ComboBox)
            With c_Control
                .SelectAll()
                .BackColor = Color.PaleVioletRed
            End With
        ElseIf TypeOf sender Is CheckBox Then
            ch_Control = CType(sender, CheckBox)
            With ch_Control
                .ForeColor = Color.PaleVioletRed
            End With
        ElseIf TypeOf sender Is DateTimePickerBC Then
            d_Control = CType(sender, DateTimePickerBC)
            With d_Control
                .BackColor = Color.PaleVioletRed
            End With
        End If
    End Sub
    ''' <summary>
    ''' Resets to a fixed White or Black rather than restoring the previous colour, so a control
    ''' given another colour loses it after its first focus.
    ''' </summary>
    Friend Sub Control_LostFocus(sender As Object, e As EventArgs)
        Dim Control As Control
        Control = CType(sender, Control)
        If TypeOf Control Is CheckBox Then
            Control.ForeColor = Color.Black
        Else
            Control.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' This is a form-level KeyPress handler, so it only receives keys typed in child controls when
    ''' the form's KeyPreview is on. Enter moves on unless the text box accepts returns, so
    ''' multiline boxes keep their new lines.
    ''' </summary>
    Friend Sub Teclat(SENDER As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim Control As Control
        Dim Control_Temp As TextBox
        Control = CType(SENDER, Form).ActiveControl
        If e.KeyChar.ToString = vbCr Then
            If TypeOf (Control) Is TextBox Then
                If Not CType(Control, TextBox).AcceptsReturn Then
                    SendKeys.Send("{TAB}")
                End If
            ElseIf TypeOf (Control) Is RichTextBox Then
            ElseIf TypeOf (Control) Is DataGridView Then
                ' In a grid, Enter moves to the row below.
                SendKeys.Send("{DOWN}")
            ElseIf TypeOf (Control) Is DateTimePicker Then
                SendKeys.Send("{TAB}")
            End If
        ElseIf e.KeyChar.ToString = Chr(27) Then
            ' Escape undoes the last edit of a text box.
            If TypeOf Control Is TextBox Then CType(Control, TextBox).Undo()
        End If
        ' Controls named TXTN* are treated as numeric text boxes and must be TextBox for the cast.
        ' Enter and Escape were handled above, and control characters such as Backspace pass
        ' through this filter.
        If Control.Name Like "TXTN*" Then
            Control_Temp = CType(Control, TextBox)
            ' Comprova que sigui un digit o un punt
            If IsNumeric(e.KeyChar) And e.KeyChar <> "-" Then
                ' A digit is kept only if the text with it appended is still numeric; the check
                ' always appends at the end, whatever the caret position.
                e.Handled = Not IsNumeric(Control_Temp.Text & e.KeyChar)
            ElseIf e.KeyChar = "," Then
                ' A comma is allowed when it replaces a selected comma, or when appending it keeps
                ' the text numeric.
                If Not (Control_Temp.SelectedText = "," Or IsNumeric(Control_Temp.Text & e.KeyChar)) Then e.Handled = True
            ElseIf e.KeyChar = "-" Then
                ' A minus sign is accepted only at position 0 and only once: typing "-" before
                ' "12" gives "-12", while a second "-" is rejected.
                If Not Control_Temp.SelectionStart = 0 Or Left(Control_Temp.Text, 1) = "-" Then e.Handled = True
            ElseIf e.KeyChar = "%" Then
                ' A percent sign is accepted only at the end and only once: with text "12%",
                ' another "%" is rejected.
                If Right(Control_Temp.Text, 1) = "%" Or Not Control_Temp.SelectionStart = Len(Control_Temp.Text) Then e.Handled = True
            ElseIf Not Char.IsControl(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Attached to the KeyDown of combo boxes in Carregar_Form, so Enter leaves a combo box.
    ''' </summary>
    Friend Sub TeclatCombo(SENDER As Object, e As System.Windows.Forms.KeyEventArgs)
        If e.KeyData = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    ''' <summary>
    ''' e is taken as Object so the same handler can serve both KeyDown and KeyPress. Enter queues
    ''' Up then Tab, stepping back to the row just left and on to its next cell.
    ''' </summary>
    Friend Sub TeclatGrid(sender As Object, e As Object)
        If TypeOf e Is KeyEventArgs Then
            If CType(e, KeyEventArgs).KeyData = Keys.Enter Then
                SendKeys.Send("{UP}")
                SendKeys.Send("{TAB}")
            End If
        ElseIf TypeOf e Is KeyPressEventArgs Then
            If CType(e, KeyPressEventArgs).KeyChar.ToString = vbCr Then
                SendKeys.Send("{UP}")
                SendKeys.Send("{TAB}")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only direct children of the form and direct children of tab pages are wired. Controls inside
    ''' panels, group boxes or nested tab controls get no handlers. Calling this twice on the same
    ''' form attaches every handler twice.
    ''' </summary>
    Friend Sub Carregar_Form(i_form As Form, O_TT As ToolTip)
        For Each Control As Control In i_form.Controls
            If TypeOf Control Is TextBox Or TypeOf Control Is ComboBox Or TypeOf Control Is CheckBox Or TypeOf Control Is MaskedTextBox Or TypeOf Control Is DateTimePickerBC Then
                AddHandler Control.GotFocus, AddressOf Control_GotFocus
                AddHandler Control.LostFocus, AddressOf Control_LostFocus
            End If
            If TypeOf Control Is ComboBox Then
                AddHandler Control.KeyDown, AddressOf TeclatCombo
            End If
            If TypeOf Control Is TabControl Then
                Dim Tab As TabControl = CType(Control, TabControl)
                For Each Pagina As TabPage In Tab.TabPages
                    For Each Control2 As Control In Pagina.Controls
                        If TypeOf Control2 Is TextBox Or TypeOf Control2 Is ComboBox Or TypeOf Control2 Is CheckBox Or TypeOf Control2 Is MaskedTextBox Or TypeOf Control2 Is DateTimePickerBC Then
                            AddHandler Control2.GotFocus, AddressOf Control_GotFocus
                            AddHandler Control2.LostFocus, AddressOf Control_LostFocus
                        End If
                        If TypeOf Control2 Is ComboBox Then
                            AddHandler Control2.KeyDown, AddressOf TeclatCombo
                        End If
                    Next
                Next
            End If
        Next
        AddHandler i_form.KeyPress, AddressOf Teclat
        ' The form must implement IForms, otherwise this conversion throws.
        Dim iForm As IForms = i_form
        iForm.AplicarPermisos()
    End Sub
    ''' <summary>
    ''' Sizes each grid placed directly on the form to fill it with symmetric side space: with form
    ''' width 800, Margin.Left 3 and Left 12, the width is 800 - 6 - 24 = 770.
    ''' </summary>
    Friend Sub Form_Resize(sender As Object, e As EventArgs)
        For Each cControl As Control In CType(sender, Form).Controls
            If TypeOf cControl Is DataGridView Then
                With CType(cControl, DataGridView)
                    .Width = CType(sender, Form).Width - (.Margin.Left * 2) - (.Left * 2)
                    ' Height subtracts Top once and Left three times: form height 600, Margin.Top
                    ' 3, Top 50 and Left 12 give 600 - 6 - 50 - 36 = 508.
                    .Height = CType(sender, Form).Height - (.Margin.Top * 2) - .Top - (.Left * 3)
                End With
            End If
        Next
    End Sub
    ''' <summary>
    ''' Closes the form at index 1 of the open-forms list until only one form is left, relying on
    ''' each Close removing that form from the list. A form named F_PRINCIPAL, in any letter case,
    ''' is not closed.
    ''' </summary>
    Friend Sub Tancar_Forms()
        Dim FORM_N As Form
        While My.Application.OpenForms.Count > 1
            FORM_N = My.Application.OpenForms.Item(1)
            If FORM_N.Name.ToUpper <> "F_PRINCIPAL" Then FORM_N.Close()
        End While
    End Sub
    ''' <summary>
    ''' sender must implement IForms; the form's own Refrescar decides how its data is reloaded.
    ''' </summary>
    Friend Sub Form_Requery(sender As Object)
        Dim iForms As IForms
        iForms = CType(sender, IForms)
        iForms.Refrescar()
    End Sub
End Module
