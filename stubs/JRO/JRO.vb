' Stand-in for JRO (Jet Replication Objects): JetEngine.CompactDatabase of a ledger that is a SQLite file (VACUUM INTO).
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace JRO

    Public Interface JetEngine
        Sub CompactDatabase(ByVal SourceConnection As String, ByVal DestConnection As String)
    End Interface

    Public Class JetEngineClass
        Implements JetEngine

        ' Compacts the file named by "Data Source" in the first connection string into a new file named in the second.
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal DestConnection As String) Implements JetEngine.CompactDatabase
            Dim src As String = FileOf(SourceConnection)
            Dim dst As String = FileOf(DestConnection)
            If Not File.Exists(src) Then Throw New FileNotFoundException("Could not find file '" & src & "'.", src)
            If File.Exists(dst) Then Throw New IOException("Database '" & dst & "' already exists.")
            Using con As New SqliteConnection("Data Source=" & src)
                con.Open()
                Using cmd As New SqliteCommand("VACUUM INTO @dst", con)
                    cmd.Parameters.Add(New SqliteParameter("@dst", dst))
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        Private Shared Function FileOf(ByVal conStr As String) As String
            Dim b As New DbConnectionStringBuilder()
            b.ConnectionString = conStr
            Dim v As Object = Nothing
            If Not b.TryGetValue("data source", v) OrElse CStr(v).Trim() = "" Then Throw New ArgumentException("No Data Source: " & conStr)
            Return Path.GetFullPath(CStr(v).Trim())
        End Function
    End Class

End Namespace
