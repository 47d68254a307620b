''' <summary>Canvi d'IVA (F_ArticlesIvaMF), opened from its menu.</summary>
<Collection("Programa")>
Public Class IvaTests
    Public Sub New()
        ' Each test starts from company 01's data with no licence, so tests that save set the
        ' licence value themselves.
        Programa.Reiniciar()
    End Sub

    ''' <summary>
    ''' Opens the screen from its menu and picks the origin and destination rates. The grid then
    ''' lists the origin rate's articles with their new values, and Refresh repaints it before the
    ''' cells are read.
    ''' </summary>
    Private Shared Function Obrir(Origen As String, Desti As String) As F_ArticlesIvaMF
        Programa.Ui(Sub() Programa.Principal.M_Iva.PerformClick())
        Dim P = Programa.Pantalla(Of F_ArticlesIvaMF)()
        Programa.Ui(Sub()
                        P.CMB_IVA_ORI.SelectedValue = Origen
                        P.CMB_IVA_DEST.SelectedValue = Desti
                        P.G_ArtM.Refresh()
                    End Sub)
        Return P
    End Function

    Private Shared Function Cella(P As F_ArticlesIvaMF, Article As String, Columna As String) As Object
        ' Rows are matched on the trimmed CREF. First throws if the article is not listed.
        Return Programa.Ui(Function() P.G_ArtM.Rows.Cast(Of DataGridViewRow).First(Function(r) Trim(r.Cells("CREF").Value) = Article).Cells(Columna).Value)
    End Function

    Private Shared Function Article(Ref As String, Camp As String) As Object
        ' Reads one field of one article straight from company 01's database. The reference goes
        ' in as an ODBC parameter, while Camp is placed in the SQL text as given.
        Return Programa.Executar(Programa.Dades("01"), "SELECT " & Camp & " FROM ARTICULO WHERE CREF = ?", Ref)
    End Function

    <Fact>
    Public Sub ANewRateKeepsTheNetPriceAndIsSavedWithTheModificationDate()
        Dim P = Obrir("1", "2")
        Assert.Equal(2, Programa.Ui(Function() P.G_ArtM.Rows.Count))
        ' The net price of 100 is kept and the gross price is recalculated at the destination
        ' rate. A1's gross goes from 121 under rate 1 to 110 under rate 2, and the second gross
        ' price follows the same rate.
        Assert.Equal(110D, CDec(Cella(P, "A1", "NPCONIVA_NOU")))
        Assert.Equal(55D, CDec(Cella(P, "A1", "NPMCONIVA_NOU")))
        Assert.Equal(100D, CDec(Cella(P, "A1", "NPVP_NOU")))

        M_Principal.AZ_5333883349634344 = 19620328
        ' Three answers are queued: Yes to update, Yes so the modification date is written, and OK
        ' for the result message.
        Programa.Contestar("Yes", "Yes", "OK")
        Programa.Ui(Sub() P.B_Sortir.PerformClick())

        Assert.Contains("Actualitzar IVA...: Actualitzats 2 registres.", Programa.Vistos)
        Assert.Equal("2", Article("A1", "CTIPOIVA"))
        Assert.Equal(110D, CDec(Article("A1", "NPCONIVA")))
        Assert.Equal(100D, CDec(Article("A1", "NPVP")))
        ' Answering Yes to the second question wrote today's date, shown here on A2.
        Assert.Equal(Today, Article("A2", "DACTUALIZA"))
        Assert.Equal("2", Article("B1", "CTIPOIVA"))
        ' B1 already had rate 2 and keeps its stored gross of 11.
        Assert.Equal(11D, CDec(Article("B1", "NPCONIVA")))
    End Sub

    <Fact>
    Public Sub KeepingTheGrossPriceSavesANewNetPriceWithoutTheModificationDate()
        Dim P = Obrir("1", "2")
        ' Ticking "keep PVP" reverses the calculation. The gross of 121 stays, and the new net
        ' becomes 110, since 110 at rate 2 gives 121.
        Programa.Cridar(P.CHK_MANTENIR_PVP, "OnClick", EventArgs.Empty)
        Assert.Equal(110D, CDec(Cella(P, "A1", "NPVP_NOU")))
        Assert.Equal(121D, CDec(Cella(P, "A1", "NPCONIVA_NOU")))

        M_Principal.AZ_5333883349634344 = 19620328
        ' This time the second answer is No, so DACTUALIZA keeps the date already stored while
        ' both prices are saved.
        Programa.Contestar("Yes", "No", "OK")
        Programa.Ui(Sub()
                        P.G_ArtM.Refresh()
                        P.B_Sortir.PerformClick()
                    End Sub)

        Assert.Equal(110D, CDec(Article("A1", "NPVP")))
        Assert.Equal(121D, CDec(Article("A1", "NPCONIVA")))
        Assert.Equal(#2/3/2020#, Article("A1", "DACTUALIZA"))
    End Sub

    <Fact>
    Public Sub WithoutALicenceNothingIsSaved()
        Dim P = Obrir("1", "2")
        ' Without a licence the only dialog is the no-licence message, so a single OK is queued
        ' for it.
        Programa.Contestar("OK")
        Programa.Ui(Sub() P.B_Sortir.PerformClick())

        Assert.Equal({"Zaltarex: No hi ha cap llicència activa!"}, Programa.Vistos)
        Assert.Equal("1", Article("A1", "CTIPOIVA"))
    End Sub

    <Fact>
    Public Sub ADoubleClickRestoresTheRowAndReloadingRestoresThemAll()
        Dim P = Obrir("1", "2")
        ' A double click on A1's row restores only that row: its rate goes back to 1 and its gross
        ' to 121. A2 keeps its new rate of 2.
        Programa.Ui(Sub() P.G_ArtM.CurrentCell = P.G_ArtM.Rows.Cast(Of DataGridViewRow).First(Function(r) Trim(r.Cells("CREF").Value) = "A1").Cells("CDETALLE"))
        Programa.Cridar(P, "G_ArtM_DoubleClick", P.G_ArtM, EventArgs.Empty)
        Assert.Equal("1", Cella(P, "A1", "CTIPOIVA_NOU"))
        Assert.Equal(121D, CDec(Cella(P, "A1", "NPCONIVA_NOU")))
        Assert.Equal("2", Cella(P, "A2", "CTIPOIVA_NOU"))

        M_Principal.AZ_5333883349634344 = 19620328
        ' The save writes each row's new rate, so the restored A1 stays at 1 and A2 moves to 2.
        Programa.Contestar("Yes", "No", "OK")
        Programa.Ui(Sub()
                        P.G_ArtM.Refresh()
                        P.B_Sortir.PerformClick()
                    End Sub)
        Assert.Equal("1", Article("A1", "CTIPOIVA"))
        Assert.Equal("2", Article("A2", "CTIPOIVA"))

        ' After reopening from 2 to 1, B_Refrescar restores every row. A2's new rate and gross
        ' then equal its current ones.
        P = Obrir("2", "1")
        Programa.Ui(Sub() P.B_Refrescar.PerformClick())
        Assert.Equal("2", Cella(P, "A2", "CTIPOIVA_NOU"))
        Assert.Equal(CDec(Cella(P, "A2", "NPCONIVA")), CDec(Cella(P, "A2", "NPCONIVA_NOU")))
    End Sub

    <Fact>
    Public Sub TheFilterBoxesKeepTheRowsThatMatchAllOrAnyOfThem()
        ' With the same origin and destination, both rate-1 articles are listed. There are no
        ' filter boxes until a mode is chosen.
        Dim P = Obrir("1", "1")
        Dim Files = Function() Programa.Ui(Function() P.G_ArtM.Rows.Count)
        Dim Caixa = Function(Columna As String) Programa.Ui(Function() P.Controls("Filtre_" & Columna))
        ' Setting the text only picks the mode. The drop-down close handler, called here, is what
        ' applies it.
        Dim Filtre = Sub(Opcio As String)
                         Programa.Ui(Sub() P.CMB_Filtre.Text = Opcio)
                         Programa.Cridar(P, "CMB_Filtre_DropDownClosed", P.CMB_Filtre, EventArgs.Empty)
                     End Sub
        Assert.Equal(2, Files())
        Assert.Null(Caixa("CREF"))

        Filtre("And: Tots els criteris")
        ' And mode: "A" matches both articles, adding "Pera" leaves A2, and changing CREF to "A1"
        ' contradicts "Pera", so no rows remain.
        Programa.Ui(Sub() Caixa("CREF").Text = "A")
        Assert.Equal(2, Files())
        Programa.Ui(Sub() Caixa("CDETALLE").Text = "Pera")
        Assert.Equal(1, Files())
        Programa.Ui(Sub() Caixa("CREF").Text = "A1")
        Assert.Equal(0, Files())

        ' Or mode with the same boxes, "A1" and "Pera", matches both rows. With "Xyz" in place of
        ' "Pera", only A1 matches.
        Filtre("Or: Algun dels criteris")
        Assert.Equal(2, Files())
        Programa.Ui(Sub() Caixa("CDETALLE").Text = "Xyz")
        Assert.Equal(1, Files())

        ' Reset empties the boxes but keeps them on screen, so every row shows again.
        Filtre("Reset: Netejar criteris")
        Assert.Equal(2, Files())
        Assert.Equal("", Programa.Ui(Function() Caixa("CREF").Text))

        Filtre("Off: Desactivar filtre")
        Assert.Null(Caixa("CREF"))
    End Sub

    <Fact>
    Public Sub ARateWithoutArticlesListsNoneAndAnEmptyOriginalRateListsEveryArticle()
        Dim P = Obrir("1", "2")
        Dim Files = Function() Programa.Ui(Function() P.G_ArtM.Rows.Count)
        ' From the second row to a rate that no article has; a double click on the empty grid does nothing.
        Programa.Ui(Sub() P.G_ArtM.CurrentCell = P.G_ArtM.Rows(1).Cells("CREF"))
        ' No article has rate 3, so the grid empties even though the current cell was on the
        ' second row. The double click on the empty grid must not throw, since Cridar would pass
        ' an exception back.
        Programa.Ui(Sub() P.CMB_IVA_ORI.SelectedValue = "3")
        Assert.Equal(0, Files())
        Programa.Cridar(P, "G_ArtM_DoubleClick", P.G_ArtM, EventArgs.Empty)

        ' Deixar clears the selection, types the text and raises OnLostFocus, which is where a
        ' typed origin rate is applied.
        Dim Deixar = Sub(Text As String)
                         Programa.Ui(Sub()
                                         P.CMB_IVA_ORI.SelectedIndex = -1
                                         P.CMB_IVA_ORI.Text = Text
                                     End Sub)
                         Programa.Cridar(P.CMB_IVA_ORI, "OnLostFocus", EventArgs.Empty)
                     End Sub
        Deixar("")
        ' An empty origin rate lists every article of the company, all three, whatever their rate.
        Assert.Equal(3, Files())
        ' A rate typed that is not in the list.
        Deixar("7")
        ' A typed rate that is not in the list matches no article.
        Assert.Equal(0, Files())
    End Sub
End Class
