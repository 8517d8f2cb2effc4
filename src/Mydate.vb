''' <summary>
''' Displays a date as one row of grid cells: values go in the even columns and separator or unit
''' labels go in the odd columns. The date itself is held by a C1DateEdit that normally sits behind
''' the grid. Dateformat and Datelabel choose the column count and label text and then size the
''' columns; ItemWidth, Load and SizeChanged reapply the widths. Clicking the grid opens the
''' editor's drop-down, and the editor's ValueChanged fills the even cells in the chosen numeral
''' style, then rebuilds Text from every cell and Value from the short date. The custom format
''' brings the editor itself to the front instead.
''' </summary>
Public Class Mydate
    ''' <summary>
    ''' Design-mode flag read by the grid's Click and AfterResizeColumn handlers; it is only stored,
    ''' with no layout effect of its own.
    ''' </summary>
    Private Mydesign As Boolean
    ''' <summary>
    ''' Only the three label strings matched in the setters produce label text; any other value
    ''' leaves the separator cells empty.
    ''' </summary>
    Private MyDatelabel As String = "__年__月__日"
    Private Mydatelabelprint As Boolean
    ''' <summary>
    ''' Kept as a string and converted implicitly wherever it is used as a column width, so "40"
    ''' becomes 40 pixels; a non-numeric value would throw at the width assignment.
    ''' </summary>
    Private Myitemwidth As String = "40"
    ''' <summary>
    ''' Must equal one of the literal cases in the Dateformat setter and in
    ''' C1DateEdit1_ValueChanged; an unmatched value leaves the cell layout and the cell contents
    ''' unchanged.
    ''' </summary>
    Private Mydateformat As String = "2007年1月1日"
    Private MyCustomFormat As String = "yyyy年MM月dd日"
    Private MyVisibleButtons As Boolean
    ''' <summary>
    ''' Holds the text assembled from the grid cells in C1DateEdit1_ValueChanged, not text the user
    ''' typed.
    ''' </summary>
    Private MyText As String = ""
    ''' <summary>
    ''' Short-date string of the current editor value, or empty when the editor holds no valid date.
    ''' </summary>
    Private MyValue As String = ""
    Private ronly As Boolean
    Private myDefaultValue As Boolean
    ''' <summary>
    ''' Setting it rebuilds the grid layout to match the format but does not refill the value cells;
    ''' those are only refreshed when the editor raises ValueChanged.
    ''' </summary>
    Public Property Dateformat() As String
        Get
            Return Mydateformat
        End Get
        Set(ByVal value As String)
            Mydateformat = value
            ' li holds the label text: three unit characters for the "__年__月__日" label, a single
            ' separator character for the other two labels, or empty for any other label value.
            Dim li As String = ""
            Select Case Datelabel
                Case "__年__月__日"
                    li = "年月日"
                Case "连接符(—)"
                    li = "—"
                Case "斜杠(/)"
                    li = "/"
            End Select
            ' Every fixed format shows the grid over the editor; only the custom-format case
            ' reverses this order afterwards.
            Me.C1DateEdit1.SendToBack()
            Me.C1FlexGrid1.BringToFront()
            Select Case Dateformat
                Case "贰零零柒年零壹月零壹日"
                    ' With the unit label, each odd column gets one character of li, so a
                    ' three-part format uses 6 columns: values at 0, 2 and 4, units at 1, 3 and 5.
                    ' With a separator label, the trailing label column is dropped, so 5 columns
                    ' hold the value, separator, value, separator, value.
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 6
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                        Me.C1FlexGrid1(0, 5) = li.Substring(2, 1)
                    Else
                        ' The separator labels have no trailing unit, so the whole li string goes
                        ' between values and the column count is one less than with the unit
                        ' label.
                        Me.C1FlexGrid1.Cols.Count = 5
                        Me.C1FlexGrid1(0, 1) = li
                        Me.C1FlexGrid1(0, 3) = li
                    End If
                Case "贰零零柒年零壹月"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 4
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 3
                        Me.C1FlexGrid1(0, 1) = li
                    End If
                ' Month-day formats skip the year unit, so they take characters 1 and 2 of li
                ' instead of 0 and 1.
                Case "零壹月零壹日"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 4
                        Me.C1FlexGrid1(0, 1) = li.Substring(1, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(2, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 3
                        Me.C1FlexGrid1(0, 1) = li
                    End If
                Case "二○○七年一月一日"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 6
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                        Me.C1FlexGrid1(0, 5) = li.Substring(2, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 5
                        Me.C1FlexGrid1(0, 1) = li
                        Me.C1FlexGrid1(0, 3) = li
                    End If
                Case "二○○七年一月"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 4
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 3
                        Me.C1FlexGrid1(0, 1) = li
                    End If
                Case "一月一日"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 4
                        Me.C1FlexGrid1(0, 1) = li.Substring(1, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(2, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 3
                        Me.C1FlexGrid1(0, 1) = li
                    End If
                Case "2007年1月1日"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 6
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                        Me.C1FlexGrid1(0, 5) = li.Substring(2, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 5
                        Me.C1FlexGrid1(0, 1) = li
                        Me.C1FlexGrid1(0, 3) = li
                    End If
                Case "2007年1月"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 4
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 3
                        Me.C1FlexGrid1(0, 1) = li
                    End If
                Case "1月1日"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 4
                        Me.C1FlexGrid1(0, 1) = li.Substring(1, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(2, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 3
                        Me.C1FlexGrid1(0, 1) = li
                    End If
                Case "07年1月1日"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 6
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                        Me.C1FlexGrid1(0, 5) = li.Substring(2, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 5
                        Me.C1FlexGrid1(0, 1) = li
                        Me.C1FlexGrid1(0, 3) = li
                    End If
                Case "07年1月"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 4
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 3
                        Me.C1FlexGrid1(0, 1) = li
                    End If
                ' The column count is left as it was, so the width loops below still size the
                ' previous layout while the grid is behind the editor.
                Case "自定义格式"
                    Me.C1DateEdit1.BringToFront()
                    Me.C1FlexGrid1.SendToBack()
            End Select
            ' Odd columns hold the labels and are fixed at one font height wide; each pass also
            ' sets the even column just before it to a white background. Row height follows the
            ' control height.
            For i As Int16 = 1 To Me.C1FlexGrid1.Cols.Count - 1 Step 2
                Me.C1FlexGrid1.Rows.MinSize = Me.Height
                Me.C1DateEdit1.AutoSize = False
                Me.C1FlexGrid1.Cols.MinSize = Me.FontHeight
                Me.C1FlexGrid1.Cols(i).Width = Me.FontHeight
                ' Resizing of the label columns is locked only here; the Datelabel setter and Load
                ' leave AllowResizing as it is.
                Me.C1FlexGrid1.Cols(i).AllowResizing = False
                Me.C1FlexGrid1.Cols(i - 1).StyleFixedNew.BackColor = Color.White
            Next
            ' Walks the even columns from the highest down to 0. For 6 columns, the loop starts at
            ' ((6-1)\2)*2 = 4, so columns 4 and 2 get ItemWidth and column 0 is handled last.
            For i As Int16 = ((Me.C1FlexGrid1.Cols.Count - 1) \ 2) * 2 To 0 Step -2
                If i <> 0 Then
                    Me.C1FlexGrid1.Cols(i).Width = ItemWidth
                Else
                    ' Column 0 takes the remaining width. With Width 200, FontHeight 12, ItemWidth
                    ' 40 and 6 columns, it gets 200 - 12*3 - 2*40 = 84; with 3 columns it gets 200
                    ' - 12*1 - 1*40 = 148. A narrow control can make this negative.
                    Me.C1FlexGrid1.Cols(i).Width = Me.Width - Me.FontHeight * (Me.C1FlexGrid1.Cols.Count \ 2) - ((Me.C1FlexGrid1.Cols.Count - 1) \ 2) * ItemWidth
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' The override stores the string only in MyText and does not call the base property.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return MyText
        End Get
        Set(ByVal value As String)
            MyText = value
        End Set
    End Property
    ''' <summary>
    ''' Sets the editor rather than Value directly; whichever ValueChanged the editor raises runs
    ''' C1DateEdit1_ValueChanged, which then updates the cells, Text and Value.
    ''' </summary>
    Public Property DefaultValue() As Boolean
        Get
            Return myDefaultValue
        End Get
        Set(ByVal value As Boolean)
            myDefaultValue = value
            ' True first clears the editor and then assigns today's date; False only clears it.
            If DefaultValue = True Then
                Me.C1DateEdit1.Value = DBNull.Value
                Me.C1DateEdit1.Value = Date.Today
            Else
                Me.C1DateEdit1.Value = DBNull.Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the stored string, while the setter also pushes that string into the
    ''' editor.
    ''' </summary>
    Public Property Value() As String
        Get
            Return MyValue
        End Get
        Set(ByVal value As String)
            MyValue = value
            ' Only strings accepted by IsDate reach the editor; anything else, including an empty
            ' string, clears it to DBNull.
            If IsDate(MyValue) Then
                Me.C1DateEdit1.Value = MyValue
            Else
                Me.C1DateEdit1.Value = DBNull.Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Width shared by every even value column except column 0, which absorbs the remaining space.
    ''' </summary>
    Public Property ItemWidth() As String
        Get
            Return Myitemwidth
        End Get
        Set(ByVal value As String)
            Myitemwidth = value
            ' Repeats the even-column width pass from the Dateformat setter, so changing ItemWidth
            ' resizes columns without touching labels or the count.
            For i As Int16 = ((Me.C1FlexGrid1.Cols.Count - 1) \ 2) * 2 To 0 Step -2
                If i <> 0 Then
                    Me.C1FlexGrid1.Cols(i).Width = ItemWidth
                Else
                    Me.C1FlexGrid1.Cols(i).Width = Me.Width - Me.FontHeight * (Me.C1FlexGrid1.Cols.Count \ 2) - ((Me.C1FlexGrid1.Cols.Count - 1) \ 2) * ItemWidth
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' The Boolean is stored here and mapped to a numeric value for the editor's VisibleButtons.
    ''' </summary>
    Public Property VisibleButtons() As Boolean
        Get
            Return MyVisibleButtons
        End Get
        Set(ByVal value As Boolean)
            MyVisibleButtons = value
            ' CInt(True) is -1, so True gives Abs(-1)*2 = 2 and False gives 0.
            Me.C1DateEdit1.VisibleButtons = Math.Abs(CInt(VisibleButtons)) * 2
        End Set
    End Property
    ''' <summary>
    ''' Read-only disables both the editor and grid editing; the grid Click handler also checks this
    ''' flag before opening the drop-down.
    ''' </summary>
    Public Property MyReadOnly() As Boolean
        Get
            Return ronly
        End Get
        Set(ByVal value As Boolean)
            ronly = value
            Me.C1DateEdit1.ReadOnly = MyReadOnly
            Me.C1FlexGrid1.AllowEditing = Not MyReadOnly
        End Set
    End Property
    ''' <summary>
    ''' Pushed straight to the editor and used only when it is in front, which happens with the
    ''' "自定义格式" format.
    ''' </summary>
    Public Property CustomFormat() As String
        Get
            Return MyCustomFormat
        End Get
        Set(ByVal value As String)
            MyCustomFormat = value
            Me.C1DateEdit1.CustomFormat = MyCustomFormat
        End Set
    End Property
    ''' <summary>
    ''' Controls whether clicks open the calendar and whether column resizing snaps label columns
    ''' back.
    ''' </summary>
    Public Property Mydesignmode() As Boolean
        Get
            Return Mydesign
        End Get
        Set(ByVal value As Boolean)
            Mydesign = value
        End Set
    End Property
    ''' <summary>
    ''' Setting the label runs the same layout rebuild as the Dateformat setter, using the current
    ''' Dateformat.
    ''' </summary>
    Public Property Datelabel() As String
        Get
            Return MyDatelabel
        End Get
        Set(ByVal value As String)
            MyDatelabel = value
            Dim li As String = ""
            ' li is built the same way as in the Dateformat setter; the label just stored here is
            ' the one being matched.
            Select Case Datelabel
                Case "__年__月__日"
                    li = "年月日"
                Case "连接符(—)"
                    li = "—"
                Case "斜杠(/)"
                    li = "/"
            End Select
            Me.C1DateEdit1.SendToBack()
            Me.C1FlexGrid1.BringToFront()
            Select Case Dateformat
                Case "贰零零柒年零壹月零壹日"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 6
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                        Me.C1FlexGrid1(0, 5) = li.Substring(2, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 5
                        Me.C1FlexGrid1(0, 1) = li
                        Me.C1FlexGrid1(0, 3) = li
                    End If
                Case "贰零零柒年零壹月"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 4
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 3
                        Me.C1FlexGrid1(0, 1) = li
                    End If
                Case "零壹月零壹日"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 4
                        Me.C1FlexGrid1(0, 1) = li.Substring(1, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(2, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 3
                        Me.C1FlexGrid1(0, 1) = li
                    End If
                Case "二○○七年一月一日"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 6
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                        Me.C1FlexGrid1(0, 5) = li.Substring(2, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 5
                        Me.C1FlexGrid1(0, 1) = li
                        Me.C1FlexGrid1(0, 3) = li
                    End If
                Case "二○○七年一月"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 4
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 3
                        Me.C1FlexGrid1(0, 1) = li
                    End If
                Case "一月一日"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 4
                        Me.C1FlexGrid1(0, 1) = li.Substring(1, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(2, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 3
                        Me.C1FlexGrid1(0, 1) = li
                    End If
                Case "2007年1月1日"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 6
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                        Me.C1FlexGrid1(0, 5) = li.Substring(2, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 5
                        Me.C1FlexGrid1(0, 1) = li
                        Me.C1FlexGrid1(0, 3) = li
                    End If
                Case "2007年1月"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 4
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 3
                        Me.C1FlexGrid1(0, 1) = li
                    End If
                Case "1月1日"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 4
                        Me.C1FlexGrid1(0, 1) = li.Substring(1, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(2, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 3
                        Me.C1FlexGrid1(0, 1) = li
                    End If
                Case "07年1月1日"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 6
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                        Me.C1FlexGrid1(0, 5) = li.Substring(2, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 5
                        Me.C1FlexGrid1(0, 1) = li
                        Me.C1FlexGrid1(0, 3) = li
                    End If
                Case "07年1月"
                    If Datelabel = "__年__月__日" Then
                        Me.C1FlexGrid1.Cols.Count = 4
                        Me.C1FlexGrid1(0, 1) = li.Substring(0, 1)
                        Me.C1FlexGrid1(0, 3) = li.Substring(1, 1)
                    Else
                        Me.C1FlexGrid1.Cols.Count = 3
                        Me.C1FlexGrid1(0, 1) = li
                    End If
                Case "自定义格式"
                    Me.C1DateEdit1.BringToFront()
                    Me.C1FlexGrid1.SendToBack()
            End Select
            ' Same odd-column pass as in Dateformat, except that AllowResizing is not changed
            ' here.
            For i As Int16 = 1 To Me.C1FlexGrid1.Cols.Count - 1 Step 2
                Me.C1FlexGrid1.Rows.MinSize = Me.Height
                Me.C1DateEdit1.AutoSize = False
                Me.C1FlexGrid1.Cols.MinSize = Me.FontHeight
                Me.C1FlexGrid1.Cols(i).Width = Me.FontHeight
                Me.C1FlexGrid1.Cols(i - 1).StyleFixedNew.BackColor = Color.White
            Next
            For i As Int16 = ((Me.C1FlexGrid1.Cols.Count - 1) \ 2) * 2 To 0 Step -2
                If i <> 0 Then
                    Me.C1FlexGrid1.Cols(i).Width = ItemWidth
                Else
                    Me.C1FlexGrid1.Cols(i).Width = Me.Width - Me.FontHeight * (Me.C1FlexGrid1.Cols.Count \ 2) - ((Me.C1FlexGrid1.Cols.Count - 1) \ 2) * ItemWidth
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Controls only the colours of the odd label columns, so they print or show in black on white,
    ''' or are fully transparent.
    ''' </summary>
    Public Property Datelabelprint() As Boolean
        Get
            Return Mydatelabelprint
        End Get
        Set(ByVal value As Boolean)
            Mydatelabelprint = value
            ' Applies to the current column count only; a later layout rebuild that adds label
            ' columns will not restyle them here.
            For i As Int16 = 1 To Me.C1FlexGrid1.Cols.Count - 1 Step 2
                If Datelabelprint = True Then
                    Me.C1FlexGrid1.Cols(i).StyleFixedNew.BackColor = Color.White
                    Me.C1FlexGrid1.Cols(i).StyleFixedNew.ForeColor = Color.Black
                Else
                    Me.C1FlexGrid1.Cols(i).StyleFixedNew.BackColor = Color.Transparent
                    Me.C1FlexGrid1.Cols(i).StyleFixedNew.ForeColor = Color.Transparent
                End If
            Next
        End Set
    End Property
    ''' <summary>
    ''' Layout widths depend on FontHeight, but this handler only copies the font; widths are
    ''' recomputed on the next size change or property set.
    ''' </summary>
    Private Sub Mydate_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FontChanged
        Try
            Me.C1FlexGrid1.Font = Me.Font
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Also handles SizeChanged, so every resize repeats both width passes and column 0 stretches
    ''' or shrinks with the control.
    ''' </summary>
    Private Sub Mydate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load, Me.SizeChanged
        Try
            For i As Int16 = 1 To Me.C1FlexGrid1.Cols.Count - 1 Step 2
                Me.C1FlexGrid1.Rows.MinSize = Me.Height
                Me.C1DateEdit1.AutoSize = False
                Me.C1FlexGrid1.Cols.MinSize = Me.FontHeight
                Me.C1FlexGrid1.Cols(i).Width = Me.FontHeight
                Me.C1FlexGrid1.Cols(i - 1).StyleFixedNew.BackColor = Color.White
            Next
            ' Uses the same even-column widths and the same column 0 remainder formula as the
            ' setters.
            For i As Int16 = ((Me.C1FlexGrid1.Cols.Count - 1) \ 2) * 2 To 0 Step -2
                If i <> 0 Then
                    Me.C1FlexGrid1.Cols(i).Width = ItemWidth
                Else
                    Me.C1FlexGrid1.Cols(i).Width = Me.Width - Me.FontHeight * (Me.C1FlexGrid1.Cols.Count \ 2) - ((Me.C1FlexGrid1.Cols.Count - 1) \ 2) * ItemWidth
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' In design mode, a drag of any column resets every odd label column back to one font height;
    ''' even columns keep the dragged width.
    ''' </summary>
    Private Sub C1FlexGrid1_AfterResizeColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles C1FlexGrid1.AfterResizeColumn
        Try
            If Mydesignmode = True Then
                For i As Int16 = 1 To Me.C1FlexGrid1.Cols.Count - 1 Step 2
                    Me.C1FlexGrid1.Cols(i).Width = Me.FontHeight
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The grid is only the display; a click outside design mode and read-only mode opens the
    ''' editor's calendar, and the chosen date comes back through C1DateEdit1_ValueChanged.
    ''' </summary>
    Private Sub C1FlexGrid1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1FlexGrid1.Click
        Try
            If Mydesignmode = False And MyReadOnly = False Then
                Me.C1DateEdit1.OpenDropDown()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes values only into even columns, at indices 0, 2 and 4 for year-month-day formats or 0
    ''' and 2 for two-part formats, matching the layout the setters built. Label cells are left as
    ''' set.
    ''' </summary>
    Private Sub C1DateEdit1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles C1DateEdit1.ValueChanged
        Try
            ' A null or invalid editor value goes to the clearing branch at the end instead.
            If IsDate(Me.C1DateEdit1.Value) Then
                Dim ddd As String
                ddd = Dateformat
                Select Case ddd
                    Case "贰零零柒年零壹月零壹日"
                        Dim y, m, d As String
                        ' Indexed by digit value: Substring(digit, 1) picks the character at that
                        ' position, with the digit string converted implicitly to an integer
                        ' index.
                        Dim szn As String = "零壹贰叁肆伍陆柒捌玖"
                        y = CType(Me.C1DateEdit1.Value, Date).Year
                        m = CType(Me.C1DateEdit1.Value, Date).Month
                        d = CType(Me.C1DateEdit1.Value, Date).Day
                        ' Each of the four year digits is looked up separately, so 2024 reads
                        ' positions 2, 0, 2 and 4. A year with fewer than four digits makes
                        ' Substring throw, which ends in the MsgBox below.
                        Me.C1FlexGrid1(0, 0) = szn.Substring(y.Substring(0, 1), 1) + szn.Substring(y.Substring(1, 1), 1) + szn.Substring(y.Substring(2, 1), 1) + szn.Substring(y.Substring(3, 1), 1)
                        ' Months 1 to 9 get a leading zero character before the digit, and 10 to
                        ' 12 use fixed strings, so every month renders as three characters.
                        Select Case CInt(m)
                            Case Is < 10
                                m = "零" + szn.Substring(m.Substring(0, 1), 1)
                            Case 10
                                m = "零壹拾"
                            Case 11
                                m = "壹拾壹"
                            Case 12
                                m = "壹拾贰"
                        End Select
                        Me.C1FlexGrid1(0, 2) = m
                        ' Days 10, 20 and 30 use fixed strings and days under 10 get a zero
                        ' prefix. Any other day above 10 becomes its tens digit, the tens
                        ' character, then its units digit; for example, 15 reads positions 1 and 5
                        ' around the tens character.
                        Select Case CInt(d)
                            Case Is < 10
                                d = "零" + szn.Substring(d.Substring(0, 1), 1)
                            Case 10
                                d = "零壹拾"
                            Case 20
                                d = "零贰拾"
                            Case 30
                                d = "零叁拾"
                            ' The cases are checked in order, so this only catches days that are
                            ' over 10 and not 20 or 30.
                            Case Is > 10
                                d = szn.Substring(d.Substring(0, 1), 1) + "拾" + szn.Substring(d.Substring(1, 1), 1)
                        End Select
                        Me.C1FlexGrid1(0, 4) = d
                    Case "贰零零柒年零壹月"
                        Dim y, m As String
                        Dim szn As String = "零壹贰叁肆伍陆柒捌玖"
                        y = CType(Me.C1DateEdit1.Value, Date).Year
                        m = CType(Me.C1DateEdit1.Value, Date).Month
                        Me.C1FlexGrid1(0, 0) = szn.Substring(y.Substring(0, 1), 1) + szn.Substring(y.Substring(1, 1), 1) + szn.Substring(y.Substring(2, 1), 1) + szn.Substring(y.Substring(3, 1), 1)
                        Select Case CInt(m)
                            Case Is < 10
                                m = "零" + szn.Substring(m.Substring(0, 1), 1)
                            Case 10
                                m = "零壹拾"
                            Case 11
                                m = "壹拾壹"
                            Case 12
                                m = "壹拾贰"
                        End Select
                        Me.C1FlexGrid1(0, 2) = m
                    Case "零壹月零壹日"
                        ' This branch also sets the month-day column count for the current label,
                        ' so the month-day cells exist even if the layout was not rebuilt.
                        Me.C1FlexGrid1.Cols.Count = IIf(Datelabel = "__年__月__日", 4, 3)
                        Dim m, d As String
                        Dim szn As String = "零壹贰叁肆伍陆柒捌玖"
                        m = CType(Me.C1DateEdit1.Value, Date).Month
                        d = CType(Me.C1DateEdit1.Value, Date).Day
                        Select Case CInt(m)
                            Case Is < 10
                                m = "零" + szn.Substring(m.Substring(0, 1), 1)
                            Case 10
                                m = "零壹拾"
                            Case 11
                                m = "壹拾壹"
                            Case 12
                                m = "壹拾贰"
                        End Select
                        Me.C1FlexGrid1(0, 0) = m
                        Select Case CInt(d)
                            Case Is < 10
                                d = "零" + szn.Substring(d.Substring(0, 1), 1)
                            Case 10
                                d = "零壹拾"
                            Case 20
                                d = "零贰拾"
                            Case 30
                                d = "零叁拾"
                            Case Is > 10
                                d = szn.Substring(d.Substring(0, 1), 1) + "拾" + szn.Substring(d.Substring(1, 1), 1)
                        End Select
                        Me.C1FlexGrid1(0, 2) = d
                    Case "二○○七年一月一日"
                        Dim y, m, d As String
                        ' Same lookup scheme with a different digit set; this style drops leading
                        ' zeros and writes tens differently.
                        Dim szn As String = "○一二三四五六七八九"
                        y = CType(Me.C1DateEdit1.Value, Date).Year
                        m = CType(Me.C1DateEdit1.Value, Date).Month
                        d = CType(Me.C1DateEdit1.Value, Date).Day
                        Me.C1FlexGrid1(0, 0) = szn.Substring(y.Substring(0, 1), 1) + szn.Substring(y.Substring(1, 1), 1) + szn.Substring(y.Substring(2, 1), 1) + szn.Substring(y.Substring(3, 1), 1)
                        Select Case CInt(m)
                            Case Is < 10
                                m = szn.Substring(m.Substring(0, 1), 1)
                            Case 10
                                m = "十"
                            Case 11
                                m = "十一"
                            Case 12
                                m = "十二"
                        End Select
                        Me.C1FlexGrid1(0, 2) = m
                        Select Case CInt(d)
                            Case Is < 10
                                d = szn.Substring(d.Substring(0, 1), 1)
                            Case 10
                                d = "十"
                            Case 20
                                d = "二十"
                            Case 30
                                d = "三十"
                            ' Checked before the over-10 case: 25 becomes digit 2, the tens
                            ' character and digit 5, while 15 falls through to the next case as
                            ' the tens character followed by digit 5.
                            Case Is > 20
                                d = szn.Substring(d.Substring(0, 1), 1) + "十" + szn.Substring(d.Substring(1, 1), 1)
                            Case Is > 10
                                d = "十" + szn.Substring(d.Substring(1, 1), 1)
                        End Select
                        Me.C1FlexGrid1(0, 4) = d
                    Case "二○○七年一月"
                        Dim y, m As String
                        Dim szn As String = "○一二三四五六七八九"
                        y = CType(Me.C1DateEdit1.Value, Date).Year
                        m = CType(Me.C1DateEdit1.Value, Date).Month
                        Me.C1FlexGrid1(0, 0) = szn.Substring(y.Substring(0, 1), 1) + szn.Substring(y.Substring(1, 1), 1) + szn.Substring(y.Substring(2, 1), 1) + szn.Substring(y.Substring(3, 1), 1)
                        Select Case CInt(m)
                            Case Is < 10
                                m = szn.Substring(m.Substring(0, 1), 1)
                            Case 10
                                m = "十"
                            Case 11
                                m = "十一"
                            Case 12
                                m = "十二"
                        End Select
                        Me.C1FlexGrid1(0, 2) = m
                    Case "一月一日"
                        Dim m, d As String
                        Dim szn As String = "○一二三四五六七八九"
                        m = CType(Me.C1DateEdit1.Value, Date).Month
                        d = CType(Me.C1DateEdit1.Value, Date).Day
                        Select Case CInt(m)
                            Case Is < 10
                                m = szn.Substring(m.Substring(0, 1), 1)
                            Case 10
                                m = "十"
                            Case 11
                                m = "十一"
                            Case 12
                                m = "十二"
                        End Select
                        Me.C1FlexGrid1(0, 0) = m
                        Select Case CInt(d)
                            Case Is < 10
                                d = szn.Substring(d.Substring(0, 1), 1)
                            Case 10
                                d = "十"
                            Case 20
                                d = "二十"
                            Case 30
                                d = "三十"
                            Case Is > 20
                                d = szn.Substring(d.Substring(0, 1), 1) + "十" + szn.Substring(d.Substring(1, 1), 1)
                            Case Is > 10
                                d = "十" + szn.Substring(d.Substring(1, 1), 1)
                        End Select
                        Me.C1FlexGrid1(0, 2) = d
                    Case "2007年1月1日"
                        ' Arabic-numeral formats store the integer parts directly; the cells
                        ' convert them to text when Text is built.
                        Me.C1FlexGrid1(0, 0) = CType(Me.C1DateEdit1.Value, Date).Year
                        Me.C1FlexGrid1(0, 2) = CType(Me.C1DateEdit1.Value, Date).Month
                        Me.C1FlexGrid1(0, 4) = CType(Me.C1DateEdit1.Value, Date).Day
                    Case "2007年1月"
                        Me.C1FlexGrid1(0, 0) = CType(Me.C1DateEdit1.Value, Date).Year
                        Me.C1FlexGrid1(0, 2) = CType(Me.C1DateEdit1.Value, Date).Month
                    Case "1月1日"
                        Me.C1FlexGrid1(0, 0) = CType(Me.C1DateEdit1.Value, Date).Month
                        Me.C1FlexGrid1(0, 2) = CType(Me.C1DateEdit1.Value, Date).Day
                    Case "07年1月1日"
                        ' The two-digit year takes characters 2 and 3 of the year, so 2024 gives
                        ' "24"; a year below 1000 would throw here.
                        Dim y As Int32 = CType(Me.C1DateEdit1.Value, Date).Year
                        Me.C1FlexGrid1(0, 0) = y.ToString.Substring(2, 2)
                        Me.C1FlexGrid1(0, 2) = CType(Me.C1DateEdit1.Value, Date).Month
                        Me.C1FlexGrid1(0, 4) = CType(Me.C1DateEdit1.Value, Date).Day
                    Case "07年1月"
                        Dim y As Int32 = CType(Me.C1DateEdit1.Value, Date).Year
                        Me.C1FlexGrid1(0, 0) = y.ToString.Substring(2, 2)
                        Me.C1FlexGrid1(0, 2) = CType(Me.C1DateEdit1.Value, Date).Month
                End Select
                ' Text is cleared and then rebuilt from every cell, labels included.
                Me.Text = ""
                If Dateformat <> "自定义格式" Then
                    ' With label "__年__月__日", format "2007年1月1日" and the date 2024-03-05, the
                    ' cells are 2024, 年, 3, 月, 5 and 日, so Text becomes "2024年3月5日".
                    For i As Int16 = 0 To Me.C1FlexGrid1.Cols.Count - 1
                        Me.Text = Me.Text + Me.C1FlexGrid1(0, i).ToString
                    Next
                Else
                    ' In custom mode, the grid cells are not refreshed, so Text comes from the
                    ' editor's own formatted text.
                    Me.Text = C1DateEdit1.Text
                End If
                ' Assigning Value runs its setter, which writes this date string back to the
                ' editor.
                Me.Value = Format(CType(Me.C1DateEdit1.Value, Date).ToShortDateString, "")
            Else
                ' Clears only the even value cells and keeps the labels; emptying Value also sets
                ' the editor to DBNull through the Value setter.
                For i As Int16 = 0 To Me.C1FlexGrid1.Cols.Count - 1 Step 2
                    Me.C1FlexGrid1(0, i) = ""
                Next
                Me.Text = ""
                Me.Value = ""
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
