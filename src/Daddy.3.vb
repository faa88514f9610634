Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

End Class
