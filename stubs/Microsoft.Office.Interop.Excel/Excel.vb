' Stand-in for Microsoft.Office.Interop.Excel (Excel through COM, not to be had here): only the
' members that F_ConsultesMF's exports call. It keeps the cells it is given and, when the application
' is made visible, writes each sheet to standard output, one tab-separated line per row.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlHAlign
        xlHAlignLeft = -4131
        xlHAlignRight = -4152
    End Enum

    Public Class ApplicationClass
        Public ReadOnly Property Workbooks As New Workbooks

        Public ReadOnly Property Application As ApplicationClass
            Get
                Return Me
            End Get
        End Property

        Private _visible As Boolean
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value
                If value Then
                    For Each Llibre As Workbook In Workbooks.Llista
                        For Each Full As Worksheet In Llibre.Worksheets.Llista
                            Full.Escriure(Console.Out)
                        Next
                    Next
                End If
            End Set
        End Property

        ''' <summary>Closes its workbooks unwritten.</summary>
        Public Sub Quit()
            Workbooks.Llista.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Llista As New List(Of Workbook)
        Public Function Add() As Workbook
            Dim Llibre As New Workbook
            Llista.Add(Llibre)
            Return Llibre
        End Function
    End Class

    Public Class Workbook
        ''' <summary>
        ''' A workbook added here starts with no worksheets, so each sheet must come from
        ''' Worksheets.Add, whereas a new workbook in Excel always holds at least one sheet.
        ''' </summary>
        Public ReadOnly Property Worksheets As New Sheets
    End Class

    Public Class Sheets
        Friend ReadOnly Llista As New List(Of Worksheet)
        Public Function Add() As Worksheet
            Dim Full As New Worksheet
            Llista.Insert(0, Full)
            Return Full
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly Cells_ As New Dictionary(Of Long, Object)
        Friend Files As Integer
        Friend Columnes As Integer

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, Integer.MaxValue, Integer.MaxValue)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, Integer.MaxValue, Integer.MaxValue) With {.PerColumnes = True}
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, Integer.MaxValue, Integer.MaxValue) With {.PerFiles = True}
            End Get
        End Property

        ''' <summary>
        ''' Range("1:3") is rows 1 to 3; Range(cell, cell) spans the two cells.
        ''' </summary>
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                If TypeOf Cell1 Is Range Then
                    Dim A As Range = Cell1
                    Dim B As Range = If(Cell2, A)
                    Return New Range(Me, A.Fila1, A.Columna1, B.Fila2, B.Columna2)
                End If
                ' Any other argument is read only as a row or row span such as "2" or "1:3", so an
                ' A1-style reference like "A1:C4", which Excel accepts, throws here on the
                ' conversion to an integer.
                Return Rows(Cell1)
            End Get
        End Property

        Friend Sub Posar(ByVal Fila As Integer, ByVal Columna As Integer, ByVal Valor As Object)
            Cells_(CLng(Fila) * 100000 + Columna) = Valor
            Files = Math.Max(Files, Fila)
            Columnes = Math.Max(Columnes, Columna)
        End Sub

        Friend Sub Escriure(ByVal Sortida As IO.TextWriter)
            For F As Integer = 1 To Files
                Dim Linia As New List(Of String)
                For C As Integer = 1 To Columnes
                    Dim Valor As Object = Nothing
                    Cells_.TryGetValue(CLng(F) * 100000 + C, Valor)
                    Linia.Add(If(Valor Is Nothing OrElse IsDBNull(Valor), "", Valor.ToString))
                Next
                Sortida.WriteLine(String.Join(vbTab, Linia.ToArray()))
            Next
        End Sub
    End Class

    Public Class Font
        Public Property Bold As Object
    End Class

    ''' <summary>
    ''' A block of cells from (Fila1, Columna1) to (Fila2, Columna2). Formats are kept, not drawn.
    ''' </summary>
    Public Class Range
        Private ReadOnly Full As Worksheet
        Friend ReadOnly Fila1, Columna1, Fila2, Columna2 As Integer
        Friend PerColumnes, PerFiles As Boolean

        Friend Sub New(ByVal aFull As Worksheet, ByVal aFila1 As Integer, ByVal aColumna1 As Integer, ByVal aFila2 As Integer, ByVal aColumna2 As Integer)
            ' As in Excel, rows and columns start at 1.
            If Math.Min(aFila1, aFila2) < 1 OrElse Math.Min(aColumna1, aColumna2) < 1 Then Throw New ArgumentException("No such row or column.")
            Full = aFull
            Fila1 = aFila1 : Columna1 = aColumna1 : Fila2 = aFila2 : Columna2 = aColumna2
        End Sub

        Public Property NumberFormat As Object
        Public Property HorizontalAlignment As Object
        Public ReadOnly Property Font As New Font

        ''' <summary>
        ''' Reading gives the cell, column or rows asked for; writing sets that cell's value.
        ''' </summary>
        Default Public Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Object
            Get
                If PerColumnes Then Return New Range(Full, 1, CInt(RowIndex), Integer.MaxValue, CInt(RowIndex))
                If PerFiles Then
                    Dim Parts() As String = CStr(RowIndex).Split(":"c)
                    Return New Range(Full, CInt(Parts(0)), 1, CInt(Parts(Parts.Length - 1)), Integer.MaxValue)
                End If
                Return New Range(Full, Fila1 + CInt(RowIndex) - 1, Columna1 + CInt(ColumnIndex) - 1, Fila1 + CInt(RowIndex) - 1, Columna1 + CInt(ColumnIndex) - 1)
            End Get
            Set(ByVal value As Object)
                Full.Posar(Fila1 + CInt(RowIndex) - 1, Columna1 + CInt(ColumnIndex) - 1, value)
            End Set
        End Property

        ''' <summary>
        ''' Does nothing in this stub, while Excel resizes the columns or rows to fit their
        ''' contents.
        ''' </summary>
        Public Sub AutoFit()
        End Sub
    End Class
End Namespace
