' Main window of a ledger-based bill-template program. On load it checks a local hardware key and
' keeps a registry value in step with a hidden file on a fixed drive. It then fills DS1 from the
' Jet database behind mycon (print calibration rows, the logged-in user's row, all templates) and
' builds the category list Myselitem and the four-column thumbnail grid Myflex. The grid shows
' whatever MyDataView's RowFilter selects, and Fillflex and Myflex_BeforeScroll share myflexrow
' and rcount to load thumbnails lazily. Menu handlers create, back up, restore, compact and
' upgrade ledger files, and write activation data to the key. mycon and MyUser.Text must already
' be set when Load runs, because Load queries through both.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports C1.Win.C1FlexGrid
Imports Microsoft.Win32
Imports System.IO
Imports YUTIANEXLib
Imports JRO
Imports System.Security.Cryptography
Imports C1.C1Zip

Public Class frmmain
    '解决第一次输入法不打开
#Region "打开输入法"
    ''' <summary>
    ''' imm32 input-method entry points. Only ChangeControlIme calls them, to move an open input
    ''' method from full-width to half-width characters.
    ''' </summary>
    <DllImport("imm32.dll")> Private Shared Function ImmGetContext(ByVal hwnd As IntPtr) As IntPtr
    End Function
    <DllImport("imm32.dll")> Private Shared Function ImmGetOpenStatus(ByVal himc As IntPtr) As Boolean
    End Function
    <DllImport("imm32.dll")> Private Shared Function ImmSetOpenStatus(ByVal himc As IntPtr, ByVal b As Boolean) As Boolean
    End Function
    <DllImport("imm32.dll")> Private Shared Function ImmGetConversionStatus(ByVal himc As IntPtr, ByRef lpdw As Int32, ByRef lpdw2 As Int32) As Boolean
    End Function
    <DllImport("imm32.dll")> Private Shared Function ImmSimulateHotKey(ByVal hwnd As IntPtr, ByVal lngHotkey As Integer) As Integer
    End Function
    ''' <summary>
    ''' Bit in the conversion mode that ImmGetConversionStatus reports when the input method is
    ''' producing full-width characters.
    ''' </summary>
    Private Const IME_CMODE_FULLSHAPE As Integer = &H8
    ''' <summary>
    ''' Hotkey identifier handed to ImmSimulateHotKey. It toggles between full-width and half-width
    ''' shape.
    ''' </summary>
    Private Const IME_CHOTKEY_SHAPE_TOGGLE As Integer = &H11

    ''' <summary>
    ''' The change is one way. A full-width IME becomes half-width, but a half-width one is never
    ''' switched to full-width, so calling this twice does not flip it back. If the IME is closed or
    ''' its status can't be read, nothing happens. Example: iMode &amp;H9 And &amp;H8 gives 8, so
    ''' the toggle is sent; iMode &amp;H1 gives 0, so nothing is sent.
    ''' </summary>
    Public Sub ChangeControlIme(ByVal h As IntPtr)
        Dim himc As IntPtr = ImmGetContext(h)
        Dim readstatus As Boolean
        If (ImmGetOpenStatus(himc)) Then
            Dim iMode As Integer = 0
            Dim iSent As Integer = 0
            readstatus = ImmGetConversionStatus(himc, iMode, iSent)
            If (readstatus) Then
                If (iMode And IME_CMODE_FULLSHAPE) > 0 Then
                    ImmSimulateHotKey(h, IME_CHOTKEY_SHAPE_TOGGLE)
                End If
            End If
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Holds 打印校准表, 系统登录表 and 票据模板表, all added in Load. During an upgrade it also briefly holds
    ''' 账套信息表, which is removed again on every path.
    ''' </summary>
    Dim DS1 As DataSet
    ''' <summary>
    ''' Template table. After Fill it gains the in-memory columns 缩略图 and 是否缩略. MyCommand1's UPDATE
    ''' writes only 快捷方式, so the cached images never reach the database.
    ''' </summary>
    Dim Tpjmb As DataTable
    Dim Tdyjz As DataTable
    Dim Tuser As DataTable
    ''' <summary>
    ''' Sorted view over Tpjmb. Its RowFilter is the one shared selection state: fillselitem,
    ''' Fillflex and the shortcut menu all overwrite it, so the view always reflects the last filter
    ''' set by any of them.
    ''' </summary>
    Dim MyDataView As DataView
    ''' <summary>
    ''' Loads 票据模板表 and writes back only changes to 快捷方式, keyed by the row's original 票据模板ID.
    ''' </summary>
    Dim MyCommand1 As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Adapter for 打印校准表. Only SELECT and UPDATE are defined, so Update on this adapter can only
    ''' write changes to existing rows.
    ''' </summary>
    Dim MyCommand2 As OleDb.OleDbDataAdapter
    Dim Mycommanduser As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Last grid row whose cells already have thumbnails. Fillflex resets it to 2, since it draws
    ''' rows 0 to 2 itself.
    ''' </summary>
    Dim myflexrow As Short 'flex的排序
    Public MyVersion As Single = 7 '主程序版本
    ''' <summary>
    ''' Index in MyDataView of the next record whose thumbnail Myflex_BeforeScroll will load.
    ''' Fillflex resets it to 12, which is 3 rows × 4 columns already drawn.
    ''' </summary>
    Dim rcount As Short '滚动条的高度
    ''' <summary>
    ''' Jet connection created outside this file. Its DataSource is taken as the ledger file path by
    ''' the new-ledger, backup and compact menus.
    ''' </summary>
    Public mycon As OleDb.OleDbConnection
