' Applies one edit made in the property grid on frmCtlProprety to two places: a control laid out
' on the MDIchild design surface, and that control's record in Tmbmx.DataTable. The grid holds
' property names in column 0 and values in column 1. The handler reads the selected row, finds the
' record at MyPropretyrowsel, and looks up the live control by the record's 控件名称. A first Select
' handles properties that every control type shares; an If/ElseIf chain on M控件类型 then routes to a
' per-type Select, so one edit can pass through both stages. Several cases read or write
' neighbouring grid rows, so they rely on a fixed row order in the property list, and with Option
' Strict Off every member access on the looked-up control is late-bound.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Drawing.Printing
Partial Public Class frmnotesetup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works from flex.RowSel rather than from the event argument, which is never read, so the
    ''' edited row must still be the selected one when this runs. Almost every branch follows the
    ''' same pattern: write the value to the live control first, then to the matching DataTable
    ''' column. That keeps the design surface and the stored record in step. Any run-time error,
    ''' including a late-bound member the control does not have, ends in the Catch at the bottom.
    ''' </summary>
    Private Sub frmCtlProprety_flex_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        Try
            ' Column 0 holds the property's display label, and that label is the dispatch key. If
            ' a label in the grid changes without a matching change to its Case string, that
            ' property stops being handled without any error.
            Select Case frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 0)
                Case "名称"
                    ' An empty name is rejected and the stored 控件名称 is put back in the cell. Exit
                    ' Sub then skips the per-type stage and leaves haschange untouched.
                    If frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1) = "" Then
                        MsgBox("名称不能为空！", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                        frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1) = Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")
                        Exit Sub
                    Else
                        ' The counter is a Short, so a table with more than 32768 rows overflows
                        ' when the loop bound is converted, and the error ends in the Catch.
                        Dim i As Short
                        ' The scan includes the record being edited. Re-entering the control's
                        ' current name, for example renaming Label1 to Label1, therefore also
                        ' reports the name as used and reverts the cell, with no change made.
                        For i = 0 To Tmbmx.DataTable.Rows.Count - 1
                            If frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1) = Tmbmx.DataTable.Rows(i)("控件名称") Then
                                MsgBox("名称'" + Tmbmx.DataTable.Rows(i)("控件名称") + "'已被使用！", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                                frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1) = Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")
                                Exit Sub
                            End If
                        Next i
                        ' The live control must be renamed before the record is updated, because
                        ' Controls.Item is keyed by the old name still held in 控件名称. With these
                        ' two lines swapped, the lookup would search for the new name, get
                        ' Nothing, and fail in the Catch.
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).name = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("控件名称") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    End If

                ' The value goes to the control's value member and to M预置数据. For 下拉框 the per-type
                ' stage below then clears the live control again.
                Case "预置数据"
                    MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).value = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("M预置数据") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)

                Case "字体"
                    ' fontpreview turns the stored font text into what the control's font
                    ' receives. M字体 keeps the text form, which the width and height checks below
                    ' pass back through fontpreview.
                    MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).font = fontpreview(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1))
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("M字体") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)

                Case "顶边距"
                    ' Position and size values are assigned straight from the cell. A non-numeric
                    ' entry fails the late-bound conversion and is reported by the Catch, after
                    ' the record may already hold earlier changes.
                    MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Top = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("M顶边距") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    ' colorframe is called only after the new Top, left, width or height is in
                    ' place, so it receives the control at its updated bounds.
                    colorframe(MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")), True)

                Case "左边距"
                    MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).left = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("M左边距") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    colorframe(MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")), True)

                Case "宽度"
                    ' The width is compared with the font's GetHeight result. Answering No leaves
                    ' both the control and the record unchanged, but Exit Select only leaves this
                    ' first Select, so the per-type stage and the haschange line still run.
                    If frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1) < fontpreview(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("M字体")).GetHeight Then
                        If MsgBox("控件宽度小于字体宽度,可能导致不能完全显示字体,是否继续？", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Select
                    End If
                    MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).width = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("M宽度") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    colorframe(MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")), True)

                Case "高度"
                    ' Height uses the same test with 3 added. For example, a font whose GetHeight
                    ' is 12 prompts for any height below 15.
                    If frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1) < (fontpreview(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("M字体")).GetHeight + 3) Then
                        If MsgBox("控件高度小于字体高度,可能导致不能完全显示字体,是否继续？", MsgBoxStyle.Information + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Select
                    End If
                    MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).height = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("M高度") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    colorframe(MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")), True)

                Case "是否打印"
                    ' The print flags are stored only in the record's P columns and are never
                    ' applied to the on-screen control. CBool turns the grid's check value into
                    ' True or False.
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("P是否打印") = CBool(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1))

                Case "缩小打印字体填充"
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("P缩小字体填充") = CBool(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1))

                Case "打印自动换行"
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("P自动换行") = CBool(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1))

                Case "打印字符间隔"
                    ' Print spacing, font and print geometry are stored exactly as entered, with
                    ' no range check. A value the column cannot hold raises an error that ends in
                    ' the Catch.
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("P字符间隔") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)

                Case "打印字体"
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("P字体") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)

                Case "打印顶边距"
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("P顶边距") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)

                Case "打印左边距"
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("P左边距") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)

                Case "打印宽度"
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("P宽度") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)

                Case "打印高度"
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("P高度") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)

                ' 关联表名称, 关联表字段, 默认分组 and 分组 must sit on four consecutive grid rows in that order,
                ' because these cases reach one another through fixed offsets of +1, +2, +3, -1
                ' and -2.
                Case "关联表名称"
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("关联表名称") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    ' When 默认分组, two rows down, is ticked, the new table name also becomes the 分组
                    ' value, both in the record and in the 分组 cell three rows down.
                    If frmCtlProprety.flex(frmCtlProprety.flex.RowSel + 2, 1) Then
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("分组") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        frmCtlProprety.flex(frmCtlProprety.flex.RowSel + 3, 1) = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    End If

                Case "关联表字段"
                    ' A field name is required only when the table name one row up is non-empty.
                    ' In that case an empty field shows the warning and the record keeps its old
                    ' 关联表字段, though the cell itself is not reverted.
                    If CStr(frmCtlProprety.flex(frmCtlProprety.flex.RowSel - 1, 1)) <> "" And CStr(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)) = "" Then
                        MsgBox("系统检测到关联表名称存在而关联表字段为空,请设置关联表字段。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                    Else
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("关联表字段") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    End If

                Case "默认分组"
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("默认分组") = CBool(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1))
                    ' Ticking the box copies the table name from two rows up into 分组 and into the
                    ' 分组 cell one row down. Unticking it leaves 分组 as it was.
                    If frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1) Then
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("分组") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel - 2, 1)
                        frmCtlProprety.flex(frmCtlProprety.flex.RowSel + 1, 1) = frmCtlProprety.flex(frmCtlProprety.flex.RowSel - 2, 1)
                    End If

                Case "分组"
                    Tmbmx.DataTable.Rows(MyPropretyrowsel)("分组") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)

            End Select
            ' Exactly one per-type branch runs, chosen by M控件类型. A type not listed in this chain
            ' gets only the shared properties handled above.
            If Tmbmx.DataTable.Rows(MyPropretyrowsel)("M控件类型") = "标签" Then
                Select Case frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 0)
                    Case "显示边框"
                        ' Math.Abs(CInt(...)) turns a check value into 0 or 1: CInt(True) is -1 in
                        ' VB, so a ticked box gives 1 and an unticked one gives 0. The same
                        ' integer is sent to the control and stored in the MC column.
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).BorderStyle = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC1") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "缩小字体填充"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).reducefont = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC2") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "数值为零时清空"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).cleartext = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC3") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "分类"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Mycustomformat = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT1") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "格式"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).customformat = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT2") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "前缀"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).prefix = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT5") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "垂直对齐"
                        ' MyTextAlign is built with + from two adjacent cells: the vertical value
                        ' in this row and the horizontal value in the next row. 垂直对齐 must
                        ' therefore sit directly above 水平对齐. The control receives whatever +
                        ' produces for the two cell values.
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).MyTextAlign = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1) + frmCtlProprety.flex(frmCtlProprety.flex.RowSel + 1, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT3") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "水平对齐"
                        ' This mirrors the case above, reading the vertical value from the row
                        ' above. Either edit rebuilds the full alignment on the control, while
                        ' each record column keeps only its own half.
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).MyTextAlign = frmCtlProprety.flex(frmCtlProprety.flex.RowSel - 1, 1) + frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT4") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                End Select


            ElseIf Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("M控件类型") = "编辑框" Then
                Select Case frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 0)
                    Case "多行显示"
                        ' Multiline and the flags below receive the same 0 or 1 integer that the
                        ' record stores. Under Option Strict Off it is converted at run time
                        ' wherever the member expects a Boolean.
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Multiline = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC1") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "显示边框"
                        ' The text-box border is stored in MC2 as 0 or 1 but applied doubled,
                        ' giving 0 or 2. The label branch above applies its border value unscaled.
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).BorderStyle = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1))) * 2
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC2") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "缩小字体填充"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).reducefont = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC3") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "数值为零时清空"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).cleartext = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        ' MC column numbering differs per type. Here 数值为零时清空 uses MC5 and 只读 uses
                        ' MC4, whereas in the label branch 数值为零时清空 uses MC3, so code reading these
                        ' columns back must know the control type.
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC5") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "只读"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).ReadOnly = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC4") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "分类"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Mycustomformat = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT1") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "格式"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).customformat = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT2") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "前缀"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).prefix = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT5") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "垂直对齐"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).MyTextAlign = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1) + frmCtlProprety.flex(frmCtlProprety.flex.RowSel + 1, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT3") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "水平对齐"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).MyTextAlign = frmCtlProprety.flex(frmCtlProprety.flex.RowSel - 1, 1) + frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT4") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                End Select


            ElseIf Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("M控件类型") = "日期" Then
                Select Case frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 0)
                    Case "日期类型"
                        ' For this type the rows run 日期类型, 日期格式, 标签格式, 项目间隔. RowSel+3 here and
                        ' RowSel+1 under 标签格式 both land on 项目间隔.
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Dateformat = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT1") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        ' After the date type changes, Itemwidth is read back from the control
                        ' rather than computed here, so the grid shows whatever spacing the
                        ' control now reports. MT4 in the record is updated only when 项目间隔 itself
                        ' is edited.
                        frmCtlProprety.flex(frmCtlProprety.flex.RowSel + 3, 1) = MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Itemwidth

                    Case "日期格式"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).CustomFormat = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT2") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "标签格式"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Datelabel = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT3") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        ' This copies Itemwidth to 项目间隔, the row below 标签格式.
                        frmCtlProprety.flex(frmCtlProprety.flex.RowSel + 1, 1) = MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Itemwidth
                    Case "项目间隔"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Itemwidth = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT4") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "打印标签"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Datelabelprint = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC2") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "时间选择器"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).VisibleButtons = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC3") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "预置系统时间"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).defaultvalue = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC4") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "只读"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Myreadonly = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC5") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "日期打印间隔"
                        ' The date print spacing shares P字符间隔 with the general 打印字符间隔 row, so
                        ' whichever of the two is edited last wins.
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("P字符间隔") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                End Select


            ElseIf Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("M控件类型") = "金额明细" Then
                Select Case frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 0)
                    Case "货币符号"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).moneysign = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT1") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "金额栏高度"
                        ' A negative height shows the warning and stores nothing, but the cell
                        ' keeps the rejected value until it is edited again. Text that cannot be
                        ' compared with 0 as a number raises an error that ends in the Catch.
                        If frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1) >= 0 Then
                            MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).fixrowsize = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                            Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT2") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Else
                            MsgBox("金额栏高度必须大小等于零！", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                        End If
                    Case "金额位数"
                        ' The digit count must be at least 1. A value of 0 or below is refused the
                        ' same way, leaving both the control and MT3 unchanged.
                        If frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1) >= 1 Then
                            MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).digit = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                            Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT3") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Else
                            MsgBox("金额位数至少应保留一位！", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                        End If
                    Case "显示金额栏"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).fixrowtext = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC3") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "显示货币符"
                        ' Turning the currency symbol off overwrites it with a single space in
                        ' three places: the 货币符号 cell four rows up, the control, and MT1. Turning
                        ' it back on restores nothing; only MC5 changes.
                        If Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1))) = 0 Then
                            frmCtlProprety.flex(frmCtlProprety.flex.RowSel - 4, 1) = " "
                            MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).moneysign = " "
                            Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT1") = " "
                        End If
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC5") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "显示限额框"
                        ' For this type, 显示限额框 and 只读 are kept only in the record, and the live
                        ' control is not touched.
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC4") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "只读"
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC2") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "金额打印间隔"
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("P字符间隔") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                End Select


            ElseIf Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("M控件类型") = "间隔框" Then
                Select Case frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 0)
                    Case "类型"
                        ' Unlike 最高位 and 最低位 below, 类型 and 编码个数 pass the cell value straight
                        ' through without translating it to an index.
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Spacestyle = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT1") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "编码个数"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).digit = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT4") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "最高位"
                        Dim i As Short = 0
                        ' The position of the chosen label in this list is the stored index: 十亿 is
                        ' 0, 亿 is 1, and so on up to 角 at 10. A value not in the list matches
                        ' nothing, so neither the control nor MT2 changes.
                        For Each flag As String In "十亿;亿;千万;百万;十万;万;千;百;十;元;角".Split(";"c)
                            If flag = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1) Then
                                MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).highdigit = i
                                Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT2") = i
                                Exit For
                            End If
                            i = i + 1
                        Next flag
                    Case "最低位"
                        Dim i As Short = 0
                        ' This list starts one place lower, at 亿. The control receives the index
                        ' plus 2, while MT3 stores the plain index. For example, 元 is index 8
                        ' here, giving lowdigit 10 and MT3 8; in the 最高位 list 元 is index 9.
                        For Each flag As String In "亿;千万;百万;十万;万;千;百;十;元;角;分".Split(";"c)
                            If flag = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1) Then
                                MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).lowdigit = i + 2
                                Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT3") = i
                                Exit For
                            End If
                            i = i + 1
                        Next flag
                    Case "前缀"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).MyprefixLabel = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT5") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "标签宽度"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).MyLabelWidth = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT6") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "背景透明"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).MyBackTransparent = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC5") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "显示标签"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).MyDisplayLabel = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC3") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "只读"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).MyReadOnly = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC2") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "金额打印间隔"
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("P字符间隔") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                End Select


            ElseIf Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("M控件类型") = "检查框" Then
                Select Case frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 0)
                    Case "类型"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Style = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT1") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "控件分组"
                        ' 控件分组 is written to the record only.
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT2") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "默认状态"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Checked = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC1") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "显示边框"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).BorderStyle = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC2") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "只读"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).MyReadOnly = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC3") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "背景透明"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Mybackcolor = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC4") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                End Select


            ElseIf Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("M控件类型") = "下拉框" Then
                Select Case frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 0)
                    Case "预置数据"
                        ' The shared 预置数据 case above has already written the control's value and
                        ' M预置数据. This line resets only the live control to an empty string, so the
                        ' preset survives in the record but is not shown on the design surface.
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).value = ""
                    Case "分类"
                        ' 分类, 排序方式, both alignments, 多行显示, 缩小字体填充 and 关联票据号码 are record-only for
                        ' this type.
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT1") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "排序方式"
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT2") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "垂直对齐"
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT3") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "水平对齐"
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT4") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "多行显示"
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC5") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "显示边框"
                        ' The border is applied to the child control named C1Combo1 inside the
                        ' drop-down control. Unlike the other types, the record stores the doubled
                        ' value, 0 or 2, in MC1.
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).controls("C1Combo1").BorderStyle = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1))) * 2
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC1") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1))) * 2
                    Case "缩小字体填充"
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC3") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "关联票据号码"
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC4") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                End Select


            ElseIf Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("M控件类型") = "图片" Then
                Select Case frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 0)
                    Case "图片路径"
                        ' A path that does not exist is ignored without any message, leaving both
                        ' MT1 and the shown image unchanged.
                        If System.IO.File.Exists(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)) Then
                            ' Image.FromFile keeps the file locked for as long as the returned
                            ' image lives, and the image previously assigned to the control is not
                            ' disposed here.
                            MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Image = Image.FromFile(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1))
                            Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT1") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        End If
                    Case "图片格式"
                        Dim i As Short = 0
                        ' The index, from 0 for 默认 to 4 for 缩放, is assigned to SizeMode. These
                        ' five entries follow the member order of PictureBoxSizeMode: Normal,
                        ' StretchImage, AutoSize, CenterImage, Zoom.
                        For Each flag As String In "默认;拉伸;自动尺寸;居中;缩放".Split(";"c)
                            If flag = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1) Then
                                MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).SizeMode = i
                                Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT2") = i
                                Exit For
                            End If
                            i = i + 1
                        Next flag
                    Case "显示边框"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).BorderStyle = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC1") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                    Case "背景透明"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Mybackcolor = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC2") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                End Select


            ElseIf Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("M控件类型") = "条形码" Then
                Select Case frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 0)
                    Case "类型"
                        Dim i As Short = 0
                        ' Symbology receives the list index plus 1, while MT1 stores the index
                        ' itself. For example, Code39 gives Symbology 1 and MT1 0, and Code128
                        ' gives 11 and 10. Inserting or reordering entries shifts every stored
                        ' index after that point.
                        For Each flag As String In "Code39;Code39Extended;Code39Trioptic;Code93;Code93Extended;Code2of5;Interleaved2of5;MSICode;MSIPlessey;Codabar;Code128;Code128A;Code128B;Code128C;Code11;UPCA;UPCE;EAN13;EAN8;EAN99;JAN8;JAN13;Telepen;PostNet;RM4SCC;PZN;ISBN;UCCEAN128;DUN14".Split(";"c)
                            If flag = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1) Then
                                MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Symbology = i + 1
                                Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT1") = i
                                Exit For
                            End If
                            i = i + 1
                        Next flag
                    Case "样式数据"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).data = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT2") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "子样式数据"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).DataExtension = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT3") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "数据位置"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).Displayalign = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MT4") = frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)
                    Case "显示数据"
                        MDIchild.Controls.Item(Tmbmx.DataTable.Rows.Item(MyPropretyrowsel)("控件名称")).DisplayData = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                        Tmbmx.DataTable.Rows(MyPropretyrowsel)("MC1") = Math.Abs(CInt(frmCtlProprety.flex(frmCtlProprety.flex.RowSel, 1)))
                End Select

            End If

            ' This line is reached after every pass that raised no error and did not hit Exit Sub.
            ' That includes edits whose label matched no Case and size changes the user declined.
            haschange = True
        Catch err As Exception
            ' Errors are reported only as a message box, and writes made before the failure stay
            ' in place. A failure on a DataTable write can leave the control changed but the
            ' record not. Controls.Item returns Nothing for an unknown name, so a record whose
            ' 控件名称 has no matching control also ends up here.
            MsgBox(err.Message)
        End Try
    End Sub

End Class
