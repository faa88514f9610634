Option Strict Off
Option Explicit On

Partial Public Class frmSeatAll
    ''' <summary>Set when sending an e-mail alert fails: the rest of the batch is not sent.</summary>
    Private abort2 As Boolean

    ''' <summary>
    ''' Sends player nc his seating (nword) by e-mail, with the round in the subject as the text
    ''' messages have it. A failure of the mail system is shown and sets abort2.
    ''' </summary>
    Private Sub MakeEmail(ByVal nc As Integer, ByVal nword As String)
        frmCellPhone.SMessage(AP(nc).email, langL(2048, 1) & FO(nx).program.ToString, nword)
        abort2 = swMAPIerror
        If abort2 Then MsgBox(langL(1229, 1), MsgBoxStyle.Information)
    End Sub
End Class
