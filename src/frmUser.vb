' Lists the login accounts of 系统登录表 in a tree and lets the user add, rename, delete them or set
' their rights. Loadtree fills a fresh DataTable with ID and name and adds one node per row in row
' order, so a node's index is its row's index, which deletion depends on. Add and modify open
' frmadduser and reload the tree only when it returns OK. Selecting a node enables modify and
' delete except for the 系统管理员 account.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Public Class frmUser
    ''' <summary>
    ''' Borrows frmmain's connection, so every command here runs on it.
    ''' </summary>
    Dim mycon As OleDbConnection = frmmain.mycon
    Dim DS1 As New DataSet
    Dim TUser As DataTable
    Dim MyCommand1 As New OleDbDataAdapter
    Private Sub Loadtree()
        Try
            TUser = New DataTable
            ' Clearing the set first lets each reload add a table under the same name without a
            ' duplicate-name error.
            DS1.Tables.Clear()
            TUser.TableName = "系统登录表"
            DS1.Tables.Add(TUser)
            MyCommand1.SelectCommand = New OleDbCommand("SELECT ID, 用户名称 FROM 系统登录表 ", mycon)
            MyCommand1.DeleteCommand = New OleDbCommand("DELETE FROM 系统登录表 WHERE (ID = ?)", mycon)
            ' Binding the parameter to the Original version of ID lets a row already marked
            ' deleted still supply its key to the DELETE.
            MyCommand1.DeleteCommand.Parameters.Add(New OleDbParameter("Original_ID", OleDbType.Integer, 0, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", DataRowVersion.Original, Nothing))
            MyCommand1.Fill(DS1.Tables("系统登录表"))
            TreeView1.Nodes.Clear()
            Dim I As Short
            ' Nodes are added in row order, keeping node index equal to row index.
            For I = 0 To TUser.Rows.Count - 1
                TreeView1.Nodes.Add(TUser.Rows(I)("用户名称"))
            Next
            ' With no rows Item(0) throws, which is caught and shown; otherwise this raises
            ' AfterSelect and sets the buttons.
            TreeView1.SelectedNode = TreeView1.Nodes.Item(0)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub frmUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Loadtree()
    End Sub
    Private Sub btnadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnadd.Click

        Dim MyDialog As frmadduser
        Try
            MyDialog = New frmadduser
            MyDialog.Text = "新增用户"
            MyDialog.lblusername.Text = "用户名称："
            If MyDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Call Loadtree()
            End If
            MyDialog.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btndel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndel.Click
        Try
            ' With no node selected, reading SelectedNode.Text throws and lands in the message
            ' box.
            If MsgBox("确定删除'" & TreeView1.SelectedNode.Text & "'吗？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok Then
                ' Delete only marks the row; Update then sends the DELETE with its original ID.
                TUser.Rows(TreeView1.SelectedNode.Index).Delete()
                Me.Validate()
                DS1.Tables("系统登录表").EndInit()
                MyCommand1.Update(DS1.Tables("系统登录表"))
                ' The node is removed only after Update returns, so a failed delete leaves it in
                ' the tree.
                TreeView1.SelectedNode.Remove()
            End If
            ' Both buttons stay off, confirmed or cancelled, until another node is selected.
            btnmodify.Enabled = False
            btndel.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Try
            ''系统管理员账号不允许更改和删除
            btnmodify.Enabled = True
            btndel.Enabled = True
            If TreeView1.SelectedNode.Text = "系统管理员" Then
                btndel.Enabled = False
                btnmodify.Enabled = False
            Else
                btndel.Enabled = True
                btnmodify.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnmodify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnmodify.Click

        Dim MyDialog As frmadduser
        Try
            btnmodify.Enabled = False
            btndel.Enabled = False
            MyDialog = New frmadduser
            MyDialog.Text = "修改用户-" & TreeView1.SelectedNode.Text
            MyDialog.lblusername.Text = "用户名称："
            ' Modify mode differs from add only in its title and the two locked password boxes.
            MyDialog.Txtnewpsw.Enabled = False
            MyDialog.Txtconfirmpsw.Enabled = False
            If MyDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Call Loadtree()
            End If
            MyDialog.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnlimit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnlimit.Click
        Dim MyDialog As frmlimit
        Try
            MyDialog = New frmlimit
            MyDialog.Text = "权限设置—" & TreeView1.SelectedNode.Text
            ' The result is ignored and the tree is not reloaded, as rights do not change the
            ' names shown.
            MyDialog.ShowDialog()
            MyDialog.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
