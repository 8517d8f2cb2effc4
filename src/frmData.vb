' Edits user-defined data tables stored in 资料表: rows with 属性='T' name the tab pages, and rows with
' 属性='F' define each tab's columns (name, width, order) and hold that column's cell values in 数值
' joined by '|'. Load builds the tabs, then the selection handler builds a string-only DataTable
' and grid for the shown tab, and other handlers call it again as a reload after column changes.
' Cell edits only set haschange, and SaveData writes values back column by column before any
' reload and on close if the user agrees. Tab and column changes and column widths go to the
' database at once, and links in 模板明细表 are blanked or renamed to match.
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Imports C1.C1Excel

Public Class frmData
    ''' <summary>
    ''' Read only by AddTab to pick the starting tab; it is public so it can be set before the form
    ''' loads.
    ''' </summary>
    Public contablename As String
    ''' <summary>
    ''' Dirty flag for cell values, set by edits, row add or delete and import, and cleared by
    ''' SaveData and cancel. Any reload of the grid while it is True saves first.
    ''' </summary>
    Dim haschange As Boolean
    Dim Tmbmxchange As Boolean
    ''' <summary>
    ''' Public flag set to True after a tab is deleted or a column is renamed or deleted.
    ''' </summary>
    Public resultdata As Boolean
    ''' <summary>
    ''' Becomes True after a successful save, a tab add or delete, or a column rename or delete;
    ''' FormClosing then reports DialogResult.OK even if nothing is saved on close.
    ''' </summary>
    Dim Mydialogresult As Boolean

    ''' <summary>
    ''' Recomputes button states from the tab count and the grid shape; it runs after each grid
    ''' build and after tabs or rows are removed. Delete-tab is disabled with one tab left, so at
    ''' least one tab remains.
    ''' </summary>
    Private Sub btnenable()
        Try

            If TabControl1.TabPages.Count = 1 Then
                btndelTab.Enabled = False
            Else
                btndelTab.Enabled = True
            End If

            If MyFlex.Cols.Count > 0 Then
                btndelcol.Enabled = True
                btnmodifycol.Enabled = True
                btnaddrow.Enabled = True
                btndelrow.Enabled = True
            Else
                btndelcol.Enabled = False
                btnmodifycol.Enabled = False
                btnaddrow.Enabled = False
                btndelrow.Enabled = False
            End If

            ' Row 0 of the grid is its header row, so a data row exists only when Rows.Count is
            ' above 1; this check runs last and overrides btndelrow from the column check.
            If MyFlex.Rows.Count > 1 Then
                btndelrow.Enabled = True
            Else
                btndelrow.Enabled = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub frmData_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Setting DialogResult here does not close or cancel anything; it only fixes the
            ' result shown to the caller. With unsaved edits, Yes saves and closes with OK, No
            ' closes and drops the edits, Cancel keeps the form open.
            If Mydialogresult Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
            If haschange = True Then
                Select Case MsgBox("是否保存对资料的更改？", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation)
                    Case MsgBoxResult.Yes
                        ' If SaveData throws, the Catch shows the message and the form stays
                        ' open.
                        SaveData()
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            e.Cancel = True
        End Try
    End Sub

    Dim myrowsel, mycolsel As Short
    Private Sub frmData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' AddTab selects contablename before the selection handler is attached, so the handler
            ' is called once here to build the first grid.
            Call AddTab()
            Call TabControl1_SelectedIndexChanged(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Dim MyTable As DataTable
    Dim MyFlex As C1FlexGrid

    Private Sub MyFlex_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        Try
            ' Hands the grid's window handle to frmmain.ChangeControlIme before a cell enters edit
            ' mode.
            frmmain.ChangeControlIme(sender.handle)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub MyFlex_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        Try
            ' Only marks the data dirty; nothing is written until SaveData.
            haschange = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub MyFlex_AfterResizeColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        Try
            ' Widths are written straight to the database on each resize, outside SaveData, so
            ' cancelling or declining to save on close keeps them. The pixel width stored in 字段宽度
            ' is what the next grid build applies.
            Dim mycmd As New OleDbCommand
            mycmd.Connection = frmmain.mycon
            ' The shared frmmain.mycon is opened and closed around each command here;
            ' OleDbConnection.Open throws if it is already open.
            mycmd.Connection.Open()
            mycmd.CommandText = "UPDATE 资料表 SET 字段宽度=? WHERE 列名=? AND 属性='F' and 所属选项卡=?"
            mycmd.Parameters.AddWithValue("@字段宽度", MyFlex.Cols(e.Col).Width)
            mycmd.Parameters.AddWithValue("@列名", MyFlex.Cols(e.Col).Name)
            mycmd.Parameters.AddWithValue("@所属选项卡", TabControl1.SelectedTab.Text)
            mycmd.ExecuteNonQuery()
            mycmd.Connection.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tab list from the 属性='T' rows in the order the reader returns them, using each
    ''' row's 数值 as the tab text.
    ''' </summary>
    Private Sub AddTab()
        Try
            Dim Mytabpage As TabPage
            TabControl1.TabPages.Clear()
            Dim mycmd As New OleDbCommand
            mycmd.Connection = frmmain.mycon
            mycmd.Connection.Open()
            mycmd.CommandText = "SELECT 数值 FROM 资料表 where 属性='T'"

            Dim myread As OleDbDataReader = mycmd.ExecuteReader
            While myread.Read
                Mytabpage = New TabPage
                Mytabpage.Text = myread("数值")
                TabControl1.TabPages.Add(Mytabpage)
            End While
            myread.Close()
            mycmd.Connection.Close()
            Dim i As Short
            ' If no tab matches contablename, the selection stays where adding the pages left it.
            For i = 0 To TabControl1.TabPages.Count - 1
                If TabControl1.TabPages(i).Text = contablename Then
                    TabControl1.SelectedIndex = i
                    Exit For
                End If
            Next
            ' The handler is attached only after SelectedIndex is set, so the selection above does
            ' not trigger a build; frmData_Load makes that call itself.
            AddHandler TabControl1.SelectedIndexChanged, AddressOf TabControl1_SelectedIndexChanged
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new DataTable and grid for the selected tab and puts the grid on that page; pages
    ''' visited earlier keep their old grids, which SaveData reads. It also serves as the reload
    ''' after column changes, the field dialog and cancel.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' Pending edits are saved before the page is cleared, since the cleared grid holds the
            ' only copy of them.
            If haschange = True Then SaveData()
            Dim hasrows As Boolean = False
            ' Only the selected page is cleared; any other visited page still holds its grid as
            ' Controls(0).
            TabControl1.SelectedTab.Controls.Clear()
            MyTable = New DataTable()
            MyFlex = New C1FlexGrid()
            MyFlex.ImeMode = System.Windows.Forms.ImeMode.On
            MyFlex.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
            MyFlex.Cols.Fixed = 0
            MyFlex.Rows.DefaultSize = 20
            MyFlex.Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
            MyFlex.Styles.Alternate.BackColor = System.Drawing.Color.AliceBlue
            MyFlex.Dock = System.Windows.Forms.DockStyle.Fill
            MyFlex.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
            MyFlex.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
            MyFlex.DataSource = MyTable

            Dim mycmd As New OleDbCommand
            mycmd.Connection = frmmain.mycon
            mycmd.Connection.Open()
            ' Columns arrive in 排序位置 order, one String column per row, so a column's index in the
            ' table equals its index in Mywidth.
            mycmd.CommandText = "SELECT * FROM 资料表 where 属性='F' and 所属选项卡=? order by 排序位置 asc "
            mycmd.Parameters.AddWithValue("@所属选项卡", TabControl1.SelectedTab.Text)

            Dim myread As OleDbDataReader = mycmd.ExecuteReader
            ' Holds widths by column index, 1025 entries.
            Dim Mywidth(1024) As Short
            Dim mycol As Short = 0
            While myread.Read
                MyTable.Columns.Add(myread("列名"), GetType(String))
                Mywidth(mycol) = myread("字段宽度")
                mycol = mycol + 1
                ' A column with an empty 数值 adds no values, so its cells stay empty.
                If Not CStr(myread("数值")) = "" Then
                    ' The first column with values sets the row count: "a|b|c" creates three rows.
                    ' Later columns write into those rows by index from row 0, so "x|y" fills rows
                    ' 0 and 1 and leaves row 2 empty.
                    If hasrows = False Then
                        For Each x As String In myread("数值").Split(New Char() {"|"c})
                            MyTable.Rows.Add()
                            MyTable.Rows(MyTable.Rows.Count - 1)(MyTable.Columns.Count - 1) = x
                        Next
                        hasrows = True
                    Else
                        Dim index As Short = 0
                        For Each x As String In myread("数值").Split(New Char() {"|"c})
                            MyTable.Rows(index)(MyTable.Columns.Count - 1) = x
                            index = index + 1
                        Next
                    End If
                End If
            End While
            myread.Close()
            mycmd.Connection.Close()
            TabControl1.SelectedTab.Controls.Add(MyFlex)
            Dim i As Short
            ' Widths are applied after the grid is bound and on the page; grid column i matches
            ' table column i because Cols.Fixed is 0.
            For i = 0 To MyTable.Columns.Count - 1
                MyFlex.Cols(i).Width = Mywidth(i)
            Next
            ' Handlers are attached to each new grid as it is built; grids left on other pages
            ' keep the handlers they got.
            AddHandler MyFlex.AfterResizeColumn, AddressOf MyFlex_AfterResizeColumn
            AddHandler MyFlex.BeforeEdit, AddressOf MyFlex_BeforeEdit
            AddHandler MyFlex.AfterEdit, AddressOf MyFlex_AfterEdit
            Call btnenable()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every tab page that holds a grid, not just the current one. A page gets its grid only
    ''' when it is selected, so pages never opened are left untouched in the database. There is no
    ''' Catch here, so errors reach the caller's handler.
    ''' </summary>
    Private Sub SaveData()
        MyFlex.EndInit()
        Dim mycmd As New OleDbCommand
        mycmd.Connection = frmmain.mycon
        mycmd.Connection.Open()
        Try
        For i As Short = 0 To TabControl1.TabPages.Count - 1
            If TabControl1.TabPages(i).Controls.Count > 0 Then
                Dim tabflex As C1FlexGrid = TabControl1.TabPages(i).Controls(0)
                Dim dtable As DataTable = tabflex.DataSource
                ' Each table column maps back to the 'F' row with the same 列名 on this page's tab;
                ' a column with no such row matches nothing and the update changes no rows.
                For j As Short = 0 To dtable.Columns.Count - 1
                    Dim myvalue As String = ""
                    If dtable.Rows.Count > 0 Then
                        For k As Short = 0 To dtable.Rows.Count - 1
                            ' '|' is the separator in 数值. A cell that contains it is reported and
                            ' saved without the '|' characters.
                            If dtable.Rows(k)(j).ToString.IndexOf("|") = -1 Then
                                myvalue += dtable.Rows(k)(j) + "|"
                            Else
                                MsgBox("'" + dtable.Rows(k)(j) + "'包含系统禁用字符'|',请删除'|'字符！", MsgBoxStyle.Exclamation)
                                myvalue += dtable.Rows(k)(j).ToString.Replace("|", "") + "|"
                            End If
                        Next
                        ' Drops the trailing '|': values "a" and "b" give "a|b|", then "a|b". With
                        ' no rows the column stores an empty string, which the grid build reads as
                        ' a column with no values.
                        myvalue = myvalue.Substring(0, Len(myvalue) - 1)
                    End If
                    ' The command is reused for every column, so parameters are cleared and
                    ' re-added in the order of the ? placeholders, since OleDb binds them by
                    ' position.
                    mycmd.Parameters.Clear()
                    mycmd.CommandText = "UPDATE 资料表 SET 数值=? WHERE 列名=? AND 属性='F' and 所属选项卡=?"
                    mycmd.Parameters.AddWithValue("@数值", myvalue)
                    mycmd.Parameters.AddWithValue("@列名", dtable.Columns(j).ColumnName)
                    mycmd.Parameters.AddWithValue("@所属选项卡", TabControl1.TabPages(i).Text)
                    mycmd.ExecuteNonQuery()
                Next
            End If
        Next
        Finally
            ' The shared connection is closed even when an update fails, so later handlers can
            ' open it again.
            mycmd.Connection.Close()
        End Try
        ' Both flags change only after every update succeeded; an error leaves haschange True.
        Mydialogresult = True
        haschange = False
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        Try
            ' An error from SaveData is shown by the Catch and the success message is skipped.
            Call SaveData()
            MsgBox("保存成功！", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnaddtab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddTab.Click
        Try
            Dim myfrm As New frmsubdata
            myfrm.Text = "增加选项卡"
            myfrm.Label1.Text = "卡名："
            ' The name is compared with every existing tab text and a match aborts. The new page
            ' is appended without being selected, so its grid is built when it is first opened.
            If myfrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim i As Short
                Dim mytabpage As TabPage
                For i = 0 To TabControl1.TabPages.Count - 1
                    If myfrm.TextBox1.Text = TabControl1.TabPages(i).Text Then
                        MsgBox("选项卡" & Chr(34) & myfrm.TextBox1.Text & Chr(34) & "已存在！", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                Next
                Dim mycmd As New OleDbCommand
                mycmd.Connection = frmmain.mycon
                mycmd.Connection.Open()
                mycmd.CommandText = "INSERT INTO 资料表(属性,数值) VALUES('T',?)"
                mycmd.Parameters.AddWithValue("@数值", myfrm.TextBox1.Text)
                mycmd.ExecuteNonQuery()
                mycmd.Connection.Close()
                mytabpage = New TabPage
                mytabpage.Text = myfrm.TextBox1.Text
                TabControl1.TabPages.Add(mytabpage)
                Mydialogresult = True
                Call btnenable()
                MsgBox("新增选项卡成功！", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btndeltab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelTab.Click
        Try
            ' Deleting a tab first looks for templates in 模板明细表 linked to it by name and, if the
            ' user continues, blanks those links.
            If MsgBox("确定删除选项卡" & Chr(34) & TabControl1.SelectedTab.Text & Chr(34) & "吗？", MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                Dim mycmd As New OleDbCommand
                mycmd.Connection = frmmain.mycon
                mycmd.Connection.Open()
                mycmd.CommandText = "SELECT 关联表名称 FROM 模板明细表 where 关联表名称=?"
                mycmd.Parameters.AddWithValue("@关联表名称", TabControl1.SelectedTab.Text)

                Dim myread As OleDbDataReader = mycmd.ExecuteReader
                If myread.Read Then
                    If MsgBox("模板中已关联表" & Chr(34) & TabControl1.SelectedTab.Text & Chr(34) & ",如果删除可能影响模板关联数据源,是否继续？", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.No Then
                        myread.Close()
                        mycmd.Connection.Close()
                        Exit Sub
                    Else
                        ' mycmd1 and mycmd2 run on the connection already opened by mycmd, so they
                        ' do not open it again.
                        Dim mycmd1 As New OleDbCommand
                        mycmd1.Connection = frmmain.mycon
                        mycmd1.CommandText = "UPDATE 模板明细表 SET 关联表名称='',关联表字段='' WHERE 关联表名称=?"
                        mycmd1.Parameters.AddWithValue("@关联表名称", TabControl1.SelectedTab.Text)
                        mycmd1.ExecuteNonQuery()
                    End If
                End If
                myread.Close()
                ' The tab's column rows are removed first, then its 'T' row; both are matched by
                ' tab name, which is the only key joining them.
                Dim mycmd2 As New OleDbCommand
                mycmd2.Connection = frmmain.mycon
                mycmd2.CommandText = "DELETE  * FROM 资料表  WHERE 所属选项卡=?"
                mycmd2.Parameters.AddWithValue("@所属选项卡", TabControl1.SelectedTab.Text)
                mycmd2.ExecuteNonQuery()
                mycmd2.Parameters.Clear()
                mycmd2.CommandText = "DELETE  * FROM 资料表  WHERE 数值=? AND 属性='T'"
                mycmd2.Parameters.AddWithValue("@数值", TabControl1.SelectedTab.Text)
                mycmd2.ExecuteNonQuery()
                mycmd.Connection.Close()
                TabControl1.TabPages.RemoveAt(TabControl1.SelectedIndex)
                resultdata = True
                Mydialogresult = True
                ' With one tab left this disables delete-tab again.
                Call btnenable()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnaddcol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddcol.Click
        Try
            Try
                Dim frmadd As New frmsubdata
                frmadd.Text = "增加列"
                frmadd.Label1.Text = "列名："
                If frmadd.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim i As Short
                    For i = 0 To MyFlex.Cols.Count - 1
                        If frmadd.TextBox1.Text = MyFlex.Cols(i).Name Then
                            MsgBox("列名不能重复！", MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If
                    Next
                    Dim mycmd As New OleDbCommand
                    mycmd.Connection = frmmain.mycon
                    mycmd.Connection.Open()
                    ' 排序位置 is the current column count, so with three columns the new one gets "3"
                    ' and sorts last if the others are numbered 0 to 2; width starts at 50.
                    mycmd.CommandText = "INSERT INTO 资料表(属性,字段宽度,排序位置,所属选项卡,列名) VALUES ('F','50',?,?,?)"
                    mycmd.Parameters.AddWithValue("@排序位置", MyTable.Columns.Count.ToString)
                    mycmd.Parameters.AddWithValue("@所属选项卡", TabControl1.SelectedTab.Text)
                    mycmd.Parameters.AddWithValue("@列名", frmadd.TextBox1.Text)
                    mycmd.ExecuteNonQuery()
                    mycmd.Connection.Close()
                    ' The reload saves pending edits first and then shows the new empty column.
                    Call TabControl1_SelectedIndexChanged(sender, e)
                    MsgBox("新增列成功！", MsgBoxStyle.Information)
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnmodifycol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnmodifycol.Click
        Try
            Dim frmm As New frmsubdata
            ' Renames the selected column. The duplicate check covers the column itself, so
            ' submitting the unchanged name is rejected.
            frmm.Text = "修改列名-" & MyFlex.Cols(MyFlex.ColSel).Name
            frmm.Label1.Text = "新列名："
            frmm.TextBox1.Text = MyFlex.Cols(MyFlex.ColSel).Name
            If frmm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim i As Short
                For i = 0 To MyFlex.Cols.Count - 1
                    If frmm.TextBox1.Text = MyFlex.Cols(i).Name Then
                        MsgBox("列名不能重复！", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                Next
                ' Edits are saved under the old name before the rename, since SaveData finds rows
                ' by 列名.
                If haschange = True Then SaveData()
                Dim mycmd As New OleDbCommand
                mycmd.Connection = frmmain.mycon
                mycmd.Connection.Open()
                ' Template links are renamed before the column row; parameters bind by position,
                ' so they must be added as new name, tab, old name whatever their names.
                mycmd.CommandText = "UPDATE 模板明细表 SET 关联表字段=? WHERE 关联表名称=? and 关联表字段=?"
                mycmd.Parameters.AddWithValue("@新关联表字段", frmm.TextBox1.Text)
                mycmd.Parameters.AddWithValue("@关联表名称", TabControl1.SelectedTab.Text)
                mycmd.Parameters.AddWithValue("@关联表字段", MyFlex.Cols(MyFlex.ColSel).Name)
                mycmd.ExecuteNonQuery()
                Dim mycmd1 As New OleDbCommand
                mycmd1.Connection = frmmain.mycon
                mycmd1.CommandText = "UPDATE 资料表 SET 列名=? WHERE 所属选项卡=? and 列名=?"
                mycmd1.Parameters.AddWithValue("@新列名", frmm.TextBox1.Text)
                mycmd1.Parameters.AddWithValue("@所属选项卡", TabControl1.SelectedTab.Text)
                mycmd1.Parameters.AddWithValue("@列名", MyFlex.Cols(MyFlex.ColSel).Name)
                mycmd1.ExecuteNonQuery()
                mycmd.Connection.Close()
                ' The reload reads the renamed column back from the database.
                Call TabControl1_SelectedIndexChanged(sender, e)
                resultdata = True
                Mydialogresult = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btndelcol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelcol.Click
        Try
            ' Column deletion follows the same steps as tab deletion, matched on both tab name and
            ' column name.
            If MsgBox("确定删除列" & Chr(34) & MyFlex.Cols(MyFlex.ColSel).Name & Chr(34) & "吗？", MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                Dim mycmd As New OleDbCommand
                mycmd.Connection = frmmain.mycon
                mycmd.Connection.Open()
                mycmd.CommandText = "SELECT 关联表字段 FROM 模板明细表 where 关联表名称=? and 关联表字段=?"
                mycmd.Parameters.AddWithValue("@关联表名称", TabControl1.SelectedTab.Text)
                mycmd.Parameters.AddWithValue("@关联表字段", MyFlex.Cols(MyFlex.ColSel).Name)

                Dim myread As OleDbDataReader = mycmd.ExecuteReader
                If myread.Read Then
                    If MsgBox("模板中已关联表字段" & Chr(34) & MyFlex.Cols(MyFlex.ColSel).Name & Chr(34) & ",如果删除可能影响模板关联数据源,是否继续？", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.No Then
                        myread.Close()
                        mycmd.Connection.Close()
                        Exit Sub
                    Else
                        Dim mycmd1 As New OleDbCommand
                        mycmd1.Connection = frmmain.mycon
                        mycmd1.CommandText = "UPDATE 模板明细表 SET 关联表名称='',关联表字段='' WHERE 关联表名称=? and 关联表字段=?"
                        mycmd1.Parameters.AddWithValue("@关联表名称", TabControl1.SelectedTab.Text)
                        mycmd1.Parameters.AddWithValue("@关联表字段", MyFlex.Cols(MyFlex.ColSel).Name)
                        mycmd1.ExecuteNonQuery()
                    End If
                End If
                myread.Close()
                Dim mycmd2 As New OleDbCommand
                mycmd2.Connection = frmmain.mycon
                mycmd2.CommandText = "DELETE * FROM 资料表 WHERE 所属选项卡=? and 列名=?"
                mycmd2.Parameters.AddWithValue("@所属选项卡", TabControl1.SelectedTab.Text)
                mycmd2.Parameters.AddWithValue("@列名", MyFlex.Cols(MyFlex.ColSel).Name)
                mycmd2.ExecuteNonQuery()
                mycmd.Connection.Close()
                ' If edits are pending the reload saves them first; the deleted column is still in
                ' the old table, but its update matches no row and changes nothing.
                Call TabControl1_SelectedIndexChanged(sender, e)
                resultdata = True
                Call btnenable()
                Mydialogresult = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnaddrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddrow.Click
        Try
            ' The new row lives only in the grid until the next SaveData.
            MyFlex.Rows.Add()
            haschange = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btndelrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelrow.Click
        Try
            ' Row 0 is the header row, so it is never removed.
            If MyFlex.Rows.Count > 0 And Not MyFlex.RowSel = 0 Then
                MyFlex.Rows.Remove(MyFlex.RowSel)
                haschange = True
                Call btnenable()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 设置列属性ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 设置列属性ToolStripMenuItem.Click
        Try
            ' Pending edits are saved before frmfieldset opens, and on OK the grid is reloaded so
            ' it shows what the database now holds.
            If haschange = True Then SaveData()
            Dim myfrmfieldset As New frmfieldset
            myfrmfieldset.Text = "资料表-" & TabControl1.SelectedTab.Text
            If myfrmfieldset.ShowDialog = Windows.Forms.DialogResult.OK Then
                Call TabControl1_SelectedIndexChanged(sender, e)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 导入数据ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入数据ToolStripMenuItem.Click
        ' Import needs at least one column and has no Try, so its errors are not caught here.
        ' frmloadexcel gets the column names in Tablecols and returns one '|'-joined value list
        ' per column in colsvalue, indexed from 1.
        If MyTable.Columns.Count = 0 Then Exit Sub
        Dim myfiledlg As New OpenFileDialog
        myfiledlg.DefaultExt = "xls"
        myfiledlg.Filter = "Microsoft Excel(*.XLS)|*.XLS|所有文件(*.*)|*.*"
        myfiledlg.RestoreDirectory = True
        myfiledlg.Title = "导入"
        If myfiledlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim myfrm As New frmloadexcel
            For i As Short = 0 To MyTable.Columns.Count - 1
                myfrm.Tablecols &= MyTable.Columns(i).ColumnName & "|"
            Next
            myfrm.Tablecols.Remove(Len(myfrm.Tablecols) - 1, 1)
            myfrm.Text = "导入-" & myfiledlg.FileName
            If myfrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' RadioButton1 means replace: existing rows are removed from the last one back;
                ' otherwise imported rows are appended.
                If myfrm.RadioButton1.Checked Then
                    For i As Short = MyTable.Rows.Count - 1 To 0 Step -1
                        MyTable.Rows.RemoveAt(i)
                    Next
                End If
                Dim firstrownum As Short = MyTable.Rows.Count
                ' The value count in the first column decides how many rows are added.
                For Each x In myfrm.colsvalue(1).Split("|")
                    MyTable.Rows.Add()
                Next
                ' With 4 existing rows and colsvalue(1)="x|y|z", rows 4 to 6 are added and each
                ' column j is filled from colsvalue(j+1) starting at row 4.
                For j As Short = 0 To MyTable.Columns.Count - 1
                    Dim myrow As Short = firstrownum
                    For Each y In myfrm.colsvalue(j + 1).Split("|")
                        MyTable.Rows(myrow)(j) = y
                        myrow = myrow + 1
                    Next
                Next
                MsgBox("导入" & myfiledlg.FileName & "成功！", MsgBoxStyle.Information)
                haschange = True
            End If
        End If
    End Sub

    Private Sub 导出数据ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出数据ToolStripMenuItem.Click
        Try

            ' Exports the shown grid, not the database, to a new workbook named after the tab.
            Dim myfiledlg As New SaveFileDialog
            myfiledlg.DefaultExt = "xls"
            myfiledlg.FileName = TabControl1.SelectedTab.Text
            myfiledlg.Filter = "Microsoft Excel(*.XLS)|*.XLS|所有文件(*.*)|*.*"
            myfiledlg.RestoreDirectory = True
            myfiledlg.Title = "导出"
            If myfiledlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim myboow As New C1.C1Excel.C1XLBook
                Dim mysheet As XLSheet = myboow.Sheets(0)
                mysheet.Name = TabControl1.SelectedTab.Text
                For k As Short = 0 To MyFlex.Cols.Count - 1
                    ' Sheet row 0 gets the column names, and grid row z goes to sheet row z
                    ' because grid row 0 is the header; widths are converted from pixels to twips.
                    mysheet(0, k).Value = MyFlex.Cols(k).Name
                    mysheet.Columns(k).Width = C1XLBook.PixelsToTwips(MyFlex.Cols(k).Width)
                    For z As Short = 1 To MyFlex.Rows.Count - 1
                        mysheet(z, k).Value = MyFlex(z, k).ToString
                    Next
                Next
                myboow.Save(myfiledlg.FileName)
                MsgBox("导出" & Chr(34) & myfiledlg.FileName & Chr(34) & "成功！", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 过滤ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 过滤ToolStripMenuItem.Click
        Try
            Dim myfrm As New frmFilter
            ' Every column is offered as a string because the table holds only String columns.
            For i As Short = 0 To MyTable.Columns.Count - 1
                myfrm.MyflexData(i, 0) = MyTable.Columns(i).ColumnName
                myfrm.MyflexData(i, 1) = "system.string"
            Next
            myfrm.MyFlexitem = MyTable.Columns.Count
            If myfrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The filter hides rows only in this table's view; the next reload creates a new
                ' table and the filter is gone.
                MyTable.DefaultView.RowFilter = myfrm.sqlresult
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        ' haschange is cleared first so the reload skips SaveData and rereads the tab from the
        ' database. Only the selected page is reloaded; other visited pages keep their edited
        ' grids, and a later SaveData still writes them.
        haschange = False
        Call TabControl1_SelectedIndexChanged(sender, e)
    End Sub
End Class
