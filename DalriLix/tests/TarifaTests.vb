Imports System.Diagnostics

''' <summary>Tarifa (F_ArticlesMF): hidden in the menu, opened with Alt+T.</summary>
<Collection("Programa")>
Public Class TarifaTests
    Public Sub New()
        Programa.Reiniciar()
    End Sub

    ''' <summary>The screen with the group chosen and the family emptied, so every family shows.</summary>
    Private Shared Function Obrir(Grup As String) As F_ArticlesMF
        Programa.Drecera(Keys.Alt Or Keys.T)
        Dim P = Programa.Pantalla(Of F_ArticlesMF)()
        Programa.Ui(Sub()
                        ' FindString picks the first group whose text starts with the one given;
                        ' setting the family's Text moves no focus, so its LostFocus handler is
                        ' then run by hand to make the grid list every family.
                        P.CMB_GRUP.SelectedIndex = P.CMB_GRUP.FindString(Grup)
                        P.CMB_FAMILIA.Text = ""
                    End Sub)
        Programa.Cridar(P, "CMB_FAMILIA_LostFocus", P.CMB_FAMILIA, EventArgs.Empty)
        Programa.Ui(Sub() P.G_ArtM.Refresh())
        Return P
    End Function

    Private Shared Function Fila(P As F_ArticlesMF, Article As String) As DataGridViewRow
        ' CREF values are trimmed before comparing, so padding in the stored code doesn't stop a
        ' match; First throws when no row has the article.
        Return Programa.Ui(Function() P.G_ArtM.Rows.Cast(Of DataGridViewRow).First(Function(r) Trim(r.Cells("CREF").Value) = Article))
    End Function

    Private Shared Function Preu(Grup As String, Article As String) As Object
        ' The screen picks the group by its name, Grup U, while ATIPICAS keys it by code, G1 here;
        ' a missing row gives Nothing, as the delete test expects.
        Return Programa.Executar(Programa.Dades("01"), "SELECT NPRECIO FROM ATIPICAS WHERE CCODCLI = ? AND CREF = ?", Grup, Article)
    End Function

    Private Shared Sub Aplicar(P As F_ArticlesMF, Increment As String)
        Programa.Ui(Sub()
                        ' A trailing % makes the increment a percentage, a bare number an amount:
                        ' 5% on A1's 10 gives 10.5, and 5 then gives 15, not 15.5, since each
                        ' increment starts again from the current price.
                        P.TXTN_PORC.Text = Increment
                        P.B_Actualitzar.PerformClick()
                        P.G_ArtM.Refresh()
                    End Sub)
    End Sub

    <Fact>
    Public Sub AnIncrementInPercentOrInEurosWithNewDatesIsSaved()
        Dim P = Obrir("Grup U")
        Assert.Equal(2, Programa.Ui(Function() P.G_ArtM.Rows.Count))
        Aplicar(P, "5%")
        Assert.Equal(10.5, CDbl(Fila(P, "A1").Cells("NPRECIO_NUEVO").Value))
        Programa.Ui(Sub()
                        P.DT_Inici.Value = #1/1/2027#
                        P.DT_Inici.Checked = True
                        P.DT_Fi.Value = #12/31/2027#
                    End Sub)
        Aplicar(P, "5")
        Assert.Equal(15.0, CDbl(Fila(P, "A1").Cells("NPRECIO_NUEVO").Value))

        M_Principal.AZ_5333883349634344 = 19620328
        ' No to the customers' own dates, yes to the articles' modification date.
        Programa.Contestar("Yes", "No", "Yes", "OK")
        ' The answers are given before the click because the questions come up during it.
        Programa.Ui(Sub() P.B_Sortir.PerformClick())

        ' Two records, A1 and B1 of G1; G2's A1 keeps its 30, so other groups are left alone.
        Assert.Contains("Actualitzar Preus...: Actualitzats 2 registres.", Programa.Vistos)
        Assert.Equal(15D, CDec(Preu("G1", "A1")))
        Assert.Equal(25D, CDec(Preu("G1", "B1")))
        Assert.Equal(30D, CDec(Preu("G2", "A1")))
        Assert.Equal(#12/31/2027#, Programa.Executar(Programa.Dades("01"), "SELECT DFECFIN FROM ATIPICAS WHERE CCODCLI = 'G1' AND CREF = 'A1'"))
        ' With yes to the articles' date, DACTUALIZA takes the start date, while the customer row
        ' keeps its 2026 end date because of the no.
        Assert.Equal(#1/1/2027#, Programa.Executar(Programa.Dades("01"), "SELECT DACTUALIZA FROM ARTICULO WHERE CREF = 'A1'"))
        Assert.Equal(#12/31/2026#, Programa.Executar(Programa.Dades("01"), "SELECT DFECFIN FROM ATIPICAS WHERE CCLAVEC = 'C' AND CREF = 'A1'"))
    End Sub

    <Fact>
    Public Sub TheCustomersDatesAreSavedWithoutTheArticleDateWhenAskedSo()
        Dim P = Obrir("Grup U")
        Programa.Ui(Sub()
                        P.DT_Inici.Value = #1/1/2027#
                        P.DT_Inici.Checked = True
                        P.DT_Fi.Value = #12/31/2027#
                    End Sub)
        Aplicar(P, "5")

        M_Principal.AZ_5333883349634344 = 19620328
        Programa.Contestar("Yes", "Yes", "No", "OK")
        Programa.Ui(Sub() P.B_Sortir.PerformClick())

        Assert.Equal(#12/31/2027#, Programa.Executar(Programa.Dades("01"), "SELECT DFECFIN FROM ATIPICAS WHERE CCLAVEC = 'C' AND CREF = 'A1'"))
        ' With the answers swapped, the customer row takes the new end date and the article keeps
        ' its date of 3 February 2020.
        Assert.Equal(#2/3/2020#, Programa.Executar(Programa.Dades("01"), "SELECT DACTUALIZA FROM ARTICULO WHERE CREF = 'A1'"))
    End Sub

    <Fact>
    Public Sub TheFamilyNarrowsTheListAndADoubleClickRestoresTheRow()
        Dim P = Obrir("Grup U")
        Programa.Ui(Sub() P.CMB_FAMILIA.SelectedIndex = P.CMB_FAMILIA.FindString("Verdura"))
        Assert.Equal({"B1"}, Programa.Ui(Function() P.G_ArtM.Rows.Cast(Of DataGridViewRow).Select(Function(r) Trim(r.Cells("CREF").Value)).ToArray()))

        Aplicar(P, "-10%")
        ' -10% on B1's 20 gives 18; the double click on its row then puts back the current price,
        ' 20.
        Assert.Equal(18.0, CDbl(Fila(P, "B1").Cells("NPRECIO_NUEVO").Value))
        Programa.Ui(Sub() P.G_ArtM.CurrentCell = Fila(P, "B1").Cells("CREF"))
        Programa.Cridar(P, "G_ArtM_DoubleClick", P.G_ArtM, EventArgs.Empty)
        Assert.Equal(20.0, CDbl(Fila(P, "B1").Cells("NPRECIO_NUEVO").Value))

        ' A group typed that is not in the list shows no entry; a double click on the empty grid does nothing.
        Programa.Ui(Sub()
                        ' SelectedIndex -1 clears the choice first, so the typed text matches no
                        ' group and the refresh empties the grid; the double click after it passes
                        ' as long as it throws nothing.
                        P.CMB_GRUP.SelectedIndex = -1
                        P.CMB_GRUP.Text = "Xyz"
                        P.B_Refrescar.PerformClick()
                    End Sub)
        Assert.Equal(0, Programa.Ui(Function() P.G_ArtM.Rows.Count))
        Programa.Cridar(P, "G_ArtM_DoubleClick", P.G_ArtM, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub DeletingTheCurrentEntryRemovesJustThatRow()
        Dim P = Obrir("Grup U")
        Programa.Ui(Sub() P.G_ArtM.CurrentCell = Fila(P, "A1").Cells("CREF"))
        Programa.Contestar("Yes")
        Programa.Ui(Sub() P.B_Esborrar.PerformClick())

        ' Only the G1 row for A1 goes; B1 keeps its 20, since no increment was applied, and G2
        ' still has A1.
        Assert.Null(Preu("G1", "A1"))
        Assert.Equal(20D, CDec(Preu("G1", "B1")))
        Assert.Equal(30D, CDec(Preu("G2", "A1")))
        Assert.Equal(1, Programa.Ui(Function() P.G_ArtM.Rows.Count))
    End Sub

    <Fact>
    Public Sub ThePriceListPrintsOnThePrinter()
        Dim P = Obrir("Grup U")
        ' cups-pdf writes each job to the PDF folder in the home of the user who printed it.
        Dim Carpeta As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        ' PDFs written before the click, less a one-second margin, are ignored; of the rest, the
        ' newest is read.
        Dim Abans As Date = Date.Now.AddSeconds(-1)
        Programa.Contestar("OK")
        Programa.Ui(Sub() P.B_Imprimir.PerformClick())

        Dim Text As String = ""
        ' Up to 100 tries 100 ms apart, plus the conversion time; the loop ends once the page
        ' number shows, since the PDF may be found before it is complete.
        For Intent As Integer = 1 To 100
            Dim Pdf = If(IO.Directory.Exists(Carpeta), New IO.DirectoryInfo(Carpeta).GetFiles("*.pdf").Where(Function(f) f.LastWriteTime >= Abans).OrderBy(Function(f) f.LastWriteTime).LastOrDefault(), Nothing)
            If Pdf IsNot Nothing Then
                ' -layout keeps each grid row on one text line, so the patterns below can match
                ' code, name and price together; the trailing - sends the text to standard output.
                Using Proces = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & Pdf.FullName & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                    Text = Proces.StandardOutput.ReadToEnd()
                    Proces.WaitForExit()
                End Using
                If Text.Contains("Pàgina 1") Then Exit For
            End If
            Threading.Thread.Sleep(100)
        Next

        Assert.Contains("Pàgina 1", Text)
        Assert.Contains("Llista de Preus: Grup U", Text)
        Assert.Contains("Preu Actual", Text)
        ' [,.] accepts either decimal separator, whichever the culture prints.
        Assert.Matches("A1 .*Poma.* 10[,.]00", Text)
        Assert.Matches("B1 .*Col.* 20[,.]00", Text)
    End Sub

    <Fact>
    Public Sub AfegirListsEachArticleWithoutOwnPricesThatTheGroupLacks()
        ' B2 has its own proposed prices; A1 and B1 are already listed for Grup U.
        Programa.Executar(Programa.Dades("01"), "INSERT INTO ARTICULO (CREF, CDETALLE, CCODFAM, NPVP, LPRECPROP1) VALUES ('B2', 'Enciam', 'F2', 3, 1)")
        Programa.Executar(Programa.Dades("01"), "UPDATE ARTICULO SET NPVP = 12.3456 WHERE CREF = 'A2'")
        M_Principal.AZ_5333883349634344 = 19620328
        Dim P = Obrir("Grup U")
        Programa.Contestar("Yes", "OK")
        Programa.Ui(Sub() P.B_Afegir.PerformClick())

        ' Only A2 is added: A1 and B1 are already in the group and B2 has LPRECPROP1 set; A2's
        ' 12.3456 is saved as 12.35, its start date is the 30/12/1899 empty date and the grid
        ' grows to three rows.
        Assert.Contains("Actualitzar Preus...: Actualitzats 1 registres.", Programa.Vistos)
        Assert.Equal(12.35D, CDec(Preu("G1", "A2")))
        Assert.Equal(#12/30/1899#, Programa.Executar(Programa.Dades("01"), "SELECT DFECINI FROM ATIPICAS WHERE CCODCLI = 'G1' AND CREF = 'A2'"))
        Assert.Null(Preu("G1", "B2"))
        Assert.Equal(10D, CDec(Preu("G1", "A1")))
        Assert.Equal(3, Programa.Ui(Function() P.G_ArtM.Rows.Count))
        Assert.Equal(12.35, CDbl(Fila(P, "A2").Cells("NPRECIO").Value))
    End Sub
End Class
