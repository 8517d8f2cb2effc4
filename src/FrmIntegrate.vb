' Partial form class that declares the designer controls of an integration window (toolstrip
' buttons, context-menu items, an Excel book component, a script control and a status label)
' alongside the data fields it works with. It holds datasets, data views, tables and OleDb
' adapters, plus string arrays for plans and print cells. Its connection field is copied from the
' main form's connection when the instance is built, so those adapters share it.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmintegrate
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnsql As System.Windows.Forms.ToolStripButton
    Friend WithEvents btncolstyle As System.Windows.Forms.ToolStripButton
    Friend WithEvents C1XLBook1 As C1.C1Excel.C1XLBook
    Friend WithEvents 多票联查ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 设置联查方案ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 删除全部行ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 替换数据ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 数值相同ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 号码递增ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AxScriptControl1 As AxMSScriptControl.AxScriptControl
    Friend WithEvents Mymessage As System.Windows.Forms.ToolStripStatusLabel

    Private DS1 As New System.Data.DataSet()
    Private Ds2 As New System.Data.DataSet()
    Private DSprintset As New System.Data.DataSet()
    Friend dv1 As New System.Data.DataView()
    Friend dvTab As New System.Data.DataView()
    Private mytable As System.Data.DataTable
    Private Tpjmb As System.Data.DataTable
    Private Tmbmx As System.Data.DataTable
    Private Tfa As System.Data.DataTable
    Private Tprintset As System.Data.DataTable
    Private MyCommand1 As New System.Data.OleDb.OleDbDataAdapter()
    Private MyCommandfa As New System.Data.OleDb.OleDbDataAdapter()
    Private Mycommandprintset As New System.Data.OleDb.OleDbDataAdapter()
    ''' <summary>
    ''' Field initializers run before the constructor body, and referencing My.Forms.frmmain creates
    ''' the main form's default instance if none exists yet.
    ''' </summary>
    Private MyCon As System.Data.OleDb.OleDbConnection = My.Forms.frmmain.mycon
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 129 entries, indices 0 to 128.
    ''' </summary>
    Private Myplan(128) As String
    Private haschange As Boolean = False
    Friend Printmode As Integer
    ''' <summary>
    ''' Inclusive bounds give 5001 by 501, about 2.5 million string slots allocated with every form
    ''' instance.
    ''' </summary>
    Public printcell(5000, 500) As String
    Private printdoc As New System.Drawing.Printing.PrintDocument()
    Friend Myformula As String
    ''' <summary>
    ''' Starts at -1, outside the zero-based range of valid row indices.
    ''' </summary>
    Friend Myrowsel As Short = -1
    Private c(512) As Boolean
    Friend Mydiaok As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposing the container releases the designer components it tracks; when called from
        ' finalization (disposing False) managed objects are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
