' Runs a SQL query chosen from the .sql files in the local sql folder over ODBC, shows the result
' in a read-only grid with optional column filters, and sends it to a printer, to Excel or to an
' XML file. A matching .fmt file has one semicolon-separated line per field and is parsed into
' Query_Format. That array then drives the grid captions, formats and alignment, the Excel column
' formats, and, when any line carries a fifth part, a pivot-style Excel layout. DA_GridM fills
' DT_GridM, BS_GridM wraps it and the grid binds to BS_GridM. Refrescar clears the table and
' reruns G_ConsultesM_Init whenever another query is chosen. Every format load starts from
' Netejar_Format, so lines and the pivot flag from an earlier file never carry over.
Imports GridViewExtensions
Imports GridViewExtensions.GridFilterFactories
Imports GridViewExtensions.GridFilters
Public Class F_ConsultesMF
    Implements M_Interfaces.IForms

    ''' <summary>
    ''' Adapter, table and binding source form the data path: the adapter fills the table, the
    ''' binding source wraps it and the grid binds to the binding source; Finalitzar disposes all
    ''' three.
    ''' </summary>
    Private DA_GridM As New Odbc.OdbcDataAdapter
    Private DT_GridM As New DataTable
    Private BS_GridM As New BindingSource
    ''' <summary>
    ''' Folder holding both the .sql query files and their .fmt format files; Dir returns bare
    ''' names, so this prefix is added back before any file is opened.
    ''' </summary>
    Private Ruta_Sql As String = RutaLocal + "sql\"
    Private SQL_Consulta As String
    ''' <summary>
    ''' Format lines as read by Carregar_Format, stored from index 1; index 0 is left unused.
    ''' </summary>
    Private Query_Format() As Field_Format
    Friend FF As New DefaultGridFilterFactory
    Friend Impressora As MelviTor.DataGridViewPrinter
    ''' <summary>
    ''' Number of format lines last loaded, passed to Aplicar_Format_Grid and used as the upper
    ''' bound when GridAExcel searches Query_Format.
    ''' </summary>
    Private Actual As Integer
    Private Format_Actual As String
    Private Align_Actual As String
    ''' <summary>
    ''' Set by Carregar_Format when any line has a fifth part; B_Excel_Click then picks the pivot
    ''' export GridAExcel_TD instead of the flat one.
    ''' </summary>
    Friend HiHa_Taula_Dinamica As Boolean
    ''' <summary>
    ''' Counts of ROW and COLUMN format lines; Carregar_Format adds to them and only
    ''' G_ConsultesM_Init resets them, so format loads from other paths keep adding to the totals.
    ''' </summary>
    Friend Files As Integer
    Friend Columnes As Integer
    Private Arxiu_Format As String
    ''' <summary>
    ''' One format line: Field;Caption;Format;Alignment, optionally followed by Dinamica (ROW,
    ''' COLUMN or VALUE) and Ordre, the sheet row or column used in the pivot export; Ordre is 1
    ''' when Dinamica is given without it.
    ''' </summary>
    Private Structure Field_Format
        Dim Field As String
        Dim Caption As String
        Dim Format As String
        Dim Alignment As String
        Dim Dinamica As String
        Dim Ordre As Integer
    End Structure

    ''' <summary>
    ''' Closing by any route ends in Finalitzar, which disposes the data objects and then the form.
    ''' </summary>
    Private Sub F_ConsultesMF_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Finalitzar()
    End Sub
    ''' <summary>
    ''' Me.Parent is used for the wait cursor, so the form expects to be hosted inside a parent
    ''' control. The query and format lists are filled only when the comparison below holds;
    ''' otherwise both combo boxes stay empty.
    ''' </summary>
    Private Sub F_ConsultesMF_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Parent.Cursor = Cursors.WaitCursor
        Carregar_Form(Me, TT)
        If AZ_5333883349634344 = 19620328 Then
            Form_Bindings()
        End If
        CMB_Filtre.Text = "Off: Desactivar filtre"
        Me.Parent.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Loads the SQL text from the file named in CMB_CONSULTA, looks for a format file of the same
    ''' name ending in .fmt, runs the query through ODBC into DT_GridM and binds it to the grid. Any
    ''' failure, such as a missing file or a query error, shows the message and closes the form.
    ''' </summary>
    Private Sub G_ConsultesM_Init()

        Try
            ' Reset here because Carregar_Format only ever increments them.
            Files = 0
            Columnes = 0

            Dim sr As System.IO.StreamReader = System.IO.File.OpenText(Ruta_Sql & CMB_CONSULTA.Text)
            SQL_Consulta = sr.ReadToEnd

            sr.Close()
            Netejar_Format()
            ' Example: Vendes.sql gives Vendes.fmt in the same folder; when that file exists it is
            ' also shown as the selected format.
            Arxiu_Format = Ruta_Sql & Replace(CMB_CONSULTA.Text, ".sql", ".fmt")
            If Dir(Arxiu_Format) <> "" Then
                CMB_FORMAT.Text = Replace(CMB_CONSULTA.Text, ".sql", ".fmt")
                Actual = Carregar_Format(Arxiu_Format)
            End If

            Dim Comando As Odbc.OdbcCommand
            Comando = FPE.CreateCommand

            Comando.CommandText = SQL_Consulta
            DA_GridM.SelectCommand = Comando
            ' Fill builds the table columns from the query result; Refrescar clears those columns
            ' first, so a new query does not add its columns beside the old ones.
            DA_GridM.Fill(DT_GridM)
            BS_GridM.DataSource = DT_GridM
            With G_ConsultesM
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .ReadOnly = True
                .AllowUserToOrderColumns = True
                .AllowUserToResizeColumns = True
                .AllowUserToResizeRows = True
                .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
                .RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Raised
                .RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders
                .SelectionMode = DataGridViewSelectionMode.RowHeaderSelect
                .MultiSelect = False
            End With

            ' Columns are generated from the table, so their names equal the query's field names,
            ' which is how Aplicar_Format_Grid finds them.
            G_ConsultesM.AutoGenerateColumns = True
            G_ConsultesM.DataSource = BS_GridM
            G_ConsultesM.AutoResizeColumns()
            ' Arxiu_Format is always set above, so this runs even without a format file; Actual is
            ' then 0 from Netejar_Format and the loop applies nothing.
            If Arxiu_Format <> "" Then
                Aplicar_Format_Grid(Actual)
            End If
            ' Enables the between operator in the filter boxes for date and numeric columns.
            FF.DefaultShowDateInBetweenOperator = True
            FF.DefaultShowNumericInBetweenOperator = True

            _extender.FilterFactory = FF
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Consulta SP ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try

    End Sub
    ''' <summary>
    ''' The table is disposed and set to Nothing before Close, so Finalitzar, reached through
    ''' FormClosing, skips it instead of disposing it a second time.
    ''' </summary>
    Private Sub B_Sortir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Sortir.Click
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Consulta SP ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If DT_GridM IsNot Nothing Then
                DT_GridM.Dispose()
                DT_GridM = Nothing
            End If

            Me.Close()
        End Try
    End Sub
    Private Sub B_Refrescar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Refrescar.Click
        Refrescar()
    End Sub
    ''' <summary>
    ''' Acts on the exact text of a filter combo entry; any other text changes nothing. Off clears
    ''' the criteria and hides the filter boxes, And and Or show them and set how criteria combine,
    ''' and Reset clears criteria while keeping the boxes and the operator.
    ''' </summary>
    Private Sub Filtratge(ByVal cas As String)
        Select Case cas
            Case "Off: Desactivar filtre"
                _extender.ClearFilters()
                _extender.FilterBoxPosition = FilterPosition.Neither
            Case "And: Tots els criteris"
                _extender.FilterBoxPosition = FilterPosition.Default
                _extender.Operator = LogicalOperators.AndOp
            Case "Or: Algun dels criteris"
                _extender.FilterBoxPosition = FilterPosition.Default
                _extender.Operator = LogicalOperators.OrOp
            Case "Reset: Netejar criteris"
                _extender.ClearFilters()

        End Select
    End Sub
    Private Sub CMB_Filtre_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_Filtre.DropDownClosed
        Filtratge(CMB_Filtre.Text)
    End Sub
    Private Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
        'no fer res
    End Sub

    ''' <summary>
    ''' Each object is disposed once and set to Nothing, so a second call skips it; the form itself
    ''' is disposed last.
    ''' </summary>
    Private Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
        If BS_GridM IsNot Nothing Then
            BS_GridM.Dispose()
            BS_GridM = Nothing
        End If

        If DT_GridM IsNot Nothing Then
            DT_GridM.Dispose()
            DT_GridM = Nothing
        End If

        If DA_GridM IsNot Nothing Then
            DA_GridM.Dispose()
            DA_GridM = Nothing
        End If
        Me.Dispose()
    End Sub

    Private Sub Guardar(ByVal registre As System.Data.DataRow) Implements M_Interfaces.IForms.Guardar
        'no fer res
    End Sub
    ''' <summary>
    ''' The grid is unbound and the table emptied of rows and columns before G_ConsultesM_Init fills
    ''' it again, so the grid never shows a half-rebuilt table and the new query gets a fresh column
    ''' set.
    ''' </summary>
    Private Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
        Me.Cursor = Cursors.WaitCursor
        DA_GridM.Dispose()
        G_ConsultesM.DataSource = Nothing
        DT_GridM.Columns.Clear()
        DT_GridM.Clear()
        G_ConsultesM_Init()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Dir with a pattern returns the first matching file name and each later call without
    ''' arguments the next one, until it returns an empty string.
    ''' </summary>
    Private Sub Form_Bindings()
        Dim fitxer As String
        CMB_CONSULTA.Items.Clear()
        fitxer = Dir(Ruta_Sql & "*.sql")
        Do While fitxer <> ""
            CMB_CONSULTA.Items.Add(fitxer)
            fitxer = Dir()
        Loop
        CMB_FORMAT.Items.Clear()
        fitxer = Dir(Ruta_Sql & "*.fmt")
        Do While fitxer <> ""
            CMB_FORMAT.Items.Add(fitxer)
            fitxer = Dir()
        Loop
    End Sub
    Private Sub CMB_CONSULTA_LostFocus(sender As Object, e As System.EventArgs) Handles CMB_CONSULTA.LostFocus
    End Sub
    ''' <summary>
    ''' Each new choice reruns the full load, including the automatic format lookup.
    ''' </summary>
    Private Sub CMB_CONSULTA_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles CMB_CONSULTA.SelectedIndexChanged
        Refrescar()
    End Sub
    ''' <summary>
    ''' Builds the grid printer before showing the dialog, with the query name as title, then copies
    ''' the chosen printer and its page settings into MyPrintDocument. Returns False when the dialog
    ''' is not confirmed, so nothing is printed.
    ''' </summary>
    Private Function SetupThePrinting() As Boolean


        Dim Opcions As New PrintDialog

        Impressora = New MelviTor.DataGridViewPrinter(G_ConsultesM, MyPrintDocument, False, True, "Consulta: " & CMB_CONSULTA.Text, New Font("Tahoma", 18, FontStyle.Regular, GraphicsUnit.Point), Color.Black, True)

        Opcions.AllowCurrentPage = False
        Opcions.AllowPrintToFile = False
        Opcions.AllowSelection = False
        Opcions.AllowSomePages = False
        Opcions.PrintToFile = False
        Opcions.ShowHelp = False
        Opcions.ShowNetwork = False

        If Opcions.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Return False
        End If

        MyPrintDocument.DocumentName = "Consulta"
        MyPrintDocument.PrinterSettings = Opcions.PrinterSettings
        MyPrintDocument.DefaultPageSettings = Opcions.PrinterSettings.DefaultPageSettings
        ' Margins are in hundredths of an inch, so 40 gives 0.4 inch on each side.
        MyPrintDocument.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(40, 40, 40, 40)

        Return True
    End Function
    Private Sub B_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles B_Imprimir.Click
        Try
            If SetupThePrinting() Then
                MyPrintDocument.Print()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Imprimir consulta ...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' DrawDataGridView draws one page and reports whether rows remain; HasMorePages otherwise
    ''' stays False, which ends the print job.
    ''' </summary>
    Private Sub MyPrintDocument_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles MyPrintDocument.PrintPage
        Dim more As Boolean = Impressora.DrawDataGridView(e.Graphics)

        If more = True Then

            e.HasMorePages = True

        End If

    End Sub
    ''' <summary>
    ''' The format combo is read again here, so the export uses whatever format is selected now, not
    ''' necessarily the one the grid was loaded with. With no selection Query_Format is empty and
    ''' the flat export runs unformatted.
    ''' </summary>
    Private Sub B_Excel_Click(sender As System.Object, e As System.EventArgs) Handles B_Excel.Click
        Dim resultat As Boolean

        Netejar_Format()
        If CMB_FORMAT.Text <> "" Then
            Arxiu_Format = Ruta_Sql & CMB_FORMAT.Text
            If Dir(Arxiu_Format) <> "" Then
                Actual = Carregar_Format(Arxiu_Format)
            End If
        End If
        If HiHa_Taula_Dinamica = False Then
            resultat = GridAExcel(G_ConsultesM)
        Else
            resultat = GridAExcel_TD(G_ConsultesM)
        End If

    End Sub
    ''' <summary>
    ''' Writes the grid into a new worksheet: row 1 holds the column names or their captions, and
    ''' data starts at row 2. Every column is first set to text format, then a format line whose
    ''' Field matches the column name, ignoring case, replaces the caption, format and alignment.
    ''' Excel is left visible and open for the user; on error it is closed and False is returned.
    ''' </summary>
    Public Function GridAExcel(ElGrid As System.Windows.Forms.DataGridView) As Boolean
        Dim ApExcel = New Microsoft.Office.Interop.Excel.ApplicationClass
        Dim LibExcel As Microsoft.Office.Interop.Excel.Workbook
        Dim FolExcel As Microsoft.Office.Interop.Excel.Worksheet
        Dim n_fields As Integer
        Dim m_registres As Integer
        Dim Fila As Integer
        Dim Columna As Integer
        Dim Format_Fila As Integer
        Dim Cel As Microsoft.Office.Interop.Excel.Range
        Dim ValorActual As String

        Try
            LibExcel = ApExcel.Workbooks.Add()
            FolExcel = LibExcel.Worksheets.Add
            n_fields = ElGrid.ColumnCount
            ' For G_ConsultesM, adding rows is disabled in G_ConsultesM_Init, so RowCount counts
            ' data rows only.
            m_registres = ElGrid.RowCount
            For Columna = 1 To n_fields
                'Escriure capçaleres i format de les columnes
                Cel = FolExcel.Columns(Columna)
                ValorActual = ElGrid.Columns(Columna - 1).Name
                FolExcel.Cells.Item(1, Columna) = ValorActual
                Cel.NumberFormat = "@"
                ' UBound above 0 means a format is loaded; only the first matching line applies
                ' because of Exit For.
                If UBound(Query_Format) > 0 Then
                    For Format_Fila = 1 To Actual
                        If UCase(ValorActual) = UCase(Query_Format(Format_Fila).Field) Then
                            FolExcel.Cells.Item(1, Columna) = Query_Format(Format_Fila).Caption
                            Format_Actual = Query_Format(Format_Fila).Format
                            Select Case Format_Actual
                                Case "TEXT"

                                Case Else
                                    ' Swaps commas and dots through a temporary semicolon:
                                    ' #,##0.00 becomes #.##0,00. A TEXT format keeps the text
                                    ' format set above.
                                    Format_Actual = Replace(Format_Actual, ",", ";")
                                    Format_Actual = Replace(Format_Actual, ".", ",")
                                    Format_Actual = Replace(Format_Actual, ";", ".")
                                    Cel.NumberFormat = Format_Actual
                            End Select

                            Align_Actual = Query_Format(Format_Fila).Alignment
                            Select Case Align_Actual
                                Case "LEFT"
                                    Cel.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft
                                Case "RIGHT"
                                    Cel.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight
                                Case Else
                                    'NO HAGUEU RES
                            End Select

                            Exit For
                        End If
                    Next
                End If
            Next

            'Omplir el Fulls
            For Fila = 0 To m_registres - 1
                For Columna = 0 To n_fields - 1
                    ' Excel cells are 1-based and the header occupies row 1, hence the offsets of
                    ' 2 and 1.
                    FolExcel.Cells.Item(Fila + 2, Columna + 1) = ElGrid.Rows(Fila).Cells(Columna).Value
                Next
            Next

            'Capçaleres en Negrita
            Cel = FolExcel.Range("1:1")

            ' Applied last, so the header row is bold and left aligned even in columns aligned
            ' right.
            Cel.Font.Bold = 1
            Cel.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft

            'Ajustar columnes
            FolExcel.Columns.AutoFit()
            'Visibilitat del Excel

            ApExcel.Application.Visible = True
            FolExcel = Nothing
            LibExcel = Nothing

            ApExcel = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error exportant a Excel...")
            If FolExcel IsNot Nothing Then
                FolExcel = Nothing
            End If
            If LibExcel IsNot Nothing Then
                LibExcel = Nothing
            End If
            If ApExcel IsNot Nothing Then
                ApExcel.Quit()
                ApExcel = Nothing
            End If
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Builds a pivot-style sheet from the format lines: distinct combinations of COLUMN field
    ''' values become sheet columns, distinct combinations of ROW field values become sheet rows,
    ''' and each VALUE field fills the cell where its row and column meet. Everything is first
    ''' collected in files_RCV and then written cell by cell. Without a loaded format it returns
    ''' False and writes nothing.
    ''' </summary>
    Public Function GridAExcel_TD(ElGrid As System.Windows.Forms.DataGridView) As Boolean
        Dim ApExcel = New Microsoft.Office.Interop.Excel.ApplicationClass
        Dim LibExcel As Microsoft.Office.Interop.Excel.Workbook
        Dim FolExcel As Microsoft.Office.Interop.Excel.Worksheet
        Dim rang As Microsoft.Office.Interop.Excel.Range
        Dim rangTotal As String
        Dim n_camps_total As Integer
        Dim n_camps_dinamica_ROW As Integer
        Dim n_camps_dinamica_COLUMN As Integer
        Dim n_fields As Integer
        Dim m_registres As Integer
        Dim x As Integer
        Dim Ordre As Integer
        Dim capçaleres(,) As String

        Dim taules(,) As String
        Dim files_RCV(,) As String
        Dim columnes_RCV() As String
        Dim taules_RCV() As String
        Dim RCV_index As Integer
        Dim RCV_fila As Integer
        Dim ROW_total As Integer
        Dim COL_total As Integer
        Dim m As Integer
        Dim c As Integer
        Dim f As Integer
        Dim cc As Integer
        Dim cf As Integer
        Dim Excel_Alinear As String
        Dim Nom_caption As String
        Dim Nom_Tipus As String
        Dim Valor_Format As String


        Try
            If UBound(Query_Format) = 0 Then
                Return False
            End If
            LibExcel = ApExcel.Workbooks.Add()
            FolExcel = LibExcel.Worksheets.Add

            n_camps_total = UBound(Query_Format)
            n_camps_dinamica_ROW = 0
            n_camps_dinamica_COLUMN = 0
            ' Counts how many lines of each kind there are, which sets the size of the key areas.
            For x = 1 To n_camps_total
                Select Case Query_Format(x).Dinamica
                    Case "ROW"
                        n_camps_dinamica_ROW = n_camps_dinamica_ROW + 1
                    Case "COLUMN"
                        n_camps_dinamica_COLUMN = n_camps_dinamica_COLUMN + 1
                End Select
            Next
            ' Example: 2 ROW fields and 1 COLUMN field give ROW_total = 4 and COL_total = 2.
            ' Column keys then start at sheet column 4 and row keys start at sheet row 2. Without
            ' a COLUMN field, row 1 still holds the captions.
            ROW_total = n_camps_dinamica_ROW + 2
            COL_total = Math.Max(n_camps_dinamica_COLUMN, 1) + 1
            'Excel va dels camps actuals
            n_fields = ElGrid.ColumnCount
            m_registres = ElGrid.RowCount

            c = 0
            ' capçaleres and taules hold the distinct column and row key combinations found so
            ' far, one per second index from 1; c and m count them. Only the last dimension can
            ' grow under ReDim Preserve, so files_RCV puts sheet columns last and sizes sheet rows
            ' for the worst case of one row per grid row.
            ReDim capçaleres(n_camps_dinamica_COLUMN, c)
            ReDim files_RCV(COL_total + m_registres - 1, ROW_total + c)
            ReDim columnes_RCV(n_camps_dinamica_COLUMN)
            m = 0
            ReDim taules(n_camps_dinamica_ROW, m)
            ReDim taules_RCV(n_camps_dinamica_ROW)


            ' Format line cc is read for each grid column number cc, so the format file needs at
            ' least as many lines as the grid has columns; cell values are then looked up by the
            ' line's Field name.
            For f = 0 To m_registres - 1
                cf = 1
                For cc = 1 To n_fields
                    If Query_Format(cc).Dinamica = "COLUMN" Then
                        columnes_RCV(cf) = ElGrid.Rows(f).Cells(Query_Format(cc).Field).Value.ToString
                        cf = cf + 1
                    End If
                Next
                ' A result of 0 is treated as a combination not seen before: it is appended and
                ' its new index used. Example: rows with column keys A, B, A give indexes 1, 2, 1,
                ' and c ends at 2. Row keys below work the same way through taules and m.
                RCV_index = Index_Valor_Matriu(capçaleres, columnes_RCV, n_camps_dinamica_COLUMN, c)
                If RCV_index = 0 Then
                    c = c + 1
                    ReDim Preserve capçaleres(n_camps_dinamica_COLUMN, c)
                    ReDim Preserve files_RCV(COL_total + m_registres - 1, ROW_total + c)
                    'tornar a carregar la capçalera
                    For x = 1 To n_camps_dinamica_COLUMN
                        capçaleres(x, c) = columnes_RCV(x)

                    Next

                    RCV_index = c
                End If
                cf = 1
                For cc = 1 To n_fields
                    If Query_Format(cc).Dinamica = "ROW" Then
                        taules_RCV(cf) = ElGrid.Rows(f).Cells(Query_Format(cc).Field).Value.ToString
                        cf = cf + 1
                    End If
                Next
                RCV_fila = Index_Valor_Matriu(taules, taules_RCV, n_camps_dinamica_ROW, m)
                If RCV_fila = 0 Then
                    m = m + 1
                    ReDim Preserve taules(n_camps_dinamica_ROW, m)
                    'tornar a carregar la capçalera
                    For x = 1 To n_camps_dinamica_ROW
                        taules(x, m) = taules_RCV(x)

                    Next

                    RCV_fila = m
                End If

                'Files
                cf = 1
                ' ROW values go to sheet column Ordre of the key's row; COLUMN values go to rows 1
                ' onward of the key's column, in the order of their lines; VALUE goes where the
                ' two meet. Example with ROW_total 4 and COL_total 2: the first row key and first
                ' column key put the value at sheet row 2, column 4. A later grid row with the
                ' same keys overwrites that cell.
                For cc = 1 To n_camps_total
                    If Query_Format(cc).Dinamica = "ROW" Then
                        files_RCV(COL_total + RCV_fila - 1, Query_Format(cc).Ordre) = ElGrid.Rows(f).Cells(Query_Format(cc).Field).Value.ToString
                    Else
                        If Query_Format(cc).Dinamica = "COLUMN" Then
                            files_RCV(cf, ROW_total + RCV_index - 1) = ElGrid.Rows(f).Cells(Query_Format(cc).Field).Value.ToString
                            cf = cf + 1
                        Else
                            If Query_Format(cc).Dinamica = "VALUE" Then
                                files_RCV(COL_total + RCV_fila - 1, ROW_total + RCV_index - 1) = ElGrid.Rows(f).Cells(Query_Format(cc).Field).Value.ToString
                            End If
                        End If
                    End If
                Next
            Next

            'OMPLIR VALORS
            For f = 1 To COL_total + m_registres - 1
                ' Index 0 in either dimension is never written; rows 1 to COL_total + m_registres
                ' - 1 and columns 1 to ROW_total + c cover every stored cell, empty ones included.
                For cc = 1 To ROW_total + c
                    FolExcel.Cells.Item(f, cc) = files_RCV(f, cc)

                Next
            Next

            ' Places the captions and applies number format and alignment: a ROW line to its whole
            ' sheet column, a COLUMN line to its key row across the data columns, and a VALUE line
            ' to the whole data block. The COLUMN caption goes in the column just left of the
            ' data, ROW_total - 1.
            For x = 1 To n_fields

                Nom_caption = Query_Format(x).Caption
                Nom_Tipus = Query_Format(x).Dinamica
                Ordre = Query_Format(x).Ordre
                Valor_Format = Query_Format(x).Format
                Excel_Alinear = Query_Format(x).Alignment

                If Nom_Tipus = "ROW" Then
                    FolExcel.Cells.Item(1, Ordre) = Nom_caption
                End If
                If Nom_Tipus = "COLUMN" Then
                    FolExcel.Cells.Item(Ordre, ROW_total - 1) = Nom_caption
                End If

                Select Case Nom_Tipus
                    Case "ROW"
                        rang = FolExcel.Columns(Ordre)
                    Case "COLUMN"
                        rang = FolExcel.Range(FolExcel.Cells(Ordre, ROW_total), FolExcel.Cells(Ordre, ROW_total + c))
                    Case "VALUE"
                        rang = FolExcel.Range(FolExcel.Cells(COL_total, ROW_total), FolExcel.Cells(COL_total + m_registres, ROW_total + c))
                    Case Else
                        rang = Nothing
                End Select


                If Not rang Is Nothing Then

                    ' Text format first, replaced by the separator-swapped format unless the
                    ' format is TEXT, as in GridAExcel.
                    rang.NumberFormat = "@"

                    Select Case Valor_Format
                        Case "TEXT"
                        Case Else
                            Valor_Format = Replace(Valor_Format, ",", ";")
                            Valor_Format = Replace(Valor_Format, ".", ",")
                            Valor_Format = Replace(Valor_Format, ";", ".")
                            rang.NumberFormat = Valor_Format
                    End Select

                    Select Case Excel_Alinear
                        Case "LEFT"
                            rang.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft
                        Case "RIGHT"
                            rang.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight
                        Case Else
                            'do nothing
                    End Select

                End If
            Next

            'BOLD

            rangTotal = "1:" & COL_total - 1
            ' Bolds the header rows: the column keys, one row per COLUMN field, and the captions.
            rang = FolExcel.Rows(rangTotal)
            rang.Font.Bold = 1
            FolExcel.Columns.AutoFit()
            ' Excel is left open for the user; references are dropped without quitting it.
            ApExcel.Application.Visible = True

            FolExcel = Nothing
            LibExcel = Nothing
            ApExcel = Nothing

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error exportant a Excel...")
            If FolExcel IsNot Nothing Then
                FolExcel = Nothing
            End If
            If LibExcel IsNot Nothing Then
                LibExcel = Nothing
            End If
            If ApExcel IsNot Nothing Then
                ApExcel.Quit()
                ApExcel = Nothing
            End If
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Saves the current result with its schema as XML, in a data set named Dades with the table
    ''' named Consulta, the name B_Recuperar_Click looks up. Cancelling leaves FileName empty and
    ''' nothing is written.
    ''' </summary>
    Private Sub B_SAVE_Click(sender As System.Object, e As System.EventArgs) Handles B_SAVE.Click
        Dim SaveFileDialog1 As New System.Windows.Forms.SaveFileDialog()
        Try

            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = "xml"
            SaveFileDialog1.Filter = "Arxiu XML|*.xml"
            SaveFileDialog1.ShowDialog()
            If SaveFileDialog1.FileName <> "" Then

                Dim dts As New System.Data.DataSet("Dades")
                DT_GridM.TableName = "Consulta"
                ' A DataTable can belong to only one DataSet, so the Finally removes it again even
                ' when writing fails; otherwise the next save could not add it.
                dts.Tables.Add(DT_GridM)
                Try
                    dts.WriteXml(SaveFileDialog1.FileName, Data.XmlWriteMode.WriteSchema)
                Finally
                    dts.Tables.Remove(DT_GridM)
                End Try
                dts.Dispose()
                dts = Nothing
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error salvant arxiu xml...")
        End Try
    End Sub

    ''' <summary>
    ''' Loads a result saved by B_SAVE_Click and shows it instead of running a query; the selected
    ''' format file, if any, is reloaded and applied to the new columns.
    ''' </summary>
    Private Sub B_Recuperar_Click(sender As System.Object, e As System.EventArgs) Handles B_Recuperar.Click
        Dim OpenFileDialog1 As New OpenFileDialog()
        Try

            OpenFileDialog1.AddExtension = True
            OpenFileDialog1.DefaultExt = "xml"
            OpenFileDialog1.Filter = "Arxiu XML|*.xml"
            OpenFileDialog1.ShowDialog()
            If OpenFileDialog1.FileName <> "" Then
                Netejar_Format()
                If CMB_FORMAT.Text <> "" Then
                    Arxiu_Format = Ruta_Sql & CMB_FORMAT.Text
                    If Dir(Arxiu_Format) <> "" Then
                        Actual = Carregar_Format(Arxiu_Format)
                    End If
                Else
                    Arxiu_Format = ""
                End If
                Dim dts As New System.Data.DataSet("Dades")
                Dim Opcions_Xml As New System.Xml.XmlReaderSettings
                ' Without DTD processing or a resolver, a file containing a DTD raises an
                ' exception, caught below, and no external resources are loaded.
                Opcions_Xml.DtdProcessing = System.Xml.DtdProcessing.Prohibit
                Opcions_Xml.XmlResolver = Nothing
                Using Lector As System.Xml.XmlReader = System.Xml.XmlReader.Create(OpenFileDialog1.FileName, Opcions_Xml)
                    dts.ReadXml(Lector)
                End Using
                ' The loaded result is the one that Salvar writes next.
                DT_GridM = dts.Tables("Consulta").Copy
                G_ConsultesM.DataSource = Nothing
                ' The grid is bound through the data set and its Consulta member, while DT_GridM
                ' holds a separate copy.
                BS_GridM.DataSource = dts
                BS_GridM.DataMember = "Consulta"
                G_ConsultesM.DataSource = BS_GridM
                dts.Dispose()
                dts = Nothing
                If Arxiu_Format <> "" Then
                    Aplicar_Format_Grid(Actual)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error carregant arxiu xml...")
        End Try
    End Sub
    ''' <summary>
    ''' Reads lines until the first empty line or the end of the file, using the system's default
    ''' encoding. Each line splits at semicolons into at least four parts; fewer makes the index
    ''' access throw, and the reader is still closed by the Finally. Example:
    ''' IMPORT;Import;#,##0.00;RIGHT;VALUE gives Dinamica VALUE and Ordre 1 and sets the pivot flag.
    ''' Returns the number of lines read.
    ''' </summary>
    Private Function Carregar_Format(ByVal arxiu As String) As Integer

        Dim lin As String = ""
        Dim Substrings() As String
        Dim Dim_sub As Integer
        Netejar_Format()
        Dim SR As New System.IO.StreamReader(arxiu, System.Text.Encoding.Default)
        Actual = 0
        Try
            lin = SR.ReadLine
            Do While lin <> ""
                Actual = Actual + 1
                ' ReDim Preserve grows the array by one per line, keeping the entries from index
                ' 1.
                ReDim Preserve Query_Format(Actual)
                Substrings = lin.Split(New Char() {";"})
                Dim_sub = Substrings.GetUpperBound(0)

                With Query_Format(Actual)
                    .Field = Substrings(0)
                    .Caption = Substrings(1)
                    .Format = Substrings(2)
                    .Alignment = Substrings(3)
                    If Dim_sub > 3 Then
                        HiHa_Taula_Dinamica = True
                        .Dinamica = Substrings(4)
                        If Dim_sub > 4 Then
                            .Ordre = CInt(Substrings(5))
                        Else
                            .Ordre = 1
                        End If
                        Select Case .Dinamica
                            Case "ROW"
                                Files = Files + 1
                            Case "COLUMN"
                                Columnes = Columnes + 1
                        End Select

                    End If
                End With

                lin = SR.ReadLine
            Loop
        Finally
            'Ara farem servir Query_Format per a crear el Format
            SR.Close()
        End Try
        SR.Dispose()
        SR = Nothing
        Return Actual
    End Function
    ''' <summary>
    ''' Every Field in the first camps lines must name a grid column, or the method fails. TEXT
    ''' columns get a fixed width of 120 pixels instead of a display format; other formats are used
    ''' as .NET format strings as written, without the separator swap of the Excel exports.
    ''' </summary>
    Private Sub Aplicar_Format_Grid(ByVal camps As Integer)
        Dim col As System.Windows.Forms.DataGridViewColumn
        For x = 1 To camps
            col = G_ConsultesM.Columns(Query_Format(x).Field)
            col.HeaderText = Query_Format(x).Caption
            Format_Actual = Query_Format(x).Format
            Select Case Format_Actual
                Case "TEXT"
                    col.Width = 120
                Case Else
                    col.DefaultCellStyle.Format = Format_Actual
            End Select

            Align_Actual = Query_Format(x).Alignment
            Select Case Align_Actual
                Case "LEFT"
                    col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                    col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Case "RIGHT"
                    col.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Case Else
            End Select
            col = Nothing
        Next
    End Sub

    ''' <summary>
    ''' Resets the view: filters off and hidden, both combo boxes blank, grid unbound and format
    ''' cleared; DT_GridM itself keeps its rows until the next refresh.
    ''' </summary>
    Private Sub B_Netejar_Click(sender As System.Object, e As System.EventArgs) Handles B_Netejar.Click
        CMB_Filtre.Text = "Off: Desactivar filtre"
        Filtratge(CMB_Filtre.Text)
        CMB_CONSULTA.Text = ""
        CMB_FORMAT.Text = ""
        G_ConsultesM.DataSource = Nothing
        Netejar_Format()
    End Sub
    ''' <summary>
    ''' Clearing the array to index 0 marks "no format" for every later UBound check, and the
    ''' count of format lines goes back to 0.
    ''' </summary>
    Private Sub Netejar_Format()
        ReDim Query_Format(0)
        Actual = 0
        HiHa_Taula_Dinamica = False
    End Sub
End Class
