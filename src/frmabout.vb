''' <summary>
''' Shows frmmain.MyVersion in Label2 when the about box loads.
''' </summary>
Public Class frmabout

    Private Sub frmabout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' One decimal place, so a version of 2 shows as 2.0.
        Label2.Text = "版本：" & frmmain.MyVersion.ToString("0.0")
    End Sub
End Class
