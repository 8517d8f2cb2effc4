Imports C1.Win.C1FlexGrid
Imports C1.C1Excel

Partial Public Class frmnotesetup
    Inherits System.Windows.Forms.Form
End Class
