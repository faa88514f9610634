Option Strict Off
Option Explicit On
''' <summary>
''' The round picker behind the View and Print items of pairings, results, draft seating and
''' standings by a previous round. The caller fills ListBox1 with the rounds, newest first, and then
''' sets mpswitch; OK (Enter, or a double click) takes the chosen round. sindx is the chosen index,
''' the number of rounds back from the newest one listed: the current round for pairings, the last
''' complete round for results and standings. While the sideboard form chooses its round
''' (SB_switch), OK makes the sideboard files of that round instead.
''' </summary>
Public Class frmWR
    Public sindx As Integer

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim r As Integer
        sindx = Math.Max(ListBox1.SelectedIndex, 0)
        If SB_switch AndAlso fSideBoard IsNot Nothing Then
            ' MakeSBFiles closes this form when it has made the files.
            fSideBoard.SBround = FO(nx).program - sindx
            fSideBoard.MakeSBFiles()
            Exit Sub
        End If
        If mpswitch = 5 OrElse mpswitch = 6 Then
            r = FO(nx).kampf - sindx
            If FO(nx).POar > 0 Then r = FO(nx).ar + FO(nx).POKampf - sindx
        Else
            r = FO(nx).program - sindx
            If FO(nx).POar > 0 Then r = FO(nx).ar + FO(nx).POProgram - sindx
        End If
        Select Case mpswitch
            Case 1, 3, 5, 7
                If M1 Is Nothing Then
                    M1 = New frmM1
                    M1.MdiParent = H1
                End If
                If mpswitch = 1 Then M1.PairingsByTable(r)
                If mpswitch = 3 Then M1.TeamPairings(r)
                If mpswitch = 5 Then M1.ResultsByTable(r)
                If mpswitch = 7 Then M1.DraftSeatingByTable(r)
            Case 2, 4, 6, 8, 9
                If M2 Is Nothing Then
                    M2 = New frmM2
                    M2.MdiParent = H1
                End If
                If mpswitch = 8 Then
                    M2.DraftSeatingByPlayer(r)
                ElseIf mpswitch = 6 Then
                    M2.ResultsByPlayer(r)
                Else
                    M2.PairingsByPlayer(r, mpswitch = 9, mpswitch = 4)
                End If
            Case 11, 12
                ' PrintJob reads sindx and closes this form.
                PrintJob("M1Doc")
                Exit Sub
            Case 10, 21, 22
                PrintJob("M2Doc")
                Exit Sub
            Case 31
                PrintJob("M3Doc")
                Exit Sub
            Case 41
                PrintJob("M4Doc")
                Exit Sub
            Case 77
                ' Standings after the chosen round: ComputePT counts the rounds up to kampf -
                ' sindx, and the totals are made anew at the next standings.
                mpswitch = 88
                Provi = False
                ComputePT()
                DisplayStandings()
                CalcSwitch = True
            Case 78
                mpswitch = 88
                Provi = False
                ComputePT()
                CalcSwitch = True
                PrintJob("PrintStandings")
                Exit Sub
        End Select
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Button1.PerformClick()
    End Sub

    Private Sub frmWR_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fWR = Nothing
    End Sub
End Class
