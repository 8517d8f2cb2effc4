' Recomputes the print layout of every control in a note template, then opens the formula editor.
' The positioning handler reads page size, orientation and background image from the first row of
' Tpjmb. It converts each row of Tmbmx from on-screen measurements (M columns) into print
' measurements (P columns) and sets haschange so the form knows the template was edited. The
' formula handler only opens frmformula as a modal dialog.
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing

Partial Public Class frmnotesetup
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs only after the user confirms. The on-screen layout is measured against the background
    ''' image, so the ratio of image pixels to page size turns any M value into page units. For
    ''' example, bmp.Width 2000 and 页宽 200 give a ratio of 10, so an M宽度 of 500 becomes a P宽度 of
    ''' "50.00".
    ''' </summary>
    Private Sub 全部智能打印定位ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 全部智能打印定位ToolStripMenuItem.Click
        Try
            Dim rs As Boolean
            rs = MsgBox("是否重新打印定位全部控件？", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.Yes
            If rs Then
                ' The Using block disposes the image after the loop, so the image file is not held
                ' open once the handler returns.
                Using bmp As Image = Image.FromFile(Tpjmb.Rows(0)("背景图片"))
                Dim ix As Short
                ' Any exception partway through, such as a missing or non-numeric cell, jumps to
                ' the Catch. Rows already rewritten keep their new values, and haschange is not
                ' set.
                For ix = 0 To Tmbmx.DataTable.Rows.Count - 1
                    ' The print font starts as a copy of the screen font on every row, whatever
                    ' its control type.
                    Tmbmx.DataTable.Rows(ix).Item("P字体") = Tmbmx.DataTable.Rows(ix).Item("M字体")
                    ' In landscape, image width maps to 页宽 and image height to 页高. The Else branch
                    ' below swaps the two in every divisor and otherwise repeats this branch, so a
                    ' change made in one branch must be mirrored in the other.
                    If Tpjmb.Rows(0)("横向") = True Then
                        ' Format with "#####.00" stores a rounded string with two decimals and no
                        ' leading zero, so 0.5 becomes ".50". The cell must be able to accept that
                        ' text.
                        Tmbmx.DataTable.Rows(ix).Item("P宽度") = Format(Tmbmx.DataTable.Rows(ix).Item("M宽度") / (bmp.Width / Tpjmb.Rows(0)("页宽")), "#####.00")
                        Tmbmx.DataTable.Rows(ix).Item("P高度") = Format(Tmbmx.DataTable.Rows(ix).Item("M高度") / (bmp.Height / Tpjmb.Rows(0)("页高")), "#####.00")
                        Tmbmx.DataTable.Rows(ix).Item("P顶边距") = Format(Tmbmx.DataTable.Rows(ix).Item("M顶边距") / (bmp.Height / Tpjmb.Rows(0)("页高")), "#####.00")
                        Tmbmx.DataTable.Rows(ix).Item("P左边距") = Format(Tmbmx.DataTable.Rows(ix).Item("M左边距") / (bmp.Width / Tpjmb.Rows(0)("页宽")), "#####.00")

                        ' The four generic P values are already written before this Select. The
                        ' 金额明细 and 间隔框 cases depend on that order, because they read the converted
                        ' P宽度 rather than M宽度.
                        Select Case Tmbmx.DataTable.Rows(ix).Item("M控件类型")
                            Case "标签"
                                ' Shrink-to-fit and word wrap are set as opposites for labels, so
                                ' a label never gets both.
                                Tmbmx.DataTable.Rows(ix).Item("P缩小字体填充") = Tmbmx.DataTable.Rows(ix).Item("MC2")
                                Tmbmx.DataTable.Rows(ix).Item("P自动换行") = Not CBool(Tmbmx.DataTable.Rows(ix).Item("MC2"))
                            Case "编辑框"
                                Tmbmx.DataTable.Rows(ix).Item("P自动换行") = Tmbmx.DataTable.Rows(ix).Item("MC1")
                                Tmbmx.DataTable.Rows(ix).Item("P缩小字体填充") = Tmbmx.DataTable.Rows(ix).Item("MC3")
                            Case "下拉框"
                                Tmbmx.DataTable.Rows(ix).Item("P缩小字体填充") = Tmbmx.DataTable.Rows(ix).Item("MC3")
                                Tmbmx.DataTable.Rows(ix).Item("P自动换行") = Tmbmx.DataTable.Rows(ix).Item("MC5")
                            Case "日期"
                                ' Moves the top to the vertical middle of the box, then raises it
                                ' by the font height scaled by 0.3528. The result replaces the
                                ' plain P顶边距 computed above.
                                Tmbmx.DataTable.Rows(ix).Item("P顶边距") = Format(((Tmbmx.DataTable.Rows(ix).Item("M顶边距") + (Tmbmx.DataTable.Rows(ix).Item("M高度") / 2)) - (fontpreview(Tmbmx.DataTable.Rows(ix).Item("M字体")).GetHeight * 0.3528)) / (bmp.Height / Tpjmb.Rows(0)("页高")), "#####.00")
                                Tmbmx.DataTable.Rows(ix).Item("P字符间隔") = Format((Tmbmx.DataTable.Rows(ix).Item("MT4") + fontpreview(Tmbmx.DataTable.Rows(ix).Item("M字体")).GetHeight() * 0.3528) / (bmp.Width / Tpjmb.Rows(0)("页宽")), "#####.00")
                            Case "金额明细"
                                ' P宽度 / MT3 is the width of one character cell, and the text is
                                ' shifted right by 0.3 of that cell. For example, a P宽度 of 50 and
                                ' an MT3 of 10 give a cell of 5 and a shift of 1.5 before scaling.
                                Tmbmx.DataTable.Rows(ix).Item("P左边距") = Format((Tmbmx.DataTable.Rows(ix).Item("M左边距") + (Tmbmx.DataTable.Rows(ix).Item("P宽度") / Tmbmx.DataTable.Rows(ix).Item("MT3")) * 0.3) / (bmp.Width / Tpjmb.Rows(0)("页宽")), "#####.00")
                                Tmbmx.DataTable.Rows(ix).Item("P字符间隔") = Format(Tmbmx.DataTable.Rows(ix).Item("P宽度") / Tmbmx.DataTable.Rows(ix).Item("MT3"), "###.00")
                                ' Skips an MT2-sized band at the top, centres within the remaining
                                ' height, then subtracts the font height. For example, M顶边距 10,
                                ' MT2 10 (which gives 3.528), M高度 20 and a font term of 4 give 10
                                ' + 3.528 + 8.236 − 4 = 17.764. With a ratio of 10 this is stored
                                ' as "1.78".
                                Tmbmx.DataTable.Rows(ix).Item("P顶边距") = Format((((Tmbmx.DataTable.Rows(ix).Item("M顶边距") + (Tmbmx.DataTable.Rows(ix).Item("MT2") * 0.3528)) + ((Tmbmx.DataTable.Rows(ix).Item("M高度") - (Tmbmx.DataTable.Rows(ix).Item("MT2") * 0.3528)) / 2) - (fontpreview(Tmbmx.DataTable.Rows(ix).Item("M字体")).GetHeight * 0.3528)) / (bmp.Height / Tpjmb.Rows(0)("页高"))), "#####.00")
                                '小数位点所在位置
                                '标签高度顶边距
                                '字体高度
                            Case "间隔框"
                                ' Uses the same vertical centring as the 日期 case.
                                Tmbmx.DataTable.Rows(ix).Item("P顶边距") = Format(((Tmbmx.DataTable.Rows(ix).Item("M顶边距") + (Tmbmx.DataTable.Rows(ix).Item("M高度") / 2)) - (fontpreview(Tmbmx.DataTable.Rows(ix).Item("M字体")).GetHeight * 0.3528)) / (bmp.Height / Tpjmb.Rows(0)("页高")), "#####.00")
                                Tmbmx.DataTable.Rows(ix).Item("P左边距") = Format((Tmbmx.DataTable.Rows(ix).Item("M左边距") + (Tmbmx.DataTable.Rows(ix).Item("M高度") / 2) - (fontpreview(Tmbmx.DataTable.Rows(ix).Item("M字体")).GetHeight * 0.3528)) / (bmp.Width / Tpjmb.Rows(0)("页宽")), "#####.00")
                                ' For 金额间隔 the width is split into MT3 − MT2 + 2 slots. For
                                ' example, a P宽度 of 50, an MT3 of 10 and an MT2 of 2 give 50 / 10
                                ' = "5.00". Any other 间隔框 divides by MT4 instead.
                                If Tmbmx.DataTable.Rows(ix).Item("MT1") = "金额间隔" Then
                                    Tmbmx.DataTable.Rows(ix).Item("P字符间隔") = Format(Tmbmx.DataTable.Rows(ix).Item("P宽度") / ((Tmbmx.DataTable.Rows(ix).Item("MT3") - Tmbmx.DataTable.Rows(ix).Item("MT2")) + 2), "###.00")
                                Else
                                    Tmbmx.DataTable.Rows(ix).Item("P字符间隔") = Format(Tmbmx.DataTable.Rows(ix).Item("P宽度") / Tmbmx.DataTable.Rows(ix).Item("MT4"), "###.00")
                                End If
                        End Select
                    Else
                        ' Portrait branch: image width is divided against 页高 and image height
                        ' against 页宽.
                        Tmbmx.DataTable.Rows(ix).Item("P宽度") = Format(Tmbmx.DataTable.Rows(ix).Item("M宽度") / (bmp.Width / Tpjmb.Rows(0)("页高")), "#####.00")
                        Tmbmx.DataTable.Rows(ix).Item("P高度") = Format(Tmbmx.DataTable.Rows(ix).Item("M高度") / (bmp.Height / Tpjmb.Rows(0)("页宽")), "#####.00")
                        Tmbmx.DataTable.Rows(ix).Item("P顶边距") = Format(Tmbmx.DataTable.Rows(ix).Item("M顶边距") / (bmp.Height / Tpjmb.Rows(0)("页宽")), "#####.00")
                        Tmbmx.DataTable.Rows(ix).Item("P左边距") = Format(Tmbmx.DataTable.Rows(ix).Item("M左边距") / (bmp.Width / Tpjmb.Rows(0)("页高")), "#####.00")
                        ' Same per-type rules as the landscape Select, with the page dimensions
                        ' swapped in each divisor.
                        Select Case Tmbmx.DataTable.Rows(ix).Item("M控件类型")
                            Case "标签"
                                Tmbmx.DataTable.Rows(ix).Item("P缩小字体填充") = Tmbmx.DataTable.Rows(ix).Item("MC2")
                                Tmbmx.DataTable.Rows(ix).Item("P自动换行") = Not CBool(Tmbmx.DataTable.Rows(ix).Item("MC2"))
                            Case "编辑框"
                                Tmbmx.DataTable.Rows(ix).Item("P自动换行") = Tmbmx.DataTable.Rows(ix).Item("MC1")
                                Tmbmx.DataTable.Rows(ix).Item("P缩小字体填充") = Tmbmx.DataTable.Rows(ix).Item("MC3")
                            Case "下拉框"
                                Tmbmx.DataTable.Rows(ix).Item("P缩小字体填充") = Tmbmx.DataTable.Rows(ix).Item("MC3")
                                Tmbmx.DataTable.Rows(ix).Item("P自动换行") = Tmbmx.DataTable.Rows(ix).Item("MC5")
                            Case "日期"
                                Tmbmx.DataTable.Rows(ix).Item("P顶边距") = Format(((Tmbmx.DataTable.Rows(ix).Item("M顶边距") + (Tmbmx.DataTable.Rows(ix).Item("M高度") / 2)) - (fontpreview(Tmbmx.DataTable.Rows(ix).Item("M字体")).GetHeight * 0.3528)) / (bmp.Height / Tpjmb.Rows(0)("页宽")), "#####.00")
                                Tmbmx.DataTable.Rows(ix).Item("P字符间隔") = Format((Tmbmx.DataTable.Rows(ix).Item("MT4") + fontpreview(Tmbmx.DataTable.Rows(ix).Item("M字体")).GetHeight() * 0.3528) / (bmp.Width / Tpjmb.Rows(0)("页高")), "#####.00")
                            Case "金额明细"
                                Tmbmx.DataTable.Rows(ix).Item("P左边距") = Format((Tmbmx.DataTable.Rows(ix).Item("M左边距") + (Tmbmx.DataTable.Rows(ix).Item("P宽度") / Tmbmx.DataTable.Rows(ix).Item("MT3")) * 0.3) / (bmp.Width / Tpjmb.Rows(0)("页高")), "#####.00")
                                Tmbmx.DataTable.Rows(ix).Item("P字符间隔") = Format(Tmbmx.DataTable.Rows(ix).Item("P宽度") / Tmbmx.DataTable.Rows(ix).Item("MT3"), "###.00")
                                Tmbmx.DataTable.Rows(ix).Item("P顶边距") = Format((((Tmbmx.DataTable.Rows(ix).Item("M顶边距") + (Tmbmx.DataTable.Rows(ix).Item("MT2") * 0.3528)) + ((Tmbmx.DataTable.Rows(ix).Item("M高度") - (Tmbmx.DataTable.Rows(ix).Item("MT2") * 0.3528)) / 2) - (fontpreview(Tmbmx.DataTable.Rows(ix).Item("M字体")).GetHeight * 0.3528)) / (bmp.Height / Tpjmb.Rows(0)("页宽"))), "#####.00")
                                '小数位点所在位置
                                '标签高度顶边距
                                '字体高度
                            Case "间隔框"
                                Tmbmx.DataTable.Rows(ix).Item("P顶边距") = Format(((Tmbmx.DataTable.Rows(ix).Item("M顶边距") + (Tmbmx.DataTable.Rows(ix).Item("M高度") / 2)) - (fontpreview(Tmbmx.DataTable.Rows(ix).Item("M字体")).GetHeight * 0.3528)) / (bmp.Height / Tpjmb.Rows(0)("页宽")), "#####.00")
                                Tmbmx.DataTable.Rows(ix).Item("P左边距") = Format((Tmbmx.DataTable.Rows(ix).Item("M左边距") + (Tmbmx.DataTable.Rows(ix).Item("M高度") / 2) - (fontpreview(Tmbmx.DataTable.Rows(ix).Item("M字体")).GetHeight * 0.3528)) / (bmp.Width / Tpjmb.Rows(0)("页高")), "#####.00")
                                If Tmbmx.DataTable.Rows(ix).Item("MT1") = "金额间隔" Then
                                    Tmbmx.DataTable.Rows(ix).Item("P字符间隔") = Format(Tmbmx.DataTable.Rows(ix).Item("P宽度") / ((Tmbmx.DataTable.Rows(ix).Item("MT3") - Tmbmx.DataTable.Rows(ix).Item("MT2")) + 2), "###.00")
                                Else
                                    Tmbmx.DataTable.Rows(ix).Item("P字符间隔") = Format(Tmbmx.DataTable.Rows(ix).Item("P宽度") / Tmbmx.DataTable.Rows(ix).Item("MT4"), "###.00")
                                End If
                        End Select
                    End If
                Next
                End Using
                ' Reached only when every row converted without error.
                MsgBox("智能打印定位成功！", MsgBoxStyle.Information)
                ' Marks the template as modified.
                haschange = True
            End If
        Catch ex As Exception
            ' Shows any failure, including a missing background image file, as a plain message box
            ' instead of letting it propagate.
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the formula editor modally, with this form's caption added to its title, and waits
    ''' until the editor closes.
    ''' </summary>
    Private Sub 公式编辑器ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 公式编辑器ToolStripMenuItem.Click
        Try
            Dim formuler As frmformula
            formuler = New frmformula
            formuler.Text = "公式编辑器-" & Me.Text
            formuler.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is released
            ' explicitly here.
            formuler.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
