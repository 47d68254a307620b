<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Principal
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Principal))
        Me.M_Windows = New System.Windows.Forms.ToolStripMenuItem()
        Me.S1 = New System.Windows.Forms.ToolStripSeparator()
        Me.M_Empreses = New System.Windows.Forms.ToolStripMenuItem()
        Me.S2 = New System.Windows.Forms.ToolStripSeparator()
        Me.M_Sortir = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Ajuda = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Empresa = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Speech = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Principal = New System.Windows.Forms.MenuStrip()
        Me.M_Programari = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Articles = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Consultes = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Iva = New System.Windows.Forms.ToolStripMenuItem()
        Me.S3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TS = New System.Windows.Forms.ToolStrip()
        Me.TSB_Empreses = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Consultes = New System.Windows.Forms.ToolStripButton()
        Me.TSB_IVA = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Exit = New System.Windows.Forms.ToolStripButton()
        Me.M_Principal.SuspendLayout()
        Me.TS.SuspendLayout()
        Me.SuspendLayout()
        '
        'M_Windows
        '
        Me.M_Windows.Name = "M_Windows"
        Me.M_Windows.Size = New System.Drawing.Size(63, 20)
        Me.M_Windows.Text = "Finestres"
        '
        'S1
        '
        Me.S1.Name = "S1"
        Me.S1.Size = New System.Drawing.Size(169, 6)
        '
        'M_Empreses
        '
        Me.M_Empreses.Image = CType(resources.GetObject("M_Empreses.Image"), System.Drawing.Image)
        Me.M_Empreses.Name = "M_Empreses"
        Me.M_Empreses.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.M_Empreses.Size = New System.Drawing.Size(172, 22)
        Me.M_Empreses.Text = "Empreses"
        '
        'S2
        '
        Me.S2.Name = "S2"
        Me.S2.Size = New System.Drawing.Size(169, 6)
        '
        'M_Sortir
        '
        Me.M_Sortir.Image = CType(resources.GetObject("M_Sortir.Image"), System.Drawing.Image)
        Me.M_Sortir.Name = "M_Sortir"
        Me.M_Sortir.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.M_Sortir.Size = New System.Drawing.Size(172, 22)
        Me.M_Sortir.Text = "Sortir"
        '
        'M_Ajuda
        '
        Me.M_Ajuda.Name = "M_Ajuda"
        Me.M_Ajuda.Size = New System.Drawing.Size(47, 20)
        Me.M_Ajuda.Text = "Ajuda"
        '
        'M_Empresa
        '
        Me.M_Empresa.Image = CType(resources.GetObject("M_Empresa.Image"), System.Drawing.Image)
        Me.M_Empresa.Name = "M_Empresa"
        Me.M_Empresa.Size = New System.Drawing.Size(76, 20)
        Me.M_Empresa.Text = "Empresa"
        '
        'M_Speech
        '
        Me.M_Speech.Name = "M_Speech"
        Me.M_Speech.Size = New System.Drawing.Size(167, 22)
        Me.M_Speech.Text = "Texte a Veu"
        '
        'M_Principal
        '
        Me.M_Principal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M_Programari, Me.M_Windows, Me.M_Ajuda, Me.M_Empresa})
        Me.M_Principal.Location = New System.Drawing.Point(0, 0)
        Me.M_Principal.MdiWindowListItem = Me.M_Windows
        Me.M_Principal.Name = "M_Principal"
        Me.M_Principal.Size = New System.Drawing.Size(794, 24)
        Me.M_Principal.TabIndex = 0
        Me.M_Principal.Text = "Menú Principal"
        '
        'M_Programari
        '
        Me.M_Programari.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.S1, Me.M_Empreses, Me.S2, Me.M_Articles, Me.M_Consultes, Me.M_Iva, Me.S3, Me.M_Sortir})
        Me.M_Programari.Name = "M_Programari"
        Me.M_Programari.Size = New System.Drawing.Size(71, 20)
        Me.M_Programari.Text = "Programari"
        '
        'M_Articles
        '
        Me.M_Articles.Image = CType(resources.GetObject("M_Articles.Image"), System.Drawing.Image)
        Me.M_Articles.Name = "M_Articles"
        Me.M_Articles.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.M_Articles.Size = New System.Drawing.Size(172, 22)
        Me.M_Articles.Text = "Tarifa"
        Me.M_Articles.Visible = False
        '
        'M_Consultes
        '
        Me.M_Consultes.Image = CType(resources.GetObject("M_Consultes.Image"), System.Drawing.Image)
        Me.M_Consultes.Name = "M_Consultes"
        Me.M_Consultes.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.M_Consultes.Size = New System.Drawing.Size(172, 22)
        Me.M_Consultes.Text = "Consultes"
        Me.M_Consultes.Visible = False
        '
        'M_Iva
        '
        Me.M_Iva.Image = CType(resources.GetObject("M_Iva.Image"), System.Drawing.Image)
        Me.M_Iva.Name = "M_Iva"
        Me.M_Iva.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.M_Iva.Size = New System.Drawing.Size(172, 22)
        Me.M_Iva.Text = "Canvi d'IVA"
        Me.M_Iva.Visible = False
        '
        'S3
        '
        Me.S3.Name = "S3"
        Me.S3.Size = New System.Drawing.Size(169, 6)
        '
        'TS
        '
        Me.TS.BackColor = System.Drawing.Color.Silver
        Me.TS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.TS.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.TS.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSB_Empreses, Me.TSB_Consultes, Me.TSB_IVA, Me.TSB_Exit})
        Me.TS.Location = New System.Drawing.Point(0, 24)
        Me.TS.Name = "TS"
        Me.TS.Size = New System.Drawing.Size(794, 39)
        Me.TS.Stretch = True
        Me.TS.TabIndex = 2
        '
        'TSB_Empreses
        '
        Me.TSB_Empreses.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Empreses.Image = CType(resources.GetObject("TSB_Empreses.Image"), System.Drawing.Image)
        Me.TSB_Empreses.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Empreses.Name = "TSB_Empreses"
        Me.TSB_Empreses.Size = New System.Drawing.Size(36, 36)
        Me.TSB_Empreses.ToolTipText = "Empreses"
        '
        'TSB_Consultes
        '
        Me.TSB_Consultes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Consultes.Image = CType(resources.GetObject("TSB_Consultes.Image"), System.Drawing.Image)
        Me.TSB_Consultes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Consultes.Name = "TSB_Consultes"
        Me.TSB_Consultes.Size = New System.Drawing.Size(36, 36)
        Me.TSB_Consultes.ToolTipText = "Consultes"
        Me.TSB_Consultes.Visible = False
        '
        'TSB_IVA
        '
        Me.TSB_IVA.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_IVA.Image = CType(resources.GetObject("TSB_IVA.Image"), System.Drawing.Image)
        Me.TSB_IVA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_IVA.Name = "TSB_IVA"
        Me.TSB_IVA.Size = New System.Drawing.Size(36, 36)
        Me.TSB_IVA.Text = "Canvi d'IVA"
        Me.TSB_IVA.Visible = False
        '
        'TSB_Exit
        '
        Me.TSB_Exit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Exit.Image = CType(resources.GetObject("TSB_Exit.Image"), System.Drawing.Image)
        Me.TSB_Exit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TSB_Exit.Name = "TSB_Exit"
        Me.TSB_Exit.Size = New System.Drawing.Size(36, 36)
        Me.TSB_Exit.ToolTipText = "Sortir"
        '
        'F_Principal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = My.Resources.Resources.fondo1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(794, 575)
        Me.Controls.Add(Me.TS)
        Me.Controls.Add(Me.M_Principal)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.M_Principal
        Me.Name = "F_Principal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "DalriLix"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.M_Principal.ResumeLayout(False)
        Me.M_Principal.PerformLayout()
        Me.TS.ResumeLayout(False)
        Me.TS.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents M_Ajuda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Windows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Speech As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Sortir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Empreses As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents S1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents S2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents M_Empresa As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Principal As System.Windows.Forms.MenuStrip
    Friend WithEvents M_Programari As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_Articles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents S3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents M_Consultes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS As System.Windows.Forms.ToolStrip
    Friend WithEvents TSB_Consultes As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_Exit As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_Empreses As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_IVA As System.Windows.Forms.ToolStripButton
    Friend WithEvents M_Iva As System.Windows.Forms.ToolStripMenuItem

End Class
