''' <summary>
''' The template designer's floating property panel. frmnotesetup fills flex (column 0 the caption,
''' column 1 the value, one row per property) and handles flex.AfterEdit; this form gives each
''' row its editor: True/False for flags, the names the designer matches for lists, 关联表名称 from
''' MyTable, 关联表字段 from ConData, a font or file dialog for 字体/打印字体/图片路径.
''' </summary>
Public Class frmCtlProprety

    Private MyConData As New Dictionary(Of Integer, String)
    Private MyContype As String

    Private Const Flags As String = ";显示边框;缩小字体填充;数值为零时清空;多行显示;只读;打印标签;时间选择器;预置系统时间;显示金额栏;显示货币符;显示限额框;背景透明;显示标签;默认状态;关联票据号码;显示数据;是否打印;缩小打印字体填充;打印自动换行;默认分组;"
    Private Const Sections As String = ";显示;位置;打印;关联数据源;"
    Private Const Highs As String = "十亿;亿;千万;百万;十万;万;千;百;十;元;角"
    Private Const Lows As String = "亿;千万;百万;十万;万;千;百;十;元;角;分"
    Private Const Pictures As String = "默认;拉伸;自动尺寸;居中;缩放"
    Private Const Barcodes As String = "Code39;Code39Extended;Code39Trioptic;Code93;Code93Extended;Code2of5;Interleaved2of5;MSICode;MSIPlessey;Codabar;Code128;Code128A;Code128B;Code128C;Code11;UPCA;UPCE;EAN13;EAN8;EAN99;JAN8;JAN13;Telepen;PostNet;RM4SCC;PZN;ISBN;UCCEAN128;DUN14"

    ''' <summary>
    ''' 关联表字段 choices ("col;col;…") of each 资料表 tab, by the tab's place in MyTable.
    ''' </summary>
    Public Property ConData(ByVal i As Integer) As String
        Get
            If MyConData.ContainsKey(i) Then Return MyConData(i)
            Return Nothing
        End Get
        Set(ByVal value As String)
            MyConData(i) = value
        End Set
    End Property

    ''' <summary>
    ''' The field type shown. Set after the rows are filled: stored indexes (最高位, 最低位,
    ''' 图片格式, 条形码 类型) are then shown by the names their editors offer.
    ''' </summary>
    Public Property Contype() As String
        Get
            Return MyContype
        End Get
        Set(ByVal value As String)
            MyContype = value
            For r As Integer = 1 To flex.Rows.Count - 1
                Dim names As String = indexnames(CStr(flex(r, 0)))
                If names <> "" AndAlso IsNumeric(flex(r, 1)) Then
                    Dim k() As String = names.Split(";"c)
                    Dim i As Integer = CInt(flex(r, 1))
                    If i >= 0 And i < k.Length Then flex(r, 1) = k(i)
                End If
            Next
            seteditor()
        End Set
    End Property

    Private Function indexnames(ByVal c As String) As String
        Select Case c
            Case "最高位" : Return Highs
            Case "最低位" : Return Lows
            Case "图片格式" : Return Pictures
            Case "类型" : If MyContype = "条形码" Then Return Barcodes
        End Select
        Return ""
    End Function

    ' Choices of the row with caption c; a leading "*" marks a closed list.
    Private Function choices(ByVal c As String, ByVal r As Integer) As String
        If Flags.Contains(";" & c & ";") Then Return "*True;False"
        Select Case c
            Case "分类"
                If MyContype = "下拉框" Then Return "*关联数据源;预置数据"
                If MyContype = "标签" Then Return "*文本;中文大写;英文大写;自定义格式;直线"
                Return "*文本;中文大写;英文大写;自定义格式"
            Case "格式" : Return "￥###,###,###,##0.00;###,###,###,##0.00;0.00"
            Case "垂直对齐" : Return "*靠上;居中;靠下"
            Case "水平对齐" : Return "*靠左;居中;靠右"
            Case "日期类型" : Return "*贰零零柒年零壹月零壹日;贰零零柒年零壹月;零壹月零壹日;二○○七年一月一日;二○○七年一月;一月一日;2007年1月1日;2007年1月;1月1日;07年1月1日;07年1月;自定义格式"
            Case "日期格式" : Return "yyyy年MM月dd日;yyyy-MM-dd;yyyy/MM/dd"
            Case "标签格式" : Return "*__年__月__日;连接符(—);斜杠(/)"
            Case "类型"
                If MyContype = "间隔框" Then Return "*金额间隔;编码"
                If MyContype = "检查框" Then Return "√空;√×;×空"
                If MyContype = "条形码" Then Return "*" & Barcodes
            Case "最高位" : Return "*" & Highs
            Case "最低位" : Return "*" & Lows
            Case "图片格式" : Return "*" & Pictures
            Case "数据位置" : Return "*默认;靠下居中;靠下靠左;靠下靠右;靠上居中;靠上靠左;靠上靠右"
            Case "排序方式" : Return "*不排序;升序;降序"
            Case "关联表字段"
                Dim t As Integer = MyTable.Items.IndexOf(CStr(flex(r - 1, 1)))
                If t >= 0 Then Return ConData(t)
        End Select
        Return ""
    End Function

    ' Gives column 1 the editor of the current row.
    Private Sub seteditor()
        Try
            Dim r As Integer = flex.RowSel
            If r < 1 Or r >= flex.Rows.Count Then Exit Sub
            Dim c As String = CStr(flex(r, 0))
            flex.Cols(1).AllowEditing = Not Sections.Contains(";" & c & ";")
            Select Case c
                Case "关联表名称"
                    flex.Cols(1).Editor = MyTable
                Case "字体", "打印字体", "图片路径"
                    flex.Cols(1).Editor = cmbDialog
                Case Else
                    Dim s As String = choices(c, r)
                    If s = "" Then
                        flex.Cols(1).Editor = Nothing
                    Else
                        If s.StartsWith("*") Then cmbList.DropDownStyle = ComboBoxStyle.DropDownList Else cmbList.DropDownStyle = ComboBoxStyle.DropDown
                        cmbList.Items.Clear()
                        cmbList.Items.AddRange(s.TrimStart("*"c).Split(";"c))
                        flex.Cols(1).Editor = cmbList
                    End If
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub flex_RowColChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles flex.RowColChange
        seteditor()
    End Sub

    Private Sub flex_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flex.BeforeEdit
        seteditor()
    End Sub

    ' Runs before frmnotesetup's AfterEdit (attached later): flags go back to Boolean.
    Private Sub flex_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flex.AfterEdit
        Try
            If Flags.Contains(";" & CStr(flex(flex.RowSel, 0)) & ";") Then flex(flex.RowSel, 1) = CBool(flex(flex.RowSel, 1))
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ' The dialog editor: a font as "name,size,style" (style 常规/斜体/粗体/粗斜体), or a picture file.
    Private Sub cmbDialog_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDialog.DropDown
        Try
            If CStr(flex(flex.RowSel, 0)) = "图片路径" Then
                Dim d As New OpenFileDialog
                d.Filter = "JPEG(*.jpg)|*.jpg|BMP(*.bmp)|*.bmp|All files (*.*)|*.*"
                If d.ShowDialog() = System.Windows.Forms.DialogResult.OK Then cmbDialog.Text = d.FileName
            Else
                Dim d As New FontDialog
                d.ShowEffects = False
                Dim f() As String = cmbDialog.Text.Split(","c)
                If f.Length = 3 AndAlso IsNumeric(f(1)) Then
                    Dim st As FontStyle = FontStyle.Regular
                    If f(2).Contains("粗") Then st = st Or FontStyle.Bold
                    If f(2).Contains("斜") Then st = st Or FontStyle.Italic
                    d.Font = New Font(f(0), CSng(f(1)), st)
                End If
                If d.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    Dim s As String = "常规"
                    If d.Font.Bold And d.Font.Italic Then
                        s = "粗斜体"
                    ElseIf d.Font.Bold Then
                        s = "粗体"
                    ElseIf d.Font.Italic Then
                        s = "斜体"
                    End If
                    cmbDialog.Text = d.Font.Name & "," & d.Font.SizeInPoints & "," & s
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ' Shown again above the page: Mono raises VisibleChanged before it maps the window again, so a
    ' BringToFront there is lost, and one after it does nothing while the panel is already first
    ' among the MDI children. Once shown, it is put last, then first, and so raised.
    Private Sub frmCtlProprety_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then
            BeginInvoke(New MethodInvoker(AddressOf SendToBack))
            BeginInvoke(New MethodInvoker(AddressOf BringToFront))
        End If
    End Sub

    ' Closing the panel only hides it; frmnotesetup shows it again.
    Private Sub frmCtlProprety_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
End Class
