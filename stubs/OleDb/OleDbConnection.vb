' Stand-in for System.Data.OleDb.OleDbConnection (Jet *.AIS ledger) over a SQLite file through Mono.Data.Sqlite.
' Provider and "Jet OLEDB:*" keys are ignored; only "Data Source" is used.
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbConnection
        Inherits DbConnection
        Implements ICloneable

        Private _conStr As String = ""
        Private _path As String = ""
        Private _inner As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return _conStr
            End Get
            Set(ByVal value As String)
                _conStr = If(value, "")
                _path = FilePathOf(_conStr)
            End Set
        End Property

        ' Full path of the file named by "Data Source" (quotes removed, relative names made absolute).
        Friend Shared Function FilePathOf(ByVal conStr As String) As String
            If conStr = "" Then Return ""
            Dim b As New DbConnectionStringBuilder()
            b.ConnectionString = conStr
            Dim v As Object = Nothing
            If Not b.TryGetValue("data source", v) OrElse CStr(v).Trim() = "" Then Return ""
            Return Path.GetFullPath(CStr(v).Trim())
        End Function

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return _path
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' A fixed string here, available even while the connection is closed; the real
                ' OleDbConnection gets it from the provider and throws InvalidOperationException
                ' when closed.
                Return "04.00.0000"
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(_inner Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Friend ReadOnly Property Inner As SqliteConnection
            Get
                If _inner Is Nothing Then Throw New InvalidOperationException("连接未打开 (connection is closed)")
                Return _inner
            End Get
        End Property

        Public Overrides Sub Open()
            ' Opening an already open connection just returns here; the real OleDbConnection
            ' throws InvalidOperationException.
            If _inner IsNot Nothing Then Return
            If _path = "" Then Throw New InvalidOperationException("ConnectionString has no Data Source")
            If Not File.Exists(_path) Then Throw New FileNotFoundException("Could not find file '" & _path & "'.", _path)
            Dim c As New SqliteConnection("Data Source=" & _path)
            c.Open()
            _inner = c
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        Public Overrides Sub Close()
            If _inner Is Nothing Then Return
            _inner.Dispose()
            _inner = Nothing
            OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            ' The isolation level is ignored here; the real OleDbConnection passes it to the
            ' provider.
            Return Inner.BeginTransaction()
        End Function

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            Return New OleDbConnection(_conStr)
        End Function

        ' Name of the INTEGER PRIMARY KEY column of a table (the ID filled in after an INSERT), or "".
        Friend Function KeyColumn(ByVal table As String) As String
            Using cmd As New SqliteCommand("PRAGMA table_info(""" & table.Replace("""", """""") & """)", Inner)
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        If Convert.ToInt32(r("pk")) = 1 AndAlso CStr(r("type")).ToUpperInvariant() = "INTEGER" Then Return CStr(r("name"))
                    End While
                End Using
            End Using
            Return ""
        End Function

        Friend Function LastInsertId() As Long
            Using cmd As New SqliteCommand("SELECT last_insert_rowid()", Inner)
                Return Convert.ToInt64(cmd.ExecuteScalar())
            End Using
        End Function
    End Class

End Namespace
