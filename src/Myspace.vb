' Turns a one-row grid into a boxed entry field with two layouts, chosen by Spacestyle. The "金额间隔"
' style gives one digit cell per amount place, each followed by a unit label cell. Any other style
' gives `digit` character cells separated by narrow blank cells. In both layouts even columns hold
' the entered characters and odd columns hold labels or gaps, and every setter, key handler and
' the timer rely on that split. Value draws an amount as capital numerals, GotFocus swaps in plain
' digits for editing, KeyPress and KeyDown edit them, and LostFocus reads them back through Value
' while Timer1 blinks the focus rectangle.
Imports C1.Win.C1FlexGrid

Public Class Myspace
#Region " Windows 窗体设计器生成的代码 "

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
    End Sub

    ''' <summary>
    ''' Text put in the leading unused digit cells when an amount is drawn. Changing it affects only
    ''' the next Value assignment, not cells already drawn.
    ''' </summary>
    Public Shadows Property MyprefixLabel() As String
        Get
            Return Myprefix
        End Get
        Set(ByVal Value As String)
            Myprefix = Value
        End Set
    End Property

    Dim Myprefix As String = "×"
    ''' <summary>
    ''' Recolors only the odd columns (labels or gaps), never the digit cells. Spacestyle, digit,
    ''' lowdigit, highdigit and SizeChanged reapply this after rebuilding the columns, so columns
    ''' added by a rebuild get the color too.
    ''' </summary>
    Public Shadows Property MyBackTransparent() As Boolean
        Get
            Return Myback
        End Get
        Set(ByVal Value As Boolean)
            Myback = Value
            If MyBackTransparent = True Then
                ' Starts at column 1 and steps by 2 so that it touches only label or gap columns.
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).StyleNew.BackColor = System.Drawing.Color.Transparent
                Next
            Else
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).StyleNew.BackColor = System.Drawing.Color.White
                Next
            End If
        End Set
    End Property

    Dim Myback As Boolean = True
    ''' <summary>
    ''' Shows or blanks the unit characters in the amount layout. In the other layout the gap cells
    ''' are blanked whatever the value. Unlike Spacestyle and the digit setters, this setter does
    ''' not reapply the background colors after its rebuild.
    ''' </summary>
    Public Shadows Property MyDisplayLabel() As Boolean
        Get
            Return Mylabel
        End Get
        Set(ByVal Value As Boolean)
            Mylabel = Value
            If Spacestyle = "金额间隔" Then
                ' Two columns per amount place: the defaults highdigit 5 and lowdigit 12 give 7
                ' digit cells and 14 columns.
                Me.Cols.Count = (lowdigit - highdigit) * 2
                For i As Short = 0 To Me.Cols.Count - 1 Step 2
                    ' Digit cells share whatever width the label cells and one spare pixel leave.
                    ' For example, with Width 300 and label width 14.4 over 7 places, each digit
                    ' cell is (300 - 100.8 - 1) / 7, about 28.3.
                    Me.Cols.Item(i).Width = (Me.Width - (lowdigit - highdigit) * MyLabelWidth - 1) / (lowdigit - highdigit)
                    Me.Cols.Item(i + 1).Width = Mylblwidth
                Next
                If MyDisplayLabel = True Then
                    For i As Short = 0 To lowdigit - highdigit - 1
                        ' The label comes from the unit string at index highdigit + i, so labels
                        ' run from index highdigit to lowdigit - 1, and the defaults give 万千百十元角分.
                        ' Substring throws unless highdigit is at least 0 and lowdigit is at most
                        ' 12, the string's length.
                        Me.Item(0, i * 2 + 1) = "十亿千百十万千百十元角分".Substring(highdigit + i, 1)
                    Next
                Else
                    For i As Short = 0 To lowdigit - highdigit - 1
                        Me.Item(0, i * 2 + 1) = ""
                    Next
                End If
            Else
                ' Characters and gaps alternate with no trailing gap, so there are 2*digit - 1
                ' columns; the default digit 6 gives 11.
                Me.Cols.Count = 2 * digit - 1
                For i As Short = 0 To Me.Cols.Count - 1 Step 2
                    ' With digit 6 there are 5 gaps, so each character cell gets (Width -
                    ' 5*MyLabelWidth - 1) / 6.
                    Me.Cols.Item(i).Width = (Me.Width - (digit - 1) * MyLabelWidth - 1) / digit
                Next
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = Mylblwidth
                    Me.Item(0, i) = ""
                Next
            End If
        End Set
    End Property

    Dim Mylabel As Boolean = True
    Public Shadows Property Mydesignmode() As Boolean
        Get
            Return Mydesign
        End Get
        Set(ByVal Value As Boolean)
            Mydesign = Value
        End Set
    End Property
    Dim Mydesign As Boolean
    ''' <summary>
    ''' Rebuilds the active layout with the new label width. Like MyDisplayLabel, and unlike the
    ''' other layout setters, it leaves the background colors as they were.
    ''' </summary>
    Public Shadows Property MyLabelWidth() As Double
        Get
            Return Mylblwidth
        End Get
        Set(ByVal Value As Double)
            Mylblwidth = Value
            If Spacestyle = "金额间隔" Then
                Me.Cols.Count = (lowdigit - highdigit) * 2
                For i As Short = 0 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = (Me.Width - (lowdigit - highdigit) * MyLabelWidth - 1) / (lowdigit - highdigit)
                    Me.Cols.Item(i + 1).Width = Mylblwidth
                Next
                If MyDisplayLabel = True Then
                    For i As Short = 0 To lowdigit - highdigit - 1
                        Me.Item(0, i * 2 + 1) = "十亿千百十万千百十元角分".Substring(highdigit + i, 1)
                    Next
                Else
                    For i As Short = 0 To lowdigit - highdigit - 1
                        Me.Item(0, i * 2 + 1) = ""
                    Next
                End If
            Else
                Me.Cols.Count = 2 * digit - 1
                For i As Short = 0 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = (Me.Width - (digit - 1) * MyLabelWidth - 1) / digit
                Next
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = Mylblwidth
                    Me.Item(0, i) = ""
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' The initial label width is 1.2 times the base font's line height; a height of 12 gives 14.4.
    ''' This field initializer runs before the constructor body.
    ''' </summary>
    Dim Mylblwidth As Double = MyBase.Font.GetHeight * 1.2
    ''' <summary>
    ''' Every value other than "金额间隔" selects the character layout. The same rebuild block is
    ''' repeated in digit, lowdigit, highdigit, MyDisplayLabel, MyLabelWidth and SizeChanged, so a
    ''' layout change must be made in each copy. Each rebuild uses whatever the other properties
    ''' hold at that moment.
    ''' </summary>
    Public Property Spacestyle() As String
        Get
            Return s
        End Get
        Set(ByVal Value As String)
            s = Value
            If Spacestyle = "金额间隔" Then
                Me.Cols.Count = (lowdigit - highdigit) * 2
                For i As Short = 0 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = (Me.Width - (lowdigit - highdigit) * MyLabelWidth - 1) / (lowdigit - highdigit)
                    Me.Cols.Item(i + 1).Width = Mylblwidth
                Next

                If MyDisplayLabel = True Then
                    For i As Short = 0 To lowdigit - highdigit - 1
                        Me.Item(0, i * 2 + 1) = "十亿千百十万千百十元角分".Substring(highdigit + i, 1)
                    Next
                Else
                    For i As Short = 0 To lowdigit - highdigit - 1
                        Me.Item(0, i * 2 + 1) = ""
                    Next
                End If
            Else
                Me.Cols.Count = 2 * digit - 1
                For i As Short = 0 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = (Me.Width - (digit - 1) * MyLabelWidth - 1) / digit
                Next
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = Mylblwidth
                    Me.Item(0, i) = ""
                Next
            End If
            If MyBackTransparent = True Then
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).StyleNew.BackColor = System.Drawing.Color.Transparent
                Next
            Else
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).StyleNew.BackColor = System.Drawing.Color.White
                Next
            End If
        End Set
    End Property
    Dim s As String = "金额间隔"
    ''' <summary>
    ''' Count of character cells. Only the non-amount layout reads it, but setting it rebuilds
    ''' whichever layout is active.
    ''' </summary>
    Public Shadows Property digit() As Short
        Get
            Return d
        End Get
        Set(ByVal Value As Short)
            d = Value
            If Spacestyle = "金额间隔" Then
                Me.Cols.Count = (lowdigit - highdigit) * 2
                For i As Short = 0 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = (Me.Width - (lowdigit - highdigit) * MyLabelWidth - 1) / (lowdigit - highdigit)
                    Me.Cols.Item(i + 1).Width = Mylblwidth
                Next

                If MyDisplayLabel = True Then
                    For i As Short = 0 To lowdigit - highdigit - 1
                        Me.Item(0, i * 2 + 1) = "十亿千百十万千百十元角分".Substring(highdigit + i, 1)
                    Next
                Else
                    For i As Short = 0 To lowdigit - highdigit - 1
                        Me.Item(0, i * 2 + 1) = ""
                    Next
                End If
            Else
                Me.Cols.Count = 2 * digit - 1

                For i As Short = 0 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = (Me.Width - (digit - 1) * MyLabelWidth - 1) / digit
                Next
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = Mylblwidth
                    Me.Item(0, i) = ""
                Next
            End If
            If MyBackTransparent = True Then
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).StyleNew.BackColor = System.Drawing.Color.Transparent
                Next
            Else
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).StyleNew.BackColor = System.Drawing.Color.White
                Next
            End If
        End Set
    End Property
    Dim d As Short = 6
    ''' <summary>
    ''' One past the label index of the smallest amount place, and also the scale: amounts are
    ''' divided by 10^(10 - lowdigit). With 12 the last label is 分 and amounts are multiplied by 100
    ''' into whole units of that place. With 10 the last label is 元 and the factor is 1.
    ''' </summary>
    Public Shadows Property lowdigit() As Short
        Get
            Return ld
        End Get
        Set(ByVal Value As Short)
            ld = Value
            If Spacestyle = "金额间隔" Then
                Me.Cols.Count = (lowdigit - highdigit) * 2
                For i As Short = 0 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = (Me.Width - (lowdigit - highdigit) * MyLabelWidth - 1) / (lowdigit - highdigit)
                    Me.Cols.Item(i + 1).Width = Mylblwidth
                Next

                If MyDisplayLabel = True Then
                    For i As Short = 0 To lowdigit - highdigit - 1
                        Me.Item(0, i * 2 + 1) = "十亿千百十万千百十元角分".Substring(highdigit + i, 1)
                    Next
                Else
                    For i As Short = 0 To lowdigit - highdigit - 1
                        Me.Item(0, i * 2 + 1) = ""
                    Next
                End If
            Else
                Me.Cols.Count = 2 * digit - 1

                For i As Short = 0 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = (Me.Width - (digit - 1) * MyLabelWidth - 1) / digit
                Next
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = Mylblwidth
                    Me.Item(0, i) = ""
                Next
            End If
            If MyBackTransparent = True Then
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).StyleNew.BackColor = System.Drawing.Color.Transparent
                Next
            Else
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).StyleNew.BackColor = System.Drawing.Color.White
                Next
            End If
        End Set
    End Property
    Dim ld As Short = 12
    ''' <summary>
    ''' Label index of the largest amount place. lowdigit - highdigit is the number of digit cells,
    ''' which limits how large an amount Value accepts.
    ''' </summary>
    Public Shadows Property highdigit() As Short
        Get
            Return hd
        End Get
        Set(ByVal Value As Short)
            hd = Value
            If Spacestyle = "金额间隔" Then
                Me.Cols.Count = (lowdigit - highdigit) * 2
                For i As Short = 0 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = (Me.Width - (lowdigit - highdigit) * MyLabelWidth - 1) / (lowdigit - highdigit)
                    Me.Cols.Item(i + 1).Width = Mylblwidth
                Next

                If MyDisplayLabel = True Then
                    For i As Short = 0 To lowdigit - highdigit - 1
                        Me.Item(0, i * 2 + 1) = "十亿千百十万千百十元角分".Substring(highdigit + i, 1)
                    Next
                Else
                    For i As Short = 0 To lowdigit - highdigit - 1
                        Me.Item(0, i * 2 + 1) = ""
                    Next
                End If
            Else
                Me.Cols.Count = 2 * digit - 1

                For i As Short = 0 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = (Me.Width - (digit - 1) * MyLabelWidth - 1) / digit
                Next
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = Mylblwidth
                    Me.Item(0, i) = ""
                Next
            End If
            If MyBackTransparent = True Then
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).StyleNew.BackColor = System.Drawing.Color.Transparent
                Next
            Else
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).StyleNew.BackColor = System.Drawing.Color.White
                Next
            End If
        End Set
    End Property
    Dim hd As Integer = 5
    ''' <summary>
    ''' Stores the raw string and redraws the character cells and Text. MyReadOnly does not block
    ''' this setter, and LostFocus writes the edited cells back through it.
    ''' </summary>
    Public Shadows Property Value() As String
        Get
            Return v
        End Get
        Set(ByVal Value As String)
            ' Range check for the amount layout: the amount, scaled to the smallest place, must
            ' fit in the digit cells. With the defaults, 1234.56 becomes 123456, 6 characters for
            ' 7 cells, and is accepted. 100000 becomes 10000000, 8 characters, and throws before v
            ' changes. An empty string skips the check and CDbl because AndAlso short-circuits; a
            ' non-numeric string makes CDbl throw.
            If Spacestyle = "金额间隔" And Value <> "" AndAlso Math.Round(CDbl(Value) / 10 ^ (10 - lowdigit), MidpointRounding.AwayFromZero).ToString("0").Length > Me.Cols.Count / 2 Then Throw New ArgumentOutOfRangeException("Value")
            v = Value
            If Spacestyle = "金额间隔" Then
                If Not Value = "" Then
                    ' The amount is rounded away from zero to the smallest place, then
                    ' space-padded on the left to the cell count; 123456 in 7 cells gives "
                    ' 123456".
                    Dim strCap As String = Math.Round(CDbl(Value) / 10 ^ (10 - lowdigit), MidpointRounding.AwayFromZero).ToString("0").PadLeft(Me.Cols.Count / 2, " ")
                    ' Inside this block the local s hides the Spacestyle backing field. It starts
                    ' as the prefix, so the leading padded cells show MyprefixLabel, and it
                    ' becomes 零 at the first real digit.
                    Dim s As String = MyprefixLabel
                    Me.Text = ""
                    For i As Short = 0 To Me.Cols.Count - 1 Step 2
                        If Not strCap.Substring(i / 2, 1) = " " Then
                            s = "零"
                            ' The digit character, converted implicitly to an integer, indexes the
                            ' capital-numeral string. " 123456" draws ×壹贰叁肆伍陆, and Text is built
                            ' from the same cells.
                            Me.Item(0, i) = "零壹贰叁肆伍陆柒捌玖".Substring(strCap.Substring(i / 2, 1), 1)
                        Else
                            Me.Item(0, i) = s
                        End If
                        Me.Text += Me.Item(0, i)
                    Next
                Else
                    ' An empty amount blanks only the digit cells and leaves the unit labels in
                    ' place.
                    For i As Short = 0 To Me.Cols.Count - 1 Step 2
                        Me.Item(0, i) = ""
                    Next
                End If
            Else
                Me.Text = ""
                If Not Value = "" Then
                    ' Padded to (Cols.Count + 1) / 2, which equals digit. Characters beyond digit
                    ' stay in v but are not drawn.
                    Dim strvalue As String = Value.PadRight((Me.Cols.Count + 1) / 2, " ")
                    For i As Short = 0 To Me.Cols.Count - 1 Step 2
                        Me.Text += strvalue.Substring(i / 2, 1)
                        Me.Item(0, i) = strvalue.Substring(i / 2, 1)
                    Next
                End If
            End If
        End Set
    End Property
    Dim v As String

    ''' <summary>
    ''' Gates only the focus and key handlers below. Value can still be set in code.
    ''' </summary>
    Public Property MyReadOnly() As Boolean
        Get
            Return r
        End Get
        Set(ByVal Value As Boolean)
            r = Value
        End Set
    End Property
    Dim r As Boolean = False
