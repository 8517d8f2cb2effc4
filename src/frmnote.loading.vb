' Builds a bill-entry form from template rows in the database and loads its lookup data. On load,
' the form fills the print-calibration, user and template tables and enables commands from the
' user's permission flags. Reload then calls Addcontrol once per template detail row and runs
' Filldata, fillno and Fillrelation, in that order. Filldata turns the key-value 资料表 rows into one
' DataTable per tab, gives each bound dropdown its own copy, and makes formula targets read-only.
' Throughout, the Nth BackPanel control is read against the Nth Tmbmx row, and one shared progress
' form reports each stage.
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class frmnote
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' provalue is the progress percentage already reached by the caller. With 0, this method opens
    ''' its own progress window. With any other value, it reuses the window the caller has open and
    ''' scales its own steps into the remaining 100 - provalue.
    ''' </summary>
    Private Sub Filldata(ByVal provalue As Short)
        Try
            If provalue = 0 Then
                frmprogress = New frmprogress
                frmprogress.Text = "正在更新数据..."
                frmprogress.Show()
            End If
            ' The table is cleared before Fill so that repeated calls replace the rows instead of
            ' appending to them. Both views then share this refreshed table.
            DS1.Tables("资料表").Clear()
            Mycommand3.Fill(DS1.Tables("资料表"))
            Tdataview.Table = DS1.Tables("资料表")
            Fdataview.Table = DS1.Tables("资料表")
            DSzl.Tables.Clear()
            ' This is the first step: p + (100-p)/100*20. For provalue 80 it gives 80 + 4 = 84,
            ' and for provalue 0 it gives 20.
            frmprogress.ProgressBar1.Value = (100 - provalue) / 100 * 20 + provalue
            ' Rows marked T each stand for one tab, and their 数值 is the tab name. Rows marked F
            ' are the fields of a tab, linked to it through 所属选项卡.
            Tdataview.RowFilter = "属性='T'"
            For i As Short = 0 To Tdataview.Count - 1
                Dim Tcontrol As DataTable
                Tcontrol = New DataTable
                ' The table is added without a name, so DataSet assigns a default name. Dropdowns
                ' later look up their named copies, not this table.
                DSzl.Tables.Add(Tcontrol)
                Fdataview.RowFilter = "属性='F'and 所属选项卡='" + Tdataview(i)("数值") + "'"
                Fdataview.Sort = "排序位置 asc"
                If Fdataview.Count > 0 Then
                    For j As Short = 0 To Fdataview.Count - 1
                        Dim mColumn As DataColumn
                        mColumn = New DataColumn
                        mColumn.DataType = GetType(String)
                        mColumn.ColumnName = Fdataview(j)("列名")
                        Tcontrol.Columns.Add(mColumn)
                    Next
                    ' Progress moves from 20% to 60% of the remaining range as i goes over the
                    ' tabs. For provalue 80 with three tabs, i = 1 gives 84 + 0.2*40*0.5 = 88.
                    ' Math.Max avoids dividing by zero when there is only one tab.
                    frmprogress.ProgressBar1.Value = (100 - provalue) / 100 * 20 + provalue + (100 - provalue) / 100 * 40 * i / Math.Max(Tdataview.Count - 1, 1)
                    ' In VB, comparing a string with Nothing treats Nothing as the empty string.
                    ' So this test only passes when the first field has a non-empty value list.
                    If Fdataview(0)("数值").ToString <> Nothing Then
                        Dim mrowvalue As String
                        ' The number of rows comes from the first field's pipe-separated list
                        ' alone. For example, "A|B|C" creates three empty rows.
                        For Each mrowvalue In Fdataview(0)("数值").Split("|")
                            Dim row As DataRow
                            row = Tcontrol.NewRow
                            Tcontrol.Rows.Add(row)
                        Next
                        ' Field j fills column j from the top, one list segment per row. If the
                        ' first field is "A|B|C" and the second is "1|2", then row 2 of column 1
                        ' stays null. A field with more segments than the first one would index
                        ' past the last row.
                        For j As Short = 0 To Fdataview.Count - 1
                            Dim m As Short
                            Dim mvalue As String
                            m = 0
                            For Each mvalue In Fdataview(j)("数值").Split("|")
                                Tcontrol.Rows(m)(j) = mvalue
                                m = m + 1
                            Next
                        Next
                    End If
                End If
                frmprogress.ProgressBar1.Value = (100 - provalue) / 100 * 20 + provalue + (100 - provalue) / 100 * 70 * i / Math.Max(Tdataview.Count - 1, 1)
                ' Control j is matched with template row j by position. Each dropdown whose 关联表名称
                ' names this tab gets its own copy of the tab's table, named after the control.
                ' This means sorting or binding one dropdown does not affect another.
                For j As Short = 0 To Me.BackPanel.Controls.Count - 1
                    If Not IsDBNull(Tmbmx.Rows(j)("关联表名称")) Then
                        If Tmbmx.Rows(j)("关联表名称") = Tdataview(i)("数值") And Tmbmx.Rows(j)("M控件类型") = "下拉框" Then
                            Dim Tempdata As New DataTable
                            Tempdata = Tcontrol.Copy
                            Tempdata.TableName = Me.BackPanel.Controls(j).Name
                            DSzl.Tables.Add(Tempdata)
                        End If
                    End If
                Next
            Next
            For j As Short = 0 To Me.BackPanel.Controls.Count - 1
                If Not IsDBNull(Tmbmx.Rows(j)("关联表名称")) Then
                    ' A dropdown whose 关联表名称 matches no tab has no table in DSzl. Binding it then
                    ' fails, and the error ends in the catch below.
                    If Tmbmx.Rows(j)("关联表名称") <> "" And Tmbmx.Rows(j)("M控件类型") = "下拉框" Then
                        Dim combo As Mycombo = CType(Me.BackPanel.Controls(j), Mycombo)
                        combo.C1Combo1.DataSource = DSzl.Tables(Me.BackPanel.Controls(j).Name)
                        combo.C1Combo1.DisplayMember = Tmbmx.Rows(j)("关联表字段")
                        combo.C1Combo1.Sort(combo.C1Combo1.DisplayMember, C1.Win.C1List.SortDirEnum.Ascending)
                        ' With more than eight rows, the list column is made 18 pixels narrower
                        ' than with eight or fewer. Math.Abs keeps the width from going negative
                        ' when the control is narrower than the margin.
                        If DSzl.Tables(Me.BackPanel.Controls(j).Name).Rows.Count > 8 Then
                            combo.C1Combo1.ColumnWidth = Math.Abs(combo.Width - 20)
                        Else
                            combo.C1Combo1.ColumnWidth = Math.Abs(combo.Width - 2)
                        End If
                        ' DataColumn.Caption defaults to ColumnName, so this finds the index of
                        ' the display column. comboleftcol(j) is left unchanged if no column
                        ' matches.
                        For z As Short = 0 To DSzl.Tables(Me.BackPanel.Controls(j).Name).Columns.Count - 1
                            If DSzl.Tables(Me.BackPanel.Controls(j).Name).Columns(z).Caption = Tmbmx.Rows(j)("关联表字段") Then
                                comboleftcol(j) = z
                                Exit For
                            End If
                        Next

                    End If
                End If
            Next

            If Not IsDBNull(Tpjmb.Rows(0)("模板公式")) Then
                If Tpjmb.Rows(0)("模板公式") <> "" Then
                    ' 模板公式 holds formulas separated by semicolons. The target control name is
                    ' taken by skipping the first character and dropping the one just before "=".
                    ' For example, "[金额]=[单价]*[数量]" has "=" at index 4, so Substring(1, 2) gives
                    ' 金额. A formula with no "=" makes the length negative, which throws and stops
                    ' the remaining formulas.
                    For Each mytext As String In Tpjmb.Rows(0)("模板公式").Split(";")
                        If mytext <> "" Then
                            Dim mytype As Object
                            ' The control's position in BackPanel selects its template row, which
                            ' gives the control type needed for the cast below.
                            mytype = Tmbmx.Rows(Me.BackPanel.Controls.IndexOf(Me.BackPanel.Controls(mytext.Substring(1, mytext.IndexOf("=") - 2))))("M控件类型")
                            If mytype = "编辑框" Then
                                Dim mytext1 As Mytextbox = CType(Me.BackPanel.Controls(mytext.Substring(1, mytext.IndexOf("=") - 2)), Mytextbox)
                                mytext1.ReadOnly = True
                            ElseIf mytype = "日期" Then
                                Dim mydate1 As Mydate = CType(Me.BackPanel.Controls(mytext.Substring(1, mytext.IndexOf("=") - 2)), Mydate)
                                mydate1.MyReadOnly = True
                            ElseIf mytype = "金额明细" Then
                                Dim mymoney1 As Mymoney = CType(Me.BackPanel.Controls(mytext.Substring(1, mytext.IndexOf("=") - 2)), Mymoney)
                                mymoney1.myReadOnly = True
                            ElseIf mytype = "间隔框" Then
                                Dim myspace1 As Myspace = CType(Me.BackPanel.Controls(mytext.Substring(1, mytext.IndexOf("=") - 2)), Myspace)
                                myspace1.MyReadOnly = True
                            ElseIf mytype = "检查框" Then
                                Dim mycheck As Mycheckbox = CType(Me.BackPanel.Controls(mytext.Substring(1, mytext.IndexOf("=") - 2)), Mycheckbox)
                                mycheck.MyReadOnly = True
                            ElseIf mytype = "下拉框" Then
                                Dim mycombo1 As Mycombo = CType(Me.BackPanel.Controls(mytext.Substring(1, mytext.IndexOf("=") - 2)), Mycombo)
                                mycombo1.MyReadOnly = True
                            End If
                            ' The tooltip shows the whole formula text on the control it computes.
                            ToolTip1.SetToolTip(Me.BackPanel.Controls(mytext.Substring(1, mytext.IndexOf("=") - 2)), mytext)
                        End If

                    Next
                End If
            End If
            ' The progress form is closed here even when the caller supplied it.
            frmprogress.ProgressBar1.Value = 100
            frmprogress.Close()
        Catch ex As Exception
            ' Any failure closes the progress window if it still exists, then reports the message.
            ' The caller carries on afterwards.
            If frmprogress IsNot Nothing AndAlso Not frmprogress.IsDisposed Then frmprogress.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub frmnote_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The background is redrawn on each resize. Errors are shown instead of being raised
            ' from the event.
            Backimage()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub Reload()
        Try
            frmprogress = New frmprogress
            frmprogress.Text = "正在加载数据..."
            frmprogress.Show()
            ''模板数据表
            DS1.Tables("模板明细表").Clear()
            ' Template detail rows are loaded here, not in frmnote_Load. Addcontrol and every
            ' Tmbmx lookup after this point depend on that order.
            MyCommand2.Fill(DS1.Tables("模板明细表"))
            ' CoverPanel stays in front from here until the rebuild finishes at the end of the
            ' method.
            CoverPanel.BringToFront()
            frmprogress.ProgressBar1.Value = 20
            ''框架控件
            BackPanel.Controls.Clear()
            Lblquota.Visible = False
            Cmbquota.Visible = False
            Backimage()
            ' The resize handler is attached only once Backimage has run here.
            AddHandler Me.SizeChanged, AddressOf frmnote_SizeChanged

            ''循环关联十二控件
            BackPanel.SuspendLayout()
            For i As Integer = 0 To Tmbmx.Rows.Count - 1
                Addcontrol(i)
                ' Control creation covers 20% to just under 80%. Filldata(80) then takes over from
                ' 80.
                frmprogress.ProgressBar1.Value = 20 + 60 * i / Tmbmx.Rows.Count
            Next
            BackPanel.ResumeLayout()
            ' An empty template skips data loading, numbering and relations, leaving only the
            ' background.
            If Tmbmx.Rows.Count > 0 Then
                Filldata(80)
                fillno()
                Fillrelation()
                ' Each dropdown receives focus in row order, so the last one keeps focus.
                For j As Integer = 0 To Tmbmx.Rows.Count - 1
                    If Tmbmx.Rows(j)("M控件类型") = "下拉框" Then
                        Me.BackPanel.Controls(j).Focus()
                    End If
                Next
            End If
            frmprogress.Close()
            CoverPanel.SendToBack()
        Catch ex As Exception
            If frmprogress IsNot Nothing AndAlso Not frmprogress.IsDisposed Then frmprogress.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

#Region "创建票据菜单项"
    Private Sub Fillrelation()
        Try
            生成票据ToolStripMenuItem.DropDownItems.Clear()
            btnCreateNote.DropDownItems.Clear()
            Dim m As Short = 0
            ' 关联票据 lists the related bill names separated by "|". A null value leaves both menus'
            ' enabled state as it was. An empty string disables them.
            If Not IsDBNull(Tpjmb.Rows(0)("关联票据")) Then
                If Tpjmb.Rows(0)("关联票据") <> "" Then
                    btnCreateNote.Enabled = True
                    生成票据ToolStripMenuItem.Enabled = True
                    Dim mresult As String
                    For Each mresult In Tpjmb.Rows(0)("关联票据").Split("|")
                        生成票据ToolStripMenuItem.DropDownItems.Add(mresult)
                        btnCreateNote.DropDownItems.Add(mresult)
                        AddHandler 生成票据ToolStripMenuItem.DropDownItems(m).Click, AddressOf CreateMenuItemClick
                        AddHandler btnCreateNote.DropDownItems(m).Click, AddressOf CreateMenuItemClick
                        m = m + 1
                    Next
                Else
                    btnCreateNote.Enabled = False
                    生成票据ToolStripMenuItem.Enabled = False
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
#End Region
#Region "填写"
    ''' <summary>
    ''' Only the first dropdown with MC4 set gets the template's current 票据号码 as preset data. Exit
    ''' For stops after that one.
    ''' </summary>
    Private Sub fillno()
        Try
            Dim j As Short
            For j = 0 To Tmbmx.Rows.Count - 1
                If Tmbmx.Rows(j)("M控件类型") = "下拉框" And Tmbmx.Rows(j)("MC4") = True Then
                    Dim combo As Mycombo = CType(Me.BackPanel.Controls(j), Mycombo)
                    combo.Datastyle = "预置数据"
                    combo.Addrowdata = Tpjmb.Rows(0)("票据号码")
                    combo.C1Combo1.ColumnWidth = combo.C1Combo1.Width * 0.97

                    Exit For
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
#End Region
#Region "限制权限"
    ''' <summary>
    ''' Each permission column of the user's single row enables a toolbar button and its matching
    ''' menu item. If no row was found for the user, Rows(0) throws and every command keeps its
    ''' current state.
    ''' </summary>
    Private Sub Mylimit()
        Try
            btnNotereg.Enabled = Tuser.Rows(0)("票据登记")
            票据登记ToolStripMenuItem.Enabled = Tuser.Rows(0)("票据登记")
            btnNotesql.Enabled = Tuser.Rows(0)("票据查询")
            票据查询ToolStripMenuItem.Enabled = Tuser.Rows(0)("票据查询")
            btnNoteset.Enabled = Tuser.Rows(0)("票据设计")
            票据设计ToolStripMenuItem.Enabled = Tuser.Rows(0)("票据设计")
            btnbatchprint.Enabled = Tuser.Rows(0)("批量套打")
            批量套打ToolStripMenuItem.Enabled = Tuser.Rows(0)("批量套打")
            btnFormula.Enabled = Tuser.Rows(0)("公式编辑")
            公式编辑ToolStripMenuItem.Enabled = Tuser.Rows(0)("公式编辑")
            btnData.Enabled = Tuser.Rows(0)("资料维护")
            资料表ToolStripMenuItem.Enabled = Tuser.Rows(0)("资料维护")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
