' Stand-in for C1.Data / C1.Data.Express (ComponentOne DataObjects): a C1ExpressTable that fills and updates
' one table of the ledger named by its OleDb ConnectionString, a SQLite file read through Mono.Data.Sqlite.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace C1.Data.SchemaObjects

    Public Enum AutoIncrementEnum
        Always = 3
    End Enum

End Namespace

Namespace C1.Data

    Public Enum DataRowStateEnum
        Detached = 1
        Unchanged = 2
        Added = 4
        Deleted = 8
        Modified = 16
    End Enum

    Public Class C1DataRow
        Friend ReadOnly Row As DataRow

        Friend Sub New(ByVal row As DataRow)
            Me.Row = row
        End Sub

        Default Public Property Item(ByVal name As String) As Object
            Get
                Return Row(name)
            End Get
            Set(ByVal value As Object)
                Row(name) = If(value, DBNull.Value)
            End Set
        End Property

        Default Public Property Item(ByVal index As Integer) As Object
            Get
                Return Row(index)
            End Get
            Set(ByVal value As Object)
                Row(index) = If(value, DBNull.Value)
            End Set
        End Property

        Public ReadOnly Property RowState As DataRowStateEnum
            Get
                Return CType(Row.RowState, DataRowStateEnum)
            End Get
        End Property

        Public Sub Delete()
            Row.Delete()
        End Sub
    End Class

    Public Class C1DataRowCollection
        Private ReadOnly _t As DataTable

        Friend Sub New(ByVal t As DataTable)
            _t = t
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _t.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As C1DataRow
            Get
                Return New C1DataRow(_t.Rows(index))
            End Get
        End Property
    End Class

    Public Class C1Field
        Private ReadOnly _c As DataColumn

        Friend Sub New(ByVal c As DataColumn)
            _c = c
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _c.ColumnName
            End Get
        End Property
    End Class

    Public Class C1FieldCollection
        Private ReadOnly _t As DataTable

        Friend Sub New(ByVal t As DataTable)
            _t = t
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _t.Columns.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As C1Field
            Get
                Return New C1Field(_t.Columns(index))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As C1Field
            Get
                Return New C1Field(_t.Columns(name))
            End Get
        End Property
    End Class

    Public Class C1DataTable
        Friend ReadOnly Table As New DataTable()

        Public ReadOnly Property Rows As C1DataRowCollection
            Get
                Return New C1DataRowCollection(Table)
            End Get
        End Property

        Public ReadOnly Property Fields As C1FieldCollection
            Get
                Return New C1FieldCollection(Table)
            End Get
        End Property

        ' Appends a new row (column defaults as in the ledger) at the end of Rows.
        Public Function AddNew() As C1DataRow
            Dim r As DataRow = Table.NewRow()
            Table.Rows.Add(r)
            Return New C1DataRow(r)
        End Function

        Public Sub RejectChanges()
            Table.RejectChanges()
        End Sub
    End Class

End Namespace

