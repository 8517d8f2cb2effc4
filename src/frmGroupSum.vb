''' <summary>
''' Lets the user mark at most one row in the grid's check column and pick count or sum for the
''' other summarizable columns listed in MyItem, then hands the result to the caller through
''' MyGroupSum and Groupsum when OK is pressed. Named presets of the grid live in a single row of
''' 方案表 whose 所属窗体 is 汇总计算. Preset names are joined by "|" in 方案名称, and grid snapshots are joined by
''' "|" at matching positions in 方案值. Load splits these into the Planname list and the MyPlan array,
''' so list index i and MyPlan(i) must stay aligned through save, delete and selection. Filldate
''' writes the whole list back and sends the row through the adapter's UpdateCommand.
''' </summary>
Public Class frmGroupSum
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each "|"-separated entry is a column name followed by two extra characters; the last is a
    ''' flag, and "1" limits that column to counting in RowColChange, while Load strips both
    ''' characters for display.
    ''' </summary>
    Friend MyItem As String                         '窗体中所有能够汇总的列
    ''' <summary>
    ''' Filled by btnok: index r-1 holds grid row r's name, check state and aggregate text; the
    ''' fourth slot of the second dimension is not written in this form.
    ''' </summary>
    Friend MyGroupSum(256, 3) As String             '存放所有选中汇总的列
    ''' <summary>
    ''' Set True by btnok when any row is checked; nothing in this form sets it back to False.
    ''' </summary>
    Friend Groupsum As Boolean = False              '标记所有选中汇总的列是否为空
    Private DS1 As New DataSet
    Private Tfa As New DataTable
    Private Tdataview As New DataView
    ''' <summary>
    ''' Snapshot strings aligned by index with Planname.Items; each holds grid rows joined by ";"
    ''' and cells joined by ",".
    ''' </summary>
    Private MyPlan(128) As String        '方案值
    Private MyCommandfa As New OleDb.OleDbDataAdapter
    Private MyCon As OleDb.OleDbConnection = frmmain.mycon        '连接对象

    Private Sub frmGroupSum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' One grid row per entry, appended after the existing rows; an entry "Qty" plus its
            ' two flag characters shows as "Qty", unchecked.
            For Each MyCol As String In MyItem.Split("|")
                Me.C1FlexGrid1.Rows.Count += 1
                Me.C1FlexGrid1(Me.C1FlexGrid1.Rows.Count - 1, 0) = MyCol.Substring(0, Len(MyCol) - 2)
                Me.C1FlexGrid1(Me.C1FlexGrid1.Rows.Count - 1, 1) = False
            Next
            Tfa.TableName = "方案表"
            DS1.Tables.Add(Tfa)
            ' Later code reads only Rows(0), so if this query returns no row an exception is
            ' raised and shown by the catch.
            MyCommandfa.SelectCommand = New OleDb.OleDbCommand("SELECT ID, 所属窗体, 方案值, 方案名称 FROM 方案表 WHERE 所属窗体='汇总计算'", MyCon)
            MyCommandfa.UpdateCommand = New OleDb.OleDbCommand("UPDATE 方案表 SET 所属窗体 = ?, 方案值 = ?, 方案名称 = ? WHERE (ID = ?)", MyCon)
            MyCommandfa.UpdateCommand.Parameters.Add(New OleDb.OleDbParameter("所属窗体", OleDb.OleDbType.VarWChar, 50, "所属窗体"))
            MyCommandfa.UpdateCommand.Parameters.Add(New OleDb.OleDbParameter("方案值", OleDb.OleDbType.VarWChar, 0, "方案值"))
            MyCommandfa.UpdateCommand.Parameters.Add(New OleDb.OleDbParameter("方案名称", OleDb.OleDbType.VarWChar, 100, "方案名称"))
            ' Binds the Original version of ID so the WHERE clause matches the key as it was
            ' loaded.
            MyCommandfa.UpdateCommand.Parameters.Add(New OleDb.OleDbParameter("Original_ID", OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
            MyCommandfa.Fill(DS1.Tables("方案表"))
            ' With an empty name list, both the list and MyPlan stay blank.
            If Tfa.Rows(0)("方案名称") <> "" Then
                For Each MyPlanname As String In Tfa.Rows(0)("方案名称").Split("|")
                    Me.Planname.Items.Add(MyPlanname)
                Next
                Dim i As Int16 = 0
                ' Values are placed by position, so the k-th value belongs to the k-th name added
                ' above; more values than MyPlan can hold raise an exception shown by the catch.
                For Each MyPlanvalue As String In Tfa.Rows(0)("方案值").Split("|")
                    MyPlan(i) = MyPlanvalue
                    i += 1
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub

    Private Sub C1FlexGrid1_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles C1FlexGrid1.AfterEdit
        Try
            ' Only edits in the check column matter: checking one row clears every other row, so
            ' at most one stays checked.
            If Me.C1FlexGrid1.ColSel = 1 Then
                If Me.C1FlexGrid1(Me.C1FlexGrid1.RowSel, Me.C1FlexGrid1.ColSel) = True Then
                    For MyRow As Int16 = 1 To Me.C1FlexGrid1.Rows.Count - 1
                        If MyRow <> Me.C1FlexGrid1.RowSel Then Me.C1FlexGrid1(MyRow, 1) = False
                    Next
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '****************************************************************
    '函数名称：C1FlexGrid1_RowColChange
    '功能说明：汇总不同的列做不同的处理（C列）
    '****************************************************************
    Private Sub C1FlexGrid1_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1FlexGrid1.RowColChange
        Try
            ' Column 2 is locked on every move and unlocked only by a match below.
            Me.C1FlexGrid1.Cols(2).AllowEditing = False
            If Me.C1FlexGrid1.ColSel = 2 Then
                For Each MyCol As String In MyItem.Split("|")
                    ' The aggregate cell opens only for an unchecked row whose name matches an
                    ' entry; flag "1" offers count alone, any other flag offers count and sum.
                    If MyCol.Substring(0, Len(MyCol) - 2) = Me.C1FlexGrid1(Me.C1FlexGrid1.RowSel, 0) And Me.C1FlexGrid1(Me.C1FlexGrid1.RowSel, 1) = False Then
                        Me.ComboBox1.Items.Clear()
                        If MyCol.Substring(Len(MyCol) - 1, 1) = 1 Then
                            Me.ComboBox1.Items.Add("计数")
                        Else
                            Me.ComboBox1.Items.Add("计数")
                            Me.ComboBox1.Items.Add("求和")
                        End If
                        Me.C1FlexGrid1.Cols(2).Editor = Me.ComboBox1
                        Me.C1FlexGrid1.Cols(2).AllowEditing = True
                        Exit Sub
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            ' Grid data starts at row 1, so row r is stored at MyGroupSum index r-1.
            For MyRow As Int16 = 1 To Me.C1FlexGrid1.Rows.Count - 1
                MyGroupSum(MyRow - 1, 0) = Me.C1FlexGrid1(MyRow, 0)
                MyGroupSum(MyRow - 1, 1) = Me.C1FlexGrid1(MyRow, 1)
                MyGroupSum(MyRow - 1, 2) = Me.C1FlexGrid1(MyRow, 2)
                If Me.C1FlexGrid1(MyRow, 1) = True Then
                    Groupsum = True
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Serializes the grid into the named preset's MyPlan slot, rebuilds both "|"-joined fields of
    ''' row 0 from the whole list, and saves through the adapter; errors are rethrown to the calling
    ''' button handler.
    ''' </summary>
    Private Sub Filldate()
        Try
            If Me.Planname.FindStringExact(Me.Planname.Text) <> -1 Then
                MyPlan(Me.Planname.FindStringExact(Me.Planname.Text)) = ""
                Dim mystrvalue As String = ""
                For myrow As Int16 = 1 To Me.C1FlexGrid1.Rows.Count - 1
                    If CStr(Me.C1FlexGrid1(myrow, 0)) <> "" Then
                        For Mycol As Int16 = 0 To Me.C1FlexGrid1.Cols.Count - 1
                            ' Every column, including the name, is written; a row "Qty", True,
                            ' "求和" gives "Qty,True,求和," and the trailing comma is trimmed below.
                            mystrvalue = mystrvalue & Me.C1FlexGrid1(myrow, Mycol) & ","
                        Next
                    End If
                    ' For a blank-named row nothing was appended, so this strips the previous
                    ' row's ";" and the next line restores it, leaving the string unchanged.
                    If mystrvalue.Length > 0 Then
                        mystrvalue = mystrvalue.Remove(Len(mystrvalue) - 1, 1)
                    End If
                    mystrvalue = mystrvalue + ";"
                Next
                ' Drops the final ";", so two rows give "Qty,True,;Amt,False,求和".
                If mystrvalue.Length > 0 Then
                    MyPlan(Me.Planname.FindStringExact(Me.Planname.Text)) = mystrvalue.Remove(Len(mystrvalue) - 1, 1)
                End If
            End If
            Tfa.Rows(0)("方案值") = ""
            Tfa.Rows(0)("方案名称") = ""
            ' Rebuilt from scratch so added and deleted names are both reflected, pairing item i
            ' with MyPlan(i).
            For i As Int16 = 0 To Me.Planname.Items.Count - 1
                Tfa.Rows(0)("方案名称") = Tfa.Rows(0)("方案名称") + Me.Planname.Items(i) + "|"
                Tfa.Rows(0)("方案值") = Tfa.Rows(0)("方案值") + MyPlan(i) + "|"
            Next
            If CStr(Tfa.Rows(0)("方案名称")).Length > 0 Then
                Tfa.Rows(0)("方案名称") = CStr(Tfa.Rows(0)("方案名称")).Remove(Len(CStr(Tfa.Rows(0)("方案名称"))) - 1, 1)
            End If
            If CStr(Tfa.Rows(0)("方案值")).Length > 0 Then
                Tfa.Rows(0)("方案值") = CStr(Tfa.Rows(0)("方案值")).Remove(Len(CStr(Tfa.Rows(0)("方案值"))) - 1, 1)
            End If
            Me.Validate()
            DS1.Tables("方案表").EndInit()
            MyCommandfa.Update(DS1.Tables("方案表"))
        Catch ex As Exception
            ' Rethrown so btnsave or btndel shows the message.
            Throw
        End Try
    End Sub

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        Try
            ' "|" separates stored names, so a name containing it would load back as two names.
            If Me.Planname.Text.Contains("|") Then
                MsgBox("数据中不能包括以下字符,请修改！" & vbLf & "|", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' A new name is added and selected; its MyPlan slot is still empty, so selecting it
            ' loads nothing and Filldate stores the current grid under it, while an existing name
            ' is simply overwritten.
            If Me.Planname.FindStringExact(Me.Planname.Text) = -1 And Me.Planname.Text.Length > 0 Then
                Me.Planname.Items.Add(Me.Planname.Text)
                Me.Planname.SelectedIndex = Me.Planname.Items.Count - 1
            End If
            Filldate()
            MsgBox("保存成功！", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btndel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndel.Click
        Try
            If MsgBox("确定删除方案'" + Me.Planname.Text + "'吗？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok And Me.Planname.FindStringExact(Me.Planname.Text) <> -1 Then
                MyPlan(Me.Planname.FindStringExact(Me.Planname.Text)) = ""
                ' Shifts later snapshots down one slot so they stay aligned with the list after
                ' RemoveAt; the last slot is then cleared.
                For k As Integer = Me.Planname.FindStringExact(Me.Planname.Text) To MyPlan.Length - 2
                    MyPlan(k) = MyPlan(k + 1)
                Next
                MyPlan(MyPlan.Length - 1) = ""
                Me.Planname.Items.RemoveAt(Me.Planname.FindStringExact(Me.Planname.Text))
                ' Filldate then runs with the first item selected, re-serializing the grid into
                ' that slot before saving the shortened list.
                If Me.Planname.Items.Count > 0 Then Me.Planname.SelectedIndex = 0
                Filldate()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Planname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Planname.SelectedIndexChanged
        Try
            ' Text not in the list (Mono raises this event when the selected preset is deleted) loads nothing.
            If Me.Planname.FindStringExact(Me.Planname.Text) <> -1 AndAlso MyPlan(Me.Planname.FindStringExact(Me.Planname.Text)) <> "" Then
                Dim myrow As Int16 = 1, Mycol As Int16 = 0
                ' Writing starts at grid row 1, column 0, mirroring Filldate's layout, and each
                ' cell receives the stored text.
                For Each StrRow As String In MyPlan(Me.Planname.FindStringExact(Me.Planname.Text)).Split(";")
                    Mycol = 0
                    For Each Strcol As String In StrRow.Split(",")
                        Me.C1FlexGrid1(myrow, Mycol) = Strcol
                        Mycol += 1
                    Next
                    myrow += 1
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Planname_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Planname.TextChanged
        Try
            ' Save and delete both need a non-empty name.
            If Me.Planname.Text.Length > 0 Then
                Me.btnsave.Enabled = True
                Me.btndel.Enabled = True
            Else
                Me.btnsave.Enabled = False
                Me.btndel.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub C1FlexGrid1_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles C1FlexGrid1.KeyPressEdit
        Try
            ' These three characters are the delimiters of the stored snapshot format, so they are
            ' blocked in cell edits.
            If e.KeyChar = "|" Or e.KeyChar = "," Or e.KeyChar = ";" Then
                e.Handled = True
                MsgBox("数据中不能包括以下字符,请修改！" & vbLf & "| , ;", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
