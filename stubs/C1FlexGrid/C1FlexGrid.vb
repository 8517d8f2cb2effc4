' Stand-in for C1.Win.C1FlexGrid.C1FlexGrid: an unbound or DataTable/DataView-bound cell grid drawn with GDI+.
' ColumnInfo format: "<Cols.Count>,<Cols.Fixed>" then per column "|<index>;<Prop>=<value>;..." with Prop Name, Caption, DataType (type name, e.g. System.Boolean) or Width; text after the first two numbers of the head is ignored.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace C1.Win.C1FlexGrid
    Public Class C1FlexGrid
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _rows As RowCollection
        Private ReadOnly _cols As ColumnCollection
        Private ReadOnly _styles As CellStyleCollection
        Private _printer As GridPrinter
        Private ReadOnly _vs As New VScrollBar()
        ''' <summary>
        ''' Only one range end exists in this stub: RowSel and ColSel below read and move the same
        ''' cursor as Row and Col. In the library, RowSel and ColSel are a separate corner of the
        ''' selection, so a range can span many cells.
        ''' </summary>
        Private ReadOnly _hs As New HScrollBar()
        Private ReadOnly _tb As New TextBox()
        Private ReadOnly _hooked As New HashSet(Of Control)
        Private _row As Integer = -1, _col As Integer = -1
        Private _sx, _sy As Integer
        Private _mouseRow As Integer = -1, _mouseCol As Integer = -1
        Private _editor As Control, _er, _ec As Integer, _editing As Boolean
        Private _resizeCol As Integer = -1, _resizeX, _resizeW As Integer
        Private _sortCol As Integer = -1, _sortDesc As Boolean
        Private _init As Integer
        Private _moved As Boolean
        Private _source As Object
        Friend View As DataView
        Private _fixedBorder As Util.BaseControls.BorderStyleEnum = Util.BaseControls.BorderStyleEnum.Fixed3D
        Private _focusRect As FocusRectEnum = FocusRectEnum.Light
        Private _highLight As HighLightEnum = HighLightEnum.Always
        Private _scrollBars As ScrollBars = ScrollBars.Both
        Private _extendLast As Boolean

        Public Event AfterEdit As RowColEventHandler
        Public Event BeforeEdit As RowColEventHandler
        Public Event KeyPressEdit As KeyPressEditEventHandler
        Public Event RowColChange As EventHandler
        Public Event AfterRowColChange As RangeEventHandler
        Public Event BeforeSelChange As RangeEventHandler
        Public Event AfterSelChange As RangeEventHandler
        Public Event BeforeScroll As RangeEventHandler
        Public Event AfterResizeColumn As RowColEventHandler
        Public Event BeforeDoubleClick As BeforeMouseDownEventHandler
        Public Event MouseHoverCell As EventHandler

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            MyBase.BackColor = SystemColors.Window
            _styles = New CellStyleCollection(Me)
            _rows = New RowCollection(Me)
            _cols = New ColumnCollection(Me)
            _rows.Count = 50
            _cols.Count = 10
            _vs.Visible = False : _hs.Visible = False
            _vs.Cursor = Cursors.Default : _hs.Cursor = Cursors.Default
            _tb.Visible = False : _tb.BorderStyle = Windows.Forms.BorderStyle.None : _tb.AutoSize = False
            Controls.Add(_vs) : Controls.Add(_hs)
            AddHandler _vs.ValueChanged, Sub() SetScroll(_sx, _vs.Value)
            AddHandler _hs.ValueChanged, Sub() SetScroll(_hs.Value, _sy)
            LayoutChanged()
        End Sub

#Region "Properties"
        Public ReadOnly Property Rows As RowCollection
            Get
                Return _rows
            End Get
        End Property
        Public ReadOnly Property Cols As ColumnCollection
            Get
                Return _cols
            End Get
        End Property
        Public ReadOnly Property Styles As CellStyleCollection
            Get
                Return _styles
            End Get
        End Property
        Public ReadOnly Property PrintParameters As GridPrinter
            Get
                If _printer Is Nothing Then _printer = New GridPrinter(Me)
                Return _printer
            End Get
        End Property
        Public Property AllowEditing As Boolean = True
        ''' <summary>
        ''' AllowDelete is stored but never read here, so the Delete key removes nothing. In the
        ''' library, true lets the Delete key delete the selected rows of a bound grid.
        ''' </summary>
        Public Property AllowDelete As Boolean
        Public Property AllowAddNew As Boolean
        ''' <summary>
        ''' AllowDragging is never read here, so columns cannot be dragged to a new position. In the
        ''' library, the Columns setting lets the user drag columns.
        ''' </summary>
        Public Property AllowDragging As AllowDraggingEnum = AllowDraggingEnum.Columns
        Public Property AllowResizing As AllowResizingEnum = AllowResizingEnum.Columns
        Public Property AllowSorting As AllowSortingEnum = AllowSortingEnum.SingleColumn
        Public Property AutoGenerateColumns As Boolean = True
        ''' <summary>
        ''' AutoResize is never read here, so column widths stay as set. In the library, true sizes
        ''' the columns to their contents when data is loaded.
        ''' </summary>
        Public Property AutoResize As Boolean
        ''' <summary>
        ''' ShowSort is never read here, and no sort glyph is drawn in the header. In the library,
        ''' true shows an arrow on the sorted column.
        ''' </summary>
        Public Property ShowSort As Boolean = True
        ''' <summary>
        ''' StyleInfo is kept only as a plain string here; it is never parsed into Styles or built
        ''' from them. In the library, it reads and writes all the grid styles.
        ''' </summary>
        Public Property StyleInfo As String
        Public Property SelectionMode As SelectionModeEnum = SelectionModeEnum.Default
        Public Property ExtendLastCol As Boolean
            Get
                Return _extendLast
            End Get
            Set(ByVal value As Boolean)
                _extendLast = value : LayoutChanged()
            End Set
        End Property
        Public Property ScrollBars As ScrollBars
            Get
                Return _scrollBars
            End Get
            Set(ByVal value As ScrollBars)
                _scrollBars = value : LayoutChanged()
            End Set
        End Property
        Public Property FocusRect As FocusRectEnum
            Get
                Return _focusRect
            End Get
            Set(ByVal value As FocusRectEnum)
                _focusRect = value : Invalidate()
            End Set
        End Property
        Public Property HighLight As HighLightEnum
            Get
                Return _highLight
            End Get
            Set(ByVal value As HighLightEnum)
                _highLight = value : Invalidate()
            End Set
        End Property
        Public Shadows Property BorderStyle As Util.BaseControls.BorderStyleEnum
            Get
                Return _fixedBorder
            End Get
            Set(ByVal value As Util.BaseControls.BorderStyleEnum)
                _fixedBorder = value : LayoutChanged()
            End Set
        End Property

        Public Property ColumnInfo As String
            Get
                Dim sb As New System.Text.StringBuilder(Cols.Count & "," & Cols.Fixed)
                For i As Integer = 0 To Cols.Count - 1
                    Dim c As Column = Cols(i)
                    sb.Append("|" & i & ";Name=" & c.Name & ";Caption=" & c.Caption & ";Width=" & c.Width)
                    If c.DataType IsNot Nothing Then sb.Append(";DataType=" & c.DataType.FullName)
                Next
                Return sb.ToString()
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) Then Return
                Dim parts() As String = value.Split("|"c)
                Dim head() As String = parts(0).Split(","c)
                Dim n As Integer
                If Integer.TryParse(head(0).Trim(), n) Then Cols.Count = n
                If head.Length > 1 AndAlso Integer.TryParse(head(1).Trim(), n) Then Cols.Fixed = n
                For i As Integer = 1 To parts.Length - 1
                    Dim fields() As String = parts(i).Split(";"c)
                    If Not Integer.TryParse(fields(0).Trim(), n) OrElse n < 0 Then Continue For
                    If n >= Cols.Count Then Cols.Count = n + 1
                    Dim c As Column = Cols(n)
                    For j As Integer = 1 To fields.Length - 1
                        Dim k As Integer = fields(j).IndexOf("="c)
                        If k < 0 Then Continue For
                        Dim v As String = fields(j).Substring(k + 1)
                        Select Case fields(j).Substring(0, k).Trim().ToLowerInvariant()
                            Case "name" : c.Name = v
                            Case "caption" : c.Caption = v
                            Case "datatype" : c.DataType = Type.GetType(v.Trim())
                            Case "width" : c.Width = CInt(v)
                        End Select
                    Next
                Next
                LayoutChanged()
            End Set
        End Property

        ' Bound mode: DataTable or DataView; one caption row plus one row per record, one column per DataColumn.
        Public Property DataSource As Object
            Get
                Return _source
            End Get
            Set(ByVal value As Object)
                FinishEdit(True)
                Unbind()
                _source = value
                ' Only a DataTable (through its DefaultView) or a DataView binds. Any other value
                ' is stored in DataSource but leaves the grid unbound. The library also binds
                ' other list sources, such as a BindingSource.
                If TypeOf value Is DataTable Then View = DirectCast(value, DataTable).DefaultView
                If TypeOf value Is DataView Then View = DirectCast(value, DataView)
                If View IsNot Nothing Then
                    AddHandler View.ListChanged, AddressOf SourceChanged
                    AddHandler View.Table.Columns.CollectionChanged, AddressOf SourceChanged
                    For i As Integer = Cols.Count - 1 To Cols.Fixed Step -1
                        Cols.List.RemoveAt(i)
                    Next
                    SyncSource()
                End If
                _row = -1 : _col = -1 : _sx = 0 : _sy = 0
                LayoutChanged()
            End Set
        End Property

        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(ByVal value As Integer)
                MoveTo(value, _col)
            End Set
        End Property
        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(ByVal value As Integer)
                MoveTo(_row, value)
            End Set
        End Property
        Public Property RowSel As Integer
            Get
                Return _row
            End Get
            Set(ByVal value As Integer)
                MoveTo(value, _col)
            End Set
        End Property
        Public Property ColSel As Integer
            Get
                Return _col
            End Get
            Set(ByVal value As Integer)
                MoveTo(_row, value)
            End Set
        End Property
        Public ReadOnly Property MouseRow As Integer
            Get
                Return _mouseRow
            End Get
        End Property
        ''' <summary>
        ''' Always one cell, the cursor, because no separate RowSel or ColSel exists here. The
        ''' library returns the range from Row, Col to RowSel, ColSel.
        ''' </summary>
        Public ReadOnly Property Selection As CellRange
            Get
                Return New CellRange(Me, _row, _col, _row, _col)
            End Get
        End Property
        Public Property ScrollPosition As Point
            Get
                Return New Point(-_sx, -_sy)
            End Get
            Set(ByVal value As Point)
                SetScroll(-value.X, -value.Y)
            End Set
        End Property
        Public ReadOnly Property BottomRow As Integer
            Get
                Return VisibleRows().Item2
            End Get
        End Property
        Public ReadOnly Property Editor As Control
            Get
                Return If(_editing, _editor, Nothing)
            End Get
        End Property
#End Region

#Region "Cells"
        Default Public Property Item(ByVal row As Integer, ByVal col As Integer) As Object
            Get
                Dim c As Column = Cols(col)
                If View IsNot Nothing AndAlso c.BindName IsNot Nothing AndAlso row >= Rows.Fixed Then
                    Return View(row - Rows.Fixed)(c.BindName)
                End If
                Dim v As Object = Nothing
                Rows(row).Values.TryGetValue(c, v)
                Return v
            End Get
            Set(ByVal value As Object)
                Dim c As Column = Cols(col)
                If View IsNot Nothing AndAlso c.BindName IsNot Nothing AndAlso row >= Rows.Fixed Then
                    View(row - Rows.Fixed).Row(c.BindName) = Coerce(value, View.Table.Columns(c.BindName).DataType, True)
                    Return
                End If
                If row >= Rows.Count AndAlso AllowAddNew AndAlso View Is Nothing Then Rows.Count = row + 1
                Rows(row).Values(c) = Coerce(value, c.DataType, False)
                Invalidate()
            End Set
        End Property

        Private Shared Function Coerce(ByVal v As Object, ByVal t As Type, ByVal bound As Boolean) As Object
            If v Is Nothing OrElse IsDBNull(v) Then Return If(bound, DBNull.Value, v)
            If t Is Nothing OrElse t Is GetType(Object) OrElse t.IsInstanceOfType(v) Then Return v
            If TypeOf v Is String AndAlso CStr(v) = "" AndAlso t IsNot GetType(String) Then Return If(bound, DBNull.Value, v)
            Try
                Return Convert.ChangeType(v, t, Globalization.CultureInfo.CurrentCulture)
            Catch ex As Exception
                If bound Then Throw
                Return v
            End Try
        End Function

        Public Sub SetCellImage(ByVal row As Integer, ByVal col As Integer, ByVal newImage As Image)
            If newImage Is Nothing Then Rows(row).Images.Remove(Cols(col)) Else Rows(row).Images(Cols(col)) = newImage
            Invalidate()
        End Sub
        Public Function GetCellImage(ByVal row As Integer, ByVal col As Integer) As Image
            Return Rows(row).Images.GetValueOrDefault(Cols(col))
        End Function
        Public Function GetCellRange(ByVal row As Integer, ByVal col As Integer) As CellRange
            Return New CellRange(Me, row, col, row, col)
        End Function
        Public Function GetCellRange(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer) As CellRange
            Return New CellRange(Me, row1, col1, row2, col2)
        End Function

        Public Sub Clear()
            Clear(ClearFlags.All)
        End Sub
        Public Sub Clear(ByVal flags As ClearFlags)
            Clear(flags, New CellRange(Me, 0, 0, Rows.Count - 1, Cols.Count - 1))
        End Sub
        Public Sub Clear(ByVal flags As ClearFlags, ByVal rg As CellRange)
            For r As Integer = Math.Max(0, rg.r1) To Math.Min(rg.r2, Rows.Count - 1)
                For c As Integer = Math.Max(0, rg.c1) To Math.Min(rg.c2, Cols.Count - 1)
                    Dim x As Row = Rows(r), k As Column = Cols(c)
                    If (flags And ClearFlags.Content) <> 0 Then
                        If View IsNot Nothing AndAlso k.BindName IsNot Nothing AndAlso r >= Rows.Fixed Then
                            Item(r, c) = DBNull.Value
                        Else
                            x.Values.Remove(k)
                        End If
                        x.Images.Remove(k)
                    End If
                    If (flags And ClearFlags.Style) <> 0 Then x.CellStyles.Remove(k)
                Next
            Next
            Invalidate()
        End Sub

        Public Sub RemoveItem()
            RemoveItem(Rows.Count - 1)
        End Sub
        Public Sub RemoveItem(ByVal index As Integer)
            Rows.Remove(index)
        End Sub
        Public Sub AddItem(ByVal item As String)
            Dim r As Row = Rows.Add()
            Dim parts() As String = item.Split(ControlChars.Tab)
            For c As Integer = 0 To Math.Min(parts.Length, Cols.Count) - 1
                Me(r.Index, c) = parts(c)
            Next
        End Sub

        Public Function Aggregate(ByVal func As AggregateEnum, ByVal rg As CellRange) As Double
            Dim vals As New List(Of Double)
            For r As Integer = Math.Max(0, rg.r1) To Math.Min(rg.r2, Rows.Count - 1)
                For c As Integer = Math.Max(0, rg.c1) To Math.Min(rg.c2, Cols.Count - 1)
                    Dim v As Object = Item(r, c)
                    If v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso Not TypeOf v Is Boolean AndAlso IsNumeric(v) Then vals.Add(CDbl(v))
                Next
            Next
            Select Case func
                Case AggregateEnum.Sum : Return vals.Sum()
                Case AggregateEnum.Count : Return vals.Count
                Case AggregateEnum.Average : Return If(vals.Count = 0, 0, vals.Average())
                Case AggregateEnum.Max : Return If(vals.Count = 0, 0, vals.Max())
                Case AggregateEnum.Min : Return If(vals.Count = 0, 0, vals.Min())
            End Select
            Return 0
        End Function
        Public Function Aggregate(ByVal func As AggregateEnum, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer) As Double
            Return Aggregate(func, GetCellRange(row1, col1, row2, col2))
        End Function

        ' Ascending or Descending sorts the scrollable rows by one column (bound: the view's Sort); None leaves the order.
        Public Sub Sort(ByVal flags As SortFlags, ByVal col As Integer)
            Dim desc As Boolean = (flags And SortFlags.Descending) <> 0
            If Not desc AndAlso (flags And SortFlags.Ascending) = 0 Then Return
            FinishEdit(True)
            Dim k As Column = Cols(col)
            If View IsNot Nothing AndAlso k.BindName IsNot Nothing Then
                View.Sort = "[" & k.BindName & "]" & If(desc, " DESC", " ASC")
            ElseIf View Is Nothing Then
                Dim n As Integer = Rows.Count - Rows.Fixed
                If n <= 1 Then Return
                Dim part As List(Of Row) = Rows.List.GetRange(Rows.Fixed, n)
                Dim cmp As Comparison(Of Row) = Function(a, b) CompareValues(a.Values.GetValueOrDefault(k), b.Values.GetValueOrDefault(k))
                Dim sorted As List(Of Row) = If(desc, part.OrderByDescending(Function(x) x, Comparer(Of Row).Create(cmp)), part.OrderBy(Function(x) x, Comparer(Of Row).Create(cmp))).ToList()
                Rows.List.RemoveRange(Rows.Fixed, n)
                Rows.List.InsertRange(Rows.Fixed, sorted)
            End If
            Invalidate()
        End Sub
        Private Shared Function CompareValues(ByVal a As Object, ByVal b As Object) As Integer
            Dim na As Boolean = a Is Nothing OrElse IsDBNull(a), nb As Boolean = b Is Nothing OrElse IsDBNull(b)
            If na OrElse nb Then Return If(na, If(nb, 0, -1), 1)
            If TypeOf a Is Date AndAlso TypeOf b Is Date Then Return Date.Compare(CDate(a), CDate(b))
            If IsNumeric(a) AndAlso IsNumeric(b) AndAlso Not TypeOf a Is Boolean Then Return CDbl(a).CompareTo(CDbl(b))
            Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture)
        End Function

        Friend Function CellText(ByVal r As Integer, ByVal c As Integer) As String
            Dim v As Object = Item(r, c)
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            Dim fmt As String = If(r >= Rows.Fixed, Cols(c).Format, "")
            If fmt <> "" AndAlso TypeOf v Is IFormattable AndAlso Not TypeOf v Is String Then Return DirectCast(v, IFormattable).ToString(fmt, Nothing)
            If TypeOf v Is Date Then
                Dim d As Date = CDate(v)
                Return If(d.TimeOfDay = TimeSpan.Zero, d.ToShortDateString(), d.ToString())
            End If
            Return v.ToString()
        End Function
#End Region

#Region "Binding"
        Private Sub Unbind()
            If View Is Nothing Then Return
            RemoveHandler View.ListChanged, AddressOf SourceChanged
            RemoveHandler View.Table.Columns.CollectionChanged, AddressOf SourceChanged
            For r As Integer = Rows.Fixed To Rows.Count - 1
                For Each c As Column In Cols.List
                    If c.BindName IsNot Nothing AndAlso View.Table.Columns.Contains(c.BindName) AndAlso r - Rows.Fixed < View.Count Then
                        Rows(r).Values(c) = View(r - Rows.Fixed)(c.BindName)
                    End If
                Next
            Next
            For Each c As Column In Cols.List
                c.BindName = Nothing
            Next
            View = Nothing
        End Sub

        Private Sub SourceChanged(ByVal sender As Object, ByVal e As EventArgs)
            If View Is Nothing Then Return
            SyncSource()
            LayoutChanged()
        End Sub

        Private Sub SyncSource()
            Dim t As DataTable = View.Table
            Dim old As New Dictionary(Of String, Column)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = Cols.Fixed To Cols.Count - 1
                If Cols(i).BindName IsNot Nothing Then old(Cols(i).BindName) = Cols(i)
            Next
            Cols.List.RemoveRange(Cols.Fixed, Cols.Count - Cols.Fixed)
            For Each dc As DataColumn In t.Columns
                Dim c As Column = Nothing
                If Not old.TryGetValue(dc.ColumnName, c) Then
                    c = New Column(Me) With {.BindName = dc.ColumnName}
                End If
                c.BindName = dc.ColumnName : c.Name = dc.ColumnName : c.DataType = dc.DataType
                Cols.List.Add(c)
                c.Caption = dc.ColumnName
            Next
            Dim want As Integer = Rows.Fixed + View.Count
            While Rows.List.Count < want
                Rows.List.Add(New Row(Me))
            End While
            If Rows.List.Count > want Then Rows.List.RemoveRange(want, Rows.List.Count - want)
        End Sub
#End Region

#Region "Cursor and editing"
        Private Sub MoveTo(ByVal r As Integer, ByVal c As Integer)
            If r < -1 OrElse r >= Rows.Count OrElse c < -1 OrElse c >= Cols.Count Then Return
            If r = _row AndAlso c = _col Then Return
            FinishEdit(True)
            Dim e As New RangeEventArgs(SelRange(_row, _col), SelRange(r, c))
            RaiseEvent BeforeSelChange(Me, e)
            If e.Cancel Then Return
            _row = r : _col = c : _moved = True
            EnsureVisible(r, c)
            Invalidate()
            RaiseEvent RowColChange(Me, EventArgs.Empty)
            RaiseEvent AfterRowColChange(Me, New RangeEventArgs(e.OldRange, e.NewRange))
            RaiseEvent AfterSelChange(Me, New RangeEventArgs(e.OldRange, e.NewRange))
        End Sub
        Private Function SelRange(ByVal r As Integer, ByVal c As Integer) As CellRange
            If RowMode() AndAlso r >= 0 Then Return New CellRange(Me, r, Cols.Fixed, r, Cols.Count - 1)
            Return New CellRange(Me, r, c, r, c)
        End Function
        Private Function RowMode() As Boolean
            ' These modes only widen the highlight to the whole cursor row. No selection of
            ' several rows exists here. In the library, RowRange and ListBox let the user select
            ' several rows.
            Return SelectionMode = SelectionModeEnum.Row OrElse SelectionMode = SelectionModeEnum.RowRange OrElse SelectionMode = SelectionModeEnum.ListBox
        End Function
        Public Overloads Sub [Select](ByVal row As Integer, ByVal col As Integer)
            MoveTo(row, col)
            EnsureVisible(row, col)
        End Sub
        ''' <summary>
        ''' row2 and col2 are ignored, so only the cursor moves to row, col. In the library, this
        ''' overload selects the whole range.
        ''' </summary>
        Public Overloads Sub [Select](ByVal row As Integer, ByVal col As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
            [Select](row, col)
        End Sub

        Private Sub ClampCursor()
            If Rows.Count <= Rows.Fixed Then
                _row = -1
            ElseIf _row < 0 Then
                _row = Rows.Fixed
            ElseIf _row >= Rows.Count Then
                _row = Rows.Count - 1
            End If
            If Cols.Count <= Cols.Fixed Then
                _col = -1
            ElseIf _col < 0 Then
                _col = Cols.Fixed
            ElseIf _col >= Cols.Count Then
                _col = Cols.Count - 1
            End If
        End Sub

        Public Function StartEditing(ByVal row As Integer, ByVal col As Integer) As Boolean
            Return StartEdit(row, col, Nothing)
        End Function
        Private Function StartEdit(ByVal r As Integer, ByVal c As Integer, ByVal init As String) As Boolean
            If _editing OrElse r < Rows.Fixed OrElse c < Cols.Fixed OrElse r >= Rows.Count OrElse c >= Cols.Count Then Return False
            If Not AllowEditing OrElse Not Cols(c).AllowEditing Then Return False
            Dim be As New RowColEventArgs(r, c)
            RaiseEvent BeforeEdit(Me, be)
            If be.Cancel Then Return False
            If Cols(c).DataType Is GetType(Boolean) Then
                Dim v As Object = Item(r, c)
                Item(r, c) = Not (v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso CBool(v))
                RaiseEvent AfterEdit(Me, New RowColEventArgs(r, c))
                Return True
            End If
            EnsureVisible(r, c)
            Dim ctl As Control = If(Cols(c).Editor, _tb)
            If _hooked.Add(ctl) Then
                AddHandler ctl.KeyDown, AddressOf EditorKeyDown
                AddHandler ctl.KeyPress, AddressOf EditorKeyPress
                AddHandler ctl.Leave, AddressOf EditorLeave
                If TypeOf ctl Is ComboBox Then AddHandler DirectCast(ctl, ComboBox).SelectionChangeCommitted, AddressOf EditorLeave
            End If
            If ctl.Parent IsNot Me Then Controls.Add(ctl)
            Dim rc As Rectangle = CellRect(r, c)
            ctl.Bounds = New Rectangle(rc.X, rc.Y, Math.Max(rc.Width - 1, 10), Math.Max(rc.Height - 1, 10))
            ctl.Font = ResolveFont(r, c)
            Dim text As String = If(init, If(IsDBNull(Item(r, c)) OrElse Item(r, c) Is Nothing, "", Item(r, c).ToString()))
            If TypeOf ctl Is ComboBox Then
                Dim cb As ComboBox = DirectCast(ctl, ComboBox)
                cb.SelectedIndex = cb.FindStringExact(text)
                If cb.DropDownStyle <> ComboBoxStyle.DropDownList Then cb.Text = text ' the list's index follows the cell: Mono's list click sets the text only when the index changes
            Else
                ctl.Text = text
            End If
            _editing = True : _editor = ctl : _er = r : _ec = c
            ctl.Visible = True
            ctl.BringToFront()
            ctl.Focus()
            If TypeOf ctl Is TextBoxBase Then
                Dim tb As TextBoxBase = DirectCast(ctl, TextBoxBase)
                If init IsNot Nothing Then tb.SelectionStart = tb.TextLength Else tb.SelectAll()
            End If
            Return True
        End Function

        Public Sub FinishEditing(ByVal cancel As Boolean)
            FinishEdit(Not cancel)
        End Sub
        Private Sub FinishEdit(ByVal commit As Boolean)
            If Not _editing Then Return
            _editing = False
            Dim ctl As Control = _editor
            _editor = Nothing
            Dim hadFocus As Boolean = ctl.ContainsFocus
            Dim text As String = ctl.Text
            ctl.Visible = False
            If hadFocus Then Focus()
            If commit Then
                Try
                    Item(_er, _ec) = text
                Catch ex As Exception
                    Beep()
                    Return
                End Try
                If AllowAddNew AndAlso View Is Nothing AndAlso _er = Rows.Count - 1 AndAlso text <> "" Then Rows.Count += 1
                RaiseEvent AfterEdit(Me, New RowColEventArgs(_er, _ec))
            End If
            Invalidate()
        End Sub
        Private Sub EditorKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If sender IsNot _editor Then Return
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True : e.SuppressKeyPress = True
                    FinishEdit(True)
                Case Keys.Escape
                    e.Handled = True : e.SuppressKeyPress = True
                    FinishEdit(False)
                Case Keys.Up, Keys.Down
                    If TypeOf sender Is TextBox Then
                        e.Handled = True
                        FinishEdit(True)
                        Navigate(e.KeyCode)
                    End If
            End Select
        End Sub
        Private Sub EditorKeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            If sender IsNot _editor Then Return
            If e.KeyChar = ControlChars.Cr OrElse e.KeyChar = ChrW(27) Then e.Handled = True : Return
            Dim ke As New KeyPressEditEventArgs(_er, _ec, e.KeyChar)
            RaiseEvent KeyPressEdit(Me, ke)
            If ke.Handled Then e.Handled = True
        End Sub
        Private Sub EditorLeave(ByVal sender As Object, ByVal e As EventArgs)
            If sender Is _editor Then FinishEdit(True)
        End Sub
#End Region

#Region "Layout"
        Friend Sub LayoutChanged()
            If _cols Is Nothing OrElse _rows Is Nothing Then Return
            ClampCursor()
            UpdateScrollBars()
            Invalidate()
        End Sub
        Private ReadOnly Property BorderWidth As Integer
            Get
                Return If(_fixedBorder = Util.BaseControls.BorderStyleEnum.None, 0, 1)
            End Get
        End Property
        ' The cell area: client area less the border and the visible scroll bars.
        Private Function Area() As Rectangle
            Dim b As Integer = BorderWidth
            Dim a As New Rectangle(b, b, ClientSize.Width - 2 * b, ClientSize.Height - 2 * b)
            If _vs.Visible Then a.Width -= _vs.Width
            If _hs.Visible Then a.Height -= _hs.Height
            Return a
        End Function
        Private Function RowPos() As Integer()
            Dim p(Rows.Count) As Integer
            For i As Integer = 0 To Rows.Count - 1
                p(i + 1) = p(i) + Rows.Extent(i)
            Next
            Return p
        End Function
        Private Function ColPos(ByVal areaWidth As Integer) As Integer()
            Dim p(Cols.Count) As Integer
            For i As Integer = 0 To Cols.Count - 1
                p(i + 1) = p(i) + Cols.Extent(i)
            Next
            If _extendLast AndAlso Cols.Count > 0 AndAlso p(Cols.Count) - _sx < areaWidth Then p(Cols.Count) = areaWidth + _sx
            Return p
        End Function
        Friend Function CellRect(ByVal r As Integer, ByVal c As Integer) As Rectangle
            Dim a As Rectangle = Area()
            Dim rp() As Integer = RowPos(), cp() As Integer = ColPos(a.Width)
            Dim y As Integer = a.Y + rp(r) - If(r >= Rows.Fixed, _sy, 0)
            Dim x As Integer = a.X + cp(c) - If(c >= Cols.Fixed, _sx, 0)
            Return New Rectangle(x, y, cp(c + 1) - cp(c), rp(r + 1) - rp(r))
        End Function
        Private Function HitTest(ByVal x As Integer, ByVal y As Integer) As Point
            Dim a As Rectangle = Area()
            If Not a.Contains(x, y) Then Return New Point(-1, -1)
            Dim rp() As Integer = RowPos(), cp() As Integer = ColPos(a.Width)
            Dim hr As Integer = -1, hc As Integer = -1
            For r As Integer = 0 To Rows.Count - 1
                Dim ty As Integer = a.Y + rp(r) - If(r >= Rows.Fixed, _sy, 0)
                If r >= Rows.Fixed AndAlso ty + rp(r + 1) - rp(r) <= a.Y + rp(Rows.Fixed) Then Continue For
                If y >= ty AndAlso y < ty + rp(r + 1) - rp(r) Then hr = r : Exit For
            Next
            For c As Integer = 0 To Cols.Count - 1
                Dim tx As Integer = a.X + cp(c) - If(c >= Cols.Fixed, _sx, 0)
                If c >= Cols.Fixed AndAlso tx + cp(c + 1) - cp(c) <= a.X + cp(Cols.Fixed) Then Continue For
                If x >= tx AndAlso x < tx + cp(c + 1) - cp(c) Then hc = c : Exit For
            Next
            Return New Point(hc, hr)
        End Function
        ' (first, last) scrollable row at least partly in view.
        Private Function VisibleRows() As Tuple(Of Integer, Integer)
            Dim a As Rectangle = Area()
            Dim rp() As Integer = RowPos()
            Dim top As Integer = -1, bottom As Integer = -1
            Dim fixedH As Integer = rp(Rows.Fixed)
            For r As Integer = Rows.Fixed To Rows.Count - 1
                If rp(r + 1) - _sy > fixedH AndAlso rp(r) - _sy < a.Height Then
                    If top < 0 Then top = r
                    bottom = r
                End If
            Next
            Return Tuple.Create(top, bottom)
        End Function
        Private Sub UpdateScrollBars()
            If _vs Is Nothing Then Return
            Dim b As Integer = BorderWidth
            Dim w As Integer = ClientSize.Width - 2 * b, h As Integer = ClientSize.Height - 2 * b
            Dim rp() As Integer = RowPos()
            Dim cw As Integer = 0
            For i As Integer = 0 To Cols.Count - 1
                cw += Cols.Extent(i)
            Next
            Dim needV As Boolean = (_scrollBars And ScrollBars.Vertical) <> 0 AndAlso rp(Rows.Count) > h
            Dim needH As Boolean = (_scrollBars And ScrollBars.Horizontal) <> 0 AndAlso cw > w - If(needV, _vs.Width, 0)
            If needH AndAlso Not needV Then needV = (_scrollBars And ScrollBars.Vertical) <> 0 AndAlso rp(Rows.Count) > h - _hs.Height
            Dim dataH As Integer = h - If(needH, _hs.Height, 0) - rp(Rows.Fixed)
            Dim dataW As Integer = w - If(needV, _vs.Width, 0)
            Dim maxY As Integer = Math.Max(0, rp(Rows.Count) - rp(Rows.Fixed) - dataH)
            Dim maxX As Integer = Math.Max(0, cw - dataW)
            _vs.Visible = needV : _hs.Visible = needH
            If needV Then
                _vs.SetBounds(b + w - _vs.Width, b, _vs.Width, h - If(needH, _hs.Height, 0))
                _vs.Maximum = maxY + Math.Max(1, dataH) - 1 : _vs.LargeChange = Math.Max(1, dataH) : _vs.SmallChange = Rows.DefaultSize
            End If
            If needH Then
                _hs.SetBounds(b, b + h - _hs.Height, w - If(needV, _vs.Width, 0), _hs.Height)
                _hs.Maximum = maxX + Math.Max(1, dataW) - 1 : _hs.LargeChange = Math.Max(1, dataW) : _hs.SmallChange = 20
            End If
            If _sy > maxY OrElse Not needV Then SetScroll(_sx, If(needV, maxY, 0))
            If _sx > maxX OrElse Not needH Then SetScroll(If(needH, maxX, 0), _sy)
        End Sub
        Private Sub SetScroll(ByVal x As Integer, ByVal y As Integer)
            x = Math.Max(0, x) : y = Math.Max(0, y)
            If _vs.Visible Then y = Math.Min(y, _vs.Maximum - _vs.LargeChange + 1) Else y = 0
            If _hs.Visible Then x = Math.Min(x, _hs.Maximum - _hs.LargeChange + 1) Else x = 0
            If x = _sx AndAlso y = _sy Then Return
            Dim oldV As Tuple(Of Integer, Integer) = VisibleRows()
            Dim oldR As New CellRange(Me, oldV.Item1, Cols.Fixed, oldV.Item2, Cols.Count - 1)
            Dim ox As Integer = _sx, oy As Integer = _sy
            _sx = x : _sy = y
            Dim newV As Tuple(Of Integer, Integer) = VisibleRows()
            Dim e As New RangeEventArgs(oldR, New CellRange(Me, newV.Item1, Cols.Fixed, newV.Item2, Cols.Count - 1))
            RaiseEvent BeforeScroll(Me, e)
            If e.Cancel Then _sx = ox : _sy = oy : Return
            If _vs.Visible AndAlso _vs.Value <> _sy Then _vs.Value = _sy
            If _hs.Visible AndAlso _hs.Value <> _sx Then _hs.Value = _sx
            If _editing Then FinishEdit(True)
            Invalidate()
        End Sub
        Private Sub EnsureVisible(ByVal r As Integer, ByVal c As Integer)
            If r < 0 OrElse c < 0 OrElse r >= Rows.Count OrElse c >= Cols.Count Then Return
            Dim a As Rectangle = Area()
            Dim rp() As Integer = RowPos(), cp() As Integer = ColPos(a.Width)
            Dim x As Integer = _sx, y As Integer = _sy
            If r >= Rows.Fixed Then
                Dim dataH As Integer = a.Height - rp(Rows.Fixed)
                If rp(r) - rp(Rows.Fixed) < y Then y = rp(r) - rp(Rows.Fixed)
                If rp(r + 1) - rp(Rows.Fixed) > y + dataH Then y = Math.Min(rp(r) - rp(Rows.Fixed), rp(r + 1) - rp(Rows.Fixed) - dataH)
            End If
            If c >= Cols.Fixed Then
                Dim dataW As Integer = a.Width - cp(Cols.Fixed)
                If cp(c) - cp(Cols.Fixed) < x Then x = cp(c) - cp(Cols.Fixed)
                If cp(c + 1) - cp(Cols.Fixed) > x + dataW Then x = Math.Min(cp(c) - cp(Cols.Fixed), cp(c + 1) - cp(Cols.Fixed) - dataW)
            End If
            SetScroll(x, y)
        End Sub
        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            LayoutChanged()
        End Sub
#End Region

#Region "Input"
        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Home, Keys.End, Keys.PageUp, Keys.PageDown
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            Select Case e.KeyCode
                Case Keys.F2
                    If StartEdit(_row, _col, Nothing) Then e.Handled = True
                Case Else
                    If Navigate(e.KeyCode) Then e.Handled = True
            End Select
        End Sub
        Private Function Navigate(ByVal key As Keys) As Boolean
            Dim r As Integer = _row, c As Integer = _col
            Dim page As Integer = Math.Max(1, Area().Height \ Math.Max(1, Rows.DefaultSize) - Rows.Fixed)
            Select Case key
                Case Keys.Up : r -= 1
                Case Keys.Down : r += 1
                Case Keys.Left : c -= 1
                Case Keys.Right : c += 1
                Case Keys.PageUp : r -= page
                Case Keys.PageDown : r += page
                Case Keys.Home : c = Cols.Fixed
                Case Keys.End : c = Cols.Count - 1
                Case Else : Return False
            End Select
            r = Math.Max(Rows.Fixed, Math.Min(r, Rows.Count - 1))
            c = Math.Max(Cols.Fixed, Math.Min(c, Cols.Count - 1))
            If r >= 0 AndAlso c >= 0 Then MoveTo(r, c)
            Return True
        End Function
        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled Then Return
            If e.KeyChar = ControlChars.Cr Then
                If StartEdit(_row, _col, Nothing) Then e.Handled = True
            ElseIf Not Char.IsControl(e.KeyChar) AndAlso _row >= 0 AndAlso _col >= 0 Then
                If Cols(_col).DataType Is GetType(Boolean) Then
                    If e.KeyChar = " "c AndAlso StartEdit(_row, _col, Nothing) Then e.Handled = True
                    Return
                End If
                If StartEdit(_row, _col, e.KeyChar.ToString()) Then
                    e.Handled = True
                    Dim ke As New KeyPressEditEventArgs(_row, _col, e.KeyChar)
                    RaiseEvent KeyPressEdit(Me, ke)
                    If ke.Handled AndAlso _editor IsNot Nothing Then _editor.Text = ""
                End If
            End If
        End Sub
        ' Column edge in a fixed row under x, y, or -1.
        Private Function ResizeColAt(ByVal x As Integer, ByVal y As Integer) As Integer
            ' Only column edges are resized here. Rows and Both never make row heights draggable,
            ' unlike the library, where those settings let the user resize rows.
            If AllowResizing <> AllowResizingEnum.Columns AndAlso AllowResizing <> AllowResizingEnum.Both Then Return -1
            Dim h As Point = HitTest(x, y)
            If h.Y < 0 OrElse h.Y >= Rows.Fixed Then Return -1
            For c As Integer = 0 To Cols.Count - 1
                Dim rc As Rectangle = CellRect(h.Y, c)
                If rc.Width > 0 AndAlso Math.Abs(x - rc.Right) <= 3 AndAlso Cols(c).AllowResizing Then Return c
            Next
            Return -1
        End Function
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If Not ContainsFocus Then Focus()
            FinishEdit(True)
            If e.Button = MouseButtons.Left Then
                Dim h As Point = HitTest(e.X, e.Y)
                If h.X >= 0 AndAlso h.Y < 0 AndAlso AllowAddNew AndAlso View Is Nothing AndAlso Rows.Count >= Rows.Fixed Then Rows.Count += 1 : h = HitTest(e.X, e.Y) ' the new row below the last
                Dim rc As Integer = ResizeColAt(e.X, e.Y)
                If rc >= 0 Then
                    _resizeCol = rc : _resizeX = e.X : _resizeW = Cols.Extent(rc)
                    Capture = True
                ElseIf h.X >= 0 AndAlso h.Y >= 0 Then
                    If h.Y < Rows.Fixed Then
                        If AllowSorting <> AllowSortingEnum.None AndAlso Cols(h.X).AllowSorting AndAlso e.Clicks = 1 Then
                            _sortDesc = (_sortCol = h.X AndAlso Not _sortDesc)
                            _sortCol = h.X
                            Sort(If(_sortDesc, SortFlags.Descending, SortFlags.Ascending), h.X)
                        End If
                    ElseIf h.X >= Cols.Fixed Then
                        Dim wasCurrent As Boolean = (h.Y = _row AndAlso h.X = _col)
                        MoveTo(h.Y, h.X)
                        If e.Clicks = 1 AndAlso h.Y = _row AndAlso h.X = _col Then
                            If Cols(h.X).DataType Is GetType(Boolean) OrElse wasCurrent Then StartEdit(h.Y, h.X, Nothing)
                        End If
                    End If
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub
        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            If _resizeCol >= 0 Then
                Cols(_resizeCol).Width = Math.Max(1, _resizeW + e.X - _resizeX)
            Else
                Dim h As Point = HitTest(e.X, e.Y)
                If h.Y <> _mouseRow OrElse h.X <> _mouseCol Then
                    _mouseRow = h.Y : _mouseCol = h.X
                    RaiseEvent MouseHoverCell(Me, EventArgs.Empty)
                End If
            End If
            MyBase.OnMouseMove(e)
        End Sub
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            If _resizeCol >= 0 Then
                Dim c As Integer = _resizeCol
                _resizeCol = -1 : Capture = False
                RaiseEvent AfterResizeColumn(Me, New RowColEventArgs(-1, c))
            End If
            MyBase.OnMouseUp(e)
        End Sub
        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            If _mouseRow <> -1 OrElse _mouseCol <> -1 Then
                _mouseRow = -1 : _mouseCol = -1
                RaiseEvent MouseHoverCell(Me, EventArgs.Empty)
            End If
            MyBase.OnMouseLeave(e)
        End Sub
        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            Dim p As Point = PointToClient(MousePosition)
            Dim bm As New BeforeMouseDownEventArgs(MouseButtons.Left, 2, p.X, p.Y)
            RaiseEvent BeforeDoubleClick(Me, bm)
            If Not bm.Cancel Then
                Dim h As Point = HitTest(p.X, p.Y)
                If h.Y >= Rows.Fixed AndAlso h.X >= Cols.Fixed AndAlso h.Y = _row AndAlso h.X = _col AndAlso Cols(h.X).DataType IsNot GetType(Boolean) Then StartEdit(h.Y, h.X, Nothing)
            End If
            MyBase.OnDoubleClick(e)
        End Sub
        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            SetScroll(_sx, _sy - Math.Sign(e.Delta) * 3 * Math.Max(1, Rows.DefaultSize))
            MyBase.OnMouseWheel(e)
        End Sub
        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub
        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub
#End Region

#Region "Drawing"
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim a As Rectangle = Area()
            Dim rp() As Integer = RowPos(), cp() As Integer = ColPos(a.Width)
            Dim fh As Integer = rp(Rows.Fixed), fw As Integer = cp(Cols.Fixed)
            ' Scrollable cells first, then the fixed bands over them.
            For pass As Integer = 0 To 3
                Dim fixedR As Boolean = (pass And 1) <> 0, fixedC As Boolean = (pass And 2) <> 0
                Dim clip As New Rectangle(a.X + If(fixedC, 0, fw), a.Y + If(fixedR, 0, fh), If(fixedC, fw, a.Width - fw), If(fixedR, fh, a.Height - fh))
                If clip.Width <= 0 OrElse clip.Height <= 0 Then Continue For
                g.SetClip(clip)
                For r As Integer = If(fixedR, 0, Rows.Fixed) To If(fixedR, Rows.Fixed, Rows.Count) - 1
                    Dim y As Integer = a.Y + rp(r) - If(fixedR, 0, _sy)
                    Dim h As Integer = rp(r + 1) - rp(r)
                    If h = 0 OrElse y + h <= clip.Top OrElse y >= clip.Bottom Then Continue For
                    For c As Integer = If(fixedC, 0, Cols.Fixed) To If(fixedC, Cols.Fixed, Cols.Count) - 1
                        Dim x As Integer = a.X + cp(c) - If(fixedC, 0, _sx)
                        Dim w As Integer = cp(c + 1) - cp(c)
                        If w = 0 OrElse x + w <= clip.Left OrElse x >= clip.Right Then Continue For
                        DrawCell(g, r, c, New Rectangle(x, y, w, h), False)
                    Next
                Next
            Next
            g.ResetClip()
            If _focusRect <> FocusRectEnum.None AndAlso ContainsFocus AndAlso Not _editing AndAlso _row >= 0 AndAlso _col >= 0 Then
                Dim rc As Rectangle = CellRect(_row, _col)
                rc.Width -= 2 : rc.Height -= 2
                If rc.Width > 0 AndAlso rc.Height > 0 Then
                    g.SetClip(a)
                    If _focusRect = FocusRectEnum.Light Then
                        ControlPaint.DrawFocusRectangle(g, rc)
                    Else
                        Using p As New Pen(SystemColors.WindowText, If(_focusRect = FocusRectEnum.Heavy, 2, 1))
                            g.DrawRectangle(p, rc)
                        End Using
                    End If
                    g.ResetClip()
                End If
            End If
            Select Case _fixedBorder
                Case Util.BaseControls.BorderStyleEnum.None
                Case Util.BaseControls.BorderStyleEnum.FixedSingle
                    g.DrawRectangle(SystemPens.WindowFrame, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
                Case Else
                    ' Fixed3D, like any style other than None and FixedSingle, gets a flat
                    ' one-pixel line. The library draws a sunken three-dimensional edge for
                    ' Fixed3D.
                    g.DrawRectangle(SystemPens.ControlDark, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
            End Select
        End Sub

        ' The styles that apply to a cell, most specific first.
        Private Function Chain(ByVal r As Integer, ByVal c As Integer, ByVal forPrint As Boolean) As List(Of CellStyle)
            Dim l As New List(Of CellStyle)
            Dim fixedCell As Boolean = r < Rows.Fixed OrElse c < Cols.Fixed
            If Not forPrint AndAlso Not fixedCell AndAlso Not (_editing AndAlso r = _er AndAlso c = _ec) Then
                Dim focused As Boolean = ContainsFocus
                If r = _row AndAlso c = _col AndAlso focused Then l.Add(_styles.Focus)
                Dim hl As Boolean = _highLight = HighLightEnum.Always OrElse (_highLight = HighLightEnum.WithFocus AndAlso focused)
                If hl AndAlso r = _row AndAlso (c = _col OrElse RowMode()) Then l.Add(_styles.Highlight)
            End If
            Dim s As CellStyle = Nothing
            If Rows(r).CellStyles.TryGetValue(Cols(c), s) Then l.Add(s)
            If Rows(r).OwnStyle IsNot Nothing Then l.Add(Rows(r).OwnStyle)
            If fixedCell Then
                If Cols(c).OwnFixedStyle IsNot Nothing Then l.Add(Cols(c).OwnFixedStyle)
                l.Add(_styles.Fixed)
            Else
                If Cols(c).OwnStyle IsNot Nothing Then l.Add(Cols(c).OwnStyle)
                If (r - Rows.Fixed) Mod 2 = 1 Then l.Add(_styles.Alternate)
            End If
            l.Add(_styles.Normal)
            Return l
        End Function
        Private Function ResolveFont(ByVal r As Integer, ByVal c As Integer) As Font
            For Each s As CellStyle In Chain(r, c, True)
                If s._font IsNot Nothing Then Return s._font
            Next
            Return Font
        End Function

        Friend Sub DrawCell(ByVal g As Graphics, ByVal r As Integer, ByVal c As Integer, ByVal rc As Rectangle, ByVal forPrint As Boolean)
            Dim l As List(Of CellStyle) = Chain(r, c, forPrint)
            Dim back As Color = BackColor, fore As Color = ForeColor, fnt As Font = Font
            Dim align As TextAlignEnum = TextAlignEnum.GeneralCenter
            Dim bs As BorderStyleEnum = BorderStyleEnum.Flat, bc As Color = SystemColors.ControlDark, bw As Integer = 1
            Dim gotBack, gotFore, gotFont, gotAlign, gotBs, gotBc, gotBw As Boolean
            For Each s As CellStyle In l
                If Not gotBack AndAlso s._back.HasValue Then back = s._back.Value : gotBack = True
                If Not gotFore AndAlso s._fore.HasValue Then fore = s._fore.Value : gotFore = True
                If Not gotFont AndAlso s._font IsNot Nothing Then fnt = s._font : gotFont = True
                If Not gotAlign AndAlso s._align.HasValue Then align = s._align.Value : gotAlign = True
                If Not gotBs AndAlso s.Border._style.HasValue Then bs = s.Border._style.Value : gotBs = True
                If Not gotBc AndAlso s.Border._color.HasValue Then bc = s.Border._color.Value : gotBc = True
                If Not gotBw AndAlso s.Border._width.HasValue Then bw = s.Border._width.Value : gotBw = True
            Next
            If back.A > 0 Then
                Using b As New SolidBrush(back)
                    g.FillRectangle(b, rc)
                End Using
            End If
            Dim inner As Rectangle = Rectangle.Inflate(rc, -2, -1)
            If Rows(r).IsNode Then inner.X += Rows(r).Node.Level * 12 : inner.Width -= Rows(r).Node.Level * 12
            Dim isData As Boolean = r >= Rows.Fixed AndAlso c >= Cols.Fixed
            If isData AndAlso Cols(c).DataType Is GetType(Boolean) Then
                Dim v As Object = Item(r, c)
                Dim isOn As Boolean = v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso CBool(v)
                Dim sz As Integer = Math.Min(13, Math.Min(rc.Width, rc.Height) - 2)
                If sz > 2 Then ControlPaint.DrawCheckBox(g, rc.X + (rc.Width - sz) \ 2, rc.Y + (rc.Height - sz) \ 2, sz, sz, If(isOn, ButtonState.Checked Or ButtonState.Flat, ButtonState.Flat))
            Else
                Dim txt As String = CellText(r, c)
                Dim img As Image = Nothing
                If Rows(r).Images.TryGetValue(Cols(c), img) AndAlso img IsNot Nothing Then
                    ' Image centred at the top, text below it.
                    Dim th As Integer = If(txt = "", 0, CInt(fnt.GetHeight(g)) + 2)
                    Dim sc As Double = Math.Min(1.0, Math.Min(inner.Width / Math.Max(1, img.Width), (inner.Height - th) / Math.Max(1, img.Height)))
                    If sc > 0 Then
                        Dim iw As Integer = CInt(img.Width * sc), ih As Integer = CInt(img.Height * sc)
                        g.DrawImage(img, inner.X + (inner.Width - iw) \ 2, inner.Y + (inner.Height - th - ih) \ 2, iw, ih)
                    End If
                    If th > 0 Then inner = New Rectangle(inner.X, inner.Bottom - th, inner.Width, th) : align = TextAlignEnum.CenterCenter
                End If
                If txt <> "" Then
                    Using sf As New StringFormat(StringFormatFlags.NoWrap), b As New SolidBrush(fore)
                        sf.Trimming = StringTrimming.None
                        Dim h As Integer = CInt(align) \ 3, vpos As Integer = CInt(align) Mod 3
                        If h = 3 Then
                            Dim v As Object = Item(r, c)
                            h = If(isData AndAlso v IsNot Nothing AndAlso Not TypeOf v Is String AndAlso Not TypeOf v Is Boolean AndAlso IsNumeric(v), 2, 0)
                        End If
                        sf.Alignment = CType(h, StringAlignment)
                        sf.LineAlignment = CType(vpos, StringAlignment)
                        g.DrawString(txt, fnt, b, inner, sf)
                    End Using
                End If
            End If
            If bs <> BorderStyleEnum.None AndAlso bw > 0 Then
                Using p As New Pen(bc, bw)
                    If bs = BorderStyleEnum.Dotted Then p.DashStyle = DashStyle.Dot
                    Dim x As Integer = rc.Right - 1 - (bw - 1) \ 2, y As Integer = rc.Bottom - 1 - (bw - 1) \ 2
                    g.DrawLine(p, x, rc.Top, x, rc.Bottom - 1)
                    g.DrawLine(p, rc.Left, y, rc.Right - 1, y)
                    If bs = BorderStyleEnum.Double Then
                        g.DrawLine(p, x - bw - 1, rc.Top, x - bw - 1, rc.Bottom - 1)
                        g.DrawLine(p, rc.Left, y - bw - 1, rc.Right - 1, y - bw - 1)
                    End If
                End Using
            End If
        End Sub
#End Region

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _init += 1
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If _init > 0 Then _init -= 1
            If Not _moved Then _row = -1 : _col = -1
            LayoutChanged()
        End Sub
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso View IsNot Nothing Then
                RemoveHandler View.ListChanged, AddressOf SourceChanged
                RemoveHandler View.Table.Columns.CollectionChanged, AddressOf SourceChanged
                View = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Delegate Sub RowColEventHandler(ByVal sender As Object, ByVal e As RowColEventArgs)
    Public Delegate Sub RangeEventHandler(ByVal sender As Object, ByVal e As RangeEventArgs)
    Public Delegate Sub KeyPressEditEventHandler(ByVal sender As Object, ByVal e As KeyPressEditEventArgs)
    Public Delegate Sub BeforeMouseDownEventHandler(ByVal sender As Object, ByVal e As BeforeMouseDownEventArgs)
End Namespace
