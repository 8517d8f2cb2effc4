' Supports editing a form at design time, working against the child form MDIchild. A menu item or
' toolbar button arms add mode for one control type. The next mouse release on the child then
' either places that control or selects every named control touched by the dragged rectangle.
' Selected names are kept in Mycontrol as a semicolon-joined string, and consel serves as the
' reference control. That list and reference drive the highlighting done by colorframe and the
' alignment commands. MousePointPosition maps a pointer position to a resize edge, a corner or a
' drag.
Imports System.io
Imports System.Data.Oledb
Partial Public Class frmnotesetup
    Inherits System.Windows.Forms.Form

#Region "成员变量"
    '自定义控件附加框
    '活动子窗体
    '工具栏点击标记
    '添加控件
    '是否按下添加控件鼠标

#End Region
#Region "弹出菜单"
    '单击菜单
    Private Sub MyMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Redraws the highlight frames for the current selection: the control named like consel
        ' gets the True style and every other selected control gets the False style. Afterwards
        ' FrameVisible is cleared.
        Try
            Dim n As String
            ' Mycontrol holds names separated by ";" with no trailing separator, so Split yields
            ' exactly one name per selected control.
            For Each n In Mycontrol.Split(";")
                If n <> consel.name Then
                    colorframe(MDIchild.Controls(n), False)
                Else
                    colorframe(MDIchild.Controls(n), True)
                End If
            Next
            FrameVisible = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
    'mousepoint,返回鼠标在控件中位置
    Private Function MousePointPosition(ByVal Size As Size, ByVal e As System.Windows.Forms.MouseEventArgs) As EnumMousePointPosition
        Try
            ' The hit band d is normally 3 pixels. If the control is less than 3 pixels high or
            ' wide, it shrinks to 1 so the edge zones cannot cover the whole control.
            Dim n As Integer = 3
            Dim d As Int16
            If n > (Size.Height) Then
                d = 1
            ElseIf n > (Size.Width) Then
                d = 1
            Else
                d = 3
            End If

            ' Points up to d pixels left of or above the control still count, but the right and
            ' bottom limits are Width and Height themselves. Anything outside gives MouseSizeNone.
            If (e.X >= -1 * d And e.X <= Size.Width And e.Y >= -1 * d And e.Y <= Size.Height) Then

                ' The left strip is checked first, so corners resolve to the left-side values
                ' before the right strip is considered. For size 100x40 with d=3, the point (1,20)
                ' is not within 3 of the top (Y<3) or the bottom (Y>37), so it gives
                ' MouseSizeLeft.
                If e.X < d Then
                    ' Top-Left, Left, Bottom-Left
                    If e.Y < d Then
                        MousePointPosition = EnumMousePointPosition.MouseSizeTopLeft
                    ElseIf e.Y > -1 * d + Size.Height Then
                        MousePointPosition = EnumMousePointPosition.MouseSizeBottomLeft
                    Else
                        MousePointPosition = EnumMousePointPosition.MouseSizeLeft
                    End If
                    Exit Function
                End If

                ' The right strip starts at Width-d. With width 100 and d=3, X=98 qualifies and
                ' X=97 does not.
                If e.X > -1 * d + Size.Width Then
                    ' Top-Right, Right, Bottom-Right
                    If e.Y < d Then
                        MousePointPosition = EnumMousePointPosition.MouseSizeTopRight
                    ElseIf e.Y > -1 * d + Size.Height Then
                        MousePointPosition = EnumMousePointPosition.MouseSizeBottomRight
                    Else
                        MousePointPosition = EnumMousePointPosition.MouseSizeRight
                    End If
                    Exit Function
                End If

                ' Top, Bottom
                If e.Y < d Then
                    MousePointPosition = EnumMousePointPosition.MouseSizeTop
                ElseIf e.Y > -1 * d + Size.Height Then
                    MousePointPosition = EnumMousePointPosition.MouseSizeBottom
                Else
                    ' Only points clear of all four bands reach here. With size 100x40, the point
                    ' (50,20) gives MouseDrag.
                    MousePointPosition = EnumMousePointPosition.MouseDrag
                End If
                Exit Function

            End If

            MousePointPosition = EnumMousePointPosition.MouseSizeNone
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

