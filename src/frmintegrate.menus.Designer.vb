Partial Class frmintegrate
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnrun As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnalone As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnpreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnprint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnaddrow As System.Windows.Forms.ToolStripButton
    Friend WithEvents btndelrow As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnsave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btncancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents 文件FToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 数据ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 操作CToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 连续套打ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 单页套打ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 页面设置ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 打印预览ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 打印ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 退出ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导入数据ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 导出数据ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新增行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除行ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 保存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 取消ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 过滤ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 列属性ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 数据转入查询表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 数据转入套打表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 汇总计算ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 计算器ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents C1FlexGrid1 As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents btnsaveexcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnloadexcel As System.Windows.Forms.ToolStripButton
End Class
