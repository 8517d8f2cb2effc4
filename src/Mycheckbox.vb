''' <summary>
''' Shows a check state as one character of its Text and toggles it on each click. Style holds two
''' characters: the first is shown when Checked is true, and the second picks the unchecked text, ×
''' for ×, 空 for a blank, any other leaving Text unchanged; the default √空 shows √ or a blank.
''' Setting MyReadOnly to true detaches the click handler wired by Handles and setting it back
''' re-attaches it, only when the value changes, so it is never added twice. Mybackcolor picks a
''' transparent or white background. Each resize turns AutoSize off and clears Text until Checked is
''' next set.
''' </summary>
Public Class Mycheckbox
    Private c As Boolean
    Private s As String = "√空"
    Private r As Boolean
    Private Myback As Boolean
    Public Property Mybackcolor() As Boolean
        Get
            Mybackcolor = Myback
        End Get
        Set(ByVal newbackcolor As Boolean)
            Myback = newbackcolor
            If Mybackcolor = True Then
                Me.BackColor = Color.Transparent
            Else
                Me.BackColor = Color.White
            End If
        End Set
    End Property
    Public Property Style() As String
        Get
            Style = s
        End Get
        Set(ByVal Value As String)
            s = Value
        End Set
    End Property
    Public Property Checked() As Boolean
        Get
            Checked = c
        End Get
        Set(ByVal Value As Boolean)
            c = Value
            If c = True Then
                Text = Style.Substring(0, 1)
            Else
                Select Case Style.Substring(1, 1)
                    Case "×"
                        Text = "×"
                    Case "空"
                        Text = " "
                End Select
            End If
        End Set
    End Property
    Public Property MyReadOnly() As Boolean
        Get
            MyReadOnly = r
        End Get
        Set(ByVal Value As Boolean)
            If r <> Value Then
                r = Value
                If r = True Then
                    RemoveHandler Me.Click, AddressOf Me.Mycheckbox_Click
                Else
                    AddHandler Me.Click, AddressOf Me.Mycheckbox_Click
                End If
            End If
        End Set
    End Property

    Private Sub Mycheckbox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Try
            If Checked = True Then
                Checked = False
            Else
                Checked = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub Mycheckbox_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            AutoSize = False
            Text = ""
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
