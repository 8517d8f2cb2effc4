' Lets the user pick an installed printer and keep top and left margin offsets for it in the 打印校准表
' table, through an OleDb adapter on the connection taken from frmmain. Load fills Tdyjz and lists
' the printers. Picking a printer filters MyDataView by name to show its stored margins, or 10
' when it has none. OK then edits that row or adds a new one, and calls Update to write the
' change. Test print draws calibration marks to measure, the picture boxes show sample images, and
' Cancel warns when no scheme exists yet.
Imports System.Data.OleDb
Public Class frmPrintAdjust
    ''' <summary>
    ''' DS1 holds Tdyjz and MyDataView wraps it, so edits made through the view are the same rows
    ''' that MyCommand1.Update later sends.
    ''' </summary>
    Dim DS1 As New DataSet
    Dim Tdyjz As New DataTable
    Dim MyDataView As New DataView
    Dim MyCommand1 As New OleDbDataAdapter
    Dim MyCon As OleDbConnection = frmmain.mycon
    Private Sub frmPrintAdjust_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim PrintDocument As Drawing.Printing.PrintDocument
        Dim i As Int16
        Try
            ' CreateSubKey opens a key that already exists, so reloading is harmless; if it fails,
            ' for example without write access, the Catch skips the rest of loading, including the
            ' printer list.
            My.Computer.Registry.ClassesRoot.CreateSubKey(".AIS")
            My.Computer.Registry.ClassesRoot.CreateSubKey(".AIB")
            My.Computer.Registry.ClassesRoot.CreateSubKey(".TIS")
            My.Computer.Registry.ClassesRoot.CreateSubKey(".DIS")
            ' This name must match the DS1.Tables("打印校准表") lookups used in Load and btnok_Click.
            Tdyjz.TableName = "打印校准表"
            MyCommand1 = New OleDbDataAdapter
            Call DS1.Tables.Add(Tdyjz)
            MyCommand1.SelectCommand = New OleDbCommand("SELECT ID, 左边距, 打印机名称, 顶边距 FROM 打印校准表 ", MyCon)
            MyCommand1.InsertCommand = New OleDbCommand("INSERT INTO 打印校准表(左边距, 打印机名称, 顶边距) VALUES (?, ?, ?)", MyCon)
            ' OleDb binds ? placeholders by position, so parameters must be added in the same
            ' order as the columns in the SQL; their names do not matter for binding.
            MyCommand1.InsertCommand.Parameters.Add(New OleDbParameter("左边距", OleDbType.[Single], 0, "左边距"))
            MyCommand1.InsertCommand.Parameters.Add(New OleDbParameter("打印机名称", OleDbType.VarWChar, 50, "打印机名称"))
            MyCommand1.InsertCommand.Parameters.Add(New OleDbParameter("顶边距", OleDbType.[Single], 0, "顶边距"))
            MyCommand1.UpdateCommand = New OleDbCommand("UPDATE 打印校准表 SET 左边距 = ?, 打印机名称 = ?, 顶边距 = ? WHERE (ID = ?)", MyCon)
            MyCommand1.UpdateCommand.Parameters.Add(New OleDbParameter("左边距", OleDbType.[Single], 0, "左边距"))
            MyCommand1.UpdateCommand.Parameters.Add(New OleDbParameter("打印机名称", OleDbType.VarWChar, 50, "打印机名称"))
            MyCommand1.UpdateCommand.Parameters.Add(New OleDbParameter("顶边距", OleDbType.[Single], 0, "顶边距"))
            ' Original_ID reads the ID column's Original version, so the WHERE clause matches the
            ' row as it was loaded.
            MyCommand1.UpdateCommand.Parameters.Add(New OleDbParameter("Original_ID", OleDbType.[Integer], 0, ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ID", DataRowVersion.Original, Nothing))
            MyCommand1.Fill(DS1.Tables("打印校准表"))
            MyDataView.Table = Tdyjz
            PrintDocument = New Drawing.Printing.PrintDocument
            ' A scratch PrintDocument is pointed at each printer in turn so IsDefaultPrinter can
            ' be tested, which makes the default printer the initial choice.
            For i = 0 To Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
                Me.cmbPrint.Items.Add(Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i))
                PrintDocument.PrinterSettings.PrinterName = Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
                If PrintDocument.PrinterSettings.IsDefaultPrinter Then
                    Me.cmbPrint.Text = Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmbPrint_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPrint.SelectedIndexChanged
        Try
            ' Doubling single quotes keeps the filter literal valid, e.g. Lab's Printer becomes
            ' 打印机名称='Lab''s Printer'.
            MyDataView.RowFilter = "打印机名称='" & cmbPrint.Text.Replace("'", "''") & "'"
            ' Only exactly one match loads stored values; zero or several matches fall back to 10
            ' for both. A DBNull margin would throw and be reported by the Catch.
            If MyDataView.Count = 1 Then
                Mytop.Value = CType(MyDataView(0).Item("顶边距"), Decimal)
                Myleft.Value = CType(MyDataView(0).Item("左边距"), Decimal)
            Else
                Mytop.Value = 10
                Myleft.Value = 10
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            Dim addrow As DataRow
            ' The filter is applied again because cmbPrint.Text may have been typed rather than
            ' selected.
            MyDataView.RowFilter = "打印机名称='" & cmbPrint.Text.Replace("'", "''") & "'"
            ' Editing through the view marks the row Modified, so Update runs UpdateCommand; a new
            ' row is Added, so it runs InsertCommand.
            If MyDataView.Count = 1 Then
                MyDataView(0).Item("顶边距") = Mytop.Value
                MyDataView(0).Item("左边距") = Myleft.Value
            Else
                If MsgBox("确定创建" & cmbPrint.Text & "打印校准方案？", MsgBoxStyle.OkCancel + MsgBoxStyle.Information) = MsgBoxResult.Ok Then
                    addrow = Tdyjz.NewRow
                    addrow("打印机名称") = cmbPrint.Text
                    addrow("顶边距") = Mytop.Value
                    addrow("左边距") = Myleft.Value
                    Tdyjz.Rows.Add(addrow)
                Else
                    ' Cancelling the confirmation returns without saving and leaves the dialog
                    ' open.
                    Exit Sub
                End If
            End If
            Me.Validate()
            DS1.Tables("打印校准表").EndInit()
            ' Update sends only changed rows. DialogResult is set only after it succeeds, so a
            ' failure shows the message and keeps the form open.
            MyCommand1.Update(DS1.Tables("打印校准表"))
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub PrintDocument_PrintPage(ByVal sender As Object, ByVal pe As System.Drawing.Printing.PrintPageEventArgs)
        ' DrawPage is passed as a callback, so any change to the calibration page belongs in
        ' DrawPage.
        PrintPages.DrawOnBitmap(pe, AddressOf DrawPage)
    End Sub

    Private Sub DrawPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Try
            ' A vertical mark at x=39 (y 79–158) and a horizontal mark at y=39 (x 79–158) are
            ' offset so they never cross; each caption sits beside its own mark.
            e.Graphics.DrawLine(New Pen(Color.Black, 1.0F), 39, 79, 39, 158)
            e.Graphics.DrawLine(New Pen(Color.Black, 1.0F), 79, 39, 158, 39)
            e.Graphics.DrawString("↑测量顶边距校准线与纸张顶边的距离,填入【顶边距】中！", New Font("宋体", 9, FontStyle.Regular), Brushes.Black, 119, 45)
            e.Graphics.DrawString("←测量左边距校准线与纸张左边的距离,填入【左边距】中！", New Font("宋体", 9, FontStyle.Regular), Brushes.Black, 45, 119)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnprinttest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnprinttest.Click
        Try
            ' A new document is made on each click, so the handler is attached only once per
            ' document.
            Dim PrintDocument As Drawing.Printing.PrintDocument = New Drawing.Printing.PrintDocument
            AddHandler PrintDocument.PrintPage, AddressOf PrintDocument_PrintPage
            Dim objfrmPreview As frmPreview
            objfrmPreview = New frmPreview
            ' The preview's file-print button is set to no action, so printing happens only below,
            ' after cmbPrint's printer is assigned.
            objfrmPreview.c1pBtnFilePrint1.Action = C1.Win.C1PrintPreview.ToolBarButtonActionEnum.None
            objfrmPreview.C1PrintPreview1.Document = PrintDocument
            If objfrmPreview.ShowDialog = Windows.Forms.DialogResult.OK Then
                PrintDocument.PrinterSettings.PrinterName = Me.cmbPrint.Text
                PrintDocument.Print()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Try
            Dim objfrmPrintImage As New frmPrintImage
            ' The relative path resolves against the working directory; a missing file shows a
            ' warning and returns before the dialog opens.
            If System.IO.File.Exists("背景图片/EPSON630K(横向).jpg") = False Then
                MsgBox("指定图片不存在！", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            objfrmPrintImage.Text = "EPSON630K"
            objfrmPrintImage.BackgroundImage = Image.FromFile("背景图片/EPSON630K(横向).jpg")
            objfrmPrintImage.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Try
            Dim objfrmPrintImage As New frmPrintImage
            If System.IO.File.Exists("背景图片/EPSON670K+(横向).jpg") = False Then
                MsgBox("指定图片不存在！", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            objfrmPrintImage.Text = "EPSON670K+"
            objfrmPrintImage.BackgroundImage = Image.FromFile("背景图片/EPSON670K+(横向).jpg")
            objfrmPrintImage.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btncancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Try
            ' Rows.Count counts in-memory rows, so a row added but not saved still counts.
            If Tdyjz.Rows.Count = 0 Then
                ' Yes closes the form without a scheme; No keeps it open.
                If MsgBox("系统必须创建至少一个打印校准方案,请创建一个方案,是否退出？", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
