''' <summary>
''' Edits the ticket numbers stored as one semicolon-joined string in the 票据号码 column of the 票据模板表
''' row whose template name comes from the form title. Load fills a one-table DataSet and splits the
''' stored string into ListBox1. The prefix, start-number and count controls feed addend, which
''' previews the end number and enables Add. Add and Delete change the list and set haschange. OK
''' joins the list back into the row, writes it through the adapter's UpdateCommand and sets
''' resultValue, while FormClosing uses haschange to offer saving unsaved edits.
''' </summary>
Public Class frmnotereg
    Dim DS1 As New DataSet
    Dim Tpjmb As New DataTable
    Dim MyCommand1 As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Uses the connection held by frmmain; Fill and Update open and close it themselves when it is
    ''' closed.
    ''' </summary>
    Dim MyCon As OleDb.OleDbConnection = frmmain.mycon
    ''' <summary>
    ''' Set by Add and Delete, cleared by a successful OK or by Cancel; FormClosing prompts only
    ''' while it is True.
    ''' </summary>
    Dim haschange As Boolean
    ''' <summary>
    ''' Holds the joined number string after a successful save, for the caller to read.
    ''' </summary>
    Friend resultValue As String

    Private Sub frmnotereg_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If haschange Then
                Select Case MsgBox("是否保存对号码登记的更改?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, )
                    Case MsgBoxResult.Yes
                        ' Yes saves through the OK handler, No closes without saving, and Cancel
                        ' keeps the form open. btnOK_Click reports its own errors; if the save
                        ' fails, haschange stays set and closing is cancelled.
                        btnOK_Click(sender, e)
                        If haschange Then e.Cancel = True
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '*******窗体加载*******
    Private Sub frmnotereg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '建立一个空表
            Tpjmb.TableName = "票据模板表"
            DS1.Tables.Add(Tpjmb)

            MyCommand1.SelectCommand = New OleDb.OleDbCommand("SELECT 票据模板ID, 票据模板名称,票据号码 FROM 票据模板表 WHERE " & _
             "票据模板名称 = ?", MyCon)
            ' The template name is the form title minus its first five characters; a title shorter
            ' than five characters throws, and the catch shows the message.
            MyCommand1.SelectCommand.Parameters.AddWithValue("票据模板名称", Me.Text.Substring(5, Len(Me.Text) - 5))

            ' OleDb binds ? placeholders by position, so the parameters below must be added as
            ' 票据号码, 票据模板名称, ID; the ID reads the row's Original version so the WHERE matches the
            ' loaded key.
            MyCommand1.UpdateCommand = New OleDb.OleDbCommand _
             ("UPDATE 票据模板表 SET 票据号码 = ?, 票据模板名称 = ? WHERE (票据模板ID = ?)", MyCon)
            ' 添加参数。
            MyCommand1.UpdateCommand.Parameters.Add _
             (New OleDb.OleDbParameter("票据号码", OleDb.OleDbType.VarWChar, 0, "票据号码"))
            MyCommand1.UpdateCommand.Parameters.Add _
             (New OleDb.OleDbParameter("票据模板名称", OleDb.OleDbType.VarWChar, 50, "票据模板名称"))

            '添加参数。
            MyCommand1.UpdateCommand.Parameters.Add _
                (New OleDb.OleDbParameter("Original_票据模板ID", OleDb.OleDbType.Integer, 0, ParameterDirection.Input, False, 0, 0, "票据模板ID", DataRowVersion.Original, Nothing))

            MyCommand1.Fill(DS1.Tables("票据模板表"))

            '为了实现能够在一个文本框中输入多个票据编号的功能，就必须使用分隔符“；”将不同的票据编号串连在一起，然后保存到数据库中
            '因此在读取时得用分隔符号“分离”，然后逐条显示在listbox中，修改时，得把修改后的编号再用分隔符号串连在一起，保存到原文件中
            If Tpjmb.Rows.Item(0).Item("票据号码").ToString = "" Then
                Exit Sub
            Else
                ' Each piece becomes one list item, e.g. "A01;A02" gives A01 and A02.
                For Each temp As String In Tpjmb.Rows(0).Item("票据号码").Split(New Char() {";"c})
                    ListBox1.Items.Add(temp)
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '********排他性设置按钮状态**********
    Private Sub btnable(ByVal a As Boolean, ByVal b As Boolean)
        Try
            btnAdd.Enabled = a
            btnDelete.Enabled = b
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '*********根据起始号码和张数得到截止号码**********
    Private Sub addend()
        Try
            Txtend.Text = ""
            If IsNumeric(Txtbegin.Text) Then
                ' The end number is the prefix plus (start + count − 1), left-padded with zeros to
                ' the start's width: prefix A, start 0098 and count 5 give 98 + 4 = 102, padded to
                ' 0102, so A0102. A wider result, e.g. start 99 with count 3, stays 101.
                Txtend.Text = TxtPrefix.Text & CStr(CInt(Txtbegin.Text) + NumericUpDown1.Value - 1).PadLeft(Len(Txtbegin.Text)).Replace(" ", "0")
                ' Enabling Add here also turns Delete off until the list's selection changes.
                btnable(True, False)
            Else
                Txtend.Text = TxtPrefix.Text
                btnable(False, False)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '********编号前缀*********
    Private Sub TxtPrefix_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPrefix.Enter
        frmmain.ChangeControlIme(sender.handle)
    End Sub
    Private Sub TxtPrefix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtPrefix.TextChanged
        addend()
    End Sub
    '********起始号码*********
    Private Sub Txtbegin_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Txtbegin.Enter
        frmmain.ChangeControlIme(sender.handle)
    End Sub
    Private Sub Txtbegin_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Txtbegin.TextChanged
        Try
            ' A non-numeric entry is cleared at once; clearing raises TextChanged again, which
            ' then reaches addend with an empty start.
            If Not IsNumeric(Txtbegin.Text) And Txtbegin.Text <> "" Then
                MsgBox("起始号码必须全部为数字！", MsgBoxStyle.Exclamation)
                Txtbegin.Text = ""
            Else
                addend()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    '*********计数控件*********
    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        addend()
    End Sub
    '*********新增按钮（把生成的号码添加到listbox中）***********
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Try
            Dim i1 As Int16
            ' i1 is the count minus one, recovered by stripping the prefix from the end box: A0102
            ' with start 0098 gives 102 − 98 = 4, so A0098 to A0102 are added. A difference above
            ' the Int16 range throws, and the catch reports it.
            If TxtPrefix.Text.ToString = "" Then
                i1 = CInt(Txtend.Text) - CInt(Txtbegin.Text)
            Else
                i1 = CInt(Txtend.Text.Substring(Len(TxtPrefix.Text))) - CInt(Txtbegin.Text)
            End If
            Dim i As Int16

            For i = 0 To i1
                ' Uses the same zero-padding rule as addend, so list items match the preview.
                ListBox1.Items.Add(TxtPrefix.Text & CStr(CInt(Txtbegin.Text) + i).PadLeft(Len(Txtbegin.Text)).Replace(" ", "0"))


            Next
            haschange = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    '*******listbox的selectedindexchanged事件用于控制“删除”按钮的状态**********

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Try
            ' Delete is enabled whenever the list holds any item, whatever the selection.
            If ListBox1.Items.Count = 0 Then
                btnable(btnAdd.Enabled, False)
            Else
                btnable(btnAdd.Enabled, True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    '*********删除控件*********
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            Dim s1 As Int16
            ' Removing from the highest selected index down keeps the lower indices valid; going
            ' upward would shift later items and remove the wrong ones.
            For s1 = ListBox1.SelectedIndices.Count - 1 To 0 Step -1
                ListBox1.Items.RemoveAt(ListBox1.SelectedIndices(s1))

            Next
            haschange = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub
    '********确定按钮(把listbox中的号码保存到票据的号码属性中)***********
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Items are joined with ; and the trailing separator is dropped: A01 and A02 become
            ' "A01;A02;" and then "A01;A02", while an empty list stores "".
            Tpjmb.Rows.Item(0).Item("票据号码") = ""
            For i As Int16 = 0 To ListBox1.Items.Count - 1
                Tpjmb.Rows.Item(0).Item("票据号码") = Tpjmb.Rows.Item(0).Item("票据号码") + ListBox1.GetItemText(ListBox1.Items(i)) + ";"
            Next
            If CType(Tpjmb.Rows.Item(0).Item("票据号码"), String).Length > 0 Then Tpjmb.Rows.Item(0).Item("票据号码") = CType(Tpjmb.Rows.Item(0).Item("票据号码"), String).Remove(Len(CType(Tpjmb.Rows.Item(0).Item("票据号码"), String)) - 1, 1)
            Me.Validate()
            DS1.Tables("票据模板表").EndInit()
            ' Only changed rows are sent, so the loaded row is written through UpdateCommand; a
            ' failure jumps to the catch with haschange still set and resultValue unchanged.
            MyCommand1.Update(DS1.Tables("票据模板表"))
            resultValue = Tpjmb.Rows.Item(0).Item("票据号码")
            ' haschange is cleared before DialogResult, whose setter raises FormClosing under Mono.
            haschange = False
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    '********取消按钮***********
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Clearing the flag keeps FormClosing from offering to save when the form closes after
        ' Cancel.
        haschange = False
    End Sub


End Class
