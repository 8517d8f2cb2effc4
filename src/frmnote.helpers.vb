' Helper routines for the note form. A date is encrypted to Base64 text with Rijndael and kept
' under a fixed subkey of the current user's registry. regdate writes that date once, reads it
' back, and compares the current date against it unless the key object's check passes. Fontpreview
' turns a comma-separated font description into a Font, and Backimage sizes and places the
' template background inside MainPanel. The combo open and close handlers share the comboopen flag
' and add, then remove, the MyRowChange subscription.
Imports System.Security.Cryptography
Imports System.Text

Partial Public Class frmnote
    Inherits System.Windows.Forms.Form

    Private Sub MyEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Handle is called late-bound, so sender must be an object that exposes it, such as a
        ' control; the handle is passed to frmmain.ChangeControlIme when the control gets focus.
        frmmain.ChangeControlIme(sender.Handle())
    End Sub

    ''' <summary>
    ''' Reverses encrypt: Base64 text is decoded, read through a Rijndael decryptor built from the
    ''' same fixed byte arrays, and turned back into ASCII text. On any exception it shows the
    ''' message and returns Nothing.
    ''' </summary>
    Private Function decrypt(ByVal d As String) As String
        Try
            Dim rij As New RijndaelManaged
            Dim key As Byte()
            Dim IV() As Byte
            Dim cs As CryptoStream
            Dim sre As ICryptoTransform
            Dim decValue() As Byte
            Dim strValue As String
            Dim ms As IO.MemoryStream
            Dim asc As New ASCIIEncoding
            IV = ASCIIEncoding.ASCII.GetBytes("81725301a")
            key = ASCIIEncoding.ASCII.GetBytes("81725301a81725301a")
            sre = rij.CreateDecryptor(IV, key)
            ms = New IO.MemoryStream(Convert.FromBase64String(d))
            cs = New CryptoStream(ms, sre, CryptoStreamMode.Read)
            ' ReDim takes an upper bound, so the buffer is one byte longer than the ciphertext,
            ' for example 17 bytes for 16 bytes of ciphertext; the whole decrypted text is taken
            ' from this single Read call.
            ReDim decValue(Convert.FromBase64String(d).Length)
            cs.Read(decValue, 0, decValue.Length)
            strValue = asc.GetString(decValue)
            Return strValue
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' ASCII-encodes the text, pushes it through a Rijndael encryptor into a memory stream, and
    ''' returns the bytes as Base64 so they can be stored as a registry string. On exception it
    ''' returns Nothing.
    ''' </summary>
    Private Function encrypt(ByVal e As String) As String
        Try
            Dim asc As New ASCIIEncoding
            Dim rij As New RijndaelManaged
            Dim key As Byte()
            Dim IV() As Byte
            Dim byValue() As Byte
            Dim strout() As Byte
            IV = ASCIIEncoding.ASCII.GetBytes("81725301a")
            key = ASCIIEncoding.ASCII.GetBytes("81725301a81725301a")
            Dim sre As ICryptoTransform = rij.CreateEncryptor(IV, key)
            '   'create the stream
            Dim ms As New IO.MemoryStream
            Dim cs As New CryptoStream(ms, sre, CryptoStreamMode.Write)

            Dim bin() As Byte = asc.GetBytes(e)
            cs.Write(bin, 0, bin.Length)
            ' Writes the final padded block; ToArray before this call would leave out the last
            ' block.
            cs.FlushFinalBlock()

            strout = ms.ToArray
            Return Convert.ToBase64String(strout)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Only creates and writes the value when the subkey is missing, so the first date recorded is
    ''' kept and later calls change nothing. The Date reaches encrypt as a String through implicit
    ''' conversion.
    ''' </summary>
    Private Sub wirtereg(ByVal d As Date)
        Try
            Dim reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
            Dim regkey As Microsoft.Win32.RegistryKey = reg.OpenSubKey("software\*", True)
            If regkey Is Nothing Then
                regkey = reg.CreateSubKey("software\*")
                regkey.SetValue("#", encrypt(d))
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The decrypted string is converted to Date implicitly on return. If the subkey is missing, or
    ''' on exception, the function returns the default Date.
    ''' </summary>
    Private Function readreg() As Date
        Try
            Dim reg As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser
            Dim regkey As Microsoft.Win32.RegistryKey = reg.OpenSubKey("software\*", True)
            If Not IsNothing(regkey) Then
                Dim obj As Object = regkey.GetValue("#")
                Return decrypt(obj.ToString)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' wirtereg runs first, so the first-use date exists before it is read. If the key object is
    ''' online and CheckKey succeeds, the result is True. Otherwise a fixed cutoff date is tested,
    ''' then the days since the recorded date R: after R+45 it returns False, after R+30 it warns
    ''' and returns True, otherwise True. For example, d = R+40 gives the warning and True. On
    ''' exception it returns False.
    ''' </summary>
    Private Function regdate(ByVal d As Date) As Boolean
        Try
            wirtereg(d)
            Dim bol As Boolean = False
            If frmmain.Dogonline Then
                If frmmain.YtSoftKey.CheckKey() Then
                    bol = True
                End If
            End If
            If Not bol Then
                If d > CDate("2008-06-30") Then
                    MsgBox("此版本已过期！请登录www.vendor.example下载最新版本。", MsgBoxStyle.Information)
                    regdate = False
                Else
                    ' readreg is called again for each comparison, so the registry is read and
                    ' decrypted up to twice.
                    If d > readreg().AddDays(45) Then
                        MsgBox("非常感谢您的试用,软件45天试用期已过,如果您感觉满意请联系购买！" & vbLf & "联系电话：020-12345678", MsgBoxStyle.Information)
                        regdate = False
                    ElseIf d > readreg().AddDays(30) Then
                        MsgBox("软件45天试用期已近,如果您感觉满意请尽快联系购买！" & vbLf & "联系电话：020-12345678", MsgBoxStyle.Information)
                        regdate = True
                    Else
                        regdate = True
                    End If
                End If
            Else
                Return True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Expects "name,size,style", where the style is one of four Chinese words for regular, italic,
    ''' bold and bold italic. For example "Arial,10.5,粗体" gives Arial 10.5 pt bold. An unknown style
    ''' leaves the default value 0, which is Regular. Fewer than three parts raise an error that is
    ''' caught, and the function then returns Nothing.
    ''' </summary>
    Private Function Fontpreview(ByVal a As String) As Font
        Try
            Dim Myfont() As String = a.Split(",")
            Dim mystyle As FontStyle
            Select Case Myfont(2)
                Case "常规"
                    mystyle = FontStyle.Regular
                Case "斜体"
                    mystyle = FontStyle.Italic
                Case "粗体"
                    mystyle = FontStyle.Bold
                Case "粗斜体"
                    mystyle = FontStyle.Bold Or FontStyle.Italic
            End Select
            Fontpreview = New Font(Myfont(0), CSng(Myfont(1)), mystyle)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Loads the image whose path is in the first template row and makes BackPanel the image's
    ''' size. It then centres the panel along each axis where the image fits, and keeps it at the
    ''' origin with scrolling along each axis where it does not.
    ''' </summary>
    Private Sub Backimage()
        Try
            If Not System.IO.File.Exists(DS1.Tables("票据模板表").Rows(0).Item("背景图片")) Then
                MsgBox("指定模板图片不存在！", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            BackPanel.BackgroundImage = Image.FromFile(DS1.Tables("票据模板表").Rows(0).Item("背景图片"))
            BackPanel.Size = BackPanel.BackgroundImage.Size
            Dim freg As Boolean = True
            ' Because freg is True, each "Not freg = condition" holds when the condition is false.
            ' The Else of each level is therefore the case its own condition describes.
            If Not freg = ((BackPanel.BackgroundImage.Size.Height <= MainPanel.Height) And (BackPanel.BackgroundImage.Size.Width <= MainPanel.Width)) Then
                If Not freg = ((BackPanel.BackgroundImage.Size.Height <= MainPanel.Height) And (BackPanel.BackgroundImage.Size.Width > MainPanel.Width)) Then
                    If Not freg = ((BackPanel.BackgroundImage.Size.Height > MainPanel.Height) And (BackPanel.BackgroundImage.Size.Width <= MainPanel.Width)) Then
                        If Not freg = ((BackPanel.BackgroundImage.Size.Height > MainPanel.Height) And (BackPanel.BackgroundImage.Size.Width > MainPanel.Width)) Then
                        Else
                            BackPanel.Location = New Point(0, 0)
                            MainPanel.AutoScrollMinSize = BackPanel.BackgroundImage.Size
                            MainPanel.AutoScrollPosition = New Point(0, 0)
                        End If
                    Else
                        BackPanel.Location = New Point((MainPanel.Width - BackPanel.Size.Width) / 2, 0)
                        MainPanel.AutoScrollMinSize = BackPanel.BackgroundImage.Size
                        MainPanel.AutoScrollPosition = New Point(0, 0)
                    End If
                Else
                    BackPanel.Location = New Point(0, (MainPanel.Height - BackPanel.Size.Height) / 2)
                    MainPanel.AutoScrollMinSize = BackPanel.BackgroundImage.Size
                    MainPanel.AutoScrollPosition = New Point(0, 0)
                End If
            Else
                MainPanel.AutoScroll = False
                ' Both axes fit, so the panel is centred. With MainPanel 800x600 and an image
                ' 600x400, the location is (100,100).
                BackPanel.Location = New Point((MainPanel.Width - BackPanel.Size.Width) / 2, (MainPanel.Height - BackPanel.Size.Height) / 2)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' sender is a child of a Mycombo, and its parent's index in BackPanel.Controls picks the
    ''' matching row of Tmbmx and entry of comboleftcol, so the control order must follow the row
    ''' order. The method only acts for the linked data source style with a non-empty linked field.
    ''' </summary>
    Private Sub MycomboOpen(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Mycom As Mycombo = BackPanel.Controls.Item(sender.parent.name)
            If Not IsDBNull(Tmbmx.Rows(BackPanel.Controls.IndexOf(sender.parent)).Item("关联表字段")) Then
                If Mycom.Datastyle = "关联数据源" And Tmbmx.Rows(BackPanel.Controls.IndexOf(sender.parent)).Item("关联表字段") <> "" Then
                    Mycom.C1Combo1.LeftCol = CInt(comboleftcol(BackPanel.Controls.IndexOf(sender.parent)))
                    comboopen = True
                    If Mycom.C1Combo1.Columns.Item(comboleftcol(BackPanel.Controls.IndexOf(sender.parent))).Caption = Mycom.C1Combo1.DisplayMember Then
                        If Not Mycom.C1Combo1.Text = "" Then
                            Dim i As Short
                            For i = 0 To Mycom.C1Combo1.ListCount - 1
                                ' Substring match: the first row whose left-column text contains
                                ' the typed text is selected, and MyRowChange is run for it.
                                If Not Mycom.C1Combo1.GetItemText(i, comboleftcol(BackPanel.Controls.IndexOf(sender.parent))).ToString.IndexOf(Mycom.C1Combo1.Text) = -1 Then
                                    Mycom.C1Combo1.SelectedIndex = i
                                    MyRowChange(sender, e)
                                    Exit For
                                End If
                            Next
                        End If
                    Else
                        Mycom.C1Combo1.CloseCombo()
                        MsgBox("关联资料表[" & Mycom.C1Combo1.DisplayMember & "]不存在,可能列名已修改或删除,请检查！", MsgBoxStyle.Exclamation)
                    End If
                    ' Mycomboclose removes this subscription, so each open/close pair leaves no
                    ' extra RowChange handlers.
                    AddHandler Mycom.C1Combo1.RowChange, AddressOf MyRowChange
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Mycomboclose(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Mycom As Mycombo = BackPanel.Controls.Item(sender.parent.name)
            If Not Mycom.C1Combo1.SelectedIndex = -1 Then
                ' Copies the selected row's text from the left column into the box, so the box
                ' shows that column rather than the display member.
                Mycom.C1Combo1.Text = Mycom.C1Combo1.GetItemText(Mycom.C1Combo1.SelectedIndex, comboleftcol(BackPanel.Controls.IndexOf(sender.parent)))
                Mycom.C1Combo1.SelectAll()
            End If
            RemoveHandler Mycom.C1Combo1.RowChange, AddressOf MyRowChange
            comboopen = False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
