' Stand-in for AxMSScriptControl.AxScriptControl (the Script ActiveX control, VBScript): an ordinary control whose
' Eval computes the formula expressions the program builds (numbers, "strings", + - * /, unary minus, brackets).
Imports System.Globalization

Namespace AxMSScriptControl

    Public Class AxScriptControl
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Private _state As AxHost.State

        Public Sub New()
            Visible = False
        End Sub

        ''' <summary>
        ''' Only stored here; the real AxHost restores the control's saved properties from this
        ''' state.
        ''' </summary>
        Public Property OcxState() As AxHost.State
            Get
                Return _state
            End Get
            Set(ByVal value As AxHost.State)
                _state = value
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ' Errors raise exceptions with the script engine's messages (被零除, 溢出, 类型不匹配, 语法错误 …).
        Public Function Eval(ByVal expression As String) As Object
            ' Failures surface as FormatException, OverflowException, DivideByZeroException or
            ' InvalidCastException here; through the real control a script error reaches .NET as a
            ' COMException.
            Return New ScriptExpression(expression).Evaluate()
        End Function
    End Class

    ' Recursive descent over VBScript's arithmetic: values are Integer, Double, String or Nothing (Empty,
    ' an unknown name).
    Friend Class ScriptExpression
        Private _s As String
        Private _p As Integer

        Public Sub New(ByVal s As String)
            _s = If(s, "")
        End Sub

        Public Function Evaluate() As Object
            Dim v As Object = ParseAdd()
            SkipSpace()
            If _p < _s.Length Then Throw New FormatException(If(_s(_p) = ")"c, "缺少语句", "语法错误"))
            Return v
        End Function

        Private Sub SkipSpace()
            While _p < _s.Length AndAlso Char.IsWhiteSpace(_s(_p))
                _p += 1
            End While
        End Sub

        Private Function Peek() As Char
            SkipSpace()
            Return If(_p < _s.Length, _s(_p), ChrW(0))
        End Function

        Private Function ParseAdd() As Object
            Dim v As Object = ParseMul()
            Do
                Dim c As Char = Peek()
                If c <> "+"c AndAlso c <> "-"c Then Return v
                _p += 1
                Dim r As Object = ParseMul()
                If c = "+"c Then
                    If v Is Nothing Then
                        v = If(r, 0)
                    ElseIf r Is Nothing Then
                    ElseIf TypeOf v Is String AndAlso TypeOf r Is String Then
                        v = CStr(v) & CStr(r)
                    Else
                        v = Arith(v, r, c)
                    End If
                Else
                    v = Arith(v, r, c)
                End If
            Loop
        End Function

        Private Function ParseMul() As Object
            Dim v As Object = ParseUnary()
            Do
                Dim c As Char = Peek()
                If c <> "*"c AndAlso c <> "/"c Then Return v
                _p += 1
                Dim r As Object = ParseUnary()
                If c = "*"c Then
                    v = Arith(v, r, c)
                Else
                    Dim a As Double = ToNum(v), b As Double = ToNum(r)
                    If b = 0 AndAlso a = 0 Then Throw New OverflowException("溢出")
                    If b = 0 Then Throw New DivideByZeroException("被零除")
                    v = Checked(a / b)
                End If
            Loop
        End Function

        Private Function ParseUnary() As Object
            Dim c As Char = Peek()
            If c = "-"c Then
                _p += 1
                Dim v As Object = ParseUnary()
                If TypeOf v Is Integer AndAlso CInt(v) <> Integer.MinValue Then Return -CInt(v)
                Return -ToNum(v)
            ElseIf c = "+"c Then
                _p += 1
                Return ParseUnary()
            End If
            Return ParsePrimary()
        End Function

        Private Function ParsePrimary() As Object
            Dim c As Char = Peek()
            If c = "("c Then
                _p += 1
                Dim v As Object = ParseAdd()
                If Peek() <> ")"c Then Throw New FormatException("缺少 ')'")
                _p += 1
                Return v
            ElseIf Char.IsDigit(c) OrElse c = "."c Then
                Return ParseNumber()
            ElseIf c = """"c Then
                Dim sb As New System.Text.StringBuilder()
                _p += 1
                Do
                    If _p >= _s.Length Then Throw New FormatException("未结束的字符串常量")
                    If _s(_p) = """"c Then
                        If _p + 1 < _s.Length AndAlso _s(_p + 1) = """"c Then
                            sb.Append(""""c)
                            _p += 2
                        Else
                            _p += 1
                            Return sb.ToString()
                        End If
                    Else
                        sb.Append(_s(_p))
                        _p += 1
                    End If
                Loop
            ElseIf Char.IsLetter(c) Then
                ' An undeclared name is an Empty variable.
                While _p < _s.Length AndAlso (Char.IsLetterOrDigit(_s(_p)) OrElse _s(_p) = "_"c)
                    _p += 1
                End While
                Return Nothing
            End If
            Throw New FormatException("语法错误")
        End Function

        Private Function ParseNumber() As Object
            Dim st As Integer = _p
            Dim isInt As Boolean = True
            While _p < _s.Length AndAlso Char.IsDigit(_s(_p))
                _p += 1
            End While
            If _p < _s.Length AndAlso _s(_p) = "."c Then
                isInt = False
                _p += 1
                While _p < _s.Length AndAlso Char.IsDigit(_s(_p))
                    _p += 1
                End While
            End If
            If _p < _s.Length AndAlso (_s(_p) = "e"c OrElse _s(_p) = "E"c) Then
                isInt = False
                _p += 1
                If _p < _s.Length AndAlso (_s(_p) = "+"c OrElse _s(_p) = "-"c) Then _p += 1
                If _p >= _s.Length OrElse Not Char.IsDigit(_s(_p)) Then Throw New FormatException("语法错误")
                While _p < _s.Length AndAlso Char.IsDigit(_s(_p))
                    _p += 1
                End While
            End If
            Dim t As String = _s.Substring(st, _p - st)
            If t = "." Then Throw New FormatException("语法错误")
            Dim i As Integer
            ' Any whole literal that fits Int32 is Integer here; VBScript types literals up to
            ' 32767 as 16-bit Integer, so the real control returns Short for those.
            If isInt AndAlso Integer.TryParse(t, NumberStyles.None, CultureInfo.InvariantCulture, i) Then Return i
            Return Checked(Double.Parse(t, NumberStyles.Float, CultureInfo.InvariantCulture))
        End Function

        ' Empty is 0; a string must read as a number.
        Private Shared Function ToNum(ByVal v As Object) As Double
            If v Is Nothing Then Return 0
            If TypeOf v Is String Then
                Dim d As Double
                ' Read with the invariant culture here; VBScript converts strings by the system
                ' locale.
                If Double.TryParse(CStr(v).Trim(), NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.InvariantCulture, d) Then Return d
                Throw New InvalidCastException("类型不匹配")
            End If
            Return CDbl(v)
        End Function

        ' Integer arithmetic stays Integer while it fits; anything else is Double.
        Private Shared Function Arith(ByVal a As Object, ByVal b As Object, ByVal op As Char) As Object
            If (a Is Nothing OrElse TypeOf a Is Integer) AndAlso (b Is Nothing OrElse TypeOf b Is Integer) Then
                Dim x As Long = If(a Is Nothing, 0, CInt(a)), y As Long = If(b Is Nothing, 0, CInt(b))
                Dim r As Long = If(op = "+"c, x + y, If(op = "-"c, x - y, x * y))
                If r >= Integer.MinValue AndAlso r <= Integer.MaxValue Then Return CInt(r)
                Return CDbl(r)
            End If
            Dim p As Double = ToNum(a), q As Double = ToNum(b)
            Return Checked(If(op = "+"c, p + q, If(op = "-"c, p - q, p * q)))
        End Function

        Private Shared Function Checked(ByVal d As Double) As Double
            If Double.IsInfinity(d) OrElse Double.IsNaN(d) Then Throw New OverflowException("溢出")
            Return d
        End Function
    End Class

End Namespace