#End Region

    Private Sub frmnote_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Dogonline is checked before CheckKey, so the key is only checked when that flag is
            ' set. The status text stays empty otherwise.
            Mytoday.Text = Date.Today.ToLongDateString
            Dim Mlicensed As Boolean
            Mlicensed = False
            If frmmain.Dogonline Then
                If frmmain.YtSoftKey.CheckKey Then
                    Mlicensed = True
                End If

            End If
            If Mlicensed Then
                Mydogonline.Text = "软件已授权"
            Else
                Mydogonline.Text = ""
            End If
            '关联Access
            DS1.Tables.Clear()
            Tdyjz = New DataTable
            Tdyjz.TableName = "打印校准表"
            DS1.Tables.Add(Tdyjz)
            Mycommand4.SelectCommand = New OleDbCommand("SELECT * FROM 打印校准表 ", MyCon)
            Mycommand4.Fill(DS1.Tables("打印校准表"))
            Jzdataview.Table = Tdyjz

            Tuser = New DataTable
            Tuser.TableName = "系统登录表"
            DS1.Tables.Add(Tuser)
            ' The logged-in user's name from the main form is passed as a parameter to select only
            ' that user's row.
            Mycommanduser.SelectCommand = New OleDbCommand("SELECT * FROM 系统登录表 where 用户名称=?", MyCon)
            Mycommanduser.SelectCommand.Parameters.AddWithValue("用户名称", frmmain.MyUser.Text)
            Mycommanduser.Fill(DS1.Tables("系统登录表"))
            Mylimit()
            Tzl = New DataTable
            Tzl.TableName = "资料表"
            DS1.Tables.Add(Tzl)
            ' 资料表 is set up here but filled only in Filldata. Its update writes back just 数值, and
            ' the row is matched by its original ID.
            Mycommand3.SelectCommand = New OleDbCommand("SELECT ID, 列名, 排序位置, 数值, 所属选项卡, 属性 FROM 资料表 ", MyCon)
            Mycommand3.UpdateCommand = New OleDbCommand("UPDATE 资料表 SET 数值 = ? WHERE (ID = ?)", MyCon)
            Mycommand3.UpdateCommand.Parameters.Add(New OleDbParameter("数值", OleDbType.VarWChar, 0, "数值"))
            Mycommand3.UpdateCommand.Parameters.Add(New OleDbParameter("Original_ID", OleDbType.Integer, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", System.Data.DataRowVersion.Original, Nothing))

            Tpjmb = New DataTable
            Tpjmb.TableName = "票据模板表"
            DS1.Tables.Add(Tpjmb)

            ' The form's caption is the template name, so only this template's header row is
            ' loaded. Later code reads it as Tpjmb.Rows(0).
            MyCommand1.SelectCommand = New OleDbCommand("SELECT 票据模板ID, 票据种类, 票据模板名称, 背景图片, 是否打印背景图片,页宽, 页高,顶边距, 左边距, 横向,关联票据,关联字段,模板公式,票据号码 FROM 票据模板表 WHERE 票据模板名称 = ?", MyCon)
            MyCommand1.SelectCommand.Parameters.AddWithValue("票据模板名称", Me.Text)
            ' OleDb binds "?" parameters by position, so the new bill number must be added before
            ' the original-ID key.
            MyCommand1.UpdateCommand = New OleDbCommand("UPDATE 票据模板表 SET 票据号码 = ? WHERE (票据模板ID = ?)", MyCon)
            MyCommand1.UpdateCommand.Parameters.Add(New OleDbParameter("票据号码", OleDbType.VarWChar, 0, "票据号码"))
            MyCommand1.UpdateCommand.Parameters.Add(New OleDbParameter("Original_票据模板ID", OleDbType.Integer, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "票据模板ID", System.Data.DataRowVersion.Original, Nothing))

            MyCommand1.Fill(DS1.Tables("票据模板表"))
            Tmbmx = New DataTable
            Tmbmx.TableName = "模板明细表"
            DS1.Tables.Add(Tmbmx)
            ' The detail rows' select and update commands are set here, but the rows are filled in
            ' Reload. The update writes only 查询表数据.
            MyCommand2.SelectCommand = New OleDbCommand("SELECT * FROM 模板明细表 WHERE 票据模板名称 = ?", MyCon)
            MyCommand2.SelectCommand.Parameters.AddWithValue("票据模板名称", Me.Text)
            MyCommand2.UpdateCommand = New OleDbCommand("UPDATE 模板明细表 SET 查询表数据 = ? WHERE (模板明细ID = ?)", MyCon)
            MyCommand2.UpdateCommand.Parameters.Add(New OleDbParameter("查询表数据", OleDbType.VarWChar, 0, "查询表数据"))
            MyCommand2.UpdateCommand.Parameters.Add(New OleDbParameter("Original_模板明细ID", OleDbType.Integer, 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "模板明细ID", System.Data.DataRowVersion.Original, Nothing))
            Reload()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Private Sub cmbquota_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmbquota.SelectedIndexChanged
        Try
            ' Every money-detail control with MC4 set takes the selected quota index. consel ends
            ' as the index of the last such control.
            For i As Short = 0 To Me.BackPanel.Controls.Count - 1
                If Tmbmx.Rows(i)("M控件类型") = "金额明细" Then
                    If Tmbmx.Rows(i)("MC4") = True Then
                        Dim mymoney1 As Mymoney = CType(Me.BackPanel.Controls(i), Mymoney)
                        consel = i
                        mymoney1.quota = Cmbquota.SelectedIndex
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