#End Region

    ''' <summary>
    ''' On entry the capital numerals become editable plain digits, and the cursor starts blinking.
    ''' Label cells are not touched.
    ''' </summary>
    Private Sub Myspace_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Try
            If MyReadOnly = False Then
                If Spacestyle = "金额间隔" Then
                    ' With the defaults, 1234.56 fills the seven digit cells with 0,1,2,3,4,5,6.
                    If Not Value = "" Then
                        ' Padding positions become zero cells. They are read back in LostFocus.
                        Dim strCap As String = Math.Round(CDbl(Value) / 10 ^ (10 - lowdigit), MidpointRounding.AwayFromZero).ToString("0").PadLeft(Me.Cols.Count / 2, "0"c)
                        For i As Short = 0 To Me.Cols.Count - 1 Step 2
                            Me.Item(0, i) = strCap.Substring(i / 2, 1)
                        Next
                    Else
                        ' An empty amount becomes all zeros, so LostFocus still has a numeric
                        ' string to parse.
                        For i As Short = 0 To Me.Cols.Count - 1 Step 2
                            Me.Item(0, i) = "0"
                        Next
                    End If
                Else
                    If Not Value = "" Then
                        Dim strvalue As String = v.PadRight(Me.Cols.Count / 2, " ")
                        For i As Short = 0 To Me.Cols.Count - 1 Step 2
                            Me.Item(0, i) = strvalue.Substring(i / 2, 1)
                        Next
                    End If
                End If
                ' Starts the blinking cursor in Timer1_Tick; LostFocus stops it.
                Timer1.Enabled = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Myspace_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If MyReadOnly = False Then
                If Spacestyle = "金额间隔" Then
                    ' Col / 2 = Col \ 2 compares real and integer division, which is true only for
                    ' even columns, the digit cells. Delete resets the digit to 0 instead of
                    ' blanking it, so the concatenation in LostFocus still parses.
                    If e.KeyCode = Keys.Delete And Me.Col / 2 = Me.Col \ 2 Then
                        Me.Item(0, Me.Col) = "0"
                    End If
                Else
                    ' In the character layout Delete blanks the current cell; LostFocus later
                    ' turns blank cells into spaces.
                    If e.KeyCode = Keys.Delete Then
                        Me.Item(0, Me.Col) = ""
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Myspace_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            If MyReadOnly = False Then
                If Spacestyle = "金额间隔" Then
                    ' Accepts only 0 to 9, and only on a digit cell. The cursor then moves two
                    ' columns to skip the label and stops at the last digit cell, column
                    ' Cols.Count - 2 (12 of 14 with the defaults).
                    If e.KeyChar >= "0" And e.KeyChar <= "9" And Me.Col / 2 = Me.Col \ 2 Then
                        Me.Item(0, Me.Col) = e.KeyChar
                        If Me.Col < Me.Cols.Count - 2 Then
                            Me.Col += 2
                        End If
                    End If
                Else
                    ' Accepts any character on a character cell. The last character cell is
                    ' Cols.Count - 1 (10 of 11 with the defaults), so the cursor stays there.
                    If Me.Col / 2 = Me.Col \ 2 Then
                        Me.Item(0, Me.Col) = e.KeyChar
                        If Me.Col < Me.Cols.Count - 1 Then
                            Me.Col += 2
                        End If
                    End If
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the edited cells back into Value, which redraws them in display form, and stops the
    ''' blink.
    ''' </summary>
    Private Sub Myspace_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Try
            If MyReadOnly = False Then
                If Spacestyle = "金额间隔" Then
                    Dim cap As String = ""
                    For i As Short = 0 To Me.Cols.Count - 1 Step 2
                        ' Joins the digit cells into one numeric string, for example "0123456".
                        cap = cap + Me.Item(0, i)
                    Next
                    ' A zero total, such as all cells 0, clears Value instead of storing 0.
                    If CDbl(cap) > 0 Then
                        ' Scales back to the amount: 123456 × 10^(10 - 12) = 1234.56. It is
                        ' formatted with two decimals and passed through Value, which range-checks
                        ' it and redraws the capitals.
                        Me.Value = Format(CDbl(cap) * 10 ^ (10 - lowdigit), "#############.00")
                    Else
                        Me.Value = ""
                    End If
                Else
                    Me.Text = ""
                    For i As Short = 0 To Me.Cols.Count - 1 Step 2
                        ' Blank cells become spaces so each character keeps its position. Value
                        ' then stores this text, trailing spaces included.
                        If Not Me.Item(0, i) = "" Then
                            Me.Text += Me.Item(0, i)
                        Else
                            Me.Text += " "
                        End If
                    Next
                    Me.Value = Me.Text
                End If
                ' Stops the blink; the focus rectangle keeps whatever state the last tick left.
                Timer1.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes every column width from the new control Width, relabels the columns and reapplies
    ''' the backgrounds.
    ''' </summary>
    Private Sub Myspace_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            If Spacestyle = "金额间隔" Then
                Me.Cols.Count = (lowdigit - highdigit) * 2
                For i As Short = 0 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = (Me.Width - (lowdigit - highdigit) * MyLabelWidth - 1) / (lowdigit - highdigit)
                    Me.Cols.Item(i + 1).Width = Mylblwidth
                Next

                If MyDisplayLabel = True Then
                    For i As Short = 0 To lowdigit - highdigit - 1
                        Me.Item(0, i * 2 + 1) = "十亿千百十万千百十元角分".Substring(highdigit + i, 1)
                    Next
                Else
                    For i As Short = 0 To lowdigit - highdigit - 1
                        Me.Item(0, i * 2 + 1) = ""
                    Next
                End If
            Else
                Me.Cols.Count = 2 * digit - 1

                For i As Short = 0 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = (Me.Width - (digit - 1) * MyLabelWidth - 1) / digit
                Next
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).Width = Mylblwidth
                    Me.Item(0, i) = ""
                Next
            End If
            If MyBackTransparent = True Then
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).StyleNew.BackColor = System.Drawing.Color.Transparent
                Next
            Else
                For i As Short = 1 To Me.Cols.Count - 1 Step 2
                    Me.Cols.Item(i).StyleNew.BackColor = System.Drawing.Color.White
                Next
            End If
            ' Stretches the single row to the control's height less one pixel.
            Me.Rows.Item(0).Height = Me.Size.Height - 1
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' On a digit cell each tick switches FocusRect between Solid and None, so the cell outline
    ''' blinks. On a label or gap column the rectangle stays hidden.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            If Me.ColSel / 2 = Me.ColSel \ 2 Then
                If Me.FocusRect = FocusRectEnum.Solid Then
                    Me.FocusRect = FocusRectEnum.None
                Else
                    Me.FocusRect = FocusRectEnum.Solid
                End If
            Else
                Me.FocusRect = FocusRectEnum.None
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
