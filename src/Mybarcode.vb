''' <summary>
''' Wraps a barcode control with two string properties that translate into its own settings.
''' DisplayAlign stores a Chinese position label, such as 靠下靠左 for bottom-left, and sets
''' DisplayAlignment to the matching TextAlignment; any other label falls back to the enumeration
''' value 1. Setting Value first copies it to Data; a numeric string clears DataExtension, while a
''' non-numeric one whose first hyphen lies past position 0 is split there, so AB12-34 gives Data
''' AB12 and DataExtension -34, hyphen kept. Otherwise the whole text stays in Data and
''' DataExtension is cleared.
''' </summary>
Public Class Mybarcode
    Private DAlign As String
    Public Property DisplayAlign() As String
        Get
            Return DAlign
        End Get
        Set(ByVal Value As String)
            ''靠下居中 ft bottom
            ''靠下靠左 ft bottom left
            ''靠下靠右 ft bottom right
            ''靠上居中 ft top
            ''靠上靠左 ft top left
            ''靠上靠右 ft top right
            DAlign = Value
            Select Case DAlign
                Case "靠下居中"
                    Me.DisplayAlignment = Mabry.Windows.Forms.Barcode.Barcode.TextAlignment.BottomCenter
                Case "靠下靠左"
                    Me.DisplayAlignment = Mabry.Windows.Forms.Barcode.Barcode.TextAlignment.BottomLeft
                Case "靠下靠右"
                    Me.DisplayAlignment = Mabry.Windows.Forms.Barcode.Barcode.TextAlignment.BottomRight
                Case "靠上居中"
                    Me.DisplayAlignment = Mabry.Windows.Forms.Barcode.Barcode.TextAlignment.TopCenter
                Case "靠上靠左"
                    Me.DisplayAlignment = Mabry.Windows.Forms.Barcode.Barcode.TextAlignment.TopLeft
                Case "靠上靠右"
                    Me.DisplayAlignment = Mabry.Windows.Forms.Barcode.Barcode.TextAlignment.TopRight
                Case Else
                    Me.DisplayAlignment = CType(1, Mabry.Windows.Forms.Barcode.Barcode.TextAlignment)
            End Select
        End Set
    End Property
    Public Property Value() As String
        Get
            Value = Data
        End Get
        Set(ByVal Value As String)
            '如何分解条码
            Data = Value
            If IsNumeric(Value) = True Then
                ''数值型，理论上只含有一个条码
                Data = Value
                Me.DataExtension = ""
            Else
                If Value.IndexOf("-") > 0 Then
                    ''包括有两个条码，取出第一个
                    Data = Value.Substring(0, Value.IndexOf("-"))
                    Me.DataExtension = Value.Substring(Value.IndexOf("-"), Len(Value) - (Value.IndexOf("-")))
                Else
                    ''如果不是数值型，但不包括' - '字符，只清除附加码
                    Me.DataExtension = ""
                End If
            End If
        End Set
    End Property

End Class
