' Handles the note form's menu items and toolbar buttons for batch printing, single printing,
' template design, saving data, browsing the data table, number registration, querying, following
' related notes and editing relations. Most handlers open a modal dialog and act only when it
' returns OK, refreshing tables of the shared dataset DS1 through MyCommand1, MyCommand2 or
' Mycommand3 and refilling the BackPanel controls through Filldata, Reload, Moverow or Recontrol.
' BackPanel.Controls and the rows of Tmbmx are matched by index, so control j is described by
' Tmbmx row j. CoverPanel is brought to the front while controls are refilled and sent back
' afterwards. Each handler catches exceptions and shows their message in a box.
Imports System
Imports System.Data.OleDb
Imports C1.Win.C1FlexGrid
Imports Microsoft.Win32
Partial Public Class frmnote
    Inherits System.Windows.Forms.Form

    Private Sub 批量套打ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 批量套打ToolStripMenuItem.Click, btnbatchprint.Click
        Try
            Dim i As Int16, j As Int16
            Dim frmbatchprint As New frmintegrate
            Dim myvalue As String
            frmbatchprint.Text = "批量套打-" & Me.Text
            frmbatchprint.Myformula = Tpjmb.Rows(0)("模板公式")
            If frmbatchprint.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' When the dialog reports Mydiaok, 模板明细表 is cleared and refilled from MyCommand2
                ' before its rows are read below.
                If frmbatchprint.Mydiaok = True Then
                    DS1.Tables("模板明细表").Clear()
                    MyCommand2.Fill(DS1.Tables("模板明细表"))
                End If
                removedata()
                Me.CoverPanel.BringToFront()
                ' batchcount is the row count of the dialog's grid, and batchprintmode is the
                ' dialog's Printmode.
                batchcount = frmbatchprint.C1FlexGrid1.Rows.Count
                batchprintmode = frmbatchprint.Printmode
                ' Fills batchdata one column per Tmbmx row: the row's 套打表数据 text is split on "|"
                ' and piece n goes to batchdata(n, j), starting at 1. For example, "A|B|C" in row
                ' 2 gives batchdata(1,2)="A", batchdata(2,2)="B" and batchdata(3,2)="C"; index 0
                ' is not written.
                For j = 0 To Tmbmx.Rows.Count - 1
                    i = 1
                    For Each myvalue In Tmbmx.Rows(j)("套打表数据").Split("|")
                        batchdata(i, j) = myvalue
                        i = i + 1
                    Next
                Next
                Preview()
                ' batchcount and batchprintmode hold the batch only for the Preview call. Both are
                ' reset to 0 before the form is refilled for single use.
                batchcount = 0
                batchprintmode = 0
                ' After the preview, Filldata(0) refills the controls and the new-note handler
                ' runs with the same sender and event arguments.
                Filldata(0)
                新开票ToolStripMenuItem_Click(sender, e)
                Me.CoverPanel.SendToBack()
            End If
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sets msgdog from regdate. The first BackPanel control whose Tmbmx row has M控件类型 "日期" decides
    ''' the date: its value if IsDate accepts it, otherwise today. The method returns right after
    ''' that first date control.
    ''' </summary>
    Private Sub Testdog()
        Dim MyDogok As Boolean
        Dim i As Int16
        Dim MyDatectrl As Mydate
        Try
            For i = 0 To Me.BackPanel.Controls.Count - 1
                If Tmbmx.Rows(i)("M控件类型") = "日期" Then
                    MyDatectrl = Me.BackPanel.Controls(i)
                    If IsDate(MyDatectrl.Value) = False Then
                        msgdog = Not regdate(Date.Today)
                        Exit Sub
                    Else
                        msgdog = Not regdate(MyDatectrl.Value)
                        Exit Sub
                    End If
                End If

            Next
            ' Reached only when the loop finds no date control, so today's date is passed to
            ' regdate.
            If MyDogok = False Then
                msgdog = Not regdate(Date.Today)
            End If
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 打印ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 打印ToolStripMenuItem.Click, btnPrint.Click
        Dim MyPagesize As Printing.PaperSize
        Dim MyFrmPreview As frmPreview
        Dim MyPrintdialog As PrintDialog
        Dim MyPrintDocument As Printing.PrintDocument
        Try
            MyPrintDocument = New Printing.PrintDocument
            MyFrmPreview = New frmPreview

            ' PaperSize takes hundredths of an inch, and 3.937 converts millimetres to that unit.
            ' For example, 页宽 210 and 页高 297 give 826.77 and 1169.29, which become 827 and 1169 in
            ' the integer arguments.
            MyPagesize = New Printing.PaperSize("自定义纸张", Tpjmb.Rows(0)("页宽") * 3.937, Tpjmb.Rows(0)("页高") * 3.937)
            MyPrintDocument.DefaultPageSettings.PaperSize = MyPagesize
            ' The page is switched to landscape only when 横向 is False; otherwise the default
            ' orientation is kept.
            If Tpjmb.Rows(0)("横向") = False Then
                MyPrintDocument.DefaultPageSettings.Landscape = True
            End If
            MyPrintdialog = New PrintDialog
            MyPrintdialog.Document = MyPrintDocument
            If MyPrintdialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The chosen printer's name selects its calibration row in Jzdataview. If there is
                ' no row for that printer, printing stops with a message.
                Jzdataview.RowFilter = "打印机名称='" & MyPrintdialog.PrinterSettings.PrinterName & "'"
                If Jzdataview.Count = 0 Then
                    MsgBox("设置打印机不存在,请重新在打印校准中设置打印机。", vbExclamation)
                    Exit Sub
                End If
                ' Top and left offsets from the first matching calibration row are stored for the
                ' PrintPage handler.
                MyAdjustTop = Jzdataview(0)("顶边距")
                MyAdjustLeft = Jzdataview(0)("左边距")
                ' The handler is attached to a PrintDocument created in this call, so each print
                ' attaches it once. Testdog sets msgdog before Print starts.
                AddHandler MyPrintDocument.PrintPage, AddressOf Me.PrintDocument_PrintPage
                Testdog()
                MyPrintdialog.Document.Print()
            End If
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 票据设计ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 票据设计ToolStripMenuItem.Click, btnNoteset.Click
        Dim frmNotesetform As frmnotesetup
        Try

            frmNotesetform = New frmnotesetup
            frmNotesetform.Text = Me.Text
            frmNotesetform.ShowDialog()
            ' Reload runs after the design dialog closes, whatever its result.
            Me.Reload()
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 保存资料ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 保存资料ToolStripMenuItem.Click, btnSavedata.Click
        Dim MyCombo As Mycombo
        Dim Res As Boolean
        Dim i, j As Int16

        Try
            ' When the selected control (consel) is a combo box, the user must confirm a text that
            ' already exists in its list or an empty text.
            If Tmbmx.Rows(consel)("M控件类型") = "下拉框" Then
                MyCombo = Me.BackPanel.Controls(consel)

                If Not MyCombo.C1Combo1.FindStringExact(MyCombo.C1Combo1.Text) = -1 Then
                    If MsgBox("‘" & MyCombo.C1Combo1.Text & "’已存在，是否继续？", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
                If MyCombo.C1Combo1.Text = "" Then
                    If MsgBox(MyCombo.Name & "内容为空,是否继续？", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If
            frmprogress = New frmprogress
            frmprogress.Text = "正在保存数据..."
            frmprogress.Show()
            ' Keeps only the Fdataview rows with 属性 'F' whose 所属选项卡 equals the selected control's
            ' 关联表名称.
            Fdataview.RowFilter = "属性='F'and 所属选项卡='" + Tmbmx.Rows(consel)("关联表名称") + "'"
            ' For each column row, the control in the same 关联表名称 and 分组 as the selected control
            ' whose 关联表字段 equals the row's 列名 has its text appended to 数值 after a "|". For
            ' example, 数值 "a|b" with control text "c" becomes "a|b|c".
            For i = 0 To Fdataview.Count - 1
                Res = False
                For j = 0 To Tmbmx.Rows.Count - 1

                    ' Tmbmx rows with a null 关联表名称 or 分组 are skipped.
                    If Not IsDBNull(Tmbmx.Rows(j)("关联表名称")) And Not IsDBNull(Tmbmx.Rows(j)("分组")) Then
                        If Tmbmx.Rows(consel)("关联表名称") = Tmbmx.Rows(j)("关联表名称") And _
                        Tmbmx.Rows(consel)("分组") = Tmbmx.Rows(j)("分组") _
                        And Tmbmx.Rows(j)("关联表字段") = Fdataview(i)("列名") Then
                            ' A "|" inside the text would add an extra segment and shift the
                            ' positions of later values, so saving stops instead.
                            If Me.BackPanel.Controls(j).Text.IndexOf("|") >= 0 Then
                                frmprogress.Close()
                                MsgBox("数据中不能包括'|'字符,请修改！", MsgBoxStyle.Information)
                                Exit Sub
                            End If
                            Fdataview(i)("数值") = Fdataview(i)("数值") + "|" + Me.BackPanel.Controls(j).Text
                            Res = True
                            Exit For
                        End If
                    End If

                Next
                ' Columns with no matching control still get a bare "|", so "a|b" becomes "a|b|".
                ' Every column gains one segment, and a given position refers to the same record
                ' in all columns.
                If Res = False Then
                    Fdataview(i)("数值") = Fdataview(i)("数值") + "|"
                End If
            Next
            frmprogress.ProgressBar1.Value = 10
            Me.Validate()
            DS1.Tables("资料表").EndInit()
            ' Writes the changed 资料表 rows through Mycommand3, then Filldata(30) refills the form.
            Mycommand3.Update(DS1.Tables("资料表"))


            Filldata(30)

            MsgBox("保存资料成功！", MsgBoxStyle.Information)
        Catch ex As System.Exception
            ' On error, the progress form is closed only if it was created and is not yet
            ' disposed.
            If frmprogress IsNot Nothing AndAlso Not frmprogress.IsDisposed Then frmprogress.Close()
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 资料表ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 资料表ToolStripMenuItem.Click, btnData.Click
        Dim frmDataform As frmData
        Try
            frmDataform = New frmData
            ' The selected control's 关联表名称 is passed to the data form only when it is neither null
            ' nor empty.
            If Not IsDBNull(Tmbmx.Rows(consel)("关联表名称")) Then
                If Tmbmx.Rows(consel)("关联表名称") <> "" Then
                    frmDataform.contablename = Tmbmx.Rows(consel)("关联表名称")
                End If
            End If
            If frmDataform.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.CoverPanel.BringToFront()
                ' When the dialog's resultdata is True, Reload rebuilds the form; otherwise only
                ' Filldata(0) refills the values.
                If frmDataform.resultdata = True Then
                    Reload()
                Else
                    Filldata(0)
                End If
                Me.CoverPanel.SendToBack()
            End If
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 票据登记ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 票据登记ToolStripMenuItem.Click, btnNotereg.Click
        Dim frmnoteregistform As frmnotereg
        Try
            frmnoteregistform = New frmnotereg
            frmnoteregistform.Text = "号码登记-" & Me.Text
            If frmnoteregistform.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The registered number is stored in the in-memory 票据号码 field of the template row
                ' before fillno runs.
                Tpjmb.Rows(0)("票据号码") = frmnoteregistform.resultValue
                fillno()
            End If
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the navigation items by position: at Myrownumber 1 first and previous are disabled,
    ''' at Myrowcount - 1 last and next are disabled, and in other cases all four follow b.
    ''' </summary>
    Private Sub batchbtn(ByVal b As Boolean)

        Try
            Select Case Myrownumber
                Case 1
                    最前页ToolStripMenuItem.Enabled = False
                    上一页ToolStripMenuItem.Enabled = False
                    最后页ToolStripMenuItem.Enabled = b
                    下一页ToolStripMenuItem.Enabled = b
                Case Myrowcount - 1
                    最前页ToolStripMenuItem.Enabled = b
                    上一页ToolStripMenuItem.Enabled = b
                    最后页ToolStripMenuItem.Enabled = False
                    下一页ToolStripMenuItem.Enabled = False
                Case Else
                    最前页ToolStripMenuItem.Enabled = b
                    上一页ToolStripMenuItem.Enabled = b
                    最后页ToolStripMenuItem.Enabled = b
                    下一页ToolStripMenuItem.Enabled = b
            End Select


        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 票据查询ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 票据查询ToolStripMenuItem.Click, btnNotesql.Click
        Dim frmNotesqlform As frmintegrate
        Dim i, m, l, k As Int16
        Try
            frmNotesqlform = New frmintegrate
            frmNotesqlform.Text = "票据查询-" & Me.Text
            If frmNotesqlform.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The query's RowFilter, selected row and grid row count are kept on the form, and
                ' every control is cleared before the new values are loaded.
                MyRowFilter = frmNotesqlform.dv1.RowFilter
                For i = 0 To Tmbmx.Rows.Count - 1
                    Clearcontrol(i)
                Next
                Myrownumber = frmNotesqlform.Myrowsel

                Myrowcount = frmNotesqlform.C1FlexGrid1.Rows.Count

                batchbtn(True)
                ' For each BackPanel control m whose name equals a grid column name, SQLdata(k, m)
                ' receives printcell(k, l) for every grid row k. Controls with no matching column
                ' keep their earlier SQLdata. Moverow then shows the current row.
                For m = 0 To Me.BackPanel.Controls.Count - 1
                    For l = 0 To frmNotesqlform.C1FlexGrid1.Cols.Count - 1
                        If frmNotesqlform.C1FlexGrid1.Cols(l).Name = Me.BackPanel.Controls(m).Name Then
                            For k = 0 To frmNotesqlform.C1FlexGrid1.Rows.Count - 1
                                SQLdata(k, m) = frmNotesqlform.printcell(k, l)
                            Next
                            Exit For
                        End If
                    Next
                Next
                Moverow()
            End If
            ' This reload of 模板明细表 runs whatever the dialog returned, whenever Mydiaok is True.
            If frmNotesqlform.Mydiaok = True Then
                DS1.Tables("模板明细表").Clear()
                MyCommand2.Fill(DS1.Tables("模板明细表"))
            End If
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the related note named by the clicked item and copies field values into it. The item's
    ''' position in the "|"-separated 关联票据 selects the entry at the same position in 关联字段. For
    ''' example, with 关联票据 "A|B" and 关联字段 "x=y|p=q;r=s", clicking "B" gives relation "p=q;r=s".
    ''' </summary>
    Private Sub CreateMenuItemClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim str As String
        Dim Searchitem As String
        Dim mdata() As String
        Dim relation As String
        Dim sumcount As Int16
        Dim c, j As Int16
        'for pagamedesign control
        Dim MyTextBox As Mytextbox
        Dim MyLabel As Mylabel
        Dim MyDate As Mydate
        Dim MyMoney As Mymoney
        Dim MySpace As Myspace
        Dim MyCheckbox As Mycheckbox
        Dim MyCombo As Mycombo
        Dim MyBarcode As Mybarcode
        Dim m As String
        Dim i As Int16
        Dim MyObjComboBox As Mycombo
        'end
        Try
            relation = ""
            sumcount = 0
            '将关系中的数据赋给数组
            If Not IsDBNull(Tpjmb.Rows(0)("关联票据")) Then
                If Tpjmb.Rows(0)("关联票据") <> "" Then
                    For Each m In Tpjmb.Rows(0)("关联票据").Split("|")
                        If m = sender.text Then
                            c = 0
                            For Each str In Tpjmb.Rows(0)("关联字段").Split("|")
                                ' sumcount grows only for entries passed before the match, so it
                                ' equals the matched item's index in 关联字段.
                                If c = sumcount Then
                                    relation = str
                                    Exit For
                                End If
                                c = c + 1
                            Next

                            Exit For
                        End If
                        sumcount = sumcount + 1
                    Next
                End If
            End If
            ' mdata holds up to 256 collected values.
            ReDim mdata(255)
            If relation <> "" Then
                Searchitem = relation
                Text = sender.text
                ' For each "source=target" pair, the control whose 控件名称 equals the text before "="
                ' is read according to its type into mdata(i). For "p=q", that is the control
                ' named "p".
                For Each m In relation.Split(";")
                    For j = 0 To Tmbmx.Rows.Count - 1
                        If Tmbmx.Rows(j)("控件名称") = m.Substring(0, m.IndexOf("=")) Then
                            Select Case Tmbmx.Rows(j)("M控件类型")
                                Case "编辑框"
                                    MyTextBox = Me.BackPanel.Controls(j)
                                    mdata(i) = MyTextBox.Value
                                Case "标签"
                                    MyLabel = Me.BackPanel.Controls(j)

                                    mdata(i) = MyLabel.Value

                                Case "日期"
                                    MyDate = Me.BackPanel.Controls(j)
                                    If Not IsDBNull(MyDate.Value) Then
                                        mdata(i) = MyDate.Value

                                    End If
                                Case "金额明细"
                                    MyMoney = Me.BackPanel.Controls(j)
                                    If Not IsDBNull(MyMoney.value) Then
                                        mdata(i) = MyMoney.value

                                    End If
                                Case "间隔框"
                                    MySpace = Me.BackPanel.Controls(j)
                                    If Not IsDBNull(MySpace.Value) Then
                                        mdata(i) = MySpace.Value

                                    End If
                                Case "检查框"
                                    MyCheckbox = Me.BackPanel.Controls(j)

                                    mdata(i) = MyCheckbox.Checked

                                Case "下拉框"
                                    MyCombo = Me.BackPanel.Controls(j)

                                    mdata(i) = MyCombo.C1Combo1.Text
                                Case "条形码"
                                    MyBarcode = Me.BackPanel.Controls(j)
                                    If Not IsDBNull(MyBarcode.Value) Then

                                        mdata(i) = MyBarcode.Value

                                    End If
                            End Select
                            ' i advances only when a source control matches.
                            i = i + 1
                        End If
                    Next
                Next
                ' i is reset for the second pass. Text was set to the clicked item's text before
                ' frmnote_Load runs.
                i = 0
                Call frmnote_Load(sender, e)
                ' The second pass matches the text after the first "=" ("q" in "p=q") and writes
                ' mdata(i) through Recontrol. Here i advances once per pair, so values line up
                ' with pairs only when each source name matched exactly one control. A pair
                ' without "=" makes Substring throw, which is caught and shown.
                For Each m In Searchitem.Split(";")
                    For j = 0 To Me.BackPanel.Controls.Count - 1
                        If Tmbmx.Rows(j)("控件名称") = m.Substring(m.IndexOf("=") + 1, Len(m) - m.IndexOf("=") - 1) Then
                            ' consel is set to the target control so that Recontrol and
                            ' MyRowChange act on it.
                            consel = j
                            Recontrol(j, mdata(i))
                            If Tmbmx.Rows(j)("M控件类型") = "下拉框" Then
                                MyObjComboBox = Me.BackPanel.Controls(j)
                                ' A combo box row change is raised only when the value is
                                ' non-empty and found in the list. comboopen is True only for the
                                ' duration of that call.
                                If Not (MyObjComboBox.C1Combo1.FindStringExact(mdata(i)) = -1) And Not (mdata(i) = "") Then

                                    comboopen = True
                                    Call MyRowChange(MyObjComboBox.C1Combo1, e)
                                    comboopen = False
                                End If
                            End If
                        End If
                    Next
                    i = i + 1
                Next
            Else
                ' Shown when the clicked item's text is not found in 关联票据, or when 关联票据 is null or
                ' empty.
                MsgBox("关联票据不存在！", vbExclamation)
            End If
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 编辑关系ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 编辑关系ToolStripMenuItem.Click
        Dim frmNotetreeform As frmrelationnote
        Try
            frmNotetreeform = New frmrelationnote
            frmNotetreeform.Text = "编辑关系-" & Me.Text
            ' After OK, 票据模板表 is cleared and refilled from MyCommand1, and then Fillrelation runs.
            If frmNotetreeform.ShowDialog() = Windows.Forms.DialogResult.OK Then
                DS1.Tables("票据模板表").Clear()
                MyCommand1.Fill(DS1.Tables("票据模板表"))
                Fillrelation()
            End If
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub


End Class
