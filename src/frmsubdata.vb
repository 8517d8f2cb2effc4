''' <summary>
''' A one-line input box: the caller sets Text and Label1 and reads TextBox1 after OK.
''' </summary>
Public Class frmsubdata

End Class
