' Stand-in for System.Data.OleDb.OleDbDataAdapter and OleDbCommandBuilder over SQLite.
' After an INSERT the row gets the new AutoNumber ID back (last_insert_rowid).
Imports System.Data.Common
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbDataAdapter
        Inherits DbDataAdapter

        ''' <summary>
        ''' Uses EventHandler and the base RowUpdatingEventArgs here; the real class has
        ''' OleDbRowUpdatingEventHandler and OleDbRowUpdatingEventArgs.
        ''' </summary>
        Public Event RowUpdating As EventHandler(Of RowUpdatingEventArgs)

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            Me.SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return CType(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property

        Public Shadows Property InsertCommand As OleDbCommand
            Get
                Return CType(MyBase.InsertCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.InsertCommand = value
            End Set
        End Property

        Public Shadows Property UpdateCommand As OleDbCommand
            Get
                Return CType(MyBase.UpdateCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property

        Public Shadows Property DeleteCommand As OleDbCommand
            Get
                Return CType(MyBase.DeleteCommand, OleDbCommand)
            End Get
            Set(ByVal value As OleDbCommand)
                MyBase.DeleteCommand = value
            End Set
        End Property

        Protected Overrides Sub OnRowUpdating(ByVal value As RowUpdatingEventArgs)
            RaiseEvent RowUpdating(Me, value)
        End Sub

        ''' <summary>
        ''' No RowUpdated event is raised here, unlike the real OleDbDataAdapter, which never copies
        ''' a new AutoNumber ID back by itself.
        ''' </summary>
        Protected Overrides Sub OnRowUpdated(ByVal value As RowUpdatedEventArgs)
            If value.StatementType = StatementType.Insert AndAlso value.Status = UpdateStatus.Continue AndAlso
               value.RecordsAffected > 0 AndAlso value.Row IsNot Nothing Then SetNewId(value)
        End Sub

        Private Sub SetNewId(ByVal e As RowUpdatedEventArgs)
            Dim cmd As OleDbCommand = TryCast(e.Command, OleDbCommand)
            If cmd Is Nothing OrElse cmd.Connection Is Nothing Then Return
            Dim m As Match = Regex.Match(cmd.CommandText, "^\s*INSERT\s+INTO\s+(?:\[([^\]]+)\]|""([^""]+)""|([^\s\(]+))", RegexOptions.IgnoreCase)
            If Not m.Success Then Return
            Dim table As String = m.Groups(1).Value & m.Groups(2).Value & m.Groups(3).Value
            If table.StartsWith("main.", StringComparison.OrdinalIgnoreCase) Then table = table.Substring(5)
            table = table.Trim("["c, "]"c)
            Dim key As String = cmd.Connection.KeyColumn(table)
            Dim col As DataColumn = If(key = "", Nothing, e.Row.Table.Columns(key))
            If col Is Nothing Then Return
            Dim ro As Boolean = col.ReadOnly
            col.ReadOnly = False
            e.Row(col) = Convert.ChangeType(cmd.Connection.LastInsertId(), col.DataType)
            col.ReadOnly = ro
        End Sub
    End Class

    Public NotInheritable Class OleDbCommandBuilder
        Inherits DbCommandBuilder

        Public Sub New()
            QuotePrefix = "["
            QuoteSuffix = "]"
            ' OverwriteChanges makes generated UPDATE and DELETE match on the key columns only;
            ' the real OleDbCommandBuilder keeps the default CompareAllSearchableValues.
            ConflictOption = ConflictOption.OverwriteChanges
        End Sub

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            Me.New()
            DataAdapter = adapter
        End Sub

        Public Shadows Property DataAdapter As OleDbDataAdapter
            Get
                Return CType(MyBase.DataAdapter, OleDbDataAdapter)
            End Get
            Set(ByVal value As OleDbDataAdapter)
                MyBase.DataAdapter = value
            End Set
        End Property

        ''' <summary>
        ''' Empty here, so parameters get no type from the schema; the real OleDbCommandBuilder sets
        ''' each parameter's OleDbType in this method.
        ''' </summary>
        Protected Overrides Sub ApplyParameterInfo(ByVal parameter As DbParameter, ByVal row As DataRow, ByVal statementType As StatementType, ByVal whereClause As Boolean)
        End Sub

        Protected Overrides Function GetParameterName(ByVal parameterOrdinal As Integer) As String
            Return "p" & parameterOrdinal
        End Function

        Protected Overrides Function GetParameterName(ByVal parameterName As String) As String
            Return parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(ByVal parameterOrdinal As Integer) As String
            Return "?"
        End Function

        Protected Overrides Sub SetRowUpdatingHandler(ByVal adapter As DbDataAdapter)
            Dim a As OleDbDataAdapter = CType(adapter, OleDbDataAdapter)
            If adapter Is MyBase.DataAdapter Then
                RemoveHandler a.RowUpdating, AddressOf OnRowUpdating
            Else
                AddHandler a.RowUpdating, AddressOf OnRowUpdating
            End If
        End Sub

        Private Sub OnRowUpdating(ByVal sender As Object, ByVal e As RowUpdatingEventArgs)
            RowUpdatingHandler(e)
        End Sub
    End Class

End Namespace
