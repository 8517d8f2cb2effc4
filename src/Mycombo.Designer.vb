<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mycombo
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Dim Style1 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Dim Style2 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Dim Style3 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Dim Style4 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Dim Style5 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Mycombo))
        Dim Style6 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Dim Style7 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Dim Style8 As C1.Win.C1List.Style = New C1.Win.C1List.Style
        Me.C1Combo1 = New C1.Win.C1List.C1Combo
        Me.Mytextbox1 = New garroza.Mytextbox
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.C1Combo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Mytextbox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'C1Combo1
        '
        Me.C1Combo1.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.C1Combo1.Caption = ""
        Me.C1Combo1.CaptionHeight = 17
        Me.C1Combo1.CaptionStyle = Style1
        Me.C1Combo1.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.C1Combo1.ColumnCaptionHeight = 18
        Me.C1Combo1.ColumnFooterHeight = 18
        Me.C1Combo1.ContentHeight = 16
        Me.C1Combo1.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.C1Combo1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1Combo1.EditorBackColor = System.Drawing.SystemColors.Window
        Me.C1Combo1.EditorFont = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.C1Combo1.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.C1Combo1.EditorHeight = 16
        Me.C1Combo1.EvenRowStyle = Style2
        Me.C1Combo1.FooterStyle = Style3
        Me.C1Combo1.HeadingStyle = Style4
        Me.C1Combo1.HighLightRowStyle = Style5
        Me.C1Combo1.Images.Add(CType(resources.GetObject("C1Combo1.Images"), System.Drawing.Image))
        Me.C1Combo1.ItemHeight = 15
        Me.C1Combo1.Location = New System.Drawing.Point(0, 0)
        Me.C1Combo1.Margin = New System.Windows.Forms.Padding(0)
        Me.C1Combo1.MatchEntryTimeout = CType(2000, Long)
        Me.C1Combo1.MaxDropDownItems = CType(8, Short)
        Me.C1Combo1.MaxLength = 32767
        Me.C1Combo1.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.C1Combo1.Name = "C1Combo1"
        Me.C1Combo1.OddRowStyle = Style6
        Me.C1Combo1.RowDivider.Color = System.Drawing.Color.DarkGray
        Me.C1Combo1.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.C1Combo1.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.C1Combo1.SelectedStyle = Style7
        Me.C1Combo1.Size = New System.Drawing.Size(213, 22)
        Me.C1Combo1.Style = Style8
        Me.C1Combo1.TabIndex = 0
        Me.C1Combo1.PropBag = resources.GetString("C1Combo1.PropBag")
        '
        'Mytextbox1
        '
        Me.Mytextbox1.AutoSize = False
        Me.Mytextbox1.ClearText = False
        Me.Mytextbox1.CustomFormat = "###########0.00"
        Me.Mytextbox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Mytextbox1.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Mytextbox1.Location = New System.Drawing.Point(0, 0)
        Me.Mytextbox1.Multiline = True
        Me.Mytextbox1.MyCustomFormat = Nothing
        Me.Mytextbox1.MyTextAlign = Nothing
        Me.Mytextbox1.Name = "Mytextbox1"
        Me.Mytextbox1.Prefix = ""
        Me.Mytextbox1.Reducefont = False
        Me.Mytextbox1.Size = New System.Drawing.Size(213, 51)
        Me.Mytextbox1.TabIndex = 1
        Me.Mytextbox1.Tag = Nothing
        Me.Mytextbox1.TextDetached = True
        Me.Mytextbox1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
        Me.Mytextbox1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(119, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Visible = False
        '
        'Mycombo
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.C1Combo1)
        Me.Controls.Add(Me.Mytextbox1)
        Me.Name = "Mycombo"
        Me.Size = New System.Drawing.Size(213, 51)
        CType(Me.C1Combo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Mytextbox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Mytextbox1 As Mytextbox
    Friend WithEvents C1Combo1 As C1.Win.C1List.C1Combo
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
