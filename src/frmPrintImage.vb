''' <summary>
''' Shows the picture the caller puts in BackgroundImage.
''' </summary>
Public Class frmPrintImage

End Class
