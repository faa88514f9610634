Public Class frmSwissSkinPrizes
End Class
