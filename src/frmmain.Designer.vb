<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmmain
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmmain))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.MyCompany = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MyToday = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MyUser = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panelfind = New System.Windows.Forms.Panel()
        Me.Link2 = New System.Windows.Forms.LinkLabel()
        Me.TxtFind = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnfind = New System.Windows.Forms.Button()
        Me.Myselitem = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Myflex = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.创建快捷方式ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.文件FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.新建账套ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.打开账套ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.升级旧账套ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.账套备份ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.账套恢复ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.账套整理ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.退出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.系统管理SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.用户管理ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.修改密码ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.打印校准ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.网络设置ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.帮助HToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.目录ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.公司主页ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.显示用户编号ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.激活加密狗ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.关于票据通ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panelfind.SuspendLayout()
        CType(Me.Myselitem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.Myflex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(792, 100)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.Panel2.Controls.Add(Me.StatusStrip1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 518)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(792, 22)
        Me.Panel2.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStrip1.BackgroundImage = CType(resources.GetObject("StatusStrip1.BackgroundImage"), System.Drawing.Image)
        Me.StatusStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MyCompany, Me.MyToday, Me.MyUser})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 0)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(792, 22)
        Me.StatusStrip1.TabIndex = 0
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'MyCompany
        '
        Me.MyCompany.AutoSize = False
        Me.MyCompany.AutoToolTip = True
        Me.MyCompany.BackColor = System.Drawing.SystemColors.Control
        Me.MyCompany.BorderStyle = System.Windows.Forms.Border3DStyle.Bump
        Me.MyCompany.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MyCompany.Name = "MyCompany"
        Me.MyCompany.Size = New System.Drawing.Size(500, 17)
        Me.MyCompany.Text = "版权所有：广州萨博软件科技有限公司 www.evbemex.com"
        Me.MyCompany.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MyToday
        '
        Me.MyToday.AutoSize = False
        Me.MyToday.AutoToolTip = True
        Me.MyToday.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.MyToday.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MyToday.Name = "MyToday"
        Me.MyToday.Size = New System.Drawing.Size(131, 17)
        '
        'MyUser
        '
        Me.MyUser.AutoSize = False
        Me.MyUser.AutoToolTip = True
        Me.MyUser.Name = "MyUser"
        Me.MyUser.Size = New System.Drawing.Size(131, 17)
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.BackgroundImage = CType(resources.GetObject("Panel3.BackgroundImage"), System.Drawing.Image)
        Me.Panel3.Controls.Add(Me.PictureBox1)
        Me.Panel3.Controls.Add(Me.Panelfind)
        Me.Panel3.Controls.Add(Me.Myselitem)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 124)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(173, 394)
        Me.Panel3.TabIndex = 2
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.PictureBox1.Location = New System.Drawing.Point(8, 206)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(157, 3)
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'Panelfind
        '
        Me.Panelfind.BackColor = System.Drawing.Color.Transparent
        Me.Panelfind.Controls.Add(Me.Link2)
        Me.Panelfind.Controls.Add(Me.TxtFind)
        Me.Panelfind.Controls.Add(Me.Label1)
        Me.Panelfind.Controls.Add(Me.btnfind)
        Me.Panelfind.Location = New System.Drawing.Point(3, 330)
        Me.Panelfind.Name = "Panelfind"
        Me.Panelfind.Size = New System.Drawing.Size(167, 57)
        Me.Panelfind.TabIndex = 4
        '
        'Link2
        '
        Me.Link2.AutoSize = True
        Me.Link2.LinkColor = System.Drawing.Color.White
        Me.Link2.Location = New System.Drawing.Point(37, 35)
        Me.Link2.Name = "Link2"
        Me.Link2.Size = New System.Drawing.Size(107, 12)
        Me.Link2.TabIndex = 3
        Me.Link2.TabStop = True
        Me.Link2.Text = "在线超过350例模板"
        Me.ToolTip1.SetToolTip(Me.Link2, "登录网站下载最新的模板")
        '
        'TxtFind
        '
        Me.TxtFind.Location = New System.Drawing.Point(39, 11)
        Me.TxtFind.Name = "TxtFind"
        Me.TxtFind.Size = New System.Drawing.Size(100, 21)
        Me.TxtFind.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label1.Location = New System.Drawing.Point(2, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "搜索："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnfind
        '
        Me.btnfind.BackgroundImage = CType(resources.GetObject("btnfind.BackgroundImage"), System.Drawing.Image)
        Me.btnfind.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnfind.Location = New System.Drawing.Point(141, 10)
        Me.btnfind.Name = "btnfind"
        Me.btnfind.Size = New System.Drawing.Size(22, 22)
        Me.btnfind.TabIndex = 2
        Me.btnfind.UseVisualStyleBackColor = True
        '
        'Myselitem
        '
        Me.Myselitem.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.Myselitem.AllowEditing = False
        Me.Myselitem.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.Myselitem.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.Myselitem.BackColor = System.Drawing.Color.Transparent
        Me.Myselitem.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.Myselitem.ColumnInfo = "1,0,0,0,0,135,Columns:"
        Me.Myselitem.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Myselitem.ExtendLastCol = True
        Me.Myselitem.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.Myselitem.Font = New System.Drawing.Font("宋体", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Myselitem.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Myselitem.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.Myselitem.Location = New System.Drawing.Point(6, 3)
        Me.Myselitem.Name = "Myselitem"
        Me.Myselitem.Rows.Count = 6
        Me.Myselitem.Rows.DefaultSize = 27
        Me.Myselitem.Rows.Fixed = 0
        Me.Myselitem.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.Myselitem.Size = New System.Drawing.Size(160, 300)
        Me.Myselitem.StyleInfo = resources.GetString("Myselitem.StyleInfo")
        Me.Myselitem.TabIndex = 3
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(173, 124)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(619, 394)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Myflex)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(611, 369)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "快捷方式"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Myflex
        '
        Me.Myflex.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.Myflex.AllowEditing = False
        Me.Myflex.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.Myflex.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.Myflex.BackColor = System.Drawing.Color.White
        Me.Myflex.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.Myflex.ColumnInfo = "4,0,0,100,600,0,Columns:"
        Me.Myflex.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Myflex.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Myflex.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Myflex.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.Solid
        Me.Myflex.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.Myflex.Location = New System.Drawing.Point(3, 3)
        Me.Myflex.Margin = New System.Windows.Forms.Padding(0)
        Me.Myflex.Name = "Myflex"
        Me.Myflex.Rows.Count = 2
        Me.Myflex.Rows.DefaultSize = 18
        Me.Myflex.Rows.Fixed = 0
        Me.Myflex.Rows.MaxSize = 600
        Me.Myflex.Rows.MinSize = 100
        Me.Myflex.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Myflex.Size = New System.Drawing.Size(605, 363)
        Me.Myflex.StyleInfo = resources.GetString("Myflex.StyleInfo")
        Me.Myflex.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Myflex, "单击右键可修改模板的快捷方式")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.创建快捷方式ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(161, 26)
        '
        '创建快捷方式ToolStripMenuItem
        '
        Me.创建快捷方式ToolStripMenuItem.Name = "创建快捷方式ToolStripMenuItem"
        Me.创建快捷方式ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.创建快捷方式ToolStripMenuItem.Text = "创建快捷方式(&S)"
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(611, 369)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "模板库"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.文件FToolStripMenuItem, Me.系统管理SToolStripMenuItem, Me.帮助HToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(792, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '文件FToolStripMenuItem
        '
        Me.文件FToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.新建账套ToolStripMenuItem, Me.打开账套ToolStripMenuItem, Me.ToolStripSeparator1, Me.升级旧账套ToolStripMenuItem1, Me.账套备份ToolStripMenuItem, Me.账套恢复ToolStripMenuItem, Me.账套整理ToolStripMenuItem, Me.ToolStripSeparator2, Me.退出ToolStripMenuItem})
        Me.文件FToolStripMenuItem.Name = "文件FToolStripMenuItem"
        Me.文件FToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.文件FToolStripMenuItem.Text = "文件(&F)"
        '
        '新建账套ToolStripMenuItem
        '
        Me.新建账套ToolStripMenuItem.Image = CType(resources.GetObject("新建账套ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.新建账套ToolStripMenuItem.Name = "新建账套ToolStripMenuItem"
        Me.新建账套ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.新建账套ToolStripMenuItem.Text = "新建账套"
        '
        '打开账套ToolStripMenuItem
        '
        Me.打开账套ToolStripMenuItem.Image = CType(resources.GetObject("打开账套ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.打开账套ToolStripMenuItem.Name = "打开账套ToolStripMenuItem"
        Me.打开账套ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.打开账套ToolStripMenuItem.Text = "打开账套"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(127, 6)
        '
        '升级旧账套ToolStripMenuItem1
        '
        Me.升级旧账套ToolStripMenuItem1.Image = CType(resources.GetObject("升级旧账套ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.升级旧账套ToolStripMenuItem1.Name = "升级旧账套ToolStripMenuItem1"
        Me.升级旧账套ToolStripMenuItem1.Size = New System.Drawing.Size(130, 22)
        Me.升级旧账套ToolStripMenuItem1.Text = "升级旧账套"
        '
        '账套备份ToolStripMenuItem
        '
        Me.账套备份ToolStripMenuItem.Image = CType(resources.GetObject("账套备份ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.账套备份ToolStripMenuItem.Name = "账套备份ToolStripMenuItem"
        Me.账套备份ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.账套备份ToolStripMenuItem.Text = "账套备份"
        '
        '账套恢复ToolStripMenuItem
        '
        Me.账套恢复ToolStripMenuItem.Image = CType(resources.GetObject("账套恢复ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.账套恢复ToolStripMenuItem.Name = "账套恢复ToolStripMenuItem"
        Me.账套恢复ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.账套恢复ToolStripMenuItem.Text = "账套恢复"
        '
        '账套整理ToolStripMenuItem
        '
        Me.账套整理ToolStripMenuItem.Image = CType(resources.GetObject("账套整理ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.账套整理ToolStripMenuItem.Name = "账套整理ToolStripMenuItem"
        Me.账套整理ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.账套整理ToolStripMenuItem.Text = "账套整理"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(127, 6)
        '
        '退出ToolStripMenuItem
        '
        Me.退出ToolStripMenuItem.Image = CType(resources.GetObject("退出ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.退出ToolStripMenuItem.Name = "退出ToolStripMenuItem"
        Me.退出ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.退出ToolStripMenuItem.Text = "退出"
        '
        '系统管理SToolStripMenuItem
        '
        Me.系统管理SToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.用户管理ToolStripMenuItem, Me.修改密码ToolStripMenuItem, Me.打印校准ToolStripMenuItem, Me.网络设置ToolStripMenuItem})
        Me.系统管理SToolStripMenuItem.Name = "系统管理SToolStripMenuItem"
        Me.系统管理SToolStripMenuItem.Size = New System.Drawing.Size(83, 20)
        Me.系统管理SToolStripMenuItem.Text = "系统管理(&S)"
        '
        '用户管理ToolStripMenuItem
        '
        Me.用户管理ToolStripMenuItem.Image = CType(resources.GetObject("用户管理ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.用户管理ToolStripMenuItem.Name = "用户管理ToolStripMenuItem"
        Me.用户管理ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.用户管理ToolStripMenuItem.Text = "用户管理"
        '
        '修改密码ToolStripMenuItem
        '
        Me.修改密码ToolStripMenuItem.Image = CType(resources.GetObject("修改密码ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.修改密码ToolStripMenuItem.Name = "修改密码ToolStripMenuItem"
        Me.修改密码ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.修改密码ToolStripMenuItem.Text = "修改密码"
        '
        '打印校准ToolStripMenuItem
        '
        Me.打印校准ToolStripMenuItem.Image = CType(resources.GetObject("打印校准ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.打印校准ToolStripMenuItem.Name = "打印校准ToolStripMenuItem"
        Me.打印校准ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.打印校准ToolStripMenuItem.Text = "打印校准"
        '
        '网络设置ToolStripMenuItem
        '
        Me.网络设置ToolStripMenuItem.Image = CType(resources.GetObject("网络设置ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.网络设置ToolStripMenuItem.Name = "网络设置ToolStripMenuItem"
        Me.网络设置ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.网络设置ToolStripMenuItem.Text = "网络设置"
        '
        '帮助HToolStripMenuItem
        '
        Me.帮助HToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.目录ToolStripMenuItem, Me.ToolStripSeparator3, Me.公司主页ToolStripMenuItem, Me.ToolStripSeparator4, Me.显示用户编号ToolStripMenuItem1, Me.激活加密狗ToolStripMenuItem1, Me.ToolStripSeparator6, Me.关于票据通ToolStripMenuItem})
        Me.帮助HToolStripMenuItem.Name = "帮助HToolStripMenuItem"
        Me.帮助HToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.帮助HToolStripMenuItem.Text = "帮助(&H)"
        '
        '目录ToolStripMenuItem
        '
        Me.目录ToolStripMenuItem.Image = CType(resources.GetObject("目录ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.目录ToolStripMenuItem.Name = "目录ToolStripMenuItem"
        Me.目录ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.目录ToolStripMenuItem.Text = "帮助"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(151, 6)
        '
        '公司主页ToolStripMenuItem
        '
        Me.公司主页ToolStripMenuItem.Image = CType(resources.GetObject("公司主页ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.公司主页ToolStripMenuItem.Name = "公司主页ToolStripMenuItem"
        Me.公司主页ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.公司主页ToolStripMenuItem.Text = "公司主页"
        Me.公司主页ToolStripMenuItem.ToolTipText = "http://www.evbemex.com"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(151, 6)
        '
        '显示用户编号ToolStripMenuItem1
        '
        Me.显示用户编号ToolStripMenuItem1.Image = CType(resources.GetObject("显示用户编号ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.显示用户编号ToolStripMenuItem1.Name = "显示用户编号ToolStripMenuItem1"
        Me.显示用户编号ToolStripMenuItem1.Size = New System.Drawing.Size(154, 22)
        Me.显示用户编号ToolStripMenuItem1.Text = "显示用户编号"
        Me.显示用户编号ToolStripMenuItem1.Visible = False
        '
        '激活加密狗ToolStripMenuItem1
        '
        Me.激活加密狗ToolStripMenuItem1.Image = CType(resources.GetObject("激活加密狗ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.激活加密狗ToolStripMenuItem1.Name = "激活加密狗ToolStripMenuItem1"
        Me.激活加密狗ToolStripMenuItem1.Size = New System.Drawing.Size(154, 22)
        Me.激活加密狗ToolStripMenuItem1.Text = "激活加密狗"
        Me.激活加密狗ToolStripMenuItem1.Visible = False
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(151, 6)
        Me.ToolStripSeparator6.Visible = False
        '
        '关于票据通ToolStripMenuItem
        '
        Me.关于票据通ToolStripMenuItem.Name = "关于票据通ToolStripMenuItem"
        Me.关于票据通ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.关于票据通ToolStripMenuItem.Text = "关于票据通2007"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'frmmain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 540)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmmain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmmain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panelfind.ResumeLayout(False)
        Me.Panelfind.PerformLayout()
        CType(Me.Myselitem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.Myflex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents TxtFind As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnfind As System.Windows.Forms.Button
    Friend WithEvents Myflex As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Myselitem As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Panelfind As System.Windows.Forms.Panel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 创建快捷方式ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 文件FToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新建账套ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 打开账套ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 账套备份ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 账套恢复ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 账套整理ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 退出ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 系统管理SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 用户管理ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 修改密码ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 打印校准ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 帮助HToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 目录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 公司主页ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 关于票据通ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MyCompany As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MyToday As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MyUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents 激活加密狗ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 显示用户编号ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 升级旧账套ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Link2 As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents 网络设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
