Partial Public Class frmnotesetup
    Inherits System.Windows.Forms.Form

    ' Gesture state of the mouse handlers: the edge or body grabbed at mouse-down, the size of
    ' consel then, and the corner where the rubber band started.
    Dim dragpos As EnumMousePointPosition
    Dim startsize As System.Drawing.Size
    Dim bandstart As System.Drawing.Point

    ' Mono draws no text in a 6×6 label: the handles colorframe adds are filled with their colour instead.
    Private Sub frmnotesetup_ShowHandles(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler MDIchild.ControlAdded, AddressOf showhandle
    End Sub

    Private Sub showhandle(ByVal sender As Object, ByVal e As ControlEventArgs)
        If e.Control.Name = "" AndAlso TypeOf e.Control Is Label Then e.Control.BackColor = e.Control.ForeColor
    End Sub

    ''' <summary>
    ''' Reads a stored font "name,size,style" such as "宋体,9,常规"; style is 常规, 斜体, 粗体 or 粗斜体.
    ''' </summary>
    Private Function fontpreview(ByVal a As String) As Font
        Try
            Dim Myfont() As String = a.Split(",")
            Dim mystyle As FontStyle = FontStyle.Regular
            Select Case Myfont(2)
                Case "斜体"
                    mystyle = FontStyle.Italic
                Case "粗体"
                    mystyle = FontStyle.Bold
                Case "粗斜体"
                    mystyle = FontStyle.Bold Or FontStyle.Italic
            End Select
            fontpreview = New Font(Myfont(0), CSng(Myfont(1)), mystyle)
        Catch ex As Exception
            MsgBox(ex.Message)
            fontpreview = Me.Font
        End Try
    End Function

    ''' <summary>
    ''' Enables the commands that act on the selected fields.
    ''' </summary>
    Private Sub btnable(ByVal b As Boolean)
        btnconproprety.Enabled = b
        控件属性ToolStripMenuItem.Enabled = b
        控件属性ToolStripMenuItem1.Enabled = b
        btndelcon.Enabled = b
        删除控件ToolStripMenuItem.Enabled = b
        删除控件ToolStripMenuItem1.Enabled = b
        btnlock.Enabled = b
        加锁ToolStripMenuItem.Enabled = b
        加锁ToolStripMenuItem1.Enabled = b
        复制ToolStripMenuItem.Enabled = b
        复制ToolStripMenuItem1.Enabled = b
        智能打印定位ToolStripMenuItem1.Enabled = b
    End Sub

    ' The field on MDIchild that holds c (Mydate's grid and editor, Mycombo's combo sit inside it).
    Private Function fieldof(ByVal c As Object) As Control
        Dim ctl As Control = c
        Do While ctl IsNot Nothing AndAlso ctl.Parent IsNot MDIchild
            ctl = ctl.Parent
        Loop
        Return ctl
    End Function

    ' First live detail row of the field named n, or -1.
    Private Function rowof(ByVal n As String) As Integer
        For i As Integer = 0 To Tmbmx.DataTable.Rows.Count - 1
            If Tmbmx.DataTable.Rows(i).RowState <> C1.Data.DataRowStateEnum.Deleted Then
                If Tmbmx.DataTable.Rows(i)("控件名称") = n Then Return i
            End If
        Next
        Return -1
    End Function

    Private Function islocked(ByVal n As String) As Boolean
        Dim r As Integer = rowof(n)
        If r < 0 Then Return False
        If IsDBNull(Tmbmx.DataTable.Rows(r)("M加锁")) Then Return False
        Return CBool(Tmbmx.DataTable.Rows(r)("M加锁"))
    End Function

    ' Position (unscrolled, as stored) and size in the status bar.
    Private Sub showplace(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        Controllocation.Text = "位置:" & (x - MDIchild.AutoScrollPosition.X) & "," & (y - MDIchild.AutoScrollPosition.Y)
        Controlsize.Text = "大小:" & w & "×" & h
    End Sub

    Private Sub removeframes()
        For i As Integer = MDIchild.Controls.Count - 1 To 0 Step -1
            If MDIchild.Controls.Item(i).Name.ToString = "" Then MDIchild.Controls.RemoveAt(i)
        Next
    End Sub

    Private Function pointcursor(ByVal m As EnumMousePointPosition) As Cursor
        Select Case m
            Case EnumMousePointPosition.MouseSizeLeft, EnumMousePointPosition.MouseSizeRight
                Return Cursors.SizeWE
            Case EnumMousePointPosition.MouseSizeTop, EnumMousePointPosition.MouseSizeBottom
                Return Cursors.SizeNS
            Case EnumMousePointPosition.MouseSizeTopLeft, EnumMousePointPosition.MouseSizeBottomRight
                Return Cursors.SizeNWSE
            Case EnumMousePointPosition.MouseSizeTopRight, EnumMousePointPosition.MouseSizeBottomLeft
                Return Cursors.SizeNESW
            Case EnumMousePointPosition.MouseDrag
                Return Cursors.SizeAll
        End Select
        Return Cursors.Default
    End Function

    ' Where e lies on the field ctl, when e came from sender (ctl itself or a control inside it): the
    ' mouse is seen only inside the client area, so the grab zones are measured on it, not on a border.
    Private Function onfield(ByVal ctl As Control, ByVal sender As Object, ByVal e As MouseEventArgs) As EnumMousePointPosition
        Dim pt As Point = ctl.PointToClient(CType(sender, Control).PointToScreen(e.Location))
        Return MousePointPosition(ctl.ClientSize, New MouseEventArgs(e.Button, e.Clicks, pt.X, pt.Y, e.Delta))
    End Function

    ''' <summary>
    ''' Selects the field clicked (Ctrl or Shift adds it to the selection; a click on a selected
    ''' field keeps the group) and notes where the move or resize starts.
    ''' </summary>
    Private Sub MyMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim ctl As Control = fieldof(sender)
            If ctl Is Nothing Then Exit Sub
            addmousedown = False
            Dim names As New List(Of String)
            For Each n As String In Mycontrol.Split(";")
                If n <> "" AndAlso n <> ctl.Name AndAlso MDIchild.Controls.ContainsKey(n) Then names.Add(n)
            Next
            If Not (ctrlkeydown Or (Control.ModifierKeys And (Keys.Control Or Keys.Shift)) <> Keys.None) _
               And Array.IndexOf(Mycontrol.Split(";"), ctl.Name) < 0 Then names.Clear()
            ' consel comes first: the frames are drawn in this order and only the first is framed alone.
            names.Insert(0, ctl.Name)
            consel = ctl
            Mycontrol = String.Join(";", names.ToArray())
            Displaystatus.Text = Mycontrol
            If islocked(ctl.Name) Then btnlock.Text = "解锁" Else btnlock.Text = "加锁"
            showplace(ctl.Left, ctl.Top, ctl.Width, ctl.Height)
            p = CType(sender, Control).PointToScreen(e.Location)
            p1 = ctl.Location
            startsize = ctl.Size
            ctlmove = False
            m_MousePointPosition = onfield(ctl, sender, e)
            dragpos = m_MousePointPosition
            If e.Button <> MouseButtons.Left Then dragpos = EnumMousePointPosition.MouseSizeNone
            If e.Button = MouseButtons.Right Then ContextMenuStrip1.Show(CType(sender, Control), e.Location)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Without a button: shows the move or resize cursor. With the left button: moves the selected
    ''' fields, or resizes consel from the edge grabbed. Locked fields (M加锁) stay where they are.
    ''' </summary>
    Private Sub MyMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim ctl As Control = fieldof(sender)
            If ctl Is Nothing Then Exit Sub
            If e.Button = MouseButtons.None Then
                m_MousePointPosition = onfield(ctl, sender, e)
                If islocked(ctl.Name) Then
                    CType(sender, Control).Cursor = Cursors.Default
                Else
                    CType(sender, Control).Cursor = pointcursor(m_MousePointPosition)
                End If
                Exit Sub
            End If
            If e.Button <> MouseButtons.Left Or consel Is Nothing Or dragpos = EnumMousePointPosition.MouseSizeNone Then Exit Sub
            Dim m As Point = CType(sender, Control).PointToScreen(e.Location)
            Dim dx As Integer = m.X - p.X
            Dim dy As Integer = m.Y - p.Y
            If dx = 0 And dy = 0 Then Exit Sub
            If Not FrameVisible Then
                removeframes()
                FrameVisible = True
            End If
            If dragpos = EnumMousePointPosition.MouseDrag Then
                p = m
                For Each n As String In Mycontrol.Split(";")
                    If MDIchild.Controls.ContainsKey(n) AndAlso Not islocked(n) Then
                        MDIchild.Controls(n).Location = New Point(MDIchild.Controls(n).Left + dx, MDIchild.Controls(n).Top + dy)
                        ctlmove = True
                    End If
                Next
            ElseIf Not islocked(consel.Name) Then
                Dim l As Integer = p1.X, t As Integer = p1.Y, w As Integer = startsize.Width, h As Integer = startsize.Height
                Select Case dragpos
                    Case EnumMousePointPosition.MouseSizeLeft, EnumMousePointPosition.MouseSizeTopLeft, EnumMousePointPosition.MouseSizeBottomLeft
                        w = Math.Max(1, startsize.Width - dx) : l = p1.X + startsize.Width - w
                    Case EnumMousePointPosition.MouseSizeRight, EnumMousePointPosition.MouseSizeTopRight, EnumMousePointPosition.MouseSizeBottomRight
                        w = Math.Max(1, startsize.Width + dx)
                End Select
                Select Case dragpos
                    Case EnumMousePointPosition.MouseSizeTop, EnumMousePointPosition.MouseSizeTopLeft, EnumMousePointPosition.MouseSizeTopRight
                        h = Math.Max(1, startsize.Height - dy) : t = p1.Y + startsize.Height - h
                    Case EnumMousePointPosition.MouseSizeBottom, EnumMousePointPosition.MouseSizeBottomLeft, EnumMousePointPosition.MouseSizeBottomRight
                        h = Math.Max(1, startsize.Height + dy)
                End Select
                consel.Bounds = New Rectangle(l, t, w, h)
                ctlmove = True
            End If
            If ctlmove Then haschange = True
            showplace(consel.Left, consel.Top, consel.Width, consel.Height)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Starts the frame (Myaddframe) that the user drags on the page: it selects the fields it
    ''' touches, or in add mode gives the new field's place and size.
    ''' </summary>
    Private Sub frmMDIchild_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            addmousedown = False
            If e.Button <> MouseButtons.Left Then Exit Sub
            If addframe IsNot Nothing Then MDIchild.Controls.Remove(addframe)
            bandstart = e.Location
            ep = e.Location
            ep1 = e.Location
            addframe = New Myaddframe
            addframe.Bounds = New Rectangle(e.Location, New Size(1, 1))
            MDIchild.Controls.Add(addframe)
            addframe.BringToFront()
            addmousedown = True
            If addctl Then Displaystatus.Text = "添加" & toolbarsel
            showplace(ep.X, ep.Y, 0, 0)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub frmMDIchild_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If Not addmousedown Or e.Button <> MouseButtons.Left Or addframe Is Nothing Then Exit Sub
            ep = New Point(Math.Min(bandstart.X, e.X), Math.Min(bandstart.Y, e.Y))
            ep1 = New Point(Math.Max(bandstart.X, e.X), Math.Max(bandstart.Y, e.Y))
            addframe.Bounds = New Rectangle(ep.X, ep.Y, Math.Max(1, ep1.X - ep.X), Math.Max(1, ep1.Y - ep.Y))
            showplace(ep.X, ep.Y, ep1.X - ep.X, ep1.Y - ep.Y)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A selection made by the frame or by paste starts with the field framed alone; that field
    ''' becomes consel, the reference of the 格式 commands.
    ''' </summary>
    Private Sub Displaystatus_Selection(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Displaystatus.TextChanged
        Try
            Dim first As String = Mycontrol.Split(";")(0)
            If first = "" OrElse Not MDIchild.Controls.ContainsKey(first) Then Exit Sub
            If consel IsNot Nothing AndAlso consel.Name = first Then Exit Sub
            consel = MDIchild.Controls(first)
            If islocked(first) Then btnlock.Text = "解锁" Else btnlock.Text = "加锁"
            showplace(consel.Left, consel.Top, consel.Width, consel.Height)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
