' Stand-in for Mabry.Windows.Forms.Barcode (a barcode control): paints the barcode of Data (plus an EAN/UPC add-on
' from DataExtension) and gives it as Image for printing; the bars come from ZXing.Net's BarcodeWriter.
Imports ZXing

Namespace Mabry.Windows.Forms.Barcode

    Public Class Barcode
        Inherits System.Windows.Forms.Control

        ' Numbered 1 to 29 in the order of the template designer's list.
        Public Enum BarcodeSymbologies
            Code39 = 1
            Code39Extended
            Code39Trioptic
            Code93
            Code93Extended
            Code2of5
            Interleaved2of5
            MSICode
            MSIPlessey
            Codabar
            Code128
            Code128A
            Code128B
            Code128C
            Code11
            UPCA
            UPCE
            EAN13
            EAN8
            EAN99
            JAN8
            JAN13
            Telepen
            PostNet
            RM4SCC
            PZN
            ISBN
            UCCEAN128
            DUN14
        End Enum

        Public Enum TextAlignment
            BottomCenter = 1
            BottomLeft
            BottomRight
            TopCenter
            TopLeft
            TopRight
        End Enum

        Private _data As String = ""
        Private _ext As String = ""
        Private _display As Boolean = True
        Private _align As TextAlignment = TextAlignment.BottomCenter
        Private _sym As BarcodeSymbologies = BarcodeSymbologies.Code128
        Private _image As Bitmap

        Public Sub New()
            MyBase.New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            BackColor = Color.White
        End Sub

        Public Property Data() As String
            Get
                Return _data
            End Get
            Set(ByVal value As String)
                _data = If(value, "")
                Changed()
            End Set
        End Property

        Public Property DataExtension() As String
            Get
                Return _ext
            End Get
            Set(ByVal value As String)
                _ext = If(value, "")
                Changed()
            End Set
        End Property

        Public Property DisplayData() As Boolean
            Get
                Return _display
            End Get
            Set(ByVal value As Boolean)
                _display = value
                Changed()
            End Set
        End Property

        Public Property DisplayAlignment() As TextAlignment
            Get
                Return _align
            End Get
            Set(ByVal value As TextAlignment)
                _align = value
                Changed()
            End Set
        End Property

        Public Property Symbology() As BarcodeSymbologies
            Get
                Return _sym
            End Get
            Set(ByVal value As BarcodeSymbologies)
                _sym = value
                Changed()
            End Set
        End Property

        ' The barcode drawn at three times the control's size, for printing.
        Public ReadOnly Property Image() As System.Drawing.Image
            Get
                If _image Is Nothing Then _image = Render(Math.Max(1, Width) * 3, Math.Max(1, Height) * 3, 3)
                Return _image
            End Get
        End Property

        Private Sub Changed()
            If _image IsNot Nothing Then _image.Dispose()
            _image = Nothing
            Invalidate()
        End Sub

        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            Changed()
            MyBase.OnSizeChanged(e)
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            Changed()
            MyBase.OnFontChanged(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Draw(e.Graphics, Width, Height, 1)
        End Sub

        Private Function Render(ByVal w As Integer, ByVal h As Integer, ByVal scale As Single) As Bitmap
            Dim bmp As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                Draw(g, w, h, scale)
            End Using
            Return bmp
        End Function

        Private Function ZxFormat() As BarcodeFormat
            Select Case _sym
                Case BarcodeSymbologies.Code39, BarcodeSymbologies.Code39Extended, BarcodeSymbologies.Code39Trioptic, BarcodeSymbologies.PZN
                    Return BarcodeFormat.CODE_39
                Case BarcodeSymbologies.Code93, BarcodeSymbologies.Code93Extended
                    Return BarcodeFormat.CODE_93
                Case BarcodeSymbologies.Interleaved2of5, BarcodeSymbologies.DUN14
                    Return BarcodeFormat.ITF
                Case BarcodeSymbologies.MSICode, BarcodeSymbologies.MSIPlessey
                    Return BarcodeFormat.MSI
                Case BarcodeSymbologies.Codabar
                    Return BarcodeFormat.CODABAR
                Case BarcodeSymbologies.UPCA
                    Return BarcodeFormat.UPC_A
                Case BarcodeSymbologies.UPCE
                    Return BarcodeFormat.UPC_E
                Case BarcodeSymbologies.EAN13, BarcodeSymbologies.EAN99, BarcodeSymbologies.JAN13, BarcodeSymbologies.ISBN
                    Return BarcodeFormat.EAN_13
                Case BarcodeSymbologies.EAN8, BarcodeSymbologies.JAN8
                    Return BarcodeFormat.EAN_8
                ' Telepen, PostNet, RM4SCC, Code11, Code2of5 and the UCC/EAN-128 entries all get
                ' plain Code 128 bars in this stub, including the height-modulated postal codes
                ' PostNet and RM4SCC, so a printed field of those types will not scan as the
                ' symbology its template names.
                Case Else
                    ' Code 128 family, and the symbologies ZXing does not write.
                    Return BarcodeFormat.CODE_128
            End Select
        End Function

        ' Modules of the barcode (True = bar); data ZXing refuses in the symbology is drawn as Code 128.
        Private Function Modules() As List(Of Boolean)
            Dim bars As New List(Of Boolean)
            If _data = "" Then Return bars
            Dim fmt As BarcodeFormat = ZxFormat()
            Dim m As ZXing.Common.BitMatrix = Nothing
            For Each f As BarcodeFormat In New BarcodeFormat() {fmt, BarcodeFormat.CODE_128}
                Try
                    Dim wr As New BarcodeWriter()
                    wr.Format = f
                    wr.Options = New ZXing.Common.EncodingOptions With {.Margin = 0, .PureBarcode = True, .Height = 1, .Width = 1}
                    m = wr.Encode(_data)
                    fmt = f
                    Exit For
                Catch ex As Exception
                End Try
            Next
            If m Is Nothing Then Return bars
            For x As Integer = 0 To m.Width - 1
                bars.Add(m(x, 0))
            Next
            Dim ext As String = _ext.TrimStart("-"c, " "c)
            If (fmt = BarcodeFormat.UPC_A OrElse fmt = BarcodeFormat.EAN_13 OrElse fmt = BarcodeFormat.UPC_E OrElse fmt = BarcodeFormat.EAN_8) _
                AndAlso (ext Like "##" OrElse ext Like "#####") Then
                For i As Integer = 1 To 9
                    bars.Add(False)
                Next
                bars.AddRange(AddOn(ext))
            End If
            Return bars
        End Function

        ' EAN-2 / EAN-5 supplement.
        Private Shared Function AddOn(ByVal s As String) As List(Of Boolean)
            Dim lcode() As String = {"0001101", "0011001", "0010011", "0111101", "0100011", "0110001", "0101111", "0111011", "0110111", "0001011"}
            Dim gcode() As String = {"0100111", "0110011", "0011011", "0100001", "0011101", "0111001", "0000101", "0010001", "0001001", "0010111"}
            Dim par As String
            If s.Length = 2 Then
                par = {"LL", "LG", "GL", "GG"}(CInt(s) Mod 4)
            Else
                Dim d(4) As Integer
                For i As Integer = 0 To 4
                    d(i) = AscW(s(i)) - 48
                Next
                Dim sum As Integer = (3 * (d(0) + d(2) + d(4)) + 9 * (d(1) + d(3))) Mod 10
                par = {"GGLLL", "GLGLL", "GLLGL", "GLLLG", "LGGLL", "LLGGL", "LLLGG", "LGLGL", "LGLLG", "LLGLG"}(sum)
            End If
            Dim p As String = "1011"
            For i As Integer = 0 To s.Length - 1
                If i > 0 Then p &= "01"
                Dim v As Integer = AscW(s(i)) - 48
                p &= If(par(i) = "L"c, lcode(v), gcode(v))
            Next
            Dim r As New List(Of Boolean)
            For Each c As Char In p
                r.Add(c = "1"c)
            Next
            Return r
        End Function

        Private Sub Draw(ByVal g As Graphics, ByVal w As Integer, ByVal h As Integer, ByVal scale As Single)
            Dim text As String = _data & If(_ext = "", "", " " & _ext.TrimStart("-"c))
            Dim barTop As Single = 0, barH As Single = h
            Dim textH As Single = 0
            Using f As New Font(Font.FontFamily, Font.Size * scale, Font.Style, Font.Unit)
                If _display AndAlso text <> "" Then textH = g.MeasureString(text, f).Height
                Dim top As Boolean = (_align = TextAlignment.TopCenter OrElse _align = TextAlignment.TopLeft OrElse _align = TextAlignment.TopRight)
                If textH > 0 Then
                    barH = Math.Max(1, h - textH)
                    If top Then barTop = textH
                    Dim sf As New StringFormat()
                    Select Case _align
                        Case TextAlignment.BottomLeft, TextAlignment.TopLeft
                            sf.Alignment = StringAlignment.Near
                        Case TextAlignment.BottomRight, TextAlignment.TopRight
                            sf.Alignment = StringAlignment.Far
                        Case Else
                            sf.Alignment = StringAlignment.Center
                    End Select
                    g.DrawString(text, f, Brushes.Black, New RectangleF(0, If(top, 0, h - textH), w, textH), sf)
                End If
            End Using
            Dim bars As List(Of Boolean) = Modules()
            If bars.Count = 0 Then Return
            Dim mw As Single = CSng(w) / bars.Count
            If mw >= 1 Then mw = CSng(Math.Floor(mw))
            Dim x0 As Single = (w - mw * bars.Count) / 2
            For i As Integer = 0 To bars.Count - 1
                If bars(i) Then g.FillRectangle(Brushes.Black, x0 + i * mw, barTop, mw, barH)
            Next
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _image IsNot Nothing Then
                _image.Dispose()
                _image = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
