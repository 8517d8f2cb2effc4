<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Myspace
    Inherits Global.C1.Win.C1FlexGrid.C1FlexGrid

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Myspace))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Myspace
        '
        Me.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.AllowEditing = False
        Me.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.AutoGenerateColumns = False
        Me.AutoResize = False
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.ColumnInfo = "14,0,0,0,0,0,Columns:"
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExtendLastCol = True
        Me.Location = New System.Drawing.Point(317, 129)
        Me.Rows.Count = 1
        Me.Cols.DefaultSize = 25
        Me.Rows.DefaultSize = 25
        Me.Rows.Fixed = 0
        Me.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.Size = New System.Drawing.Size(352, 26)
        Me.Styles.Alternate.BackColor = System.Drawing.Color.White
        Me.Styles.Alternate.Border.Color = System.Drawing.Color.SteelBlue
        Me.Styles.Alternate.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Dotted
        Me.Styles.Fixed.BackColor = System.Drawing.Color.White
        Me.Styles.Fixed.Border.Color = System.Drawing.Color.SteelBlue
        Me.Styles.Fixed.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Dotted
        Me.Styles.Normal.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
