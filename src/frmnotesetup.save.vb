' Keeps the layout of the controls placed on MDIchild, using the Tmbmx C1 Express table as the
' record of each control's name, type and geometry. Saving first strips unnamed controls. It then
' writes each live control's position and size back into its row, and updates and refills the
' table; the menu and button handler reports the outcome. Copy stores the selection string
' Mycontrol in MyCopyText. Paste clones each named row with a fresh name from newname, builds its
' control through addcontrol and makes the pasted set the new selection.
Imports C1.Data
Imports C1.Data.Express
Imports C1.Win.C1FlexGrid
Imports C1.C1Excel

Partial Public Class frmnotesetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any failure is rethrown, so the click handler's message box reports it and haschange is left
    ''' unchanged.
    ''' </summary>
    Private Sub save()
        Try
            Dim idx, idxmx As Short
            frmCtlProprety.Hide()
            MDIchild.Select()
            ' Walking backward keeps RemoveAt from shifting controls not yet visited; controls
            ' with an empty Name would otherwise stay among the controls looked up by name.
            For idx = MDIchild.Controls.Count - 1 To 0 Step -1
                If MDIchild.Controls(idx).Name.ToString = "" Then
                    MDIchild.Controls.RemoveAt(idx)
                End If
            Next

            btnable(False)

            ' Each live row's 控件名称 must name a control on MDIchild. Otherwise Item returns Nothing and
            ' the exception message box is shown.
            For idxmx = 0 To Tmbmx.DataTable.Rows.Count - 1
                If Tmbmx.DataTable.Rows(idxmx).RowState = DataRowStateEnum.Deleted Then Continue For
                ' AutoScrollPosition is zero or negative when scrolled, so subtracting it stores
                ' content coordinates: a control drawn at Left 40 with the view scrolled 100 to
                ' the right saves 140.
                Tmbmx.DataTable.Rows(idxmx).Item("M左边距") = MDIchild.Controls.Item(Tmbmx.DataTable.Rows(idxmx).Item("控件名称")).Left - MDIchild.AutoScrollPosition.X
                Tmbmx.DataTable.Rows(idxmx).Item("M顶边距") = MDIchild.Controls.Item(Tmbmx.DataTable.Rows(idxmx).Item("控件名称")).Top - MDIchild.AutoScrollPosition.Y
                Tmbmx.DataTable.Rows(idxmx).Item("M宽度") = MDIchild.Controls.Item(Tmbmx.DataTable.Rows(idxmx).Item("控件名称")).Width
                Tmbmx.DataTable.Rows(idxmx).Item("M高度") = MDIchild.Controls.Item(Tmbmx.DataTable.Rows(idxmx).Item("控件名称")).Height
            Next idxmx
            ' Update writes the changed rows to the data source; Fill then reloads the table from
            ' it.
            Tmbmx.ExpressConnection.Update()
            Tmbmx.ExpressConnection.Fill()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub 保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 保存ToolStripMenuItem.Click, btnsave.Click, 保存ToolStripMenuItem1.Click
        Try
            save()
            ' Cleared only after save returns without an error.
            haschange = False
            MsgBox("保存成功！", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 复制ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 复制ToolStripMenuItem.Click, 复制ToolStripMenuItem1.Click
        Try
            ' Mycontrol holds the selected control names joined by semicolons; an empty selection
            ' leaves MyCopyText and the paste items as they were.
            If Mycontrol.Length > 0 Then
                MyCopyText = Mycontrol
                粘贴ToolStripMenuItem.Enabled = True
                粘贴ToolStripMenuItem1.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 粘贴ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 粘贴ToolStripMenuItem.Click, 粘贴ToolStripMenuItem1.Click
        Try
            Dim idxctls As Short
            Dim ctltext As String
            Dim idx As Short
            Dim ctlname As String
            Dim idxmx As Short

            If MyCopyText.Length > 0 Then

                For idx = MDIchild.Controls.Count - 1 To 0 Step -1
                    If MDIchild.Controls(idx).Name.ToString = "" Then
                        MDIchild.Controls.RemoveAt(idx)
                    End If
                Next

                ctltext = ""

                For Each ctlname In MyCopyText.Split(";")

                    Dim row As C1DataRow
                    ' The new row is appended last, which is why addcontrol is later given
                    ' Rows.Count - 1.
                    row = Tmbmx.DataTable.AddNew
                    For idxmx = 0 To Tmbmx.DataTable.Rows.Count - 1
                        If Tmbmx.DataTable.Rows(idxmx).Item("控件名称") = ctlname Then
                            Dim j As Short

                            For j = 0 To Tmbmx.DataTable.Fields.Count - 1
                                ' Every field but 模板明细ID is copied, so the clone keeps the source
                                ' row's settings but not its ID value.
                                If Not Tmbmx.DataTable.Fields(j).Name = "模板明细ID" Then row(j) = Tmbmx.DataTable.Rows(idxmx).Item(j)
                            Next
                            ' Set before newname, which uses it as the name prefix.
                            toolbarsel = Tmbmx.DataTable.Rows(idxmx).Item("M控件类型")

                            row.Item("控件名称") = newname()
                            row.Item("M加锁") = False

                            ' The copy is offset 8 pixels right unless that would reach the
                            ' background image width minus the control's width; then it moves 8
                            ' left. Example: left 100, width 50, image width 155 gives 108 < 105
                            ' false, so 92.
                            If MDIchild.Controls.Item(Tmbmx.DataTable.Rows(idxmx).Item("控件名称")).left + 8 < MDIchild.BackgroundImage.Width - MDIchild.Controls.Item(Tmbmx.DataTable.Rows(idxmx).Item("控件名称")).Width Then
                                row.Item("M左边距") = MDIchild.Controls.Item(Tmbmx.DataTable.Rows(idxmx).Item("控件名称")).left + 8
                            Else
                                row.Item("M左边距") = MDIchild.Controls.Item(Tmbmx.DataTable.Rows(idxmx).Item("控件名称")).left - 8
                            End If

                            ' Same rule vertically, against the background image height and the
                            ' control's height.
                            If MDIchild.Controls.Item(Tmbmx.DataTable.Rows(idxmx).Item("控件名称")).top + 8 < MDIchild.BackgroundImage.Height - MDIchild.Controls.Item(Tmbmx.DataTable.Rows(idxmx).Item("控件名称")).height Then
                                row.Item("M顶边距") = MDIchild.Controls.Item(Tmbmx.DataTable.Rows(idxmx).Item("控件名称")).top + 8
                            Else
                                row.Item("M顶边距") = MDIchild.Controls.Item(Tmbmx.DataTable.Rows(idxmx).Item("控件名称")).top - 8
                            End If

                            row.Item("M宽度") = MDIchild.Controls.Item(Tmbmx.DataTable.Rows(idxmx).Item("控件名称")).width
                            row.Item("M高度") = MDIchild.Controls.Item(Tmbmx.DataTable.Rows(idxmx).Item("控件名称")).height
                            Exit For
                        End If
                    Next
                    addcontrol(Tmbmx.DataTable.Rows.Count - 1)
                    MDIchild.Controls.Item(row.Item("控件名称")).BringToFront()
                    ctltext = ctltext + (row.Item("控件名称") + ";")
                Next ctlname
                ' Drops the trailing semicolon so Mycontrol has the same form that copy reads.
                Mycontrol = ctltext.Substring(0, Len(ctltext) - 1)

                idxctls = 0
                ' The first pasted control is framed with True and the rest with False, singling
                ' it out within the new selection.
                For Each ctltext In Mycontrol.Split(";")
                    If idxctls <> 0 Then
                        colorframe(MDIchild.Controls.Item(ctltext), False)
                    Else
                        colorframe(MDIchild.Controls.Item(ctltext), True)
                    End If
                    idxctls = idxctls + 1
                Next
                Displaystatus.Text = Mycontrol
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Function newname() As String
        Try
            Dim idx, idxctrl As Short
            Dim ctlname As String
            Dim flag As Boolean
            ' Candidates run from 0 through Controls.Count, one more than the number of controls,
            ' so at least one suffix is unused. Example: with toolbarsel "Label" and controls
            ' Label0, Label1 and Button0, it returns "Label2".
            For idxctrl = 0 To MDIchild.Controls.Count
                flag = True
                ctlname = toolbarsel & idxctrl

                For idx = 0 To MDIchild.Controls.Count - 1
                    If MDIchild.Controls(idx).Name = ctlname Then
                        flag = False
                    End If
                Next

                If flag = True Then
                    newname = ctlname
                    Exit For
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
End Class
