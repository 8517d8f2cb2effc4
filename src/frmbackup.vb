''' <summary>
''' Backup choice: RadioButton1 = the ledger only, RadioButton2 = the ledger and the background pictures.
''' </summary>
Public Class frmbackup

End Class
