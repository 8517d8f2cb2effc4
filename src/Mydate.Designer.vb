<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mydate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Mydate))
        Me.C1FlexGrid1 = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.C1DateEdit1 = New C1.Win.C1Input.C1DateEdit
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1DateEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'C1FlexGrid1
        '
        Me.C1FlexGrid1.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.C1FlexGrid1.AutoResize = False
        Me.C1FlexGrid1.BackColor = System.Drawing.Color.Transparent
        Me.C1FlexGrid1.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.C1FlexGrid1.ColumnInfo = "6,0,0,20,0,0,Columns:0{Width:40;}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{Width:18" & _
            ";Caption:""年"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "2{Width:37;}" & Global.Microsoft.VisualBasic.ChrW(9) & "3{Width:" & _
            "20;Caption:""月"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "4{Width:40;}" & Global.Microsoft.VisualBasic.ChrW(9) & "5{Caption:""日"";}" & Global.Microsoft.VisualBasic.ChrW(9) & _
            ""
        Me.C1FlexGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1FlexGrid1.ExtendLastCol = True
        Me.C1FlexGrid1.Location = New System.Drawing.Point(0, 0)
        Me.C1FlexGrid1.Name = "C1FlexGrid1"
        Me.C1FlexGrid1.Rows.Count = 1
        Me.C1FlexGrid1.Rows.DefaultSize = 18
        Me.C1FlexGrid1.Rows.MinSize = 20
        Me.C1FlexGrid1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.C1FlexGrid1.ShowSort = False
        Me.C1FlexGrid1.Size = New System.Drawing.Size(177, 20)
        Me.C1FlexGrid1.StyleInfo = resources.GetString("C1FlexGrid1.StyleInfo")
        Me.C1FlexGrid1.TabIndex = 0
        '
        'C1DateEdit1
        '
        Me.C1DateEdit1.Calendar.UIStrings.Content = New String() {"&Clear:清除", "&Today:今天"}
        Me.C1DateEdit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.C1DateEdit1.EmptyAsNull = True
        Me.C1DateEdit1.FormatType = C1.Win.C1Input.FormatTypeEnum.CustomFormat
        Me.C1DateEdit1.Location = New System.Drawing.Point(0, 0)
        Me.C1DateEdit1.Name = "C1DateEdit1"
        Me.C1DateEdit1.Size = New System.Drawing.Size(177, 21)
        Me.C1DateEdit1.TabIndex = 1
        Me.C1DateEdit1.Tag = Nothing
        Me.C1DateEdit1.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'Mydate
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.C1FlexGrid1)
        Me.Controls.Add(Me.C1DateEdit1)
        Me.Name = "Mydate"
        Me.Size = New System.Drawing.Size(177, 20)
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1DateEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents C1FlexGrid1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1DateEdit1 As C1.Win.C1Input.C1DateEdit

End Class
