Imports System.Linq
Imports System.Reflection

' The bill form's tools (票据登记, 资料表, 关联票据, 公式编辑, 导出/导入票据数据) on the template of BillFormTests.
Partial Public Class BillFormTests
    ''' <summary>
    ''' This second template, 目标票据, shares the 单位 lookup and 分组 1 with the bill's 收款人/账号 pair. It is
    ''' split the same way as Seed.
    ''' </summary>
    Private Const Target As String =
        "INSERT INTO 票据模板表(票据种类,票据模板名称,背景图片,是否打印背景图片,页宽,页高,横向,模板公式,票据号码) VALUES ('支票','目标票据','',1,200,100,1,'','');" & vbLf &
        "INSERT INTO 模板明细表(票据模板名称,控件名称,M控件类型,M左边距,M顶边距,M宽度,M高度,M预置数据,MC1,MC2,MC3,MC4,MC5,MT1,MT2,MT3,MT4,MT5,MT6,关联表名称,关联表字段,分组,p左边距,p顶边距,p宽度,p高度,p字符间隔,TAB,查询表位置,套打表位置) VALUES" & vbLf &
        "('目标票据','收款单位','下拉框',40,20,200,24,'',1,0,0,0,0,'关联数据源','','居中','靠左','','','单位','名称','1',10,5,50,6,0,1,1,1)," & vbLf &
        "('目标票据','账户','编辑框',300,20,200,24,'',0,1,0,0,0,'文本','','居中','靠左','','','单位','账号','1',75,5,50,6,0,2,2,2)," & vbLf &
        "('目标票据','总额','编辑框',40,60,100,24,'0.00',0,1,0,0,0,'数值','0.00','居中','靠右','','','','','',10,15,25,6,0,3,3,3)"

    Private Shared Function Ledger(sql As String) As String
        ' CStr of Nothing gives an empty string, so a missing value reads as "".
        Return CStr(Session.Execute(sql))
    End Function

    ' Raises a control's own event as a click (OnMouseDown) or leaving it (OnLostFocus) does.
    Private Shared Sub Press(c As Control, what As String)
        ' Only OnMouseDown gets mouse arguments. Any other name gets EventArgs.Empty.
        GetType(Control).GetMethod(what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {If(what = "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0), EventArgs.Empty)})
    End Sub

    <Fact>
    Public Sub RegisteredNumbersAreOfferedAndTheLastIsUsedUp()
        Dim listed = "", stayed = False
        OpenBill(Sub(f)
                     ' The first registration is answered by the extra reply below: prefix A,
                     ' start 0098, three numbers, so A0098, A0099 and A0100 follow NO001 to NO003.
                     f.btnNotereg.PerformClick()
                     Dim no = CType(Field(f, "号码"), Mycombo)
                     listed = no.Addrowdata
                     ' Saving with A0100 uses that number up, so it leaves the template's number
                     ' list and is stored as the bill's 号码.
                     no.C1Combo1.Text = "A0100"
                     f.btnsave.PerformClick()
                     ' From here the ledger refuses to write the template's numbers.
                     Session.Execute("CREATE TRIGGER refused BEFORE UPDATE ON 票据模板表 BEGIN SELECT RAISE(ABORT, 'refused'); END")
                     ' This save fails on the trigger, which is why only one 保存成功！ is expected.
                     no.C1Combo1.Text = "A0099"
                     f.btnsave.PerformClick()
                     ' Closing the window asks whether to save, and Yes attempts a save that the
                     ' trigger refuses. OK then dismisses the error, and the window stays open.
                     ' The second close is answered No, so A0099 remains listed.
                     Ui.Answer(Ui.Act(Sub(r)
                                       Dim g = CType(r, frmnotereg)
                                       g.Txtbegin.Text = "7" : g.btnAdd.PerformClick()
                                       g.Close()
                                       stayed = g.Visible
                                       If stayed Then g.Close()
                                   End Sub), DialogResult.Yes, DialogResult.OK, DialogResult.No)
                     f.btnNotereg.PerformClick()
                 End Sub, Nothing, {
                 CType(Sub(r As Form)
                           Dim g = CType(r, frmnotereg)
                           g.TxtPrefix.Text = "A" : g.Txtbegin.Text = "0098" : g.NumericUpDown1.Value = 3
                           g.btnAdd.PerformClick()
                           g.btnOK.PerformClick()
                       End Sub, Action(Of Form))})
        Assert.Equal("NO001;NO002;NO003;A0098;A0099;A0100", listed)
        Assert.Equal("NO001;NO002;NO003;A0098;A0099", Ledger("SELECT 票据号码 FROM 票据模板表"))
        Assert.Equal("A0100", Ledger("SELECT 查询表数据 FROM 模板明细表 WHERE 控件名称='号码'"))
        Assert.Equal(2, Ui.Messages.Where(Function(m) m = "是否保存对号码登记的更改?").Count()) ' on closing the window, not on 确定
        Assert.Equal(1, Ui.Messages.Where(Function(m) m = "保存成功！").Count()) ' the refused bill is not saved
        Assert.True(stayed) ' a refused save on closing keeps the window open
    End Sub

    <Fact>
    Public Sub LookupTableRowsAreSavedAndTheBillsValuesAdded()
        OpenBill(Sub(f)
                     ' The data window's reply adds row 4 as 丁公司/444 and changes 甲公司's account
                     ' from 111 to 110, with row 0 being the header.
                     f.btnData.PerformClick()
                     Dim payee = CType(Field(f, "收款人"), Mycombo).C1Combo1
                     Press(payee, "OnMouseDown")
                     payee.Text = "Ding"
                     Press(payee, "OnLostFocus")
                     Field(f, "账号").Text = "555"
                     Press(Field(f, "账号"), "OnMouseDown")
                     ' Saving the bill's data appends the typed Ding and 555 after the grid's
                     ' rows.
                     f.btnSavedata.PerformClick()
                 End Sub, Nothing, {
                 CType(Sub(d As Form)
                           Dim g = CType(d, frmData)
                           g.btnaddrow.PerformClick()
                           Dim grid = CType(g.TabControl1.SelectedTab.Controls(0), C1.Win.C1FlexGrid.C1FlexGrid)
                           grid(4, 0) = "丁公司" : grid(4, 1) = "444" : grid(1, 1) = "110"
                           g.btnsave.PerformClick()
                           g.Close()
                       End Sub, Action(Of Form))})
        Assert.Equal("甲公司|乙公司|丙公司|丁公司|Ding", Ledger("SELECT 数值 FROM 资料表 WHERE 列名='名称'"))
        Assert.Equal("110|222|333|444|555", Ledger("SELECT 数值 FROM 资料表 WHERE 列名='账号'"))
        Assert.Contains("保存资料成功！", Ui.Messages)
    End Sub

    <Fact>
    Public Sub ARelatedBillOpensWithTheValuesCarriedAcross()
        Dim shown = "", payee = "", account = "", total = ""
        OpenBill(Sub(f)
                     ' The target template is inserted after the bill is open, but before the
                     ' relation window lists templates.
                     For Each q In Target.Split({";" & vbLf}, StringSplitOptions.RemoveEmptyEntries)
                         Session.Execute(q)
                     Next
                     f.编辑关系ToolStripMenuItem.PerformClick()
                     CType(Field(f, "收款人"), Mycombo).C1Combo1.Text = "乙公司"
                     CType(Field(f, "金额"), Mytextbox).Value = "36"
                     ' The first drop-down item opens the related bill. 账户 is not mapped, yet it
                     ' shows 222, looked up from 乙公司 through the shared group.
                     f.btnCreateNote.DropDownItems(0).PerformClick()
                     shown = f.Text : payee = Field(f, "收款单位").Text : account = Field(f, "账户").Text : total = Field(f, "总额").Text
                 End Sub, Nothing, {
                 CType(Sub(r As Form)
                           Dim g = CType(r, frmrelationnote)
                           g.cmbrelation.Text = "目标票据"
                           g.C1FlexGrid1(0, 0) = "收款人" : g.C1FlexGrid1(0, 1) = "收款单位"
                           g.C1FlexGrid1(1, 0) = "金额" : g.C1FlexGrid1(1, 1) = "总额"
                           g.btncreate.PerformClick()
                           g.btnok.PerformClick()
                       End Sub, Action(Of Form))})
        Assert.Equal("收款人=收款单位;金额=总额", Ledger("SELECT 关联字段 FROM 票据模板表 WHERE 票据模板名称='测试票据'"))
        Assert.Equal({"目标票据", "乙公司", "222", "36.00"}, {shown, payee, account, total})
    End Sub

    <Fact>
    Public Sub ARelationWithNoFieldPairsIsCreated()
        ' A relation with an empty pair grid is still stored, and no message is shown.
        OpenBill(Sub(f) f.编辑关系ToolStripMenuItem.PerformClick(), Nothing, {
                 Ui.Act(Sub(r)
                            Dim g = CType(r, frmrelationnote)
                            g.cmbrelation.Text = "目标票据"
                            g.btncreate.PerformClick()
                            g.btnok.PerformClick()
                        End Sub)})
        Assert.Equal("目标票据", Ledger("SELECT 关联票据 FROM 票据模板表 WHERE 票据模板名称='测试票据'"))
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub FormulasAreSavedToTheTemplateAndTheirTextExportedAndImported()
        Dim file = IO.Path.GetFullPath("公式.rtf"), exported = "", locked As Boolean
        OpenBill(Sub(f)
                     f.btnFormula.PerformClick()
                     ' A field that a formula assigns, here 运费, is expected to become read-only.
                     locked = CType(Field(f, "运费"), Mytextbox).ReadOnly
                 End Sub, Nothing, {
                 CType(Sub(e As Form)
                           Dim g = CType(e, frmformula)
                           g.RichTextBox1.Text = "[运费]=[单价]+[数量]"
                           g.导出公式ToolStripMenuItem.PerformClick()
                           exported = IO.File.ReadAllText(file)
                           g.RichTextBox1.Text = ""
                           g.导入公式ToolStripMenuItem.PerformClick()
                           g.btnok.PerformClick()
                       End Sub, Action(Of Form)), file, file})
        Assert.Equal("[运费]=[单价]+[数量]", exported)
        Assert.Equal("[运费]=[单价]+[数量]", Ledger("SELECT 模板公式 FROM 票据模板表 WHERE 票据模板名称='测试票据'"))
        Assert.True(locked)
        Assert.DoesNotContain("是否保存对公式的更改?", Ui.Messages)
    End Sub

    <Fact>
    Public Sub ABillWrittenToAFileIsReadBackIntoAnEmptyBill()
        Dim file = IO.Path.GetFullPath("bill.DIS"), after = "", before = ""
        OpenBill(Sub(f)
                     CType(Field(f, "收款人"), Mycombo).C1Combo1.Text = "乙公司"
                     CType(Field(f, "单价"), Mytextbox).Value = "12"
                     f.导出票据数据ToolStripMenuItem1.PerformClick()
                     f.新开票ToolStripMenuItem.PerformClick()
                     ' 新开票 leaves 说明 and 收款人 empty, without restoring 说明's 测试 preset.
                     before = Field(f, "说明").Text & Field(f, "收款人").Text
                     f.导入票据数据ToolStripMenuItem1.PerformClick()
                     ' 收款人 is read through Text and the others through Value. 条码 and 说明 come back
                     ' as their preset values.
                     after = String.Join(",", {"收款人", "单价", "条码", "说明"}.Select(Function(n) CStr(CallByName(Field(f, n), If(n = "收款人", "Text", "Value"), CallType.Get))))
                 End Sub, Nothing, {file, file})
        ' The file holds 19 values separated by |, one per field of the bill.
        Assert.Equal(19, IO.File.ReadAllText(file).Split("|"c).Length)
        Assert.Equal("", before)
        Assert.Equal("乙公司,12,012345678905,测试", after)
    End Sub
End Class
