<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilter))
        Me.C1FlexGrid1 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.btnallclear = New System.Windows.Forms.Button
        Me.btnok = New System.Windows.Forms.Button
        Me.btncancel = New System.Windows.Forms.Button
        Me.cmbrelation = New System.Windows.Forms.ComboBox
        Me.cmbcontent = New System.Windows.Forms.ComboBox
        Me.cmbcompare = New System.Windows.Forms.ComboBox
        Me.btndel = New System.Windows.Forms.Button
        Me.btnsave = New System.Windows.Forms.Button
        Me.Planname = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'C1FlexGrid1
        '
        Me.C1FlexGrid1.AllowAddNew = True
        Me.C1FlexGrid1.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGrid1.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.XpThemes
        Me.C1FlexGrid1.ColumnInfo = resources.GetString("C1FlexGrid1.ColumnInfo")
        Me.C1FlexGrid1.Cursor = System.Windows.Forms.Cursors.Default
        Me.C1FlexGrid1.ExtendLastCol = True
        Me.C1FlexGrid1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.C1FlexGrid1.Location = New System.Drawing.Point(12, 40)
        Me.C1FlexGrid1.Name = "C1FlexGrid1"
        Me.C1FlexGrid1.Rows.Count = 2
        Me.C1FlexGrid1.Rows.DefaultSize = 18
        Me.C1FlexGrid1.Rows.MaxSize = 22
        Me.C1FlexGrid1.Rows.MinSize = 22
        Me.C1FlexGrid1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGrid1.Size = New System.Drawing.Size(406, 198)
        Me.C1FlexGrid1.StyleInfo = resources.GetString("C1FlexGrid1.StyleInfo")
        Me.C1FlexGrid1.TabIndex = 1
        '
        'btnallclear
        '
        Me.btnallclear.Location = New System.Drawing.Point(162, 253)
        Me.btnallclear.Name = "btnallclear"
        Me.btnallclear.Size = New System.Drawing.Size(75, 23)
        Me.btnallclear.TabIndex = 2
        Me.btnallclear.Text = "全部清除"
        Me.btnallclear.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(243, 253)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(75, 23)
        Me.btnok.TabIndex = 3
        Me.btnok.Text = "确定"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Location = New System.Drawing.Point(324, 253)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(75, 23)
        Me.btncancel.TabIndex = 4
        Me.btncancel.Text = "取消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'cmbrelation
        '
        Me.cmbrelation.FormattingEnabled = True
        Me.cmbrelation.Items.AddRange(New Object() {"且", "或"})
        Me.cmbrelation.Location = New System.Drawing.Point(219, 131)
        Me.cmbrelation.Name = "cmbrelation"
        Me.cmbrelation.Size = New System.Drawing.Size(121, 20)
        Me.cmbrelation.TabIndex = 5
        '
        'cmbcontent
        '
        Me.cmbcontent.FormattingEnabled = True
        Me.cmbcontent.Location = New System.Drawing.Point(83, 156)
        Me.cmbcontent.Name = "cmbcontent"
        Me.cmbcontent.Size = New System.Drawing.Size(121, 20)
        Me.cmbcontent.TabIndex = 6
        '
        'cmbcompare
        '
        Me.cmbcompare.FormattingEnabled = True
        Me.cmbcompare.Items.AddRange(New Object() {">", "<", "=", ">=", "<=", "<>", "包含"})
        Me.cmbcompare.Location = New System.Drawing.Point(176, 182)
        Me.cmbcompare.Name = "cmbcompare"
        Me.cmbcompare.Size = New System.Drawing.Size(121, 20)
        Me.cmbcompare.TabIndex = 7
        '
        'btndel
        '
        Me.btndel.Enabled = False
        Me.btndel.Location = New System.Drawing.Point(324, 11)
        Me.btndel.Name = "btndel"
        Me.btndel.Size = New System.Drawing.Size(73, 23)
        Me.btndel.TabIndex = 15
        Me.btndel.Text = "删除方案"
        Me.btndel.UseVisualStyleBackColor = True
        '
        'btnsave
        '
        Me.btnsave.Enabled = False
        Me.btnsave.Location = New System.Drawing.Point(251, 11)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(73, 23)
        Me.btnsave.TabIndex = 14
        Me.btnsave.Text = "保存方案"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'Planname
        '
        Me.Planname.FormattingEnabled = True
        Me.Planname.Location = New System.Drawing.Point(99, 12)
        Me.Planname.Name = "Planname"
        Me.Planname.Size = New System.Drawing.Size(152, 20)
        Me.Planname.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(34, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "过滤方案："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btncancel
        Me.ClientSize = New System.Drawing.Size(430, 289)
        Me.Controls.Add(Me.btndel)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.Planname)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.btnallclear)
        Me.Controls.Add(Me.C1FlexGrid1)
        Me.Controls.Add(Me.cmbcompare)
        Me.Controls.Add(Me.cmbcontent)
        Me.Controls.Add(Me.cmbrelation)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "过滤条件"
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents C1FlexGrid1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnallclear As System.Windows.Forms.Button
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents cmbrelation As System.Windows.Forms.ComboBox
    Friend WithEvents cmbcontent As System.Windows.Forms.ComboBox
    Friend WithEvents cmbcompare As System.Windows.Forms.ComboBox
    Friend WithEvents btndel As System.Windows.Forms.Button
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents Planname As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
