' Shows the control's Value as display text in the form chosen by MyCustomFormat: Chinese
' uppercase money through upmoney, English words through NumToE (which builds on NumToHundred),
' the raw value, or the CustomFormat pattern. ValueChanged is the hub: value changes, LostFocus
' and SizeChanged all rebuild Text from Value through it, and the MyCustomFormat setter (and, for
' the two uppercase formats, the Prefix setter) does the same directly. GotFocus puts the raw
' Value back for editing. The befocus flag keeps ValueChanged from reformatting during GotFocus.
' The shrinking flag stops FontChanged from saving an auto-shrunk font as oldFont, the base size
' every Reducefont shrink starts from.
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1Input
Imports C1.Win.C1FlexGrid

Public Class Mytextbox

    ''' <summary>
    ''' This holds the font set on the control and is the size every reset and shrink starts
    ''' from.
    ''' </summary>
    Friend oldFont As Font = Me.Font  '设置不变的字体大小
    ''' <summary>
    ''' Set only while ValueChanged applies a shrunk font, so that FontChanged does not take that
    ''' font as the new base size.
    ''' </summary>
    Private shrinking As Boolean
    Private Tlign, cformat As String
    ''' <summary>
    ''' befocus is True only inside GotFocus, while the raw value is put in Text; ValueChanged skips
    ''' all formatting while it is set.
    ''' </summary>
    Private CText, Reduce, befocus As Boolean
    Private Myprefix As String = ""

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' When True, a numeric Value of zero is shown as empty text after formatting.
    ''' </summary>
    Public Property ClearText() As Boolean
        Get
            Return CText
        End Get
        Set(ByVal Value As Boolean)
            CText = Value
        End Set
    End Property
    ''' <summary>
    ''' Text used in front of the uppercase results: upmoney puts it directly before the Chinese
    ''' amount, and NumToE turns it into "SAY &lt;prefix&gt; ...". Setting it reformats at once only
    ''' for the two uppercase formats; other formats ignore it.
    ''' </summary>
    Public Property Prefix() As String
        Get
            Return Myprefix
        End Get
        Set(ByVal Value As String)
            Myprefix = Value
            If Not IsDBNull(Me.Value) Then
                If IsNumeric(Me.Value) Then
                    Select Case Me.MyCustomFormat
                        Case "中文大写"
                            Me.Text = upmoney(Format(CDbl(Me.Value), "###########0.00"))
                        Case "英文大写"
                            Me.Text = Me.NumToE(Format(CDbl(Me.Value), "###########0.00"))
                    End Select
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Setting the format redraws Text from Value at once, using the same branches as ValueChanged.
    ''' It does not apply ClearText or Reducefont; those run on the next ValueChanged.
    ''' </summary>
    Public Property MyCustomFormat() As String
        Get
            Return cformat
        End Get
        Set(ByVal Value As String)
            cformat = Value
            If Not IsDBNull(Me.Value) Then
                Select Case Me.MyCustomFormat
                    Case "中文大写"
                        If IsNumeric(Me.Value) Then Me.Text = upmoney(Format(CDbl(Me.Value), "###########0.00"))
                    Case "英文大写"
                        If IsNumeric(Me.Value) Then Me.Text = Me.NumToE(Format(CDbl(Me.Value), "###########0.00"))
                    ' Shows the value as it stands, without numeric formatting.
                    Case "文本" '当能转回单元格类型时(yyyy-mm-dd为日期格式)
                        Me.Text = Me.Value
                    Case Else
                        If IsNumeric(Me.Value) Then Me.Text = Format(CDbl(Me.Value), Me.CustomFormat)
                End Select
            End If
        End Set
    End Property
    ''' <summary>
    ''' When True, ValueChanged shrinks the font step by step until the formatted text fits the
    ''' control's width.
    ''' </summary>
    Public Property Reducefont() As Boolean
        Get
            Return Reduce
        End Get
        Set(ByVal Value As Boolean)
            Reduce = Value
        End Set
    End Property
    Public Property MyTextAlign() As String
        Get
            Return Tlign
        End Get
        Set(ByVal Value As String)   '设置对齐方式
            Tlign = Value
            ' The name gives the vertical part first, then the horizontal: 靠上, 居中 and 靠下 are
            ' Top, Center and Bottom. A name not listed leaves the alignment unchanged.
            Select Case Tlign
                Case "靠上靠左"
                    Me.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
                    Me.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Top
                Case "居中靠左"
                    Me.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
                    Me.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
                Case "靠下靠左"
                    Me.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
                    Me.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Bottom
                Case "靠上居中"
                    Me.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
                    Me.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Top
                Case "居中居中"
                    Me.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
                    Me.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
                Case "靠下居中"
                    Me.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
                    Me.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Bottom
                Case "靠上靠右"
                    Me.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
                    Me.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Top
                Case "居中靠右"
                    Me.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
                    Me.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
                Case "靠下靠右"
                    Me.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
                    Me.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Bottom
            End Select
        End Set
    End Property

