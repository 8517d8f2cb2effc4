' Opens a bill template for editing when the form loads, and guards unsaved changes when it
' closes. Load reads the template row, its detail rows and the 资料表 lookup data. It then calls
' contable to build the property panel's tab list and backimage to size the child form around the
' template picture, and adds one control per detail row. Mouse, key and edit handlers are attached
' only after all of that. Each method shows errors in a message box instead of passing them on.
Imports System.Data.OleDb
Imports C1.Data.Express
Imports System.Data.Common
Imports C1.Data

Partial Public Class frmnotesetup
    Inherits System.Windows.Forms.Form

    Private Sub backimage()
        Try

            ' Only the first template row is read; if the table has no rows, Rows(0) throws and
            ' the Catch shows the message.
            If System.IO.File.Exists(DS1.Tables("票据模板表").Rows(0).Item("背景图片")) = False Then
                MsgBox("指定模板图片不存在！", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            MDIchild.BackgroundImage = New Bitmap(Image.FromFile(DS1.Tables("票据模板表").Rows(0).Item("背景图片")))

            ' The four cases test whether the image fits inside the form less 128 pixels of height
            ' and 8 of width; the tests are mutually exclusive, so exactly one block runs. For a
            ' 1000x800 form and a 600x500 image, 500<=672 and 600<=992, so the child takes the
            ' image size and sits at ((1000-8-600)/2, (800-500)/2) = (196, 150).
            If MDIchild.BackgroundImage.Size.Height <= (Me.Height - 128) And MDIchild.BackgroundImage.Size.Width <= (Me.Width - 8) Then

                MDIchild.AutoScroll = False
                MDIchild.Size = MDIchild.BackgroundImage.Size
                MDIchild.Location = New System.Drawing.Point((Me.Width - 8 - MDIchild.Size.Width) / 2, (Me.Height - MDIchild.Size.Height) / 2)
            End If

            ' Too wide only: the child spans the form width and is the image height plus 8 tall,
            ' and AutoScrollMinSize set to the full image size lets the rest be reached by
            ' scrolling.
            If MDIchild.BackgroundImage.Height <= (Me.Height - 128) And MDIchild.BackgroundImage.Width > (Me.Width - 8) Then

                MDIchild.BackgroundImageLayout = ImageLayout.Zoom
                MDIchild.StartPosition = FormStartPosition.Manual
                MDIchild.Size = New Size(Me.Width - 14, MDIchild.BackgroundImage.Height + 8)
                MDIchild.Location = New System.Drawing.Point(0, (Me.Height - 136 - MDIchild.Size.Height) / 2)
                MDIchild.AutoScrollMinSize = MDIchild.BackgroundImage.Size
                MDIchild.AutoScrollPosition = New System.Drawing.Point(0, 0)
            End If

            If MDIchild.BackgroundImage.Height > (Me.Height - 128) And MDIchild.BackgroundImage.Width <= (Me.Width - 8) Then

                MDIchild.BackgroundImageLayout = ImageLayout.Zoom
                MDIchild.StartPosition = FormStartPosition.Manual
                MDIchild.Size = New Size(MDIchild.BackgroundImage.Width + 8, Me.Height - 130)
                MDIchild.Location = New System.Drawing.Point((Me.Width - 8 - MDIchild.Size.Width) / 2, 0)
                MDIchild.AutoScrollMinSize = MDIchild.BackgroundImage.Size
                MDIchild.AutoScrollPosition = New System.Drawing.Point(0, 0)
            End If

            ' Too large both ways: the child fills the form less fixed margins from the top-left
            ' corner and scrolls in both directions.
            If MDIchild.BackgroundImage.Height > (Me.Height - 128) And MDIchild.BackgroundImage.Width > (Me.Width - 8) Then

                MDIchild.BackgroundImageLayout = ImageLayout.Zoom
                MDIchild.StartPosition = FormStartPosition.Manual
                MDIchild.Size = New Size(Me.Width - 22, Me.Height - 146)
                MDIchild.Location = New System.Drawing.Point(0, 0)
                MDIchild.AutoScrollMinSize = MDIchild.BackgroundImage.Size
                MDIchild.AutoScrollPosition = New System.Drawing.Point(0, 0)

            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub contable()
        Try
            ' dv lists the tabs (属性='T'); dw is refiltered for each tab to that tab's columns
            ' (属性='F'), so ConData(r) lines up with the r-th tab item.
            Dim dv As New DataView
            Dim dw As New DataView
            Dim r As Int16
            Dim k As Int16
            dv.Table = DS1.Tables("资料表")
            dw.Table = DS1.Tables("资料表")
            dv.RowFilter = "属性='T'"
            Me.frmCtlProprety.MyTable.Items.Clear()
            For r = 0 To dv.Count - 1
                Me.frmCtlProprety.MyTable.Items.Add(dv.Item(r)("数值"))
                dw.RowFilter = "属性='F' and 所属选项卡='" + dv.Item(r)("数值") + "'"
                For k = 0 To dw.Count - 1
                    ' Column names are joined with a trailing semicolon, so columns x and y give
                    ' "x;y;"; ConData(r) is appended to here, not reset.
                    Me.frmCtlProprety.ConData(r) += dw.Item(k)("列名") + ";"
                Next
                ' Drops the final semicolon, turning "x;y;" into "x;y"; a tab with no columns
                ' stays empty and is skipped.
                If Me.frmCtlProprety.ConData(r) <> "" Then
                    Me.frmCtlProprety.ConData(r) = Me.frmCtlProprety.ConData(r).Substring(0, Len(Me.frmCtlProprety.ConData(r)) - 1)
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub frmnotesetup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If haschange = True Then
                ' Yes saves before closing and Cancel keeps the form open. No closes without saving.
                Select Case MsgBox("是否保存对模板的更改?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)
                    Case MsgBoxResult.Yes
                        Call save()
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            ' If save or the prompt throws, closing is cancelled so the unsaved edits stay open.
            e.Cancel = True
        End Try
    End Sub

    Private Sub frmnotesetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            frmprogress = New frmprogress
            frmprogress.Text = "正在加载数据..."
            frmprogress.Show()
            Me.Tpjmb.TableName = "票据模板表"
            ' The table must be in DS1 under this name before Fill, since Fill and backimage both
            ' look it up by name.
            DS1.Tables.Add(Tpjmb)

            MyCommand1.SelectCommand = New OleDbCommand("SELECT 票据模板ID, 票据种类, 票据模板名称, 背景图片, 页宽, 页高,顶边距, 左边距, 横向 " _
                   & "FROM 票据模板表 WHERE 票据模板名称 = ?", MyCon)
            ' OleDb parameters are positional, so the ? placeholder is bound by order; the form
            ' caption serves as the template name.
            MyCommand1.SelectCommand.Parameters.AddWithValue("?", Me.Text)
            MyCommand1.Fill(DS1.Tables("票据模板表"))
            frmprogress.ProgressBar1.Value = 10
            Tmbmx = New C1.Data.Express.C1ExpressTable
            Tmbmx.ConnectionString = MyCon.ConnectionString
            ' The filter is built as text, so single quotes in the name are doubled to keep the
            ' string literal intact.
            Tmbmx.FillFilter = "票据模板名称='" & Me.Text.Replace("'", "''") & "'"
            Tmbmx.DbTableName = "模板明细表"
            Tmbmx.Fields("模板明细ID").AutoIncrement = SchemaObjects.AutoIncrementEnum.Always
            Tmbmx.ExpressConnection.Fill()

            frmprogress.ProgressBar1.Value = 50
            Me.Tzl.TableName = "资料表"
            DS1.Tables.Add(Tzl)

            Mycommand3.SelectCommand = New OleDbCommand("SELECT ID,属性,所属选项卡,列名,数值 FROM 资料表 ", MyCon)
            Mycommand3.Fill(DS1.Tables("资料表"))
            frmprogress.ProgressBar1.Value = 60
            ' contable reads 资料表, so it must run after Mycommand3.Fill.
            contable()
            MDIchild.MdiParent = Me

            MDIchild.ContextMenuStrip = ContextMenuStrip1
            frmprogress.ProgressBar1.Value = 70

            ' backimage reads the template row loaded above, and the child is sized before the
            ' detail controls are added onto it.
            Call backimage()
            frmprogress.ProgressBar1.Value = 80
            Dim row As Int16
            For row = 0 To Tmbmx.DataTable.Rows.Count - 1
                addcontrol(row)
            Next
            frmprogress.ProgressBar1.Value = 100

            ' 添加事件句柄
            AddHandler Me.SizeChanged, AddressOf frmnotesetup_SizeChanged
            ' These handlers, like SizeChanged above, are attached only after every detail control
            ' exists, so no mouse, key or edit event runs against a half-loaded layout.
            AddHandler MDIchild.MouseDown, AddressOf frmMDIchild_MouseDown
            AddHandler MDIchild.MouseMove, AddressOf frmMDIchild_MouseMove
            AddHandler MDIchild.MouseUp, AddressOf frmMDIchild_MouseUp
            AddHandler MDIchild.KeyDown, AddressOf frmMDIchild_KeyDown
            AddHandler MDIchild.KeyUp, AddressOf frmMDIchild_KeyUp
            AddHandler frmCtlProprety.flex.AfterEdit, AddressOf frmCtlProprety_flex_AfterEdit

            frmCtlProprety.Hide()
            btnable(False)
            MDIchild.Show()
            frmprogress.Close()
        Catch ex As Exception
            ' The check covers a failure in creating the progress form itself.
            If frmprogress IsNot Nothing Then frmprogress.Close()
            MsgBox(ex.Message)
        End Try

    End Sub

End Class
