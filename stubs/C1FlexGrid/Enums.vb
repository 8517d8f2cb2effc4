' Stand-in for C1.Win.C1FlexGrid: enums, event arguments and the namespaces the program only imports.
Namespace C1.Win.C1FlexGrid
    Public Enum AggregateEnum
        None = 0
        Sum
        Count
        Average
        Max
        Min
    End Enum
    Public Enum AllowDraggingEnum
        None = 0
        Columns
        Rows
        Both
    End Enum
    Public Enum AllowResizingEnum
        None = 0
        Columns
        Rows
        Both
    End Enum
    Public Enum AllowSortingEnum
        None = 0
        SingleColumn
        MultiColumn
    End Enum
    Public Enum BorderStyleEnum
        None = 0
        Flat
        [Double]
        Raised
        Inset
        Groove
        Fillet
        Dotted
    End Enum
    <Flags()> Public Enum ClearFlags
        Content = 1
        Style = 2
        UserData = 4
        All = 7
    End Enum
    Public Enum FocusRectEnum
        None = 0
        Light
        Heavy
        Solid
        Raised
        Inset
    End Enum
    Public Enum HighLightEnum
        Never = 0
        Always
        WithFocus
    End Enum
    Public Enum SelectionModeEnum
        [Default] = 0
        Cell
        CellRange
        Row
        RowRange
        Column
        ColumnRange
        ListBox
    End Enum
    <Flags()> Public Enum SortFlags
        None = 0
        Ascending = 1
        Descending = 2
        IgnoreCase = 4
    End Enum
    Public Enum TextAlignEnum
        LeftTop = 0
        LeftCenter
        LeftBottom
        CenterTop
        CenterCenter
        CenterBottom
        RightTop
        RightCenter
        RightBottom
        GeneralTop
        GeneralCenter
        GeneralBottom
    End Enum
    <Flags()> Public Enum PrintGridFlags
        None = 0
        ActualSize = 1
        FitToPageWidth = 2
        FitToPage = 4
    End Enum

    Public Class RowColEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public Property Cancel As Boolean
        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            Me.Row = row : Me.Col = col
        End Sub
    End Class

    Public Class RangeEventArgs
        Inherits EventArgs
        Public ReadOnly Property OldRange As CellRange
        Public ReadOnly Property NewRange As CellRange
        Public Property Cancel As Boolean
        Public Sub New(ByVal oldRange As CellRange, ByVal newRange As CellRange)
            Me.OldRange = oldRange : Me.NewRange = newRange
        End Sub
    End Class

    Public Class KeyPressEditEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public Property KeyChar As Char
        Public Property Handled As Boolean
        Public Sub New(ByVal row As Integer, ByVal col As Integer, ByVal keyChar As Char)
            Me.Row = row : Me.Col = col : Me.KeyChar = keyChar
        End Sub
    End Class

    Public Class BeforeMouseDownEventArgs
        Inherits EventArgs
        Public ReadOnly Property Button As MouseButtons
        Public ReadOnly Property Clicks As Integer
        Public ReadOnly Property X As Integer
        Public ReadOnly Property Y As Integer
        Public Property Cancel As Boolean
        Public Sub New(ByVal button As MouseButtons, ByVal clicks As Integer, ByVal x As Integer, ByVal y As Integer)
            Me.Button = button : Me.Clicks = clicks : Me.X = x : Me.Y = y
        End Sub
    End Class
End Namespace

Namespace C1.Win.C1FlexGrid.Util.BaseControls
    Public Enum BorderStyleEnum
        None = 0
        FixedSingle
        Fixed3D
        Light3D
        XpThemes
    End Enum
End Namespace

Namespace C1.Win.C1FlexGrid.Classic
    ''' <summary>
    ''' The Classic namespace here holds only this empty class, unlike the library, where it
    ''' contains the C1FlexGridClassic control.
    ''' </summary>
    Public Class Placeholder
    End Class
End Namespace
