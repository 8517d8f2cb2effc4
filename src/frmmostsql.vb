' Edits named layouts, called plans here, for the 多票联查 form. Each plan is a grid whose header row
' holds column names and whose first column holds bill template names. On load, template names,
' template control rows and the 方案表 row are read over the shared connection. That row stores all
' plan names joined by "|" in 方案名称, and the matching plan values in the same order in 方案值. Names
' sit in the Planname list and values in MyPlan at the same index, so every add, delete and save
' keeps the two aligned; nothing reaches the database until the OK button writes the row back
' through the adapter's update command.
Imports C1.Win.C1FlexGrid
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid.C1FlexGrid
Imports C1.Win.C1FlexGrid.CellStyle

Public Class frmmostsql
    Dim DS1 As New DataSet
    Dim Tpjmb As New DataTable
    Dim Tmbmx As New DataTable
    Dim Tfa As New DataTable
    Dim Tdataview As New DataView
    ''' <summary>
    ''' Plan values, indexed like Planname.Items, with 129 slots (0 to 128). Loading more stored
    ''' values than that throws, and the load handler's catch reports it.
    ''' </summary>
    Dim MyPlan(128) As String
    Dim MyCommandpjmb As New OleDbDataAdapter
    Dim MyCommandmbmx As New OleDbDataAdapter
    Dim MyCommandfa As New OleDbDataAdapter
    ''' <summary>
    ''' Uses the main form's connection for every adapter in this form.
    ''' </summary>
    Dim MyCon As OleDbConnection = frmmain.mycon
    '在窗体加载时，将票据模板名称添加到Notename下拉框，将控件名称添加到cmbitem下拉框
    Private Sub frmmostsql_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim cell1, cell2 As String
            Dim cella As Short
            Tpjmb.TableName = "票据模板表"
            DS1.Tables.Add(Tpjmb)
            ' Distinct template names feed the Notename picker that the add-bill button reads
            ' from.
            MyCommandpjmb.SelectCommand = New OleDbCommand("select distinct 票据模板名称 from 模板明细表 ORDER BY 票据模板名称", MyCon)
            MyCommandpjmb.Fill(DS1.Tables("票据模板表"))
            Notename.DataSource = Tpjmb
            Notename.DisplayMember = "票据模板名称"

            Tfa.TableName = "方案表"
            Tmbmx.TableName = "模板明细表"
            DS1.Tables.Add(Tmbmx)
            MyCommandmbmx.SelectCommand = New OleDbCommand("select 模板明细ID,票据模板名称,控件名称,M控件类型 from 模板明细表 ", MyCon)
            MyCommandmbmx.Fill(DS1.Tables("模板明细表"))
            ' The view covers all template control rows and is bound to cmbitem; RowColChange
            ' later narrows it with a RowFilter for the current bill row.
            Tdataview.Table = Tmbmx
            cmbitem.DataSource = Tdataview
            cmbitem.DisplayMember = "控件名称"

            Tfa.TableName = "方案表"
            DS1.Tables.Add(Tfa)
            ' Only rows belonging to this form are loaded. The code then reads row 0 alone, so an
            ' empty result makes the load fail into the catch.
            MyCommandfa.SelectCommand = New OleDbCommand("SELECT ID, 所属窗体, 方案值, 方案名称 FROM 方案表 WHERE 所属窗体='多票联查'", MyCon)

            MyCommandfa.UpdateCommand = New OleDbCommand("UPDATE 方案表 SET 所属窗体 = ?, 方案值 = ?, 方案名称 = ? WHERE (ID = ?)", MyCon)
            MyCommandfa.UpdateCommand.Parameters.Add(New OleDbParameter("所属窗体", OleDbType.VarWChar, 50, "所属窗体"))
            MyCommandfa.UpdateCommand.Parameters.Add(New OleDbParameter("方案值", OleDbType.VarWChar, 0, "方案值"))
            MyCommandfa.UpdateCommand.Parameters.Add(New OleDbParameter("方案名称", OleDbType.VarWChar, 100, "方案名称"))
            ' Original_ID reads the ID column's Original version, so the WHERE clause matches the
            ' row as it was loaded.
            MyCommandfa.UpdateCommand.Parameters.Add(New OleDbParameter("Original_ID", OleDbType.Integer, 0, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", DataRowVersion.Original, Nothing))
            MyCommandfa.Fill(DS1.Tables("方案表"))
            ' Names and values are split separately and pair up by position. For example, 方案名称
            ' 'A|B' with 方案值 'x|y' gives Planname item 1 'B' and MyPlan(1) 'y'.
            If Tfa.Rows(0).Item("方案名称") <> "" Then
                For Each cell1 In Tfa.Rows(0).Item("方案名称").Split("|")
                    Planname.Items.Add(cell1)
                Next
                cella = 0
                For Each cell2 In Tfa.Rows(0).Item("方案值").Split("|")
                    MyPlan(cella) = cell2
                    cella = cella + 1
                Next
            Else
                ' With no stored plans, the grid starts with a header row plus one blank bill row:
                ' a name column 150 wide and one data column.
                C1FlexGrid1.Cols.Count = 2
                C1FlexGrid1.Cols(0).Width = 150
                C1FlexGrid1.Cols(1).Width = 100
                C1FlexGrid1.Rows.Count = 2
                C1FlexGrid1(0, 0) = "票据名称↓列名→"
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    '保存方案按钮
    Private Sub btnSavePlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePlan.Click
        Try
            ' Adds only a new, non-empty name without '|', which is the separator in 方案名称.
            ' Selecting it fires SelectedIndexChanged, and its MyPlan slot is empty or Nothing (VB
            ' compares Nothing equal to ""), so a blank grid appears. The plan is stored only when
            ' OK is clicked.
            If Planname.FindStringExact(Planname.Text) = -1 And Planname.Text.Length > 0 And Not Planname.Text.Contains("|") Then
                Planname.Items.Add(Planname.Text)
                Planname.SelectedIndex = Planname.Items.Count - 1
                MsgBox("保存成功！", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '删除方案按钮
    Private Sub btnDelPlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelPlan.Click
        Try
            If MsgBox("确定删除方案'" & Planname.Text & "'吗？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok And Planname.FindStringExact(Planname.Text) <> -1 Then
                ' Shifts later values down one slot so MyPlan indices keep matching Planname once
                ' the item is removed; the freed last slot is cleared.
                For cella As Integer = Planname.FindStringExact(Planname.Text) To MyPlan.Length - 2
                    MyPlan(cella) = MyPlan(cella + 1)
                Next
                MyPlan(MyPlan.Length - 1) = ""
                Planname.Items.RemoveAt(Planname.FindStringExact(Planname.Text))
                If Planname.Items.Count > 0 Then
                    Planname.SelectedIndex = 0
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '添加票据按钮
    Private Sub btnaddnote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddnote.Click
        Try
            ' Row 0 is the header row, so a bill name goes only into column 0 of a data row.
            If C1FlexGrid1.RowSel > 0 Then
                C1FlexGrid1(C1FlexGrid1.RowSel, 0) = Notename.Text
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '当改变行列中的内容时，如果改变的是第一行且标题为空，自动添加标题
    Private Sub C1FlexGrid1_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles C1FlexGrid1.AfterEdit
        Try
            ' Filling the first data row under a blank header copies that value up as the column
            ' name.
            If C1FlexGrid1.RowSel = 1 And CStr(C1FlexGrid1(0, C1FlexGrid1.ColSel)) = "" Then
                C1FlexGrid1(0, C1FlexGrid1.ColSel) = C1FlexGrid1(1, C1FlexGrid1.ColSel)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '当行或列中的值改变时，如果列大于0则添加列控件，当行大于0时，列控件值根据行控件值选择
    Private Sub C1FlexGrid1_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1FlexGrid1.RowColChange
        Try
            ' Editors are set per column, so every move to a data cell re-filters the view to the
            ' template named in that row's column 0, with quotes doubled for the filter syntax.
            ' This makes cmbitem list only that template's controls.
            If C1FlexGrid1.RowSel > 0 And C1FlexGrid1.ColSel > 0 Then
                If C1FlexGrid1(C1FlexGrid1.RowSel, 0) <> "" Then
                    Tdataview.RowFilter = "票据模板名称='" + CStr(C1FlexGrid1(C1FlexGrid1.RowSel, 0)).Replace("'", "''") + "'"
                    C1FlexGrid1.Cols(C1FlexGrid1.ColSel).Editor = cmbitem
                End If
            End If
            ' The top-left caption cell stays read-only.
            If C1FlexGrid1.ColSel = 0 And C1FlexGrid1.RowSel = 0 Then
                C1FlexGrid1.AllowEditing = False
            Else
                C1FlexGrid1.AllowEditing = True
            End If
            ' Header cells use the free-text editor so column names can be typed.
            If C1FlexGrid1.RowSel = 0 And C1FlexGrid1.Cols.Count > 0 Then
                C1FlexGrid1.Cols(C1FlexGrid1.ColSel).Editor = Txtitem
            End If
            ' Deleting a column needs a data column selected, and it always leaves the name column
            ' plus at least one data column.
            If C1FlexGrid1.ColSel > 0 And C1FlexGrid1.Cols.Count > 2 Then
                btndelcol.Enabled = True
            Else
                btndelcol.Enabled = False
            End If
            If C1FlexGrid1.RowSel > 0 Then
                btndelnote.Enabled = True
            Else
                btndelnote.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '添加列按钮
    Private Sub btnaddcol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddcol.Click
        Try
            C1FlexGrid1.Cols.Count += 1
            C1FlexGrid1.Cols(C1FlexGrid1.Cols.Count - 1).Width = 100

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '删除列按钮
    Private Sub btndelcol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelcol.Click
        Try
            C1FlexGrid1.Cols.Remove(C1FlexGrid1.ColSel)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '删除票据按钮
    Private Sub btndelnote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelnote.Click
        Try
            C1FlexGrid1.Rows.Remove(C1FlexGrid1.RowSel)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '保存选定方案内容到分案表
    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            Dim cella, cellb, cellc As Short
            Dim strsave As String
            ' Only the selected plan's slot is rebuilt from the grid; the other slots keep their
            ' values.
            If Planname.SelectedIndex <> -1 Then
                MyPlan(Planname.FindStringExact(Planname.Text)) = ""
                strsave = ""
                ' Builds the value row by row: cells are joined by ',', the trailing comma is
                ' dropped, then ';' is appended. For header '票据名称↓列名→','金额' and row 'A','x', this
                ' gives '票据名称↓列名→,金额;A,x;'. The final trailing ';' is removed below.
                For cella = 0 To C1FlexGrid1.Rows.Count - 1
                    If CStr(C1FlexGrid1(cella, 0)) <> "" Then
                        For cellb = 0 To C1FlexGrid1.Cols.Count - 1
                            strsave = strsave + C1FlexGrid1(cella, cellb) + ","
                        Next
                    End If
                    If strsave.Length > 0 Then
                        strsave = strsave.Remove(Len(strsave) - 1, 1)
                    End If
                    strsave = strsave & ";"
                Next
                If strsave.Length > 0 Then
                    MyPlan(Planname.FindStringExact(Planname.Text)) = strsave.Remove(Len(strsave) - 1, 1)
                End If
            End If
            '将方案保存到方案表
            Tfa.Rows(0).Item("方案值") = ""
            Tfa.Rows(0).Item("方案名称") = ""
            ' Rejoins all names and values in list order, each followed by '|', so the single row
            ' again pairs them by position. An empty MyPlan slot adds just '|'.
            For cellc = 0 To Planname.Items.Count - 1
                Tfa.Rows(0).Item("方案名称") = Tfa.Rows(0).Item("方案名称") + Planname.Items.Item(cellc) + "|"
                Tfa.Rows(0).Item("方案值") = Tfa.Rows(0).Item("方案值") + MyPlan(cellc) + "|"
            Next
            '如果方案名称不为空，则除去最后"|"
            If Tfa.Rows(0).Item("方案名称").ToString.Length > 0 Then
                Tfa.Rows(0).Item("方案名称") = Tfa.Rows(0).Item("方案名称").ToString.Remove(Len(Tfa.Rows(0).Item("方案名称").ToString) - 1, 1)
            End If
            '如果方案值不为空，则除去最后"|"
            If Tfa.Rows(0).Item("方案值").ToString.Length > 0 Then
                Tfa.Rows(0).Item("方案值") = Tfa.Rows(0).Item("方案值").ToString.Remove(Len(Tfa.Rows(0).Item("方案值").ToString) - 1, 1)
            End If
            Me.Validate()
            DS1.Tables("方案表").EndInit()
            ' The update command matches on the original ID and writes all three columns of the
            ' row back.
            MyCommandfa.Update(DS1.Tables("方案表"))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub
    '选择方案时，将分案表的值显示到网格中
    Private Sub Planname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Planname.SelectedIndexChanged
        Try
            Dim tempnum As Boolean
            Dim cell1, cell2, cell3 As String
            Dim cella, cellb As Short
            GroupBox1.Enabled = True
            '清空网格
            C1FlexGrid1.Clear(C1.Win.C1FlexGrid.ClearFlags.All)
            '如果网格值为空则从新定义列数和行数
            If MyPlan(Planname.FindStringExact(Planname.Text)) = "" Then
                C1FlexGrid1.Cols.Count = 2
                C1FlexGrid1.Cols(0).Width = 150
                C1FlexGrid1.Cols(1).Width = 100
                C1FlexGrid1.Rows.Count = 1
                C1FlexGrid1(0, 0) = "票据名称↓列名→"
            Else
                C1FlexGrid1.Cols(0).Width = 150
                ' Rows are counted from the ';' segments, while columns are sized from the first
                ' segment only, which is the header row.
                C1FlexGrid1.Cols.Count = 0
                C1FlexGrid1.Rows.Count = 0
                tempnum = False
                '填充网格
                For Each cell1 In MyPlan(Planname.FindStringExact(Planname.Text)).Split(";")
                    C1FlexGrid1.Rows.Count += 1
                    If tempnum = False Then
                        For Each cell3 In cell1.Split(",")
                            C1FlexGrid1.Cols.Count += 1
                            C1FlexGrid1.Cols(C1FlexGrid1.Cols.Count - 1).Width = 100
                        Next
                        tempnum = True
                    End If
                Next
                C1FlexGrid1.Cols(0).Width = 150
                cella = 0
                ' A second pass writes each ',' field into its row and column, counting both from
                ' zero.
                For Each cell1 In MyPlan(Planname.FindStringExact(Planname.Text)).Split(";")
                    cellb = 0
                    For Each cell2 In cell1.Split(",")
                        C1FlexGrid1(cella, cellb) = cell2
                        cellb = cellb + 1
                    Next
                    cella = cella + 1
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    '输入数据中不能包括| , ;
    Private Sub C1FlexGrid1_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles C1FlexGrid1.KeyPressEdit
        Try
            ' These characters are the separators of the stored format. Letting them into a cell
            ' would split cells, rows or plans wrongly when the plan is loaded again.
            If e.KeyChar = "|" Or e.KeyChar = "," Or e.KeyChar = ";" Then
                e.Handled = True
                MsgBox("数据中不能包括以下字符,请修改！" & vbLf & "| , ;", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
