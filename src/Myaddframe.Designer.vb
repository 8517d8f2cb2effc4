<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Myaddframe
    Inherits C1.Win.C1FlexGrid.C1FlexGrid
#Region "Windows 窗体设计器生成的代码 "
  <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
    MyBase.New()
    'This call is required by the Windows Form Designer.
    InitializeComponent()
  End Sub
  'Form 重写 Dispose，以清理组件列表。
  <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not components Is Nothing Then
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
    CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.BackColor = System.Drawing.Color.Transparent
    Me.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
    Me.ColumnInfo = "1,0,0,0,0,0,Columns:"
    Me.Rows.Count = 1
    Me.Rows.Fixed = 0
    Me.ScrollBars = System.Windows.Forms.ScrollBars.None
    CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

  End Sub
#End Region
End Class
