' Stores what is typed into the team form into the shared Players and Team arrays and the event
' record FO(nx), then saves and redraws the lists. It chooses one of three paths. A checked
' CheckBox1 appends a new player. With side = 1, the selected ListBox1 row is edited, either a
' player or a team. With side = 3, the same is done from ListBox3. Each path checks its inputs in
' order, and the first failure beeps or shows a message, moves focus to the box at fault and
' exits; only a full pass writes the records and calls SaveTeams and SavePlayers. The row index
' husk and scroll position Husk2 must already hold the current selection, since every path reads
' or restores them.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class frmTeam
	Inherits System.Windows.Forms.Form
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Any runtime error, such as an index past the end of a list, does not stop the handler;
        ' the failing statement is skipped and execution carries on.
        On Error Resume Next
        ' ff holds a team number, i a seat (1 = A) or a new player's index, ii and ic the player
        ' index being written, ir and im a player loop index, and ib a list row.
        Dim ff, i, ii, ic, ir, im, ib As Integer
        Dim rs3 As Long
        Dim hu, hu2 As Integer
        ' A checked CheckBox1 appends a brand-new player at asp(nx) + 1 without touching any team;
        ' every other CheckState falls through to the list-based editing below.
        If CheckBox1.CheckState = 1 Then
            ' A PIN value of exactly 1 skips all PIN checks and conversions here, and elsewhere in
            ' the handler Sanct = 1 is what triggers a generated JOE number.
            If Val(TextBox1.Text) <> 1 Then
                ' A 10-character PIN is only checked with ValidPin and is kept as typed.
                If Len(TextBox1.Text) = 10 Then
                    If Not ValidPin(Val(TextBox1.Text)) Then
                        System.Media.SystemSounds.Beep.Play()
                        MsgBox(langL(1043, 1), MsgBoxStyle.Information)
                        TextBox1.Focus()
                        Exit Sub
                    End If
                Else
                    ' An 8-character PIN must pass ValidPin, and is then rewritten through
                    ' MakeDigit2 so that the textbox shows the number that is stored below.
                    If Len(TextBox1.Text) = 8 Then
                        If Not ValidPin(Val(TextBox1.Text)) Then
                            System.Media.SystemSounds.Beep.Play()
                            MsgBox(langL(1043, 1), MsgBoxStyle.Information)
                            TextBox1.Focus()
                            Exit Sub
                        Else
                            rs3 = MakeDigit2(Val(TextBox1.Text))
                            TextBox1.Text = rs3.ToString
                        End If
                    Else
                        ' Lengths 4 to 7 go through MakeDigit and then MakeDigit2, and each result
                        ' is written back to TextBox1 before the next step reads it; other lengths
                        ' such as 3 or 9 only return focus to the box.
                        If Len(TextBox1.Text) > 3 And Len(TextBox1.Text) < 8 Then
                            rs3 = MakeDigit(Val(TextBox1.Text))
                            TextBox1.Text = rs3.ToString
                            rs3 = MakeDigit2(Val(TextBox1.Text))
                            TextBox1.Text = rs3.ToString
                        Else
                            TextBox1.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ' First and last name must both be non-empty, and the empty one receives focus.
            If Len(TextBox2.Text) > 0 Then
                If Len(TextBox3.Text) > 0 Then
                    ' AP is resized only when the event has phone or email alerts. With no players
                    ' yet it is created fresh with MaxPlayers + 1 as its upper bound; otherwise it
                    ' grows to asp(nx) + 2, and Preserve keeps the existing entries.
                    If asp(nx) = 0 Then
                        If FO(nx).CellPhoneAlert = True Or FO(nx).CellEmailAlert = True Then ReDim AP(MaxPlayers + 1)
                    Else
                        If FO(nx).CellPhoneAlert = True Or FO(nx).CellEmailAlert = True Then ReDim Preserve AP(asp(nx) + 2)
                    End If
                    ' The new player goes one past the current count, and asp(nx) is raised only
                    ' after all fields are written, so an early exit leaves the count unchanged.
                    i = asp(nx) + 1
                    If IsNumeric(TextBox1.Text) Then
                        ' A positive result from LonelyPin blocks the add and leaves focus on the
                        ' PIN box, and a non-numeric PIN is refused the same way.
                        If LonelyPin(Val(TextBox1.Text)) > 0 Then
                            TextBox1.Focus()
                            Exit Sub
                        Else
                            Players(i).Sanct = Val(TextBox1.Text)
                        End If
                    Else
                        TextBox1.Focus()
                        Exit Sub
                    End If
                    ' tjek34 runs on the trimmed names, and Mid cuts each to at most 28
                    ' characters; the combined FullName is cut to 28 again.
                    Players(i).FirstName = Mid(tjek34(TextBox2.Text.Trim), 1, 28)
                    Players(i).LastName = Mid(tjek34(TextBox3.Text.Trim), 1, 28)
                    ' nSekvens chooses the display order: off gives "First Last" and on gives
                    ' "Last, First".
                    If Not FO(nx).nSekvens Then
                        Players(i).FullName = Mid(Players(i).FirstName & " " & Players(i).LastName, 1, 28)
                    Else
                        Players(i).FullName = Mid(Players(i).LastName & ", " & Players(i).FirstName, 1, 28)
                    End If
                    ' A new player starts enrolled, with no team, seed, byes, drop, carry, pod or
                    ' points.
                    Players(i).Enrolled = 1
                    Players(i).Status = 0
                    Players(i).Byes = 0
                    Players(i).Drop = 0
                    Players(i).Carried = 0 'new v52
                    Players(i).Pod = 0
                    Players(i).Points = 0
                    Players(i).ScCode = " "
                    Players(i).Team = 0
                    Players(i).TeamSeed = 0
                    Players(i).PreRegByes = 0
                    asp(nx) = asp(nx) + 1
                    ' The new player is saved and the player list refreshed, then CheckBox1 is
                    ' unchecked and the entry fields are cleared for the next add.
                    SavePlayers()
                    fyld_list2()
                    CheckBox1.Checked = False
                    blank_tekst()
                Else
                    TextBox3.Focus()
                    Exit Sub
                End If
            Else
                TextBox2.Focus()
                Exit Sub
            End If
        Else
            ' side 1 edits from ListBox1 and side 3 from ListBox3; any other value does nothing.
            If side = 1 Then
                TextBox1.Text = TextBox1.Text.Trim
                'player
                If VB.Mid(ListBox1.GetItemText(ListBox1.Items(husk)), 1, 1) = " " Then
                    ' The selected ListBox1 row (index husk) is a player row when its text starts
                    ' with a space. TextBox12 must then hold a positive player index, or the Else
                    ' branch at the end beeps.
                    If Val(TextBox12.Text) > 0 Then
                        ' EnrollOK stays False unless the whole player write below completes.
                        EnrollOK = False
                        If Not IsNumeric(TextBox1.Text) Then
                            System.Media.SystemSounds.Beep.Play()
                            TextBox1.Focus()
                            Exit Sub
                        End If
                        ' The PIN must be exactly 10 characters unless it is the value 1, and any
                        ' value other than 1 must also pass ValidPin.
                        If Len(TextBox1.Text) <> 10 And Val(TextBox1.Text) <> 1 Then
                            System.Media.SystemSounds.Beep.Play()
                            TextBox1.Focus()
                            Exit Sub
                        End If
                        If Val(TextBox1.Text) <> 1 Then
                            If Not ValidPin(Val(TextBox1.Text)) Then
                                MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
                                TextBox1.Focus()
                                Exit Sub
                            End If
                        End If
                        ' The uniqueness check only runs when players already exist. With FraList
                        ' set, LonelyPinExcl is used instead of LonelyPin, and it also receives
                        ' the selected row's item data.
                        If asp(nx) > 0 Then
                            If IsNumeric(TextBox1.Text) Then
                                If Not FraList Then
                                    If LonelyPin(Val(TextBox1.Text)) > 0 Then
                                        TextBox1.Focus()
                                        Exit Sub
                                    End If
                                Else
                                    If LonelyPinExcl(Val(TextBox1.Text), VB6.GetItemData(ListBox1, husk)) > 0 Then
                                        TextBox1.Focus()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                        If Len(TextBox2.Text) < 1 Then
                            TextBox2.Focus()
                            Exit Sub
                        End If
                        If Len(TextBox3.Text) < 1 Then
                            TextBox3.Focus()
                            Exit Sub
                        End If
                        ' The team number in TextBox4 must lie between 1 and FO(nx).teams. The
                        ' beep-and-exit only happens when CheckState is 0, so an indeterminate
                        ' CheckBox1 lets an out-of-range number through.
                        If Val(TextBox4.Text) < 1 Or Val(TextBox4.Text) > FO(nx).teams Then
                            If CheckBox1.CheckState = 0 Then
                                System.Media.SystemSounds.Beep.Play()
                                TextBox4.Focus()
                                Exit Sub
                            End If
                        End If
                        ff = Val(TextBox4.Text)
                        If TextBox5.Text <> "" Then
                            ' The seat letter is converted by character code: "A" (65) gives 1,
                            ' "B" gives 2 and "C" gives 3. Lowercase letters give 33 and up, and
                            ' they fail the team_size range test.
                            i = Asc(TextBox5.Text) - 64
                            If i < 1 Or i > FO(nx).team_size Then
                                TextBox5.Focus()
                                Exit Sub
                            End If
                        Else
                            TextBox5.Focus()
                            Exit Sub
                        End If
                        ii = Val(TextBox12.Text)
                        If ii = 0 Then
                            System.Media.SystemSounds.Beep.Play()
                            Exit Sub
                        End If
                        ' Each seat of team ff is either free, held by this same player, or held
                        ' by someone else. A free seat is claimed with ii, and the same player
                        ' passes through. Another holder causes a beep, clears the fields only
                        ' when ii is an existing player, and exits.
                        If i <= FO(nx).team_size Then
                            If i = 1 Then
                                If Team(ff).p1 > 0 Then
                                    If Team(ff).p1 <> ii Then
                                        System.Media.SystemSounds.Beep.Play()
                                        If ii <= asp(nx) Then blank1()
                                        TextBox5.Focus()
                                        Exit Sub
                                    End If
                                Else
                                    Team(ff).p1 = ii
                                End If
                            ElseIf i = 2 Then
                                If Team(ff).p2 > 0 Then
                                    If Team(ff).p2 <> ii Then
                                        System.Media.SystemSounds.Beep.Play()
                                        If ii <= asp(nx) Then blank1()
                                        TextBox5.Focus()
                                        Exit Sub
                                    End If
                                Else
                                    Team(ff).p2 = ii
                                End If
                            ElseIf i = 3 Then
                                If Team(ff).p3 > 0 Then
                                    If Team(ff).p3 <> ii Then
                                        System.Media.SystemSounds.Beep.Play()
                                        If ii <= asp(nx) Then blank1()
                                        TextBox5.Focus()
                                        Exit Sub
                                    End If
                                Else
                                    Team(ff).p3 = ii
                                End If
                            Else
                                ' Team only has p1 to p3, so seat 4 or higher is refused even when
                                ' team_size allows it.
                                System.Media.SystemSounds.Beep.Play()
                                '14/11/2007
                                blank1()
                                TextBox5.Focus()
                                Exit Sub
                            End If
                            'checker om team/seed allerede findes
                            If asp(nx) > 0 Then
                                ' Any other player still recorded at team ff, seat i, loses that
                                ' team and seed, so only the player being written keeps that
                                ' position in Players.
                                For ir = 1 To asp(nx)
                                    im = ir
                                    If Players(im).Team = ff Then
                                        If Players(im).TeamSeed = i Then
                                            If ii <> ir Then
                                                Players(im).Team = 0
                                                Players(im).TeamSeed = 0
                                            End If
                                        End If
                                    End If
                                Next ir
                            End If
                            ' The player's record is overwritten from the form, with the same
                            ' trimming, 28-character limit and name order as a new add.
                            ic = ii
                            Players(ic).FirstName = Mid(tjek34(TextBox2.Text.Trim), 1, 28)
                            Players(ic).LastName = Mid(tjek34(TextBox3.Text.Trim), 1, 28)
                            If Not FO(nx).nSekvens Then
                                Players(ic).FullName = Mid(Players(ic).FirstName & " " & Players(ic).LastName, 1, 28)
                            Else
                                Players(ic).FullName = Mid(Players(ic).LastName & ", " & Players(ic).FirstName, 1, 28)
                            End If
                            Players(ic).Sanct = Val(TextBox1.Text)
                            ' For the placeholder PIN 1, a JOE number is generated unless the
                            ' player already has a 6-character one. With FO(nx).JOE = 7 the player
                            ' gets "JOE007" and the counter becomes 8.
                            If Players(ic).Sanct = 1 Then
                                If Len(Players(ic).JOEnumber) <> 6 Then
                                    Players(ic).JOEnumber = "JOE" & VB6.Format(FO(nx).JOE, "000")
                                    FO(nx).JOE += 1
                                End If
                            End If
                            Players(ic).Team = Val(TextBox4.Text)
                            Players(ic).TeamSeed = i
                            ' The seat letter advances for the next entry. Chr(i + 1 + 16 + 48) is
                            ' Chr(i + 65), so seat 1 gives "B", and after the team's last seat it
                            ' wraps to "A".
                            If i + 1 > FO(nx).team_size Then
                                TextBox5.Text = "A"
                            Else
                                TextBox5.Text = Chr(i + 1 + 16 + 48)
                            End If
                            ' Writing to index asp(nx) + 1 counts as adding a player, so the count
                            ' grows by one; lower indexes edit existing players.
                            If Val(TextBox12.Text) = asp(nx) + 1 Then asp(nx) = asp(nx) + 1
                            EnrollOK = True
                        Else
                            System.Media.SystemSounds.Beep.Play()
                            TextBox5.Focus()
                            Exit Sub
                        End If
                        ' Fields are cleared and both lists rebuilt before saving, and DoEvents
                        ' lets the form repaint the refreshed lists first.
                        blank1()
                        fyld_list1()
                        fyld_list2()
                        System.Windows.Forms.Application.DoEvents()
                        SaveTeams()
                        SavePlayers()
                        ' Goodbye is True only while F2's Button2 is clicked and fPlayers is
                        ' closed, so code run by those two calls can see it set.
                        Goodbye = True
                        If F2 IsNot Nothing Then F2.Button2.PerformClick()
                        If fPlayers IsNot Nothing Then Call fPlayers.Close()
                        Goodbye = False
                        ' When program is 0 and the next row is an empty player slot (item data
                        ' 0), TextBox12 is preset to the next free index and that row is selected,
                        ' ready for the next entry.
                        If FO(nx).program = 0 Then
                            'version 24
                            'skriver næste spiller i listen
                            If VB.Mid(ListBox1.GetItemText(ListBox1.Items(husk + 1)), 1, 1) = " " Then
                                If VB6.GetItemData(ListBox1, husk + 1) = 0 Then
                                    TextBox12.Text = (asp(nx) + 1).ToString
                                    ListBox1.SetSelected(husk + 1, True)
                                End If
                            End If
                        End If
                        ' The scroll position saved in Husk2 is restored and the edited row at
                        ' husk is reselected, which leaves husk pointing at the edited row.
                        ListBox1.TopIndex = Husk2
                        ListBox1.SetSelected(husk, True)
                        TextBox1.Focus()
                        Exit Sub
                    Else
                        ' A zero or non-numeric TextBox12 ends up here.
                        System.Media.SystemSounds.Beep.Play()
                        TextBox12.Focus()
                    End If
                    'team
                Else
                    ' For a team row, the name needs at least two characters, and a country of at
                    ' least two characters must be in TextBox10 or TextBox16.
                    If Len(TextBox6.Text) < 2 Then TextBox6.Focus() : Exit Sub
                    TextBox10.Text = TextBox10.Text.Trim
                    If Len(TextBox10.Text) < 2 And Len(TextBox16.Text) < 2 Then
                        System.Media.SystemSounds.Beep.Play()
                        TextBox10.Focus()
                        Exit Sub
                    End If
                    ' ValidCountry is applied to TextBox10's text, whichever box later supplies
                    ' the country.
                    If Not ValidCountry(TextBox10.Text) Then
                        MsgBox(langL(137, 1), MsgBoxStyle.Information)
                        TextBox10.Focus()
                        Exit Sub
                    End If
                    ' The row's item data is the team number, and rows whose data falls outside 1
                    ' to FO(nx).teams are left unchanged.
                    If VB6.GetItemData(ListBox1, husk) > 0 And VB6.GetItemData(ListBox1, husk) <= FO(nx).teams Then
                        i = VB6.GetItemData(ListBox1, husk)
                        ' Ampersands in the team name become spaces after tjek34, and FixedSeat is
                        ' cleared on every edit.
                        Team(i).TeamName = Replace(tjek34(TextBox6.Text), "&", " ")
                        Team(i).FixedSeat = 0
                        TextBox10.Text = tjek34(TextBox10.Text.Trim).ToUpper
                        ' TextBox10 is uppercased through tjek34 and wins when it has at least two
                        ' characters; TextBox16 is the fallback, and when both are short the old
                        ' country stays.
                        If Len(TextBox10.Text) > 1 Then
                            Team(i).Country = TextBox10.Text
                        Else
                            If Len(TextBox16.Text) > 1 Then
                                Team(i).Country = TextBox16.Text.Trim.ToUpper
                            End If
                        End If
                        ' Byes are taken only when TextBox13 is at least FO(nx).program and the
                        ' event is not tWorld, and the same value is kept as PreRegByes.
                        If Val(TextBox13.Text) >= FO(nx).program And Not FO(nx).tWorld Then
                            Team(i).Byes = Val(TextBox13.Text)
                            Team(i).PreRegByes = Team(i).Byes
                        End If
                        ' ProFlag is stored only when the event uses it, as 1 for any positive
                        ' TextBox17 value and 0 otherwise.
                        If FO(nx).ProFlag Then
                            If Val(TextBox17.Text) > 0 Then
                                Team(i).ProFlag = 1
                            Else
                                Team(i).ProFlag = 0
                            End If
                        End If
                        SaveTeams()
                        ' RadioButton1 is switched on, or, when it is already on, ListBox1 is
                        ' rebuilt with fyld_list1.
                        If RadioButton1.Checked = False Then
                            RadioButton1.Checked = True
                        Else
                            fyld_list1()
                        End If
                        blank1()
                        With ListBox1
                            ' The loop looks for the team row (text not starting with a space)
                            ' whose item data is this team. When no row matches, ib ends equal to
                            ' Items.Count and nothing is selected.
                            For ib = 0 To .Items.Count - 1
                                If VB.Mid(.GetItemText(.Items(ib)), 1, 1) <> " " And VB6.GetItemData(ListBox1, ib) = i Then Exit For
                            Next ib
                            If ib < .Items.Count Then
                                .TopIndex = ib
                                .SetSelected(ib, True)
                                Exit Sub
                            End If
                        End With
                    End If
                End If
            Else
                If side = 3 Then
                    ' Side 3 does nothing on an empty list or when program is above 0, so
                    ' everything below runs with program at 0.
                    If ListBox3.Items.Count = 0 Or FO(nx).program > 0 Then Exit Sub
                    TextBox1.Text = TextBox1.Text.Trim
                    If VB.Mid(ListBox3.GetItemText(ListBox3.Items(husk)), 1, 1) <> " " Then
                        'team
                        i = VB6.GetItemData(ListBox3, husk)
                        ' ListBox3 team rows are those not starting with a space, and their item
                        ' data is the team number; numbers above FO(nx).teams skip the edit.
                        If i <= FO(nx).teams Then
                            If Len(TextBox6.Text) < 2 Then
                                System.Media.SystemSounds.Beep.Play()
                                TextBox6.Focus()
                                Exit Sub
                            End If
                            Team(i).TeamName = Replace(tjek34(TextBox6.Text), "&", " ")
                            Team(i).FixedSeat = 0
                            ' The country comes from TextBox10 uppercased, and TextBox16 is copied
                            ' into TextBox10 when TextBox10 has fewer than two characters.
                            TextBox10.Text = tjek34(TextBox10.Text.Trim).ToUpper
                            If Len(TextBox10.Text) < 2 Then
                                If Len(TextBox16.Text) > 1 Then
                                    TextBox10.Text = TextBox16.Text.Trim.ToUpper
                                End If
                            End If
                            If Len(TextBox10.Text) > 1 Then
                                Team(i).Country = TextBox10.Text.ToUpper
                            Else
                                If Len(TextBox16.Text) > 1 Then
                                    Team(i).Country = TextBox16.Text.ToUpper
                                End If
                            End If
                            ' Only 2- or 3-character codes go through ValidCountry, and the
                            ' assignment after the check always takes TextBox10's text.
                            If Len(TextBox10.Text) > 1 And Len(TextBox10.Text) < 4 Then
                                If Not ValidCountry(TextBox10.Text) Then
                                    MsgBox(langL(137, 1), MsgBoxStyle.Exclamation)
                                    TextBox10.Focus()
                                    Exit Sub
                                End If
                            End If
                            Team(i).Country = TextBox10.Text
                            ' Here byes are accepted only in the range 0 to 3, and are again
                            ' skipped for tWorld.
                            If Val(TextBox13.Text) >= 0 And Val(TextBox13.Text) < 4 And Not FO(nx).tWorld Then
                                Team(i).Byes = Val(TextBox13.Text)
                                Team(i).PreRegByes = Team(i).Byes
                            End If
                            If FO(nx).ProFlag Then
                                If Val(TextBox17.Text) > 0 Then
                                    Team(i).ProFlag = 1
                                Else
                                    Team(i).ProFlag = 0
                                End If
                            End If
                            ' The text fields are cleared and ListBox3 is refreshed, directly or
                            ' by switching RadioButton1 on. The team row is then reselected as on
                            ' side 1, and teams are saved last.
                            blank_tekst()
                            If RadioButton1.Checked = False Then
                                RadioButton1.Checked = True
                            Else
                                fyld_list3()
                            End If
                            blank1()
                            With ListBox3
                                For ib = 0 To .Items.Count - 1
                                    If VB.Mid(.GetItemText(.Items(ib)), 1, 1) <> " " And VB6.GetItemData(ListBox3, ib) = i Then Exit For
                                Next ib
                                If ib < .Items.Count Then
                                    .TopIndex = ib
                                    .SetSelected(ib, True)
                                End If
                            End With
                            SaveTeams()
                            Exit Sub
                        End If
                        'team lukket
                        'player
                    Else
                        ' For a player row, a space in the fifth character sets EnrollOK to True,
                        ' which later moves the selection on to the next empty seat; otherwise the
                        ' edited row stays selected.
                        If VB.Mid(ListBox3.GetItemText(ListBox3.Items(husk)), 5, 1) = " " Then
                            EnrollOK = True
                        Else
                            EnrollOK = False
                        End If
                        If Not IsNumeric(TextBox1.Text) Then
                            System.Media.SystemSounds.Beep.Play()
                            TextBox1.Focus()
                            Exit Sub
                        End If
                        ' The PIN rules match side 1: 10 characters or the value 1, with ValidPin
                        ' applied to the 10-character form. The uniqueness test here always uses
                        ' LonelyPin.
                        If Len(TextBox1.Text) <> 10 And Val(TextBox1.Text) <> 1 Then
                            TextBox1.Focus()
                            Exit Sub
                        Else
                            If Len(TextBox1.Text) = 10 Then
                                If Not ValidPin(Val(TextBox1.Text)) Then
                                    MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
                                    TextBox1.Focus()
                                    Exit Sub
                                End If
                            End If
                        End If
                        If Len(TextBox2.Text) < 1 Then
                            TextBox2.Focus()
                            Exit Sub
                        End If
                        If Len(TextBox3.Text) < 1 Then
                            TextBox3.Focus()
                            Exit Sub
                        End If
                        If IsNumeric(TextBox1.Text) Then
                            If LonelyPin(Val(TextBox1.Text)) > 0 Then
                                TextBox1.Focus()
                                Exit Sub
                            End If
                        End If
                        ' Player data is written only while RadioButton1 is checked.
                        If RadioButton1.Checked = True Then
                            'version 25 roster
                            'find team
                            Select Case VB.Mid(ListBox3.GetItemText(ListBox3.Items(husk)), 2, 1)
                                ' The row's second character is its seat letter: A, B and C map to
                                ' 1, 2 and 3, and anything else leaves ff at 0 so nothing is
                                ' written.
                                Case "A"
                                    ff = 1
                                Case "B"
                                    ff = 2
                                Case "C"
                                    ff = 3
                                Case Else
                                    ff = 0
                            End Select
                            If ff > 0 Then
                                ' The team row sits ff rows above its seat row. For seat B
                                ' selected at row 7, the team number is read from row 5.
                                i = VB6.GetItemData(ListBox3, husk - ff)
                                If i > 0 Then
                                    ' The seat picks which of Team(i).p1, p2 or p3 names the
                                    ' player record to update. PIN, JOE number and both names are
                                    ' written, with the same JOE rule as on side 1.
                                    If ff = 1 Then
                                        Players(Team(i).p1).Sanct = Val(TextBox1.Text)
                                        If Players(Team(i).p1).Sanct = 1 Then
                                            If Len(Players(Team(i).p1).JOEnumber) <> 6 Then
                                                Players(Team(i).p1).JOEnumber = "JOE" & VB6.Format(FO(nx).JOE, "000")
                                                FO(nx).JOE += 1
                                            End If
                                        End If
                                        Players(Team(i).p1).FirstName = tjek34(TextBox2.Text.Trim)
                                        Players(Team(i).p1).LastName = tjek34(TextBox3.Text.Trim)
                                    ElseIf ff = 2 Then
                                        Players(Team(i).p2).Sanct = Val(TextBox1.Text)
                                        If Players(Team(i).p2).Sanct = 1 Then
                                            If Len(Players(Team(i).p2).JOEnumber) <> 6 Then
                                                Players(Team(i).p2).JOEnumber = "JOE" & VB6.Format(FO(nx).JOE, "000")
                                                FO(nx).JOE += 1
                                            End If
                                        End If
                                        Players(Team(i).p2).FirstName = tjek34(TextBox2.Text.Trim)
                                        Players(Team(i).p2).LastName = tjek34(TextBox3.Text.Trim)
                                    ElseIf ff = 3 Then
                                        Players(Team(i).p3).Sanct = Val(TextBox1.Text)
                                        If Players(Team(i).p3).Sanct = 1 Then
                                            If Len(Players(Team(i).p3).JOEnumber) <> 6 Then
                                                Players(Team(i).p3).JOEnumber = "JOE" & VB6.Format(FO(nx).JOE, "000")
                                                FO(nx).JOE += 1
                                            End If
                                        End If
                                        Players(Team(i).p3).FirstName = tjek34(TextBox2.Text.Trim)
                                        Players(Team(i).p3).LastName = tjek34(TextBox3.Text.Trim)
                                    End If
                                    ' ListBox3 is rebuilt and scrolled back to Husk2 before the
                                    ' row to select is chosen.
                                    fyld_list3()
                                    With ListBox3
                                        .TopIndex = Husk2
                                        If EnrollOK = False Then
                                            .SetSelected(husk, True)
                                        Else 'version 24
                                            'skriver næste spiller i listen
                                            If FO(nx).program = 0 Then
                                                ' When EnrollOK is True and the next row is an empty
                                                ' player slot (item data 0), husk moves to that row
                                                ' and TextBox5 takes its seat letter; otherwise the
                                                ' edited row is reselected.
                                                If VB.Mid(.GetItemText(.Items(husk + 1)), 1, 1) = " " Then
                                                    If VB6.GetItemData(ListBox3, husk + 1) = 0 Then
                                                        husk = husk + 1
                                                        .SetSelected(husk, True)
                                                        TextBox5.Text = Chr(Asc(Mid(.GetItemText(.Items(husk)), 2, 1)))

                                                    Else
                                                        .SetSelected(husk, True)
                                                    End If
                                                Else
                                                    .SetSelected(husk, True)
                                                End If
                                            End If
                                        End If

                                    End With
                                    ' Side-3 player edits save teams and players.
                                    SaveTeams()
                                    SavePlayers()
                                    ' After saving, the fields are cleared, fPlayers is closed if
                                    ' open (here without setting Goodbye), and focus returns to
                                    ' the PIN box.
                                    blank1()
                                    'tilret 20/04/2021
                                    If fPlayers IsNot Nothing Then Call fPlayers.Close()
                                    TextBox1.Focus()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
End Class
