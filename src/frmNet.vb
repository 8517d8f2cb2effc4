' Sets whether this machine works in server or client mode and keeps the choice as one line in a
' settings file under the current directory, written as a mode letter, a semicolon and an address.
' Load reads the file to preselect client mode, the radio and text handlers switch the address
' controls and enable OK, and the OK handler checks the choice and rewrites the file.
Imports System.io

Public Class frmNet

    Private Sub frmNet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LblIP.Text = AxWinsock1.LocalIP
            Dim str As String
            Dim strr As String
            Dim sr As StreamReader
            ' A missing or empty file makes the read or Substring throw; the Catch shows the
            ' message and the form keeps its default mode.
            sr = New StreamReader(Directory.GetCurrentDirectory & "\网络锁服务程序\网络设置.txt")
            str = sr.ReadLine
            sr.Close()
            If str.Substring(0, 1) = "c" Then
                ' This fires Myclient_CheckedChanged, which disables OK while the box is empty;
                ' setting the text afterwards lets TextChanged enable it again.
                Myclient.Checked = True
                LblserverIP.Visible = True
                TxtserverIP.Visible = True
                LblIP.Visible = False
                strr = str.Substring(2, Len(str) - 2)
                TxtserverIP.Text = strr
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Myclient_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Myclient.CheckedChanged
        Try
            LblserverIP.Visible = True
            TxtserverIP.Visible = True
            LblIP.Visible = False
            ' Client mode needs a server address before OK can be pressed.
            btnok.Enabled = TxtserverIP.Text.Length > 0
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Myserver_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Myserver.CheckedChanged
        Try
            LblserverIP.Visible = False
            TxtserverIP.Visible = False
            LblIP.Visible = True
            btnok.Enabled = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            Dim sr As StreamReader
            sr = New StreamReader(Directory.GetCurrentDirectory & "\网络锁服务程序\网络设置.txt")
            Dim str As String
            str = sr.ReadLine
            sr.Close()
            Dim strr As String
            strr = ""
            If Myserver.Checked = True Then
                ' The user is asked only when the local address differs from the saved one;
                ' declining leaves strr empty, so the file is left as it is.
                If LblIP.Text <> str.Substring(2, Len(str) - 2) Then
                    If MsgBox("是否重新设置服务端IP地址？", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then
                        strr = "s" & ";" & LblIP.Text
                    End If
                End If
            Else
                ' A failed ping exits before saving and before DialogResult is set, so the dialog
                ' stays open.
                If My.Computer.Network.Ping(TxtserverIP.Text) = False Then
                    MsgBox("检测不到服务端IP！")
                    Exit Sub
                Else
                    MsgBox("检测服务端IP成功！")
                End If
                strr = "c" & ";" & TxtserverIP.Text
            End If
            If strr <> "" Then
                ' False overwrites the file, so it keeps the single line that Load reads.
                Dim sww As New StreamWriter(Directory.GetCurrentDirectory & "\网络锁服务程序\网络设置.txt", False)
                sww.WriteLine(strr)
                sww.Close()
            End If
            ' Also reached in server mode when nothing was saved.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TxtserverIP_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtserverIP.TextChanged
        Try
            If TxtserverIP.Text.Length > 0 Then
                btnok.Enabled = True
            Else
                btnok.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
