<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmadduser
    Inherits System.Windows.Forms.Form

    'form 重写 Dispose，以清理组件列表。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmadduser))
        Me.lblusername = New System.Windows.Forms.Label
        Me.lblnewpsw = New System.Windows.Forms.Label
        Me.lblconfirmpsw = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Txtname = New System.Windows.Forms.TextBox
        Me.Txtnewpsw = New System.Windows.Forms.TextBox
        Me.Txtconfirmpsw = New System.Windows.Forms.TextBox
        Me.L = New System.Windows.Forms.Label
        Me.M = New System.Windows.Forms.Label
        Me.H = New System.Windows.Forms.Label
        Me.btnok = New System.Windows.Forms.Button
        Me.btncancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblusername
        '
        Me.lblusername.AutoSize = True
        Me.lblusername.Location = New System.Drawing.Point(40, 31)
        Me.lblusername.Name = "lblusername"
        Me.lblusername.Size = New System.Drawing.Size(65, 12)
        Me.lblusername.TabIndex = 0
        Me.lblusername.Text = "用户名称："
        Me.lblusername.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblnewpsw
        '
        Me.lblnewpsw.AutoSize = True
        Me.lblnewpsw.Location = New System.Drawing.Point(40, 71)
        Me.lblnewpsw.Name = "lblnewpsw"
        Me.lblnewpsw.Size = New System.Drawing.Size(53, 12)
        Me.lblnewpsw.TabIndex = 1
        Me.lblnewpsw.Text = "新密码："
        Me.lblnewpsw.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblconfirmpsw
        '
        Me.lblconfirmpsw.AutoSize = True
        Me.lblconfirmpsw.Location = New System.Drawing.Point(40, 111)
        Me.lblconfirmpsw.Name = "lblconfirmpsw"
        Me.lblconfirmpsw.Size = New System.Drawing.Size(65, 12)
        Me.lblconfirmpsw.TabIndex = 2
        Me.lblconfirmpsw.Text = "确定密码："
        Me.lblconfirmpsw.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(40, 151)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "密码强度："
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Txtname
        '
        Me.Txtname.Location = New System.Drawing.Point(105, 27)
        Me.Txtname.Name = "Txtname"
        Me.Txtname.Size = New System.Drawing.Size(148, 21)
        Me.Txtname.TabIndex = 4
        '
        'Txtnewpsw
        '
        Me.Txtnewpsw.Location = New System.Drawing.Point(105, 68)
        Me.Txtnewpsw.Name = "Txtnewpsw"
        Me.Txtnewpsw.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Txtnewpsw.Size = New System.Drawing.Size(148, 21)
        Me.Txtnewpsw.TabIndex = 5
        '
        'Txtconfirmpsw
        '
        Me.Txtconfirmpsw.Location = New System.Drawing.Point(105, 109)
        Me.Txtconfirmpsw.Name = "Txtconfirmpsw"
        Me.Txtconfirmpsw.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Txtconfirmpsw.Size = New System.Drawing.Size(148, 21)
        Me.Txtconfirmpsw.TabIndex = 6
        '
        'L
        '
        Me.L.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.L.Location = New System.Drawing.Point(105, 150)
        Me.L.Name = "L"
        Me.L.Size = New System.Drawing.Size(50, 16)
        Me.L.TabIndex = 7
        Me.L.Text = "弱"
        Me.L.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'M
        '
        Me.M.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.M.Location = New System.Drawing.Point(154, 150)
        Me.M.Name = "M"
        Me.M.Size = New System.Drawing.Size(50, 16)
        Me.M.TabIndex = 8
        Me.M.Text = "中"
        Me.M.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'H
        '
        Me.H.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.H.Location = New System.Drawing.Point(203, 150)
        Me.H.Name = "H"
        Me.H.Size = New System.Drawing.Size(50, 16)
        Me.H.TabIndex = 9
        Me.H.Text = "强"
        Me.H.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(61, 187)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(75, 23)
        Me.btnok.TabIndex = 10
        Me.btnok.Text = "确定"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Location = New System.Drawing.Point(156, 187)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(75, 23)
        Me.btncancel.TabIndex = 11
        Me.btncancel.Text = "取消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'frmadduser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btncancel
        Me.ClientSize = New System.Drawing.Size(292, 225)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.H)
        Me.Controls.Add(Me.M)
        Me.Controls.Add(Me.L)
        Me.Controls.Add(Me.Txtconfirmpsw)
        Me.Controls.Add(Me.Txtnewpsw)
        Me.Controls.Add(Me.Txtname)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblconfirmpsw)
        Me.Controls.Add(Me.lblnewpsw)
        Me.Controls.Add(Me.lblusername)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmadduser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmadduser"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblusername As System.Windows.Forms.Label
    Friend WithEvents lblnewpsw As System.Windows.Forms.Label
    Friend WithEvents lblconfirmpsw As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Txtname As System.Windows.Forms.TextBox
    Friend WithEvents Txtnewpsw As System.Windows.Forms.TextBox
    Friend WithEvents Txtconfirmpsw As System.Windows.Forms.TextBox
    Friend WithEvents L As System.Windows.Forms.Label
    Friend WithEvents M As System.Windows.Forms.Label
    Friend WithEvents H As System.Windows.Forms.Label
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
End Class
