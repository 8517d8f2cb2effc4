' Adds a new control to a form template under design, and rebuilds the design surface on undo.
' newcontrol appends a row to Tmbmx.DataTable from the frame the user drew (addframe). The row
' gets screen geometry, page geometry scaled against the background image and page size, shared
' ordering positions and per-type defaults. It then creates the matching custom control on
' MDIchild and wires it to the shared mouse handlers. The undo handler rejects every pending
' change to that table, disposes all controls and recreates them row by row through addcontrol, so
' the table is what the surface is rebuilt from. haschange marks unsaved edits.
Imports C1.Win.C1List
Imports C1.Data
Imports C1.Data.Express
Imports C1.Win.C1Input
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices

Partial Public Class frmnotesetup
    Inherits System.Windows.Forms.Form

#Region "变量定义"
    '基本变量

    '子变量
#End Region

#Region "设置模板"

    ''' <summary>
    ''' Reads addframe, toolbarsel, the scroll position and background image of MDIchild, and the
    ''' first row of Tpjmb, so a frame, a tool type and a template row must all exist before it is
    ''' called.
    ''' </summary>
    Private Sub newcontrol()
        ' Declared outside the Try so the Catch can remove the half-filled row.
        Dim aaa As C1DataRow = Nothing
        Try
            ' The two flags start False and limit the slot copy below to one source row per
            ' column; j starts at 0 and ends as the highest position found.
            Dim querychange As Boolean
            Dim printchange As Boolean
            Dim m As Short
            Dim j As Short

            aaa = Tmbmx.DataTable.AddNew()
            With aaa
                .Item("票据种类") = Tpjmb.Rows(0)("票据种类")

                .Item("票据模板名称") = Me.Text
                .Item("控件名称") = newname()
                .Item("M控件类型") = toolbarsel
                .Item("M加锁") = False
                ' AutoScrollPosition is negative when scrolled, so subtracting it turns the
                ' frame's client position into a position on the whole unscrolled surface; Left
                ' 350 with scroll X -50 stores 400.
                .Item("M左边距") = addframe.Left - MDIchild.AutoScrollPosition.X
                .Item("M顶边距") = addframe.Top - MDIchild.AutoScrollPosition.Y
                .Item("M宽度") = addframe.Width
                .Item("M高度") = addframe.Height
                .Item("M字体") = "宋体,9,常规"
                .Item("M预置数据") = ""
                .Item("MC1") = False

                .Item("MC2") = False
                .Item("MC3") = False
                .Item("MC4") = False
                .Item("MC5") = False
                .Item("MC6") = False


                .Item("MT1") = ""
                .Item("MT2") = ""
                .Item("MT3") = ""
                .Item("MT4") = ""
                .Item("MT5") = ""
                .Item("MT6") = ""


                .Item("p是否打印") = True
                ' The divisor is background-image pixels per page unit: an image 2000 wide with 页宽
                ' 200 gives 10, so 400 is stored as "40.00". The "#####.00" pattern drops the
                ' leading zero, so 0.5 becomes ".50".
                .Item("p左边距") = Format((addframe.Left - MDIchild.AutoScrollPosition.X) / (MDIchild.BackgroundImage.Width / Tpjmb.Rows(0)("页宽")), "#####.00")
                .Item("p顶边距") = Format((addframe.Top - MDIchild.AutoScrollPosition.Y) / (MDIchild.BackgroundImage.Height / Tpjmb.Rows(0)("页高")), "#####.00")

                .Item("p宽度") = Format(addframe.Width / (MDIchild.BackgroundImage.Width / Tpjmb.Rows(0)("页宽")), "#####.00")
                .Item("p高度") = Format(addframe.Height / (MDIchild.BackgroundImage.Height / Tpjmb.Rows(0)("页高")), "#####.00")


                .Item("p字符间隔") = "0"
                .Item("p字体") = "宋体,9,常规"
                .Item("p自动换行") = False
                .Item("p缩小字体填充") = False

                .Item("关联表名称") = ""
                .Item("关联表字段") = ""

                .Item("默认分组") = True
                .Item("分组") = ""
                .Item("查询表数据") = ""
                .Item("套打表数据") = ""
            End With
            ' Stops one short of the end so the row just added, at the end, is not compared with
            ' itself; deleted rows are skipped.
            For m = 0 To (Tmbmx.DataTable.Rows.Count - 2)
                If Not (Tmbmx.DataTable.Rows(m).RowState = DataRowStateEnum.Deleted) Then

                    ' One counter covers all three position columns, so the new control lands
                    ' after the largest of any of them: existing values 3, 5 and 4 give 6 for all
                    ' three.
                    If Tmbmx.DataTable.Rows(m)("查询表位置") > j Then j = Tmbmx.DataTable.Rows(m)("查询表位置")
                    If Tmbmx.DataTable.Rows(m)("套打表位置") > j Then j = Tmbmx.DataTable.Rows(m)("套打表位置")
                    If Tmbmx.DataTable.Rows(m)("TAB") > j Then j = Tmbmx.DataTable.Rows(m)("TAB")

                    ' Gives the new row as many empty pipe-separated slots as the first row that
                    ' has slots: "a|b|c" splits into 3 parts, appends "|||", and removing the last
                    ' character leaves "||", three empty slots.
                    If CStr(Tmbmx.DataTable.Rows(m)("查询表数据")).IndexOf("|") <> -1 And Not querychange Then
                        For Each i As String In Tmbmx.DataTable.Rows(m)("查询表数据").Split(New Char() {"|"c})
                            aaa("查询表数据") += "|"
                        Next
                        aaa("查询表数据") = aaa("查询表数据").ToString.Remove(Len(aaa("查询表数据").ToString) - 1, 1)
                        querychange = True
                    End If
                    ' Same slot copy for the print-table data, tracked by its own flag.
                    If CStr(Tmbmx.DataTable.Rows(m)("套打表数据")).IndexOf("|") <> -1 And Not printchange Then
                        For Each i As String In Tmbmx.DataTable.Rows(m)("套打表数据").Split(New Char() {"|"c})
                            aaa("套打表数据") += "|"
                        Next
                        aaa("套打表数据") = aaa("套打表数据").ToString.Remove(Len(aaa("套打表数据").ToString) - 1, 1)
                        printchange = True
                    End If

                End If
            Next

            ' With no earlier rows j stays 0, so the first control gets position 1 everywhere.
            aaa("查询表位置") = j + 1
            aaa("套打表位置") = j + 1
            aaa("TAB") = j + 1

            ' Each case builds the control at the frame's client position, adds it to MDIchild,
            ' wires the four mouse handlers, then sets the type's defaults in the row and copies
            ' them onto the control; a type matching no case keeps the row with only the general
            ' defaults and gets no control.
            Select Case toolbarsel
                Case "标签"
                    Dim Label1 As New Mylabel
                    Label1.Name = newname()
                    Label1.Location = New Point(addframe.Left, addframe.Top)
                    Label1.Size = New Size(addframe.Width, addframe.Height)
                    MDIchild.Controls.Add(Label1)
                    AddHandler Label1.MouseDown, AddressOf MyMouseDown
                    AddHandler Label1.MouseMove, AddressOf MyMouseMove
                    AddHandler Label1.MouseLeave, AddressOf MyMouseLeave
                    AddHandler Label1.MouseUp, AddressOf MyMouseUp

                    aaa("MT1") = "文本"
                    aaa("MT2") = "￥###,###,###,##0.00"
                    aaa("MT3") = "居中"
                    aaa("MT4") = "靠左"
                    aaa("MC2") = True
                    aaa("MC3") = True
                    ' The control is given the row's values as addcontrol gives them; the format
                    ' makes the background transparent, so the new label is made white after it.
                    Label1.MyCustomFormat = aaa("MT1")
                    Label1.CustomFormat = aaa("MT2")
                    Label1.MyTextAlign = aaa("MT3") + aaa("MT4")
                    Label1.Reducefont = aaa("MC2")
                    Label1.ClearText = aaa("MC3")
                    Label1.BackColor = Color.White

                ' Text box defaults; here Reducefont follows MC3 and ClearText follows MC5, not
                ' MC2 and MC3 as for labels.
                Case "编辑框"
                    Dim Textbox1 As New Mytextbox
                    Textbox1.Name = newname()
                    Textbox1.Location = New Point(addframe.Left, addframe.Top)
                    Textbox1.Size = New Size(addframe.Width, addframe.Height)
                    Textbox1.BorderStyle = BorderStyle.Fixed3D
                    Textbox1.Multiline = True
                    MDIchild.Controls.Add(Textbox1)
                    AddHandler Textbox1.MouseDown, AddressOf MyMouseDown
                    AddHandler Textbox1.MouseMove, AddressOf MyMouseMove
                    AddHandler Textbox1.MouseLeave, AddressOf MyMouseLeave
                    AddHandler Textbox1.MouseUp, AddressOf MyMouseUp

                    aaa("MC2") = True
                    aaa("MC3") = True
                    aaa("MC5") = True

                    aaa("MT1") = "文本"
                    aaa("MT2") = "￥###,###,###,##0.00"
                    aaa("MT3") = "居中"
                    aaa("MT4") = "靠左"
                    Textbox1.MyCustomFormat = aaa("MT1")
                    Textbox1.CustomFormat = aaa("MT2")
                    Textbox1.MyTextAlign = aaa("MT3") + aaa("MT4")
                    Textbox1.Reducefont = aaa("MC3")
                    Textbox1.ClearText = aaa("MC5")
                Case "日期"
                    Dim date1 As New Mydate
                    date1.Name = newname()
                    date1.Location = New Point(addframe.Left, addframe.Top)
                    date1.Size = New Size(addframe.Width, addframe.Height)
                    ' Splits the width into three parts after reserving three font heights: width
                    ' 150 with a 12-pixel font height gives (150 - 36) / 3 = 38.
                    date1.ItemWidth = CInt((addframe.Width - 3 * date1.Font.GetHeight()) / 3)

                    date1.Mydesignmode = True
                    MDIchild.Controls.Add(date1)
                    ' Mouse events are hooked on the inner grid and date editor, the parts that
                    ' receive clicks in the composite control.
                    AddHandler date1.C1FlexGrid1.MouseDown, AddressOf MyMouseDown
                    AddHandler date1.C1DateEdit1.MouseDown, AddressOf MyMouseDown
                    AddHandler date1.C1FlexGrid1.MouseMove, AddressOf MyMouseMove
                    AddHandler date1.C1DateEdit1.MouseMove, AddressOf MyMouseMove
                    AddHandler date1.C1FlexGrid1.MouseLeave, AddressOf MyMouseLeave
                    AddHandler date1.C1DateEdit1.MouseLeave, AddressOf MyMouseLeave
                    AddHandler date1.C1FlexGrid1.MouseUp, AddressOf MyMouseUp
                    AddHandler date1.C1DateEdit1.MouseUp, AddressOf MyMouseUp

                    aaa("MC2") = False
                    aaa("MC3") = True
                    aaa("MC4") = True
                    aaa("MT1") = "2007年1月1日"
                    aaa("MT2") = "yyyy年MM月dd日"
                    aaa("MT3") = "__年__月__日"
                    ' Stores the same width given to ItemWidth, so the row can recreate it.
                    aaa("MT4") = CInt((addframe.Width - 3 * date1.Font.GetHeight()) / 3)
                    ' The date's preset value is DBNull instead of the empty string set for other
                    ' types.
                    aaa("M预置数据") = System.DBNull.Value
                    date1.Dateformat = aaa("MT1")
                    date1.CustomFormat = aaa("MT2")
                    date1.Datelabel = aaa("MT3")
                    date1.Datelabelprint = aaa("MC2")
                    date1.DefaultValue = aaa("MC4")
                    ' Print spacing is a quarter of the printed width: "80.00" becomes "20.00";
                    ' the stored string width is converted back to a number for the division.
                    aaa("p字符间隔") = Format(aaa("p宽度") / 4, "###.00")
                Case "金额明细"
                    Dim money1 As New Mymoney
                    money1.Name = newname()
                    money1.Location = New Point(addframe.Left, addframe.Top)
                    money1.Size = New Size(addframe.Width, addframe.Height)
                    money1.myReadOnly = True

                    MDIchild.Controls.Add(money1)
                    AddHandler money1.MouseDown, AddressOf MyMouseDown
                    AddHandler money1.MouseMove, AddressOf MyMouseMove
                    AddHandler money1.MouseLeave, AddressOf MyMouseLeave
                    AddHandler money1.MouseUp, AddressOf MyMouseUp

                    aaa("MC3") = True
                    aaa("MC5") = True
                    aaa("MT1") = "￥"
                    aaa("MT2") = "15"
                    aaa("MT3") = "11"
                    money1.moneysign = aaa("MT1")
                    money1.fixrowsize = aaa("MT2")
                    money1.digit = aaa("MT3")
                    money1.fixrowtext = aaa("MC3")
                    ' Spacing divides the printed width by 11, the digit count put in MT3: a width
                    ' of 110 gives "10.00".
                    aaa("p字符间隔") = Format(aaa("p宽度") / 11, "###.00")
                    ' Print top is taken from the bottom edge raised by half the gap between
                    ' control height and the MT2 row size: top 100, height 40, MT2 15 gives 140 -
                    ' 12.5 = 127.5 pixels before scaling.
                    aaa("p顶边距") = Format((aaa("M顶边距") + aaa("M高度") - (aaa("M高度") - aaa("MT2")) / 2) / (MDIchild.BackgroundImage.Height / Tpjmb.Rows(0)("页高")), "#####.00")
                Case "间隔框"
                    Dim Space1 As New Myspace
                    Space1.Name = newname()
                    Space1.Location = New Point(addframe.Left, addframe.Top)
                    Space1.Size = New Size(addframe.Width, addframe.Height)
                    Space1.MyReadOnly = True

                    MDIchild.Controls.Add(Space1)
                    AddHandler Space1.MouseDown, AddressOf MyMouseDown
                    AddHandler Space1.MouseMove, AddressOf MyMouseMove
                    AddHandler Space1.MouseLeave, AddressOf MyMouseLeave
                    AddHandler Space1.MouseUp, AddressOf MyMouseUp

                    aaa("MC5") = True
                    aaa("MC3") = True

                    aaa("MT1") = "金额间隔"
                    aaa("MT2") = "5"
                    aaa("MT3") = "10"
                    aaa("MT4") = "9"
                    aaa("MT5") = "×"
                    aaa("MT6") = "16"
                    Space1.digit = aaa("MT4")
                    Space1.MyLabelWidth = aaa("MT6")
                    ' Print spacing for the spacer is one seventh of the printed width.
                    aaa("p字符间隔") = Format(aaa("p宽度") / 7, "###.00")
                Case "检查框"
                    Dim Checkbox1 As New Mycheckbox
                    Checkbox1.Name = newname()
                    Checkbox1.Location = New Point(addframe.Left, addframe.Top)
                    Checkbox1.Size = New Size(addframe.Width, addframe.Height)

                    Checkbox1.BorderStyle = BorderStyle.FixedSingle
                    ' Transparent back colour lets the template background show through the box.
                    Checkbox1.BackColor = Color.Transparent
                    MDIchild.Controls.Add(Checkbox1)
                    AddHandler Checkbox1.MouseDown, AddressOf MyMouseDown
                    AddHandler Checkbox1.MouseMove, AddressOf MyMouseMove
                    AddHandler Checkbox1.MouseLeave, AddressOf MyMouseLeave
                    AddHandler Checkbox1.MouseUp, AddressOf MyMouseUp

                    aaa("MC2") = True
                    aaa("MC4") = True
                    aaa("MT1") = "√空"
                Case "下拉框"
                    Dim Combo1 As New Mycombo
                    Combo1.Name = newname()
                    Combo1.Location = New Point(addframe.Left, addframe.Top)
                    Combo1.Size = New Size(addframe.Width, addframe.Height)

                    ' The inner C1Combo1 receives the mouse events, so the handlers are attached
                    ' to it.
                    Combo1.Mydesignmode = True
                    MDIchild.Controls.Add(Combo1)
                    AddHandler Combo1.C1Combo1.MouseDown, AddressOf MyMouseDown
                    AddHandler Combo1.C1Combo1.MouseMove, AddressOf MyMouseMove
                    AddHandler Combo1.C1Combo1.MouseLeave, AddressOf MyMouseLeave
                    AddHandler Combo1.C1Combo1.MouseUp, AddressOf MyMouseUp
                    aaa("MC1") = True
                    aaa("MC3") = True
                    aaa("MT1") = "关联数据源"
                    aaa("MT2") = "不排序"
                    aaa("MT3") = "居中"
                    aaa("MT4") = "靠左"
                Case "图片"
                    Dim Image1 As New Myimage
                    Image1.Name = newname()
                    Image1.Location = New Point(addframe.Left, addframe.Top)
                    Image1.Size = New Size(addframe.Width, addframe.Height)

                    MDIchild.Controls.Add(Image1)
                    AddHandler Image1.MouseDown, AddressOf MyMouseDown
                    AddHandler Image1.MouseMove, AddressOf MyMouseMove
                    AddHandler Image1.MouseLeave, AddressOf MyMouseLeave
                    AddHandler Image1.MouseUp, AddressOf MyMouseUp

                    aaa("MT2") = "3"
                    ' MT2 keeps the size mode as numeric text, so it is converted before
                    ' assignment.
                    Image1.SizeMode = CInt(aaa("MT2"))
                    ' Recomputes the print top with the same formula as the general default.
                    aaa("p顶边距") = Format((addframe.Top - MDIchild.AutoScrollPosition.Y) / (MDIchild.BackgroundImage.Height / Tpjmb.Rows(0)("页高")), "#####.00")

                Case "条形码"
                    Dim Barcode1 As New Mybarcode
                    Barcode1.Name = newname()
                    Barcode1.Location = New Point(addframe.Left, addframe.Top)
                    Barcode1.Size = New Size(addframe.Width, addframe.Height)

                    MDIchild.Controls.Add(Barcode1)
                    AddHandler Barcode1.MouseDown, AddressOf MyMouseDown
                    AddHandler Barcode1.MouseMove, AddressOf MyMouseMove
                    AddHandler Barcode1.MouseLeave, AddressOf MyMouseLeave
                    AddHandler Barcode1.MouseUp, AddressOf MyMouseUp

                    aaa("MC1") = True

                    aaa("MT1") = "15"
                    aaa("MT2") = "012345678905"
                    aaa("MT4") = "默认"

                    ' Same general print-top formula for the barcode.
                    aaa("p顶边距") = Format((addframe.Top - MDIchild.AutoScrollPosition.Y) / (MDIchild.BackgroundImage.Height / Tpjmb.Rows(0)("页高")), "#####.00")

            End Select
            ' Reached only when every step succeeded.
            haschange = True
        Catch ex As Exception
            ' Drops the new row so a failed insert leaves no partial row in the table.
            If aaa IsNot Nothing Then aaa.Delete()
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undo for the toolbar button and both menu items: reverts the table to its last accepted
    ''' state and rebuilds every control from it.
    ''' </summary>
    Private Sub 撤消ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click, 撤消ToolStripMenuItem.Click, 撤消ToolStripMenuItem1.Click
        Try

            ' Discards rows added, edits made and deletions since the last accepted state,
            ' restoring deleted rows.
            Tmbmx.DataTable.RejectChanges()
            addctl = False
            haschange = False
            ' Disposing a control removes it from its parent's collection, so walking backwards
            ' keeps the remaining indexes valid.
            For i As Integer = MDIchild.Controls.Count - 1 To 0 Step -1
                MDIchild.Controls(i).Dispose()
            Next
            MDIchild.Controls.Clear()
            ' Scrolls to the origin so client coordinates equal surface coordinates, which is how
            ' the row positions are stored.
            MDIchild.AutoScrollPosition = New Point(0, 0)
            For m As Integer = 0 To Tmbmx.DataTable.Rows.Count - 1
                ' Recreates a control for every row left after the rollback.
                addcontrol(m)
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


#End Region


End Class
