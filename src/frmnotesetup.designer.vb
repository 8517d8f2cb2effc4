Partial Class frmnotesetup
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmnotesetup))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnconproprety = New System.Windows.Forms.ToolStripButton
        Me.btndelcon = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnsave = New System.Windows.Forms.ToolStripButton
        Me.btncancel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.btnlock = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnLabel = New System.Windows.Forms.ToolStripButton
        Me.btnTextbox = New System.Windows.Forms.ToolStripButton
        Me.btnDate = New System.Windows.Forms.ToolStripButton
        Me.btnCombo = New System.Windows.Forms.ToolStripButton
        Me.btnMoney = New System.Windows.Forms.ToolStripButton
        Me.btnBarcode = New System.Windows.Forms.ToolStripButton
        Me.btnSpace = New System.Windows.Forms.ToolStripButton
        Me.btnCheck = New System.Windows.Forms.ToolStripButton
        Me.btnImage = New System.Windows.Forms.ToolStripButton
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.编辑ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.加锁ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.控件属性ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.删除控件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.撤消ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.复制ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.粘贴ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.TAB键顺序ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.公式编辑器ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.全部智能打印定位ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.智能打印定位ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.退出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.控件CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.标签ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.编辑框ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.日期ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.下拉框ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.金额明细ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.条形码ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.间隔框ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.检查框ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.图片ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.格式OToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.对齐AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.左对齐ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.居中对齐ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.右对齐ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.顶端对齐ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.中间对齐ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.底部对齐ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.使大小相同MToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.宽度ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.高度ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.两者ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.平均间距SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.水平ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.垂直ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Displaystatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.Controllocation = New System.Windows.Forms.ToolStripStatusLabel
        Me.Controlsize = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.加锁ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.保存ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.撤消ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.复制ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.粘贴ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.删除控件ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.控件属性ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnconproprety, Me.btndelcon, Me.ToolStripSeparator1, Me.btnsave, Me.btncancel, Me.ToolStripSeparator12, Me.btnlock, Me.ToolStripSeparator2, Me.btnLabel, Me.btnTextbox, Me.btnDate, Me.btnCombo, Me.btnMoney, Me.btnBarcode, Me.btnSpace, Me.btnCheck, Me.btnImage})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(792, 44)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnconproprety
        '
        Me.btnconproprety.AutoSize = False
        Me.btnconproprety.Enabled = False
        Me.btnconproprety.Image = CType(resources.GetObject("btnconproprety.Image"), System.Drawing.Image)
        Me.btnconproprety.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnconproprety.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnconproprety.Name = "btnconproprety"
        Me.btnconproprety.RightToLeftAutoMirrorImage = True
        Me.btnconproprety.Size = New System.Drawing.Size(53, 41)
        Me.btnconproprety.Text = "控件属性"
        Me.btnconproprety.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnconproprety.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'btndelcon
        '
        Me.btndelcon.AutoSize = False
        Me.btndelcon.Image = CType(resources.GetObject("btndelcon.Image"), System.Drawing.Image)
        Me.btndelcon.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btndelcon.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btndelcon.Name = "btndelcon"
        Me.btndelcon.RightToLeftAutoMirrorImage = True
        Me.btndelcon.Size = New System.Drawing.Size(53, 41)
        Me.btndelcon.Text = "删除控件"
        Me.btndelcon.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btndelcon.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        '
        'btnsave
        '
        Me.btnsave.AutoSize = False
        Me.btnsave.Image = CType(resources.GetObject("btnsave.Image"), System.Drawing.Image)
        Me.btnsave.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnsave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnsave.Name = "btnsave"
        Me.btnsave.RightToLeftAutoMirrorImage = True
        Me.btnsave.Size = New System.Drawing.Size(53, 41)
        Me.btnsave.Text = "保存"
        Me.btnsave.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnsave.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'btncancel
        '
        Me.btncancel.AutoSize = False
        Me.btncancel.Image = CType(resources.GetObject("btncancel.Image"), System.Drawing.Image)
        Me.btncancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btncancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btncancel.Name = "btncancel"
        Me.btncancel.RightToLeftAutoMirrorImage = True
        Me.btncancel.Size = New System.Drawing.Size(53, 41)
        Me.btncancel.Text = "撤消"
        Me.btncancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btncancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 44)
        '
        'btnlock
        '
        Me.btnlock.AutoSize = False
        Me.btnlock.Image = CType(resources.GetObject("btnlock.Image"), System.Drawing.Image)
        Me.btnlock.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnlock.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnlock.Name = "btnlock"
        Me.btnlock.RightToLeftAutoMirrorImage = True
        Me.btnlock.Size = New System.Drawing.Size(53, 41)
        Me.btnlock.Text = "加锁"
        Me.btnlock.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnlock.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 44)
        '
        'btnLabel
        '
        Me.btnLabel.AutoSize = False
        Me.btnLabel.Image = CType(resources.GetObject("btnLabel.Image"), System.Drawing.Image)
        Me.btnLabel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLabel.Name = "btnLabel"
        Me.btnLabel.Size = New System.Drawing.Size(53, 41)
        Me.btnLabel.Text = "标签"
        Me.btnLabel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnLabel.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        Me.btnLabel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnTextbox
        '
        Me.btnTextbox.AutoSize = False
        Me.btnTextbox.Image = CType(resources.GetObject("btnTextbox.Image"), System.Drawing.Image)
        Me.btnTextbox.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnTextbox.Name = "btnTextbox"
        Me.btnTextbox.Size = New System.Drawing.Size(53, 41)
        Me.btnTextbox.Text = "编辑框"
        Me.btnTextbox.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnDate
        '
        Me.btnDate.AutoSize = False
        Me.btnDate.Image = CType(resources.GetObject("btnDate.Image"), System.Drawing.Image)
        Me.btnDate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDate.Name = "btnDate"
        Me.btnDate.Size = New System.Drawing.Size(53, 41)
        Me.btnDate.Text = "日期"
        Me.btnDate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnCombo
        '
        Me.btnCombo.AutoSize = False
        Me.btnCombo.Image = CType(resources.GetObject("btnCombo.Image"), System.Drawing.Image)
        Me.btnCombo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCombo.Name = "btnCombo"
        Me.btnCombo.Size = New System.Drawing.Size(53, 41)
        Me.btnCombo.Text = "下拉框"
        Me.btnCombo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnMoney
        '
        Me.btnMoney.AutoSize = False
        Me.btnMoney.Image = CType(resources.GetObject("btnMoney.Image"), System.Drawing.Image)
        Me.btnMoney.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnMoney.Name = "btnMoney"
        Me.btnMoney.Size = New System.Drawing.Size(53, 41)
        Me.btnMoney.Text = "金额明细"
        Me.btnMoney.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnBarcode
        '
        Me.btnBarcode.AutoSize = False
        Me.btnBarcode.Image = CType(resources.GetObject("btnBarcode.Image"), System.Drawing.Image)
        Me.btnBarcode.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBarcode.Name = "btnBarcode"
        Me.btnBarcode.Size = New System.Drawing.Size(53, 41)
        Me.btnBarcode.Text = "条形码"
        Me.btnBarcode.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnSpace
        '
        Me.btnSpace.AutoSize = False
        Me.btnSpace.Image = CType(resources.GetObject("btnSpace.Image"), System.Drawing.Image)
        Me.btnSpace.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSpace.Name = "btnSpace"
        Me.btnSpace.Size = New System.Drawing.Size(53, 41)
        Me.btnSpace.Text = "间隔框"
        Me.btnSpace.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnCheck
        '
        Me.btnCheck.AutoSize = False
        Me.btnCheck.Image = CType(resources.GetObject("btnCheck.Image"), System.Drawing.Image)
        Me.btnCheck.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCheck.Name = "btnCheck"
        Me.btnCheck.Size = New System.Drawing.Size(53, 41)
        Me.btnCheck.Text = "检查框"
        Me.btnCheck.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnImage
        '
        Me.btnImage.AutoSize = False
        Me.btnImage.Image = CType(resources.GetObject("btnImage.Image"), System.Drawing.Image)
        Me.btnImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImage.Name = "btnImage"
        Me.btnImage.Size = New System.Drawing.Size(53, 41)
        Me.btnImage.Text = "图片"
        Me.btnImage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.编辑ToolStripMenuItem, Me.控件CToolStripMenuItem, Me.格式OToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(792, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '编辑ToolStripMenuItem
        '
        Me.编辑ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.加锁ToolStripMenuItem, Me.ToolStripSeparator7, Me.控件属性ToolStripMenuItem, Me.删除控件ToolStripMenuItem, Me.ToolStripSeparator8, Me.保存ToolStripMenuItem, Me.撤消ToolStripMenuItem, Me.ToolStripSeparator9, Me.复制ToolStripMenuItem, Me.粘贴ToolStripMenuItem, Me.ToolStripSeparator10, Me.TAB键顺序ToolStripMenuItem, Me.公式编辑器ToolStripMenuItem, Me.ToolStripSeparator13, Me.全部智能打印定位ToolStripMenuItem, Me.智能打印定位ToolStripMenuItem1, Me.ToolStripSeparator11, Me.退出ToolStripMenuItem})
        Me.编辑ToolStripMenuItem.Name = "编辑ToolStripMenuItem"
        Me.编辑ToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.编辑ToolStripMenuItem.Text = "编辑(&E)"
        '
        '加锁ToolStripMenuItem
        '
        Me.加锁ToolStripMenuItem.Image = CType(resources.GetObject("加锁ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.加锁ToolStripMenuItem.Name = "加锁ToolStripMenuItem"
        Me.加锁ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.加锁ToolStripMenuItem.Text = "加锁"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(163, 6)
        '
        '控件属性ToolStripMenuItem
        '
        Me.控件属性ToolStripMenuItem.Enabled = False
        Me.控件属性ToolStripMenuItem.Image = CType(resources.GetObject("控件属性ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.控件属性ToolStripMenuItem.Name = "控件属性ToolStripMenuItem"
        Me.控件属性ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.控件属性ToolStripMenuItem.Text = "控件属性"
        '
        '删除控件ToolStripMenuItem
        '
        Me.删除控件ToolStripMenuItem.Image = CType(resources.GetObject("删除控件ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.删除控件ToolStripMenuItem.Name = "删除控件ToolStripMenuItem"
        Me.删除控件ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.删除控件ToolStripMenuItem.Text = "删除控件"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(163, 6)
        '
        '保存ToolStripMenuItem
        '
        Me.保存ToolStripMenuItem.Image = CType(resources.GetObject("保存ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.保存ToolStripMenuItem.Name = "保存ToolStripMenuItem"
        Me.保存ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.保存ToolStripMenuItem.Text = "保存"
        '
        '撤消ToolStripMenuItem
        '
        Me.撤消ToolStripMenuItem.Image = CType(resources.GetObject("撤消ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.撤消ToolStripMenuItem.Name = "撤消ToolStripMenuItem"
        Me.撤消ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.撤消ToolStripMenuItem.Text = "撤消"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(163, 6)
        '
        '复制ToolStripMenuItem
        '
        Me.复制ToolStripMenuItem.Image = CType(resources.GetObject("复制ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.复制ToolStripMenuItem.Name = "复制ToolStripMenuItem"
        Me.复制ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.复制ToolStripMenuItem.Text = "复制"
        '
        '粘贴ToolStripMenuItem
        '
        Me.粘贴ToolStripMenuItem.Enabled = False
        Me.粘贴ToolStripMenuItem.Image = CType(resources.GetObject("粘贴ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.粘贴ToolStripMenuItem.Name = "粘贴ToolStripMenuItem"
        Me.粘贴ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.粘贴ToolStripMenuItem.Text = "粘贴"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(163, 6)
        '
        'TAB键顺序ToolStripMenuItem
        '
        Me.TAB键顺序ToolStripMenuItem.Image = CType(resources.GetObject("TAB键顺序ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TAB键顺序ToolStripMenuItem.Name = "TAB键顺序ToolStripMenuItem"
        Me.TAB键顺序ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.TAB键顺序ToolStripMenuItem.Text = "TAB键顺序"
        '
        '公式编辑器ToolStripMenuItem
        '
        Me.公式编辑器ToolStripMenuItem.Image = CType(resources.GetObject("公式编辑器ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.公式编辑器ToolStripMenuItem.Name = "公式编辑器ToolStripMenuItem"
        Me.公式编辑器ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.公式编辑器ToolStripMenuItem.Text = "公式编辑器"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(163, 6)
        '
        '全部智能打印定位ToolStripMenuItem
        '
        Me.全部智能打印定位ToolStripMenuItem.Image = CType(resources.GetObject("全部智能打印定位ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.全部智能打印定位ToolStripMenuItem.Name = "全部智能打印定位ToolStripMenuItem"
        Me.全部智能打印定位ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.全部智能打印定位ToolStripMenuItem.Text = "全部智能打印定位"
        '
        '智能打印定位ToolStripMenuItem1
        '
        Me.智能打印定位ToolStripMenuItem1.Image = CType(resources.GetObject("智能打印定位ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.智能打印定位ToolStripMenuItem1.Name = "智能打印定位ToolStripMenuItem1"
        Me.智能打印定位ToolStripMenuItem1.Size = New System.Drawing.Size(166, 22)
        Me.智能打印定位ToolStripMenuItem1.Text = "智能打印定位"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(163, 6)
        '
        '退出ToolStripMenuItem
        '
        Me.退出ToolStripMenuItem.Image = CType(resources.GetObject("退出ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.退出ToolStripMenuItem.Name = "退出ToolStripMenuItem"
        Me.退出ToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.退出ToolStripMenuItem.Text = "退出"
        '
        '控件CToolStripMenuItem
        '
        Me.控件CToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.标签ToolStripMenuItem, Me.编辑框ToolStripMenuItem, Me.日期ToolStripMenuItem, Me.下拉框ToolStripMenuItem, Me.金额明细ToolStripMenuItem, Me.条形码ToolStripMenuItem, Me.间隔框ToolStripMenuItem, Me.检查框ToolStripMenuItem, Me.图片ToolStripMenuItem})
        Me.控件CToolStripMenuItem.Name = "控件CToolStripMenuItem"
        Me.控件CToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.控件CToolStripMenuItem.Text = "控件(&C)"
        '
        '标签ToolStripMenuItem
        '
        Me.标签ToolStripMenuItem.Image = CType(resources.GetObject("标签ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.标签ToolStripMenuItem.Name = "标签ToolStripMenuItem"
        Me.标签ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.标签ToolStripMenuItem.Text = "标签"
        '
        '编辑框ToolStripMenuItem
        '
        Me.编辑框ToolStripMenuItem.Image = CType(resources.GetObject("编辑框ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.编辑框ToolStripMenuItem.Name = "编辑框ToolStripMenuItem"
        Me.编辑框ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.编辑框ToolStripMenuItem.Text = "编辑框"
        '
        '日期ToolStripMenuItem
        '
        Me.日期ToolStripMenuItem.Image = CType(resources.GetObject("日期ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.日期ToolStripMenuItem.Name = "日期ToolStripMenuItem"
        Me.日期ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.日期ToolStripMenuItem.Text = "日期"
        '
        '下拉框ToolStripMenuItem
        '
        Me.下拉框ToolStripMenuItem.Image = CType(resources.GetObject("下拉框ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.下拉框ToolStripMenuItem.Name = "下拉框ToolStripMenuItem"
        Me.下拉框ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.下拉框ToolStripMenuItem.Text = "下拉框"
        '
        '金额明细ToolStripMenuItem
        '
        Me.金额明细ToolStripMenuItem.Image = CType(resources.GetObject("金额明细ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.金额明细ToolStripMenuItem.Name = "金额明细ToolStripMenuItem"
        Me.金额明细ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.金额明细ToolStripMenuItem.Text = "金额明细"
        '
        '条形码ToolStripMenuItem
        '
        Me.条形码ToolStripMenuItem.Image = CType(resources.GetObject("条形码ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.条形码ToolStripMenuItem.Name = "条形码ToolStripMenuItem"
        Me.条形码ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.条形码ToolStripMenuItem.Text = "条形码"
        '
        '间隔框ToolStripMenuItem
        '
        Me.间隔框ToolStripMenuItem.Image = CType(resources.GetObject("间隔框ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.间隔框ToolStripMenuItem.Name = "间隔框ToolStripMenuItem"
        Me.间隔框ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.间隔框ToolStripMenuItem.Text = "间隔框"
        '
        '检查框ToolStripMenuItem
        '
        Me.检查框ToolStripMenuItem.Image = CType(resources.GetObject("检查框ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.检查框ToolStripMenuItem.Name = "检查框ToolStripMenuItem"
        Me.检查框ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.检查框ToolStripMenuItem.Text = "检查框"
        '
        '图片ToolStripMenuItem
        '
        Me.图片ToolStripMenuItem.Image = CType(resources.GetObject("图片ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.图片ToolStripMenuItem.Name = "图片ToolStripMenuItem"
        Me.图片ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.图片ToolStripMenuItem.Text = "图片"
        '
        '格式OToolStripMenuItem
        '
        Me.格式OToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.对齐AToolStripMenuItem, Me.使大小相同MToolStripMenuItem, Me.平均间距SToolStripMenuItem})
        Me.格式OToolStripMenuItem.Enabled = False
        Me.格式OToolStripMenuItem.Name = "格式OToolStripMenuItem"
        Me.格式OToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.格式OToolStripMenuItem.Text = "格式(&O)"
        '
        '对齐AToolStripMenuItem
        '
        Me.对齐AToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.左对齐ToolStripMenuItem, Me.居中对齐ToolStripMenuItem, Me.右对齐ToolStripMenuItem, Me.ToolStripSeparator6, Me.顶端对齐ToolStripMenuItem, Me.中间对齐ToolStripMenuItem, Me.底部对齐ToolStripMenuItem})
        Me.对齐AToolStripMenuItem.Name = "对齐AToolStripMenuItem"
        Me.对齐AToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.对齐AToolStripMenuItem.Text = "对齐(&A)"
        '
        '左对齐ToolStripMenuItem
        '
        Me.左对齐ToolStripMenuItem.Image = CType(resources.GetObject("左对齐ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.左对齐ToolStripMenuItem.Name = "左对齐ToolStripMenuItem"
        Me.左对齐ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.左对齐ToolStripMenuItem.Text = "左对齐(&L)"
        '
        '居中对齐ToolStripMenuItem
        '
        Me.居中对齐ToolStripMenuItem.Image = CType(resources.GetObject("居中对齐ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.居中对齐ToolStripMenuItem.Name = "居中对齐ToolStripMenuItem"
        Me.居中对齐ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.居中对齐ToolStripMenuItem.Text = "居中对齐(&C)"
        '
        '右对齐ToolStripMenuItem
        '
        Me.右对齐ToolStripMenuItem.Image = CType(resources.GetObject("右对齐ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.右对齐ToolStripMenuItem.Name = "右对齐ToolStripMenuItem"
        Me.右对齐ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.右对齐ToolStripMenuItem.Text = "右对齐(&R)"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(133, 6)
        '
        '顶端对齐ToolStripMenuItem
        '
        Me.顶端对齐ToolStripMenuItem.Image = CType(resources.GetObject("顶端对齐ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.顶端对齐ToolStripMenuItem.Name = "顶端对齐ToolStripMenuItem"
        Me.顶端对齐ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.顶端对齐ToolStripMenuItem.Text = "顶端对齐(&S)"
        '
        '中间对齐ToolStripMenuItem
        '
        Me.中间对齐ToolStripMenuItem.Image = CType(resources.GetObject("中间对齐ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.中间对齐ToolStripMenuItem.Name = "中间对齐ToolStripMenuItem"
        Me.中间对齐ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.中间对齐ToolStripMenuItem.Text = "中间对齐(&M)"
        '
        '底部对齐ToolStripMenuItem
        '
        Me.底部对齐ToolStripMenuItem.Image = CType(resources.GetObject("底部对齐ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.底部对齐ToolStripMenuItem.Name = "底部对齐ToolStripMenuItem"
        Me.底部对齐ToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.底部对齐ToolStripMenuItem.Text = "底部对齐(&B)"
        '
        '使大小相同MToolStripMenuItem
        '
        Me.使大小相同MToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.宽度ToolStripMenuItem, Me.高度ToolStripMenuItem, Me.两者ToolStripMenuItem})
        Me.使大小相同MToolStripMenuItem.Name = "使大小相同MToolStripMenuItem"
        Me.使大小相同MToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.使大小相同MToolStripMenuItem.Text = "使大小相同(&M)"
        '
        '宽度ToolStripMenuItem
        '
        Me.宽度ToolStripMenuItem.Image = CType(resources.GetObject("宽度ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.宽度ToolStripMenuItem.Name = "宽度ToolStripMenuItem"
        Me.宽度ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.宽度ToolStripMenuItem.Text = "宽度(&W)"
        '
        '高度ToolStripMenuItem
        '
        Me.高度ToolStripMenuItem.Image = CType(resources.GetObject("高度ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.高度ToolStripMenuItem.Name = "高度ToolStripMenuItem"
        Me.高度ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.高度ToolStripMenuItem.Text = "高度(&H)"
        '
        '两者ToolStripMenuItem
        '
        Me.两者ToolStripMenuItem.Image = CType(resources.GetObject("两者ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.两者ToolStripMenuItem.Name = "两者ToolStripMenuItem"
        Me.两者ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.两者ToolStripMenuItem.Text = "两者(&B)"
        '
        '平均间距SToolStripMenuItem
        '
        Me.平均间距SToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.水平ToolStripMenuItem, Me.垂直ToolStripMenuItem})
        Me.平均间距SToolStripMenuItem.Name = "平均间距SToolStripMenuItem"
        Me.平均间距SToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.平均间距SToolStripMenuItem.Text = "平均间距(&S)"
        '
        '水平ToolStripMenuItem
        '
        Me.水平ToolStripMenuItem.Image = CType(resources.GetObject("水平ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.水平ToolStripMenuItem.Name = "水平ToolStripMenuItem"
        Me.水平ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.水平ToolStripMenuItem.Text = "水平(&H)"
        '
        '垂直ToolStripMenuItem
        '
        Me.垂直ToolStripMenuItem.Image = CType(resources.GetObject("垂直ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.垂直ToolStripMenuItem.Name = "垂直ToolStripMenuItem"
        Me.垂直ToolStripMenuItem.Size = New System.Drawing.Size(112, 22)
        Me.垂直ToolStripMenuItem.Text = "垂直(&V)"
        '
        'Displaystatus
        '
        Me.Displaystatus.AutoSize = False
        Me.Displaystatus.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me.Displaystatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Displaystatus.Name = "Displaystatus"
        Me.Displaystatus.Size = New System.Drawing.Size(500, 17)
        Me.Displaystatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Displaystatus.ToolTipText = "按住Ctrl键可选择多个控件"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStrip1.BackgroundImage = CType(resources.GetObject("StatusStrip1.BackgroundImage"), System.Drawing.Image)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Displaystatus, Me.Controllocation, Me.Controlsize})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 512)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.ShowItemToolTips = True
        Me.StatusStrip1.Size = New System.Drawing.Size(792, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Controllocation
        '
        Me.Controllocation.AutoSize = False
        Me.Controllocation.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.Controllocation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Controllocation.Name = "Controllocation"
        Me.Controllocation.Size = New System.Drawing.Size(120, 17)
        '
        'Controlsize
        '
        Me.Controlsize.AutoSize = False
        Me.Controlsize.Name = "Controlsize"
        Me.Controlsize.Size = New System.Drawing.Size(120, 17)
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.加锁ToolStripMenuItem1, Me.ToolStripSeparator3, Me.保存ToolStripMenuItem1, Me.撤消ToolStripMenuItem1, Me.ToolStripSeparator5, Me.复制ToolStripMenuItem1, Me.粘贴ToolStripMenuItem1, Me.ToolStripSeparator4, Me.删除控件ToolStripMenuItem1, Me.控件属性ToolStripMenuItem1})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(119, 176)
        '
        '加锁ToolStripMenuItem1
        '
        Me.加锁ToolStripMenuItem1.Image = CType(resources.GetObject("加锁ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.加锁ToolStripMenuItem1.Name = "加锁ToolStripMenuItem1"
        Me.加锁ToolStripMenuItem1.Size = New System.Drawing.Size(118, 22)
        Me.加锁ToolStripMenuItem1.Text = "加锁"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(115, 6)
        '
        '保存ToolStripMenuItem1
        '
        Me.保存ToolStripMenuItem1.Image = CType(resources.GetObject("保存ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.保存ToolStripMenuItem1.Name = "保存ToolStripMenuItem1"
        Me.保存ToolStripMenuItem1.Size = New System.Drawing.Size(118, 22)
        Me.保存ToolStripMenuItem1.Text = "保存"
        '
        '撤消ToolStripMenuItem1
        '
        Me.撤消ToolStripMenuItem1.Image = CType(resources.GetObject("撤消ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.撤消ToolStripMenuItem1.Name = "撤消ToolStripMenuItem1"
        Me.撤消ToolStripMenuItem1.Size = New System.Drawing.Size(118, 22)
        Me.撤消ToolStripMenuItem1.Text = "撤消"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(115, 6)
        '
        '复制ToolStripMenuItem1
        '
        Me.复制ToolStripMenuItem1.Image = CType(resources.GetObject("复制ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.复制ToolStripMenuItem1.Name = "复制ToolStripMenuItem1"
        Me.复制ToolStripMenuItem1.Size = New System.Drawing.Size(118, 22)
        Me.复制ToolStripMenuItem1.Text = "复制"
        '
        '粘贴ToolStripMenuItem1
        '
        Me.粘贴ToolStripMenuItem1.Enabled = False
        Me.粘贴ToolStripMenuItem1.Image = CType(resources.GetObject("粘贴ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.粘贴ToolStripMenuItem1.Name = "粘贴ToolStripMenuItem1"
        Me.粘贴ToolStripMenuItem1.Size = New System.Drawing.Size(118, 22)
        Me.粘贴ToolStripMenuItem1.Text = "粘贴"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(115, 6)
        '
        '删除控件ToolStripMenuItem1
        '
        Me.删除控件ToolStripMenuItem1.Image = CType(resources.GetObject("删除控件ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.删除控件ToolStripMenuItem1.Name = "删除控件ToolStripMenuItem1"
        Me.删除控件ToolStripMenuItem1.Size = New System.Drawing.Size(118, 22)
        Me.删除控件ToolStripMenuItem1.Text = "删除控件"
        '
        '控件属性ToolStripMenuItem1
        '
        Me.控件属性ToolStripMenuItem1.Enabled = False
        Me.控件属性ToolStripMenuItem1.Image = CType(resources.GetObject("控件属性ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.控件属性ToolStripMenuItem1.Name = "控件属性ToolStripMenuItem1"
        Me.控件属性ToolStripMenuItem1.Size = New System.Drawing.Size(118, 22)
        Me.控件属性ToolStripMenuItem1.Text = "控件属性"
        '
        'frmnotesetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(792, 534)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmnotesetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "建行支票（粤）"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
