''' <summary>Consultes (F_ConsultesMF): hidden in the menu, opened with Alt+C; the list needs a licence.</summary>
<Collection("Programa")>
Public Class ConsultesTests
    ''' <summary>
    ''' Each test starts from the state Reiniciar leaves: data reloaded, company 01, no screen open,
    ''' no queued answers or recorded dialogs, and the licence value put back to 20120804.
    ''' </summary>
    Public Sub New()
        Programa.Reiniciar()
    End Sub

    ''' <summary>
    ''' The screen has no menu entry, so it is reached by sending Alt+C to the main window. Pantalla
    ''' then returns the newest open F_ConsultesMF.
    ''' </summary>
    Private Shared Function Obrir(Consulta As String) As F_ConsultesMF
        Programa.Drecera(Keys.Alt Or Keys.C)
        Dim P = Programa.Pantalla(Of F_ConsultesMF)()
        ' Selecting a query is what loads and runs it. Passing Nothing leaves the combo untouched,
        ' so a test can check the list before anything runs.
        If Consulta IsNot Nothing Then Programa.Ui(Sub() P.CMB_CONSULTA.SelectedItem = Consulta)
        Return P
    End Function

    ''' <summary>What Excel's stand-in writes when it is made visible, cell by cell, trimmed.</summary>
    Private Shared Function Excel(P As F_ConsultesMF) As String()
        Dim Sortida As New IO.StringWriter
        Dim Abans = Console.Out
        ' Console.Out is swapped for a StringWriter so the clicked export's console output can be
        ' captured. The Finally puts the previous writer back even when the click throws, so later
        ' output does not go into this writer.
        Console.SetOut(Sortida)
        Try
            Programa.Ui(Sub() P.B_Excel.PerformClick())
        Finally
            Console.SetOut(Abans)
        End Try
        ' Splits the capture on LF and drops empty lines, then strips each line's trailing CR. It
        ' splits each line on tabs, trims every cell and joins the cells with "|". For example
        ' "A1\tPoma \t1\r\n" becomes "A1|Poma|1".
        Return Sortida.ToString().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) String.Join("|", l.TrimEnd(vbCr).Split(vbTab).Select(Function(c) c.Trim()))).ToArray()
    End Function

    <Fact>
    Public Sub ASavedQueryRunsWithTheCaptionsAndFormatsOfItsFmtFile()
        ' The tests that need a licence set this value; Reiniciar sets it back before the next
        ' test.
        M_Principal.AZ_5333883349634344 = 19620328
        Dim P = Obrir(Nothing)
        ' The lists are sorted before comparing, so only their contents are checked and not the
        ' order the combo was filled in.
        Assert.Equal({"articles.sql", "tarifes.sql"}, Programa.Ui(Function() P.CMB_CONSULTA.Items.Cast(Of String).OrderBy(Function(s) s).ToArray()))
        Assert.Equal({"articles.fmt", "tarifes.fmt"}, Programa.Ui(Function() P.CMB_FORMAT.Items.Cast(Of String).OrderBy(Function(s) s).ToArray()))

        Programa.Ui(Sub() P.CMB_CONSULTA.SelectedItem = "articles.sql")
        ' Choosing articles.sql also selects the .fmt file with the same name. Its captions,
        ' formats and alignments are then applied to the grid's columns.
        Assert.Equal("articles.fmt", Programa.Ui(Function() P.CMB_FORMAT.Text))
        Assert.Equal(3, Programa.Ui(Function() P.G_ConsultesM.Rows.Count))
        Dim Preu = Programa.Ui(Function() P.G_ConsultesM.Columns("npvp"))
        Assert.Equal("PVP net", Preu.HeaderText)
        Assert.Equal("#,##0.00", Preu.DefaultCellStyle.Format)
        Assert.Equal(DataGridViewContentAlignment.MiddleRight, Preu.DefaultCellStyle.Alignment)
        ' Format "#,##0.00" turns 100 into "100,00", with the decimal comma of the culture in use.
        Assert.Equal("100,00", Programa.Ui(Function() P.G_ConsultesM.Rows(0).Cells("npvp").FormattedValue))

        ' The query screen's filter boxes: Default shows them, AndOp combines, Neither hides them.
        Programa.Ui(Sub() P.CMB_Filtre.Text = "And: Tots els criteris")
        ' Setting Text alone does not apply the option. The handler that runs when the drop-down
        ' closes is called by reflection.
        Programa.Cridar(P, "CMB_Filtre_DropDownClosed", P.CMB_Filtre, EventArgs.Empty)
        ' In And mode a box named "Filtre_" plus the column name exists. Typing "A" keeps the two
        ' A articles and drops B1.
        Programa.Ui(Sub() P.Controls("Filtre_cref").Text = "A")
        Assert.Equal(2, Programa.Ui(Function() P.G_ConsultesM.Rows.Count))
        Programa.Ui(Sub() P.CMB_Filtre.Text = "Off: Desactivar filtre")
        Programa.Cridar(P, "CMB_Filtre_DropDownClosed", P.CMB_Filtre, EventArgs.Empty)
        ' Off removes the boxes, so the lookup returns Nothing and all three rows come back.
        Assert.Null(Programa.Ui(Function() P.Controls("Filtre_cref")))
        Assert.Equal(3, Programa.Ui(Function() P.G_ConsultesM.Rows.Count))
    End Sub

    <Fact>
    Public Sub WithoutALicenceNoQueryIsListed()
        ' The licence value is left as Reiniciar set it, so the screen lists no query at all.
        Dim P = Obrir(Nothing)
        Assert.Equal(0, Programa.Ui(Function() P.CMB_CONSULTA.Items.Count))
    End Sub

    <Fact>
    Public Sub ThePlainExportWritesTheCaptionsAndEveryRow()
        M_Principal.AZ_5333883349634344 = 19620328
        Dim P = Obrir("articles.sql")
        ' The plain export writes the captions row and then each row, with four decimals. For
        ' example A1's PVP brut comes out as 121,0000.
        Assert.Equal({"Article|Descripció|IVA|PVP net|PVP brut", "A1|Poma|1|100,0000|121,0000", "A2|Pera|1|10,0000|12,1000", "B1|Col|2|10,0000|11,0000"}, Excel(P))
    End Sub

    <Fact>
    Public Sub ThePivotExportPutsEachValueWhereItsRowAndColumnMeet()
        M_Principal.AZ_5333883349634344 = 19620328
        Dim P = Obrir("tarifes.sql")
        ' tarifes.fmt has ROW, COLUMN and VALUE fields, so each price sits where its article row
        ' meets its group column. B1 has no G2 price, so that cell is empty.
        Assert.Equal({"Article|Grup|G1|G2|", "A1||10,0000|30,0000|", "B1||20,0000||", "||||"}, Excel(P))

        ' Without a COLUMN field every value of a row lands in one column, under a caption row.
        Dim Format As String = M_Principal.RutaLocal.Replace("\", "/") & "sql/senscol.fmt"
        ' Each format line holds field, caption, format and alignment separated by semicolons, and
        ' some add a role. This file has ROW and VALUE roles but no COLUMN.
        IO.File.WriteAllLines(Format, {"cref;Article;TEXT;LEFT;ROW;1", "ccodcli;Grup;TEXT;LEFT", "nprecio;Preu;#,##0.00;RIGHT;VALUE"})
        Try
            ' The queued "OK" only keeps an unexpected dialog from blocking the forms' thread.
            ' Vistos staying empty below shows that no dialog appeared.
            Programa.Contestar("OK")
            Programa.Ui(Sub() P.CMB_FORMAT.Text = "senscol.fmt")
            ' A1 has prices 10 and 30, but only 30,0000 shows. In the single value column, the
            ' later value for a row replaces the earlier one.
            Assert.Equal({"Article|||", "A1||30,0000|", "B1||20,0000|", "|||"}, Excel(P))
            Assert.Empty(Programa.Vistos)
        Finally
            ' The file is deleted even if an assert fails, so senscol.fmt does not appear in the
            ' format lists of other tests.
            IO.File.Delete(Format)
        End Try
    End Sub

    <Fact>
    Public Sub AResultSavedToXmlLoadsBackAfterClearing()
        M_Principal.AZ_5333883349634344 = 19620328
        Dim P = Obrir("articles.sql")
        ' A new GUID name in the temp folder keeps this file from clashing with any file already
        ' there.
        Dim Fitxer As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xml")
        ' The path is queued as the answer to the save dialog that B_SAVE opens.
        Programa.Contestar(Fitxer)
        Programa.Ui(Sub() P.B_SAVE.PerformClick())
        Assert.True(IO.File.Exists(Fitxer))

        ' Netejar clears both the selected query and the grid.
        Programa.Ui(Sub() P.B_Netejar.PerformClick())
        Assert.Equal("", Programa.Ui(Function() P.CMB_CONSULTA.Text))
        Assert.Equal(0, Programa.Ui(Function() P.G_ConsultesM.Rows.Count))

        Programa.Contestar(Fitxer)
        ' Recuperar loads the saved XML. The three rows come back in order, and npvp keeps its
        ' Decimal type, so numeric formats still apply.
        Programa.Ui(Sub() P.B_Recuperar.PerformClick())
        Assert.Equal(3, Programa.Ui(Function() P.G_ConsultesM.Rows.Count))
        Assert.Equal("B1", Programa.Ui(Function() Trim(P.G_ConsultesM.Rows(2).Cells("cref").Value)))
        Assert.Equal(GetType(Decimal), Programa.Ui(Function() P.G_ConsultesM.Columns("npvp").ValueType))

        ' After another query, a loaded result is what is saved again.
        Programa.Ui(Sub()
                        ' Running another query with another format before loading checks that the
                        ' loaded rows replace what that query showed.
                        P.CMB_CONSULTA.SelectedItem = "tarifes.sql"
                        P.CMB_FORMAT.Text = "articles.fmt"
                    End Sub)
        Programa.Contestar(Fitxer)
        Programa.Ui(Sub() P.B_Recuperar.PerformClick())
        ' Replacing ".xml" with "b.xml" gives a second file next to the first, so the first file
        ' is not overwritten.
        Dim Fitxer2 As String = Fitxer.Replace(".xml", "b.xml")
        Programa.Contestar(Fitxer2)
        Programa.Ui(Sub() P.B_SAVE.PerformClick())
        ' "Poma" comes from the articles rows, so the save wrote the loaded result and not the
        ' tarifes query.
        Assert.Contains("Poma", IO.File.ReadAllText(Fitxer2))
    End Sub

    ''' <summary>The visible captions, then each row's trimmed cells, joined with "|".</summary>
    Private Shared Function Graella(P As F_ConsultesMF) As String()
        ' Refresh runs first so FormattedValue reflects the formats just applied.
        Return Programa.Ui(Function()
                               P.G_ConsultesM.Refresh()
                               ' Only visible columns are kept, in display order, so columns that
                               ' a .fmt hides or reorders show as the user sees them.
                               Dim Columnes = P.G_ConsultesM.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToArray()
                               Return {String.Join("|", Columnes.Select(Function(c) c.HeaderText))}.Concat(P.G_ConsultesM.Rows.Cast(Of DataGridViewRow).Select(Function(r) String.Join("|", Columnes.Select(Function(c) Trim(r.Cells(c.Index).FormattedValue))))).ToArray()
                           End Function)
    End Function

    <Fact>
    Public Sub AnotherQueryInTheSameScreenBringsItsOwnColumns()
        M_Principal.AZ_5333883349634344 = 19620328
        Dim SenseFormat As String = M_Principal.RutaLocal.Replace("\", "/") & "sql/sensefmt.sql"
        ' This query has no .fmt file with its name next to it.
        IO.File.WriteAllText(SenseFormat, "SELECT CREF, CDETALLE FROM ARTICULO ORDER BY CREF")
        Try
            Programa.Contestar("OK")
            Dim P = Obrir("articles.sql")
            Dim Articles = Graella(P)
            Assert.Equal("Article|Descripció|IVA|PVP net|PVP brut", Articles(0))

            Programa.Ui(Sub() P.CMB_CONSULTA.SelectedItem = "tarifes.sql")
            ' In the grid, tarifes shows one row per price, unpivoted, with its own captions and
            ' the "#,##0.00" format.
            Assert.Equal({"Article|Grup|Preu", "A1|G1|10,00", "A1|G2|30,00", "B1|G1|20,00"}, Graella(P))

            Programa.Ui(Sub() P.CMB_CONSULTA.SelectedItem = "articles.sql")
            ' Returning to articles gives exactly the first grid, so no column from tarifes is
            ' left over.
            Assert.Equal(Articles, Graella(P))

            ' A query without a .fmt file after one with it.
            Programa.Ui(Sub() P.CMB_CONSULTA.SelectedItem = "sensefmt.sql")
            ' Without a .fmt, the captions are the lower-case field names and nothing from the
            ' previous query's format remains.
            Assert.Equal({"cref|cdetalle", "A1|Poma", "A2|Pera", "B1|Col"}, Graella(P))
            Assert.Empty(Programa.Vistos)
        Finally
            ' The file is deleted so the query list of later tests stays as the data provides.
            IO.File.Delete(SenseFormat)
        End Try
    End Sub
End Class
