' These menu handlers reshape the controls currently selected on the design surface `MDIchild`,
' where `Mycontrol` holds their names separated by semicolons and `consel` is the reference
' control. The sizing and bottom-alignment handlers copy a dimension from the reference to every
' other selected control. The two distribution handlers space the selection evenly along one axis.
' After moving controls, each handler calls `colorframe` with True for the reference and False for
' the rest, and sets `haschange`. Deletion removes the controls and their matching rows in
' `Tmbmx.DataTable` after the user confirms.
Imports C1.Win.C1List
Imports C1.Win.C1Input
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Imports C1.Win.C1PrintPreview

Partial Public Class frmnotesetup
    Inherits System.Windows.Forms.Form

    Private Sub 底部对齐ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 底部对齐ToolStripMenuItem.Click
        Dim temprent As Object
        Dim singlecontrol As String
        Try
            ' For each name, `colorframe` gets the control itself when it sits directly on the
            ' form named "frmMDIchild", and its parent container otherwise. Any exception stops
            ' the loop, so controls handled before the failure keep their new positions.
            For Each singlecontrol In Mycontrol.Split(";")
                If MDIchild.Controls(singlecontrol).Parent.Name = "frmMDIchild" Then
                    temprent = MDIchild.Controls(singlecontrol)
                Else
                    temprent = MDIchild.Controls(singlecontrol).Parent
                End If
                If singlecontrol <> consel.name Then
                    ' Lines up bottom edges. For example, a reference with Top 10 and Height 40
                    ' ends at 50, so a control of height 20 gets Top 30.
                    MDIchild.Controls(singlecontrol).Top = MDIchild.Controls(consel.name).Top + MDIchild.Controls(consel.name).Height - MDIchild.Controls(singlecontrol).Height
                    colorframe(temprent, False)
                Else
                    colorframe(temprent, True)
                End If
                haschange = True
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 宽度ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 宽度ToolStripMenuItem.Click
        Dim temprent As Object
        Dim singlecontrol As String
        Try
            For Each singlecontrol In Mycontrol.Split(";")
                If MDIchild.Controls(singlecontrol).Parent.Name = "frmMDIchild" Then
                    temprent = MDIchild.Controls(singlecontrol)
                Else
                    temprent = MDIchild.Controls(singlecontrol).Parent
                End If
                If singlecontrol <> consel.name Then
                    ' Only the width is copied. Height and position stay unchanged.
                    MDIchild.Controls(singlecontrol).Width = MDIchild.Controls(consel.name).Width
                    colorframe(temprent, False)
                Else
                    colorframe(temprent, True)
                End If
                haschange = True
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 高度ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 高度ToolStripMenuItem.Click
        Dim temprent As Object
        Dim singlecontrol As String
        Try
            For Each singlecontrol In Mycontrol.Split(";")
                If MDIchild.Controls(singlecontrol).Parent.Name = "frmMDIchild" Then
                    temprent = MDIchild.Controls(singlecontrol)
                Else
                    temprent = MDIchild.Controls(singlecontrol).Parent
                End If
                If singlecontrol <> consel.name Then
                    ' Only the height is copied. Width and position stay unchanged.
                    MDIchild.Controls(singlecontrol).Height = MDIchild.Controls(consel.name).height
                    colorframe(temprent, False)
                Else
                    colorframe(temprent, True)
                End If
                haschange = True
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 两者ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 两者ToolStripMenuItem.Click
        Dim temprent As Object
        Dim singlecontrol As String
        Try
            For Each singlecontrol In Mycontrol.Split(";")
                If MDIchild.Controls(singlecontrol).Parent.Name = "frmMDIchild" Then
                    temprent = MDIchild.Controls(singlecontrol)
                Else
                    temprent = MDIchild.Controls(singlecontrol).Parent
                End If
                If singlecontrol <> consel.name Then
                    ' Copies both dimensions, so the control ends up the same size as the
                    ' reference without moving.
                    MDIchild.Controls(singlecontrol).Width = MDIchild.Controls(consel.name).Width
                    MDIchild.Controls(singlecontrol).Height = MDIchild.Controls(consel.name).height
                    colorframe(temprent, False)
                Else
                    colorframe(temprent, True)
                End If
                haschange = True
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 水平ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 水平ToolStripMenuItem.Click
        Dim offset As Double
        Dim k As Double
        Try
            ' An unbound grid serves as a scratch table with one row per selected control. Its
            ' columns hold the left edge, the width and the control name.
            Dim cfg As New C1FlexGrid
            cfg.Cols.Count = 3
            cfg.Rows.Count = 0
            Dim singlecontrol As String
            Dim i As Short
            Dim temprent As Object

            For Each singlecontrol In Mycontrol.Split(";")
                cfg.Rows.Count += 1
                cfg(cfg.Rows.Count - 1, 0) = MDIchild.Controls(singlecontrol).Left
                cfg(cfg.Rows.Count - 1, 1) = MDIchild.Controls(singlecontrol).Width
                cfg(cfg.Rows.Count - 1, 2) = singlecontrol
                ' Sorting on column 0 puts the rows in order from the leftmost control. The sort
                ' after the last insert is the one that decides that order.
                cfg.Sort(SortFlags.Ascending, 0)
            Next

            ' Adds up the gap between each control's left edge and the previous control's right
            ' edge, then averages it over the n-1 gaps.
            For i = 1 To cfg.Rows.Count - 1
                k = k + (cfg(i, 0) - (cfg(i - 1, 0) + cfg(i - 1, 1)))
            Next
            k = k / (cfg.Rows.Count - 1)

            ' Each control is placed at the first left edge, plus the widths of the controls
            ' before it, plus i average gaps. For example, lefts 0, 50 and 200 with width 30 give
            ' gaps 20 and 120, so k is 70. The new lefts are 0, 100 and 200. The first and last
            ' controls stay where they were, and the spacing between them becomes equal.
            For i = 0 To cfg.Rows.Count - 1
                MDIchild.Controls(cfg(i, 2)).Left = cfg(0, 0) + offset + k * i
                offset = offset + cfg(i, 1)
            Next

            ' A separate pass recolors the frames once every control has been moved.
            For Each singlecontrol In Mycontrol.Split(";")
                If MDIchild.Controls(singlecontrol).Parent.Name = "frmMDIchild" Then
                    temprent = MDIchild.Controls(singlecontrol)
                Else
                    temprent = MDIchild.Controls(singlecontrol).Parent
                End If
                If singlecontrol <> consel.name Then
                    colorframe(temprent, False)
                Else
                    colorframe(temprent, True)
                End If
            Next
            haschange = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 垂直ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 垂直ToolStripMenuItem.Click
        Dim offset As Double
        Dim k As Double
        Try
            Dim cfg As New C1FlexGrid
            cfg.Cols.Count = 3
            cfg.Rows.Count = 0
            Dim singlecontrol As String
            Dim i As Short
            Dim temprent As Object

            ' Builds the same scratch table as the horizontal version, using each control's top
            ' edge and height. The rows are then ordered from the topmost control.
            For Each singlecontrol In Mycontrol.Split(";")
                cfg.Rows.Count += 1
                cfg(cfg.Rows.Count - 1, 0) = MDIchild.Controls(singlecontrol).Top
                cfg(cfg.Rows.Count - 1, 1) = MDIchild.Controls(singlecontrol).height
                cfg(cfg.Rows.Count - 1, 2) = singlecontrol
                cfg.Sort(SortFlags.Ascending, 0)
            Next

            ' The average vertical gap comes from each top edge minus the previous control's
            ' bottom edge, divided by n-1.
            For i = 1 To cfg.Rows.Count - 1
                k = k + (cfg(i, 0) - (cfg(i - 1, 0) + cfg(i - 1, 1)))
            Next
            k = k / (cfg.Rows.Count - 1)

            ' Each control is stacked at the first top edge, plus the heights above it, plus i
            ' average gaps. This keeps the outermost controls fixed.
            For i = 0 To cfg.Rows.Count - 1
                MDIchild.Controls(cfg(i, 2)).top = cfg(0, 0) + offset + k * i
                offset = offset + cfg(i, 1)
            Next

            For Each singlecontrol In Mycontrol.Split(";")
                If MDIchild.Controls(singlecontrol).Parent.Name = "frmMDIchild" Then
                    temprent = MDIchild.Controls(singlecontrol)
                Else
                    temprent = MDIchild.Controls(singlecontrol).Parent
                End If
                If singlecontrol <> consel.name Then
                    colorframe(temprent, False)
                Else
                    colorframe(temprent, True)
                End If
            Next
            haschange = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub deletecontrol()
        Try
            Dim i As Short
            Dim k As Short
            Dim singlecontrol As String
            ' Nothing changes unless the user presses OK. The prompt lists the whole
            ' semicolon-separated selection.
            If MsgBox("确定删除控件" & "'" & Mycontrol & "'吗？", MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                ' First drops every control with an empty name from the surface. The loop walks
                ' backwards so that `RemoveAt` does not shift indices it has yet to visit.
                For i = MDIchild.Controls.Count - 1 To 0 Step -1
                    If MDIchild.Controls.Item(i).Name.ToString = "" Then
                        MDIchild.Controls.RemoveAt(i)
                    End If
                Next
                For Each singlecontrol In Mycontrol.Split(";")
                    MDIchild.Controls.Remove(MDIchild.Controls.Item(singlecontrol))
                    ' Scans the table from the end for the first row whose control-name column
                    ' matches the removed control. Rows already marked deleted are skipped so they
                    ' are not matched again. `Exit For` limits removal to one row per name.
                    For k = Tmbmx.DataTable.Rows.Count - 1 To 0 Step -1
                        If Tmbmx.DataTable.Rows(k).RowState <> C1.Data.DataRowStateEnum.Deleted Then
                            If Tmbmx.DataTable.Rows(k)("控件名称") = singlecontrol Then
                                Tmbmx.DataTable.Rows(k).Delete()
                                Exit For
                            End If
                        End If
                    Next
                Next
                ' `haschange` is set only on the confirmed path. The success message appears after
                ' every selected control has been processed.
                haschange = True
                MsgBox("删除成功！", vbInformation)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The delete button and both delete menu items share this one handler, so all three behave
    ''' identically.
    ''' </summary>
    Private Sub 删除控件ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelcon.Click, 删除控件ToolStripMenuItem.Click, 删除控件ToolStripMenuItem1.Click
        deletecontrol()
    End Sub

End Class
