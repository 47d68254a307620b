Imports System.Data
Imports System.Drawing.Printing

Public Class ControlsTests

    <Fact>
    Public Sub TypingIntoABoundComboSelectsTheFirstMatchingItem()
        Dim Taula As New DataTable
        Taula.Columns.Add("CCODIGO")
        Taula.Columns.Add("CDESCRIP")
        Taula.Rows.Add("BOT", "Botigues")
        Taula.Rows.Add("MAJ", "Majoristes")
        Taula.Rows.Add("MIN", "Minoristes")
        Dim Form As New Form
        Dim Combo As New ComboAutoComplete With {.DisplayMember = "CDESCRIP", .ValueMember = "CCODIGO"}
        Form.Controls.Add(Combo)
        Form.Show()
        ' Binding selects the first row, Botigues, so the text is emptied before typing.
        Combo.DataSource = Taula
        Combo.Text = ""

        For Each Lletra As Char In "Mi"
            Dim e As New KeyPressEventArgs(Lletra)
            ' OnKeyPress is called through reflection on ComboBox, which still runs
            ' ComboAutoComplete's override since the method is virtual; M first completes to
            ' Majoristes, then Escrit is M plus i, which finds Minoristes at index 2.
            GetType(ComboBox).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Combo, {e})
        Next

        Assert.Equal("MIN", Combo.SelectedValue)
        Assert.Equal("Minoristes", Combo.Text)
        Assert.Equal(2, Combo.SelectionStart)
        ' The completed part after the two typed letters stays selected.
        Assert.Equal("noristes", Combo.SelectedText)
        Form.Dispose()
    End Sub

    <Fact>
    Public Sub TheDatePickerShowsItsBackColor()
        Dim Form As New Form
        Dim Data As New DateTimePickerBC With {.ShowCheckBox = True}
        Form.Controls.Add(Data)
        Form.Show()
        ' Going back to white after a red shows that the colour follows each change.
        For Each Fons As Color In {Color.PaleVioletRed, Color.White}
            Data.BackColor = Fons
            Data.Refresh()
            Using Captura As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(Captura)
                ' The pixel taken is at mid width, 4 pixels down, inside the area the control
                ' fills with its BackColor; it is read from the screen, so the form must be shown.
                g.CopyFromScreen(Data.PointToScreen(New Point(Data.Width \ 2, 4)), Point.Empty, New Size(1, 1))
                Assert.Equal(Fons.ToArgb(), Captura.GetPixel(0, 0).ToArgb())
            End Using
        Next
        Form.Dispose()
    End Sub

    <Fact>
    Public Sub AGridOfManyRowsPrintsOnSeveralPagesWithEveryRowOnce()
        Dim Graella As New DataGridView With {.AllowUserToAddRows = False}
        Graella.Columns.Add("CREF", "Article")
        Graella.Columns.Add("NPVP", "Preu")
        Const Files As Integer = 120
        For i As Integer = 1 To Files
            Graella.Rows.Add("A" & i, i)
            ' Each row gets its own background colour, so each can be found on the pages.
            Graella.Rows(i - 1).DefaultCellStyle.BackColor = Color.FromArgb(255, i, 200, 100)
        Next
        Dim Form As New Form
        Form.Controls.Add(Graella)
        Form.Show()
        Dim Document As New PrintDocument
        Document.DefaultPageSettings.Margins = New Margins(40, 40, 40, 40)
        Dim Impressora As New DataGridViewPrinter(Graella, Document, False, True, "Llista", New Font("Tahoma", 18), Color.Black, True)

        ' Indexes run from 0 to 120, so a row's red value indexes its count directly; 0 stays
        ' unused.
        Dim Vistes(Files) As Integer
        Dim Pagines As Integer = 0
        Dim MesPagines As Boolean = True
        While MesPagines
            Pagines += 1
            Dim Paper As PaperSize = Document.DefaultPageSettings.PaperSize
            Using Pagina As New Bitmap(Paper.Width, Paper.Height), g As Graphics = Graphics.FromImage(Pagina)
                g.Clear(Color.White)
                MesPagines = Impressora.DrawDataGridView(g)
                ' A set per page counts each row at most once per page, however many of its pixels
                ' are found; the sampling takes every second line and every fourth column up to x
                ' 400.
                Dim Trobades As New HashSet(Of Integer)
                For y As Integer = 0 To Pagina.Height - 1 Step 2
                    For x As Integer = 0 To 400 Step 4
                        Dim Pixel As Color = Pagina.GetPixel(x, y)
                        If Pixel.G = 200 AndAlso Pixel.B = 100 AndAlso Pixel.R >= 1 AndAlso Pixel.R <= Files Then Trobades.Add(Pixel.R)
                    Next
                Next
                For Each Fila As Integer In Trobades
                    Vistes(Fila) += 1
                Next
            End Using
            ' A stop in case DrawDataGridView never returns False.
            Assert.True(Pagines < 20)
        End While

        Assert.True(Pagines > 1)
        ' Each row found on exactly one page means none was dropped or repeated at a page break.
        For i As Integer = 1 To Files
            Assert.Equal(1, Vistes(i))
        Next
        Form.Dispose()
    End Sub
End Class
