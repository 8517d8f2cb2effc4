Imports System.Linq
Imports garroza.My

' Test helper: the program's start on a fresh ledger, as a user does it, and SQL on that ledger.
Public Class Session
    ' Closes what an earlier test left open, makes a ledger, shows a new start form (frmlogin) and presses
    ' 确定 with the seeded user. A calibration row for the default printer skips the first-run print calibration.
    Public Shared Function Start(password As String, calibrated As Boolean, ParamArray replies As Object()) As frmlogin
        For Each f In Application.OpenForms.Cast(Of Form).ToArray()
            f.Dispose()
        Next
        MyProject.Forms.frmmain = Nothing
        MyProject.Forms.frmlogin = Nothing
        Ledger.Make()
        If calibrated Then Execute("INSERT INTO 打印校准表(打印机名称) VALUES (?)", New Drawing.Printing.PrinterSettings().PrinterName)
        Ui.Reset()
        Ui.Answer(replies)
        Dim login = MyProject.Forms.frmlogin
        login.Show()
        login.Txtpsw.Text = password
        login.btnok.PerformClick()
        Return login
    End Function

    ' Logs in with the seeded user and returns the main window once it shows.
    Public Shared Function LogIn(ParamArray replies As Object()) As frmmain
        Start("", True, replies)
        Dim main = MyProject.Forms.frmmain
        Assert.True(Ui.WaitFor(Function() main.Visible))
        Return main
    End Function

    Public Shared Function Execute(sql As String, ParamArray values As Object()) As Object
        Using con As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & IO.Path.GetFullPath("garroza.AIS"))
            con.Open()
            Using cmd = con.CreateCommand()
                cmd.CommandText = sql
                For Each v In values
                    cmd.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter With {.Value = v})
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function
End Class
