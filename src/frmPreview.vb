''' <summary>
''' Print preview. With the print button's Action None the button only closes the preview with OK and
''' the caller prints; with FilePrint the button prints by itself. page is the 1-based page shown on closing.
''' </summary>
Public Class frmPreview
    Public page As Integer

    Private Sub c1pBtnFilePrint1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles c1pBtnFilePrint1.Click
        If c1pBtnFilePrint1.Action = C1.Win.C1PrintPreview.ToolBarButtonActionEnum.None Then Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmPreview_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        page = C1PrintPreview1.StartPage + 1
    End Sub
End Class
