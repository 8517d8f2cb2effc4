''' <summary>
''' A modeless wait window. Callers work on the UI thread after Show, so the window repaints itself
''' whenever the bar is redrawn for a new value.
''' </summary>
Public Class frmprogress

    Private Sub ProgressBar1_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles ProgressBar1.Invalidated
        Me.Update()
    End Sub
End Class
