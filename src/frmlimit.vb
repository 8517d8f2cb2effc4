Imports System.Data.OleDb

''' <summary>
''' Rights of the user named in the caption after "权限设置—". Each check box's Text is its 系统登录表 column.
''' </summary>
Public Class frmlimit
    ''' <summary>
    ''' Read from frmmain.mycon once, when the form is constructed, so a later login that replaces
    ''' frmmain.mycon does not change the connection this form uses.
    ''' </summary>
    Dim MyCon As OleDbConnection = frmmain.mycon

    ''' <summary>
    ''' OLE DB binds the "?" markers in btnok_Click by position, so this array must list the boxes
    ''' in the same order as the SET columns. Load reads each value by the box's Text, so order does
    ''' not matter there.
    ''' </summary>
    Private Function Boxes() As CheckBox()
        Return New CheckBox() {CheckBox1, CheckBox2, CheckBox3, CheckBox4, CheckBox5, CheckBox6}
    End Function

    Private Sub frmlimit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim Tuser As New DataTable
            Dim MyCommand1 As New OleDbDataAdapter
            MyCommand1.SelectCommand = New OleDbCommand("SELECT 票据登记, 票据查询, 票据设计, 批量套打, 公式编辑, 资料维护 FROM 系统登录表 WHERE 用户名称=?", MyCon)
            ' Substring(5) drops the five-character prefix "权限设置—". A shorter caption throws, and
            ' the catch reports it.
            MyCommand1.SelectCommand.Parameters.AddWithValue("用户名称", Me.Text.Substring(5))
            MyCommand1.Fill(Tuser)
            For Each c As CheckBox In Boxes()
                ' If no row matches the user, Rows(0) throws and the message box shows it. A null
                ' column leaves its box unchecked.
                c.Checked = Not IsDBNull(Tuser.Rows(0)(c.Text)) AndAlso CBool(Tuser.Rows(0)(c.Text))
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            Dim mycmd As New OleDbCommand("UPDATE 系统登录表 SET 票据登记=?, 票据查询=?, 票据设计=?, 批量套打=?, 公式编辑=?, 资料维护=? WHERE 用户名称=?", MyCon)
            For Each c As CheckBox In Boxes()
                mycmd.Parameters.AddWithValue(c.Text, c.Checked)
            Next
            mycmd.Parameters.AddWithValue("用户名称", Me.Text.Substring(5))
            ' The Finally closes the connection even when ExecuteNonQuery throws. The outer catch
            ' then reports the error, and DialogResult stays unset.
            MyCon.Open()
            Try
                mycmd.ExecuteNonQuery()
            Finally
                MyCon.Close()
            End Try
            MsgBox("权限设置成功！", MsgBoxStyle.Information)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
