<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNet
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

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNet))
        Me.Label1 = New System.Windows.Forms.Label
        Me.LblIP = New System.Windows.Forms.Label
        Me.btncancel = New System.Windows.Forms.Button
        Me.btnok = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LblserverIP = New System.Windows.Forms.Label
        Me.TxtserverIP = New System.Windows.Forms.TextBox
        Me.Myclient = New System.Windows.Forms.RadioButton
        Me.Myserver = New System.Windows.Forms.RadioButton
        Me.AxWinsock1 = New AxMSWinsockLib.AxWinsock
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        CType(Me.AxWinsock1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(33, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "本机IP地址："
        '
        'LblIP
        '
        Me.LblIP.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.LblIP.Location = New System.Drawing.Point(127, 26)
        Me.LblIP.Name = "LblIP"
        Me.LblIP.Size = New System.Drawing.Size(153, 12)
        Me.LblIP.TabIndex = 2
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Location = New System.Drawing.Point(240, 169)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(75, 23)
        Me.btncancel.TabIndex = 6
        Me.btncancel.Text = "取消"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'btnok
        '
        Me.btnok.Location = New System.Drawing.Point(159, 169)
        Me.btnok.Name = "btnok"
        Me.btnok.Size = New System.Drawing.Size(75, 23)
        Me.btnok.TabIndex = 5
        Me.btnok.Text = "确定"
        Me.btnok.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LblserverIP)
        Me.GroupBox1.Controls.Add(Me.TxtserverIP)
        Me.GroupBox1.Controls.Add(Me.Myclient)
        Me.GroupBox1.Controls.Add(Me.Myserver)
        Me.GroupBox1.Location = New System.Drawing.Point(35, 60)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(298, 94)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "本机用途："
        '
        'LblserverIP
        '
        Me.LblserverIP.AutoSize = True
        Me.LblserverIP.Location = New System.Drawing.Point(96, 58)
        Me.LblserverIP.Name = "LblserverIP"
        Me.LblserverIP.Size = New System.Drawing.Size(65, 12)
        Me.LblserverIP.TabIndex = 3
        Me.LblserverIP.Text = "服务端IP："
        Me.LblserverIP.Visible = False
        '
        'TxtserverIP
        '
        Me.TxtserverIP.Location = New System.Drawing.Point(167, 54)
        Me.TxtserverIP.Name = "TxtserverIP"
        Me.TxtserverIP.Size = New System.Drawing.Size(113, 21)
        Me.TxtserverIP.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TxtserverIP, "填写服务端IP地址")
        Me.TxtserverIP.Visible = False
        '
        'Myclient
        '
        Me.Myclient.AutoSize = True
        Me.Myclient.Location = New System.Drawing.Point(19, 56)
        Me.Myclient.Name = "Myclient"
        Me.Myclient.Size = New System.Drawing.Size(59, 16)
        Me.Myclient.TabIndex = 1
        Me.Myclient.Text = "客户端"
        Me.Myclient.UseVisualStyleBackColor = True
        '
        'Myserver
        '
        Me.Myserver.AutoSize = True
        Me.Myserver.Checked = True
        Me.Myserver.Location = New System.Drawing.Point(20, 26)
        Me.Myserver.Name = "Myserver"
        Me.Myserver.Size = New System.Drawing.Size(59, 16)
        Me.Myserver.TabIndex = 0
        Me.Myserver.TabStop = True
        Me.Myserver.Text = "服务端"
        Me.ToolTip1.SetToolTip(Me.Myserver, "记下服务端IP地址,用于客户端注册时使用。")
        Me.Myserver.UseVisualStyleBackColor = True
        '
        'AxWinsock1
        '
        Me.AxWinsock1.Enabled = True
        Me.AxWinsock1.Location = New System.Drawing.Point(305, 12)
        Me.AxWinsock1.Name = "AxWinsock1"
        Me.AxWinsock1.OcxState = CType(resources.GetObject("AxWinsock1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxWinsock1.Size = New System.Drawing.Size(28, 28)
        Me.AxWinsock1.TabIndex = 8
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        '
        'frmNet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(361, 209)
        Me.Controls.Add(Me.AxWinsock1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnok)
        Me.Controls.Add(Me.LblIP)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "网络设置"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.AxWinsock1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LblIP As System.Windows.Forms.Label
    Friend WithEvents btncancel As System.Windows.Forms.Button
    Friend WithEvents btnok As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LblserverIP As System.Windows.Forms.Label
    Friend WithEvents TxtserverIP As System.Windows.Forms.TextBox
    Friend WithEvents Myclient As System.Windows.Forms.RadioButton
    Friend WithEvents Myserver As System.Windows.Forms.RadioButton
    Friend WithEvents AxWinsock1 As AxMSWinsockLib.AxWinsock
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
