' Edits the list of formula rules for one template, whose name is the form caption after its first
' six characters. Load reads the template row and the template's non-picture controls into two
' tables of DS1, binds the control names to ListBox1 and shows the stored rules one per line.
' Operator buttons, list double-clicks and menu items change the text around the caret that
' RichTextBox1 last had, saved in MySelectionStrar. btnok_Click checks each rule, joins the lines
' with ';' and writes the row back through MyCommand1. haschange marks unsaved edits, so
' FormClosing can offer to save.
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports System.Data.OleDb
Public Class frmformula

    Dim DS1 As New DataSet
    Dim Tpjmb As New DataTable
    Dim Tmbmx As New DataTable
    ''' <summary>
    ''' Dirty flag: set by edits in RichTextBox1 and cleared only by a successful save. FormClosing
    ''' reads it to decide whether to prompt.
    ''' </summary>
    Dim haschange As Boolean
    Dim MyCommand1 As New OleDb.OleDbDataAdapter
    Dim Mycommand2 As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' The connection comes from frmmain, and both adapters run their commands on it.
    ''' </summary>
    Dim MyCon As OleDbConnection = frmmain.mycon
    ''' <summary>
    ''' Caret index captured on LostFocus. Clicking a button or the list takes focus away, and the
    ''' insert handlers place the caret from this value.
    ''' </summary>
    Dim MySelectionStrar As Int16

    Private Sub frmformula_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If haschange Then
                ' Yes saves first, No closes without saving, and Cancel keeps the form open.
                Select Case MsgBox("是否保存对公式的更改?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation)
                    Case MsgBoxResult.Yes
                        ' btnok_Click reports its own errors; if the save stops at a "No" prompt
                        ' or fails, haschange stays set and closing is cancelled.
                        btnok_Click(sender, e)
                        If haschange Then e.Cancel = True
                    Case MsgBoxResult.No
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub frmformula_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Tpjmb.TableName = "票据模板表"
            DS1.Tables.Add(Tpjmb)

            MyCommand1.SelectCommand = New OleDb.OleDbCommand("SELECT 票据模板ID, 票据模板名称,模板公式 FROM 票据模板表 WHERE 票据模板名称 = ?", MyCon)
            ' The parameter is the caption minus its first six characters. A shorter caption makes
            ' Substring throw, and the catch shows the message.
            MyCommand1.SelectCommand.Parameters.AddWithValue("票据模板名称", Me.Text.Substring(6, Len(Me.Text) - 6))
            MyCommand1.UpdateCommand = New OleDb.OleDbCommand("UPDATE 票据模板表 SET 模板公式 = ?, 票据模板名称 = ? WHERE (票据模板ID = ?)", MyCon)

            MyCommand1.UpdateCommand.Parameters.Add(New OleDb.OleDbParameter("模板公式", OleDb.OleDbType.VarWChar, 0, "模板公式"))
            MyCommand1.UpdateCommand.Parameters.Add(New OleDb.OleDbParameter("票据模板名称", OleDb.OleDbType.VarWChar, 50, "票据模板名称"))
            ' The ID parameter reads the row's Original version, so the WHERE clause matches the
            ' row as it was loaded.
            MyCommand1.UpdateCommand.Parameters.Add(New OleDb.OleDbParameter("Original_票据模板ID", OleDb.OleDbType.[Integer], 0, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "票据模板ID", DataRowVersion.Original, Nothing))
            MyCommand1.Fill(DS1.Tables("票据模板表"))
            Tmbmx.TableName = "模板明细表"
            DS1.Tables.Add(Tmbmx)
            ' Picture controls are left out, so they never appear in the list or take part in
            ' formula checks.
            Mycommand2.SelectCommand = New OleDb.OleDbCommand("SELECT 模板明细ID, 票据模板名称,控件名称,M控件类型 FROM 模板明细表 WHERE 票据模板名称 = ? and M控件类型<>'图片'", MyCon)
            Mycommand2.SelectCommand.Parameters.AddWithValue("票据模板名称", Me.Text.Substring(6, Len(Me.Text) - 6))
            Mycommand2.Fill(DS1.Tables("模板明细表"))
            ' Binding keeps ListBox1.Items in the same order as Tmbmx.Rows. btnok_Click relies on
            ' this when it reads M控件类型 by the index k.
            ListBox1.DataSource = Tmbmx
            ListBox1.DisplayMember = "控件名称"
            ' Rows(0) assumes the template exists; with no match it throws into the catch. Rules
            ' are stored ';'-separated and shown here one per line.
            If Not IsDBNull(Tpjmb.Rows(0).Item("模板公式")) Then
                RichTextBox1.Text = CStr(Tpjmb.Rows(0).Item("模板公式")).Replace(";", vbLf)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Try
            RichTextBox1.Text = RichTextBox1.Text.Insert(RichTextBox1.SelectionStart, "[" & ListBox1.GetItemText(ListBox1.SelectedItem) & "]")
            ' Replacing Text moves the caret, so it is set again from the saved position plus the
            ' inserted length. Example: caret 3 and name 金额 insert "[金额]", four characters, so the
            ' caret goes to 3+2+2=7.
            RichTextBox1.SelectionStart = MySelectionStrar + Len(ListBox1.GetItemText(ListBox1.SelectedItem)) + 2
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnclear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnclear.Click
        Try
            If MsgBox("确定删除所有公式？", MsgBoxStyle.YesNo + MsgBoxStyle.Information) = MsgBoxResult.Yes Then RichTextBox1.Text = ""
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub RichTextBox1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.Enter
        frmmain.ChangeControlIme(sender.handle)
    End Sub

    Private Sub RichTextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.LostFocus
        Try
            MySelectionStrar = RichTextBox1.SelectionStart
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub RichTextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RichTextBox1.TextChanged
        Try
            If RichTextBox1.Text.IndexOf(";") <> -1 Then MsgBox("数据中不能包括';'字符,请修改！", MsgBoxStyle.Information)
            ' Focus() moves focus to the box and returns whether that worked; haschange is set
            ' only in that case.
            If RichTextBox1.Focus Then haschange = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnplus.Click, btnreduce.Click, btnmultiply.Click, btndivision.Click, btnequal.Click
        Try
            ' The buttons show full-width symbols. Each one is mapped to the ASCII operator that
            ' btnok_Click later hands to Eval.
            Select Case sender.text
                Case "＋"
                    RichTextBox1.Text = RichTextBox1.Text.Insert(RichTextBox1.SelectionStart, "+")
                Case "－"
                    RichTextBox1.Text = RichTextBox1.Text.Insert(RichTextBox1.SelectionStart, "-")
                Case "×"
                    RichTextBox1.Text = RichTextBox1.Text.Insert(RichTextBox1.SelectionStart, "*")
                Case "÷"
                    RichTextBox1.Text = RichTextBox1.Text.Insert(RichTextBox1.SelectionStart, "/")
                Case "＝"
                    RichTextBox1.Text = RichTextBox1.Text.Insert(RichTextBox1.SelectionStart, "=")
            End Select
            ' The caret goes one past the saved position, the length of the single inserted
            ' operator.
            RichTextBox1.SelectionStart = MySelectionStrar + 1
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 撤消ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 撤消ToolStripMenuItem.Click
        Try
            If RichTextBox1.CanUndo Then RichTextBox1.Undo()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 重复ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 重复ToolStripMenuItem.Click
        Try
            If RichTextBox1.CanRedo Then RichTextBox1.Redo()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 剪切ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 剪切ToolStripMenuItem.Click
        Try
            If RichTextBox1.SelectedText <> "" Then RichTextBox1.Cut()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 复制ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 复制ToolStripMenuItem.Click
        Try
            If RichTextBox1.SelectionLength > 0 Then RichTextBox1.Copy()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 粘贴ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 粘贴ToolStripMenuItem.Click
        Try
            If Clipboard.GetDataObject().GetDataPresent(DataFormats.Text) Then RichTextBox1.Paste()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 导入公式ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 导入公式ToolStripMenuItem.Click
        Try
            Using OpenFileDialog1 As New OpenFileDialog
            OpenFileDialog1.DefaultExt = "*.rtf"
            OpenFileDialog1.Filter = "RTF Files|*.rtf"
            OpenFileDialog1.RestoreDirectory = True
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK And OpenFileDialog1.FileName.Length > 0 Then
                ' The file is loaded as plain text and replaces the whole formula. This raises
                ' TextChanged, so a ';' in the file triggers the warning.
                RichTextBox1.LoadFile(OpenFileDialog1.FileName, RichTextBoxStreamType.PlainText)
                MsgBox("导入公式成功！", MsgBoxStyle.Information)
            End If
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub 导出公式ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles 导出公式ToolStripMenuItem.Click
        Try
            Using SaveFileDialog1 As New SaveFileDialog
            SaveFileDialog1.DefaultExt = "*.rtf"
            SaveFileDialog1.Filter = "RTF Files|*.rtf"
            ' The suggested file name is "模板公式-" followed by the template name.
            SaveFileDialog1.FileName = "模板公式-" & Me.Text.Substring(6, Len(Me.Text) - 6)
            SaveFileDialog1.RestoreDirectory = True
            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK And SaveFileDialog1.FileName.Length > 0 Then
                IO.File.WriteAllText(SaveFileDialog1.FileName, RichTextBox1.Text, System.Text.Encoding.Default) ' SaveFile(PlainText) writes "?" for Chinese under Mono
                MsgBox("导出公式成功！", MsgBoxStyle.Information)
            End If
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            Dim s, ptr As String
            Dim k As Int16
            ' ';' is refused before any work because it is the separator in the stored value.
            If RichTextBox1.Text.IndexOf(";") <> -1 Then
                MsgBox("数据中不能包括';'字符,请修改！", MsgBoxStyle.Information)
                Exit Sub
            End If
            If RichTextBox1.Text <> "" Then
                ' The stored value is rebuilt from the lines, starting empty.
                Tpjmb.Rows(0).Item("模板公式") = ""
                For Each s In RichTextBox1.Lines
                    If s.Length > 0 Then
                        ' ptr is the right side of the rule. Without '=', IndexOf gives -1 and ptr
                        ' is the whole line. The name check below then gets a negative length and
                        ' throws into the catch, and nothing is saved.
                        ptr = s.Substring(s.IndexOf("=") + 1, Len(s) - s.IndexOf("=") - 1)
                        ' This drops the leading "[" and the "]" before "=". In "[金额]=[小写]", "="
                        ' is at 4, so Substring(1, 2) gives "金额". FindStringExact matches the whole name.
                        If ListBox1.FindStringExact(s.Substring(1, s.IndexOf("=") - 2)) = -1 Then
                            If MsgBox(s.Substring(0, s.IndexOf("=")) & "不存在，公式错误，是否继续？", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation) = MsgBoxResult.No Then Exit Sub
                        End If
                        ' Each bracketed control name of the four listed types is replaced by 1,
                        ' ignoring case, so the right side becomes plain arithmetic. If ptr is
                        ' exactly one bracketed name, the loop stops early and ptr stays
                        ' unchanged. Such a copy rule is not evaluated.
                        For k = 0 To ListBox1.Items.Count - 1
                            If ptr = "[" & ListBox1.GetItemText(ListBox1.Items(k)) & "]" Then Exit For
                            Select Case Tmbmx.Rows(k).Item("M控件类型")
                                Case "编辑框"
                                    ptr = Replace(ptr, "[" & ListBox1.GetItemText(ListBox1.Items(k)) & "]", "1", 1, -1, CompareMethod.Text)
                                Case "标签"
                                    ptr = Replace(ptr, "[" & ListBox1.GetItemText(ListBox1.Items(k)) & "]", "1", 1, -1, CompareMethod.Text)
                                Case "金额明细"
                                    ptr = Replace(ptr, "[" & ListBox1.GetItemText(ListBox1.Items(k)) & "]", "1", 1, -1, CompareMethod.Text)
                                Case "间隔框"
                                    ptr = Replace(ptr, "[" & ListBox1.GetItemText(ListBox1.Items(k)) & "]", "1", 1, -1, CompareMethod.Text)
                            End Select
                        Next
                        ' Eval runs only when a substitution happened. Example: "[合计]=[单价]*[数量]"
                        ' gives ptr "1*1", which evaluates to 1 and passes. A result of 0 or less,
                        ' such as "1-1", asks before going on.
                        If ptr <> s.Substring(s.IndexOf("=") + 1, Len(s) - s.IndexOf("=") - 1) Then
                            If AxScriptControl1.Eval(ptr) <= 0 Then
                                If MsgBox(s & "公式错误，是否继续？", MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation) = MsgBoxResult.No Then Exit Sub
                            End If
                        End If
                    End If
                    ' This is outside the length check, so an empty line also adds ';' and blank
                    ' lines survive in the stored text.
                    Tpjmb.Rows(0).Item("模板公式") += s & ";"
                Next
                ' The trailing separator is dropped. Lines "a=b" and "" build "a=b;;", which is
                ' stored as "a=b;".
                If CStr(Tpjmb.Rows(0).Item("模板公式")).Length > 0 Then Tpjmb.Rows(0).Item("模板公式") = CStr(Tpjmb.Rows(0).Item("模板公式")).Remove(Len(CStr(Tpjmb.Rows(0).Item("模板公式"))) - 1, 1)
            Else
                Tpjmb.Rows(0).Item("模板公式") = ""
            End If
            Me.Validate()
            DS1.Tables("票据模板表").EndInit()
            ' Update sends the changed template row through UpdateCommand, writing the formula and
            ' name for its ID.
            MyCommand1.Update(DS1.Tables("票据模板表"))
            ' The dirty flag is cleared only after Update succeeds, so a failed save still prompts
            ' on close; and before DialogResult, whose setter raises FormClosing under Mono.
            haschange = False
            ' Setting DialogResult closes the form when it was shown as a dialog, reporting OK to
            ' the caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
