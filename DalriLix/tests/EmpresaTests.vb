''' <summary>Choosing the company (F_EmpresaSel) from the menu.</summary>
<Collection("Programa")>
Public Class EmpresaTests
    Public Sub New()
        ' Reiniciar leaves company 01 active, so picking 02 is a real change.
        Programa.Reiniciar()
    End Sub

    <Fact>
    Public Sub ChoosingCompany02ShowsItInTheMenuAndOpensItsData()
        ' The menu item opens F_EmpresaSel, which lists both companies from the test data.
        Programa.Ui(Sub() Programa.Principal.M_Empreses.PerformClick())
        Dim S = Programa.Pantalla(Of F_EmpresaSel)()
        Assert.Equal({"01", "02"}, Programa.Ui(Function() S.G_Empreses.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("CODEMP").Value)).ToArray()))
        Programa.Ui(Sub() S.G_Empreses.CurrentCell = S.G_Empreses.Rows(1).Cells(0))
        ' The double click on the current cell, the second row, chooses company 02. DoEvents then
        ' lets the queued messages run before the checks.
        Programa.Cridar(S.G_Empreses, "OnDoubleClick", EventArgs.Empty)
        Programa.Ui(Sub() Application.DoEvents())

        Assert.Equal("02: Empresa Dos", Programa.Ui(Function() Programa.Principal.M_Empresa.Text))
        ' Choosing the company closes the selection screen.
        Assert.True(S.IsDisposed)
        Programa.Ui(Sub() Programa.Principal.M_Iva.PerformClick())
        Dim P = Programa.Pantalla(Of F_ArticlesIvaMF)()
        Programa.Ui(Sub() P.CMB_IVA_ORI.SelectedValue = "1")
        ' The IVA screen now reads company 02's data, where Z1 is the only article with rate 1.
        Assert.Equal({"Z1"}, Programa.Ui(Function() P.G_ArtM.Rows.Cast(Of DataGridViewRow).Select(Function(r) Trim(r.Cells("CREF").Value)).ToArray()))
    End Sub
End Class
