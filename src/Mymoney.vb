' A currency-entry grid that shows an amount one digit per column: header row 0 carries the
' place-unit captions and row 1 holds the digits, with the last two columns for the fractional
' part. The value property holds the amount as a decimal string. Setting it builds a fixed-width
' text with the money sign in front of the digits, and TextChanged spreads that text one character
' per cell. While focused, typed digits are edited directly in the cells, and LostFocus joins the
' cells back into value. A nonzero quota replaces all of this with a lone read-only money sign in
' column quota-1.
Imports C1.Win.C1FlexGrid

Public Class Mymoney
    ''' <summary>
    ''' Column (1-based) where only the money sign is shown; zero means normal editing.
    ''' </summary>
    Private q As Short = 0
    ''' <summary>
    ''' Column count, clamped to at most 12 by the digit setter.
    ''' </summary>
    Private d As Short = 11
    Private fixsize As Short = 15
    Private fixtext As Boolean = True
    Private m As String = "￥"
    ''' <summary>
    ''' Amount as entered or rebuilt on LostFocus, always with two decimals, e.g. "123.45".
    ''' </summary>
    Private v As String = "0.00"
    Public Property quota() As String
        Get
            Return q
        End Get
        Set(ByVal value As String)
            q = value
            ' Row 1 is cleared here because TextChanged ignores text while quota is nonzero, so
            ' the sign cell set below is the only content shown.
            Rows(1).Clear(ClearFlags.Content)
            If q <> 0 Then
                Me.value = "0.00"
                Me.Item(1, q - 1) = Me.moneysign
                ' Keeps text the same width as the grid: q-1 spaces, the sign, then digit-q
                ' spaces.
                Me.text = Space(q - 1) + moneysign + Space(digit - q)
                Me.myReadOnly = True
            Else
                Me.value = "0.00"
                Me.myReadOnly = False
            End If
        End Set
    End Property
    Public Property fixrowtext() As Boolean
        Get
            Return fixtext
        End Get
        Set(ByVal value As Boolean)
            fixtext = value
            Dim i As Short
            If value Then
                ' Twelve unit characters; taking them from index 12-digit keeps the rightmost
                ' column as the smallest unit whatever the column count.
                Dim a = "十亿千百十万千百十元角分"
                For i = 0 To digit - 1
                    Me.Cols(i).Caption = a.Substring(i + (12 - digit), 1)
                Next
            Else
                For i = 0 To digit - 1
                    Me.Cols(i).Caption = ""
                Next
            End If
        End Set
    End Property
    Public Property moneysign() As String
        Get
            Return m
        End Get
        Set(ByVal value As String)
            m = value
        End Set
    End Property
    Public Property fixrowsize() As String
        Get
            Return fixsize
        End Get
        Set(ByVal value As String)
            fixsize = value
            Rows(0).Height = fixsize
            ' Row 1 fills all the height below the header.
            Rows(1).Height = Me.Size.Height - fixsize - 1
        End Set
    End Property
    Public Property value() As String
        Get
            Return v
        End Get
        Set(ByVal value As String)
            v = value
            If quota = 0 Then
                If value <> "0.00" And value <> "" Then
                    ' The dot is counted in Len(value) but not in the digit string, so
                    ' Space(digit-Len(value)) leaves exactly one slot for the sign. With digit 11
                    ' and "123.45" this gives five spaces, the sign and "12345", which is 11
                    ' characters.
                    If Len(Replace(Me.value, ".", "")) < digit Then
                        Me.text = Space(digit - Len(Me.value)) + moneysign + Replace(Me.value, ".", "")
                    Else
                        ' When the digits alone fill every column, the sign is dropped.
                        Me.text = Replace(Me.value, ".", "")
                    End If
                Else
                    Me.text = Space(digit)
                End If
            End If
        End Set
    End Property
    Public Property digit() As Short
        Get
            Return d
        End Get
        Set(ByVal value As Short)
            d = value
            ' Resets value when its digits would not fit the new column count; this check runs
            ' before the clamp to 12.
            If Len(Me.value) - 1 > d Then Me.value = "0.00"
            If d > 12 Then d = 12
            Me.Cols.Count = digit
            ' Columns share the width equally, e.g. width 221 with 11 digits gives 20 each.
            Me.Cols.MaxSize = (Me.Size.Width - 1) / digit
            Me.Cols.MinSize = (Me.Size.Width - 1) / digit
            Me.Rows(1).Height = Me.Size.Height - fixsize - 1
            ' Re-assigning value rebuilds text at the new width.
            Me.value = Me.value
            Dim a As String = "十亿千百十万千百十元角分"
            Dim i As Short
            For i = 0 To d - 1
                Me.Cols(i).Caption = a.Substring(i + (12 - d), 1)
                Me.Cols(i).StyleNew.Border.Color = SystemColors.ControlDarkDark
                Me.Cols(i).StyleNew.Border.Style = BorderStyleEnum.Dotted
            Next
            ' Counting from the right, column d-3 is the first integer column and gets a red edge.
            ' Every third column further left gets a lime edge as a group separator.
            If d >= 3 Then
                Me.Cols(d - 3).StyleNew.Border.Color = System.Drawing.Color.Red
                Me.Cols(d - 3).StyleNew.Border.Style = BorderStyleEnum.Flat
            End If
            If d >= 6 Then
                Me.Cols(d - 6).StyleNew.Border.Color = System.Drawing.Color.Lime
                Me.Cols(d - 6).StyleNew.Border.Style = BorderStyleEnum.Flat
            End If
            If d >= 9 Then
                Me.Cols(d - 9).StyleNew.Border.Color = System.Drawing.Color.Lime
                Me.Cols(d - 9).StyleNew.Border.Style = BorderStyleEnum.Flat
            End If
            If d = 12 Then
                Me.Cols(d - 12).StyleNew.Border.Color = System.Drawing.Color.Lime
                Me.Cols(d - 12).StyleNew.Border.Style = BorderStyleEnum.Flat
            End If
        End Set
    End Property
    Private r As Boolean
    Public Property myReadOnly() As Boolean
        Get
            Return r
        End Get
        Set(ByVal value As Boolean)
            r = value
            If r = True Then
                ' The focus cell is white when locked and tinted when editable.
                Me.Styles.Focus.BackColor = Color.White
            Else
                Me.Styles.Focus.BackColor = SystemColors.InactiveCaptionText
            End If
        End Set
    End Property
    Private Sub Mymoney_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Try
            If quota = 0 And myReadOnly = False Then
                If value <> "" And value <> "0.00" Then
                    ' The sign is blanked while editing so the cells hold only digits and spaces
                    ' for LostFocus to join.
                    Me.text = Me.text.Replace(moneysign, " ")
                Else
                    Me.text = Space(digit - 2) + "00"
                End If
                ' Editing starts at the first integer column, left of the two fraction columns.
                Me.Col = digit - 3
                Timer1.Enabled = True
            Else
                Timer1.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Backspace and Delete share this routine, and the result depends on the cursor column. The
    ''' last column is zeroed, and the second-last takes the last column's digit. Further left,
    ''' every cell left of the cursor shifts one column right, dropping the cursor's digit and
    ''' leaving column 0 blank.
    ''' </summary>
    Private Sub dbtn()
        Try
            If myReadOnly = False Then
                Select Case Me.Col
                    Case digit - 1
                        Me.Item(1, Me.Col) = "0"
                    Case digit - 2
                        Me.Item(1, Me.Col) = Me.Item(1, Me.Col + 1)
                        Me.Item(1, Me.Col + 1) = "0"
                    Case Is < digit - 2
                        Dim i As Short
                        For i = Me.Col To 1 Step -1
                            Me.Item(1, i) = Me.Item(1, i - 1)
                            Me.Item(1, i - 1) = ""
                        Next
                End Select
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub Mymoney_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            If myReadOnly = False Then
                If e.KeyChar = "." Or e.KeyChar = "。" Then
                    ' A full-width stop is accepted like '.', and both jump to the first fraction
                    ' column.
                    Me.Col = digit - 2
                ElseIf e.KeyChar >= "0" And e.KeyChar <= "9" Then
                    Select Case Me.Col
                        Case digit - 1
                            Me.Item(1, Me.Col) = e.KeyChar
                        Case digit - 2
                            Me.Item(1, Me.Col) = e.KeyChar
                            ' After the first fraction digit the cursor moves on to the second.
                            Me.Col = digit - 1
                        Case Is < digit - 2
                            ' Integer digits enter calculator style: cells 0..Col shift one left
                            ' and the new digit lands at Col. With the cursor on the units column,
                            ' typing 1 then 2 shows "12" ending there.
                            If Me.Item(1, Me.Col + 1) <> " " Then
                                Dim i As Short
                                For i = 0 To Me.Col - 1
                                    Me.Item(1, i) = Me.Item(1, i + 1)
                                Next
                                Me.Item(1, Me.Col) = e.KeyChar
                            End If
                    End Select
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' Toggling the focus rectangle on each tick makes the cursor blink while editing.
            If Me.FocusRect = FocusRectEnum.Solid Then
                Me.FocusRect = FocusRectEnum.None
            Else
                Me.FocusRect = FocusRectEnum.Solid
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Mymoney_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Try
            Timer1.Enabled = False
            If quota = 0 And myReadOnly = False Then
                Dim sum As String = ""
                Dim i As Short
                For i = 0 To digit - 1
                    ' Blank-space cells are kept, and only empty cells are skipped; the leading
                    ' spaces do not stop the numeric conversion below.
                    If Me.Item(1, i) <> "" Then sum += Me.Item(1, i)
                Next
                ' The cells read as an integer count of the smallest unit: "12345" becomes 123.45
                ' and then "123.45". Setting value then redraws the sign.
                If sum.TrimStart <> "" Then Me.value = Format(sum / 100, "############0.00")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Mymoney_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Back
                    dbtn()
                Case Keys.Delete
                    dbtn()
            End Select
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Mymoney_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            ' Re-applies the equal column split and the row 1 height after a resize.
            Me.Cols.Count = digit
            Me.Cols.MaxSize = (Me.Size.Width - 1) / digit
            Me.Cols.MinSize = (Me.Size.Width - 1) / digit
            Me.Rows(1).Height = Me.Size.Height - fixsize - 1
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Mymoney_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles Me.AfterRowColChange
        Try
            If Me.Col + 1 < digit And Me.Rows.Frozen = 0 Then
                ' The string comparison sends empty or space neighbours below "0", so the cursor
                ' is pushed right off a blank cell that sits next to another blank.
                If Me.Item(1, Me.Col + 1) < "0" Then Me.Col = Me.Col + 1
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Mymoney_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        Try
            If quota = 0 Then
                Me.Rows(1).Clear(ClearFlags.Content)
                Dim k As Short = 0
                Dim i As Short
                For i = 0 To digit - 1
                    ' A multi-character sign fills one cell, and k shifts later reads past its
                    ' extra characters.
                    If Len(Me.moneysign) > 0 Then
                        If Me.text.Substring(i, 1) = Me.moneysign.Substring(0, 1) Then
                            Me.Item(1, i) = Me.text.Substring(i, Len(Me.moneysign))
                            k = Len(Me.moneysign) - 1
                        Else
                            Me.Item(1, i) = Me.text.Substring(i + k, 1)
                        End If
                    Else
                        ' An empty sign is replaced by a space so that every column still gets one
                        ' character.
                        moneysign = " "
                        If Me.text.Substring(i, 1) = Me.moneysign.Substring(0, 1) Then
                            Me.Item(1, i) = Me.text.Substring(i, Len(Me.moneysign))
                            k = Len(Me.moneysign) - 1
                        Else
                            Me.Item(1, i) = Me.text.Substring(i + k, 1)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
