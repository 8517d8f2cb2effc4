<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCtlProprety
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
        Me.flex = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.MyTable = New System.Windows.Forms.ComboBox
        Me.cmbList = New System.Windows.Forms.ComboBox
        Me.cmbDialog = New System.Windows.Forms.ComboBox
        CType(Me.flex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flex
        '
        Me.flex.Cols.Count = 2
        Me.flex.Cols.Fixed = 0
        Me.flex.Rows.Count = 1
        Me.flex.Rows.Fixed = 1
        Me.flex.Cols(0).Caption = "属性"
        Me.flex.Cols(0).Width = 110
        Me.flex.Cols(0).AllowEditing = False
        Me.flex.Cols(1).Caption = "值"
        Me.flex.Cols(1).Width = 110
        Me.flex.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flex.Location = New System.Drawing.Point(0, 0)
        Me.flex.Name = "flex"
        Me.flex.Size = New System.Drawing.Size(247, 400)
        Me.flex.TabIndex = 0
        '
        'MyTable
        '
        Me.MyTable.FormattingEnabled = True
        Me.MyTable.Name = "MyTable"
        Me.MyTable.Size = New System.Drawing.Size(121, 20)
        Me.MyTable.TabIndex = 1
        Me.MyTable.Visible = False
        '
        'cmbList
        '
        Me.cmbList.FormattingEnabled = True
        Me.cmbList.Name = "cmbList"
        Me.cmbList.Size = New System.Drawing.Size(121, 20)
        Me.cmbList.TabIndex = 2
        Me.cmbList.Visible = False
        '
        'cmbDialog
        '
        Me.cmbDialog.FormattingEnabled = True
        Me.cmbDialog.Name = "cmbDialog"
        Me.cmbDialog.Size = New System.Drawing.Size(121, 20)
        Me.cmbDialog.TabIndex = 3
        Me.cmbDialog.Visible = False
        '
        'frmCtlProprety
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(247, 400)
        Me.Controls.Add(Me.flex)
        Me.Controls.Add(Me.MyTable)
        Me.Controls.Add(Me.cmbList)
        Me.Controls.Add(Me.cmbDialog)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCtlProprety"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "控件属性"
        CType(Me.flex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents flex As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents MyTable As System.Windows.Forms.ComboBox
    Friend WithEvents cmbList As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDialog As System.Windows.Forms.ComboBox
End Class
