Imports TALNOZO.MELVATIARecalculate.Calcs
Imports TALNOZO.WFDB.DataAccessLayer
Imports TALNOZO.Classes.DBTools
Imports TALNOZO.Classes.DCIRClasses
Imports System.Net.Mail
Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

End Class
