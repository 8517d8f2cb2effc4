' Declares the frmnotesetup form and the state it works with: a toolbar, a menu bar, a context
' menu, a status strip, data tables, OleDb adapters and flags. Dispose releases the designer's
' component container, then hands off to the base form. Field initializers run on construction,
' before the constructor calls InitializeComponent. As a result, DS1, the tables, the adapters,
' MyCon and the two helper forms exist before any designer setup happens.
Imports C1.Win.C1List
Imports C1.Win.C1FlexGrid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmnotesetup
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from finalization, so managed members must not be
        ' touched. components is Nothing when no container was created, and this guard handles
        ' both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs on both paths, so the base form always releases its handle and child controls
        ' even when the container step is skipped.
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these fields. Assigning a new object to a field
    ''' moves its handlers to that object.
    ''' </summary>
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnconproprety As System.Windows.Forms.ToolStripButton
    Friend WithEvents btndelcon As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnsave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btncancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnlock As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' Many menu items share a name with a toolbar button's purpose or a context-menu entry. The
    ''' captions and shortcuts for these items are set outside these declarations.
    ''' </summary>
    Friend WithEvents 编辑ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 加锁ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 控件属性ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除控件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 保存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 撤消ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 粘贴ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 公式编辑器ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TAB键顺序ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 全部智能打印定位ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 退出ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 控件CToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 标签ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 编辑框ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 日期ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 下拉框ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 金额明细ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 条形码ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 间隔框ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 检查框ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 图片ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 格式OToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 对齐AToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 左对齐ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 居中对齐ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 右对齐ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 顶端对齐ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 中间对齐ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 底部对齐ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 使大小相同MToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 平均间距SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 宽度ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 高度ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 两者ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 水平ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 垂直ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Displaystatus, Controllocation and Controlsize are status-strip labels held as fields so
    ''' code can update them directly.
    ''' </summary>
    Friend WithEvents Displaystatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Controllocation As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Controlsize As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnLabel As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnTextbox As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDate As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCombo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnMoney As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnBarcode As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSpace As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCheck As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Context-menu items reuse the main menu item names with a trailing 1, because every field
    ''' name in the class must be unique.
    ''' </summary>
    Friend WithEvents 加锁ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 复制ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 粘贴ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除控件ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 控件属性ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 保存ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 撤消ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 智能打印定位ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' DS1 and the New DataTables are never Nothing, and they start with no rows or columns.
    ''' </summary>
    Dim DS1 As New DataSet
    Dim Tmbmx As C1.Data.Express.C1ExpressTable
    ''' <summary>
    ''' Tpjmb and Tzl are Public, so other forms holding this instance can read or replace them.
    ''' </summary>
    Public Tpjmb As New DataTable
    Public Tzl As New DataTable
    Dim addframe As Myaddframe
    ''' <summary>
    ''' Each adapter is created empty. A select command and connection must be assigned before Fill
    ''' or Update will work.
    ''' </summary>
    Dim MyCommand1 As New OleDb.OleDbDataAdapter
    Dim MyCommand2 As New OleDb.OleDbDataAdapter
    Dim Mycommand3 As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' MyCon is read from frmmain.mycon once, when this form is constructed. It refers to the same
    ''' connection object, not a copy. If frmmain.mycon is Nothing at that moment, MyCon stays
    ''' Nothing even if frmmain sets it later.
    ''' </summary>
    Dim MyCon As OleDb.OleDbConnection = frmmain.mycon
    ''' <summary>
    ''' Each new frmnotesetup also constructs its own frmMDIchild and frmCtlProprety instances,
    ''' whether or not they are ever shown.
    ''' </summary>
    Private MDIchild As New frmMDIchild
    Private frmCtlProprety As New frmCtlProprety
    Dim toolbarsel As String
    Dim MyCopyText As String
    ''' <summary>
    ''' Mycontrol is given an initial value, whereas toolbarsel and MyCopyText start as Nothing.
    ''' Code that tests these strings must allow for both states.
    ''' </summary>
    Dim Mycontrol As String = ""
    ''' <summary>
    ''' All Boolean flags start False.
    ''' </summary>
    Dim addctl As Boolean
    Dim addmousedown As Boolean
    Dim ctrlkeydown As Boolean
    Dim ctlmove As Boolean
    Dim haschange As Boolean
    Dim FrameVisible As Boolean
    ''' <summary>
    ''' Point is a structure, so these four fields start at (0, 0) rather than Nothing.
    ''' </summary>
    Dim p, p1 As System.Drawing.Point
    Dim ep, ep1 As System.Drawing.Point
    ''' <summary>
    ''' consel and Mysender are typed Object. Using members on them needs a cast or late binding.
    ''' </summary>
    Dim consel As Object
    Dim Mysender As Object
    ''' <summary>
    ''' These counters are Short, so they hold values from -32768 to 32767.
    ''' </summary>
    Dim conselnumber As Short
    Dim MyPropretyrowsel As Short
    ''' <summary>
    ''' The field defaults to the EnumMousePointPosition member whose value is 0.
    ''' </summary>
    Dim m_MousePointPosition As EnumMousePointPosition
    ''' <summary>
    ''' The field shares its name with its type and stays Nothing until an instance is assigned,
    ''' unlike the helper forms created above.
    ''' </summary>
    Dim frmprogress As frmprogress

    ''' <summary>
    ''' The designer requires InitializeComponent here. Control fields are Nothing until it returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