#Region "解密方式"
    ''' <summary>
    ''' Base64-decodes the text and runs it through a Rijndael decryptor built from fixed ASCII key
    ''' and IV bytes. The bytes read are turned back into ASCII text. The output buffer is sized
    ''' from the decoded cipher length, which a padded block cipher's plaintext never exceeds. On
    ''' any error it shows the message and returns Nothing, so callers that convert the result will
    ''' then fail in their own handlers.
    ''' </summary>
    Private Function decrypt(ByVal d As String) As String
        Try
            Dim descrypt As New System.Security.Cryptography.RijndaelManaged
            Dim keyByte(), ivByte() As Byte
            Dim stream As MemoryStream
            Dim decStream As CryptoStream
            Dim outstr() As Byte
            Dim asc As New System.Text.ASCIIEncoding
            ' The byte counts of these ASCII strings must be valid Rijndael key and block sizes,
            ' or CreateDecryptor throws and lands in the Catch.
            keyByte = System.Text.Encoding.ASCII.GetBytes("<decrypt-key>")
            ivByte = System.Text.Encoding.ASCII.GetBytes("<decrypt-iv>")
            Dim de As ICryptoTransform = descrypt.CreateDecryptor(keyByte, ivByte)
            stream = New MemoryStream(Convert.FromBase64String(d))
            decStream = New CryptoStream(stream, de, CryptoStreamMode.Read)
            ReDim outstr(Convert.FromBase64String(d).Length)
            decStream.Read(outstr, 0, outstr.Length)
            Return asc.GetString(outstr)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
#End Region
    ''' <summary>
    ''' COM object for the local hardware key. FindPort, LastError, ID and YWriteEx are used on it
    ''' in this form.
    ''' </summary>
    Private soft_enc_11 As New YUTIANEXLib.soft_enc_exClass
    ''' <summary>
    ''' Keeps the registry value "#" and a hidden WinSystem.ini on the first fixed drive other than
    ''' C:\ in step. If the file is missing, it is created from the WinSystem.ini in the current
    ''' directory, the registry text is appended, and the file is hidden. If the file exists, both
    ''' texts are decrypted and compared as dates, and the registry takes the file's text when its
    ''' own date is later. The registry therefore ends up holding the earlier of the two. Every
    ''' error is swallowed without a message.
    ''' </summary>
    Private Function Mycompare()
        Try
            Dim Reg, Reg1 As RegistryKey
            Reg = Registry.CurrentUser
            Reg1 = Reg.OpenSubKey("software\*", True)
            If Not IsNothing(Reg1) Then
                ' If the value is absent, str1 is Nothing. The later ToString then throws and the
                ' silent Catch ends the method.
                Dim str1 As Object = Reg1.GetValue("#")
                Dim dirvers As String() = Directory.GetLogicalDrives() '获得盘符
                For Each d As String In dirvers
                    ' DriveType 3 is a fixed disk. The comparison with "C:\" is exact, so the
                    ' system drive is always skipped. Because And is not short-circuiting, both
                    ' tests run for every drive.
                    If My.Computer.FileSystem.GetDriveInfo(d).DriveType = 3 And Not d = "C:\" Then
                        If Not File.Exists(d & "WinSystem.ini") Then
                            File.Copy(Directory.GetCurrentDirectory() & "\WinSystem.ini", d & "WinSystem.ini", True)
                            File.AppendAllText(d & "WinSystem.ini", str1.ToString)
                            File.SetAttributes(d & "WinSystem.ini", FileAttributes.Hidden)
                        Else
                            ' The decrypted file text is converted to Date here. On the next line
                            ' the registry's decrypted string is converted the same way to compare
                            ' them.
                            Dim str2 As Date = decrypt(File.ReadAllText(d & "WinSystem.ini"))
                            If decrypt(str1.ToString) > str2 Then
                                Reg1.SetValue("#", File.ReadAllText(d & "WinSystem.ini"))
                            End If
                        End If
                        ' Only the first qualifying drive is processed, whichever branch ran.
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Function

#Region "加密狗校验"
    ''' <summary>
    ''' True while a verified local key or network key server is available. It is set by dog and
    ''' loadsoftkey, and read by Checkadjust and Load to decide on network-key setup.
    ''' </summary>
    Friend Dogonline As Boolean = False
    ''' <summary>
    ''' Network key client. Load creates it and loadsoftkey replaces it. The Closing handler and the
    ''' network settings menu call ServerDisConnect on it.
    ''' </summary>
    Friend YtSoftKey As SoftKey
    ''' <summary>
    ''' Progress window shown only while an old ledger is being upgraded.
    ''' </summary>
    Private progress As frmprogress
    ''' <summary>
    ''' Looks for a local key. When FindPort sets LastError to a non-zero value, nothing here
    ''' changes. When a key is found, CheckKey decides whether it is already activated. An activated
    ''' key sets Dogonline and hides the activation menu. An unactivated one clears Dogonline, shows
    ''' the menu and offers to run Activedog at once.
    ''' </summary>
    Private Sub dog()
        Try
            Dim softkey11 As New SoftKey
            soft_enc_11.FindPort(0)
            If soft_enc_11.LastError = 0 Then
                softkey11.Ini()
                If softkey11.CheckKey() Then
                    Dogonline = True
                    显示用户编号ToolStripMenuItem1.Visible = True
                    激活加密狗ToolStripMenuItem1.Visible = False
                    ToolStripSeparator6.Visible = True
                Else
                    Dogonline = False
                    显示用户编号ToolStripMenuItem1.Visible = True
                    激活加密狗ToolStripMenuItem1.Visible = True
                    ToolStripSeparator6.Visible = True
                    ' Choosing Yes opens the activation file dialog. Its result does not change
                    ' Dogonline in this method.
                    If MsgBox("系统发现未激活的加密狗，是否现在激活？", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Activedog()
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
    '主窗体关闭
    Private Sub frmmain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' OK drops the network key connection before ending the application. Cancel sets e.Cancel
        ' so the window stays open. DefaultButton2 makes Cancel the default, so pressing Enter
        ' does not quit.
        Try
            If MsgBox("是否确认退出garroza？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) = MsgBoxResult.Ok Then
                YtSoftKey.ServerDisConnect()
                Application.Exit()
            Else
                e.Cancel = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#Region "加密狗初始化"
    ''' <summary>
    ''' Runs the first-use setup only while no calibration row names a printer. One non-empty 打印机名称
    ''' in any row returns at once. An empty table skips the loop and goes on to setup. With the key
    ''' online, the network dialog comes first and reconnects on OK. The calibration dialog is
    ''' always shown afterwards.
    ''' </summary>
    Private Sub Checkadjust()
        For i As Short = 0 To CShort(Me.DS1.Tables("打印校准表").Rows.Count - 1)
            If Me.DS1.Tables("打印校准表").Rows(i)("打印机名称").ToString.Length > 0 Then
                Exit Sub
            End If
        Next
        If Dogonline Then
            Dim frmNet As New frmNet
            If frmNet.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Call loadsoftkey()
            End If
        End If
        Dim frmPrint As New frmPrintAdjust
        frmPrint.ShowDialog()
    End Sub
#End Region
#Region "主程序初始化"
    ''' <summary>
    ''' Also reached again from 打开账套, which rebuilds DS1, the view and the adapters from scratch.
    ''' Step order matters: the key checks run before any table is loaded, the tables before
    ''' fillselitem builds the grid, and the calibration check after the template list exists. An
    ''' exception stops the remaining steps and only shows its message.
    ''' </summary>
    Private Sub frmmain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call frmlogin.DefInstance.Close()
            Call dog()
            YtSoftKey = New SoftKey
            Call Mycompare()
            Me.DS1 = New DataSet
            Me.Tpjmb = New DataTable
            Me.MyDataView = New DataView
            Me.MyCommand1 = New OleDb.OleDbDataAdapter
            Me.Mycommanduser = New OleDb.OleDbDataAdapter
            MyToday.Text = Date.Today.ToLongDateString()
            Me.Tdyjz = New DataTable
            Me.Tdyjz.TableName = "打印校准表"
            Me.MyCommand2 = New OleDb.OleDbDataAdapter
            Me.DS1.Tables.Add(Tdyjz)
            ' The UPDATE's ID parameter reads DataRowVersion.Original, so the row stored under its
            ' loaded ID is updated even if the ID column was edited in memory.
            Me.MyCommand2.SelectCommand = New OleDb.OleDbCommand("SELECT ID,打印机名称 FROM 打印校准表 ", Me.mycon)
            Me.MyCommand2.UpdateCommand = New OleDb.OleDbCommand("UPDATE 打印校准表 SET 打印机名称 = ? WHERE (ID = ?)", Me.mycon)
            Me.MyCommand2.UpdateCommand.Parameters.Add(New OleDb.OleDbParameter("打印机名称", OleDb.OleDbType.VarWChar, 50, "打印机名称"))
            Me.MyCommand2.UpdateCommand.Parameters.Add(New OleDb.OleDbParameter("Original_ID", OleDb.OleDbType.[Integer], 0, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", DataRowVersion.Original, Nothing))
            Me.MyCommand2.Fill(Me.DS1.Tables("打印校准表"))
            Me.Tuser = New DataTable
            Me.Tuser.TableName = "系统登录表"
            Me.DS1.Tables.Add(Tuser)
            ' Filtered to the logged-in name. Myselitem_MouseClick reads Rows(0) of this table for
            ' the 票据设计 permission, so exactly this user's row is expected.
            Me.Mycommanduser.SelectCommand = New OleDb.OleDbCommand("SELECT * FROM 系统登录表 where 用户名称=?", Me.mycon)
            Me.Mycommanduser.SelectCommand.Parameters.AddWithValue("用户名称", MyUser.Text)
            Me.Mycommanduser.Fill(Me.DS1.Tables("系统登录表"))

            Me.Tpjmb.TableName = "票据模板表"

            Me.DS1.Tables.Add(Tpjmb)
            '票据模板表
            Me.MyCommand1.SelectCommand = New OleDb.OleDbCommand("SELECT 票据模板ID, 快捷方式,票据种类, 票据模板名称, 背景图片 FROM 票据模板表 ", Me.mycon)
            ' Only 快捷方式 is written back. Changes to any other column of Tpjmb stay in memory.
            Me.MyCommand1.UpdateCommand = New OleDb.OleDbCommand("UPDATE 票据模板表 SET 快捷方式 = ? WHERE (票据模板ID = ?)", Me.mycon)
            Me.MyCommand1.UpdateCommand.Parameters.Add(New OleDb.OleDbParameter("快捷方式", OleDb.OleDbType.Boolean, 2, "快捷方式"))
            Me.MyCommand1.UpdateCommand.Parameters.Add(New OleDb.OleDbParameter("Original_票据模板ID", OleDb.OleDbType.[Integer], 0, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "票据模板ID", DataRowVersion.Original, Nothing))
            Me.MyCommand1.Fill(Me.DS1.Tables("票据模板表"))
            ' Fillflex lays out templates in this sort order, left to right and row by row.
            Me.MyDataView.Table = Tpjmb
            Me.MyDataView.Sort = "票据模板名称 asc"
            ' Added after Fill, so every row starts with DBNull in both columns. Fillflex treats
            ' DBNull in 是否缩略 as "thumbnail not loaded yet".
            Dim myimg As New DataColumn
            Dim myboolean As New DataColumn
            myimg.ColumnName = "缩略图"
            myimg.DataType = GetType(Image)
            myboolean.ColumnName = "是否缩略"
            myboolean.DataType = GetType(Boolean)
            Me.Tpjmb.Columns.Add(myimg)
            Me.Tpjmb.Columns.Add(myboolean)
            ' Builds the category labels and the first grid view. Checkadjust then runs, so the
            ' first-use setup dialogs appear after the grid exists.
            Call fillselitem() '填充模板选择
            Call Checkadjust() '打印校准
            ' When this holds and the file below also starts with "c", loadsoftkey runs twice, and
            ' each run creates a new SoftKey.
            If Dogonline Then
                Call loadsoftkey()
            End If
            ' The first line of this file decides whether to use the network key server. A missing
            ' file or an empty first line throws, which is caught below after all tables are
            ' already loaded.
            Dim sr As New StreamReader(Directory.GetCurrentDirectory() & "\网络锁服务程序\网络设置.txt")
            Dim strConList As String
            strConList = sr.ReadLine '读取一行 
            sr.Close()
            ' loadsoftkey takes the server from index 2 of the same line. A first line "c,abc"
            ' therefore connects to "abc".
            If strConList.Substring(0, 1) = "c" Then
                Call loadsoftkey()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Chooses the starting tab. If any template is a shortcut, the grid goes on the shortcut tab
    ''' and shows shortcuts. Otherwise it goes on the library tab and shows 支票 templates. When
    ''' SelectedIndex really changes, TabControl1_SelectedIndexChanged also runs, refills the grid
    ''' for the chosen tab and moves Myflex into it.
    ''' </summary>
    Private Sub fillselitem()

        Try
            ' This filter is set only to count shortcuts. Fillflex immediately sets its own
            ' filter.
            Me.MyDataView.RowFilter = "快捷方式=true"
            Dim i As Short
            If Me.MyDataView.Count > 0 Then
                TabPage1.Controls.Add(Myflex)
                Call Fillflex("快捷方式=true")
                Me.TabControl1.SelectedIndex = 0
                Me.Panelfind.Visible = False
                创建快捷方式ToolStripMenuItem.Text = "删除快捷方式(&D)"
            Else
                TabPage2.Controls.Add(Myflex)
                Call Fillflex("票据种类='支票'")
                Me.TabControl1.SelectedIndex = 1
                Me.Panelfind.Visible = True
                创建快捷方式ToolStripMenuItem.Text = "创建快捷方式(&S)"
            End If
            Dim sn As String
            i = 0
            ' These labels must stay in the same order as in Myselitem_MouseHoverCell. Row 4 is the
            ' empty spacer and row 5 is the design entry, matching the RowSel checks. Rows 0–3 are used
            ' verbatim as 票据种类 filter values, so they must match the stored kinds.
            For Each sn In "支票;银行票据;邮政票据;常用票据;;票据设计".Split(";"c)
                ' Myselitem must have at least six rows, one per label including the empty spacer.
                Me.Myselitem.Item(i, 0) = sn
                Me.Myselitem.Rows(i).Height = 50
                i = CShort(i + 1)

            Next
            ' Set after the loop so the spacer row is 10 high instead of the 50 every row just
            ' received.
            Me.Myselitem.Rows(4).Height = 10
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region "模板选择、填充模板库，自定义双击操作"
    ''' <summary>
    ''' Redraws the grid for a new filter. The contents are cleared, the grid scrolls to the top,
    ''' and the lazy-load counters are reset. Row count is the ceiling of count/4 above 8 templates,
    ''' else 2. So 10 templates give 3 rows and 8 or fewer give 2. Names fill four per row in view
    ''' order, but images are drawn only in rows 0 to 2 (the first 12 templates). Later rows show
    ''' names until scrolled into view. An empty view leaves two blank rows.
    ''' </summary>
    Private Sub Fillflex(ByVal s As String)
        Dim i As Short
        Dim j As Short
        Dim myindex As Short
        Try

            Me.MyDataView.RowFilter = s
            Me.Myflex.Clear(ClearFlags.Content)
            Me.Myflex.ScrollPosition = New System.Drawing.Point(Me.Myflex.ScrollPosition.X, 0)
            Me.myflexrow = 2
            Me.rcount = 12
            If Me.MyDataView.Count > 8 Then
                Me.Myflex.Rows.Count = Math.Ceiling(Me.MyDataView.Count / 4)
            Else
                Me.Myflex.Rows.Count = 2
            End If
            i = 0
            myindex = 0
            If Me.MyDataView.Count > 0 Then
                Do
                    For j = 0 To 3
                        ' Filling stops at the last record through Exit Do. The trailing cells
                        ' keep the empty content left by Clear, which the double-click and
                        ' shortcut handlers treat as "no template".
                        Me.Myflex.Item(myindex, j) = Me.MyDataView(i)("票据模板名称")
                        If myindex < 3 Then
                            ' DBNull means no image has been cached. A missing background file
                            ' leaves it DBNull, so the load is tried again on the next redraw.
                            If IsDBNull(Me.MyDataView(i)("是否缩略")) Then
                                If File.Exists(Me.MyDataView(i)("背景图片")) Then
                                    Me.MyDataView(i)("缩略图") = Image.FromFile(Me.MyDataView(i)("背景图片"))
                                    Me.MyDataView(i)("是否缩略") = True
                                    ' The thumbnail is 120 wide and keeps the aspect ratio. A
                                    ' 400×200 background gives 120×60.
                                    Me.Myflex.SetCellImage(myindex, j, Me.MyDataView(i)("缩略图").GetThumbnailImage(120, 120 * Me.MyDataView(i)("缩略图").Height / Me.MyDataView(i)("缩略图").Width, Nothing, IntPtr.Zero))
                                End If
                            Else
                                ' The cached full image in 缩略图 is reused, so only the thumbnail is
                                ' rebuilt on each redraw.
                                Me.Myflex.SetCellImage(myindex, j, Me.MyDataView(i)("缩略图").GetThumbnailImage(120, 120 * Me.MyDataView(i)("缩略图").Height / Me.MyDataView(i)("缩略图").Width, Nothing, IntPtr.Zero))
                            End If


                        End If
                        i = CShort(i + 1)
                        If i > Me.MyDataView.Count - 1 Then
                            Exit Do
                        End If
                    Next
                    myindex = CShort(myindex + 1)
                Loop While (myindex <= Me.Myflex.Rows.Count - 1)
            End If

            ' Selecting the top-left cell makes RowSel and ColSel point at a real cell for the
            ' double-click and shortcut handlers.
            Me.Myflex.Select(0, 0)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub Myflex_BeforeDoubleClick(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles Myflex.BeforeDoubleClick
        Try
            ' Empty cells beyond the last template are ignored.
            If Me.Myflex(Me.Myflex.RowSel, Me.Myflex.ColSel) <> "" Then
                Dim frmN As New frmnote
                ' The new window receives the template's name as its title text.
                frmN.Text = CStr(Me.Myflex(Me.Myflex.RowSel, Me.Myflex.ColSel))
                frmN.ShowDialog()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' This loads thumbnails lazily for rows revealed below myflexrow, from the row after it on,
    ''' where rcount continues. Scrolling up does nothing because the bottom row only grows.
    ''' </summary>
    Private Sub Myflex_BeforeScroll(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles Myflex.BeforeScroll
        Dim j As Short
        Dim myindex As Short
        Try

            ' Example: 20 templates after Fillflex, so myflexrow is 2 and rcount is 12. Scrolling
            ' until BottomRow is 3 loads records 12 to 15 into row 3, leaving rcount at 16 and
            ' myflexrow at 3. The rcount/cell pairing assumes MyDataView still holds the filter
            ' Fillflex last set.
            If e.NewRange.BottomRow > Me.myflexrow And Me.rcount <= Me.MyDataView.Count - 1 Then
                For myindex = Me.myflexrow + 1 To e.NewRange.BottomRow
                    For j = 0 To 3
                        ' Same DBNull caching rule as in Fillflex. A record whose file is missing
                        ' is skipped here and its cell keeps no image.
                        If IsDBNull(Me.MyDataView(Me.rcount)("是否缩略")) Then
                            If File.Exists(Me.MyDataView(Me.rcount)("背景图片")) Then
                                Me.MyDataView(Me.rcount)("缩略图") = Image.FromFile(Me.MyDataView(Me.rcount)("背景图片"))
                                Me.MyDataView(Me.rcount)("是否缩略") = True
                                Me.Myflex.SetCellImage(myindex, j, Me.MyDataView(Me.rcount)("缩略图").GetThumbnailImage(120, 120 * Me.MyDataView(Me.rcount)("缩略图").Height / Me.MyDataView(Me.rcount)("缩略图").Width, Nothing, IntPtr.Zero))
                            End If
                        Else
                            Me.Myflex.SetCellImage(myindex, j, Me.MyDataView(Me.rcount)("缩略图").GetThumbnailImage(120, 120 * Me.MyDataView(Me.rcount)("缩略图").Height / Me.MyDataView(Me.rcount)("缩略图").Width, Nothing, IntPtr.Zero))

                        End If
                        ' rcount moves one record per cell, matching the four-per-row layout
                        ' Fillflex used.
                        Me.rcount = CShort(Me.rcount + 1)
                        If Me.rcount > Me.MyDataView.Count - 1 Then
                            ' When the last record is done, the method returns without updating
                            ' myflexrow. From then on rcount exceeds the view and the outer test
                            ' stays false.
                            Exit Sub
                        End If
                    Next
                Next
                Me.myflexrow = e.NewRange.BottomRow
            End If
        Catch ex As Exception

            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub Myflex_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Myflex.SizeChanged
        Try
            ' Each column gets a quarter of the grid width less 10, and rows are made square. A
            ' 600-pixel grid gives 140×140 cells, room for the 120-wide thumbnails.
            Me.Myflex.Cols.MaxSize = CInt(Me.Myflex.Width / 4 - 10)
            Me.Myflex.Cols.MinSize = CInt(Me.Myflex.Width / 4 - 10)
            Me.Myflex.Rows.MaxSize = Me.Myflex.Cols.MaxSize
            Me.Myflex.Rows.MinSize = Me.Myflex.Cols.MinSize
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
#End Region
#Region "选择项设置"
    Private Sub Myselitem_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Myselitem.MouseClick
        Try
            ' Row 5 is the design entry placed by fillselitem. Clicks on the other rows are
            ' handled by Myselitem_RowColChange.
            If Me.Myselitem.RowSel = 5 Then
                ' If the user's row was not found, Rows(0) throws and only the message is shown.
                If Me.DS1.Tables("系统登录表").Rows(0)("票据设计") = False Then
                    MsgBox("用户‘" & Me.MyUser.Text & "’没有票据设计权限,请联系系统管理员进行授权！", MsgBoxStyle.Exclamation)
                Else
                    Dim frmmbxz As New frmmbxz
                    frmmbxz.ShowDialog()
                    '从新获取模板表和模板列表
                    Me.DS1.Tables("票据模板表").Clear()
                    Me.MyCommand1.Fill(Me.DS1.Tables("票据模板表"))
                    ' Rebuilds labels and grid, because the design window may have added, renamed
                    ' or removed templates or shortcuts.
                    Call fillselitem()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub Myselitem_MouseHoverCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles Myselitem.MouseHoverCell
        Try
            Dim i As Short
            Dim sn As String
            ' MouseRow is negative when the pointer is not over a row. The colours then stay as
            ' they were.
            If Me.Myselitem.MouseRow >= 0 Then
                i = 0
                ' Every label row goes back to the normal colour first, so only the hovered row
                ' stays SkyBlue. Errors here are ignored.
                For Each sn In "支票;银行票据;邮政票据;常用票据;;票据设计".Split(";"c)
                    Me.Myselitem.GetCellRange(i, 0).StyleNew.ForeColor = SystemColors.HighlightText
                    i = CShort(i + 1)
                Next
                Me.Myselitem.GetCellRange(Me.Myselitem.MouseRow, 0).StyleNew.ForeColor = Color.SkyBlue
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Myselitem_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Myselitem.RowColChange
        Try
            ' Row 4 is the spacer, so it gets no highlight border and no filter.
            If Me.Myselitem.RowSel = 4 Then
                Me.Myselitem.Styles.Highlight.Border.Style = (C1.Win.C1FlexGrid.BorderStyleEnum.None)
            ElseIf Me.Myselitem.RowSel < 4 And Me.TabControl1.SelectedTab.Text = "模板库" Then
                Me.Myselitem.Styles.Highlight.Border.Style = (C1.Win.C1FlexGrid.BorderStyleEnum.Double)
                Me.Myselitem.Styles.Highlight.Border.Color = Color.SteelBlue
                Me.Myselitem.Styles.Highlight.Border.Width = 2
                Call Fillflex("票据种类='" + Me.Myselitem(Me.Myselitem.RowSel, 0) + "'")
            Else
                Me.Myselitem.Styles.Highlight.Border.Style = (C1.Win.C1FlexGrid.BorderStyleEnum.None)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region
#Region "模板查询不到处理"
    Private Sub btnfind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnfind.Click
        Try
            ' Single quotes are doubled so the typed text stays inside the filter literal. Typing
            ' a'b gives 票据模板名称 like '%a''b%'.
            Call Fillflex("票据模板名称 like '%" & Me.TxtFind.Text.Replace("'", "''") & "%'")
            If Me.MyDataView.Count > 0 Then
                MsgBox("共有" & Me.MyDataView.Count & "例模板符合条件！", MsgBoxStyle.Information)
            Else
                ' When nothing matches, Yes opens the template download page in the default
                ' browser. Errors in this handler are ignored.
                If MsgBox("搜索不到符合条件的模板！是否登录网站搜索？", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Process.Start("http://www.evbemex.com/Exampledown.asp")
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Try

            ' Tabs are recognised by their caption text, so renaming a tab changes which branch
            ' runs.
            If Me.TabControl1.SelectedTab.Text = "快捷方式" Then
                Call Fillflex("快捷方式=true")
                Panelfind.Visible = False
                Me.TxtFind.Text = ""
                创建快捷方式ToolStripMenuItem.Text = "删除快捷方式(&D)"
            Else
                ' The selected row's label chooses the category. The spacer row's empty label
                ' falls back to 支票.
                If Me.Myselitem(Me.Myselitem.RowSel, 0) = "" Then
                    Call Fillflex("票据种类='支票'")
                Else
                    Call Fillflex("票据种类='" + Me.Myselitem(Me.Myselitem.RowSel, 0) + "'")
                End If

                Panelfind.Visible = True
                创建快捷方式ToolStripMenuItem.Text = "创建快捷方式(&S)"
            End If
            ' A control has one parent, so adding Myflex to the selected tab moves it off the
            ' other tab.
            Me.TabControl1.SelectedTab.Controls.Add(Me.Myflex)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub
#Region "快捷方式"
    Private Sub 创建快捷方式ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 创建快捷方式ToolStripMenuItem.Click
        Try
            ' Works on the template under the grid selection. Empty cells do nothing.
            If Me.Myflex(Me.Myflex.RowSel, Me.Myflex.ColSel) <> "" Then
                If Me.TabControl1.SelectedTab.Text = "快捷方式" Then
                    ' The view is narrowed to the selected name and its first row is changed, so
                    ' with duplicate names only one template is affected. The view keeps this
                    ' single-name filter until the next Fillflex.
                    Me.MyDataView.RowFilter = "票据模板名称='" + Me.Myflex(Me.Myflex.RowSel, Me.Myflex.ColSel) + "'"
                    Me.MyDataView(0)("快捷方式") = False
                    MsgBox("删除快捷方式成功！", MsgBoxStyle.Information)
                    Call Fillflex("快捷方式=true")
                Else
                    Me.MyDataView.RowFilter = "票据模板名称='" + Me.Myflex(Me.Myflex.RowSel, Me.Myflex.ColSel) + "'"
                    ' Setting the flag again is refused, so only a real change is marked for
                    ' Update.
                    If Me.MyDataView(0)("快捷方式") <> True Then
                        Me.MyDataView(0)("快捷方式") = True
                        MsgBox("创建快捷方式成功！", MsgBoxStyle.Information)
                    Else
                        MsgBox("‘" + Me.Myflex(Me.Myflex.RowSel, Me.Myflex.ColSel) + "’快捷方式已存在！", MsgBoxStyle.Information)
                    End If
                End If
                Me.Validate()
                Me.DS1.Tables("票据模板表").EndInit()
                ' Writes the changed 快捷方式 values through MyCommand1's UPDATE, keyed by each row's
                ' original 票据模板ID.
                Me.MyCommand1.Update(Me.DS1.Tables("票据模板表"))
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
#End Region
#Region "菜单主窗体状态栏事件"

    Private Sub 公司主页ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 公司主页ToolStripMenuItem.Click
        Try
            ' Opens the company home page in the default browser. Any error is ignored.
            Process.Start("http://www.evbemex.com")
        Catch ex As Exception

        End Try
    End Sub
    Private Sub 退出ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 退出ToolStripMenuItem.Click
        Try
            ' Closing this way still goes through the Closing handler's confirmation.
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub 新建账套ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 新建账套ToolStripMenuItem.Click
        Try
            Dim sf As New System.Windows.Forms.SaveFileDialog
            sf.Title = "新建账套"
            sf.Filter = "账套文件(*.AIS)|*.AIS|所有文件(*.*)|*.*"
            sf.RestoreDirectory = True
            sf.AddExtension = True
            ' And evaluates both sides, so FileName is read even after Cancel. An empty name does
            ' not copy.
            If sf.ShowDialog = Windows.Forms.DialogResult.OK And sf.FileName.Length > 0 Then
                ' The new ledger is a byte copy of the open database file, with its data. An
                ' existing file is overwritten.
                File.Copy(Me.mycon.DataSource, sf.FileName, True)
                MsgBox("新建账套成功！", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 打开账套ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 打开账套ToolStripMenuItem.Click
        Try
            ' Load then runs again and queries through whatever mycon and MyUser hold at that
            ' point.
            If frmlogin.DefInstance.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Call frmmain_Load(sender, e)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 账套备份ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 账套备份ToolStripMenuItem.Click
        Try
            Dim frmbackup As New frmbackup
            ' RadioButton1 in the backup dialog means database only. The other choice also stores
            ' the 背景图片 folder.
            If frmbackup.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim acf As New C1ZipFile
                Dim sf As New System.Windows.Forms.SaveFileDialog
                sf.Title = "账套备份"
                sf.Filter = "账套压缩文件(*.AIB)|*.AIB|所有文件(*.*)|*.*"
                sf.RestoreDirectory = True
                sf.AddExtension = True
                ' The suggested name drops the last four characters of the data source.
                ' "D:\a\x.AIS" gives "D:\a\x", and AddExtension adds .AIB.
                sf.FileName = Me.mycon.DataSource.Substring(0, Len(Me.mycon.DataSource) - 4)
                If sf.ShowDialog() = Windows.Forms.DialogResult.OK And sf.FileName.Length > 0 Then
                    acf.Create(sf.FileName)
                    If frmbackup.RadioButton1.Checked Then
                        acf.Entries.Add(Me.mycon.DataSource)
                    Else
                        ' Adds every .jpg under 背景图片 in the current directory, including
                        ' subfolders, ahead of the database entry.
                        acf.Entries.AddFolder("背景图片", "*.jpg", True)
                        acf.Entries.Add(Me.mycon.DataSource)
                    End If

                    MsgBox("账套备份成功！", MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 账套恢复ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 账套恢复ToolStripMenuItem.Click
        Dim i As Short
        Try
            Dim acf As New C1ZipFile
            Dim sf As New System.Windows.Forms.OpenFileDialog
            sf.Title = "账套恢复"
            sf.Filter = "账套压缩文件(*.AIB)|*.AIB|所有文件(*.*)|*.*"
            sf.RestoreDirectory = True
            sf.AddExtension = True
            If sf.ShowDialog() = Windows.Forms.DialogResult.OK And sf.FileName.Length > 0 Then
                acf.Open(sf.FileName)
                ' More than one entry is taken as a full backup with images. A single entry is
                ' taken as the database alone.
                If acf.Entries.Count > 1 Then
                    MsgBox("此备份为完整备份,恢复后将创建一个文件夹,如果您想使用恢复后的文件,可将内含背景图片文件夹覆盖软件安装目录下的同名文件即可！", MsgBoxStyle.OkOnly)
                    ' The restore folder is the backup path cut at its last dot. For example,
                    ' "D:\bak.1\a.AIB" gives "D:\bak.1\a".
                    Directory.CreateDirectory(sf.FileName.Substring(0, sf.FileName.LastIndexOf(".")))
                    ' Created up front so every image entry has a folder to extract into.
                    Directory.CreateDirectory(sf.FileName.Substring(0, sf.FileName.LastIndexOf(".")) & "\背景图片")
                    For i = 0 To acf.Entries.Count - 1
                        ' The match is case-sensitive. An entry name containing "AIS" goes to the
                        ' restore folder's root, and any other name, lowercase ".ais" included,
                        ' goes to the 背景图片 subfolder.
                        If Not acf.Entries(i).FileName.LastIndexOf("AIS") = -1 Then '检测是否为账套文件
                            Dim destAis As String = sf.FileName.Substring(0, sf.FileName.LastIndexOf(".")) & "\" & acf.Entries(i).FileName
                            ' Each target is checked before extraction. One bad entry throws, and
                            ' the Catch shows its message while entries already extracted stay on
                            ' disk.
                            CheckEntryPath(sf.FileName.Substring(0, sf.FileName.LastIndexOf(".")), destAis, acf.Entries(i).FileName)
                            acf.Entries.Extract(i, destAis)
                        Else
                            Dim destImg As String = sf.FileName.Substring(0, sf.FileName.LastIndexOf(".")) & "\背景图片\" & acf.Entries(i).FileName
                            CheckEntryPath(sf.FileName.Substring(0, sf.FileName.LastIndexOf(".")) & "\背景图片", destImg, acf.Entries(i).FileName)
                            acf.Entries.Extract(i, destImg)
                        End If

                    Next
                    MsgBox("账套恢复至新建文件夹‘" & sf.FileName.Substring(0, sf.FileName.LastIndexOf(".")) & "’成功！", MsgBoxStyle.Information)
                Else
                    ' A single-entry backup is restored next to the backup file. The same
                    ' containment check runs on that path first.
                    CheckEntryPath(Path.GetDirectoryName(sf.FileName), Path.GetDirectoryName(sf.FileName) & "\" & acf.Entries(0).FileName, acf.Entries(0).FileName)
                    acf.Entries.Extract(0)
                    MsgBox("账套恢复至" & Path.GetDirectoryName(sf.FileName) & "\" & acf.Entries(0).FileName & "成功！", MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    '确认解压目标位于指定文件夹内
    Private Sub CheckEntryPath(ByVal folder As String, ByVal target As String, ByVal entryName As String)
        ' A trailing separator is added so that a folder "D:\bak" does not also accept
        ' "D:\bak2\x". Both paths are resolved with GetFullPath first, so ".." parts in an entry
        ' name are judged by where they actually land.
        Dim baseFull As String = Path.GetFullPath(folder).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        ' Comparison ignores case, matching how Windows resolves paths. Rejection throws
        ' InvalidDataException for the caller's handler to report.
        If Not Path.GetFullPath(target).StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) Then
            Throw New InvalidDataException("备份文件中的条目路径无效：" & entryName)
        End If
    End Sub
    Private Sub 账套整理ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 账套整理ToolStripMenuItem.Click
        Try
            Dim jre As JRO.JetEngine = New JetEngineClass
            ' temp.ais is a relative path, so it lives in the current directory. Any leftover copy
            ' is removed first, because the compact step needs the target to be absent.
            File.Delete("temp.ais")
            ' Compacts the open ledger into temp.ais in Jet 4 format (Engine Type 5). The original
            ' is overwritten only after the compact succeeds, so a failed compact leaves it
            ' untouched.
            jre.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;jet oledb:database password='<db-password>';Data Source=" & Me.mycon.DataSource, "Provider=Microsoft.Jet.OLEDB.4.0;jet oledb:database password='<db-password>';Data Source=temp.ais;Jet OLEDB:Engine Type=5")
            File.Copy("temp.ais", Me.mycon.DataSource, True)
            File.Delete("temp.ais")
            MsgBox("账套整理成功！", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 用户管理ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 用户管理ToolStripMenuItem.Click
        Try
            Dim frmuser As New frmUser
            frmuser.ShowDialog()
            ' Disposed here because ShowDialog does not dispose a modal form when it closes.
            frmuser.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 修改密码ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 修改密码ToolStripMenuItem.Click
        Try
            Dim frmad As New frmadduser
            ' The title takes the user name from the third status bar item. The add-user form is
            ' reused, with its first label changed to "旧密码：".
            frmad.Text = "修改密码-" & Me.StatusStrip1.Items(2).Text
            frmad.lblusername.Text = "旧密码："
            frmad.ShowDialog()
            frmad.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 关于票据通ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 关于票据通ToolStripMenuItem.Click
        Try
            Dim frmab As New frmabout
            frmab.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 打印校准ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 打印校准ToolStripMenuItem.Click
        Try
            Dim frmab As New frmPrintAdjust
            frmab.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#Region "加密狗模块"
    ''' <summary>
    ''' Activates the local key from a .cert file. The dialog suggests the key's ID as the file
    ''' name. The first 8 characters of the file are the high value and the next 8 the low value. A
    ''' file shorter than 16 characters makes Substring throw. A fresh SoftKey then checks the key
    ''' and reports success or failure.
    ''' </summary>
    Private Sub Activedog()
        Try
            Dim sf As New System.Windows.Forms.OpenFileDialog
            sf.Title = "打开激活文件"
            sf.Filter = "激活文件(*.cert)|*.cert"
            sf.RestoreDirectory = True
            sf.FileName = soft_enc_11.ID
            If sf.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim stm As New StreamReader(sf.FileName)
                Dim st As String = stm.ReadToEnd()
                Call WriteSN(st.Substring(0, 8), st.Substring(8, 8))
                Dim softkey11 As New SoftKey
                softkey11.Ini()
                If softkey11.CheckKey() Then
                    MsgBox("激活加密狗成功，软件已授权！", MsgBoxStyle.Information)
                Else
                    MsgBox("激活加密狗失败，请联系软件开发商！", MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 激活加密狗ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 激活加密狗ToolStripMenuItem1.Click
        Call Activedog()
    End Sub

    ''' <summary>
    ''' Both halves are padded to 8 uppercase hex digits. The high half goes to key addresses 0 to 3
    ''' and the low half to 4 to 7. The low half is written only when the first write returns 0.
    ''' </summary>
    Private Function WriteSN(ByVal HKey As String, ByVal LKey As String) As Integer
        Try
            HKey = MakeZero(HKey)
            LKey = MakeZero(LKey)
            WriteSN = WriteKey(0, HKey)
            If WriteSN <> 0 Then Exit Function
            WriteSN = WriteKey(4, LKey)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Left-pads with zeros to 8 characters, then uppercases. "1a2b" becomes "00001A2B", and longer
    ''' input is only uppercased. Uppercasing matters because Sub_HexToInt recognises only capital A
    ''' to F.
    ''' </summary>
    Private Function MakeZero(ByVal in_string As String) As String
        Try
            Dim count As Integer

            MakeZero = in_string
            For count = 1 To 8 - Len(MakeZero)
                MakeZero = "0" & MakeZero
            Next count
            MakeZero = UCase(MakeZero)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Splits 8 hex digits into 4 byte pairs. Pair number count goes to address 3 − count + pos, so
    ''' the first pair lands at the highest address. With pos 0, "00001A2B" writes 0x00 to 3, 0x00
    ''' to 2, 0x1A to 1 and 0x2B to 0.
    ''' </summary>
    Private Function WriteKey(ByVal pos As Integer, ByVal in_string As String) As Integer
        Try
            Dim count As Integer
            Dim result As Integer

            For count = 0 To 3
                result = soft_enc_11.YWriteEx(HexToInt(Mid(in_string, count * 2 + 1, 2)), 3 - count + pos, "")
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    '将HEX转换成数值
    Private Function HexToInt(ByVal in_string As String) As Integer
        Try
            ' Two hex digits become high × 16 + low. "1A" gives 1 × 16 + 10 = 26.
            HexToInt = Sub_HexToInt(Mid(in_string, 1, 1)) * 16 + Sub_HexToInt(Mid(in_string, 2, 1))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    '将HEX转换成数值子
    Private Function Sub_HexToInt(ByVal in_string As String) As Integer
        Try
            ' Only "0" to "9" and uppercase "A" to "F" match. Any other character falls through
            ' and the function returns its default of 0.
            Select Case in_string
                Case "0"
                    Sub_HexToInt = 0
                Case "1"
                    Sub_HexToInt = 1
                Case "2"
                    Sub_HexToInt = 2
                Case "3"
                    Sub_HexToInt = 3
                Case "4"
                    Sub_HexToInt = 4
                Case "5"
                    Sub_HexToInt = 5
                Case "6"
                    Sub_HexToInt = 6
                Case "7"
                    Sub_HexToInt = 7
                Case "8"
                    Sub_HexToInt = 8
                Case "9"
                    Sub_HexToInt = 9
                Case "A"
                    Sub_HexToInt = 10
                Case "B"
                    Sub_HexToInt = 11
                Case "C"
                    Sub_HexToInt = 12
                Case "D"
                    Sub_HexToInt = 13
                Case "E"
                    Sub_HexToInt = 14
                Case "F"
                    Sub_HexToInt = 15
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
#End Region
    Private Sub 显示用户编号ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 显示用户编号ToolStripMenuItem1.Click
        Try
            ' Shows the local key's ID, the same value Activedog suggests as the certificate file
            ' name.
            MsgBox("用户编号：" & soft_enc_11.ID)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 升级旧账套ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 升级旧账套ToolStripMenuItem1.Click
        ' Upgrades a version 6.6 ledger. The current ledger is copied as the new file, six of its
        ' tables are emptied, eight tables are read from the old file, and each is rebuilt through
        ' command-builder inserts or parameterised updates. The progress bar rises in steps of 5:
        ' 5 after clearing, 45 after reading, 85 at the end.
        Try
            Dim sf As New System.Windows.Forms.OpenFileDialog
            sf.RestoreDirectory = True
            sf.Filter = "账套文件(*.Ais)|*.Ais|所有文件(*.*)|*.*"
            sf.Title = "账套文件"
            sf.RestoreDirectory = True
            If sf.ShowDialog() = Windows.Forms.DialogResult.OK And sf.FileName.Length > 0 Then
                ' Connection to the old ledger. The adapters below open and close it themselves on
                ' each Fill.
                Dim mycon10 As New OleDb.OleDbConnection("jet oledb:database password=<db-password>;data Source='" + sf.FileName + "';Provider='Microsoft.Jet.OLEDB.4.0';")
                Dim myds As New DataTable
                Dim mycommand10 As New OleDb.OleDbDataAdapter
                myds.TableName = "账套信息表"
                ' The version table is added to DS1 and is removed again on every path, so a later
                ' upgrade can add it under the same name.
                Me.DS1.Tables.Add(myds)
                mycommand10.SelectCommand = New OleDb.OleDbCommand("SELECT ID, 账套版本 FROM 账套信息表 ", mycon10)
                mycommand10.Fill(Me.DS1.Tables("账套信息表"))
                ' Only the first row's version is read, and the value is compared as a number with
                ' 6.6.
                If myds.Rows(0)("账套版本") <> 6.6 Then
                    MsgBox("系统只能升级6.6账套,其他账套升级请联系软件开发商！", MsgBoxStyle.Exclamation)
                    Me.DS1.Tables.Remove(myds)
                    Exit Sub
                End If
                Me.DS1.Tables.Remove(myds)
                ' mycon is closed so its database file can be copied as the template for the new
                ' ledger.
                Me.mycon.Close()
                Dim s1 As New System.Windows.Forms.SaveFileDialog
                s1.Title = "升级账套另存为..."
                s1.Filter = "账套文件(*.AIS)|*.AIS|所有文件(*.*)|*.*"
                s1.RestoreDirectory = True
                s1.AddExtension = True
                If s1.ShowDialog() = Windows.Forms.DialogResult.OK And s1.FileName.Length > 0 Then
                    progress = New frmprogress
                    progress.Text = "正在升级账套..."
                    progress.Show()
                    ' The copy keeps the current ledger's table layout. The next loop empties the
                    ' tables that will be refilled from the old file.
                    File.Copy(Me.mycon.DataSource, s1.FileName, True)
                    Dim mycon1 As New OleDb.OleDbConnection("jet oledb:database password=<db-password>;data Source='" + s1.FileName + "';Provider='Microsoft.Jet.OLEDB.4.0';")
                    Dim mycom As New OleDb.OleDbCommand
                    Dim tbname As String
                    mycom.Connection = mycon1
                    mycom.Connection.Open()
                    ' Only these six tables are emptied. Every other table in the copy keeps its
                    ' current rows.
                    For Each tbname In "打印机设置表;打印校准表;模板明细表;票据模板表;系统登录表;资料表".Split(";"c)
                        mycom.CommandText = "delete * from " & tbname
                        mycom.ExecuteNonQuery()
                    Next
                    mycom.Connection.Close()
                    progress.ProgressBar1.Value = 5
                    Dim ds As New DataSet
                    Dim table As DataTable
                    Dim myda As OleDb.OleDbDataAdapter
                    ' The read order is also the processing order and it matters. 号码登记表 reads back
                    ' the 票据模板表 rows already written to the new file, and 套打查询表 updates 模板明细表 rows
                    ' written earlier.
                    For Each tbname In "打印机设置表;打印校准表;票据模板表;模板明细表;系统登录表;套打查询表;号码登记表;资料表".Split(";"c)
                        table = New DataTable
                        myda = New OleDb.OleDbDataAdapter
                        table.TableName = tbname
                        ds.Tables.Add(table)
                        myda.SelectCommand = New OleDb.OleDbCommand("SELECT * FROM " & tbname, mycon10)
                        myda.Fill(ds.Tables(tbname))
                        progress.ProgressBar1.Value = progress.ProgressBar1.Value + 5
                    Next
                    Dim newds As New DataSet
                    Dim i As Short
                    ' Each branch builds table1 from the new file, adds rows converted from the
                    ' old data and writes them with the builder's generated commands.
                    For i = 0 To CShort(ds.Tables.Count - 1)
                        Dim table1 As New DataTable
                        Dim mydr1 As DataRow
                        Dim mydr2 As DataRow
                        Dim myda1 As New OleDb.OleDbDataAdapter
                        Dim mycomb As OleDb.OleDbCommandBuilder
                        Select Case ds.Tables(i).TableName
                            ' Only the first old printer settings row is carried over. An empty
                            ' old table makes Rows(0) throw and ends the upgrade at this step.
                            Case "打印机设置表"
                                table1.TableName = "打印机设置表"
                                newds.Tables.Add(table1)
                                myda1.SelectCommand = New OleDb.OleDbCommand("SELECT * FROM 打印机设置表", mycon1)
                                mycomb = New OleDb.OleDbCommandBuilder(myda1)
                                myda1.Fill(newds.Tables("打印机设置表"))
                                mydr1 = table1.NewRow()
                                mydr1("纸张") = ds.Tables("打印机设置表").Rows(0)("纸张")
                                mydr1("纸张宽度") = ds.Tables("打印机设置表").Rows(0)("纸张宽度")
                                mydr1("纸张高度") = ds.Tables("打印机设置表").Rows(0)("纸张高度")
                                mydr1("横向") = ds.Tables("打印机设置表").Rows(0)("横向")
                                mydr1("左") = ds.Tables("打印机设置表").Rows(0)("左")
                                mydr1("右") = ds.Tables("打印机设置表").Rows(0)("右")
                                mydr1("上") = ds.Tables("打印机设置表").Rows(0)("上")
                                mydr1("下") = ds.Tables("打印机设置表").Rows(0)("下")
                                table1.Rows.Add(mydr1)
                                Me.Validate()
                                newds.Tables("打印机设置表").EndInit()
                                myda1.Update(newds.Tables("打印机设置表"))
                            ' Margins come from the first old row. The printer name is set to
                            ' whichever installed printer is the default, and it stays DBNull if
                            ' none reports IsDefaultPrinter.
                            Case "打印校准表"
                                table1.TableName = "打印校准表"
                                newds.Tables.Add(table1)
                                myda1.SelectCommand = New OleDb.OleDbCommand("SELECT * FROM 打印校准表", mycon1)
                                mycomb = New OleDb.OleDbCommandBuilder(myda1)
                                myda1.Fill(newds.Tables("打印校准表"))
                                mydr1 = table1.NewRow()
                                mydr1("顶边距") = ds.Tables("打印校准表").Rows(0)("顶边距")
                                mydr1("左边距") = ds.Tables("打印校准表").Rows(0)("左边距")
                                Dim mydocument As New System.Drawing.Printing.PrintDocument
                                Dim j As Short
                                For j = 0 To CShort(System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1)
                                    mydocument.PrinterSettings.PrinterName = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(j)
                                    If mydocument.PrinterSettings.IsDefaultPrinter = True Then
                                        mydr1("打印机名称") = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(j)
                                        Exit For
                                    End If
                                Next
                                table1.Rows.Add(mydr1)
                                Me.Validate()
                                newds.Tables("打印校准表").EndInit()
                                myda1.Update(newds.Tables("打印校准表"))
                            ' User names are copied with blank passwords. Every other column takes
                            ' the new table's defaults, which is why the final message asks for
                            ' permissions to be set.
                            Case "系统登录表"
                                table1.TableName = "系统登录表"
                                newds.Tables.Add(table1)
                                myda1.SelectCommand = New OleDb.OleDbCommand("SELECT * FROM 系统登录表", mycon1)
                                mycomb = New OleDb.OleDbCommandBuilder(myda1)
                                myda1.Fill(newds.Tables("系统登录表"))
                                Dim k As Short
                                For k = 0 To CShort(ds.Tables("系统登录表").Rows.Count - 1)
                                    mydr1 = table1.NewRow()
                                    mydr1("用户名称") = ds.Tables("系统登录表").Rows(k)("用户名称")
                                    mydr1("用户密码") = ""
                                    table1.Rows.Add(mydr1)
                                Next
                                Me.Validate()
                                newds.Tables("系统登录表").EndInit()
                                myda1.Update(newds.Tables("系统登录表"))
                            ' Templates are copied with shortcuts off, background printing off, an
                            ' empty number list and template version "7".
                            Case "票据模板表"
                                table1.TableName = "票据模板表"
                                newds.Tables.Add(table1)
                                myda1.SelectCommand = New OleDb.OleDbCommand("SELECT * FROM 票据模板表", mycon1)
                                mycomb = New OleDb.OleDbCommandBuilder(myda1)
                                myda1.Fill(newds.Tables("票据模板表"))
                                Dim k As Short
                                For k = 0 To CShort(ds.Tables("票据模板表").Rows.Count - 1)
                                    mydr1 = table1.NewRow()
                                    mydr1("票据种类") = ds.Tables("票据模板表").Rows(k)("票据种类")
                                    mydr1("快捷方式") = False
                                    mydr1("所属上级") = ds.Tables("票据模板表").Rows(k)("所属上级")
                                    mydr1("票据模板名称") = ds.Tables("票据模板表").Rows(k)("票据模板名称")
                                    ' Only the file name of the background is kept, placed under
                                    ' 背景图片. For example, "D:\old\a.jpg" becomes "背景图片/a.jpg".
                                    mydr1("背景图片") = "背景图片/" & Path.GetFileName(ds.Tables("票据模板表").Rows(k)("背景图片"))
                                    mydr1("是否打印背景图片") = False
                                    mydr1("页宽") = ds.Tables("票据模板表").Rows(k)("页宽")
                                    mydr1("页高") = ds.Tables("票据模板表").Rows(k)("页高")
                                    mydr1("顶边距") = ds.Tables("票据模板表").Rows(k)("顶边距")
                                    mydr1("左边距") = ds.Tables("票据模板表").Rows(k)("左边距")
                                    mydr1("横向") = ds.Tables("票据模板表").Rows(k)("横向")
                                    mydr1("关联票据") = ds.Tables("票据模板表").Rows(k)("关联票据")
                                    mydr1("关联字段") = ds.Tables("票据模板表").Rows(k)("关联字段")
                                    mydr1("模板公式") = ds.Tables("票据模板表").Rows(k)("模板公式")
                                    mydr1("票据号码") = ""
                                    mydr1("模板版本") = "7"
                                    table1.Rows.Add(mydr1)
                                Next
                                Me.Validate()
                                newds.Tables("票据模板表").EndInit()
                                myda1.Update(newds.Tables("票据模板表"))
                            Case "号码登记表"
                                ' Named 票据模板表1 because newds already holds a table called 票据模板表.
                                ' The rows are reloaded from the new file so each template's
                                ' number list can be filled in.
                                table1.TableName = "票据模板表1"
                                newds.Tables.Add(table1)
                                myda1.SelectCommand = New OleDb.OleDbCommand("SELECT * FROM 票据模板表", mycon1)
                                mycomb = New OleDb.OleDbCommandBuilder(myda1)
                                myda1.Fill(newds.Tables("票据模板表1"))
                                Dim mydview As New DataView
                                mydview.Table = ds.Tables("号码登记表")
                                Dim k As Short
                                For k = 0 To CShort(newds.Tables("票据模板表1").Rows.Count - 1)
                                    ' Every old number for a template is joined with ";" and the
                                    ' trailing separator is trimmed. Numbers "001" and "002"
                                    ' become "001;002". A template with none keeps the "" set
                                    ' during the template copy.
                                    mydview.RowFilter = "票据模板名称='" + newds.Tables("票据模板表1").Rows(k)("票据模板名称") + "'"
                                    If mydview.Count > 0 Then
                                        Dim m As Short
                                        For m = 0 To CShort(mydview.Count - 1)
                                            newds.Tables("票据模板表1").Rows(k)("票据号码") += mydview(m)("票据号码") + ";"
                                        Next
                                        If CStr(newds.Tables("票据模板表1").Rows(k)("票据号码")).Length > 0 Then
                                            newds.Tables("票据模板表1").Rows(k)("票据号码") = CStr(newds.Tables("票据模板表1").Rows(k)("票据号码")).Remove(Len(CStr(newds.Tables("票据模板表1").Rows(k)("票据号码"))) - 1, 1)
                                        End If

                                    End If
                                Next
                                Me.Validate()
                                newds.Tables("票据模板表1").EndInit()
                                myda1.Update(newds.Tables("票据模板表1"))
                            ' Turns the old three-level rows into two levels. T rows are tabs, F
                            ' rows are columns of a tab, and V rows are values of a tab and
                            ' column. V values are joined with "|" into their F row's 数值. Example:
                            ' tab A, column B, values x and y give a T row with 数值 A and an F row
                            ' with 列名 B, 所属选项卡 A, 数值 "x|y".
                            Case "资料表"
                                table1.TableName = "资料表"
                                newds.Tables.Add(table1)
                                myda1.SelectCommand = New OleDb.OleDbCommand("SELECT * FROM 资料表", mycon1)
                                mycomb = New OleDb.OleDbCommandBuilder(myda1)
                                myda1.Fill(newds.Tables("资料表"))
                                Dim mydview As New DataView  '大项
                                Dim mydview5 As New DataView  '小项
                                Dim mydview6 As New DataView  '小项值
                                mydview.Table = ds.Tables("资料表")
                                mydview5.Table = ds.Tables("资料表")
                                mydview6.Table = ds.Tables("资料表")
                                mydview.RowFilter = "属性='T'"
                                mydview.Sort = "ID asc"
                                mydview5.Sort = "ID asc"
                                mydview6.Sort = "ID asc"
                                Dim k As Short
                                For k = 0 To CShort(mydview.Count - 1)
                                    mydr1 = table1.NewRow()
                                    mydr1("属性") = "T"
                                    mydr1("字段宽度") = 0
                                    mydr1("排序位置") = mydview(k)("排序位置")
                                    mydr1("所属选项卡") = ""
                                    mydr1("列名") = ""
                                    mydr1("数值") = mydview(k)("数值")
                                    table1.Rows.Add(mydr1)
                                    mydview5.RowFilter = "属性='F'and 所属选项卡='" + mydview(k)("数值") + "'"
                                    Dim j As Short
                                    For j = 0 To CShort(mydview5.Count - 1)
                                        mydr2 = table1.NewRow()
                                        mydr2("属性") = "F"
                                        mydr2("字段宽度") = mydview5(j)("字段宽度")
                                        mydr2("排序位置") = mydview5(j)("排序位置")
                                        mydr2("所属选项卡") = mydview5(j)("所属选项卡")
                                        mydr2("列名") = mydview5(j)("数值")
                                        mydr2("数值") = ""
                                        mydview6.RowFilter = "属性='V'and 所属选项卡='" + mydview(k)("数值") + "'and 所属列='" + mydview5(j)("数值") + "'"
                                        Dim n As Short
                                        For n = 0 To CShort(mydview6.Count - 1)
                                            mydr2("数值") += mydview6(n)("数值") + "|"
                                        Next
                                        If CStr(mydr2("数值")).Length > 0 Then
                                            mydr2("数值") = CStr(mydr2("数值")).Remove(Len(CStr(mydr2("数值"))) - 1, 1)
                                        End If
                                        table1.Rows.Add(mydr2)
                                    Next

                                Next
                                Me.Validate()
                                newds.Tables("资料表").EndInit()
                                myda1.Update(newds.Tables("资料表"))
                            ' Control details are copied one to one. The new MC5, MC6, MT5 and MT6
                            ' fields get defaults, and 套打表数据 and 查询表数据 start empty until the 套打查询表
                            ' step fills them. TAB comes from 查询表位置 and 分组 from 关联表名称.
                            Case "模板明细表"
                                table1.TableName = "模板明细表"
                                newds.Tables.Add(table1)
                                myda1.SelectCommand = New OleDb.OleDbCommand("SELECT * FROM 模板明细表", mycon1)
                                mycomb = New OleDb.OleDbCommandBuilder(myda1)
                                myda1.Fill(newds.Tables("模板明细表"))
                                Dim k As Short
                                For k = 0 To CShort(ds.Tables("模板明细表").Rows.Count - 1)
                                    mydr1 = table1.NewRow()
                                    mydr1("票据种类") = ds.Tables("模板明细表").Rows(k)("票据种类")
                                    mydr1("票据模板名称") = ds.Tables("模板明细表").Rows(k)("票据模板名称")
                                    mydr1("控件名称") = ds.Tables("模板明细表").Rows(k)("控件名称")
                                    mydr1("M控件类型") = ds.Tables("模板明细表").Rows(k)("M控件类型")
                                    mydr1("M加锁") = ds.Tables("模板明细表").Rows(k)("M加锁")
                                    mydr1("M左边距") = ds.Tables("模板明细表").Rows(k)("M左边距")
                                    mydr1("M顶边距") = ds.Tables("模板明细表").Rows(k)("M顶边距")
                                    mydr1("M宽度") = ds.Tables("模板明细表").Rows(k)("M宽度")
                                    mydr1("M高度") = ds.Tables("模板明细表").Rows(k)("M高度")
                                    mydr1("M字体") = ds.Tables("模板明细表").Rows(k)("M字体")
                                    mydr1("M预置数据") = ds.Tables("模板明细表").Rows(k)("M预置数据")
                                    mydr1("MC1") = ds.Tables("模板明细表").Rows(k)("MC1")
                                    mydr1("MC2") = ds.Tables("模板明细表").Rows(k)("MC2")
                                    mydr1("MC3") = ds.Tables("模板明细表").Rows(k)("MC3")
                                    mydr1("MC4") = ds.Tables("模板明细表").Rows(k)("MC4")
                                    mydr1("MC5") = False
                                    mydr1("MC6") = False
                                    mydr1("MT1") = ds.Tables("模板明细表").Rows(k)("MT1")
                                    mydr1("MT2") = ds.Tables("模板明细表").Rows(k)("MT2")
                                    mydr1("MT3") = ds.Tables("模板明细表").Rows(k)("MT3")
                                    mydr1("MT4") = ds.Tables("模板明细表").Rows(k)("MT4")
                                    mydr1("MT5") = ""
                                    mydr1("MT6") = ""
                                    mydr1("p是否打印") = ds.Tables("模板明细表").Rows(k)("p是否打印")
                                    mydr1("p左边距") = ds.Tables("模板明细表").Rows(k)("p左边距")
                                    mydr1("p顶边距") = ds.Tables("模板明细表").Rows(k)("p顶边距")
                                    mydr1("p宽度") = ds.Tables("模板明细表").Rows(k)("p宽度")
                                    mydr1("p高度") = ds.Tables("模板明细表").Rows(k)("p高度")
                                    mydr1("p字符间隔") = ds.Tables("模板明细表").Rows(k)("p字符间隔")
                                    mydr1("p字体") = ds.Tables("模板明细表").Rows(k)("p字体")
                                    mydr1("p自动换行") = ds.Tables("模板明细表").Rows(k)("p自动换行")
                                    mydr1("p缩小字体填充") = ds.Tables("模板明细表").Rows(k)("p缩小字体填充")
                                    mydr1("关联表名称") = ds.Tables("模板明细表").Rows(k)("关联表名称")
                                    mydr1("关联表字段") = ds.Tables("模板明细表").Rows(k)("关联表字段")
                                    mydr1("套打表列宽") = ds.Tables("模板明细表").Rows(k)("套打表列宽")
                                    mydr1("查询表列宽") = ds.Tables("模板明细表").Rows(k)("查询表列宽")
                                    mydr1("套打表位置") = ds.Tables("模板明细表").Rows(k)("套打表位置")
                                    mydr1("查询表位置") = ds.Tables("模板明细表").Rows(k)("查询表位置")
                                    mydr1("套打表数据") = ""
                                    mydr1("查询表数据") = ""
                                    mydr1("TAB") = ds.Tables("模板明细表").Rows(k)("查询表位置")
                                    mydr1("默认分组") = True
                                    mydr1("分组") = ds.Tables("模板明细表").Rows(k)("关联表名称")
                                    '更改原数据转换关系
                                    Select Case ds.Tables("模板明细表").Rows(k)("M控件类型")
                                        Case "标签"
                                        Case "编辑框"
                                        Case "日期"
                                            If ds.Tables("模板明细表").Rows(k)("MT1") = "中文大写日期" Then
                                                mydr1("MT1") = "贰零零柒年零壹月零壹日"
                                            Else
                                                mydr1("MT1") = "2007年1月1日"
                                            End If
                                            mydr1("MT2") = "yyyy年MM月dd日"
                                            mydr1("MT3") = "__年__月__日"
                                            ' MT4 is |CInt((width − 32) / 3)|. A width of 92 gives
                                            ' 20, and a width of 20 gives |−4| = 4.
                                            mydr1("MT4") = Math.Abs(CInt((mydr1("M宽度") - 32) / 3))
                                        Case "金额明细"
                                            mydr1("MC5") = True
                                        Case "间隔框"
                                            ' An old MT1 of "0" marks an amount-spacing box. Any
                                            ' other value becomes a code box.
                                            If ds.Tables("模板明细表").Rows(k)("MT1") = "0" Then
                                                mydr1("MT1") = "金额间隔"
                                            Else
                                                mydr1("MT1") = "编码"
                                            End If
                                            mydr1("MT5") = "×"
                                            mydr1("MT6") = "16"
                                            mydr1("MC5") = True
                                        Case "检查框"
                                        Case "下拉框"
                                            ' An old MT1 of "1" marks a list bound to a data
                                            ' source. Any other value becomes preset data.
                                            If ds.Tables("模板明细表").Rows(k)("MT1") = "1" Then
                                                mydr1("MT1") = "关联数据源"
                                            Else
                                                mydr1("MT1") = "预置数据"
                                            End If
                                            mydr1("MT2") = "不排序"
                                            mydr1("MT3") = "居中"
                                            mydr1("MT4") = "靠左"
                                        Case "图片"
                                        Case "条形码"

                                        Case Else


                                    End Select
                                    table1.Rows.Add(mydr1)
                                Next
                                Me.Validate()
                                newds.Tables("模板明细表").EndInit()
                                myda1.Update(newds.Tables("模板明细表"))
                            Case "套打查询表"
                                '先更新查询表
                                table1.TableName = "查询表"
                                newds.Tables.Add(table1)
                                ' Reads from the old ledger. DISTINCT covers all four columns,
                                ' including 字段值, so one 模板明细ID can appear several times. Each copy
                                ' receives the same joined string and its update simply repeats.
                                myda1.SelectCommand = New OleDb.OleDbCommand("SELECT distinct 模板明细ID,字段值,票据模板名称,所属窗体 FROM 套打查询表 where 所属窗体='票据查询'", mycon10)
                                mycomb = New OleDb.OleDbCommandBuilder(myda1)
                                myda1.Fill(newds.Tables("查询表"))
                                Dim mydview3 As New DataView
                                Dim mydview4 As New DataView
                                mydview3.Table = ds.Tables("模板明细表")
                                mydview4.Table = ds.Tables("套打查询表")
                                Dim k As Short
                                For k = 0 To CShort(newds.Tables("查询表").Rows.Count - 1)
                                    ' All old values for the same detail and form are joined with
                                    ' "|" in ID order, and the trailing separator is trimmed.
                                    ' Values p and q become "p|q".
                                    mydview4.RowFilter = "模板明细ID='" & CStr(newds.Tables("查询表").Rows(k)("模板明细ID")) & "' and 所属窗体='票据查询'"
                                    mydview4.Sort = "ID asc"
                                    newds.Tables("查询表").Rows(k)("字段值") = ""
                                    Dim m As Short
                                    For m = 0 To CShort(mydview4.Count - 1)
                                        newds.Tables("查询表").Rows(k)("字段值") += mydview4(m)("字段值") + "|"
                                    Next
                                    If CStr(newds.Tables("查询表").Rows(k)("字段值")).Length > 0 Then
                                        newds.Tables("查询表").Rows(k)("字段值") = CStr(newds.Tables("查询表").Rows(k)("字段值")).Remove(Len(CStr(newds.Tables("查询表").Rows(k)("字段值"))) - 1, 1)
                                    End If
                                Next
                                ' Reopened because it was closed after the tables were cleared.
                                ' The updates go to the new ledger through mycon1.
                                mycom.Connection.Open()
                                Dim m1 As Short
                                For m1 = 0 To CShort(newds.Tables("查询表").Rows.Count - 1)
                                    ' Detail IDs differ between files, so the old detail row
                                    ' supplies the control name. The new row is then matched by
                                    ' template name and control name. No matching old detail makes
                                    ' mydview3(0) throw.
                                    mydview3.RowFilter = "模板明细ID='" & CStr(newds.Tables("查询表").Rows(m1)("模板明细ID")) & "'"
                                    mycom.CommandText = "update 模板明细表 set 查询表数据=? where 票据模板名称=? and 控件名称=?"
                                    mycom.Parameters.Clear()
                                    mycom.Parameters.AddWithValue("查询表数据", CStr(newds.Tables("查询表").Rows(m1)("字段值")))
                                    mycom.Parameters.AddWithValue("票据模板名称", CStr(newds.Tables("查询表").Rows(m1)("票据模板名称")))
                                    mycom.Parameters.AddWithValue("控件名称", mydview3(0)("控件名称"))
                                    mycom.ExecuteNonQuery()
                                Next
                                mycom.Connection.Close()
                                '再更新套打表
                                newds.Tables.Remove(table1)
                                table1.TableName = "套打表"
                                newds.Tables.Add(table1)
                                myda1.SelectCommand = New OleDb.OleDbCommand("SELECT distinct 模板明细ID,字段值,票据模板名称,所属窗体 FROM 套打查询表 where 所属窗体='批量套打'", mycon10)
                                mycomb = New OleDb.OleDbCommandBuilder(myda1)
                                myda1.Fill(newds.Tables("套打表"))
                                Dim ks As Short
                                For ks = 0 To CShort(newds.Tables("套打表").Rows.Count - 1)
                                    mydview4.RowFilter = "模板明细ID='" & CStr(newds.Tables("套打表").Rows(ks)("模板明细ID")) & "' and 所属窗体='批量套打'"
                                    mydview4.Sort = "ID asc"
                                    newds.Tables("套打表").Rows(ks)("字段值") = ""
                                    Dim m As Short
                                    For m = 0 To CShort(mydview4.Count - 1)
                                        newds.Tables("套打表").Rows(ks)("字段值") += mydview4(m)("字段值") + "|"
                                    Next
                                    If CStr(newds.Tables("套打表").Rows(ks)("字段值")).Length > 0 Then
                                        newds.Tables("套打表").Rows(ks)("字段值") = CStr(newds.Tables("套打表").Rows(ks)("字段值")).Remove(Len(CStr(newds.Tables("套打表").Rows(ks)("字段值"))) - 1, 1)
                                    End If
                                Next
                                mycom.Connection.Open()
                                Dim n As Short
                                For n = 0 To CShort(newds.Tables("套打表").Rows.Count - 1)
                                    mydview3.RowFilter = "模板明细ID='" & CStr(newds.Tables("套打表").Rows(n)("模板明细ID")) & "'"
                                    mycom.CommandText = "update 模板明细表 set 套打表数据=? where 票据模板名称=? and 控件名称=?"
                                    mycom.Parameters.Clear()
                                    mycom.Parameters.AddWithValue("套打表数据", CStr(newds.Tables("套打表").Rows(n)("字段值")))
                                    mycom.Parameters.AddWithValue("票据模板名称", CStr(newds.Tables("套打表").Rows(n)("票据模板名称")))
                                    mycom.Parameters.AddWithValue("控件名称", mydview3(0)("控件名称"))
                                    mycom.ExecuteNonQuery()

                                Next
                                mycom.Connection.Close()
                        End Select
                        ' Each of the eight tables adds 5 to the bar, whether or not its branch
                        ' did any work.
                        progress.ProgressBar1.Value = progress.ProgressBar1.Value + 5

                    Next
                    progress.Close()
                    MsgBox("升级成功！由于账套结构变化较大，可能存在部分控件升级不完整，请用户自行调整；如果背景图片不能正确显示，请重新定位背景图片路径；系统新增权限设置，请在用户管理中设置权限。", MsgBoxStyle.Information)
                End If
            End If
        Catch ex As Exception
            ' A ledger whose version could not be read leaves its table behind, so the next
            ' upgrade can add it again.
            If Me.DS1.Tables.Contains("账套信息表") Then Me.DS1.Tables.Remove("账套信息表")
            ' Any failure ends the upgrade at the step reached. Files already written stay as they
            ' are.
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 目录ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 目录ToolStripMenuItem.Click
        Try
            ' The help file is looked up in the current directory, not beside the executable.
            Dim stPath As String = _
    System.IO.Path.Combine(System.IO.Directory.GetCurrentDirectory, "帮助.chm")
            Help.ShowHelp(Me, stPath)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub Link2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Link2.LinkClicked
        Try
            ' Opens the template download page in the default browser. Errors are ignored.
            Process.Start("http://www.evbemex.com/Exampledown.asp")
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Connects to the network key server. The first line of 网络设置.txt, from index 2 on, is the
    ''' server, and 通讯端口号.txt's first line is the port. A return of 0 initialises the key and sets
    ''' Dogonline, and any other return clears it. Unreadable files or a non-numeric port throw
    ''' before Dogonline is touched.
    ''' </summary>
    Private Sub loadsoftkey()
        Try
            YtSoftKey = New SoftKey
            Dim sr As New StreamReader(Directory.GetCurrentDirectory() & "\网络锁服务程序\网络设置.txt")
            Dim strConList As String
            strConList = sr.ReadLine '读取一行 
            sr.Close()
            Dim sr1 As New StreamReader(Directory.GetCurrentDirectory() & "\网络锁服务程序\通讯端口号.txt")
            Dim strConList1 As String
            strConList1 = sr1.ReadLine '读取一行 
            sr1.Close()
            Dim i As Short = YtSoftKey.ServerConnect(strConList.Substring(2, Len(strConList) - 2), CShort(strConList1))
            If i = 0 Then
                YtSoftKey.Ini()
                Dogonline = True
            Else
                Dogonline = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub 网络设置ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 网络设置ToolStripMenuItem.Click
        Try
            Dim goo As New frmNet
            ' On OK the old server connection is dropped before loadsoftkey reads the settings
            ' again.
            If goo.ShowDialog() = Windows.Forms.DialogResult.OK Then
                YtSoftKey.ServerDisConnect()
                Call loadsoftkey()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub TxtFind_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtFind.Enter
        ' Turns full-width input off as the search box gets focus. The handle is read late-bound
        ' from sender.
        Call ChangeControlIme(sender.handle)
    End Sub
#End Region


End Class
