' Handles grid behaviour and printing for the frmintegrate form: per-row formula evaluation, edit
' rules, page setup, and printing or previewing C1FlexGrid1. fillrow reads the semicolon-separated
' entries of Myformula, substitutes one row's cell values into each expression and evaluates it
' through AxScriptControl1. Before any preview or print, c1doc_page replaces the on-screen look
' with a black-and-white print look and applies the stored page settings through c1docset;
' returnflex must run afterwards to restore the screen look. Page settings live in row 0 of
' Tprintset; printdocset loads them into printdoc, and the page setup handler writes them back.
' Much of the behaviour applies only when the form title starts with 批量套打.
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class frmintegrate
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

#End Region

    ''' <summary>
    ''' Recomputes the formula columns of one grid row. Each Myformula entry has the shape
    ''' [Target]=expression, e.g. "[Total]=[Price]*[Qty]". The target caption is taken between the
    ''' first character and the character before "=", which gives "Total". For a column whose
    ''' caption equals it, the bracketed captions in the expression are replaced by this row's
    ''' values, and the result of Eval is written into that column. Entries run in order, so a later
    ''' formula sees targets computed earlier. Any error shows a message and stops the remaining
    ''' entries.
    ''' </summary>
    Private Sub fillrow(ByVal selrow As Int16)
        Try
            Dim Sourcerow As String
            Dim Desrow As String
            Dim DesrowCount As Int16
            Dim coli As Int16
            Dim table1() As String
            Dim Row As Integer
            Dim columntype As String

            table1 = Myformula.Split(";")
            For Row = 0 To table1.Length - 1
                Sourcerow = table1(Row)
                ' Skips the empty pieces that Split yields, such as the one after a trailing ';'.
                If Not Sourcerow = "" Then
                    DesrowCount = 0
                    ' Everything after the first '=' is the expression, so "[Total]=[Price]*[Qty]"
                    ' gives "[Price]*[Qty]".
                    Desrow = Sourcerow.Substring(Sourcerow.IndexOf("=") + 1, Len(Sourcerow) - Sourcerow.IndexOf("=") - 1)
                    ' Scans every column index. The Do form runs the body before testing, so
                    ' column 0 is always examined.
                    Do
                        If C1FlexGrid1.Cols(DesrowCount).Caption = Sourcerow.Substring(1, Sourcerow.IndexOf("=") - 2) Then
                            For coli = 0 To C1FlexGrid1.Cols.Count - 1
                                ' Stripping the outer characters matches a caption only when the
                                ' whole expression is a single bracketed column such as "[Price]".
                                ' That value is then copied straight across, and the evaluation
                                ' below overwrites it.
                                If Desrow.Substring(1, Len(Desrow) - 2) = C1FlexGrid1.Cols(coli).Caption Then
                                    C1FlexGrid1(selrow, DesrowCount) = C1FlexGrid1(selrow, coli)
                                    Exit For
                                End If
                            Next
                            ' Replaces every [caption] in the expression, ignoring case, with a
                            ' literal for this row. A Double column gives its number, or 0 when
                            ' null. A String column gives 0 when null or empty, the bare text when
                            ' it is numeric, and otherwise a quoted string with its inner quotes
                            ' doubled, so Ab"c becomes "Ab""c". Columns of other types stay as
                            ' [caption].
                            For coli = 0 To C1FlexGrid1.Cols.Count - 1
                                columntype = CType(C1FlexGrid1.Cols(coli), C1.Win.C1FlexGrid.RowCol).DataType.ToString
                                If columntype = "System.Double" Then
                                    If IsDBNull(C1FlexGrid1(selrow, coli)) Then
                                        Desrow = Replace(Desrow, "[" & C1FlexGrid1.Cols(coli).Caption & "]", "0", 1, -1, CompareMethod.Text)
                                    Else
                                        Desrow = Replace(Desrow, "[" & C1FlexGrid1.Cols(coli).Caption & "]", C1FlexGrid1(selrow, coli), 1, -1, CompareMethod.Text)
                                    End If
                                ElseIf columntype = "System.String" Then
                                    If IsDBNull(C1FlexGrid1(selrow, coli)) Then
                                        Desrow = Replace(Desrow, "[" & C1FlexGrid1.Cols(coli).Caption & "]", "0", 1, -1, CompareMethod.Text)
                                    ElseIf C1FlexGrid1(selrow, coli) = "" Then
                                        Desrow = Replace(Desrow, "[" & C1FlexGrid1.Cols(coli).Caption & "]", "0", 1, -1, CompareMethod.Text)
                                    Else
                                        Desrow = Replace(Desrow, "[" & C1FlexGrid1.Cols(coli).Caption & "]", IIf(IsNumeric(C1FlexGrid1(selrow, coli)), C1FlexGrid1(selrow, coli), """" & Replace(C1FlexGrid1(selrow, coli), """", """""") & """"), 1, -1, CompareMethod.Text)
                                    End If
                                End If
                            Next
                            ' The substituted text, e.g. "12.5*4", is evaluated by the script
                            ' control, and the result goes into the target column of this row.
                            C1FlexGrid1(selrow, DesrowCount) = AxScriptControl1.Eval(Desrow)
                        End If
                        DesrowCount = DesrowCount + 1
                    Loop While DesrowCount <= C1FlexGrid1.Cols.Count - 1
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' In batch-print mode, when the selection leaves a row, the formulas are recalculated for the
    ''' row just left, so edits there take effect once the user moves on. Nothing happens while
    ''' AllowDelete is on, or when the previous range had no row (-1).
    ''' </summary>
    Private Sub C1FlexGrid1_AfterSelChange(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs)
        Try
            If Me.Text.Substring(0, 4) = "批量套打" Then
                If e.NewRange.BottomRow <> e.OldRange.BottomRow And Not C1FlexGrid1.AllowDelete Then
                    If e.OldRange.BottomRow <> -1 Then
                        fillrow(e.OldRange.BottomRow)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 计算器ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 计算器ToolStripMenuItem.Click
        Try
            Dim Myye As Integer
            ' Starts the calculator as a separate process with normal focus; the form does not
            ' wait for it to close.
            Myye = Shell("CALC.EXE", Microsoft.VisualBasic.AppWinStyle.NormalFocus)
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' In batch-print mode, Beige columns act as read-only: while one is selected, editing is off
    ''' and no focus rectangle or highlight is drawn. Any other column is editable and shows a solid
    ''' focus rectangle.
    ''' </summary>
    Private Sub C1FlexGrid1_RowColChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If Me.Text.Substring(0, 4) = "批量套打" Then
                If C1FlexGrid1.Cols(C1FlexGrid1.ColSel).Style.BackColor.ToArgb = Drawing.Color.Beige.ToArgb Then
                    C1FlexGrid1.AllowEditing = False
                    C1FlexGrid1.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
                    C1FlexGrid1.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
                Else
                    C1FlexGrid1.AllowEditing = True
                    C1FlexGrid1.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies each grid column's width into the 模板明细表 table, with row i taking the width of column
    ''' i. The target field is named by title characters 2 and 3 followed by 表列宽. The table must not
    ''' have more rows than the grid has columns. Setting haschange makes closing the form prompt to
    ''' save.
    ''' </summary>
    Private Sub Changefield()
        Try
            Dim myrowcounti As Int16
            For myrowcounti = 0 To DS1.Tables("模板明细表").Rows.Count - 1
                DS1.Tables("模板明细表").Rows(myrowcounti).Item(Me.Text.Substring(2, 2) & "表列宽") = Me.C1FlexGrid1.Cols(myrowcounti).Width
            Next myrowcounti
            haschange = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' In row-selection mode a double-click picks a row. Its index is kept in Myrowsel before
    ''' AddFlexData runs, and setting DialogResult to OK closes the form when it is shown as a
    ''' dialog.
    ''' </summary>
    Private Sub C1FlexGrid1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1FlexGrid1.DoubleClick
        Try
            If Me.C1FlexGrid1.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row Then
                Myrowsel = Me.C1FlexGrid1.RowSel
                Me.AddFlexData()
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' With unsaved changes the user chooses: Yes saves through Mysave and closes, No closes and
    ''' drops the changes, and Cancel keeps the form open by cancelling the close.
    ''' </summary>
    Private Sub frmbatchprint_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If haschange = True Then
                Select Case MsgBox("是否保存对" & Me.Text.Substring(0, 4) & "的更改？", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation)
                    Case MsgBoxResult.Yes
                        Me.Mysave()
                        haschange = False
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 页面设置ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 页面设置ToolStripMenuItem.Click
        Try
            Dim Mypagesetup As New System.Windows.Forms.PageSetupDialog
            ' Loads the stored settings into printdoc first, so the dialog opens showing them.
            printdocset()
            Mypagesetup.Document = printdoc
            If Mypagesetup.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Tprintset.Rows(0).Item("横向") = printdoc.DefaultPageSettings.Landscape
                Tprintset.Rows(0).Item("纸张") = printdoc.DefaultPageSettings.PaperSize.PaperName
                Tprintset.Rows(0).Item("纸张宽度") = printdoc.DefaultPageSettings.PaperSize.Width
                Tprintset.Rows(0).Item("纸张高度") = printdoc.DefaultPageSettings.PaperSize.Height
                ' Margins are stored multiplied by 2.540650406504065, and printdocset and c1docset
                ' divide by the same factor. A margin of 100 is stored as about 254.07 and read
                ' back as 100.
                Tprintset.Rows(0).Item("下") = printdoc.DefaultPageSettings.Margins.Bottom * 2.540650406504065
                Tprintset.Rows(0).Item("上") = printdoc.DefaultPageSettings.Margins.Top * 2.540650406504065
                Tprintset.Rows(0).Item("右") = printdoc.DefaultPageSettings.Margins.Right * 2.540650406504065
                Tprintset.Rows(0).Item("左") = printdoc.DefaultPageSettings.Margins.Left * 2.540650406504065
                ' Validate commits pending edits in the focused control; the table is then passed
                ' to Mycommandprintset.Update to be written back.
                Me.Validate()
                DSprintset.Tables("打印机设置表").EndInit()
                Mycommandprintset.Update(DSprintset.Tables("打印机设置表"))
            End If
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Applies row 0 of Tprintset to printdoc. The paper is matched by name against the printer's
    ''' sizes. If none matches, the current size is kept; if several share the name, the last one
    ''' wins. Margins are divided by the storage factor and end up as whole numbers, because Margins
    ''' holds integers.
    ''' </summary>
    Private Sub printdocset()
        Try
            Dim i As Int16
            printdoc.DefaultPageSettings.Landscape = CType(Tprintset.Rows(0).Item("横向"), Boolean)
            For i = 0 To printdoc.PrinterSettings.PaperSizes.Count - 1
                If printdoc.PrinterSettings.PaperSizes(i).PaperName = Tprintset.Rows(0).Item("纸张") Then
                    printdoc.DefaultPageSettings.PaperSize = printdoc.PrinterSettings.PaperSizes(i)
                End If
            Next
            printdoc.DefaultPageSettings.Margins.Bottom = Tprintset.Rows(0).Item("下") / 2.540650406504065
            printdoc.DefaultPageSettings.Margins.Top = Tprintset.Rows(0).Item("上") / 2.540650406504065
            printdoc.DefaultPageSettings.Margins.Right = Tprintset.Rows(0).Item("右") / 2.540650406504065
            printdoc.DefaultPageSettings.Margins.Left = Tprintset.Rows(0).Item("左") / 2.540650406504065
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same mapping as printdocset, but to the grid's own print document, which preview
    ''' and printing use.
    ''' </summary>
    Private Sub c1docset()
        Try
            Dim i As Int16
            C1FlexGrid1.PrintParameters.PrintDocument.DefaultPageSettings.Landscape = CType(Tprintset.Rows(0).Item("横向"), Boolean)
            For i = 0 To C1FlexGrid1.PrintParameters.PrintDocument.PrinterSettings.PaperSizes.Count - 1
                If C1FlexGrid1.PrintParameters.PrintDocument.PrinterSettings.PaperSizes(i).PaperName = Tprintset.Rows(0).Item("纸张") Then
                    C1FlexGrid1.PrintParameters.PrintDocument.DefaultPageSettings.PaperSize = C1FlexGrid1.PrintParameters.PrintDocument.PrinterSettings.PaperSizes(i)
                End If
            Next
            C1FlexGrid1.PrintParameters.PrintDocument.DefaultPageSettings.Margins.Bottom = Tprintset.Rows(0).Item("下") / 2.540650406504065
            C1FlexGrid1.PrintParameters.PrintDocument.DefaultPageSettings.Margins.Top = Tprintset.Rows(0).Item("上") / 2.540650406504065
            C1FlexGrid1.PrintParameters.PrintDocument.DefaultPageSettings.Margins.Right = Tprintset.Rows(0).Item("右") / 2.540650406504065
            C1FlexGrid1.PrintParameters.PrintDocument.DefaultPageSettings.Margins.Left = Tprintset.Rows(0).Item("左") / 2.540650406504065
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the grid into its print look. Beige columns are turned White and their indices flagged
    ''' in c, so returnflex can paint them Beige again. Editing, highlight and the focus rectangle
    ''' are switched off, and borders and backgrounds become black and white. Finally the stored
    ''' page settings are applied, and the header (the form title) and footer (today's date and page
    ''' text) are set.
    ''' </summary>
    Private Sub c1doc_page()
        Try
            Dim myflexi As Int16
            For myflexi = 0 To C1FlexGrid1.Cols.Count - 1
                If C1FlexGrid1.Cols(myflexi).Style.BackColor.ToArgb = Drawing.Color.Beige.ToArgb Then
                    C1FlexGrid1.Cols(myflexi).Style.BackColor = Drawing.Color.White
                    c(myflexi) = True
                End If
            Next myflexi
            With C1FlexGrid1
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
                .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
                .HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
                .AllowEditing = False
                .Sort(C1.Win.C1FlexGrid.SortFlags.None, .ColSel)
            End With
            With C1FlexGrid1.Styles
                .Normal.Border.Color = System.Drawing.Color.Black
                .Fixed.Border.Color = System.Drawing.Color.Black
                .Fixed.BackColor = System.Drawing.Color.White
                .Normal.BackColor = System.Drawing.Color.White
            End With
            c1docset()
            C1FlexGrid1.PrintParameters.Footer = (vbTab & vbTab & "   打印日期：" & System.DateTime.Today.ToLongDateString & "   第{0}" & "页/共{1}页")
            C1FlexGrid1.PrintParameters.HeaderFont = New System.Drawing.Font("宋体", 16, System.Drawing.FontStyle.Bold)
            C1FlexGrid1.PrintParameters.Header = (vbTab & Me.Text)
            C1FlexGrid1.PrintParameters.PrintGridFlags = 0
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 打印预览ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnpreview.Click, 打印预览ToolStripMenuItem.Click
        Try
            Dim frmPreview As New frmPreview
            ' c1doc_page must run before the preview is built, and returnflex after the dialog
            ' closes. If the preview steps throw, returnflex is skipped and the grid keeps its
            ' print look.
            c1doc_page()
            frmPreview.C1PrintPreview1.Document = C1FlexGrid1.PrintParameters.PrintDocument
            frmPreview.c1pBtnFilePrint1.Action = C1.Win.C1PrintPreview.ToolBarButtonActionEnum.FilePrint
            frmPreview.ShowDialog()
            frmPreview.Dispose()
            returnflex()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes c1doc_page. It restores the on-screen border, highlight and colours, re-enables
    ''' editing and the focus rectangle only in batch-print mode, and paints every column flagged in
    ''' c Beige again.
    ''' </summary>
    Private Sub returnflex()
        Try
            With C1FlexGrid1
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
                If Me.Text.Substring(0, 4) = "批量套打" Then
                    .FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
                    .AllowEditing = True
                End If
                .HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
            End With
            With C1FlexGrid1.Styles
                .Normal.Border.Color = System.Drawing.SystemColors.Control
                .Fixed.Border.Color = System.Drawing.SystemColors.ControlDark
                .Fixed.BackColor = System.Drawing.SystemColors.Control
                .Normal.BackColor = System.Drawing.Color.AliceBlue
            End With
            Dim myflexi As Int16
            For myflexi = 0 To C1FlexGrid1.Cols.Count - 1
                If c(myflexi) = True Then
                    C1FlexGrid1.Cols(myflexi).Style.BackColor = Drawing.Color.Beige
                End If
            Next myflexi
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 打印ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprint.Click, 打印ToolStripMenuItem.Click
        Try
            c1doc_page()
            Dim Mypagesetup As New System.Windows.Forms.PrintDialog
            Mypagesetup.Document = C1FlexGrid1.PrintParameters.PrintDocument
            If Mypagesetup.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Mypagesetup.Document.Print()
            End If
            ' returnflex runs whether the print dialog was confirmed or cancelled.
            returnflex()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Row 0 is the header, so the status text appears only for data rows. RowSel is shown as is
    ''' and ColSel plus one, so RowSel 3 with ColSel 0 reads as row 3, column 1. The grid's handle
    ''' is then passed to frmmain.ChangeControlIme.
    ''' </summary>
    Private Sub C1FlexGrid1_AfterRowColChange(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles C1FlexGrid1.AfterRowColChange
        Try
            If C1FlexGrid1.RowSel > 0 Then
                Mymessage.Text = "当前位置：第" & C1FlexGrid1.RowSel & "行第" & C1FlexGrid1.ColSel + 1 & "列"
            End If
            frmmain.ChangeControlIme(CType(sender.handle, IntPtr))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Delete clears the current cell to DBNull, but only in cell selection mode, so whole-row
    ''' selections are left alone.
    ''' </summary>
    Private Sub C1FlexGrid1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C1FlexGrid1.KeyDown
        Try
            If e.KeyCode = Keys.Delete Then
                If C1FlexGrid1.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell Then
                    C1FlexGrid1(C1FlexGrid1.RowSel, C1FlexGrid1.ColSel) = DBNull.Value
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub C1FlexGrid1_KeyPressEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyPressEditEventArgs) Handles C1FlexGrid1.KeyPressEdit
        Try
            ' "|" separates the values stored for each column, so it is refused in a cell.
            If e.KeyChar = "|" Then
                ' Marking the key as handled keeps the character out of the cell editor.
                e.Handled = True
                MsgBox("数据中不能包括'|'字符,请修改！", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
