<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmData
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmData))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnaddTab = New System.Windows.Forms.ToolStripButton
        Me.btndelTab = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnaddcol = New System.Windows.Forms.ToolStripButton
        Me.btnmodifycol = New System.Windows.Forms.ToolStripButton
        Me.btndelcol = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.btnaddrow = New System.Windows.Forms.ToolStripButton
        Me.btndelrow = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.btnsave = New System.Windows.Forms.ToolStripButton
        Me.btncancel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.btnsetup = New System.Windows.Forms.ToolStripDropDownButton
        Me.导入数据ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.导出数据ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.过滤ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.设置列属性ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.C1XLBook1 = New C1.C1Excel.C1XLBook
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnaddTab, Me.btndelTab, Me.ToolStripSeparator1, Me.btnaddcol, Me.btnmodifycol, Me.btndelcol, Me.ToolStripSeparator2, Me.btnaddrow, Me.btndelrow, Me.ToolStripSeparator3, Me.btnsave, Me.btncancel, Me.ToolStripSeparator4, Me.btnsetup})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(718, 44)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnaddTab
        '
        Me.btnaddTab.AutoSize = False
        Me.btnaddTab.Image = CType(resources.GetObject("btnaddTab.Image"), System.Drawing.Image)
        Me.btnaddTab.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnaddTab.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnaddTab.Name = "btnaddTab"
        Me.btnaddTab.RightToLeftAutoMirrorImage = True
        Me.btnaddTab.Size = New System.Drawing.Size(68, 41)
        Me.btnaddTab.Text = "新增选项卡"
        Me.btnaddTab.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnaddTab.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'btndelTab
        '
        Me.btndelTab.AutoSize = False
        Me.btndelTab.Image = CType(resources.GetObject("btndelTab.Image"), System.Drawing.Image)
        Me.btndelTab.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btndelTab.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btndelTab.Name = "btndelTab"
        Me.btndelTab.RightToLeftAutoMirrorImage = True
        Me.btndelTab.Size = New System.Drawing.Size(68, 41)
        Me.btndelTab.Text = "删除选项卡"
        Me.btndelTab.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btndelTab.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        '
        'btnaddcol
        '
        Me.btnaddcol.AutoSize = False
        Me.btnaddcol.Image = CType(resources.GetObject("btnaddcol.Image"), System.Drawing.Image)
        Me.btnaddcol.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnaddcol.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnaddcol.Name = "btnaddcol"
        Me.btnaddcol.RightToLeftAutoMirrorImage = True
        Me.btnaddcol.Size = New System.Drawing.Size(68, 41)
        Me.btnaddcol.Text = "增加列"
        Me.btnaddcol.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnaddcol.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'btnmodifycol
        '
        Me.btnmodifycol.AutoSize = False
        Me.btnmodifycol.Image = CType(resources.GetObject("btnmodifycol.Image"), System.Drawing.Image)
        Me.btnmodifycol.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnmodifycol.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnmodifycol.Name = "btnmodifycol"
        Me.btnmodifycol.RightToLeftAutoMirrorImage = True
        Me.btnmodifycol.Size = New System.Drawing.Size(68, 41)
        Me.btnmodifycol.Text = "修改列名"
        Me.btnmodifycol.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnmodifycol.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'btndelcol
        '
        Me.btndelcol.AutoSize = False
        Me.btndelcol.Image = CType(resources.GetObject("btndelcol.Image"), System.Drawing.Image)
        Me.btndelcol.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btndelcol.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btndelcol.Name = "btndelcol"
        Me.btndelcol.RightToLeftAutoMirrorImage = True
        Me.btndelcol.Size = New System.Drawing.Size(68, 41)
        Me.btndelcol.Text = "删除列"
        Me.btndelcol.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btndelcol.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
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
        Me.btnaddrow.Size = New System.Drawing.Size(68, 41)
        Me.btnaddrow.Text = "增加行"
        Me.btnaddrow.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnaddrow.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'btndelrow
        '
        Me.btndelrow.AutoSize = False
        Me.btndelrow.Image = CType(resources.GetObject("btndelrow.Image"), System.Drawing.Image)
        Me.btndelrow.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btndelrow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btndelrow.Name = "btndelrow"
        Me.btndelrow.RightToLeftAutoMirrorImage = True
        Me.btndelrow.Size = New System.Drawing.Size(68, 41)
        Me.btndelrow.Text = "删除行"
        Me.btndelrow.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btndelrow.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 44)
        '
        'btnsave
        '
        Me.btnsave.AutoSize = False
        Me.btnsave.Image = CType(resources.GetObject("btnsave.Image"), System.Drawing.Image)
        Me.btnsave.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnsave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnsave.Name = "btnsave"
        Me.btnsave.RightToLeftAutoMirrorImage = True
        Me.btnsave.Size = New System.Drawing.Size(68, 41)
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
        Me.btncancel.Size = New System.Drawing.Size(68, 41)
        Me.btncancel.Text = "取消"
        Me.btncancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btncancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 44)
        '
        'btnsetup
        '
        Me.btnsetup.AutoSize = False
        Me.btnsetup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.导入数据ToolStripMenuItem, Me.导出数据ToolStripMenuItem, Me.ToolStripSeparator5, Me.过滤ToolStripMenuItem, Me.设置列属性ToolStripMenuItem})
        Me.btnsetup.Image = CType(resources.GetObject("btnsetup.Image"), System.Drawing.Image)
        Me.btnsetup.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnsetup.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnsetup.Name = "btnsetup"
        Me.btnsetup.RightToLeftAutoMirrorImage = True
        Me.btnsetup.Size = New System.Drawing.Size(68, 41)
        Me.btnsetup.Text = "操作设置"
        Me.btnsetup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnsetup.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        '
        '导入数据ToolStripMenuItem
        '
        Me.导入数据ToolStripMenuItem.Image = CType(resources.GetObject("导入数据ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.导入数据ToolStripMenuItem.Name = "导入数据ToolStripMenuItem"
        Me.导入数据ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.导入数据ToolStripMenuItem.Text = "导入数据"
        '
        '导出数据ToolStripMenuItem
        '
        Me.导出数据ToolStripMenuItem.Image = CType(resources.GetObject("导出数据ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.导出数据ToolStripMenuItem.Name = "导出数据ToolStripMenuItem"
        Me.导出数据ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.导出数据ToolStripMenuItem.Text = "导出数据"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(149, 6)
        '
        '过滤ToolStripMenuItem
        '
        Me.过滤ToolStripMenuItem.Image = CType(resources.GetObject("过滤ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.过滤ToolStripMenuItem.Name = "过滤ToolStripMenuItem"
        Me.过滤ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.过滤ToolStripMenuItem.Text = "过滤"
        '
        '设置列属性ToolStripMenuItem
        '
        Me.设置列属性ToolStripMenuItem.Image = CType(resources.GetObject("设置列属性ToolStripMenuItem.Image"), System.Drawing.Image)
        Me.设置列属性ToolStripMenuItem.Name = "设置列属性ToolStripMenuItem"
        Me.设置列属性ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.设置列属性ToolStripMenuItem.Text = "设置列属性"
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 44)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(718, 430)
        Me.TabControl1.TabIndex = 1
        '
        'frmData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(718, 474)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmData"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "资料表"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnaddTab As System.Windows.Forms.ToolStripButton
    Friend WithEvents btndelTab As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnaddcol As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnmodifycol As System.Windows.Forms.ToolStripButton
    Friend WithEvents btndelcol As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnaddrow As System.Windows.Forms.ToolStripButton
    Friend WithEvents btndelrow As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnsave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btncancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnsetup As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents 导入数据ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导出数据ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 过滤ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设置列属性ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents C1XLBook1 As C1.C1Excel.C1XLBook
End Class
