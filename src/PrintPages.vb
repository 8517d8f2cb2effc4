Imports System.Drawing.Printing

''' <summary>
''' Mono's printer Graphics takes text coordinates as points, so text lands at 100/72 of its place. A page is
''' therefore drawn in hundredths of an inch on a bitmap of 312.5 dots an inch, and the bitmap is printed.
''' </summary>
Module PrintPages
    Sub DrawOnBitmap(ByVal pe As PrintPageEventArgs, ByVal draw As Action(Of PrintPageEventArgs))
        Using page As New Bitmap(CInt(pe.PageBounds.Width * 3.125), CInt(pe.PageBounds.Height * 3.125))
            Dim e As New PrintPageEventArgs(Graphics.FromImage(page), pe.MarginBounds, pe.PageBounds, pe.PageSettings)
            e.Graphics.ScaleTransform(3.125F, 3.125F)
            draw(e)
            e.Graphics.Dispose()
            pe.Graphics.DrawImage(page, 0, 0, pe.PageBounds.Width, pe.PageBounds.Height)
            pe.HasMorePages = e.HasMorePages
        End Using
    End Sub
End Module
