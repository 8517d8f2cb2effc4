''' <summary>
''' On each resize, fixes the Rows size limits to the control's height and the Cols limits to its
''' width, then takes focus.
''' </summary>
Public Class Myaddframe

    Private Sub Myaddframe_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            Me.Rows.MinSize = Me.Height
            Me.Rows.MaxSize = Me.Height
            Me.Cols.MinSize = Me.Width
            Me.Cols.MaxSize = Me.Width
            Me.Focus()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
