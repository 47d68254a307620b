' Lets the user review and bulk-edit the prices and validity dates of group-level special-price
' rows in ATIPICAS, add missing articles to a group's price list, delete a row, and print the
' grid. The data is read over the shared ODBC connection FPE into DT_ArtM and shown in G_ArtM
' through BS_ArtM. The group or family combos reload it through Refrescar. Edits go only into the
' _NUEVO copy columns. RowPostPaint paints a row light green when those copies differ from the
' stored values, and B_Sortir reads that color to decide whether to offer saving the changed rows
' in one transaction before the form closes.
Option Explicit On

Imports System.Drawing
Imports DalriLix.M_Interfaces
Imports System.Data.Odbc
Imports MelviTor
Imports System.Drawing.Printing
Imports DalriLix.M_Common
Imports GridViewExtensions
Imports GridViewExtensions.GridFilterFactories

Public Class F_ArticlesMF
    Implements IForms

#Region "Declarations"
    ''' <summary>
    ''' Main data path: the adapter fills the table, the binding source exposes it to G_ArtM, and
    ''' GetChanges on the same table drives the save in B_Sortir.
    ''' </summary>
    Dim DA_ArtM As New OdbcDataAdapter
    Dim DT_ArtM As New DataTable
    Dim BS_ArtM As New BindingSource

    ''' <summary>
    ''' Lookup data for CMB_GRUP; its CCODIGO becomes the CCODCLI filter and the group used when
    ''' adding articles.
    ''' </summary>
    Dim DA_GrupCli As New OdbcDataAdapter
    Dim DT_GrupCli As New DataTable

    ''' <summary>
    ''' Lookup data for CMB_FAMILIA; its CCODFAM filters both the grid query and the article list in
    ''' B_Afegir.
    ''' </summary>
    Dim DA_Fam As New OdbcDataAdapter
    Dim DT_Fam As New DataTable

    ''' <summary>
    ''' Increment and Porcentatge hold the last adjustment parsed from TXTN_PORC by B_Actualitzar;
    ''' each click recomputes them.
    ''' </summary>
    Dim Increment As Double
    Dim Porcentatge As Boolean
    ''' <summary>
    ''' Filter factory handed to _extender in G_ArtM_Definicio so date and numeric columns offer a
    ''' between operator.
    ''' </summary>
    Friend FF As New DefaultGridFilterFactory
    ''' <summary>
    ''' Built by SetupThePrinting and used by each PrintPage event, so it must exist before
    ''' MyPrintDocument.Print is called.
    ''' </summary>
    Friend Impressora As DataGridViewPrinter
