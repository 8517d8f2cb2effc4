' Copies a document template and a chosen subset of its detail rows under a new name. On load, the
' templates and details of one document kind are read into a DataSet, the combo lists the
' templates, and the tree lists the details of the selected template. The user checks details in
' the tree and enters a name; the OK handler then writes one new header row and the checked detail
' rows through C1 Express tables. The tree node keys, which are detail IDs, are what link the
' checked nodes back to the rows to copy.
Imports System.Data.OleDb
Imports C1.Win.C1Input
Imports System.Math

Public Class frmCopyTemp
    ''' <summary>
    ''' Templates of the current document kind, bound to the combo; the table is named 票据模板表 inside
    ''' DS1.
    ''' </summary>
    Dim pjmb As New DataTable
    ''' <summary>
    ''' Detail rows of the same kind, filtered per template through mbmxview.
    ''' </summary>
    Dim mbmx As New DataTable
    Dim DS1 As New DataSet
    Dim mbmxview As New DataView
    Dim MyCommandpjmb As New OleDbDataAdapter
    Dim MyCommandmbmx As New OleDbDataAdapter
    Dim Tmbmx As C1.Data.Express.C1ExpressTable
    Dim Tpjmb As C1.Data.Express.C1ExpressTable
    Dim MyCon As OleDbConnection = frmmain.mycon

    Private Sub frmCopyTemp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            pjmb.TableName = "票据模板表"
            DS1.Tables.Add(pjmb)
            MyCommandpjmb.SelectCommand = New OleDb.OleDbCommand("SELECT 票据模板ID, 票据模板名称, 票据种类 FROM 票据模板表 where  票据种类=? order by 票据模板名称", MyCon)
            ' The kind is the caption with its first two and last two characters removed; a
            ' 10-character caption gives the 6 characters from index 2. A caption shorter than 4
            ' characters throws, and the Catch shows the message.
            MyCommandpjmb.SelectCommand.Parameters.AddWithValue("@票据种类", Me.Text.Substring(2, (Len(Me.Text) - 4)))
            MyCommandpjmb.Fill(DS1.Tables("票据模板表"))

            mbmx.TableName = "模板明细表"
            DS1.Tables.Add(mbmx)
            MyCommandmbmx.SelectCommand = New OleDb.OleDbCommand("SELECT 模板明细ID, 票据模板名称, 票据种类,控件名称 FROM 模板明细表 where  票据种类=? order by 票据模板名称", MyCon)
            MyCommandmbmx.SelectCommand.Parameters.AddWithValue("@票据种类", Me.Text.Substring(2, (Len(Me.Text) - 4)))
            MyCommandmbmx.Fill(DS1.Tables("模板明细表"))

            CmbCopyTemp.DataSource = pjmb
            CmbCopyTemp.DisplayMember = "票据模板名称"

            mbmxview.Table = mbmx
            ' Called directly so the tree is filled for the first template without waiting for a
            ' selection change.
            CmbCopyTemp_SelectedIndexChanged(sender, e)

        Catch ex As Exception

            MsgBox(ex.Message)
        End Try

    End Sub

   
    Private Sub CmbCopyTemp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCopyTemp.SelectedIndexChanged
        Try
            Dim t As Short
            ' Single quotes are doubled so a name such as O'Neil still forms a valid filter
            ' literal.
            mbmxview.RowFilter = "票据模板名称='" & Replace(CmbCopyTemp.Text, "'", "''") & "'"
            TreeView1.Nodes.Clear()
            For t = 0 To mbmxview.Count - 1
                ' The key is the detail ID as text, and btnok_Click uses that key to find each
                ' row's node.
                Call TreeView1.Nodes.Add(CStr(mbmxview.Item(t).Item("模板明细ID")), mbmxview.Item(t).Item("控件名称"))
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnall.Click
        Try
            Dim t As Short
            ' Only root nodes are counted and checked, which matches the flat tree built in the
            ' selection handler.
            For t = 0 To TreeView1.GetNodeCount(False) - 1
                TreeView1.Nodes(t).Checked = True
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Dim pb As New frmprogress
        Try

            Dim t As Short
            Dim i, j, k As Short
            Dim n1 As Boolean
            Dim Dr As C1.Data.C1DataRow
            pb.Text = "正在复制模板..."
            pb.Show()
            pb.ProgressBar1.Value = 5

            Tpjmb = New C1.Data.Express.C1ExpressTable()
            Tpjmb.ConnectionString = MyCon.ConnectionString
            Tpjmb.DbTableName = "票据模板表"
            ' The database assigns the new template ID, so the copy loop below skips this field.
            Tpjmb.Fields("票据模板ID").AutoIncrement = C1.Data.SchemaObjects.AutoIncrementEnum.Always
            Tpjmb.ExpressConnection.Fill()

            pb.ProgressBar1.Value = 15
            ' The first fill loads every template, so the name check covers all kinds, not only
            ' the current one.
            For t = 0 To Tpjmb.DataTable.Rows.Count - 1
                If Tempname.Text = Tpjmb.DataTable.Rows(t).Item("票据模板名称") Then
                    pb.Close()
                    MsgBox("票据模板'" & Tempname.Text & "'已存在！", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            Next
            If Tempname.Text = "" Then
                pb.Close()
                MsgBox("票据模板名称不能为空！", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            pb.ProgressBar1.Value = 25
            n1 = False
            ' n1 becomes True as soon as one detail is unchecked, meaning a partial copy.
            For i = 0 To TreeView1.GetNodeCount(False) - 1
                If TreeView1.Nodes(i).Checked = False Then
                    n1 = True
                    Exit For
                End If
            Next
            ' The second fill narrows the table to the source template, and its Rows(0) is used as
            ' the source of the copied values.
            Tpjmb.FillFilter = "票据模板名称='" & Replace(CmbCopyTemp.Text, "'", "''") & "'"
            Tpjmb.ExpressConnection.Fill()

            Dr = Tpjmb.DataTable.AddNew
            For j = 0 To Tpjmb.DataTable.Fields.Count - 1
                If Not Tpjmb.DataTable.Fields(j).Name = "票据模板ID" And Not Tpjmb.DataTable.Fields(j).Name = "票据模板名称" Then
                    Dr(j) = Tpjmb.DataTable.Rows(0)(j)
                End If

                ' For a partial copy, the link and formula fields are blanked, since they may
                ' refer to details that were not copied.
                If n1 = True Then
                    If Tpjmb.DataTable.Fields(j).Name = "关联票据" Or Tpjmb.DataTable.Fields(j).Name = "关联字段" Or Tpjmb.DataTable.Fields(j).Name = "模板公式" Then
                        Dr(j) = ""
                    End If
                End If
            Next
            Dr("票据模板名称") = Tempname.Text
            ' The header is saved before the details, so the new template name exists before any
            ' detail row refers to it.
            Tpjmb.ExpressConnection.Update()
            pb.ProgressBar1.Value = 45

            Tmbmx = New C1.Data.Express.C1ExpressTable()
            Tmbmx.ConnectionString = MyCon.ConnectionString
            ' The filter is set before the fill so only the source template's details are loaded.
            Tmbmx.FillFilter = "票据模板名称='" & Replace(CmbCopyTemp.Text, "'", "''") & "'"
            Tmbmx.DbTableName = "模板明细表"
            Tmbmx.Fields("模板明细ID").AutoIncrement = C1.Data.SchemaObjects.AutoIncrementEnum.Always
            Tmbmx.ExpressConnection.Fill()

            pb.ProgressBar1.Value = 65
            For i = 0 To Tmbmx.DataTable.Rows.Count - 1
                ' Each detail row is paired with the node keyed by its 模板明细ID.
                If TreeView1.Nodes(CStr(Tmbmx.DataTable.Rows(i)("模板明细ID"))).Checked = True Then
                    Dr = Tmbmx.DataTable.AddNew
                    For k = 0 To Tmbmx.DataTable.Fields.Count - 1
                        If Not Tmbmx.DataTable.Fields(k).Name = "模板明细ID" And Not Tmbmx.DataTable.Fields(k).Name = "票据模板名称" Then
                            Dr(k) = Tmbmx.DataTable.Rows(i)(k)
                        End If
                    Next
                    Dr("票据模板名称") = Tempname.Text
                    ' Every copied detail starts unlocked, whatever the source row held.
                    Dr("M加锁") = False
                End If

            Next
            pb.ProgressBar1.Value = 100
            ' All new detail rows are written in one update after the loop.
            Tmbmx.ExpressConnection.Update()


            pb.Close()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' The progress form may already be closed when the error is raised, so it is checked
            ' before closing.
            If Not pb.IsDisposed Then pb.Close()
            MsgBox(ex.Message)

        End Try
    End Sub

    Private Sub Tempname_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tempname.Enter
        frmmain.ChangeControlIme(sender.Handle)
    End Sub
End Class
