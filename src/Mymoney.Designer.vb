<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Mymoney
    Inherits C1.Win.C1FlexGrid.C1FlexGrid

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Mymoney))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Mymoney
        '
        Me.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.AllowEditing = False
        Me.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.AutoGenerateColumns = False
        Me.AutoResize = False
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.ColumnInfo = "11,0,0,17,17,0,Columns:0{Caption:""亿"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "1{Caption:""千"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "2{Caption:""百"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "3{Caption:""十"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "4{Caption:""万"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "5{Caption:""千"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "6{Capti" & _
            "on:""百"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "7{Caption:""十"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "8{Caption:""元"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "9{C" & _
            "aption:""角"";}" & Global.Microsoft.VisualBasic.ChrW(9) & "10{Caption:""分"";}" & Global.Microsoft.VisualBasic.ChrW(9)
        Me.ExtendLastCol = True
        Me.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Location = New System.Drawing.Point(60, 56)
        Me.Rows.Count = 2
        Me.Rows.DefaultSize = 18
        Me.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.Size = New System.Drawing.Size(189, 38)
        Me.StyleInfo = resources.GetString("$this.StyleInfo")
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
