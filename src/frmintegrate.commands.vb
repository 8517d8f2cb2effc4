' Menu and button handlers for a form whose C1FlexGrid holds query results that the user reshapes
' before printing or saving. The grid is rebuilt from dv1 and mytable as group totals or as a
' detail list with a totals row, set through a frmGroupSum dialog. Bulk edits fill the selected
' column downward from row 1. Every edit path sets haschange. The print handlers copy the grid
' into printcell, set Printmode and close the form with OK. TurnData calls Mysave first, then
' appends each column of the DS1 "flex" table to a row of the template detail table and writes it
' back through MyCommand1.
Imports C1.Win.C1FlexGrid
Imports System.Data.OleDb
Partial Public Class frmintegrate
    Inherits System.Windows.Forms.Form
    Private Sub 设置联查方案ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 设置联查方案ToolStripMenuItem.Click
        Try
            Dim frmnew As New frmmostsql
            ' Fillmostsql runs only when the scheme dialog returns OK, so cancelling leaves the
            ' current list untouched.
            If frmnew.ShowDialog = DialogResult.OK Then
                Fillmostsql()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub 汇总计算ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 汇总计算ToolStripMenuItem.Click
        Dim frmsum As frmGroupSum
        Dim Flag As Boolean
        Dim dv As DataView
        Dim CR As C1.Win.C1FlexGrid.CellRange
        Try
            frmsum = New frmGroupSum
            frmsum.MyItem = ""
            ' MyItem is built as "caption;type" pairs joined by "|", where type 2 marks a Double
            ' column and 1 any other, e.g. "名称;1|金额;2".
            For i As Short = 0 To C1FlexGrid1.Cols.Count - 1
                If C1FlexGrid1.Cols(i).DataType Is GetType(Double) Then
                    frmsum.MyItem += C1FlexGrid1.Cols(i).Caption & ";2" & "|"
                Else
                    frmsum.MyItem += C1FlexGrid1.Cols(i).Caption & ";1" & "|"
                End If
            Next
            If frmsum.MyItem.Length > 0 Then
                frmsum.MyItem = frmsum.MyItem.Remove(Len(frmsum.MyItem) - 1, 1)
            End If
            If frmsum.ShowDialog = DialogResult.OK Then
                If frmsum.Groupsum = True Then
                    ' The grid is unbound and rebuilt by hand, so only the header row survives and
                    ' each group becomes one new row.
                    C1FlexGrid1.DataSource = Nothing
                    C1FlexGrid1.Rows.Count = 1
                    For i As Short = 0 To C1FlexGrid1.Cols.Count - 1
                        C1FlexGrid1(0, i) = mytable.Columns(i).Caption
                        If frmsum.MyGroupSum(i, 1) = True Then
                            For ii As Short = 0 To dv1.Count - 1
                                If Not IsDBNull(dv1(ii).Item(i)) Then
                                    Flag = False
                                    ' A value already in column i from row 1 down is skipped, so
                                    ' each distinct non-null value yields one row. For values A,
                                    ' B, A this gives two rows, A and B.
                                    For jj As Short = 1 To C1FlexGrid1.Rows.Count - 1
                                        If dv1(ii).Item(i) = C1FlexGrid1(jj, i) Then
                                            Flag = True
                                        End If
                                    Next
                                    If Flag = False Then
                                        C1FlexGrid1.Rows.Count += 1
                                        C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, i) = dv1(ii).Item(i)
                                        dv = New DataView
                                        ' The filter runs on a copy of dv1's underlying table and
                                        ' filters only by this value. Quotes in the value are
                                        ' doubled so the filter string stays valid.
                                        dv.Table = dv1.Table.Copy
                                        dv.RowFilter = C1FlexGrid1.Cols(i).Caption & "='" & Replace(CStr(dv1(ii).Item(i)), "'", "''") & "'"
                                        ' Each column k of the new row gets a sum of the matching
                                        ' non-null values or the count of matching rows, as chosen
                                        ' in the dialog. Columns with neither choice stay empty
                                        ' apart from the group value itself.
                                        For k As Short = 0 To C1FlexGrid1.Cols.Count - 1
                                            Select Case frmsum.MyGroupSum(k, 2)
                                                Case "求和"
                                                    For ii1 As Short = 0 To dv.Count - 1
                                                        If Not IsDBNull(dv(ii1).Item(k)) Then
                                                            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, k) += dv(ii1).Item(k)
                                                        End If
                                                    Next
                                                Case "计数"
                                                    C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, k) = dv.Count
                                            End Select
                                        Next
                                    End If
                                Else

                                End If
                            Next
                        End If
                    Next
                Else
                    C1FlexGrid1.DataSource = Nothing
                    ' Only the header row is kept, so the totals of an earlier run are not summed
                    ' again. The last row receives the totals. Data rows are rewritten from dv1
                    ' starting at row 1.
                    C1FlexGrid1.Rows.Count = 1
                    ' The grid has the header, one row per dv1 row and a final totals row. With 5
                    ' source rows that makes 7 rows, with data in rows 1 to 5 and totals in row 6.
                    C1FlexGrid1.Rows.Count = dv1.Count + 2
                    For i1 As Short = 0 To C1FlexGrid1.Cols.Count - 1
                        C1FlexGrid1(0, i1) = mytable.Columns(i1).Caption
                        For ii1 As Short = 0 To dv1.Count - 1
                            If Not IsDBNull(dv1(ii1).Item(i1)) Then
                                C1FlexGrid1(ii1 + 1, i1) = dv1(ii1).Item(i1)
                            Else
                                C1FlexGrid1(ii1 + 1, i1) = ""
                            End If
                        Next
                        If C1FlexGrid1.Cols(i1).DataType Is GetType(Double) And frmsum.MyGroupSum(i1, 2) = "求和" Then
                            ' The range reaches the still empty totals row as well, so the sum
                            ' covers only the data rows.
                            CR = C1FlexGrid1.GetCellRange(1, i1, C1FlexGrid1.Rows.Count - 1, i1)
                            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, i1) = C1FlexGrid1.Aggregate(AggregateEnum.Sum, CR)
                        End If
                        If frmsum.MyGroupSum(i1, 2) = "计数" Then
                            ' Rows.Count - 2 equals dv1.Count, e.g. 7 - 2 = 5.
                            C1FlexGrid1(C1FlexGrid1.Rows.Count - 1, i1) = C1FlexGrid1.Rows.Count - 2
                        End If
                        Dim rng As CellRange = C1FlexGrid1.GetCellRange(C1FlexGrid1.Rows.Count - 1, i1)
                        rng.StyleNew.BackColor = Color.Yellow
                    Next
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 退出ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 退出ToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub AddFlexData()
        ' printcell must be at least Rows x Cols, including header row 0. A cell holding Nothing
        ' is stored as an empty string.
        For i As Short = 0 To C1FlexGrid1.Rows.Count - 1
            For j As Short = 0 To C1FlexGrid1.Cols.Count - 1
                printcell(i, j) = Convert.ToString(C1FlexGrid1(i, j))
            Next
        Next
    End Sub
    ''' <summary>
    ''' Printmode 1 is continuous print and 2 in the next handler is single page. Setting
    ''' DialogResult closes a form shown as a dialog and returns OK.
    ''' </summary>
    Private Sub 连续套打ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnrun.Click, 连续套打ToolStripMenuItem.Click
        Try
            Printmode = 1
            AddFlexData()
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 单页套打ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnalone.Click, 单页套打ToolStripMenuItem.Click
        Try
            Printmode = 2
            AddFlexData()
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub C1FlexGrid1_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles C1FlexGrid1.AfterEdit
        ' haschange records that the grid differs from what was loaded. The bulk-edit handlers
        ' below set it as well.
        haschange = True
    End Sub


    Private Sub 删除全部行ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 删除全部行ToolStripMenuItem1.Click
        Try
            C1FlexGrid1.AllowDelete = True
            ' Rows are removed from the bottom up so the indices still to come stay valid. Row 0,
            ' the header, is kept. AllowDelete is on only for this loop.
            For i As Short = C1FlexGrid1.Rows.Count - 1 To 1 Step -1
                C1FlexGrid1.RemoveItem(i)
            Next
            haschange = True
            C1FlexGrid1.AllowDelete = False
            MsgBox("删除全部行成功！", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 号码递增ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 号码递增ToolStripMenuItem.Click
        Dim FrontStr As String
        Try
            If MsgBox("以[" & C1FlexGrid1(1, C1FlexGrid1.ColSel) & "]为起始号码,开始递增吗？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok Then
                Dim N3 As String
                Dim frontspace As String
                ' FrontStr is the text before the first digit of the start value in row 1. For
                ' "AB007" that is "AB". If the start value has no digit, FrontStr stays Nothing
                ' and the whole value reaches CInt.
                For i As Short = 0 To Len(CStr(C1FlexGrid1(1, C1FlexGrid1.ColSel))) - 1
                    If CStr(C1FlexGrid1(1, C1FlexGrid1.ColSel)).Substring(i, 1) >= "0" And CStr(C1FlexGrid1(1, C1FlexGrid1.ColSel)).Substring(i, 1) <= "9" Then
                        FrontStr = CStr(C1FlexGrid1(1, C1FlexGrid1.ColSel)).Substring(0, i)
                        Exit For
                    End If
                Next
                For i As Short = 2 To C1FlexGrid1.Rows.Count - 1
                    ' Row i gets the number after the prefix plus i - 1. For "AB007", row 2 gets 7
                    ' + 1 = 8.
                    N3 = CInt(CStr(C1FlexGrid1(1, C1FlexGrid1.ColSel)).Substring(Len(FrontStr), Len(CStr(C1FlexGrid1(1, C1FlexGrid1.ColSel))) - Len(FrontStr))) + (i) - 1
                    ' The number is left-padded to the width left after removing FrontStr from the
                    ' start value, and the spaces become zeros. "8" padded to width 3 becomes
                    ' "008", and the row gets "AB008".
                    frontspace = Space(Len(Replace(C1FlexGrid1(1, C1FlexGrid1.ColSel), FrontStr, "")) - Len(N3)) & N3
                    C1FlexGrid1(i, C1FlexGrid1.ColSel) = FrontStr & Replace(frontspace, " ", "0")
                Next
                haschange = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 数值相同ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 数值相同ToolStripMenuItem.Click
        Try
            If MsgBox("将[" & C1FlexGrid1.Cols(C1FlexGrid1.ColSel).Caption & "]全列数值替换为[" & C1FlexGrid1(1, C1FlexGrid1.ColSel) & "]？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok Then
                ' Only rows 2 and below are overwritten. Row 1 is the source value and the header
                ' is left alone.
                For i As Short = 2 To C1FlexGrid1.Rows.Count - 1
                    C1FlexGrid1(i, C1FlexGrid1.ColSel) = C1FlexGrid1(1, C1FlexGrid1.ColSel)
                Next
                haschange = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub TurnData(ByVal s As String)
        Try
            ' Pending grid edits are saved through Mysave before the DS1 tables are read.
            Mysave()
            Dim S1 As String = ""
            ' If any detail row already holds data in this field, S1 becomes "|". It is then put
            ' before every appended block, so new values follow the old ones with one separator.
            For i As Short = 0 To Tmbmx.Rows.Count - 1
                If CStr(DS1.Tables("模板明细表").Rows(i).Item(s & "表数据")) <> "" Then
                    S1 = "|"
                    Exit For
                End If
            Next
            ' Column i of the flex table is stored in row i of 模板明细表. Its cell values are joined
            ' with "|", and a null gives an empty slot. Values a, null, c give "a||c", and an
            ' existing "x|y" becomes "x|y|a||c".
            For i As Short = 0 To DS1.Tables("flex").Columns.Count - 1
                Dim TmpS As String = ""
                For j As Short = 0 To DS1.Tables("flex").Rows.Count - 1
                    If IsDBNull(DS1.Tables("flex").Rows(j).Item(i)) Then
                        TmpS += "|"
                    Else
                        TmpS += DS1.Tables("flex").Rows(j).Item(i) & "|"
                    End If
                Next
                ' With no flex rows TmpS is empty and nothing is appended.
                If TmpS.Length > 0 Then
                    DS1.Tables("模板明细表").Rows(i).Item(s & "表数据") += S1 & TmpS.Remove(Len(TmpS) - 1, 1)
                End If
            Next
            Me.Validate()
            DS1.Tables("模板明细表").EndInit()
            MyCommand1.Update(DS1.Tables("模板明细表"))
            MsgBox("数据转至" & s & "表成功！", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub 数据转入查询表ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 数据转入查询表ToolStripMenuItem.Click
        ' The field written is "查询表数据". The next handler writes "套打表数据".
        TurnData("查询")
    End Sub
    Private Sub 数据转入套打表ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 数据转入套打表ToolStripMenuItem.Click
        TurnData("套打")
    End Sub
    Private Sub Frozencol()
        Dim str As String
        Try
            ' Column marking applies only when Myformula is not null and the form title starts
            ' with "批量套打".
            If Not IsDBNull(Myformula) And (Me.Text.Substring(0, 4) = "批量套打") Then
                If Myformula <> "" Then
                    For Each str In Myformula.Split(";"c)
                        If str <> "" Then
                            For j As Short = 0 To C1FlexGrid1.Cols.Count - 1
                                ' Each ";"-separated formula is taken to start with one character
                                ' before the caption and to have one character between the caption
                                ' and "=". For "[单价]=x" the "=" is at index 4, so Substring(1, 2)
                                ' gives "单价" and that column turns beige.
                                If C1FlexGrid1.Cols(j).Caption = str.Substring(1, str.IndexOf("=") - 2) Then
                                    C1FlexGrid1.Cols(j).Style.BackColor = Color.Beige
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
