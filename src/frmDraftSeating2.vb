''' <summary>
''' Draft seating of a randomly seated playoff's top 8 (frmDraftSeating reads sepo.dat). The numbers
''' in the file are seats, the players drawn to them at random; each first-round match pairs seats
''' across the table (1-5, 7-3, 4-8, 6-2). Window and reading are frmDraftSeating's.
''' </summary>
Public Class frmDraftSeating2
    Inherits frmDraftSeating

    Private Sub frmDraftSeating2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fDraftSeating2 = Nothing
    End Sub
End Class
