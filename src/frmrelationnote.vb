' Edits how one bill template, named by the form title minus its first five characters, links to
' other templates and which of its controls map to theirs. Load reads the template table and this
' template's detail rows, then splits the stored 关联票据 and 关联字段 strings on "|" into Myrel, one row
' per related template. Myrel rows and ListBox1 items stay parallel by index, and the handlers
' that add, show, edit and delete a link all rely on that. btnok joins Myrel back into the two
' columns and writes them with MyCommand1.
Imports C1.Win.C1FlexGrid

Public Class frmrelationnote
    Dim DS1 As New DataSet
    Dim Tpjmb As DataTable
    Dim Tmbmx As DataTable
    Dim Tdataview As New DataView
    Dim MyCommand1 As New OleDb.OleDbDataAdapter
    Dim MyCommand2 As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Shared with frmmain; every adapter command in this form runs on this connection.
    ''' </summary>
    Dim MyCon As OleDb.OleDbConnection = frmmain.mycon
    ''' <summary>
    ''' Holds one row per linked template: column 0 is the related template name, column 1 its pairs
    ''' as "own=related;own=related".
    ''' </summary>
    Dim Myrel As New C1.Win.C1FlexGrid.C1FlexGrid

    Private Sub frmrelationnote_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' Myrel starts empty with two unfixed columns so that its row index i matches ListBox1
            ' index i.
            Myrel.Rows.Count = 0
            Myrel.Rows.Fixed = 0
            Myrel.Cols.Count = 2
            Myrel.Cols.Fixed = 0

            '绑定原票据
            Orgnote.Text = Me.Text.Substring(5, Len(Me.Text) - 5)

            '载入票据模板表
            Tpjmb = New DataTable
            Tpjmb.TableName = "票据模板表"
            DS1.Tables.Add(Tpjmb)
            MyCommand1.SelectCommand = New System.Data.OleDb.OleDbCommand("SELECT 票据模板ID, 票据模板名称,关联票据,关联字段 FROM 票据模板表 ORDER BY 票据模板名称", MyCon)
            MyCommand1.UpdateCommand = New System.Data.OleDb.OleDbCommand("UPDATE 票据模板表 SET  关联票据 = ?, 关联字段 = ? WHERE (票据模板ID = ?)", MyCon)
            MyCommand1.UpdateCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("关联票据", System.Data.OleDb.OleDbType.VarWChar, 50, "关联票据"))
            MyCommand1.UpdateCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("关联字段", System.Data.OleDb.OleDbType.VarWChar, 0, "关联字段"))
            ' The ? markers bind by position, so these three parameters must stay in the order of
            ' the UPDATE text; the ID is read from the row's original version to find the record.
            MyCommand1.UpdateCommand.Parameters.Add(New System.Data.OleDb.OleDbParameter("Original_票据模板ID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "票据模板ID", System.Data.DataRowVersion.Original, Nothing))
            MyCommand1.Fill(DS1.Tables("票据模板表"))
            Tdataview.Table = Tpjmb
            ' Quotes in the name are doubled for the filter expression. Later code reads
            ' Tdataview.Item(0), so a title with no matching template raises an error that the
            ' Catch reports.
            Tdataview.RowFilter = "票据模板名称='" + Me.Text.Substring(5, Len(Me.Text) - 5).Replace("'", "''") + "'"   '定位获得当前票据模板

            '载入模板明细表
            Tmbmx = New DataTable
            Tmbmx.TableName = "模板明细表"
            DS1.Tables.Add(Tmbmx)
            MyCommand2.SelectCommand = New System.Data.OleDb.OleDbCommand("SELECT 模板明细ID,票据模板名称,控件名称 FROM 模板明细表 where 票据模板名称=?", MyCon)
            MyCommand2.SelectCommand.Parameters.AddWithValue("票据模板名称", Me.Text.Substring(5, Len(Me.Text) - 5))
            ' This detail table is reused: it first holds the current template's controls for
            ' OrgItem, and cmbrelation_TextChanged later clears it and refills it for the chosen
            ' related template.
            MyCommand2.Fill(DS1.Tables("模板明细表"))


            '绑定可关联票据列表
            For i As Short = 0 To Tpjmb.Rows.Count - 1
                ' The current template is left out so it cannot be linked to itself.
                If Tpjmb.Rows(i).Item("票据模板名称") <> Orgnote.Text Then
                    cmbrelation.Items.Add(Tpjmb.Rows(i).Item("票据模板名称"))
                End If
            Next

            '绑定原票据道具名称列表
            For i As Short = 0 To DS1.Tables("模板明细表").Rows.Count - 1
                OrgItem.Items.Add(DS1.Tables("模板明细表").Rows(i).Item("控件名称"))
            Next

            '载入绑定了的票据
            If Not IsDBNull(Tdataview.Item(0).Item("关联票据")) Then
                If Tdataview.Item(0).Item("关联票据") <> "" Then
                    ' Each stored name becomes both a ListBox1 item and a new Myrel row, keeping
                    ' the two in step.
                    For Each aa As String In Tdataview.Item(0).Item("关联票据").Split("|"c)
                        ListBox1.Items.Add(aa)
                        Myrel.Rows.Count += 1
                        Myrel.Item(Myrel.Rows.Count - 1, 0) = aa
                    Next
                End If
            End If

            '载入绑定了的票据内容
            Dim i1 As Short = 0
            If Not IsDBNull(Tdataview.Item(0).Item("关联字段")) Then
                If Tdataview.Item(0).Item("关联字段") <> "" Then
                    ' Mapping strings pair with names by position: the n-th "|" part of 关联字段 goes
                    ' to row n of Myrel.
                    For Each bb As String In Tdataview.Item(0).Item("关联字段").Split("|"c)
                        Myrel.Item(i1, 1) = bb
                        i1 = i1 + 1
                    Next
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmbrelation_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbrelation.TextChanged
        Try
            ' Grid column 0 picks from this template's controls and column 1 from the related
            ' template's controls.
            C1FlexGrid1.Clear(ClearFlags.Content)
            C1FlexGrid1.Rows.Count = 0
            C1FlexGrid1.Cols(0).Editor = OrgItem
            C1FlexGrid1.Cols(1).Editor = RelItem

            '载入相关票据模板明细
            DS1.Tables("模板明细表").Clear()
            MyCommand2.SelectCommand = New System.Data.OleDb.OleDbCommand("SELECT 模板明细ID,票据模板名称,控件名称 FROM 模板明细表 where 票据模板名称=?", MyCon)
            MyCommand2.SelectCommand.Parameters.AddWithValue("票据模板名称", cmbrelation.Text)
            MyCommand2.Fill(DS1.Tables("模板明细表"))

            '绑定相关票据道具名称列表
            RelItem.Items.Clear()
            For i As Short = 0 To DS1.Tables("模板明细表").Rows.Count - 1
                RelItem.Items.Add(DS1.Tables("模板明细表").Rows(i).Item("控件名称"))
            Next

            '控制关联按钮
            If ListBox1.FindStringExact(cmbrelation.Text) = -1 Then
                btncreate.Enabled = True
                btndel.Enabled = False
            Else
                btncreate.Enabled = False
                btndel.Enabled = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Try
            C1FlexGrid1.Clear(ClearFlags.Content)
            C1FlexGrid1.Rows.Count = 0
            If ListBox1.SelectedIndex <> -1 Then
                ' Setting the text fires cmbrelation_TextChanged, which clears the grid and
                ' reloads RelItem, so this must happen before the grid is filled.
                cmbrelation.Text = ListBox1.GetItemText(ListBox1.SelectedItem)

                If Myrel.Rows.Item(ListBox1.SelectedIndex).Item(1) <> "" Then
                    Dim i As Short = 0
                    ' Row i exists before its cells are written, and a blank row is left below the
                    ' last pair.
                    C1FlexGrid1.Rows.Count = 1
                    ' Each "own=related" pair fills one row. For example, "a=bc" gives IndexOf 1,
                    ' so column 0 is "a" and column 1 starts at 2 with length 4-1-1=2, giving
                    ' "bc".
                    For Each bb As String In Myrel.Rows.Item(ListBox1.SelectedIndex).Item(1).Split(";"c)
                        C1FlexGrid1.Item(i, 0) = bb.Substring(0, bb.IndexOf("="))
                        C1FlexGrid1.Item(i, 1) = bb.Substring(bb.IndexOf("=") + 1, Len(bb) - bb.IndexOf("=") - 1)
                        i = i + 1
                        C1FlexGrid1.Rows.Count += 1
                    Next
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btncreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncreate.Click
        Try
            ' A new link is appended to both ListBox1 and Myrel so their indexes stay parallel.
            ' The grid pairs present at this moment become its mapping.
            ListBox1.Items.Add(cmbrelation.Text)
            Myrel.Rows.Count += 1
            Myrel.Item(Myrel.Rows.Count - 1, 0) = cmbrelation.Text
            For i As Short = 0 To C1FlexGrid1.Rows.Count - 1
                ' Rows missing either side are skipped; an empty cell is Nothing, and Nothing <>
                ' "" is False in VB.
                If C1FlexGrid1.Item(i, 0) <> "" And C1FlexGrid1.Item(i, 1) <> "" Then
                    Myrel.Item(Myrel.Rows.Count - 1, 1) += C1FlexGrid1.Item(i, 0) + "=" + C1FlexGrid1.Item(i, 1) + ";"
                End If
            Next

            ' With no pairs the cell is Nothing and Len gives 0, so nothing is trimmed.
            ' "a=b;c=d;" becomes "a=b;c=d".
            If Len(CStr(Myrel.Item(Myrel.Rows.Count - 1, 1))) > 0 Then
                Myrel.Item(Myrel.Rows.Count - 1, 1) = CStr(Myrel.Item(Myrel.Rows.Count - 1, 1)).Remove(Len(CStr(Myrel.Item(Myrel.Rows.Count - 1, 1))) - 1, 1)
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            ' Both columns are rebuilt from Myrel alone, so deleted links drop out. For example,
            ' rows ("A","x=y") and ("B","p=q") give "A|B|" and "x=y|p=q|", which are trimmed to
            ' "A|B" and "x=y|p=q".
            Tdataview.Item(0).Item("关联票据") = ""
            Tdataview.Item(0).Item("关联字段") = ""

            For i As Short = 0 To Myrel.Rows.Count - 1
                Tdataview.Item(0).Item("关联票据") += Myrel.Rows(i).Item(0) + "|"
                Tdataview.Item(0).Item("关联字段") += Myrel.Rows(i).Item(1) + "|"
            Next

            If CStr(Tdataview.Item(0).Item("关联票据")).Length > 0 Then
                Tdataview.Item(0).Item("关联票据") = CStr(Tdataview.Item(0).Item("关联票据")).Remove(Len(CStr(Tdataview.Item(0).Item("关联票据"))) - 1, 1)
            End If

            If CStr(Tdataview.Item(0).Item("关联字段")).Length > 0 Then
                Tdataview.Item(0).Item("关联字段") = CStr(Tdataview.Item(0).Item("关联字段")).Remove(Len(CStr(Tdataview.Item(0).Item("关联字段"))) - 1, 1)
            End If

            Me.Validate()
            DS1.Tables("票据模板表").EndInit()
            ' Update sends only rows whose values changed, through the UPDATE command built in
            ' Load.
            MyCommand1.Update(DS1.Tables("票据模板表"))

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btndel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndel.Click
        Try
            If (MsgBox("确定删除列" + ListBox1.GetItemText(ListBox1.SelectedItem) + "吗？", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question) = MsgBoxResult.Ok) Then
                ' The Myrel row is removed before the ListBox1 item because removing the item
                ' changes SelectedIndex.
                Myrel.Rows.Remove(ListBox1.SelectedIndex)
                ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
                ListBox1.ClearSelected()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub C1FlexGrid1_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles C1FlexGrid1.AfterEdit
        Try
            If ListBox1.SelectedIndex <> -1 Then
                ' Edits are written back only for a link selected in ListBox1. The whole mapping
                ' string is rebuilt from every grid row, and then its trailing ";" is removed.
                Myrel.Rows(ListBox1.SelectedIndex).Item(1) = ""
                For i As Short = 0 To C1FlexGrid1.Rows.Count - 1
                    If C1FlexGrid1.Item(i, 0) <> "" And C1FlexGrid1.Item(i, 1) <> "" Then
                        Myrel.Rows(ListBox1.SelectedIndex).Item(1) += C1FlexGrid1.Item(i, 0) + "=" + C1FlexGrid1.Item(i, 1) + ";"
                    End If
                Next

                If CStr(Myrel.Rows(ListBox1.SelectedIndex).Item(1)).Length > 0 Then
                    Myrel.Rows(ListBox1.SelectedIndex).Item(1) = CStr(Myrel.Rows(ListBox1.SelectedIndex).Item(1)).Remove(Len(CStr(Myrel.Rows(ListBox1.SelectedIndex).Item(1))) - 1, 1)
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
