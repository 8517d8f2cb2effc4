' Stand-in for System.Data.OleDb.OleDbCommand, OleDbParameter, OleDbParameterCollection and OleDbType over SQLite.
' "?" placeholders bind by position (names are ignored); Jet's "DELETE * FROM" is read as "DELETE FROM".
Imports System.Data.Common
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        Empty = 0
        SmallInt = 2
        [Integer] = 3
        [Single] = 4
        [Double] = 5
        Currency = 6
        [Date] = 7
        [Boolean] = 11
        [Variant] = 12
        [Decimal] = 14
        BigInt = 20
        VarChar = 200
        LongVarChar = 201
        VarWChar = 202
        LongVarWChar = 203
    End Enum

    Public NotInheritable Class OleDbCommand
        Inherits DbCommand
        Implements ICloneable

        Private _text As String = ""
        Private _con As OleDbConnection
        Private _tran As DbTransaction
        Private ReadOnly _pars As New OleDbParameterCollection()

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String)
            _text = cmdText
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            _text = cmdText
            _con = connection
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = If(value, "")
            End Set
        End Property

        ''' <summary>
        ''' CommandTimeout and CommandType are only stored and Build never reads them. Unlike
        ''' OleDbCommand, no timeout is applied, and StoredProcedure or TableDirect text runs as
        ''' plain SQL.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean = True
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both

        Public Shadows Property Connection As OleDbConnection
            Get
                Return _con
            End Get
            Set(ByVal value As OleDbConnection)
                _con = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _con
            End Get
            Set(ByVal value As DbConnection)
                _con = CType(value, OleDbConnection)
            End Set
        End Property

        ''' <summary>
        ''' The transaction is only stored. Build never hands it to the SQLite command, and there is
        ''' no check that it matches a pending transaction on the connection, which OleDbCommand
        ''' makes.
        ''' </summary>
        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return _tran
            End Get
            Set(ByVal value As DbTransaction)
                _tran = value
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _pars
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _pars
            End Get
        End Property

        ''' <summary>
        ''' Does nothing in this stub, whereas OleDbCommand.Cancel asks the provider to stop a
        ''' running command.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        ''' <summary>
        ''' Does nothing in this stub and does not check the connection. OleDbCommand.Prepare
        ''' prepares the command on the provider and throws if the connection is not open.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        ' The SQLite command: "?" outside quotes become @p0, @p1 ... bound to the parameters in order.
        Private Function Build() As SqliteCommand
            If _con Is Nothing OrElse _con.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("ExecuteReader requires an open and available Connection. The connection's current state is closed.")
            End If
            Dim sql As String = Regex.Replace(_text, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            Dim sb As New StringBuilder()
            Dim n As Integer = 0
            Dim quote As Char = Nothing
            For Each ch As Char In sql
                If quote <> Nothing Then
                    If ch = quote Then quote = Nothing
                    sb.Append(ch)
                ElseIf ch = "'"c OrElse ch = """"c Then
                    quote = ch
                    sb.Append(ch)
                ElseIf ch = "["c Then
                    quote = "]"c
                    sb.Append(ch)
                ElseIf ch = "?"c Then
                    sb.Append("@p").Append(n)
                    n += 1
                Else
                    sb.Append(ch)
                End If
            Next
            If n > _pars.Count Then Throw New InvalidOperationException("No value given for one or more required parameters.")
            Dim cmd As New SqliteCommand(sb.ToString(), _con.Inner)
            For i As Integer = 0 To n - 1
                cmd.Parameters.Add(New SqliteParameter("@p" & i, _pars(i).SqlValue()))
            Next
            Return cmd
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = Build()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using r As OleDbDataReader = ExecuteReader()
                If r.Read() AndAlso r.FieldCount > 0 Then Return r.GetValue(0)
                Return Nothing
            End Using
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Dim cmd As SqliteCommand = Build()
            ' SequentialAccess is dropped, so columns may be read in any order, where OleDb would
            ' enforce order. CloseConnection is kept out of the SQLite call; the wrapping reader
            ' gets the connection to close instead.
            Dim inner As SqliteDataReader = cmd.ExecuteReader(behavior And Not (CommandBehavior.CloseConnection Or CommandBehavior.SequentialAccess))
            Return New OleDbDataReader(inner, cmd, If((behavior And CommandBehavior.CloseConnection) <> 0, _con, Nothing))
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function

        ''' <summary>
        ''' Unlike OleDbCommand.Clone, the copy does not get CommandTimeout, Transaction or
        ''' DesignTimeVisible.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim c As New OleDbCommand(_text, _con)
            c.CommandType = CommandType
            c.UpdatedRowSource = UpdatedRowSource
            For Each p As OleDbParameter In _pars
                c.Parameters.Add(CType(p.Clone(), OleDbParameter))
            Next
            Return c
        End Function
    End Class

    Public NotInheritable Class OleDbParameter
        Inherits DbParameter
        Implements ICloneable

        Private _type As OleDbType = OleDbType.VarWChar
        Private _typeSet As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As OleDbType)
            ParameterName = name
            OleDbType = dataType
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer)
            Me.New(name, dataType)
            Me.Size = size
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer, ByVal srcColumn As String)
            Me.New(name, dataType, size)
            SourceColumn = srcColumn
        End Sub

        Public Sub New(ByVal parameterName As String, ByVal dbType As OleDbType, ByVal size As Integer, ByVal direction As ParameterDirection,
                       ByVal isNullable As Boolean, ByVal precision As Byte, ByVal scale As Byte, ByVal srcColumn As String,
                       ByVal srcVersion As DataRowVersion, ByVal value As Object)
            Me.New(parameterName, dbType, size, srcColumn)
            Me.Direction = direction
            Me.IsNullable = isNullable
            Me.Precision = precision
            Me.Scale = scale
            SourceVersion = srcVersion
            Me.Value = value
        End Sub

        Public Property OleDbType As OleDbType
            Get
                Return _type
            End Get
            Set(ByVal value As OleDbType)
                _type = value
                _typeSet = True
            End Set
        End Property

        ''' <summary>
        ''' DbType comes only from OleDbType and is never inferred from Value as in
        ''' System.Data.OleDb. A parameter built from a name and a value alone therefore reports
        ''' String, and so do SmallInt, BigInt, Currency, Decimal and the other unlisted types.
        ''' </summary>
        Public Overrides Property DbType As DbType
            Get
                Select Case _type
                    Case OleDbType.Integer : Return DbType.Int32
                    Case OleDbType.Single : Return DbType.Single
                    Case OleDbType.Double : Return DbType.Double
                    Case OleDbType.Boolean : Return DbType.Boolean
                    Case OleDbType.Date : Return DbType.DateTime
                    Case Else : Return DbType.String
                End Select
            End Get
            Set(ByVal value As DbType)
                ' The mapping is coarser than OleDb's: Int16, Int64 and Byte all become Integer,
                ' and Decimal and Currency become Double.
                Select Case value
                    Case DbType.Int16, DbType.Int32, DbType.Int64, DbType.Byte : OleDbType = OleDbType.Integer
                    Case DbType.Single : OleDbType = OleDbType.Single
                    Case DbType.Double, DbType.Decimal, DbType.Currency : OleDbType = OleDbType.Double
                    Case DbType.Boolean : OleDbType = OleDbType.Boolean
                    Case DbType.Date, DbType.DateTime : OleDbType = OleDbType.Date
                    Case Else : OleDbType = OleDbType.VarWChar
                End Select
            End Set
        End Property

        Public Overrides Sub ResetDbType()
            _type = OleDbType.VarWChar
            _typeSet = False
        End Sub

        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object
        Public Shadows Property Precision As Byte
        Public Shadows Property Scale As Byte

        ' The value as SQLite stores it: Jet Yes/No as 1/0, Single/Decimal as Double (10.2 stays 10.2).
        Friend Function SqlValue() As Object
            Dim v As Object = Value
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            If _typeSet AndAlso _type = OleDbType.Boolean AndAlso Not TypeOf v Is Boolean Then v = CBool(v)
            If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
            If TypeOf v Is Single Then Return CDbl(CDec(CSng(v)))
            If TypeOf v Is Decimal Then Return CDbl(v)
            If _typeSet AndAlso (_type = OleDbType.Single OrElse _type = OleDbType.Double) AndAlso TypeOf v Is String AndAlso IsNumeric(v) Then Return CDbl(v)
            Return v
        End Function

        Public Function Clone() As Object Implements ICloneable.Clone
            Dim p As OleDbParameter = CType(MemberwiseClone(), OleDbParameter)
            Return p
        End Function

        Public Overrides Function ToString() As String
            Return ParameterName
        End Function
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly _list As New List(Of OleDbParameter)()

        ''' <summary>
        ''' There is no check for Nothing or for a parameter already held by a collection, both of
        ''' which OleDbParameterCollection rejects.
        ''' </summary>
        Public Overloads Function Add(ByVal value As OleDbParameter) As OleDbParameter
            _list.Add(value)
            Return value
        End Function

        Public Overloads Function Add(ByVal name As String, ByVal dataType As OleDbType) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType))
        End Function

        Public Overloads Function Add(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType, size))
        End Function

        Public Overloads Function Add(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer, ByVal srcColumn As String) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType, size, srcColumn))
        End Function

        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter(name, value))
        End Function

        Public Overloads Overrides Function Add(ByVal value As Object) As Integer
            _list.Add(CType(value, OleDbParameter))
            Return _list.Count - 1
        End Function

        Public Overrides Sub AddRange(ByVal values As Array)
            For Each v As Object In values
                Add(v)
            Next
        End Sub

        Default Public Shadows Property Item(ByVal index As Integer) As OleDbParameter
            Get
                Return _list(index)
            End Get
            Set(ByVal value As OleDbParameter)
                _list(index) = value
            End Set
        End Property

        ''' <summary>
        ''' A name not in the list gives index -1, so the list throws ArgumentOutOfRangeException,
        ''' where System.Data.OleDb throws IndexOutOfRangeException.
        ''' </summary>
        Default Public Shadows Property Item(ByVal name As String) As OleDbParameter
            Get
                Return _list(IndexOf(name))
            End Get
            Set(ByVal value As OleDbParameter)
                _list(IndexOf(name)) = value
            End Set
        End Property

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return _list
            End Get
        End Property

        Public Overrides Sub Clear()
            _list.Clear()
        End Sub

        Public Overrides Function Contains(ByVal value As Object) As Boolean
            Return _list.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            CType(_list, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return _list.GetEnumerator()
        End Function

        Public Overrides Function IndexOf(ByVal value As Object) As Integer
            Return _list.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
            Return _list.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            _list.Insert(index, CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(ByVal value As Object)
            _list.Remove(CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(ByVal index As Integer)
            _list.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(ByVal parameterName As String)
            _list.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return _list(index)
        End Function

        Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            Return _list(IndexOf(parameterName))
        End Function

        Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            _list(index) = CType(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            _list(IndexOf(parameterName)) = CType(value, OleDbParameter)
        End Sub
    End Class

End Namespace
