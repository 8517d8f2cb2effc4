Imports System.Drawing
Imports System.IO
Imports System.Linq
Imports garroza.My

' The rules and error paths the main window's jobs rest on.
Public Class MainWindowRulesTests
    ' A zip whose entries are the given names, each holding its own name.
    Friend Shared Sub Zip(file As String, ParamArray names As String())
        ' Loads System.IO.Compression by its full assembly name and builds a ZipArchive through
        ' reflection; the mode passed is ZipArchiveMode value 1, which is Create, so each call
        ' below on z is late-bound.
        Dim asm = Reflection.Assembly.Load("System.IO.Compression, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089")
        Using fs As New FileStream(file, FileMode.Create)
            Dim z = Activator.CreateInstance(asm.GetType("System.IO.Compression.ZipArchive"), fs, [Enum].ToObject(asm.GetType("System.IO.Compression.ZipArchiveMode"), 1))
            For Each n In names
                ' Each entry's content is its own name, so the restore tests can tell which entry
                ' landed at which path by reading a file's text.
                Using w As New StreamWriter(CType(z.CreateEntry(n).Open(), Stream))
                    w.Write(n)
                End Using
            Next
            ' Disposing the archive writes the zip's central directory, so it has to happen while
            ' the FileStream is still open; otherwise the file left on disk cannot be read as a
            ' zip.
            z.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the entry names in the archive's own order, read with C1ZipFile rather than the
    ''' ZipArchive used to write them; callers that don't care about order sort the result
    ''' themselves.
    ''' </summary>
    Friend Shared Function Entries(file As String) As String()
        Dim z As New C1.C1Zip.C1ZipFile
        z.Open(file)
        Return Enumerable.Range(0, z.Entries.Count).Select(Function(i) z.Entries(i).FileName).ToArray()
    End Function

    ' A 6.6 ledger with the old tables the upgrade reads: one template with a date field, its numbers,
    ' query and batch-print values, one user and one lookup tab with a field of two values and one of none.
    Friend Shared Sub OldLedger(file As String, version As Double)
        ' Opening a connection on a path with no file creates an empty SQLite file, which the
        ' command below then fills.
        Using con As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.GetFullPath(file))
            con.Open()
            ' The 资料表 rows give a tab 银行 with a field 户名 that has two V rows (张, 李) and a field 账号
            ' that has none; the three 套打查询表 rows all point at detail row 5, one for 票据查询 and two
            ' for 批量套打.
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(
                "CREATE TABLE 账套信息表(ID INTEGER PRIMARY KEY, 账套版本 DOUBLE);" &
                "CREATE TABLE 打印机设置表(ID INTEGER PRIMARY KEY, 纸张 TEXT, 纸张宽度 INT, 纸张高度 INT, 横向 BOOLEAN, 左 DOUBLE, 右 DOUBLE, 上 DOUBLE, 下 DOUBLE);" &
                "CREATE TABLE 打印校准表(ID INTEGER PRIMARY KEY, 顶边距 DOUBLE, 左边距 DOUBLE);" &
                "CREATE TABLE 票据模板表(ID INTEGER PRIMARY KEY, 票据种类 TEXT, 所属上级 TEXT, 票据模板名称 TEXT, 背景图片 TEXT, 页宽 DOUBLE, 页高 DOUBLE, 顶边距 DOUBLE, 左边距 DOUBLE, 横向 BOOLEAN, 关联票据 TEXT, 关联字段 TEXT, 模板公式 TEXT);" &
                "CREATE TABLE 模板明细表(模板明细ID INTEGER PRIMARY KEY, 票据种类 TEXT, 票据模板名称 TEXT, 控件名称 TEXT, M控件类型 TEXT, M加锁 BOOLEAN, M左边距 INT, M顶边距 INT, M宽度 INT, M高度 INT, M字体 TEXT, M预置数据 TEXT, MC1 BOOLEAN, MC2 BOOLEAN, MC3 BOOLEAN, MC4 BOOLEAN, MT1 TEXT, MT2 TEXT, MT3 TEXT, MT4 TEXT, p是否打印 BOOLEAN, p左边距 DOUBLE, p顶边距 DOUBLE, p宽度 DOUBLE, p高度 DOUBLE, p字符间隔 DOUBLE, p字体 TEXT, p自动换行 BOOLEAN, p缩小字体填充 BOOLEAN, 关联表名称 TEXT, 关联表字段 TEXT, 套打表列宽 INT, 查询表列宽 INT, 套打表位置 INT, 查询表位置 INT);" &
                "CREATE TABLE 系统登录表(ID INTEGER PRIMARY KEY, 用户名称 TEXT, 用户密码 TEXT);" &
                "CREATE TABLE 套打查询表(ID INTEGER PRIMARY KEY, 模板明细ID INT, 字段值 TEXT, 票据模板名称 TEXT, 所属窗体 TEXT);" &
                "CREATE TABLE 号码登记表(ID INTEGER PRIMARY KEY, 票据模板名称 TEXT, 票据号码 TEXT);" &
                "CREATE TABLE 资料表(ID INTEGER PRIMARY KEY, 属性 TEXT, 数值 TEXT, 所属选项卡 TEXT, 所属列 TEXT, 排序位置 INT, 字段宽度 INT);" &
                "INSERT INTO 账套信息表(账套版本) VALUES (?);" &
                "INSERT INTO 打印机设置表 VALUES (1, 'A4', 827, 1169, 0, 1, 1, 1, 1);" &
                "INSERT INTO 打印校准表 VALUES (1, 3, 4);" &
                "INSERT INTO 票据模板表 VALUES (1, '支票', '支票', '旧支票', 'a.jpg', 200, 100, 0, 0, 0, '', '', '');" &
                "INSERT INTO 模板明细表 VALUES (5, '支票', '旧支票', '日期1', '日期', 0, 10, 10, 92, 20, '宋体,9,常规', '', 0, 0, 0, 0, '', '', '', '', 1, 1, 1, 20, 5, 0, '宋体,9,常规', 0, 0, '', '', 50, 50, 1, 1);" &
                "INSERT INTO 系统登录表 VALUES (1, '张三', 'old');" &
                "INSERT INTO 套打查询表 VALUES (1, 5, '甲', '旧支票', '票据查询'), (2, 5, 'A', '旧支票', '批量套打'), (3, 5, 'B', '旧支票', '批量套打');" &
                "INSERT INTO 号码登记表 VALUES (1, '旧支票', '001'), (2, '旧支票', '002');" &
                "INSERT INTO 资料表 VALUES (1, 'T', '银行', '', '', 1, 0), (2, 'F', '户名', '银行', '', 1, 80), (3, 'V', '张', '银行', '户名', 0, 0), (4, 'V', '李', '银行', '户名', 0, 0), (5, 'F', '账号', '银行', '', 2, 80);", con)
                ' The single ? placeholder is the 账套版本 value: 6.6 for the upgrade that succeeds,
                ' 6.5 for the one that is refused.
                cmd.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter With {.Value = version})
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' Scrolling down a row, back up, then a page down: every row revealed gets its own templates' pictures.
    <Fact>
    Public Sub ThumbnailsLoadedAfterScrollingUpAndDownBelongToTheirRows()
        Dim main = Session.LogIn()
        MainWindowTests.Seed("支票", 18)
        MainWindowTests.Reload(main)
        Dim g = main.Myflex
        Dim y = 0
        ' Moves 5 pixels at a time until row 3 is the bottom visible row, then back until row 2
        ' is, so row 3 is shown and then hidden again before the jump to the end.
        Do Until g.BottomRow = 3 : y += 5 : g.ScrollPosition = New Point(0, -y) : Loop
        Do Until g.BottomRow = 2 : y -= 5 : g.ScrollPosition = New Point(0, -y) : Loop
        g.ScrollPosition = New Point(0, -10000)
        Assert.Equal(4, g.BottomRow)
        ' Rows hold four templates, so row r, column c is template 4r+c+1: (3,0)=13, (3,1)=14,
        ' (4,0)=17, (4,1)=18; each picture is 10*i high and the expected thumbnail is 12*i.
        Assert.Equal({12 * 13, 12 * 14, 12 * 17, 12 * 18}, {g.GetCellImage(3, 0).Height, g.GetCellImage(3, 1).Height, g.GetCellImage(4, 0).Height, g.GetCellImage(4, 1).Height})
    End Sub

    ' An entry whose path leaves the restore folder is refused, in a one-entry and in a full backup.
    <Fact>
    Public Sub RestoreRefusesAnEntryLeavingTheTargetFolder()
        Dim main = Session.LogIn()
        Directory.CreateDirectory("bak/in")
        ' From bak/in, "../evil.AIS" would land in bak, one level above the folder a one-entry
        ' backup is restored into.
        Zip("bak/in/one.AIB", "../evil.AIS")
        ' A full backup is restored into a new folder named after the file (here bak/in/full), so
        ' "../../evil.jpg" would reach bak/in from that folder or bak from its 背景图片 subfolder; the
        ' check at the end covers both places.
        Zip("bak/in/full.AIB", "x.AIS", "../../evil.jpg")
        Ui.Answer(Path.GetFullPath("bak/in/one.AIB"), Path.GetFullPath("bak/in/full.AIB"))
        main.账套恢复ToolStripMenuItem.PerformClick()
        main.账套恢复ToolStripMenuItem.PerformClick()
        ' The message names the offending entry exactly as it is stored in the zip, with no
        ' normalisation of the path.
        Assert.Equal("备份文件中的条目路径无效：../evil.AIS", Ui.Messages(0))
        Assert.Equal("备份文件中的条目路径无效：../../evil.jpg", Ui.Messages.Last())
        Assert.False(File.Exists("bak/evil.AIS") OrElse File.Exists("bak/in/evil.jpg") OrElse File.Exists("bak/evil.jpg"))
    End Sub

    ' A file with no version table fails, and does not stop the next upgrade from reading its version.
    <Fact>
    Public Sub UpgradeRefusesALedgerOfAnotherVersion()
        Dim main = Session.LogIn()
        OldLedger("old.AIS", 6.5)
        ' A zero-byte file opens as an SQLite database with no tables, so reading its version
        ' fails.
        File.WriteAllBytes("empty.AIS", {})
        Ui.Answer(Path.GetFullPath("empty.AIS"), Path.GetFullPath("old.AIS"))
        main.升级旧账套ToolStripMenuItem1.PerformClick()
        main.升级旧账套ToolStripMenuItem1.PerformClick()
        ' Exactly two messages: one for the empty file's failure and then the refusal for the 6.5
        ' ledger, which shows that the failure did not stop the second upgrade from reading a
        ' version.
        Assert.Equal("系统只能升级6.6账套,其他账套升级请联系软件开发商！", Ui.Messages.Last())
        Assert.Equal(2, Ui.Messages.Count)
    End Sub
End Class
