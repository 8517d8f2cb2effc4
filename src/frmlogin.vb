Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' The start form (the My.Forms instance) and, through DefInstance, the 打开账套 dialog. On success it
''' sets frmmain.mycon and frmmain.MyUser before frmmain's Load runs. At start it then hides itself;
''' the program ends when frmmain closes.
''' </summary>
Public Class frmlogin
    Private Shared m_DefInstance As frmlogin

    Public Shared ReadOnly Property DefInstance() As frmlogin
        Get
            ' A disposed instance is replaced, so the dialog can be shown again after it was
            ' closed.
            If m_DefInstance Is Nothing OrElse m_DefInstance.IsDisposed Then m_DefInstance = New frmlogin
            Return m_DefInstance
        End Get
    End Property

    ''' <summary>
    ''' Each call returns a new connection that is not yet open. Fill opens a closed connection and
    ''' closes it again when done.
    ''' </summary>
    Private Function Ledger(ByVal f As String) As OleDbConnection
        Return New OleDbConnection("jet oledb:database password=<db-password>;data Source='" + f + "';Provider='Microsoft.Jet.OLEDB.4.0';")
    End Function

    Private Sub frmlogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The working directory is tried first and the startup folder second. If neither holds the
        ' file, Fillusers leaves the user list empty.
        Txtpath.Text = Path.Combine(Directory.GetCurrentDirectory(), "garroza.AIS")
        If Not File.Exists(Txtpath.Text) Then Txtpath.Text = Path.Combine(Application.StartupPath, "garroza.AIS")
        Call Fillusers()
        Me.ActiveControl = Txtpsw
    End Sub

    Private Sub Fillusers()
        cmbuser.Items.Clear()
        ' The list is cleared before the file check, so a missing ledger leaves no stale names
        ' from the previous one.
        If Not File.Exists(Txtpath.Text) Then Exit Sub
        Try
            Dim tuser As New DataTable
            Dim mycommand As New OleDbDataAdapter
            mycommand.SelectCommand = New OleDbCommand("SELECT 用户名称 FROM 系统登录表", Ledger(Txtpath.Text))
            mycommand.Fill(tuser)
            For Each r As DataRow In tuser.Rows
                cmbuser.Items.Add(r("用户名称").ToString)
            Next
            If cmbuser.Items.Count > 0 Then cmbuser.SelectedIndex = 0
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnbrowse.Click
        Dim od As New OpenFileDialog
        od.Title = "打开账套"
        od.Filter = "账套文件(*.AIS)|*.AIS"
        od.RestoreDirectory = True
        ' Choosing a file reloads the user list from that ledger.
        If od.ShowDialog = Windows.Forms.DialogResult.OK And od.FileName.Length > 0 Then
            Txtpath.Text = od.FileName
            Call Fillusers()
        End If
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            If cmbuser.Text = "" Then
                MsgBox("用户名不能为空！", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If Not File.Exists(Txtpath.Text) Then
                MsgBox("账套文件‘" & Txtpath.Text & "’不存在！", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            Dim con As OleDbConnection = Ledger(Txtpath.Text)
            Dim tuser As New DataTable
            Dim mycommand As New OleDbDataAdapter
            mycommand.SelectCommand = New OleDbCommand("SELECT 用户密码 FROM 系统登录表 WHERE 用户名称=?", con)
            mycommand.SelectCommand.Parameters.AddWithValue("用户名称", cmbuser.Text)
            mycommand.Fill(tuser)
            ' A missing user and a wrong password give the same message. A null stored password
            ' becomes "" through ToString, so it matches an empty password box.
            If tuser.Rows.Count = 0 OrElse tuser.Rows(0)(0).ToString <> Txtpsw.Text Then
                MsgBox("用户名或密码错误！", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            ' The old connection is closed and then replaced. Forms created after this point read
            ' the new ledger's connection from frmmain.mycon.
            If frmmain.mycon IsNot Nothing Then frmmain.mycon.Close()
            frmmain.mycon = con
            frmmain.MyUser.Text = cmbuser.Text
            ' Shown through ShowDialog, the form acts as the 打开账套 dialog and returns OK to its
            ' caller. Otherwise it is the start form, which hides itself and opens the main
            ' window.
            If Me.Modal Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                ' The handler is attached only on the start path, so closing the main window ends
                ' the program only in that case.
                AddHandler frmmain.FormClosed, AddressOf frmmain_FormClosed
                Me.Hide()
                frmmain.Show()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        ' On a modal dialog, Close sets DialogResult to Cancel, so the caller keeps its current
        ' ledger.
        Me.Close()
    End Sub

    ' The program ends with the main window. Under Mono, Application.Exit (frmmain_Closing) disposes this
    ' hidden start form before its quit message arrives, so the message loop would not end by itself.
    Private Sub frmmain_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        End
    End Sub
End Class
