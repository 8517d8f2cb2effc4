<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewTemp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewTemp))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.PringH = New System.Windows.Forms.RadioButton
        Me.PrintL = New System.Windows.Forms.RadioButton
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Pageheight = New System.Windows.Forms.NumericUpDown
        Me.Pagewidth = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Tempname = New System.Windows.Forms.TextBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Backimage = New C1.Win.C1Input.C1DropDownControl
        Me.btnok = New System.Windows.Forms.Button
        Me.btncancel = New System.Windows.Forms.Button
        Me.Printback = New System.Windows.Forms.CheckBox
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.Pageheight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pagewidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Backimage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(63, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "模板名称："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(63, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "所属上级："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(63, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "背景图片："
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.PringH)
        Me.GroupBox3.Controls.Add(Me.PrintL)
        Me.GroupBox3.Location = New System.Drawing.Point(64, 141)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(345, 57)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "打印方向"
        '
        'PringH
        '
        Me.PringH.AutoSize = True
        Me.PringH.Location = New System.Drawing.Point(223, 26)
        Me.PringH.Name = "PringH"
        Me.PringH.Size = New System.Drawing.Size(47, 16)
        Me.PringH.TabIndex = 1
        Me.PringH.Text = "纵向"
        Me.PringH.UseVisualStyleBackColor = True
        '
        'PrintL
        '
        Me.PrintL.AutoSize = True
        Me.PrintL.Checked = True
        Me.PrintL.Location = New System.Drawing.Point(75, 26)
        Me.PrintL.Name = "PrintL"
        Me.PrintL.Size = New System.Drawing.Size(47, 16)
        Me.PrintL.TabIndex = 0
        Me.PrintL.TabStop = True
        Me.PrintL.Text = "横向"
        Me.PrintL.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Pageheight)
        Me.GroupBox4.Controls.Add(Me.Pagewidth)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Location = New System.Drawing.Point(64, 204)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(345, 57)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "票据大小(毫米)"
        '
        'Pageheight
        '
        Me.Pageheight.DecimalPlaces = 1
        Me.Pageheight.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.Pageheight.Location = New System.Drawing.Point(239, 24)
        Me.Pageheight.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.Pageheight.Name = "Pageheight"
        Me.Pageheight.Size = New System.Drawing.Size(53, 21)
        Me.Pageheight.TabIndex = 3
        Me.Pageheight.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Pagewidth
        '
        Me.Pagewidth.DecimalPlaces = 1
        Me.Pagewidth.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.Pagewidth.Location = New System.Drawing.Point(91, 24)
        Me.Pagewidth.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.Pagewidth.Name = "Pagewidth"
        Me.Pagewidth.Size = New System.Drawing.Size(53, 21)
        Me.Pagewidth.TabIndex = 2
        Me.Pagewidth.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(202, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "页高："
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(53, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "页宽："
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tempname
        '
        Me.Tempname.Location = New System.Drawing.Point(134, 21)
        Me.Tempname.Name = "Tempname"
        Me.Tempname.Size = New System.Drawing.Size(275, 21)
        Me.Tempname.TabIndex = 5
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(134, 55)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(275, 20)
        Me.ComboBox1.TabIndex = 6
        '
        'Backimage
        '
        Me.Backimage.Location = New System.Drawing.Point(134, 89)
        Me.Backimage.Name = "Backimage"
        Me.Backimage.Size = New System.Drawing.Size(275, 21)
        Me.Backimage.TabIndex = 7
        Me.Backimage.Tag = Nothing
        Me.Backimage.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.Modal
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(232, 278)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(75, 23)
        Me.btnok.TabIndex = 8
        Me.btnok.Text = "确定"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Location = New System.Drawing.Point(322, 278)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(75, 23)
        Me.btncancel.TabIndex = 9
        Me.btncancel.Text = "取消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'Printback
        '
        Me.Printback.AutoSize = True
        Me.Printback.Location = New System.Drawing.Point(134, 119)
        Me.Printback.Name = "Printback"
        Me.Printback.Size = New System.Drawing.Size(120, 16)
        Me.Printback.TabIndex = 10
        Me.Printback.Text = "是否打印背景图片"
        Me.Printback.UseVisualStyleBackColor = True
        '
        'frmNewTemp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btncancel
        Me.ClientSize = New System.Drawing.Size(472, 320)
        Me.Controls.Add(Me.Printback)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.Backimage)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Tempname)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewTemp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmNewTemp"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.Pageheight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pagewidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Backimage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents PringH As System.Windows.Forms.RadioButton
    Friend WithEvents PrintL As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Pageheight As System.Windows.Forms.NumericUpDown
    Friend WithEvents Pagewidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Tempname As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Backimage As C1.Win.C1Input.C1DropDownControl
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents Printback As System.Windows.Forms.CheckBox
End Class
