''' <summary>
''' Draft seating of a playoff's top 8, from the seeding file (sepo.dat) the playoff forms write: a
''' header line, then one line per bracket slot with its number, entry index and name. Seat n at the
''' draft table goes to the line numbered n, seats 1-4 along one side and 5-8 back along the other.
''' Seeded by standings, the number is the seed, so seats follow the standings.
''' </summary>
Public Class frmDraftSeating

    ''' <summary>Sets the form's title to the header of sepo.dat and the seat labels to the names.</summary>
    Private Sub frmDraftSeating_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim q, n As Integer
        Dim seat, id, name As String
        Dim seats() As Label = {Label1, Label2, Label3, Label4, Label5, Label6, Label7, Label8, Label9}
        Me.Text = Replace(langL(1902, 1), "&", "") & " - " & FO(nx).event_name
        q = FreeFile()
        FileOpen(q, swissdir & FO(nx).ident & "sepo.dat", OpenMode.Input)
        seats(0).Text = LineInput(q)
        Do Until EOF(q)
            Input(q, seat)
            n = CInt(Val(seat))
            Input(q, id)
            Input(q, name)
            If n >= 1 AndAlso n <= 8 Then seats(n).Text = n & ". " & name
        Loop
        FileClose(q)
    End Sub

    Private Sub frmDraftSeating_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Me Is fDraftSeating Then fDraftSeating = Nothing
    End Sub
End Class
