' Lets the user add a new bill template record to the 票据模板表 table through an OleDb data adapter on
' the connection taken from frmmain. On load, the form fills a local table with every template row
' and lists the distinct 所属上级 values for the kind named by the form caption. The OK button
' validates the name, parent and background image, warns about image size and aspect ratio, then
' calls Addnewtemp to insert one row through the adapter's InsertCommand.
Imports System.Data.OleDb
Imports System.IO

Public Class frmNewTemp
    Dim DS1 As New DataSet
    ''' <summary>
    ''' Holds every template row of every kind; the duplicate-name check in btnok_Click scans this
    ''' table, not the filtered view.
    ''' </summary>
    Dim Tpjmb As New DataTable
    Dim Tdataview As New DataView
    Dim MyCommand1 As New System.Data.OleDb.OleDbDataAdapter
    Dim MyCon As System.Data.OleDb.OleDbConnection = frmmain.mycon

    Private Sub frmNewTemp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Tpjmb.TableName = "票据模板表"
            DS1.Tables.Add(Tpjmb)
            ' OleDb parameters are positional, so the Parameters.Add calls below must follow this
            ' VALUES column order exactly, not the order of the SELECT list.
            Dim InsertCmd As OleDbCommand = New OleDbCommand("INSERT INTO 票据模板表(背景图片, 横向, 是否打印背景图片,票据模板名称, 票据种类, 所属上级, 页高, 页宽) VALUES (?, ?, ?, ?, ?, ?, ?,?)", MyCon)
            MyCommand1.SelectCommand = New OleDbCommand("SELECT 票据模板ID, 所属上级, 横向, 票据模板名称, 票据种类, 背景图片, 是否打印背景图片,页宽, 页高 FROM 票据模板表 ", MyCon)
            InsertCmd.Parameters.Add(New OleDbParameter("背景图片", OleDbType.VarWChar, 200, "背景图片"))
            InsertCmd.Parameters.Add(New OleDbParameter("横向", OleDbType.Boolean, 2, "横向"))
            InsertCmd.Parameters.Add(New OleDbParameter("是否打印背景图片", OleDbType.Boolean, 2, "是否打印背景图片"))
            InsertCmd.Parameters.Add(New OleDbParameter("票据模板名称", OleDbType.VarWChar, 50, "票据模板名称"))
            InsertCmd.Parameters.Add(New OleDbParameter("票据种类", OleDbType.VarWChar, 50, "票据种类"))
            InsertCmd.Parameters.Add(New OleDbParameter("所属上级", OleDbType.VarWChar, 50, "所属上级"))
            InsertCmd.Parameters.Add(New OleDbParameter("页高", OleDbType.Single, 0, "页高"))
            InsertCmd.Parameters.Add(New OleDbParameter("页宽", OleDbType.Single, 0, "页宽"))
            MyCommand1.InsertCommand = InsertCmd
            MyCommand1.Fill(DS1.Tables("票据模板表"))
            Dim i1, J1 As Int16
            Tdataview.Table = Tpjmb
            ' The kind is the caption minus its first two and last two characters; for an
            ' 8-character caption, Substring(2, 4) keeps characters 2 to 5. A caption shorter than
            ' four characters throws, and the Catch reports it.
            Tdataview.RowFilter = "票据种类='" & Text.Substring(2, Len(Text) - 4) & "'"
            ' For each row of this kind, the parent value is added to ComboBox1 only if no
            ' existing item's text matches it, so each parent appears once.
            For i1 = 0 To Tdataview.Count - 1
                Dim Findsj As Boolean = False
                For J1 = 0 To ComboBox1.Items.Count - 1
                    If Tdataview(i1)("所属上级") = ComboBox1.GetItemText(ComboBox1.Items(J1)) Then
                        Findsj = True
                        Exit For
                    End If
                Next
                If Findsj = False Then ComboBox1.Items.Add(Tdataview(i1)("所属上级"))
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub Backimage_ModalButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Backimage.ModalButtonClick
        Try
            Dim OpenFileDialog1 As New OpenFileDialog()
            OpenFileDialog1.RestoreDirectory = True
            OpenFileDialog1.Filter = "JPEG(*.jpg)|*.jpg|BMP(*.bmp)|*.bmp|All files (*.*)|*.*"
            ' RestoreDirectory puts the working directory back after the dialog, which keeps
            ' GetCurrentDirectory usable for the folder test below.
            If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK And OpenFileDialog1.FileName.Length > 0 Then
                ' A file directly inside the 背景图片 folder under the working directory is stored as
                ' a relative path; any other file keeps its full path.
                If Path.GetDirectoryName(OpenFileDialog1.FileName) = Path.Combine(Directory.GetCurrentDirectory, "背景图片") Then
                    Backimage.Value = "背景图片/" & Path.GetFileName(OpenFileDialog1.FileName)
                Else
                    Backimage.Value = OpenFileDialog1.FileName
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            Dim I As Int16
            For I = 0 To Tpjmb.Rows.Count - 1
                ' The duplicate-name check runs before the empty-name check.
                If Tempname.Text = Tpjmb.Rows(I)("票据模板名称") Then
                    MsgBox("票据模板'" & Tempname.Text & "'已存在！", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            Next
            If Tempname.Text = "" Then
                MsgBox("模板名称不能为空！", MsgBoxStyle.Exclamation)
                Tempname.Focus()
                Exit Sub
            End If
            If ComboBox1.Text = "" Then
                MsgBox("请选择一个上级或新增一个上级！", MsgBoxStyle.Exclamation)
                ComboBox1.Focus()
                Exit Sub
            End If
            If Not File.Exists(Backimage.Text) Then
                MsgBox("指定模板图片不存在！", MsgBoxStyle.Exclamation)
                Backimage.Focus()
                Exit Sub
            End If
            ' Using disposes the image on every Exit Sub below and before Addnewtemp runs.
            Using MyImage As Image = Image.FromFile(Backimage.Text)
            If MyImage.Height > SystemInformation.PrimaryMonitorSize.Height Or MyImage.Width > SystemInformation.PrimaryMonitorSize.Width Then
                If MsgBox("背景图片尺寸为：" & MyImage.Width & "×" & MyImage.Height & "；屏幕分辨率为：" & SystemInformation.PrimaryMonitorSize.Width & "×" & SystemInformation.PrimaryMonitorSize.Height & "；建议图片的尺寸小于屏幕分辨率，是否继续？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical) = MsgBoxResult.No Then
                    Backimage.Focus()
                    Exit Sub
                End If
            End If
            ' Ratios are rounded to one decimal. A 1000×500 image gives 2.0; a page of 210 by 100
            ' gives 2.1, so the user is asked whether to continue.
            If PrintL.Checked = True Then
                If Math.Round(CDbl(MyImage.Width / MyImage.Height), 1) <> Math.Round(CDbl(Pagewidth.Value / Pageheight.Value), 1) Then
                    If MsgBox("背景图片宽/高的比例为：" & Math.Round(CDbl(MyImage.Width / MyImage.Height), 1) & "；页宽/高的比例为：" & Math.Round(CDbl(Pagewidth.Value / Pageheight.Value), 1) & "；一般应相等或接近，是否继续？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical) = MsgBoxResult.No Then
                        Backimage.Focus()
                        Exit Sub
                    End If
                End If
            Else
                ' When PrintL is unchecked, the image ratio is compared with page height over page
                ' width, the inverse of the checked case.
                If Math.Round(CDbl(MyImage.Width / MyImage.Height), 1) <> Math.Round(CDbl(Pageheight.Value / Pagewidth.Value), 1) Then
                    If MsgBox("背景图片宽/高的比例为：" & Math.Round(CDbl(MyImage.Width / MyImage.Height), 1) & "；页宽/高的比例为：" & Math.Round(CDbl(Pageheight.Value / Pagewidth.Value), 1) & "；一般应相等或接近，是否继续？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.Critical) = MsgBoxResult.No Then
                        Backimage.Focus()
                        Exit Sub
                    End If
                End If
            End If

            End Using

            Addnewtemp()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Addnewtemp()
        Try
            Dim NewRow As DataRow
            NewRow = Tpjmb.NewRow
            NewRow("票据种类") = Text.Substring(2, Len(Text) - 4)
            NewRow("所属上级") = ComboBox1.Text
            NewRow("票据模板名称") = Tempname.Text
            NewRow("背景图片") = Backimage.Text
            NewRow("页宽") = Pagewidth.Value
            NewRow("页高") = Pageheight.Value
            NewRow("横向") = PrintL.Checked
            NewRow("是否打印背景图片") = Printback.Checked
            ' The row is only added locally here; Update sends it to the database through
            ' InsertCommand.
            Tpjmb.Rows.Add(NewRow)
            Me.Validate()
            DS1.Tables("票据模板表").EndInit()
            ' Update runs InsertCommand for every row in the Added state, which is only NewRow
            ' unless earlier changes are pending.
            MyCommand1.Update(DS1.Tables("票据模板表"))
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' RejectChanges drops the unsaved row, so a retry after a failed insert does not add
            ' the same row twice.
            Tpjmb.RejectChanges()
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This handler is shared by the Enter events of Tempname, Pageheight and Pagewidth, and it
    ''' passes the focused control's window handle to frmmain.ChangeControlIme.
    ''' </summary>
    Private Sub Tempname_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tempname.Enter, Pageheight.Enter, Pagewidth.Enter
        frmmain.ChangeControlIme(sender.Handle)
    End Sub
End Class
