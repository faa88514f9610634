Public Class frmKlokke
End Class