#End Region
    ''' <summary>
    ''' Closing always goes through Finalitzar, including the close that B_Sortir triggers from its
    ''' Finally block.
    ''' </summary>
    Private Sub F_ArticlesMF_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Finalitzar()
    End Sub
    ''' <summary>
    ''' The combos are bound before the grid columns are defined; the grid itself is filled only
    ''' through Refrescar, which the combo selection events call.
    ''' </summary>
    Private Sub F_ArticlesMF_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Parent.Cursor = Cursors.WaitCursor

        M_Forms.Carregar_Form(Me, TT)

        Form_Bindings()
        G_ArtM_Definicio()

        ' Both pickers start unchecked, so B_Actualitzar leaves the new dates alone until the user
        ' ticks at least one of them.
        DT_Inici.Value = Today
        DT_Inici.Checked = False

        DT_Fi.Value = "10/10/2019"
        DT_Fi.Checked = False

        ' Sets only the text; the matching filter mode is applied by Filtratge when the drop-down
        ' closes.
        CMB_Filtre.Text = "Off: Desactivar filtre"
        Parent.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Runs the grid query and binds the result; callers that reload must clear DT_ArtM first,
    ''' because Fill adds rows to what is already there.
    ''' </summary>
    Private Sub G_ArtM_Init()
        Dim CMD As OdbcCommand

        ' CArtM adds the group and family parameters to this same command, so it must receive the
        ' command that is executed.
        CMD = FPE.CreateCommand
        CMD.CommandText = CArtM(CMD)
        DA_ArtM.SelectCommand = CMD
        DA_ArtM.Fill(DT_ArtM)
        BS_ArtM.DataSource = DT_ArtM

    End Sub
    ''' <summary>
    ''' Saves the edited rows when asked to, then closes the form whatever the outcome: after a
    ''' save, a "No", an empty change set or an error.
    ''' </summary>
    Private Sub B_Sortir_Click(sender As Object, e As EventArgs) Handles B_Sortir.Click
        Dim respon As DialogResult = DialogResult.No
        Dim CNSQL As OdbcCommand
        Dim SQL As String
        Dim CDFecFi_Nou As String
        Dim CDFecIni_Nou As String
        Dim DT_ArtM_Canvis As DataTable
        Dim NPRECIO_NUEVO As Double
        Dim NPRECIO As Double
        Dim row_ArtM As DataGridViewRow
        Dim row_Atipiques As DataRow
        Dim RAM As Long
        Dim RAff As Long
        Dim Actualitzar As Boolean
        Dim ActDatFM As Boolean
        Dim Hi_ha_Actualitzacio As Boolean
        DT_ArtM_Canvis = Nothing
        NPRECIO_NUEVO = 0
        NPRECIO = 0
        ActDatFM = False
        Actualitzar = False

        Try
            ' Pushes any cell still being edited into DT_ArtM, so the green check and GetChanges
            ' both see the last edit.
            BS_ArtM.EndEdit()
            ' A row counts as changed when its new-price cell carries the light green that
            ' RowPostPaint gives to rows whose new values differ from the originals.
            For Each row_ArtM In G_ArtM.Rows
                If row_ArtM.Cells("NPRECIO_NUEVO").Style.BackColor = Color.LightGreen Then
                    Hi_ha_Actualitzacio = True
                    Exit For
                End If
            Next

            ' When AZ_5333883349634344 does not hold the expected constant, the change flag is
            ' cleared, so no save is offered and the form just closes.
            If AZ_5333883349634344 <> 19620328L Then
                Hi_ha_Actualitzacio = False
            End If
            If Hi_ha_Actualitzacio Then


                respon = MessageBox.Show("Vols actualitzar els registres a SP?", "Actualitzar Preus", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If respon = DialogResult.Yes Then
                    'Actualitzem els preus a ventas
                    respon = MessageBox.Show("Vols actualitzar també les dates en atípiques de Clients?", "Actualitzar FacturaPlus", MessageBoxButtons.YesNo)
                    If respon = DialogResult.Yes Then
                        ActDatFM = True
                    Else
                        ActDatFM = False
                    End If
                    respon = MessageBox.Show("Vols actualitzar també la data de modificació a Articles?", "Actualitzar FacturaPlus", MessageBoxButtons.YesNo)
                    If respon = DialogResult.Yes Then
                        Actualitzar = True
                    Else
                        Actualitzar = False
                    End If
                    ' Returns only added, modified or deleted rows, so rows the user touched and
                    ' then restored by double-click can still appear here if their values were
                    ' rewritten.
                    DT_ArtM_Canvis = DT_ArtM.GetChanges

                    If Not DT_ArtM_Canvis Is Nothing Then

                        ' All updates below share this transaction, so an error on any row rolls
                        ' back every earlier row of the same save.
                        TR = FPE.BeginTransaction(IsolationLevel.ReadCommitted)

                        For Each row_Atipiques In DT_ArtM_Canvis.Rows
                            ' The new price is rounded to Decimals before saving: with Decimals 2,
                            ' 11.004 is written as 11, and with a comma decimal culture the string
                            ' 11,5 becomes 11.5 after the Replace.
                            NPRECIO_NUEVO = Math.Round(CDbl(row_Atipiques("NPRECIO_NUEVO")), Decimals)
                            NPRECIO = CDbl(row_Atipiques("NPRECIO"))
                            CDFecIni_Nou = row_Atipiques("DFECINI_NUEVO").ToString
                            CDFecIni_Nou = DataSqlVFP(CDFecIni_Nou)
                            CDFecFi_Nou = row_Atipiques("DFECFIN_NUEVO").ToString
                            CDFecFi_Nou = DataSqlVFP(CDFecFi_Nou)


                            ' The WHERE clause repeats the stored key values and the old price
                            ' read at load time, so a row whose price was changed meanwhile by
                            ' someone else matches nothing and is not overwritten.
                            SQL = "UPDATE ATIPICAS SET NPRECIO = " & Replace(NPRECIO_NUEVO, ",", ".") & ", DFECINI = " & CDFecIni_Nou & ", DFECFIN = " & CDFecFi_Nou & " WHERE CCLAVEC = ? AND CCODCLI = ? AND CCLAVEA = ? AND CREF = ? AND NMODOP = " & CInt(row_Atipiques("NMODOP")) & " AND NPRECIO = " & Replace(NPRECIO, ",", ".") & " AND CCODDIV = ? AND NMODOP = 1"


                            CNSQL = FPE.CreateCommand
                            CNSQL.CommandText = SQL
                            CNSQL.Transaction = TR
                            CNSQL.Parameters.AddWithValue("CCLAVEC", CType(row_Atipiques("CCLAVEC"), String).Trim)
                            CNSQL.Parameters.AddWithValue("CCODCLI", CType(row_Atipiques("CCODCLI"), String).Trim)
                            CNSQL.Parameters.AddWithValue("CCLAVEA", CType(row_Atipiques("CCLAVEA"), String).Trim)
                            CNSQL.Parameters.AddWithValue("CREF", CType(row_Atipiques("CREF"), String).Trim)
                            CNSQL.Parameters.AddWithValue("CCODDIV", CType(row_Atipiques("CCODDIV"), String).Trim)
                            RAM = CNSQL.ExecuteNonQuery

                            ' The total shown to the user counts only rows hit by this price
                            ' update, not the optional date or article updates below.
                            RAff = RAff + RAM
                            ' Copies the new dates to every client-level row ('C') for the same
                            ' article, currency and NMODOP, whatever the client code, keeping
                            ' their prices unchanged.
                            If ActDatFM Then
                                'Actualitzem files amb podem Cclavec='C' amb el grup
                                SQL = "UPDATE ATIPICAS SET DFECINI = " & CDFecIni_Nou & ", DFECFIN = " & CDFecFi_Nou & " WHERE CCLAVEC = 'C' AND CCLAVEA = ? AND CREF = ? AND NMODOP = " & CInt(row_Atipiques("NMODOP")) & " AND CCODDIV = ?"

                                CNSQL = FPE.CreateCommand
                                CNSQL.CommandText = SQL
                                CNSQL.Transaction = TR
                                CNSQL.Parameters.AddWithValue("CCLAVEA", CType(row_Atipiques("CCLAVEA"), String).Trim)
                                CNSQL.Parameters.AddWithValue("CREF", CType(row_Atipiques("CREF"), String).Trim)
                                CNSQL.Parameters.AddWithValue("CCODDIV", CType(row_Atipiques("CCODDIV"), String).Trim)
                                RAM = CNSQL.ExecuteNonQuery
                            End If

                            ' Stamps the article itself with the new start date as its
                            ' modification date.
                            If Actualitzar Then
                                SQL = "UPDATE ARTICULO SET DACTUALIZA = " & CDFecIni_Nou & " WHERE CREF = ?"
                                CNSQL = FPE.CreateCommand
                                CNSQL.CommandText = SQL
                                CNSQL.Transaction = TR
                                CNSQL.Parameters.AddWithValue("CREF", CType(row_Atipiques("CREF"), String).Trim)
                                RAM = CNSQL.ExecuteNonQuery
                            End If
                        Next
                    End If
                    ' Reached only after every row succeeded; any exception jumps to the Catch,
                    ' which rolls back instead.
                    TR.Commit()
                    MessageBox.Show("Actualitzats " & RAff & " registres.", "Actualitzar Preus...", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If
            End If

        Catch EX As Exception
            If Not TR Is Nothing Then TR.Rollback()
            MessageBox.Show(EX.Message, "Actualitzar Preus...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not TR Is Nothing Then TR.Dispose() : TR = Nothing
            If Not DT_ArtM_Canvis Is Nothing Then DT_ArtM_Canvis.Dispose() : DT_ArtM_Canvis = Nothing

            ' Runs in every path, so the user cannot stay on the form after choosing not to save.
            Me.Close()
        End Try


    End Sub
    Private Sub B_Refrescar_Click(sender As Object, e As EventArgs) Handles B_Refrescar.Click
        Refrescar()
    End Sub
    ''' <summary>
    ''' Maps the exact texts of CMB_Filtre to filter box modes; any other text leaves the filter as
    ''' it is.
    ''' </summary>
    Private Sub Filtratge(ByVal cas As String)
        Select Case cas

            Case "Off: Desactivar filtre"
                _extender.ClearFilters()
                _extender.FilterBoxPosition = FilterPosition.Off

            Case "And: Tots els criteris"
                _extender.FilterBoxPosition = FilterPosition.Top
                _extender.Operator = LogicalOperators.[And]

            Case "Or: Algun dels criteris"
                _extender.FilterBoxPosition = FilterPosition.Top
                _extender.Operator = LogicalOperators.[Or]

            ' Clears the typed criteria but keeps the current box position and And/Or operator.
            Case "Reset: Netejar criteris"
                _extender.ClearFilters()
        End Select
    End Sub
    Private Sub CMB_Filtre_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_Filtre.DropDownClosed
        Filtratge(CMB_Filtre.Text)
    End Sub
#Region "Interface Iform"
    Private Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
    End Sub
    ''' <summary>
    ''' Disposes the grid data objects and then the form; after this the fields are Nothing, so
    ''' nothing here may run again.
    ''' </summary>
    Private Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        BS_ArtM.Dispose() : BS_ArtM = Nothing
        DT_ArtM.Dispose() : DT_ArtM = Nothing
        DA_ArtM.Dispose() : DA_ArtM = Nothing

        If Not DA_GrupCli Is Nothing Then DA_GrupCli.Dispose() : DA_GrupCli = Nothing
        If Not DA_Fam Is Nothing Then DA_Fam.Dispose() : DA_Fam = Nothing
        Me.Dispose()
    End Sub
    Private Sub Guardar(ByVal registre As System.Data.DataRow) Implements M_Interfaces.IForms.Guardar

    End Sub
    ''' <summary>
    ''' Reloads the grid with the current combo filters and tries to put the cursor back on the same
    ''' row index.
    ''' </summary>
    Private Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        Dim PosReg As Integer

        If G_ArtM.RowCount >= 0 Then
            ' PosReg stays 0 when there is no current row, and a row index of 0 is not restored
            ' explicitly either.
            If G_ArtM.CurrentRow Is Nothing = False Then PosReg = Me.G_ArtM.CurrentRow.Index

            ' Clearing before Fill avoids duplicate rows and discards any unsaved edits in the
            ' _NUEVO columns.
            DT_ArtM.Clear()
            G_ArtM_Init()

            If PosReg <> 0 Then
                DalriLix.M_Common.Posicio(Me.G_ArtM, PosReg)
            End If
        End If
    End Sub

#End Region
    ''' <summary>
    ''' Fills both lookup combos; DataSource is set last so the display and value members are
    ''' already in place when the items are bound.
    ''' </summary>
    Private Sub Form_Bindings()
        Dim CMD As OdbcCommand

        CMD = FPE.CreateCommand
        CMD.CommandText = CGrupsCli()
        DA_GrupCli.SelectCommand = CMD
        DA_GrupCli.Fill(DT_GrupCli)
        CMB_GRUP.AutoCompleteMode = AutoCompleteMode.Append
        CMB_GRUP.AutoCompleteSource = AutoCompleteSource.ListItems
        CMB_GRUP.DisplayMember = "CDESCRIP"
        CMB_GRUP.FormattingEnabled = True
        CMB_GRUP.ValueMember = "CCODIGO"
        CMB_GRUP.DataSource = DT_GrupCli

        CMD = FPE.CreateCommand
        CMD.CommandText = CFam()
        DA_Fam.SelectCommand = CMD
        DA_Fam.Fill(DT_Fam)
        CMB_FAMILIA.AutoCompleteMode = AutoCompleteMode.Append
        CMB_FAMILIA.AutoCompleteSource = AutoCompleteSource.ListItems
        CMB_FAMILIA.DisplayMember = "CNOMFAM"
        CMB_FAMILIA.FormattingEnabled = True
        CMB_FAMILIA.ValueMember = "CCODFAM"
        CMB_FAMILIA.DataSource = DT_Fam

    End Sub
    ''' <summary>
    ''' Groups are listed by code, while CFam lists families by name.
    ''' </summary>
    Private Function CGrupsCli() As String
        CGrupsCli = "SELECT CCODIGO, CDESCRIP FROM GRUPCLI ORDER BY CCODIGO"
    End Function
    Private Function CFam() As String
        CFam = "SELECT CCODFAM, CNOMFAM FROM FAMILIAS ORDER BY CNOMFAM"
    End Function
    ''' <summary>
    ''' The group and family filters are added only when their combo text is non-empty, and in this
    ''' order, matching the ? marks; a typed text that is not in the list matches no entry. The
    ''' _NUEVO columns start as copies of the stored values. The
    ''' grid edits those copies and keeps the originals for comparison and for the WHERE clause on
    ''' save.
    ''' </summary>
    Private Function CArtM(ByVal CMD As OdbcCommand) As String
        Dim SQL As String
        Dim SqlG, SqlF As String

        ' The test uses the combo text, but the parameter value comes from SelectedValue, so typed
        ' text that is not in the list gives an empty code.
        If CMB_GRUP.Text = "" Then
            SqlG = ""
        Else
            SqlG = " AND AT.CCODCLI = ?"
            CMD.Parameters.AddWithValue("CCODCLI", Convert.ToString(CMB_GRUP.SelectedValue))
        End If
        If CMB_FAMILIA.Text = "" Then
            SqlF = ""
        Else
            SqlF = " AND AR.CCODFAM = ?"
            CMD.Parameters.AddWithValue("CCODFAM", Convert.ToString(CMB_FAMILIA.SelectedValue))
        End If


        ' Only group rows ('G') with CCLAVEA 'P', currency EUR and NMODOP 1 are loaded, and the
        ' joins drop rows whose article or family is not found.
        SQL = "SELECT AT.CCLAVEC, AT.CCODCLI, AT.CCLAVEA, AT.CREF, AR.CCODFAM, FAM.CNOMFAM, AR.CDETALLE, AT.NMODOP, AT.NPRECIO, AT.NPRECIO AS NPRECIO_NUEVO, AT.NMODOD, AT.NDTO," & _
            "AT.DFECINI, AT.DFECINI AS DFECINI_NUEVO, AT.DFECFIN, AT.DFECFIN AS DFECFIN_NUEVO," & _
            "AT.CCODDIV, AT.CPROP1, AT.CPROP2 FROM (ATIPICAS AS AT INNER JOIN ARTICULO AS AR ON AT.CREF = AR.CREF) INNER JOIN FAMILIAS AS FAM ON AR.CCODFAM = FAM.CCODFAM WHERE AT.CCLAVEC = 'G' AND AT.CCLAVEA = 'P' AND AT.CCODDIV = 'EUR' AND NMODOP = 1" & SqlG & SqlF
        CArtM = SQL
    End Function
    ''' <summary>
    ''' Builds an alternative grid query with the group code placed straight into the SQL text and
    ''' with no family join or family filter.
    ''' </summary>
    Private Function CArtM2() As String
        Dim SQL As String
        Dim SQL_IF_DFECINI As String
        Dim SQL_IF_DFECINI_NUEVO As String
        Dim SQL_IF_DFECFIN As String
        Dim SQL_IF_DFECFIN_NUEVO As String
        Dim CodiClient As String
        If CMB_GRUP.SelectedValue Is Nothing Then
            CodiClient = ""
        Else
            CodiClient = CMB_GRUP.SelectedValue.ToString
        End If

        ' Returns an empty string instead of the stored value when the date field is empty, for
        ' both the original and the _NUEVO copy.
        SQL_IF_DFECINI = "IIF(EMPTY(AT.DFECINI),'',AT.DFECINI) AS DFECINI"
        SQL_IF_DFECINI_NUEVO = "IIF(EMPTY(AT.DFECINI),'',AT.DFECINI) AS DFECINI_NUEVO"
        SQL_IF_DFECFIN = "IIF(EMPTY(AT.DFECFIN),'',AT.DFECFIN) AS DFECFIN"
        SQL_IF_DFECFIN_NUEVO = "IIF(EMPTY(AT.DFECFIN),'',AT.DFECFIN) AS DFECFIN_NUEVO"

        SQL = "SELECT AT.CCLAVEC, AT.CCODCLI, AT.CCLAVEA, AT.CREF, AR.CDETALLE, AT.NMODOP, AT.NPRECIO, AT.NPRECIO AS NPRECIO_NUEVO, AT.NMODOD, AT.NDTO," & _
            SQL_IF_DFECINI & "," & SQL_IF_DFECINI_NUEVO & "," & SQL_IF_DFECFIN & "," & SQL_IF_DFECFIN_NUEVO & "," & _
            "AT.CCODDIV, AT.CPROP1, AT.CPROP2 FROM ATIPICAS AS AT INNER JOIN ARTICULO AS AR ON AT.CREF = AR.CREF WHERE AT.CCLAVEC = 'G' AND AT.CCODCLI = '" & CodiClient & "' AND AT.CCLAVEA = 'P' AND AT.CCODDIV = 'EUR' AND NMODOP = 1"
        CArtM2 = SQL
    End Function
    ''' <summary>
    ''' Applies the picker dates and the TXTN_PORC adjustment to the _NUEVO cells of every grid row,
    ''' always starting from the stored NPRECIO, so repeated clicks do not compound.
    ''' </summary>
    Private Sub B_Actualitzar_Click(sender As Object, e As EventArgs) Handles B_Actualitzar.Click
        Dim row As DataGridViewRow
        Dim txt_porc As String
        For Each row In G_ArtM.Rows

            ' If either picker is ticked, both new date cells are set, taking the value of the
            ' unticked picker as well.
            If DT_Inici.Checked Or DT_Fi.Checked Then
                row.Cells("DFECINI_NUEVO").Value = DT_Inici.Value
                row.Cells("DFECFIN_NUEVO").Value = DT_Fi.Value
            End If

            txt_porc = TXTN_PORC.Text
            ' A trailing % marks a percentage: "10%" is parsed as 10 with Porcentatge True, while
            ' "2.5" is parsed as 2.5 with Porcentatge False.
            If Strings.Right(TXTN_PORC.Text, 1) = "%" Then
                txt_porc = Mid(TXTN_PORC.Text, 1, Len(TXTN_PORC.Text) - 1)
                Porcentatge = True
            Else
                Porcentatge = False
            End If
            ' Text that is not numeric, including an empty box or a lone "%", leaves the new
            ' prices untouched while the dates are still applied.
            If IsNumeric(txt_porc) Then
                Increment = CDbl(txt_porc)

                If Porcentatge Then
                    ' With NPRECIO 20 and "10%", the new price is 20 * 1.1 = 22; with "2.5" and no
                    ' percent sign, it is 20 + 2.5 = 22.5, both rounded to Decimals.
                    row.Cells("NPRECIO_NUEVO").Value = Math.Round(CDbl(row.Cells("NPRECIO").Value) * (1 + (Increment / 100)), Decimals)
                Else
                    row.Cells("NPRECIO_NUEVO").Value = Math.Round(CDbl(row.Cells("NPRECIO").Value) + Increment, Decimals)
                End If
            End If

        Next
    End Sub
    ''' <summary>
    ''' Creates a group price row for each qualifying article that has none yet, using the article's
    ''' NPVP as the price, and then reloads the grid.
    ''' </summary>
    Private Sub B_Afegir_Click(sender As Object, e As EventArgs) Handles B_Afegir.Click
        Dim CNSQL As OdbcCommand = Nothing
        Dim ART_ALTA As OdbcCommand
        Dim Reader As OdbcDataReader
        Dim SQL As String
        Dim RAM As Long
        Dim Preu As Double
        Dim respon As DialogResult = DialogResult.No
        Dim TotalRAM As Long
        Reader = Nothing
        ART_ALTA = Nothing
        Preu = 0
        Try
            BS_ArtM.EndEdit()

            ' Without the expected AZ_5333883349634344 value, nothing is added; the Finally block
            ' still refreshes the grid.
            If AZ_5333883349634344 <> 19620328L Then Exit Sub

            ' A group must be chosen, since it supplies CCODCLI for every inserted row.
            If Len(CMB_GRUP.Text) = 0 Then Exit Sub

            respon = MessageBox.Show("Vols afegir els articles nous a la tarifa " & CMB_GRUP.SelectedValue.ToString.Trim & "?", "Actualitzar Preus", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If respon = DialogResult.Yes Then

                CNSQL = FPE.CreateCommand
                ' Runs the VFP "set null off" command on the connection before the inserts, and
                ' the same command object is then reused for each INSERT.
                CNSQL.CommandText = "set null off"
                CNSQL.ExecuteNonQuery()

                ART_ALTA = FPE.CreateCommand
                ' Only articles with both LPRECPROP1 and LPRECPROP2 at 0 are candidates, limited
                ' to the selected family when one is chosen.
                If Len(CMB_FAMILIA.Text) > 0 Then
                    SQL = "SELECT CREF, NPVP FROM ARTICULO WHERE LPRECPROP1 = 0 AND LPRECPROP2 = 0 AND CCODFAM = ? ORDER BY CREF"
                    ART_ALTA.Parameters.AddWithValue("CCODFAM", CStr(CMB_FAMILIA.SelectedValue))
                Else
                    SQL = "SELECT CREF, NPVP FROM ARTICULO WHERE LPRECPROP1 = 0 AND LPRECPROP2 = 0 ORDER BY CREF"
                End If

                ART_ALTA.CommandText = SQL
                Reader = ART_ALTA.ExecuteReader

                While Reader.Read
                    ' Skips any article that already has a row for this group, 'P', article and
                    ' EUR, so running the action twice adds nothing the second time.
                    If Not Existeix_Atipicas("G", CMB_GRUP.SelectedValue.ToString.Trim, "P", Reader("CREF").ToString.Trim, "EUR") Then

                        Preu = CDbl(Reader("NPVP"))
                        Preu = Math.Round(Preu, Decimals)

                        ' The price goes into the SQL text with its decimal comma replaced by a
                        ' point; the other fields take fixed values: NMODOP 1, NMODOD 1, NDTO 0
                        ' and EUR.
                        SQL = "INSERT INTO ATIPICAS (CCLAVEC,CCODCLI,CCLAVEA,CREF,NMODOP,NPRECIO,NMODOD,NDTO,CCODDIV) VALUES  " & "('G',?,'P',?,1," & Replace(Preu, ",", ".") & ",1,0,'EUR')"

                        CNSQL.CommandText = SQL
                        ' The command is reused across iterations, so the previous row's
                        ' parameters must be removed first.
                        CNSQL.Parameters.Clear()
                        CNSQL.Parameters.AddWithValue("CCODCLI", CMB_GRUP.SelectedValue.ToString.Trim)
                        CNSQL.Parameters.AddWithValue("CREF", Reader("CREF").ToString.Trim)
                        RAM = CNSQL.ExecuteNonQuery

                        TotalRAM = TotalRAM + RAM
                    End If
                End While
                Reader.Close() : Reader = Nothing
                MessageBox.Show("Actualitzats " & TotalRAM & " registres.", "Actualitzar Preus...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch EX As Exception
            MessageBox.Show(EX.Message, "Actualitzar Preus...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not Reader Is Nothing Then Reader.Close() : Reader = Nothing
            If Not CNSQL Is Nothing Then CNSQL.Dispose() : CNSQL = Nothing
            If Not ART_ALTA Is Nothing Then ART_ALTA.Dispose() : ART_ALTA = Nothing
            ' Runs even after an error or a "No", so the grid always shows the current state of
            ' ATIPICAS.
            Refrescar()

        End Try

    End Sub
    ''' <summary>
    ''' Returns True when at least one ATIPICAS row matches all five key values; the reader and
    ''' command are released in the Finally block whichever way it returns.
    ''' </summary>
    Private Function Existeix_Atipicas(ByVal cclavec As String, ByVal ccodcli As String, ByVal cclavea As String, ByVal cref As String, ByVal ccoddiv As String) As Boolean
        Dim SQL As String
        Dim CMD As OdbcCommand
        Dim Reader As OdbcDataReader

        SQL = "SELECT CREF FROM ATIPICAS WHERE CCLAVEC = ? AND CCODCLI = ? AND CCLAVEA = ? AND CREF = ? AND CCODDIV = ?"
        CMD = FPE.CreateCommand
        CMD.CommandText = SQL
        CMD.Parameters.AddWithValue("CCLAVEC", cclavec)
        CMD.Parameters.AddWithValue("CCODCLI", ccodcli)
        CMD.Parameters.AddWithValue("CCLAVEA", cclavea)
        CMD.Parameters.AddWithValue("CREF", cref)
        CMD.Parameters.AddWithValue("CCODDIV", ccoddiv)
        Reader = CMD.ExecuteReader

        Try
            If Reader.Read Then Return True
            Return False
        Finally
            Reader.Close() : CMD.Dispose()
        End Try

    End Function
    ''' <summary>
    ''' Leaving an emptied combo reloads without the group filter, because clearing the text alone
    ''' does not raise SelectedIndexChanged.
    ''' </summary>
    Private Sub CMB_GRUP_LostFocus(sender As Object, e As EventArgs) Handles CMB_GRUP.LostFocus
        If CMB_GRUP.Text = "" Then Refrescar()
    End Sub
    Private Sub CMB_GRUP_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_GRUP.SelectedIndexChanged
        Refrescar()
    End Sub
    ''' <summary>
    ''' Defines the grid columns by hand, each with a Name equal to its data column, because the
    ''' rest of the form looks cells up by those names.
    ''' </summary>
    Private Sub G_ArtM_Definicio()
        With G_ArtM
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = False
            .AllowUserToOrderColumns = True
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = True
            .ColumnHeadersBorderStyle = Windows.Forms.DataGridViewHeaderBorderStyle.Raised
            .ColumnHeadersHeightSizeMode = Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
            .RowHeadersBorderStyle = Windows.Forms.DataGridViewHeaderBorderStyle.Raised
            .RowHeadersWidthSizeMode = Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
            .SelectionMode = Windows.Forms.DataGridViewSelectionMode.RowHeaderSelect
            .MultiSelect = False
        End With
        ' Without this, binding would add a second set of columns for every field of DT_ArtM.
        G_ArtM.AutoGenerateColumns = False
        'Posem el Grid
        Dim VCCLAVEC As New DataGridViewTextBoxColumn
        Dim VCCODCLI As New DataGridViewTextBoxColumn
        Dim VCCLAVEA As New DataGridViewTextBoxColumn
        Dim VCREF As New DataGridViewTextBoxColumn
        Dim VCCODFAM As New DataGridViewTextBoxColumn
        Dim VCNOMFAM As New DataGridViewTextBoxColumn
        Dim VCDETALLE As New DataGridViewTextBoxColumn
        Dim VNMODOP As New DataGridViewTextBoxColumn
        Dim VNPRECIO As New DataGridViewTextBoxColumn
        ' The new-price column is the only one left editable, and its numeric column type handles
        ' number entry.
        Dim VNPRECIO_NUEVO As New NumericDataGridViewTextBoxColumn
        Dim VNMODOD As New DataGridViewTextBoxColumn
        Dim VNDTO As New DataGridViewTextBoxColumn
        Dim VDFECINI As New DataGridViewTextBoxColumn
        Dim VDFECINI_NUEVO As New DataGridViewTextBoxColumn
        Dim VDFECFIN As New DataGridViewTextBoxColumn
        Dim VDFECFIN_NUEVO As New DataGridViewTextBoxColumn
        Dim VCCODDIV As New DataGridViewTextBoxColumn
        Dim VPROP1 As New DataGridViewTextBoxColumn
        Dim VPROP2 As New DataGridViewTextBoxColumn


        With VCCLAVEC
            .DataPropertyName = "CCLAVEC"

            .Visible = False
            .ReadOnly = True
            .DisplayIndex = 0
            .Name = "CCLAVEC"
        End With
        G_ArtM.Columns.Add(VCCLAVEC)
        With VCCODCLI
            .DataPropertyName = "CCODCLI"
            .HeaderText = "Grup"
            .Visible = True
            .ReadOnly = True
            .DisplayIndex = 1
            .Name = "CCODCLI"
        End With
        G_ArtM.Columns.Add(VCCODCLI)
        With VCCLAVEA
            .DataPropertyName = "CCLAVEA"
            .Visible = False
            .ReadOnly = True
            .DisplayIndex = 2
            .Name = "CCLAVEA"
        End With
        G_ArtM.Columns.Add(VCCLAVEA)
        With VCREF
            .DataPropertyName = "CREF"
            .HeaderText = "Article"
            .Visible = True
            .ReadOnly = True
            .DisplayIndex = 3
            .Name = "CREF"
        End With
        G_ArtM.Columns.Add(VCREF)
        With VCCODFAM
            .DataPropertyName = "CCODFAM"
            .HeaderText = "Codi Família"
            .Visible = False
            .ReadOnly = True
            .DisplayIndex = 4
            .Name = "CCODFAM"
        End With
        G_ArtM.Columns.Add(VCCODFAM)
        With VCNOMFAM
            .DataPropertyName = "CNOMFAM"
            .HeaderText = "Família"
            .Visible = True
            .ReadOnly = True
            .DisplayIndex = 5
            .Name = "CNOMFAM"
        End With
        G_ArtM.Columns.Add(VCNOMFAM)
        With VCDETALLE
            .DataPropertyName = "CDETALLE"
            .HeaderText = "Descripció de l'article"
            .Visible = True
            .ReadOnly = True
            .DisplayIndex = 6
            .Name = "CDETALLE"
        End With
        G_ArtM.Columns.Add(VCDETALLE)
        With VNMODOP
            .DataPropertyName = "NMODOP"
            .Visible = False
            .ReadOnly = True
            .DisplayIndex = 7
            .Name = "NMODOP"
        End With
        G_ArtM.Columns.Add(VNMODOP)
        With VNPRECIO
            .DataPropertyName = "NPRECIO"
            .HeaderText = "Preu Actual"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = Format_Preu
            .ReadOnly = True
            .DisplayIndex = 8
            .Name = "NPRECIO"


        End With
        G_ArtM.Columns.Add(VNPRECIO)
        With VNPRECIO_NUEVO
            .DataPropertyName = "NPRECIO_NUEVO"
            .HeaderText = "Nou Preu"
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.Format = Format_Preu
            .ReadOnly = False
            .DisplayIndex = 9
            .Name = "NPRECIO_NUEVO"
        End With
        G_ArtM.Columns.Add(VNPRECIO_NUEVO)
        With VNMODOD
            .DataPropertyName = "NMODOD"
            .Visible = False
            .ReadOnly = True
            .DisplayIndex = 10
            .Name = "NMODOD"
        End With
        G_ArtM.Columns.Add(VNMODOD)
        With VNDTO
            .DataPropertyName = "NDTO"
            .Visible = False
            .ReadOnly = True
            .DisplayIndex = 11
            .Name = "NDTO"
        End With
        G_ArtM.Columns.Add(VNDTO)
        ' Visible is set twice; the later False wins, so the original start date is hidden and
        ' only the new one is shown.
        With VDFECINI
            .DataPropertyName = "DFECINI"
            .Visible = True
            .ReadOnly = True
            .DisplayIndex = 12
            .DefaultCellStyle.Format = "d"
            .HeaderText = "Inici"
            .Name = "DFECINI"
            .Visible = False
        End With
        G_ArtM.Columns.Add(VDFECINI)
        With VDFECINI_NUEVO
            .DataPropertyName = "DFECINI_NUEVO"
            .Visible = True
            .ReadOnly = True
            .DisplayIndex = 13
            .DefaultCellStyle.Format = "d"
            .HeaderText = "Nou Inici"
            .Name = "DFECINI_NUEVO"
        End With
        G_ArtM.Columns.Add(VDFECINI_NUEVO)
        ' As with DFECINI, the final Visible = False hides the original end date.
        With VDFECFIN
            .DataPropertyName = "DFECFIN"
            .Visible = True
            .ReadOnly = True
            .DisplayIndex = 14
            .DefaultCellStyle.Format = "d"
            .HeaderText = "Fi"
            .Name = "DFECFIN"
            .Visible = False

        End With
        G_ArtM.Columns.Add(VDFECFIN)
        With VDFECFIN_NUEVO
            .DataPropertyName = "DFECFIN_NUEVO"
            .Visible = True
            .ReadOnly = True
            .DisplayIndex = 15
            .DefaultCellStyle.Format = "d"
            .HeaderText = "Nou Fi"
            .Name = "DFECFIN_NUEVO"
        End With
        G_ArtM.Columns.Add(VDFECFIN_NUEVO)
        With VCCODDIV
            .DataPropertyName = "CCODDIV"
            .Visible = False
            .ReadOnly = True
            .DisplayIndex = 16
            .Name = "CCODDIV"
        End With
        G_ArtM.Columns.Add(VCCODDIV)
        With VPROP1
            .DataPropertyName = "CPROP1"
            .Visible = False
            .ReadOnly = True
            .DisplayIndex = 17
            .Name = "CPROP1"
        End With
        G_ArtM.Columns.Add(VPROP1)
        With VPROP2
            .DataPropertyName = "CPROP2"
            .Visible = False
            .ReadOnly = True
            .DisplayIndex = 18
            .Name = "CPROP2"
        End With
        G_ArtM.Columns.Add(VPROP2)

        ' Binding happens after all columns exist, so every DataPropertyName finds its column.
        G_ArtM.DataSource = BS_ArtM
        FF.DefaultShowDateInBetweenOperator = True
        FF.DefaultShowNumericInBetweenOperator = True
        _extender.FilterFactory = FF
    End Sub
    ''' <summary>
    ''' Deletes the ATIPICAS row under the grid cursor through M_Tarifes, using its key fields and
    ''' the CPROP1 and CPROP2 values, and reloads only on success.
    ''' </summary>
    Private Sub B_Esborrar_Click(sender As Object, e As EventArgs) Handles B_Esborrar.Click
        Dim respon As DialogResult = DialogResult.No
        Dim trobat As Boolean = False
        Dim CCLAVEC As String = ""
        Dim CCODCLI As String = ""
        Dim CCLAVEA As String = ""
        Dim CREF As String = ""
        Dim CCODDIV As String = ""
        Dim CPROP1 As String = ""
        Dim CPROP2 As String = ""
        Try
            Rutina = Me.Text
            respon = MessageBox.Show("Segur/a d'esborrar el registre actiu?", Rutina, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If respon = DialogResult.Yes Then
                ' If there is no current row, this throws, and the Catch shows the message instead
                ' of deleting.
                CCLAVEC = G_ArtM.Item("CCLAVEC", G_ArtM.CurrentRow.Index).Value.ToString.Trim
                CCODCLI = G_ArtM.Item("CCODCLI", G_ArtM.CurrentRow.Index).Value.ToString.Trim
                CCLAVEA = G_ArtM.Item("CCLAVEA", G_ArtM.CurrentRow.Index).Value.ToString.Trim
                CREF = G_ArtM.Item("CREF", G_ArtM.CurrentRow.Index).Value.ToString.Trim
                CCODDIV = G_ArtM.Item("CCODDIV", G_ArtM.CurrentRow.Index).Value.ToString.Trim
                CPROP1 = G_ArtM.Item("CPROP1", G_ArtM.CurrentRow.Index).Value.ToString.Trim
                CPROP2 = G_ArtM.Item("CPROP2", G_ArtM.CurrentRow.Index).Value.ToString.Trim

                trobat = M_Tarifes.Esborrar_Registre_Tarifa(CCLAVEC, CCODCLI, CCLAVEA, CREF, CCODDIV, CPROP1, CPROP2)
                If trobat = False Then
                    MessageBox.Show("Error: No s'ha pogut esborrar!!!", Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Refrescar()
                End If
            End If
        Catch EX As Exception
            MessageBox.Show(EX.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False when the user cancels the print dialog; the grid printer is built before the
    ''' dialog, with the group text in its title.
    ''' </summary>
    Private Function SetupThePrinting() As Boolean
        Dim MyPrintDialog As PrintDialog = New PrintDialog()

        Impressora = New DataGridViewPrinter(G_ArtM, MyPrintDocument, False, True, "Llista de Preus: " & CMB_GRUP.Text, New Font("Tahoma", 18, FontStyle.Regular, GraphicsUnit.Point), Color.Black, True)

        MyPrintDialog.AllowCurrentPage = False
        MyPrintDialog.AllowPrintToFile = False
        MyPrintDialog.AllowSelection = False
        MyPrintDialog.AllowSomePages = False
        MyPrintDialog.PrintToFile = False
        MyPrintDialog.ShowHelp = False
        MyPrintDialog.ShowNetwork = False

        If (MyPrintDialog.ShowDialog() <> DialogResult.OK) Then
            Return False
        End If

        MyPrintDocument.DocumentName = "Tarifa Client"
        MyPrintDocument.PrinterSettings = MyPrintDialog.PrinterSettings
        MyPrintDocument.DefaultPageSettings = MyPrintDialog.PrinterSettings.DefaultPageSettings
        ' PrintDocument margins are in hundredths of an inch, so each side gets 0.4 inch.
        MyPrintDocument.DefaultPageSettings.Margins = New Margins(40, 40, 40, 40)

        Return True

    End Function
    ''' <summary>
    ''' Printing requires a group in the combo, and pending edits are committed first so they appear
    ''' on paper.
    ''' </summary>
    Private Sub B_Imprimir_Click(sender As Object, e As EventArgs) Handles B_Imprimir.Click
        Try
            BS_ArtM.EndEdit()
            If Len(CMB_GRUP.Text) > 0 Then
                If SetupThePrinting() Then MyPrintDocument.Print()
            End If
        Catch EX As Exception
            MessageBox.Show(EX.Message, "Imprimir tarifa ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' DrawDataGridView reports whether rows remain, and HasMorePages then asks for another page.
    ''' </summary>
    Private Sub MyPrintDocument_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles MyPrintDocument.PrintPage
        Dim more As Boolean
        more = Impressora.DrawDataGridView(e.Graphics)

        If more = True Then
            e.HasMorePages = True
        End If
    End Sub
    ''' <summary>
    ''' Restores the row's new price and dates from the stored values, which makes RowPostPaint
    ''' paint it white again.
    ''' </summary>
    Private Sub G_ArtM_DoubleClick(sender As Object, e As EventArgs) Handles G_ArtM.DoubleClick
        Dim row As DataGridViewRow
        row = G_ArtM.CurrentRow
        If row Is Nothing Then Exit Sub
        row.Cells("NPRECIO_NUEVO").Value = row.Cells("NPRECIO").Value
        row.Cells("DFECINI_NUEVO").Value = row.Cells("DFECINI").Value
        row.Cells("DFECFIN_NUEVO").Value = row.Cells("DFECFIN").Value
    End Sub
    ''' <summary>
    ''' Paints every cell of the row light green when the new price or either new date differs from
    ''' the stored value, and white otherwise; B_Sortir relies on this color.
    ''' </summary>
    Private Sub G_ArtM_RowPostPaint(sender As Object, e As DataGridViewRowPostPaintEventArgs) Handles G_ArtM.RowPostPaint

        Dim SOriginal, SNou As String
        Dim IniciOriginal, IniciNou, FiOriginal, FiNou As String
        Dim EsDiferent As Boolean = True
        Dim cell As DataGridViewCell
        SOriginal = G_ArtM.Rows(e.RowIndex).Cells("NPRECIO").Value.ToString()
        SNou = G_ArtM.Rows(e.RowIndex).Cells("NPRECIO_NUEVO").Value.ToString
        IniciOriginal = G_ArtM.Rows(e.RowIndex).Cells("DFECINI").Value.ToString
        IniciNou = G_ArtM.Rows(e.RowIndex).Cells("DFECINI_NUEVO").Value.ToString
        FiOriginal = G_ArtM.Rows(e.RowIndex).Cells("DFECFIN").Value.ToString
        FiNou = G_ArtM.Rows(e.RowIndex).Cells("DFECFIN_NUEVO").Value.ToString


        ' The price is compared as a number and the dates as text, and the first difference found
        ' jumps straight to FiGestor.
        EsDiferent = False

        ' A new date equal to this fixed literal gets a white font, which hides it on the default
        ' white background.
        If CDate(IniciNou) = #12/30/1899# Then
            G_ArtM.Rows(e.RowIndex).Cells("DFECINI_NUEVO").Style.ForeColor = Color.White
        End If
        If CDate(FiNou) = #12/30/1899# Then
            G_ArtM.Rows(e.RowIndex).Cells("DFECFIN_NUEVO").Style.ForeColor = Color.White
        End If

        ' Numeric comparison makes 10 and 10.00 count as equal even if their text differs.
        If CDbl(SOriginal) = CDbl(SNou) Then
            EsDiferent = False
        Else
            EsDiferent = True
            GoTo FiGestor
        End If

        If IniciNou = IniciOriginal Then
            EsDiferent = False
        Else
            EsDiferent = True
            GoTo FiGestor
        End If

        If FiOriginal = FiNou Then
            EsDiferent = False
        Else
            EsDiferent = True
        End If
FiGestor:

        ' The color is set on the cell styles, so it stays with the row until the next paint of
        ' that row changes it.
        If EsDiferent = False Then
            For Each cell In G_ArtM.Rows(e.RowIndex).Cells
                cell.Style.BackColor = Color.White
            Next
        ElseIf EsDiferent = True Then
            For Each cell In G_ArtM.Rows(e.RowIndex).Cells
                cell.Style.BackColor = Color.LightGreen
            Next
        End If

    End Sub
    ''' <summary>
    ''' Same as the group combo: clearing the family text reloads without the family filter.
    ''' </summary>
    Private Sub CMB_FAMILIA_LostFocus(sender As Object, e As EventArgs) Handles CMB_FAMILIA.LostFocus
        If CMB_FAMILIA.Text = "" Then Refrescar()
    End Sub
    ''' <summary>
    ''' Each new family choice reloads the grid and discards unsaved edits in the _NUEVO columns.
    ''' </summary>
    Private Sub CMB_FAMILIA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_FAMILIA.SelectedIndexChanged
        Refrescar()
    End Sub
End Class
