' Stand-in for the third-party GridViewExtensions library (not served by any registry): only the
' members that DalriLix's screens call. It shows one filter box per visible column above the grid;
' the boxes filter the grid's rows through its BindingSource or DataView, combined with And or Or.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Linq

Namespace GridViewExtensions

    Public Enum FilterPosition
        Off
        Neither
        Top
        [Default]
    End Enum

    ''' <summary>
    ''' Both spellings are used by the screens and mean the same.
    ''' </summary>
    Public Enum LogicalOperators
        [And]
        [Or]
        AndOp = [And]
        OrOp = [Or]
    End Enum

    Public Class DataGridFilterExtender
        Inherits Component
        Implements ISupportInitialize

        Private _grid As DataGridView
        Private _position As FilterPosition = FilterPosition.Off
        Private _operator As LogicalOperators = LogicalOperators.And
        Private ReadOnly _boxes As New List(Of TextBox)
        Private _shift As Integer

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Property AutoAdjustGridPosition As Boolean = True
        Public Property FilterFactory As GridFilterFactories.DefaultGridFilterFactory
        Public Property FilterTextVisible As Boolean

        Public Property DataGridView As DataGridView
            Get
                Return _grid
            End Get
            Set(ByVal value As DataGridView)
                _grid = value
                AddHandler _grid.ColumnAdded, AddressOf Columns_Changed
                AddHandler _grid.ColumnRemoved, AddressOf Columns_Changed
                AddHandler _grid.ColumnWidthChanged, Sub() Colocar()
                AddHandler _grid.ColumnDisplayIndexChanged, AddressOf Columns_Changed
                AddHandler _grid.Scroll, Sub() Colocar()
            End Set
        End Property

        Public Property FilterBoxPosition As FilterPosition
            Get
                Return _position
            End Get
            Set(ByVal value As FilterPosition)
                _position = value
                Refer()
            End Set
        End Property

        Public Property [Operator] As LogicalOperators
            Get
                Return _operator
            End Get
            Set(ByVal value As LogicalOperators)
                _operator = value
                Aplicar()
            End Set
        End Property

        Private ReadOnly Property Visibles As Boolean
            Get
                Return _position = FilterPosition.Top OrElse _position = FilterPosition.Default
            End Get
        End Property

        ''' <summary>
        ''' Empties every filter box, so every row shows again.
        ''' </summary>
        Public Sub ClearFilters()
            For Each Box As TextBox In _boxes
                Box.Text = ""
            Next
            Aplicar()
        End Sub

        Private Sub Columns_Changed(ByVal sender As Object, ByVal e As EventArgs)
            If Visibles Then Refer()
        End Sub

        ''' <summary>
        ''' Builds one box per visible column, keeping the text of the columns that already had one.
        ''' </summary>
        Private Sub Refer()
            If _grid Is Nothing OrElse _grid.Parent Is Nothing Then Exit Sub
            Dim Textos As New Dictionary(Of String, String)
            For Each Box As TextBox In _boxes
                Textos(CStr(Box.Tag)) = Box.Text
                _grid.Parent.Controls.Remove(Box)
                Box.Dispose()
            Next
            _boxes.Clear()
            If Visibles Then
                For Each Columna As DataGridViewColumn In _grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex)
                    Dim Box As New TextBox With {.Tag = Columna.Name, .Name = "Filtre_" & Columna.Name}
                    If Textos.ContainsKey(Columna.Name) Then Box.Text = Textos(Columna.Name)
                    AddHandler Box.TextChanged, Sub() Aplicar()
                    _boxes.Add(Box)
                    _grid.Parent.Controls.Add(Box)
                    Box.BringToFront()
                Next
            End If
            Dim Alcada As Integer = If(_boxes.Count > 0, _boxes(0).Height, 0)
            If AutoAdjustGridPosition AndAlso Alcada <> _shift Then
                _grid.Top += Alcada - _shift
                _grid.Height -= Alcada - _shift
                _shift = Alcada
            End If
            Colocar()
            Aplicar()
        End Sub

        Private Sub Colocar()
            Dim X As Integer = _grid.Left + If(_grid.RowHeadersVisible, _grid.RowHeadersWidth, 0) - _grid.HorizontalScrollingOffset
            For Each Box As TextBox In _boxes
                Dim Ample As Integer = _grid.Columns(CStr(Box.Tag)).Width
                Box.SetBounds(X, _grid.Top - Box.Height, Ample, Box.Height)
                X += Ample
            Next
        End Sub

        ''' <summary>
        ''' Keeps the rows whose value in each filled box's column contains its text.
        ''' </summary>
        Private Sub Aplicar()
            If _grid Is Nothing Then Exit Sub
            Dim Condicions As New List(Of String)
            For Each Box As TextBox In _boxes
                Dim Camp As String = _grid.Columns(CStr(Box.Tag)).DataPropertyName
                If Box.Text <> "" AndAlso Camp <> "" Then
                    Condicions.Add("CONVERT([" & Camp & "], 'System.String') LIKE '%" & Escapar(Box.Text) & "%'")
                End If
            Next
            Dim Filtre As String = String.Join(If(_operator = LogicalOperators.Or, " OR ", " AND "), Condicions.ToArray())
            Dim Origen As Object = _grid.DataSource
            If TypeOf Origen Is BindingSource Then
                CType(Origen, BindingSource).Filter = If(Filtre = "", Nothing, Filtre)
            ElseIf TypeOf Origen Is DataTable Then
                CType(Origen, DataTable).DefaultView.RowFilter = Filtre
            ElseIf TypeOf Origen Is DataView Then
                CType(Origen, DataView).RowFilter = Filtre
            End If
        End Sub

        Private Shared Function Escapar(ByVal Text As String) As String
            Dim Resultat As New System.Text.StringBuilder
            For Each C As Char In Text
                Select Case C
                    Case "'"c : Resultat.Append("''")
                    Case "["c, "]"c, "*"c, "%"c : Resultat.Append("[" & C & "]")
                    Case Else : Resultat.Append(C)
                End Select
            Next
            Return Resultat.ToString
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Namespace GridFilterFactories
        ''' <summary>
        ''' Holds what the forms set; every column gets a text filter box.
        ''' </summary>
        Public Class DefaultGridFilterFactory
            Public Property CreateDistinctGridFilters As Boolean
            Public Property DefaultGridFilterType As Type
            Public Property DefaultShowDateInBetweenOperator As Boolean
            Public Property DefaultShowNumericInBetweenOperator As Boolean
            Public Property HandleEnumerationTypes As Boolean
            Public Property MaximumDistinctValues As Integer
        End Class
    End Namespace

    Namespace GridFilters
        Public Class TextGridFilter
        End Class
    End Namespace
End Namespace
