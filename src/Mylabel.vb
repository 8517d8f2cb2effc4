' Renders the bound Value as label text in the style chosen by MyCustomFormat: Chinese financial
' numerals through upmoney, English words through NumToE, plain text, or the CustomFormat pattern.
' The ValueChanged handler is the main rendering path, and setting MyCustomFormat or Prefix, or
' resizing, runs that rendering again. Each text change then reaches the TextChanged handler,
' which shrinks the font to fit the width when Reducefont is on. oldFont and shrinking are shared
' by the font and text handlers so that the user's font survives repeated shrinking.
Imports C1.Win.C1Input

Public Class Mylabel
    ''' <summary>
    ''' Full-size font that each shrink pass starts from; FontChanged refreshes it for outside font
    ''' changes but not for fonts set during a shrink.
    ''' </summary>
    Friend oldFont As System.Drawing.Font = Me.Font
    ''' <summary>
    ''' True only while the TextChanged handler assigns a reduced font, so FontChanged leaves
    ''' oldFont alone.
    ''' </summary>
    Private shrinking As Boolean

    Dim Tlign As String
    Dim CText As Boolean
    Dim Reduce As Boolean
    Dim Myprefix As String = ""
    Dim cformat As String

    ''' <summary>
    ''' Read only in the ValueChanged handler, where a numeric Value of zero then renders as an
    ''' empty label; setting it does not re-render.
    ''' </summary>
    Property ClearText() As Boolean
        Get
            Return CText
        End Get
        Set(ByVal Value As Boolean)
            CText = Value

        End Set
    End Property

    ''' <summary>
    ''' Both converters read Prefix: upmoney puts it directly in front, and NumToE puts SAY and the
    ''' prefix in front of the words. So only the two uppercase formats are re-rendered here.
    ''' </summary>
    Property Prefix() As String
        Get
            Return Myprefix
        End Get
        Set(ByVal Value As String)
            Myprefix = Value

            If Not IsDBNull(Me.Value) Then
                If IsNumeric(Me.Value) Then
                    Select Case MyCustomFormat
                        Case "中文大写"
                            Text = upmoney(Format(CType(Me.Value, Double), "###########0.00"))
                        Case "英文大写"
                            Text = NumToE(Format(CType(Me.Value, Double), "###########0.00"))
                    End Select
                End If
            End If

        End Set
    End Property

    ''' <summary>
    ''' Chooses how Value is rendered and also drives BackColor, black for 直线 and transparent for
    ''' any other value.
    ''' </summary>
    Property MyCustomFormat() As String
        Get
            Return cformat
        End Get
        Set(ByVal Value As String)
            cformat = Value
            If Me.MyCustomFormat = "直线" Then
                Me.BackColor = Color.Black
            Else
                Me.BackColor = Color.Transparent
            End If

            ' Same rendering as the ValueChanged handler, so a format change updates the current
            ' text, but the ClearText zero check is not applied on this path.
            If Not IsDBNull(Me.Value) Then
                Select Case MyCustomFormat
                    Case "中文大写"
                        If IsNumeric(Me.Value) Then Text = upmoney(Format(CType(Me.Value, Double), "###########0.00"))
                    Case "英文大写"
                        If IsNumeric(Me.Value) Then Text = NumToE(Format(CType(Me.Value, Double), "###########0.00"))
                    Case "文本"
                        Text = CStr(Me.Value)
                    Case "自定义格式"
                        If IsNumeric(Me.Value) Then Text = Format(CType(Me.Value, Double), Me.CustomFormat)
                End Select
            End If

        End Set
    End Property

    ''' <summary>
    ''' Read by the TextChanged handler on the next text change; setting it does not resize the
    ''' current font.
    ''' </summary>
    Property Reducefont() As Boolean
        Get
            Return Reduce
        End Get
        Set(ByVal Value As Boolean)
            Reduce = Value

        End Set
    End Property

    ''' <summary>
    ''' Any string other than the nine position names is stored but leaves TextAlign unchanged.
    ''' </summary>
    Property MyTextAlign() As String
        Get
            Return Tlign
        End Get
        Set(ByVal Value As String)
            Tlign = Value

            Select Case Tlign
                Case "靠上靠左"
                    Me.TextAlign = System.Drawing.ContentAlignment.TopLeft
                Case "居中靠左"
                    Me.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                Case "靠下靠左"
                    Me.TextAlign = System.Drawing.ContentAlignment.BottomLeft
                Case "靠上居中"
                    Me.TextAlign = System.Drawing.ContentAlignment.TopCenter
                Case "居中居中"
                    Me.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                Case "靠下居中"
                    Me.TextAlign = System.Drawing.ContentAlignment.BottomCenter
                Case "靠上靠右"
                    Me.TextAlign = System.Drawing.ContentAlignment.TopRight
                Case "居中靠右"
                    Me.TextAlign = System.Drawing.ContentAlignment.MiddleRight
                Case "靠下靠右"
                    Me.TextAlign = System.Drawing.ContentAlignment.BottomRight
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Spells one group below 1000. s may carry leading zeros or decimals because only its numeric
    ''' value and first digit are used; for example, 123.45 gives ONE HUNDRED TWENTY THREE. Errors
    ''' are swallowed, and Nothing is returned when no word is built.
    ''' </summary>
    Function NumToHundred(ByVal s As String) As String
        Dim sRtn As String
        Try
            Dim Mys1() As String = {"", "ONE", "TWO", "THREE", "FOUR", "FIVE", "SIX", "SEVEN", "EIGHT", "NINE"}
            Dim Mys2() As String = {"TEN", "ELEVEN", "TWELVE", "THIRTEEN", "FOURTEEN", "FIFTEEN", _
                                             "SIXTEEN", "SEVENTEEN", "EIGHTEEN", "NINETEEN"}
            Dim Mys3() As String = {"", "", "TWENTY", "THIRTY", "FORTY", "FIFTY", "SIXTY", _
                                              "SEVENTY", "EIGHTY", "NINETY"}

            ' Remainder below 100, fraction kept: for 123.45 this is 23.45, whose first two
            ' characters pick the tens and units words.
            Dim s2 As Double = CType(s, Double) - Int(CType(s, Double) / 100) * 100

            If CType(s, Double) >= 100 Then
                ' Only reached at 100 or more, where the first character is the hundreds digit.
                sRtn = Mys1(CType(s.Substring(0, 1), Integer)) & " HUNDRED "
            End If

            Select Case s2
                Case Is >= 20
                    sRtn &= Mys3(CType(CStr(s2).Substring(0, 1), Integer)) & " " & Mys1(CType(CStr(s2).Substring(1, 1), Integer))
                Case Is >= 10
                    sRtn &= Mys2(CType(CStr(s2).Substring(1, 1), Integer))
                Case Is >= 1
                    sRtn &= Mys1(CType(CStr(s2).Substring(0, 1), Integer))
            End Select

        Catch ex As Exception
        End Try
        Return sRtn
    End Function

    ''' <summary>
    ''' Spells a money amount in English ending in ONLY and returns it by assigning to the function
    ''' name. Amounts over 100000000000 and non-numeric input show a message and return Nothing.
    ''' </summary>
    Function NumToE(ByVal Numstr As String) As String
        Try
            Dim Outstr2 As String = ""
            Dim Mys1() As String = {"", "ONE", "TWO", "THREE", "FOUR", "FIVE", "SIX", "SEVEN", "EIGHT", "NINE"}
            Dim Mys2() As String = {"TEN", "ELEVEN", "TWELVE", "THIRTEEN", "FOURTEEN", "FIFTEEN", _
                                             "SIXTEEN", "SEVENTEEN", "EIGHTEEN", "NINETEEN"}
            Dim Mys3() As String = {"", "", "TWENTY", "THIRTY", "FORTY", "FIFTY", "SIXTY", _
                                              "SEVENTY", "EIGHTY", "NINETY"}
            If IsNumeric(Numstr) Then
                ' Exactly two decimals make the last two characters the cents and place the
                ' integer digits three characters from the end.
                Numstr = Format(CType(Numstr, Double), "###0.00")

                If CType(Numstr, Double) > 100000000000 Then
                    MsgBox("只能转化千亿以下的金额！", MsgBoxStyle.Information)
                    Exit Function
                ElseIf Int(Numstr) = Numstr Then
                    Outstr2 = ""
                Else
                    ' The cent characters are compared as numbers: 45 gives CENTS FORTY FIVE, 05
                    ' gives CENTS FIVE.
                    Select Case Numstr.Substring(Len(Numstr) - 2, 2)
                        Case Is >= 20
                            Outstr2 = Mys3(CType(Numstr.Substring(Len(Numstr) - 2, 1), Integer)) & " " & _
                                      Mys1(CType(Numstr.Substring(Len(Numstr) - 1, 1), Integer))
                        Case Is >= 10
                            Outstr2 = Mys2(CType(Numstr.Substring((Len(Numstr) - 1), 1), Integer))
                        Case Is > 0
                            Outstr2 = Mys1(CType(Numstr.Substring((Len(Numstr) - 1), 1), Integer))
                    End Select
                    Outstr2 = "CENTS " & Outstr2
                End If

                ' Groups are cut from the right, where Len minus 6, 9 and 12 step over the decimal
                ' part and the lower groups. For 12345.67 the groups are 12 and 345, giving TWELVE
                ' THOUSAND THREE HUNDRED FORTY FIVE.
                Select Case CType(Numstr, Double)
                    Case Is < 1000
                        NumToE = NumToHundred(Numstr)
                        NumToE &= " AND "
                    Case Is < 1000000
                        NumToE = _
                            NumToHundred(Numstr.Substring(0, Len(Numstr) - 6)) & " THOUSAND "
                        NumToE &= _
                           NumToHundred(Numstr.Substring(Len(Numstr) - 6, 3))
                        NumToE &= " AND "
                    Case Is < 1000000000
                        NumToE = _
                            NumToHundred(Numstr.Substring(0, Len(Numstr) - 9)) & " MILLION "
                        NumToE &= _
                           NumToHundred(Numstr.Substring(Len(Numstr) - 9, 3)) & " THOUSAND "
                        NumToE &= _
                           NumToHundred(Numstr.Substring(Len(Numstr) - 6, 3))
                        NumToE &= " AND "
                    Case Is < 1000000000000
                        NumToE = _
                            NumToHundred(Numstr.Substring(0, Len(Numstr) - 12)) & " BILLION "
                        NumToE &= _
                            NumToHundred(Numstr.Substring(Len(Numstr) - 12, 3)) & " MILLION "
                        NumToE &= _
                            NumToHundred(Numstr.Substring(Len(Numstr) - 9, 3)) & " THOUSAND "
                        NumToE &= _
                            NumToHundred(Numstr.Substring(Len(Numstr) - 6, 3))
                        NumToE &= " AND "
                End Select

                NumToE &= Outstr2
                NumToE &= " ONLY"
                If Prefix <> "" Then
                    NumToE = "SAY " & Prefix & " " & NumToE
                End If

                ' Empty groups leave extra spaces and stray unit words. For 1000000.00 the raw ONE
                ' MILLION  THOUSAND  AND  ONLY is collapsed here, and the replacements below turn
                ' it into ONE MILLION ONLY.
                Dim i As Short
                For i = 0 To 12
                    NumToE = Replace(NumToE, "  ", " ")
                Next
                NumToE = Replace(NumToE, "MILLION THOUSAND", "MILLION")
                NumToE = Replace(NumToE, "AND ONLY", "ONLY")
                NumToE = Replace(NumToE, "BILLION MILLION", "BILLION")
                NumToE = Replace(NumToE, "BILLION MILLION THOUSAND", "BILLION")
            Else
                MsgBox("请输入正确格式(###.00)！", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' x must end in a point and two decimals, as the ###########0.00 callers produce, and must
    ''' have at most twelve digits once the point is removed. Errors show a message and return
    ''' whatever has been built.
    ''' </summary>
    Private Function upmoney(ByVal x As String) As String
        Try
            Dim MyTxt() As String
            Dim i As Integer
            Dim y, z As String

            Dim Mystr As String = ""
            If (x.IndexOf(".") = (Len(x) - 3) Or x = "") Then
                Mystr = x.Replace(".", "")
                If Len(Mystr) > 12 Then '如果数值超出百亿
                    MsgBox("只能转化百亿以下的金额！", MsgBoxStyle.Exclamation, "大写金额")
                    Exit Function
                End If
            Else
                ' Mystr stays empty here, so the loop does not run and only Prefix, if any, is
                ' returned.
                MsgBox("请输入正确格式(###.00)！", MsgBoxStyle.Exclamation, "大写金额")
            End If

            upmoney = ""
            ReDim MyTxt(11) '转化到分，所以等于11
            y = "零壹贰叁肆伍陆柒捌玖"        '此行是为后面的大写处理用的
            z = "拾亿仟佰拾万仟佰拾元角分" '此行是为后面的大写处理用的

            ' Digits are right-aligned into twelve slots, and each slot takes its unit from the
            ' same index of z. For 1005.30, slots 6 to 11 give 壹仟, 零, 零, 伍元, 叁角 and 零分, ending as
            ' 壹仟零伍元叁角整.
            For i = 12 - Len(Mystr) To 11 '以.分隔数根据转化为百亿单位
                '处理大写部分
                MyTxt(i) = y.Substring(CType(Mystr.Substring(i - 12 + Len(Mystr), 1), Integer), 1)
                ' Zero digits get no unit, so that the replacements below can merge runs of zeros
                ' into one 零.
                If MyTxt(i) <> "零" Then
                    MyTxt(i) = MyTxt(i) + z.Substring(i, 1) '将数与单位相接
                End If
                ' A zero in the 元, 万 or 亿 slot still needs its unit when higher digits exist.
                If Len(Mystr) > 3 And MyTxt(9) = "零" Then MyTxt(9) = "元"
                If Len(Mystr) > 7 And MyTxt(5) = "零" Then MyTxt(5) = "万"
                If Len(Mystr) > 11 And MyTxt(1) = "零" Then MyTxt(1) = "亿"
                If MyTxt(11) = "零" Then MyTxt(11) = "零分"
                upmoney = upmoney & MyTxt(i)
                ' Cleanup runs after every append so each new zero is merged or dropped beside its
                ' unit before the next digit.
                upmoney = Replace(upmoney, "零万", "万")
                upmoney = Replace(upmoney, "零元", "元")
                upmoney = Replace(upmoney, "零零", "零")
                upmoney = Replace(upmoney, "亿万", "亿零")
            Next
            ' When the 分 digit is zero the text ends in 整 instead of 零分.
            upmoney = Replace(upmoney, "零分", "整")
            If Prefix <> "" Then
                upmoney = Prefix & upmoney
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    Private Sub Mylabel_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FontChanged
        If Not shrinking Then oldFont = Me.Font
    End Sub

    Private Sub Mylabel_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            ' The text is rebuilt from Value for the new size.
            Me.AutoSize = False
            ' Clearing first makes the re-render raise TextChanged even for identical text, so the
            ' font is fitted to the new width. A DBNull Value or an unmatched format leaves the
            ' label blank.
            Me.Text() = ""
            Call Mylabel_ValueChanged(sender, e)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Mylabel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        Try
            ' Each pass restarts from oldFont, so a label that grew can regain full size.
            If Reducefont And Len(Text) > 0 Then
                Me.Font = oldFont
                ' A hidden auto-sizing label measures the text width at each candidate size
                ' without changing this control.
                Dim x As New Label
                x.Text = Text
                x.AutoSize = True
                x.Visible = False
                Me.Controls.Add(x)
                Dim lastFont As Font = Nothing
                ' Sizes step down from oldFont.Size by 0.1, and the first one whose width fits is
                ' applied. For example, going from 12 to 9.5 creates 26 fonts. If none fits,
                ' oldFont stays.
                For j As Single = oldFont.Size To 1 Step -0.1F

                    Dim f As New Font(Me.Font.Name, j, Me.Font.Style)
                    x.Font = f
                    ' Each replaced candidate font is disposed, and the last one is disposed after
                    ' the loop unless it was applied.
                    If Not lastFont Is Nothing Then lastFont.Dispose()
                    lastFont = f
                    If x.Width <= Me.Width Then
                        shrinking = True
                        Me.Font = x.Font
                        shrinking = False
                        Exit For
                    End If
                Next
                Me.Controls.Remove(x)
                x.Dispose()
                If Not lastFont Is Nothing AndAlso Not lastFont Is Me.Font Then lastFont.Dispose()
            End If

        Catch ex As Exception

            MsgBox(ex.Message)
        End Try

    End Sub
    
    ''' <summary>
    ''' ###########0.00 yields at least one integer digit and two decimals, the shape upmoney and
    ''' NumToE expect.
    ''' </summary>
    Private Sub Mylabel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ValueChanged

        Try

            If Not IsDBNull(Me.Value) Then

                Select Case MyCustomFormat
                    Case "中文大写"
                        If IsNumeric(Me.Value) Then Text = upmoney(Format(CType(Me.Value, Double), "###########0.00"))
                    Case "英文大写"
                        If IsNumeric(Me.Value) Then Text = NumToE(Format(CType(Me.Value, Double), "###########0.00"))
                    Case "文本"
                        Text = CStr(Me.Value)
                    Case "自定义格式"
                        If IsNumeric(Me.Value) Then Text = Format(CType(Me.Value, Double), Me.CustomFormat)
                End Select

                ' Runs after formatting, so a zero amount is blanked whatever the format produced.
                If ClearText And IsNumeric(Me.Value) Then
                    If CType(Me.Value, Double) = 0 Then
                        Me.Text = ""
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub
End Class
