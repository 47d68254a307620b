' Lets the user pick an original VAT rate, load the articles that carry it, choose a destination
' rate, preview the recalculated prices and then write the rate change back to the ARTICULO table.
' An ODBC query fills DT_ArtM with each price twice: the stored value and a _NOU copy. The grid
' shows both through BS_ArtM. Changing the destination rate or the keep-price box rewrites the
' _NOU cells of every row, and row painting marks each _NOU cell that differs in light green. On
' exit those green marks decide whether an update is offered; if it goes ahead, rows with a new
' rate are written in one transaction and the form closes in every case.
Imports MelviTor
Imports M_Interfaces
Imports System.Data
Imports System.Data.Odbc
Imports System.Drawing.Printing
Imports M_Principal

Public Class F_ArticlesIvaMF
    Implements IForms

    ''' <summary>
    ''' Adapter, table and binding source for the article rows. DT_ArtM is the single store that the
    ''' grid edits, the painter compares and the exit handler writes from.
    ''' </summary>
    Private DA_ArtM As New OdbcDataAdapter
    Private DT_ArtM As New DataTable
    Private BS_ArtM As New BindingSource
    ''' <summary>
    ''' The origin and destination combos each get their own copy of the rate list from the same
    ''' query, so selecting in one does not move the other through a shared binding.
    ''' </summary>
    Private DA_IvaOri As New OdbcDataAdapter
    Private DT_IvaOri As New DataTable
    Private DA_IvaDest As New OdbcDataAdapter
    Private DT_IvaDest As New DataTable
    ''' <summary>
    ''' Filter factory handed to the grid's filter extender, with the between operators enabled for
    ''' dates and numbers.
    ''' </summary>
    Friend FF As New GridViewExtensions.GridFilterFactories.DefaultGridFilterFactory
    ''' <summary>
    ''' Built anew in SetupThePrinting for every print, so the title picks up the current origin
    ''' rate text.
    ''' </summary>
    Friend Impressora As MelviTor.DataGridViewPrinter
    ''' <summary>
    ''' Origin percentage, parsed from the origin combo's display text whenever that text is
    ''' numeric.
    ''' </summary>
    Private PorcIvaAbans As Double
    ''' <summary>
    ''' Destination percentage used by every price recalculation, taken from the destination combo's
    ''' display text, which must convert to Double.
    ''' </summary>
    Private PorcIvaDespres As Double

