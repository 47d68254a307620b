<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_ArticlesIvaMF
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_ArticlesIvaMF))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DefaultGridFilterFactory1 As GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory = New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory()
        Me.B_Sortir = New System.Windows.Forms.Button()
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.B_Refrescar = New System.Windows.Forms.Button()
        Me.B_Actualitzar = New System.Windows.Forms.Button()
        Me.B_Imprimir = New System.Windows.Forms.Button()
        Me.CMB_Filtre = New System.Windows.Forms.ComboBox()
        Me.L_Filtre = New System.Windows.Forms.Label()
        Me.CMB_IVA_ORI = New MelviTor.ComboAutoComplete()
        Me.G_ArtM = New MelviTor.NumericDataGridView()
        Me._extender = New GridViewExtensions.DataGridFilterExtender(Me.components)
        Me.MyPrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.CMB_IVA_DEST = New MelviTor.ComboAutoComplete()
        Me.CHK_MANTENIR_PVP = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Dim L_IVA_ORI As System.Windows.Forms.Label
        L_IVA_ORI = New System.Windows.Forms.Label()
        Dim L_IVA_DEST As System.Windows.Forms.Label
        L_IVA_DEST = New System.Windows.Forms.Label()
        CType(Me.G_ArtM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._extender, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'L_IVA_ORI
        '
        L_IVA_ORI.Location = New System.Drawing.Point(5, 51)
        L_IVA_ORI.Name = "L_IVA_ORI"
        L_IVA_ORI.Size = New System.Drawing.Size(72, 13)
        L_IVA_ORI.TabIndex = 70
        L_IVA_ORI.Text = "IVA Original"
        L_IVA_ORI.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'L_IVA_DEST
        '
        L_IVA_DEST.Location = New System.Drawing.Point(309, 52)
        L_IVA_DEST.Name = "L_IVA_DEST"
        L_IVA_DEST.Size = New System.Drawing.Size(72, 13)
        L_IVA_DEST.TabIndex = 87
        L_IVA_DEST.Text = "IVA Final"
        L_IVA_DEST.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'B_Sortir
        '
        Me.B_Sortir.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Sortir.Image = CType(resources.GetObject("B_Sortir.Image"), System.Drawing.Image)
        Me.B_Sortir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Sortir.Location = New System.Drawing.Point(832, 12)
        Me.B_Sortir.Name = "B_Sortir"
        Me.B_Sortir.Size = New System.Drawing.Size(55, 55)
        Me.B_Sortir.TabIndex = 1
        Me.B_Sortir.TabStop = False
        Me.B_Sortir.Text = "Sortir"
        Me.B_Sortir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_Sortir, "Sortir i Actualitzar canvis")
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
        Me.B_Refrescar.Location = New System.Drawing.Point(710, 12)
        Me.B_Refrescar.Name = "B_Refrescar"
        Me.B_Refrescar.Size = New System.Drawing.Size(55, 55)
        Me.B_Refrescar.TabIndex = 2
        Me.B_Refrescar.TabStop = False
        Me.B_Refrescar.Text = "Carregar"
        Me.B_Refrescar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_Refrescar, "Tornar a carregar els registres i descarta els canvis.")
        Me.B_Refrescar.UseVisualStyleBackColor = True
        '
        'B_Actualitzar
        '
        Me.B_Actualitzar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.B_Actualitzar.Image = CType(resources.GetObject("B_Actualitzar.Image"), System.Drawing.Image)
        Me.B_Actualitzar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Actualitzar.Location = New System.Drawing.Point(771, 12)
        Me.B_Actualitzar.Name = "B_Actualitzar"
        Me.B_Actualitzar.Size = New System.Drawing.Size(55, 55)
        Me.B_Actualitzar.TabIndex = 73
        Me.B_Actualitzar.TabStop = False
        Me.B_Actualitzar.Text = "Aplicar"
        Me.B_Actualitzar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_Actualitzar, "Aplicar canvi d'IVA en pantalla")
        Me.B_Actualitzar.UseVisualStyleBackColor = True
        '
        'B_Imprimir
        '
        Me.B_Imprimir.Image = CType(resources.GetObject("B_Imprimir.Image"), System.Drawing.Image)
        Me.B_Imprimir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Imprimir.Location = New System.Drawing.Point(622, 12)
        Me.B_Imprimir.Name = "B_Imprimir"
        Me.B_Imprimir.Size = New System.Drawing.Size(55, 55)
        Me.B_Imprimir.TabIndex = 79
        Me.B_Imprimir.TabStop = False
        Me.B_Imprimir.Text = "Imprimir"
        Me.B_Imprimir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_Imprimir, "Imprimir Tarifa Actual")
        Me.B_Imprimir.UseVisualStyleBackColor = True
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
        'CMB_IVA_ORI
        '
        Me.CMB_IVA_ORI.FormattingEnabled = True
        Me.CMB_IVA_ORI.Location = New System.Drawing.Point(83, 47)
        Me.CMB_IVA_ORI.Name = "CMB_IVA_ORI"
        Me.CMB_IVA_ORI.Size = New System.Drawing.Size(196, 21)
        Me.CMB_IVA_ORI.TabIndex = 1
        '
        'G_ArtM
        '
        Me.G_ArtM.AllowUserToAddRows = False
        Me.G_ArtM.AllowUserToDeleteRows = False
        Me.G_ArtM.AllowUserToOrderColumns = True
        Me.G_ArtM.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.G_ArtM.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.G_ArtM.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.G_ArtM.Location = New System.Drawing.Point(12, 104)
        Me.G_ArtM.Name = "G_ArtM"
        Me.G_ArtM.ReadOnly = True
        Me.G_ArtM.Size = New System.Drawing.Size(875, 418)
        Me.G_ArtM.TabIndex = 0
        Me.G_ArtM.TabStop = False
        Me.TT.SetToolTip(Me.G_ArtM, "Doble Click sobre un registre, retorna els seus valors originals.")
        '
        '_extender
        '
        Me._extender.AutoAdjustGridPosition = True
        Me._extender.DataGridView = Me.G_ArtM
        Me._extender.FilterBoxPosition = GridViewExtensions.FilterPosition.Off
        DefaultGridFilterFactory1.CreateDistinctGridFilters = False
        DefaultGridFilterFactory1.DefaultGridFilterType = GetType(GridViewExtensions.GridFilters.TextGridFilter)
        DefaultGridFilterFactory1.DefaultShowDateInBetweenOperator = False
        DefaultGridFilterFactory1.DefaultShowNumericInBetweenOperator = False
        DefaultGridFilterFactory1.HandleEnumerationTypes = True
        DefaultGridFilterFactory1.MaximumDistinctValues = 20
        Me._extender.FilterFactory = DefaultGridFilterFactory1
        Me._extender.FilterTextVisible = False
        '
        'CMB_IVA_DEST
        '
        Me.CMB_IVA_DEST.FormattingEnabled = True
        Me.CMB_IVA_DEST.Location = New System.Drawing.Point(387, 48)
        Me.CMB_IVA_DEST.Name = "CMB_IVA_DEST"
        Me.CMB_IVA_DEST.Size = New System.Drawing.Size(196, 21)
        Me.CMB_IVA_DEST.TabIndex = 86
        '
        'CHK_MANTENIR_PVP
        '
        Me.CHK_MANTENIR_PVP.AutoSize = True
        Me.CHK_MANTENIR_PVP.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CHK_MANTENIR_PVP.Location = New System.Drawing.Point(329, 14)
        Me.CHK_MANTENIR_PVP.Name = "CHK_MANTENIR_PVP"
        Me.CHK_MANTENIR_PVP.Size = New System.Drawing.Size(121, 17)
        Me.CHK_MANTENIR_PVP.TabIndex = 89
        Me.CHK_MANTENIR_PVP.TabStop = False
        Me.CHK_MANTENIR_PVP.Text = "Mantenir PVP brut ?"
        Me.CHK_MANTENIR_PVP.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(328, 13)
        Me.Label1.TabIndex = 91
        Me.Label1.Text = "Fent doble Click sobre d'un registre, hi posa els seus valors originals."
        '
        'F_ArticlesIvaMF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(899, 534)
        Me.Controls.Add(Me.B_Actualitzar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.B_Imprimir)
        Me.Controls.Add(L_IVA_DEST)
        Me.Controls.Add(Me.CHK_MANTENIR_PVP)
        Me.Controls.Add(Me.CMB_IVA_DEST)
        Me.Controls.Add(Me.B_Refrescar)
        Me.Controls.Add(L_IVA_ORI)
        Me.Controls.Add(Me.CMB_IVA_ORI)
        Me.Controls.Add(Me.B_Sortir)
        Me.Controls.Add(Me.G_ArtM)
        Me.Controls.Add(Me.CMB_Filtre)
        Me.Controls.Add(Me.L_Filtre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "F_ArticlesIvaMF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Canvi d'IVA"
        CType(Me.G_ArtM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._extender, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents G_ArtM As MelviTor.NumericDataGridView
    Friend WithEvents B_Sortir As System.Windows.Forms.Button
    Friend WithEvents TT As System.Windows.Forms.ToolTip
    Friend WithEvents B_Refrescar As System.Windows.Forms.Button
    Friend WithEvents _extender As GridViewExtensions.DataGridFilterExtender
    Friend WithEvents CMB_Filtre As System.Windows.Forms.ComboBox
    Friend WithEvents L_Filtre As System.Windows.Forms.Label
    Friend WithEvents CMB_IVA_ORI As MelviTor.ComboAutoComplete
    Friend WithEvents B_Actualitzar As System.Windows.Forms.Button
    Friend WithEvents B_Imprimir As System.Windows.Forms.Button
    Friend WithEvents MyPrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents CMB_IVA_DEST As MelviTor.ComboAutoComplete
    Friend WithEvents CHK_MANTENIR_PVP As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
