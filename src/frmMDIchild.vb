Imports System.Windows.Forms
Imports C1.Win.C1Input

''' <summary>
''' All behaviour comes from the designer part: borderless, form previews keys (not double-buffered: Mono then paints no background image).
''' </summary>
Public Class frmMDIchild

End Class
