Imports garroza.My

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The start: frmlogin opens the ledger and hands it to the main window.
Public Class StartTests
    <Fact>
    Public Sub TheSeededUserReachesTheMainWindow()
        ' The first-run print calibration is left with 取消, and its question answered Yes
        Dim login = Session.Start("", False, CType(Sub(f) CType(f, frmPrintAdjust).btncancel.PerformClick(), Action(Of Form)), DialogResult.Yes)
        Dim main = MyProject.Forms.frmmain
        Assert.True(Ui.WaitFor(Function() main.Visible AndAlso Not login.Visible))
        Assert.Equal("系统管理员", main.MyUser.Text)
        Assert.True(main.mycon.DataSource.EndsWith("garroza.AIS"))
        Assert.True(Ui.WaitFor(Function() Ui.Messages.Count = 1))
        Assert.Equal("系统必须创建至少一个打印校准方案,请创建一个方案,是否退出？", Ui.Messages(0))
        main.Dispose()
    End Sub

    <Fact>
    Public Sub AWrongPasswordIsRefused()
        Dim login = Session.Start("x", True)
        Assert.True(Ui.WaitFor(Function() Ui.Messages.Count > 0))
        Assert.Equal("用户名或密码错误！", Ui.Messages(0))
        Assert.True(login.Visible)
        login.Dispose()
    End Sub
End Class
