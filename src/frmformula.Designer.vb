<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmformula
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmformula))
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.撤消ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.重复ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.剪切ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.复制ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.粘贴ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.导入公式ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.导出公式ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnequal = New System.Windows.Forms.Button
        Me.btndivision = New System.Windows.Forms.Button
        Me.btnmultiply = New System.Windows.Forms.Button
        Me.btnreduce = New System.Windows.Forms.Button
        Me.btnplus = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.btnok = New System.Windows.Forms.Button
        Me.btncancel = New System.Windows.Forms.Button
        Me.btnclear = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.AxScriptControl1 = New AxMSScriptControl.AxScriptControl
        Me.ContextMenuStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.AxScriptControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.RichTextBox1.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.RichTextBox1.Location = New System.Drawing.Point(12, 12)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(490, 196)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = ""
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.撤消ToolStripMenuItem, Me.重复ToolStripMenuItem, Me.ToolStripSeparator1, Me.剪切ToolStripMenuItem, Me.复制ToolStripMenuItem, Me.粘贴ToolStripMenuItem, Me.ToolStripSeparator2, Me.导入公式ToolStripMenuItem, Me.导出公式ToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(119, 170)
        '
        '撤消ToolStripMenuItem
        '
        Me.撤消ToolStripMenuItem.Name = "撤消ToolStripMenuItem"
        Me.撤消ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.撤消ToolStripMenuItem.Text = "撤消(&U)"
        '
        '重复ToolStripMenuItem
        '
        Me.重复ToolStripMenuItem.Name = "重复ToolStripMenuItem"
        Me.重复ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.重复ToolStripMenuItem.Text = "重复(&R)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(115, 6)
        '
        '剪切ToolStripMenuItem
        '
        Me.剪切ToolStripMenuItem.Name = "剪切ToolStripMenuItem"
        Me.剪切ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.剪切ToolStripMenuItem.Text = "剪切(&T)"
        '
        '复制ToolStripMenuItem
        '
        Me.复制ToolStripMenuItem.Name = "复制ToolStripMenuItem"
        Me.复制ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.复制ToolStripMenuItem.Text = "复制(&C)"
        '
        '粘贴ToolStripMenuItem
        '
        Me.粘贴ToolStripMenuItem.Name = "粘贴ToolStripMenuItem"
        Me.粘贴ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.粘贴ToolStripMenuItem.Text = "粘贴(&P)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(115, 6)
        '
        '导入公式ToolStripMenuItem
        '
        Me.导入公式ToolStripMenuItem.Name = "导入公式ToolStripMenuItem"
        Me.导入公式ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.导入公式ToolStripMenuItem.Text = "导入公式"
        '
        '导出公式ToolStripMenuItem
        '
        Me.导出公式ToolStripMenuItem.Name = "导出公式ToolStripMenuItem"
        Me.导出公式ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.导出公式ToolStripMenuItem.Text = "导出公式"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnequal)
        Me.GroupBox1.Controls.Add(Me.btndivision)
        Me.GroupBox1.Controls.Add(Me.btnmultiply)
        Me.GroupBox1.Controls.Add(Me.btnreduce)
        Me.GroupBox1.Controls.Add(Me.btnplus)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 214)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(257, 59)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "操作符"
        '
        'btnequal
        '
        Me.btnequal.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnequal.Location = New System.Drawing.Point(198, 20)
        Me.btnequal.Name = "btnequal"
        Me.btnequal.Size = New System.Drawing.Size(25, 25)
        Me.btnequal.TabIndex = 4
        Me.btnequal.Text = "＝"
        Me.btnequal.UseVisualStyleBackColor = True
        '
        'btndivision
        '
        Me.btndivision.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btndivision.Location = New System.Drawing.Point(157, 20)
        Me.btndivision.Name = "btndivision"
        Me.btndivision.Size = New System.Drawing.Size(25, 25)
        Me.btndivision.TabIndex = 3
        Me.btndivision.Text = "÷"
        Me.btndivision.UseVisualStyleBackColor = True
        '
        'btnmultiply
        '
        Me.btnmultiply.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnmultiply.Location = New System.Drawing.Point(116, 20)
        Me.btnmultiply.Name = "btnmultiply"
        Me.btnmultiply.Size = New System.Drawing.Size(25, 25)
        Me.btnmultiply.TabIndex = 2
        Me.btnmultiply.Text = "×"
        Me.btnmultiply.UseVisualStyleBackColor = True
        '
        'btnreduce
        '
        Me.btnreduce.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnreduce.Location = New System.Drawing.Point(75, 20)
        Me.btnreduce.Name = "btnreduce"
        Me.btnreduce.Size = New System.Drawing.Size(25, 25)
        Me.btnreduce.TabIndex = 1
        Me.btnreduce.Text = "－"
        Me.btnreduce.UseVisualStyleBackColor = True
        '
        'btnplus
        '
        Me.btnplus.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnplus.Location = New System.Drawing.Point(34, 20)
        Me.btnplus.Name = "btnplus"
        Me.btnplus.Size = New System.Drawing.Size(25, 25)
        Me.btnplus.TabIndex = 0
        Me.btnplus.Text = "＋"
        Me.btnplus.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ListBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(275, 214)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(227, 127)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "公式向导"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(13, 15)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(201, 100)
        Me.ListBox1.TabIndex = 0
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(308, 352)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(75, 23)
        Me.btnok.TabIndex = 3
        Me.btnok.Text = "确定"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Location = New System.Drawing.Point(414, 352)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(75, 23)
        Me.btncancel.TabIndex = 4
        Me.btncancel.Text = "取消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'btnclear
        '
        Me.btnclear.Location = New System.Drawing.Point(202, 352)
        Me.btnclear.Name = "btnclear"
        Me.btnclear.Size = New System.Drawing.Size(75, 23)
        Me.btnclear.TabIndex = 5
        Me.btnclear.Text = "全部清除"
        Me.btnclear.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label1.Location = New System.Drawing.Point(26, 286)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(232, 55)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "提示：控件名称请加入""[]""，等式支持除图片外所有控件；四则运算只支持标签、编辑框、金额明细、间隔框。"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'AxScriptControl1
        '
        Me.AxScriptControl1.Enabled = True
        Me.AxScriptControl1.Location = New System.Drawing.Point(87, 344)
        Me.AxScriptControl1.Name = "AxScriptControl1"
        Me.AxScriptControl1.OcxState = CType(resources.GetObject("AxScriptControl1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxScriptControl1.Size = New System.Drawing.Size(38, 38)
        Me.AxScriptControl1.TabIndex = 7
        '
        'frmformula
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btncancel
        Me.ClientSize = New System.Drawing.Size(514, 387)
        Me.Controls.Add(Me.AxScriptControl1)
        Me.Controls.Add(Me.btnclear)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.RichTextBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmformula"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "公式编辑器-中国建设银行支票"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.AxScriptControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents btnclear As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnmultiply As System.Windows.Forms.Button
    Friend WithEvents btnreduce As System.Windows.Forms.Button
    Friend WithEvents btnplus As System.Windows.Forms.Button
    Friend WithEvents btnequal As System.Windows.Forms.Button
    Friend WithEvents btndivision As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 撤消ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 重复ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 剪切ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 粘贴ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 导入公式ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导出公式ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AxScriptControl1 As AxMSScriptControl.AxScriptControl
End Class
