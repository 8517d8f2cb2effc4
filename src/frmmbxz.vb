Imports System.Data.OleDb

''' <summary>
''' Template manager: lists the templates of one 票据种类, creates them through frmCreatTemp and
''' frmNewTemp/frmCopyTemp (caption = two characters + kind + two characters) and opens frmnotesetup.
''' </summary>
Public Class frmmbxz
    ''' <summary>
    ''' Read from frmmain.mycon once, when this form is constructed.
    ''' </summary>
    Dim MyCon As OleDbConnection = frmmain.mycon

    Private Sub frmmbxz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting the index raises SelectedIndexChanged, which fills the template list for the
        ' first kind when the form opens.
        cmbkind.SelectedIndex = 0
    End Sub

    Private Sub Filltemp()
        Try
            Dim Tpjmb As New DataTable
            Dim MyCommand1 As New OleDbDataAdapter
            ' The single "?" is bound to the selected kind, and ORDER BY sorts the list by
            ' template name.
            MyCommand1.SelectCommand = New OleDbCommand("SELECT 票据模板名称 FROM 票据模板表 WHERE 票据种类=? ORDER BY 票据模板名称", MyCon)
            MyCommand1.SelectCommand.Parameters.AddWithValue("票据种类", cmbkind.Text)
            MyCommand1.Fill(Tpjmb)
            ' The list is cleared only after Fill succeeds. A failed query leaves the previous
            ' list on screen and shows the error.
            ListBox1.Items.Clear()
            For Each r As DataRow In Tpjmb.Rows
                ListBox1.Items.Add(r("票据模板名称").ToString)
            Next
            ' Selecting the first template lets design start without a click. An empty kind leaves
            ' SelectedIndex at -1, which btndesign_Click rejects.
            If ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = 0
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmbkind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbkind.SelectedIndexChanged
        Call Filltemp()
    End Sub

    Private Sub btnnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnnew.Click
        Try
            Dim frmCreat As New frmCreatTemp
            If frmCreat.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim frm As Form
                ' The CreateTemp choice picks a blank new template or a copy. The kind travels to
                ' the second dialog through its caption.
                If frmCreat.CreateTemp.Checked Then
                    frm = New frmNewTemp
                    frm.Text = "新建" & cmbkind.Text & "模板"
                Else
                    frm = New frmCopyTemp
                    frm.Text = "复制" & cmbkind.Text & "模板"
                End If
                ' The list is reloaded only when the second dialog returns OK. Cancelling either
                ' dialog leaves it unchanged.
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then Call Filltemp()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btndesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndesign.Click, ListBox1.DoubleClick
        Try
            ' A double-click with nothing selected also reaches this check.
            If ListBox1.SelectedIndex < 0 Then
                MsgBox("请选择要设计的模板！", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            Dim frmNotesetform As New frmnotesetup
            ' The design form receives the template name through its caption.
            frmNotesetform.Text = ListBox1.Text
            frmNotesetform.ShowDialog()
            ' The list is reloaded after the design dialog closes, whatever result it returns.
            Call Filltemp()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
