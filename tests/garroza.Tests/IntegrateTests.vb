Imports garroza.My
Imports System.IO
Imports System.Reflection
Imports C1.Win.C1FlexGrid

' 批量套打 / 票据查询 (frmintegrate), opened from the bill form (frmnote) of a seeded template.
Public Class IntegrateTests
    ''' <summary>
    ''' Public members are included as well, since the methods fired by name may be public or
    ''' protected.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ' Two templates as the designer saves them; 测试票 has three saved bills and the formula [金额]=[单价]*[数量].
    Private Shared Sub Seed()
        ' Both templates use the first file found in 背景图片 as their picture.
        Session.Execute("INSERT INTO 票据模板表(票据种类,票据模板名称,背景图片,页宽,页高,模板公式) VALUES ('支票','测试票',?,200,100,'[金额]=[单价]*[数量]'), ('支票','乙票',?,200,100,'')",
                        Directory.GetFiles("背景图片")(0), Directory.GetFiles("背景图片")(0))
        ' Each 查询表数据 holds one pipe-separated value per saved bill, three for 测试票 and two for 乙票.
        ' 套打表数据 is left unset, so the batch table starts empty.
        Session.Execute("INSERT INTO 模板明细表(票据模板名称,控件名称,M控件类型,M宽度,M高度,M预置数据,MT1,MT2,MT3,MT4,套打表列宽,查询表列宽,套打表位置,查询表位置,查询表数据,TAB) VALUES " &
            "('测试票','收款人','编辑框',120,24,'','文本','','居中','靠左',90,90,0,0,'甲|乙|丙',1)," &
            "('测试票','单价','编辑框',80,24,'','自定义格式','','居中','靠左',70,70,1,1,'2.5|3|10',2)," &
            "('测试票','数量','编辑框',80,24,'','自定义格式','','居中','靠左',70,70,2,2,'4|2|1',3)," &
            "('测试票','金额','编辑框',80,24,'','自定义格式','','居中','靠左',80,80,3,3,'10|6|10',4)," &
            "('测试票','开票日期','日期',150,24,NULL,'2007年1月1日','yyyy年MM月dd日','__年__月__日','38',100,100,4,4,'2024-01-05|2024-02-10|2024-03-15',5)," &
            "('测试票','号码','编辑框',100,24,'','文本','','居中','靠左',80,80,5,5,'NO00123|NO00124|NO00125',6)," &
            "('乙票','付款人','编辑框',120,24,'','文本','','居中','靠左',90,90,0,0,'张|李',1)," &
            "('乙票','合计','编辑框',80,24,'','自定义格式','','居中','靠左',70,70,1,1,'100|200',2)," &
            "('乙票','备注','编辑框',80,24,'','文本','','居中','靠左',70,70,2,2,'x|y',3)")
        Session.Execute("INSERT INTO 模板明细表(票据模板名称,控件名称,M控件类型,M宽度,M高度,M预置数据,MT1,MT2,MT3,MT4,MT5,MT6,套打表列宽,查询表列宽,套打表位置,查询表位置,查询表数据,TAB) VALUES " &
            "('测试票','小写金额','间隔框',200,24,'','金额间隔','5','10','9','×','16',80,80,6,6,'1234.5|6|10',7)")
    End Sub

    ' Logs in, opens 测试票's bill form as the main window's double-click does, presses its 批量套打 or 票据查询
    ' button and runs the job on the grid form; the replies that follow answer the windows the job opens.
    Private Shared Function Open(query As Boolean, job As Action(Of frmintegrate), ParamArray more As Object()) As frmintegrate
        ' Every Open logs in anew and seeds the data again; OpenAgain(False, …) keeps what an
        ' earlier opening stored.
        Return OpenAgain(True, query, job, more)
    End Function
    Private Shared Function OpenAgain(fresh As Boolean, query As Boolean, job As Action(Of frmintegrate), ParamArray more As Object()) As frmintegrate
        If fresh Then Session.LogIn() : Seed()
        Dim grid As frmintegrate = Nothing
        ' The first two replies answer the bill form and then the grid form. Any further replies
        ' follow them for the windows the job opens.
        Dim replies As New List(Of Object) From {
            CType(Sub(f)
                      Dim n = CType(f, frmnote)
                      If query Then n.btnNotesql.PerformClick() Else n.btnbatchprint.PerformClick()
                      n.Close()
                  End Sub, Action(Of Form)),
            CType(Sub(f)
                      ' The form is captured so the test can read its grid after ShowDialog
                      ' returns.
                      grid = CType(f, frmintegrate)
                      job(grid)
                      ' The form is closed only if the job left it open, so a close prompt from
                      ' the job's own replies is not raised twice.
                      If grid.Visible Then grid.Close()
                  End Sub, Action(Of Form))}
        replies.AddRange(more)
        Ui.Answer(replies.ToArray())
        Dim note As New frmnote With {.Text = "测试票"}
        ' ShowDialog returns once the replies have run, and the grid form is returned even though
        ' it is already closed.
        note.ShowDialog()
        Return grid
    End Function

    Private Shared Function Stored(control As String, column As String) As String
        ' The column name is joined into the SQL text, and only the control name is bound.
        Return CStr(Session.Execute("SELECT " & column & " FROM 模板明细表 WHERE 票据模板名称='测试票' AND 控件名称=?", control))
    End Function
    Private Shared Sub Fire(c As Control, name As String, e As EventArgs)
        GetType(Control).GetMethod(name, Any).Invoke(c, {e})
    End Sub
    Private Shared Function Rows(g As C1FlexGrid, col As Integer) As String
        ' Row 0 is the header; Convert.ToString turns an empty cell into "".
        Return String.Join(",", Enumerable.Range(1, g.Rows.Count - 1).Select(Function(r) Convert.ToString(g(r, col))))
    End Function

    <Fact>
    Public Sub BatchRowsAreEditedAndSaved()
        Dim g = Open(False, Sub(f)
                                For i = 1 To 3 : f.btnaddrow.PerformClick() : Next
                                ' Three rows are added and named R1 to R3, then the middle one is
                                ' deleted.
                                For r = 1 To 3 : f.C1FlexGrid1(r, 0) = "R" & r : Next
                                f.C1FlexGrid1.Select(2, 0)
                                f.btndelrow.PerformClick()
                                f.C1FlexGrid1.Select(1, 5)
                                f.C1FlexGrid1(1, 5) = "x"
                                ' Delete clears the selected cell, so 号码 is saved empty in both
                                ' rows, which gives "|".
                                Fire(f.C1FlexGrid1, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                                f.btnsave.PerformClick()
                            End Sub)
        Assert.Equal("R1|R3", Stored("收款人", "套打表数据"))
        Assert.Equal("|", Stored("号码", "套打表数据"))
        Assert.Contains("保存成功！", Ui.Messages)
    End Sub

    <Fact>
    Public Sub CancelReloadsClosingAsksAndAPipeIsRefused()
        Dim typed As String = Nothing, reloaded As Object = Nothing
        Dim g = Open(True, Sub(f)
                               ' The query grid starts with the three seeded bills; the first row
                               ' is deleted here.
                               f.C1FlexGrid1.Select(1, 0)
                               f.btndelrow.PerformClick()
                               ' Cancel reloads the stored rows, which brings 甲 back.
                               f.btncancel.PerformClick()
                               reloaded = f.C1FlexGrid1(1, 0)
                               f.C1FlexGrid1.Select(2, 0)
                               f.btndelrow.PerformClick()
                           End Sub, DialogResult.Yes)
        Assert.Equal("甲", reloaded)
        Assert.Equal("是否保存对票据查询的更改？", Ui.Messages.Last())
        Assert.Equal("甲|丙", Stored("收款人", "查询表数据"))
        Ui.Reset()
        Open(False, Sub(f)
                        f.btnaddrow.PerformClick()
                        f.C1FlexGrid1.Select(1, 0)
                        ' The typed '|' is refused: the editor stays empty and a message is shown,
                        ' because | separates the stored values.
                        Fire(f.C1FlexGrid1, "OnKeyPress", New KeyPressEventArgs("|"c))
                        typed = f.C1FlexGrid1.Controls.OfType(Of TextBox)().First().Text
                        ' True cancels the edit, and No then answers the close prompt.
                        f.C1FlexGrid1.FinishEditing(True)
                    End Sub, DialogResult.No)
        Assert.Equal("", typed)
        Assert.Contains("数据中不能包括'|'字符,请修改！", Ui.Messages)
    End Sub

    <Fact>
    Public Sub AFormulaColumnIsComputedWhenTheRowIsLeft()
        Dim g = Open(False, Sub(f)
                                f.btnaddrow.PerformClick() : f.btnaddrow.PerformClick()
                                f.C1FlexGrid1.Select(1, 1)
                                ' 2.5 × 4 per the seeded formula gives 10 in 金额's column 3 once
                                ' the selection moves to row 2.
                                f.C1FlexGrid1(1, 1) = 2.5 : f.C1FlexGrid1(1, 2) = 4
                                f.C1FlexGrid1.Select(2, 1)
                            End Sub, DialogResult.No)
        Assert.Equal(10.0, CDbl(g.C1FlexGrid1(1, 3)))
        ' The column that a formula fills is painted beige.
        Assert.Equal(Drawing.Color.Beige.ToArgb, g.C1FlexGrid1.Cols(3).Style.BackColor.ToArgb)
    End Sub

    <Fact>
    Public Sub WidthsAreKeptAndColumnPropertiesOrderAndHideColumns()
        Dim g = Open(True, Sub(f)
                               Dim grid = f.C1FlexGrid1
                               ' The right edge of header cell (0, 0) is dragged 40 px, widening
                               ' 收款人 from 90 to 130.
                               Dim rc = CType(grid.GetType().GetMethod("CellRect", Any).Invoke(grid, {0, 0}), Drawing.Rectangle)
                               Fire(grid, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, rc.Right, rc.Y + 3, 0))
                               Fire(grid, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, rc.Right + 40, rc.Y + 3, 0))
                               Fire(grid, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, rc.Right + 40, rc.Y + 3, 0))
                               f.btnsave.PerformClick()
                               f.btncolstyle.PerformClick()
                           End Sub,
                           CType(Sub(f)
                                     Dim d = CType(f, frmfieldset)
                                     ' Index 4 is 开票日期; moving it up swaps it with 金额, so their
                                     ' positions become 3 and 4.
                                     d.CheckedListBox1.SelectedIndex = 4
                                     d.btnup.PerformClick()
                                     ' After the move, index 5 is 号码. Unticking it hides the
                                     ' column by storing width 0.
                                     d.CheckedListBox1.SetItemChecked(5, False)
                                     d.btnok.PerformClick()
                                 End Sub, Action(Of Form)))
        Assert.Equal("130", Stored("收款人", "查询表列宽"))
        Assert.Equal("3", Stored("开票日期", "查询表位置"))
        Assert.Equal("4", Stored("金额", "查询表位置"))
        Assert.Equal("0", Stored("号码", "查询表列宽"))
        Assert.Equal("开票日期", g.C1FlexGrid1.Cols(3).Caption)
        Assert.Equal(0, g.C1FlexGrid1.Cols(5).Width)
    End Sub

    <Fact>
    Public Sub AFilterNarrowsTheRows()
        Dim condition = ""
        Dim g = Open(True, Sub(f) f.btnsql.PerformClick(),
                     CType(Sub(f)
                               Dim d = CType(f, frmFilter)
                               ' The filter takes 金额 > 7 (甲, 丙), then 开票日期 < 2024-03-01 (甲, 乙),
                               ' then 收款人 not equal to the text 甲或乙, which every row passes. Only
                               ' 甲 is left.
                               d.C1FlexGrid1(1, 1) = "金额" : d.C1FlexGrid1(1, 2) = ">" : d.C1FlexGrid1(1, 3) = "7"
                               ' A row is added for each further condition, and column 0 holds its
                               ' link word 且.
                               d.C1FlexGrid1.Rows.Count = 3
                               d.C1FlexGrid1(2, 0) = "且" : d.C1FlexGrid1(2, 1) = "开票日期" : d.C1FlexGrid1(2, 2) = "<" : d.C1FlexGrid1(2, 3) = "2024-03-01"
                               d.C1FlexGrid1.Rows.Count = 4
                               d.C1FlexGrid1(3, 0) = "且" : d.C1FlexGrid1(3, 1) = "收款人" : d.C1FlexGrid1(3, 2) = "<>" : d.C1FlexGrid1(3, 3) = "甲或乙"
                               d.btnok.PerformClick()
                               condition = d.sqlresult
                           End Sub, Action(Of Form)))
        Assert.Equal("甲", String.Join(",", g.dv1.Cast(Of DataRowView).Select(Function(v) v(0))))
        ' Dates are wrapped in # and text in quotes, and 且 is written as and.
        Assert.Equal("金额>7 and 开票日期<#2024-03-01 00:00:00# and 收款人<>'甲或乙'", condition) ' the value's 或 stays text
    End Sub

    ' A click on an item of the 关系 cell's list (Mono's list) sets the cell, in a second row as in the first.
    <Fact>
    Public Sub AClickedListItemSetsTheFilterCell()
        Dim picked As New List(Of String)
        Open(True, Sub(f) f.btnsql.PerformClick(),
             Ui.Act(Sub(f)
                        Dim d = CType(f, frmFilter), g = d.C1FlexGrid1
                        ' Each committed cell is recorded, so the test sees what a click in the
                        ' list sets.
                        AddHandler g.AfterEdit, Sub(s, e) picked.Add(CStr(g(e.Row, e.Col)))
                        g.Rows.Count = 4
                        For r = 2 To 3
                            g.Select(r, 0)
                            g.StartEditing(r, 0)
                            d.cmbrelation.DroppedDown = True
                            ' The ComboBox's private list control gets a release halfway down its
                            ' first item plus one pixel, inside that item.
                            Fire(CType(GetType(ComboBox).GetField("listbox_ctrl", Any).GetValue(d.cmbrelation), Control), "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, d.cmbrelation.ItemHeight \ 2 + 1, 0))
                        Next
                        d.Close()
                    End Sub))
        Assert.Equal({"且", "且"}, picked)
        Assert.Empty(Ui.Messages)
    End Sub

    ' 过滤 and 汇总计算 keep named plans in 方案表: two saved in one opening, loaded, and the first deleted in the next.
    <Fact>
    Public Sub PlansAreSavedLoadedAndDeleted()
        Dim loaded As New List(Of Object), kept As New List(Of Object)
        ' In saving mode, p0 is saved with the grid as it is, then a cell is changed and saved as
        ' p1. In loading mode, p1 is selected to read the cell, then p0 is selected and deleted.
        Dim plan = Function(d As Form, grid As C1FlexGrid, r As Integer, c As Integer, v As String, owner As String, saving As Boolean)
                       Dim name = CType(d.Controls.Find("Planname", True)(0), ComboBox)
                       If saving Then
                           name.Text = "p0" : CType(d.Controls.Find("btnsave", True)(0), Button).PerformClick()
                           grid(r, c) = v : name.Text = "p1"
                       Else
                           name.SelectedIndex = 1 : loaded.Add(grid(r, c)) : name.SelectedIndex = 0
                       End If
                       CType(d.Controls.Find(If(saving, "btnsave", "btndel"), True)(0), Button).PerformClick()
                       ' After each step, the stored names and values are read as 名称=值 with each
                       ' list pipe-joined.
                       kept.Add(Session.Execute("SELECT 方案名称 || '=' || 方案值 FROM 方案表 WHERE 所属窗体=?", owner))
                       d.Close()
                       Return True
                   End Function
        Dim filter = Function(saving As Boolean) CType(Sub(f) plan(f, CType(f, frmFilter).C1FlexGrid1, 1, 3, "124", "过滤条件", saving), Action(Of Form))
        Dim sums = Function(saving As Boolean) CType(Sub(f) plan(f, CType(f, frmGroupSum).C1FlexGrid1, 4, 2, "求和", "汇总计算", saving), Action(Of Form))
        Open(True, Sub(f)
                       ' Each window is opened twice: once for saving and once for loading and
                       ' deleting.
                       f.btnsql.PerformClick() : f.btnsql.PerformClick()
                       f.汇总计算ToolStripMenuItem.PerformClick() : f.汇总计算ToolStripMenuItem.PerformClick()
                   End Sub, filter(True), filter(False), DialogResult.OK, sums(True), sums(False), DialogResult.OK)
        Assert.Equal({"124", "求和"}, loaded)
        Dim noSums = "收款人,False,;单价,False,;数量,False,;金额,False,;开票日期,False,;号码,False,;小写金额,False,"
        Dim sum = "收款人,False,;单价,False,;数量,False,;金额,False,求和;开票日期,False,;号码,False,;小写金额,False,"
        ' A filter plan keeps its grid as comma-separated cells. A sums plan keeps one
        ' field,flag,function entry per row, joined by semicolons.
        Assert.Equal({"p0|p1=,,,|,,,124", "p1=,,,124", "p0|p1=" & noSums & "|" & sum, "p1=" & sum}, kept)
        Assert.DoesNotContain("Index was outside the bounds of the array.", Ui.Messages)
    End Sub

    <Fact>
    Public Sub TotalsAndCountsWithAndWithoutAGroup()
        Dim sums As String = Nothing, again As String = Nothing
        Dim plain = CType(Sub(f)
                              Dim d = CType(f, frmGroupSum)
                              ' Grid rows 1 to 7 follow the fields in order: 收款人 is counted, and
                              ' 金额 and 小写金额 are summed.
                              d.C1FlexGrid1(1, 2) = "计数" : d.C1FlexGrid1(4, 2) = "求和" : d.C1FlexGrid1(7, 2) = "求和"
                              d.btnok.PerformClick()
                          End Sub, Action(Of Form))
        Dim g = Open(True, Sub(f)
                               f.汇总计算ToolStripMenuItem.PerformClick()
                               ' A totals row is appended: 10 + 6 + 10 = 26, a count of 3, and
                               ' 1234.5 + 6 + 10 = 1250.5.
                               sums = Rows(f.C1FlexGrid1, 3) & ";" & Rows(f.C1FlexGrid1, 0) & ";" & Rows(f.C1FlexGrid1, 6)
                               f.汇总计算ToolStripMenuItem.PerformClick()
                               ' Applying the same plan again still gives a single totals row.
                               again = Rows(f.C1FlexGrid1, 3)
                               f.btncancel.PerformClick()
                               f.汇总计算ToolStripMenuItem.PerformClick()
                           End Sub, plain, plain,
                     CType(Sub(f)
                               Dim d = CType(f, frmGroupSum)
                               ' Ticking row 4 groups by 金额: 10 occurs twice and 6 once, so the
                               ' counts are 2 and 1.
                               d.C1FlexGrid1(4, 1) = True : d.C1FlexGrid1(1, 2) = "计数"
                               d.btnok.PerformClick()
                           End Sub, Action(Of Form)))
        Assert.Equal("10,6,10,26;甲,乙,丙,3;1234.5,6,10,1250.5", sums)
        Assert.Equal("10,6,10,26", again)
        Assert.Equal("10,6", Rows(g.C1FlexGrid1, 3))
        Assert.Equal("2,1", Rows(g.C1FlexGrid1, 0))
    End Sub

    <Fact>
    Public Sub ReplaceCopiesDownAndNumbersIncrease()
        Dim g = Open(False, Sub(f)
                                For i = 1 To 3 : f.btnaddrow.PerformClick() : Next
                                f.C1FlexGrid1(1, 0) = "甲" : f.C1FlexGrid1(1, 5) = "NO00998"
                                f.C1FlexGrid1.Select(1, 0)
                                ' The value in row 1 is copied down every row.
                                f.数值相同ToolStripMenuItem.PerformClick()
                                f.C1FlexGrid1.Select(1, 5)
                                ' The number is raised by one per row and keeps its zero-padded
                                ' width: NO00998, NO00999, NO01000.
                                f.号码递增ToolStripMenuItem.PerformClick()
                            End Sub, DialogResult.OK, DialogResult.OK, DialogResult.No)
        Assert.Equal("甲,甲,甲", Rows(g.C1FlexGrid1, 0))
        Assert.Equal("NO00998,NO00999,NO01000", Rows(g.C1FlexGrid1, 5))
    End Sub

    <Fact>
    Public Sub RowsAreAppendedToTheOtherTable()
        ' The three query rows go into the empty batch table.
        Open(True, Sub(f) f.数据转入套打表ToolStripMenuItem.PerformClick())
        Assert.Equal("甲|乙|丙", Stored("收款人", "套打表数据"))
        ' Sending them back from the batch form appends them after the three query rows already
        ' there.
        OpenAgain(False, False, Sub(f) f.数据转入查询表ToolStripMenuItem.PerformClick())
        Assert.Equal("甲|乙|丙|甲|乙|丙", Stored("收款人", "查询表数据"))
        Assert.Contains("数据转至查询表成功！", Ui.Messages)
    End Sub

    <Fact>
    Public Sub AJointQueryPlanShowsBillsOfTwoTemplates()
        Dim menu As String = Nothing
        Session.LogIn() : Seed()
        ' The first bill of 乙票 has an empty 合计, so one joined row shows a blank amount.
        Session.Execute("UPDATE 模板明细表 SET 查询表数据='|200' WHERE 控件名称='合计'")
        Dim g = OpenAgain(False, True, Sub(f)
                               f.设置联查方案ToolStripMenuItem.PerformClick()
                               ' The plan saved through 设置联查方案 appears as the third item of the
                               ' menu.
                               menu = f.多票联查ToolStripMenuItem.DropDownItems(2).Text
                               f.多票联查ToolStripMenuItem.DropDownItems(2).PerformClick()
                           End Sub,
                     CType(Sub(f)
                               Dim d = CType(f, frmmostsql)
                               d.Planname.Text = "对照" : d.btnSavePlan.PerformClick()
                               Dim fg = d.C1FlexGrid1
                               ' The header row names the joined columns. Each further row maps
                               ' one template's fields onto them, and the bills follow in template
                               ' order.
                               fg.Cols.Count = 4 : fg.Rows.Count = 3
                               fg(0, 1) = "名称" : fg(0, 2) = "钱" : fg(0, 3) = "说明"
                               fg(1, 0) = "测试票" : fg(1, 1) = "收款人" : fg(1, 2) = "金额" : fg(1, 3) = "小写金额"
                               fg(2, 0) = "乙票" : fg(2, 1) = "付款人" : fg(2, 2) = "合计" : fg(2, 3) = "合计"
                               d.btnok.PerformClick()
                           End Sub, Action(Of Form)))
        Assert.Equal("对照", menu)
        Assert.Equal("甲,乙,丙,张,李", Rows(g.C1FlexGrid1, 1))
        Assert.Equal("10,6,10,,200", Rows(g.C1FlexGrid1, 2))
        Assert.Equal("1234.5,6,10,,200", Rows(g.C1FlexGrid1, 3))
    End Sub

    ' 计算器 starts the calculator (the CALC.EXE stand-in beside the program hands on to xcalc) and shows no message.
    ' Mono names a process it started by its full path.
    <Fact>
    Public Sub TheCalculatorIsStarted()
        ' The ids are recorded before the menu is clicked, so only a newly started calculator
        ' counts.
        Dim calcs = Function() Process.GetProcesses().Where(Function(p) Path.GetFileName(p.ProcessName) = "xcalc").Select(Function(p) p.Id).ToList()
        Dim before = calcs()
        Open(True, Sub(f) f.计算器ToolStripMenuItem.PerformClick())
        Dim started As New List(Of Integer)
        Assert.True(Ui.WaitFor(Function()
                                   started = calcs().Except(before).ToList()
                                   Return started.Count = 1
                               End Function, 5))
        ' The started calculator is killed so it does not outlive the test.
        Process.GetProcessById(started(0)).Kill()
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub ExportedRowsAreImportedBack()
        Dim file = Path.GetFullPath("bills.xls")
        Open(True, Sub(f)
                       f.btnloadexcel.PerformClick()
                       f.btnsaveexcel.PerformClick()
                       f.btnsave.PerformClick()
                   End Sub, file, file, CType(Sub(f) CType(f, frmloadexcel).btnok.PerformClick(), Action(Of Form)))
        Assert.True(IO.File.Exists(file))
        Assert.Equal("甲|乙|丙|甲|乙|丙", Stored("收款人", "查询表数据"))
        Assert.StartsWith("10|6|10|10|6|10", Stored("金额", "查询表数据"))
    End Sub

    <Fact>
    Public Sub PageSetupKeepsTheMargins()
        Open(True, Sub(f)
                       f.页面设置ToolStripMenuItem.PerformClick()
                       f.页面设置ToolStripMenuItem.PerformClick()
                   End Sub, DialogResult.OK, DialogResult.OK)
        ' The margins and the paper size are stored as the page setup returns them.
        Assert.Equal("254,254,A4", Session.Execute("SELECT CAST(ROUND(左) AS INT) || ',' || CAST(ROUND(下) AS INT) || ',' || 纸张 FROM 打印机设置表"))
    End Sub

    <Fact>
    Public Sub TheTablePrintsToThePrinter()
        Dim pdf = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        ' Files already in the PDF folder are counted, so the test can detect the new printout.
        Dim before = If(Directory.Exists(pdf), Directory.GetFiles(pdf).Length, 0)
        Dim header As String = Nothing, doc As Drawing.Printing.PrintDocument = Nothing, pc As New Drawing.Printing.PreviewPrintController()
        Open(True, Sub(f)
                       f.btnprint.PerformClick()
                       header = f.C1FlexGrid1.PrintParameters.Header
                       doc = f.C1FlexGrid1.PrintParameters.PrintDocument
                       ' The second print goes through a preview controller, so its page image can
                       ' be examined.
                       doc.PrintController = pc
                       f.btnprint.PerformClick()
                   End Sub, DialogResult.OK, DialogResult.OK)
        ' The header is a tab followed by the title, which places the title in the middle of the
        ' page.
        Assert.Equal(vbTab & "票据查询-测试票", header)
        Assert.True(Ui.WaitFor(Function() Directory.Exists(pdf) AndAlso Directory.GetFiles(pdf).Length > before, 30))
        ' The page as printed: the title, a border under each of the four rows as wide as the seven columns (570), the footer.
        Dim page = CType(pc.GetPreviewPageInfo()(0).Image, Drawing.Bitmap), mg = doc.DefaultPageSettings.Margins
        ' Each row inside the margins gets a count of its dark pixels.
        Dim ink = Enumerable.Range(mg.Top, page.Height - mg.Top - mg.Bottom).Select(Function(y) Enumerable.Range(mg.Left, page.Width - mg.Left - mg.Right).Count(Function(x) page.GetPixel(x, y).GetBrightness() < 0.5)).ToArray()
        Assert.True(ink.Take(30).Max() > 0 AndAlso ink.Skip(ink.Length - 20).Max() > 0)
        Assert.Equal(4, ink.Count(Function(n) n >= 569))
    End Sub

    ' On a landscape page (横向 saved by 页面设置) the preview renders a landscape sheet, as the printer gets it.
    <Fact>
    Public Sub TheLandscapePreviewIsALandscapeSheet()
        Dim pages As New List(Of Drawing.Rectangle)
        Session.LogIn() : Seed()
        ' Landscape is switched on in the stored printer settings before the form loads them.
        Session.Execute("UPDATE 打印机设置表 SET 横向=1")
        OpenAgain(False, True, Sub(f)
                                   ' The bounds of every page printed are recorded, including
                                   ' those drawn for the preview.
                                   AddHandler f.C1FlexGrid1.PrintParameters.PrintDocument.PrintPage, Sub(s, e) pages.Add(e.PageBounds)
                                   f.btnpreview.PerformClick()
                               End Sub, CType(Sub(p)
                                                  ' The preview window is closed only once a page has
                                                  ' been rendered.
                                                  Ui.WaitFor(Function() pages.Count > 0)
                                                  p.Close()
                                              End Sub, Action(Of Form)))
        Assert.True(pages(0).Width > pages(0).Height, pages(0).ToString())
    End Sub
End Class
