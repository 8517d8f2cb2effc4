' Lets the user build a filter as grid rows of joiner, field, comparison and value, turns those
' rows into SQL condition text in sqlresult, and saves named grids as presets in one database row.
' The caller fills MyflexData and MyFlexitem before the form loads. Load then reads the 过滤条件 row
' of 方案表, splits its 方案名称 column on "|" into the Planname list, and splits its 方案值 column into
' MyPlan at the same positions. Picking a name unpacks its MyPlan entry into the grid, while save
' and delete rewrite MyPlan and both columns through Filldate and push row 0 back with the
' adapter's UPDATE. The row/column events lock every column but the current one and attach one of
' three combo editors.
Imports System.Data.OleDb
Public Class frmFilter

    Dim DS1 As New System.Data.DataSet()
    Dim Tfa As New System.Data.DataTable()
    Dim Tdataview As New System.Data.DataView()
    ''' <summary>
    ''' One serialized preset per slot, with the slot index matching the preset's position in
    ''' Planname. Each preset holds grid rows joined by ";" and cells joined by ","; there are 129
    ''' slots.
    ''' </summary>
    Dim MyPlan(128) As String

    ''' <summary>
    ''' Only SELECT and UPDATE are set up; Filldate edits the loaded row 0 in place rather than
    ''' adding rows.
    ''' </summary>
    Dim MyCommandfa As New System.Data.OleDb.OleDbDataAdapter
    Dim MyCon As OleDbConnection = frmmain.mycon


    ''' <summary>
    ''' Column 0 holds the field names offered in cmbcontent, and column 1 holds a type name
    ''' compared against "System.DateTime" and "System.Double". Load reads the first MyFlexitem
    ''' rows, so both must be set before the form loads.
    ''' </summary>
    Friend MyflexData(256, 1) As String
    Friend MyFlexitem As Short

    ''' <summary>
    ''' Condition text built by btnok_Click; it is reset to empty at the start of each OK click.
    ''' </summary>
    Public sqlresult As String

    Private Sub frmFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The name is set so that the DS1.Tables("方案表") lookups in Filldate find this same
            ' table.
            Tfa.TableName = "方案表"

            DS1.Tables.Add(Tfa)

            MyCommandfa.SelectCommand = New System.Data.OleDb.OleDbCommand("SELECT ID, 所属窗体, 方案值, 方案名称 FROM 方案表 WHERE 所属窗体='过滤条件'", MyCon)

            ' OleDb binds "?" markers by position, so the parameters below must be added in SET
            ' order and then the ID.
            MyCommandfa.UpdateCommand = New System.Data.OleDb.OleDbCommand("UPDATE 方案表 SET 所属窗体 = ?, 方案值 = ?, 方案名称 = ? WHERE (ID = ?)", MyCon)


            Dim param3 As System.Data.OleDb.OleDbParameter = MyCommandfa.UpdateCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("所属窗体", System.Data.OleDb.OleDbType.VarWChar, 50, "所属窗体"))
            Dim param5 As System.Data.OleDb.OleDbParameter = MyCommandfa.UpdateCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("方案值", System.Data.OleDb.OleDbType.VarWChar, 0, "方案值"))
            Dim param6 As System.Data.OleDb.OleDbParameter = MyCommandfa.UpdateCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("方案名称", System.Data.OleDb.OleDbType.VarWChar, 100, "方案名称"))
            ' Reading the Original version makes the WHERE clause match the ID as it was loaded.
            Dim param7 As System.Data.OleDb.OleDbParameter = MyCommandfa.UpdateCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_ID", System.Data.OleDb.OleDbType.Integer, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))
            MyCommandfa.Fill(DS1.Tables("方案表"))
            ' Only the first returned row is used; if the query returns no rows, Rows(0) throws,
            ' the message box shows, and the lists stay empty.
            If Tfa.Rows(0).Item("方案名称") <> "" Then
                For Each strItem As String In Tfa.Rows(0).Item("方案名称").Split(New Char() {"|"c})
                    Planname.Items.Add(strItem)
                Next

                Dim i As Int16 = 0
                ' Value i is taken to belong to name i, since both columns are split on "|" in the
                ' same order.
                For Each strItem As String In Tfa.Rows(0).Item("方案值").Split(New Char() {"|"c})
                    MyPlan(i) = strItem
                    i = i + 1
                Next
            End If
            Me.cmbcontent.Items.Clear()
            ' cmbcontent is filled in MyflexData order, so later code uses its item index as the
            ' MyflexData row index.
            For i As Int16 = 0 To MyFlexitem - 1 Step 1
                Me.cmbcontent.Items.Add(MyflexData(i, 0))
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub Filldate()
        Try
            ' The grid is serialized into a slot only when the text exactly matches a listed
            ' preset name.
            If Planname.FindStringExact(Planname.Text) <> -1 Then
                MyPlan((Planname.FindStringExact(Planname.Text))) = ""
                Dim strtemp As String = ""
                ' strtemp accumulates across rows. For example, two rows a,b,c,d and e,f,g,h give
                ' "a,b,c,d;e,f,g,h;" before the last ";" is dropped.
                For i As Int16 = 1 To C1FlexGrid1.Rows.Count - 1 Step 1
                    For i1 As Int16 = 0 To C1FlexGrid1.Cols.Count - 1 Step 1
                        strtemp = strtemp & CType(C1FlexGrid1.Item(i, i1), String) & ","
                    Next
                    If (strtemp.Length) > 0 Then
                        ' Removes this row's trailing comma; the string is never empty here
                        ' because every column appended a comma.
                        strtemp = (strtemp.Remove(Len(strtemp) - 1, 1))
                    End If
                    strtemp = strtemp & ";"
                Next
                If strtemp.Length > 0 Then
                    MyPlan((Planname.FindStringExact(Planname.Text))) = (strtemp.Remove(Len(strtemp) - 1, 1))
                End If
            End If
            Tfa.Rows(0).Item("方案值") = ""
            Tfa.Rows(0).Item("方案名称") = ""
            ' Both columns are rebuilt from every listed name and its same-index slot. For
            ' example, names A and B give "A|B|", which is then trimmed to "A|B".
            For i As Int16 = 0 To Planname.Items.Count - 1 Step 1
                Tfa.Rows(0).Item("方案名称") = (Tfa.Rows(0).Item("方案名称") + Planname.Items.Item(i)) + "|"
                Tfa.Rows(0).Item("方案值") = (Tfa.Rows(0).Item("方案值") + MyPlan(i)) + "|"
            Next
            If CType(Tfa.Rows(0).Item("方案名称"), String).Length > 0 Then Tfa.Rows(0).Item("方案名称") = CType(Tfa.Rows(0).Item("方案名称"), String).Remove(Len(CType(Tfa.Rows(0).Item("方案名称"), String)) - 1, 1)
            If CType(Tfa.Rows(0).Item("方案值"), String).Length > 0 Then Tfa.Rows(0).Item("方案值") = CType(Tfa.Rows(0).Item("方案值"), String).Remove(Len(CType(Tfa.Rows(0).Item("方案值"), String)) - 1, 1)
            Me.Validate()
            DS1.Tables("方案表").EndInit()

            ' Sends the UPDATE for row 0, which the assignments above marked as modified.
            MyCommandfa.Update(DS1.Tables("方案表"))

            Exit Sub

        Catch ex As Exception
            ' The rethrow lets the calling button's handler show the error and skip its success
            ' message.
            Throw
        End Try
    End Sub

    Private Sub flexedit(ByVal a As Int16)
        Try
            ' All four columns are locked first so that only column a is editable afterwards.
            ' Column 3 keeps whatever editor it already has.
            For i As Int16 = 0 To 3 Step 1
                C1FlexGrid1.Cols(i).AllowEditing = False
            Next
            C1FlexGrid1.Cols(a).AllowEditing = True
            '' 根据选定的列和相应的值，设置编辑方式
            Select Case a
                Case 0
                    C1FlexGrid1.Cols(0).Editor = cmbrelation
                Case 1
                    C1FlexGrid1.Cols(1).Editor = cmbcontent
                Case 2
                    C1FlexGrid1.Cols(2).Editor = cmbcompare
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub C1FlexGrid1_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles C1FlexGrid1.AfterRowColChange
        frmmain.ChangeControlIme(sender.handle)
    End Sub

    Private Sub C1FlexGrid1_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1FlexGrid1.RowColChange
        Try
            ' And binds tighter than Or. The first row's joiner cell, which has no earlier
            ' condition to join, is locked, and so is any row coloured Beige.
            If C1FlexGrid1.ColSel = 0 And C1FlexGrid1.RowSel = 1 Or C1FlexGrid1.Rows.Item(C1FlexGrid1.RowSel).StyleNew.BackColor.ToArgb = System.Drawing.Color.Beige.ToArgb Then
                For i As Int16 = 0 To 3 Step 1
                    C1FlexGrid1.Cols(i).AllowEditing = False
                Next

            Else
                flexedit(C1FlexGrid1.ColSel)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub C1FlexGrid1_BeforeSelChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles C1FlexGrid1.BeforeSelChange
        Try

            ' Checks only the value column, and only once the field and comparison are filled.
            If C1FlexGrid1.ColSel = 3 And C1FlexGrid1.Item(C1FlexGrid1.RowSel, 1) <> "" And C1FlexGrid1.Item(C1FlexGrid1.RowSel, 2) <> "" Then
                ' If the field text is not in cmbcontent, the index is -1, the array access
                ' throws, and the message box shows.
                Dim strtype As String = MyflexData((cmbcontent.FindStringExact(CType(C1FlexGrid1.Item(C1FlexGrid1.RowSel, 1), String))), 1)
                If strtype = "System.DateTime" Then
                    ' This only warns; the selection still moves.
                    If Not IsDate(C1FlexGrid1.Item(C1FlexGrid1.RowSel, C1FlexGrid1.ColSel)) Then
                        MsgBox("请填入有效日期！", MsgBoxStyle.Exclamation)
                    End If
                ElseIf strtype = "System.Double" Then

                    If Not IsNumeric(C1FlexGrid1.Item(C1FlexGrid1.RowSel, C1FlexGrid1.ColSel)) Then
                        MsgBox("请填入数字！", MsgBoxStyle.Exclamation)
                    End If
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub btnallclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnallclear.Click
        Try

            ' Row 0 is left as is; content in rows 1 onward is cleared and the grid is cut to one
            ' blank condition row.
            C1FlexGrid1.Clear(C1.Win.C1FlexGrid.ClearFlags.Content, C1FlexGrid1.GetCellRange(1, 0, C1FlexGrid1.Rows.Count - 1, 3))
            C1FlexGrid1.Rows.Count = 2

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            sqlresult = ""
            For i As Int16 = 1 To C1FlexGrid1.Rows.Count - 1 Step 1
                For i1 As Int16 = 0 To 3 Step 1
                    ' Skips row 1 column 0, the first row's joiner.
                    If i + i1 > 1 Then
                        ' Any filled cell in a row whose value cell is empty stops the whole
                        ' build.
                        If (C1FlexGrid1.Item(i, 3) = "" Or IsDBNull(C1FlexGrid1.Item(i, 3))) And C1FlexGrid1.Item(i, i1) <> "" Then MsgBox("比较值不能为空！", MsgBoxStyle.Exclamation) : Exit Sub
                        Dim strsj As String
                        If C1FlexGrid1.Item(i, i1) <> "" Then
                            If i1 = 3 Then
                                If C1FlexGrid1.Item(i, 2) <> "包含" Then
                                    strsj = MyflexData((cmbcontent.FindStringExact(CType(C1FlexGrid1.Item(i, 1), String))), 1)
                                    If strsj = "System.DateTime" Then
                                        ' Dates are written as #…# literals in an invariant
                                        ' format, so the result does not depend on the user's
                                        ' culture.
                                        sqlresult = sqlresult + ("#" + CDate(C1FlexGrid1.Item(i, i1)).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) + "#")
                                    ElseIf strsj = "System.Double" Then
                                        ' The invariant culture keeps "." as the decimal point.
                                        sqlresult = sqlresult + CDbl(C1FlexGrid1.Item(i, i1)).ToString(System.Globalization.CultureInfo.InvariantCulture)
                                    Else
                                        ' Single quotes are doubled, so O'Neil becomes 'O''Neil'.
                                        sqlresult = sqlresult + ("'" + CStr(C1FlexGrid1.Item(i, i1)).Replace("'", "''") + "'")
                                    End If
                                Else
                                    ' For example, 包含 with value ab gives '%ab%', and the
                                    ' comparison cell before it has already become " like ".
                                    sqlresult = sqlresult + ("'%" + CStr(C1FlexGrid1.Item(i, i1)).Replace("'", "''") + "%'")
                                End If
                            Else
                                ' Joiner, field and comparison must match an item in their combo
                                ' lists, because they are inserted into the SQL unquoted.
                                If Not IsListedValue(i1, CType(C1FlexGrid1.Item(i, i1), String)) Then MsgBox("请从列表中选择条件！", MsgBoxStyle.Exclamation) : Exit Sub
                                ' The joiner and comparison words become SQL keywords here, cell by
                                ' cell, so that a field name or a quoted value keeps its own text.
                                sqlresult = sqlresult + If(i1 = 1, C1FlexGrid1.Item(i, i1), CStr(C1FlexGrid1.Item(i, i1)).Replace("包含", " like ").Replace("且", " and ").Replace("或", " or "))
                            End If
                        Else
                            ' An empty cell ends this row; any cells to its right are ignored.
                            Exit For
                        End If
                    End If
                Next
            Next
            ' The warning paths return before this line, so the dialog stays open and sqlresult
            ' keeps its partial text.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Function IsListedValue(ByVal col As Int16, ByVal value As String) As Boolean
        Select Case col
            Case 0
                Return cmbrelation.Items.Contains(value)
            Case 1
                Return cmbcontent.Items.Contains(value)
            Case 2
                Return cmbcompare.Items.Contains(value)
        End Select
        ' Column 3 and any other column are accepted here; values are checked elsewhere.
        Return True
    End Function

    Private Sub btnsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsave.Click
        Try
            ' "|" separates preset names in 方案名称.
            If Planname.Text.Contains("|") Then
                MsgBox("数据中不能包括以下字符,请修改！" + vbLf + "|", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' A new name is appended and selected, so Filldate finds it at the last index, the
            ' same index as its MyPlan slot.
            If Planname.FindStringExact(Planname.Text) = -1 And Planname.Text.Length > 0 Then Planname.Items.Add(Planname.Text) : Planname.SelectedIndex = Planname.Items.Count - 1
            Filldate()
            MsgBox("保存成功！", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub btndel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndel.Click
        Try
            If MsgBox("确定删除方案'" + Planname.Text + "'吗？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok And Planname.FindStringExact(Planname.Text) <> -1 Then
                MyPlan((Planname.FindStringExact(Planname.Text))) = ""
                ' Later slots shift down to stay in step with Planname. For example, deleting B
                ' from A,B,C leaves MyPlan as A,C,"".
                For k As Integer = Planname.FindStringExact(Planname.Text) To MyPlan.Length - 2
                    MyPlan(k) = MyPlan(k + 1)
                Next
                MyPlan(MyPlan.Length - 1) = ""
                Planname.Items.RemoveAt(Planname.FindStringExact(Planname.Text))
                ' Selecting index 0 loads that preset into the grid before Filldate saves the grid
                ' under that name. The clearing comes only after the save.
                If Planname.Items.Count > 0 Then Planname.SelectedIndex = 0
                Filldate()
                btnallclear_Click(sender, e)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub Planname_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Planname.SelectedIndexChanged
        Try

            ' An empty slot leaves the grid unchanged.
            If Planname.FindStringExact(Planname.Text) <> -1 AndAlso MyPlan((Planname.FindStringExact(Planname.Text))) <> "" Then
                Dim a, i As Int16
                a = 1
                ' Filling starts at grid row 1, and cells the preset does not cover keep their
                ' previous content.
                For Each strItem As String In MyPlan(Planname.FindStringExact(Planname.Text)).Split(";")
                    i = 0
                    For Each strvalue As String In strItem.Split(",")
                        C1FlexGrid1.Item(a, i) = strvalue
                        i += 1
                    Next
                    a += 1
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub Planname_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Planname.TextChanged
        Try
            ' Save and delete are enabled only while a name is typed.
            If Planname.Text.Length > 0 Then
                btnsave.Enabled = True
                btndel.Enabled = True
            Else
                btnsave.Enabled = False
                btndel.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    Private Sub C1FlexGrid1_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles C1FlexGrid1.KeyPressEdit
        Try
            ' These characters are the separators in the stored preset format, so the key is
            ' blocked.
            If e.KeyChar = "|" Or e.KeyChar = "," Or e.KeyChar = ";" Then
                e.Handled = True
                MsgBox("数据中不能包括以下字符,请修改！" + vbLf + "| , ;", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try
    End Sub
End Class
