' Declares class frmMDIchild with an empty body, importing Windows Forms and C1 input namespaces.
Imports System.Windows.Forms
Imports C1.Win.C1Input

Public Class frmMDIchild

End Class
