Partial Class frmintegrate
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmintegrate))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnrun = New System.Windows.Forms.ToolStripButton()
        Me.btnalone = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnpreview = New System.Windows.Forms.ToolStripButton()
        Me.btnprint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnaddrow = New System.Windows.Forms.ToolStripButton()
        Me.btndelrow = New System.Windows.Forms.ToolStripButton()
        Me.btnsave = New System.Windows.Forms.ToolStripButton()
        Me.btncancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnsaveexcel = New System.Windows.Forms.ToolStripButton()
        Me.btnloadexcel = New System.Windows.Forms.ToolStripButton()
        Me.btnsql = New System.Windows.Forms.ToolStripButton()
        Me.btncolstyle = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.文件FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.连续套打ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.单页套打ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.页面设置ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.打印预览ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.打印ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.退出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.数据ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.导入数据ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.导出数据ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.新增行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除行ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除全部行ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.取消ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.操作CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.过滤ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.列属性ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.数据转入查询表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.数据转入套打表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.替换数据ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.数值相同ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.号码递增ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.汇总计算ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.计算器ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.多票联查ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.设置联查方案ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.Mymessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.C1FlexGrid1 = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1XLBook1 = New C1.C1Excel.C1XLBook()
        Me.AxScriptControl1 = New AxMSScriptControl.AxScriptControl()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxScriptControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnrun, Me.btnalone, Me.ToolStripSeparator1, Me.btnpreview, Me.btnprint, Me.ToolStripSeparator2, Me.btnaddrow, Me.btndelrow, Me.btnsave, Me.btncancel, Me.ToolStripSeparator4, Me.btnsaveexcel, Me.btnloadexcel, Me.btnsql, Me.btncolstyle})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(792, 44)
        Me.ToolStrip1.TabIndex = 1
        '
        'btnrun
        '
        Me.btnrun.AutoSize = False
        Me.btnrun.Image = CType(resources.GetObject("btnrun.Image"), System.Drawing.Image)
        Me.btnrun.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnrun.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnrun.Name = "btnrun"
        Me.btnrun.RightToLeftAutoMirrorImage = True
        Me.btnrun.Size = New System.Drawing.Size(60, 41)
        Me.btnrun.Text = "连续套打"
        Me.btnrun.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnrun.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnrun.Visible = False
        '
        'btnalone
        '
        Me.btnalone.AutoSize = False
        Me.btnalone.Image = CType(resources.GetObject("btnalone.Image"), System.Drawing.Image)
        Me.btnalone.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnalone.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnalone.Name = "btnalone"
        Me.btnalone.RightToLeftAutoMirrorImage = True
        Me.btnalone.Size = New System.Drawing.Size(60, 41)
        Me.btnalone.Text = "单页套打"
        Me.btnalone.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnalone.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnalone.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        Me.ToolStripSeparator1.Visible = False
        '
        'btnpreview
        '
        Me.btnpreview.AutoSize = False
        Me.btnpreview.Image = CType(resources.GetObject("btnpreview.Image"), System.Drawing.Image)
        Me.btnpreview.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnpreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnpreview.Name = "btnpreview"
        Me.btnpreview.RightToLeftAutoMirrorImage = True
        Me.btnpreview.Size = New System.Drawing.Size(60, 41)
        Me.btnpreview.Text = "打印预览"
        Me.btnpreview.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnpreview.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'btnprint
        '
        Me.btnprint.AutoSize = False
        Me.btnprint.Image = CType(resources.GetObject("btnprint.Image"), System.Drawing.Image)
        Me.btnprint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnprint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnprint.Name = "btnprint"
        Me.btnprint.RightToLeftAutoMirrorImage = True
        Me.btnprint.Size = New System.Drawing.Size(60, 41)
        Me.btnprint.Text = "打印"
        Me.btnprint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnprint.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 44)
        '
        'btnaddrow
        '
        Me.btnaddrow.AutoSize = False
        Me.btnaddrow.Image = CType(resources.GetObject("btnaddrow.Image"), System.Drawing.Image)
        Me.btnaddrow.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnaddrow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnaddrow.Name = "btnaddrow"
        Me.btnaddrow.RightToLeftAutoMirrorImage = True
        Me.btnaddrow.Size = New System.Drawing.Size(60, 41)
        Me.btnaddrow.Text = "新增行"
        Me.btnaddrow.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnaddrow.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnaddrow.Visible = False
        '
        'btndelrow
        '
        Me.btndelrow.AutoSize = False
        Me.btndelrow.Image = CType(resources.GetObject("btndelrow.Image"), System.Drawing.Image)
        Me.btndelrow.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btndelrow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btndelrow.Name = "btndelrow"
        Me.btndelrow.RightToLeftAutoMirrorImage = True
        Me.btndelrow.Size = New System.Drawing.Size(60, 41)
        Me.btndelrow.Text = "删除行"
        Me.btndelrow.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btndelrow.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'btnsave
        '
        Me.btnsave.AutoSize = False
        Me.btnsave.Image = CType(resources.GetObject("btnsave.Image"), System.Drawing.Image)
        Me.btnsave.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnsave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnsave.Name = "btnsave"
        Me.btnsave.RightToLeftAutoMirrorImage = True
        Me.btnsave.Size = New System.Drawing.Size(60, 41)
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
        Me.btncancel.Size = New System.Drawing.Size(60, 41)
        Me.btncancel.Text = "取消"
        Me.btncancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btncancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 44)
        '
        'btnsaveexcel
        '
        Me.btnsaveexcel.AutoSize = False
        Me.btnsaveexcel.Image = CType(resources.GetObject("btnsaveexcel.Image"), System.Drawing.Image)
        Me.btnsaveexcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnsaveexcel.Name = "btnsaveexcel"
        Me.btnsaveexcel.Size = New System.Drawing.Size(60, 41)
        Me.btnsaveexcel.Text = "导入数据"
        Me.btnsaveexcel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnloadexcel
        '
        Me.btnloadexcel.AutoSize = False
        Me.btnloadexcel.Image = CType(resources.GetObject("btnloadexcel.Image"), System.Drawing.Image)
        Me.btnloadexcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnloadexcel.Name = "btnloadexcel"
        Me.btnloadexcel.Size = New System.Drawing.Size(60, 41)
        Me.btnloadexcel.Text = "导出数据"
        Me.btnloadexcel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnsql
        '
        Me.btnsql.AutoSize = False
        Me.btnsql.Image = CType(resources.GetObject("btnsql.Image"), System.Drawing.Image)
        Me.btnsql.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnsql.Name = "btnsql"
        Me.btnsql.Size = New System.Drawing.Size(60, 41)
        Me.btnsql.Text = "过滤"
        Me.btnsql.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btncolstyle
        '
        Me.btncolstyle.AutoSize = False
        Me.btncolstyle.Image = CType(resources.GetObject("btncolstyle.Image"), System.Drawing.Image)
        Me.btncolstyle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btncolstyle.Name = "btncolstyle"
        Me.btncolstyle.Size = New System.Drawing.Size(60, 41)
        Me.btncolstyle.Text = "列属性"
        Me.btncolstyle.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.文件FToolStripMenuItem, Me.数据ToolStripMenuItem, Me.操作CToolStripMenuItem, Me.多票联查ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(792, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '文件FToolStripMenuItem
        '
        Me.文件FToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.连续套打ToolStripMenuItem, Me.单页套打ToolStripMenuItem, Me.ToolStripSeparator7, Me.页面设置ToolStripMenuItem, Me.打印预览ToolStripMenuItem, Me.打印ToolStripMenuItem, Me.ToolStripSeparator6, Me.退出ToolStripMenuItem})
        Me.文件FToolStripMenuItem.Name = "文件FToolStripMenuItem"
        Me.文件FToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.文件FToolStripMenuItem.Text = "文件(&F)"
        '
        '连续套打ToolStripMenuItem
        '
        Me.连续套打ToolStripMenuItem.Image = CType(resources.GetObject("连续套打ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.连续套打ToolStripMenuItem.Name = "连续套打ToolStripMenuItem"
        Me.连续套打ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.连续套打ToolStripMenuItem.Text = "连续套打"
        Me.连续套打ToolStripMenuItem.Visible = False
        '
        '单页套打ToolStripMenuItem
        '
        Me.单页套打ToolStripMenuItem.Image = CType(resources.GetObject("单页套打ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.单页套打ToolStripMenuItem.Name = "单页套打ToolStripMenuItem"
        Me.单页套打ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.单页套打ToolStripMenuItem.Text = "单页套打"
        Me.单页套打ToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(115, 6)
        '
        '页面设置ToolStripMenuItem
        '
        Me.页面设置ToolStripMenuItem.Image = CType(resources.GetObject("页面设置ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.页面设置ToolStripMenuItem.Name = "页面设置ToolStripMenuItem"
        Me.页面设置ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.页面设置ToolStripMenuItem.Text = "页面设置"
        '
        '打印预览ToolStripMenuItem
        '
        Me.打印预览ToolStripMenuItem.Image = CType(resources.GetObject("打印预览ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.打印预览ToolStripMenuItem.Name = "打印预览ToolStripMenuItem"
        Me.打印预览ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.打印预览ToolStripMenuItem.Text = "打印预览"
        '
        '打印ToolStripMenuItem
        '
        Me.打印ToolStripMenuItem.Image = CType(resources.GetObject("打印ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.打印ToolStripMenuItem.Name = "打印ToolStripMenuItem"
        Me.打印ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.打印ToolStripMenuItem.Text = "打印"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(115, 6)
        '
        '退出ToolStripMenuItem
        '
        Me.退出ToolStripMenuItem.Image = CType(resources.GetObject("退出ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.退出ToolStripMenuItem.Name = "退出ToolStripMenuItem"
        Me.退出ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.退出ToolStripMenuItem.Text = "退出"
        '
        '数据ToolStripMenuItem
        '
        Me.数据ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.导入数据ToolStripMenuItem1, Me.导出数据ToolStripMenuItem1, Me.ToolStripSeparator8, Me.新增行ToolStripMenuItem, Me.删除行ToolStripMenuItem, Me.删除全部行ToolStripMenuItem1, Me.ToolStripSeparator9, Me.保存ToolStripMenuItem, Me.取消ToolStripMenuItem})
        Me.数据ToolStripMenuItem.Name = "数据ToolStripMenuItem"
        Me.数据ToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.数据ToolStripMenuItem.Text = "数据(&D)"
        '
        '导入数据ToolStripMenuItem1
        '
        Me.导入数据ToolStripMenuItem1.Image = CType(resources.GetObject("导入数据ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.导入数据ToolStripMenuItem1.Name = "导入数据ToolStripMenuItem1"
        Me.导入数据ToolStripMenuItem1.Size = New System.Drawing.Size(130, 22)
        Me.导入数据ToolStripMenuItem1.Text = "导入数据"
        '
        '导出数据ToolStripMenuItem1
        '
        Me.导出数据ToolStripMenuItem1.Image = CType(resources.GetObject("导出数据ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.导出数据ToolStripMenuItem1.Name = "导出数据ToolStripMenuItem1"
        Me.导出数据ToolStripMenuItem1.Size = New System.Drawing.Size(130, 22)
        Me.导出数据ToolStripMenuItem1.Text = "导出数据"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(127, 6)
        '
        '新增行ToolStripMenuItem
        '
        Me.新增行ToolStripMenuItem.Image = CType(resources.GetObject("新增行ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.新增行ToolStripMenuItem.Name = "新增行ToolStripMenuItem"
        Me.新增行ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.新增行ToolStripMenuItem.Text = "新增行"
        Me.新增行ToolStripMenuItem.Visible = False
        '
        '删除行ToolStripMenuItem
        '
        Me.删除行ToolStripMenuItem.Image = CType(resources.GetObject("删除行ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.删除行ToolStripMenuItem.Name = "删除行ToolStripMenuItem"
        Me.删除行ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.删除行ToolStripMenuItem.Text = "删除行"
        '
        '删除全部行ToolStripMenuItem1
        '
        Me.删除全部行ToolStripMenuItem1.Image = CType(resources.GetObject("删除全部行ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.删除全部行ToolStripMenuItem1.Name = "删除全部行ToolStripMenuItem1"
        Me.删除全部行ToolStripMenuItem1.Size = New System.Drawing.Size(130, 22)
        Me.删除全部行ToolStripMenuItem1.Text = "删除全部行"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(127, 6)
        '
        '保存ToolStripMenuItem
        '
        Me.保存ToolStripMenuItem.Image = CType(resources.GetObject("保存ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.保存ToolStripMenuItem.Name = "保存ToolStripMenuItem"
        Me.保存ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.保存ToolStripMenuItem.Text = "保存"
        '
        '取消ToolStripMenuItem
        '
        Me.取消ToolStripMenuItem.Image = CType(resources.GetObject("取消ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.取消ToolStripMenuItem.Name = "取消ToolStripMenuItem"
        Me.取消ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.取消ToolStripMenuItem.Text = "取消"
        '
        '操作CToolStripMenuItem
        '
        Me.操作CToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.过滤ToolStripMenuItem1, Me.列属性ToolStripMenuItem, Me.ToolStripSeparator5, Me.数据转入查询表ToolStripMenuItem, Me.数据转入套打表ToolStripMenuItem, Me.替换数据ToolStripMenuItem1, Me.ToolStripSeparator11, Me.汇总计算ToolStripMenuItem, Me.ToolStripSeparator12, Me.计算器ToolStripMenuItem})
        Me.操作CToolStripMenuItem.Name = "操作CToolStripMenuItem"
        Me.操作CToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.操作CToolStripMenuItem.Text = "操作(&C)"
        '
        '过滤ToolStripMenuItem1
        '
        Me.过滤ToolStripMenuItem1.Image = CType(resources.GetObject("过滤ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.过滤ToolStripMenuItem1.Name = "过滤ToolStripMenuItem1"
        Me.过滤ToolStripMenuItem1.Size = New System.Drawing.Size(154, 22)
        Me.过滤ToolStripMenuItem1.Text = "过滤"
        '
        '列属性ToolStripMenuItem
        '
        Me.列属性ToolStripMenuItem.Image = CType(resources.GetObject("列属性ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.列属性ToolStripMenuItem.Name = "列属性ToolStripMenuItem"
        Me.列属性ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.列属性ToolStripMenuItem.Text = "列属性"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(151, 6)
        '
        '数据转入查询表ToolStripMenuItem
        '
        Me.数据转入查询表ToolStripMenuItem.Image = CType(resources.GetObject("数据转入查询表ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.数据转入查询表ToolStripMenuItem.Name = "数据转入查询表ToolStripMenuItem"
        Me.数据转入查询表ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.数据转入查询表ToolStripMenuItem.Text = "数据转入查询表"
        Me.数据转入查询表ToolStripMenuItem.Visible = False
        '
        '数据转入套打表ToolStripMenuItem
        '
        Me.数据转入套打表ToolStripMenuItem.Image = CType(resources.GetObject("数据转入套打表ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.数据转入套打表ToolStripMenuItem.Name = "数据转入套打表ToolStripMenuItem"
        Me.数据转入套打表ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.数据转入套打表ToolStripMenuItem.Text = "数据转入套打表"
        Me.数据转入套打表ToolStripMenuItem.Visible = False
        '
        '替换数据ToolStripMenuItem1
        '
        Me.替换数据ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.数值相同ToolStripMenuItem, Me.号码递增ToolStripMenuItem})
        Me.替换数据ToolStripMenuItem1.Image = CType(resources.GetObject("替换数据ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.替换数据ToolStripMenuItem1.Name = "替换数据ToolStripMenuItem1"
        Me.替换数据ToolStripMenuItem1.Size = New System.Drawing.Size(154, 22)
        Me.替换数据ToolStripMenuItem1.Text = "替换数据"
        '
        '数值相同ToolStripMenuItem
        '
        Me.数值相同ToolStripMenuItem.Name = "数值相同ToolStripMenuItem"
        Me.数值相同ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.数值相同ToolStripMenuItem.Text = "数值相同"
        '
        '号码递增ToolStripMenuItem
        '
        Me.号码递增ToolStripMenuItem.Name = "号码递增ToolStripMenuItem"
        Me.号码递增ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.号码递增ToolStripMenuItem.Text = "号码递增"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(151, 6)
        '
        '汇总计算ToolStripMenuItem
        '
        Me.汇总计算ToolStripMenuItem.Image = CType(resources.GetObject("汇总计算ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.汇总计算ToolStripMenuItem.Name = "汇总计算ToolStripMenuItem"
        Me.汇总计算ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.汇总计算ToolStripMenuItem.Text = "汇总计算"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(151, 6)
        '
        '计算器ToolStripMenuItem
        '
        Me.计算器ToolStripMenuItem.Image = CType(resources.GetObject("计算器ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.计算器ToolStripMenuItem.Name = "计算器ToolStripMenuItem"
        Me.计算器ToolStripMenuItem.Size = New System.Drawing.Size(154, 22)
        Me.计算器ToolStripMenuItem.Text = "计算器"
        '
        '多票联查ToolStripMenuItem
        '
        Me.多票联查ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.设置联查方案ToolStripMenuItem, Me.ToolStripSeparator3})
        Me.多票联查ToolStripMenuItem.Name = "多票联查ToolStripMenuItem"
        Me.多票联查ToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.多票联查ToolStripMenuItem.Text = "多票联查"
        Me.多票联查ToolStripMenuItem.Visible = False
        '
        '设置联查方案ToolStripMenuItem
        '
        Me.设置联查方案ToolStripMenuItem.Image = CType(resources.GetObject("设置联查方案ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.设置联查方案ToolStripMenuItem.Name = "设置联查方案ToolStripMenuItem"
        Me.设置联查方案ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.设置联查方案ToolStripMenuItem.Text = "设置联查方案"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(139, 6)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackgroundImage = CType(resources.GetObject("StatusStrip1.BackgroundImage"), System.Drawing.Image)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mymessage})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 514)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(792, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Mymessage
        '
        Me.Mymessage.AutoSize = False
        Me.Mymessage.Name = "Mymessage"
        Me.Mymessage.Size = New System.Drawing.Size(500, 17)
        Me.Mymessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'C1FlexGrid1
        '
        Me.C1FlexGrid1.AllowEditing = False
        Me.C1FlexGrid1.BackColor = System.Drawing.Color.AliceBlue
        Me.C1FlexGrid1.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.C1FlexGrid1.ColumnInfo = "10,0,0,0,0,0,Columns:"
        Me.C1FlexGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1FlexGrid1.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.C1FlexGrid1.Location = New System.Drawing.Point(0, 68)
        Me.C1FlexGrid1.Name = "C1FlexGrid1"
        Me.C1FlexGrid1.Rows.DefaultSize = 18
        Me.C1FlexGrid1.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.C1FlexGrid1.Size = New System.Drawing.Size(792, 446)
        Me.C1FlexGrid1.StyleInfo = resources.GetString("C1FlexGrid1.StyleInfo")
        Me.C1FlexGrid1.TabIndex = 4
        '
        'AxScriptControl1
        '
        Me.AxScriptControl1.Enabled = True
        Me.AxScriptControl1.Location = New System.Drawing.Point(534, 374)
        Me.AxScriptControl1.Name = "AxScriptControl1"
        Me.AxScriptControl1.OcxState = CType(resources.GetObject("AxScriptControl1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxScriptControl1.Size = New System.Drawing.Size(38, 38)
        Me.AxScriptControl1.TabIndex = 5
        '
        'frmintegrate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 536)
        Me.Controls.Add(Me.AxScriptControl1)
        Me.Controls.Add(Me.C1FlexGrid1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmintegrate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "批量套打-记帐凭证"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(false)
        Me.ToolStrip1.PerformLayout
        Me.MenuStrip1.ResumeLayout(false)
        Me.MenuStrip1.PerformLayout
        Me.StatusStrip1.ResumeLayout(false)
        Me.StatusStrip1.PerformLayout
        CType(Me.C1FlexGrid1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.AxScriptControl1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
End Class
