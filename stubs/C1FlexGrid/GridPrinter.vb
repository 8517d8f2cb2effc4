' Stand-in for C1.Win.C1FlexGrid.GridPrinter: a PrintDocument that prints the grid's rows page by page.
' Header and Footer are tab-separated left/centre/right parts; {0} is the page number and {1} the page count.
Imports System.Drawing.Printing

Namespace C1.Win.C1FlexGrid
    Public Class GridPrinter
        Private ReadOnly _grid As C1FlexGrid
        Private ReadOnly _doc As New PrintDocument()
        Private _pages As New List(Of Integer())
        Private _page As Integer
        Private _scale As Single = 1
        Public Property Header As String = ""
        Public Property Footer As String = ""
        Public Property HeaderFont As Font = New Font(Control.DefaultFont.FontFamily, 12, FontStyle.Bold)
        Public Property FooterFont As Font = Control.DefaultFont
        ''' <summary>
        ''' This stub stores PrintGridFlags but never reads it. BeginPrint always shrinks a grid
        ''' wider than the margin width to fit that width, and it never spreads columns over extra
        ''' pages, whereas C1FlexGrid lays out the printout according to these flags.
        ''' </summary>
        Public Property PrintGridFlags As PrintGridFlags

        Friend Sub New(ByVal grid As C1FlexGrid)
            _grid = grid
            AddHandler _doc.BeginPrint, AddressOf BeginPrint
            AddHandler _doc.PrintPage, AddressOf PrintPage
        End Sub
        Public ReadOnly Property PrintDocument As PrintDocument
            Get
                Return _doc
            End Get
        End Property

        Private Function ColWidths() As Integer()
            Dim w(_grid.Cols.Count - 1) As Integer
            For c As Integer = 0 To _grid.Cols.Count - 1
                w(c) = _grid.Cols.Extent(c)
            Next
            Return w
        End Function
        Private Function BandHeight(ByVal f As Font, ByVal text As String) As Integer
            Return If(String.IsNullOrEmpty(text), 0, CInt(f.GetHeight()) + 8)
        End Function

        ' Splits the scrollable rows into pages; the fixed rows repeat at the top of every page.
        Private Sub BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
            Dim ps As PageSettings = _doc.DefaultPageSettings, mg As Margins = ps.Margins
            Dim m As New Size(If(ps.Landscape, ps.PaperSize.Height, ps.PaperSize.Width), If(ps.Landscape, ps.PaperSize.Width, ps.PaperSize.Height))
            Dim mb As New Rectangle(mg.Left, mg.Top, m.Width - mg.Left - mg.Right, m.Height - mg.Top - mg.Bottom)
            Dim total As Integer = ColWidths().Sum()
            _scale = If(total > mb.Width AndAlso total > 0, CSng(mb.Width / total), 1.0F)
            Dim fixedH As Integer = 0
            For r As Integer = 0 To _grid.Rows.Fixed - 1
                fixedH += _grid.Rows.Extent(r)
            Next
            Dim avail As Single = (mb.Height - BandHeight(HeaderFont, Header) - BandHeight(FooterFont, Footer)) / _scale - fixedH
            _pages = New List(Of Integer())
            Dim start As Integer = _grid.Rows.Fixed, used As Integer = 0
            For r As Integer = _grid.Rows.Fixed To _grid.Rows.Count - 1
                Dim h As Integer = _grid.Rows.Extent(r)
                If used > 0 AndAlso used + h > avail Then
                    _pages.Add(New Integer() {start, r - 1})
                    start = r : used = 0
                End If
                used += h
            Next
            _pages.Add(New Integer() {start, _grid.Rows.Count - 1})
            _page = 0
        End Sub

        Private Sub DrawBand(ByVal g As Graphics, ByVal text As String, ByVal f As Font, ByVal rc As Rectangle)
            If String.IsNullOrEmpty(text) Then Return
            text = text.Replace("{0}", (_page + 1).ToString()).Replace("{1}", _pages.Count.ToString())
            Dim parts() As String = text.Split(ControlChars.Tab)
            For i As Integer = 0 To Math.Min(parts.Length, 3) - 1
                Using sf As New StringFormat()
                    sf.Alignment = CType(i, StringAlignment)
                    sf.LineAlignment = StringAlignment.Center
                    g.DrawString(parts(i), f, Brushes.Black, rc, sf)
                End Using
            Next
        End Sub

        Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
            If _pages.Count = 0 Then BeginPrint(sender, Nothing)
            Dim mb As Rectangle = e.MarginBounds
            ' Mono's printer Graphics sets text at 100/72 of its place: the page is drawn on a bitmap that is printed.
            Dim bmp As New Bitmap(mb.Right * 3, mb.Bottom * 3)
            Dim g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
            g.ScaleTransform(3, 3)
            Dim hh As Integer = BandHeight(HeaderFont, Header), fh As Integer = BandHeight(FooterFont, Footer)
            DrawBand(g, Header, HeaderFont, New Rectangle(mb.X, mb.Y, mb.Width, hh))
            DrawBand(g, Footer, FooterFont, New Rectangle(mb.X, mb.Bottom - fh, mb.Width, fh))
            Dim w() As Integer = ColWidths()
            Dim state As Drawing2D.GraphicsState = g.Save()
            g.TranslateTransform(mb.X, mb.Y + hh)
            g.ScaleTransform(_scale, _scale)
            Dim y As Integer = 0
            Dim rowsToPrint As New List(Of Integer)
            For r As Integer = 0 To _grid.Rows.Fixed - 1
                rowsToPrint.Add(r)
            Next
            Dim pg() As Integer = _pages(_page)
            For r As Integer = pg(0) To pg(1)
                rowsToPrint.Add(r)
            Next
            For Each r As Integer In rowsToPrint
                Dim h As Integer = _grid.Rows.Extent(r)
                If h = 0 Then Continue For
                Dim x As Integer = 0
                For c As Integer = 0 To _grid.Cols.Count - 1
                    If w(c) > 0 Then _grid.DrawCell(g, r, c, New Rectangle(x, y, w(c), h), True)
                    x += w(c)
                Next
                y += h
            Next
            g.Restore(state)
            g.Dispose()
            e.Graphics.DrawImage(bmp, 0, 0, mb.Right, mb.Bottom)
            bmp.Dispose()
            _page += 1
            e.HasMorePages = _page < _pages.Count
            If Not e.HasMorePages Then _page = 0
        End Sub
    End Class
End Namespace
