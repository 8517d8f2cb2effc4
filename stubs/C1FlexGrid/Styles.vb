' Stand-in for C1.Win.C1FlexGrid: cell styles, borders and cell ranges.
Namespace C1.Win.C1FlexGrid
    Public Class CellBorder
        Friend Parent As CellBorder
        Friend Grid As C1FlexGrid
        Friend _style As BorderStyleEnum?
        Friend _color As Color?
        Friend _width As Integer?
        Public Property Style As BorderStyleEnum
            Get
                If _style.HasValue Then Return _style.Value
                If Parent IsNot Nothing Then Return Parent.Style
                Return BorderStyleEnum.Flat
            End Get
            Set(ByVal value As BorderStyleEnum)
                _style = value
                If Grid IsNot Nothing Then Grid.Invalidate()
            End Set
        End Property
        Public Property Color As Color
            Get
                If _color.HasValue Then Return _color.Value
                If Parent IsNot Nothing Then Return Parent.Color
                Return SystemColors.ControlDark
            End Get
            Set(ByVal value As Color)
                _color = value
                If Grid IsNot Nothing Then Grid.Invalidate()
            End Set
        End Property
        Public Property Width As Integer
            Get
                If _width.HasValue Then Return _width.Value
                If Parent IsNot Nothing Then Return Parent.Width
                Return 1
            End Get
            Set(ByVal value As Integer)
                _width = value
                If Grid IsNot Nothing Then Grid.Invalidate()
            End Set
        End Property
    End Class

    ' A style holds only the values set on it; unset values are read from its parent (Normal, then the grid).
    Public Class CellStyle
        Friend Grid As C1FlexGrid
        Friend Parent As CellStyle
        Friend _back As Color?
        Friend _fore As Color?
        Friend _font As Font
        Friend _align As TextAlignEnum?
        Friend _format As String
        Private ReadOnly _border As New CellBorder()
        Public Property Name As String

        Friend Sub New(ByVal grid As C1FlexGrid, ByVal parent As CellStyle, ByVal name As String)
            Me.Grid = grid : Me.Parent = parent : Me.Name = name
            _border.Grid = grid
            If parent IsNot Nothing Then _border.Parent = parent.Border
        End Sub
        Public Property BackColor As Color
            Get
                If _back.HasValue Then Return _back.Value
                If Parent IsNot Nothing Then Return Parent.BackColor
                If Grid IsNot Nothing Then Return Grid.BackColor
                Return SystemColors.Window
            End Get
            Set(ByVal value As Color)
                _back = value : Changed()
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                If _fore.HasValue Then Return _fore.Value
                If Parent IsNot Nothing Then Return Parent.ForeColor
                If Grid IsNot Nothing Then Return Grid.ForeColor
                Return SystemColors.WindowText
            End Get
            Set(ByVal value As Color)
                _fore = value : Changed()
            End Set
        End Property
        Public Property Font As Font
            Get
                If _font IsNot Nothing Then Return _font
                If Parent IsNot Nothing Then Return Parent.Font
                If Grid IsNot Nothing Then Return Grid.Font
                Return Control.DefaultFont
            End Get
            Set(ByVal value As Font)
                _font = value : Changed()
            End Set
        End Property
        Public Property TextAlign As TextAlignEnum
            Get
                If _align.HasValue Then Return _align.Value
                If Parent IsNot Nothing Then Return Parent.TextAlign
                Return TextAlignEnum.GeneralCenter
            End Get
            Set(ByVal value As TextAlignEnum)
                _align = value : Changed()
            End Set
        End Property
        Public Property Format As String
            Get
                If _format IsNot Nothing Then Return _format
                If Parent IsNot Nothing Then Return Parent.Format
                Return ""
            End Get
            Set(ByVal value As String)
                _format = value : Changed()
            End Set
        End Property
        Public ReadOnly Property Border As CellBorder
            Get
                Return _border
            End Get
        End Property
        Private Sub Changed()
            If Grid IsNot Nothing Then Grid.Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' Only these eight built-in styles exist here and Add is private, so Count is always eight and
    ''' no custom style can be made by name. C1FlexGrid's collection has a public Add(name) for
    ''' custom styles and more built-in styles, such as Search and EmptyArea.
    ''' </summary>
    Public Class CellStyleCollection
        Private ReadOnly _list As New Dictionary(Of String, CellStyle)(StringComparer.OrdinalIgnoreCase)
        Public ReadOnly Property Normal As CellStyle
        Public ReadOnly Property Fixed As CellStyle
        Public ReadOnly Property Highlight As CellStyle
        Public ReadOnly Property Alternate As CellStyle
        Public ReadOnly Property Focus As CellStyle
        Public ReadOnly Property Frozen As CellStyle
        Public ReadOnly Property Editor As CellStyle
        Public ReadOnly Property NewRow As CellStyle
        Friend Sub New(ByVal grid As C1FlexGrid)
            Normal = Add(New CellStyle(grid, Nothing, "Normal"))
            Fixed = Add(New CellStyle(grid, Normal, "Fixed"))
            Fixed.BackColor = SystemColors.Control
            Fixed.ForeColor = SystemColors.ControlText
            Fixed.TextAlign = TextAlignEnum.CenterCenter
            Highlight = Add(New CellStyle(grid, Normal, "Highlight"))
            Highlight.BackColor = SystemColors.Highlight
            Highlight.ForeColor = SystemColors.HighlightText
            Alternate = Add(New CellStyle(grid, Normal, "Alternate"))
            Focus = Add(New CellStyle(grid, Normal, "Focus"))
            Frozen = Add(New CellStyle(grid, Normal, "Frozen"))
            Editor = Add(New CellStyle(grid, Normal, "Editor"))
            NewRow = Add(New CellStyle(grid, Normal, "NewRow"))
        End Sub
        Private Function Add(ByVal s As CellStyle) As CellStyle
            _list(s.Name) = s
            Return s
        End Function
        Default Public ReadOnly Property Item(ByVal name As String) As CellStyle
            Get
                Return _list(name)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
    End Class

    ''' <summary>
    ''' This is a class here, so assigning a CellRange shares one object: a change to r1, c1, r2 or
    ''' c2 through one variable shows through every other. In C1FlexGrid, CellRange is a structure,
    ''' and assignment copies it.
    ''' </summary>
    Public Class CellRange
        Private ReadOnly _grid As C1FlexGrid
        Public r1, c1, r2, c2 As Integer
        Friend Sub New(ByVal grid As C1FlexGrid, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
            _grid = grid
            r1 = Math.Min(row1, row2) : r2 = Math.Max(row1, row2)
            c1 = Math.Min(col1, col2) : c2 = Math.Max(col1, col2)
        End Sub
        Public ReadOnly Property BottomRow As Integer
            Get
                Return r2
            End Get
        End Property
        Public ReadOnly Property IsValid As Boolean
            Get
                Return _grid IsNot Nothing AndAlso r1 >= 0 AndAlso c1 >= 0 AndAlso r2 < _grid.Rows.Count AndAlso c2 < _grid.Cols.Count
            End Get
        End Property
        ' One style shared by every cell of the range (the cells' existing style when they already share one).
        Public ReadOnly Property StyleNew As CellStyle
            Get
                Dim s As CellStyle = Style
                If s Is Nothing Then
                    s = New CellStyle(_grid, Nothing, "")
                    For r As Integer = r1 To r2
                        For c As Integer = c1 To c2
                            _grid.Rows(r).CellStyles(_grid.Cols(c)) = s
                        Next
                    Next
                End If
                Return s
            End Get
        End Property
        Public Property Style As CellStyle
            Get
                If Not IsValid Then Return Nothing
                Dim s As CellStyle = Nothing
                For r As Integer = r1 To r2
                    For c As Integer = c1 To c2
                        Dim x As CellStyle = Nothing
                        If Not _grid.Rows(r).CellStyles.TryGetValue(_grid.Cols(c), x) Then Return Nothing
                        If s Is Nothing Then s = x Else If s IsNot x Then Return Nothing
                    Next
                Next
                Return s
            End Get
            Set(ByVal value As CellStyle)
                For r As Integer = r1 To r2
                    For c As Integer = c1 To c2
                        If value Is Nothing Then _grid.Rows(r).CellStyles.Remove(_grid.Cols(c)) Else _grid.Rows(r).CellStyles(_grid.Cols(c)) = value
                    Next
                Next
                _grid.Invalidate()
            End Set
        End Property
        Public Property Data As Object
            Get
                Return _grid(r1, c1)
            End Get
            Set(ByVal value As Object)
                For r As Integer = r1 To r2
                    For c As Integer = c1 To c2
                        _grid(r, c) = value
                    Next
                Next
            End Set
        End Property
    End Class
End Namespace