#Region "标签改变"
    '标签
    Private Sub 标签ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 标签ToolStripMenuItem.Click, btnLabel.Click
        ' Each tool handler below follows the same pattern. It records the control type in
        ' toolbarsel, shows a cross cursor on the child and sets addctl, so the next qualifying
        ' mouse release on the child adds a control. Each handler serves both a menu item and a
        ' toolbar button.
        Try
            toolbarsel = "标签"
            MDIchild.Cursor = Cursors.Cross
            addctl = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '编辑框
    Private Sub 编辑框ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 编辑框ToolStripMenuItem.Click, btnTextbox.Click
        Try
            toolbarsel = "编辑框"
            MDIchild.Cursor = Cursors.Cross
            addctl = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '日期
    Private Sub 日期ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 日期ToolStripMenuItem.Click, btnDate.Click
        Try
            toolbarsel = "日期"
            MDIchild.Cursor = Cursors.Cross
            addctl = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '下拉框
    Private Sub 下拉框ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 下拉框ToolStripMenuItem.Click, btnCombo.Click
        Try
            toolbarsel = "下拉框"
            MDIchild.Cursor = Cursors.Cross
            addctl = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '金额明细
    Private Sub 金额明细ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 金额明细ToolStripMenuItem.Click, btnMoney.Click
        Try
            toolbarsel = "金额明细"
            MDIchild.Cursor = Cursors.Cross
            addctl = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same add-mode arming as the handlers above, for this control type.
    ''' </summary>
    Private Sub 条形码ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 条形码ToolStripMenuItem.Click, btnBarcode.Click
        Try
            toolbarsel = "条形码"
            MDIchild.Cursor = Cursors.Cross
            addctl = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 间隔框ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 间隔框ToolStripMenuItem.Click, btnSpace.Click
        Try
            toolbarsel = "间隔框"
            MDIchild.Cursor = Cursors.Cross
            addctl = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 检查框ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 检查框ToolStripMenuItem.Click, btnCheck.Click
        Try
            toolbarsel = "检查框"
            MDIchild.Cursor = Cursors.Cross
            addctl = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 图片ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 图片ToolStripMenuItem.Click, btnImage.Click
        Try
            toolbarsel = "图片"
            MDIchild.Cursor = Cursors.Cross
            addctl = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' There are two outcomes, both gated on addmousedown having been set by the preceding press.
    ''' In add mode, newcontrol builds the control and add mode ends. Otherwise the release finishes
    ''' a rubber-band selection between the corners ep and ep1.
    ''' </summary>
    Private Sub frmMDIchild_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Both flags are tested, so arming a tool without a press on the child adds nothing.
        If addctl = True And addmousedown = True Then
            addmousedown = False
            '显示就绪
            StatusStrip1.Items.Item(0).Text = "就绪"
            '添加控件
            newcontrol()
            '移除附加框
            MDIchild.Controls.Remove(addframe)
            '恢复指针
            MDIchild.Cursor = Cursors.Arrow
            addctl = False
        '选择控件
        ElseIf addmousedown = True Then
            Dim i As Int16
            ' The loop runs from the last index down, so RemoveAt does not shift controls that
            ' have not yet been visited. Unnamed controls are the temporary frames and markers,
            ' not user controls.
            For i = (MDIchild.Controls.Count - 1) To 0 Step -1
                If MDIchild.Controls.Item(i).Name.ToString = "" Then
                    Dim oldl As Control = MDIchild.Controls(i)
                    Dim oldf As Font = oldl.Font
                    ' The font is captured before removal so that a label's own font can be
                    ' disposed with it. The child's shared font is left alone.
                    MDIchild.Controls.RemoveAt(i)
                    ' The unnamed adding frame is used again below, so only handle labels go.
                    If TypeOf oldl Is Label Then
                        oldl.Dispose()
                        If oldf IsNot MDIchild.Font Then oldf.Dispose()
                    End If
                End If
            Next i
            ' The previous selection is fully cleared before the rectangle is evaluated. A release
            ' that touches no control therefore leaves nothing selected.
            btnable(False)
            Displaystatus.Text = ""
            Mycontrol = ""
            Dim j As Int16
            For j = 0 To (MDIchild.Controls.Count - 1)
                ' This is an overlap test, not a containment test, and ep must be the smaller
                ' corner. With ep=(10,10) and ep1=(50,50), a control at Left 40 with Width 30
                ' spans 40–70 and is selected although only partly covered.
                If MDIchild.Controls.Item(j).Name.ToString <> "" And (MDIchild.Controls.Item(j).Left + MDIchild.Controls.Item(j).Width > ep.X) And (MDIchild.Controls.Item(j).Left < ep1.X) And (MDIchild.Controls.Item(j).Top + MDIchild.Controls.Item(j).Height > ep.Y) And (MDIchild.Controls.Item(j).Top < ep1.Y) Then
                    Mycontrol += MDIchild.Controls.Item(j).Name & ";"
                End If
            Next j
            If Mycontrol.Length > 0 Then
                ' Removes the trailing ";" added by the collecting loop. This keeps the format
                ' that MyMouseUp and the alignment handlers split on.
                Mycontrol = Mycontrol.Substring(0, Len(Mycontrol) - 1)
                Dim k As Int16 = 0
                Dim n As String
                ' The first collected name, which is the lowest-index match in the child's
                ' collection, gets the True highlight; the rest get False.
                For Each n In Mycontrol.Split(";")
                    If k <> 0 Then
                        colorframe(MDIchild.Controls(n), False)
                    Else
                        colorframe(MDIchild.Controls(n), True)
                    End If
                    k += 1
                Next
                Displaystatus.Text = Mycontrol
            End If
            '移除附加框
            MDIchild.Controls.Remove(addframe)
            '恢复指针
            MDIchild.Cursor = Cursors.Arrow
        End If



    End Sub

    ''' <summary>
    ''' Control or Shift marks ctrlkeydown for the other handlers. Delete removes the selection
    ''' through deletecontrol.
    ''' </summary>
    Private Sub frmMDIchild_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            If e.Control Or e.Shift Then ctrlkeydown = True
            If e.KeyCode = Keys.Delete Then
                deletecontrol()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' ctrlkeydown is cleared on the release of any key, not only Control or Shift.
    ''' </summary>
    Private Sub frmMDIchild_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            If ctrlkeydown = True Then
                ctrlkeydown = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Each alignment handler below moves every selected control except consel relative to consel,
    ''' then redraws the highlights. Only the moved coordinate changes, and sizes are untouched.
    ''' </summary>
    Private Sub 左对齐ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 左对齐ToolStripMenuItem.Click
        Try
            Dim parentcontrol
            Dim n As String
            For Each n In Mycontrol.Split(";")
                ' A control whose parent is named "frmMDIchild" is framed itself. Otherwise its
                ' parent container receives the highlight.
                If MDIchild.Controls(n).Parent.Name = "frmMDIchild" Then
                    parentcontrol = MDIchild.Controls(n)
                Else
                    parentcontrol = MDIchild.Controls(n).Parent
                End If
                ' consel stays in place as the reference and receives the True highlight.
                If n <> consel.name Then
                    MDIchild.Controls(n).Left = MDIchild.Controls.Item(consel.name).left
                    colorframe(parentcontrol, False)
                Else
                    colorframe(parentcontrol, True)
                End If
                ' haschange is set for every selected name, including the reference, so a
                ' single-control selection is still marked as changed.
                haschange = True
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Horizontal centres are matched.
    ''' </summary>
    Private Sub 居中对齐ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 居中对齐ToolStripMenuItem.Click
        Try
            Dim parentcontrol
            Dim n As String
            For Each n In Mycontrol.Split(";")
                If MDIchild.Controls(n).Parent.Name = "frmMDIchild" Then
                    parentcontrol = MDIchild.Controls(n)
                Else
                    parentcontrol = MDIchild.Controls(n).Parent
                End If
                If n <> consel.name Then
                    ' The "/" operator gives a Double that is rounded when assigned to Left. With
                    ' consel at Left 100 and Width 80 (centre 140), a control of width 30 gets
                    ' 125. Width 31 gives 124.5, which VB rounds to even, so Left becomes 124.
                    MDIchild.Controls(n).Left = MDIchild.Controls.Item(consel.name).left _
                                                + MDIchild.Controls.Item(consel.name).Width / 2 _
                                                - MDIchild.Controls(n).Width / 2
                    colorframe(parentcontrol, False)
                Else
                    colorframe(parentcontrol, True)
                End If
                haschange = True
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Right edges are matched.
    ''' </summary>
    Private Sub 右对齐ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 右对齐ToolStripMenuItem.Click
        Try
            Dim parentcontrol
            Dim n As String
            For Each n In Mycontrol.Split(";")
                If MDIchild.Controls(n).Parent.Name = "frmMDIchild" Then
                    parentcontrol = MDIchild.Controls(n)
                Else
                    parentcontrol = MDIchild.Controls(n).Parent
                End If
                If n <> consel.name Then
                    ' With consel at Left 100 and Width 80 (right edge 180), a control of width 30
                    ' gets Left 150.
                    MDIchild.Controls(n).Left = MDIchild.Controls.Item(consel.name).left _
                             + MDIchild.Controls.Item(consel.name).Width - MDIchild.Controls(n).Width

                    colorframe(parentcontrol, False)
                Else
                    colorframe(parentcontrol, True)
                End If
                haschange = True
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Top edges are matched, by copying consel's Top.
    ''' </summary>
    Private Sub 顶端对齐ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 顶端对齐ToolStripMenuItem.Click
        Try
            Dim parentcontrol
            Dim n As String
            For Each n In Mycontrol.Split(";")
                If MDIchild.Controls(n).Parent.Name = "frmMDIchild" Then
                    parentcontrol = MDIchild.Controls(n)
                Else
                    parentcontrol = MDIchild.Controls(n).Parent
                End If
                If n <> consel.name Then
                    MDIchild.Controls(n).Top = MDIchild.Controls.Item(consel.name).top
                    colorframe(parentcontrol, False)
                Else
                    colorframe(parentcontrol, True)
                End If
                haschange = True
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Vertical centres are matched.
    ''' </summary>
    Private Sub 中间对齐ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 中间对齐ToolStripMenuItem.Click
        Try
            Dim parentcontrol
            Dim n As String
            For Each n In Mycontrol.Split(";")
                If MDIchild.Controls(n).Parent.Name = "frmMDIchild" Then
                    parentcontrol = MDIchild.Controls(n)
                Else
                    parentcontrol = MDIchild.Controls(n).Parent
                End If
                If n <> consel.name Then
                    ' This uses the same rounding as the horizontal centring. With consel at Top
                    ' 20 and Height 40 (centre 40), a control of height 15 gets 40 - 7.5 = 32.5,
                    ' which rounds to 32.
                    MDIchild.Controls(n).Top = MDIchild.Controls.Item(consel.name).Top _
                                            + MDIchild.Controls.Item(consel.name).Height / 2 _
                                            - MDIchild.Controls(n).Height / 2
                    colorframe(parentcontrol, False)
                Else
                    colorframe(parentcontrol, True)
                End If
                haschange = True
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
