<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Help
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
        Me.L_VERSIO = New System.Windows.Forms.Label()
        Me.B_ACTIVACIO = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'L_VERSIO
        '
        Me.L_VERSIO.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold)
        Me.L_VERSIO.Location = New System.Drawing.Point(12, 20)
        Me.L_VERSIO.Name = "L_VERSIO"
        Me.L_VERSIO.Size = New System.Drawing.Size(260, 24)
        Me.L_VERSIO.TabIndex = 0
        '
        'B_ACTIVACIO
        '
        Me.B_ACTIVACIO.Location = New System.Drawing.Point(12, 60)
        Me.B_ACTIVACIO.Name = "B_ACTIVACIO"
        Me.B_ACTIVACIO.Size = New System.Drawing.Size(100, 30)
        Me.B_ACTIVACIO.TabIndex = 1
        Me.B_ACTIVACIO.Text = "Activació"
        Me.B_ACTIVACIO.UseVisualStyleBackColor = True
        '
        'F_Help
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(290, 110)
        Me.Controls.Add(Me.L_VERSIO)
        Me.Controls.Add(Me.B_ACTIVACIO)
        Me.Name = "F_Help"
        Me.Text = "Ajuda"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents L_VERSIO As System.Windows.Forms.Label
    Friend WithEvents B_ACTIVACIO As System.Windows.Forms.Button
End Class