#Region "Esdeveniments del Formulari"

    ''' <summary>
    ''' Releases the data objects when the form closes, by any path including the exit button.
    ''' </summary>
    Private Sub F_ArticlesIvaMF_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Finalitzar()
    End Sub

    ''' <summary>
    ''' Builds the rate lists before the grid columns, then sets the filter combo to its off entry.
    ''' </summary>
    Private Sub F_ArticlesIvaMF_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Parent.Cursor = Cursors.WaitCursor

        ' Shared form set-up from the main module, which receives the form and TT.
        Carregar_Form(Me, TT)

        ' Binding the combos' DataSource can raise their SelectedIndexChanged handlers, which
        ' reload the articles before the grid columns exist; the rows are then already in DT_ArtM
        ' when the grid is bound.
        Form_Bindings()

        ' Definició del DataGridView que conte la Selecció.
        ' En aquest primer pas, definim la taula dels resultats.
        G_ArtM_Definicio()

        ' Only sets the combo text, which does not call Filtratge; the filter box stays in
        ' whatever state the extender starts in until the drop-down is closed.
        CMB_Filtre.Text = "Off: Desactivar filtre"

        Parent.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Appends the articles for the current origin rate to DT_ArtM. Callers clear the table first,
    ''' because Fill adds rows to any rows already there.
    ''' </summary>
    Private Sub G_ArtM_Init()

        ' Creem i omplim el Taula de dades
        Dim CMD As OdbcCommand
        CMD = FPE.CreateCommand
        ' The SQL and the parameter below are both chosen by whether the origin text is empty.
        ' They must agree, or the command ends up with a placeholder and no value.
        CMD.CommandText = CArtM()
        ' An empty original IVA loads every article with no parameter. This must match the
        ' condition in CArtM. A typed rate that is not in the list matches no article.
        If CMB_IVA_ORI.Text <> "" Then
            CMD.Parameters.AddWithValue("@CTIPOIVA", Convert.ToString(CMB_IVA_ORI.SelectedValue))
        End If

        ' The adapter only reads here. The update is done with hand-built commands on exit, so no
        ' update command is set.
        DA_ArtM.SelectCommand = CMD
        DA_ArtM.Fill(DT_ArtM)
        ' Re-pointing the source at the same table after each fill keeps the grid bound to the
        ' reloaded rows.
        BS_ArtM.DataSource = DT_ArtM


    End Sub

    ''' <summary>
    ''' Writes the new rates and, on confirmation, the prices and optionally the modification date,
    ''' then closes the form on every outcome, including "No", no change and error.
    ''' </summary>
    Private Sub B_Sortir_Click(sender As System.Object, e As System.EventArgs) Handles B_Sortir.Click

        Dim ActualitzarData As Boolean = False

        Dim Resposta As DialogResult = Windows.Forms.DialogResult.No
        Dim CMD As OdbcCommand
        Dim Tipoiva_Fi As String = ""
        Dim instruc As String
        Dim Registres As Long = 0
        Dim DTCambis As DataTable = Nothing

        Dim R_New1 As DataRow
        Dim NPVP_NOU As Double = 0
        Dim NPCONIVA_NOU As Double = 0
        Dim NPREMAYOR_NOU As Double = 0
        Dim NPMCONIVA_NOU As Double = 0
        Dim Cont2 As Long
        Dim Hi_ha_Actualitzacio As Boolean
        Dim dacfecha As String = ""

        Try
            ' Commits any pending cell edit into DT_ArtM, so GetChanges below sees it.
            BS_ArtM.EndEdit()

            ' Green on the IVA nou cell is the only marker of a rate change. It is set in
            ' RowPostPaint, so a changed row counts only once it has been painted.
            For Each GRV As DataGridViewRow In G_ArtM.Rows
                If GRV.Cells("CTIPOIVA_NOU").Style.BackColor = Color.LightGreen Then
                    Hi_ha_Actualitzacio = True
                    Exit For
                End If
            Next
            ' If this module-level value is not the expected constant, no update is offered, and
            ' the message in the Else branch below is shown.
            If AZ_5333883349634344 <> 19620328 Then
                Hi_ha_Actualitzacio = False
            End If

            If Hi_ha_Actualitzacio Then

                Resposta = MessageBox.Show("Vols actualitzar els registres a SP?", "Actualitzar IVA", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                ' Inicialitzem la transacció amb la BDD.

                If Resposta = Windows.Forms.DialogResult.Yes Then

                    ' A "Yes" here adds DACTUALIZA to every update statement built below.
                    Resposta = MessageBox.Show("Vols actualitzar també la data de modificació dels articles?", "Actualitzar FacturaPlus", MessageBoxButtons.YesNo)
                    If Resposta = Windows.Forms.DialogResult.Yes Then
                        ActualitzarData = True
                    Else
                        ActualitzarData = False
                    End If


                    ' Returns only the rows added, edited or deleted since the last load, or
                    ' Nothing when there are none. Rows that were recalculated and then restored
                    ' by double-click are still included.
                    DTCambis = DT_ArtM.GetChanges

                    If DTCambis IsNot Nothing Then

                        ' All updates share this transaction, so a failure on any row rolls back
                        ' every row written before it.
                        TR = FPE.BeginTransaction(IsolationLevel.ReadCommitted)

                        For Each R_New1 In DTCambis.Rows

                            ' Takes the rate code, not the percentage, because CTIPOIVA_NOU
                            ' receives the destination combo's SelectedValue.
                            Tipoiva_Fi = R_New1.Item("CTIPOIVA_NOU").ToString()

                            ' Rounded again to the shared Decimals setting, so the stored value
                            ' matches what the grid showed.
                            NPVP_NOU = Math.Round(CDbl(R_New1.Item("NPVP_NOU")), Decimals)
                            NPCONIVA_NOU = Math.Round(CDbl(R_New1.Item("NPCONIVA_NOU")), Decimals)

                            NPREMAYOR_NOU = Math.Round(CDbl(R_New1.Item("NPREMAYOR_NOU")), Decimals)
                            NPMCONIVA_NOU = Math.Round(CDbl(R_New1.Item("NPMCONIVA_NOU")), Decimals)

                            ' Formatted for the SQL dialect by a shared helper and spliced into
                            ' the statement text, not passed as a parameter.
                            dacfecha = DataSqlVFP(Today)

                            ' Only rows whose rate code changed are written. A row with only price
                            ' differences, or one put back by double-click, is skipped and not
                            ' counted.
                            If R_New1.Item("CTIPOIVA").ToString <> R_New1.Item("CTIPOIVA_NOU").ToString Then

                                ' The prices go into the text with the decimal comma swapped for a
                                ' point, because converting a Double to text follows the current
                                ' culture; 12,1 becomes 12.1.
                                instruc = "UPDATE ARTICULO SET CTIPOIVA = ?, NPVP = " & Replace(NPVP_NOU, ",", ".") & ", NPCONIVA = " & Replace(NPCONIVA_NOU, ",", ".") & ", NPREMAYOR = " & Replace(NPREMAYOR_NOU, ",", ".") & ", NPMCONIVA = " & Replace(NPMCONIVA_NOU, ",", ".")
                                If ActualitzarData Then
                                    instruc = instruc & ", DACTUALIZA = " & dacfecha
                                End If
                                ' The ODBC placeholders are positional, so the parameters below
                                ' must be added in this order: rate first, then reference.
                                instruc = instruc & " WHERE CREF = ?"


                                CMD = FPE.CreateCommand
                                CMD.CommandText = instruc
                                CMD.Transaction = TR
                                CMD.Parameters.AddWithValue("@CTIPOIVA", Tipoiva_Fi)
                                ' The stored reference is trimmed before it is matched.
                                CMD.Parameters.AddWithValue("@CREF", CStr(R_New1.Item("CREF")).Trim)

                                ' Adds the count the driver reports for this statement to the
                                ' total shown at the end.
                                Cont2 = CMD.ExecuteNonQuery()
                                Registres = Registres + Cont2

                            End If

                        Next
                    End If
                    ' Committed only after every row has run, so the reported total matches what
                    ' was written.
                    TR.Commit()

                    MessageBox.Show("Actualitzats " & Registres & " registres.", "Actualitzar IVA...", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If
            Else
                If AZ_5333883349634344 <> 19620328 Then
                    MsgBox("No hi ha cap llicència activa!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Zaltarex")
                End If
            End If

        Catch ex As Exception

            ' Any exception, from a failed statement or from a bad price conversion, undoes the
            ' whole batch.
            If TR IsNot Nothing Then
                TR.Rollback()
            End If
            MessageBox.Show(ex.Message, "Actualitzar IVA...", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            ' Clears the shared transaction so that a later transaction starts from an empty
            ' reference.
            If TR IsNot Nothing Then
                TR.Dispose() : TR = Nothing
            End If

            If DTCambis IsNot Nothing Then
                DTCambis.Dispose() : DTCambis = Nothing
            End If

            ' Closing raises FormClosing, which calls Finalitzar, so the data objects are released
            ' after this handler.
            Me.Close()

        End Try


    End Sub

    Private Sub B_Refrescar_Click(sender As System.Object, e As System.EventArgs) Handles B_Refrescar.Click

        Refrescar()

    End Sub

    ''' <summary>
    ''' Maps the four texts of the filter combo to the extender settings. Any other text leaves the
    ''' filter as it is.
    ''' </summary>
    Private Sub Filtratge(ByVal cas As String)
        Select Case cas
            Case "Off: Desactivar filtre"
                _extender.ClearFilters()
                _extender.FilterBoxPosition = GridViewExtensions.FilterPosition.Off
            Case "And: Tots els criteris"
                _extender.FilterBoxPosition = GridViewExtensions.FilterPosition.Top
                _extender.Operator = GridViewExtensions.LogicalOperators.And
            Case "Or: Algun dels criteris"
                _extender.FilterBoxPosition = GridViewExtensions.FilterPosition.Top
                _extender.Operator = GridViewExtensions.LogicalOperators.Or
            ' Reset empties the criteria but keeps the box and operator, unlike Off, which also
            ' hides the box.
            Case "Reset: Netejar criteris"
                _extender.ClearFilters()
        End Select
    End Sub

    ''' <summary>
    ''' Acts only when the list closes, so typing in the combo text does not change the filter.
    ''' </summary>
    Private Sub CMB_Filtre_DropDownClosed(sender As System.Object, e As System.EventArgs) Handles CMB_Filtre.DropDownClosed
        Filtratge(CMB_Filtre.Text)
    End Sub
#End Region

#Region "Interface IForms"

    Private Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos

    End Sub

    ''' <summary>
    ''' Run from FormClosing. The article objects are released without a null check, so this must
    ''' run only once per form.
    ''' </summary>
    Private Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar

        'Finalitzem totes les variables que estan com a Disposable
        ' i fem el DISPOSE del Form
        BS_ArtM.Dispose() : BS_ArtM = Nothing
        DT_ArtM.Dispose() : DT_ArtM = Nothing
        DA_ArtM.Dispose() : DA_ArtM = Nothing

        If DA_IvaOri IsNot Nothing Then
            DA_IvaOri.Dispose() : DA_IvaOri = Nothing
        End If
        If DA_IvaDest IsNot Nothing Then
            DA_IvaDest.Dispose() : DA_IvaDest = Nothing
        End If

        ' Disposing from inside the closing event ends the form's life here.
        Me.Dispose()

    End Sub

    Private Sub Guardar(ByVal registre As DataRow) Implements M_Interfaces.IForms.Guardar

    End Sub

    Private Sub Refrescar() Implements M_Interfaces.IForms.Refrescar

        ' Setting the destination equal to the origin makes every _NOU column start equal to the
        ' original, so nothing shows as changed after a reload. Changing this selection can also
        ' raise CMB_IVA_DEST_SelectedIndexChanged, which recalculates the rows. An original rate
        ' that is empty or not in the list leaves the destination as it is.
        If CMB_IVA_ORI.SelectedValue IsNot Nothing Then CMB_IVA_DEST.SelectedValue = CMB_IVA_ORI.SelectedValue

        ' The saved index lets the user stay on the same row after a reload.
        If G_ArtM.RowCount >= 0 Then

            Dim Fila As Integer

            If G_ArtM.CurrentRow IsNot Nothing Then
                Fila = G_ArtM.CurrentRow.Index
            End If

            ' Emptied first because G_ArtM_Init fills by appending. This also drops any _NOU
            ' values recalculated before the reload.
            DT_ArtM.Clear()

            G_ArtM_Init()

            ' Index 0 means either the first row or no current row, and in both cases the grid
            ' keeps its default position.
            If Fila <> 0 Then
                M_Common.Posicio(G_ArtM, Fila)
            End If

        End If

    End Sub

#End Region

#Region "Procediments"

    ''' <summary>
    ''' Loads the rate list twice, once per combo. Each combo shows the percentage and returns the
    ''' rate code as its value.
    ''' </summary>
    Private Sub Form_Bindings()

        Dim CMD As OdbcCommand

        CMD = FPE.CreateCommand
        CMD.CommandText = CIva()

        DA_IvaOri.SelectCommand = CMD

        DA_IvaOri.Fill(DT_IvaOri)

        ' Append mode completes typed text from the list items; text that matches no item leaves
        ' the combo with no selection.
        CMB_IVA_ORI.AutoCompleteMode = Windows.Forms.AutoCompleteMode.Append
        CMB_IVA_ORI.AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
        CMB_IVA_ORI.DisplayMember = "NPORCIVA"
        CMB_IVA_ORI.FormattingEnabled = True
        CMB_IVA_ORI.ValueMember = "CTIPOIVA"
        CMB_IVA_ORI.DataSource = DT_IvaOri

        ' A fresh command is created for the second adapter, so the two adapters do not share one
        ' SelectCommand.
        CMD = FPE.CreateCommand
        CMD.CommandText = CIva()

        DA_IvaDest.SelectCommand = CMD

        DA_IvaDest.Fill(DT_IvaDest)

        CMB_IVA_DEST.AutoCompleteMode = Windows.Forms.AutoCompleteMode.Append
        CMB_IVA_DEST.AutoCompleteSource = Windows.Forms.AutoCompleteSource.ListItems
        CMB_IVA_DEST.DisplayMember = "NPORCIVA"
        CMB_IVA_DEST.FormattingEnabled = True
        CMB_IVA_DEST.ValueMember = "CTIPOIVA"
        CMB_IVA_DEST.DataSource = DT_IvaDest

    End Sub

    ''' <summary>
    ''' Ordered by percentage, so both combos list the rates from lowest to highest.
    ''' </summary>
    Private Function CIva() As String

        Return "SELECT CTIPOIVA, NPORCIVA FROM IVAS ORDER BY NPORCIVA"

    End Function

    ''' <summary>
    ''' Builds the article query. Each editable value is selected twice, once under its own name and
    ''' once under a _NOU alias, so after loading both copies are equal and RowPostPaint shows
    ''' nothing as changed.
    ''' </summary>
    Private Function CArtM() As String

        Dim instruc As String
        Dim CWHERE As String

        If CMB_IVA_ORI.Text = "" Then
            CWHERE = ""
        Else
            CWHERE = " WHERE CTIPOIVA = ?"
        End If

        instruc = "SELECT CREF, CDETALLE, DACTUALIZA, CTIPOIVA, CTIPOIVA AS CTIPOIVA_NOU, NPVP, NPVP AS NPVP_NOU, NPCONIVA, NPCONIVA AS NPCONIVA_NOU, NPREMAYOR, NPREMAYOR AS NPREMAYOR_NOU, NPMCONIVA, NPMCONIVA AS NPMCONIVA_NOU FROM ARTICULO" & CWHERE

        Return instruc

    End Function

    ''' <summary>
    ''' Recalculates every loaded row for the destination rate. Writing through the grid cells
    ''' updates the bound DataRows and marks them as modified for GetChanges.
    ''' </summary>
    Private Sub B_Actualitzar_Click(sender As System.Object, e As System.EventArgs) Handles B_Actualitzar.Click

        For Each GRV As DataGridViewRow In G_ArtM.Rows

            ' Unchecked keeps the net prices and works out new gross ones: net 10.00 at 21 gives
            ' 10.00 × 1.21 = 12.10.
            If CHK_MANTENIR_PVP.Checked = False Then

                GRV.Cells("CTIPOIVA_NOU").Value = CMB_IVA_DEST.SelectedValue                                                                                            ' Assignem l'IVA nou.
                ' Rounded to M_Principal.Decimals; with 2 decimals, 9.99 × 1.21 = 12.0879 becomes
                ' 12.09.
                GRV.Cells("NPCONIVA_NOU").Value = Math.Round(CDbl(GRV.Cells("NPVP").Value) * (1 + (PorcIvaDespres / 100)), M_Principal.Decimals)                      ' Al PVP (Net) li calculem incrementant l'IVA.
                GRV.Cells("NPMCONIVA_NOU").Value = Math.Round(CDbl(GRV.Cells("NPREMAYOR").Value) * (1 + (PorcIvaDespres / 100)), M_Principal.Decimals)                ' Al PVP Major (Net) li calculem incrementant l'IVA.
                GRV.Cells("NPVP_NOU").Value = GRV.Cells("NPVP").Value
                GRV.Cells("NPREMAYOR_NOU").Value = GRV.Cells("NPREMAYOR").Value

            ElseIf CHK_MANTENIR_PVP.Checked = True Then

                ' Checked keeps the gross prices and works the net ones back from them: gross
                ' 12.10 at 21 gives 12.10 / 1.21 = 10.00.
                GRV.Cells("CTIPOIVA_NOU").Value = CMB_IVA_DEST.SelectedValue                                                                                            ' Assignem l'IVA nou.
                ' The gross values must be numeric, or CDbl raises an exception here.
                GRV.Cells("NPVP_NOU").Value = Math.Round(CDbl(GRV.Cells("NPCONIVA").Value) / (1 + (PorcIvaDespres / 100)), M_Principal.Decimals)
                GRV.Cells("NPREMAYOR_NOU").Value = Math.Round(CDbl(GRV.Cells("NPMCONIVA").Value) / (1 + (PorcIvaDespres / 100)), M_Principal.Decimals)
                GRV.Cells("NPCONIVA_NOU").Value = GRV.Cells("NPCONIVA").Value
                GRV.Cells("NPMCONIVA_NOU").Value = GRV.Cells("NPMCONIVA").Value

            End If

        Next

    End Sub


    ''' <summary>
    ''' Leaving the origin combo reloads the rows, and any text typed there becomes the filter for
    ''' the next load.
    ''' </summary>
    Private Sub CMB_IVA_ORI_LostFocus(sender As Object, e As System.EventArgs) Handles CMB_IVA_ORI.LostFocus

        Refrescar()
        ' The combo text (the NPORCIVA display) is converted implicitly to a Double when it is
        ' numeric. An empty box, which lists every article, keeps the last rate.
        If IsNumeric(CMB_IVA_ORI.Text) Then PorcIvaAbans = CMB_IVA_ORI.Text

    End Sub

    ''' <summary>
    ''' Reloads the articles for the newly selected rate, and then records its percentage.
    ''' </summary>
    Private Sub CMB_IVA_ORI_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CMB_IVA_ORI.SelectedIndexChanged


        Refrescar()
        If IsNumeric(CMB_IVA_ORI.Text) Then PorcIvaAbans = CMB_IVA_ORI.Text

    End Sub

#End Region

#Region "Graella G_ArtM"

    ''' <summary>
    ''' Defines every grid column by hand and binds the grid to BS_ArtM. Each column's Name equals
    ''' its data field, which the code relies on when it reads cells by field name.
    ''' </summary>
    Private Sub G_ArtM_Definicio()

        With G_ArtM
            .AllowUserToAddRows = False                                 'No vull que es puguin afegir files.
            .AllowUserToDeleteRows = False                              'No vull que es puguin esborrar files.
            .ReadOnly = False
            .AllowUserToOrderColumns = True
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = True
            .ColumnHeadersBorderStyle = Windows.Forms.DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .RowHeadersBorderStyle = Windows.Forms.DataGridViewHeaderBorderStyle.Raised
            .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
            .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
            .MultiSelect = False
        End With
        ' Without this, binding would add one column for every selected field next to the ones
        ' defined below.
        G_ArtM.AutoGenerateColumns = False                          ' Els camps del grid els definirem per codi.

        Dim ColRef As New DataGridViewTextBoxColumn
        Dim ColDetalle As New DataGridViewTextBoxColumn
        Dim ColActualiza As New DataGridViewTextBoxColumn
        Dim ColIva As New DataGridViewTextBoxColumn
        Dim ColIvaNou As New DataGridViewTextBoxColumn
        Dim ColPvp As New NumericDataGridViewTextBoxColumn
        Dim ColPvpNou As New NumericDataGridViewTextBoxColumn
        Dim ColPvpIva As New NumericDataGridViewTextBoxColumn
        Dim ColPvpIvaNou As New NumericDataGridViewTextBoxColumn
        Dim ColMajor As New NumericDataGridViewTextBoxColumn
        Dim ColMajorNou As New NumericDataGridViewTextBoxColumn
        Dim ColMajorIva As New NumericDataGridViewTextBoxColumn
        Dim ColMajorIvaNou As New NumericDataGridViewTextBoxColumn

        With ColRef
            .DataPropertyName = "CREF"
            .HeaderText = "Article"
            .Visible = True
            .ReadOnly = True
            .DisplayIndex = 0
            .Name = "CREF"
        End With
        G_ArtM.Columns.Add(ColRef)

        With ColDetalle
            .DataPropertyName = "CDETALLE"
            .HeaderText = "Descripció"
            .Visible = True
            .ReadOnly = True
            .DisplayIndex = 1
            .Name = "CDETALLE"
        End With
        G_ArtM.Columns.Add(ColDetalle)

        ' DACTUALIZA
        With ColActualiza
            .DataPropertyName = "DACTUALIZA"
            .HeaderText = "Actualització"
            ' Hidden, but it is still loaded and can be written on exit.
            .Visible = False
            .ReadOnly = True
            .DisplayIndex = 2
            .Name = "DACTUALIZA"
            .DefaultCellStyle.Format = "d"
        End With
        G_ArtM.Columns.Add(ColActualiza)

        With ColIva
            .DataPropertyName = "CTIPOIVA"
            .HeaderText = "Iva"
            .Visible = True
            .ReadOnly = True
            .DisplayIndex = 3
            .Name = "CTIPOIVA"
        End With
        G_ArtM.Columns.Add(ColIva)

        With ColIvaNou
            .DataPropertyName = "CTIPOIVA_NOU"
            .HeaderText = "IVA nou"
            .Visible = True
            .ReadOnly = True
            .DisplayIndex = 4
            .Name = "CTIPOIVA_NOU"
        End With
        G_ArtM.Columns.Add(ColIvaNou)

        With ColPvp
            .DataPropertyName = "NPVP"
            .HeaderText = "PVP net"
            .Visible = True
            .ReadOnly = True
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = Format_Preu
            .DisplayIndex = 5
            .Name = "NPVP"
        End With
        G_ArtM.Columns.Add(ColPvp)

        With ColPvpNou
            .DataPropertyName = "NPVP_NOU"
            .HeaderText = "PVP net nou"
            .Visible = True
            .ReadOnly = True
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = Format_Preu
            .DisplayIndex = 6
            .Name = "NPVP_NOU"
        End With
        G_ArtM.Columns.Add(ColPvpNou)

        With ColPvpIva
            .DataPropertyName = "NPCONIVA"
            .HeaderText = "PVP brut"
            .Visible = True
            .ReadOnly = True
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = Format_Preu
            .DisplayIndex = 7
            .Name = "NPCONIVA"
        End With
        G_ArtM.Columns.Add(ColPvpIva)

        With ColPvpIvaNou
            .DataPropertyName = "NPCONIVA_NOU"
            .HeaderText = "PVP brut nou"
            .Visible = True
            .ReadOnly = True
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = Format_Preu
            .DisplayIndex = 8
            .Name = "NPCONIVA_NOU"
        End With
        G_ArtM.Columns.Add(ColPvpIvaNou)

        With ColMajor
            .DataPropertyName = "NPREMAYOR"
            .HeaderText = "Preu Maj. net"
            .Visible = True
            .ReadOnly = True
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = Format_Preu
            .DisplayIndex = 9
            .Name = "NPREMAYOR"
        End With
        G_ArtM.Columns.Add(ColMajor)

        With ColMajorNou
            .DataPropertyName = "NPREMAYOR_NOU"
            .HeaderText = "Preu Maj. net nou"
            .Visible = True
            .ReadOnly = True
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = Format_Preu
            .DisplayIndex = 10
            .Name = "NPREMAYOR_NOU"
        End With
        G_ArtM.Columns.Add(ColMajorNou)

        With ColMajorIva
            .DataPropertyName = "NPMCONIVA"
            .HeaderText = "Preu Maj. brut"
            .Visible = True
            .ReadOnly = True
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = Format_Preu
            .DisplayIndex = 11
            .Name = "NPMCONIVA"
        End With
        G_ArtM.Columns.Add(ColMajorIva)

        With ColMajorIvaNou
            .DataPropertyName = "NPMCONIVA_NOU"
            .HeaderText = "Preu Maj. brut nou"
            .Visible = True
            .ReadOnly = True
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = Format_Preu
            .DisplayIndex = 12
            .Name = "NPMCONIVA_NOU"
        End With
        G_ArtM.Columns.Add(ColMajorIvaNou)

        ' Binding comes after the columns are added, so each column finds its DataPropertyName in
        ' the source.
        G_ArtM.DataSource = BS_ArtM

        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True
        _extender.FilterFactory = FF

    End Sub

    ''' <summary>
    ''' Creates the grid printer and shows a print dialog limited to whole-document printing.
    ''' Returns False when the dialog is not confirmed with OK, so the caller does not print.
    ''' </summary>
    Private Function SetupThePrinting() As Boolean

        Dim MyPrintDialog As PrintDialog = New PrintDialog()
        ' The title includes the origin combo's current text, which is empty when every article is
        ' listed.
        Impressora = New MelviTor.DataGridViewPrinter(G_ArtM, MyPrintDocument, False, True, "Articles amb IVA " & CMB_IVA_ORI.Text, New Font("Tahoma", 18, FontStyle.Regular, GraphicsUnit.Point), Color.Black, True)

        With MyPrintDialog
            .AllowCurrentPage = False
            .AllowPrintToFile = False
            .AllowSelection = False
            .AllowSomePages = False
            .PrintToFile = False
            .ShowHelp = False
            .ShowNetwork = False
        End With

        If MyPrintDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Return False
        End If

        MyPrintDocument.DocumentName = "IVA Articles"
        MyPrintDocument.PrinterSettings = MyPrintDialog.PrinterSettings
        MyPrintDocument.DefaultPageSettings = MyPrintDialog.PrinterSettings.DefaultPageSettings
        ' PrintDocument margins are in hundredths of an inch, so 40 is 0.4 inch on each side.
        MyPrintDocument.DefaultPageSettings.Margins = New Margins(40, 40, 40, 40)

        Return True

    End Function

    Private Sub B_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles B_Imprimir.Click

        Try

            ' Pushes any open edit into the table, so the printout matches what the grid shows.
            BS_ArtM.EndEdit()

            If SetupThePrinting() Then
                MyPrintDocument.Print()
            End If

        Catch Err As Exception
            MessageBox.Show(Err.Message, "IVA Articles ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Called once for each page. The printer object keeps its own position between calls.
    ''' </summary>
    Private Sub MyPrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles MyPrintDocument.PrintPage

        Dim more As Boolean

        ' The printer returns True while rows remain, and setting HasMorePages then makes the
        ' document raise this event again for the next page.
        more = Impressora.DrawDataGridView(e.Graphics)

        If more = True Then
            e.HasMorePages = True
        End If

    End Sub

    ''' <summary>
    ''' Puts the current row back to its stored rate and prices. Its cells then paint white, and the
    ''' exit handler skips it because its rate code is unchanged.
    ''' </summary>
    Private Sub G_ArtM_DoubleClick(sender As Object, e As System.EventArgs) Handles G_ArtM.DoubleClick
        Dim GRV As DataGridViewRow = G_ArtM.CurrentRow
        If GRV Is Nothing Then Exit Sub

        GRV.Cells("CTIPOIVA_NOU").Value = GRV.Cells("CTIPOIVA").Value
        GRV.Cells("NPVP_NOU").Value = GRV.Cells("NPVP").Value
        GRV.Cells("NPCONIVA_NOU").Value = GRV.Cells("NPCONIVA").Value
        GRV.Cells("NPREMAYOR_NOU").Value = GRV.Cells("NPREMAYOR").Value
        GRV.Cells("NPMCONIVA_NOU").Value = GRV.Cells("NPMCONIVA").Value
    End Sub

#End Region

#Region "Colors Grid"

    ''' <summary>
    ''' Repaints the five _NOU cells of each row as it is drawn, so the colours always follow the
    ''' current values. These colours are also what the exit handler reads.
    ''' </summary>
    Private Sub G_ArtM_RowPostPaint(sender As Object, e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles G_ArtM.RowPostPaint

        Dim Canvi As Boolean

        ' ToString() is used on each value, so the rate codes are compared as text and the prices
        ' below are compared as numbers parsed back from that text.
        Dim Tipoiva_Or As String = G_ArtM.Rows(e.RowIndex).Cells("CTIPOIVA").Value.ToString()
        Dim Tipoiva_Fi As String = G_ArtM.Rows(e.RowIndex).Cells("CTIPOIVA_NOU").Value.ToString()

        Dim P1_Or As String = G_ArtM.Rows(e.RowIndex).Cells("NPVP").Value.ToString()
        Dim P1_Fi As String = G_ArtM.Rows(e.RowIndex).Cells("NPVP_NOU").Value.ToString()

        Dim P2_Or As String = G_ArtM.Rows(e.RowIndex).Cells("NPCONIVA").Value.ToString()
        Dim P2_Fi As String = G_ArtM.Rows(e.RowIndex).Cells("NPCONIVA_NOU").Value.ToString()

        Dim M1_Or As String = G_ArtM.Rows(e.RowIndex).Cells("NPREMAYOR").Value.ToString()
        Dim M1_Fi As String = G_ArtM.Rows(e.RowIndex).Cells("NPREMAYOR_NOU").Value.ToString()

        Dim M2_Or As String = G_ArtM.Rows(e.RowIndex).Cells("NPMCONIVA").Value.ToString()
        Dim M2_Fi As String = G_ArtM.Rows(e.RowIndex).Cells("NPMCONIVA_NOU").Value.ToString()

        Canvi = False

        If Tipoiva_Or = Tipoiva_Fi Then
            Canvi = False
        Else
            Canvi = True
        End If
        PintarColors(Canvi, e.RowIndex, "CTIPOIVA_NOU")

        ' Comparing numbers rather than text means that 12.1 and 12.10 count as equal.
        If CDbl(P1_Or) = CDbl(P1_Fi) Then
            Canvi = False
        Else
            Canvi = True
        End If
        PintarColors(Canvi, e.RowIndex, "NPVP_NOU")

        If CDbl(P2_Or) = CDbl(P2_Fi) Then
            Canvi = False
        Else
            Canvi = True
        End If
        PintarColors(Canvi, e.RowIndex, "NPCONIVA_NOU")

        If CDbl(M1_Or) = CDbl(M1_Fi) Then
            Canvi = False
        Else
            Canvi = True
        End If
        PintarColors(Canvi, e.RowIndex, "NPREMAYOR_NOU")

        If CDbl(M2_Or) = CDbl(M2_Fi) Then
            Canvi = False
        Else
            Canvi = True
        End If
        PintarColors(Canvi, e.RowIndex, "NPMCONIVA_NOU")

    End Sub

    ''' <summary>
    ''' Taking the rate again when the box loses focus picks up a rate typed without changing the
    ''' selection; the text must convert to Double.
    ''' </summary>
    Private Sub CMB_IVA_DEST_LostFocus(sender As Object, e As System.EventArgs) Handles CMB_IVA_DEST.LostFocus
        PorcIvaDespres = CMB_IVA_DEST.Text
    End Sub

    ''' <summary>
    ''' Any change of destination recalculates every row at once, including a change set from code
    ''' by Refrescar, which reaches the old rows just before they are cleared.
    ''' </summary>
    Private Sub CMB_IVA_DEST_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CMB_IVA_DEST.SelectedIndexChanged
        PorcIvaDespres = CMB_IVA_DEST.Text
        ' Called directly, because B_Actualitzar_Click only uses the sender and arguments to match
        ' the handler signature.
        B_Actualitzar_Click(sender, e)

    End Sub

    ''' <summary>
    ''' White means equal to the stored value and LightGreen means changed. The exit handler
    ''' compares against exactly LightGreen, so both colours must stay in step with it.
    ''' </summary>
    Private Sub PintarColors(ByVal Canvi As Boolean, ByVal fila As Integer, ByVal NOM As String)

        If Canvi = False Then
            G_ArtM.Rows(fila).Cells(NOM).Style.BackColor = Color.White
        ElseIf Canvi = True Then
            G_ArtM.Rows(fila).Cells(NOM).Style.BackColor = Color.LightGreen
        End If

    End Sub


    ''' <summary>
    ''' Switching modes recalculates every row at once, using the box's checked state after the
    ''' click.
    ''' </summary>
    Private Sub CHK_MANTENIR_PVP_Click(sender As Object, e As System.EventArgs) Handles CHK_MANTENIR_PVP.Click
        B_Actualitzar_Click(sender, e)

    End Sub

#End Region

End Class
