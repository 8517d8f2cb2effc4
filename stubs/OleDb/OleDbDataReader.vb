' Stand-in for System.Data.OleDb.OleDbDataReader over a Mono.Data.Sqlite reader.
' SQLite INTEGER values come back as Integer (Int32), as Jet Long and AutoNumber columns do.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly _r As SqliteDataReader
        Private ReadOnly _cmd As SqliteCommand
        Private ReadOnly _closeCon As OleDbConnection

        Friend Sub New(ByVal r As SqliteDataReader, ByVal cmd As SqliteCommand, ByVal closeCon As OleDbConnection)
            _r = r
            _cmd = cmd
            _closeCon = closeCon
        End Sub

        Private Shared Function Narrow(ByVal v As Object) As Object
            If TypeOf v Is Long Then Return CInt(v)
            Return v
        End Function

        Public Overrides Sub Close()
            If _r.IsClosed Then Return
            _r.Close()
            _cmd.Dispose()
            If _closeCon IsNot Nothing Then _closeCon.Close()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Dim t As Type = _r.GetFieldType(ordinal)
            Return If(t Is GetType(Long), GetType(Integer), t)
        End Function

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Return Narrow(_r.GetValue(ordinal))
        End Function

        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Dim n As Integer = Math.Min(values.Length, _r.FieldCount)
            For i As Integer = 0 To n - 1
                values(i) = GetValue(i)
            Next
            Return n
        End Function

        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return GetValue(_r.GetOrdinal(name))
            End Get
        End Property

        Public Overrides Function GetSchemaTable() As DataTable
            Dim t As DataTable = _r.GetSchemaTable()
            If t IsNot Nothing AndAlso t.Columns.Contains("DataType") Then
                t.Columns("DataType").ReadOnly = False
                For Each row As DataRow In t.Rows
                    If row("DataType") Is GetType(Long) Then row("DataType") = GetType(Integer)
                Next
            End If
            Return t
        End Function

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return _r.Depth
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return _r.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return _r.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return _r.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return _r.RecordsAffected
            End Get
        End Property

        Public Overrides Function Read() As Boolean
            Return _r.Read()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return _r.NextResult()
        End Function

        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return _r.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return _r.GetOrdinal(name)
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            ' Gives the SQLite type name here; the real OleDbDataReader gives OLE DB names such as
            ' DBTYPE_I4.
            Return _r.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return _r.IsDBNull(ordinal)
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

        ''' <summary>
        ''' These typed getters convert any value with Convert here (text "12" passes GetInt32); the
        ''' real OleDbDataReader throws InvalidCastException when the column type differs.
        ''' </summary>
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return _r.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return _r.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
            Return Convert.ToDateTime(GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return _r.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal))
        End Function

        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return Convert.ToString(GetValue(ordinal))
        End Function
    End Class

End Namespace
