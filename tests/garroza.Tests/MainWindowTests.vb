Imports System.Drawing
Imports System.IO
Imports System.Linq
Imports garroza.My

' The main window's jobs, each through the program's own menu items, buttons and events.
Public Class MainWindowTests
    ' Templates of one kind, named kind+01.., with a background picture 100 wide and 10*i high.
    Friend Shared Sub Seed(kind As String, count As Integer)
        For i = 1 To count
            ' The picture path is relative to the current folder, where 背景图片 was copied, and it is
            ' stored in the ledger exactly as written; the file name is unpadded, while the
            ' template name below pads i to two digits (支票01 … 支票14).
            Dim pic = "背景图片/" & kind & i & ".png"
            Using b As New Bitmap(100, 10 * i)
                b.Save(pic)
            End Using
            Session.Execute("INSERT INTO 票据模板表(票据种类, 票据模板名称, 背景图片) VALUES (?, ?, ?)", kind, kind & i.ToString("00"), pic)
        Next
    End Sub

    ''' <summary>
    ''' Event-raising On… methods are protected, so they are found with NonPublic and Instance flags
    ''' and invoked directly, which fires the control's handlers without real mouse input.
    ''' </summary>
    Friend Shared Sub Raise(c As Control, method As String, e As EventArgs)
        c.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {e})
    End Sub

    ''' <summary>
    ''' Wraps a typed action as Action(Of Form); if a different form shows up, the cast throws and
    ''' the test fails at that dialog.
    ''' </summary>
    Friend Shared Function Dialog(Of T As Form)(act As Action(Of T)) As Action(Of Form)
        Return Sub(f) act(CType(f, T))
    End Function

    ' 打开账套 on a ledger file with a user of empty password: the window loads it again.
    Friend Shared Sub Reload(main As frmmain, Optional user As String = "系统管理员", Optional ledgerFile As String = "garroza.AIS")
        ' The browse button inside the login dialog asks for a file, so the ledger path is passed
        ' after the dialog action and the test supplies it in that order.
        Ui.Answer(Dialog(Of frmlogin)(Sub(l)
                                          l.btnbrowse.PerformClick()
                                          l.cmbuser.SelectedItem = user
                                          l.Txtpsw.Text = ""
                                          l.btnok.PerformClick()
                                      End Sub), Path.GetFullPath(ledgerFile))
        main.打开账套ToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub TheLibraryShowsFourTemplatesToARowWithThumbnails()
        Dim main = Session.LogIn()
        ' Fourteen 支票 templates take 4 rows of four in the library (the last row only half full);
        ' the two 银行票据 templates are only shown once that kind is selected.
        Seed("支票", 14) : Seed("银行票据", 2)
        Reload(main)
        Assert.Equal("模板库", main.TabControl1.SelectedTab.Text)
        Assert.Equal(4, main.Myflex.Rows.Count)
        Assert.Equal("支票05", main.Myflex(1, 0))
        ' Row 2, column 3 is template 4*2+3+1 = 12, whose 100×120 picture gives a thumbnail 144
        ' high.
        Assert.Equal(12 * 12, main.Myflex.GetCellImage(2, 3).Height)
        ' Row 3 is below the visible area, so it has no picture until the scroll to the end
        ' reveals it.
        Assert.Null(main.Myflex.GetCellImage(3, 0))
        main.Myflex.ScrollPosition = New Point(0, -10000)
        Assert.Equal(12 * 14, main.Myflex.GetCellImage(3, 1).Height)
        main.Myselitem.Select(1, 0)
        ' Selecting row 1 of Myselitem switches the library to 银行票据; its single row has two
        ' templates and an empty third cell.
        Assert.Equal({"银行票据01", "银行票据02", Nothing}, {main.Myflex(0, 0), main.Myflex(0, 1), main.Myflex(0, 2)})
    End Sub

    <Fact>
    Public Sub SearchCountsTheHitsOrAsksWhenNoneIsFound()
        Dim main = Session.LogIn()
        Seed("支票", 12)
        Reload(main)
        ' OK closes the hit count; No turns down the offer to search the website, so nothing is
        ' opened.
        Ui.Answer(DialogResult.OK, DialogResult.No)
        ' Of 支票01 … 支票12, the names containing "1" are 01, 10, 11 and 12, which gives the four
        ' hits in the first message.
        main.TxtFind.Text = "1"
        main.btnfind.PerformClick()
        main.TxtFind.Text = "zz"
        main.btnfind.PerformClick()
        Assert.Equal({"共有4例模板符合条件！", "搜索不到符合条件的模板！是否登录网站搜索？"}, Ui.Messages.ToArray())
    End Sub

    <Fact>
    Public Sub AShortcutIsCreatedAndDeletedInTheLedger()
        Dim main = Session.LogIn()
        Seed("支票", 3)
        Reload(main)
        main.Myflex.Select(0, 1)
        main.创建快捷方式ToolStripMenuItem.PerformClick()
        ' The second click on the same template only reports that the shortcut already exists; it
        ' does not add another one.
        main.创建快捷方式ToolStripMenuItem.PerformClick()
        Assert.True(CBool(Session.Execute("SELECT 快捷方式 FROM 票据模板表 WHERE 票据模板名称='支票02'")))
        ' Tab 0 lists shortcuts, so 支票02 is its only entry.
        main.TabControl1.SelectedIndex = 0
        Assert.Equal({"支票02", Nothing}, {main.Myflex(0, 0), main.Myflex(0, 1)})
        main.Myflex.Select(0, 0)
        ' On the shortcut tab the same menu item deletes the selected shortcut, leaving no
        ' template with 快捷方式 set.
        main.创建快捷方式ToolStripMenuItem.PerformClick()
        Assert.Equal(0, CInt(Session.Execute("SELECT COUNT(*) FROM 票据模板表 WHERE 快捷方式<>0")))
        Assert.Equal({"创建快捷方式成功！", "‘支票02’快捷方式已存在！", "删除快捷方式成功！"}, Ui.Messages.ToArray())
    End Sub

    <Fact>
    Public Sub DoubleClickingATemplateOpensTheBillForm()
        Dim main = Session.LogIn()
        Seed("支票", 2)
        Reload(main)
        Dim shown As String = Nothing
        ' Records the type and caption of whatever form opens and closes it, so the click that
        ' opened it can return.
        Ui.Answer(CType(Sub(f)
                            shown = f.GetType().Name & ":" & f.Text
                            f.Close()
                        End Sub, Action(Of Form)))
        main.Myflex.Select(0, 1)
        Raise(main.Myflex, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("frmnote:支票02", shown)
    End Sub

    <Fact>
    Public Sub TemplateDesignOpensTheManagerOnlyWithTheRight()
        Dim shown As String = Nothing
        Dim main = Session.LogIn(CType(Sub(f)
                                           shown = f.GetType().Name & ":" & f.Text
                                           f.Close()
                                       End Sub, Action(Of Form)))
        ' Row 5 of Myselitem is selected before the click is raised; the expected result is the
        ' template manager titled 票据设计.
        main.Myselitem.Select(5, 0)
        Raise(main.Myselitem, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal("frmmbxz:票据设计", shown)
        ' Clears the right for every user; the reload logs in again so the window sees the new
        ' rights.
        Session.Execute("UPDATE 系统登录表 SET 票据设计=0")
        Reload(main)
        Raise(main.Myselitem, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal("用户‘系统管理员’没有票据设计权限,请联系系统管理员进行授权！", Ui.Messages.Last())
    End Sub

    <Fact>
    Public Sub NewLedgerIsACopyOfTheOpenOne()
        Dim main = Session.LogIn()
        Dim target = Path.GetFullPath("copy.AIS")
        Ui.Answer(target)
        Seed("支票", 1)
        main.新建账套ToolStripMenuItem.PerformClick()
        Assert.Equal({"新建账套成功！"}, Ui.Messages.ToArray())
        ' The new ledger must be byte-identical to the open one, including the template seeded
        ' just before.
        Assert.Equal(File.ReadAllBytes("garroza.AIS"), File.ReadAllBytes(target))
    End Sub

    <Fact>
    Public Sub OpenLedgerLogsInToAnotherAndReloadsTheWindow()
        Dim main = Session.LogIn()
        Dim other = Path.GetFullPath("other.AIS")
        File.Copy("garroza.AIS", other)
        Using con As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & other)
            con.Open()
            ' The copy gets a template of its own and the password pw for every user, so a
            ' successful login and reload can be seen in the window.
            Using cmd As New Mono.Data.Sqlite.SqliteCommand("INSERT INTO 票据模板表(票据种类, 票据模板名称) VALUES ('支票', '另一账套'); UPDATE 系统登录表 SET 用户密码='pw'", con)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Ui.Answer(Dialog(Of frmlogin)(Sub(l)
                                          l.btnbrowse.PerformClick()
                                          ' The first OK with the wrong password must leave the
                                          ' dialog open with one error, so that the second OK with
                                          ' pw can log in.
                                          l.Txtpsw.Text = "x"
                                          l.btnok.PerformClick()
                                          l.Txtpsw.Text = "pw"
                                          l.btnok.PerformClick()
                                      End Sub), other)
        main.打开账套ToolStripMenuItem.PerformClick()
        Assert.Equal({"用户名或密码错误！"}, Ui.Messages.ToArray())
        ' The window's connection now points at the other file, and its library shows that file's
        ' template.
        Assert.Equal(other, main.mycon.DataSource)
        Assert.Equal("另一账套", main.Myflex(0, 0))
    End Sub

    <Fact>
    Public Sub BackupWritesTheLedgerAloneOrWithThePictures()
        Dim main = Session.LogIn()
        Seed("支票", 2)
        ' Each backup dialog answer is followed by the target path asked for after it: the first
        ' run keeps the default option, the second checks RadioButton2 before OK.
        Ui.Answer(Dialog(Of frmbackup)(Sub(b) b.btnok.PerformClick()), Path.GetFullPath("one.AIB"),
                  Dialog(Of frmbackup)(Sub(b)
                                           b.RadioButton2.Checked = True
                                           b.btnok.PerformClick()
                                       End Sub), Path.GetFullPath("full.AIB"))
        main.账套备份ToolStripMenuItem.PerformClick()
        main.账套备份ToolStripMenuItem.PerformClick()
        Assert.Equal({"账套备份成功！", "账套备份成功！"}, Ui.Messages.ToArray())
        Assert.Equal({"garroza.AIS"}, MainWindowRulesTests.Entries("one.AIB"))
        ' Sorted ordinally because only the set of entries is checked, not their order in the
        ' archive.
        Assert.Equal({"EPSON630K(横向).jpg", "EPSON670K+(横向).jpg", "garroza.AIS"}, MainWindowRulesTests.Entries("full.AIB").OrderBy(Function(n) n, StringComparer.Ordinal))
    End Sub

    <Fact>
    Public Sub RestoreUnpacksAOneEntryAndAFullBackup()
        Dim main = Session.LogIn()
        Directory.CreateDirectory("bak")
        MainWindowRulesTests.Zip("bak/one.AIB", "a.AIS")
        Directory.CreateDirectory("bak/v1.0")
        ' The dot in v1.0 checks that the new folder's name comes from the backup's file name
        ' without its extension ("full"), not from the whole path.
        MainWindowRulesTests.Zip("bak/v1.0/full.AIB", "b.AIS", "p.jpg")
        Ui.Answer(Path.GetFullPath("bak/one.AIB"), Path.GetFullPath("bak/v1.0/full.AIB"))
        main.账套恢复ToolStripMenuItem.PerformClick()
        main.账套恢复ToolStripMenuItem.PerformClick()
        Assert.Equal("a.AIS", File.ReadAllText("bak/a.AIS"))
        Assert.Equal("b.AIS", File.ReadAllText("bak/v1.0/full/b.AIS")) ' next to the backup, in a folder with a dot
        ' A full backup puts its ledger at the top of the new folder and its pictures under 背景图片.
        Assert.Equal("p.jpg", File.ReadAllText("bak/v1.0/full/背景图片/p.jpg"))
        Assert.Equal("账套恢复至新建文件夹‘" & Path.GetFullPath("bak/v1.0/full") & "’成功！", Ui.Messages.Last())
    End Sub

    <Fact>
    Public Sub CompactionRewritesTheOpenLedger()
        Dim main = Session.LogIn()
        Seed("支票", 3)
        ' Deleting all but one template leaves free pages for compaction to remove.
        Session.Execute("DELETE FROM 票据模板表 WHERE 票据模板名称 <> '支票02'")
        main.账套整理ToolStripMenuItem.PerformClick()
        Assert.Equal({"账套整理成功！"}, Ui.Messages.ToArray())
        ' Compaction works through temp.ais and must not leave it behind.
        Assert.False(File.Exists("temp.ais"))
        Assert.Equal("支票02", Session.Execute("SELECT 票据模板名称 FROM 票据模板表"))
    End Sub

    <Fact>
    Public Sub UpgradeTurnsA66LedgerIntoVersion7()
        Dim main = Session.LogIn()
        MainWindowRulesTests.OldLedger("old.AIS", 6.6)
        Using b As New Bitmap(100, 30)
            ' a.jpg is the background the old template names; 30 high, it is checked as a
            ' thumbnail at the end.
            b.Save("背景图片/a.jpg")
        End Using
        Ui.Answer(Path.GetFullPath("old.AIS"), Path.GetFullPath("new.AIS"))
        main.升级旧账套ToolStripMenuItem1.PerformClick()
        Assert.StartsWith("升级成功！", Ui.Messages.Single())
        ' Puts the upgraded file in place of garroza.AIS before the checks below.
        File.Copy("new.AIS", "garroza.AIS", True)
        Assert.Equal(7.0, CDbl(Session.Execute("SELECT 账套版本 FROM 账套信息表")))
        ' Both registered numbers are joined with ';' into the template's 票据号码, and 模板版本 becomes
        ' 7.
        Assert.Equal("旧支票|背景图片/a.jpg|7|001;002", Session.Execute("SELECT 票据模板名称 || '|' || 背景图片 || '|' || 模板版本 || '|' || 票据号码 FROM 票据模板表"))
        ' The user is kept with an empty password, which is what lets the reload below log in as
        ' 张三 with no password.
        Assert.Equal("张三|", Session.Execute("SELECT group_concat(用户名称 || '|' || 用户密码) FROM 系统登录表"))
        ' The date field gets 2007年1月1日 in MT1 and 20 in MT4, and the query and batch-print values
        ' are carried into 查询表数据 and 套打表数据.
        Assert.Equal("日期|2007年1月1日|20|甲|A|B", Session.Execute("SELECT M控件类型 || '|' || MT1 || '|' || MT4 || '|' || 查询表数据 || '|' || 套打表数据 FROM 模板明细表"))
        ' Tab 银行 keeps an empty 列名; each field row takes its name as 列名 and its V values joined by
        ' '|', and 账号, which had none, gets an empty value.
        Assert.Equal("T::银行,F:户名:张|李,F:账号:", Session.Execute("SELECT group_concat(属性 || ':' || 列名 || ':' || 数值) FROM 资料表"))
        Reload(main, "张三")
        ' A 30-high picture gives a 36-high thumbnail, the same 1.2 ratio as 10*i to 12*i in the
        ' library tests.
        Assert.Equal(36, main.Myflex.GetCellImage(0, 0).Height)
    End Sub

    <Fact>
    Public Sub UserManagementAddsRenamesLimitsAndDeletes()
        Dim main = Session.LogIn()
        Dim add = Function(name As String, p1 As String, p2 As String) Dialog(Of frmadduser)(Sub(a)
                                                                                                  a.Txtname.Text = name : a.Txtnewpsw.Text = p1 : a.Txtconfirmpsw.Text = p2
                                                                                                  a.btnok.PerformClick()
                                                                                                  ' A dialog that refused its input stays open, so the
                                                                                                  ' test cancels it to return to the user list.
                                                                                                  If a.Visible Then a.DialogResult = DialogResult.Cancel
                                                                                              End Sub)
        Dim nodes As String() = Nothing
        Ui.Answer(Dialog(Of frmUser)(Sub(u)
                                         u.btnadd.PerformClick()
                                         ' The five adds meet, in order: new and confirm passwords
                                         ' that differ, a valid li, a duplicate li, an empty name
                                         ' and a valid zhao.
                                         u.btnadd.PerformClick()
                                         u.btnadd.PerformClick()
                                         u.btnadd.PerformClick()
                                         u.btnadd.PerformClick()
                                         For i = 1 To 3
                                             ' Selects another node first so that node 1 is
                                             ' selected again on each of the three passes.
                                             u.TreeView1.SelectedNode = u.TreeView1.Nodes(0)
                                             u.TreeView1.SelectedNode = u.TreeView1.Nodes(1)
                                             ' The three modifies are answered by renaming li to
                                             ' li, then to wang, then trying zhao, which already
                                             ' exists.
                                             u.btnmodify.PerformClick()
                                         Next
                                         u.TreeView1.SelectedNode = u.TreeView1.Nodes(2)
                                         u.btnlimit.PerformClick()
                                         u.TreeView1.SelectedNode = u.TreeView1.Nodes(1)
                                         ' Node 1 is wang by now, and the last message is the
                                         ' confirmation naming wang.
                                         u.btndel.PerformClick()
                                         nodes = u.TreeView1.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
                                         u.Close()
                                     End Sub),
                  add("li", "a1", "a2"), add("li", "a1", "a1"), add("li", "", ""), add("", "", ""), add("zhao", "", ""),
                  add("li", "", ""),
                  Dialog(Of frmadduser)(Sub(a)
                                            a.Txtname.Text = "wang"
                                            a.btnok.PerformClick()
                                        End Sub),
                  add("zhao", "", ""),
                  Dialog(Of frmlimit)(Sub(l)
                                          l.CheckBox3.Checked = True
                                          l.btnok.PerformClick()
                                      End Sub))
        main.用户管理ToolStripMenuItem.PerformClick()
        Assert.Equal({"新密码与确认密码不符！", "新增用户成功！", "用户'li'已经存在！", "用户名不能为空！", "新增用户成功！",
                      "修改用户成功！", "修改用户成功！", "用户'zhao'已经存在！", "权限设置成功！", "确定删除'wang'吗？"}, Ui.Messages.ToArray())
        Assert.Equal({"系统管理员", "zhao"}, nodes)
        Assert.Equal("系统管理员:1,zhao:1", Session.Execute("SELECT group_concat(用户名称 || ':' || 票据设计) FROM 系统登录表"))
    End Sub

    <Fact>
    Public Sub RightsGateTemplateDesignAndTheBillFormButtons()
        Dim main = Session.LogIn()
        Seed("支票", 1)
        Session.Execute("INSERT INTO 系统登录表(用户名称, 票据登记) VALUES ('zhao', 1)")
        Reload(main, "zhao")
        Dim buttons As String = Nothing
        Ui.Answer(Dialog(Of frmnote)(Sub(n)
                                         ' zhao has only the 票据登记 right, so the bill form must
                                         ' enable the register button and disable the settings
                                         ' button.
                                         buttons = n.btnNotereg.Enabled & "," & n.btnNoteset.Enabled
                                         n.Close()
                                     End Sub))
        Raise(main.Myflex, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal("True,False", buttons)
        main.Myselitem.Select(5, 0)
        Raise(main.Myselitem, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.Equal("用户‘zhao’没有票据设计权限,请联系系统管理员进行授权！", Ui.Messages.Last())
    End Sub

    <Fact>
    Public Sub ChangePasswordRefusesAWrongOldOne()
        ' The password change reuses frmadduser, with Txtname holding the old password: "wrong" is
        ' refused, and the administrator's empty password then passes with n1 typed twice.
        Dim main = Session.LogIn(Dialog(Of frmadduser)(Sub(a)
                                                           a.Txtname.Text = "wrong"
                                                           a.btnok.PerformClick()
                                                           a.Txtname.Text = "" : a.Txtnewpsw.Text = "n1" : a.Txtconfirmpsw.Text = "n1"
                                                           a.btnok.PerformClick()
                                                       End Sub))
        main.修改密码ToolStripMenuItem.PerformClick()
        Assert.Equal({"旧密码错误！", "修改密码成功！"}, Ui.Messages.ToArray())
        Assert.Equal("n1", Session.Execute("SELECT 用户密码 FROM 系统登录表 WHERE 用户名称='系统管理员'"))
    End Sub

    <Fact>
    Public Sub PrintCalibrationPrintsATestPageAndSavesMarginsPerPrinter()
        Dim main = Session.LogIn()
        Dim printer = New Printing.PrinterSettings().PrinterName
        Dim pdfs = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim before = If(Directory.Exists(pdfs), Directory.GetFiles(pdfs).Length, 0)
        Dim listed As Boolean
        Ui.Answer(Dialog(Of frmPrintAdjust)(Sub(p)
                                                ' The calibration window must list the default
                                                ' printer and preselect it.
                                                listed = p.cmbPrint.Items.Contains(printer) AndAlso p.cmbPrint.Text = printer
                                                p.btnprinttest.PerformClick()
                                                ' Margins are saved against the printer's name; read
                                                ' back as a DOUBLE, 8 shows as "8.0".
                                                p.Mytop.Value = 12.5D : p.Myleft.Value = 8
                                                p.btnok.PerformClick()
                                            End Sub),
                  Dialog(Of frmPreview)(Sub(v) v.c1pBtnFilePrint1.PerformClick()))
        main.打印校准ToolStripMenuItem.PerformClick()
        Assert.True(listed)
        Assert.Equal("12.5|8.0", Session.Execute("SELECT 顶边距 || '|' || 左边距 FROM 打印校准表 WHERE 打印机名称=?", printer))
        ' The test page printed from the preview is expected to appear as a new file in ~/PDF, so
        ' the test waits for the file count there to rise above the count taken before.
        Assert.True(Ui.WaitFor(Function() Directory.Exists(pdfs) AndAlso Directory.GetFiles(pdfs).Length > before, 30))
    End Sub

    ' A click on either legend picture of 打印校准 shows it in its own window.
    <Fact>
    Public Sub PrintCalibrationLegendPicturesOpen()
        Dim main = Session.LogIn()
        Dim shown As New List(Of String)
        ' The same action answers both picture windows, recording each one's caption and whether
        ' it has a background image.
        Dim look = Dialog(Of frmPrintImage)(Sub(i)
                                                shown.Add(i.Text & ":" & (i.BackgroundImage IsNot Nothing))
                                                i.Close()
                                            End Sub)
        Ui.Answer(Dialog(Of frmPrintAdjust)(Sub(p)
                                                Raise(p.PictureBox1, "OnClick", EventArgs.Empty)
                                                Raise(p.PictureBox2, "OnClick", EventArgs.Empty)
                                                p.Close()
                                            End Sub), look, look)
        main.打印校准ToolStripMenuItem.PerformClick()
        Assert.Equal({"EPSON630K:True", "EPSON670K+:True"}, shown.ToArray())
        ' Neither picture may raise a message.
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub NetworkSettingsWriteTheServerOrACheckedClientAddress()
        Dim main = Session.LogIn()
        Dim settings = "网络锁服务程序/网络设置.txt"
        Dim local As String = Nothing
        Ui.Answer(Dialog(Of frmNet)(Sub(n)
                                        ' A Yes answer is queued only when the shown address is
                                        ' not 127.0.0.1.
                                        local = n.LblIP.Text
                                        If local <> "127.0.0.1" Then Ui.Answer(DialogResult.Yes)
                                        n.btnok.PerformClick()
                                    End Sub))
        main.网络设置ToolStripMenuItem.PerformClick()
        ' Server mode writes "s;" and the local address as the first line.
        Assert.Equal("s;" & local, File.ReadAllLines(settings)(0))
        Ui.Answer(Dialog(Of frmNet)(Sub(n)
                                        n.Myclient.Checked = True
                                        n.TxtserverIP.Text = "127.0.0.1"
                                        n.btnok.PerformClick()
                                    End Sub))
        main.网络设置ToolStripMenuItem.PerformClick()
        Assert.Equal("c;127.0.0.1", File.ReadAllLines(settings)(0))
        ' Only the last two messages are compared: the check of the server address succeeds, then
        ' connecting fails with code -1.
        Assert.Equal({"检测服务端IP成功！", "不能连接服务器程序，错误码为：-1"}, Ui.Messages.Skip(Ui.Messages.Count - 2).ToArray())
    End Sub

    <Fact>
    Public Sub HelpShowsTheAboutBoxAndNoKeyItemsWithoutAKey()
        Dim main = Session.LogIn()
        Dim about As String = Nothing
        Ui.Answer(Dialog(Of frmabout)(Sub(a)
                                          about = a.Text & ":" & a.Label2.Text
                                          a.btnok.PerformClick()
                                      End Sub))
        main.关于票据通ToolStripMenuItem.PerformClick()
        Assert.Equal("关于garroza:版本：7.0", about)
        ' Flattens the first-level items of every top menu; Single also checks that each name
        ' appears exactly once.
        Dim items = main.MenuStrip1.Items.OfType(Of ToolStripMenuItem).SelectMany(Function(m) m.DropDownItems.OfType(Of ToolStripItem))
        Assert.False(items.Single(Function(i) i.Name = "显示用户编号ToolStripMenuItem1").Available)
        Assert.False(items.Single(Function(i) i.Name = "激活加密狗ToolStripMenuItem1").Available)
    End Sub

    ' 帮助 → 帮助 hands the help file beside the program to the viewer MONO_HELP_VIEWER names.
    <Fact>
    Public Sub HelpContentsHandsTheHelpFileToTheViewer()
        Dim main = Session.LogIn()
        ' The script writes the argument it receives and the first 4 bytes of that file to a
        ' temporary file, then renames it, so "handed" only appears once its content is complete;
        ' a CHM file begins with "ITSF".
        File.WriteAllText("viewer", "#!/bin/sh" & vbLf & "{ echo ""$1""; head -c 4 ""$1""; } > handed.tmp; mv handed.tmp handed" & vbLf)
        Diagnostics.Process.Start("chmod", "+x viewer").WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Path.GetFullPath("viewer"))
        main.目录ToolStripMenuItem.PerformClick()
        ' The variable is cleared straight after the click so that later tests do not pick up this
        ' viewer.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Nothing)
        Assert.True(Ui.WaitFor(Function() File.Exists("handed")))
        Assert.Equal(Path.GetFullPath("帮助.chm") & vbLf & "ITSF", File.ReadAllText("handed"))
    End Sub

    <Fact>
    Public Sub ExitAndTheCloseBoxAskAndCancelKeepsTheWindow()
        ' Both exit confirmations are answered Cancel, one for the menu item and one for Close, so
        ' the window must stay open.
        Dim main = Session.LogIn(DialogResult.Cancel, DialogResult.Cancel)
        main.退出ToolStripMenuItem.PerformClick()
        main.Close()
        Assert.Equal({"是否确认退出garroza？", "是否确认退出garroza？"}, Ui.Messages.ToArray())
        Assert.True(main.Visible)
    End Sub
End Class
