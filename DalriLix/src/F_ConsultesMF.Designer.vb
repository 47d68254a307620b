<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_ConsultesMF
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_ConsultesMF))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DefaultGridFilterFactory1 As GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory = New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory()
        Dim L_CONSULTA As System.Windows.Forms.Label
        Dim L_Format As System.Windows.Forms.Label
        Me.B_Sortir = New System.Windows.Forms.Button()
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.B_Refrescar = New System.Windows.Forms.Button()
        Me.B_Imprimir = New System.Windows.Forms.Button()
        Me.B_Excel = New System.Windows.Forms.Button()
        Me.B_SAVE = New System.Windows.Forms.Button()
        Me.B_Recuperar = New System.Windows.Forms.Button()
        Me.B_Netejar = New System.Windows.Forms.Button()
        Me.CMB_Filtre = New System.Windows.Forms.ComboBox()
        Me.L_Filtre = New System.Windows.Forms.Label()
        Me.CMB_CONSULTA = New MelviTor.ComboAutoComplete()
        Me.G_ConsultesM = New MelviTor.NumericDataGridView()
        Me._extender = New GridViewExtensions.DataGridFilterExtender(Me.components)
        Me.MyPrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.CMB_FORMAT = New MelviTor.ComboAutoComplete()
        L_CONSULTA = New System.Windows.Forms.Label()
        L_Format = New System.Windows.Forms.Label()
        CType(Me.G_ConsultesM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._extender, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'L_CONSULTA
        '
        L_CONSULTA.Location = New System.Drawing.Point(5, 43)
        L_CONSULTA.Name = "L_CONSULTA"
        L_CONSULTA.Size = New System.Drawing.Size(72, 13)
        L_CONSULTA.TabIndex = 70
        L_CONSULTA.Text = "Consulta"
        L_CONSULTA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_Format
        '
        L_Format.Location = New System.Drawing.Point(5, 70)
        L_Format.Name = "L_Format"
        L_Format.Size = New System.Drawing.Size(72, 13)
        L_Format.TabIndex = 87
        L_Format.Text = "Format"
        L_Format.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'B_Sortir
        '
        Me.B_Sortir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Sortir.Image = CType(resources.GetObject("B_Sortir.Image"), System.Drawing.Image)
        Me.B_Sortir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Sortir.Location = New System.Drawing.Point(958, 12)
        Me.B_Sortir.Name = "B_Sortir"
        Me.B_Sortir.Size = New System.Drawing.Size(60, 60)
        Me.B_Sortir.TabIndex = 1
        Me.B_Sortir.TabStop = False
        Me.B_Sortir.Text = "Sortir"
        Me.B_Sortir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_Sortir, "Sortir.")
        Me.B_Sortir.UseVisualStyleBackColor = True
        '
        'TT
        '
        Me.TT.IsBalloon = True
        '
        'B_Refrescar
        '
        Me.B_Refrescar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Refrescar.Image = CType(resources.GetObject("B_Refrescar.Image"), System.Drawing.Image)
        Me.B_Refrescar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Refrescar.Location = New System.Drawing.Point(875, 12)
        Me.B_Refrescar.Name = "B_Refrescar"
        Me.B_Refrescar.Size = New System.Drawing.Size(60, 60)
        Me.B_Refrescar.TabIndex = 2
        Me.B_Refrescar.TabStop = False
        Me.B_Refrescar.Text = "Consulta"
        Me.B_Refrescar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_Refrescar, "Tornar a carregar els registres.")
        Me.B_Refrescar.UseVisualStyleBackColor = True
        '
        'B_Imprimir
        '
        Me.B_Imprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Imprimir.Image = CType(resources.GetObject("B_Imprimir.Image"), System.Drawing.Image)
        Me.B_Imprimir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Imprimir.Location = New System.Drawing.Point(743, 12)
        Me.B_Imprimir.Name = "B_Imprimir"
        Me.B_Imprimir.Size = New System.Drawing.Size(60, 60)
        Me.B_Imprimir.TabIndex = 79
        Me.B_Imprimir.TabStop = False
        Me.B_Imprimir.Text = "Imprimir"
        Me.B_Imprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_Imprimir, "Imprimir dades.")
        Me.B_Imprimir.UseVisualStyleBackColor = True
        '
        'B_Excel
        '
        Me.B_Excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Excel.Image = CType(resources.GetObject("B_Excel.Image"), System.Drawing.Image)
        Me.B_Excel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Excel.Location = New System.Drawing.Point(809, 12)
        Me.B_Excel.Name = "B_Excel"
        Me.B_Excel.Size = New System.Drawing.Size(60, 60)
        Me.B_Excel.TabIndex = 81
        Me.B_Excel.TabStop = False
        Me.B_Excel.Text = "Excel"
        Me.B_Excel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_Excel, "Passar dades a Excel.")
        Me.B_Excel.UseVisualStyleBackColor = True
        '
        'B_SAVE
        '
        Me.B_SAVE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_SAVE.Image = CType(resources.GetObject("B_SAVE.Image"), System.Drawing.Image)
        Me.B_SAVE.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_SAVE.Location = New System.Drawing.Point(591, 12)
        Me.B_SAVE.Name = "B_SAVE"
        Me.B_SAVE.Size = New System.Drawing.Size(60, 60)
        Me.B_SAVE.TabIndex = 83
        Me.B_SAVE.TabStop = False
        Me.B_SAVE.Text = "Salvar"
        Me.B_SAVE.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_SAVE, "Salvar dades")
        Me.B_SAVE.UseVisualStyleBackColor = True
        '
        'B_Recuperar
        '
        Me.B_Recuperar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Recuperar.Image = CType(resources.GetObject("B_Recuperar.Image"), System.Drawing.Image)
        Me.B_Recuperar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Recuperar.Location = New System.Drawing.Point(657, 12)
        Me.B_Recuperar.Name = "B_Recuperar"
        Me.B_Recuperar.Size = New System.Drawing.Size(60, 60)
        Me.B_Recuperar.TabIndex = 84
        Me.B_Recuperar.TabStop = False
        Me.B_Recuperar.Text = "Carregar"
        Me.B_Recuperar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_Recuperar, "Recuperar dades")
        Me.B_Recuperar.UseVisualStyleBackColor = True
        '
        'B_Netejar
        '
        Me.B_Netejar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Netejar.Image = CType(resources.GetObject("B_Netejar.Image"), System.Drawing.Image)
        Me.B_Netejar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Netejar.Location = New System.Drawing.Point(503, 12)
        Me.B_Netejar.Name = "B_Netejar"
        Me.B_Netejar.Size = New System.Drawing.Size(60, 60)
        Me.B_Netejar.TabIndex = 89
        Me.B_Netejar.TabStop = False
        Me.B_Netejar.Text = "Netejar"
        Me.B_Netejar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_Netejar, "Salvar dades")
        Me.B_Netejar.UseVisualStyleBackColor = True
        '
        'CMB_Filtre
        '
        Me.CMB_Filtre.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Filtre.FormattingEnabled = True
        Me.CMB_Filtre.Items.AddRange(New Object() {"And: Tots els criteris", "Or: Algun dels criteris", "Off: Desactivar filtre", "Reset: Netejar criteris"})
        Me.CMB_Filtre.Location = New System.Drawing.Point(83, 12)
        Me.CMB_Filtre.Name = "CMB_Filtre"
        Me.CMB_Filtre.Size = New System.Drawing.Size(196, 21)
        Me.CMB_Filtre.TabIndex = 0
        '
        'L_Filtre
        '
        Me.L_Filtre.AutoSize = True
        Me.L_Filtre.Location = New System.Drawing.Point(48, 15)
        Me.L_Filtre.Name = "L_Filtre"
        Me.L_Filtre.Size = New System.Drawing.Size(29, 13)
        Me.L_Filtre.TabIndex = 7
        Me.L_Filtre.Text = "Filtre"
        Me.L_Filtre.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CMB_CONSULTA
        '
        Me.CMB_CONSULTA.Location = New System.Drawing.Point(83, 39)
        Me.CMB_CONSULTA.Name = "CMB_CONSULTA"
        Me.CMB_CONSULTA.Size = New System.Drawing.Size(403, 21)
        Me.CMB_CONSULTA.TabIndex = 1
        '
        'G_ConsultesM
        '
        Me.G_ConsultesM.AllowUserToAddRows = False
        Me.G_ConsultesM.AllowUserToDeleteRows = False
        Me.G_ConsultesM.AllowUserToOrderColumns = True
        Me.G_ConsultesM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.G_ConsultesM.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.G_ConsultesM.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.G_ConsultesM.Location = New System.Drawing.Point(12, 104)
        Me.G_ConsultesM.Name = "G_ConsultesM"
        Me.G_ConsultesM.ReadOnly = True
        Me.G_ConsultesM.Size = New System.Drawing.Size(1006, 418)
        Me.G_ConsultesM.TabIndex = 0
        Me.G_ConsultesM.TabStop = False
        '
        '_extender
        '
        Me._extender.AutoAdjustGridPosition = True
        Me._extender.DataGridView = Me.G_ConsultesM
        Me._extender.FilterBoxPosition = GridViewExtensions.FilterPosition.Neither
        DefaultGridFilterFactory1.CreateDistinctGridFilters = False
        DefaultGridFilterFactory1.DefaultGridFilterType = GetType(GridViewExtensions.GridFilters.TextGridFilter)
        DefaultGridFilterFactory1.DefaultShowDateInBetweenOperator = False
        DefaultGridFilterFactory1.DefaultShowNumericInBetweenOperator = False
        DefaultGridFilterFactory1.HandleEnumerationTypes = True
        DefaultGridFilterFactory1.MaximumDistinctValues = 20
        Me._extender.FilterFactory = DefaultGridFilterFactory1
        Me._extender.FilterTextVisible = False
        '
        'CMB_FORMAT
        '
        Me.CMB_FORMAT.Location = New System.Drawing.Point(83, 66)
        Me.CMB_FORMAT.Name = "CMB_FORMAT"
        Me.CMB_FORMAT.Size = New System.Drawing.Size(403, 21)
        Me.CMB_FORMAT.TabIndex = 86
        '
        'F_ConsultesMF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1030, 534)
        Me.Controls.Add(Me.B_Netejar)
        Me.Controls.Add(L_Format)
        Me.Controls.Add(Me.CMB_FORMAT)
        Me.Controls.Add(Me.B_Recuperar)
        Me.Controls.Add(Me.B_SAVE)
        Me.Controls.Add(L_CONSULTA)
        Me.Controls.Add(Me.B_Excel)
        Me.Controls.Add(Me.B_Imprimir)
        Me.Controls.Add(Me.CMB_CONSULTA)
        Me.Controls.Add(Me.B_Refrescar)
        Me.Controls.Add(Me.B_Sortir)
        Me.Controls.Add(Me.G_ConsultesM)
        Me.Controls.Add(Me.CMB_Filtre)
        Me.Controls.Add(Me.L_Filtre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "F_ConsultesMF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consultes"
        CType(Me.G_ConsultesM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._extender, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents G_ConsultesM As MelviTor.NumericDataGridView
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents B_Refrescar As System.Windows.Forms.Button
    Friend WithEvents CMB_Filtre As System.Windows.Forms.ComboBox
    Friend WithEvents L_Filtre As System.Windows.Forms.Label
    Friend WithEvents CMB_CONSULTA As MelviTor.ComboAutoComplete
    Friend WithEvents B_Imprimir As System.Windows.Forms.Button
    Friend WithEvents MyPrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents B_Excel As System.Windows.Forms.Button
    Friend WithEvents B_SAVE As System.Windows.Forms.Button
    Friend WithEvents B_Recuperar As System.Windows.Forms.Button
    Friend WithEvents CMB_FORMAT As MelviTor.ComboAutoComplete
    Friend WithEvents B_Netejar As System.Windows.Forms.Button
    Friend WithEvents _extender As GridViewExtensions.DataGridFilterExtender

End Class
