''' <summary>
''' Tab order: the caller fills ListBox1 in the current order and reads the new order after OK.
''' </summary>
Public Class frmTab

    Private Sub Moveitem(ByVal d As Integer)
        Dim i As Integer = ListBox1.SelectedIndex
        If i < 0 OrElse i + d < 0 OrElse i + d >= ListBox1.Items.Count Then Exit Sub
        Dim item As Object = ListBox1.Items(i)
        ListBox1.Items.RemoveAt(i)
        ListBox1.Items.Insert(i + d, item)
        ListBox1.SelectedIndex = i + d
    End Sub

    Private Sub btnup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnup.Click
        Moveitem(-1)
    End Sub

    Private Sub btndown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndown.Click
        Moveitem(1)
    End Sub
End Class
