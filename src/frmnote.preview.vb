' Shows a print preview of a page laid out from the template row in Tpjmb, whose size and margins
' are given in millimetres. If the preview is confirmed, it asks for a printer and page range and
' loads that printer's top and left offsets from Jzdataview. It then prints in the mode set by
' batchprintmode. Before each Print call it sets the form fields pagenumber, batchcount,
' MyAdjustTop and MyAdjustLeft, and PrintDocument_PrintPage then runs with those values.
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports C1.Win.C1Input
Imports System.Data.Odbc
Partial Public Class frmnote
    Inherits System.Windows.Forms.Form


    Private Sub Preview()
        Try
            ' Zero offset of 10 for the preview; real printing later replaces these with the
            ' chosen printer's calibration.
            MyAdjustTop = 10
            MyAdjustLeft = 10
            Dim zxbj, dbbj As Double
            ' The template margins are saved here because the non-landscape branch below
            ' overwrites them for the preview, and every exit path writes them back.
            zxbj = Tpjmb.Rows(0).Item("左边距")
            dbbj = Tpjmb.Rows(0).Item("顶边距")
            Dim MyPrintDocument As New PrintDocument
            Dim myPreviewPrintDoc As New frmPreview
            ' PaperSize takes hundredths of an inch, and 1 mm is 3.937 of those. For example, a
            ' 210 mm width gives 826.77, which the Integer parameter rounds to 827.
            Dim MyPaperSize As New PaperSize("自定义纸张", Tpjmb.Rows(0).Item("页宽") * 3.937, Tpjmb.Rows(0).Item("页高") * 3.937)

            MyPrintDocument.DefaultPageSettings.PaperSize = MyPaperSize
            AddHandler MyPrintDocument.PrintPage, AddressOf PrintDocument_PrintPage

            If Tpjmb.Rows(0).Item("横向") = False Then
                Tpjmb.Rows(0).Item("左边距") = 0
                Tpjmb.Rows(0).Item("顶边距") = 0
                MyPrintDocument.DefaultPageSettings.Landscape = True
            End If

            ' Turns off the preview's own print button, so printing can only start from the OK
            ' path below.
            myPreviewPrintDoc.c1pBtnFilePrint1.Action = C1.Win.C1PrintPreview.ToolBarButtonActionEnum.None
            myPreviewPrintDoc.C1PrintPreview1.Document = MyPrintDocument
            If myPreviewPrintDoc.ShowDialog() = System.Windows.Forms.DialogResult.OK Then '允许根据选择打印
                pagenumber = 1
                Dim MyPrintDocument1 As New PrintDocument

                MyPrintDocument1.DefaultPageSettings.PaperSize = MyPaperSize
                If Tpjmb.Rows(0).Item("横向") = False Then
                    Tpjmb.Rows(0).Item("左边距") = zxbj
                    Tpjmb.Rows(0).Item("顶边距") = dbbj
                    MyPrintDocument1.DefaultPageSettings.Landscape = True
                End If

                Dim myPreviewPrintDoc1 As New PrintDialog
                myPreviewPrintDoc1.Document = MyPrintDocument1


                ' A batchcount of 0 locks the dialog to all pages. Otherwise batchcount acts as an
                ' exclusive end: a batchcount of 5 offers pages 1 to 4.
                If batchcount = 0 Then
                    myPreviewPrintDoc1.AllowSelection = False
                    myPreviewPrintDoc1.AllowSomePages = False
                Else
                    myPreviewPrintDoc1.AllowSelection = True
                    myPreviewPrintDoc1.AllowSomePages = True
                    myPreviewPrintDoc1.Document.PrinterSettings.ToPage = batchcount - 1
                    myPreviewPrintDoc1.Document.PrinterSettings.FromPage = 1
                End If

                If myPreviewPrintDoc1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then


                    ' Single quotes are doubled so a printer name containing an apostrophe stays
                    ' inside the RowFilter string literal.
                    Jzdataview.RowFilter = "打印机名称='" & myPreviewPrintDoc1.PrinterSettings.PrinterName.Replace("'", "''") & "'"

                    ' Without a calibration row for this printer, nothing is printed. The margins
                    ' have already been restored above.
                    If Jzdataview.Count = 0 Then
                        MsgBox("设置打印机不存在,请重新在打印校准中设置打印机。", MsgBoxStyle.Exclamation, Nothing)
                        myPreviewPrintDoc.Dispose()
                        Exit Sub
                    End If
                    MyAdjustTop = Jzdataview.Item(0).Item("顶边距")
                    MyAdjustLeft = Jzdataview.Item(0).Item("左边距")

                    ' batchcount stays one past the last page. SomePages 2 to 4 gives pagenumber 2
                    ' and batchcount 5, and Selection prints only the page showing in the preview.
                    Select Case myPreviewPrintDoc1.PrinterSettings.PrintRange
                        Case PrintRange.SomePages
                            pagenumber = myPreviewPrintDoc1.Document.PrinterSettings.FromPage
                            batchcount = myPreviewPrintDoc1.Document.PrinterSettings.ToPage + 1
                        Case PrintRange.Selection
                            pagenumber = myPreviewPrintDoc.page
                            batchcount = myPreviewPrintDoc.page + 1
                    End Select

                    Select Case batchprintmode
                        ' Mode 1 prints the whole range as one job, and mode 2 prints single pages
                        ' on request.
                        Case 1
                            AddHandler MyPrintDocument1.PrintPage, AddressOf PrintDocument_PrintPage
                            MyPrintDocument1.Print()
                        Case 2
                            Dim startpage, endcount As Short
                            startpage = pagenumber
                            endcount = batchcount
                            Dim inputstr As String
                            Do
                                ' The default entry is the current pagenumber. An empty entry,
                                ' which is also what Cancel returns, ends the loop.
                                inputstr = InputBox("准备打印第" & pagenumber & "页[共" & endcount - startpage & "页]", "单页套打", pagenumber)
                                If inputstr <> "" Then

                                    ' The typed text is converted to a number for this check. With
                                    ' endcount 5, only pages up to 4 are accepted.
                                    If inputstr > endcount - 1 Then
                                        MsgBox("输入的页码不存在，请重新输入！", MsgBoxStyle.Exclamation, Nothing)
                                        inputstr = pagenumber
                                        batchcount = pagenumber + 1
                                    Else
                                        pagenumber = inputstr
                                        batchcount = inputstr + 1
                                        ' The handler is attached only for the duration of this
                                        ' single Print call, so it is never attached twice across
                                        ' loop passes.
                                        AddHandler MyPrintDocument1.PrintPage, AddressOf PrintDocument_PrintPage
                                        myPreviewPrintDoc1.Document.Print()
                                        RemoveHandler MyPrintDocument1.PrintPage, AddressOf PrintDocument_PrintPage
                                        inputstr = inputstr + 1
                                    End If
                                Else
                                    Exit Do
                                End If
                            Loop While batchcount <= endcount - 1
                        Case Else
                            AddHandler MyPrintDocument1.PrintPage, AddressOf PrintDocument_PrintPage
                            ' In the default mode, Testdog runs before the whole range is printed.
                            Call Testdog()
                            MyPrintDocument1.Print()
                    End Select
                End If
            Else
                Tpjmb.Rows(0).Item("左边距") = zxbj
                Tpjmb.Rows(0).Item("顶边距") = dbbj
            End If
            myPreviewPrintDoc.Dispose()
            ' pagenumber is reset to 1 so the next preview begins on the first page.
            pagenumber = 1
        Catch ex As Exception
            ' Any failure, such as a missing template column or an unconvertible page entry, is
            ' shown only as its message.
            MsgBox(ex.Message)
        End Try


    End Sub

End Class
