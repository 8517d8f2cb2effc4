' Prints a note template by drawing each control on BackPanel onto the page graphics, using the
' Tmbmx row with the same index for its position, size, font, spacing and control type, and Tpjmb
' row 0 for page size, margins and whether the background image is printed.
' PrintDocument_PrintPage passes DrawPage to PrintPages.DrawOnBitmap as the callback for each
' page. In batch mode, DrawPage first loads the batchdata row for pagenumber into the controls,
' then advances pagenumber to decide whether another page follows. Both preview entry points call
' Preview, and removedata detaches the data source of every combo control.
Imports C1.C1Excel
Imports C1.Win.C1Input
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Windows.Forms.Form
Imports C1.Win.C1FlexGrid
Imports System.Math

Partial Public Class frmnote
    Inherits System.Windows.Forms.Form

#Region " 模板数据源 "
#End Region

#Region " 打印文档 "
    ''' <summary>
    ''' Does no drawing itself; the page's PrintPageEventArgs and DrawPage go to
    ''' PrintPages.DrawOnBitmap as a delegate.
    ''' </summary>
    Private Sub PrintDocument_PrintPage(ByVal sender As System.Object, ByVal pe As System.Drawing.Printing.PrintPageEventArgs)
        PrintPages.DrawOnBitmap(pe, AddressOf DrawPage)
    End Sub

    ''' <summary>
    ''' BackPanel.Controls(i) and Tmbmx.Rows(i) are read with the same index, so the control order
    ''' must match the row order and Tmbmx needs at least as many rows as there are controls.
    ''' Template measurements are multiplied by 3.937 to get drawing coordinates.
    ''' </summary>
    Private Sub DrawPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Try
            ' With batchcount > 0, batchdata(pagenumber, i) supplies control i's value for this
            ' page; an empty cell clears that control rather than leaving the previous page's
            ' value in it.
            If batchcount > 0 Then
                For i As Int16 = 0 To BackPanel.Controls.Count - 1
                    If batchdata(pagenumber, i) <> "" Then
                        Recontrol(i, batchdata(pagenumber, i))
                    Else
                        Clearcontrol(i)
                    End If
                Next
                Testdog()

            End If

            ' The flag is checked and then reset here, so the notice is drawn on this page only,
            ' until something sets msgdog again.
            If msgdog = True Then
                Randomize()
                ' Rnd() is in [0,1), so the notice lands somewhere within 3.6 times the template
                ' page width and height; it uses the Tpjmb values directly, not the 3.937 scale.
                e.Graphics.DrawString("软件试用期已过", Fontpreview("黑体,16,粗体"), New SolidBrush(Color.Black), Tpjmb.Rows(0)("页宽") * Rnd() * 3.6, Tpjmb.Rows(0)("页高") * Rnd() * 3.6)
                msgdog = False
            End If

            BackPanel.Select()
            ' The background is stretched from the page origin to cover page size plus left and
            ' top margins; for example, width 200 and left margin 10 give (210) × 3.937 = 826.77.
            If Tpjmb.Rows(0)("是否打印背景图片") = True Then
                e.Graphics.DrawImage(BackPanel.BackgroundImage, 0, 0, CSng((Tpjmb.Rows(0)("页宽") + Tpjmb.Rows(0)("左边距")) * 3.937), CSng((Tpjmb.Rows(0)("页高") + Tpjmb.Rows(0)("顶边距")) * 3.937))
            End If

            Dim printX, printY, printw, printh As Single
            For i As Int16 = 0 To BackPanel.Controls.Count - 1
                If Tmbmx.Rows(i)("P是否打印") = True Then
                    ' Element offset plus page margin, minus the user adjustment, is scaled and
                    ' then shifted by a fixed 39.37. For example, P左边距 20, 左边距 5 and MyAdjustLeft
                    ' 0 give 25 × 3.937 + 39.37 = 137.795.
                    printX = CSng((Tmbmx.Rows(i)("P左边距") + Tpjmb.Rows(0)("左边距") - MyAdjustLeft) * 3.937 + 39.37)
                    printY = CSng((Tmbmx.Rows(i)("P顶边距") + Tpjmb.Rows(0)("顶边距") - MyAdjustTop) * 3.937 + 39.37)
                    printw = CSng(Tmbmx.Rows(i)("P宽度") * 3.937)
                    printh = CSng(Tmbmx.Rows(i)("P高度") * 3.937)
                    Select Case Tmbmx.Rows(i)("M控件类型")
                        Case "日期"
                            Dim texttmp As String
                            Dim mydatetmp As Mydate
                            mydatetmp = BackPanel.Controls.Item(i)
                            ' When MC2 is set the date text is drawn as one string; otherwise it
                            ' is cut into pieces at ";" and each piece is placed at its own
                            ' column.
                            If Tmbmx.Rows(i)("MC2") = True Then
                                e.Graphics.DrawString(mydatetmp.Text, Fontpreview(Tmbmx.Rows(i)("P字体")), New SolidBrush(Color.Black), printX, printY)

                            Else
                                ' Each format replaces 年 and 月 with ";" plus padding spaces and
                                ' deletes 日. For example, "03月15日" in a month-day format becomes
                                ' "03;      15", which gives two pieces.
                                Select Case Tmbmx.Rows(i)("MT1")
                                    Case "贰零零柒年零壹月零壹日"
                                        texttmp = mydatetmp.Text.Replace("年", ";" & Space(mydatetmp.Text.IndexOf("年") + (8 - mydatetmp.Text.IndexOf("月")))).Replace("月", ";" & Space(6)).Replace("日", "")
                                    Case "贰零零柒年零壹月"
                                        texttmp = mydatetmp.Text.Replace("年", ";" & Space(mydatetmp.Text.IndexOf("年") + (8 - mydatetmp.Text.IndexOf("月")))).Replace("月", "")
                                    Case "零壹月零壹日"
                                        texttmp = mydatetmp.Text.Replace("月", ";" & Space(6)).Replace("日", "")
                                    Case "二○○七年一月一日"
                                        texttmp = mydatetmp.Text.Replace("年", ";" & Space(mydatetmp.Text.IndexOf("年") + (8 - mydatetmp.Text.IndexOf("月")))).Replace("月", ";" & Space(6)).Replace("日", "")
                                    Case "二○○七年一月"
                                        texttmp = mydatetmp.Text.Replace("年", ";" & Space(mydatetmp.Text.IndexOf("年") + (8 - mydatetmp.Text.IndexOf("月")))).Replace("月", "")
                                    Case "一月一日"
                                        texttmp = mydatetmp.Text.Replace("月", ";" & Space(6)).Replace("日", "")
                                    Case Else
                                        ' Select Case -1 picks the first date unit missing from
                                        ' the text: no 月 just drops 日, no 年 pads only after 月, no
                                        ' 日 pads only after 年, and all three present pads both.
                                        Select Case -1
                                            Case mydatetmp.Text.IndexOf("月")
                                                texttmp = mydatetmp.Text.Replace("日", "")
                                            Case mydatetmp.Text.IndexOf("年")
                                                texttmp = mydatetmp.Text.Replace("月", ";" & Space(mydatetmp.Text.IndexOf("月") - 1)).Replace("日", "")
                                            Case mydatetmp.Text.IndexOf("日")
                                                texttmp = mydatetmp.Text.Replace("年", ";" & Space(mydatetmp.Text.IndexOf("年"))).Replace("月", "")
                                            Case Else
                                                texttmp = mydatetmp.Text.Replace("年", ";" & Space(mydatetmp.Text.IndexOf("年"))).Replace("月", ";" & Space(mydatetmp.Text.IndexOf("月") - 1)).Replace("日", "")
                                        End Select
                                End Select
                                Dim printslide As Int16 = 0
                                ' Piece n is drawn at printX + P字符间隔 × n × 3.937, so the padding
                                ' spaces shift text inside a column, while P字符间隔 sets the distance
                                ' between columns.
                                For Each printstr As String In texttmp.Split(";")
                                    e.Graphics.DrawString(printstr, Fontpreview(Tmbmx.Rows(i)("P字体")), Brushes.Black, CSng(printX + Tmbmx.Rows(i)("P字符间隔") * printslide * 3.937), printY)
                                    printslide += 1
                                Next
                            End If
                        Case "金额明细"
                            Dim moneytmp As Mymoney
                            moneytmp = BackPanel.Controls.Item(i)
                            ' slide counts the extra characters taken up by a multi-character
                            ' money sign, so digits after the sign are read that many positions
                            ' further along Text, while the column still follows printslide.
                            Dim slide, printslide As Int16
                            slide = 0
                            For printslide = 0 To moneytmp.digit - 1
                                ' At the position whose character matches the sign's first
                                ' character, the whole sign is drawn and pulled left by 0.2 × font
                                ' size plus (sign length − 1) × font size. For a 3-character sign
                                ' at 12 pt, that is 2.4 + 24 = 26.4.
                                If moneytmp.Text.Substring(printslide, 1) = moneytmp.moneysign.Substring(0, 1) Then
                                    e.Graphics.DrawString(moneytmp.Text.Substring(printslide, Len(moneytmp.moneysign)), Fontpreview(Tmbmx.Rows(i)("P字体")), Brushes.Black, printX + Tmbmx.Rows(i)("P字符间隔") * printslide * 3.937 - Fontpreview(Tmbmx.Rows(i)("P字体")).Size * 0.2 - (Len(moneytmp.moneysign) - 1) * Fontpreview(Tmbmx.Rows(i)("P字体")).Size, printY)
                                    slide = Len(moneytmp.moneysign) - 1
                                Else
                                    ' Text must hold at least digit + slide characters, or
                                    ' Substring throws and the Catch below ends the page.
                                    e.Graphics.DrawString(moneytmp.Text.Substring(printslide + slide, 1), Fontpreview(Tmbmx.Rows(i)("P字体")), Brushes.Black, printX + Tmbmx.Rows(i)("P字符间隔") * printslide * 3.937, printY)

                                End If
                            Next
                        Case "间隔框"
                            Dim spacetmp As Myspace
                            spacetmp = BackPanel.Controls.Item(i)
                            For printslide As Int16 = 0 To Len(spacetmp.Text) - 1
                                ' A "×" is drawn with a "○" under it, in the same cell; every
                                ' other character is drawn alone at its column.
                                If spacetmp.Text.Substring(printslide, 1) = "×" Then
                                    e.Graphics.DrawString("○", Fontpreview(Tmbmx.Rows(i)("P字体")), Brushes.Black, printX + Tmbmx.Rows(i)("P字符间隔") * printslide * 3.937, printY)
                                End If
                                e.Graphics.DrawString(spacetmp.Text.Substring(printslide, 1), Fontpreview(Tmbmx.Rows(i)("P字体")), Brushes.Black, printX + Tmbmx.Rows(i)("P字符间隔") * printslide * 3.937, printY)
                            Next
                        Case "检查框"
                            Dim checktmp As Mycheckbox
                            checktmp = BackPanel.Controls.Item(i)
                            Dim checkboxX, checkboxY As Single
                            ' The text is centred in the box using the font height on both axes,
                            ' and a negative offset (font taller or wider than the box) is clamped
                            ' to 0 so the text starts at the box's corner.
                            checkboxX = (printw - Fontpreview(Tmbmx.Rows(i)("P字体")).Height) / 2
                            checkboxY = (printh - Fontpreview(Tmbmx.Rows(i)("P字体")).Height) / 2
                            If checkboxX < 0 Then
                                checkboxX = 0
                            End If
                            If checkboxY < 0 Then
                                checkboxY = 0
                            End If
                            e.Graphics.DrawString(checktmp.Text, Fontpreview(Tmbmx.Rows(i)("P字体")), New SolidBrush(Color.Black), printX + checkboxX, printY + checkboxY)
                        Case "条形码"
                            Dim baramatmp As Mybarcode
                            baramatmp = BackPanel.Controls.Item(i)
                            ' Barcode and image controls are stretched to the element's scaled
                            ' width and height.
                            e.Graphics.DrawImage(baramatmp.Image, printX, printY, printw, printh)
                        Case "图片"
                            Dim imagetmp As Myimage
                            imagetmp = BackPanel.Controls.Item(i)
                            e.Graphics.DrawImage(imagetmp.Image, printX, printY, printw, printh)
                        Case Else
                            ' A label whose MT1 is "直线" is drawn as a filled black rectangle of
                            ' the element's size; its text, if any, is still drawn below.
                            If Tmbmx.Rows(i)("M控件类型") = "标签" And Tmbmx.Rows(i)("MT1") = "直线" Then
                                e.Graphics.FillRectangle(Brushes.Black, printX, printY, printw, printh)

                            End If

                            Dim printstrX, printstrY As Single
                            Dim printlength As Single
                            printstrY = 0
                            printstrX = 0
                            printlength = 0
                            ' Estimated width counts characters with code below 256 as half a unit
                            ' and all others as one. For example, "AB中" gives 0.5 + 0.5 + 1 = 2.
                            For printslide As Int16 = 0 To Len(BackPanel.Controls.Item(i).Text) - 1
                                If AscW(BackPanel.Controls.Item(i).Text.Substring(printslide, 1)) < 256 Then
                                    printlength += 0.5
                                Else
                                    printlength += 1
                                End If
                            Next
                            ' Alignment applies only when the estimated text width fits inside
                            ' printw; otherwise both offsets stay 0 (top-left). MT3 sets the
                            ' vertical position and MT4 the horizontal one.
                            If Fontpreview(Tmbmx.Rows(i)("P字体")).GetHeight() * 0.3528 * printlength < printw Then
                                Select Case CStr(Tmbmx.Rows(i)("MT3"))
                                    Case "居中"
                                        printstrY = (printh - (Fontpreview(Tmbmx.Rows(i)("P字体")).GetHeight())) / 2
                                    Case "靠下"
                                        printstrY = printh - Fontpreview(Tmbmx.Rows(i)("P字体")).GetHeight()
                                End Select
                                Select Case CStr(Tmbmx.Rows(i)("MT4"))
                                    Case "居中"
                                        printstrX = (printw - Fontpreview(Tmbmx.Rows(i)("P字体")).GetHeight() * printlength) / 2
                                    Case "靠右"
                                        printstrX = printw - Fontpreview(Tmbmx.Rows(i)("P字体")).GetHeight() * printlength
                                End Select
                            End If

                            Dim changeline As Single = 0
                            ' With wrapping, changeline is Round(ratio) + 1 once ratio = height ×
                            ' 0.3528 × length × 2 / printw exceeds 1. For a ratio of 2.4, that is
                            ' 2 + 1 = 3 extra lines, and centred or bottom text is raised by 3
                            ' line heights. Math.Round rounds halves to even, so 2.5 gives 2.
                            If Tmbmx.Rows(i)("P自动换行") = True Then
                                If Fontpreview(Tmbmx.Rows(i)("P字体")).GetHeight() * 0.3528 * printlength * 2 / printw > 1 Then
                                    changeline = Round(Fontpreview(Tmbmx.Rows(i)("P字体")).GetHeight() * 0.3528 * printlength * 2 / printw) + 1
                                End If
                                Select Case CStr(Tmbmx.Rows(i)("MT3"))
                                    Case "居中"
                                        printstrY = ((printh - (Fontpreview(Tmbmx.Rows(i)("P字体")).GetHeight())) / 2) - changeline * Fontpreview(Tmbmx.Rows(i)("P字体")).GetHeight() * 0.3528
                                    Case "靠下"
                                        printstrY = printh - Fontpreview(Tmbmx.Rows(i)("P字体")).GetHeight() - changeline * Fontpreview(Tmbmx.Rows(i)("P字体")).GetHeight() * 0.3528
                                End Select
                            End If
                            ' Raising text for extra lines or aligning oversized text can push an
                            ' offset negative, so each one is clamped to the element's own corner.
                            If printstrY < 0 Then printstrY = 0
                            If printstrX < 0 Then printstrX = 0

                            ' A positive character spacing always wins: characters are placed one
                            ' by one, and the wrap and shrink settings are ignored.
                            If Tmbmx.Rows(i)("P字符间隔") > 0 Then
                                For printslide As Int16 = 0 To Len(BackPanel.Controls.Item(i).Text) - 1
                                    e.Graphics.DrawString(BackPanel.Controls.Item(i).Text.Substring(printslide, 1), Fontpreview(Tmbmx.Rows(i)("P字体")), New SolidBrush(Color.Black), printX + printstrX + Tmbmx.Rows(i)("P字符间隔") * printslide * 3.937, printY + printstrY)
                                Next
                            Else
                                ' Select Case True takes the first flag that is set, so wrapping
                                ' wins over shrink-to-fit when both are on.
                                Select Case True
                                    Case Tmbmx.Rows(i)("P自动换行")
                                        ' Drawing into a RectangleF lets GDI+ wrap the text inside
                                        ' the element's box.
                                        Dim RectF As New RectangleF(printX + printstrX, printY + printstrY, printw, printh)
                                        e.Graphics.DrawString(BackPanel.Controls.Item(i).Text, Fontpreview(Tmbmx.Rows(i)("P字体")), New SolidBrush(Color.Black), RectF)
                                    Case Tmbmx.Rows(i)("p缩小字体填充")
                                        Dim printlength2 As Single
                                        printlength2 = 0
                                        For printslide As Int16 = 0 To Len(BackPanel.Controls.Item(i).Text) - 1
                                            If AscW(BackPanel.Controls.Item(i).Text.Substring(printslide, 1)) < 256 Then
                                                printlength2 += 0.5
                                            Else
                                                printlength2 += 1
                                            End If
                                        Next
                                        Dim Mydrawfont, Mydrawfont2 As Font
                                        Mydrawfont = Fontpreview(Tmbmx.Rows(i)("P字体"))
                                        Mydrawfont2 = Fontpreview(Tmbmx.Rows(i)("P字体"))
                                        ' Ceiling(printw / line height) is how many unit-width
                                        ' characters fit; while that is below the text's width,
                                        ' the size drops by 0.01 from the template size down to 1.
                                        ' The first size that fits is drawn, and if none fits,
                                        ' nothing is drawn.
                                        If (Ceiling(printw / Mydrawfont2.GetHeight())) < printlength2 Then
                                            For Myfontsize As Single = Mydrawfont2.Size To 1 Step -0.01
                                                Using Myfont As New Font(Mydrawfont2.Name, Myfontsize, Mydrawfont2.Style)
                                                If (Ceiling(printw / Myfont.GetHeight())) >= printlength2 Then
                                                    e.Graphics.DrawString(BackPanel.Controls.Item(i).Text, Myfont, Brushes.Black, printX + printstrX, printY + printstrY)
                                                    Exit For
                                                End If
                                                End Using
                                            Next
                                        Else
                                            e.Graphics.DrawString(BackPanel.Controls.Item(i).Text, Fontpreview(Tmbmx.Rows(i)("P字体")), New SolidBrush(Color.Black), printX + printstrX, printY + printstrY)
                                        End If

                                    Case Else
                                        e.Graphics.DrawString(BackPanel.Controls.Item(i).Text, Fontpreview(Tmbmx.Rows(i)("P字体")), New SolidBrush(Color.Black), printX + printstrX, printY + printstrY)
                                End Select
                            End If
                    End Select
                End If
            Next
            '批量打印计数器
            If batchcount > 0 Then
                ' pagenumber is only ever advanced here, so it indexes the batchdata row of the
                ' next page; printing stops once it reaches batchcount.
                pagenumber += 1
                If pagenumber < batchcount Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End If
        Catch ex As Exception
            ' An exception ends the page after a message box; if it comes before the batch
            ' counter, HasMorePages keeps its default of False and the job stops.
            MsgBox(ex.Message)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' The menu item and the toolbar button share this handler.
    ''' </summary>
    Private Sub 打印预览ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 打印预览ToolStripMenuItem.Click, btnPreview.Click
        Preview()
    End Sub

#Region " 选择控件清空数据源"
    ''' <summary>
    ''' Only controls whose Tmbmx type is "下拉框" are touched, and each one has its inner C1Combo1
    ''' data source set to Nothing; an index or cast error is shown in a message box and ends the
    ''' loop.
    ''' </summary>
    Private Sub removedata()
        Dim removeslide As Int16
        Try
            For removeslide = 0 To BackPanel.Controls.Count - 1
                If Tmbmx.Rows(removeslide)("M控件类型") = "下拉框" Then
                    Dim combodatasource As Mycombo
                    combodatasource = BackPanel.Controls.Item(removeslide)
                    combodatasource.C1Combo1.DataSource = Nothing
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

End Class
