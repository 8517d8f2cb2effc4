Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports garroza.My

' The template manager (frmmbxz → frmCreatTemp → frmNewTemp/frmCopyTemp) and the designer (frmnotesetup).
Public Class DesignerTests
    ''' <summary>
    ''' Includes non-public members so reflection can reach Control's protected On… handlers and the
    ''' designer's private fields MDIchild and frmCtlProprety.
    ''' </summary>
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ' A 支票 template on a black 400×200 (or width×width/2) picture in 背景图片, 200×100 mm, landscape.
    Private Shared Sub Seed(name As String, Optional width As Integer = 400)
        ' The picture is width×width\2: the default 400 gives 400×200, the same 2:1 ratio as the
        ' 200×100 mm page, so 2 px map to 1 mm. Each call overwrites the same t.jpg.
        Using b As New Bitmap(width, width \ 2)
            b.Save(Path.Combine("背景图片", "t.jpg"), Imaging.ImageFormat.Jpeg)
        End Using
        ' Only the template name is bound as a parameter. The picture is stored as a path relative
        ' to the working folder, in 背景图片.
        Session.Execute("INSERT INTO 票据模板表(票据种类,票据模板名称,背景图片,页宽,页高,横向,所属上级) VALUES ('支票',?,'背景图片/t.jpg',200,100,1,'P')", name)
    End Sub

    ' 票据设计 in the main window's left grid (row 5) opens frmmbxz.
    Private Shared Sub OpenManager(main As frmmain)
        ' The row must be set before the click, because the click handler acts on the selected
        ' row.
        main.Myselitem.Row = 5
        ' Calling the protected OnMouseClick directly runs the grid's click handler without real
        ' input.
        GetType(Control).GetMethod("OnMouseClick", Hidden).Invoke(main.Myselitem, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
    End Sub

    ''' <summary>
    ''' Opens the designer on the named template and asserts that the page appears. Every later
    ''' helper needs the page to exist.
    ''' </summary>
    Private Shared Function Open(name As String) As frmnotesetup
        Dim d As New frmnotesetup With {.Text = name}
        d.Show()
        Assert.True(Ui.WaitFor(Function() Page(d).Visible))
        Return d
    End Function

    Private Shared Function Page(d As frmnotesetup) As Control
        ' MDIchild is the page that fields are drawn on, and it becomes their parent. Draw, Drag
        ' and the assertions all read it through this method.
        Return CType(GetType(frmnotesetup).GetField("MDIchild", Hidden).GetValue(d), Control)
    End Function

    Private Shared Function Panel(d As frmnotesetup) As frmCtlProprety
        ' The property panel is a separate form held in a private field. Its flex grid has
        ' captions in column 0 and values in column 1.
        Return CType(GetType(frmnotesetup).GetField("frmCtlProprety", Hidden).GetValue(d), frmCtlProprety)
    End Function

    Private Shared Sub Mouse(c As Control, what As String, x As Integer, y As Integer, Optional b As MouseButtons = MouseButtons.Left)
        ' what is an event name without "On", such as "MouseDown". Each event is sent with one
        ' click and no wheel delta.
        GetType(Control).GetMethod("On" & what, Hidden).Invoke(c, {New MouseEventArgs(b, 1, x, y, 0)})
    End Sub

    ' Chooses a kind (menu item or toolbar button) and draws its frame on the page.
    Private Shared Function Draw(d As frmnotesetup, kind As ToolStripItem, r As Rectangle) As Control
        ' The kind is chosen first, so the press, move and release on the page draw a frame from
        ' r's top-left corner to its bottom-right corner. The field just drawn is taken to be the
        ' page's last child control.
        kind.PerformClick()
        Mouse(Page(d), "MouseDown", r.X, r.Y)
        Mouse(Page(d), "MouseMove", r.Right, r.Bottom)
        Mouse(Page(d), "MouseUp", r.Right, r.Bottom)
        Return Page(d).Controls(Page(d).Controls.Count - 1)
    End Function

    ' A click on a field, a drag from (x, y) by (dx, dy) when given.
    Private Shared Sub Drag(c As Control, x As Integer, y As Integer, Optional dx As Integer = 0, Optional dy As Integer = 0)
        Mouse(c, "MouseDown", x, y)
        ' A move is sent only for a non-zero offset, so Drag(c, x, y) is a press and release at
        ' one point, which selects without moving.
        If dx <> 0 Or dy <> 0 Then Mouse(c, "MouseMove", x + dx, y + dy)
        Mouse(c, "MouseUp", x + dx, y + dy)
    End Sub

    ' Edits a row of the property panel through the grid's own editor.
    Private Shared Sub Edit(d As frmnotesetup, caption As String, value As String)
        Dim flex = Panel(d).flex
        ' Row 0 is the header, so the search starts at row 1.
        For r = 1 To flex.Rows.Count - 1
            If CStr(flex(r, 0)) = caption Then
                flex.Row = r
                ' StartEditing must succeed, or the value would never reach the grid's editor and
                ' its commit handler.
                Assert.True(flex.StartEditing(r, 1))
                flex.Editor.Text = value
                ' False commits the edit rather than cancelling it, so the panel's after-edit
                ' logic applies the value to the field.
                flex.FinishEditing(False)
                Return
            End If
        Next
        ' Fails with the caption when the panel has no such row.
        Assert.Fail(caption)
    End Sub

    ' Whether the screen shows window w, not the black page, along most of the middle of its client area.
    Private Shared Function OnTop(w As Control) As Boolean
        ' A one-pixel strip across the middle of the client area is copied from the screen.
        Using b As New Bitmap(w.ClientSize.Width, 1)
            Using g = Graphics.FromImage(b)
                g.CopyFromScreen(w.PointToScreen(New Point(0, w.ClientSize.Height \ 2)), Point.Empty, b.Size)
            End Using
            ' More than half of the pixels must be brighter than 0.5. For example, a
            ' 300-pixel-wide panel needs at least 151 light pixels, while the black page behind it
            ' gives none.
            Return Enumerable.Range(0, b.Width).Count(Function(x) b.GetPixel(x, 0).GetBrightness() > 0.5) > b.Width \ 2
        End Using
    End Function

    ''' <summary>
    ''' Reads the panel's value column for a caption, or returns Nothing when no row has it.
    ''' </summary>
    Private Shared Function Shown(d As frmnotesetup, caption As String) As Object
        Dim flex = Panel(d).flex
        For r = 1 To flex.Rows.Count - 1
            If CStr(flex(r, 0)) = caption Then Return flex(r, 1)
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub ANewTemplateIsCheckedThenStoredWithItsPictureRelative()
        Dim main = Session.LogIn()
        Dim pic = Path.Combine(Directory.GetCurrentDirectory(), "背景图片", "EPSON630K(横向).jpg")
        ' The replies are listed in the order their windows and prompts appear: the manager, the
        ' create choice, the new-template form, then a picture path and a Yes for the prompts it
        ' raises.
        Ui.Answer(Ui.Act(Sub(f)
                          CType(f, frmmbxz).btnnew.PerformClick()
                          ' btnnew returns only after the nested windows close, so T1 is already
                          ' listed by the time this runs.
                          Assert.Contains("T1", CType(f, frmmbxz).ListBox1.Items.Cast(Of String))
                          f.Close()
                      End Sub),
                  Ui.Act(Sub(f) CType(f, frmCreatTemp).btnok.PerformClick()),
                  Ui.Act(Sub(f)
                          Dim n = CType(f, frmNewTemp)
                          ' The first OK has no name, the second has no parent and the third names
                          ' a missing picture; each gives one of the three messages checked below.
                          n.btnok.PerformClick()
                          n.Tempname.Text = "T1" : n.btnok.PerformClick()
                          n.ComboBox1.Text = "P" : n.Backimage.Value = "nosuch.jpg" : n.btnok.PerformClick()
                          ' The private handler of the picture field's button is invoked, and it
                          ' takes the path reply.
                          GetType(frmNewTemp).GetMethod("Backimage_ModalButtonClick", Hidden).Invoke(n, {n.Backimage, EventArgs.Empty})
                          n.btnok.PerformClick()
                      End Sub), pic, DialogResult.Yes)
        OpenManager(main)
        Assert.Equal({"模板名称不能为空！", "请选择一个上级或新增一个上级！", "指定模板图片不存在！"}, Ui.Messages.Take(3))
        ' The fourth message compares the picture's width/height ratio of 1.6 with the page's
        ' ratio of 1; the Yes reply accepts the picture anyway.
        Assert.StartsWith("背景图片宽/高的比例为：1.6；页宽/高的比例为：1", Ui.Messages(3))
        ' The absolute path chosen is stored relative to the program folder.
        Assert.Equal("背景图片/EPSON630K(横向).jpg", Session.Execute("SELECT 背景图片 FROM 票据模板表 WHERE 票据模板名称='T1' AND 票据种类='支票' AND 所属上级='P'"))
        main.Dispose()
    End Sub

    <Fact>
    Public Sub ATemplateIsCopiedWithTheTickedFields()
        Dim main = Session.LogIn()
        Seed("S")
        ' A formula is given to the source so the test can show that the copy does not carry it.
        Session.Execute("UPDATE 票据模板表 SET 模板公式='x' WHERE 票据模板名称='S'")
        For Each n In {"a", "b"}
            ' Both fields are locked (M加锁=1) so the test can show that the copy clears the lock.
            Session.Execute("INSERT INTO 模板明细表(票据种类,票据模板名称,控件名称,M控件类型,M加锁) VALUES ('支票','S',?,'标签',1)", n)
        Next
        Ui.Answer(Ui.Act(Sub(f)
                          CType(f, frmmbxz).btnnew.PerformClick()
                          f.Close()
                      End Sub),
                  Ui.Act(Sub(f)
                          ' Unticking CreateTemp makes OK open the copy form instead of the
                          ' new-template form.
                          CType(f, frmCreatTemp).CreateTemp.Checked = False
                          CType(f, frmCreatTemp).btnok.PerformClick()
                      End Sub),
                  Ui.Act(Sub(f)
                          Dim c = CType(f, frmCopyTemp)
                          ' The clicks go in this order: an empty name, then the existing name S
                          ' (rejected), then S2.
                          c.btnok.PerformClick()
                          c.Tempname.Text = "S"
                          c.btnok.PerformClick()
                          c.Tempname.Text = "S2"
                          ' Only the second node is ticked, and it stands for field b, so a is not
                          ' copied.
                          c.TreeView1.Nodes(1).Checked = True
                          c.btnok.PerformClick()
                      End Sub))
        OpenManager(main)
        Assert.Equal({"票据模板名称不能为空！", "票据模板'S'已存在！"}, Ui.Messages)
        ' Only b is copied, and its lock comes back as 0.
        Assert.Equal("b|0", Session.Execute("SELECT group_concat(控件名称||'|'||M加锁) FROM 模板明细表 WHERE 票据模板名称='S2'"))
        Assert.Equal("", Session.Execute("SELECT 模板公式 FROM 票据模板表 WHERE 票据模板名称='S2'"))
        main.Dispose()
    End Sub

    <Fact>
    Public Sub FieldsOfEachKindAreDrawnFromTheMenuAndToolbarAndSaved()
        Dim main = Session.LogIn()
        Seed("T")
        Dim drawn As New List(Of String)
        Ui.Answer(Ui.Act(Sub(f)
                          CType(f, frmmbxz).btndesign.PerformClick()
                          f.Close()
                      End Sub),
                  Ui.Act(Sub(f)
                          Dim d = CType(f, frmnotesetup)
                          ' The page shows the seeded 400×200 picture at full size.
                          Assert.Equal(New Size(400, 200), Page(d).BackgroundImage.Size)
                          ' Menu items and toolbar buttons are mixed so both entry points get
                          ' exercised, one per kind, nine in all.
                          Dim kinds As ToolStripItem() = {d.标签ToolStripMenuItem, d.btnTextbox, d.日期ToolStripMenuItem, d.btnCombo, d.金额明细ToolStripMenuItem,
                                                          d.btnBarcode, d.间隔框ToolStripMenuItem, d.btnCheck, d.图片ToolStripMenuItem}
                          For i = 0 To 8
                              ' Frames go in a 3×3 grid, 120 px apart across and 60 px apart down.
                              ' For example, i = 8 gives x = 10 + 2·120 = 250 and y = 10 + 2·60 =
                              ' 130, which the stored row for 图片0 matches.
                              drawn.Add(Draw(d, kinds(i), New Rectangle(10 + (i Mod 3) * 120, 10 + (i \ 3) * 60, 100, 40)).Name)
                          Next
                          d.btnsave.PerformClick()
                          f.Close()
                      End Sub))
        OpenManager(main)
        ' Each name is the kind's caption plus a counter that starts at 0.
        Assert.Equal({"标签0", "编辑框0", "日期0", "下拉框0", "金额明细0", "条形码0", "间隔框0", "检查框0", "图片0"}, drawn)
        Assert.Equal("保存成功！", Ui.Messages.Single())
        Assert.Equal("标签0 标签 10 10 100 40,间隔框0 间隔框 10 130 100 40,图片0 图片 250 130 100 40",
                     Session.Execute("SELECT group_concat(控件名称||' '||M控件类型||' '||M左边距||' '||M顶边距||' '||M宽度||' '||M高度, ',') FROM 模板明细表 WHERE 票据模板名称='T' AND 控件名称 IN ('标签0','间隔框0','图片0')"))
        Assert.Equal(9L, Session.Execute("SELECT count(DISTINCT M控件类型) FROM 模板明细表"))
        Assert.Equal("5.00", Session.Execute("SELECT printf('%.2f',P顶边距) FROM 模板明细表 WHERE 控件名称='标签0'")) ' 10 px of 200 on a 100 mm page
        main.Dispose()
    End Sub

    <Fact>
    Public Sub FieldsAreSelectedMovedResizedLockedAndDeleted()
        Session.LogIn()
        Seed("T")
        Dim d = Open("T")
        ' Three labels are drawn: a and b are stacked, and c lies apart at (200, 150).
        Dim a = Draw(d, d.btnLabel, New Rectangle(10, 10, 100, 20))
        Dim b = Draw(d, d.btnLabel, New Rectangle(10, 50, 100, 20))
        Dim c = Draw(d, d.btnLabel, New Rectangle(200, 150, 50, 20))
        ' Saving here sets the state that later checks compare against, with all three fields
        ' present.
        d.btnsave.PerformClick()
        Drag(a, 5, 5)
        ' Ctrl is held on the page while b is clicked, which adds b to the selection instead of
        ' replacing it.
        GetType(Control).GetMethod("OnKeyDown", Hidden).Invoke(Page(d), {New KeyEventArgs(Keys.ControlKey Or Keys.Control)})
        Drag(b, 5, 5)
        GetType(Control).GetMethod("OnKeyUp", Hidden).Invoke(Page(d), {New KeyEventArgs(Keys.ControlKey)})
        ' The status lists the last field clicked first.
        Assert.Equal("标签1;标签0", d.Displaystatus.Text)
        ' A drag of (20, 5) inside b moves every selected field: a goes from (10, 10) to (30, 15)
        ' and b from (10, 50) to (30, 55).
        Drag(b, 50, 10, 20, 5)
        Assert.Equal({New Point(30, 15), New Point(30, 55)}, {a.Location, b.Location})
        Assert.Equal("位置:30,55", d.Controllocation.Text)
        ' x = 99 is at the right edge of the 100-px field, so the drag resizes it, 100 + 30 = 130,
        ' rather than moving it.
        Drag(b, 99, 10, 30, 0)
        Assert.Equal(130, b.Width)
        Assert.Equal("大小:130×20", d.Controlsize.Text)
        ' A rubber band from (190, 140) to (290, 190) on the page encloses only c, which spans
        ' (200, 150) to (250, 170).
        Drag(Page(d), 190, 140, 100, 50)
        Assert.Equal("标签2", d.Displaystatus.Text)
        d.btnlock.PerformClick()
        ' Once c is locked, dragging it leaves it in place.
        Drag(c, 10, 10, 30, 30)
        Assert.Equal(New Point(200, 150), c.Location)
        d.btndelcon.PerformClick()
        Assert.False(Page(d).Controls.ContainsKey("标签2"))
        d.btnsave.PerformClick()
        Assert.Equal({"保存成功！", "确定删除控件'标签2'吗？", "删除成功！", "保存成功！"}, Ui.Messages)
        ' The rows saved after the deletion hold only the moved and resized labels.
        Assert.Equal("标签0 30 15 100,标签1 30 55 130", Session.Execute("SELECT group_concat(控件名称||' '||M左边距||' '||M顶边距||' '||M宽度, ',') FROM 模板明细表"))
        d.Dispose()
    End Sub

    ' The grab zones lie inside a bordered field, where its mouse events arrive.
    <Fact>
    Public Sub ABorderedFieldIsResizedFromItsRightAndBottomEdges()
        Session.LogIn()
        Seed("T")
        Dim d = Open("T")
        Dim c = Draw(d, d.btnCheck, New Rectangle(10, 10, 100, 40))
        ' ClientSize.Width − 1 is the last column inside the border, where the field's own mouse
        ' events still arrive. The drag there widens the field by 30.
        Drag(c, c.ClientSize.Width - 1, 20, 30, 0)
        ' The last client row resizes the height by 20, giving 40 + 20 = 60.
        Drag(c, 50, c.ClientSize.Height - 1, 0, 20)
        Assert.Equal(New Rectangle(10, 10, 130, 60), c.Bounds)
        d.Dispose()
    End Sub

    <Fact>
    Public Sub ThePropertyPanelOpensInFrontAgainAfterASave()
        Session.LogIn()
        ' A 2000-px-wide black picture makes the page large, so the panel sits over black and
        ' OnTop can tell whether the panel is painted.
        Seed("T", 2000)
        Dim d = Open("T")
        Dim l = Draw(d, d.btnLabel, New Rectangle(10, 10, 100, 20))
        Drag(l, 5, 5)
        d.btnconproprety.PerformClick()
        Assert.True(Ui.WaitFor(Function() OnTop(Panel(d)), 3))
        ' The save must not leave the panel behind the page when it is opened again.
        d.btnsave.PerformClick()
        Drag(l, 5, 5)
        d.btnconproprety.PerformClick()
        Assert.True(Ui.WaitFor(Function() OnTop(Panel(d)), 3))
        d.Dispose()
    End Sub

    ' A new field shows what its row holds, as it does once the template is opened again.
    <Fact>
    Public Sub ANewLabelShowsItsPresetDataAndANewMoneyFieldItsHeader()
        Session.LogIn()
        Seed("T")
        Dim d = Open("T")
        Dim l = Draw(d, d.btnLabel, New Rectangle(10, 10, 100, 20))
        Dim m = CType(Draw(d, d.btnMoney, New Rectangle(10, 60, 200, 40)), Mymoney)
        Drag(l, 5, 5)
        d.btnconproprety.PerformClick()
        ' The preset data shows on the label as soon as the edit is committed.
        Edit(d, "预置数据", "abc")
        Assert.Equal("abc", l.Text)
        ' The money field's header has one caption per digit, from 亿 down to 分.
        Assert.Equal("亿千百十万千百十元角分", String.Concat(Enumerable.Range(0, m.Cols.Count).Select(Function(i) m.Cols(i).Caption)))
        d.Dispose()
    End Sub

    <Fact>
    Public Sub PropertiesAreEditedInThePanelAndShownOnTheField()
        Session.LogIn()
        Seed("T")
        ' A 'T' row names the 客户 tab and its 'F' rows name the columns 名称 and 账号, which the 关联表
        ' rows of the panel offer.
        Session.Execute("INSERT INTO 资料表(属性,所属选项卡,列名,数值) VALUES ('T','','','客户'),('F','客户','名称',''),('F','客户','账号','')")
        Dim d = Open("T")
        Dim l = Draw(d, d.btnLabel, New Rectangle(10, 10, 100, 20))
        Drag(l, 5, 5)
        d.btnconproprety.PerformClick()
        Assert.True(Panel(d).Visible)
        ' The category is set before the format, so the format is read as a custom pattern.
        Edit(d, "分类", "自定义格式")
        Edit(d, "格式", "0.00")
        Edit(d, "预置数据", "12.5")
        Edit(d, "字体", "宋体,12,粗体")
        Edit(d, "打印左边距", "7.5")
        Edit(d, "关联表名称", "客户")
        Edit(d, "关联表字段", "账号")
        ' The preset 12.5 is shown through the 0.00 format as 12.50.
        Assert.Equal("12.50", l.Text)
        Assert.True(l.Font.Bold)
        d.btnsave.PerformClick()
        ' The raw preset 12.5 is stored, not the shown 12.50, and 分组 takes the linked table's
        ' name.
        Assert.Equal("自定义格式 0.00 12.5 宋体,12,粗体 7.5 客户 账号 客户", Session.Execute("SELECT MT1||' '||MT2||' '||M预置数据||' '||M字体||' '||P左边距||' '||关联表名称||' '||关联表字段||' '||分组 FROM 模板明细表"))
        d.Dispose()
    End Sub

    ' The date field's 只读 is shown from the column it is written to; 标签格式 puts the item width in 项目间隔;
    ' the 间隔框's 最低位 keeps the loaders' offset of 2.
    <Fact>
    Public Sub DateAndSpacePropertiesKeepTheirRows()
        Session.LogIn()
        Seed("T")
        Dim d = Open("T")
        Dim dt = Draw(d, d.btnDate, New Rectangle(10, 10, 150, 20))
        Dim sp = CType(Draw(d, d.btnSpace, New Rectangle(10, 60, 300, 40)), Myspace)
        ' The date field's mouse events reach its inner grid, so the click to select it is sent
        ' there.
        Drag(CType(dt, Mydate).C1FlexGrid1, 5, 5)
        d.btnconproprety.PerformClick()
        Edit(d, "只读", "True")
        ' The chooser's value is kept so the test can show that changing 标签格式 leaves it alone.
        Dim chooser = Shown(d, "时间选择器")
        Edit(d, "标签格式", "斜杠(/)")
        Assert.Equal(CType(dt, Mydate).Itemwidth.ToString(), CStr(Shown(d, "项目间隔")))
        Assert.Equal(chooser, Shown(d, "时间选择器"))
        ' Opening the panel again reloads the rows from the field, so 只读 must come back from where
        ' it was written.
        d.btnconproprety.PerformClick()
        Assert.True(CBool(Shown(d, "只读")))
        Drag(sp, 5, 5)
        d.btnconproprety.PerformClick()
        Edit(d, "最低位", "角")
        ' Choosing 角 sets lowdigit to 11, and the stored MT3 of 9 is that value less the offset.
        Assert.Equal(11, sp.lowdigit)
        d.btnsave.PerformClick()
        ' A read-only date stores 1 in MC5.
        Assert.Equal("1 9", Session.Execute("SELECT (SELECT MC5 FROM 模板明细表 WHERE 控件名称='日期0')||' '||(SELECT MT3 FROM 模板明细表 WHERE 控件名称='间隔框0')"))
        d.Dispose()
    End Sub

    <Fact>
    Public Sub UndoReturnsToTheSaveAndClosingAsks()
        Session.LogIn()
        Seed("T")
        Dim d = Open("T")
        Draw(d, d.btnLabel, New Rectangle(10, 10, 100, 20))
        d.btnsave.PerformClick()
        Draw(d, d.btnCheck, New Rectangle(10, 50, 30, 20))
        ' Undo drops the check box drawn after the save and keeps the label that was saved.
        d.btncancel.PerformClick()
        Assert.Equal({"标签0"}, Page(d).Controls.Cast(Of Control).Select(Function(c) c.Name))
        Draw(d, d.btnCheck, New Rectangle(10, 50, 30, 20))
        ' No answers the save prompt on close, so the second check box is never stored.
        Ui.Answer(DialogResult.No)
        d.Close()
        Assert.Equal({"保存成功！", "是否保存对模板的更改?"}, Ui.Messages)
        Assert.Equal("标签0", Session.Execute("SELECT group_concat(控件名称) FROM 模板明细表"))
    End Sub

    ' A single-line edit box keeps its stored height when the template is opened and saved again.
    <Fact>
    Public Sub AReopenedEditBoxIsSavedWithItsHeight()
        Session.LogIn()
        Seed("T")
        ' The edit box row is stored 50 px high, taller than a single line.
        Session.Execute("INSERT INTO 模板明细表(票据种类,票据模板名称,控件名称,M控件类型,M左边距,M顶边距,M宽度,M高度,M字体,MC1,MT1,MT2,MT3,MT4) VALUES ('支票','T','编辑框0','编辑框',10,10,200,50,'宋体,9,常规',0,'文本','0.00','居中','靠左')")
        Dim d = Open("T")
        d.btnsave.PerformClick()
        Assert.Equal(50L, Session.Execute("SELECT M高度 FROM 模板明细表"))
        d.Dispose()
    End Sub

    <Fact>
    Public Sub FieldsAreCopiedPastedOrderedAndPlacedForPrint()
        Session.LogIn()
        Seed("T")
        Dim d = Open("T")
        Dim a = Draw(d, d.btnLabel, New Rectangle(100, 20, 100, 20))
        Draw(d, d.btnTextbox, New Rectangle(100, 60, 100, 20))
        Drag(a, 5, 5)
        d.复制ToolStripMenuItem.PerformClick()
        d.粘贴ToolStripMenuItem.PerformClick()
        ' A pasted field lands 8 px right of and below its source: (100, 20) becomes (108, 28).
        Assert.Equal(New Point(108, 28), Page(d).Controls("标签1").Location)
        Ui.Answer(Ui.Act(Sub(f)
                          Dim t = CType(f, frmTab)
                          ' Moving index 2 up twice puts that field first. The stored TAB column
                          ' gives the resulting order 编辑框0, 标签0, 标签1.
                          t.ListBox1.SelectedIndex = 2 : t.btnup.PerformClick() : t.btnup.PerformClick()
                          t.btnok.PerformClick()
                      End Sub),
                  Ui.Act(Sub(f) f.Close()), DialogResult.Yes)
        d.TAB键顺序ToolStripMenuItem.PerformClick()
        d.公式编辑器ToolStripMenuItem.PerformClick()
        d.全部智能打印定位ToolStripMenuItem.PerformClick()
        d.btnsave.PerformClick()
        ' Print margins are pixels halved, at 400 px for 200 mm: 100 px becomes 50.00 mm, 60
        ' becomes 30.00 and 108 becomes 54.00.
        Assert.Equal("编辑框0 0 50.00 30.00,标签0 1 50.00 10.00,标签1 2 54.00 14.00", Session.Execute("SELECT group_concat(控件名称||' '||TAB||' '||printf('%.2f',P左边距)||' '||printf('%.2f',P顶边距), ',') FROM (SELECT * FROM 模板明细表 ORDER BY TAB)"))
        Assert.Contains("智能打印定位成功！", Ui.Messages)
        d.Dispose()
    End Sub

    <Fact>
    Public Sub TheFormatMenuAlignsSizesAndSpacesTheSelection()
        Session.LogIn()
        Seed("T")
        Dim d = Open("T")
        Dim a = Draw(d, d.btnLabel, New Rectangle(10, 10, 100, 20))
        Dim b = Draw(d, d.btnLabel, New Rectangle(40, 40, 60, 30))
        Dim c = Draw(d, d.btnLabel, New Rectangle(150, 100, 80, 10))
        ' A band from (5, 5) to (305, 155) encloses all three labels.
        Drag(Page(d), 5, 5, 300, 150)
        Assert.True(d.格式OToolStripMenuItem.Enabled)
        ' The first name in the status bar is the reference field that the format commands align
        ' to.
        Dim first = Page(d).Controls(d.Displaystatus.Text.Split(";"c)(0))
        Assert.Same(a, first)
        For Each m In {d.左对齐ToolStripMenuItem, d.顶端对齐ToolStripMenuItem, d.两者ToolStripMenuItem}
            m.PerformClick()
        Next
        ' Aligning the left and top edges and then matching both sizes gives b and c exactly a's
        ' bounds.
        Assert.True({a, b, c}.All(Function(x) x.Bounds = New Rectangle(10, 10, 100, 20)))
        b.Top = 50 : c.Top = 200 : b.Left = 30 : c.Left = 200
        ' With the outer fields fixed at 10 and 200, spacing places b midway: (10 + 200) / 2 =
        ' 105, both across and down.
        d.垂直ToolStripMenuItem.PerformClick()
        d.水平ToolStripMenuItem.PerformClick()
        Assert.Equal({"10 10", "105 105", "200 200"}, {a, b, c}.Select(Function(x) x.Left & " " & x.Top))
        d.右对齐ToolStripMenuItem.PerformClick()
        d.底部对齐ToolStripMenuItem.PerformClick()
        d.宽度ToolStripMenuItem.PerformClick()
        d.高度ToolStripMenuItem.PerformClick()
        ' The fields are of equal size, so aligning right and bottom and matching width and height
        ' bring them back onto a's bounds.
        Assert.True({a, b, c}.All(Function(x) x.Bounds = New Rectangle(10, 10, 100, 20)))
        d.Dispose()
    End Sub
End Class
