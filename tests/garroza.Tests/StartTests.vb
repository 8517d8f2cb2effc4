Imports garroza.My

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The start: frmlogin opens the ledger and hands it to the main window.
Public Class StartTests
    Private Shared Function StartWith(password As String, ParamArray replies As Object()) As frmlogin
        Ledger.Make()
        Ui.Reset()
        Ui.Answer(replies)
        Dim start = MyProject.Forms.frmlogin
        start.Show()
        start.Txtpsw.Text = password
        start.btnok.PerformClick()
        Return start
    End Function

    <Fact>
    Public Sub TheSeededUserReachesTheMainWindow()
        Dim login = StartWith("", DialogResult.Cancel) ' Cancel closes the first-run print calibration
        Dim main = MyProject.Forms.frmmain
        Assert.True(Ui.WaitFor(Function() main.Visible AndAlso Not login.Visible))
        Assert.Equal("系统管理员", main.MyUser.Text)
        Assert.True(main.mycon.DataSource.EndsWith("garroza.AIS"))
        Assert.Empty(Ui.Messages)
        main.Dispose()
    End Sub

    <Fact>
    Public Sub AWrongPasswordIsRefused()
        Dim login = StartWith("x")
        Assert.True(Ui.WaitFor(Function() Ui.Messages.Count > 0))
        Assert.Equal("用户名或密码错误！", Ui.Messages(0))
        Assert.True(login.Visible)
        login.Dispose()
    End Sub
End Class
