' Stand-in for C1.Win.C1FlexGrid: rows, columns and their collections.
Namespace C1.Win.C1FlexGrid
    Public MustInherit Class RowCol
        Friend Grid As C1FlexGrid
        Friend _size As Integer = -1
        Private _visible As Boolean = True
        Private _style As CellStyle
        Public Property DataType As Type
        Public MustOverride ReadOnly Property Index As Integer
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal value As Boolean)
                _visible = value : Grid.Invalidate()
            End Set
        End Property
        ' Style and StyleNew give the same persistent style of this row or column.
        Public ReadOnly Property StyleNew As CellStyle
            Get
                If _style Is Nothing Then _style = New CellStyle(Grid, Nothing, "")
                Return _style
            End Get
        End Property
        ''' <summary>
        ''' Reading Style here creates a style when none exists, as StyleNew does. In C1FlexGrid,
        ''' Style gives Nothing for a row or column without its own style, and only StyleNew creates
        ''' one.
        ''' </summary>
        Public Property Style As CellStyle
            Get
                Return StyleNew
            End Get
            Set(ByVal value As CellStyle)
                _style = value : Grid.Invalidate()
            End Set
        End Property
        Friend ReadOnly Property OwnStyle As CellStyle
            Get
                Return _style
            End Get
        End Property
    End Class

    Public Class Node
        Private ReadOnly _row As Row
        Friend Sub New(ByVal row As Row)
            _row = row
        End Sub
        ''' <summary>
        ''' Level is only stored on this object in the stub and changes no outline. In C1FlexGrid,
        ''' setting a node's level changes the outline level of its row.
        ''' </summary>
        Public Property Level As Integer
        Public ReadOnly Property Row As Row
            Get
                Return _row
            End Get
        End Property
    End Class

    Public Class Row
        Inherits RowCol
        Friend ReadOnly Values As New Dictionary(Of Column, Object)
        Friend ReadOnly Images As New Dictionary(Of Column, Image)
        Friend ReadOnly CellStyles As New Dictionary(Of Column, CellStyle)
        Private _node As Node
        ''' <summary>
        ''' IsNode is a plain flag here and builds no outline, unlike C1FlexGrid, where making a row
        ''' a node makes it part of the outline tree.
        ''' </summary>
        Public Property IsNode As Boolean
        Friend Sub New(ByVal grid As C1FlexGrid)
            Me.Grid = grid
        End Sub
        Public Overrides ReadOnly Property Index As Integer
            Get
                Return Grid.Rows.IndexOf(Me)
            End Get
        End Property
        Public Property Height As Integer
            Get
                ' An unset height reads back as Rows.DefaultSize in this stub, whereas C1FlexGrid
                ' returns -1 for a row that uses the default height.
                Return If(_size < 0, Grid.Rows.DefaultSize, _size)
            End Get
            Set(ByVal value As Integer)
                _size = value : Grid.LayoutChanged()
            End Set
        End Property
        Public ReadOnly Property Node As Node
            Get
                If _node Is Nothing Then _node = New Node(Me)
                Return _node
            End Get
        End Property
        Default Public Property Item(ByVal col As Integer) As Object
            Get
                Return Grid(Index, col)
            End Get
            Set(ByVal value As Object)
                Grid(Index, col) = value
            End Set
        End Property
        Public Sub Clear(ByVal flags As ClearFlags)
            Dim r As Integer = Index
            Grid.Clear(flags, Grid.GetCellRange(r, 0, r, Grid.Cols.Count - 1))
        End Sub
    End Class

    Public Class Column
        Inherits RowCol
        Private _caption As String = ""
        Private _fixedStyle As CellStyle
        Friend BindName As String
        Public Property Name As String = ""
        Public Property Format As String = ""
        Public Property Editor As Control
        Public Property AllowEditing As Boolean = True
        Public Property AllowResizing As Boolean = True
        Public Property AllowSorting As Boolean = True
        Friend Sub New(ByVal grid As C1FlexGrid)
            Me.Grid = grid
        End Sub
        Public Overrides ReadOnly Property Index As Integer
            Get
                Return Grid.Cols.IndexOf(Me)
            End Get
        End Property
        Public Property Width As Integer
            Get
                ' An unset width reads back as Cols.DefaultSize in this stub, whereas C1FlexGrid
                ' returns -1 for a column that uses the default width.
                Return If(_size < 0, Grid.Cols.DefaultSize, _size)
            End Get
            Set(ByVal value As Integer)
                _size = value : Grid.LayoutChanged()
            End Set
        End Property
        ' The caption is the text of the column's cell in row 0 while the grid has a fixed row.
        Public Property Caption As String
            Get
                If Grid.Rows.Fixed > 0 AndAlso Grid.Rows.Count > 0 Then
                    Dim v As Object = Grid.Rows(0).Values.GetValueOrDefault(Me)
                    Return If(v Is Nothing, "", v.ToString())
                End If
                Return _caption
            End Get
            Set(ByVal value As String)
                _caption = value
                If Grid.Rows.Fixed > 0 AndAlso Grid.Rows.Count > 0 Then Grid.Rows(0).Values(Me) = value : Grid.Invalidate()
            End Set
        End Property
        Public ReadOnly Property StyleFixedNew As CellStyle
            Get
                If _fixedStyle Is Nothing Then _fixedStyle = New CellStyle(Grid, Nothing, "")
                Return _fixedStyle
            End Get
        End Property
        Friend ReadOnly Property OwnFixedStyle As CellStyle
            Get
                Return _fixedStyle
            End Get
        End Property
        Public Property TextAlign As TextAlignEnum
            Get
                Return StyleNew.TextAlign
            End Get
            Set(ByVal value As TextAlignEnum)
                StyleNew.TextAlign = value
            End Set
        End Property
        Default Public Property Item(ByVal row As Integer) As Object
            Get
                Return Grid(row, Index)
            End Get
            Set(ByVal value As Object)
                Grid(row, Index) = value
            End Set
        End Property
    End Class

    Public MustInherit Class RowColCollection(Of T As RowCol)
        Protected ReadOnly Grid As C1FlexGrid
        Friend ReadOnly List As New List(Of T)
        Private _fixed As Integer = 1
        Private _default As Integer
        Private _min, _max As Integer
        Protected Sub New(ByVal grid As C1FlexGrid, ByVal defaultSize As Integer)
            Me.Grid = grid : _default = defaultSize
        End Sub
        Protected MustOverride Function Create() As T
        Public Property Count As Integer
            Get
                Return List.Count
            End Get
            Set(ByVal value As Integer)
                If value < 0 Then value = 0
                While List.Count < value
                    List.Add(Create())
                End While
                If List.Count > value Then List.RemoveRange(value, List.Count - value)
                If _fixed > value Then _fixed = value
                Grid.LayoutChanged()
            End Set
        End Property
        Public Property Fixed As Integer
            Get
                Return _fixed
            End Get
            Set(ByVal value As Integer)
                _fixed = Math.Max(0, value)
                If Count < _fixed Then Count = _fixed
                Grid.LayoutChanged()
            End Set
        End Property
        Public Property Frozen As Integer
        Public Property DefaultSize As Integer
            Get
                Return _default
            End Get
            Set(ByVal value As Integer)
                _default = value : Grid.LayoutChanged()
            End Set
        End Property
        Public Property MinSize As Integer
            Get
                Return _min
            End Get
            Set(ByVal value As Integer)
                _min = value : Grid.LayoutChanged()
            End Set
        End Property
        Public Property MaxSize As Integer
            Get
                Return _max
            End Get
            Set(ByVal value As Integer)
                _max = value : Grid.LayoutChanged()
            End Set
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As T
            Get
                Return List(index)
            End Get
        End Property
        Public Function IndexOf(ByVal item As T) As Integer
            Return List.IndexOf(item)
        End Function
        Public Overridable Function Add() As T
            Return Insert(Count)
        End Function
        Public Overridable Function Insert(ByVal index As Integer) As T
            Dim x As T = Create()
            List.Insert(index, x)
            Grid.LayoutChanged()
            Return x
        End Function
        Public Overridable Sub Remove(ByVal index As Integer)
            List.RemoveAt(index)
            If _fixed > List.Count Then _fixed = List.Count
            Grid.LayoutChanged()
        End Sub
        ' Size in pixels as drawn: hidden is 0, otherwise the size kept within MinSize and MaxSize.
        Friend Function Extent(ByVal index As Integer) As Integer
            Dim x As T = List(index)
            If Not x.Visible Then Return 0
            Dim s As Integer = If(x._size < 0, _default, x._size)
            If _max > 0 AndAlso s > _max Then s = _max
            If s < _min Then s = _min
            Return Math.Max(0, s)
        End Function
    End Class

    Public Class RowCollection
        Inherits RowColCollection(Of Row)
        Friend Sub New(ByVal grid As C1FlexGrid)
            MyBase.New(grid, 18)
        End Sub
        Protected Overrides Function Create() As Row
            Return New Row(Grid)
        End Function
        ' Bound: adds or deletes records of the data source.
        Public Overrides Function Add() As Row
            If Grid.View IsNot Nothing Then
                Dim t As DataTable = Grid.View.Table
                t.Rows.Add(t.NewRow())
                Return List(Count - 1)
            End If
            Return MyBase.Add()
        End Function
        Public Overrides Sub Remove(ByVal index As Integer)
            If Grid.View IsNot Nothing AndAlso index >= Fixed Then
                Grid.View(index - Fixed).Delete()
                Return
            End If
            MyBase.Remove(index)
        End Sub
    End Class

    Public Class ColumnCollection
        Inherits RowColCollection(Of Column)
        Friend Sub New(ByVal grid As C1FlexGrid)
            MyBase.New(grid, 75)
        End Sub
        Protected Overrides Function Create() As Column
            Return New Column(Grid)
        End Function
    End Class
End Namespace

Namespace C1.Win.C1FlexGrid
    Friend Module DictionaryLookup
        <System.Runtime.CompilerServices.Extension()>
        Friend Function GetValueOrDefault(Of K, V)(ByVal d As Dictionary(Of K, V), ByVal key As K) As V
            Dim x As V = Nothing
            d.TryGetValue(key, x)
            Return x
        End Function
    End Module
End Namespace
