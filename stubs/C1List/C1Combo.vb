' Stand-in for C1.Win.C1List (the C1Combo multi-column drop-down and the types its designer sets), written from the
' program's callers: Mycombo and frmnote (lookup lists bound to a DataTable, or items added one by one).
Imports System.ComponentModel

Namespace C1.Win.C1List

    Public Enum DataModeEnum
        Normal = 0
        AddItem = 1
    End Enum

    Public Enum LineStyleEnum
        None = 0
        [Single] = 1
    End Enum

    Public Enum SortDirEnum
        None = 0
        Ascending = 1
        Descending = 2
    End Enum

    ' Appearance settings of the list; kept, not drawn.
    Public Class Style
        Public Property BackColor As Color
        Public Property ForeColor As Color
    End Class

    Public Class GridLines
        Public Property Color As Color
        Public Property Style As LineStyleEnum
    End Class

    Public Class C1DataColumn
        Private ReadOnly owner As C1Combo
        Private ReadOnly index As Integer
        Public ReadOnly Property Caption As String
        Public ReadOnly Property DataField As String

        Friend Sub New(ByVal o As C1Combo, ByVal i As Integer, ByVal c As DataColumn)
            owner = o : index = i : Caption = c.Caption : DataField = c.ColumnName
        End Sub

        Public Function CellText(ByVal row As Integer) As String
            Return owner.GetItemText(row, index)
        End Function
    End Class

    Public Class C1DataColumnCollection
        Implements IEnumerable
        Friend ReadOnly List As New List(Of C1DataColumn)

        Default Public ReadOnly Property Item(ByVal index As Integer) As C1DataColumn
            Get
                Return List(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As C1DataColumn
            Get
                Dim i As Integer = IndexOf(name)
                If i < 0 Then Throw New ArgumentException("No column " & name)
                Return List(i)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Function IndexOf(ByVal name As String) As Integer
            Return List.FindIndex(Function(c) String.Equals(c.DataField, name, StringComparison.OrdinalIgnoreCase) OrElse c.Caption = name)
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    ' A drop-down that hands the keys it receives to the combo.
    Friend Class KeyDropDown
        Inherits ToolStripDropDown
        Friend KeyHandler As Func(Of Keys, Boolean)
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If KeyHandler IsNot Nothing AndAlso KeyHandler(keyData) Then Return True
            Return MyBase.ProcessDialogKey(keyData)
        End Function
        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If KeyHandler IsNot Nothing AndAlso KeyHandler(keyData) Then Return True
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function
    End Class

    ' An edit box with a button; the button (or Down/F4) drops down a grid of the rows of DataSource (Normal mode) or
    ' of the items added (AddItem mode). Picking a row puts its DisplayMember cell into Text.
    Public Class C1Combo
        Inherits Control
        Implements ISupportInitialize

        Private WithEvents editor As New TextBox
        Private WithEvents btn As New Global.C1.Win.C1Input.NoFocusButton
        Private WithEvents grid As New DataGridView
        Private WithEvents popup As New KeyDropDown
        Private ReadOnly host As ToolStripControlHost
        Private ReadOnly items As New DataTable("Items")
        Private view As DataView
        Private mSource As Object
        Private mMode As DataModeEnum
        Private mDisplay As String = ""
        Private mSel As Integer = -1
        Private mBorder As BorderStyle = BorderStyle.Fixed3D
        Private syncing, lostPending As Boolean
        Private ReadOnly mCols As New C1DataColumnCollection

        Public Event Open As EventHandler
        Public Event Close As EventHandler
        Public Event RowChange As EventHandler

        ' Designer settings, accepted.
        Public Property AddItemSeparator As Char = ";"c
        Public Property Caption As String = ""
        Public Property CaptionHeight As Integer
        Public Property CaptionStyle As Global.C1.Win.C1List.Style
        Public Property ColumnCaptionHeight As Integer
        Public Property ColumnFooterHeight As Integer
        Public Property ContentHeight As Integer
        Public Property DeadAreaBackColor As Color
        Public Property EditorHeight As Integer
        Public Property EvenRowStyle As Global.C1.Win.C1List.Style
        Public Property FooterStyle As Global.C1.Win.C1List.Style
        Public Property HeadingStyle As Global.C1.Win.C1List.Style
        Public Property HighLightRowStyle As Global.C1.Win.C1List.Style
        Public Property OddRowStyle As Global.C1.Win.C1List.Style
        Public Property SelectedStyle As Global.C1.Win.C1List.Style
        Public Property Style As Global.C1.Win.C1List.Style
        Public Property ItemHeight As Integer = 15
        Public Property MatchEntryTimeout As Long
        Public Property MaxDropDownItems As Short = 8
        Public Property MouseCursor As Cursor
        Public Property RowSubDividerColor As Color
        Public Property PropBag As String
        Public ReadOnly Property RowDivider As New GridLines
        Public ReadOnly Property Images As New List(Of Image)
        Public Property ColumnHeaders As Boolean = True
        Public Property ColumnWidth As Integer
        Public Property LeftCol As Integer

        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
            btn.Dock = DockStyle.Right
            btn.Width = 18
            btn.Text = "▼"
            btn.TabStop = False
            editor.Dock = DockStyle.Fill
            editor.AutoSize = False
            Controls.Add(editor)
            Controls.Add(btn)
            grid.ReadOnly = True
            grid.AllowUserToAddRows = False
            grid.AllowUserToDeleteRows = False
            grid.AllowUserToResizeRows = False
            grid.RowHeadersVisible = False
            grid.MultiSelect = False
            grid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            grid.BorderStyle = BorderStyle.FixedSingle
            host = New ToolStripControlHost(grid)
            host.Margin = Padding.Empty
            host.Padding = Padding.Empty
            host.AutoSize = False
            popup.Padding = Padding.Empty
            popup.Items.Add(host)
            popup.KeyHandler = AddressOf ListKey
            Size = New Size(120, 21)
        End Sub

        Public Overrides Property Text As String
            Get
                If editor Is Nothing Then Return MyBase.Text
                Return editor.Text
            End Get
            Set(ByVal v As String)
                If editor Is Nothing Then MyBase.Text = v Else editor.Text = v
                If editor IsNot Nothing AndAlso FindStringExact(v) >= 0 Then mSel = FindStringExact(v) ' a text of the list selects its row
            End Set
        End Property

        Public Property [ReadOnly] As Boolean
            Get
                Return editor.ReadOnly
            End Get
            Set(ByVal v As Boolean)
                editor.ReadOnly = v
            End Set
        End Property

        Public Property BorderStyle As BorderStyle
            Get
                Return mBorder
            End Get
            Set(ByVal v As BorderStyle)
                mBorder = v
                If [Enum].IsDefined(GetType(BorderStyle), v) Then editor.BorderStyle = v
            End Set
        End Property

        Public Property CharacterCasing As CharacterCasing
            Get
                Return editor.CharacterCasing
            End Get
            Set(ByVal v As CharacterCasing)
                editor.CharacterCasing = v
            End Set
        End Property

        Public Property MaxLength As Integer
            Get
                Return editor.MaxLength
            End Get
            Set(ByVal v As Integer)
                editor.MaxLength = v
            End Set
        End Property

        Public Property EditorBackColor As Color
            Get
                Return editor.BackColor
            End Get
            Set(ByVal v As Color)
                editor.BackColor = v
            End Set
        End Property

        Public Property EditorForeColor As Color
            Get
                Return editor.ForeColor
            End Get
            Set(ByVal v As Color)
                editor.ForeColor = v
            End Set
        End Property

        Public Property EditorFont As Font
            Get
                Return editor.Font
            End Get
            Set(ByVal v As Font)
                editor.Font = v
            End Set
        End Property

        ' ---- rows and columns ----

        Public Property DataSource As Object
            Get
                Return mSource
            End Get
            Set(ByVal v As Object)
                mSource = v
                If mMode = DataModeEnum.Normal Then SetView()
            End Set
        End Property

        Public Property DataMode As DataModeEnum
            Get
                Return mMode
            End Get
            Set(ByVal v As DataModeEnum)
                mMode = v
                SetView()
            End Set
        End Property

        Public Property DisplayMember As String
            Get
                Return mDisplay
            End Get
            Set(ByVal v As String)
                mDisplay = If(v, "")
            End Set
        End Property

        Public ReadOnly Property Columns As C1DataColumnCollection
            Get
                Return mCols
            End Get
        End Property

        Public ReadOnly Property ListCount As Integer
            Get
                Return If(view Is Nothing, 0, view.Count)
            End Get
        End Property

        ''' <summary>
        ''' Only a DataView, a DataTable or the AddItem rows become the list here. Any other
        ''' DataSource, such as a DataSet, a BindingSource or a list of objects, leaves view Nothing
        ''' and the list empty. C1Combo takes such sources through .NET data binding.
        ''' </summary>
        Private Sub SetView()
            CloseCombo()
            If mMode = DataModeEnum.AddItem Then
                view = items.DefaultView
            ElseIf TypeOf mSource Is DataView Then
                view = CType(mSource, DataView)
            ElseIf TypeOf mSource Is DataTable Then
                view = New DataView(CType(mSource, DataTable))
            Else
                view = Nothing
            End If
            mSel = -1
            mCols.List.Clear()
            If view IsNot Nothing Then
                For i As Integer = 0 To view.Table.Columns.Count - 1
                    mCols.List.Add(New C1DataColumn(Me, i, view.Table.Columns(i)))
                Next
            End If
        End Sub

        Public Sub AddItem(ByVal item As String)
            Dim parts() As String = If(item, "").Split(AddItemSeparator)
            While items.Columns.Count < parts.Length
                items.Columns.Add("Column" & items.Columns.Count, GetType(String))
            End While
            items.Rows.Add(parts)
            If mMode = DataModeEnum.AddItem AndAlso mCols.Count <> items.Columns.Count Then SetView()
        End Sub

        Public Sub ClearItems()
            items.Rows.Clear()
            mSel = -1
        End Sub

        Public Sub Sort(ByVal col As Object, ByVal dir As SortDirEnum)
            If view Is Nothing Then Return
            Dim name As String = If(TypeOf col Is String, CStr(col), view.Table.Columns(CInt(col)).ColumnName)
            view.Sort = If(dir = SortDirEnum.None, "", "[" & name & "]" & If(dir = SortDirEnum.Descending, " DESC", " ASC"))
        End Sub

        Friend Function GetItemValue(ByVal row As Integer, ByVal col As Integer) As Object
            If view Is Nothing OrElse row < 0 OrElse row >= view.Count OrElse col < 0 OrElse col >= view.Table.Columns.Count Then Return Nothing
            Return view(row)(col)
        End Function

        Public Function GetItemText(ByVal row As Integer, ByVal col As Integer) As String
            Dim v As Object = GetItemValue(row, col)
            Return If(v Is Nothing OrElse IsDBNull(v), "", v.ToString())
        End Function

        Private Function DisplayText(ByVal row As Integer) As String
            Dim c As Integer = If(mDisplay = "", 0, mCols.IndexOf(mDisplay))
            Return GetItemText(row, Math.Max(c, 0))
        End Function

        Public Function FindStringExact(ByVal s As String) As Integer
            For i As Integer = 0 To ListCount - 1
                If DisplayText(i) = s Then Return i
            Next
            Return -1
        End Function

        Public Property SelectedIndex As Integer
            Get
                Return mSel
            End Get
            Set(ByVal v As Integer)
                If v < -1 OrElse v >= ListCount Then v = -1
                If v = mSel Then Return
                mSel = v
                syncing = True
                If v >= 0 Then editor.Text = DisplayText(v)
                ShowSelection()
                syncing = False
                RaiseEvent RowChange(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub SelectAll()
            editor.SelectAll()
        End Sub

        ' ---- the drop-down ----

        Public Sub OpenCombo()
            If popup.Visible OrElse editor.ReadOnly OrElse Not Enabled Then Return
            host.Font = Font
            grid.ColumnHeadersVisible = ColumnHeaders
            grid.Rows.Clear()
            grid.Columns.Clear()
            For Each c As C1DataColumn In mCols
                grid.Columns.Add(c.DataField, c.Caption)
            Next
            For r As Integer = 0 To ListCount - 1
                Dim cells(mCols.Count - 1) As Object
                For c As Integer = 0 To mCols.Count - 1
                    cells(c) = GetItemText(r, c)
                Next
                grid.Rows.Add(cells)
            Next
            Dim w As Integer = 0
            For Each c As DataGridViewColumn In grid.Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
                c.Width = If(ColumnWidth > 0, ColumnWidth, If(grid.Columns.Count = 1, Width - 20, 100))
                w += c.Width
            Next
            Dim rows As Integer = Math.Max(1, Math.Min(ListCount, CInt(MaxDropDownItems)))
            Dim h As Integer = rows * grid.RowTemplate.Height + If(ColumnHeaders, grid.ColumnHeadersHeight, 0) + 4
            If w > Width Then h += SystemInformation.HorizontalScrollBarHeight
            host.Size = New Size(Math.Max(Width, 60), h)
            popup.Show(Me, New Point(0, Height))
            grid.Location = Point.Empty
            RaiseEvent Open(Me, EventArgs.Empty)
            ShowSelection()
        End Sub

        Public Sub CloseCombo()
            If popup.Visible Then popup.Close()
        End Sub

        Private Sub ShowSelection()
            If Not popup.Visible OrElse grid.Rows.Count = 0 Then Return
            syncing = True
            Try
                If LeftCol > 0 AndAlso LeftCol < grid.Columns.Count Then grid.FirstDisplayedScrollingColumnIndex = LeftCol
                grid.ClearSelection()
                If mSel >= 0 AndAlso mSel < grid.Rows.Count Then
                    grid.CurrentCell = grid(Math.Max(0, Math.Min(LeftCol, grid.Columns.Count - 1)), mSel)
                    grid.Rows(mSel).Selected = True
                End If
            Catch ex As Exception
            End Try
            syncing = False
        End Sub

        Private Sub Pick(ByVal row As Integer)
            SelectedIndex = row
            If row >= 0 Then editor.Text = DisplayText(row)
            editor.Focus()
            CloseCombo()
        End Sub

        Private Sub btn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn.Click
            If popup.Visible Then CloseCombo() Else editor.Focus() : OpenCombo()
        End Sub

        Private Sub grid_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles grid.CellClick
            If e.RowIndex >= 0 Then Pick(e.RowIndex)
        End Sub

        Private Sub grid_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles grid.KeyDown
            If e.KeyCode = Keys.Enter AndAlso grid.CurrentRow IsNot Nothing Then
                Pick(grid.CurrentRow.Index) : e.Handled = True
            ElseIf e.KeyCode = Keys.Escape Then
                editor.Focus() : CloseCombo()
            End If
        End Sub

        Private Sub grid_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles grid.KeyUp
            If grid.CurrentRow IsNot Nothing AndAlso (e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down) Then SelectedIndex = grid.CurrentRow.Index
        End Sub

        Private Sub popup_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs) Handles popup.Closed
            Global.C1.Win.C1Input.PopupKeys.Release(popup)
            RaiseEvent Close(Me, EventArgs.Empty)
            ' Closed by the keyboard or by a pick: the keys go back to the edit box.
            If e.CloseReason <> ToolStripDropDownCloseReason.AppClicked AndAlso e.CloseReason <> ToolStripDropDownCloseReason.AppFocusChange Then
                lostPending = False
                editor.Focus()
            End If
            If lostPending AndAlso Not editor.Focused Then OnLostFocus(EventArgs.Empty)
            lostPending = False
        End Sub

        Private Function ListKey(ByVal k As Keys) As Boolean
            Select Case k
                Case Keys.F4, Keys.Down, Keys.Up, Keys.Alt Or Keys.Down
                    If Not popup.Visible Then
                        If k <> Keys.Up Then OpenCombo()
                    ElseIf k = Keys.F4 Then
                        CloseCombo()
                    Else
                        SelectedIndex = Math.Max(0, Math.Min(ListCount - 1, mSel + If(k = Keys.Up, -1, 1)))
                    End If
                Case Keys.Enter
                    If Not popup.Visible Then Return False
                    Pick(mSel)
                Case Keys.Escape
                    If Not popup.Visible Then Return False
                    editor.Focus() : CloseCombo()
                Case Else
                    Return False
            End Select
            Return True
        End Function

        Private Sub editor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles editor.KeyDown
            e.Handled = ListKey(e.KeyData)
            OnKeyDown(e)
        End Sub

        ' Typing text that is no longer the picked row's text leaves no row picked.
        Private Sub editor_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles editor.TextChanged
            If Not syncing AndAlso mSel >= 0 AndAlso editor.Text <> DisplayText(mSel) Then mSel = -1
            OnTextChanged(e)
        End Sub

        Private Sub editor_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles editor.GotFocus
            OnGotFocus(e)
        End Sub

        Private Sub editor_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles editor.LostFocus
            If popup.Visible Then lostPending = True Else OnLostFocus(e)
        End Sub

        Public Shadows Function Focus() As Boolean
            Return editor.Focus()
        End Function

        Private Function Moved(ByVal c As Control, ByVal e As MouseEventArgs) As MouseEventArgs
            Return New MouseEventArgs(e.Button, e.Clicks, e.X + c.Left, e.Y + c.Top, e.Delta)
        End Function

        Private Sub child_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles editor.MouseDown, btn.MouseDown
            OnMouseDown(Moved(CType(sender, Control), e))
        End Sub

        Private Sub child_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles editor.MouseMove, btn.MouseMove
            OnMouseMove(Moved(CType(sender, Control), e))
        End Sub

        Private Sub child_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles editor.MouseUp, btn.MouseUp
            OnMouseUp(Moved(CType(sender, Control), e))
        End Sub

        Private Sub child_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles editor.MouseLeave, btn.MouseLeave
            OnMouseLeave(e)
        End Sub

        Private Sub editor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles editor.Click
            OnClick(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then popup.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
