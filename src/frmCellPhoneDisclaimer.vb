Public Class frmCellPhoneDisclaimer
End Class
