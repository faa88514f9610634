' Menu handlers on the main form check the state of event FO(nx) and then either write a
' tab-separated report file or open a child window under H1. Each window handler builds its form
' once, keeps it in a field and shows the same instance on later clicks. The check request handler
' recomputes standings with ComputePT first, and may call AddStartPoints and FinalStandings. It
' then writes either a ranked list read from SMA or, for SwissSkin events, a prize list sorted by
' amount. The bracket handler loads selimasp(nx) from the first value in fileselim(nx) before
' opening its window, and several handlers save data or close another window first.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports VB = Microsoft.VisualBasic


Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

    Private Sub mnuCheckRequest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCheckRequest.Click
        Dim CalcOK As Boolean
        Dim i As Integer
        Dim j As Long
        Dim i1 As Integer
        Dim s As String
        Dim ip As Integer


        ' Errors are ignored during the checks and the recompute; the handler switches to L1 only
        ' once the save dialog is reached.
        On Error Resume Next

        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If Not FO(nx).Selim Then
            ' The report runs only when the event is not Selim and the MELVATIA utilities option is
            ' on.
            If UserConfig.DCIutilities Then GoTo L0
        End If
        Exit Sub

L0:

        ' The report needs FO(nx).kampf to equal FO(nx).ar; otherwise message 48 is shown and
        ' nothing is written.
        If FO(nx).kampf <> FO(nx).ar Then
            MsgBox(langL(48, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' A team event with no teams exits without any message.
        If FO(nx).Team Then
            If FO(nx).teams < 1 Then
                Exit Sub
            End If
        End If

        Me.Cursor = Cursors.WaitCursor


        ' These flags are set before ComputePT runs, and the file rows are read from SMA only
        ' after this recompute.
        mpswitch = 1

        Provi = False
        SelRange = False
        ComputePT()
        CalcSwitch = False


        ' Start points are added only when Prolong, tWorld and Team all hold.
        If FO(nx).Prolong Then
            If FO(nx).tWorld Then
                If FO(nx).Team Then
                    AddStartPoints()
                End If
            End If
        End If
        If FO(nx).POar > 0 Then
            FinalStandings()
        End If
        Dim ch_file As String
        ' Default file name, e.g. event_sanct 1234 gives swissdir & "ChkReq-1234.txt"; the user
        ' may change it in the dialog.
        ch_file = swissdir & "ChkReq-" & FO(nx).event_sanct & ".txt"

        Me.Cursor = Cursors.Default

        On Error GoTo L1

        With SaveFileDialog1
            .OverwritePrompt = True
            .CheckPathExists = True
            .ShowHelp = False
            .FileName = ch_file
            ' Cancelling leaves no file written; the cursor was already reset above.
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            ch_file = .FileName
        End With

        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' SwissSkin events skip the points list and write the prize list at L3, still under On
        ' Error GoTo L1.
        If FO(nx).SwissSkin Then
            GoTo L3
        End If

        If File.Exists(ch_file) Then File.Delete(ch_file)

        i1 = FreeFile()
        FileOpen(i1, ch_file, OpenMode.Output)

        ' From here errors are swallowed, and the one check of Err.Number after FileClose reports
        ' any of them.
        On Error Resume Next   'Neu 22.7.05

        ' The Amateur column is added only when FO(nx).ProFlag is set; rows then carry "*" or
        ' nothing in it.
        s = "Rank" & vbTab & "Player" & vbTab & "MELVATIA #" & vbTab & "Points"

        If FO(nx).ProFlag Then
            If Not FO(nx).Team Then
                s = s & vbTab & "Amateur"
            Else
                s = s & vbTab & "Amateur Team"
            End If
        End If

        PrintLine(i1, s)
        CalcOK = False

        ' j is the printed rank and i walks the SMA rows. Rows with no index in column 3, or with
        ' Status 99 or above, use up no rank: if row 2 is withdrawn, row 3 prints as rank 2.
        j = 1
        If Not FO(nx).Team Then
            For i = 1 To asp(nx)
                If SMA(nx, i, 3) > 0 Then
                    ip = SMA(nx, i, 3)
                    If Players(ip).Status < 99 Then
                        s = j & vbTab & Players(ip).FullName & vbTab & Players(ip).Sanct
                        ' Only ranks beyond selimasp(nx) get the value from SMA column 1. With
                        ' selimasp(nx) = 8, ranks 1 to 8 show a blank and rank 9 onward show
                        ' points.
                        If j > selimasp(nx) Then
                            s = s & vbTab & SMA(nx, i, 1)
                        Else
                            s = s & vbTab & " "
                        End If
                        If FO(nx).ProFlag Then
                            If Players(ip).ProFlag = 0 Then s = s & vbTab & "*"
                        End If
                        PrintLine(i1, s)
                        j = j + 1
                    End If
                End If
            Next
        Else
            ' Each team member gets a line carrying the team's rank j, and j rises once per team.
            ' A team ranked 3 with two members prints two lines that both begin with 3.
            For i = 1 To asp(nx)
                If SMA(nx, i, 3) > 0 Then
                    ip = SMA(nx, i, 3)
                    If Team(ip).Status < 99 Then
                        If Team(ip).p1 > 0 Then
                            s = j & vbTab & Players(Team(ip).p1).FullName & vbTab & Players(Team(ip).p1).Sanct
                            If j > selimasp(nx) Then
                                s = s & vbTab & SMA(nx, i, 1)
                            Else
                                s = s & vbTab & " "
                            End If
                            ' In a team event each member of a team whose ProFlag is 0 is marked
                            ' with "*".
                            If FO(nx).ProFlag AndAlso Team(ip).ProFlag = 0 Then s = s & vbTab & "*"
                            PrintLine(i1, s)
                        End If
                        If Team(ip).p2 > 0 Then
                            s = j & vbTab & Players(Team(ip).p2).FullName & vbTab & Players(Team(ip).p2).Sanct
                            If j > selimasp(nx) Then
                                s = s & vbTab & SMA(nx, i, 1)
                            Else
                                s = s & vbTab & " "
                            End If
                            If FO(nx).ProFlag AndAlso Team(ip).ProFlag = 0 Then s = s & vbTab & "*"
                            PrintLine(i1, s)
                        End If
                        ' A third member is printed only when team_size is 3 and p3 is set.
                        If FO(nx).team_size = 3 Then
                            If Team(ip).p3 > 0 Then
                                s = j & vbTab & Players(Team(ip).p3).FullName & vbTab & Players(Team(ip).p3).Sanct
                                If j > selimasp(nx) Then
                                    s = s & vbTab & SMA(nx, i, 1)
                                Else
                                    s = s & vbTab & " "
                                End If
                                If FO(nx).ProFlag AndAlso Team(ip).ProFlag = 0 Then s = s & vbTab & "*"
                                PrintLine(i1, s)
                            End If
                        End If
                        j = j + 1
                    End If
                End If
            Next
        End If

        FileClose(i1)
        ' Err.Number here catches any error swallowed since On Error Resume Next, including failed
        ' writes.
        If Err.Number <> 0 Then
            Me.Cursor = Cursors.Default
            MsgBox(Err.Description, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Unless CalcOK is set and the event is not Prolong, standings are recomputed once more
        ' with mpswitch 1 before the success message.
        If CalcOK And FO(nx).Prolong = False Then GoTo L2
        mpswitch = 1
        ComputePT()
        GoTo L2


L3: 'swissskinupdate
        SwissSkinUpdate()

        ' create country codes table
        If Len(CountryList) < 20 Then SetCountryCodes()

        ' A hidden ListBox serves as the sorter. Each key is the prize padded to seven digits so
        ' that text order equals numeric order: 500 becomes "0000500" and sorts before 12000 as
        ' "0012000". ItemData holds the player index.
        lbox = New System.Windows.Forms.ListBox
        With lbox
            .Items.Clear()
            .Sorted = False
            .BeginUpdate()
            j = 0
            For i = 1 To asp(nx)
                ' Only players who are enrolled, have Status below 99 and have a positive prize
                ' are listed.
                If Players(i).Enrolled = 1 Then
                    If Players(i).Status < 99 Then
                        If Players(i).Prizes > 0 Then
                            .Items.Add(Format(Players(i).Prizes, "0000000"))
                            ' Sorting stays off while adding, so j is the index of the item just
                            ' added; sorting is switched on only after the loop.
                            VB6.SetItemData(lbox, j, i)
                            j = j + 1
                        End If
                    End If
                End If
            Next
            .Sorted = True
            .EndUpdate()

            i1 = FreeFile()
            FileOpen(i1, ch_file, OpenMode.Output)

            On Error Resume Next   'Neu 22.7.05

            j = 1
            s = "Rank" & vbTab & "Player" & vbTab & "MELVATIA #" & vbTab & "Country" & vbTab & "US$"
            PrintLine(i1, s)
            Dim jp As Integer
            Dim p As Long
            ' The list is walked from the last item down, so the largest prize is printed as rank
            ' 1, and p sums every printed prize.
            For i = (.Items.Count - 1) To 0 Step -1
                jp = VB6.GetItemData(lbox, i)
                If jp > 0 Then
                    s = j & vbTab & Players(jp).FirstName & " " & Players(jp).LastName & vbTab & Players(jp).Sanct & vbTab _
                        & FindCountry(Players(jp).CountryCode) & vbTab & Players(jp).Prizes
                    PrintLine(i1, s)
                    j = j + 1
                    p = p + Players(jp).Prizes
                End If
            Next
            ' The total row uses three tabs after its label, so the sum falls in the fifth, US$
            ' column of the header.
            PrintLine(i1) : PrintLine(i1, " " & vbTab & "Total Amount" & vbTab & vbTab & vbTab & p)
        End With
        FileClose(i1)
        If Err.Number <> 0 Then
            Me.Cursor = Cursors.Default
            MsgBox(Err.Description, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
' Both report paths meet here to show the success message with the chosen path.
L2:

        Me.Cursor = Cursors.Default
        MsgBox(langL(110, 1) & ch_file, MsgBoxStyle.Information)
        Exit Sub

' Reached by errors raised while On Error GoTo L1 is active: the save dialog and, on the SwissSkin
' path, everything before the second On Error Resume Next.
L1:
        Me.Cursor = Cursors.Default
        ' The save dialog opens again; Cancel leaves quietly, and any other choice shows the error
        ' text.
        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        Exit Sub

    End Sub

    ''' <summary>
    ''' The guards run in order and each one exits with its own message. Two cases only inform and
    ''' continue: kampf equal to program, and a confirmed Yes when res equals program.
    ''' </summary>
    Private Sub mnuOrdTeamPairing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrdTeamPairing.Click
        Dim s As String
        Dim resp As MsgBoxResult

        If Not FO(nx).Team Then Exit Sub
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        ElseIf asp(nx) = 0 Then
            MsgBox(langL(31, 1), MsgBoxStyle.Information)
            Exit Sub
        ElseIf FO(nx).kampf > 0 AndAlso FO(nx).kampf = FO(nx).ar Then
            MsgBox(langL(4, 1), MsgBoxStyle.Information)
            Exit Sub
        ElseIf FO(nx).teams < 1 Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(647, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        ElseIf FO(nx).Selim AndAlso FO(nx).program = FO(nx).kampf Then     'prolong Selim
            MsgBox(langL(1719, 1), MsgBoxStyle.Information)
            Exit Sub
        ElseIf FO(nx).kampf = FO(nx).program Then
            MsgBox(langL(68, 1), MsgBoxStyle.Information)
        ElseIf FO(nx).program > FO(nx).kampf Then
            If FO(nx).res = FO(nx).program Then
                s = langL(118, 1) & vbCrLf & langL(119, 1).TrimStart
                s = s & vbCrLf & langL(751, 1)
                resp = MsgBox(s, MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
                If resp <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
                MsgBox(langL(1669, 1), MsgBoxStyle.Information)
            End If
        End If

        ' Matches, opponents, players and teams are saved before the pairing window is shown.
        SaveMatches()
        SaveOpponents()
        SavePlayers()
        SaveTeams()

        ' The form is created once with H1 as MDI parent, and later clicks show the same instance.
        If fOrdPairT Is Nothing Then
            fOrdPairT = New frmOrdPairingT
            fOrdPairT.MdiParent = H1
        End If
        fOrdPairT.Show()

    End Sub

    Private Sub mnuBrackets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBrackets.Click
        Dim i As Integer
        Dim s As String
        Dim resp As MsgBoxResult


        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' With no fileselim(nx) file, a Selim event starts playoff pairing through its menu item.
        ' Otherwise a non-manual event shows an info box and opens frmPlayoff only when kampf
        ' equals ar; the handler then exits either way.
        If File.Exists(fileselim(nx)) = False Then
            If FO(nx).Selim Then
                mnuPlayoffPairing.PerformClick()
            ElseIf FO(nx).Manual = False Then
                System.Media.SystemSounds.Beep.Play()
                s = langL(93, 1)
                If FO(nx).kampf <> FO(nx).ar Then
                    s = s & vbCrLf & langL(94, 1)
                End If
                resp = MsgBox(s, MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, langL(95, 1))
                If FO(nx).kampf = FO(nx).ar Then        'nur wenn alle Nextmatches und Selims fertig gespielt wurden
                    If fPlayoff Is Nothing Then
                        fPlayoff = New frmPlayoff
                        fPlayoff.MdiParent = H1
                    End If
                    fPlayoff.Show()
                End If
            End If
            Exit Sub
        End If


        On Error GoTo L1

        i = FreeFile()
        ' Only the first value in the file is read, and it becomes selimasp(nx).
        FileOpen(i, fileselim(nx), OpenMode.Input)
        Input(i, selimasp(nx))
        FileClose(i)

        On Error Resume Next
        ' The bracket window opens when kampf is at least ar or the event is Selim; otherwise
        ' message 48 is shown.
        If FO(nx).kampf >= FO(nx).ar Or FO(nx).Selim Then GoTo L0 'Kampf>Ar oder Selim
        MsgBox(langL(48, 1), MsgBoxStyle.Information)
        Exit Sub
L0:
        ' The MELVATIA matches window is closed before the bracket window opens.
        If Not fDCImatches Is Nothing Then fDCImatches.Close()
        If fPlayoff1 Is Nothing Then
            fPlayoff1 = New frmPlayoff1
            fPlayoff1.MdiParent = H1
        End If
        fPlayoff1.Show()

        Exit Sub
L1:
        ' i is still 0 if FreeFile was not reached, so the close is attempted only after a file
        ' number was taken.
        If i > 0 Then FileClose(i)
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)

    End Sub

    ''' <summary>
    ''' The ratings window opens only if there is an event with players and kampf above 0.
    ''' </summary>
    Private Sub mnuRatings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRatings.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
        ElseIf asp(nx) = 0 Then
            MsgBox(langL(31, 1), MsgBoxStyle.Exclamation)
        ElseIf FO(nx).kampf = 0 Then
            MsgBox(langL(22, 1), MsgBoxStyle.Information)
        Else
            If fRating Is Nothing Then
                fRating = New frmRating
                fRating.MdiParent = H1
            End If
            fRating.Show()
        End If
    End Sub

    Private Sub mnuCertificate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCertificate.Click
        On Error Resume Next
        SelRange = False
        If Not fStanRange Is Nothing Then
            ' goodbye is raised only while the range window closes and is lowered right after.
            goodbye = True
            fStanRange.Close()
            goodbye = False
        End If


        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        ElseIf FO(nx).kampf = 0 Then
            MsgBox(langL(22, 1), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Team events exit here without a message.
        If FO(nx).Team Then Exit Sub
        If PrinterSettings.InstalledPrinters.Count = 0 Then
            ' With no printer installed the user may still go on; the default button is No.
            Dim k As MsgBoxResult = MsgBox(langL(1459, 1), MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo)
            If k <> MsgBoxResult.Yes Then Exit Sub
        End If

        If fCertificate Is Nothing Then
            fCertificate = New frmCertificate
            fCertificate.MdiParent = H1
        End If
        fCertificate.Show()
    End Sub

    Private Sub mnuTsummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTsummary.Click
        On Error Resume Next
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        ElseIf FO(nx).Team Then
            If FO(nx).teams < 1 Then
                MsgBox(langL(1034, 1), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        ElseIf FO(nx).kampf < FO(nx).ar Then
            On Error Resume Next
            If FO(nx).kampf = 0 Then
                MsgBox(langL(861, 1), MsgBoxStyle.Information)
                Exit Sub
            ElseIf FO(nx).Manual = False Then
                MsgBox(langL(48, 1), MsgBoxStyle.Information, langL(49, 1))
            End If
        End If


        ' DoubleSwiss, Selim and DoubleElim events skip the minimum-size check. Other events need
        ' 4 active players, or 4 teams computed as CInt(Aktive(nx) / team_size). CInt rounds to
        ' even: 7 active players in teams of 2 gives 3.5, which rounds to 4 and passes.
        If FO(nx).DoubleSwiss Or FO(nx).Selim Or FO(nx).DoubleElim Then
        ElseIf Not FO(nx).Team Then
            If Aktive(nx) < 4 Then
                MsgBox(langL(50, 1), MsgBoxStyle.Information)
                Exit Sub
            End If
        ElseIf FO(nx).team_size > 0 Then
            If CInt(Aktive(nx) / FO(nx).team_size) < 4 Then
                MsgBox(langL(50, 1), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        ' A range window left open by SelRange is closed, with goodbye raised during the close,
        ' before the summary opens.
        If SelRange Then
            SelRange = False
            If Not fStanRange Is Nothing Then
                goodbye = True
                fStanRange.Close()
                goodbye = False
            End If
        End If

        If fTsummary Is Nothing Then
            fTsummary = New frmTsummary
            fTsummary.MdiParent = H1
        End If

        fTsummary.Show()
    End Sub

End Class
