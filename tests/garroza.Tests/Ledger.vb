Imports System.IO

' Test helper: a temporary folder laid out as the program's own (a ledger made from src/garroza.sql,
' 网络锁服务程序, 背景图片, 帮助.chm, CALC.EXE), made the current folder, since the program reads its files from there.
Public Class Ledger
    Public Shared Function Make() As String
        Dim bin = AppDomain.CurrentDomain.BaseDirectory
        Dim dir = Path.Combine(Path.GetTempPath(), "garroza-" & Guid.NewGuid().ToString("N"))
        For Each folder In {"网络锁服务程序", "背景图片"}
            Directory.CreateDirectory(Path.Combine(dir, folder))
            For Each f In Directory.GetFiles(Path.Combine(bin, folder))
                File.Copy(f, Path.Combine(dir, folder, Path.GetFileName(f)))
            Next
        Next
        For Each f In {"帮助.chm", "CALC.EXE"}
            File.Copy(Path.Combine(bin, f), Path.Combine(dir, f))
        Next
        Using con As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(dir, "garroza.AIS"))
            con.Open()
            Using cmd = con.CreateCommand()
                cmd.CommandText = File.ReadAllText(Path.Combine(bin, "garroza.sql"))
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Directory.SetCurrentDirectory(dir)
        Return dir
    End Function
End Class