Namespace C1.Data.Express

    Public Class ExpressField
        Public Property AutoIncrement As SchemaObjects.AutoIncrementEnum
    End Class

    Public Class ExpressFieldCollection
        Friend ReadOnly Map As New Dictionary(Of String, ExpressField)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(ByVal name As String) As ExpressField
            Get
                If Not Map.ContainsKey(name) Then Map(name) = New ExpressField()
                Return Map(name)
            End Get
        End Property
    End Class

    Public Class C1ExpressConnection
        Private ReadOnly _owner As C1ExpressTable

        Friend Sub New(ByVal owner As C1ExpressTable)
            _owner = owner
        End Sub

        Public Sub Fill()
            _owner.FillTable()
        End Sub

        Public Sub Update()
            _owner.UpdateTable()
        End Sub
    End Class

    Public Class C1ExpressTable
        Inherits Component

        Private ReadOnly _data As New C1DataTable()
        Private ReadOnly _fields As New ExpressFieldCollection()
        Private _con As C1ExpressConnection

        Public Property ConnectionString As String = ""
        Public Property DbTableName As String = ""
        Public Property FillFilter As String = ""

        Public ReadOnly Property DataTable As C1DataTable
            Get
                Return _data
            End Get
        End Property

        Public ReadOnly Property Fields As ExpressFieldCollection
            Get
                Return _fields
            End Get
        End Property

        Public ReadOnly Property ExpressConnection As C1ExpressConnection
            Get
                If _con Is Nothing Then _con = New C1ExpressConnection(Me)
                Return _con
            End Get
        End Property

        ''' <summary>
        ''' Only the Data Source key of the OLE DB connection string is used, and it is opened as a
        ''' SQLite file. Provider and every other key are ignored, whereas OLE DB would load the
        ''' driver named by Provider.
        ''' </summary>
        Private Function Open() As SqliteConnection
            Dim b As New DbConnectionStringBuilder()
            b.ConnectionString = ConnectionString
            Dim v As Object = Nothing
            If Not b.TryGetValue("data source", v) OrElse CStr(v).Trim() = "" Then Throw New ArgumentException("No Data Source: " & ConnectionString)
            Dim file As String = Path.GetFullPath(CStr(v).Trim())
            If Not IO.File.Exists(file) Then Throw New FileNotFoundException("Could not find file '" & file & "'.", file)
            Dim con As New SqliteConnection("Data Source=" & file)
            con.Open()
            Return con
        End Function

        Private ReadOnly Property SelectSql As String
            Get
                Return "SELECT * FROM [" & DbTableName & "]"
            End Get
        End Property

        ' Reloads the rows that match FillFilter; pending changes are dropped.
        Friend Sub FillTable()
            Dim t As DataTable = _data.Table
            Using con As SqliteConnection = Open()
                Dim first As Boolean = t.Columns.Count = 0
                t.Clear()
                Using da As New SqliteDataAdapter(SelectSql & If(FillFilter <> "", " WHERE " & FillFilter, ""), con)
                    da.Fill(t)
                End Using
                t.AcceptChanges()
                If first Then SetDefaults(con, t)
            End Using
        End Sub

        ' Column defaults of the ledger table; AutoIncrement fields get temporary negative IDs until Update.
        Private Sub SetDefaults(ByVal con As SqliteConnection, ByVal t As DataTable)
            Using cmd As New SqliteCommand("PRAGMA table_info([" & DbTableName & "])", con)
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        Dim c As DataColumn = t.Columns(CStr(r("name")))
                        If c Is Nothing OrElse r.IsDBNull(r.GetOrdinal("dflt_value")) Then Continue While
                        Dim d As String = CStr(r("dflt_value"))
                        Try
                            If d.StartsWith("'") Then
                                c.DefaultValue = Convert.ChangeType(d.Substring(1, d.Length - 2).Replace("''", "'"), c.DataType)
                            ElseIf c.DataType Is GetType(Boolean) Then
                                c.DefaultValue = (Val(d) <> 0)
                            Else
                                c.DefaultValue = Convert.ChangeType(Val(d), c.DataType)
                            End If
                        Catch ex As Exception
                        End Try
                    End While
                End Using
            End Using
            For Each f As KeyValuePair(Of String, ExpressField) In _fields.Map
                Dim c As DataColumn = t.Columns(f.Key)
                If c IsNot Nothing AndAlso f.Value.AutoIncrement = SchemaObjects.AutoIncrementEnum.Always Then
                    c.AutoIncrementSeed = -1
                    c.AutoIncrementStep = -1
                    c.AutoIncrement = True
                End If
            Next
        End Sub

        ' Writes added, changed and deleted rows back; added rows get the IDs the ledger gave them.
        Friend Sub UpdateTable()
            Dim t As DataTable = _data.Table
            If t.GetChanges() Is Nothing Then Return
            Using con As SqliteConnection = Open()
                Using da As New SqliteDataAdapter(SelectSql, con), cb As New SqliteCommandBuilder(da)
                    cb.ConflictOption = ConflictOption.OverwriteChanges
                    AddHandler da.RowUpdated, Sub(sender As Object, e As RowUpdatedEventArgs)
                                                  If e.StatementType <> StatementType.Insert OrElse e.Status <> UpdateStatus.Continue Then Return
                                                  For Each c As DataColumn In t.Columns
                                                      If c.AutoIncrement Then
                                                          Using id As New SqliteCommand("SELECT last_insert_rowid()", con)
                                                              e.Row(c) = Convert.ChangeType(id.ExecuteScalar(), c.DataType)
                                                          End Using
                                                      End If
                                                  Next
                                              End Sub
                    da.Update(t)
                End Using
            End Using
        End Sub
    End Class

    Public Class C1ExpressView
        Inherits Component

        Private _table As C1ExpressTable
        Private _sort As String = ""
        Private _view As DataView

        Public Property BindingContextCtrl As Control
        Public Property ExpressTableName As String = ""
        Public Property FullTableName As String = ""

        Public Property ExpressTableComponent As C1ExpressTable
            Get
                Return _table
            End Get
            Set(ByVal value As C1ExpressTable)
                _table = value
                _view = Nothing
            End Set
        End Property

        Public Property Sort As String
            Get
                Return _sort
            End Get
            Set(ByVal value As String)
                _sort = If(value, "")
                _view = Nothing
            End Set
        End Property

        Private ReadOnly Property View As DataView
            Get
                If _view Is Nothing Then _view = New DataView(_table.DataTable.Table, "", _sort, DataViewRowState.CurrentRows)
                Return _view
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return View.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As C1DataRow
            Get
                Return New C1DataRow(View(index).Row)
            End Get
        End Property
    End Class

End Namespace
