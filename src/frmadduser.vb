Imports System.Data.OleDb
Public Class frmadduser
    Dim mycon As OleDbConnection = frmmain.mycon
    Dim DS1 As New DataSet
    Dim TUser As DataTable
    Dim MyCommand1 As OleDbDataAdapter = New OleDbDataAdapter

    Private Sub frmadduser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TUser = New DataTable
            DS1.Tables.Clear()
            TUser.TableName = "系统登录表"
            DS1.Tables.Add(TUser)
            ' The form runs in one of three modes, chosen by the caption text and the window
            ' title. Add mode loads every login row so the click handler can check for duplicate
            ' names. Rename and password modes load only the row whose name is the title minus its
            ' first five characters. A title shorter than five characters makes Substring throw,
            ' and the Catch shows the message.
            If lblusername.Text = "用户名称：" And Me.Text = "新增用户" Then
                MyCommand1.SelectCommand = New OleDbCommand("SELECT ID, 用户名称,用户密码 FROM 系统登录表 ", mycon)
            Else
                MyCommand1.SelectCommand = New OleDbCommand("SELECT ID, 用户名称,用户密码 FROM 系统登录表 where 用户名称=?", mycon)
                MyCommand1.SelectCommand.Parameters.AddWithValue("用户名称", Me.Text.Substring(5, Len(Me.Text) - 5))
            End If
            MyCommand1.InsertCommand = New OleDbCommand("INSERT INTO 系统登录表(用户密码, 用户名称) VALUES (?, ?)", mycon)
            MyCommand1.InsertCommand.Parameters.Add(New OleDbParameter("用户密码", OleDbType.VarWChar, 50, "用户密码"))
            MyCommand1.InsertCommand.Parameters.Add(New OleDbParameter("用户名称", OleDbType.VarWChar, 50, "用户名称"))
            MyCommand1.UpdateCommand = New OleDbCommand("UPDATE 系统登录表 SET 用户密码 = ?, 用户名称 = ? WHERE (ID = ?)", mycon)
            MyCommand1.UpdateCommand.Parameters.Add(New OleDbParameter("用户密码", OleDbType.VarWChar, 50, "用户密码"))
            MyCommand1.UpdateCommand.Parameters.Add(New OleDbParameter("用户名称", OleDbType.VarWChar, 50, "用户名称"))
            ' Binding Original_ID to the ID column's Original version makes the UPDATE find the
            ' row by the ID it was loaded with. This holds even after the row's fields are edited.
            MyCommand1.UpdateCommand.Parameters.Add(New OleDbParameter("Original_ID", OleDbType.[Integer], 0, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", DataRowVersion.Original, Nothing))
            ' Fill and the later Update calls go through the connection shared with frmmain; this
            ' form never opens or closes it itself.
            MyCommand1.Fill(DS1.Tables("系统登录表"))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Every path first requires the new and confirm boxes to match. A failed check shows a message
    ''' and leaves the form open; success writes through MyCommand1.Update.
    ''' </summary>
    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            Dim i, j As Int16
            Dim k As Boolean
            Dim dr As DataRow
            If Txtnewpsw.Text = Txtconfirmpsw.Text Then
                If lblusername.Text = "用户名称：" Then
                    k = False
                    For i = 0 To TUser.Rows.Count - 1
                        ' In add mode the duplicate check scans the loaded rows, which in that
                        ' mode are all users. The comparison follows the default Option Compare
                        ' setting.
                        If Me.Text = "新增用户" AndAlso Txtname.Text = TUser.Rows(i).Item("用户名称") Then
                            MsgBox("用户'" & Txtname.Text & "'已经存在！", MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If
                    Next
                    If Me.Text <> "新增用户" Then
                        Dim chk As New DataTable
                        ' In rename mode only one row is loaded, so duplicates are checked against
                        ' the database, excluding this user's own ID. If no row was loaded,
                        ' Rows(0) throws and the Catch handles it.
                        Dim chkcmd As New OleDbDataAdapter("SELECT ID FROM 系统登录表 WHERE 用户名称=? AND ID<>?", mycon)
                        chkcmd.SelectCommand.Parameters.AddWithValue("用户名称", Txtname.Text)
                        chkcmd.SelectCommand.Parameters.AddWithValue("ID", TUser.Rows(0).Item("ID"))
                        chkcmd.Fill(chk)
                        If chk.Rows.Count > 0 Then
                            MsgBox("用户'" & Txtname.Text & "'已经存在！", MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If
                    End If
                    ' The empty-name check runs only after both duplicate checks have passed.
                    If Txtname.Text = "" Then
                        MsgBox("用户名不能为空！", MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                    ' The new row is added in the Added state, so Update sends it through
                    ' InsertCommand; ID is left for the database to assign.
                    If Me.Text = "新增用户" Then
                        dr = TUser.NewRow
                        dr("用户名称") = Txtname.Text
                        dr("用户密码") = Txtnewpsw.Text
                        TUser.Rows.Add(dr)
                        Me.Validate()
                        DS1.Tables("系统登录表").EndInit()
                        MyCommand1.Update(DS1.Tables("系统登录表"))
                        MsgBox("新增用户成功！", MsgBoxStyle.Information)
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    Else
                        For j = 0 To TUser.Rows.Count - 1
                            ' Rows are matched on the old name taken from the title. Only the name
                            ' is changed here, and the password entered is not written.
                            If TUser.Rows(j).Item("用户名称") = Me.Text.Substring(5, Len(Me.Text) - 5) Then
                                TUser.Rows(j).Item("用户名称") = Txtname.Text
                                Me.Validate()
                                DS1.Tables("系统登录表").EndInit()
                                MyCommand1.Update(DS1.Tables("系统登录表"))
                                MsgBox("修改用户成功！", MsgBoxStyle.Information)
                                Me.DialogResult = Windows.Forms.DialogResult.OK
                                Me.Close()
                            End If
                        Next
                    End If
                Else
                    ' In password mode the Txtname box is compared with the stored password of the
                    ' single loaded row. On a match that row's password is replaced.
                    If Txtname.Text = TUser.Rows(0).Item("用户密码") Then
                        TUser.Rows(0).Item("用户密码") = Txtnewpsw.Text
                        Me.Validate()
                        DS1.Tables("系统登录表").EndInit()
                        MyCommand1.Update(DS1.Tables("系统登录表"))
                        MsgBox("修改密码成功！", MsgBoxStyle.Information)
                        Me.Close()
                    Else
                        MsgBox("旧密码错误！", MsgBoxStyle.Exclamation)
                    End If
                End If
            Else
                MsgBox("新密码与确认密码不符！", MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            ' RejectChanges drops any added or edited rows left after a failed Update, so a later
            ' Update will not send them again.
            TUser.RejectChanges()
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Txtnewpsw_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txtnewpsw.TextChanged
        Try
            Dim i As Int16
            Dim j As Integer
            Dim lv As Integer = 0
            ' The strength level is the highest character class seen: digit 1, ASCII letter 2,
            ' anything else 3. For example, "abc12" reaches 2 and lights only M yellow, while
            ' "ab!12" reaches 3 and lights H. Text shorter than five characters always lights L
            ' red.
            If Len(Txtnewpsw.Text) >= 5 Then
                For i = 0 To Len(Txtnewpsw.Text) - 1
                    j = Asc(Txtnewpsw.Text.Substring(i, 1))
                    If j >= 48 And j <= 57 Then
                        lv = Math.Max(lv, 1)
                    ElseIf (j >= 65 And j <= 90) Or (j >= 97 And j <= 122) Then
                        lv = Math.Max(lv, 2)
                    Else
                        lv = Math.Max(lv, 3)
                    End If
                Next
                L.BackColor = If(lv = 1, Color.Red, Color.Transparent)
                M.BackColor = If(lv = 2, Color.Yellow, Color.Transparent)
                H.BackColor = If(lv = 3, Color.Green, Color.Transparent)
            Else
                L.BackColor = Color.Red
                M.BackColor = Color.Transparent
                H.BackColor = Color.Transparent
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
