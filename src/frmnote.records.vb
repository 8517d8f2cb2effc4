' Stores and browses bills for one template form, where each control on BackPanel matches the
' template detail row at the same position and every stored bill is one slot in that row's
' '|'-separated 查询表数据 string. Adding a bill appends one slot to every row. Overwriting rebuilds a
' typed table from the stored strings, edits one of its rows and writes each column back as a
' joined string. The navigation handlers move Myrownumber between 1 and Myrowcount - 1 and show
' the values through Moverow, while Myrownumber = -1 marks a bill not yet stored.
Imports System.data.oledb

Partial Public Class frmnote
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends the current control values as a new last slot of each Tmbmx row's 查询表数据, so bill n
    ''' sits at the same '|' position in every row.
    ''' </summary>
    Private Sub MyAddNew()
        Try
            Dim t As String
            Dim MyTextbox As Mytextbox
            Dim MyLabel As Mylabel
            Dim MyDate As Mydate
            Dim MyMoney As Mymoney
            Dim MySpace As Myspace
            Dim MyCheckbox As Mycheckbox
            Dim MyCombo As Mycombo
            Dim MyBarcode As Mybarcode
            Dim y As Short
            ' The separator stays empty only while every row is still empty, so the first bill has
            ' no leading '|'; for example "" becomes "x", and later "x" becomes "x|y".
            t = ""
            For y = 0 To Tmbmx.Rows.Count - 1
                If CStr(Tmbmx.Rows(y).Item("查询表数据")) <> "" Then
                    t = "|"
                    Exit For
                End If
            Next
            For y = 0 To Tmbmx.Rows.Count - 1
                Select Case Tmbmx.Rows(y).Item("M控件类型")
                    Case "编辑框"
                        ' The cast takes BackPanel.Controls(y) for Tmbmx row y, so the panel's
                        ' control order must match the row order of Tmbmx.
                        MyTextbox = Me.BackPanel.Controls(y)
                        Tmbmx.Rows(y).Item("查询表数据") += t + MyTextbox.Value
                    Case "标签"
                        MyLabel = Me.BackPanel.Controls(y)
                        Tmbmx.Rows(y).Item("查询表数据") += t + MyLabel.Value
                    Case "日期"
                        MyDate = Me.BackPanel.Controls(y)
                        Tmbmx.Rows(y).Item("查询表数据") += t + MyDate.Value
                    Case "金额明细"
                        MyMoney = Me.BackPanel.Controls(y)
                        Tmbmx.Rows(y).Item("查询表数据") += t + MyMoney.value
                    Case "间隔框"
                        MySpace = Me.BackPanel.Controls(y)
                        Tmbmx.Rows(y).Item("查询表数据") += t + MySpace.Value
                    Case "检查框"
                        MyCheckbox = Me.BackPanel.Controls(y)
                        ' A check box is stored as the text from CStr, "True" or "False".
                        Tmbmx.Rows(y).Item("查询表数据") += t + CStr(MyCheckbox.Checked)
                    Case "下拉框"
                        MyCombo = Me.BackPanel.Controls(y)
                        Tmbmx.Rows(y).Item("查询表数据") += t + MyCombo.C1Combo1.Text
                        ' When MC4 is set, the selected number and its ';' are removed
                        ' from the 票据号码 list of the first template row. This stops the same number
                        ' being offered again. fillno then refreshes the list.
                        If Tmbmx.Rows(y).Item("MC4") = True Then
                            Tpjmb.Rows(0).Item("票据号码") = (";" & CStr(Tpjmb.Rows(0).Item("票据号码")) & ";").Replace(";" & MyCombo.C1Combo1.Text & ";", ";").Trim(";"c)
                            fillno()
                        End If
                    Case "条形码"
                        MyBarcode = Me.BackPanel.Controls(y)
                        Tmbmx.Rows(y).Item("查询表数据") += t + MyBarcode.Value
                    ' A picture stores only the separator, so its slot stays empty but the row
                    ' keeps the same number of slots as the others.
                    Case "图片"
                        Tmbmx.Rows(y).Item("查询表数据") += t
                End Select
            Next
            ' Validate is called before the data table is written, so the form's pending
            ' validation runs first.
            Me.Validate()
            DS1.Tables.Item("票据模板表").EndInit()
            ' Only 票据模板表 is written here; the changed Tmbmx rows reach the database through the
            ' caller's MyCommand2.Update.
            MyCommand1.Update(DS1.Tables.Item("票据模板表"))
        Catch ex As Exception
            ' The half-appended bill is taken back, and the caller's Catch shows the message, so
            ' the save stops there instead of writing the rows and reporting success.
            Tmbmx.RejectChanges()
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Shows bill Myrownumber by filling each panel control from SQLdata at that row and the
    ''' control's position, or clearing the control when that value is empty.
    ''' </summary>
    Private Sub Moverow()
        Try
            Dim y As Short
            For y = 0 To Me.BackPanel.Controls.Count - 1
                If SQLdata(Myrownumber, y) <> "" Then
                    Recontrol(y, SQLdata(Myrownumber, y))
                Else
                    Clearcontrol(y)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the form. An unstored bill is appended; a browsed bill is either overwritten in place
    ''' or appended as a copy, as the user chooses.
    ''' </summary>
    Private Sub 保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 保存ToolStripMenuItem.Click, btnsave.Click
        Try
            Dim y, z As Short
            For y = 0 To Me.BackPanel.Controls.Count - 1
                ' '|' separates the stored bills, so a value containing it would shift every later
                ' slot; the save is refused before anything is written.
                If Me.BackPanel.Controls(y).Text.IndexOf("|") >= 0 Then
                    MsgBox("数据中不能包括'|'字符,请修改！", vbInformation)
                    Exit Sub
                End If
            Next
            If Myrownumber = -1 Then
                MyAddNew()
            Else
                Dim temp As DataTable
                Dim cnn1, cnn As OleDb.OleDbCommand
                Dim reader As OleDb.OleDbDataReader
                Dim A As Short
                Dim MyTextbox As Mytextbox
                Dim MyLabel As Mylabel
                Dim MyDate As Mydate
                Dim MyMoney As Mymoney
                Dim MySpace As Myspace
                Dim MyCheckbox As Mycheckbox
                Dim MyCombo As Mycombo
                Dim MyBarcode As Mybarcode
                ' Yes overwrites the shown bill, No appends the values as a new bill, and Cancel
                ' leaves everything unchanged.
                Select Case MsgBox("数据已修改，是否覆盖原票据？[是]即覆盖；[否]即新增。", vbInformation + vbYesNoCancel)
                    Case vbYes
                        temp = New DataTable
                        temp.TableName = "mytable"
                        Dim P As Boolean = False
                        cnn = New OleDbCommand
                        cnn.Connection = frmmain.mycon
                        cnn.Connection.Open()
                        Dim X As Short
                        ' Rows come back in 查询表位置 order, and each becomes one column of temp in
                        ' that order.
                        cnn.CommandText = "SELECT 控件名称,查询表数据,MT1,M控件类型 FROM 模板明细表 where 票据模板名称=? order by 查询表位置 asc"
                        cnn.Parameters.AddWithValue("@票据模板名称", Me.Text)
                        reader = cnn.ExecuteReader()
                        X = 0
                        Do While reader.Read()
                            ' The column type follows the control type. Edit boxes and labels are
                            ' numeric unless MT1 is "文本", and spacers are numeric only for "金额间隔".
                            Select Case reader("M控件类型")
                                Case "日期"
                                    temp.Columns.Add(reader("控件名称"), GetType(DateTime))
                                Case "金额明细"
                                    temp.Columns.Add(reader("控件名称"), GetType(Double))
                                Case "间隔框"
                                    If reader("MT1") = "金额间隔" Then
                                        temp.Columns.Add(reader("控件名称"), GetType(Double))
                                    Else
                                        temp.Columns.Add(reader("控件名称"), GetType(String))
                                    End If
                                Case "编辑框", "标签"
                                    If reader("MT1") <> "文本" Then
                                        temp.Columns.Add(reader("控件名称"), GetType(Double))
                                    Else
                                        temp.Columns.Add(reader("控件名称"), GetType(String))
                                    End If
                                Case "检查框"
                                    temp.Columns.Add(reader("控件名称"), GetType(Boolean))
                                Case "下拉框", "条形码"
                                    temp.Columns.Add(reader("控件名称"), GetType(String))
                            End Select
                            X = X + 1
                            ' The first row that has data creates one temp row per '|' segment.
                            ' Later rows fill those same rows by position, so they are expected to
                            ' hold the same number of segments.
                            If CStr(reader("查询表数据")) <> "" Then
                                If Not (P) Then
                                    For Each tempString As String In reader("查询表数据").Split(New Char() {"|"c})
                                        temp.Rows.Add()
                                        ' Columns.Count - 1 is the column just added for this
                                        ' detail row. Empty segments are skipped and stay DBNull.
                                        If tempString <> "" Then temp.Rows(temp.Rows.Count - 1).Item(temp.Columns.Count - 1) = tempString
                                    Next
                                    P = True
                                Else
                                    ' z restarts at 0 for each detail row, so segment z goes into
                                    ' temp row z.
                                    z = 0
                                    For Each tempString As String In reader("查询表数据").Split(New Char() {"|"c})
                                        If tempString <> "" Then temp.Rows(z).Item(temp.Columns.Count - 1) = tempString
                                        z = z + 1
                                    Next
                                End If
                            End If
                        Loop
                        reader.Close()
                        Dim dv As New DataView
                        dv.Table = temp
                        ' The view uses the form's MyRowFilter, so Myrownumber counts rows of the
                        ' filtered view, not of temp.
                        dv.RowFilter = Me.MyRowFilter
                        For A = 0 To Tmbmx.Rows.Count - 1
                            Dim putout As Object = Tmbmx.Rows(A).Item("M控件类型")
                            If putout = "编辑框" Then
                                MyTextbox = Me.BackPanel.Controls(A)
                                ' Myrownumber starts at 1 while view rows start at 0. Bill 1 is
                                ' dv(0).
                                dv(Myrownumber - 1).Item(Tmbmx.Rows(A).Item("控件名称")) = MyTextbox.Value
                            ElseIf putout = "标签" Then
                                MyLabel = Me.BackPanel.Controls(A)
                                dv(Myrownumber - 1).Item(Tmbmx.Rows(A).Item("控件名称")) = MyLabel.Value
                            ElseIf putout = "日期" Then
                                MyDate = Me.BackPanel.Controls(A)
                                ' An empty date is written as DBNull, because a DateTime column
                                ' cannot take an empty string.
                                If MyDate.Value <> "" Then
                                    dv(Myrownumber - 1).Item(Tmbmx.Rows(A).Item("控件名称")) = MyDate.Value
                                Else
                                    dv(Myrownumber - 1).Item(Tmbmx.Rows(A).Item("控件名称")) = DBNull.Value
                                End If
                            ElseIf putout = "金额明细" Then
                                MyMoney = Me.BackPanel.Controls(A)
                                dv(Myrownumber - 1).Item(Tmbmx.Rows(A).Item("控件名称")) = MyMoney.value
                            ElseIf putout = "间隔框" Then
                                MySpace = Me.BackPanel.Controls(A)
                                dv(Myrownumber - 1).Item(Tmbmx.Rows(A).Item("控件名称")) = MySpace.Value
                            ElseIf putout = "检查框" Then
                                MyCheckbox = Me.BackPanel.Controls(A)
                                dv(Myrownumber - 1).Item(Tmbmx.Rows(A).Item("控件名称")) = CStr(MyCheckbox.Checked)
                            ElseIf putout = "下拉框" Then
                                MyCombo = Me.BackPanel.Controls(A)
                                dv(Myrownumber - 1).Item(Tmbmx.Rows(A).Item("控件名称")) = MyCombo.C1Combo1.Text
                            ElseIf putout = "条形码" Then
                                MyBarcode = Me.BackPanel.Controls(A)
                                dv(Myrownumber - 1).Item(Tmbmx.Rows(A).Item("控件名称")) = MyBarcode.Value
                            End If
                        Next
                        dv.EndInit()
                        cnn1 = New OleDbCommand
                        cnn1.Connection = frmmain.mycon
                        ' Each column is joined back into a '|'-separated string in row order,
                        ' which rebuilds the stored format.
                        For A = 0 To temp.Columns.Count - 1
                            Dim tempstring As String = ""
                            If temp.Rows.Count > 0 Then
                                For y = 0 To temp.Rows.Count - 1
                                    If temp.Rows(y)(A).ToString().IndexOf("|") = -1 Then
                                        tempstring = tempstring & temp.Rows(y)(A).ToString & "|"
                                    Else
                                        MsgBox("'" & temp.Rows(y)(A).ToString() & "'包含系统禁用字符'|',请删除'|'字符！", vbExclamation)
                                    End If
                                Next
                                ' Removes the trailing '|'. For example, values "a", "" and "c"
                                ' give "a||c|", which becomes "a||c". With no rows the string
                                ' stays empty.
                                tempstring = tempstring.Substring(0, Len(tempstring) - 1)
                            End If
                            ' The parameters are positional in OleDb, so they are added in the
                            ' same order as the '?' marks: data, control name, template name.
                            cnn1.CommandText = "UPDATE 模板明细表 SET 查询表数据=? WHERE 控件名称=? and 票据模板名称=?"
                            cnn1.Parameters.Clear()
                            cnn1.Parameters.AddWithValue("@查询表数据", tempstring)
                            cnn1.Parameters.AddWithValue("@控件名称", temp.Columns(A).ColumnName)
                            cnn1.Parameters.AddWithValue("@票据模板名称", Me.Text)
                            cnn1.ExecuteNonQuery()
                        Next
                        cnn.Connection.Close()
                        ' 模板明细表 is reloaded from the database so the in-memory copy shows the
                        ' strings just written.
                        DS1.Tables("模板明细表").Clear()
                        MyCommand2.Fill(DS1.Tables("模板明细表"))
                    Case vbNo
                        ' The values are appended as a new bill, and Myrownumber returns to -1,
                        ' the unstored-bill state.
                        MyAddNew()
                        Me.Myrownumber = -1
                        batchbtn(False)
                    Case vbCancel
                        Exit Sub
                End Select
            End If
            ' Every path that gets here, whether new, overwrite or append, ends by writing pending
            ' 模板明细表 changes through MyCommand2 before the success message. An exception from
            ' MyAddNew goes to the Catch instead.
            Me.Validate()
            DS1.Tables.Item("模板明细表").EndInit()
            MyCommand2.Update(DS1.Tables.Item("模板明细表"))
            MsgBox("保存成功！", vbInformation)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Clears one control per Tmbmx row and sets Myrownumber to -1, so the next save appends
    ''' instead of overwriting.
    ''' </summary>
    Private Sub 新开票ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新开票ToolStripMenuItem.Click, Btnnew.Click
        Try
            Dim y As Short
            For y = 0 To Tmbmx.Rows.Count - 1
                Clearcontrol(y)
            Next
            Myrownumber = -1
            batchbtn(False)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The template table and the form are reloaded only when the formula editor closes with OK.
    ''' </summary>
    Private Sub 公式编辑ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 公式编辑ToolStripMenuItem.Click, btnFormula.Click
        Try
            Dim frm As New frmformula
            frm.Text = "公式编辑器-" + Me.Text
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                DS1.Tables.Item("票据模板表").Clear()
                MyCommand1.Fill(DS1.Tables.Item("票据模板表"))
                Call Reload()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 最前页ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 最前页ToolStripMenuItem.Click
        Try
            ' Bill numbers start at 1, so the first bill is 1, not 0.
            Myrownumber = 1
            Call Moverow()
            batchbtn(True)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 下一页ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下一页ToolStripMenuItem.Click
        Try
            ' The last reachable bill is Myrowcount - 1. With Myrowcount = 5, Next stops at bill
            ' 4.
            If Myrownumber + 1 <= Myrowcount - 1 Then
                Myrownumber = Myrownumber + 1
                Call Moverow()
                batchbtn(True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 上一页ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 上一页ToolStripMenuItem.Click
        Try
            ' Previous never goes below bill 1, and does nothing when already there.
            If Myrownumber - 1 >= 1 Then
                Myrownumber = Myrownumber - 1
                Call Moverow()
                batchbtn(True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 最后页ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 最后页ToolStripMenuItem.Click
        Try
            ' Jumps straight to Myrowcount - 1, the same upper bound the Next handler uses.
            Myrownumber = Myrowcount - 1
            Call Moverow()
            batchbtn(True)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 退出ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 退出ToolStripMenuItem.Click
        Me.Close()
    End Sub
End Class
