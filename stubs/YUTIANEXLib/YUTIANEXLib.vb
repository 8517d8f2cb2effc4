' Stand-in for YUTIANEXLib (the USB key's COM library): a key device with no key plugged in.
' Every call fails and sets LastError; no key is ever reported.
Namespace YUTIANEXLib

    Public Class soft_enc_exClass
        ' Error code of the last call; 0 would mean success.
        Private Const NoKey As Integer = -1
        Private _lastError As Integer = NoKey

        Public ReadOnly Property LastError() As Integer
            Get
                Return _lastError
            End Get
        End Property

        ' Searches for a key: none is present.
        Public Sub FindPort(ByVal start As Integer)
            _lastError = NoKey
        End Sub

        Public ReadOnly Property ID() As String
            Get
                _lastError = NoKey
                Return ""
            End Get
        End Property

        Public Function YWriteEx(ByVal inData As Integer, ByVal address As Integer, ByVal keyPath As String) As Integer
            _lastError = NoKey
            Return NoKey
        End Function
    End Class

    ' Only imported (frmfieldset).
    Public Class YuTianExcel
    End Class

End Namespace
