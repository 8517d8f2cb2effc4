' A user control that lays a C1Combo drop-down and the Mytextbox1 input box over the same area and
' shows one at a time. Clicking or focusing the text box, or opening the combo, brings the combo
' forward for editing. Losing focus outside design mode copies the combo's text back into the text
' box and into Value. Datastyle and Addrowdata together decide whether the combo uses its data
' source or a semicolon-separated item list. With Reducefont on, each text change shrinks the text
' box font until a measuring label fits the control width.
Imports C1.Win.C1Input

Public Class Mycombo
    Inherits System.Windows.Forms.UserControl
    ''' <summary>
    ''' Captured from the control's font at creation; it sets the starting size for shrinking and
    ''' the size restored when Reducefont is off.
    ''' </summary>
    Friend oldFont As Font = Me.Font
    Private MyText As String = ""
    Private MyValue As String
    Private Mydesign As Boolean
    Private MyRead As Boolean
    Private Tlign As String = "居中靠左"
    Private Reduce As Boolean
    Private Myrowdata As String
    ''' <summary>
    ''' Only this exact string keeps the combo in data-source mode; any other value switches
    ''' Datastyle to a manual item list.
    ''' </summary>
    Private Mystyle As String = "关联数据源" '用于设置关联数据源（即数据源）

    '设置或获取数据样式
    Public Property Datastyle() As String
        Get
            Return Mystyle
        End Get
        Set(ByVal Value As String)
            Mystyle = Value
            ' The list is built here when Addrowdata was set first, and by the Addrowdata setter
            ' when it comes later, so either order fills the combo.
            If Mystyle <> "关联数据源" Then
                C1Combo1.DataMode = C1.Win.C1List.DataModeEnum.AddItem
                C1Combo1.ColumnHeaders = False
                If Not IsNothing(Addrowdata) Then
                    C1Combo1.ClearItems()
                    ' Each ';'-separated piece becomes one item, so "a;b;" yields "a", "b" and a
                    ' trailing empty item.
                    Dim datarow() As String = Addrowdata.Split(CChar(";"))
                    For i As Integer = 0 To datarow.Length - 1
                        C1Combo1.AddItem(datarow(i))
                    Next
                End If

            Else
                C1Combo1.ColumnHeaders = True
                C1Combo1.DataMode = C1.Win.C1List.DataModeEnum.Normal
            End If
        End Set
    End Property

    Public Property Addrowdata() As String
        Get
            Return Myrowdata
        End Get
        Set(ByVal Value As String)
            Myrowdata = Value
            ' ClearItems runs first, so each new value replaces the list rather than appending to
            ' it; in data-source mode the string is only stored.
            If Datastyle <> "关联数据源" And Not IsNothing(Addrowdata) Then
                C1Combo1.ClearItems()
                Dim datarow() As String = Myrowdata.Split(CChar(";"))
                For i As Integer = 0 To datarow.Length - 1
                    C1Combo1.AddItem(datarow(i))
                Next
            End If
        End Set
    End Property

    '设置或获取是否自动缩小字体
    Public Property Reducefont() As Boolean
        Get
            Return Reduce
        End Get
        Set(ByVal Value As Boolean)
            Reduce = Value
        End Set
    End Property

    '设置或获取文本对齐
    Public Property MyTextAlign() As String
        Get
            Return Tlign
        End Get
        Set(ByVal Value As String)
            Tlign = Value
            ' The first half of the key picks the vertical position (靠上 top, 居中 center, 靠下 bottom)
            ' and the second half the horizontal one. Any other string is still stored in Tlign
            ' but leaves the current alignment unchanged.
            Select Case Tlign

                Case Is = "靠上靠左"
                    Me.Mytextbox1.TextAlign = HorizontalAlignment.Left
                    Me.Mytextbox1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Top
                Case Is = "居中靠左"
                    Me.Mytextbox1.TextAlign = HorizontalAlignment.Left
                    Me.Mytextbox1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
                Case Is = "靠下靠左"
                    Me.Mytextbox1.TextAlign = HorizontalAlignment.Left
                    Me.Mytextbox1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Bottom
                Case Is = "靠上居中"
                    Me.Mytextbox1.TextAlign = HorizontalAlignment.Center
                    Me.Mytextbox1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Top
                Case Is = "居中居中"
                    Me.Mytextbox1.TextAlign = HorizontalAlignment.Center
                    Me.Mytextbox1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
                Case Is = "靠下居中"
                    Me.Mytextbox1.TextAlign = HorizontalAlignment.Center
                    Me.Mytextbox1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Bottom
                Case Is = "靠上靠右"
                    Me.Mytextbox1.TextAlign = HorizontalAlignment.Right
                    Me.Mytextbox1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Top
                Case Is = "居中靠右"
                    Me.Mytextbox1.TextAlign = HorizontalAlignment.Right
                    Me.Mytextbox1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Center
                Case Is = "靠下靠右"
                    Me.Mytextbox1.TextAlign = HorizontalAlignment.Right
                    Me.Mytextbox1.VerticalAlign = C1.Win.C1Input.VerticalAlignEnum.Bottom
            End Select

        End Set
    End Property

    '设置或获取控件显示的状态：设计模式，显示的是下拉列表框；非设计模式显示的是文本框
    Public Property Mydesignmode() As Boolean
        Get
            Return Mydesign
        End Get
        Set(ByVal Value As Boolean)
            Mydesign = Value
            ' After this setter the two inner controls always have opposite visibility.
            Me.C1Combo1.Visible = Mydesign
            Me.Mytextbox1.Visible = Not Mydesign
        End Set
    End Property

    '设置或获取控件是否只读状态
    Public Property MyReadOnly() As Boolean
        Get
            Return MyRead
        End Get
        Set(ByVal Value As Boolean)
            MyRead = Value
            Me.C1Combo1.ReadOnly = Me.MyReadOnly
            Me.Mytextbox1.ReadOnly = Me.MyReadOnly
        End Set
    End Property

    '设置或获取控件文本值
    Public Overrides Property Text() As String
        Get
            Return MyText
        End Get
        Set(ByVal Value As String)
            ' Only stores the string and does not update either inner control; the Value setter is
            ' what keeps all three in step.
            MyText = Value
        End Set
    End Property

    '设置或获取控件的值
    Public Property Value() As String
        Get
            Return MyValue
        End Get
        Set(ByVal Value As String)
            ' Value, Text, the combo and the text box all receive the same string.
            MyValue = Value
            Text = MyValue
            C1Combo1.Text = MyValue
            Mytextbox1.Text = MyValue
        End Set
    End Property

    '失去焦点事件：设置值以及根据设计/非设计模式设定控件的显示
    Private Sub Mycombo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LostFocus, C1Combo1.LostFocus
        Try
            ' In design mode the combo stays visible after focus leaves.
            If Mydesignmode = False Then
                Me.Mytextbox1.Visible = True
                Me.Mytextbox1.Value = C1Combo1.Text
                Me.C1Combo1.Visible = False
                Me.Value = C1Combo1.Text
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '大小改变事件：自己以及内部两个控件跟随大小变化
    Private Sub Mycombo_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' AutoSize is turned off so the combo can take the control's full height and not only its
        ' natural height.
        Try
            Me.C1Combo1.AutoSize = False
            Me.C1Combo1.Size = Me.Size
            Me.Mytextbox1.Size = Me.Size
        Catch ex As Exception
            ' Errors in these handlers are shown in a message box and not passed on to the caller.
            MsgBox(ex.Message)
        End Try
    End Sub

    '鼠标单击事件：切换控件的展示
    Private Sub Mytextbox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Mytextbox1.Click, Mytextbox1.GotFocus, C1Combo1.Open
        Try
            ' Also runs on GotFocus, so tabbing into the text box hands editing to the combo.
            Mytextbox1.Text = ""
            Me.Mytextbox1.Visible = False
            Me.C1Combo1.Visible = True
            Me.C1Combo1.Focus() '获取焦点
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    '文本改变事件：设置字体大小的显示
    Private Sub Mytextbox1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Mytextbox1.ValueChanged, Mytextbox1.TextChanged
        Try
            ' Label1 is used as a ruler: its width for the text is compared against the control
            ' width at each size.
            If Reducefont = True Then
                Me.Mytextbox1.Font = oldFont
                Me.Label1.Text = CStr(Me.Mytextbox1.Value)
                Dim lastFont As Font = Nothing
                ' Steps down 0.1 point from the original size; with a 9pt start and text that fits
                ' at 8.7, it tries 9.0, 8.9, 8.8 and 8.7, then stops. If no size fits, the text
                ' box keeps oldFont from the line above.
                For ff As Single = oldFont.Size To 0.1 Step -0.1
                    Me.Label1.Font = New Font(Me.Font.Name, ff, Me.Font.Style)
                    ' The font created on the previous pass is disposed once it has been replaced
                    ' on the label.
                    If lastFont IsNot Nothing Then lastFont.Dispose()
                    lastFont = Me.Label1.Font
                    If Me.Label1.Width <= Me.Width Then
                        Me.Mytextbox1.Font = Me.Label1.Font
                        Exit For
                    End If
                Next
            Else
                ' Font name and style come from the control's current font, and the size from the
                ' original font.
                Me.Mytextbox1.Font = New Font(Me.Font.Name, oldFont.Size, Me.Font.Style)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
