<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmmostsql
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmmostsql))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Planname = New System.Windows.Forms.ComboBox
        Me.btnSavePlan = New System.Windows.Forms.Button
        Me.btnDelPlan = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.C1FlexGrid1 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.btndelnote = New System.Windows.Forms.Button
        Me.btnaddnote = New System.Windows.Forms.Button
        Me.Notename = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbitem = New System.Windows.Forms.ComboBox
        Me.Txtitem = New System.Windows.Forms.TextBox
        Me.btnok = New System.Windows.Forms.Button
        Me.btncancel = New System.Windows.Forms.Button
        Me.btndelcol = New System.Windows.Forms.Button
        Me.btnaddcol = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(60, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "联查方案名称："
        '
        'Planname
        '
        Me.Planname.FormattingEnabled = True
        Me.Planname.Location = New System.Drawing.Point(151, 25)
        Me.Planname.Name = "Planname"
        Me.Planname.Size = New System.Drawing.Size(195, 20)
        Me.Planname.TabIndex = 1
        '
        'btnSavePlan
        '
        Me.btnSavePlan.Location = New System.Drawing.Point(348, 24)
        Me.btnSavePlan.Name = "btnSavePlan"
        Me.btnSavePlan.Size = New System.Drawing.Size(75, 23)
        Me.btnSavePlan.TabIndex = 2
        Me.btnSavePlan.Text = "保存方案"
        Me.btnSavePlan.UseVisualStyleBackColor = True
        '
        'btnDelPlan
        '
        Me.btnDelPlan.Location = New System.Drawing.Point(425, 24)
        Me.btnDelPlan.Name = "btnDelPlan"
        Me.btnDelPlan.Size = New System.Drawing.Size(75, 23)
        Me.btnDelPlan.TabIndex = 3
        Me.btnDelPlan.Text = "删除方案"
        Me.btnDelPlan.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.C1FlexGrid1)
        Me.GroupBox1.Controls.Add(Me.btndelnote)
        Me.GroupBox1.Controls.Add(Me.btnaddnote)
        Me.GroupBox1.Controls.Add(Me.Notename)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmbitem)
        Me.GroupBox1.Controls.Add(Me.Txtitem)
        Me.GroupBox1.Enabled = False
        Me.GroupBox1.Location = New System.Drawing.Point(62, 68)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(438, 242)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "设置方案"
        '
        'C1FlexGrid1
        '
        Me.C1FlexGrid1.AllowAddNew = True
        Me.C1FlexGrid1.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.C1FlexGrid1.ColumnInfo = "2,0,0,0,0,0,Columns:"
        Me.C1FlexGrid1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.C1FlexGrid1.Location = New System.Drawing.Point(3, 51)
        Me.C1FlexGrid1.Name = "C1FlexGrid1"
        Me.C1FlexGrid1.Rows.Count = 1
        Me.C1FlexGrid1.Rows.DefaultSize = 18
        Me.C1FlexGrid1.Rows.Fixed = 0
        Me.C1FlexGrid1.Size = New System.Drawing.Size(432, 188)
        Me.C1FlexGrid1.TabIndex = 6
        '
        'btndelnote
        '
        Me.btndelnote.Enabled = False
        Me.btndelnote.Location = New System.Drawing.Point(355, 22)
        Me.btndelnote.Name = "btndelnote"
        Me.btndelnote.Size = New System.Drawing.Size(75, 23)
        Me.btndelnote.TabIndex = 5
        Me.btndelnote.Text = "删除票据"
        Me.btndelnote.UseVisualStyleBackColor = True
        '
        'btnaddnote
        '
        Me.btnaddnote.Location = New System.Drawing.Point(278, 22)
        Me.btnaddnote.Name = "btnaddnote"
        Me.btnaddnote.Size = New System.Drawing.Size(75, 23)
        Me.btnaddnote.TabIndex = 4
        Me.btnaddnote.Text = "添加票据"
        Me.btnaddnote.UseVisualStyleBackColor = True
        '
        'Notename
        '
        Me.Notename.FormattingEnabled = True
        Me.Notename.Location = New System.Drawing.Point(79, 23)
        Me.Notename.Name = "Notename"
        Me.Notename.Size = New System.Drawing.Size(195, 20)
        Me.Notename.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "票据名称："
        '
        'cmbitem
        '
        Me.cmbitem.FormattingEnabled = True
        Me.cmbitem.Location = New System.Drawing.Point(222, 114)
        Me.cmbitem.Name = "cmbitem"
        Me.cmbitem.Size = New System.Drawing.Size(121, 20)
        Me.cmbitem.TabIndex = 7
        '
        'Txtitem
        '
        Me.Txtitem.Location = New System.Drawing.Point(254, 144)
        Me.Txtitem.Name = "Txtitem"
        Me.Txtitem.Size = New System.Drawing.Size(100, 21)
        Me.Txtitem.TabIndex = 8
        '
        'btnok
        '
        Me.btnok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnok.Location = New System.Drawing.Point(292, 329)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(75, 23)
        Me.btnok.TabIndex = 5
        Me.btnok.Text = "确定"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Location = New System.Drawing.Point(388, 329)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(75, 23)
        Me.btncancel.TabIndex = 6
        Me.btncancel.Text = "取消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'btndelcol
        '
        Me.btndelcol.Enabled = False
        Me.btndelcol.Location = New System.Drawing.Point(193, 329)
        Me.btndelcol.Name = "btndelcol"
        Me.btndelcol.Size = New System.Drawing.Size(75, 23)
        Me.btndelcol.TabIndex = 8
        Me.btndelcol.Text = "删除列"
        Me.btndelcol.UseVisualStyleBackColor = True
        '
        'btnaddcol
        '
        Me.btnaddcol.Location = New System.Drawing.Point(97, 329)
        Me.btnaddcol.Name = "btnaddcol"
        Me.btnaddcol.Size = New System.Drawing.Size(75, 23)
        Me.btnaddcol.TabIndex = 7
        Me.btnaddcol.Text = "添加列"
        Me.btnaddcol.UseVisualStyleBackColor = True
        '
        'frmmostsql
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btncancel
        Me.ClientSize = New System.Drawing.Size(560, 372)
        Me.Controls.Add(Me.btndelcol)
        Me.Controls.Add(Me.btnaddcol)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnDelPlan)
        Me.Controls.Add(Me.btnSavePlan)
        Me.Controls.Add(Me.Planname)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmmostsql"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "多票联查"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Planname As System.Windows.Forms.ComboBox
    Friend WithEvents btnSavePlan As System.Windows.Forms.Button
    Friend WithEvents btnDelPlan As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents C1FlexGrid1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btndelnote As System.Windows.Forms.Button
    Friend WithEvents btnaddnote As System.Windows.Forms.Button
    Friend WithEvents Notename As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btndelcol As System.Windows.Forms.Button
    Friend WithEvents btnaddcol As System.Windows.Forms.Button
    Friend WithEvents cmbitem As System.Windows.Forms.ComboBox
    Friend WithEvents Txtitem As System.Windows.Forms.TextBox
End Class
