Imports System.Collections.Generic
Imports System.Linq
Imports System.Drawing.Printing

''' <summary>
''' Prints a DataGridView through a PrintDocument: the title on the first page, then the visible
''' columns' headers in display order and the rows with their formatted values, backgrounds and
''' alignment, page after page inside the document's margins. DrawDataGridView is called from each
''' PrintPage handler and returns True while rows remain.
''' </summary>
Public Class DataGridViewPrinter
    Private ReadOnly Graella As DataGridView
    Private ReadOnly Document As PrintDocument
    Private ReadOnly Centrar As Boolean
    Private ReadOnly AmbTitol As Boolean
    Private ReadOnly Titol As String
    Private ReadOnly FontTitol As Font
    Private ReadOnly ColorTitol As Color
    Private ReadOnly AmbPagines As Boolean

    ''' <summary>
    ''' Set by Preparar on the first page of each print and kept for the rest, so every page has the
    ''' same columns and widths.
    ''' </summary>
    Private Columnes As List(Of DataGridViewColumn)
    Private Amplades As List(Of Single)
    Private AlcadaFila As Single
    ''' <summary>
    ''' FilaActual is the next row to draw and carries over between calls; Pagina 0 marks a print
    ''' not yet started.
    ''' </summary>
    Private FilaActual As Integer
    Private Pagina As Integer

    ''' <summary>
    ''' Only stores the settings; nothing is measured until the first page is drawn.
    ''' </summary>
    Public Sub New(ByVal aDataGridView As DataGridView, ByVal aPrintDocument As PrintDocument, ByVal CenterOnPage As Boolean, ByVal WithTitle As Boolean, ByVal aTitleText As String, ByVal aTitleFont As Font, ByVal aTitleColor As Color, ByVal WithPaging As Boolean)
        Graella = aDataGridView
        Document = aPrintDocument
        Centrar = CenterOnPage
        AmbTitol = WithTitle
        Titol = aTitleText
        FontTitol = aTitleFont
        ColorTitol = aTitleColor
        AmbPagines = WithPaging
    End Sub

    ''' <summary>
    ''' Draws one page and returns True while rows remain for another page.
    ''' </summary>
    Public Function DrawDataGridView(ByVal g As Graphics) As Boolean
        ' Es dibuixa en punts: sobre una impressora, libgdiplus posa i mesura el text en punts
        ' sigui quina sigui la unitat de la pàgina. Els marges i el paper són en centèsimes de polzada.
        g.PageUnit = GraphicsUnit.Point
        ' Margins and paper are in hundredths of an inch and a point is 1/72 inch, so each
        ' hundredth is 0.72 points: a margin of 40 is 28.8 points.
        Const Punts As Single = 0.72F
        Dim Marges As Margins = Document.DefaultPageSettings.Margins
        Dim Mida As Size = MidaPagina()
        Dim MargeEsquerre As Single = Marges.Left * Punts
        Dim MargeDalt As Single = Marges.Top * Punts
        Dim Esquerra As Single = MargeEsquerre
        Dim Dalt As Single = MargeDalt
        ' For a paper 850 wide with margins of 40 on each side, the usable width is (850 - 80) ×
        ' 0.72 = 554.4 points; Baix is the bottom margin's edge, measured from the top of the
        ' paper.
        Dim AmpleUtil As Single = (Mida.Width - Marges.Left - Marges.Right) * Punts
        Dim Baix As Single = (Mida.Height - Marges.Bottom) * Punts

        ' Measuring only when Pagina is 0 keeps the first page's widths for all later ones.
        If Pagina = 0 Then Preparar(g, AmpleUtil)
        Pagina += 1

        Dim Font As Font = Graella.Font
        Dim AmpleTaula As Single = 0
        For Each A As Single In Amplades
            AmpleTaula += A
        Next
        ' When the columns were shrunk to the usable width, this offset is 0.
        If Centrar Then Esquerra += (AmpleUtil - AmpleTaula) / 2

        If AmbPagines Then
            Dim TextPagina As String = "Pàgina " & Pagina.ToString
            ' The page number is drawn right-aligned on the usable width, above the title and the
            ' headers.
            g.DrawString(TextPagina, Font, Brushes.Black, MargeEsquerre + AmpleUtil - g.MeasureString(TextPagina, Font).Width, Dalt)
            Dalt += g.MeasureString(TextPagina, Font).Height + 4
        End If

        If AmbTitol AndAlso Pagina = 1 Then
            ' The title is measured wrapped to the usable width, then centred in it.
            Dim MidaTitol As SizeF = g.MeasureString(Titol, FontTitol, CInt(AmpleUtil))
            Using Pinzell As New SolidBrush(ColorTitol)
                g.DrawString(Titol, FontTitol, Pinzell, New RectangleF(MargeEsquerre + (AmpleUtil - MidaTitol.Width) / 2, Dalt, MidaTitol.Width + 1, MidaTitol.Height))
            End Using
            Dalt += MidaTitol.Height + 8
        End If

        ' Capçaleres de les columnes, a cada pàgina.
        Dim X As Single = Esquerra
        For i As Integer = 0 To Columnes.Count - 1
            Dim Rect As New RectangleF(X, Dalt, Amplades(i), AlcadaFila)
            g.FillRectangle(Brushes.LightGray, Rect)
            g.DrawRectangle(Pens.Black, Rect.X, Rect.Y, Rect.Width, Rect.Height)
            DibuixarText(g, Columnes(i).HeaderText, Font, Brushes.Black, Rect, Columnes(i).HeaderCell.InheritedStyle.Alignment)
            X += Amplades(i)
        Next
        Dalt += AlcadaFila

        ' The empty new-row placeholder at the end is not printed when the grid allows adding
        ' rows.
        Dim Files As Integer = Graella.Rows.Count - If(Graella.AllowUserToAddRows, 1, 0)
        While FilaActual < Files
            Dim Fila As DataGridViewRow = Graella.Rows(FilaActual)
            If Fila.Visible Then
                ' Sempre cap almenys una fila per pàgina.
                If Dalt + AlcadaFila > Baix AndAlso Dalt > MargeDalt + AlcadaFila * 2 Then Return True
                X = Esquerra
                For i As Integer = 0 To Columnes.Count - 1
                    ' Columnes(i).Index picks the cell of the i-th column in display order, since
                    ' cells are stored in the grid's column order.
                    Dim Cella As DataGridViewCell = Fila.Cells(Columnes(i).Index)
                    Dim Estil As DataGridViewCellStyle = Cella.InheritedStyle
                    Dim Rect As New RectangleF(X, Dalt, Amplades(i), AlcadaFila)
                    ' Each cell keeps its inherited style's background and text colour on paper.
                    Using Fons As New SolidBrush(Estil.BackColor)
                        g.FillRectangle(Fons, Rect)
                    End Using
                    g.DrawRectangle(Pens.Black, Rect.X, Rect.Y, Rect.Width, Rect.Height)
                    Using Lletra As New SolidBrush(Estil.ForeColor)
                        DibuixarText(g, TextCella(Cella), Font, Lletra, Rect, Estil.Alignment)
                    End Using
                    X += Amplades(i)
                Next
                Dalt += AlcadaFila
            End If
            FilaActual += 1
        End While

        ' Tot imprès: es deixa a punt per a una altra impressió.
        FilaActual = 0
        Pagina = 0
        Return False
    End Function

    Private Function MidaPagina() As Size
        Dim Paper As PaperSize = Document.DefaultPageSettings.PaperSize
        ' In landscape the paper's width and height swap.
        If Document.DefaultPageSettings.Landscape Then Return New Size(Paper.Height, Paper.Width)
        Return New Size(Paper.Width, Paper.Height)
    End Function

    ''' <summary>
    ''' Measures the visible columns in display order; they shrink together when wider than the page.
    ''' </summary>
    Private Sub Preparar(ByVal g As Graphics, ByVal AmpleUtil As Single)
        Columnes = New List(Of DataGridViewColumn)
        Amplades = New List(Of Single)
        Dim Total As Single = 0
        ' Row height is one line of the grid's font plus 6 points.
        AlcadaFila = g.MeasureString("Ág", Graella.Font).Height + 6
        For Each Columna As DataGridViewColumn In Graella.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex)
            Dim Ample As Single = g.MeasureString(Columna.HeaderText, Graella.Font).Width
            ' Every row but the new-row placeholder is measured, hidden ones too, so a column is
            ' as wide as its widest header or value plus 8 points.
            For Each Fila As DataGridViewRow In Graella.Rows
                If Not Fila.IsNewRow Then Ample = Math.Max(Ample, g.MeasureString(TextCella(Fila.Cells(Columna.Index)), Graella.Font).Width)
            Next
            Columnes.Add(Columna)
            Amplades.Add(Ample + 8)
            Total += Ample + 8
        Next
        ' A table too wide shrinks in proportion: columns totalling 700 on a usable 554.4 are each
        ' multiplied by 0.792, so a 350 column becomes 277.2.
        If Total > AmpleUtil Then
            For i As Integer = 0 To Amplades.Count - 1
                Amplades(i) = Amplades(i) * AmpleUtil / Total
            Next
        End If
        FilaActual = 0
    End Sub

    Private Shared Function TextCella(ByVal Cella As DataGridViewCell) As String
        ' A cell with no formatted value prints as an empty string.
        If Cella.FormattedValue Is Nothing Then Return ""
        Return Cella.FormattedValue.ToString
    End Function

    Private Shared Sub DibuixarText(ByVal g As Graphics, ByVal Text As String, ByVal Font As Font, ByVal Pinzell As Brush, ByVal Rect As RectangleF, ByVal Alineacio As DataGridViewContentAlignment)
        Using Format As New StringFormat(StringFormatFlags.NoWrap)
            Format.Trimming = StringTrimming.EllipsisCharacter
            Format.LineAlignment = StringAlignment.Center
            ' Only the horizontal part of the cell's alignment is kept, with NotSet and the left
            ' alignments falling to Near; text is always centred vertically, stays on one line and
            ' ends in an ellipsis when the cell is too narrow.
            Select Case Alineacio
                Case DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight
                    Format.Alignment = StringAlignment.Far
                Case DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter
                    Format.Alignment = StringAlignment.Center
                Case Else
                    Format.Alignment = StringAlignment.Near
            End Select
            g.DrawString(Text, Font, Pinzell, Rect, Format)
        End Using
    End Sub
End Class
