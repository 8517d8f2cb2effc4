' Recomputes the print-layout columns of selected template controls from their on-screen layout
' columns, scaling by the ratio between the template's background image size and its page size.
' The click handler reads the semicolon-separated names in Mycontrol, finds each matching row in
' Tmbmx.DataTable, and overwrites its P columns from its M, MT and MC columns using the first row
' of Tpjmb for page size and orientation. Two smaller handlers enable the format menu when the
' status text contains a semicolon and close the form.
Imports System.Net.Sockets
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports C1.Win.C1FlexGrid
Imports System.Data.SqlClient
Partial Public Class frmnotesetup
    Inherits System.Windows.Forms.Form

#Region "打印控件"
   
    ''' <summary>
    ''' Runs only after the user confirms. Only the background image's pixel size is used, so the
    ''' image is loaded once, shared by every selected control, and disposed in Finally even on
    ''' failure, which also releases the file Image.FromFile holds open. On success haschange is set
    ''' to True; if an exception occurs partway, rows already rewritten keep their new values and
    ''' haschange is not set.
    ''' </summary>
    Private Sub 智能打印定位ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 智能打印定位ToolStripMenuItem1.Click
        Dim oSourceImage As Image = Nothing
        Try
            Dim aa As Short
            Dim a As String
            ' Mycontrol is shown and split as a semicolon-separated list of control names.
            If MsgBox("是否重新打印定位控件'" & Mycontrol & "'？", MsgBoxStyle.Information + vbYesNo) = MsgBoxResult.Yes Then
                ' Only the first row of Tpjmb is read, for the background path, orientation flag
                ' and page dimensions.
                oSourceImage = Image.FromFile(Tpjmb.Rows(0).Item("背景图片"))
                ' A name with no matching row is skipped silently, and the success message still
                ' appears.
                For Each a In Mycontrol.Split(";")
                    For aa = 0 To Tmbmx.DataTable.Rows.Count - 1
                        If Tmbmx.DataTable.Rows(aa).Item("控件名称") = a Then
                            ' The print font is copied unchanged from the on-screen font; only
                            ' geometry is scaled.
                            Tmbmx.DataTable.Rows(aa).Item("P字体") = Tmbmx.DataTable.Rows(aa).Item("M字体")
                            ' When 横向 is True, widths and left offsets divide by image width over
                            ' 页宽, and heights and top offsets by image height over 页高. The Else
                            ' branch pairs image width with 页高 and image height with 页宽.
                            If Tpjmb.Rows(0).Item("横向") = True Then
                                ' Each value is divided by pixels-per-page-unit. Example: image
                                ' width 2000 and 页宽 200 give a ratio of 10, so M宽度 350 becomes
                                ' 35.00. Format with "#####.00" stores a two-decimal string.
                                Tmbmx.DataTable.Rows(aa).Item("P宽度") = Format((Tmbmx.DataTable.Rows(aa).Item("M宽度")) / (oSourceImage.Width / Tpjmb.Rows(0).Item("页宽")), "#####.00")
                                Tmbmx.DataTable.Rows(aa).Item("P高度") = Format((Tmbmx.DataTable.Rows(aa).Item("M高度")) / (oSourceImage.Height / Tpjmb.Rows(0).Item("页高")), "#####.00")
                                Tmbmx.DataTable.Rows(aa).Item("P顶边距") = Format((Tmbmx.DataTable.Rows(aa).Item("M顶边距")) / (oSourceImage.Height / Tpjmb.Rows(0).Item("页高")), "#####.00")
                                Tmbmx.DataTable.Rows(aa).Item("P左边距") = Format(Tmbmx.DataTable.Rows(aa).Item("M左边距") / (oSourceImage.Width / Tpjmb.Rows(0).Item("页宽")), "#####.00")
                                ' After the common four values, some control types overwrite P顶边距,
                                ' P左边距 or P字符间隔, or copy their MC flags into the print wrap and
                                ' shrink-to-fit columns.
                                Select Case Tmbmx.DataTable.Rows(aa).Item("M控件类型")
                                    Case "标签"
                                        Tmbmx.DataTable.Rows(aa).Item("P缩小字体填充") = Tmbmx.DataTable.Rows(aa).Item("MC2")
                                        ' For labels, word wrap is the opposite of the MC2
                                        ' shrink-to-fit flag, so only one of the two is set.
                                        Tmbmx.DataTable.Rows(aa).Item("P自动换行") = Not CBool(Tmbmx.DataTable.Rows(aa).Item("MC2"))
                                    Case "编辑框"
                                        Tmbmx.DataTable.Rows(aa).Item("P自动换行") = Tmbmx.DataTable.Rows(aa).Item("MC1")
                                        Tmbmx.DataTable.Rows(aa).Item("P缩小字体填充") = Tmbmx.DataTable.Rows(aa).Item("MC3")
                                    Case "下拉框"
                                        Tmbmx.DataTable.Rows(aa).Item("P缩小字体填充") = Tmbmx.DataTable.Rows(aa).Item("MC3")
                                        Tmbmx.DataTable.Rows(aa).Item("P自动换行") = Tmbmx.DataTable.Rows(aa).Item("MC5")
                                    Case "日期"
                                        ' Vertically centres the text: half the control height is
                                        ' added to the top, then the fontpreview height of M字体
                                        ' times 0.3528 is subtracted, and the result is scaled.
                                        Tmbmx.DataTable.Rows(aa).Item("P顶边距") = Format((Tmbmx.DataTable.Rows(aa).Item("M顶边距") + Tmbmx.DataTable.Rows(aa).Item("M高度") / 2 - Me.fontpreview(Tmbmx.DataTable.Rows(aa).Item("M字体")).GetHeight * 0.3528) / (oSourceImage.Height / Tpjmb.Rows(0).Item("页高")), "#####.00")
                                        Tmbmx.DataTable.Rows(aa).Item("P字符间隔") = Format((Tmbmx.DataTable.Rows(aa).Item("MT4") + Me.fontpreview(Tmbmx.DataTable.Rows(aa).Item("M字体")).GetHeight * 0.3528) / (oSourceImage.Width / Tpjmb.Rows(0).Item("页宽")), "#####.00")
                                    Case "金额明细"
                                        ' Reads P宽度, already scaled on the line above, so this
                                        ' offset depends on that line running first. It adds 0.3
                                        ' of one MT3 cell width, in print units, to the unscaled
                                        ' M左边距 before the whole sum is scaled.
                                        Tmbmx.DataTable.Rows(aa).Item("P左边距") = Format((Tmbmx.DataTable.Rows(aa).Item("M左边距") + Tmbmx.DataTable.Rows(aa).Item("P宽度") / Tmbmx.DataTable.Rows(aa).Item("MT3") * 0.3) / (oSourceImage.Width / Tpjmb.Rows(0).Item("页宽")), "#####.00")
                                        ' Spacing is the scaled width split into MT3 equal cells.
                                        ' Example: P宽度 60.00 and MT3 12 give 5.00.
                                        Tmbmx.DataTable.Rows(aa).Item("P字符间隔") = Format(Tmbmx.DataTable.Rows(aa).Item("P宽度") / Tmbmx.DataTable.Rows(aa).Item("MT3"), "###.00")
                                        ' MT2 times 0.3528 is added to the top, and the remaining
                                        ' height (M高度 minus that amount) is halved and added. The
                                        ' fontpreview height times 0.3528 is then subtracted
                                        ' before scaling.
                                        Tmbmx.DataTable.Rows(aa).Item("P顶边距") = Format((Tmbmx.DataTable.Rows(aa).Item("M顶边距") + Tmbmx.DataTable.Rows(aa).Item("MT2") * 0.3528 + (Tmbmx.DataTable.Rows(aa).Item("M高度") - Tmbmx.DataTable.Rows(aa).Item("MT2") * 0.3528) / 2 - Me.fontpreview(Tmbmx.DataTable.Rows(aa).Item("M字体")).GetHeight * 0.3528) / (oSourceImage.Height / Tpjmb.Rows(0).Item("页高")), "#####.00")
                                    Case "间隔框"
                                        Tmbmx.DataTable.Rows(aa).Item("P顶边距") = Format((Tmbmx.DataTable.Rows(aa).Item("M顶边距") + Tmbmx.DataTable.Rows(aa).Item("M高度") / 2 - Me.fontpreview(Tmbmx.DataTable.Rows(aa).Item("M字体")).GetHeight * 0.3528) / (oSourceImage.Height / Tpjmb.Rows(0).Item("页高")), "#####.00")
                                        ' The left offset is adjusted by half of M高度, not M宽度,
                                        ' less the same font-height term.
                                        Tmbmx.DataTable.Rows(aa).Item("P左边距") = Format((Tmbmx.DataTable.Rows(aa).Item("M左边距") + Tmbmx.DataTable.Rows(aa).Item("M高度") / 2 - Me.fontpreview(Tmbmx.DataTable.Rows(aa).Item("M字体")).GetHeight * 0.3528) / (oSourceImage.Width / Tpjmb.Rows(0).Item("页宽")), "#####.00")
                                        ' For a 金额间隔 box the divisor is MT3 − MT2 + 2, so with MT3
                                        ' 10 and MT2 2 a P宽度 of 50.00 gives 5.00. Otherwise the
                                        ' width is split by MT4.
                                        If Tmbmx.DataTable.Rows(aa).Item("MT1") = "金额间隔" Then Tmbmx.DataTable.Rows(aa).Item("P字符间隔") = Format(Tmbmx.DataTable.Rows(aa).Item("P宽度") / (Tmbmx.DataTable.Rows(aa).Item("MT3") - Tmbmx.DataTable.Rows(aa).Item("MT2") + 2), "###.00") Else Tmbmx.DataTable.Rows(aa).Item("P字符间隔") = Format(Tmbmx.DataTable.Rows(aa).Item("P宽度") / Tmbmx.DataTable.Rows(aa).Item("MT4"), "###.00")
                                End Select
                            Else
                                ' Orientation is not 横向 here, so 页高 scales horizontal values and
                                ' 页宽 scales vertical ones. Otherwise the formulas match the branch
                                ' above.
                                Tmbmx.DataTable.Rows(aa).Item("P宽度") = Format((Tmbmx.DataTable.Rows(aa).Item("M宽度")) / (oSourceImage.Width / Tpjmb.Rows(0).Item("页高")), "#####.00")
                                Tmbmx.DataTable.Rows(aa).Item("P高度") = Format((Tmbmx.DataTable.Rows(aa).Item("M高度")) / (oSourceImage.Height / Tpjmb.Rows(0).Item("页宽")), "#####.00")
                                Tmbmx.DataTable.Rows(aa).Item("P顶边距") = Format((Tmbmx.DataTable.Rows(aa).Item("M顶边距")) / (oSourceImage.Height / Tpjmb.Rows(0).Item("页宽")), "#####.00")
                                Tmbmx.DataTable.Rows(aa).Item("P左边距") = Format(Tmbmx.DataTable.Rows(aa).Item("M左边距") / (oSourceImage.Width / Tpjmb.Rows(0).Item("页高")), "#####.00")
                                Select Case Tmbmx.DataTable.Rows(aa).Item("M控件类型")
                                    Case "标签"
                                        Tmbmx.DataTable.Rows(aa).Item("P缩小字体填充") = Tmbmx.DataTable.Rows(aa).Item("MC2")
                                        Tmbmx.DataTable.Rows(aa).Item("P自动换行") = Not CBool(Tmbmx.DataTable.Rows(aa).Item("MC2"))
                                    Case "编辑框"
                                        Tmbmx.DataTable.Rows(aa).Item("P自动换行") = Tmbmx.DataTable.Rows(aa).Item("MC1")
                                        Tmbmx.DataTable.Rows(aa).Item("P缩小字体填充") = Tmbmx.DataTable.Rows(aa).Item("MC3")
                                    Case "下拉框"
                                        Tmbmx.DataTable.Rows(aa).Item("P缩小字体填充") = Tmbmx.DataTable.Rows(aa).Item("MC3")
                                        Tmbmx.DataTable.Rows(aa).Item("P自动换行") = Tmbmx.DataTable.Rows(aa).Item("MC5")
                                    Case "日期"
                                        Tmbmx.DataTable.Rows(aa).Item("P顶边距") = Format((Tmbmx.DataTable.Rows(aa).Item("M顶边距") + Tmbmx.DataTable.Rows(aa).Item("M高度") / 2 - Me.fontpreview(Tmbmx.DataTable.Rows(aa).Item("M字体")).GetHeight * 0.3528) / (oSourceImage.Height / Tpjmb.Rows(0).Item("页宽")), "#####.00")
                                        Tmbmx.DataTable.Rows(aa).Item("P字符间隔") = Format((Tmbmx.DataTable.Rows(aa).Item("MT4") + Me.fontpreview(Tmbmx.DataTable.Rows(aa).Item("M字体")).GetHeight * 0.3528) / (oSourceImage.Width / Tpjmb.Rows(0).Item("页高")), "#####.00")
                                    Case "金额明细"
                                        Tmbmx.DataTable.Rows(aa).Item("P左边距") = Format((Tmbmx.DataTable.Rows(aa).Item("M左边距") + Tmbmx.DataTable.Rows(aa).Item("P宽度") / Tmbmx.DataTable.Rows(aa).Item("MT3") * 0.3) / (oSourceImage.Width / Tpjmb.Rows(0).Item("页高")), "#####.00")
                                        Tmbmx.DataTable.Rows(aa).Item("P字符间隔") = Format(Tmbmx.DataTable.Rows(aa).Item("P宽度") / Tmbmx.DataTable.Rows(aa).Item("MT3"), "###.00")
                                        Tmbmx.DataTable.Rows(aa).Item("P顶边距") = Format((Tmbmx.DataTable.Rows(aa).Item("M顶边距") + Tmbmx.DataTable.Rows(aa).Item("MT2") * 0.3528 + (Tmbmx.DataTable.Rows(aa).Item("M高度") - Tmbmx.DataTable.Rows(aa).Item("MT2") * 0.3528) / 2 - Me.fontpreview(Tmbmx.DataTable.Rows(aa).Item("M字体")).GetHeight * 0.3528) / (oSourceImage.Height / Tpjmb.Rows(0).Item("页宽")), "#####.00")
                                    Case "间隔框"
                                        Tmbmx.DataTable.Rows(aa).Item("P顶边距") = Format((Tmbmx.DataTable.Rows(aa).Item("M顶边距") + Tmbmx.DataTable.Rows(aa).Item("M高度") / 2 - Me.fontpreview(Tmbmx.DataTable.Rows(aa).Item("M字体")).GetHeight * 0.3528) / (oSourceImage.Height / Tpjmb.Rows(0).Item("页宽")), "#####.00")
                                        Tmbmx.DataTable.Rows(aa).Item("P左边距") = Format((Tmbmx.DataTable.Rows(aa).Item("M左边距") + Tmbmx.DataTable.Rows(aa).Item("M高度") / 2 - Me.fontpreview(Tmbmx.DataTable.Rows(aa).Item("M字体")).GetHeight * 0.3528) / (oSourceImage.Width / Tpjmb.Rows(0).Item("页高")), "#####.00")
                                        If Tmbmx.DataTable.Rows(aa).Item("MT1") = "金额间隔" Then Tmbmx.DataTable.Rows(aa).Item("P字符间隔") = Format(Tmbmx.DataTable.Rows(aa).Item("P宽度") / (Tmbmx.DataTable.Rows(aa).Item("MT3") - Tmbmx.DataTable.Rows(aa).Item("MT2") + 2), "###.00") Else Tmbmx.DataTable.Rows(aa).Item("P字符间隔") = Format(Tmbmx.DataTable.Rows(aa).Item("P宽度") / Tmbmx.DataTable.Rows(aa).Item("MT4"), "###.00")
                                End Select
                            End If
                            ' Only the first row with a matching 控件名称 is updated, so a duplicated
                            ' name leaves later rows untouched.
                            Exit For
                        End If
                    Next
                Next
                MsgBox("智能打印定位成功！", MsgBoxStyle.Information)
                haschange = True
            End If
        Catch ex As Exception
            ' Any failure, such as a missing image file or a non-numeric column, is shown to the
            ' user and ends the whole loop.
            MsgBox(ex.Message)
        Finally
            If oSourceImage IsNot Nothing Then oSourceImage.Dispose()
        End Try
    End Sub
#End Region

#Region "打印控件"
    ''' <summary>
    ''' 格式 is enabled only while Displaystatus contains a semicolon and is disabled otherwise.
    ''' </summary>
    Private Sub Displaystatus_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Displaystatus.TextChanged
        Try
            If Displaystatus.Text.IndexOf(";") <> -1 Then 格式OToolStripMenuItem.Enabled = True Else 格式OToolStripMenuItem.Enabled = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Closing goes through the form's normal close path.
    ''' </summary>
    Private Sub 退出ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 退出ToolStripMenuItem.Click
        Me.Close()
    End Sub

End Class
