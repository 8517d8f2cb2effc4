' Saves the values of the note's field controls to a pipe-separated .DIS file and reads such a
' file back into the form. Export walks the Tmbmx rows in order and reads BackPanel.Controls at
' the same index, so row order and control order must match. Import splits the file on '|' and
' passes each non-empty field, with its position, to Recontrol, so a file round-trips only while
' the template's field order is unchanged.
Imports System.Drawing.Printing
Imports C1.C1Excel
Imports System.io
Imports System.Math
Imports AlreRel.DotNetCommunication
Imports System.Net.Sockets
Imports Mabry.Windows.Forms.Barcode
Imports AlreRel
Imports AlreRel.DotNetDBAccess
Partial Public Class frmnote
    Inherits System.Windows.Forms.Form

    Private Sub 导出票据数据ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导出票据数据ToolStripMenuItem1.Click
        Try
            ' '|' separates the fields in the file, so any control text containing it would shift
            ' every later field on import; the export is refused instead.
            For i As Short = 0 To BackPanel.Controls.Count - 1
                If BackPanel.Controls(i).Text.IndexOf("|") >= 0 Then
                    MsgBox("数据中不能包括'|'字符,请修改！", MsgBoxStyle.Information)
                    Exit Sub
                End If
            Next
            Dim saveDialog As New SaveFileDialog
            saveDialog.DefaultExt = "DIS"
            ' The suggested name is the form caption followed by today's short date in brackets.
            saveDialog.FileName = Me.Text & "(" & Today.ToShortDateString & ")"
            saveDialog.Filter = "数据文件(*.DIS)|*.DIS" '获取或设置当前文件名筛选器字符串，该字符串决定对话框的"另存为文件类型"或"文件类型"框中出现的选择内容 
            saveDialog.RestoreDirectory = True '设置保存对话框关闭前是否还原当前目录
            saveDialog.Title = "导出票据数据"

            If saveDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Using myfile As New System.IO.StreamWriter(saveDialog.FileName)
                Dim tmpstr As String = ("")
                ' Row i of Tmbmx gives the field type, and the control at the same index in
                ' BackPanel supplies its value; the cast fails if the two lists are out of step.
                For i As Short = 0 To Tmbmx.Rows.Count - 1
                    Select Case Tmbmx.Rows(i).Item("M控件类型")
                        Case "编辑框"
                            Dim txt As Mytextbox = CType(BackPanel.Controls(i), Mytextbox)
                            tmpstr += txt.Value + "|"
                        Case "标签"
                            Dim label As Mylabel = CType(BackPanel.Controls(i), Mylabel)
                            tmpstr += label.Value + "|"
                        Case "日期"
                            Dim dateCtrl As Mydate = CType(BackPanel.Controls(i), Mydate)
                            tmpstr += dateCtrl.Value & "|"
                        Case "金额明细"
                            Dim moneyCtrl As Mymoney = CType(BackPanel.Controls(i), Mymoney)
                            tmpstr += moneyCtrl.value & "|"
                        Case "间隔框"
                            Dim spaceCtrl As Myspace = CType(BackPanel.Controls(i), Myspace)
                            tmpstr += spaceCtrl.Value & "|"
                        Case "检查框"
                            Dim mycheck As Mycheckbox = CType(BackPanel.Controls(i), Mycheckbox)
                            ' A Boolean joined to a string is written as "True" or "False".
                            tmpstr += mycheck.Checked & "|"
                        Case "下拉框"
                            Dim comboCtrl As Mycombo = CType(BackPanel.Controls(i), Mycombo)
                            tmpstr += comboCtrl.C1Combo1.Text & "|"
                        Case "条形码"
                            Dim barcodeCtrl As Mybarcode = CType(BackPanel.Controls(i), Mybarcode)
                            tmpstr += barcodeCtrl.Value & "|"
                        Case "图片"
                            ' Pictures have no text value, so they write an empty field; this
                            ' keeps the later fields at their positions.
                            tmpstr += "|"
                    End Select
                Next
                ' Every field was followed by '|', so the last character is dropped; for example,
                ' "a|b|" is written as "a|b".
                myfile.Write(tmpstr.Substring(0, Len(tmpstr) - 1))
                End Using
                MsgBox("导出" & saveDialog.FileName & "成功！", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 导入票据数据ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 导入票据数据ToolStripMenuItem1.Click
        Try

            Dim s As New OpenFileDialog
            s.DefaultExt = "DIS"
            s.Filter = "数据文件(*.DIS)|*.DIS" '获取或设置当前文件名筛选器字符串，该字符串决定对话框的"另存为文件类型"或"文件类型"框中出现的选择内容 
            s.RestoreDirectory = True '设置对话框关闭前是否还原当前目录
            s.Title = "导出票据数据"
            If s.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim myfile As New System.IO.StreamReader(s.FileName)
                Dim tmpstr As String = myfile.ReadToEnd
                myfile.Close()
                Dim vr As Short = 0
                ' An empty field is not passed on, but vr still advances, so positions match the
                ' export; for example, "a||c" calls Recontrol(0,"a") and Recontrol(2,"c").
                For Each str As String In tmpstr.Split("|")
                    If str <> "" Then
                        Recontrol(vr, str)
                    End If
                    vr += 1
                Next
                MsgBox("导入" & s.FileName & "成功！", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            ' Any failure in reading or applying the file is shown as a message, and the fields
            ' set before it keep their new values.
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
