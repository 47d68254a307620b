<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_EmpresaSel
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.G_Empreses = New System.Windows.Forms.DataGridView()
        CType(Me.G_Empreses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'G_Empreses
        '
        Me.G_Empreses.AllowUserToAddRows = False
        Me.G_Empreses.AllowUserToDeleteRows = False
        Me.G_Empreses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.G_Empreses.MultiSelect = False
        Me.G_Empreses.Name = "G_Empreses"
        Me.G_Empreses.ReadOnly = True
        Me.G_Empreses.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.G_Empreses.TabIndex = 0
        '
        'F_EmpresaSel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 260)
        Me.Controls.Add(Me.G_Empreses)
        Me.Name = "F_EmpresaSel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Empreses"
        CType(Me.G_Empreses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents G_Empreses As System.Windows.Forms.DataGridView
End Class
