' Loads the detail rows of one template from 模板明细表, turns each detail row into a typed column of
' an in-memory table named flex, and edits that table in a C1FlexGrid bound through dv1. Cell
' values are stored in the database as one pipe-separated string per detail row. addflex splits
' those strings into grid rows, and Mysave joins them back and pushes them through the adapter
' that addflex built. The form's Text decides which column set is used: its first four characters
' pick the sort order, characters three and four prefix the width and data column names, and
' everything from the sixth character on is the template name. Grid column i is paired with detail
' row i throughout, and cancel and column-property changes rebuild that layout by calling addflex
' again.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Partial Public Class frmintegrate
    Inherits System.Windows.Forms.Form

#Region "窗体变量"
#End Region

#Region "加载数据表"
    ''' <summary>
    ''' Rebuilds the whole flex table and grid from the database, discarding any unsaved edits. The
    ''' progress form moves to 5 at the start, 20 after the query, 50 after the columns are built
    ''' and toward 100 while the data rows are filled.
    ''' </summary>
    Private Sub addflex()
        Dim Mytabd As frmprogress = Nothing
        Try
            ' The handlers are detached while the grid is rebound, so row and selection change
            ' events do not run against a half-built table; they are attached again only after
            ' loading finishes.
            RemoveHandler C1FlexGrid1.RowColChange, AddressOf Me.C1FlexGrid1_RowColChange
            RemoveHandler C1FlexGrid1.AfterSelChange, AddressOf Me.C1FlexGrid1_AfterSelChange

            Mytabd = New frmprogress
            Mytabd.Text = "正在加载数据..."
            Mytabd.Show()
            Mytabd.ProgressBar1.Value = 5
            ' Clearing all tables also drops the previous flex table, so dv1 and the grid are
            ' bound again below to the new one.
            DS1.Tables.Clear()
            Tmbmx = New DataTable
            Tmbmx.TableName = "模板明细表"
            DS1.Tables.Add(Tmbmx)
            MyCommand1 = New OleDbDataAdapter
            ' A title starting with 批量套打 orders detail rows by their 套打表 position, and any other
            ' title orders them by 查询表 position; that order becomes the column order of the grid.
            If Text.Substring(0, 4) = "批量套打" Then
                MyCommand1.SelectCommand = New OleDb.OleDbCommand("SELECT MT1,M控件类型,查询表列宽, 查询表数据, 查询表位置, 控件名称, 模板明细ID, 票据模板名称, 套打表列宽, 套打表数据, 套打表位置 FROM 模板明细表 WHERE 票据模板名称 = ? ORDER BY 套打表位置 ", MyCon)
            Else
                MyCommand1.SelectCommand = New OleDb.OleDbCommand("SELECT MT1,M控件类型,查询表列宽, 查询表数据, 查询表位置, 控件名称, 模板明细ID, 票据模板名称, 套打表列宽, 套打表数据, 套打表位置 FROM 模板明细表 WHERE 票据模板名称 = ? ORDER BY 查询表位置 ", MyCon)
            End If
            ' The template name is the title after its four-character prefix and one separator
            ' character.
            MyCommand1.SelectCommand.Parameters.AddWithValue("@票据模板名称", Text.Substring(5, Len(Text) - 5))
            ' The builder generates the UPDATE command that MyCommand1.Update in Mysave relies on,
            ' which needs a primary or unique key among the selected columns.
            Dim mycbud As New OleDbCommandBuilder(MyCommand1)
            MyCommand1.Fill(DS1.Tables("模板明细表"))
            MyCon.Close()
            ' dvTab exposes the detail rows in 模板明细ID order, while the loops below use the table's
            ' own query order.
            dvTab.Table = DS1.Tables("模板明细表")
            dvTab.Sort = "模板明细ID asc"
            Mytabd.ProgressBar1.Value = 20
            mytable = New DataTable
            mytable.TableName = "flex"
            DS1.Tables.Add(mytable)
            Dim mytableCasd As DataColumnCollection
            Dim mytableColud As DataColumn
            Dim mytableRow As DataRow
            Dim i, j As Short
            Dim str As String
            ' Each detail row becomes one column named by 控件名称, with its type chosen by M控件类型.
            ' Every detail row is expected to yield exactly one column, since later loops pair
            ' grid column i with detail row i.
            For i = 0 To DS1.Tables("模板明细表").Rows.Count - 1
                ' Progress spreads from 20 to 50 across the rows, e.g. i = 2 of 4 rows gives 20 +
                ' 30 × 0.5 = 35.
                Mytabd.ProgressBar1.Value = 20 + 30 * (i / DS1.Tables("模板明细表").Rows.Count)
                mytableCasd = mytable.Columns
                With DS1.Tables("模板明细表").Rows(i)
                    Select Case .Item("M控件类型")
                        Case "日期"
                            mytableColud = mytableCasd.Add(.Item("控件名称"), GetType(DateTime))
                        Case "金额明细"
                            mytableColud = mytableCasd.Add(.Item("控件名称"), GetType(Double))
                        Case "间隔框"
                            ' A 间隔框 holds a number only when MT1 is 金额间隔; otherwise it holds text.
                            If .Item("MT1") = "金额间隔" Then
                                mytableColud = mytableCasd.Add(.Item("控件名称"), GetType(Double))
                            Else
                                mytableColud = mytableCasd.Add(.Item("控件名称"), GetType(String))
                            End If
                        Case "编辑框"
                            ' Any MT1 other than 文本 makes the edit box numeric, and the same rule
                            ' applies to labels below.
                            If .Item("MT1") <> "文本" Then
                                mytableColud = mytableCasd.Add(.Item("控件名称"), GetType(Double))
                            Else
                                mytableColud = mytableCasd.Add(.Item("控件名称"), GetType(String))
                            End If
                        Case "标签"
                            If .Item("MT1") <> "文本" Then
                                mytableColud = mytableCasd.Add(.Item("控件名称"), GetType(Double))
                            Else
                                mytableColud = mytableCasd.Add(.Item("控件名称"), GetType(String))
                            End If
                        Case "检查框"
                            mytableColud = mytableCasd.Add(.Item("控件名称"), GetType(Boolean))
                        Case "下拉框"
                            mytableColud = mytableCasd.Add(.Item("控件名称"), GetType(String))
                        Case "条形码", "图片"
                            mytableColud = mytableCasd.Add(.Item("控件名称"), GetType(String))
                    End Select
                End With
            Next
            dv1.Table = DS1.Tables("flex")
            Me.C1FlexGrid1.DataSource = dv1
            ' Widths come from the detail row at the same index, read from the column named by
            ' title characters three and four, e.g. 套打 in a 批量套打 title gives 套打表列宽.
            For i = 0 To Me.C1FlexGrid1.Cols.Count - 1
                C1FlexGrid1.Cols(i).Width = DS1.Tables("模板明细表").Rows(i).Item(Text.Substring(2, 2) & "表列宽")
                If C1FlexGrid1.Cols(i).DataType Is GetType(Double) Then
                    ' Doubles show thousands separators and two decimals in blue, e.g. 1234.5
                    ' appears as 1,234.50; dates are shown in green.
                    C1FlexGrid1.Cols(i).Format = "###,###,###,##0.00"
                    C1FlexGrid1.Cols(i).StyleNew.ForeColor = Color.Blue
                End If
                If C1FlexGrid1.Cols(i).DataType Is GetType(DateTime) Then
                    C1FlexGrid1.Cols(i).StyleNew.ForeColor = Color.Green
                End If
            Next
            '----添加记录
            Mytabd.ProgressBar1.Value = 50
            ' kongb becomes True when any detail row holds stored data; when every data string is
            ' empty, the grid is left with no data rows.
            Dim kongb As Boolean = False
            For i = 0 To DS1.Tables("模板明细表").Rows.Count - 1
                If CStr(DS1.Tables("模板明细表").Rows(i).Item(Text.Substring(2, 2) & "表数据")) <> "" Then kongb = True : Exit For
            Next
            If kongb = True Then
                ' The number of grid rows equals the number of pieces in the first detail row's
                ' data, e.g. "a||c" gives three rows. Pieces of other detail rows are written by
                ' index, so they must not outnumber these rows.
                For Each str In DS1.Tables("模板明细表").Rows(0).Item(Text.Substring(2, 2) & "表数据").Split(New Char() {"|"c})
                    mytableRow = mytable.NewRow
                    mytable.Rows.Add(mytableRow)
                Next
                For j = 0 To DS1.Tables("模板明细表").Rows.Count - 1
                    Dim MyCount As Short = 0
                    ' Piece k of detail row j goes into row k, column j. Empty pieces are skipped
                    ' and leave the cell null, which matches how Mysave writes nulls.
                    For Each str In DS1.Tables("模板明细表").Rows(j).Item(Text.Substring(2, 2) & "表数据").Split(New Char() {"|"c})
                        If str <> "" Then
                            mytable.Rows(MyCount).Item(j) = str
                        End If
                        MyCount += 1
                    Next
                    Mytabd.ProgressBar1.Value = 50 + 50 * (j / DS1.Tables("模板明细表").Rows.Count)
                Next
            End If

            Frozencol()
            Fillmostsql()
            AddHandler C1FlexGrid1.RowColChange, AddressOf Me.C1FlexGrid1_RowColChange
            AddHandler C1FlexGrid1.AfterSelChange, AddressOf Me.C1FlexGrid1_AfterSelChange
            ' haschange is reset last because filling the table is part of loading, not a user
            ' edit.
            haschange = False
            Mytabd.Close()
        Catch ex As Exception
            ' Removing before adding leaves each handler attached exactly once, whether the
            ' failure came before or after the handlers were attached again above.
            RemoveHandler C1FlexGrid1.RowColChange, AddressOf Me.C1FlexGrid1_RowColChange
            RemoveHandler C1FlexGrid1.AfterSelChange, AddressOf Me.C1FlexGrid1_AfterSelChange
            AddHandler C1FlexGrid1.RowColChange, AddressOf Me.C1FlexGrid1_RowColChange
            AddHandler C1FlexGrid1.AfterSelChange, AddressOf Me.C1FlexGrid1_AfterSelChange
            If Mytabd IsNot Nothing Then Mytabd.Close()
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "添加记录"
    ''' <summary>
    ''' Appends an empty row to the flex table, which the bound grid shows through dv1; haschange
    ''' marks the work as unsaved.
    ''' </summary>
    Private Sub 新增行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新增行ToolStripMenuItem.Click, btnaddrow.Click
        Try
            DS1.Tables("flex").Rows.Add()
            haschange = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "保存数据"
    ''' <summary>
    ''' Writes each grid column back into its matching detail row as one pipe-separated string, then
    ''' pushes the changed detail rows to the database. It walks the flex table itself, so rows
    ''' hidden by dv1's filter are saved too. Mydiaok is set only when every step succeeds; an error
    ''' shows a message and leaves it untouched.
    ''' </summary>
    Private Sub Mysave()
        Try
            Dim i, j As Short
            Dim str As String
            For j = 0 To DS1.Tables("flex").Columns.Count - 1
                str = ""
                ' Nulls become empty pieces, e.g. the values 3, null, 5 build "3||5|", which
                ' becomes "3||5" after the trim below; this is the format addflex splits.
                For i = 0 To DS1.Tables("flex").Rows.Count - 1
                    If IsDBNull(DS1.Tables("flex").Rows(i).Item(j)) Then
                        str = str & "|"
                    Else
                        str = str & CStr(DS1.Tables("flex").Rows(i).Item(j)) & "|"
                    End If
                Next
                If str.Length > 0 Then str = str.Remove(Len(str) - 1, 1) '去掉最后一个|
                ' Column j is written to detail row j, the same pairing used when the columns were
                ' built.
                DS1.Tables("模板明细表").Rows(j).Item(Text.Substring(2, 2) & "表数据") = str
            Next
            Me.Validate()
            Me.DS1.Tables("模板明细表").EndInit()
            ' The adapter sends only rows whose state changed, using the commands generated by the
            ' builder created in addflex.
            MyCommand1.Update(DS1.Tables("模板明细表"))
            Mydiaok = True
            haschange = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 保存ToolStripMenuItem.Click, btnsave.Click
        Try
            ' Mydiaok is cleared first, so a True afterwards shows that this save succeeded; on
            ' failure the earlier value is put back.
            Dim prevOk As Boolean = Mydiaok
            Mydiaok = False
            Mysave()
            If Mydiaok Then
                MsgBox("保存成功！", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            Else
                Mydiaok = prevOk
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "修改返回表的列宽"
    ''' <summary>
    ''' After any resize, every current grid width is copied by index into the detail rows' width
    ''' column; the new widths reach the database only on the next save.
    ''' </summary>
    Private Sub C1FlexGrid1_AfterResizeColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles C1FlexGrid1.AfterResizeColumn
        Try
            For i As Short = 0 To Me.C1FlexGrid1.Cols.Count - 1
                DS1.Tables("模板明细表").Rows(i).Item(Text.Substring(2, 2) & "表列宽") = C1FlexGrid1.Cols(i).Width
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "删除行"
    Private Sub 删除行ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除行ToolStripMenuItem.Click, btndelrow.Click
        Try
            ' Row 0 is the header row, so only data rows can be removed.
            If C1FlexGrid1.RowSel > 0 Then
                ' Deletion is enabled only around this call, so it stays off the rest of the time.
                C1FlexGrid1.AllowDelete = True
                C1FlexGrid1.Rows.Remove(C1FlexGrid1.RowSel)
                haschange = True
                C1FlexGrid1.AllowDelete = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "取消操作"
    Private Sub 取消ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 取消ToolStripMenuItem.Click, btncancel.Click
        ' Cancelling reloads everything from the database and drops edits not yet saved.
        addflex()
    End Sub
#End Region

#Region "设置列属性"
    Private Sub 列属性ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 列属性ToolStripMenuItem.Click, btncolstyle.Click
        Try
            Dim dc As frmfieldset
            dc = New frmfieldset
            ' frmfieldset receives the same title, so it sees the same mode prefix and template
            ' name; after OK the grid is rebuilt to pick up the changed column settings.
            dc.Text = Me.Text
            If dc.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Call addflex()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
#End Region

#Region "导出数据"
    Private Sub 导出数据ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出数据ToolStripMenuItem1.Click, btnloadexcel.Click
        Try
            Dim MysaveDIa As New SaveFileDialog
            MysaveDIa.DefaultExt = "xls"
            MysaveDIa.FileName = Me.Text
            MysaveDIa.Filter = "Microsoft Excel(*.XLS)|*.XLS|所有文件(*.*)|*.*"
            MysaveDIa.RestoreDirectory = True
            MysaveDIa.Title = "导出"
            If MysaveDIa.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Grid row 0 holds the captions and maps to sheet row 0, and each data row keeps
                ' its grid index as its sheet row. Widths are converted from pixels to twips. The
                ' grid holds only rows that pass dv1's current filter, so only those rows are
                ' exported.
                Dim wb As C1.C1Excel.C1XLBook = New C1.C1Excel.C1XLBook()
                Dim s As C1.C1Excel.XLSheet = wb.Sheets(0) ' grab the first sheet in the workbook
                s.Name = Me.Text.Substring(5, Len(Text) - 5)
                Dim col, row As Short
                For col = 0 To C1FlexGrid1.Cols.Count - 1
                    s(0, col).Value = C1FlexGrid1.Cols(col).Caption
                    s.Columns(col).Width = C1XLBook.PixelsToTwips(C1FlexGrid1.Cols(col).Width)
                    For row = 1 To C1FlexGrid1.Rows.Count - 1
                        ' Non-empty dates are written as long-date text through the "D" format;
                        ' other values are copied unchanged.
                        If C1FlexGrid1.Cols(col).DataType Is GetType(DateTime) And C1FlexGrid1(row, col).ToString <> "" Then
                            s(row, col).Value = Format(C1FlexGrid1(row, col), "D")
                        Else
                            s(row, col).Value = C1FlexGrid1(row, col)
                        End If
                    Next
                Next
                wb.Save(MysaveDIa.FileName)
                MsgBox("导出" & MysaveDIa.FileName & "成功！", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "导入数据"
    Private Sub 导入数据ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入数据ToolStripMenuItem1.Click, btnsaveexcel.Click
        Dim MyprogD As frmprogress = Nothing
        Try
            Dim myopen As New OpenFileDialog
            myopen.DefaultExt = "xls"
            myopen.Filter = "Microsoft Excel(*.XLS)|*.XLS|所有文件(*.*)|*.*"
            myopen.RestoreDirectory = True
            myopen.Title = "导入"
            If myopen.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim mycols, i As Short
                Dim myform As New frmloadexcel
                For mycols = 0 To Me.C1FlexGrid1.Cols.Count - 1
                    ' The captions are joined with pipes and passed to frmloadexcel as one string.
                    myform.Tablecols = myform.Tablecols & C1FlexGrid1.Cols(mycols).Caption & "|"
                Next
                myform.Tablecols.Remove(Len(myform.Tablecols) - 1, 1)
                myform.Text = "导入-" & myopen.FileName
                If myform.ShowDialog = Windows.Forms.DialogResult.OK Then
                    MyprogD = New frmprogress
                    MyprogD.Text = "正在导入数据..."
                    MyprogD.Show()
                    MyprogD.ProgressBar1.Value = 1
                    '----覆盖就删除原行数
                    If myform.RadioButton1.Checked = True Then
                        ' With RadioButton1 checked, data rows are removed from the bottom up,
                        ' down to the header, so the indexes still to remove stay valid. Progress
                        ' moves from 1 toward 21.
                        For i = Me.C1FlexGrid1.Rows.Count - 1 To 1 Step -1
                            MyprogD.ProgressBar1.Value = 1 + 20 * (1 - i / Me.C1FlexGrid1.Rows.Count)
                            Me.C1FlexGrid1.Rows.Remove(i)
                        Next

                    End If
                    Dim mValue As Short = MyprogD.ProgressBar1.Value
                    ' Mycountrow is the grid index where the first imported row will land, e.g. a
                    ' header plus three kept rows gives 4.
                    Dim Mycountrow As Short = Me.C1FlexGrid1.Rows.Count '最大行记录数
                    Dim row As Short '行记录数
                    Dim str1 As String, str As String
                    ' colsvalue is indexed from 1, with one pipe-separated string per grid column.
                    ' The piece count of the first string sets how many rows are appended.
                    For Each str In myform.colsvalue(1).Split("|")
                        DS1.Tables("flex").Rows.Add()
                    Next
                    MyprogD.ProgressBar1.Value = mValue + 10
                    mValue = MyprogD.ProgressBar1.Value
                    For i = 0 To Me.C1FlexGrid1.Cols.Count - 1
                        row = Mycountrow
                        ' Column i takes its values from colsvalue(i + 1), written downward from
                        ' row Mycountrow. Empty strings in DateTime columns are stored as DBNull,
                        ' because an empty string cannot be stored as a date.
                        For Each str1 In myform.colsvalue(i + 1).Split("|")  '有空列也要|
                            If Me.C1FlexGrid1.Cols(i).DataType Is GetType(DateTime) And str1 = "" Then
                                Me.C1FlexGrid1(row, i) = System.DBNull.Value
                            Else
                                Me.C1FlexGrid1(row, i) = str1
                            End If
                            row += 1
                        Next
                        ' Progress spreads the remaining range over the columns, e.g. starting
                        ' from 31 at column 2 of 4 gives 31 + 0.5 × 69 = 65.5, stored as 66.
                        MyprogD.ProgressBar1.Value = mValue + i / Me.C1FlexGrid1.Cols.Count * (100 - mValue)
                    Next
                    MyprogD.Close()
                    haschange = True
                    MsgBox("导入" & myopen.FileName & "成功！", MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            If MyprogD IsNot Nothing Then MyprogD.Close()
            MsgBox(ex.Message)
        End Try

    End Sub
#End Region

#Region "数据过滤"
    ''' <summary>
    ''' The filter dialog receives each column's caption and type name. Its result becomes
    ''' dv1.RowFilter, which hides rows in the grid without removing them from the flex table.
    ''' </summary>
    Private Sub 过滤ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 过滤ToolStripMenuItem1.Click, btnsql.Click
        Try
            Dim pp As New frmFilter
            Dim i As Short
            For i = 0 To Me.C1FlexGrid1.Cols.Count - 1
                pp.MyflexData(i, 0) = Me.C1FlexGrid1.Cols(i).Caption
                pp.MyflexData(i, 1) = Me.C1FlexGrid1.Cols(i).DataType.ToString
            Next
            pp.MyFlexitem = Me.C1FlexGrid1.Cols.Count
            If pp.ShowDialog = Windows.Forms.DialogResult.OK Then
                dv1.RowFilter = pp.sqlresult
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

#Region "常用SQL语句"
    ''' <summary>
    ''' Opens frmmostsql modally and reports any error in a message box.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim MyFrm As frmmostsql = New frmmostsql
            MyFrm.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
End Class