#Region "英文大小写"
    '--------------------------英文大小写函数 NumToHundred NumToE------------------
    Public Function NumToHundred(ByVal s As String) As String '数字转化
        ' Stays Nothing when the value is 0, or when an exception is swallowed below, so callers
        ' may get Nothing or an empty part.
        Dim temp As String
        Try
            Dim Num1() As String = New String(9) {"", "ONE", "TWO", "THREE", "FOUR", "FIVE", "SIX", "SEVEN", "EIGHT", "NINE"}
            Dim Num2() As String = New String(9) {"TEN", "ELEVEN", "TWELVE", "THIRTEEN", "FOURTEEN", "FIFTEEN", "SIXTEEN", "SEVENTEEN", "EIGHTEEN", "NINETEEN"}
            Dim Num3() As String = New String(9) {"", "", "TWENTY", "THIRTY", "FORTY", "FIFTY", "SIXTY", "SEVENTY", "EIGHTY", "NINETY"}
            Dim temp1 As Double
            ' temp1 is the value modulo 100, decimals kept. For "342", temp1 is 42, so the result
            ' is "THREE HUNDRED " followed by "FORTY TWO".
            temp1 = CDbl(s) - Int(CDbl(s) / 100) * 100
            ' The hundreds word uses the first character of s, so s must have no leading zero when
            ' it is 100 or more. A group such as "045" is below 100 and skips this step.
            If CDbl(s) >= 100 Then temp = Num1(s.Substring(0, 1)) + " HUNDRED " '如果数字大于100，则获得百位，并加上HUNDRED字符串
            Select Case temp1
                Case Is >= 20
                    ' Tens and units are read as characters of temp1's text. For 40 the units word
                    ' is the empty Num1(0), which leaves a trailing space that NumToE collapses
                    ' later.
                    temp += Num3(temp1.ToString.Substring(0, 1)) + " " + Num1(temp1.ToString.Substring(1, 1)) '取十位和各位，转化为英文字符串
                Case Is >= 10
                    temp += Num2(temp1.ToString.Substring(1, 1))  '取个位字符串
                Case Is >= 1
                    temp += Num1(temp1.ToString.Substring(0, 1))
            End Select
        Catch ex As Exception

        End Try
        Return temp

    End Function

    ''' <summary>
    ''' Returns Nothing for input that is not numeric or is above 100000000000; in both cases a
    ''' message box is shown first.
    ''' </summary>
    Function NumToE(ByVal Numstr As String) As String '数字转英文
        Dim Mstr, Bstr As String
        Dim Num1() As String = New String(9) {"", "ONE", "TWO", "THREE", "FOUR", "FIVE", "SIX", "SEVEN", "EIGHT", "NINE"}
        Dim Num2() As String = New String(9) {"TEN", "ELEVEN", "TWELVE", "THIRTEEN", "FOURTEEN", "FIFTEEN", "SIXTEEN", "SEVENTEEN", "EIGHTEEN", "NINETEEN"}
        Dim Num3() As String = New String(9) {"", "", "TWENTY", "THIRTY", "FORTY", "FIFTY", "SIXTY", "SEVENTY", "EIGHTY", "NINETY"}
        Dim temp As String
        Try
            Bstr = ""
            If IsNumeric(Numstr) Then
                ' Two fixed decimals let the slicing below strip the last six characters
                ' ("ddd.cc") to reach the thousands group, nine for millions, and so on.
                Numstr = Format(CDbl(Numstr), "###0.00")
                If CDbl(Numstr) > 100000000000 Then
                    MsgBox("只能转化千亿以下的金额！", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                    Exit Function
                End If
                ' Whole amounts get no CENTS part. The " AND " added later then meets " ONLY" and
                ' is removed by the "AND ONLY" replacement.
                If Int(Numstr) = Numstr Then
                    Bstr = ""
                Else
                    '生成CENTS部分
                    temp = Numstr.Substring(Len(Numstr) - 2, 2)
                    ' Compares the two cent digits as strings. "50" gives "FIFTY " plus the empty
                    ' Num1(0), and "07" gives "SEVEN".
                    If temp >= "20" Then
                        Bstr = Num3(Numstr.Substring(Len(Numstr) - 2, 1)) + " " + Num1(Numstr.Substring(Len(Numstr) - 1, 1))
                    ElseIf temp >= "10" Then
                        Bstr = Num2(Numstr.Substring(Len(Numstr) - 1, 1))
                    ElseIf temp > "0" Then
                        Bstr = Num1(Numstr.Substring(Len(Numstr) - 1, 1))
                    End If
                    Bstr = "CENTS " + Bstr
                End If
                '生成DOLLORS部分
                Select Case CDbl(Numstr)
                    Case Is < 1000
                        ' The whole string, cents included, goes to NumToHundred here. It only
                        ' reads the hundreds character and the value modulo 100.
                        Mstr = NumToHundred(Numstr)
                        Mstr = Mstr + " AND "
                    Case Is < 1000000
                        Mstr = NumToHundred(Numstr.Substring(0, Len(Numstr) - 6)) + " THOUSAND "
                        Mstr += NumToHundred(Numstr.Substring(Len(Numstr) - 6, 3))
                        Mstr += " AND "
                    Case Is < 1000000000
                        Mstr = NumToHundred(Numstr.Substring(0, Len(Numstr) - 9)) + " MILLION "
                        Mstr += NumToHundred(Numstr.Substring(Len(Numstr) - 9, 3)) + " THOUSAND "
                        Mstr += NumToHundred(Numstr.Substring(Len(Numstr) - 6, 3))
                        Mstr += " AND "
                    Case Is < 1000000000000
                        Mstr = NumToHundred(Numstr.Substring(0, Len(Numstr) - 12)) + " BILLION "
                        Mstr = Mstr + NumToHundred(Numstr.Substring(Len(Numstr) - 12, 3)) + " MILLION "
                        Mstr = Mstr + NumToHundred(Numstr.Substring(Len(Numstr) - 9, 3)) + " THOUSAND "
                        Mstr += NumToHundred(Numstr.Substring(Len(Numstr) - 6, 3))
                        Mstr += " AND "
                End Select
                Mstr = Mstr + Bstr
                Mstr += " ONLY"
                If Not Me.Prefix = "" Then Mstr = "SAY " + Me.Prefix + " " + Mstr

                ' Each pass halves any run of spaces left by empty words such as Num1(0), so
                ' thirteen passes leave only single spaces.
                Dim I As Int16 = 0
                While I <= 12
                    Mstr = Replace(Mstr, "  ", " ")
                    I += 1
                End While

                ' A zero group yields an empty word, which leaves its scale word next to the next
                ' one. These replacements drop the empty scale, e.g. for 2,000,500 the "MILLION
                ' THOUSAND" pair.
                Mstr = Replace(Mstr, "MILLION THOUSAND", "MILLION")
                Mstr = Replace(Mstr, "AND ONLY", "ONLY")
                Mstr = Replace(Mstr, "BILLION MILLION", "BILLION")
                Mstr = Replace(Mstr, "BILLION MILLION THOUSAND", "BILLION")
            Else
                MsgBox("请输入正确格式(###.00)！", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
            End If
        Catch ex As Exception

        End Try
        Return Mstr
    End Function
#End Region


#Region "转换大写金额 upmoney spaceMoney 及转货币格式函数 spaceMoney() "

    ''' <summary>
    ''' Expects x as digits with exactly two decimals, or empty. Above twelve digits it shows a
    ''' message and returns Nothing. Input in the wrong format shows a message and yields only the
    ''' prefix, because x1 stays empty and the loop does not run.
    ''' </summary>
    Private Function upmoney(ByVal x As String) As String    '使不足12位的显示实际位数
        Dim s() As String
        Dim s0 As String
        Dim y1, y2 As String
        Dim m As Integer
        Dim x1 As String   '用于存储转换string 类型数字x1

        Try

            x1 = ""

            If x.IndexOf(".") = Len(x) - 3 Or x = "" Then   '判断是否符合条件
                x1 = x.Replace(".", "")
                If Len(x1) > 12 Then
                    VB.MsgBox("只能转化百亿以下的金额！", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "大写金额")
                    Exit Function
                End If
            Else
                MsgBox("请输入正确格式(###.00)！", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "大写金额")
            End If

            s0 = ""
            ReDim s(11)
            y1 = "零壹贰叁肆伍陆柒捌玖" '数字
            ' One unit character for each of the twelve digit slots, from the highest slot to 分.
            ' The digits of x1 are right-aligned into these slots.
            y2 = "拾亿仟佰拾万仟佰拾元角分"
            ' For "1005.00", x1 = "100500" fills slots 6 to 11. The running replacements reduce
            ' the zeros to one 零, and the final 零分 becomes 整, giving 壹仟零伍元整.
            For m = 12 - Len(x1) To 11
                s(m) = y1.Substring(x1.Substring((m - 12 + Len(x1)), 1), 1)
                If s(m) <> "零" Then s(m) = s(m) + y2.Substring(m, 1)
                ' A zero in the 元, 万 or 亿 slot still keeps its unit, but only when x1 is long
                ' enough to reach that slot.
                If Len(x1) > 3 And s(9) = "零" Then s(9) = "元"
                If Len(x1) > 7 And s(5) = "零" Then s(5) = "万"
                If Len(x1) > 11 And s(1) = "零" Then s(1) = "亿"
                If s(11) = "零" Then s(11) = "零分"

                s0 = s0 & s(m)

                s0 = Replace(s0, "零万", "万")
                s0 = Replace(s0, "零元", "元")
                s0 = Replace(s0, "零零", "零")
                ' When the whole 万 group is zero, this keeps one 零 after 亿 in place of 万.
                s0 = Replace(s0, "亿万", "亿零")
            Next m

            s0 = Replace(s0, "零分", "整")


            If Not (Me.Prefix = "") Then s0 = Me.Prefix + s0

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Return s0

    End Function
#End Region

    ''' <summary>
    ''' Shows the raw Value for editing and restores the base font. befocus makes any ValueChanged
    ''' run during this step leave the text alone.
    ''' </summary>
    Private Sub Mytextbox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Try
            If Not IsDBNull(Me.Value) Then
                befocus = True
                '将数值显示在文本框内
                Me.Text = Me.Value
                '把字体还原
                Me.Font = oldFont
                befocus = False
            End If
        Catch eee As Exception
            MsgBox(eee.Message)
        End Try
    End Sub

    Private Sub Mytextbox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Try
            ' Writes the edited text back into Value. The handler is then called directly, so the
            ' text is reformatted whether or not the assignment raised ValueChanged.
            Me.Value = Me.Text
            Call Mytextbox_ValueChanged(sender, e)
        Catch eee As Exception
            MsgBox(eee.Message)
        End Try
    End Sub

    Private Sub Mytextbox_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FontChanged
        ' Any font set from outside becomes the new base size for shrinking. Fonts applied by the
        ' shrink loop are skipped through the shrinking flag.
        If Not shrinking Then oldFont = Me.Font
    End Sub

    Private Sub Mytextbox_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            ' The text is rebuilt from Value for the new size.
            Me.Text = ""
            ' Rebuilding on resize lets Reducefont find a new font size for the new width.
            Call Mytextbox_ValueChanged(sender, e)

        Catch eee As Exception
            MsgBox(eee.Message)
        End Try
    End Sub

    Private Sub Mytextbox_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ValueChanged
        Try
            ' Skipped for a DBNull value and during GotFocus, so the raw value shown for editing
            ' is not overwritten.
            If Not IsDBNull(Me.Value) And Not befocus Then
                Select Case Me.MyCustomFormat
                    Case "中文大写"
                        If IsNumeric(Me.Value) Then Me.Text = upmoney(Format(CDbl(Me.Value), "###########0.00"))
                    Case "英文大写"
                        If IsNumeric(Me.Value) Then Me.Text = Me.NumToE(Format(CDbl(Me.Value), "###########0.00"))
                    Case "文本" '当能转回单元格类型时(yyyy-mm-dd为日期格式)
                        Me.Text = Me.Value
                    Case Else
                        If IsNumeric(Me.Value) Then Me.Text = Format(CDbl(Me.Value), Me.CustomFormat)
                End Select
                If Me.ClearText And IsNumeric(Me.Value) Then
                    If CDbl(Me.Value) = 0 Then Me.Text = ""
                End If
                If Me.Reducefont Then   '如果要缩小字体
                    Me.Font = oldFont  '把字体还原
                    ' A hidden, auto-sized label added to the control measures the text's width at
                    ' each candidate size.
                    Dim mylabel As New Label
                    mylabel.Text = Me.Text
                    mylabel.AutoSize = True
                    mylabel.Visible = False

                    Me.Controls.Add(mylabel)

                    Dim i As Single = oldFont.Size  '设定一个变量记录原来的字号
                    Dim lastFont As Font = Nothing
                    ' Tries sizes from the base size downward in steps of 0.1, e.g. 12, 11.9, 11.8
                    ' and so on, and takes the first one that fits. If none fits by 1.0, the font
                    ' stays at oldFont.
                    While i >= 1.0
                        Dim tryFont As New Font(Me.Font.Name, i, Me.Font.Style)
                        mylabel.Font = tryFont
                        ' Each rejected trial font is disposed when the next one replaces it. The
                        ' accepted font is now the control's font, so lastFont is cleared to keep
                        ' it from being disposed.
                        If lastFont IsNot Nothing Then lastFont.Dispose()
                        lastFont = tryFont
                        If mylabel.Width <= Me.Width Then       '设置为宽度小于textbox的宽度
                            shrinking = True
                            Me.Font = mylabel.Font
                            shrinking = False
                            lastFont = Nothing
                            Exit While
                        End If
                        i += -0.1F
                    End While
                    Me.Controls.Remove(mylabel)
                    mylabel.Dispose()
                    If lastFont IsNot Nothing Then lastFont.Dispose()
                Else
                    ' Resets to the base size while keeping the current name and style. This font
                    ' change is not flagged as shrinking, so FontChanged records it as the new
                    ' oldFont.
                    Me.Font = New Font(Me.Font.Name, oldFont.Size, Me.Font.Style)
                End If
            End If
        Catch eee As Exception
            MsgBox(eee.Message)
        End Try
    End Sub

End Class
