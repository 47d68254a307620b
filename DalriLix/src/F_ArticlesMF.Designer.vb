<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_ArticlesMF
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
        Dim L_CODIGO As System.Windows.Forms.Label
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim Label2 As System.Windows.Forms.Label
        Dim Label1 As System.Windows.Forms.Label
        Dim Label3 As System.Windows.Forms.Label
        Dim Label4 As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_ArticlesMF))
        Dim DefaultGridFilterFactory2 As GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory = New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory()
        Me.B_Sortir = New System.Windows.Forms.Button()
        Me.TT = New System.Windows.Forms.ToolTip(Me.components)
        Me.B_Refrescar = New System.Windows.Forms.Button()
        Me.B_Actualitzar = New System.Windows.Forms.Button()
        Me.B_Afegir = New System.Windows.Forms.Button()
        Me.B_Esborrar = New System.Windows.Forms.Button()
        Me.B_Imprimir = New System.Windows.Forms.Button()
        Me.CMB_Filtre = New System.Windows.Forms.ComboBox()
        Me.L_Filtre = New System.Windows.Forms.Label()
        Me.TXTN_PORC = New System.Windows.Forms.TextBox()
        Me.CMB_GRUP = New MelviTor.ComboAutoComplete()
        Me.G_ArtM = New MelviTor.NumericDataGridView()
        Me._extender = New GridViewExtensions.DataGridFilterExtender(Me.components)
        Me.MyPrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.DT_Inici = New MelviTor.DateTimePickerBC()
        Me.DT_Fi = New MelviTor.DateTimePickerBC()
        Me.CMB_FAMILIA = New MelviTor.ComboAutoComplete()
        L_CODIGO = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        Label1 = New System.Windows.Forms.Label()
        Label3 = New System.Windows.Forms.Label()
        Label4 = New System.Windows.Forms.Label()
        CType(Me.G_ArtM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._extender, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'L_CODIGO
        '
        L_CODIGO.Location = New System.Drawing.Point(5, 43)
        L_CODIGO.Name = "L_GRUP"
        L_CODIGO.Size = New System.Drawing.Size(72, 13)
        L_CODIGO.TabIndex = 70
        L_CODIGO.Text = "Grup Clients"
        L_CODIGO.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Label2.Location = New System.Drawing.Point(450, 12)
        Label2.Name = "L_INC"
        Label2.Size = New System.Drawing.Size(134, 13)
        Label2.TabIndex = 72
        Label2.Text = "Increment en Eur o en %"
        Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.TT.SetToolTip(Label2, "Per indicar un increment porcentual s'ha d'afegir el símbol %. En cas contrari ser" &
        "à un increment en euros.")
        '
        'Label1
        '
        Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Label1.Location = New System.Drawing.Point(509, 42)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(75, 13)
        Label1.TabIndex = 83
        Label1.Text = "Inici"
        Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Label3.Location = New System.Drawing.Point(540, 73)
        Label3.Name = "Label2"
        Label3.Size = New System.Drawing.Size(44, 13)
        Label3.TabIndex = 84
        Label3.Text = "Fi"
        Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Label4.Location = New System.Drawing.Point(5, 70)
        Label4.Name = "Label3"
        Label4.Size = New System.Drawing.Size(72, 13)
        Label4.TabIndex = 87
        Label4.Text = "Família"
        Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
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
        Me.TT.SetToolTip(Me.B_Refrescar, "Tornar a carregar els registres i descartar els canvis.")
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
        Me.TT.SetToolTip(Me.B_Actualitzar, "Aplicar increment al Nou Preu")
        Me.B_Actualitzar.UseVisualStyleBackColor = True
        '
        'B_Afegir
        '
        Me.B_Afegir.Image = CType(resources.GetObject("B_Afegir.Image"), System.Drawing.Image)
        Me.B_Afegir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Afegir.Location = New System.Drawing.Point(298, 12)
        Me.B_Afegir.Name = "B_Afegir"
        Me.B_Afegir.Size = New System.Drawing.Size(55, 55)
        Me.B_Afegir.TabIndex = 75
        Me.B_Afegir.TabStop = False
        Me.B_Afegir.Text = "Afegir"
        Me.B_Afegir.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_Afegir, "Afegir a la Tarifa articles que no hi son.")
        Me.B_Afegir.UseVisualStyleBackColor = True
        '
        'B_Esborrar
        '
        Me.B_Esborrar.Image = CType(resources.GetObject("B_Esborrar.Image"), System.Drawing.Image)
        Me.B_Esborrar.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Esborrar.Location = New System.Drawing.Point(359, 12)
        Me.B_Esborrar.Name = "B_Esborrar"
        Me.B_Esborrar.Size = New System.Drawing.Size(55, 55)
        Me.B_Esborrar.TabIndex = 77
        Me.B_Esborrar.TabStop = False
        Me.B_Esborrar.Text = "Eliminar"
        Me.B_Esborrar.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.TT.SetToolTip(Me.B_Esborrar, "Eliminar Registre Actiu")
        Me.B_Esborrar.UseVisualStyleBackColor = True
        '
        'B_Imprimir
        '
        Me.B_Imprimir.Image = CType(resources.GetObject("B_Imprimir.Image"), System.Drawing.Image)
        Me.B_Imprimir.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.B_Imprimir.Location = New System.Drawing.Point(422, 12)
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
        'TXTN_PORC
        '
        Me.TXTN_PORC.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TXTN_PORC.Location = New System.Drawing.Point(590, 8)
        Me.TXTN_PORC.MaxLength = 50
        Me.TXTN_PORC.Name = "TXTN_PORC"
        Me.TXTN_PORC.Size = New System.Drawing.Size(104, 20)
        Me.TXTN_PORC.TabIndex = 2
        Me.TXTN_PORC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CMB_GRUP
        '
        Me.CMB_GRUP.FormattingEnabled = True
        Me.CMB_GRUP.Location = New System.Drawing.Point(83, 39)
        Me.CMB_GRUP.Name = "CMB_GRUP"
        Me.CMB_GRUP.Size = New System.Drawing.Size(196, 21)
        Me.CMB_GRUP.TabIndex = 1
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
        '
        '_extender
        '
        Me._extender.AutoAdjustGridPosition = True
        Me._extender.DataGridView = Me.G_ArtM
        Me._extender.FilterBoxPosition = GridViewExtensions.FilterPosition.Off
        DefaultGridFilterFactory2.CreateDistinctGridFilters = False
        DefaultGridFilterFactory2.DefaultGridFilterType = GetType(GridViewExtensions.GridFilters.TextGridFilter)
        DefaultGridFilterFactory2.DefaultShowDateInBetweenOperator = False
        DefaultGridFilterFactory2.DefaultShowNumericInBetweenOperator = False
        DefaultGridFilterFactory2.HandleEnumerationTypes = True
        DefaultGridFilterFactory2.MaximumDistinctValues = 20
        Me._extender.FilterFactory = DefaultGridFilterFactory2
        Me._extender.FilterTextVisible = False
        '
        'DT_Inici
        '
        Me.DT_Inici.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DT_Inici.CustomFormat = ""
        Me.DT_Inici.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DT_Inici.Location = New System.Drawing.Point(590, 40)
        Me.DT_Inici.Name = "DT_Inici"
        Me.DT_Inici.ShowCheckBox = True
        Me.DT_Inici.Size = New System.Drawing.Size(104, 20)
        Me.DT_Inici.TabIndex = 3
        '
        'DT_Fi
        '
        Me.DT_Fi.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DT_Fi.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DT_Fi.Location = New System.Drawing.Point(590, 69)
        Me.DT_Fi.Name = "DT_Fi"
        Me.DT_Fi.ShowCheckBox = True
        Me.DT_Fi.Size = New System.Drawing.Size(104, 20)
        Me.DT_Fi.TabIndex = 4
        '
        'CMB_FAMILIA
        '
        Me.CMB_FAMILIA.FormattingEnabled = True
        Me.CMB_FAMILIA.Location = New System.Drawing.Point(83, 66)
        Me.CMB_FAMILIA.Name = "CMB_FAMILIA"
        Me.CMB_FAMILIA.Size = New System.Drawing.Size(196, 21)
        Me.CMB_FAMILIA.TabIndex = 86
        '
        'F_ArticlesMF
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(899, 534)
        Me.Controls.Add(Label4)
        Me.Controls.Add(Me.CMB_FAMILIA)
        Me.Controls.Add(Label3)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Me.DT_Fi)
        Me.Controls.Add(Me.DT_Inici)
        Me.Controls.Add(Me.B_Imprimir)
        Me.Controls.Add(Me.B_Esborrar)
        Me.Controls.Add(Me.B_Afegir)
        Me.Controls.Add(Me.B_Actualitzar)
        Me.Controls.Add(L_CODIGO)
        Me.Controls.Add(Me.TXTN_PORC)
        Me.Controls.Add(Me.B_Refrescar)
        Me.Controls.Add(Label2)
        Me.Controls.Add(Me.CMB_GRUP)
        Me.Controls.Add(Me.B_Sortir)
        Me.Controls.Add(Me.G_ArtM)
        Me.Controls.Add(Me.CMB_Filtre)
        Me.Controls.Add(Me.L_Filtre)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "F_ArticlesMF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tarifa"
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
    Friend WithEvents CMB_GRUP As MelviTor.ComboAutoComplete
    Friend WithEvents TXTN_PORC As System.Windows.Forms.TextBox
    Friend WithEvents B_Actualitzar As System.Windows.Forms.Button
    Friend WithEvents B_Afegir As System.Windows.Forms.Button
    Friend WithEvents B_Esborrar As System.Windows.Forms.Button
    Friend WithEvents B_Imprimir As System.Windows.Forms.Button
    Friend WithEvents MyPrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents DT_Inici As MelviTor.DateTimePickerBC
    Friend WithEvents DT_Fi As MelviTor.DateTimePickerBC
    Friend WithEvents CMB_FAMILIA As MelviTor.ComboAutoComplete
End Class
