Partial Public Class Daddy
	Inherits System.Windows.Forms.Form

#Region " Menu Declarations "
#End Region

End Class
