Imports System.IO
Imports System.Linq
Imports System.Reflection

' Test helper: answers the program's modal windows so that a job's own handler runs to its end.
' Each reply is taken by the next modal window that opens: a DialogResult presses that button of a
' message box or closes a form with it, a String is typed into a file dialog, an Action(Of Form) runs on
' the window, its own or a system one (the windows it opens are answered in turn). A message box with no reply left is pressed with its first button.
Public Class Ui
    Public Shared ReadOnly Messages As New List(Of String)
    Private Shared ReadOnly Replies As New Queue(Of Object)
    Private Shared ReadOnly Seen As New HashSet(Of Form)
    Private Shared ReadOnly Pressed As New Dictionary(Of Form, Object)
    Private Shared WithEvents Ticker As Timer
    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public Shared Sub Answer(ParamArray replyList As Object())
        If Ticker Is Nothing Then Ticker = New Timer With {.Interval = 50}
        For Each r In replyList
            Replies.Enqueue(r)
        Next
        Ticker.Start()
    End Sub

    ' An action as a reply (a lambda alone is no Object).
    Public Shared Function Act(a As Action(Of Form)) As Object
        Return a
    End Function

    Public Shared Sub Reset()
        Messages.Clear()
        Replies.Clear()
        Seen.Clear()
        Pressed.Clear()
    End Sub

    ' Pumps the message loop until the condition holds or the time runs out.
    Public Shared Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 10) As Boolean
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > deadline Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    ' A message box's reply, or its first button.
    Private Shared Sub Press(box As Form)
        If Pressed(box) Is Nothing Then
            CType(box.GetType().GetField("buttons", Hidden).GetValue(box), Button())(0).PerformClick()
        Else
            box.DialogResult = CType(Pressed(box), DialogResult)
        End If
    End Sub

    Private Shared Sub Ticker_Tick(sender As Object, e As EventArgs) Handles Ticker.Tick
        For Each f In Application.OpenForms.Cast(Of Form).ToArray()
            If Pressed.ContainsKey(f) AndAlso f.Visible Then Press(f) ' pressed before its modal loop had started
            If Not f.Modal OrElse Not f.Visible OrElse Seen.Contains(f) Then Continue For
            Dim kind = f.GetType().Name
            If kind = "MessageBoxForm" Then
                Seen.Add(f)
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", Hidden).GetValue(f)))
                Pressed(f) = If(Replies.Count > 0 AndAlso TypeOf Replies.Peek() Is DialogResult, Replies.Dequeue(), Nothing)
                Press(f)
            ElseIf Replies.Count > 0 Then
                Seen.Add(f)
                Dim reply = Replies.Dequeue()
                If TypeOf reply Is String Then
                    Dim owner = f.GetType().GetField("owner", Hidden).GetValue(f)
                    CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(owner), Control).Text = CStr(reply)
                    Dim ok = CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(owner), Button)
                    f.BeginInvoke(New MethodInvoker(AddressOf ok.PerformClick))
                ElseIf TypeOf reply Is DialogResult Then
                    f.DialogResult = CType(reply, DialogResult)
                Else
                    f.BeginInvoke(CType(reply, Action(Of Form)), f) ' after this tick, so that the windows it opens are answered too
                End If
            End If
        Next
    End Sub
End Class
