' Builds one design-surface control from row i of Tmbmx.DataTable and places it on MDIchild. The
' method reads the "M控件类型" cell to pick one of nine control kinds. It then sets the control's
' position and size from the margin and size columns, and sets kind-specific properties from the
' MC* and MT* columns. The control is added to MDIchild, and mouse events are wired to the shared
' MyMouseDown, MyMouseMove, MyMouseLeave and MyMouseUp handlers. Tmbmx.DataTable must already hold
' the row and MDIchild must exist before this runs.
Imports System.Drawing.Printing
Imports System
Imports System.IO

Partial Public Class frmnotesetup
    Inherits System.Windows.Forms.Form

    '添加控件从模板中生成
    Private Sub addcontrol(ByVal i As Short)
        ' Any exception (index out of range, DBNull or a bad cast in an implicit conversion) ends
        ' work on this row. If it is thrown before Controls.Add, nothing is added. If it is thrown
        ' after, the control stays on MDIchild with only the handlers attached so far.
        Try
            ' The cell is compared with each string literal. A type value matching no case adds
            ' nothing and raises no error.
            Select Case Tmbmx.DataTable.Rows(i).Item("M控件类型")
                Case "标签"
                    Dim Lb As New Mylabel
                    Lb.Name = Tmbmx.DataTable.Rows(i).Item("控件名称")
                    ' Cells are converted implicitly to Integer. Location is relative to
                    ' MDIchild's client area because the control is added to MDIchild's Controls.
                    Lb.Location = New System.Drawing.Point(Tmbmx.DataTable.Rows(i).Item("M左边距"), Tmbmx.DataTable.Rows(i).Item("M顶边距"))
                    Lb.Size = New System.Drawing.Size(Tmbmx.DataTable.Rows(i).Item("M宽度"), Tmbmx.DataTable.Rows(i).Item("M高度"))
                    Lb.Font = fontpreview(Tmbmx.DataTable.Rows(i).Item("M字体"))
                    ' fontpreview is called a second time rather than reusing Font, so oldFont
                    ' receives its own call's result.
                    Lb.oldFont = fontpreview(Tmbmx.DataTable.Rows(i).Item("M字体"))
                    ' Math.Abs turns a flag stored as -1 into 1. For example, CShort(True) is -1
                    ' in VB, so the assigned value is 1.
                    Lb.BorderStyle = System.Math.Abs(CShort(Tmbmx.DataTable.Rows(i).Item("MC1")))
                    Lb.Reducefont = Tmbmx.DataTable.Rows(i).Item("MC2")
                    Lb.ClearText = System.Math.Abs(CInt(Tmbmx.DataTable.Rows(i).Item("MC3")))
                    Lb.MyCustomFormat = Tmbmx.DataTable.Rows(i).Item("MT1")
                    Lb.CustomFormat = Tmbmx.DataTable.Rows(i).Item("MT2")
                    Lb.Prefix = Tmbmx.DataTable.Rows(i).Item("MT5")
                    ' With late binding, two string cells are concatenated (for example "a" + "b"
                    ' gives "ab"), while two numeric cells are summed.
                    Lb.MyTextAlign = Tmbmx.DataTable.Rows(i).Item("MT3") + Tmbmx.DataTable.Rows(i).Item("MT4")
                    ' The preset text from M预置数据 is assigned after the format and prefix
                    ' properties have been set.
                    Lb.Value = Tmbmx.DataTable.Rows(i).Item("M预置数据")
                    MDIchild.Controls.Add(Lb)
                    ' Every case wires these same four handlers, so mouse handling on the design
                    ' surface is shared by all control kinds.
                    AddHandler Lb.MouseDown, AddressOf MyMouseDown
                    AddHandler Lb.MouseMove, AddressOf MyMouseMove
                    AddHandler Lb.MouseLeave, AddressOf MyMouseLeave
                    AddHandler Lb.MouseUp, AddressOf MyMouseUp

                ' The edit box reads the same layout columns as the label, but its MC numbering
                ' differs: MC1 to MC5 here map to Multiline, BorderStyle, Reducefont, ReadOnly and
                ' ClearText.
                Case "编辑框"
                    Dim Lb As New Mytextbox
                    Lb.Name = Tmbmx.DataTable.Rows(i).Item("控件名称")
                    Lb.Location = New System.Drawing.Point(Tmbmx.DataTable.Rows(i).Item("M左边距"), Tmbmx.DataTable.Rows(i).Item("M顶边距"))
                    Lb.Size = New System.Drawing.Size(Tmbmx.DataTable.Rows(i).Item("M宽度"), Tmbmx.DataTable.Rows(i).Item("M高度"))
                    Lb.Font = fontpreview(Tmbmx.DataTable.Rows(i).Item("M字体"))
                    Lb.oldFont = fontpreview(Tmbmx.DataTable.Rows(i).Item("M字体"))
                    Lb.Multiline = System.Math.Abs(CInt(Tmbmx.DataTable.Rows(i).Item("MC1")))
                    ' The flag is normalised to 0 or 1 and then doubled, giving 0 or 2. For
                    ' example, a stored -1 becomes 1 and then 2.
                    Lb.BorderStyle = System.Math.Abs(CInt(Tmbmx.DataTable.Rows(i).Item("MC2"))) * 2
                    Lb.Reducefont = System.Math.Abs(CInt(Tmbmx.DataTable.Rows(i).Item("MC3")))
                    ' After Abs, any nonzero value converts to True and 0 converts to False.
                    Lb.ReadOnly = System.Math.Abs(CInt(Tmbmx.DataTable.Rows(i).Item("MC4")))
                    Lb.ClearText = System.Math.Abs(CInt(Tmbmx.DataTable.Rows(i).Item("MC5")))
                    Lb.MyCustomFormat = Tmbmx.DataTable.Rows(i).Item("MT1")
                    Lb.CustomFormat = Tmbmx.DataTable.Rows(i).Item("MT2")
                    Lb.Prefix = Tmbmx.DataTable.Rows(i).Item("MT5")
                    Lb.MyTextAlign = Tmbmx.DataTable.Rows(i).Item("MT3") + Tmbmx.DataTable.Rows(i).Item("MT4")
                    MDIchild.Controls.Add(Lb)
                    AddHandler Lb.MouseDown, AddressOf MyMouseDown
                    AddHandler Lb.MouseMove, AddressOf MyMouseMove
                    AddHandler Lb.MouseLeave, AddressOf MyMouseLeave
                    AddHandler Lb.MouseUp, AddressOf MyMouseUp
                ' Unlike the label, this control gets its Font before Location and Size. The "MT"
                ' and "MC" columns carry different meanings for each control kind.
                Case "日期"
                    Dim lb As New Mydate
                    lb.Name = Tmbmx.DataTable.Rows(i).Item("控件名称")
                    lb.Font = fontpreview(Tmbmx.DataTable.Rows(i).Item("M字体"))
                    lb.Location = New System.Drawing.Point(Tmbmx.DataTable.Rows(i).Item("M左边距"), Tmbmx.DataTable.Rows(i).Item("M顶边距"))
                    lb.Size = New System.Drawing.Size(Tmbmx.DataTable.Rows(i).Item("M宽度"), Tmbmx.DataTable.Rows(i).Item("M高度"))
                    ' Mydesignmode is always True here, whatever the template row holds.
                    lb.Mydesignmode = True
                    lb.ItemWidth = Tmbmx.DataTable.Rows(i).Item("MT4")
                    lb.Dateformat = Tmbmx.DataTable.Rows(i).Item("MT1")
                    lb.CustomFormat = Tmbmx.DataTable.Rows(i).Item("MT2")
                    lb.Datelabel = Tmbmx.DataTable.Rows(i).Item("MT3")
                    ' Four flags (MC2 to MC5) are each normalised with Math.Abs, so a stored -1
                    ' becomes 1 before the implicit Boolean conversion.
                    lb.Datelabelprint = System.Math.Abs(CInt(Tmbmx.DataTable.Rows(i).Item("MC2")))
                    lb.VisibleButtons = System.Math.Abs(CInt(Tmbmx.DataTable.Rows(i).Item("MC3")))
                    lb.DefaultValue = System.Math.Abs(CInt(Tmbmx.DataTable.Rows(i).Item("MC4")))
                    lb.MyReadOnly = System.Math.Abs(CInt(Tmbmx.DataTable.Rows(i).Item("MC5")))
                    MDIchild.Controls.Add(lb)
                    ' Handlers attach to the inner C1FlexGrid1 and C1DateEdit1 rather than to the
                    ' wrapper, so presses on either inner part reach the shared handlers.
                    AddHandler lb.C1FlexGrid1.MouseDown, AddressOf MyMouseDown
                    AddHandler lb.C1DateEdit1.MouseDown, AddressOf MyMouseDown
                    AddHandler lb.C1FlexGrid1.MouseMove, AddressOf MyMouseMove
                    AddHandler lb.C1DateEdit1.MouseMove, AddressOf MyMouseMove
                    AddHandler lb.C1FlexGrid1.MouseLeave, AddressOf MyMouseLeave
                    AddHandler lb.C1DateEdit1.MouseLeave, AddressOf MyMouseLeave
                    AddHandler lb.C1FlexGrid1.MouseUp, AddressOf MyMouseUp
                    AddHandler lb.C1DateEdit1.MouseUp, AddressOf MyMouseUp

                Case "金额明细"
                    Dim Lb As New Mymoney
                    Lb.Name = Tmbmx.DataTable.Rows(i).Item("控件名称")
                    Lb.Location = New System.Drawing.Point(Tmbmx.DataTable.Rows(i).Item("M左边距"), Tmbmx.DataTable.Rows(i).Item("M顶边距"))
                    Lb.Size = New System.Drawing.Size(Tmbmx.DataTable.Rows(i).Item("M宽度"), Tmbmx.DataTable.Rows(i).Item("M高度"))
                    ' The preset value is assigned before Font and the display properties for this
                    ' kind.
                    Lb.value = Tmbmx.DataTable.Rows(i).Item("M预置数据")
                    Lb.Font = fontpreview(Tmbmx.DataTable.Rows(i).Item("M字体"))
                    Lb.moneysign = Tmbmx.DataTable.Rows(i).Item("MT1")
                    Lb.fixrowsize = Tmbmx.DataTable.Rows(i).Item("MT2")
                    Lb.digit = Tmbmx.DataTable.Rows(i).Item("MT3")
                    ' fixrowtext comes from an MC column, while the other display settings here
                    ' come from MT columns.
                    Lb.fixrowtext = Tmbmx.DataTable.Rows(i).Item("MC3")
                    ' Read-only is forced on for this kind, regardless of the template.
                    Lb.myReadOnly = True
                    MDIchild.Controls.Add(Lb)
                    AddHandler Lb.MouseDown, AddressOf MyMouseDown
                    AddHandler Lb.MouseMove, AddressOf MyMouseMove
                    AddHandler Lb.MouseLeave, AddressOf MyMouseLeave
                    AddHandler Lb.MouseUp, AddressOf MyMouseUp
                Case "间隔框"
                    Dim Lb As New Myspace
                    Lb.Name = Tmbmx.DataTable.Rows(i).Item("控件名称")
                    Lb.Location = New System.Drawing.Point(Tmbmx.DataTable.Rows(i).Item("M左边距"), Tmbmx.DataTable.Rows(i).Item("M顶边距"))
                    Lb.Size = New System.Drawing.Size(Tmbmx.DataTable.Rows(i).Item("M宽度"), Tmbmx.DataTable.Rows(i).Item("M高度"))
                    Lb.Font = fontpreview(Tmbmx.DataTable.Rows(i).Item("M字体"))
                    Lb.Spacestyle = Tmbmx.DataTable.Rows(i).Item("MT1")
                    Lb.digit = Tmbmx.DataTable.Rows(i).Item("MT4")
                    Lb.highdigit = Tmbmx.DataTable.Rows(i).Item("MT2")
                    ' Two is added to the stored value. For example, a stored 3 (or the string
                    ' "3", converted under late binding) gives 5.
                    Lb.lowdigit = Tmbmx.DataTable.Rows(i).Item("MT3") + 2
                    Lb.MyprefixLabel = Tmbmx.DataTable.Rows(i).Item("MT5")
                    Lb.MyLabelWidth = Tmbmx.DataTable.Rows(i).Item("MT6")
                    Lb.MyDisplayLabel = Tmbmx.DataTable.Rows(i).Item("MC3")
                    ' MC5 is assigned directly, with no Math.Abs normalisation, unlike the MC
                    ' flags of the label and edit box.
                    Lb.MyBackTransparent = Tmbmx.DataTable.Rows(i).Item("MC5")
                    ' Read-only is forced on here as well.
                    Lb.MyReadOnly = True
                    MDIchild.Controls.Add(Lb)
                    AddHandler Lb.MouseDown, AddressOf MyMouseDown
                    AddHandler Lb.MouseMove, AddressOf MyMouseMove
                    AddHandler Lb.MouseLeave, AddressOf MyMouseLeave
                    AddHandler Lb.MouseUp, AddressOf MyMouseUp
                Case "检查框"
                    Dim Lb As New Mycheckbox
                    Lb.Name = Tmbmx.DataTable.Rows(i).Item("控件名称")
                    Lb.Location = New System.Drawing.Point(Tmbmx.DataTable.Rows(i).Item("M左边距"), Tmbmx.DataTable.Rows(i).Item("M顶边距"))
                    Lb.Size = New System.Drawing.Size(Tmbmx.DataTable.Rows(i).Item("M宽度"), Tmbmx.DataTable.Rows(i).Item("M高度"))
                    Lb.Font = fontpreview(Tmbmx.DataTable.Rows(i).Item("M字体"))
                    Lb.BorderStyle = System.Math.Abs(CInt(Tmbmx.DataTable.Rows(i).Item("MC2")))
                    ' The MC1 cell converts implicitly to Boolean, so any nonzero value checks the
                    ' box.
                    Lb.Checked = Tmbmx.DataTable.Rows(i).Item("MC1")
                    Lb.Style = Tmbmx.DataTable.Rows(i).Item("MT1")
                    ' The background flag for this kind comes from MC4, not MC2 as for the image.
                    Lb.Mybackcolor = Tmbmx.DataTable.Rows(i).Item("MC4")
                    MDIchild.Controls.Add(Lb)
                    AddHandler Lb.MouseDown, AddressOf MyMouseDown
                    AddHandler Lb.MouseMove, AddressOf MyMouseMove
                    AddHandler Lb.MouseLeave, AddressOf MyMouseLeave
                    AddHandler Lb.MouseUp, AddressOf MyMouseUp
                Case "下拉框"
                    Dim Lb As New Mycombo
                    Lb.Name = Tmbmx.DataTable.Rows(i).Item("控件名称")
                    Lb.Font = fontpreview(Tmbmx.DataTable.Rows(i).Item("M字体"))
                    Lb.Location = New System.Drawing.Point(Tmbmx.DataTable.Rows(i).Item("M左边距"), Tmbmx.DataTable.Rows(i).Item("M顶边距"))
                    Lb.Size = New System.Drawing.Size(Tmbmx.DataTable.Rows(i).Item("M宽度"), Tmbmx.DataTable.Rows(i).Item("M高度"))
                    ' The border flag is doubled as for the edit box (0 or 2), but it is applied
                    ' to the inner C1Combo1.
                    Lb.C1Combo1.BorderStyle = System.Math.Abs(CInt(Tmbmx.DataTable.Rows(i).Item("MC1"))) * 2
                    Lb.Mydesignmode = True
                    MDIchild.Controls.Add(Lb)
                    ' Only the inner C1Combo1 receives the shared handlers, so the wrapper itself
                    ' raises no design-time mouse handling.
                    AddHandler Lb.C1Combo1.MouseDown, AddressOf MyMouseDown
                    AddHandler Lb.C1Combo1.MouseMove, AddressOf MyMouseMove
                    AddHandler Lb.C1Combo1.MouseLeave, AddressOf MyMouseLeave
                    AddHandler Lb.C1Combo1.MouseUp, AddressOf MyMouseUp
                Case "图片"
                    Dim Lb As New Myimage
                    Lb.Name = Tmbmx.DataTable.Rows(i).Item("控件名称")
                    Lb.Location = New System.Drawing.Point(Tmbmx.DataTable.Rows(i).Item("M左边距"), Tmbmx.DataTable.Rows(i).Item("M顶边距"))
                    Lb.Size = New System.Drawing.Size(Tmbmx.DataTable.Rows(i).Item("M宽度"), Tmbmx.DataTable.Rows(i).Item("M高度"))
                    ' File.Exists returns False instead of throwing for a missing or invalid path.
                    ' In that case the control is still added, without an image.
                    If File.Exists(Tmbmx.DataTable.Rows(i).Item("MT1")) Then
                        ' Image.FromFile keeps the file open while the image is alive, so the file
                        ' cannot be replaced during that time.
                        Lb.Image = System.Drawing.Image.FromFile(Tmbmx.DataTable.Rows(i).Item("MT1"))
                    End If
                    ' The MT2 cell is converted to an integer and assigned as the size-mode value.
                    Lb.SizeMode = CInt(Tmbmx.DataTable.Rows(i).Item("MT2"))
                    ' Same -1 to 1 normalisation as for the label border.
                    Lb.BorderStyle = System.Math.Abs(CShort(Tmbmx.DataTable.Rows(i).Item("MC1")))
                    Lb.Mybackcolor = Tmbmx.DataTable.Rows(i).Item("MC2")
                    MDIchild.Controls.Add(Lb)
                    AddHandler Lb.MouseDown, AddressOf MyMouseDown
                    AddHandler Lb.MouseMove, AddressOf MyMouseMove
                    AddHandler Lb.MouseLeave, AddressOf MyMouseLeave
                    AddHandler Lb.MouseUp, AddressOf MyMouseUp
                Case "条形码"
                    Dim Lb As New Mybarcode
                    Lb.Name = Tmbmx.DataTable.Rows(i).Item("控件名称")
                    Lb.Location = New System.Drawing.Point(Tmbmx.DataTable.Rows(i).Item("M左边距"), Tmbmx.DataTable.Rows(i).Item("M顶边距"))
                    Lb.Size = New System.Drawing.Size(Tmbmx.DataTable.Rows(i).Item("M宽度"), Tmbmx.DataTable.Rows(i).Item("M高度"))
                    Lb.Font = fontpreview(Tmbmx.DataTable.Rows(i).Item("M字体"))
                    Lb.DisplayData = Tmbmx.DataTable.Rows(i).Item("MC1")
                    ' CInt is applied after the addition, so the value assigned is one more than
                    ' the stored number. For example, a stored 0 gives 1.
                    Lb.Symbology = CInt(Tmbmx.DataTable.Rows(i).Item("MT1") + 1)
                    ' Data and DataExtension come straight from MT2 and MT3, with no checks here.
                    Lb.Data = Tmbmx.DataTable.Rows(i).Item("MT2")
                    Lb.DataExtension = Tmbmx.DataTable.Rows(i).Item("MT3")
                    ' DisplayAlign is set last; then the control is added and the handlers are
                    ' wired, as in the other cases.
                    Lb.DisplayAlign = Tmbmx.DataTable.Rows(i).Item("MT4")
                    MDIchild.Controls.Add(Lb)
                    AddHandler Lb.MouseDown, AddressOf MyMouseDown
                    AddHandler Lb.MouseMove, AddressOf MyMouseMove
                    AddHandler Lb.MouseLeave, AddressOf MyMouseLeave
                    AddHandler Lb.MouseUp, AddressOf MyMouseUp
            End Select
        Catch ex As Exception
            ' Only the message is shown and the exception is not rethrown, so the caller returns
            ' normally and cannot tell the row failed.
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
