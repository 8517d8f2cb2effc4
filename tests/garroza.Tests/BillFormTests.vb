Imports garroza.My
Imports System.Drawing
Imports System.Linq

' The bill form (frmnote) on a template with a field of every kind, opened as the main window opens it.
Public Class BillFormTests
    ''' <summary>
    ''' OpenBill splits these statements on a semicolon followed by a line feed, so the semicolons
    ''' inside the formula and the number list stay inside their statements. There are 19 field
    ''' rows, one for each control the bill should show. The formula chain runs 单价×数量 into 金额, then
    ''' 金额+运费 into 合计, and 合计 feeds 金额明细, 大写 and 大写间隔. The lookup table lists three 单位 names with
    ''' accounts in the same order, so 乙公司 pairs with 222.
    ''' </summary>
    Private Const Seed As String =
        "INSERT INTO 票据模板表(票据种类,票据模板名称,背景图片,是否打印背景图片,页宽,页高,横向,模板公式,票据号码) VALUES ('支票','测试票据','bg.jpg',1,200,100,1,'[金额]=[单价]*[数量];[合计]=[金额]+[运费];[金额明细]=[合计];[大写]=[合计];[大写间隔]=[合计]','NO001;NO002;NO003');" & vbLf &
        "INSERT INTO 资料表(属性,数值,所属选项卡,列名,排序位置) VALUES ('T','单位','','',0),('F','甲公司|乙公司|丙公司','单位','名称',1),('F','111|222|333','单位','账号',2);" & vbLf &
        "INSERT INTO 模板明细表(票据模板名称,控件名称,M控件类型,M左边距,M顶边距,M宽度,M高度,M预置数据,MC1,MC2,MC3,MC4,MC5,MT1,MT2,MT3,MT4,MT5,MT6,关联表名称,关联表字段,分组,p左边距,p顶边距,p宽度,p高度,p字符间隔,TAB,查询表位置,套打表位置) VALUES" & vbLf &
        "('测试票据','出票日期','日期',40,20,240,24,NULL,0,0,1,1,0,'贰零零柒年零壹月零壹日','yyyy年MM月dd日','__年__月__日','50','','','','','',10,5,60,6,15,1,1,1)," & vbLf &
        "('测试票据','号码','下拉框',560,20,160,24,'',1,0,0,1,0,'预置数据','','居中','靠左','','','','','',140,5,40,6,0,2,2,2)," & vbLf &
        "('测试票据','收款人','下拉框',40,60,200,24,'',1,0,0,0,0,'关联数据源','','居中','靠左','','','单位','名称','1',10,15,50,6,0,3,3,3)," & vbLf &
        "('测试票据','账号','编辑框',300,60,200,24,'',0,1,0,0,0,'文本','','居中','靠左','','','单位','账号','1',75,15,50,6,0,4,4,4)," & vbLf &
        "('测试票据','单价','编辑框',40,100,100,24,'0.00',0,1,0,0,0,'数值','0.00','居中','靠右','','','','','',10,25,25,6,0,5,5,5)," & vbLf &
        "('测试票据','数量','编辑框',160,100,100,24,'0.00',0,1,0,0,0,'数值','0.00','居中','靠右','','','','','',40,25,25,6,0,6,6,6)," & vbLf &
        "('测试票据','金额','编辑框',280,100,100,24,'0.00',0,1,0,0,0,'数值','0.00','居中','靠右','','','','','',70,25,25,6,0,7,7,7)," & vbLf &
        "('测试票据','运费','编辑框',400,100,100,24,'0.00',0,1,0,0,0,'数值','0.00','居中','靠右','','','','','',100,25,25,6,0,8,8,8)," & vbLf &
        "('测试票据','合计','标签',40,135,120,24,'0.00',1,0,0,0,0,'自定义格式','0.00','居中','靠右','','','','','',10,34,30,6,0,9,9,9)," & vbLf &
        "('测试票据','大写','标签',180,135,320,24,'0.00',1,0,0,0,0,'中文大写','','居中','靠左','人民币','','','','',45,34,80,6,0,10,10,10)," & vbLf &
        "('测试票据','金额明细','金额明细',520,100,220,48,'0.00',0,0,1,1,0,'￥','15','11','','','','','','',130,25,55,12,5,11,11,11)," & vbLf &
        "('测试票据','大写间隔','间隔框',40,180,400,30,'',0,0,1,0,1,'金额间隔','5','10','9','×','16','','','',10,45,100,7,8,12,12,12)," & vbLf &
        "('测试票据','现金','检查框',480,180,24,24,'',0,1,0,1,0,'√空','方式','','','','','','','',120,45,6,6,0,13,13,13)," & vbLf &
        "('测试票据','转账','检查框',520,180,24,24,'',0,1,0,1,0,'√空','方式','','','','','','','',130,45,6,6,0,14,14,14)," & vbLf &
        "('测试票据','用途','编辑框',40,230,300,24,'货款',0,1,0,0,0,'文本','','居中','靠左','','','','','',10,57,75,6,0,15,15,15)," & vbLf &
        "('测试票据','邮编','间隔框',400,230,200,24,'',0,0,0,0,1,'编码','5','10','6','×','16','','','',100,57,50,6,8,16,16,16)," & vbLf &
        "('测试票据','印章','图片',600,260,80,80,'',0,0,0,0,0,'seal.png','1','','','','','','','',150,65,20,20,0,17,0,0)," & vbLf &
        "('测试票据','条码','条形码',300,300,200,60,'',1,0,0,0,0,'15','012345678905','','默认','','','','','',75,75,50,15,0,18,18,18)," & vbLf &
        "('测试票据','说明','标签',40,300,200,24,'测试',0,0,0,0,0,'文本','','居中','靠左','','','','','',10,75,50,6,0,19,19,19);" & vbLf

    ' Seeds the template, puts its name in the main window's grid cell and double-clicks it; act runs on the open bill.
    Private Shared Sub OpenBill(act As Action(Of frmnote), Optional prep As String = Nothing, Optional replies As Object() = Nothing)
        ' main is the main window, and the double-click on its grid further down is what opens the
        ' bill.
        Dim main = Session.LogIn()
        ' The two pictures are copied under the names the seed uses: bg.jpg for the background and
        ' seal.png for the 印章 picture field. File.Copy throws if the target file already exists.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "背景图片", "EPSON630K(横向).jpg"), "bg.jpg")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "背景图片", "EPSON670K+(横向).jpg"), "seal.png")
        ' RemoveEmptyEntries drops the empty piece after the last separator.
        For Each q In Seed.Split(New String() {";" & vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Session.Execute(q)
        Next
        ' The background is rewritten to an absolute path, with the ? parameter bound to the full
        ' path of the copied bg.jpg.
        Session.Execute("UPDATE 票据模板表 SET 背景图片=?", IO.Path.GetFullPath("bg.jpg"))
        ' prep runs after the seed and before the bill opens, so a test can change template rows
        ' first. It goes to Execute as a single call, even when it holds two statements.
        If prep IsNot Nothing Then Session.Execute(prep)
        Dim replyList As New List(Of Object)
        ' The first reply is the bill form itself. The Finally block closes the form even when act
        ' throws, such as on a failed assertion. A test's own replies follow it in the list given
        ' to Ui.Answer.
        replyList.Add(CType(Sub(f As Form)
                                Try
                                    act(CType(f, frmnote))
                                Finally
                                    f.Close()
                                End Try
                            End Sub, Action(Of Form)))
        If replies IsNot Nothing Then replyList.AddRange(replies)
        Ui.Answer(replyList.ToArray())
        ' The template name goes into the cell at the grid's current selection.
        main.Myflex(main.Myflex.RowSel, main.Myflex.ColSel) = "测试票据"
        ' OnDoubleClick is protected, so it is invoked through reflection on Control. This call
        ' opens the bill and runs act.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main.Myflex, {EventArgs.Empty})
        ' The main window is disposed only after the double-click handler has returned.
        main.Dispose()
    End Sub

    ''' <summary>
    ''' Searches only BackPanel's direct children by control Name. An unknown name gives Nothing, so
    ''' any later cast or .Text on it throws.
    ''' </summary>
    Private Shared Function Field(f As frmnote, name As String) As Control
        Return f.BackPanel.Controls(name)
    End Function

    ' Raises a control's own event as Windows does (OnMouseDown, OnGotFocus ...).
    Friend Shared Sub Fire(c As Control, name As String, Optional e As EventArgs = Nothing)
        ' The method is looked up on Control, so only protected handlers declared there can be
        ' named. A null e becomes EventArgs.Empty.
        GetType(Control).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {If(e, EventArgs.Empty)})
    End Sub
    Private Shared Sub Click(c As Control)
        ' Raises a left-button press at (2,2) and then a click, the order in which Windows raises
        ' them. OnMouseUp is never raised.
        Fire(c, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)) : Fire(c, "OnClick")
    End Sub

    ' Types into an edit box as a user does: it gets the focus, takes the text and loses the focus.
    Private Shared Sub Type(f As frmnote, name As String, text As String)
        ' The text is set between the two focus events, so a lost-focus handler sees the new
        ' value.
        Fire(Field(f, name), "OnGotFocus") : Field(f, name).Text = text : Fire(Field(f, name), "OnLostFocus")
    End Sub

    <Fact>
    Public Sub TheBillOpensWithEveryFieldAtItsPlace()
        Dim kinds As New List(Of String), text = "", msgs = "", bg As Image = Nothing, loc As Point
        OpenBill(Sub(f)
                     For Each c As Control In f.BackPanel.Controls
                         kinds.Add(c.GetType().Name)
                     Next
                     ' Values are copied out inside act because OpenBill closes the form as soon
                     ' as act returns.
                     text = Field(f, "说明").Text : bg = f.BackPanel.BackgroundImage : loc = Field(f, "收款人").Location : msgs = String.Join("/", Ui.Messages)
                 End Sub)
        Assert.Equal(19, kinds.Count)
        ' Both sides are sorted, so the order of the controls does not matter. The nine names
        ' match the nine 控件类型 kinds in the seed, several of which appear on more than one row.
        Assert.Equal({"Mydate", "Mycombo", "Mylabel", "Mytextbox", "Mymoney", "Myspace", "Mycheckbox", "Myimage", "Mybarcode"}.OrderBy(Function(s) s), kinds.Distinct().OrderBy(Function(s) s))
        Assert.Equal("测试", text)
        Assert.NotNull(bg)
        ' (40,60) are the seed's M左边距 and M顶边距 for 收款人, so the field is expected at its design
        ' position, unscaled.
        Assert.Equal(New Point(40, 60), loc)
    End Sub

    <Fact>
    Public Sub EnteredDataFillsFormulasLookupsAndGroupsAndTheQuotaMarksTheAmount()
        Dim got As New Dictionary(Of String, Object)
        OpenBill(Sub(f)
                     ' 2.5 × 4 gives 金额 10.00. Adding 运费 1 gives 合计 11.00, which 大写 writes as
                     ' 人民币壹拾壹元整, taking its 人民币 prefix from that row's MT5.
                     Type(f, "单价", "2.5") : Type(f, "数量", "4") : Type(f, "运费", "1")
                     Dim payee = CType(Field(f, "收款人"), Mycombo).C1Combo1
                     ' Typing 乙 and opening and closing the list should pick 乙公司, the only listed
                     ' name containing 乙. On leaving the field, 账号 in the same 分组 1 gets 222, the
                     ' account at the same position.
                     Click(payee) : payee.Text = "乙" : payee.OpenCombo() : payee.CloseCombo() : Fire(payee, "OnLostFocus")
                     ' 现金 reads as checked right after its own click. After 转账 is clicked, 现金's
                     ' text is a blank and 转账's is √, because both boxes share the 方式 group in
                     ' MT2.
                     Click(Field(f, "现金")) : got("现金") = CType(Field(f, "现金"), Mycheckbox).Checked
                     Click(Field(f, "转账"))
                     For Each n In {"金额", "合计", "大写", "大写间隔", "收款人", "账号", "现金", "转账"}
                         got(n & "'") = Field(f, n).Text
                     Next
                     ' The amount detail's value is read before the quota changes, and it holds
                     ' 11.00. 大写间隔 shows 11.00 digit by digit as 壹壹零零, cents included, led by the
                     ' × filler from its MT5.
                     got("明细") = CType(Field(f, "金额明细"), Mymoney).value
                     ' Choosing the fourth quota entry leaves the detail's Text as ￥ among blanks
                     ' only, as asserted below.
                     f.Cmbquota.SelectedIndex = 3
                     got("限额") = Field(f, "金额明细").Text
                 End Sub)
        Assert.Equal({"10.00", "11.00", "人民币壹拾壹元整", "×××壹壹零零", "乙公司", "222", " ", "√"}, {"金额'", "合计'", "大写'", "大写间隔'", "收款人'", "账号'", "现金'", "转账'"}.Select(Function(k) got(k)))
        Assert.Equal(True, got("现金"))
        Assert.Equal("11.00", got("明细"))
        Assert.Equal("  ￥        ", got("限额"))
        Assert.Empty(Ui.Messages)
    End Sub

    ' A formula counts the fields still empty as 0: a label, a money detail and a spaced amount.
    <Fact>
    Public Sub EmptyFieldsCountAsZeroInAFormula()
        Dim got As String = Nothing
        ' After prep, 运费 = 2 + empty 说明 + empty 金额明细 + 大写间隔, which no formula fills any more,
        ' giving 2.00 with no error message shown.
        OpenBill(Sub(f)
                     Type(f, "单价", "2")
                     got = Field(f, "运费").Text
                 End Sub, "UPDATE 票据模板表 SET 模板公式='[运费]=[单价]+[说明]+[金额明细]+[大写间隔]'; UPDATE 模板明细表 SET M预置数据='' WHERE 控件名称 IN ('说明','金额明细')")
        Assert.Equal("2.00", got)
        Assert.Empty(Ui.Messages)
    End Sub

    ''' <summary>
    ''' Printed output is looked for as PDF files in this folder. Comparing the file lists from
    ''' before and after shows which files a test made, and a missing folder counts as holding none.
    ''' </summary>
    Private Shared ReadOnly PdfFolder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
    Private Shared Function Pdfs() As String()
        Return If(IO.Directory.Exists(PdfFolder), IO.Directory.GetFiles(PdfFolder, "*.pdf"), New String() {})
    End Function

    <Fact>
    Public Sub PreviewAndPrintGoToThePrinterAtThePageSize()
        Dim before = Pdfs()
        OpenBill(Sub(f)
                     Type(f, "单价", "2.5") : Type(f, "数量", "4")
                     Ui.Answer(DialogResult.OK, DialogResult.OK) ' the preview's print button, the print dialog
                     f.btnPreview.PerformClick()
                     Ui.Answer(DialogResult.OK)
                     f.btnPrint.PerformClick()
                 End Sub)
        ' made reads the files again on each call, so WaitFor can poll until printing ends. A file
        ' counts only once its text ends with %%EOF, the marker that closes a complete PDF.
        Dim made = Function() Pdfs().Except(before).Select(Function(p) IO.File.ReadAllText(p, System.Text.Encoding.ASCII)).ToArray()
        Assert.True(Ui.WaitFor(Function() made().Count(Function(t) t.TrimEnd().EndsWith("%%EOF")) = 2, 30))
        ' The numbers are PDF points: 200 mm × 72 / 25.4 ≈ 566.9 and 100 mm ≈ 283.5, both cut down
        ' to whole points.
        Assert.All(made(), Sub(t) Assert.Contains("/MediaBox [0 0 566 283]", t)) ' 200 × 100 mm
        ' The preview and the print each show the same expiry message once, and both still produce
        ' their PDF.
        Assert.Equal({"此版本已过期！请登录www.vendor.example下载最新版本。", "此版本已过期！请登录www.vendor.example下载最新版本。"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub APrinterWithoutACalibrationRowIsRefused()
        OpenBill(Sub(f)
                     Ui.Answer(DialogResult.OK, DialogResult.OK)
                     f.btnPreview.PerformClick()
                     Ui.Answer(DialogResult.OK)
                     f.btnPrint.PerformClick()
                 End Sub, "DELETE FROM 打印校准表")
        ' With the calibration table emptied, both the preview and the print are expected to
        ' refuse with the missing-printer message.
        Assert.Equal({"设置打印机不存在,请重新在打印校准中设置打印机。", "设置打印机不存在,请重新在打印校准中设置打印机。"}, Ui.Messages)
    End Sub

    ' 批量套打: two rows typed into the batch grid and kept on 连续套打's question print as one document of two pages;
    ' 单页套打 then asks for each page by its number and refuses one past the last; after it the bill prints as itself.
    <Fact>
    Public Sub BatchRowsPrintAsOneDocumentOrPageByPageAndThenTheBillAsItself()
        Dim before = Pdfs(), width = 0
        ' The two answers are the preview's file-print button and then OK on the print dialog it
        ' opens.
        Dim print = {Ui.Act(Sub(p) CType(p, frmPreview).c1pBtnFilePrint1.PerformClick()), Ui.Act(Sub(d) d.DialogResult = DialogResult.OK)}
        ' Answers a page-number prompt by filling its first TextBox and pressing its accept
        ' button.
        Dim page = Function(n As String) Ui.Act(Sub(b)
                                                 b.Controls.OfType(Of TextBox)().First().Text = n
                                                 b.AcceptButton.PerformClick()
                                             End Sub)
        OpenBill(Sub(f)
                     Ui.Answer(Ui.Act(Sub(b)
                                       Dim batch = CType(b, frmintegrate), g = batch.C1FlexGrid1
                                       batch.btnaddrow.PerformClick() : batch.btnaddrow.PerformClick()
                                       ' The 用途 column is found by its header text in row 0, so
                                       ' rows 1 and 2 are the two added batch rows.
                                       Dim c = Enumerable.Range(0, g.Cols.Count).First(Function(j) CStr(g(0, j)) = "用途")
                                       g(1, c) = "甲" : g(2, c) = "乙" : width = g.Cols(c).Width
                                       batch.btnrun.PerformClick()
                                   End Sub), DialogResult.Yes, print(0), print(1))
                     f.btnbatchprint.PerformClick()
                     ' In 单页套打, page 3 is asked for first and refused because only two rows exist.
                     ' Pages 1 and 2 then print one document each.
                     Ui.Answer(Ui.Act(Sub(b) CType(b, frmintegrate).btnalone.PerformClick()), print(0), print(1), page("3"), page("1"), page("2"))
                     f.btnbatchprint.PerformClick()
                     Type(f, "用途", "租金")
                     Ui.Answer(DialogResult.OK, DialogResult.OK, DialogResult.Cancel) ' the preview, the print dialog; a page number asked for is cancelled
                     f.btnPreview.PerformClick()
                 End Sub)
        Assert.Equal(80, width) ' the designer stores no column width: the ledger's default shows the column
        Assert.Equal("甲|乙", Session.Execute("SELECT 套打表数据 FROM 模板明细表 WHERE 控件名称='用途'"))
        Dim made = Function() Pdfs().Except(before).Select(Function(p) IO.File.ReadAllText(p, System.Text.Encoding.ASCII)).Where(Function(t) t.TrimEnd().EndsWith("%%EOF")).ToArray()
        Assert.True(Ui.WaitFor(Function() made().Length = 4, 60))
        ' Each file's /Type /Page objects are counted, excluding /Pages. Pages 1 and 2 and the
        ' bill are single-page files, and the batch run is one two-page file.
        Assert.Equal({1, 1, 1, 2}, made().Select(Function(t) System.Text.RegularExpressions.Regex.Matches(t, "/Type\s*/Page(?!s)").Count).OrderBy(Function(n) n))
        Assert.Contains("输入的页码不存在，请重新输入！", Ui.Messages)
    End Sub

    ' A button shows its caption: dark pixels inside it.
    Private Shared Function ShowsCaption(b As Button) As Boolean
        ' Scans inside a 4-pixel margin, where a brightness under 0.3 counts as caption ink.
        ' Range(4, Width - 8) throws for a button narrower than 8 pixels.
        Using bmp As New Bitmap(b.Width, b.Height)
            b.DrawToBitmap(bmp, New Rectangle(Point.Empty, b.Size))
            Return Enumerable.Range(4, b.Width - 8).Any(Function(x) Enumerable.Range(4, b.Height - 8).Any(Function(y) bmp.GetPixel(x, y).GetBrightness() < 0.3))
        End Using
    End Function
    Private Shared Function Popup(d As Mydate) As ToolStripDropDown
        ' The calendar drop-down is a non-public Popup property of the date edit, so it is read
        ' through reflection.
        Return CType(d.C1DateEdit1.GetType().GetProperty("Popup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d.C1DateEdit1), ToolStripDropDown)
    End Function

    ' A click on the date field opens its calendar, which shows the captions of its 今天 and 清除 buttons.
    <Fact>
    Public Sub TheDateCalendarShowsItsButtonCaptions()
        Dim shown As New List(Of String)
        OpenBill(Sub(f)
                     Dim d = CType(Field(f, "出票日期"), Mydate)
                     ' A click on the field's grid is expected to open the calendar. Its first
                     ' item hosts the panel whose buttons are checked.
                     Fire(d.C1FlexGrid1, "OnClick")
                     For Each b In CType(Popup(d).Items(0), ToolStripControlHost).Control.Controls.OfType(Of Button)()
                         If ShowsCaption(b) Then shown.Add(b.Text)
                     Next
                     Popup(d).Close()
                 End Sub)
        Assert.Equal({"今天", "清除"}, shown)
    End Sub

    ' The small buttons beside a 下拉框 and a 自定义格式 date field show their ▼, and the date's opens the calendar.
    <Fact>
    Public Sub TheFieldButtonsShowTheirCaptions()
        Dim shown As New List(Of String), opened = False
        OpenBill(Sub(f)
                     Dim d = CType(Field(f, "出票日期"), Mydate)
                     ' Each of the two fields must hold exactly one Button child, or Single
                     ' throws. buttons(0) belongs to 号码 and buttons(1) to the date edit.
                     Dim buttons = New Control() {CType(Field(f, "号码"), Mycombo).C1Combo1, d.C1DateEdit1}.Select(Function(c) c.Controls.OfType(Of Button)().Single()).ToList()
                     shown.AddRange(buttons.Where(AddressOf ShowsCaption).Select(Function(b) b.Text))
                     Fire(buttons(1), "OnClick")
                     opened = Popup(d).Visible
                     Popup(d).Close()
                 End Sub, "UPDATE 模板明细表 SET MT1='自定义格式' WHERE 控件名称='出票日期'")
        Assert.Equal({"▼", "▼"}, shown)
        Assert.True(opened)
    End Sub

    Private Shared Function Stored(name As String) As String
        ' 查询表数据 keeps one value per saved bill, joined by |, as the save test's assertions show.
        Return CStr(Session.Execute("SELECT 查询表数据 FROM 模板明细表 WHERE 控件名称=?", name))
    End Function

    ' 票据查询: the query grid answered by a double-click on one of its rows.
    Private Shared Sub Query(f As frmnote, row As Integer, Optional look As Action(Of frmintegrate) = Nothing)
        ' The reply is queued before the button is pressed, because the query window comes up
        ' during PerformClick. Row 0 is the header, so row 1 is the first saved bill.
        Ui.Answer(CType(Sub(q As Form)
                            Dim g = CType(q, frmintegrate)
                            If look IsNot Nothing Then look(g)
                            g.C1FlexGrid1.Select(row, 0)
                            Fire(g.C1FlexGrid1, "OnDoubleClick")
                        End Sub, Action(Of Form)))
        f.btnNotesql.PerformClick()
    End Sub

    <Fact>
    Public Sub NewBillsAreSavedAQueriedOneOverwrittenOrAddedAndAPipeRefused()
        Dim cleared = ""
        OpenBill(Sub(f)
                     Type(f, "单价", "2.5") : Type(f, "数量", "4")
                     ' Bill 1 holds 单价 2.5, 数量 4 and the preset 用途 货款.
                     f.btnsave.PerformClick()
                     f.Btnnew.PerformClick()
                     ' After 新开票, 单价 and 金额 show 0.00 but 用途 stays empty, because its 货款 preset is
                     ' not restored.
                     cleared = Field(f, "单价").Text & "," & Field(f, "用途").Text & "," & Field(f, "金额").Text
                     ' a|b is refused because | separates the bills in the stored data.
                     Type(f, "单价", "3") : Type(f, "用途", "a|b")
                     f.btnsave.PerformClick()
                     ' Bill 2 is saved with 单价 3, 数量 0 and 用途 租金.
                     Type(f, "用途", "租金")
                     f.btnsave.PerformClick()
                     ' Loads bill 1 back, and changing 数量 to 5 makes the save ask whether to
                     ' overwrite it; Yes overwrites bill 1.
                     Query(f, 1)
                     Type(f, "数量", "5")
                     Ui.Answer(DialogResult.Yes)
                     f.btnsave.PerformClick()
                     ' No keeps bill 1 as it is and adds bill 3, with 单价 2.5, 数量 5 and 用途 运费.
                     Type(f, "用途", "运费")
                     Ui.Answer(DialogResult.No)
                     f.btnsave.PerformClick()
                 End Sub)
        Assert.Equal("0.00,,0.00", cleared)
        Assert.Equal({"2.5|3|2.5", "5|0|5", "货款|租金|运费"}, {Stored("单价"), Stored("数量"), Stored("用途")}) ' bill 1 overwritten with 5, bill 3 added
        Assert.Equal({"保存成功！", "数据中不能包括'|'字符,请修改！", "保存成功！", "数据已修改，是否覆盖原票据？[是]即覆盖；[否]即新增。", "保存成功！", "数据已修改，是否覆盖原票据？[是]即覆盖；[否]即新增。", "保存成功！"}, Ui.Messages)
    End Sub

    <Fact>
    Public Sub SavedBillsAreListedLoadedAndPagedThrough()
        Dim seen As New List(Of String), listed = ""
        OpenBill(Sub(f)
                     For Each use In {"货款", "租金", "运费"}
                         Type(f, "用途", use) : f.btnsave.PerformClick() : f.Btnnew.PerformClick()
                     Next
                     ' Row 2 of the list, ordered 货款, 租金, 运费, loads 租金.
                     Query(f, 2, Sub(g)
                                     Dim grid = g.C1FlexGrid1, use = Enumerable.Range(0, grid.Cols.Count).First(Function(c) grid.Cols(c).Name = "用途")
                                     listed = String.Join(",", Enumerable.Range(1, grid.Rows.Count - 1).Select(Function(r) grid(r, use)))
                                 End Sub)
                     seen.Add(Field(f, "用途").Text)
                     ' The trace runs: first page shows 货款 with previous disabled, next shows 租金,
                     ' last shows 运费 with next disabled, and previous shows 租金 again.
                     For Each item In {f.最前页ToolStripMenuItem, f.下一页ToolStripMenuItem, f.最后页ToolStripMenuItem, f.上一页ToolStripMenuItem}
                         item.PerformClick()
                         seen.Add(Field(f, "用途").Text & If(f.下一页ToolStripMenuItem.Enabled, "", "|last") & If(f.上一页ToolStripMenuItem.Enabled, "", "|first"))
                     Next
                 End Sub)
        Assert.Equal("货款,租金,运费", listed) ' the picture field comes first in the query order
        Assert.Equal({"租金", "货款|first", "租金", "运费|last", "租金"}, seen)
        Assert.Equal({"保存成功！", "保存成功！", "保存成功！"}, Ui.Messages)
    End Sub
End Class
