' Produces one round's outputs. It prints pairings, results by table and standings through other
' forms' print menus, and writes table-markup text files (a country breakdown and a player or team
' list) into the folder picked in the drive and folder lists. MakeSBFiles does all the work:
' SBround names the round, and the two check boxes choose which lists are written. While it runs,
' the form hides itself and drives M1, fStandings and the main form H1 through shared state such
' as Goodbye, SB_switch, mpswitch and the Players and Team arrays, then closes itself. Load picks
' the start folder, Activated locks the list boxes while FO(nx).kampf is 0, and Command1 opens the
' fWR round list.
Imports Microsoft.VisualBasic.Compatibility.VB6
Public Class frmSideBoard

    ''' <summary>
    ''' Round whose outputs are made. It fixes the two-digit "rNN" part of each round file name and
    ''' is compared with FO(nx).program, kampf and lastcut to decide which outputs apply.
    ''' </summary>
    Public SBround As Integer
    ''' <summary>
    ''' Set True only while the second, world-team standings list is displayed and printed in
    ''' MakeSBFiles; it is False the rest of the time.
    ''' </summary>
    Public WorldsTeam As Boolean

    ''' <summary>
    ''' One pass over all outputs for SBround. kk becomes 1 when anything is printed or written and
    ''' picks the final message. nIsPair records that names were switched to "Last, First" so they
    ''' can be switched back at the end. Non-team events run through L0, team events through L1, and
    ''' both finish at L2.
    ''' </summary>
    Public Sub MakeSBFiles()
        Dim nLast, ntot, CtryN, kk, nn2, nn22, nn3, nn33, fnr, uni As Integer, tc(,) As String, stmp As String, fDir As String
        Dim HTML1, s As String
        Dim p As MsgBoxResult
        Dim nIsPair As Integer
        Dim lb As New ListBox
        ' From here errors are passed over. The whole team path runs under this setting, while the
        ' non-team path swaps it for SB_Exit around the pod copy and restores it at L0.
        On Error Resume Next
        ' Goodbye is raised only while the info and status windows close. This form's own closing
        ' handler reads it to leave fInfo alone.
        Goodbye = True
        If fInfo IsNot Nothing Then fInfo.Close()
        If fStatus Is Nothing = False Then fStatus.Close()
        Goodbye = False
        ' Kept hidden while other forms are shown and printed through their menus; it is shown
        ' again at L2.
        Me.Visible = False
        s = "</b></td><td><b>"
        System.Windows.Forms.Application.DoEvents()

        ' Lägg alla namn för sig
        If (FO(nx).nSekvens = False And asp(nx) > 0) Then
            ' When nSekvens is off, each FullName becomes "Last, First", cut to 28 characters, so
            ' the sorted player list below orders by last name. A blank or single-space last name
            ' leaves the first name alone.
            For nn2 = 1 To asp(nx)
                If Len(Players(nn2).LastName) > 0 And Players(nn2).LastName <> " " Then
                    Players(nn2).FullName = Mid(Players(nn2).LastName + ", " + Players(nn2).FirstName, 1, 28)
                Else
                    Players(nn2).FullName = Mid(Players(nn2).FirstName, 1, 28)
                End If
            Next nn2
            ' Makes the end of the method rebuild every name as "First Last".
            nIsPair = 1
        End If

        ' Team events skip round pairings and pod files and jump to L1.
        If FO(nx).Team <> True Then

            If FO(nx).program > 0 Then
                ' This runs only when SBround is the last programmed round. The user may choose
                ' random seating (No is the default), the pairings are printed through the main
                ' form's pairings menu, and the random flag is cleared straight after so later
                ' pairings are unaffected.
                If SBround = FO(nx).program Then
                    p = MsgBox(langL(860, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                    If p = MsgBoxResult.Yes Then SeatRandomly(nx) = True
                    mpswitch = 1
                    vis_mp1()
                    System.Windows.Forms.Application.DoEvents()
                    M1.Focus()
                    H1.mnuCTFpairings.PerformClick()
                    M1.Close()
                    SeatRandomly(nx) = False
                    kk = 1
                End If
            End If

            ' Schweizerdeckel
            On Error GoTo SB_Exit
            ' Errors in the pod copy jump to SB_Exit, which resumes at L0. A missing pod file or a
            ' failed copy therefore never stops the other outputs.
            If (FO(nx).Draft = True) Then
                If (FO(nx).pods > 0) Then
                    ' The pod file is copied only once SBround has reached the round stored at
                    ' Pod(nx, 1, PodSize) and that round is above 0; for round 3 the name is ident
                    ' + "r03pod.txt". The copy overwrites an existing file and is skipped when the
                    ' chosen folder is swissdir itself.
                    If SBround >= Pod(nx, 1, PodSize) And Pod(nx, 1, PodSize) > 0 Then
                        fDir = DirListBox1.Path
                        ' The DirListBox path has a trailing separator only at a drive root such
                        ' as "A:\", so the system's separator is added before file names are appended.
                        If Microsoft.VisualBasic.Right(fDir, 1) <> IO.Path.DirectorySeparatorChar Then fDir = fDir + IO.Path.DirectorySeparatorChar
                        If fDir <> swissdir Then
                            System.IO.File.Copy(swissdir + FO(nx).ident + "r" + Format(Pod(nx, 1, PodSize), "00") + "pod.txt", fDir + FO(nx).ident + "r" + Format(Pod(nx, 1, PodSize), "00") + "pod.txt", True)
                        End If
                    End If
                End If
            End If

        Else
            ' Ingen schweiz-Deckel I laget
            GoTo L1
        End If

' Resume Next is back in force, so each print step below is tried even if an earlier one fails.
L0:
        ' Kampflaufliste
        On Error Resume Next
        ' This needs a known round count (kampf) and a round above 0. Results by table for SBround
        ' are printed first, then standings.
        If FO(nx).kampf > 0 And SBround > 0 Then
            vis_mp5()
            System.Windows.Forms.Application.DoEvents()
            M1.Focus()
            H1.mnuCTFpairings.PerformClick()
            M1.Close()
            System.Windows.Forms.Application.DoEvents()
            Amateur = False
            ' Before the final round, points are computed with mpswitch 88 and Provi off, and one
            ' standings list is printed. From the final round on, points are recomputed only when
            ' CalcSwitch asks for it, and extra lists may follow.
            If SBround < FO(nx).kampf Then
                mpswitch = 88
                Provi = False
                ComputePT()
                swGroupStand = False
                DisplayStandings()
                System.Windows.Forms.Application.DoEvents()
                fStandings.Focus()
                H1.mnuCTFstandings.PerformClick()
                ' After printing, each standings window is cut to one grid row and closed with
                ' Goodbye raised, as with the other windows this method closes.
                If fStandings Is Nothing = False Then
                    Goodbye = True
                    fStandings.AxMSFlexGrid1.Rows = 1
                    fStandings.Close()
                    Goodbye = False
                End If

            Else
                swGroupStand = False
                ' Makes sure the first list printed is the normal one; the world-team list follows
                ' with WorldsTeam set True.
                If FO(nx).tWorld = True Then WorldsTeam = False
                If CalcSwitch = True Then
                    mpswitch = 1
                    ComputePT()
                    CalcSwitch = False
                End If
                DisplayStandings()
                System.Windows.Forms.Application.DoEvents()
                fStandings.Focus()
                System.Windows.Forms.Application.DoEvents()

                H1.mnuCTFstandings.PerformClick()
                If FO(nx).tWorld = True Then
                    WorldsTeam = True
                    DisplayStandings()
                    System.Windows.Forms.Application.DoEvents()
                    fStandings.Focus()
                    H1.mnuCTFstandings.PerformClick()
                    WorldsTeam = False
                End If
                ' For ProFlag events whose kampf equals ar, a second list is printed with Amateur
                ' set True, and Amateur is cleared again afterwards.
                If FO(nx).ProFlag = True Then
                    If FO(nx).kampf = FO(nx).ar Then
                        If fStandings Is Nothing = False Then
                            Goodbye = True
                            fStandings.AxMSFlexGrid1.Rows = 1
                            fStandings.Close()
                            Goodbye = False
                        End If
                        Amateur = True
                        DisplayStandings()
                        System.Windows.Forms.Application.DoEvents()
                        fStandings.Focus()
                        H1.mnuCTFstandings.PerformClick()
                        Amateur = False
                    End If
                End If
                If fStandings Is Nothing = False Then
                    Goodbye = True
                    fStandings.AxMSFlexGrid1.Rows = 1
                    fStandings.Close()
                    Goodbye = False
                End If
            End If


            ' Country breakdown. Each tc row holds code, name and count as text. Row 1 is the
            ' "???"/"Unknown" bucket for codes of the wrong length or codes not found in Lkoder.
            If Check1.CheckState = 1 And asp(nx) > 0 Then ' Land Breakdown
                ReDim tc(251, 4)
                nn3 = 1
                Me.Cursor = Cursors.WaitCursor
                ' With lastcut set, the list is refused until SBround reaches lastcut - 1. With
                ' lastcut 10, round 8 gives the message and round 9 goes ahead.
                If FO(nx).lastcut > 0 Then
                    If SBround < FO(nx).lastcut - 1 Then
                        System.Media.SystemSounds.Beep.Play()
                        MsgBox(langL(1658, 1), MsgBoxStyle.OkOnly, langL(212, 1))
                        nn3 = 0
                    End If
                End If
                If nn3 = 1 Then
                    If Len(CountryList) < 20 Then SetCountryCodes()
                    tc(1, 1) = "???"
                    tc(1, 2) = "Unknown"
                    tc(1, 3) = "0"
                    For nn2 = 1 To asp(nx)
                        ' Only players with Status 0 and Enrolled 1 are counted; Drop is not
                        ' checked here, unlike in the player list.
                        If Players(nn2).Status = 0 And Players(nn2).Enrolled = 1 Then
                            nLast = Len(Players(nn2).CountryCode)
                            ' A code of two or three characters is looked up in Lkoder column 1,
                            ' ignoring case.
                            If nLast > 1 And nLast < 4 Then
                                stmp = Players(nn2).CountryCode
                                nn22 = 0
                                fnr = 0
                                Do
                                    nn22 += 1
                                    If nn22 > LkoderN Then Exit Do
                                    If String.Compare(Lkoder(nn22, 1), stmp, True, System.Globalization.CultureInfo.CurrentCulture) = 0 Then
                                        fnr = 1
                                        Exit Do
                                    End If
                                Loop
                                If fnr = 1 Then ' Korrekt landskod.
                                    ' tc fills from row 1 without gaps. A code matching an
                                    ' existing row (case ignored) adds one to its count. Otherwise
                                    ' the first empty row takes the code, a count of 1, and the
                                    ' name from Lkoder column 4 of the row whose code matches
                                    ' exactly. Unset rows are Nothing, which compares equal to "".
                                    For nn33 = 1 To 250
                                        If String.Compare(tc(nn33, 1), stmp, True) = 0 Then
                                            tc(nn33, 3) = (Val(tc(nn33, 3)) + 1).ToString
                                            Exit For
                                        End If
                                        If tc(nn33, 1) = "" Then
                                            tc(nn33, 1) = stmp
                                            For uni = 1 To LkoderN
                                                If stmp = Lkoder(uni, 1) Then
                                                    tc(nn33, 2) = Lkoder(uni, 4)
                                                    Exit For
                                                End If
                                            Next uni
                                            tc(nn33, 3) = "1"
                                            Exit For
                                        End If
                                    Next nn33
                                Else
                                    tc(1, 3) = (Val(tc(1, 3)) + 1).ToString
                                End If
                            Else
                                tc(1, 3) = (Val(tc(1, 3)) + 1).ToString
                            End If
                        End If
                    Next nn2

                    ' Lägg i listbox och sortera
                    With lb
                        .Items.Clear()
                        .Sorted = False
                        .BeginUpdate()
                        ntot = 0
                        nn22 = 0
                        For nn3 = 1 To 250
                            If (Len(tc(nn3, 1)) > 1) Then
                                If Val(tc(nn3, 3)) > 0 Then
                                    ' Each item is the count padded to four digits followed by the
                                    ' name, so the sorted list orders by count, then name, for
                                    ' counts up to 9999; 12 players give "0012" + name. The loop
                                    ' stops at the first row without a code and leaves out zero
                                    ' counts, such as an unused Unknown row.
                                    .Items.Add(Format(Val(tc(nn3, 3)), "0000") + tc(nn3, 2))
                                    ' The count is also stored as item data under the item's
                                    ' position and read back by position when the file is written.
                                    SetItemData(lb, nn22, Val(tc(nn3, 3)))
                                    nn22 += 1
                                    ntot += CInt(Val(tc(nn3, 3)))
                                End If
                            Else
                                Exit For
                            End If
                        Next nn3
                        .Sorted = True
                        .EndUpdate()
                    End With

                    ' The file goes into the DirListBox1 folder as ident + "r" + two-digit round +
                    ' "CtryBreak.txt", so round 5 gives "r05CtryBreak.txt". Any old file of that
                    ' name is deleted first.
                    fnr = FreeFile()
                    fDir = DirListBox1.Path
                    If Microsoft.VisualBasic.Right(fDir, 1) <> IO.Path.DirectorySeparatorChar Then fDir = fDir + IO.Path.DirectorySeparatorChar
                    stmp = fDir + FO(nx).ident + "r" + Format(SBround, "00") + "CtryBreak.txt"
                    If System.IO.File.Exists(stmp) Then System.IO.File.Delete(stmp)
                    FileOpen(fnr, stmp, OpenMode.Output)

                    ' Every output file opens with this shaded table tag of width 500; the sortrow
                    ' line that follows is its heading row.
                    Print(fnr, "<table shade=""" + Format(1, "") + """ shadecolor=""#ffffcc"" w=""" + Format(500, "") + """>" + vbCrLf)

                    If FO(nx).JSS = False Then
                        Print(fnr, "<sortrow><td><b>Country breakdown round " + CStr(SBround) + "</b></td><td><b> </b></td></sortrow>" + vbCrLf)
                    Else
                        Print(fnr, "<sortrow><td><b>JSS Age Group breakdown round " + CStr(SBround) + "</b></td><td><b> </b></td></sortrow>" + vbCrLf)
                    End If

                    With lb
                        ' Items are written from last to first, so the largest counts come first.
                        ' Mid from position 5 drops the four-digit prefix, leaving the name.
                        For nn3 = .Items.Count - 1 To 0 Step -1
                            Print(fnr, "<tr><td>" + Mid(.GetItemText(lb.Items.Item(nn3)), 5) + "</td><td>" + CStr(GetItemData(lb, nn3)) + "</td></tr>" + vbCrLf)
                        Next nn3
                        Print(fnr, "<tr><td>Total players" + "</td><td>" + CStr(ntot) + "</td></tr>" + vbCrLf)
                        FileClose(fnr)
                    End With

                    kk = 1
                    Me.Cursor = Cursors.Default
                End If
            End If

            ' Active player list, gated by lastcut the same way as the breakdown. Players with
            ' Drop 0, Status 0 and Enrolled 1 are sorted by FullName, and each player's index is
            ' kept as item data to reach the rest of the record.
            If Check2.CheckState = 1 And Aktive(nx) > 0 Then
                ' Spelarlista
                nn3 = 1
                If FO(nx).lastcut > 0 Then
                    If SBround < FO(nx).lastcut - 1 Then
                        System.Media.SystemSounds.Beep.Play()
                        MsgBox(langL(1658, 1), MsgBoxStyle.OkOnly, langL(740, 1))
                        nn3 = 0
                    End If
                End If
                If nn3 = 1 Then
                    fDir = DirListBox1.Path
                    If Microsoft.VisualBasic.Right(fDir, 1) <> IO.Path.DirectorySeparatorChar Then fDir = fDir + IO.Path.DirectorySeparatorChar
                    stmp = fDir + FO(nx).ident + "r" + Format(SBround, "00") + "playerlist.txt"
                    If System.IO.File.Exists(stmp) Then System.IO.File.Delete(stmp)
                    fnr = FreeFile()
                    FileOpen(fnr, stmp, OpenMode.Output)

                    Print(fnr, "<table shade=""" + Format(1, "") + """ shadecolor=""#ffffcc"" w=""" + Format(500, "") + """>" + vbCrLf)
                    If FO(nx).PlayerCountryCode = True Then
                        Print(fnr, "<sortrow><td><b>Active Players round " + CStr(SBround) + "</b></td><td><b>Country</b></td></sortrow>" + vbCrLf)
                    Else
                        Print(fnr, "<sortrow><td><b>Active Players round " + CStr(SBround) + "</b></td></sortrow>" + vbCrLf)
                    End If


                    ' Lägg i listbox och sortera
                    With lb
                        .Items.Clear()
                        .Sorted = False
                        .BeginUpdate()
                        nn22 = 0
                        For nn2 = 1 To asp(nx)
                            If Players(nn2).Drop = 0 And Players(nn2).Status = 0 And Players(nn2).Enrolled = 1 Then
                                .Items.Add(Players(nn2).FullName)
                                SetItemData(lb, nn22, nn2)
                                nn22 += 1
                            End If
                        Next nn2
                        .Sorted = True
                        .EndUpdate()

                        ntot = 0
                        If FO(nx).PlayerCountryCode = True Then
                            For nn3 = 0 To .Items.Count - 1
                                CtryN = GetItemData(lb, nn3)
                                ' Names pass through XMLConv and lose trailing spaces. The country
                                ' column shows Find3Letter of the player's code.
                                Print(fnr, "<tr><td>" + XMLConv(Players(CtryN).FullName).TrimEnd + "</td><td>" + Find3Letter(Players(CtryN).CountryCode) + "</td></tr>" + vbCrLf)
                                ntot += 1
                            Next nn3
                            Print(fnr, "<tr><td>Total Players" + "</td><td>" + CStr(ntot) + "</td></tr>" + vbCrLf)
                        Else
                            For nn3 = 0 To .Items.Count - 1
                                CtryN = GetItemData(lb, nn3)
                                Print(fnr, "<tr><td>" + XMLConv(Players(CtryN).FullName).TrimEnd + "</td></tr>" + vbCrLf)
                                ntot += 1
                            Next nn3
                            ' Without the country column, the total goes on its own row after an
                            ' empty one.
                            Print(fnr, "<tr><td> </td></tr>" + vbCrLf)
                            Print(fnr, "<tr><td>Total players: " + CStr(ntot) + "</td></tr>" + vbCrLf)
                        End If
                        FileClose(fnr)
                    End With
                    kk = 1
                End If
            End If
            ' Before the final round, points are computed again with mpswitch 1 while SB_switch is
            ' briefly off. This comes after the mpswitch 88 computation used for printing.
            If SBround < FO(nx).kampf Then
                SB_switch = False
                mpswitch = 1
                ComputePT()
                SB_switch = True
            End If
            ' Any pass through this block counts as output for the final message.
            kk = 1
        End If
        ' Non-team events skip the whole team section.
        GoTo L2

L1:
        ' Program pairings:
        If FO(nx).program > 0 And SBround > 0 Then
            ' Team pairings of SBround are shown, printed through the pairings menu and closed.
            vis_mp3()
            System.Windows.Forms.Application.DoEvents()
            M1.Focus()
            H1.mnuCTFpairings.PerformClick()
            M1.Close()
            kk = 1
        End If

        ' The team list file has no round number in its name, so each run replaces the previous
        ' one. Eligible teams are enrolled, not dropped and Status 0, sorted by TeamName with the
        ' team index as item data.
        If Check2.CheckState = 1 Then ' Laglista
            fnr = FreeFile()
            fDir = DirListBox1.Path
            If Microsoft.VisualBasic.Right(fDir, 1) <> IO.Path.DirectorySeparatorChar Then fDir = fDir + IO.Path.DirectorySeparatorChar
            stmp = fDir + FO(nx).ident + "playerlist.txt"
            If System.IO.File.Exists(stmp) Then System.IO.File.Delete(stmp)
            FileOpen(fnr, stmp, OpenMode.Output)
            Print(fnr, "<table shade=""" + Format(1, "") + """ shadecolor=""#ffffcc"" w=""" + Format(500, "") + """>" + vbCrLf)
            Print(fnr, "<sortrow><td><b>Team</b></td><td><b>Player</b></td><td><b>Seed</b></td></sortrow>" + vbCrLf)

            ' Lägg i listbox och sortera
            With lb
                .Items.Clear()
                .Sorted = False
                .BeginUpdate()
                nn22 = 0
                For nn2 = 1 To FO(nx).teams
                    If Team(nn2).enrolled = 1 And Team(nn2).Drop = 0 And Team(nn2).Status = 0 Then
                        .Items.Add(Team(nn2).TeamName)
                        SetItemData(lb, nn22, nn2)
                        nn22 += 1
                    End If
                Next nn2
                .Sorted = True
                .EndUpdate()

                ' Each team gives a row with its name and player A, then a row for player B, and a
                ' row for player C only when team_size is 3. Players are reached through the
                ' team's p1, p2 and p3 indexes.
                For nn3 = 0 To .Items.Count - 1
                    CtryN = GetItemData(lb, nn3)
                    HTML1 = "<tr><td>" + Team(CtryN).TeamName + "</td><td>"
                    s = Players(Team(CtryN).p1).FullName
                    s = XMLConv(s).TrimEnd
                    HTML1 += s + "</td><td>" + "A</td></tr>"
                    Print(fnr, HTML1 + vbCrLf)
                    HTML1 = "<tr><td></td><td>"
                    s = Players(Team(CtryN).p2).FullName
                    s = XMLConv(s).TrimEnd
                    HTML1 += s + "</td><td>" + "B</td></tr>"
                    Print(fnr, HTML1 + vbCrLf)
                    If FO(nx).team_size = 3 Then
                        HTML1 = "<tr><td></td><td>"
                        s = Players(Team(CtryN).p3).FullName
                        s = XMLConv(s).TrimEnd
                        HTML1 += s + "</td><td>" + "C</td></tr>"
                        Print(fnr, HTML1 + vbCrLf)
                    End If
                Next nn3
                FileClose(fnr)
            End With
            kk = 1
        End If

        ' Results and standings follow the same order as on the non-team path, but with no
        ' world-team list. Here the amateur list is printed after the main standings window is
        ' closed.
        If FO(nx).kampf > 0 Then
            vis_mp5()
            System.Windows.Forms.Application.DoEvents()
            M1.Focus()
            H1.mnuCTFpairings.PerformClick()
            M1.Close()
            Amateur = False

            If SBround < FO(nx).kampf Then
                mpswitch = 88
                Provi = False
                ComputePT()
                DisplayStandings()
                System.Windows.Forms.Application.DoEvents()
                fStandings.Focus()
                H1.mnuCTFstandings.PerformClick()
                If fStandings Is Nothing = False Then
                    Goodbye = True
                    fStandings.AxMSFlexGrid1.Rows = 1
                    fStandings.Close()
                    Goodbye = False
                End If
            Else
                If CalcSwitch = True Then
                    mpswitch = 1
                    ComputePT()
                    CalcSwitch = False
                End If
                DisplayStandings()
                System.Windows.Forms.Application.DoEvents()
                fStandings.Focus()
                H1.mnuCTFstandings.PerformClick()
                If fStandings Is Nothing = False Then
                    Goodbye = True
                    fStandings.AxMSFlexGrid1.Rows = 1
                    fStandings.Close()
                    Goodbye = False
                End If
            End If

            If FO(nx).ProFlag = True Then '  Kolla om det är en ProTour turnering och om så, gör AM-lista:
                If FO(nx).kampf = FO(nx).ar Then
                    Amateur = True
                    DisplayStandings()
                    System.Windows.Forms.Application.DoEvents()
                    fStandings.Focus()
                    H1.mnuCTFstandings.PerformClick()
                    If fStandings Is Nothing = False Then
                        Goodbye = True
                        fStandings.AxMSFlexGrid1.Rows = 1
                        fStandings.Close()
                        Goodbye = False
                    End If
                    Amateur = False
                End If
            End If
            kk = 1
        End If

L2:
        ' Kvar:
        Me.Visible = True
        SB_switch = False
        Me.Cursor = Cursors.Default

        ' When kk is 1, the done message is shown and the fWR list, if open, is made visible and
        ' closed. Otherwise a beep and a warning say nothing was made.
        If kk = 1 Then
            MsgBox(langL(1675, 1), MsgBoxStyle.Information)
            If fWR Is Nothing = False Then
                fWR.Visible = True
                fWR.Close()
            End If
        Else
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(1676, 1), MsgBoxStyle.Exclamation)
        End If

        ' Om namn sorterades pga deckel:
        If nIsPair = 1 Then
            ' Names return to "First Last", cut to 28 characters, or to the last name alone when
            ' the first name is blank or a single space.
            If asp(nx) > 0 Then
                For nn2 = 1 To asp(nx)
                    If Len(Players(nn2).FirstName) > 0 And Players(nn2).FirstName <> " " Then
                        Players(nn2).FullName = Mid(Players(nn2).FirstName + " " + Players(nn2).LastName, 1, 28)
                    Else
                        Players(nn2).FullName = Mid(Players(nn2).LastName, 1, 28)
                    End If
                Next nn2
            End If
        End If

        ' OpdatStatus runs before the form closes itself.
        OpdatStatus()

        Me.Close()
        Exit Sub


SB_Exit:
        ' Reached only from errors in the pod copy. Resume clears the error and carries on at L0.
        Resume L0

    End Sub

    Private Sub frmSideBoard_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the shared reference so code testing fSideBoard sees this form as gone.
        fSideBoard = Nothing
    End Sub

    Private Sub frmSideBoard_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' SB_switch is cleared on every close. While Goodbye is raised, fInfo is left open.
        SB_switch = False
        If Goodbye = True Then Exit Sub
        If fInfo Is Nothing = False Then fInfo.Close()
    End Sub

    Private Sub frmSideBoard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim fs As Scripting.FileSystemObject
        Me.Show()
        Check2.Checked = False
        ' The list box is hidden for non-team events with no active players. The country box
        ' appears only for non-team events with PlayerCountryCode and is relabelled for JSS age
        ' groups.
        If (FO(nx).Team <> True And Aktive(nx) = 0) Then Check2.Visible = False
        Check1.Checked = False
        If FO(nx).Team <> True Then
            If FO(nx).PlayerCountryCode = False Then
                Check1.Visible = False
            Else
                If FO(nx).JSS = True Then Check1.Text = "JSS Age Group Breakdown"
            End If
        Else
            Check1.Visible = False
        End If

        Me.Text = menusL(83)

        ' With LV above 1, captions come from langL, but Check1 keeps its JSS caption.
        If LV > 1 Then
            Command1.Text = langL(1193, 1)
            Command2.Text = langL(652, 1)
            Command3.Text = langL(1013, 1)
            Command4.Text = langL(615, 1)
            If FO(nx).JSS = False Then Check1.Text = langL(212, 1)
            Check2.Text = langL(1194, 1)
            Label1.Text = langL(1195, 1)
        End If

        ' Söksökvägen:
        fs = New Scripting.FileSystemObject
        Try
            ' Starts in A:\ when drive A is ready. Otherwise, or if the drive query throws,
            ' Command4 sets the folder to swissdir.
            If fs.GetDrive("A").IsReady = True Then
                DriveListBox1.Drive = "A"
                DirListBox1.Path = "A:\"
            Else
                Command4.PerformClick()
            End If
        Catch ex As Exception
            Command4.PerformClick()
        End Try
        fs = Nothing

    End Sub

    Private Sub frmSideBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Focus()
    End Sub

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        ' SB_switch stays raised while the round list is in use; closing this form or finishing
        ' MakeSBFiles clears it.
        SB_switch = True

        If fWR Is Nothing Then
            fWR = New frmWR
            fWR.MdiParent = H1
            fWR.Show()
        Else
            fWR.Visible = True
            fWR.Focus()
        End If
        With fWR
            .ListBox1.Items.Clear()
            ' Rounds are listed from FO(nx).program down to 1, and the first, highest round is
            ' selected. With program 0 the list is empty and the selection call fails, which
            ' Resume Next passes over.
            For nn As Integer = FO(nx).program - 1 To 0 Step -1
                .ListBox1.Items.Add(langL(41, 1) + CStr(nn + 1))
            Next nn
            .ListBox1.SetSelected(0, True)
            .Focus()
        End With
    End Sub

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        ' fInfo is created once as an MDI child of H1 and reused; its text is reset on each click.
        If fInfo Is Nothing Then
            fInfo = New frmInfo
            fInfo.MdiParent = H1
        End If
        fInfo.TextBox1.Text = langL(1674, 1)
        fInfo.Show()
        fInfo.Focus()
    End Sub

    Private Sub Command4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command4.Click
        On Error Resume Next
        ' The drive is the first character of swissdir, and the folder is swissdir itself.
        DriveListBox1.Drive = Mid(swissdir, 1, 1)
        DirListBox1.Path = swissdir
    End Sub

    Private Sub DriveListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DriveListBox1.SelectedIndexChanged
        On Error GoTo DriveErr
        ' Picking a drive moves the folder list to that drive. If that fails, the error text is
        ' shown and both lists return to swissdir.
        DirListBox1.Path = DriveListBox1.Drive
        Exit Sub
DriveErr:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        DriveListBox1.Drive = Mid(swissdir, 1, 1)
        DirListBox1.Path = swissdir
    End Sub

    Private Sub frmSideBoard_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Skipped while Goodbye is raised. On each activation, both boxes are unchecked and
        ' disabled while kampf is 0, and enabled otherwise.
        If Goodbye = True Then Exit Sub
        On Error Resume Next

        If FO(nx).kampf = 0 Then
            Check1.Checked = False
            Check1.Enabled = False
            Check2.Checked = False
            Check2.Enabled = False
        Else
            Check1.Enabled = True
            Check2.Enabled = True
        End If

    End Sub

    Private Sub frmSideBoard_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes the form, and F1 opens the info text through Command3.
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Close()
        ElseIf e.KeyCode = Keys.F1 Then
            e.Handled = True
            Command3.PerformClick()
        End If
    End Sub
    ''' <summary>The team pairings (frmM1) of round SBround.</summary>
    Private Sub vis_mp3()
        ' M1 is created on first use as an MDI child of H1 and reused afterwards; MakeSBFiles
        ' prints and closes it after each call.
        If M1 Is Nothing Then
            M1 = New frmM1
            M1.MdiParent = H1
        End If
        M1.TeamPairings(SBround)
    End Sub

    ''' <summary>The results by table (frmM1) of round SBround.</summary>
    Private Sub vis_mp5()
        ' Same lazy creation of M1 as for the team pairings.
        If M1 Is Nothing Then
            M1 = New frmM1
            M1.MdiParent = H1
        End If
        M1.ResultsByTable(SBround)
    End Sub
End Class
