' Declares the state and controls of a Windows Forms window that pulls data through OleDb adapters
' and prints it. The adapters, DataSets, tables and views all go through one connection taken from
' the main form. Fixed-size string grids and counters hold batch and multi-page print state. Menus
' and toolbar buttons are declared WithEvents, so handler methods can bind to them with Handles
' clauses. Dispose releases the designer's component container before the base form cleans up.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports C1.C1Excel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmnote
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both DataSets exist as soon as the form is built, but the DataTable fields below stay
    ''' Nothing until code assigns them, so check a table before using it.
    ''' </summary>
    Private DS1 As New DataSet
    Private DSzl As New DataSet
    Private Tpjmb As DataTable
    Private Tmbmx As DataTable
    Private Tzl As DataTable
    Private Tdyjz As DataTable
    Private Tuser As DataTable

    Private Tdataview As New DataView
    Private Fdataview As New DataView
    Private Jzdataview As New DataView

    ''' <summary>
    ''' Each adapter is made with no commands, so a SelectCommand must be set before Fill can run.
    ''' </summary>
    Private MyCommand1 As New OleDb.OleDbDataAdapter
    Private MyCommand2 As New OleDb.OleDbDataAdapter
    Private Mycommand3 As New OleDb.OleDbDataAdapter
    Private Mycommand4 As New OleDb.OleDbDataAdapter
    Private Mycommanduser As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' This field initializer reads the main form's default instance through My.Forms, which
    ''' creates that instance if none exists yet, and all adapters here share its connection.
    ''' </summary>
    Private MyCon As OleDb.OleDbConnection = My.Forms.frmmain.mycon

    '引用：frmprogress  参数：全局
    Private frmprogress As frmprogress
    ''' <summary>
    ''' In VB the number in brackets is the upper bound, so this array has 129 slots, indexed 0 to
    ''' 128.
    ''' </summary>
    Private comboleftcol(128) As Short
    Private comboopen As Boolean   '记录打印机状态
    Private consel As Short       '记录纸张的位置
    ''' <summary>
    ''' Batch state starts at 0, while the page counter starts at 1, so the first page is page 1.
    ''' </summary>
    Private batchcount As Short = 0 '记录批量打印状态
    Private pagenumber As Short = 1    '多页纸张计数
    Private msgdog As Boolean
    Private batchprintmode As Short
    ''' <summary>
    ''' This grid has 5049 by 501 string slots, about 2.53 million references, all Nothing at first.
    ''' It is allocated every time the form is created, taking about 20 MB of references in a 64-bit
    ''' process.
    ''' </summary>
    Private batchdata(5048, 500) As String
    ''' <summary>
    ''' This array has 5001 by 501 slots. It is allocated on construction like the grid above.
    ''' </summary>
    Private SQLdata(5000, 500) As String
    ''' <summary>
    ''' The top and left offsets both start at 10.
    ''' </summary>
    Private MyAdjustTop As Single = 10
    Private MyAdjustLeft As Single = 10
    ''' <summary>
    ''' The row number starts at -1, outside any zero-based row index, and the row count starts at
    ''' 0.
    ''' </summary>
    Private Myrownumber As Short = -1
    Private Myrowcount As Short = 0
    ''' <summary>
    ''' At class level, Dim has the same access as Private.
    ''' </summary>
    Dim MyRowFilter As String

    ''' <summary>
    ''' Field initializers run before this body, so the connection, adapters and arrays already
    ''' exist when InitializeComponent creates the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container stays Nothing when the designer added no components, and
        ' AndAlso skips the call in that case. When disposing is False, only the base cleanup
        ' runs.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This call runs on every path, so the base form always releases its window resources.
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 文件FToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 保存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 打印预览ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 打印ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 退出ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 设置SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 操作OToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 关联票据ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 资料表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 保存资料ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 票据登记ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 票据查询ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 票据设计ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 批量套打ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 公式编辑ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 新开票ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 编辑关系ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 生成票据ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnsave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnNotereg As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnNotesql As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnNoteset As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnbatchprint As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnFormula As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnData As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSavedata As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Lblquota As System.Windows.Forms.ToolStripLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents CoverPanel As System.Windows.Forms.Panel
    Friend WithEvents Btnnew As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' ActiveX host for a script engine. A second instance is declared further down.
    ''' </summary>
    Friend WithEvents AxScriptControl1 As AxMSScriptControl.AxScriptControl
    ''' <summary>
    ''' Combo box hosted on the tool strip, next to the label declared above it.
    ''' </summary>
    Friend WithEvents Cmbquota As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents btnCreateNote As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 最前页ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 上一页ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下一页ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 最后页ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mycontrol As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Mytoday As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents 导出票据数据ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 导入票据数据ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mydogonline As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents AxScriptControl2 As AxMSScriptControl.AxScriptControl
    Friend WithEvents BackPanel As System.Windows.Forms.Panel
End Class
