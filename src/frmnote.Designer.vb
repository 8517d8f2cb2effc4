Partial Class frmnote
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmnote))
        Me.Cmbquota = New System.Windows.Forms.ToolStripComboBox
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.文件FToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.打印预览ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.打印ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.退出ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.设置SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.资料表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.保存资料ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.操作OToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.票据登记ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.票据查询ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.票据设计ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.批量套打ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.公式编辑ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.新开票ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.导出票据数据ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.导入票据数据ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.最前页ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.上一页ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.下一页ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.最后页ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.关联票据ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.编辑关系ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.生成票据ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.Btnnew = New System.Windows.Forms.ToolStripButton
        Me.btnsave = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.btnPreview = New System.Windows.Forms.ToolStripButton
        Me.btnPrint = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.btnNotereg = New System.Windows.Forms.ToolStripButton
        Me.btnNotesql = New System.Windows.Forms.ToolStripButton
        Me.btnNoteset = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.btnbatchprint = New System.Windows.Forms.ToolStripButton
        Me.btnFormula = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.btnData = New System.Windows.Forms.ToolStripButton
        Me.btnSavedata = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.btnCreateNote = New System.Windows.Forms.ToolStripDropDownButton
        Me.Lblquota = New System.Windows.Forms.ToolStripLabel
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.Mycontrol = New System.Windows.Forms.ToolStripStatusLabel
        Me.Mytoday = New System.Windows.Forms.ToolStripStatusLabel
        Me.Mydogonline = New System.Windows.Forms.ToolStripStatusLabel
        Me.CoverPanel = New System.Windows.Forms.Panel
        Me.AxScriptControl1 = New AxMSScriptControl.AxScriptControl
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.BackPanel = New System.Windows.Forms.Panel
        Me.AxScriptControl2 = New AxMSScriptControl.AxScriptControl
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.CoverPanel.SuspendLayout()
        CType(Me.AxScriptControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MainPanel.SuspendLayout()
        CType(Me.AxScriptControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Cmbquota
        '
        Me.Cmbquota.AutoSize = False
        Me.Cmbquota.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.Cmbquota.Name = "Cmbquota"
        Me.Cmbquota.Size = New System.Drawing.Size(45, 20)
        Me.Cmbquota.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.文件FToolStripMenuItem, Me.设置SToolStripMenuItem, Me.操作OToolStripMenuItem, Me.关联票据ToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(792, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        '文件FToolStripMenuItem
        '
        Me.文件FToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.保存ToolStripMenuItem, Me.ToolStripSeparator2, Me.打印预览ToolStripMenuItem, Me.打印ToolStripMenuItem, Me.ToolStripSeparator1, Me.退出ToolStripMenuItem})
        Me.文件FToolStripMenuItem.Name = "文件FToolStripMenuItem"
        Me.文件FToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.文件FToolStripMenuItem.Text = "文件(&F)"
        '
        '保存ToolStripMenuItem
        '
        Me.保存ToolStripMenuItem.Image = CType(resources.GetObject("保存ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.保存ToolStripMenuItem.Name = "保存ToolStripMenuItem"
        Me.保存ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.保存ToolStripMenuItem.Text = "保存"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(115, 6)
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
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(115, 6)
        '
        '退出ToolStripMenuItem
        '
        Me.退出ToolStripMenuItem.Image = CType(resources.GetObject("退出ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.退出ToolStripMenuItem.Name = "退出ToolStripMenuItem"
        Me.退出ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.退出ToolStripMenuItem.Text = "退出"
        '
        '设置SToolStripMenuItem
        '
        Me.设置SToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.资料表ToolStripMenuItem, Me.保存资料ToolStripMenuItem})
        Me.设置SToolStripMenuItem.Name = "设置SToolStripMenuItem"
        Me.设置SToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.设置SToolStripMenuItem.Text = "设置(&S)"
        '
        '资料表ToolStripMenuItem
        '
        Me.资料表ToolStripMenuItem.Image = CType(resources.GetObject("资料表ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.资料表ToolStripMenuItem.Name = "资料表ToolStripMenuItem"
        Me.资料表ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.资料表ToolStripMenuItem.Text = "资料表"
        '
        '保存资料ToolStripMenuItem
        '
        Me.保存资料ToolStripMenuItem.Enabled = False
        Me.保存资料ToolStripMenuItem.Image = CType(resources.GetObject("保存资料ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.保存资料ToolStripMenuItem.Name = "保存资料ToolStripMenuItem"
        Me.保存资料ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.保存资料ToolStripMenuItem.Text = "保存资料"
        '
        '操作OToolStripMenuItem
        '
        Me.操作OToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.票据登记ToolStripMenuItem, Me.票据查询ToolStripMenuItem, Me.票据设计ToolStripMenuItem, Me.ToolStripSeparator4, Me.批量套打ToolStripMenuItem, Me.公式编辑ToolStripMenuItem, Me.ToolStripSeparator3, Me.新开票ToolStripMenuItem, Me.ToolStripSeparator10, Me.导出票据数据ToolStripMenuItem1, Me.导入票据数据ToolStripMenuItem1, Me.ToolStripSeparator9, Me.最前页ToolStripMenuItem, Me.上一页ToolStripMenuItem, Me.下一页ToolStripMenuItem, Me.最后页ToolStripMenuItem})
        Me.操作OToolStripMenuItem.Name = "操作OToolStripMenuItem"
        Me.操作OToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.操作OToolStripMenuItem.Text = "操作(&O)"
        '
        '票据登记ToolStripMenuItem
        '
        Me.票据登记ToolStripMenuItem.Image = CType(resources.GetObject("票据登记ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.票据登记ToolStripMenuItem.Name = "票据登记ToolStripMenuItem"
        Me.票据登记ToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.票据登记ToolStripMenuItem.Text = "票据登记"
        '
        '票据查询ToolStripMenuItem
        '
        Me.票据查询ToolStripMenuItem.Image = CType(resources.GetObject("票据查询ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.票据查询ToolStripMenuItem.Name = "票据查询ToolStripMenuItem"
        Me.票据查询ToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.票据查询ToolStripMenuItem.Text = "票据查询"
        '
        '票据设计ToolStripMenuItem
        '
        Me.票据设计ToolStripMenuItem.Image = CType(resources.GetObject("票据设计ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.票据设计ToolStripMenuItem.Name = "票据设计ToolStripMenuItem"
        Me.票据设计ToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.票据设计ToolStripMenuItem.Text = "票据设计"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(144, 6)
        '
        '批量套打ToolStripMenuItem
        '
        Me.批量套打ToolStripMenuItem.Image = CType(resources.GetObject("批量套打ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.批量套打ToolStripMenuItem.Name = "批量套打ToolStripMenuItem"
        Me.批量套打ToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.批量套打ToolStripMenuItem.Text = "批量套打"
        '
        '公式编辑ToolStripMenuItem
        '
        Me.公式编辑ToolStripMenuItem.Image = CType(resources.GetObject("公式编辑ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.公式编辑ToolStripMenuItem.Name = "公式编辑ToolStripMenuItem"
        Me.公式编辑ToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.公式编辑ToolStripMenuItem.Text = "公式编辑"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(144, 6)
        '
        '新开票ToolStripMenuItem
        '
        Me.新开票ToolStripMenuItem.Image = CType(resources.GetObject("新开票ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.新开票ToolStripMenuItem.Name = "新开票ToolStripMenuItem"
        Me.新开票ToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.新开票ToolStripMenuItem.Text = "新开票"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(144, 6)
        '
        '导出票据数据ToolStripMenuItem1
        '
        Me.导出票据数据ToolStripMenuItem1.Image = CType(resources.GetObject("导出票据数据ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.导出票据数据ToolStripMenuItem1.Name = "导出票据数据ToolStripMenuItem1"
        Me.导出票据数据ToolStripMenuItem1.Size = New System.Drawing.Size(147, 22)
        Me.导出票据数据ToolStripMenuItem1.Text = "导出票据数据"
        '
        '导入票据数据ToolStripMenuItem1
        '
        Me.导入票据数据ToolStripMenuItem1.Image = CType(resources.GetObject("导入票据数据ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.导入票据数据ToolStripMenuItem1.Name = "导入票据数据ToolStripMenuItem1"
        Me.导入票据数据ToolStripMenuItem1.Size = New System.Drawing.Size(147, 22)
        Me.导入票据数据ToolStripMenuItem1.Text = "导入票据数据"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(144, 6)
        '
        '最前页ToolStripMenuItem
        '
        Me.最前页ToolStripMenuItem.Enabled = False
        Me.最前页ToolStripMenuItem.Image = CType(resources.GetObject("最前页ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.最前页ToolStripMenuItem.Name = "最前页ToolStripMenuItem"
        Me.最前页ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.最前页ToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.最前页ToolStripMenuItem.Text = "最前页"
        '
        '上一页ToolStripMenuItem
        '
        Me.上一页ToolStripMenuItem.Enabled = False
        Me.上一页ToolStripMenuItem.Image = CType(resources.GetObject("上一页ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.上一页ToolStripMenuItem.Name = "上一页ToolStripMenuItem"
        Me.上一页ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.上一页ToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.上一页ToolStripMenuItem.Text = "上一页"
        '
        '下一页ToolStripMenuItem
        '
        Me.下一页ToolStripMenuItem.Enabled = False
        Me.下一页ToolStripMenuItem.Image = CType(resources.GetObject("下一页ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.下一页ToolStripMenuItem.Name = "下一页ToolStripMenuItem"
        Me.下一页ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.下一页ToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.下一页ToolStripMenuItem.Text = "下一页"
        '
        '最后页ToolStripMenuItem
        '
        Me.最后页ToolStripMenuItem.Enabled = False
        Me.最后页ToolStripMenuItem.Image = CType(resources.GetObject("最后页ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.最后页ToolStripMenuItem.Name = "最后页ToolStripMenuItem"
        Me.最后页ToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.最后页ToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.最后页ToolStripMenuItem.Text = "最后页"
        '
        '关联票据ToolStripMenuItem
        '
        Me.关联票据ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.编辑关系ToolStripMenuItem, Me.生成票据ToolStripMenuItem})
        Me.关联票据ToolStripMenuItem.Name = "关联票据ToolStripMenuItem"
        Me.关联票据ToolStripMenuItem.Size = New System.Drawing.Size(83, 20)
        Me.关联票据ToolStripMenuItem.Text = "关联票据(&R)"
        '
        '编辑关系ToolStripMenuItem
        '
        Me.编辑关系ToolStripMenuItem.Image = CType(resources.GetObject("编辑关系ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.编辑关系ToolStripMenuItem.Name = "编辑关系ToolStripMenuItem"
        Me.编辑关系ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.编辑关系ToolStripMenuItem.Text = "编辑关系"
        '
        '生成票据ToolStripMenuItem
        '
        Me.生成票据ToolStripMenuItem.Enabled = False
        Me.生成票据ToolStripMenuItem.Image = CType(resources.GetObject("生成票据ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.生成票据ToolStripMenuItem.Name = "生成票据ToolStripMenuItem"
        Me.生成票据ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.生成票据ToolStripMenuItem.Text = "生成票据"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Btnnew, Me.btnsave, Me.ToolStripSeparator5, Me.btnPreview, Me.btnPrint, Me.ToolStripSeparator12, Me.btnNotereg, Me.btnNotesql, Me.btnNoteset, Me.ToolStripSeparator6, Me.btnbatchprint, Me.btnFormula, Me.ToolStripSeparator7, Me.btnData, Me.btnSavedata, Me.ToolStripSeparator8, Me.btnCreateNote, Me.Lblquota, Me.Cmbquota})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(792, 44)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Btnnew
        '
        Me.Btnnew.AutoSize = False
        Me.Btnnew.Image = CType(resources.GetObject("Btnnew.Image"), System.Drawing.Image)
        Me.Btnnew.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Btnnew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Btnnew.Name = "Btnnew"
        Me.Btnnew.RightToLeftAutoMirrorImage = True
        Me.Btnnew.Size = New System.Drawing.Size(53, 41)
        Me.Btnnew.Text = "新开票"
        Me.Btnnew.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Btnnew.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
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
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 44)
        '
        'btnPreview
        '
        Me.btnPreview.AutoSize = False
        Me.btnPreview.Image = CType(resources.GetObject("btnPreview.Image"), System.Drawing.Image)
        Me.btnPreview.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.RightToLeftAutoMirrorImage = True
        Me.btnPreview.Size = New System.Drawing.Size(53, 41)
        Me.btnPreview.Text = "打印预览"
        Me.btnPreview.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPreview.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'btnPrint
        '
        Me.btnPrint.AutoSize = False
        Me.btnPrint.Image = CType(resources.GetObject("btnPrint.Image"), System.Drawing.Image)
        Me.btnPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.RightToLeftAutoMirrorImage = True
        Me.btnPrint.Size = New System.Drawing.Size(53, 41)
        Me.btnPrint.Text = "打印"
        Me.btnPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 44)
        '
        'btnNotereg
        '
        Me.btnNotereg.AutoSize = False
        Me.btnNotereg.Image = CType(resources.GetObject("btnNotereg.Image"), System.Drawing.Image)
        Me.btnNotereg.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnNotereg.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNotereg.Name = "btnNotereg"
        Me.btnNotereg.RightToLeftAutoMirrorImage = True
        Me.btnNotereg.Size = New System.Drawing.Size(53, 41)
        Me.btnNotereg.Text = "票据登记"
        Me.btnNotereg.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNotereg.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'btnNotesql
        '
        Me.btnNotesql.AutoSize = False
        Me.btnNotesql.Image = CType(resources.GetObject("btnNotesql.Image"), System.Drawing.Image)
        Me.btnNotesql.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnNotesql.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNotesql.Name = "btnNotesql"
        Me.btnNotesql.RightToLeftAutoMirrorImage = True
        Me.btnNotesql.Size = New System.Drawing.Size(53, 41)
        Me.btnNotesql.Text = "票据查询"
        Me.btnNotesql.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNotesql.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'btnNoteset
        '
        Me.btnNoteset.AutoSize = False
        Me.btnNoteset.Image = CType(resources.GetObject("btnNoteset.Image"), System.Drawing.Image)
        Me.btnNoteset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNoteset.Name = "btnNoteset"
        Me.btnNoteset.Size = New System.Drawing.Size(53, 41)
        Me.btnNoteset.Text = "票据设计"
        Me.btnNoteset.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNoteset.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        Me.btnNoteset.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 44)
        '
        'btnbatchprint
        '
        Me.btnbatchprint.AutoSize = False
        Me.btnbatchprint.Image = CType(resources.GetObject("btnbatchprint.Image"), System.Drawing.Image)
        Me.btnbatchprint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnbatchprint.Name = "btnbatchprint"
        Me.btnbatchprint.Size = New System.Drawing.Size(53, 41)
        Me.btnbatchprint.Text = "批量套打"
        Me.btnbatchprint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnFormula
        '
        Me.btnFormula.AutoSize = False
        Me.btnFormula.Image = CType(resources.GetObject("btnFormula.Image"), System.Drawing.Image)
        Me.btnFormula.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFormula.Name = "btnFormula"
        Me.btnFormula.Size = New System.Drawing.Size(53, 41)
        Me.btnFormula.Text = "公式编辑"
        Me.btnFormula.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 44)
        '
        'btnData
        '
        Me.btnData.AutoSize = False
        Me.btnData.Image = CType(resources.GetObject("btnData.Image"), System.Drawing.Image)
        Me.btnData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnData.Name = "btnData"
        Me.btnData.Size = New System.Drawing.Size(53, 41)
        Me.btnData.Text = "资料表"
        Me.btnData.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btnSavedata
        '
        Me.btnSavedata.AutoSize = False
        Me.btnSavedata.Enabled = False
        Me.btnSavedata.Image = CType(resources.GetObject("btnSavedata.Image"), System.Drawing.Image)
        Me.btnSavedata.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSavedata.Name = "btnSavedata"
        Me.btnSavedata.Size = New System.Drawing.Size(53, 41)
        Me.btnSavedata.Text = "保存资料"
        Me.btnSavedata.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 44)
        '
        'btnCreateNote
        '
        Me.btnCreateNote.AutoSize = False
        Me.btnCreateNote.Enabled = False
        Me.btnCreateNote.Image = CType(resources.GetObject("btnCreateNote.Image"), System.Drawing.Image)
        Me.btnCreateNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCreateNote.Name = "btnCreateNote"
        Me.btnCreateNote.Size = New System.Drawing.Size(63, 41)
        Me.btnCreateNote.Text = "生成票据"
        Me.btnCreateNote.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Lblquota
        '
        Me.Lblquota.Name = "Lblquota"
        Me.Lblquota.Size = New System.Drawing.Size(41, 41)
        Me.Lblquota.Text = "限额："
        Me.Lblquota.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.StatusStrip1.BackgroundImage = CType(resources.GetObject("StatusStrip1.BackgroundImage"), System.Drawing.Image)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mycontrol, Me.Mytoday, Me.Mydogonline})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 514)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(792, 22)
        Me.StatusStrip1.TabIndex = 3
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'Mycontrol
        '
        Me.Mycontrol.AutoSize = False
        Me.Mycontrol.BackColor = System.Drawing.SystemColors.Control
        Me.Mycontrol.Name = "Mycontrol"
        Me.Mycontrol.Size = New System.Drawing.Size(500, 17)
        Me.Mycontrol.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Mytoday
        '
        Me.Mytoday.AutoSize = False
        Me.Mytoday.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Mytoday.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.Mytoday.LinkVisited = True
        Me.Mytoday.Name = "Mytoday"
        Me.Mytoday.Size = New System.Drawing.Size(150, 17)
        '
        'Mydogonline
        '
        Me.Mydogonline.AutoSize = False
        Me.Mydogonline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.Mydogonline.ForeColor = System.Drawing.Color.Red
        Me.Mydogonline.Name = "Mydogonline"
        Me.Mydogonline.Size = New System.Drawing.Size(120, 17)
        '
        'CoverPanel
        '
        Me.CoverPanel.Controls.Add(Me.AxScriptControl1)
        Me.CoverPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CoverPanel.Location = New System.Drawing.Point(0, 68)
        Me.CoverPanel.Name = "CoverPanel"
        Me.CoverPanel.Size = New System.Drawing.Size(792, 446)
        Me.CoverPanel.TabIndex = 5
        '
        'AxScriptControl1
        '
        Me.AxScriptControl1.Enabled = True
        Me.AxScriptControl1.Location = New System.Drawing.Point(721, 309)
        Me.AxScriptControl1.Name = "AxScriptControl1"
        Me.AxScriptControl1.OcxState = CType(resources.GetObject("AxScriptControl1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxScriptControl1.Size = New System.Drawing.Size(38, 38)
        Me.AxScriptControl1.TabIndex = 0
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.BackPanel)
        Me.MainPanel.Controls.Add(Me.AxScriptControl2)
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Location = New System.Drawing.Point(0, 68)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(792, 446)
        Me.MainPanel.TabIndex = 6
        '
        'BackPanel
        '
        Me.BackPanel.Location = New System.Drawing.Point(296, 112)
        Me.BackPanel.Name = "BackPanel"
        Me.BackPanel.Size = New System.Drawing.Size(200, 100)
        Me.BackPanel.TabIndex = 1
        '
        'AxScriptControl2
        '
        Me.AxScriptControl2.Enabled = True
        Me.AxScriptControl2.Location = New System.Drawing.Point(721, 309)
        Me.AxScriptControl2.Name = "AxScriptControl2"
        Me.AxScriptControl2.OcxState = CType(resources.GetObject("AxScriptControl2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxScriptControl2.Size = New System.Drawing.Size(38, 38)
        Me.AxScriptControl2.TabIndex = 0
        '
        'frmnote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.SteelBlue
        Me.ClientSize = New System.Drawing.Size(792, 536)
        Me.Controls.Add(Me.CoverPanel)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmnote"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "建行支票（粤）"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.CoverPanel.ResumeLayout(False)
        CType(Me.AxScriptControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainPanel.ResumeLayout(False)
        CType(Me.AxScriptControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
