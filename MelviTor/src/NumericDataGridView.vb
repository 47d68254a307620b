' A grid for numeric entry that turns the NumPad decimal key into a comma in cultures that use a
' comma separator, and makes Enter move down a row. Its column's template cell makes the grid host
' a NumericCellTextBox while editing. That text box passes its text through as the formatted value
' and marks the cell dirty on every change.
Imports System.Security.Permissions
Imports System.Threading

Public Class NumericDataGridView
    Inherits DataGridView


    Public Overrides Function PreProcessMessage(ByRef msg As System.Windows.Forms.Message) As Boolean


        ' Check for the NumPad decimal key.
        If (msg.Msg = &H102 AndAlso (msg.WParam.Equals(CType(Keys.Delete, IntPtr)) AndAlso msg.LParam.Equals(CType(&H530001, IntPtr)))) Then
            ' Only comma cultures are rewritten; elsewhere the message falls through unchanged to
            ' the base handling.
            If Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator = "," Then
                ' 44 is the character code of the comma, so the character message now carries ","
                ' in place of the key it came with.
                msg.WParam = CType(44, IntPtr)
                msg.LParam = CType(&H330001, IntPtr)
                ' The message is passed by reference and is already rewritten, so returning False
                ' leaves it unhandled here and it is dispatched on with the comma, skipping base
                ' preprocessing.
                Return False
            End If
        End If


        Return MyBase.PreProcessMessage(msg)
    End Function

    <UIPermission(SecurityAction.LinkDemand, Window:=UIPermissionWindow.AllWindows)> _
    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean

        ' Masking with KeyCode drops Shift, Ctrl and Alt, so Shift+Enter or Ctrl+Enter take this
        ' path too, while the full keyData still reaches ProcessDownKey.
        Dim key As Keys = (keyData And Keys.KeyCode)
        If (key = Keys.Enter) Then
            ' Moves the current cell one row down in place of the base grid's Enter handling.
            Return Me.ProcessDownKey(keyData)
        End If

        Return MyBase.ProcessDialogKey(keyData)
    End Function

    <SecurityPermission(SecurityAction.LinkDemand, Flags:=SecurityPermissionFlag.UnmanagedCode)> _
    Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean

        If (e.KeyCode = Keys.Enter) Then

            ' Enter moves down here too, as in ProcessDialogKey, instead of the base grid handling.
            Return Me.ProcessDownKey(e.KeyData)
        End If

        Return MyBase.ProcessDataGridViewKey(e)
    End Function


End Class

Public Class NumericDataGridViewTextBoxColumn
    Inherits DataGridViewColumn
    Public Sub New()
        ' New cells in this column are cloned from this template, so they all edit through
        ' NumericCellTextBox.
        MyBase.New(New NumericDataGridViewTextBoxCell())
    End Sub

End Class

Public Class NumericDataGridViewTextBoxCell
    Inherits DataGridViewTextBoxCell

    Public Overrides ReadOnly Property EditType() As Type
        Get
            ' The grid creates or reuses a control of this type when a cell enters edit mode.
            Return GetType(NumericCellTextBox)
        End Get
    End Property

    Public Overrides ReadOnly Property ValueType() As Type
        Get
            ' Values are kept as text, stored as typed with whatever separator the culture gives.
            Return GetType(String)
        End Get
    End Property
End Class

Public Class NumericCellTextBox
    Inherits NumericTextBox
    Implements IDataGridViewEditingControl

    Private _dataGridView As DataGridView
    Private _rowIndex As Integer
    ''' <summary>
    ''' Set on each text change and read back by the grid to decide whether the edit must be
    ''' committed.
    ''' </summary>
    Private _valueChanged As Boolean
    Public Sub ApplyCellStyleToEditingControl(ByVal dataGridViewCellStyle As System.Windows.Forms.DataGridViewCellStyle) Implements System.Windows.Forms.IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        BackColor = dataGridViewCellStyle.BackColor
        Font = dataGridViewCellStyle.Font
        ForeColor = dataGridViewCellStyle.ForeColor
    End Sub


  

    Public Property EditingControlDataGridView As System.Windows.Forms.DataGridView Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return _dataGridView
        End Get
        Set(ByVal value As System.Windows.Forms.DataGridView)
            _dataGridView = value
        End Set
    End Property

    Public Property EditingControlFormattedValue As Object Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Text
        End Get
        Set(ByVal value As Object)
            ' The formatted value is plain text both ways: written with ToString and read back
            ' unchanged from Text.
            Text = value.ToString
        End Set
    End Property

    Public Property EditingControlRowIndex As Integer Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return _rowIndex
        End Get
        Set(ByVal value As Integer)
            _rowIndex = value
        End Set
    End Property

    Public Property EditingControlValueChanged As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return _valueChanged
        End Get
        Set(ByVal value As Boolean)
            _valueChanged = value
        End Set
    End Property

    Public Function EditingControlWantsInputKey(ByVal keyData As System.Windows.Forms.Keys, ByVal dataGridViewWantsInputKey As Boolean) As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Claiming every key keeps arrows, Home and End inside the text box instead of letting the
        ' grid move between cells during editing.
        Return True
    End Function

    Public ReadOnly Property EditingPanelCursor As System.Windows.Forms.Cursor Implements System.Windows.Forms.IDataGridViewEditingControl.EditingPanelCursor
        Get
            Return Cursor
        End Get
    End Property

    Public Function GetEditingControlFormattedValue(ByVal context As System.Windows.Forms.DataGridViewDataErrorContexts) As Object Implements System.Windows.Forms.IDataGridViewEditingControl.GetEditingControlFormattedValue
        Return Text
    End Function

    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) Implements System.Windows.Forms.IDataGridViewEditingControl.PrepareEditingControlForEdit

    End Sub

    Public ReadOnly Property RepositionEditingControlOnValueChange As Boolean Implements System.Windows.Forms.IDataGridViewEditingControl.RepositionEditingControlOnValueChange
        Get
            Return False
        End Get
    End Property

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
        ' Flags the edit and tells the grid the current cell is dirty; _dataGridView must already
        ' be assigned, since it is used unchecked.
        _valueChanged = True
        _dataGridView.NotifyCurrentCellDirty(True)
    End Sub

End Class
