' Shows a look-up window for one entrant of the current event. The left list holds enrolled
' players, or enrolled teams when FO(nx).Team is nonzero, and choosing one fills the right list
' with a detail sheet. On load, each row's item data is set to that entrant's index in Players or
' Team, and lookup reads that index back. lookup then builds every detail line from the shared
' arrays Players, Team, Oppon, Toppon, Matches, TMatches and SMA for event nx. Typing in the text
' box selects the first name that begins with the typed text, which raises SelectedIndexChanged
' and so runs lookup; clicks and Enter on the list run it as well. Closing the window clears the
' shared F12 reference in Module1.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Public Class frmF12

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Rebuilds ListBox2 from scratch for the entrant chosen in ListBox1. The lines come in this
    ''' order: name and number, status, optional extras, bye counts, table and rank, then one line
    ''' per played round.
    ''' </summary>
    Private Sub lookup()
        ' With this in place, a runtime error, such as an index outside an array's bounds, skips
        ' that statement and the routine carries on instead of raising.
        On Error Resume Next
        Dim dummy As String
        Dim ByeNumber As Integer
        Dim av As Integer
        Dim x As Integer
        Dim i, m As Integer
        Dim mnam As String
        Dim curplayer As Integer
        ' The item data is the entrant's index in Players or Team, stored when the form loaded,
        ' not the row's position in the sorted list.
        curplayer = VB6.GetItemData(ListBox1, ListBox1.SelectedIndex)
        ' These range checks stop the sheet from reading past the filled part of Players or Team.
        ' A player index must not exceed asp(nx), and a team index must not exceed FO(nx).teams.
        If curplayer < 0 Then Exit Sub
        If FO(nx).Team = 0 Then
            If curplayer > asp(nx) Then Exit Sub
        Else
            If curplayer > FO(nx).teams Then Exit Sub
        End If
        ' ByeNb is copied once, and every round's opponent is compared against this copy to spot
        ' bye rounds.
        ByeNumber = ByeNb
        ' When LV is 4, bye rows are labelled "(Freilos)"; for any other value they are labelled
        ' "(Bye)".
        If LV = 4 Then
            dummy = "(Freilos)"
        Else
            dummy = "(Bye)"         'Bye
        End If
        With ListBox2
            .Items.Clear()
            If FO(nx).Team = 0 Then
                If Not LV = 4 Then
                    ' The label and value are separated by tabs so that the values line up in the
                    ' list. The LV = 4 branch uses a single space instead.
                    .Items.Add((langL(34, 1) & vbTab & vbTab + Players(curplayer).FullName))
                Else
                    .Items.Add((langL(34, 1) & " " + Players(curplayer).FullName))
                End If
                ' The country line is added only when the event's PlayerCountryCode setting is on,
                ' and FindCountry turns the stored code into display text.
                If FO(nx).PlayerCountryCode Then .Items.Add((langL(614, 1) & vbTab & vbTab + ModFunctions.FindCountry(Players(curplayer).CountryCode)))
                .Items.Add((langL(337, 1) & vbTab & CStr(curplayer)))
            Else
                ' A team index must be no larger than UBound(Team) - 1. If it is larger, the
                ' routine leaves with only the cleared list showing.
                If UBound(Team) - 1 >= curplayer Then
                    If Not LV = 4 Then
                        .Items.Add((langL(780, 1) & vbTab & vbTab + Team(curplayer).TeamName))
                    Else
                        .Items.Add((langL(780, 1) & " " + Team(curplayer).TeamName))
                    End If
                    .Items.Add((langL(777, 1) & vbTab & CStr(curplayer)))
                Else
                    Exit Sub
                End If
            End If
            'drop status, pro flag
            mnam = langL(699, 1) & vbTab & vbTab
            If FO(nx).Team = 0 Then
                m = Players(curplayer).Status
            Else
                m = Team(curplayer).Status
            End If
            ' A status code not listed here adds nothing, so the line shows only the label.
            Select Case m
                Case 0 : mnam += langL(338, 1)   'active
                Case 1 : mnam += langL(339, 1)   'dropped
                Case 99 : mnam += langL(38, 1)  'Untertaucher
                Case 101 : mnam += "DQ"  'Disqualifiziert
                Case 77 : mnam += langL(37, 1)
                Case 78 : mnam += langL(959, 1) 'Drop f.v.
            End Select
            ' The second part of the status line depends on the player's ProFlag: a zero value
            ' adds langL(782), any other value adds langL(1664). This player flag is read even for
            ' team events.
            If FO(nx).ProFlag = True Then
                If Players(curplayer).ProFlag = 0 Then
                    mnam += ", " + langL(782, 1)
                Else
                    mnam += ", " + langL(1664, 1) 'Pro
                End If
            End If
            .Items.Add(mnam)
            'sanctions
            If FO(nx).Team = 0 Then
                If FO(nx).sanct = True Then
                    If Len(Players(curplayer).Sanct) > 0 Then
                        ' The stored Sanct text is passed through PINmask together with the player
                        ' index, and leading spaces are trimmed before it is shown.
                        .Items.Add(langL(44, 1) & vbTab & vbTab & PINmask(Players(curplayer).Sanct, curplayer).TrimStart())
                    End If
                End If
            End If
            'what's next? AgeGroup or Clan
            If FO(nx).AgeGroup Then
                .Items.Add((langL(1565, 1) & vbTab & VB6.Format(Players(curplayer).AgeGroup)))
            ElseIf FO(nx).Clan Then
                .Items.Add(("Clan Code" & vbTab & VB6.Format(Players(curplayer).Clan)))
            End If

            If FO(nx).Team = 0 Then
                'pods
                If Players(curplayer).Drop = 0 Then
                    If FO(nx).Draft = True Then
                        .Items.Add((langL(340, 1) & vbTab + CStr(Players(curplayer).Pod)))
                        If FO(nx).podseat > 0 Then
                            .Items.Add((langL(1646, 1) & vbTab + CStr(Players(curplayer).DraftSeat)))
                        End If
                    End If
                End If
                'Bye
                If MBCS = False Then
                    .Items.Add((langL(342, 1) & vbTab & CStr(Players(curplayer).Byes)))
                Else
                    .Items.Add((langL(342, 1) & vbTab & vbTab & CStr(Players(curplayer).Byes)))
                End If
            End If
            ' m counts the rounds whose opponent is the bye marker. Only rounds 1 to
            ' FO(nx).program are checked.
            m = 0
            If FO(nx).program > 0 Then
                If FO(nx).Team = 0 Then
                    For i = 1 To FO(nx).program
                        If Oppon(nx, curplayer, i).opponent = ByeNumber Then m += 1
                    Next i
                    If MBCS = False Then
                        ' Shows the bye rounds beyond the player's stored Byes, and never goes
                        ' below zero. Example: 3 bye rounds and Byes = 1 gives 2; 1 bye round and
                        ' Byes = 2 gives 0.
                        If m - Players(curplayer).Byes > 0 Then
                            .Items.Add((langL(344, 1) & vbTab + (m - Players(curplayer).Byes).ToString))
                        Else
                            .Items.Add((langL(344, 1) & vbTab & "0"))
                        End If
                    Else
                        If m - Players(curplayer).Byes > 0 Then
                            .Items.Add((langL(344, 1) & vbTab & vbTab + (m - Players(curplayer).Byes).ToString))
                        Else
                            .Items.Add((langL(344, 1) & vbTab & vbTab & "0"))
                        End If
                    End If
                Else
                    ' For teams the whole count of bye rounds is shown, with no stored value
                    ' subtracted.
                    For i = 1 To FO(nx).program
                        If Toppon(nx, curplayer, i).opponent = ByeNumber Then m += 1
                    Next i
                    If MBCS = False Then
                        .Items.Add((langL(344, 1) & vbTab + m.ToString))
                    Else
                        .Items.Add((langL(344, 1) & vbTab & vbTab + m.ToString))
                    End If
                End If
            End If
            'sma
            m = 0
            x = 0
            If FO(nx).Team = 0 Then
                ' Looks for the player's pairing in the latest round FO(nx).program. The search
                ' runs over the asp(nx) \ 2 pairs, for example pairs 1 to 10 for 21 players.
                If (FO(nx).program > 0) AndAlso (Players(curplayer).Drop = 0) AndAlso (FO(nx).kampf <> FO(nx).ar) Then
                    For i = 1 To asp(nx) \ 2
                        If (curplayer = Matches(nx, i, FO(nx).program).a) OrElse (curplayer = Matches(nx, i, FO(nx).program).b) Then
                            m = i
                            Exit For
                        End If
                    Next i
                    ' After Exit For, i still equals m, the pair index. The shown number adds the
                    ' sTable offset for that round. Example: pair 5 with sTable = 10 shows 15.
                    If m > 0 Then .Items.Add((langL(343, 1) & vbTab + (i + sTable(nx, FO(nx).program)).ToString))
                End If
                If (FO(nx).Team = 0) AndAlso (FO(nx).Selim = False) Then
                    If (FO(nx).kampf > 0) AndAlso (Players(curplayer).Drop = 0) Then
                        m = 0
                        ' Stops at the player's own SMA slot. x counts the filled slots up to and
                        ' including that slot, which gives the player's position among filled
                        ' entries. Example: slots 1 to 5 with slot 2 empty and the player in slot
                        ' 4 gives x = 3.
                        For i = 1 To asp(nx)
                            If SMA(nx, i, 3) = curplayer Then m = i
                            If SMA(nx, i, 3) > 0 Then x += 1
                            If m > 0 Then Exit For
                        Next i
                        If m > 0 Then
                            .Items.Add((langL(345, 1) & vbTab + x.ToString))
                            ' i is still the slot where the loop stopped, so column 1 of that same
                            ' SMA row is shown.
                            .Items.Add((langL(346, 1) & vbTab + CInt(SMA(nx, i, 1)).ToString))
                        End If
                    End If
                End If
            Else
                If (FO(nx).kampf > 0) AndAlso (Team(curplayer).Drop = 0) Then
                    For i = 1 To FO(nx).teams
                        ' This is the same position count as for players, but a filled slot is
                        ' counted only when its team's Drop is 0.
                        If SMA(nx, i, 3) = curplayer Then m = i
                        If SMA(nx, i, 3) > 0 Then
                            If Team(CInt(SMA(nx, i, 3))).Drop = 0 Then x += 1
                        End If
                        If m > 0 Then Exit For
                    Next i
                    If m > 0 Then
                        .Items.Add((langL(345, 1) & vbTab + x.ToString))
                        .Items.Add((langL(346, 1) & vbTab + CInt(SMA(nx, i, 1)).ToString))
                    End If
                End If
            End If
            'add-on for pairing
            If FO(nx).kampf > 0 Then
                m = 0 : .Items.Add(" ")
                ' A column header is shown only when pc is on. Its wording depends on whether RT
                ' is 1.
                If FO(nx).pc Then
                    If FO(nx).RT = 1 Then
                        If FO(nx).Selim = False Then .Items.Add((Space(3) & langL(98, 1) & " " & langL(422, 1)))
                    Else
                        .Items.Add(("     VP  " & langL(422, 1)))
                    End If
                    If FO(nx).Selim = False Then .Items.Add(" ")
                End If
                If FO(nx).Team = 0 Then
                    ' Each round gets at most one line. Rounds with an opponent of 0 or less
                    ' (other than the bye marker) are left out.
                    For i = 1 To FO(nx).program
                        If Oppon(nx, curplayer, i).opponent = ByeNumber Then
                            ' The round number is padded to width 2 and then padded with spaces to
                            ' line up with score rows. Example: round 3 with pc off, Selim off and
                            ' pover 3 gives " 3 3-0 (Bye)".
                            mnam = String.Format("{0,2}", i.ToString)
                            If FO(nx).pc Then
                                If FO(nx).RT = 1 Then mnam += Space(6) Else mnam += Space(7)
                                If FO(nx).Selim = False Then
                                    mnam += FO(nx).pover & "-0 " & dummy
                                Else
                                    mnam += (langL(419, 1) & " " & dummy)
                                End If
                            Else
                                If FO(nx).Selim = False Then
                                    mnam += " " & FO(nx).pover & "-0 " & dummy
                                Else
                                    mnam += "     " & dummy
                                End If
                            End If
                            .Items.Add(mnam) : m = m + 1
                        Else
                            If Oppon(nx, curplayer, i).opponent > 0 Then
                                mnam = String.Format("{0, 2}", i.ToString) & " "
                                ' x is reused here as a pairing index; the position count it held
                                ' earlier has already been written out.
                                av = 0
                                ' Game details are looked up only when pc or Selim is on.
                                ' Otherwise the line goes straight from the round number to points
                                ' and opponent.
                                If FO(nx).pc OrElse FO(nx).Selim Then
                                    For x = 1 To asp(nx) \ 2
                                        If (Matches(nx, x, i).a = curplayer) OrElse (Matches(nx, x, i).b = curplayer) Then
                                            av = x
                                        End If
                                        If av > 0 Then Exit For
                                    Next x
                                    If av > 0 Then
                                        ' The order of the fields depends on the player's side. As
                                        ' side a, da dd db are shown in that order: da=2, dd=0,
                                        ' db=1 gives "201". As side b, the same match reads "102".
                                        If Matches(nx, av, i).a = curplayer Then
                                            If FO(nx).RT = 1 Then
                                                ' A da or db of 99, or a da of 7, switches to the
                                                ' fallback text below instead of the three digits.
                                                If (Matches(nx, av, i).da <> 99) AndAlso (Matches(nx, av, i).db <> 99) AndAlso (Matches(nx, av, i).da <> 7) Then
                                                    If FO(nx).Selim = False Then
                                                        If Matches(nx, av, i).dd < 99 Then
                                                            mnam = mnam & VB6.Format(Matches(nx, av, i).da) & VB6.Format(Matches(nx, av, i).dd) & VB6.Format(Matches(nx, av, i).db) & "  "
                                                        Else
                                                            mnam = mnam & "000" & "  "
                                                        End If
                                                    Else
                                                        mnam += Space(5)
                                                    End If
                                                Else
                                                    ' A da of 7 shows "D*L". Any other fallback shows dd
                                                    ' between zeros, so dd=1 gives "010".
                                                    If Matches(nx, av, i).da = 7 Then
                                                        mnam += "D*L  "
                                                    Else
                                                        mnam += "0" + Matches(nx, av, i).dd.ToString + "0  "
                                                    End If
                                                End If
                                            Else
                                                ' When RT is not 1, the result is shown as two
                                                ' numbers, each padded to width 2. Example: da=13
                                                ' and db=7 gives "13- 7 ". A da of 99 shows " 0- 0
                                                ' ".
                                                If Matches(nx, av, i).da <> 99 Then
                                                    mnam += (String.Format("{0, 2}", Matches(nx, av, i).da.ToString) + "-" + String.Format("{0, 2}", Matches(nx, av, i).db.ToString) + " ")
                                                Else
                                                    mnam = mnam + " 0- 0 "
                                                End If
                                            End If
                                        Else
                                            If FO(nx).RT = 1 Then
                                                If (Matches(nx, av, i).da <> 99) AndAlso (Matches(nx, av, i).db <> 99) AndAlso (Matches(nx, av, i).da <> 7) Then
                                                    If FO(nx).Selim = False Then
                                                        If Matches(nx, av, i).dd < 99 Then
                                                            mnam = mnam & Matches(nx, av, i).db.ToString & Matches(nx, av, i).dd.ToString & Matches(nx, av, i).da.ToString & "  "
                                                        Else
                                                            mnam = mnam & "000" & "  "
                                                        End If
                                                    Else
                                                        mnam += Space(5)
                                                    End If
                                                Else
                                                    If Matches(nx, av, i).da = 7 Then
                                                        mnam += "D*L  "
                                                    Else
                                                        mnam += "0" + Matches(nx, av, i).dd.ToString + "0  "
                                                    End If
                                                End If
                                            Else
                                                If Matches(nx, av, i).da <> 99 Then
                                                    mnam += (String.Format("{0, 2}", Matches(nx, av, i).db.ToString) + "-" + String.Format("{0, 2}", Matches(nx, av, i).da.ToString) + " ")
                                                Else
                                                    mnam = mnam & " 0- 0 "
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' Five spaces keep the later columns aligned when no
                                        ' pairing holding the player was found in that round.
                                        mnam = mnam & "     "
                                    End If
                                End If
                                If FO(nx).Selim = False Then
                                    ' The opponent's points come from the opponent's own Oppon
                                    ' record for the same round. Example: 3 and 0 give "3-0",
                                    ' followed by the opponent number right-aligned in 5
                                    ' characters.
                                    mnam += CStr(Oppon(nx, curplayer, i).points) & "-" & CStr(Oppon(nx, Oppon(nx, curplayer, i).opponent, i).points)
                                    mnam = mnam & String.Format("{0,5}", Oppon(nx, curplayer, i).opponent)
                                Else
                                    ' When Selim is on, only the comparison of points is shown:
                                    ' langL(419) for more, langL(579) for fewer, or four spaces
                                    ' for equal. The opponent number follows, padded to width 4.
                                    If Oppon(nx, curplayer, i).points > Oppon(nx, Oppon(nx, curplayer, i).opponent, i).points Then
                                        mnam += langL(419, 1) & " "
                                    ElseIf Oppon(nx, curplayer, i).points < Oppon(nx, Oppon(nx, curplayer, i).opponent, i).points Then
                                        mnam += langL(579, 1)
                                    Else
                                        mnam += "    "
                                    End If
                                    mnam = mnam & String.Format("{0,4}", Oppon(nx, curplayer, i).opponent.ToString)
                                End If
                                mnam = mnam & " " & Players(Oppon(nx, curplayer, i).opponent).FullName
                                .Items.Add(mnam) : m = m + 1
                            End If
                        End If
                    Next i
                Else 'Teams
                    For i = 1 To FO(nx).program
                        ' Team rows follow the same layout as player rows. The bye text always
                        ' uses pover, and game details are read from TMatches, but only when pc is
                        ' on.
                        If Toppon(nx, curplayer, i).opponent = ByeNumber Then
                            mnam = String.Format("{0, 2}", i.ToString)
                            If FO(nx).pc Then
                                mnam = mnam & (Space(6) & FO(nx).pover & "-0 " & dummy)
                            Else
                                mnam = mnam & (" " & FO(nx).pover & "-0 " & dummy)
                            End If
                            .Items.Add(mnam) : m = m + 1
                        Else
                            If Toppon(nx, curplayer, i).opponent > 0 Then
                                mnam = String.Format("{0, 2}", i.ToString) & " "
                                av = 0
                                If FO(nx).pc Then
                                    For x = 1 To FO(nx).teams \ 2
                                        If TMatches(nx, x, i).a = curplayer OrElse TMatches(nx, x, i).b = curplayer Then
                                            av = x
                                        End If
                                        If av > 0 Then Exit For
                                    Next x
                                    If av > 0 Then
                                        ' ma md mb are shown for side a and mb md ma for side b. A
                                        ' ma or mb of 99 falls back to md between zeros.
                                        If TMatches(nx, av, i).a = curplayer Then
                                            If TMatches(nx, av, i).ma <> 99 AndAlso TMatches(nx, av, i).mb <> 99 Then
                                                If TMatches(nx, av, i).md < 99 Then
                                                    mnam = mnam & TMatches(nx, av, i).ma.ToString & TMatches(nx, av, i).md.ToString & TMatches(nx, av, i).mb.ToString & "  "
                                                Else
                                                    mnam = mnam & "000" & "  "
                                                End If
                                            Else
                                                mnam = mnam & "0" + TMatches(nx, av, i).md.ToString + "0  "
                                            End If
                                        Else
                                            If TMatches(nx, av, i).ma <> 99 AndAlso TMatches(nx, av, i).mb <> 99 Then
                                                If TMatches(nx, av, i).md < 99 Then
                                                    mnam = mnam & TMatches(nx, av, i).mb.ToString & TMatches(nx, av, i).md.ToString & TMatches(nx, av, i).ma.ToString & "  "
                                                Else
                                                    mnam = mnam & "000" & "  "
                                                End If
                                            Else
                                                mnam = mnam & "0" & TMatches(nx, av, i).md.ToString & "0  "
                                            End If
                                        End If
                                    Else
                                        mnam = mnam & "     "
                                    End If
                                End If
                                ' The team's points and the opponent team's points for the round
                                ' come from each team's own Toppon record, followed by the
                                ' opponent number padded to width 5 and the team name.
                                mnam = mnam & CStr(Toppon(nx, curplayer, i).points) & "-"
                                mnam = mnam & CStr(Toppon(nx, Toppon(nx, curplayer, i).opponent, i).points)
                                mnam = mnam & String.Format("{0,5}", Toppon(nx, curplayer, i).opponent.ToString)
                                mnam = mnam & " " & Team(Toppon(nx, curplayer, i).opponent).TeamName
                                .Items.Add(mnam) : m = m + 1
                            End If
                        End If
                    Next i
                End If
                ' When no round line was added, a single langL(211) line is shown instead.
                If m = 0 Then .Items.Add(langL(211, 1))
            End If
        End With
        ' Scrolls the detail list back to its first line after a rebuild.
        ListBox2.TopIndex = 0
    End Sub

    Private Sub frmF12_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the shared Module1.F12 reference so it no longer points to this closed window.
        F12 = Nothing
    End Sub

    ''' <summary>
    ''' Sizes and shows the window, sets the captions for a player or team event, and fills ListBox1
    ''' with the enrolled entrants.
    ''' </summary>
    Private Sub frmPlayerData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim N, outpos As Integer

        Me.Height = 312
        Me.Width = 472
        ' The window is shown before the list is filled.
        Me.Show()
        If FO(nx).Team = 0 Then
            Label2.Text = langL(682, 1)
            Me.Text = langL(681, 1)
        Else
            Me.Text = langL(779, 1)
            Label2.Text = langL(1323, 1)
        End If
        Label1.Text = langL(683, 1)
        ' The list is filled only when there is at least one player or team.
        If asp(nx) > 0 OrElse FO(nx).teams > 0 Then
            With ListBox1
                .Visible = False
                .Items.Clear()
                ' Rows are added while Sorted is False, so outpos equals each new row's position
                ' when its item data, the index N, is stored. Sorting is switched on only after
                ' all rows are in.
                .Sorted = False
                .BeginUpdate()
                If FO(nx).Team = 0 Then
                    For N = 1 To asp(nx)
                        ' Only entrants with Enrolled equal to 1 are listed.
                        If Players(N).Enrolled = 1 Then
                            .Items.Add(CStr(Players(N).FullName))
                            VB6.SetItemData(ListBox1, outpos, N)
                            outpos += 1
                        End If
                    Next N
                    .Sorted = True
                Else
                    If FO(nx).teams > 0 Then
                        For N = 1 To FO(nx).teams
                            If Team(N).enrolled = 1 Then
                                .Items.Add(Team(N).TeamName)
                                VB6.SetItemData(ListBox1, outpos, N)
                                outpos += 1
                            End If
                        Next N
                        .Sorted = True
                    End If
                End If
                .EndUpdate()
                ' ListBox1 is given ListBox2's height so the two lists line up.
                ListBox1.Height = ListBox2.Height
                .Visible = True
            End With
        End If
        ' The detail list starts empty until an entrant is chosen.
        ListBox2.Items.Clear()
    End Sub

    Private Sub frmF12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            e.Handled = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Selects the first name in ListBox1 that begins with the typed text. The match ignores case
    ''' and is only a prefix match, because each name is cut to the search length before InStr is
    ''' applied.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        Dim xx, n, le As Integer
        If Len(TextBox1.Text) = 0 Then
            ListBox2.Items.Clear()
            Exit Sub
        End If
        n = InStr(1, TextBox1.Text, "[", Microsoft.VisualBasic.CompareMethod.Text)
        ' Cuts the text just before a "[" found past position 3. It drops the "[" and the
        ' character before it. Example: "Smith [12]" has "[" at 7 and becomes "Smith". Setting
        ' Text raises this handler again with the shortened text.
        If n > 3 Then TextBox1.Text = Mid(TextBox1.Text, 1, n - 2)
        ' The search ignores leading and trailing spaces; the box keeps them, so a space typed
        ' between two names stays where it was typed.
        Dim s As String = TextBox1.Text.Trim
        With ListBox1
            If .Items.Count = 0 Then Exit Sub
            ' Clearing the selection first does not start a lookup, because the
            ' SelectedIndexChanged handler ignores -1. The SetSelected call below then raises that
            ' event and fills ListBox2.
            .SelectedIndex = -1 : ListBox2.Items.Clear()
            le = Len(s)
            For xx = 0 To .Items.Count - 1
                If InStr(1, Mid(.GetItemText(.Items.Item(xx)), 1, le), s, Microsoft.VisualBasic.CompareMethod.Text) > 0 Then .SetSelected(xx, True) : Exit For
            Next xx
        End With
        ' Keeps the caret in the text box after the selection moves.
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Enter reruns lookup for the current selection, but only when the box has text and a row is
    ''' selected.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            e.Handled = True
            If Len(TextBox1.Text) > 0 Then
                If ListBox1.SelectedItems.Count > 0 Then Call lookup()
            End If
        End If
    End Sub

    Private Sub ListBox1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.MouseHover
        ' The tooltip text is set again from langL on every hover.
        Me.ToolTip1.SetToolTip(Me.ListBox1, langL(1324, 1))
    End Sub

    Private Sub ListBox2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.MouseHover
        Me.ToolTip1.SetToolTip(Me.ListBox2, langL(1325, 1))
    End Sub

    Private Sub ListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            e.Handled = True : lookup()
        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        If ListBox1.SelectedIndex > -1 Then Call lookup()
    End Sub

    Private Sub ListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.Click
        ' The text box is cleared first, because its TextChanged handler empties ListBox2 when the
        ' text is empty. Running lookup afterwards means the fresh details are not wiped by that
        ' clear.
        TextBox1.Text = ""
        If ListBox1.SelectedIndex > -1 Then Call lookup()
    End Sub

    Private Sub frmF12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        ' Focus goes to the form, and the GotFocus handler below passes it on to TextBox1.
        Me.Focus()
    End Sub


    ''' <summary>
    ''' Sends focus to the search box whenever the form itself receives focus.
    ''' </summary>
    Private Sub frmF12_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        TextBox1.Focus()
    End Sub
End Class
