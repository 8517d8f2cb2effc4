' Stand-in for the C1.Win.C1Input controls (C1TextBox, C1Label, C1DropDownControl, C1DateEdit and the types the
' designers set), written from the program's callers: Mytextbox, Mylabel, Mydate, frmNewTemp.
Imports System.ComponentModel

Namespace C1.Win.C1Input

    Public Enum VerticalAlignEnum
        Top = 0
        Center = 1
        Bottom = 2
    End Enum

    Public Enum FormatTypeEnum
        DefaultFormat = 0
        GeneralDate
        LongDate
        ShortDate
        LongTime
        ShortTime
        CustomFormat
    End Enum

    <Flags()> Public Enum DropDownControlButtonFlags
        None = 0
        UpDown = 1
        DropDown = 2
        Modal = 4
    End Enum

    Public Class UIStrings
        Public Property Content As String() = New String() {}
        ' The caption given for a key ("&Clear:清除" gives 清除 for "&Clear"), or the key without its "&".
        Friend Function Caption(ByVal key As String) As String
            For Each s As String In Content
                Dim p As Integer = s.IndexOf(":"c)
                If p > 0 AndAlso s.Substring(0, p) = key Then Return s.Substring(p + 1)
            Next
            Return key.Replace("&", "")
        End Function
    End Class

    Public Class DropDownCalendar
        Public ReadOnly Property UIStrings As New UIStrings
    End Class

    Friend Module PopupKeys
        ' Mono's WinForms keeps sending the keys to a closed drop-down; give them back to the form.
        Friend Sub Release(ByVal dd As ToolStrip)
            Dim p As Reflection.PropertyInfo = GetType(Application).GetProperty("KeyboardCapture", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
            If p IsNot Nothing AndAlso p.GetValue(Nothing, Nothing) Is dd Then p.SetValue(Nothing, Nothing, Nothing)
        End Sub
    End Module

    ' A button that leaves the keyboard focus where it is.
    Friend Class NoFocusButton
        Inherits Button
        Public Sub New()
            SetStyle(ControlStyles.Selectable, False)
            ' Mono draws a button's text only where the client area less its border fits a line of it: the
            ' small buttons beside a field get that room back, so their ▼ or ... shows.
            Padding = New Padding(-6)
        End Sub
    End Class

    ' A text box whose Value is kept apart from its Text when TextDetached is True.
    Public Class C1TextBox
        Inherits TextBox
        Implements ISupportInitialize

        Private mValue As Object
        Public Event ValueChanged As EventHandler
        Public Property TextDetached As Boolean
        Public Property CustomFormat As String = ""
        Public Property FormatType As FormatTypeEnum
        Public Property EmptyAsNull As Boolean
        Public Property VerticalAlign As VerticalAlignEnum
        Private mMultiline As Boolean

        ' Mono sizes a single-line box to its font whatever AutoSize says: without AutoSize the box
        ' stays multi-line underneath (no wrap) and keeps the height it is given.
        Public Shadows Property Multiline As Boolean
            Get
                Return mMultiline
            End Get
            Set(ByVal v As Boolean)
                mMultiline = v
                WordWrap = v
                MyBase.Multiline = v OrElse Not AutoSize
            End Set
        End Property

        Protected Overrides Sub OnAutoSizeChanged(ByVal e As EventArgs)
            MyBase.Multiline = mMultiline OrElse Not AutoSize
            MyBase.OnAutoSizeChanged(e)
        End Sub

        Public Property Value As Object
            Get
                Return mValue
            End Get
            Set(ByVal v As Object)
                If Object.Equals(v, mValue) Then Return
                mValue = v
                If Not TextDetached Then Me.Text = FormatValue(v)
                OnValueChanged(EventArgs.Empty)
            End Set
        End Property

        Protected Overridable Function FormatValue(ByVal v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            Return CStr(v)
        End Function

        Protected Overridable Sub OnValueChanged(ByVal e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        ' Without TextDetached, what the user typed becomes the Value when the box is left.
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            If Not TextDetached Then ParseText()
            MyBase.OnLeave(e)
        End Sub

        Protected Overridable Sub ParseText()
            If Me.Text = "" AndAlso EmptyAsNull Then Value = DBNull.Value Else Value = Me.Text
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ' A label with the same Value/Text split as C1TextBox.
    Public Class C1Label
        Inherits Label
        Implements ISupportInitialize

        Private mValue As Object
        Public Event ValueChanged As EventHandler
        Public Property TextDetached As Boolean
        Public Property CustomFormat As String = ""
        Public Property FormatType As FormatTypeEnum

        Public Property Value As Object
            Get
                Return mValue
            End Get
            Set(ByVal v As Object)
                If Object.Equals(v, mValue) Then Return
                mValue = v
                If Not TextDetached Then Me.Text = If(v Is Nothing OrElse IsDBNull(v), "", CStr(v))
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ' A text box with a button at its right: Modal raises ModalButtonClick, DropDown opens the drop-down.
    Public Class C1DropDownControl
        Inherits C1TextBox

        Private WithEvents btn As New NoFocusButton
        Private mButtons As DropDownControlButtonFlags
        Public Event ModalButtonClick As EventHandler
        Protected WithEvents Popup As New ToolStripDropDown

        Public Sub New()
            btn.TabStop = False
            btn.Cursor = Cursors.Default
            btn.BackColor = SystemColors.Control
            btn.ForeColor = SystemColors.ControlText
            btn.Visible = False
            Controls.Add(btn)
            Popup.AutoClose = True
        End Sub

        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            btn.SetBounds(Width - 22, 0, 18, Height - 4)
        End Sub

        Public Property VisibleButtons As DropDownControlButtonFlags
            Get
                Return mButtons
            End Get
            Set(ByVal v As DropDownControlButtonFlags)
                mButtons = v
                btn.Visible = (v And (DropDownControlButtonFlags.Modal Or DropDownControlButtonFlags.DropDown)) <> 0
                btn.Text = If((v And DropDownControlButtonFlags.Modal) <> 0, "...", "▼")
            End Set
        End Property

        Private Sub btn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn.Click
            If (mButtons And DropDownControlButtonFlags.Modal) <> 0 Then
                RaiseEvent ModalButtonClick(Me, EventArgs.Empty)
            ElseIf Not Me.ReadOnly Then
                OpenDropDown()
            End If
        End Sub

        Public Overridable Sub OpenDropDown()
            If Popup.Items.Count > 0 Then Popup.Show(Me, New Point(0, Me.Height))
        End Sub

        Public Sub CloseDropDown()
            Popup.Close()
        End Sub

        Private Sub Popup_Closed(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs) Handles Popup.Closed
            PopupKeys.Release(Popup)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Popup.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ' The date editor: Value is a Date or DBNull, Text shows it in CustomFormat, the drop-down is a calendar.
    Public Class C1DateEdit
        Inherits C1DropDownControl

        Private WithEvents cal As New MonthCalendar
        Private WithEvents btnClear As New Button
        Private WithEvents btnToday As New Button
        Private ReadOnly host As ToolStripControlHost
        Public ReadOnly Property Calendar As New DropDownCalendar

        Public Sub New()
            Dim pnl As New Panel
            cal.MaxSelectionCount = 1
            ' Mono draws no day numbers in a calendar with a small font.
            cal.Font = New Font(FontFamily.GenericSansSerif, 12.0F)
            pnl.Controls.AddRange(New Control() {cal, btnToday, btnClear})
            host = New ToolStripControlHost(pnl)
            host.AutoSize = False
            host.Margin = Padding.Empty
            host.Padding = Padding.Empty
            Popup.Padding = Padding.Empty
            Popup.Items.Add(host)
            MyBase.Value = DBNull.Value
            VisibleButtons = DropDownControlButtonFlags.DropDown
        End Sub

        Public Shadows Property Value As Object
            Get
                Return MyBase.Value
            End Get
            Set(ByVal v As Object)
                If v Is Nothing OrElse IsDBNull(v) OrElse (TypeOf v Is String AndAlso CStr(v).Trim() = "") Then
                    v = DBNull.Value
                Else
                    v = CDate(v)
                End If
                MyBase.Value = v
            End Set
        End Property

        Protected Overrides Function FormatValue(ByVal v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            If CustomFormat <> "" Then Return CDate(v).ToString(CustomFormat)
            Return CDate(v).ToShortDateString()
        End Function

        Protected Overrides Sub ParseText()
            If Me.Text.Trim() = "" Then
                Value = DBNull.Value
            ElseIf IsDate(Me.Text) Then
                Value = CDate(Me.Text)
            Else
                Me.Text = FormatValue(MyBase.Value)
            End If
        End Sub

        Public Overrides Sub OpenDropDown()
            If Not IsDBNull(MyBase.Value) Then cal.SetDate(CDate(MyBase.Value))
            btnClear.Text = Calendar.UIStrings.Caption("&Clear")
            btnToday.Text = Calendar.UIStrings.Caption("&Today")
            Dim sz As Size = cal.PreferredSize
            ' Mono draws no caption in a button too low for its text: the buttons take the height of the drop-down's font.
            Dim bh As Integer = TextRenderer.MeasureText(btnToday.Text, Popup.Font).Height + 10
            cal.SetBounds(0, 0, sz.Width, sz.Height)
            btnToday.SetBounds(2, sz.Height + 2, sz.Width \ 2 - 4, bh)
            btnClear.SetBounds(sz.Width \ 2 + 2, sz.Height + 2, sz.Width \ 2 - 4, bh)
            host.Size = New Size(sz.Width, sz.Height + bh + 4)
            Dim o As Control = Me
            ' A hidden editor opens its calendar under its visible parent.
            If Not o.Visible AndAlso o.Parent IsNot Nothing Then o = o.Parent
            Popup.Show(o, New Point(0, o.Height))
            cal.Parent.Location = Point.Empty
        End Sub

        Private Sub cal_DateSelected(ByVal sender As Object, ByVal e As DateRangeEventArgs) Handles cal.DateSelected
            Value = e.Start.Date
            CloseDropDown()
        End Sub

        Private Sub btnToday_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnToday.Click
            Value = Date.Today
            CloseDropDown()
        End Sub

        Private Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
            Value = DBNull.Value
            CloseDropDown()
        End Sub
    End Class

End Namespace
