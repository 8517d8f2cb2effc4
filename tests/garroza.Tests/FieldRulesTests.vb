' The field controls' own rules: amounts in Chinese and English capitals, dates in their styles, digits per cell.
Public Class FieldRulesTests
    <Theory>
    <InlineData("0.05", "零伍分")>
    <InlineData("5.05", "伍元零伍分")>
    <InlineData("100010.00", "壹拾万零壹拾元整")>
    <InlineData("100000001.00", "壹亿零壹元整")>
    <InlineData("1234.56", "壹仟贰佰叁拾肆元伍角陆分")>
    <InlineData("9900000000.00", "玖拾玖亿元整")>
    <InlineData("1000000000.00", "壹拾亿元整")>
    <InlineData("1050000000.00", "壹拾亿伍仟万元整")>
    Public Sub AmountsInChineseCapitals(v As String, words As String)
        ' The label and the edit box must turn the same value into the same capitals.
        Dim l As New Mylabel With {.MyCustomFormat = "中文大写"}
        l.Value = v
        Assert.Equal(words, l.Text)
        Dim t As New Mytextbox With {.MyCustomFormat = "中文大写"}
        t.Value = v
        Assert.Equal(words, t.Text)
    End Sub

    <Theory>
    <InlineData("1234.50", "", "ONE THOUSAND TWO HUNDRED THIRTY FOUR AND CENTS FIFTY ONLY")>
    <InlineData("1000001000.00", "", "ONE BILLION ONE THOUSAND ONLY")>
    <InlineData("0.15", "USD", "SAY USD AND CENTS FIFTEEN ONLY")>
    Public Sub AmountsInEnglishCapitals(v As String, prefix As String, words As String)
        ' Trim is used because the English text may carry padding around the words.
        Dim l As New Mylabel With {.MyCustomFormat = "英文大写", .Prefix = prefix}
        l.Value = v
        Assert.Equal(words, l.Text.Trim())
    End Sub

    <Theory>
    <InlineData("贰零零柒年零壹月零壹日", "__年__月__日", "2009-10-11", "贰零零玖年零壹拾月壹拾壹日")>
    <InlineData("贰零零柒年零壹月零壹日", "__年__月__日", "2010-11-20", "贰零壹零年壹拾壹月零贰拾日")>
    <InlineData("二○○七年一月一日", "__年__月__日", "2000-05-31", "二○○○年五月三十一日")>
    <InlineData("07年1月1日", "__年__月__日", "2000-05-31", "00年5月31日")>
    <InlineData("2007年1月1日", "斜杠(/)", "2008-03-10", "2008/3/10")>
    Public Sub DatesInTheirStyles(style As String, label As String, d As String, shown As String)
        ' Dateformat is a sample written in the wanted style, such as capital digits with a
        ' 零-padded month, and Datelabel chooses the separators.
        Dim f As New Mydate With {.Datelabel = label, .Dateformat = style}
        ' Setting the inner editor's value is enough to make the field's text follow the style.
        f.C1DateEdit1.Value = Date.Parse(d)
        Assert.Equal(shown, f.Text)
    End Sub

    <Fact>
    Public Sub DigitsPerCell()
        ' Eleven cells hold the amount in cents, right-aligned with the sign before the first
        ' digit: 6 spaces + ￥ + 1250 = 11 characters.
        Dim m As New Mymoney With {.moneysign = "￥", .digit = 11}
        m.value = "12.50"
        Assert.Equal("      ￥1250", m.Text)
        ' Cells run from highdigit to lowdigit − 1, which makes 7 here. The five digits 12345 fill
        ' the low cells and × fills the two left over.
        Dim s As New Myspace With {.Spacestyle = "金额间隔", .highdigit = 5, .lowdigit = 12}
        s.Value = "123.45"
        Assert.Equal("××壹贰叁肆伍", s.Text)
    End Sub

    ' A prefilled amount typed over in its first cell keeps its other digits.
    <Fact>
    Public Sub AnAmountIsTypedOverInItsCells()
        ' The message log is cleared and no replies are queued, so any prompt would show up in
        ' Ui.Messages.
        Ui.Reset() : Ui.Answer()
        Dim s As New Myspace With {.Spacestyle = "金额间隔", .highdigit = 5, .lowdigit = 12}
        s.Value = "123.45"
        ' Focus is gained, the first cell is selected, 9 is typed, then focus is lost. The × in
        ' that cell becomes 9 and the other digits stay.
        BillFormTests.Fire(s, "OnGotFocus") : s.Col = 0 : BillFormTests.Fire(s, "OnKeyPress", New KeyPressEventArgs("9"c)) : BillFormTests.Fire(s, "OnLostFocus")
        Assert.Equal("90123.45", s.Value)
        Assert.Empty(Ui.Messages)
    End Sub

    <Fact>
    Public Sub AResizedFieldShowsItsValueAgain()
        Dim t As New Mytextbox With {.MyCustomFormat = "文本"}, l As New Mylabel With {.MyCustomFormat = "文本"}
        t.Value = "abc" : l.Value = "abc"
        ' Resizing after the value is set must redraw the same text.
        t.Size = New Drawing.Size(120, 30) : l.Size = New Drawing.Size(120, 30)
        Assert.Equal("abc", t.Text)
        Assert.Equal("abc", l.Text)
    End Sub

    <Theory>
    <InlineData(5, "123", "123  ")>
    <InlineData(6, "123", "123   ")>
    <InlineData(7, "1234567", "1234567")>
    Public Sub CodesOneCharacterPerCell(cells As Short, v As String, shown As String)
        ' Each cell takes one character and the empty cells are padded with spaces: 5 cells for
        ' "123" give "123" followed by two spaces.
        Dim s As New Myspace With {.digit = cells, .Spacestyle = "编码"}
        s.Value = v
        Assert.Equal(shown, s.Text)
    End Sub
End Class
