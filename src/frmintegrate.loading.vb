' Loads the printer settings table through an OleDb adapter when the form opens, then shows
' batch-print controls or lookup menus depending on the form caption. Fillmostsql reads the saved
' '多票联查' plans, adds one drop-down item per plan name wired to MostSqlMenuItemClick, and stores
' each plan string in Myplan at the same index as its menu item. Clicking an item parses that
' plan. The first ';' segment names the grid columns, the second sets column types and adds rows,
' and later segments add more rows, all from '|'-separated values in 模板明细表. The result is bound to
' C1FlexGrid1 through dv1.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Data.DataRowState
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Partial Public Class frmintegrate
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Any exception from the query, the fill or the caption check is only shown in a message box,
    ''' and the remaining setup steps are skipped.
    ''' </summary>
    Private Sub frmintegrate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Tprintset = New DataTable
            Tprintset.TableName = "打印机设置表"

            DSprintset.Tables.Add(Tprintset)


            Mycommandprintset.SelectCommand = New OleDbCommand("SELECT ID, 上, 下, 右, 左,横向, 纸张, 纸张宽度, 纸张高度 FROM 打印机设置表", MyCon)

            ' OleDb parameters are matched by position, not by name, so the Add calls below must
            ' follow the order of the question marks, with the ID placeholder last.
            Mycommandprintset.UpdateCommand = New OleDbCommand("UPDATE 打印机设置表 SET 上 = ?, 下 = ?, 右 = ?, 左 = ?, 横向 = ?, 纸张 = ?, 纸张宽度 = ?, 纸张高度 = ? " & _
                                                         "WHERE (ID = ?)", MyCon)
            Mycommandprintset.UpdateCommand.Parameters.Add(New OleDbParameter("上", OleDbType.[Single], 0, "上"))
            Mycommandprintset.UpdateCommand.Parameters.Add(New OleDbParameter("下", OleDbType.[Single], 0, "下"))
            Mycommandprintset.UpdateCommand.Parameters.Add(New OleDbParameter("右", OleDbType.[Single], 0, "右"))
            Mycommandprintset.UpdateCommand.Parameters.Add(New OleDbParameter("左", OleDbType.[Single], 0, "左"))
            Mycommandprintset.UpdateCommand.Parameters.Add(New OleDbParameter("横向", OleDbType.[Boolean], 2, "横向"))
            Mycommandprintset.UpdateCommand.Parameters.Add(New OleDbParameter("纸张", OleDbType.[VarWChar], 50, "纸张"))
            Mycommandprintset.UpdateCommand.Parameters.Add(New OleDbParameter("纸张宽度", OleDbType.[Integer], 0, "纸张宽度"))
            Mycommandprintset.UpdateCommand.Parameters.Add(New OleDbParameter("纸张高度", OleDbType.[Integer], 0, "纸张高度"))
            ' Binds the ID as it was when loaded, so the WHERE clause still finds the stored row
            ' even if ID changed in the DataTable.
            Mycommandprintset.UpdateCommand.Parameters.Add(New OleDbParameter("Original_ID", OleDbType.[Integer], 0, ParameterDirection.Input, False, CByte(0), CByte(0), "ID", DataRowVersion.Original, Nothing))
            ' Only select and update commands are set, so Update on this adapter can write changed
            ' rows but has no insert or delete command.
            Mycommandprintset.Fill(DSprintset.Tables("打印机设置表"))

            addflex()
            ' Substring(0, 4) needs a caption of at least four characters; a shorter one throws
            ' into the Catch. In batch mode the grid becomes editable one cell at a time;
            ' otherwise only the transfer and multi-ticket menus appear.
            If Me.Text.Substring(0, 4) = "批量套打" Then
                Me.btnaddrow.Visible = True
                新增行ToolStripMenuItem.Visible = True
                btnalone.Visible = True
                单页套打ToolStripMenuItem.Visible = True
                btnrun.Visible = True
                连续套打ToolStripMenuItem.Visible = True
                数据转入查询表ToolStripMenuItem.Visible = True
                ToolStripSeparator1.Visible = True
                Me.C1FlexGrid1.AllowEditing = True
                Me.C1FlexGrid1.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
                Me.C1FlexGrid1.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
            Else
                数据转入套打表ToolStripMenuItem.Visible = True
                多票联查ToolStripMenuItem.Visible = True
            End If

        Catch exp As Exception
            MsgBox(exp.Message)
        End Try
    End Sub





    ''' <summary>
    ''' Handler for every plan item added by Fillmostsql; builds the "flex" table from the chosen
    ''' plan and binds it to the grid.
    ''' </summary>
    Private Sub MostSqlMenuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim fi, colindex As Int16

        Try

            ' Clearing DS1 drops the previous "flex" table, so each click rebuilds the grid from
            ' nothing.
            DS1.Tables.Clear()
            Dim DsMost As New DataSet
            Dim dv As New System.Data.DataView
            Dim dt As New DataTable
            Dim da As New OleDbDataAdapter
            dt.TableName = "多票联查"
            DsMost.Tables.Add(dt)
            ' The whole template detail table is read once, and dv is refiltered for each control
            ' the plan names.
            da.SelectCommand = New OleDbCommand("SELECT MT1,M控件类型, 查询表数据, 控件名称, 模板明细ID, 票据模板名称 FROM 模板明细表", MyCon)
            da.Fill(DsMost.Tables("多票联查"))
            dv.Table = dt
            mytable = New DataTable
            mytable.TableName = "flex"
            DS1.Tables.Add(mytable)
            '添加列
            Dim Mincol As Int16 = 0
            Dim Minrow As Int16 = 0

            Dim Myrowstr(), mycolstr(), plan() As String
            Dim Myrowint, Mycolint As Integer
            Dim Mycout As DataColumn
            Dim frames As Integer
            Dim Mout, Mcell As String
            Dim myrow As DataRow
            Dim frame As Int16
            ' The clicked item's drop-down position doubles as the Myplan index, because
            ' Fillmostsql fills both starting at index 2.
            plan = Myplan(多票联查ToolStripMenuItem.DropDownItems.IndexOf(sender)).Split(";")

            ' For example, "票据名称↓列名→,Qty,Date;T1,c1,c2;T2,d1,d2" gives three segments: headers,
            ' template T1 with controls c1 and c2, then template T2.
            For frames = 0 To plan.Length - 1
                Mout = plan(frames)

                ' Mincol counts segments. 0 builds the columns, 1 types them and adds rows, and
                ' any later segment only adds rows.
                Select Case Mincol
                    Case 0
                        ' The header placeholder becomes the column 票据模板名称, which later receives
                        ' each row's template name in column 0.
                        Myrowstr = Mout.Replace("票据名称↓列名→", "票据模板名称").Split(",")
                        For Myrowint = 0 To Myrowstr.Length - 1
                            Mcell = Myrowstr(Myrowint)
                            Mycout = New DataColumn
                            Mycout.ColumnName = Mcell
                            mytable.Columns.Add(Mycout)
                        Next

                    Case 1
                        colindex = 0
                        Dim titlestr As String = ""
                        mycolstr = Mout.Split(",")
                        For Mycolint = 0 To mycolstr.Length - 1
                            Mcell = mycolstr(Mycolint)

                            ' Entry 0 of a segment is the template name. Each later entry is a
                            ' control name tied by position to columns 1, 2 and so on.
                            If colindex = 0 Then
                                titlestr = Mcell
                            Else '填充表头标题
                                ' If no row matches both names, dv(0) throws and the whole build
                                ' ends in the Catch.
                                dv.RowFilter = "控件名称='" & Mcell & "'" & "and 票据模板名称='" & titlestr & "'"

                                ' The chosen type depends only on the control type and MT1, so
                                ' every pass of this loop sets the same type. It runs while the
                                ' table still has no rows.
                                For Each str As String In dv(0).Item("查询表数据").Split("|")
                                    ' '日期' maps to DateTime and '金额明细' to Double. '间隔框' maps to
                                    ' Double only when MT1 is '金额间隔'. '编辑框' and '标签' map to Double
                                    ' unless MT1 is '文本'. '检查框' maps to Boolean, and other listed
                                    ' kinds map to String.
                                    Select Case dv(0).Item("M控件类型")
                                        Case "日期"
                                            mytable.Columns(colindex).DataType = GetType(DateTime)
                                        Case "金额明细"
                                            mytable.Columns(colindex).DataType = GetType(Double)
                                        Case "间隔框"
                                            If dv(0).Item("MT1") = "金额间隔" Then
                                                mytable.Columns(colindex).DataType = GetType(Double)
                                            Else
                                                mytable.Columns(colindex).DataType = GetType(String)

                                            End If
                                        Case "编辑框"
                                            If dv(0).Item("MT1") <> "文本" Then
                                                mytable.Columns(colindex).DataType = GetType(Double)
                                            Else
                                                mytable.Columns(colindex).DataType = GetType(String)

                                            End If
                                        Case "标签"
                                            If dv(0).Item("MT1") <> "文本" Then
                                                mytable.Columns(colindex).DataType = GetType(Double)
                                            Else
                                                mytable.Columns(colindex).DataType = GetType(String)

                                            End If
                                        Case "检查框"
                                            mytable.Columns(colindex).DataType = GetType(Boolean)
                                        Case "下拉框"
                                            mytable.Columns(colindex).DataType = GetType(String)
                                        Case "条形码"
                                            mytable.Columns(colindex).DataType = GetType(String)
                                    End Select


                                Next

                            End If
                            colindex = colindex + 1
                        Next


                        '添加数据行,将所有的行都添加完
                        colindex = 0
                        Dim titlestr1 As String = ""
                        Dim myrowstr1() As String = Mout.Split(",")
                        ' This second pass over the same segment adds the data rows.
                        For Myrowint = 0 To myrowstr1.Length - 1
                            Mcell = myrowstr1(Myrowint)

                            If colindex = 0 Then
                                titlestr1 = Mcell
                            End If

                            If colindex = 1 Then '如果为第一列要记录要与第一列标题后面的控件的标题对齐数据
                                dv.RowFilter = "控件名称='" & Mcell & "'" & "and 票据模板名称='" & titlestr1 & "'"
                                ' The first control sets the row count. For example, "a|b|c" adds
                                ' three rows with the template name in column 0 and a, b, c in
                                ' column 1. An empty value leaves DBNull.
                                For Each str As String In dv(0).Item("查询表数据").Split("|")
                                    myrow = mytable.NewRow
                                    myrow(0) = dv(0).Item("票据模板名称")
                                    If str <> "" Then myrow(1) = str

                                    mytable.Rows.Add(myrow)
                                Next

                            End If

                            If colindex > 1 Then
                                dv.RowFilter = "控件名称='" & Mcell & "'" & "and 票据模板名称='" & titlestr1 & "'"
                                ' Later controls fill the last N rows, where N is their own value
                                ' count. If 2 rows existed and this template added 3, Count is 5,
                                ' so "1|2|3" starts at 5 - 3 = 2 and writes rows 2 to 4.
                                Minrow = mytable.Rows.Count - dv(0).Item("查询表数据").Split("|").Length
                                For Each str As String In dv(0).Item("查询表数据").Split("|")
                                    ' The string is converted to the column's DataType on
                                    ' assignment; text that cannot convert throws.
                                    If str <> "" Then mytable.Rows(Minrow).Item(colindex) = str
                                    Minrow = Minrow + 1
                                Next
                            End If

                            colindex = colindex + 1
                        Next

                    ' Adds rows for another template using the same positional mapping. Column
                    ' types stay as the second segment set them.
                    Case Else
                        frame = 0
                        Dim titlestr1 As String = ""
                        Dim myrowstr1() As String = Mout.Split(",")
                        For Myrowint = 0 To myrowstr1.Length - 1
                            Mcell = myrowstr1(Myrowint)
                            If frame = 0 Then
                                titlestr1 = Mcell
                            End If
                            If frame = 1 Then '如果为第一列要记录要与第一列标题后面的控件的标题对齐数据
                                dv.RowFilter = "控件名称='" & Mcell & "'" & "and 票据模板名称='" & titlestr1 & "'"
                                For Each str As String In dv(0).Item("查询表数据").Split("|")
                                    myrow = mytable.NewRow
                                    myrow(0) = dv(0).Item("票据模板名称")
                                    If str <> "" Then myrow(1) = str

                                    mytable.Rows.Add(myrow)
                                Next
                            End If
                            If frame > 1 Then
                                dv.RowFilter = "控件名称='" & Mcell & "'" & "and 票据模板名称='" & titlestr1 & "'"
                                Minrow = mytable.Rows.Count - dv(0).Item("查询表数据").Split("|").Length
                                For Each str As String In dv(0).Item("查询表数据").Split("|")
                                    If str <> "" Then mytable.Rows(Minrow).Item(frame) = str
                                    Minrow = Minrow + 1
                                Next

                            End If
                            frame = frame + 1
                        Next
                End Select
                Mincol = Mincol + 1
            Next frames
            ' Binding through dv1 lets the grid pick up each column's DataType, which the styling
            ' loop below reads.
            dv1.Table = DS1.Tables("flex")
            '指定flexgrid的datasource
            Me.C1FlexGrid1.DataSource = dv1
            '将金额类型的字段的显示格式设置为#,##0.00
            For fi = 0 To Me.C1FlexGrid1.Cols.Count - 1
                If Me.C1FlexGrid1.Cols(fi).DataType Is GetType(Double) Then

                    ' Double columns get thousands separators and two decimals, and are drawn in
                    ' blue; DateTime columns are drawn in green.
                    Me.C1FlexGrid1.Cols(fi).Format = "###,###,###,##0.00"
                    Me.C1FlexGrid1.Cols(fi).StyleNew.ForeColor = Color.Blue
                End If
                If Me.C1FlexGrid1.Cols(fi).DataType Is GetType(DateTime) Then
                    Me.C1FlexGrid1.Cols(fi).StyleNew.ForeColor = Color.Green
                End If

            Next

        Catch exp As Exception
            MsgBox(exp.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the plan entries under the 多票联查 menu from 方案表. Each entry's Myplan string is what
    ''' MostSqlMenuItemClick parses.
    ''' </summary>
    Private Sub Fillmostsql()
        Dim msss, mssi, mysss As Int16
        Dim Mptr, mysum As String
        Try
            ' The loop below removes items from the end down to index 2 so removals do not shift
            ' the remaining indexes. The first two items stay, and the old handlers go away with
            ' the removed items.
            Ds2.Tables.Clear()
            Tfa = New DataTable
            Tfa.TableName = "方案表"
            '将数据表添加到相应的数据集
            Ds2.Tables.Add(Tfa)
            '填充指令对象
            MyCommandfa.SelectCommand = New OleDbCommand("SELECT ID, 所属窗体, 方案值, 方案名称 FROM 方案表 WHERE 所属窗体='多票联查'", MyCon)
            '填充数据集与数据适配器对象
            MyCommandfa.Fill(Ds2.Tables("方案表"))
            '删除 多票联查 菜单下的所有方案
            For msss = 多票联查ToolStripMenuItem.DropDownItems.Count - 1 To 2 Step -1
                多票联查ToolStripMenuItem.DropDownItems.RemoveAt(msss)
            Next
            ToolStripSeparator3.Visible = False
            ' Only the first plan row is read. With no rows, Rows(0) throws into the Catch,
            ' leaving the menu without plans and the separator hidden.
            If Tfa.Rows(0).Item("方案名称") <> "" Then
                mssi = 2
                For Each Mptr In Tfa.Rows(0)("方案名称").Split("|")
                    多票联查ToolStripMenuItem.DropDownItems.Add(Mptr)
                    ' mssi is the index of the item just added, so each new item gets exactly one
                    ' handler.
                    AddHandler 多票联查ToolStripMenuItem.DropDownItems(mssi).Click, AddressOf MostSqlMenuItemClick
                    mssi = mssi + 1
                Next
                mysss = 2
                For Each mysum In Tfa.Rows(0)("方案值").Split("|")

                    ' Myplan is filled from index 2 to match the menu items. 方案名称 and 方案值 must
                    ' list their '|' parts in the same order for names to pair with plans.
                    Myplan(mysss) = mysum
                    mysss = mysss + 1
                Next
                ' The separator is shown only when at least one plan name was added.
                ToolStripSeparator3.Visible = True
            End If

        Catch exp As Exception
            MsgBox(exp.Message)
        End Try

    End Sub
End Class
