' Supports the note layout designer's selection display and property panel. When a placed control
' is chosen, the click handler calls colorframe to draw eight small handle labels around it on
' MDIchild. It then copies the control's live geometry into its Tmbmx row and picks a caption list
' and a matching column list by the row's M控件类型. It fills frmCtlProprety's grid from that row and
' records the row index in MyPropretyrowsel. The handlers share consel, MDIchild, Tmbmx and
' m_MousePointPosition with the rest of the form.
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Partial Public Class frmnotesetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the property panel for the control in consel, from the menu items or the toolbar
    ''' button. Any exception is shown in a message box, and the panel is then not shown.
    ''' </summary>
    Private Sub 控件属性ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 控件属性ToolStripMenuItem.Click, btnconproprety.Click, 控件属性ToolStripMenuItem1.Click
        Dim i As Int16
        Dim myissz As String
        Try
            ' Handles are drawn in single-selection mode first, so handles left from any earlier
            ' selection are removed before the panel opens.
            colorframe(consel, True)
            frmCtlProprety.MdiParent = Me
            myissz = "" '存放列名串
            '按设置框显示控件属性
            For i = 0 To Tmbmx.DataTable.Rows.Count - 1
                ' Finds the layout row whose 控件名称 matches the selected control's Name. That name
                ' also indexes MDIchild.Controls in the next lines.
                If Tmbmx.DataTable.Rows(i)("控件名称") = consel.name Then
                    ' Writes the on-screen Left/Top/Width/Height back into the row so the panel
                    ' shows the position after any dragging or resizing, not the stored one.
                    Tmbmx.DataTable.Rows(i)("M左边距") = MDIchild.Controls.Item(Tmbmx.DataTable.Rows(i)("控件名称")).Left
                    Tmbmx.DataTable.Rows(i)("M顶边距") = MDIchild.Controls.Item(Tmbmx.DataTable.Rows(i)("控件名称")).Top
                    Tmbmx.DataTable.Rows(i)("M宽度") = MDIchild.Controls.Item(Tmbmx.DataTable.Rows(i)("控件名称")).Width
                    Tmbmx.DataTable.Rows(i)("M高度") = MDIchild.Controls.Item(Tmbmx.DataTable.Rows(i)("控件名称")).Height
                    If Tmbmx.DataTable.Rows(i)("M控件类型") = "标签" Then
                        ' Each control type needs two strings that stay aligned entry by entry.
                        ' The first gives the captions passed to Mypropretyitem. myissz gives the
                        ' table column for each caption at the same position. Entries ending in
                        ' ",0" are section headings with no column behind them. Adding or
                        ' reordering a caption without the matching myissz entry shifts every
                        ' later value into the wrong grid row.
                        Mypropretyitem("显示,0;名称,1;预置数据,1;字体,1;分类,1;" & _
                                        "格式,1;前缀,1;垂直对齐,1;水平对齐,1;显示边框,1;" & _
                                        "缩小字体填充,1;数值为零时清空,1;位置,0;顶边距,1;左边距,1;" & _
                                        "高度,1;宽度,1;打印,0;是否打印,1;缩小打印字体填充,1;" & _
                                        "打印自动换行,1;打印字体,1;打印字符间隔,1;打印顶边距,1;打印左边距,1;" & _
                                        "打印高度,1;打印宽度,1;关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1")
                        myissz = "显示,0;控件名称,1;M预置数据,1;M字体,1;MT1,1;MT2,1;MT5,1;MT3,1;MT4,1;MC1,1;MC2,1;MC3,1;" & _
                                "位置,0;M顶边距,1;M左边距,1;M高度,1;M宽度,1;" & _
                                "打印,0;P是否打印,1;P缩小字体填充,1;P自动换行,1;" & _
                                "P字体,1;P字符间隔,1;P顶边距,1;P左边距,1;" & _
                                "P高度,1;P宽度,1;" & _
                                "关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1"
                    ElseIf Tmbmx.DataTable.Rows(i)("M控件类型") = "编辑框" Then
                        Mypropretyitem("显示,0;名称,1;预置数据,1;字体,1;分类,1;格式,1;前缀,1;垂直对齐,1;水平对齐,1;显示边框,1;" & _
                                       "多行显示,1;缩小字体填充,1;数值为零时清空,1;只读,1;" & _
                                       "位置,0;顶边距,1;左边距,1;高度,1;宽度,1;" & _
                                       "打印,0;是否打印,1;缩小打印字体填充,1;" & _
                                       "打印自动换行,1;打印字体,1;打印字符间隔,1;打印顶边距,1;打印左边距,1;打印高度,1;打印宽度,1;" & _
                                       "关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1")
                        ' The MC columns here are in a different order from the label branch (MC2
                        ' before MC1, MC5 before MC4). This follows the order of the captions
                        ' above, not the column numbers.
                        myissz = "显示,0;控件名称,1;M预置数据,1;M字体,1;MT1,1;MT2,1;MT5,1;MT3,1;MT4,1;MC2,1;MC1,1;" & _
                                  "MC3,1;MC5,1;MC4,1;" & _
                                  "位置,0;M顶边距,1;M左边距,1;M高度,1;M宽度,1;" & _
                                  "打印,0;P是否打印,1;P缩小字体填充,1;P自动换行,1;P字体,1;P字符间隔,1;P顶边距,1;P左边距,1;P高度,1;P宽度,1;" & _
                                  "关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1"
                    ElseIf Tmbmx.DataTable.Rows(i)("M控件类型") = "日期" Then
                        Mypropretyitem("显示,0;名称,1;预置数据,1;字体,1;日期类型,1;日期格式,1;" & _
                                        "标签格式,1;项目间隔,1;打印标签,1;时间选择器,1;" & _
                                        "预置系统时间,1;只读,1;位置,0;顶边距,1;" & _
                                        "左边距,1;高度,1;宽度,1;打印,0;是否打印,1;" & _
                                         "打印字体,1;日期打印间隔,1;打印顶边距,1;打印左边距,1;" & _
                                        "打印高度,1;打印宽度,1;关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1")
                        myissz = "显示,0;控件名称,1;M预置数据,1;M字体,1;MT1,1;MT2,1;MT3,1;MT4,1;MC2,1;MC3,1;MC4,1;MC5,1;" & _
                                "位置,0;M顶边距,1;M左边距,1;M高度,1;M宽度,1;" & _
                                "打印,0;P是否打印,1;P字体,1;P字符间隔,1;P顶边距,1;P左边距,1;P高度,1;P宽度,1;" & _
                                "关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1"
                    ElseIf Tmbmx.DataTable.Rows(i)("M控件类型") = "金额明细" Then
                        Mypropretyitem("显示,0;名称,1;预置数据,1;字体,1;货币符号,1;金额栏高度,1;金额位数,1;" & _
                                         "显示金额栏,1;显示货币符,1;" & _
                                         "显示限额框,1;只读,1;位置,0;顶边距,1;左边距,1;高度,1;宽度,1;" & _
                                         "打印,0;是否打印,1;" & _
                                         "打印字体,1;金额打印间隔,1;打印顶边距,1;打印左边距,1;" & _
                                        "打印高度,1;打印宽度,1;" & _
                                         "关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1")
                        myissz = "显示,0;控件名称,1;M预置数据,1;M字体,1;MT1,1;MT2,1;MT3,1;MC3,1;MC5,1;MC4,1;MC2,1;" & _
                                "位置,0;M顶边距,1;M左边距,1;M高度,1;M宽度,1;" & _
                                "打印,0;P是否打印,1;P字体,1;P字符间隔,1;P顶边距,1;P左边距,1;P高度,1;P宽度,1;" & _
                                "关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1"
                    ElseIf Tmbmx.DataTable.Rows(i)("M控件类型") = "间隔框" Then
                        Mypropretyitem("显示,0;名称,1;预置数据,1;字体,1;类型,1;" & _
                                        "编码个数,1;最高位,1;最低位,1;前缀,1;标签宽度,1;" & _
                                         "背景透明,1;显示标签,1;只读,1;" & _
                                         "位置,0;顶边距,1;左边距,1;高度,1;宽度,1;" & _
                                         "打印,0;是否打印,1;" & _
                                         "打印字体,1;金额打印间隔,1;打印顶边距,1;打印左边距,1;" & _
                                         "打印高度,1;打印宽度,1;" & _
                                        "关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1")
                        myissz = "显示,0;控件名称,1;M预置数据,1;M字体,1;MT1,1;MT4,1;MT2,1;MT3,1;MT5,1;MT6,1;MC5,1;MC3,1;MC2,1;" & _
                                "位置,0;M顶边距,1;M左边距,1;M高度,1;M宽度,1;" & _
                                "打印,0;P是否打印,1;P字体,1;P字符间隔,1;P顶边距,1;P左边距,1;P高度,1;P宽度,1;" & _
                                "关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1"
                    ElseIf Tmbmx.DataTable.Rows(i)("M控件类型") = "检查框" Then
                        Mypropretyitem("显示,0;名称,1;字体,1;类型,1;控件分组,1;" & _
                                        "默认状态,1;显示边框,1;只读,1;背景透明,1;" & _
                                        "位置,0;顶边距,1;左边距,1;高度,1;宽度,1;" & _
                                         "打印,0;是否打印,1;" & _
                                         "打印字体,1;" & _
                                         "打印顶边距,1;打印左边距,1;" & _
                                        "打印高度,1;打印宽度,1;" & _
                                       "关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1")
                        myissz = "显示,0;控件名称,1;M字体,1;MT1,1;MT2,1;" & _
                                "MC1,1;MC2,1;MC3,1;MC4,1;" & _
                                "位置,0;M顶边距,1;M左边距,1;M高度,1;M宽度,1;" & _
                                "打印,0;P是否打印,1;P字体,1;" & _
                                "P顶边距,1;" & _
                                "P左边距,1;" & _
                                "P高度,1;P宽度,1;" & _
                                "关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1"
                    ElseIf Tmbmx.DataTable.Rows(i)("M控件类型") = "下拉框" Then
                        Mypropretyitem("显示,0;名称,1;预置数据,1;字体,1;分类,1;排序方式,1;" & _
                                       "垂直对齐,1;水平对齐,1;显示边框,1;多行显示,1;" & _
                                       "缩小字体填充,1;关联票据号码,1;位置,0;顶边距,1;左边距,1;" & _
                                       "高度,1;宽度,1;打印,0;是否打印,1;" & _
                                       "缩小打印字体填充,1;" & _
                                       "打印自动换行,1;打印字体,1;打印字符间隔,1;" & _
                                       "打印顶边距,1;打印左边距,1;" & _
                                       "打印高度,1;打印宽度,1;" & _
                                      "关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1")
                        myissz = "显示,0;控件名称,1;M预置数据,1;M字体,1;MT1,1;MT2,1;MT3,1;MT4,1;MC1,1;MC5,1;MC3,1;MC4,1;" & _
                                "位置,0;M顶边距,1;M左边距,1;M高度,1;M宽度,1;" & _
                                "打印,0;P是否打印,1;P缩小字体填充,1;P自动换行,1;P字体,1;P字符间隔,1;P顶边距,1;P左边距,1;P高度,1;P宽度,1;" & _
                                "关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1"
                    ElseIf Tmbmx.DataTable.Rows(i)("M控件类型") = "图片" Then
                        ' Pictures have no 关联数据源 section, so both strings end after the print size
                        ' entries and the grid gets fewer rows.
                        Mypropretyitem("显示,0;名称,1;图片路径,1;图片格式,1;" & _
                                        "显示边框,1;背景透明,1;" & _
                                        "位置,0;顶边距,1;左边距,1;" & _
                                        "高度,1;宽度,1;" & _
                                        "打印,0;是否打印,1;" & _
                                        "打印顶边距,1;打印左边距,1;" & _
                                        "打印高度,1;打印宽度,1")
                        myissz = "显示,0;控件名称,1;MT1,1;MT2,1;MC1,1;MC2,1;位置,0;M顶边距,1;M左边距,1;M高度,1;M宽度,1;" & _
                                "打印,0;P是否打印,1;P顶边距,1;P左边距,1;P高度,1;P宽度,1"
                    ElseIf Tmbmx.DataTable.Rows(i)("M控件类型") = "条形码" Then
                        Mypropretyitem("显示,0;名称,1;字体,1;类型,1;样式数据,1;" & _
                                        "子样式数据,1;数据位置,1;" & _
                                        "显示数据,1;" & _
                                        "位置,0;顶边距,1;左边距,1;高度,1;宽度,1;" & _
                                        "打印,0;是否打印,1;打印字体,1;" & _
                                        "打印顶边距,1;打印左边距,1;打印高度,1;打印宽度,1;" & _
                                        "关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1")
                        myissz = "显示,0;控件名称,1;M字体,1;MT1,1;MT2,1;MT3,1;MT4,1;MC1,1;" & _
                                "位置,0;M顶边距,1;M左边距,1;M高度,1;M宽度,1;" & _
                                "打印,0;P是否打印,1;P字体,1;P顶边距,1;P左边距,1;P高度,1;P宽度,1;" & _
                                "关联数据源,0;关联表名称,1;关联表字段,1;默认分组,1;分组,1"
                    End If
                    ' Leaving the loop here keeps i on the matching row, and every step after the
                    ' loop reads from Tmbmx.DataTable.Rows(i).
                    Exit For
                End If
            Next
            ' Grid rows are filled from row 1 onward, one row per myissz entry.
            Dim mylie As Int16 = 1
            Dim myissz1() As String = myissz.Split(";")
            Dim myarr As String
            For Each myarr In myissz1
                ' The last character of each entry is the flag and the text before the comma is
                ' the column name. For example, "M字体,1" has flag "1", so flex(row,1) receives the
                ' row's M字体 value. "显示,0" has flag "0", so nothing is written.
                If myarr.Substring(Len(myarr) - 1, 1) = 1 Then
                    frmCtlProprety.flex(mylie, 1) = Tmbmx.DataTable.Rows(i)(myarr.Substring(0, Len(myarr) - 2))
                End If
                ' The counter advances for heading entries too, so grid row n always corresponds
                ' to entry n. With "显示,0" first, 控件名称 lands in row 2.
                mylie = mylie + 1
            Next
            frmCtlProprety.Text = Tmbmx.DataTable.Rows(i)("控件名称")
            frmCtlProprety.Contype = Tmbmx.DataTable.Rows(i)("M控件类型")
            ' Keeps the row index so other handlers can find which layout row the panel is
            ' editing.
            MyPropretyrowsel = i
            ' Places the panel on the side away from the control. With MDIchild 800 wide, a
            ' control at Left 300 (< 400) puts the panel near the form's right edge at Me.Width -
            ' 275. A control at Left 500 puts it at (5,5).
            If Tmbmx.DataTable.Rows(i)("M左边距") < MDIchild.Width / 2 Then
                frmCtlProprety.Location = New System.Drawing.Point(Me.Width - 275, 5)
            Else
                frmCtlProprety.Location = New System.Drawing.Point(5, 5)
            End If
            ' Uses a fixed 255 width and a height 160 less than the form's, so the panel fits
            ' inside the MDI parent.
            frmCtlProprety.Size = New Size(255, Me.Height - 160)
            frmCtlProprety.Show()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Redraws the form background through backimage after each resize.
    ''' </summary>
    Private Sub frmnotesetup_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        backimage()
    End Sub

    ''' <summary>
    ''' Draws eight 6×6 "■" labels at the corners and edge midpoints of s, which is late-bound and
    ''' must expose Left, Top, Width and Height. When alone is True, existing handles are removed
    ''' first, so only one control shows handles. When alone is False, existing handles stay, so
    ''' handles build up across a multi-selection.
    ''' </summary>
    Private Sub colorframe(ByVal s As Object, ByVal alone As Boolean)
        Dim biancolor As Color = Color.Black
        Dim i As Int16, j As Int16
        Dim l As Label
        Try
            If alone Then
                ' Only the first Count − Rows.Count children are scanned. Handles are brought to
                ' the front (index 0 upward), so the designed controls, one per table row, sit at
                ' the end of the collection. Going backwards keeps RemoveAt from shifting indices
                ' not yet visited. Handles are recognised by their empty Name.
                For i = MDIchild.Controls.Count - Tmbmx.DataTable.Rows.Count - 1 To 0 Step -1 '删除锚点label
                    If MDIchild.Controls(i).Name.ToString = "" Then
                        Dim oldl As Control = MDIchild.Controls(i)
                        Dim oldf As Font = oldl.Font
                        MDIchild.Controls.RemoveAt(i)
                        oldl.Dispose()
                        ' Each handle owns the Font created for it and is disposed with it. A font
                        ' that is the same object as MDIchild's own font is left alone.
                        If oldf IsNot MDIchild.Font Then oldf.Dispose()
                    End If
                Next
                ' Single selection draws black handles, or dark orange when the lock button's text
                ' is "解锁".
                If Me.btnlock.Text = "解锁" Then '单独时才显示颜色
                    biancolor = Color.DarkOrange
                End If
            Else
                ' Multi-selection handles are steel blue, which keeps them apart from
                ' single-selection handles.
                biancolor = Color.SteelBlue
            End If
            btnable(False)
            For i = 1 To 8
                l = New Label
                l.Size = New Size(6, 6)
                l.TextAlign = ContentAlignment.MiddleCenter
                l.BackColor = Color.Transparent
                l.Text = "■"
                l.ForeColor = biancolor
                l.Font = New Font("宋体", 6, FontStyle.Regular)
                ' Handles go clockwise from the top-left: 0 top-left, 1 top-middle, 2 top-right, 3
                ' right-middle, 4 bottom-right, 5 bottom-middle, 6 bottom-left, 7 left-middle.
                Select Case i - 1
                    Case 0 : l.Location = New System.Drawing.Point(s.Left - 6, s.Top - 6)
                    ' The "- 3" centres the 6-pixel handle on the midpoint. For Left 100, Top 50,
                    ' Width 80, the handle sits at (137,44) and covers x 137–142 around the
                    ' midpoint x 140, six pixels above the top edge.
                    Case 1 : l.Location = New System.Drawing.Point(s.Left - 3 + s.Width / 2, s.Top - 6)
                    ' The "+ 1" leaves a one-pixel gap right of the control. Width 80 at Left 100
                    ' gives x 181.
                    Case 2 : l.Location = New System.Drawing.Point(s.Left + s.Width + 1, s.Top - 6)
                    Case 3 : l.Location = New System.Drawing.Point(s.Left + s.Width + 1, s.Top - 3 + s.Height / 2)
                    Case 4 : l.Location = New System.Drawing.Point(s.Left + s.Width + 1, s.Top + s.Height - 1)
                    Case 5 : l.Location = New System.Drawing.Point(s.Left - 3 + s.Width / 2, s.Top + s.Height - 1)
                    Case 6 : l.Location = New System.Drawing.Point(s.Left - 6, s.Top + s.Height - 1)
                    Case 7 : l.Location = New System.Drawing.Point(s.Left - 6, s.Top - 3 + s.Height / 2)
                End Select
                MDIchild.Controls.Add(l)
                btnable(True)
                ' Moves the handle to the top of the z-order so the control cannot hide it. This
                ' also puts it at the low indices that the removal loop above scans.
                l.BringToFront()
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Clears any pending resize mode and restores the arrow cursor once the pointer leaves, so a
    ''' resize cursor shown over a control edge does not stay.
    ''' </summary>
    Private Sub MyMouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            m_MousePointPosition = EnumMousePointPosition.MouseSizeNone
            Me.Cursor = Cursors.Arrow
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
