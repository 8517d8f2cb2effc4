' Creates one field control on BackPanel from row i of the Tmbmx table. The "M控件类型" column picks
' which custom control type to build. Every case copies position, size and usually font from the
' shared columns, then maps the generic MC and MT columns onto properties whose meaning differs
' per control kind. Editable kinds send their events to the form's shared handlers
' (myValueChanged, MyMouseDown, MyEnter and others), and the sender tells them which field raised
' the event. The money-detail kind also refills the form's Cmbquota list. Any exception is shown
' in a message box and the call returns normally.
Imports System.IO

Partial Public Class frmnote
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' i is the row index into Tmbmx. The money-detail case reuses i as its loop counter after its
    ''' last row read, so code added after that loop must not read Tmbmx.Rows(i) again.
    ''' </summary>
    Private Sub Addcontrol(ByVal i As Short)
        Dim Mylabel1 As Mylabel
        Dim Mytext1 As Mytextbox
        Dim Mydate1 As Mydate
        Dim Mymoney1 As Mymoney
        Dim Strtemp() As String
        Dim Myspace1 As Myspace
        Dim Mycheck1 As Mycheckbox
        Dim Mycombo1 As Mycombo
        Dim Myimage1 As Myimage
        Dim Mybarcode1 As Mybarcode
        Try

            ' The column value is compared with each literal string. A type that matches no case
            ' adds nothing and raises no error.
            Select Case Tmbmx.Rows(i).Item("M控件类型")
                Case "标签"
                    Mylabel1 = New Mylabel
                    Mylabel1.Name = Tmbmx.Rows(i).Item("控件名称")
                    Mylabel1.Location = New Point(Tmbmx.Rows(i).Item("M左边距"), Tmbmx.Rows(i).Item("M顶边距"))
                    Mylabel1.Size = New Size(Tmbmx.Rows(i).Item("M宽度"), Tmbmx.Rows(i).Item("M高度"))
                    Mylabel1.Font = Fontpreview(Tmbmx.Rows(i).Item("M字体"))
                    Mylabel1.oldFont = Fontpreview(Tmbmx.Rows(i).Item("M字体"))
                    ' The MC columns hold flags. CShort(True) is -1 in VB, so Math.Abs turns a set
                    ' flag into 1 and a clear flag into 0 before it is used as a numeric property.
                    Mylabel1.BorderStyle = Math.Abs(CShort(Tmbmx.Rows(i).Item("MC1")))
                    Mylabel1.Reducefont = Tmbmx.Rows(i).Item("MC2")
                    Mylabel1.ClearText = Math.Abs(CInt(Tmbmx.Rows(i).Item("MC3")))
                    Mylabel1.MyCustomFormat = Tmbmx.Rows(i).Item("MT1")
                    Mylabel1.CustomFormat = Tmbmx.Rows(i).Item("MT2")
                    Mylabel1.Prefix = Tmbmx.Rows(i).Item("MT5")
                    Mylabel1.MyTextAlign = Tmbmx.Rows(i).Item("MT3") + Tmbmx.Rows(i).Item("MT4")
                    Mylabel1.Value = Tmbmx.Rows(i).Item("M预置数据")
                    Mylabel1.TabIndex = Tmbmx.Rows(i).Item("TAB")
                    BackPanel.Controls.Add(Mylabel1)
                Case "编辑框"
                    Mytext1 = New Mytextbox
                    Mytext1.Name = Tmbmx.Rows(i).Item("控件名称")
                    ' Multiline is set here from MC1, but the height check below can still turn it
                    ' off.
                    Mytext1.Multiline = Math.Abs(CInt(Tmbmx.Rows(i).Item("MC1")))
                    Mytext1.Location = New Point(Tmbmx.Rows(i).Item("M左边距"), Tmbmx.Rows(i).Item("M顶边距"))
                    Mytext1.Size = New Size(Tmbmx.Rows(i).Item("M宽度"), Tmbmx.Rows(i).Item("M高度"))
                    Mytext1.Font = Fontpreview(Tmbmx.Rows(i).Item("M字体"))
                    Mytext1.oldFont = Fontpreview(Tmbmx.Rows(i).Item("M字体"))
                    Mytext1.Value = Tmbmx.Rows(i).Item("M预置数据")
                    ' The flag is doubled, so a set MC2 becomes 2 and a clear one becomes 0. No
                    ' value of 1 can come from this column.
                    Mytext1.BorderStyle = Math.Abs(CInt(Tmbmx.Rows(i).Item("MC2"))) * 2
                    Mytext1.Reducefont = Math.Abs(CInt(Tmbmx.Rows(i).Item("MC3")))
                    Mytext1.ReadOnly = Math.Abs(CInt(Tmbmx.Rows(i).Item("MC4")))
                    Mytext1.ClearText = Math.Abs(CInt(Tmbmx.Rows(i).Item("MC5")))
                    Mytext1.CustomFormat = Tmbmx.Rows(i).Item("MT2")
                    Mytext1.MyCustomFormat = Tmbmx.Rows(i).Item("MT1")
                    Mytext1.Prefix = Tmbmx.Rows(i).Item("MT5")
                    Mytext1.MyTextAlign = Tmbmx.Rows(i).Item("MT3") + Tmbmx.Rows(i).Item("MT4")
                    Mytext1.TabIndex = Tmbmx.Rows(i).Item("TAB")
                    ' This check must run after Size and Font are assigned. If the box cannot fit
                    ' two lines of the font, it is forced to a single line even when MC1 asked for
                    ' multiline. For example, with a font height of 12 and a box height of 20, 20
                    ' is less than 24, so Multiline becomes False.
                    If Mytext1.Height < Mytext1.Font.GetHeight * 2 Then
                        Mytext1.Multiline = False
                    End If
                    BackPanel.Controls.Add(Mytext1)

                    ' These handlers are shared by every text field. They read the sender to find
                    ' which control raised the event.
                    AddHandler Mytext1.ValueChanged, AddressOf myValueChanged
                    AddHandler Mytext1.MouseDown, AddressOf MyMouseDown
                    AddHandler Mytext1.GotFocus, AddressOf MyGotFocus
                    AddHandler Mytext1.Enter, AddressOf MyEnter

                Case "日期"
                    Mydate1 = New Mydate
                    Mydate1.Name = Tmbmx.Rows(i).Item("控件名称")
                    Mydate1.Font = Fontpreview(Tmbmx.Rows(i).Item("M字体"))
                    Mydate1.Location = New Point(Tmbmx.Rows(i).Item("M左边距"), Tmbmx.Rows(i).Item("M顶边距"))
                    Mydate1.Size = New Size(Tmbmx.Rows(i).Item("M宽度"), Tmbmx.Rows(i).Item("M高度"))
                    Mydate1.ItemWidth = Tmbmx.Rows(i).Item("MT4")
                    Mydate1.Dateformat = Tmbmx.Rows(i).Item("MT1")
                    Mydate1.CustomFormat = Tmbmx.Rows(i).Item("MT2")
                    Mydate1.Datelabel = Tmbmx.Rows(i).Item("MT3")
                    Mydate1.Mydesignmode = False
                    Mydate1.Datelabelprint = Math.Abs(CInt(Tmbmx.Rows(i).Item("MC2")))
                    Mydate1.VisibleButtons = Math.Abs(CInt(Tmbmx.Rows(i).Item("MC3")))
                    Mydate1.DefaultValue = Math.Abs(CInt(Tmbmx.Rows(i).Item("MC4")))
                    Mydate1.TabIndex = Tmbmx.Rows(i).Item("TAB")
                    ' Only the date case checks for DBNull. The other kinds assign "M预置数据"
                    ' directly to their value property.
                    If Not IsDBNull(Tmbmx.Rows(i).Item("M预置数据")) Then
                        Mydate1.C1DateEdit1.Value = Tmbmx.Rows(i).Item("M预置数据")
                    End If
                    BackPanel.Controls.Add(Mydate1)
                    ' Value changes and text changes on the inner date edit both go to
                    ' myValueChanged. The mouse-down events of the edit and of its grid both go to
                    ' MyMouseDown.
                    AddHandler Mydate1.C1DateEdit1.ValueChanged, AddressOf myValueChanged
                    AddHandler Mydate1.C1DateEdit1.TextChanged, AddressOf myValueChanged
                    AddHandler Mydate1.C1DateEdit1.MouseDown, AddressOf MyMouseDown
                    AddHandler Mydate1.C1FlexGrid1.MouseDown, AddressOf MyMouseDown

                Case "金额明细"
                    Mymoney1 = New Mymoney
                    Mymoney1.Name = Tmbmx.Rows(i).Item("控件名称")
                    Mymoney1.Location = New Point(Tmbmx.Rows(i).Item("M左边距"), Tmbmx.Rows(i).Item("M顶边距"))
                    Mymoney1.Size = New Size(Tmbmx.Rows(i).Item("M宽度"), Tmbmx.Rows(i).Item("M高度"))
                    Mymoney1.value = Tmbmx.Rows(i).Item("M预置数据")
                    Mymoney1.Font = Fontpreview(Tmbmx.Rows(i).Item("M字体"))
                    Mymoney1.moneysign = Tmbmx.Rows(i).Item("MT1")
                    Mymoney1.fixrowsize = Tmbmx.Rows(i).Item("MT2")
                    ' digit is used below to slice the unit-name list, so it must stay between 0
                    ' and 12.
                    Mymoney1.digit = CShort(Tmbmx.Rows(i).Item("MT3"))
                    Mymoney1.fixrowtext = CBool(Tmbmx.Rows(i).Item("MC3"))
                    Mymoney1.TabIndex = Tmbmx.Rows(i).Item("TAB")
                    ' Lblquota follows the MC4 flag of the most recently built money control.
                    ' Cmbquota, in contrast, is only switched on when hidden, so once any money
                    ' row shows it, later rows never hide it.
                    Lblquota.Visible = Tmbmx.Rows(i).Item("MC4")
                    If Cmbquota.Visible = False Then
                        Cmbquota.Visible = CBool(Tmbmx.Rows(i).Item("MC4"))
                    End If
                    ' Each money row with MC4 set clears and rebuilds the combo list. The list
                    ' therefore reflects the last such row.
                    If Tmbmx.Rows(i).Item("MC4") = True Then
                        Cmbquota.Items.Clear()
                        Cmbquota.Items.Add("(无)")
                        ' The twelve unit names run from the largest place down to the smallest,
                        ' so the last digit entries are the places this control displays.
                        Strtemp = "十亿;亿;千万;百万;十万;万;千;百;十;元;角;分".Split(";")
                        ' i is reused here as the loop counter, overwriting the row index. Each
                        ' item comes from index i + (12 - digit). For example, digit 5 gives
                        ' indices 7 to 11, which are 百;十;元;角;分. A digit of 0 adds only "(无)". A
                        ' digit above 12 gives a negative index, which throws and ends in the
                        ' Catch.
                        For i = 0 To Mymoney1.digit - 1
                            Cmbquota.Items.Add(Strtemp(i + (12 - Mymoney1.digit)))
                        Next
                        ' "(无)" is always the first item, so it is the selection after every
                        ' rebuild.
                        Cmbquota.Text = "(无)"
                    End If
                    BackPanel.Controls.Add(Mymoney1)
                    AddHandler Mymoney1.TextChanged, AddressOf myValueChanged
                    AddHandler Mymoney1.MouseDown, AddressOf MyMouseDown

                Case "间隔框"
                    Myspace1 = New Myspace
                    Myspace1.Name = Tmbmx.Rows(i).Item("控件名称")
                    Myspace1.Location = New Point(Tmbmx.Rows(i).Item("M左边距"), Tmbmx.Rows(i).Item("M顶边距"))
                    Myspace1.Size = New Size(Tmbmx.Rows(i).Item("M宽度"), Tmbmx.Rows(i).Item("M高度"))
                    Myspace1.Font = Fontpreview(Tmbmx.Rows(i).Item("M字体"))
                    Myspace1.Spacestyle = Tmbmx.Rows(i).Item("MT1")
                    Myspace1.digit = Tmbmx.Rows(i).Item("MT4")
                    Myspace1.highdigit = Tmbmx.Rows(i).Item("MT2")
                    ' The value read from MT3 is offset by two before it is stored in lowdigit.
                    Myspace1.lowdigit = Tmbmx.Rows(i).Item("MT3") + 2
                    Myspace1.MyprefixLabel = Tmbmx.Rows(i).Item("MT5")
                    Myspace1.MyLabelWidth = Tmbmx.Rows(i).Item("MT6")
                    Myspace1.MyDisplayLabel = Tmbmx.Rows(i).Item("MC3")
                    Myspace1.MyBackTransparent = Tmbmx.Rows(i).Item("MC5")
                    Myspace1.TabIndex = Tmbmx.Rows(i).Item("TAB")

                    BackPanel.Controls.Add(Myspace1)
                    ' In this case Value is assigned after the control is added to BackPanel. The
                    ' label and text cases assign their value before adding.
                    Myspace1.Value = Tmbmx.Rows(i).Item("M预置数据")

                    AddHandler Myspace1.TextChanged, AddressOf myValueChanged
                    AddHandler Myspace1.MouseDown, AddressOf MyMouseDown
                    AddHandler Myspace1.Enter, AddressOf MyEnter

                Case "检查框"
                    Mycheck1 = New Mycheckbox
                    Mycheck1.Name = Tmbmx.Rows(i).Item("控件名称")
                    Mycheck1.Location = New Point(Tmbmx.Rows(i).Item("M左边距"), Tmbmx.Rows(i).Item("M顶边距"))
                    Mycheck1.Size = New Size(Tmbmx.Rows(i).Item("M宽度"), Tmbmx.Rows(i).Item("M高度"))
                    Mycheck1.Font = Fontpreview(Tmbmx.Rows(i).Item("M字体"))
                    Mycheck1.BorderStyle = Math.Abs(CInt(Tmbmx.Rows(i).Item("MC2")))
                    Mycheck1.Checked = Tmbmx.Rows(i).Item("MC1")
                    Mycheck1.Style = Tmbmx.Rows(i).Item("MT1")
                    Mycheck1.TabIndex = Tmbmx.Rows(i).Item("TAB")
                    Mycheck1.Mybackcolor = Tmbmx.Rows(i).Item("MC4")
                    BackPanel.Controls.Add(Mycheck1)
                    AddHandler Mycheck1.MouseDown, AddressOf MyMouseDown
                Case "下拉框"
                    Mycombo1 = New Mycombo
                    Mycombo1.Name = Tmbmx.Rows(i).Item("控件名称")
                    Mycombo1.Font = Fontpreview(Tmbmx.Rows(i).Item("M字体"))
                    Mycombo1.oldFont = Fontpreview(Tmbmx.Rows(i).Item("M字体"))
                    Mycombo1.Location = New Point(Tmbmx.Rows(i).Item("M左边距"), Tmbmx.Rows(i).Item("M顶边距"))
                    Mycombo1.Size = New Size(Tmbmx.Rows(i).Item("M宽度"), Tmbmx.Rows(i).Item("M高度"))
                    Mycombo1.C1Combo1.BorderStyle = Math.Abs(CInt(Tmbmx.Rows(i).Item("MC1"))) * 2
                    Mycombo1.Reducefont = Tmbmx.Rows(i).Item("MC3")
                    Mycombo1.Datastyle = Tmbmx.Rows(i).Item("MT1")
                    Mycombo1.MyTextAlign = Tmbmx.Rows(i).Item("MT3") + Tmbmx.Rows(i).Item("MT4")
                    Mycombo1.TabIndex = Tmbmx.Rows(i).Item("TAB")
                    ' The preset data is passed to Addrowdata rather than to a value property,
                    ' unlike the label and text cases.
                    Mycombo1.Addrowdata = Tmbmx.Rows(i).Item("M预置数据")
                    BackPanel.Controls.Add(Mycombo1)
                    AddHandler Mycombo1.C1Combo1.TextChanged, AddressOf myValueChanged
                    AddHandler Mycombo1.C1Combo1.MouseDown, AddressOf MyMouseDown
                    ' The combo's inner text box also sends mouse-down events to MyMouseDown, so
                    ' the same handler runs whichever part of the combo is clicked.
                    AddHandler Mycombo1.Mytextbox1.MouseDown, AddressOf MyMouseDown
                    ' Opening and closing the drop-down go to MycomboOpen and Mycomboclose.
                    AddHandler Mycombo1.C1Combo1.Open, AddressOf MycomboOpen
                    AddHandler Mycombo1.C1Combo1.Close, AddressOf Mycomboclose
                    AddHandler Mycombo1.C1Combo1.Enter, AddressOf MyEnter
                Case "图片"
                    Myimage1 = New Myimage
                    Myimage1.Name = Tmbmx.Rows(i).Item("控件名称")
                    Myimage1.Location = New Point(Tmbmx.Rows(i).Item("M左边距"), Tmbmx.Rows(i).Item("M顶边距"))
                    Myimage1.Size = New Size(Tmbmx.Rows(i).Item("M宽度"), Tmbmx.Rows(i).Item("M高度"))
                    ' If the path in MT1 does not point to an existing file, the picture stays
                    ' empty and no error is raised. Image.FromFile keeps the file open for as long
                    ' as the image is alive.
                    If File.Exists(Tmbmx.Rows(i).Item("MT1")) Then
                        Myimage1.Image = Image.FromFile(Tmbmx.Rows(i).Item("MT1"))
                    End If
                    Myimage1.SizeMode = Tmbmx.Rows(i).Item("MT2")
                    Myimage1.BorderStyle = Math.Abs(CShort(Tmbmx.Rows(i).Item("MC1")))
                    Myimage1.Mybackcolor = Tmbmx.Rows(i).Item("MC2")
                    Myimage1.TabIndex = Tmbmx.Rows(i).Item("TAB")
                    BackPanel.Controls.Add(Myimage1)
                Case "条形码"
                    Mybarcode1 = New Mybarcode
                    Mybarcode1.Name = Tmbmx.Rows(i).Item("控件名称")
                    Mybarcode1.Location = New Point(Tmbmx.Rows(i).Item("M左边距"), Tmbmx.Rows(i).Item("M顶边距"))
                    Mybarcode1.Size = New Size(Tmbmx.Rows(i).Item("M宽度"), Tmbmx.Rows(i).Item("M高度"))
                    Mybarcode1.Font = Fontpreview(Tmbmx.Rows(i).Item("M字体"))
                    Mybarcode1.DisplayData = Tmbmx.Rows(i).Item("MC1")
                    ' The stored symbology index is shifted up by one, so a stored 0 becomes 1.
                    Mybarcode1.Symbology = Tmbmx.Rows(i).Item("MT1") + 1
                    Mybarcode1.Data = Tmbmx.Rows(i).Item("MT2")
                    Mybarcode1.DataExtension = Tmbmx.Rows(i).Item("MT3")
                    Mybarcode1.DisplayAlign = Tmbmx.Rows(i).Item("MT4")
                    Mybarcode1.TabIndex = Tmbmx.Rows(i).Item("TAB")
                    BackPanel.Controls.Add(Mybarcode1)
            End Select
        Catch ex As Exception
            ' Because the message is shown here, a bad value such as a failed conversion stops
            ' this control partway through. If the failure comes before Controls.Add, the control
            ' never appears on BackPanel.
            MsgBox(ex.Message)
        End Try
    End Sub
 
End Class
