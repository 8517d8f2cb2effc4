Imports Microsoft.VisualBasic
Imports System.Math
Imports System.Data.SqlClient
Imports System.Windows.Forms.SendKeys
Imports Microsoft.Win32
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Partial Public Class frmnote
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
#End Region

End Class
