' Lets the user pick which fields are shown and in what order, for one of two tables chosen by the
' form caption, which has the form "prefix-name". On load, a prefix of "资料表" reads that table's
' rows for the tab named after the dash; any other prefix reads 模板明细表 rows for the template named
' after the dash, and caption characters 2–3 pick the 查询 or 套打 column pair. Each row becomes a
' list item that is checked when its width is above zero. The up and down buttons reorder the
' items, and OK writes each item's index back as the row's position and its check state as the
' row's width. OK then saves through the same DataSet and adapter that Load filled, so it depends
' on Load having run first.
Imports System.Data.oledb
Imports YUTIANEXLib.YuTianExcel
Imports System.io
Public Class frmfieldset
    ''' <summary>
    ''' The connection comes from frmmain's shared field, and this form never creates its own.
    ''' </summary>
    Dim MyCon As OleDbConnection = frmmain.mycon
    Dim DS1 As New DataSet
    Dim MyCommand1 As New OleDbDataAdapter

    Private Sub frmfieldset_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim dt123 As New DataTable
            ' The caption must contain "-". Otherwise IndexOf returns -1, Substring(0, -1) throws,
            ' and the catch shows the message. For example, "资料表-基本" gives the prefix "资料表".
            If Me.Text.Substring(0, Me.Text.IndexOf("-")) = "资料表" Then
                dt123.TableName = "资料表"
                DS1.Tables.Add(dt123)
                MyCommand1.SelectCommand = New OleDbCommand("SELECT ID, 列名, 排序位置,所属选项卡, 属性, 字段宽度 FROM 资料表 WHERE (所属选项卡 = ?) ORDER BY 排序位置", MyCon)
                ' This takes the text after the first dash, with length Len - dashIndex - 1. For
                ' "资料表-基本", the dash is at 3 and Len is 6, so 2 characters are taken, giving "基本".
                MyCommand1.SelectCommand.Parameters.AddWithValue("所属选项卡", Me.Text.Substring(Me.Text.IndexOf("-") + 1, Len(Me.Text) - Me.Text.IndexOf("-") - 1))

                ' OleDb binds "?" parameters by position, so the adds below must follow the SET
                ' order, with the ID parameter last.
                MyCommand1.UpdateCommand = New OleDbCommand("UPDATE 资料表 SET 列名 = ?, 排序位置 = ?, 所属选项卡 = ?, 属性 = ?, 字段宽度 = ? WHERE (ID = ?)", MyCon)
                MyCommand1.UpdateCommand.Parameters.Add(New OleDbParameter("列名", OleDbType.VarWChar, 50, "列名"))
                MyCommand1.UpdateCommand.Parameters.Add(New OleDbParameter("排序位置", OleDbType.Integer, 0, "排序位置"))
                MyCommand1.UpdateCommand.Parameters.Add(New OleDbParameter("所属选项卡", OleDbType.VarWChar, 50, "所属选项卡"))
                MyCommand1.UpdateCommand.Parameters.Add(New OleDbParameter("属性", OleDbType.VarWChar, 50, "属性"))
                MyCommand1.UpdateCommand.Parameters.Add(New OleDbParameter("字段宽度", OleDbType.Integer, 0, "字段宽度"))
                ' Reads the row's Original version of ID, so the WHERE clause finds the row as it
                ' was loaded.
                MyCommand1.UpdateCommand.Parameters.Add(New OleDbParameter("Original_ID", OleDbType.Integer, 0, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", DataRowVersion.Original, Nothing))
                MyCommand1.Fill(DS1.Tables("资料表"))
                Dim i As Int16
                For i = 0 To DS1.Tables("资料表").Rows.Count - 1
                    ' A width above zero means the field is shown, so its item starts checked. The
                    ' same rule is applied in reverse when OK is clicked.
                    If DS1.Tables("资料表").Rows(i)("字段宽度") > 0 Then
                        CheckedListBox1.Items.Add(DS1.Tables("资料表").Rows(i)("列名"), True)
                    Else
                        CheckedListBox1.Items.Add(DS1.Tables("资料表").Rows(i)("列名"), False)
                    End If
                Next
            Else
                dt123.TableName = "模板明细表"
                DS1.Tables.Add(dt123)
                ' Characters 2–3 of the caption also build column names such as "套打表列宽" and
                ' "套打表位置". Only the 查询 and 套打 columns are selected, so those are the only values
                ' that resolve.
                If Me.Text.Substring(2, 2) = "套打" Then
                    MyCommand1.SelectCommand = _
                        New OleDbCommand("SELECT 查询表列宽, 查询表位置, 控件名称, 模板明细ID, 票据模板名称, 套打表列宽,  套打表位置 FROM 模板明细表 WHERE 票据模板名称 = ? ORDER BY 套打表位置 ", MyCon)
                Else
                    MyCommand1.SelectCommand = _
                        New OleDbCommand("SELECT 查询表列宽, 查询表位置, 控件名称, 模板明细ID, 票据模板名称, 套打表列宽,  套打表位置 FROM 模板明细表 WHERE 票据模板名称 = ? ORDER BY 查询表位置 ", MyCon)
                End If
                MyCommand1.SelectCommand.Parameters.AddWithValue("票据模板名称", Me.Text.Substring(Me.Text.IndexOf("-") + 1, Len(Me.Text) - Me.Text.IndexOf("-") - 1))
                ' The builder derives the UPDATE command from this SELECT, replacing the
                ' handwritten one in the other branch. OK's Update call relies on it.
                Dim mycb As OleDbCommandBuilder = New OleDbCommandBuilder(MyCommand1)
                MyCommand1.Fill(DS1.Tables("模板明细表"))
                Dim i As Int16
                For i = 0 To DS1.Tables("模板明细表").Rows.Count - 1
                    If DS1.Tables("模板明细表").Rows(i)(Me.Text.Substring(2, 2) & "表列宽") > 0 Then
                        CheckedListBox1.Items.Add(DS1.Tables("模板明细表").Rows(i)("控件名称"), True)
                    Else
                        CheckedListBox1.Items.Add(DS1.Tables("模板明细表").Rows(i)("控件名称"), False)
                    End If
                Next

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub btnup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnup.Click
        Try
            ' If nothing is selected, SelectedIndex is -1. The calls below then throw, and the
            ' catch reports it.
            Dim li1 As Int16 = CheckedListBox1.SelectedIndex
            ' For s=3: the copy goes to 2, the original (now at 4) is removed, and the copy gets its
            ' check state.
            Dim ck As Boolean = CheckedListBox1.GetItemChecked(li1)
            CheckedListBox1.Items.Insert(li1 - 1, CheckedListBox1.Items(li1))
            CheckedListBox1.Items.RemoveAt(li1 + 1)
            CheckedListBox1.SetItemChecked(li1 - 1, ck)
            ' Setting SelectedIndex raises SelectedIndexChanged, which refreshes which move
            ' buttons are enabled.
            CheckedListBox1.SelectedIndex = li1 - 1
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Private Sub btndown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndown.Click
        Try
            Dim li1 As Int16 = CheckedListBox1.SelectedIndex

            ' For s=1: the copy goes to 3, the original at 1 is removed, and the copy ends at 2 with
            ' its check state.
            Dim ck As Boolean = CheckedListBox1.GetItemChecked(li1)
            ' The copy goes at li1 + 2 so that it lands after the next item. Removing the original
            ' then shifts it back to li1 + 1.
            CheckedListBox1.Items.Insert(li1 + 2, CheckedListBox1.Items(li1))
            CheckedListBox1.Items.RemoveAt(li1)
            CheckedListBox1.SetItemChecked(li1 + 1, ck)
            CheckedListBox1.SelectedIndex = li1 + 1
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckedListBox1.SelectedIndexChanged
        Try


            ' With fewer than two items nothing can move, so both buttons are disabled. With two
            ' or more, index 0 and the last index are different cases.
            If CheckedListBox1.Items.Count > 1 Then
                Select Case CheckedListBox1.SelectedIndex
                    Case 0
                        Me.btnup.Enabled = False
                        Me.btndown.Enabled = True
                    Case CheckedListBox1.Items.Count - 1
                        Me.btnup.Enabled = True
                        Me.btndown.Enabled = False
                    Case Else
                        Me.btnup.Enabled = True
                        Me.btndown.Enabled = True
                End Select
            Else
                Me.btnup.Enabled = False
                Me.btndown.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' btnok has DialogResult OK; after an error message the result is reset, so the caller does
    ''' not get OK.
    ''' </summary>
    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            If Me.Text.Substring(0, Me.Text.IndexOf("-")) = "资料表" Then
                Dim i As Int16, j As Int16
                ' Rows are matched to list items by display text, and a row's position becomes the
                ' index of its matching item. If two items share a name, the later one's index and
                ' check state win.
                For i = 0 To DS1.Tables("资料表").Rows.Count - 1
                    For j = 0 To Me.CheckedListBox1.Items.Count - 1
                        If DS1.Tables("资料表").Rows(i)("列名") = Me.CheckedListBox1.GetItemText(Me.CheckedListBox1.Items(j)) Then
                            DS1.Tables("资料表").Rows(i)("排序位置") = j
                            If Me.CheckedListBox1.GetItemChecked(j) Then
                                ' A newly checked field with width 0 gets 50, while a checked
                                ' field keeps any width it already has above zero. Unchecking sets
                                ' the width to 0, which Load reads as hidden.
                                If DS1.Tables("资料表").Rows(i)("字段宽度") = 0 Then
                                    DS1.Tables("资料表").Rows(i)("字段宽度") = 50
                                End If
                            Else

                                DS1.Tables("资料表").Rows(i)("字段宽度") = 0
                            End If
                        End If
                    Next
                Next
                ' Only rows changed above are sent, each through the handwritten UpdateCommand.
                MyCommand1.Update(Me.DS1.Tables("资料表"))
            Else
                Dim i As Int16, j As Int16
                For i = 0 To DS1.Tables("模板明细表").Rows.Count - 1
                    For j = 0 To Me.CheckedListBox1.Items.Count - 1
                        If DS1.Tables("模板明细表").Rows(i)("控件名称") = Me.CheckedListBox1.GetItemText(Me.CheckedListBox1.Items(j)) Then
                            ' The caption characters choose which position column receives the
                            ' list index, matching the ORDER BY used on load.
                            DS1.Tables("模板明细表").Rows(i)(Me.Text.Substring(2, 2) & "表位置") = j
                            If Me.CheckedListBox1.GetItemChecked(j) Then
                                If DS1.Tables("模板明细表").Rows(i)(Me.Text.Substring(2, 2) & "表列宽") = 0 Then
                                    DS1.Tables("模板明细表").Rows(i)(Me.Text.Substring(2, 2) & "表列宽") = 50
                                End If
                            Else
                                DS1.Tables("模板明细表").Rows(i)(Me.Text.Substring(2, 2) & "表列宽") = 0
                            End If
                        End If
                    Next
                Next
                Me.Validate()
                DS1.Tables("模板明细表").EndInit()
                ' Changed rows are saved through the command built by the OleDbCommandBuilder in
                ' Load.
                MyCommand1.Update(Me.DS1.Tables("模板明细表"))
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            Me.DialogResult = Windows.Forms.DialogResult.None
        End Try

    End Sub

End Class
