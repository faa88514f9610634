' Runs the entry form's confirm action: one handler screens the input fields, then acts on the
' checked radio button to add an enrolled or pre-registered record, edit either kind, drop a
' player now or from an earlier round, undo a drop, or disqualify a player. All of it works on
' module-level state indexed by nx: the Players, Matches and Oppon arrays, the asp, Aktive,
' Enrolled and PreRegistered counts, and FO(nx). Changes are shown in AxMSFlexGrid1 and
' AxMSFlexGrid2, then kept through the Save routines, appends to filedelt(nx) and lines in
' filelog(nx). Each path ends with Exit Sub, at JumpOver, which readies the form for the next
' entry, or at LoadAndEdit, which resets it after most refusals.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class frmPlayerEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every click follows the same order: field checks that apply to all modes, then one branch of
    ''' the radio-button chain, then one of the two closing labels. Each failed check moves focus to
    ''' the offending box and leaves with Exit Sub, so the user corrects one field per click.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim found As Boolean
        ' Under On Error Resume Next, a statement that raises a run-time error is skipped and the
        ' next one runs, so a failed grid lookup or file call does not stop the handler. Only the
        ' label printing block switches to On Error GoTo JumpOver for its own duration and then
        ' restores this mode.
        On Error Resume Next

        Dim byeNo As Integer
        Dim KQH As Integer
        Dim enr As Integer
        Dim kampix As Integer
        Dim index, frea As Integer
        Dim anumber, scanPin As Long
        Dim i, n, r, oops, dup1 As Integer
        Dim p, kampf As Integer
        Dim k As String
        Dim svar As MsgBoxResult
        Dim skriv As Integer
        Dim ftno As Integer
        Dim side As Integer
        Dim oldByes As Integer
        Dim preIdx, row1 As Integer

        'variable p := the next round to be played
        p = FO(nx).program
        ' p and kampf are read once from FO(nx). Every later round test (p > kampf, p = kampf + 1,
        ' p = 0) uses these local copies, so a change to FO(nx) made during the click does not
        ' move them.
        kampf = FO(nx).kampf

        ' dup1 is 1 only when RadioButton4 or RadioButton5 is checked, the two modes that build a
        ' new record. Those modes are screened on the number typed in TextBox3. All other modes
        ' are screened on the record index in TextBox1.
        If RadioButton4.Checked = False And RadioButton5.Checked = False Then dup1 = 0 Else dup1 = 1
        If dup1 Then
            'Check TextBox3 (sanct) for proper entry
            If Len(TextBox3.Text) < 10 Then
                If Len(TextBox3.Text) = 8 Then
                    If ValidPin(VB.Val(TextBox3.Text)) = True Then
                        TextBox3.Text = CStr(MakeDigit2(VB.Val(TextBox3.Text)))
                    Else
                        MsgBox(langL(1043, 1), MsgBoxStyle.Information)
                        TextBox3.Focus()
                        Exit Sub
                    End If

                    ' After an eight-character number is rewritten, an empty first name stops the
                    ' click. With CheckBox5 unchecked the click also stops when the name is
                    ' present, so the rewritten number is shown and a second click is needed to go
                    ' on. TextBox11 gets focus only when country codes are in use.
                    If Len(TextBox2.Text) = 0 Then
                        TextBox2.Focus()
                        Exit Sub
                    End If
                    If CheckBox5.CheckState = CheckState.Unchecked Then
                        If FO(nx).PlayerCountryCode Then TextBox11.Focus()
                        Exit Sub
                    End If

                ElseIf Len(TextBox3.Text) > 3 And Len(TextBox3.Text) < 8 Then
                    ' Same two-stage rewrite for four- to seven-character numbers: MakeDigit
                    ' first, then MakeDigit2 on the value read back from the box. The same stop
                    ' rules as the eight-character case follow.
                    TextBox3.Text = CStr(MakeDigit(VB.Val(TextBox3.Text)))
                    TextBox3.Text = CStr(MakeDigit2(VB.Val(TextBox3.Text)))

                    If Len(TextBox2.Text) = 0 Then
                        TextBox2.Focus()
                        Exit Sub
                    End If
                    If CheckBox5.CheckState = CheckState.Unchecked Then
                        If FO(nx).PlayerCountryCode Then TextBox11.Focus()
                        Exit Sub
                    End If

                ElseIf VB.Val(TextBox3.Text) <> 1 Then
                    ' Reached only by entries of one to three characters. Any value other than 1
                    ' is refused. A value of 1 falls through and is handled later as the
                    ' placeholder number.
                    TextBox3.Focus()
                    Exit Sub
                End If
            End If
        Else
            ' For modes that work on an existing record, TextBox1 must hold an index from 1 to
            ' asp(nx). Example: with asp(nx) = 40, entries 0 and 41 are refused and 40 is
            ' accepted. Focus is moved only when the box is editable.
            If (VB.Val(TextBox1.Text) < 1 Or VB.Val(TextBox1.Text) > asp(nx)) Then
                If TextBox1.ReadOnly = False Then TextBox1.Focus()
                Exit Sub
            End If

            ' RadioButton6 works on records that are not enrolled, so a record with Enrolled = 1
            ' is refused there. Every other existing-record mode refuses a record whose Enrolled
            ' is 0.
            If RadioButton6.Checked = False Then
                If Players(VB.Val(TextBox1.Text)).Enrolled = 0 Then
                    If TextBox1.ReadOnly = False Then TextBox1.Focus()
                    Exit Sub
                End If
            Else
                If Players(VB.Val(TextBox1.Text)).Enrolled = 1 Then
                    If TextBox1.ReadOnly = False Then TextBox1.Focus()
                    Exit Sub
                End If
            End If
        End If

        'Scanner input
        If CheckBox5.CheckState = CheckState.Checked And CheckBox5.Visible Then
            ' Scanner input runs in two passes keyed on ScanSwitch. When the flag is clear, the
            ' click sets it, calls ScanInput and leaves; the next click finds it set, clears it
            ' and continues. In RadioButton2 mode, a number that passes ValidPin is then matched
            ' against each record's Sanct. The first match writes that index into TextBox1, with
            ' DoEvents letting the box repaint. No match shows langL(240, 1) and stops.
            If Not ScanSwitch Then
                ScanSwitch = True
                ScanInput()
                Exit Sub
            End If
            ScanSwitch = False
            If RadioButton2.Checked Then
                If ValidPin(VB.Val(TextBox3.Text)) Then
                    scanPin = VB.Val(TextBox3.Text)
                    found = False
                    For i = 1 To asp(nx)
                        If scanPin = VB.Val(Players(i).Sanct) Then
                            TextBox1.Text = i.ToString
                            System.Windows.Forms.Application.DoEvents()
                            found = True
                            Exit For
                        End If
                    Next i
                    If Not found Then
                        MsgBox(langL(240, 1), MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' TextBox1 must be numeric in every mode, the new-record modes included. When kampf is 0,
        ' JumpOver and LoadAndEdit put asp(nx) + 1 there, which satisfies this test for the next
        ' new entry.
        If IsNumeric(TextBox1.Text) = 0 Then
            System.Media.SystemSounds.Beep.Play()
            If TextBox1.ReadOnly = False Then TextBox1.Focus()
            Exit Sub
        End If

        ' Once kampf is above 0, an age-group event that is not JSS compares TextBox4 with the
        ' stored age group of the record in TextBox1. A difference needs OK on a question whose
        ' default button is Cancel; any other answer ends the click.
        If kampf > 0 Then
            If FO(nx).AgeGroup = True Then
                If FO(nx).JSS = False Then
                    If VB.Val(TextBox4.Text) <> Players(VB.Val(TextBox1.Text)).AgeGroup Then
                        svar = MsgBox(langL(1506, 1), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)
                        If svar <> MsgBoxResult.Ok Then
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If

        'This validates the Round Robin Grid
        If p = 0 Then
            ' In round 0, with CheckBox3 shown and checked and pre-registered records left, the
            ' click becomes an enrol action. The grid-2 row remembered in huskrow2 is selected
            ' across all columns, the grid is focused, and EnrollPreReg is called. If records
            ' still remain, grid 2 goes back to its first data row for the next pick. The click
            ' ends here whether or not huskrow2 was set.
            If CheckBox3.Visible Then
                If CheckBox3.CheckState = CheckState.Checked Then
                    With AxMSFlexGrid2
                        If PreRegistered(nx) > 0 Then
                            If huskrow2 > 0 Then
                                .Row = huskrow2
                                .Col = 0
                                .RowSel = huskrow2
                                .ColSel = .Cols - 1
                                .Focus()
                                EnrollPreReg()

                                If PreRegistered(nx) > 0 Then
                                    .TopRow = 1
                                    .Row = 1
                                    .Col = 0
                                    .Focus()
                                End If
                            End If
                            Exit Sub
                        End If
                    End With
                End If
            End If
        End If

        ' byeNo keeps ByeNb for the whole click. Wherever a record is given a bye below, this
        ' value is written as its Oppon opponent.
        byeNo = ByeNb

        ' oops is the record index from TextBox1 and serves as the Players() index in the edit,
        ' drop, undo and DQ modes. A value of 0 ends the click silently.
        oops = VB.Val(TextBox1.Text)
        If oops = 0 Then
            Exit Sub
        End If

        ' A second number screen applies to every mode. A ten-character entry must pass ValidPin.
        ' Otherwise the trimmed value must be above 0, and any value other than 1 must be eight
        ' characters long, have RadioButton1 checked and pass ValidPin, after which MakeDigit2
        ' rewrites it. Example: a blank box gives 0 and just refocuses TextBox3, "1" is accepted
        ' unchanged, and a nine-character number is refused with langL(1043, 1).
        If Len(TextBox3.Text) = 10 Then
            If ValidPin(VB.Val(TextBox3.Text)) = False Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
                TextBox3.Focus()
                Exit Sub
            End If
        Else
            TextBox3.Text = TextBox3.Text.Trim()
            If VB.Val(TextBox3.Text) > 0 Then
                If VB.Val(TextBox3.Text) <> 1 Then
                    If Len(TextBox3.Text) = 8 And RadioButton1.Checked = True Then
                        If ValidPin(VB.Val(TextBox3.Text)) = True Then
                            TextBox3.Text = CStr(MakeDigit2(VB.Val(TextBox3.Text)))
                        Else
                            System.Media.SystemSounds.Beep.Play()
                            MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
                            TextBox3.Focus()
                            Exit Sub
                        End If
                    Else
                        System.Media.SystemSounds.Beep.Play()
                        MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
                        TextBox3.Focus()
                        Exit Sub
                    End If
                End If
            Else
                TextBox3.Focus()
                Exit Sub
            End If
        End If

        'Lookup sanct number selected from ratings file
        If RadioButton2.Checked = False And RadioButton3.Checked = False Then
            ' Outside RadioButton2 and RadioButton3, any number other than 1 must also be accepted
            ' by TjekOrganizers. A False result refocuses TextBox3 without a message from this
            ' code.
            If VB.Val(TextBox3.Text) <> 1 Then
                If TjekOrganizers(VB.Val(TextBox3.Text)) = False Then
                    TextBox3.Focus()
                    Exit Sub
                End If
            End If
        End If

        ' TextBox2 and TextBox10 feed FirstName and LastName below. Both must hold at least one
        ' character in every mode, even the drop, undo and DQ modes that never write them.
        If Len(TextBox2.Text) < 1 Then
            TextBox2.Focus()
            Exit Sub
        End If

        If Len(TextBox10.Text) < 1 Then
            TextBox10.Focus()
            Exit Sub
        End If

        ' TextBox11 is trimmed only while visible, so the JSS length test below sees the bare
        ' code.
        If TextBox11.Visible Then
            TextBox11.Text = TextBox11.Text.Trim()
        End If

        ' Only the first matching event type is checked: JSS needs a three-character TextBox11,
        ' AgeGroup a numeric TextBox4, and Clan a non-empty TextBox4. An event with none of these
        ' flags skips the test.
        If FO(nx).JSS = True Then
            If Len(TextBox11.Text) <> 3 Then
                TextBox11.Focus()
                Exit Sub
            End If

        ElseIf FO(nx).AgeGroup = True Then
            If IsNumeric(TextBox4.Text) = 0 Then
                TextBox4.Focus()
                Exit Sub
            End If

        ElseIf FO(nx).Clan = True Then
            If Len(TextBox4.Text) = 0 Then
                TextBox4.Focus()
                Exit Sub
            End If
        End If

        ' For individual events with ProFlag, TextBox12 must read 0 or 1. Any other value, or an
        ' empty box, refocuses it.
        If FO(nx).ProFlag = True And FO(nx).Team = False Then
            If VB.Val(TextBox12.Text) <> 0 And VB.Val(TextBox12.Text) <> 1 Or TextBox12.Text = "" Then
                TextBox12.Focus()
                Exit Sub
            End If
        End If

        'TEAM TOURNAMENTS ONLY
        If FO(nx).Team Then
            ' Team events need a numeric team number in TextBox4. With team_size set, the limit is
            ' MaxPlayers \ team_size using integer division; if MaxPlayers were 100 and team_size
            ' 3, team 33 passes and 34 is refused. Without team_size, the limit is FO(nx).teams,
            ' applied only when that is above 0.
            If IsNumeric(TextBox4.Text) = 0 Then
                TextBox4.Focus()
                Exit Sub

            ElseIf FO(nx).team_size > 0 Then
                If VB.Val(TextBox4.Text) > (MaxPlayers \ FO(nx).team_size) Then
                    System.Media.SystemSounds.Beep.Play()
                    TextBox4.Focus()
                    Exit Sub
                End If
            ElseIf VB.Val(TextBox4.Text) > FO(nx).teams And FO(nx).teams > 0 Then
                System.Media.SystemSounds.Beep.Play()
                TextBox4.Focus()
                Exit Sub
            End If
        End If

        ' In Prolong events a visible TextBox9 must be numeric; no range is applied.
        If FO(nx).Prolong Then
            If TextBox9.Visible Then
                If IsNumeric(TextBox9.Text) = 0 Then
                    System.Media.SystemSounds.Beep.Play()
                    TextBox9.Focus()
                    Exit Sub
                End If
            End If
        End If

        'Not Team, Not Prolong
        If FO(nx).Team = False And FO(nx).Prolong = False And TextBox9.Visible = True Then
            ' For individual events that are not Prolong, a visible TextBox9 holds the bye count.
            ' Outside double elimination it must be at least 0 and below FO(nx).ar; if FO(nx).ar
            ' were 5, counts 0 to 4 pass and 5 is refused. Double elimination skips the range
            ' because the same box supplies DoubleSeed there.
            If FO(nx).DoubleElim = False Then
                If VB.Val(TextBox9.Text) >= FO(nx).ar Or VB.Val(TextBox9.Text) < 0 Then
                    System.Media.SystemSounds.Beep.Play()
                    If TextBox9.Visible Then
                        TextBox9.Focus()
                    End If
                    Exit Sub
                End If
            End If

        ElseIf FO(nx).Team Then
            ' Team Tournaments
            If VB.Val(TextBox9.Text) > FO(nx).team_size Or VB.Val(TextBox9.Text) < 1 Then
                ' A seat above team_size or below 1 is refused here.
                System.Media.SystemSounds.Beep.Play()
                If TextBox9.Visible Then
                    TextBox9.Focus()
                End If
                Exit Sub
            End If
        End If

        'This code will validate the Country-Code entry against a list of codes
        If FO(nx).PlayerCountryCode = True And FO(nx).Team = False Then
            ' For individual events with country codes, the entry is trimmed and upper-cased.
            ' Outside JSS, a code ValidCountry rejects is replaced by FO(nx).DefCountryCode, or
            ' else koord.CountryCode, when either is longer than one character; with neither, the
            ' click stops. In JSS events the code must be three characters starting with JS,
            ' compared without case, so js4 becomes JS4 and passes while JX4 is refused.
            TextBox11.Text = TextBox11.Text.Trim().ToUpper()

            If FO(nx).JSS = False Then
                If ValidCountry(TextBox11.Text) = False Then
                    If Len(FO(nx).DefCountryCode) > 1 Then
                        TextBox11.Text = FO(nx).DefCountryCode
                    ElseIf Len(koord.CountryCode) > 1 Then
                        TextBox11.Text = koord.CountryCode
                    Else
                        System.Media.SystemSounds.Beep.Play()
                        TextBox11.Focus()
                        Exit Sub
                    End If
                End If
            Else
                If Len(TextBox11.Text) <> 3 Then
                    TextBox11.Focus()
                    Exit Sub
                End If
                If String.Compare(Mid(TextBox11.Text, 1, 2), "JS", True) <> 0 Then
                    TextBox11.Focus()
                    Exit Sub
                End If
            End If
        End If

        ' CheckBox2 is cleared on every click that got past the checks above, before the mode
        ' branch runs.
        CheckBox2.Checked = False

        'Select Case function - this is typically the New-Player option
        If RadioButton4.Checked Then
            'New Player
            If asp(nx) >= MaxPlayers Then
                ' With asp(nx) already at MaxPlayers, the user is warned with the limit in the
                ' text, the players are saved, and the form resets through LoadAndEdit without
                ' adding anything.
                System.Media.SystemSounds.Beep.Play()
                k = langL(347, 1) & Chr(13) & Chr(10)
                k = k & langL(1558, 1) & CStr(MaxPlayers) & langL(348, 1)
                svar = MsgBox(k, MsgBoxStyle.Exclamation, langL(349, 1))
                SavePlayers()
                GoTo LoadAndEdit

            ElseIf p > 0 Then

                ' In Selim events, Count_Players runs before Aktive(nx) is read. kampf above 0
                ' refuses the entry outright. A power-of-two active count (skriv = 1) refuses it
                ' with an extra explanatory line. Both refusals switch the form to RadioButton1.
                ' When skriv is 0, p is 1 and kampf is 0, a set UserConfig.SpecialEditor turns the
                ' entry away instead.
                If FO(nx).Selim = True Then
                    ' If it is a Selim Tournament then...

                    Count_Players()
                    skriv = 0

                    If Aktive(nx) = 2 Then skriv = 1
                    For i = 2 To 10
                        ' skriv becomes 1 only when the active count is an exact power of two from
                        ' 2 to 1024. For example, 16 active gives 1 and 17 gives 0. With no playoff
                        ' round and p = 1 the player can then still be added.
                        If Aktive(nx) = 2 ^ i Then
                            skriv = 1
                        End If
                    Next
                    If skriv = 1 Or p > 1 Or kampf > 0 Then
                        k = langL(708, 1)
                        If kampf > 0 Then
                            System.Media.SystemSounds.Beep.Play()
                            MsgBox(k, MsgBoxStyle.Exclamation)
                            RadioButton1.Checked = True
                            GoTo LoadAndEdit
                        End If
                        If skriv = 1 Then
                            System.Media.SystemSounds.Beep.Play()
                            k = k & Chr(13) & Chr(10) & langL(1709, 1)
                            MsgBox(k, MsgBoxStyle.Exclamation)
                            RadioButton1.Checked = True
                            GoTo LoadAndEdit
                        End If
                    Else
                        If UserConfig.SpecialEditor = True Then
                            MsgBox(langL(1710, 1), MsgBoxStyle.Information)
                            GoTo LoadAndEdit
                        End If
                    End If
                End If

                'validate the number of required Playoff matches vs. Elimination Rounds
                If kampf > 0 And FO(nx).Team = False And FO(nx).DoubleElim = False Then
                    ' For individual events outside double elimination with finished rounds, slot
                    ' asp(nx) + 1 is given a bye in each round from 1 to kampf. Rounds up to the
                    ' count in TextBox9 are filled without asking; later ones are filled only on
                    ' Yes, with No as default. Example: kampf 3 and TextBox9 = 1 fills round 1 and
                    ' asks about rounds 2 and 3. That slot is the one the shared new-record code
                    ' below assigns.
                    If Not fPlayers Is Nothing Then fPlayers.Close()
                    For i = 1 To kampf
                        If VB.Val(TextBox9.Text) < i Then
                            k = langL(986, 1) & CStr(i) & "?"
                            svar = MsgBox(k, MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)
                            If svar = MsgBoxResult.Yes Then
                                Oppon(nx, asp(nx) + 1, i).opponent = byeNo
                                Oppon(nx, asp(nx) + 1, i).points = FO(nx).pover
                            End If
                        Else
                            Oppon(nx, asp(nx) + 1, i).opponent = byeNo
                            Oppon(nx, asp(nx) + 1, i).points = FO(nx).pover
                        End If
                    Next i

                    ' When round p is beyond kampf, the message also carries FO(nx).program.
                    If p > kampf Then
                        MsgBox(langL(994, 1) & CStr(FO(nx).program) & Chr(13) & Chr(10) & langL(993, 1), MsgBoxStyle.Information)
                    End If

                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    'The new player is counted in while the opponents are saved and the
                    'standings are computed, then the count is set back.
                    asp(nx) = asp(nx) + 1
                    ' SaveOpponents and ComputePT run while asp(nx) includes slot asp(nx) + 1, so
                    ' the byes just written are saved and scored. Provi, mpswitch and SelRange are
                    ' set to these values before ComputePT. The record itself is filled by the
                    ' shared new-record code after this If, which raises asp(nx) to the same slot
                    ' again.
                    SaveOpponents()
                    Provi = False
                    mpswitch = 1
                    SelRange = False
                    ComputePT()
                    asp(nx) = asp(nx) - 1
                    Me.Cursor = System.Windows.Forms.Cursors.Default

                ElseIf kampf = 0 And p = 1 And FO(nx).Team = False And FO(nx).Selim = False And FO(nx).DoubleElim = False Then
                    ' A late entry into round 1 with nothing finished, in an individual event that
                    ' is neither Selim nor double elimination, offers a numbered choice. The
                    ' InputBox text is assembled in k from langL strings.
                    k = langL(351, 1) & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                    k = k & langL(352, 1) & Chr(13) & Chr(10)
                    k = k & langL(353, 1) & Chr(13) & Chr(10)

                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    ' enr counts the active records that would need a partner: Aktive(nx) less
                    ' every record with Byes above 0. Example: 11 active with 2 holding byes gives
                    ' 9, an odd count, so four options are listed; 10 would list three.
                    enr = Aktive(nx)
                    For i = 1 To asp(nx)
                        If Players(i).Byes > 0 Then enr = enr - 1
                    Next
                    Me.Cursor = System.Windows.Forms.Cursors.Default

                    If enr Mod 2 <> 0 Then
                        k = k & langL(354, 1) & Chr(13) & Chr(10)
                        k = k & langL(355, 1) & Chr(13) & Chr(10)
                        k = k & langL(356, 1) & Chr(13) & Chr(10)
                        k = k & "4. " & langL(1415, 1) & Chr(13) & Chr(10)
                    Else
                        k = k & langL(357, 1) & Chr(13) & Chr(10)
                        k = k & "3. " & langL(1415, 1) & Chr(13) & Chr(10)
                    End If

                    k = k & Chr(13) & Chr(10) & langL(358, 1)

                    ' ftno is the chosen option. Val turns a cancelled or non-numeric reply into
                    ' 0, which clears the name and number fields and stops. Only 1 to 4 go on; any
                    ' other number beeps and clears the same fields.
                    ftno = VB.Val(InputBox(k, langL(350, 1)))

                    If ftno = 0 Then
                        TextBox2.Text = ""
                        TextBox10.Text = ""
                        TextBox3.Text = ""
                        TextBox3.Focus()
                        Exit Sub
                    End If

                    Select Case ftno
                        Case 1, 2, 3, 4
                        Case Else
                            System.Media.SystemSounds.Beep.Play()
                            TextBox2.Text = ""
                            TextBox10.Text = ""
                            TextBox3.Text = ""
                            TextBox3.Focus()
                            Exit Sub
                    End Select

                    ' Option 3 with an odd enr needs a nonzero count in a visible TextBox9 before
                    ' the record is built.
                    If ftno = 3 And enr Mod 2 <> 0 And VB.Val(TextBox9.Text) = 0 And TextBox9.Visible Then
                        TextBox9.Focus()
                        Exit Sub
                    End If

                    ' Option 1 adds no record. It runs ResetCurrentRound, sets FO(nx).res to 0,
                    ' saves FO(nx) and ends the click after a message.
                    If ftno = 1 Then
                        ResetCurrentRound()
                        p = 0
                        FO(nx).res = 0
                        SaveFO()
                        k = langL(359, 1) & Chr(13) & Chr(10) & langL(360, 1)
                        MsgBox(k, MsgBoxStyle.Information)
                        Exit Sub
                    End If

                    'and now to know if the lonely player is already entry
                    If asp(nx) > 0 And Len(TextBox3.Text) > 1 _
                        And IsNumeric(TextBox3.Text) Then
                        ' A positive LonelyPin result for the number stops the entry before the
                        ' record is built. The enrolled grid is scanned on column 1 for that
                        ' value, and the row is selected and scrolled to. TextBox3 is cleared only
                        ' in scanner mode.
                        frea = LonelyPin(VB.Val(TextBox3.Text))
                        If frea > 0 Then
                            index = -1
                            With AxMSFlexGrid1
                                .Redraw = False
                                .Col = 1
                                Do
                                    index = index + 1
                                    If index > (.Rows - 1) Then Exit Do
                                    .Row = index
                                Loop Until VB.Val(.Text) = frea
                                If index < (.Rows - 1) Then
                                    .TopRow = index
                                    .Row = index
                                    .Col = .Cols - 1
                                    .RowSel = index
                                    .ColSel = 0
                                End If
                                .Redraw = True
                            End With

                            If CheckBox5.Visible Then
                                If CheckBox5.CheckState = System.Windows.Forms.CheckState.Checked Then
                                    TextBox3.Text = ""
                                End If
                            End If
                            TextBox3.Focus()

                            Exit Sub
                        End If
                    End If
                    ' The three counts rise before the record is filled. The final Else of the
                    ' pairing choice below lowers them again when the entry is refused.
                    asp(nx) = asp(nx) + 1
                    Enrolled(nx) = Enrolled(nx) + 1
                    Aktive(nx) = Aktive(nx) + 1

                    'Establish this lonely player as Players(asp(nx))
                    n = nx
                    ' n is only an alias for nx here; asp(n) is the new record's index for every
                    ' assignment that follows.
                    Players(asp(n)).Enrolled = 1
                    Players(asp(n)).Status = 0
                    Players(asp(n)).Drop = 0
                    Players(asp(n)).FirstName = tjek34(TextBox2.Text.Trim())
                    Players(asp(n)).LastName = tjek34(TextBox10.Text.Trim())

                    ' FullName is capped at 28 characters by Mid. With nSekvens False, a first
                    ' name X and last name Y give "X Y", or just "Y" when the first name is empty.
                    ' With nSekvens True they give "Y, X", or just "X" when the last name is
                    ' empty.
                    If FO(nx).nSekvens = False Then
                        If Len(Players(asp(n)).FirstName) > 0 Then
                            Players(asp(n)).FullName = _
                               Mid(Players(asp(n)).FirstName & " " & _
                                  Players(asp(n)).LastName, 1, 28)
                        Else
                            Players(asp(n)).FullName = _
                               Mid(Players(asp(n)).LastName, 1, 28)
                        End If
                    Else
                        'Dette er i efternavn foerst format
                        If Len(Players(asp(n)).LastName) > 0 Then
                            Players(asp(n)).FullName = _
                               Mid(Players(asp(n)).LastName & ", " & _
                               Players(asp(n)).FirstName, 1, 28)
                        Else
                            Players(asp(n)).FullName = _
                               Mid(Players(asp(n)).FirstName, 1, 28)
                        End If
                    End If

                    Players(asp(n)).Sanct = VB.Val(TextBox3.Text)
                    If FO(nx).Team = False Then
                        If FO(nx).PlayerCountryCode = True Then _
                            Players(asp(n)).CountryCode = _
                            TextBox11.Text
                    End If

                    ' Unless the event is Prolong, TextBox9 goes to Byes, or to DoubleSeed in
                    ' double elimination. BoardGame and Manual events always store 0 byes. Prolong
                    ' events leave these fields unwritten here.
                    If FO(nx).Prolong = False Then
                        If FO(nx).BoardGame = False And _
                            FO(nx).Manual = False Then
                            If FO(nx).DoubleElim = False Then
                                Players(asp(n)).Byes = VB.Val(TextBox9.Text)
                            Else
                                Players(asp(n)).DoubleSeed = VB.Val(TextBox9.Text)
                            End If
                        Else
                            Players(asp(n)).Byes = 0
                        End If
                    End If

                    ' ScCode is stored upper-cased, or as a single space when TextBox4 is empty.
                    If FO(nx).SwissSpreadCode Then
                        If Len(TextBox4.Text) > 0 Then
                            Players(asp(n)).ScCode = TextBox4.Text.Trim().ToUpper()
                        Else
                            Players(asp(n)).ScCode = " "
                        End If
                    End If

                    ' Age group comes from TextBox4 unless the event is JSS, where FindJSSagegroup
                    ' derives it from CountryCode. That is why the country code is assigned above,
                    ' before this point. Clan is only used when neither AgeGroup nor JSS applies.
                    If FO(nx).AgeGroup Then
                        If Not FO(nx).JSS Then
                            Players(asp(n)).AgeGroup = VB.Val(TextBox4.Text)
                        Else
                            Players(asp(n)).AgeGroup = FindJSSagegroup(Players(asp(n)).CountryCode)
                        End If
                    ElseIf FO(nx).JSS Then
                        Players(asp(n)).AgeGroup = FindJSSagegroup(Players(asp(n)).CountryCode)
                    ElseIf FO(nx).Clan Then
                        Players(asp(n)).Clan = TextBox4.Text.Trim().ToUpper()
                    End If

                    ' ProFlag stores TextBox12's value for individual ProFlag events; other
                    ' individual events get 0. The 0/1 range was enforced earlier.
                    If FO(nx).Team = False Then
                        If FO(nx).ProFlag = True Then
                            Players(asp(n)).ProFlag = VB.Val(TextBox12.Text)
                        Else
                            Players(asp(n)).ProFlag = 0
                        End If
                    End If

                    ' FixedSeat is cleared, and Field3 and Field4 start as the text "0", as in the
                    ' other new-record paths.
                    Players(asp(n)).FixedSeat = 0
                    Players(asp(n)).Field3 = "0"
                    Players(asp(n)).Field4 = "0"

                    'This code sets the opponent for the chosen entry type
                    If enr Mod 2 <> 0 And ftno = 2 And Players(asp(nx)).Byes = 0 _
                        And FO(nx).DoubleElim = False Then
                        ' Option 2 with an odd enr and no byes for the newcomer pairs it with the
                        ' first earlier record whose round-p opponent is byeNo and whose Byes is
                        ' 0. Both Oppon entries then point at each other with 0 points. A match is
                        ' written into the first Matches slot whose match field is 0, numbered
                        ' after that slot. Example: slots 1 to 4 in use gives slot 5 with match =
                        ' 5. When no such record exists, nothing is paired.
                        index = 0
                        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                        For i = 1 To asp(nx) - 1
                            If Oppon(nx, i, p).opponent = byeNo Then
                                If Players(i).Byes = 0 Then
                                    index = i
                                    Exit For
                                End If
                            End If
                        Next i
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        If index > 0 Then
                            Oppon(nx, index, p).opponent = asp(nx)
                            Oppon(nx, index, p).points = 0
                            Oppon(nx, asp(nx), p).opponent = index
                            Oppon(nx, asp(nx), p).points = 0
                            frea = 0
                            Do
                                frea = frea + 1
                            Loop Until Matches(nx, frea, p).match = 0
                            Matches(nx, frea, p).match = frea
                            Matches(nx, frea, p).a = index
                            Matches(nx, frea, p).b = asp(nx)
                        End If

                    ElseIf enr Mod 2 = 0 And ftno = 2 _
                        And Players(asp(nx)).Byes = 0 And FO(nx).DoubleElim = False Then
                        ' Option 2 with an even enr gives the newcomer a round-p bye worth
                        ' FO(nx).pover.
                        Oppon(nx, asp(nx), p).opponent = byeNo
                        Oppon(nx, asp(nx), p).points = FO(nx).pover

                    ElseIf ftno = 3 And enr Mod 2 <> 0 And Players(asp(nx)).Byes > 0 _
                        And FO(nx).DoubleElim = False Then
                        ' Option 3 with an odd enr and a bye count entered also yields a round-p
                        ' bye.
                        Oppon(nx, asp(nx), p).opponent = byeNo
                        Oppon(nx, asp(nx), p).points = FO(nx).pover

                    ElseIf (ftno = 3 And enr Mod 2 = 0) _
                        Or (ftno = 4 And enr Mod 2 <> 0 And FO(nx).DoubleElim = False) Then
                        ' Option 3 with an even enr, or option 4 with an odd one outside double
                        ' elimination, leaves the newcomer with no round-p opponent and 0 points.
                        Oppon(nx, asp(nx), p).opponent = 0
                        Oppon(nx, asp(nx), p).points = 0
                    Else
                        ' Any other combination clears the name and number of the new record,
                        ' takes back the raised counts, and stops with a message.
                        Players(asp(nx)).ScCode = " "
                        Players(asp(nx)).FullName = " "
                        Players(asp(nx)).Sanct = 0
                        System.Media.SystemSounds.Beep.Play()
                        asp(nx) = asp(nx) - 1
                        Enrolled(nx) = Enrolled(nx) - 1
                        Aktive(nx) = Aktive(nx) - 1
                        MsgBox(langL(363, 1), MsgBoxStyle.Exclamation)
                        If TextBox9.Visible Then
                            TextBox9.Focus()
                        End If
                        Exit Sub
                    End If

                    ' CheckMax runs after the counts rose. Opponents and matches are saved, the
                    ' row is written by Skriv_Linie1 and the grid is sorted. The loop below then
                    ' finds the new index wherever sorting put it and selects it.
                    CheckMax()
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    SaveOpponents()
                    SaveMatches()
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Skriv_Linie1(asp(nx))

                    SorterGrid1()

                    With AxMSFlexGrid1
                        .Redraw = False
                        .Col = 1
                        For i = 1 To .Rows
                            .Row = i
                            If VB.Val(.Text) = asp(nx) Then
                                .TopRow = i
                                .Row = i
                                .Col = .Cols - 1
                                .RowSel = i
                                .Col = 0
                                Exit For
                            End If
                        Next i
                        .Redraw = True
                    End With
                    ' This path keeps the record through SavePlayers rather than the filedelt
                    ' append used further down, then ends at JumpOver.
                    MsgBox(langL(364, 1), MsgBoxStyle.Information)
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    SavePlayers()
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    GoTo JumpOver
                Else
                    ' Any other started-round case is refused. Team events get their own message.
                    ' The rest, such as Selim or double elimination with kampf 0, or p above 1
                    ' with kampf 0, get langL(708, 1).
                    If p > 0 And FO(nx).Team Then
                        System.Media.SystemSounds.Beep.Play()
                        MsgBox(langL(945, 1), MsgBoxStyle.Exclamation)
                        GoTo LoadAndEdit
                    End If
                    MsgBox(langL(708, 1), MsgBoxStyle.Exclamation)
                    GoTo LoadAndEdit
                End If
            End If

            ' Common duplicate check for a new record. When LonelyPin finds the number already in
            ' use, its row in the enrolled grid is selected, and TextBox9, TextBox12 and TextBox11
            ' return to their defaults. TextBox4 becomes "0" or empty depending on AgeGroup, and
            ' the click ends. This is reached in round 0 and after the playoff bye path above.
            If asp(nx) > 0 And Len(TextBox3.Text) > 1 _
                 And IsNumeric(TextBox3.Text) Then
                TextBox3.Text = TextBox3.Text.Trim()
                index = LonelyPin(VB.Val(TextBox3.Text))
                If index > 0 Then
                    frea = index
                    index = 0
                    With AxMSFlexGrid1
                        .Redraw = False
                        .Col = 1
                        Do
                            index = index + 1
                            If index > (.Rows - 1) Then Exit Do
                            .Row = index
                        Loop Until VB.Val(.Text) = frea
                        If index < (.Rows - 1) Then
                            .TopRow = index
                            .Row = index
                            .Col = .Cols - 1
                            .RowSel = index
                            .ColSel = 0
                        End If
                        .Redraw = True
                    End With

                    TextBox9.Text = "0"
                    TextBox12.Text = "0"
                    TextBox11.Text = ""
                    If FO(nx).AgeGroup Then
                        TextBox4.Text = "0"
                    Else
                        TextBox4.Text = ""
                    End If
                    If CheckBox5.Visible Then
                        If CheckBox5.CheckState = CheckState.Checked Then TextBox3.Text = ""
                    End If
                    TextBox3.Focus()

                    Exit Sub
                End If
            End If

            ' Before any round, with CheckBox1 checked, a number above 1 that belongs to a row of
            ' the pre-registered grid enrols that record instead of creating one. Column 1 of grid
            ' 2 gives each row's Players index, and the first record whose Sanct matches is used.
            If FO(nx).program = 0 And Me.CheckBox1.CheckState = CheckState.Checked Then

                'A PreRegistered player with this SanctNo is enrolled instead of adding a new one
                anumber = VB.Val(TextBox3.Text)
                If PreRegistered(nx) > 0 And Me.AxMSFlexGrid2.Rows > 1 And anumber > 1 Then
                    AxMSFlexGrid2.Redraw = False
                    AxMSFlexGrid2.Col = 1
                    found = False
                    For i = 1 To AxMSFlexGrid2.Rows - 1
                        AxMSFlexGrid2.Row = i
                        If VB.Val(AxMSFlexGrid2.Text) > 0 Then
                            preIdx = VB.Val(AxMSFlexGrid2.Text)
                            If Players(preIdx).Sanct = anumber Then
                                ' The record moves from the pre-registered count to the enrolled
                                ' and active counts. Its grid-2 row is removed with RemoveItem
                                ' only while more than one data row exists; otherwise the grid is
                                ' cut to row 0.
                                Players(preIdx).Enrolled = 1
                                Players(preIdx).Status = 0
                                Enrolled(nx) = Enrolled(nx) + 1
                                PreRegistered(nx) = PreRegistered(nx) - 1
                                Aktive(nx) = Aktive(nx) + 1
                                If AxMSFlexGrid2.Rows > 2 Then
                                    AxMSFlexGrid2.RemoveItem(i)
                                Else
                                    AxMSFlexGrid2.Rows = 1
                                End If
                                ' The record is written to grid 1, the grid is sorted, and the row
                                ' is found by scanning column 1 for preIdx.
                                Skriv_Linie1(preIdx)
                                SorterGrid1()

                                With AxMSFlexGrid1
                                    .Redraw = False
                                    .Col = 1
                                    For row1 = 1 To .Rows - 1
                                        .Row = row1
                                        If VB.Val(.Text) = preIdx Then
                                            .TopRow = row1
                                            .Row = row1
                                            .Col = .Cols - 1
                                            .RowSel = row1
                                            .ColSel = 0
                                            Exit For
                                        End If
                                    Next row1
                                    .Redraw = True
                                End With

                                ' In client mode the enrolment is queued as a tab-separated CPHT
                                ' line with code 1, the event ident, the index and the number. The
                                ' new-record path uses code 2 and the edit path code 3.
                                If swClientServer = True And _
                                    swClient = True Then
                                    linie = "CPHT" & Chr(9) & _
                                        FO(nx).ident & Chr(9) & _
                                        "1" & Chr(9) & _
                                        preIdx.ToString _
                                        & Chr(9) & Players(preIdx).Sanct.ToString
                                    H1.ClientTrans.Items.Add(linie)
                                End If

                                found = True
                                Exit For
                            End If
                        End If
                    Next i
                    AxMSFlexGrid2.Redraw = True
                End If

                ' The jump skips record creation and the filedelt append. index carries preIdx, so
                ' the label printed after OnyMatch2 names the enrolled record.
                If found Then
                    index = preIdx
                    GoTo OnyMatch2
                End If
            End If

            ' From here a new enrolled record is built in slot asp(nx) + 1. All three counts rise
            ' together before CheckMax runs.
            asp(nx) = asp(nx) + 1
            Aktive(nx) = Aktive(nx) + 1
            Enrolled(nx) = Enrolled(nx) + 1

            CheckMax()

            'Establish the edit parameters
            index = asp(nx)
            n = nx
            Players(asp(n)).FirstName = tjek34(TextBox2.Text.Trim())
            Players(asp(n)).LastName = tjek34(TextBox10.Text.Trim())
            If FO(nx).nSekvens = False Then
                Players(asp(n)).FullName = Mid(Players(asp(n)).FirstName _
                      & " " & Players(asp(n)).LastName, 1, 28)
            Else
                Players(asp(n)).FullName = Mid(Players(asp(n)).LastName _
                   & ", " & Players(asp(n)).FirstName, 1, 28)
            End If

            Players(asp(n)).Drop = 0
            Players(asp(n)).Enrolled = 1
            Players(asp(n)).Status = 0

            ' The country code is taken as validated above. ProFlag is 1 only for an entry of
            ' exactly 1 in an individual ProFlag event, and 0 otherwise.
            If FO(nx).PlayerCountryCode = True Then _
                 Players(asp(n)).CountryCode = TextBox11.Text

            If FO(nx).ProFlag = True And FO(nx).Team = False Then
                If VB.Val(TextBox12.Text) = 1 Then
                    Players(asp(n)).ProFlag = 1
                Else
                    Players(asp(n)).ProFlag = 0
                End If
            Else
                Players(asp(n)).ProFlag = 0
            End If

            If FO(nx).SwissSpreadCode Then
                If Len(TextBox4.Text) > 0 Then
                    Players(asp(n)).ScCode = UCase(TextBox4.Text)
                Else
                    Players(asp(n)).ScCode = " "
                End If
            End If

            If FO(nx).AgeGroup Then
                If Not FO(nx).JSS Then
                    Players(asp(n)).AgeGroup = VB.Val(TextBox4.Text)
                Else
                    Players(asp(n)).AgeGroup = FindJSSagegroup(Players(asp(n)).CountryCode)
                End If
            Else
                If FO(nx).JSS Then
                    Players(asp(n)).AgeGroup = FindJSSagegroup(Players(asp(n)).CountryCode)
                Else
                    If FO(nx).Clan Then
                        If Len(TextBox4.Text) > 0 Then
                            Players(asp(n)).Clan = TextBox4.Text.Trim().ToUpper()
                        Else
                            Players(asp(n)).Clan = ""
                        End If
                    End If
                End If
            End If

            ' Byes or DoubleSeed come from TextBox9 only when the event is none of Prolong, Selim,
            ' BoardGame and Manual, and double elimination also clears Byes. BoardGame or Manual
            ' forces 0 byes. Prolong or Selim alone leave the Byes field as it stands.
            If FO(nx).Prolong = False And FO(nx).Selim = False And FO(nx).BoardGame = False And FO(nx).Manual = False Then
                If FO(nx).DoubleElim = False Then
                    Players(asp(n)).Byes = VB.Val(TextBox9.Text)
                Else
                    Players(asp(n)).DoubleSeed = VB.Val(TextBox9.Text)
                    Players(asp(n)).Byes = 0
                End If
            Else
                If FO(nx).BoardGame = True Or FO(nx).Manual = True Then
                    Players(asp(n)).Byes = 0
                End If
            End If
            Players(asp(n)).PointLoss = 0

            ' A number of 1 gets a JOE label built from FO(nx).JOE as three digits. The counter is
            ' raised and saved at once, so the next placeholder gets a new label. Example: JOE 7
            ' gives JOE007 and leaves the counter at 8.
            If IsNumeric(TextBox3.Text) Then
                Players(asp(n)).Sanct = VB.Val(TextBox3.Text)
                If Players(asp(n)).Sanct = 1 Then 'Setup a JOE number for the Judge/Organizer
                    Players(asp(n)).JOEnumber = "JOE" & Format(FO(nx).JOE, "000")
                    FO(nx).JOE = FO(nx).JOE + 1
                    SaveFO()
                End If
            End If

            Players(asp(n)).Field3 = "0"
            Players(asp(n)).Field4 = "0"
            ' With ratings loaded (upper bound above 2) and a number above 1, the list is scanned
            ' from index 1. The first entry with the same pin supplies Rating1 and Rating2; with
            ' no match, both stay as they were.
            If UseRatings = True Then
                If UBound(Ratings) > 2 Then
                    If Players(asp(n)).Sanct > 1 Then
                        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                        System.Windows.Forms.Application.DoEvents()
                        For i = 1 To UBound(Ratings)
                            If Ratings(i).pin = Players(asp(n)).Sanct Then
                                Players(asp(n)).Rating1 = Ratings(i).Rating1
                                Players(asp(n)).Rating2 = Ratings(i).Rating2
                                Exit For
                            End If
                        Next i
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                    End If
                End If
            End If

            'This appends the record to the filedelt file
            KQH = FreeFile()
            ' The new record is appended as one tab-separated line to filedelt(nx) through a
            ' FreeFile handle. The field order must match the RadioButton5 append further down,
            ' because both write lines to the same file.
            FileOpen(KQH, filedelt(nx), OpenMode.Append)
            linie = CStr(Players(asp(n)).id) & Chr(9) & _
                 CStr(Players(asp(n)).Enrolled) & Chr(9) & _
                 CStr(Players(asp(n)).Status) & Chr(9) & _
                 CStr(Players(asp(n)).Drop) & Chr(9) & _
                 Players(asp(n)).FirstName & Chr(9) & _
                 Players(asp(n)).LastName & Chr(9) & _
                 Players(asp(n)).FullName & Chr(9) & _
                 Players(asp(n)).CountryCode & Chr(9) & _
                 CStr(Players(asp(n)).Sanct) & Chr(9) & _
                 Players(asp(n)).JOEnumber & Chr(9) & _
                 CStr(Players(asp(n)).FixedSeat) & Chr(9) & _
                 CStr(Players(asp(n)).Points) & Chr(9) & _
                 CStr(Players(asp(n)).Carried) & Chr(9) & _
                 CStr(Players(asp(n)).Byes) & Chr(9) & _
                 CStr(Players(asp(n)).ProFlag) & Chr(9) & _
                 CStr(Players(asp(n)).Team) & Chr(9) & _
                 CStr(Players(asp(n)).TeamSeed) & Chr(9) & _
                 CStr(Players(asp(n)).DraftSeat) & Chr(9) & _
                 CStr(Players(asp(n)).Pod) & Chr(9) & _
                 CStr(Players(asp(n)).AgeGroup) & Chr(9) & _
                 Players(asp(n)).ScCode & Chr(9) & _
                 CStr(Players(asp(n)).PointLoss) & Chr(9) & _
                 CStr(Players(asp(n)).Rating2) & Chr(9) & _
                 CStr(Players(asp(n)).DoubleSeed) & Chr(9) & _
                 CStr(Players(asp(n)).DoubleBracket) & Chr(9) & _
                 CStr(Players(asp(n)).Risk2210Units) & Chr(9) & _
                 CStr(Players(asp(n)).Rating1) & Chr(9) & _
                 CStr(Players(asp(n)).Prizes) & Chr(9) & _
                 CStr(Players(asp(n)).PreRegByes) & Chr(9) & _
                 CStr(Players(asp(n)).SkinLoss) & Chr(9) & Players(asp(n)).Clan & Chr(9) & _
                 Players(asp(n)).Field3 & Chr(9) & Players(asp(n)).Field4

            PrintLine(KQH, linie)
            FileClose(KQH)

            ' Only before round 1 and in client mode, the new record is queued as a CPHT line with
            ' code 2. The line carries its names, country, number, byes, ProFlag, age group,
            ' spread code and clan.
            If FO(nx).program = 0 And swClientServer = True And _
               swClient = True Then
                linie = "CPHT" & Chr(9) & _
                    FO(nx).ident & Chr(9) & "2" & Chr(9) & _
                    Players(asp(n)).FirstName & Chr(9) & _
                    Players(asp(n)).LastName & Chr(9) & _
                    Players(asp(n)).FullName & Chr(9) & _
                    Players(asp(n)).CountryCode & Chr(9) & _
                    Players(asp(n)).Sanct.ToString & Chr(9) & _
                    Players(asp(n)).Byes.ToString & Chr(9) & _
                    Players(asp(n)).ProFlag.ToString & Chr(9) & _
                    Players(asp(n)).AgeGroup.ToString & Chr(9) & _
                    Players(asp(n)).ScCode & Chr(9) & _
                    Players(asp(n)).Clan
                H1.ClientTrans.Items.Add(linie)
            End If

            ' After writing and sorting, column 1 of grid 1 is scanned for the new index. A hidden
            ' row is scrolled to the top; a visible one leaves the grid scrolled to row 1.
            Skriv_Linie1(asp(nx))

            SorterGrid1()

            'Select the new player in the enrolled grid
            With AxMSFlexGrid1
                .Redraw = False
                .Col = 1
                For i = 1 To .Rows - 1
                    .Row = i
                    If VB.Val(.Text) = asp(nx) Then
                        If .RowIsVisible(i) = False Then
                            .TopRow = i
                        Else
                            .TopRow = 1
                        End If
                        .Row = i
                        .Col = .Cols - 1
                        .RowSel = i
                        .ColSel = 0
                        Exit For
                    End If
                Next i
                .Redraw = True
            End With

' OnyMatch2 is reached both by the new-record path and by the pre-registered enrolment jump; index
' names the record either way. SaveMatches runs here whenever FO(nx).kampf is above 0.
OnyMatch2:

            'complete the setup of the Matches grid housekeeping
            If FO(nx).kampf > 0 Then SaveMatches()

            'print the player label
            If Me.CheckBox7.CheckState = CheckState.Checked Then
                ' Label printing switches to On Error GoTo JumpOver, so a failure anywhere in
                ' building or printing the label goes straight to the form reset. The statement
                ' after Print restores Resume Next.
                On Error GoTo JumpOver

                ' A fresh PrintDocument is created for every label and printed with
                ' OriginAtMargins off.
                LabelReceipt = New System.Drawing.Printing.PrintDocument()
                With H1.RichTextBoxPrintCtrl1
                    .Font = cFont
                    ' The label text is built in H1.RichTextBoxPrintCtrl1: event number and name,
                    ' then the date with either the format name or LabelText(nx), then the PINmask
                    ' output and FullName.
                    .Text = FO(nx).event_sanct & " " & FO(nx).event_name & Chr(13) _
                    & Chr(10) & FO(nx).event_date & " "
                    If UseLabelText(nx) = False Then
                        .Text = .Text & format_name2(FO(nx).format)
                    Else
                        .Text = .Text & LabelText(nx)
                    End If

                    If UseLabelBarCode(nx) = False Then
                        .Text = .Text & Chr(13) & Chr(10) & Chr(13) _
                         & Chr(10) & PINmask(Players(index).Sanct, index) _
                           & " " & Players(index).FullName
                    Else
                        .Text = .Text & Chr(13) & Chr(10) _
                        & PINmask(Players(index).Sanct, index) _
                          & " " & Players(index).FullName
                        ' With a barcode, the number is wrapped in asterisks on its own last line,
                        ' and the final 12 characters get BarCodeFont. Example: a ten-digit number
                        ' plus two asterisks is exactly 12 characters, so only that starred text
                        ' changes font.
                        .Text = .Text & Chr(13) & Chr(10) & "*" & Format(Players(index).Sanct, "") & "*"
                        .SelectionStart = Len(.Text) - 12
                        .SelectionLength = 12
                        .SelectionFont = BarCodeFont
                    End If
                End With

                LabelReceipt.OriginAtMargins = False

                LabelReceipt.Print()
                On Error Resume Next
            End If

        ElseIf RadioButton5.Checked Then 'new player with loss
            ' RadioButton5 builds a record that is not enrolled. The limit here compares
            ' Enrolled(nx) + 1 with MaxPlayers, not asp(nx) as the enrolled path does.
            If Enrolled(nx) + 1 > MaxPlayers Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(450, 1), MsgBoxStyle.Exclamation)
                GoTo JumpOver
            End If

            ' Only a valid ten-character number is checked for duplicates. Any record with Status
            ' below 99 and the same Sanct counts as one.
            If ValidPin(VB.Val(TextBox3.Text)) = True And Len(TextBox3.Text) = 10 Then
                anumber = VB.Val(TextBox3.Text)

                kampix = 0
                'look to find it
                For i = 1 To asp(nx)
                    If Players(i).Status < 99 Then
                        If anumber = Players(i).Sanct Then
                            kampix = i
                            Exit For
                        End If
                    End If
                Next i

                If kampix > 0 Then 'sanct number duplicated
                    System.Media.SystemSounds.Beep.Play()
                    If LV <> 4 Then
                        k = langL(44, 1) & " " & CStr(anumber) & langL(365, 1) _
                       & Chr(13) & Chr(10)
                        ' i still equals kampix here because the search loop left through Exit
                        ' For. With LV = 4, a fixed suffix follows the name.
                        k = k & Players(i).FullName & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                    Else
                        k = langL(44, 1) & " " & CStr(anumber) & langL(365, 1) _
                      & Chr(13) & Chr(10)
                        k = k & Players(i).FullName & " vorangemeldet." & Chr(13) & Chr(10) & Chr(13) & Chr(10)
                    End If

                    k = k & langL(366, 1)
                    MsgBox(k, MsgBoxStyle.Exclamation)

                    ' The existing record is shown in grid 1 if its index is there, otherwise in
                    ' grid 2. Finding it in either grid ends the click.
                    If asp(nx) > 0 Then
                        'First we'll show the player
                        With AxMSFlexGrid1
                            .Redraw = False
                            .Col = 1
                            index = 0
                            Do
                                index = index + 1
                                If index > (.Rows - 1) Then Exit Do
                                .Row = index
                            Loop Until VB.Val(.Text) = kampix
                            If index < .Rows Then
                                .TopRow = index
                                .Row = index
                                .Col = .Cols - 1
                                .RowSel = index
                                .ColSel = 0
                                .Redraw = True
                                If CheckBox5.Visible Then
                                    If CheckBox5.CheckState = CheckState.Checked Then TextBox3.Text = ""
                                End If
                                .Redraw = True
                                TextBox3.Focus()

                                Exit Sub
                            Else
                                .Redraw = True
                            End If
                        End With

                        With AxMSFlexGrid2
                            .Redraw = False
                            .Col = 1
                            index = 0
                            Do
                                index = index + 1
                                If index > (.Rows - 1) Then Exit Do
                                .Row = index
                            Loop Until VB.Val(.Text) = kampix
                            If index < .Rows Then
                                .TopRow = index
                                .Row = index
                                .Col = .Cols - 1
                                .RowSel = index
                                .ColSel = 0
                                .Redraw = True
                                If CheckBox5.Visible Then
                                    If CheckBox5.CheckState = CheckState.Checked Then TextBox3.Text = ""
                                End If
                                .Redraw = True
                                TextBox3.Focus()
                                Exit Sub
                            Else
                                .Redraw = True
                            End If
                        End With
                    End If
                End If
            ElseIf VB.Val(TextBox3.Text) = 1 Then
                ' A placeholder number of 1 gets its JOE label on slot asp(nx) + 1 before asp(nx)
                ' is raised, so it lands on the record built next. The counter is saved at once.
                Players(asp(nx) + 1).JOEnumber = "JOE" & Format(FO(nx).JOE, "000")
                Players(asp(nx) + 1).Sanct = 1
                FO(nx).JOE = FO(nx).JOE + 1
                SaveFO()
            End If

            asp(nx) = asp(nx) + 1
            CheckMax()

            'sets the default Players array
            index = asp(nx)
            n = nx
            ' The record gets id equal to its own index and Enrolled = 0. The pre-registered
            ' count, not the enrolled one, rises after the append.
            Players(asp(n)).id = asp(nx)
            Players(asp(n)).Enrolled = 0
            Players(asp(n)).Drop = 0
            Players(asp(n)).Status = 0
            Players(asp(n)).FirstName = tjek34(TextBox2.Text.Trim())
            Players(asp(n)).LastName = tjek34(TextBox10.Text.Trim())
            If FO(nx).nSekvens = False Then
                Players(asp(n)).FullName = Mid(Players(asp(n)).FirstName _
                      & " " & Players(asp(n)).LastName, 1, 28)
            Else
                Players(asp(n)).FullName = Mid(Players(asp(n)).LastName _
                   & ", " & Players(asp(n)).FirstName, 1, 28)
            End If
            If FO(nx).PlayerCountryCode Then Players(asp(n)).CountryCode = TextBox11.Text
            If FO(nx).ProFlag = True And FO(nx).Team = False Then
                Players(asp(n)).ProFlag = VB.Val(TextBox12.Text)
            Else
                Players(asp(n)).ProFlag = 0
            End If

            If FO(nx).SwissSpreadCode Then
                If Len(TextBox4.Text) > 0 Then
                    Players(asp(n)).ScCode = UCase(TextBox4.Text)
                Else
                    Players(asp(n)).ScCode = " "
                End If
            End If

            If FO(nx).AgeGroup Then
                If Not FO(nx).JSS Then
                    Players(asp(n)).AgeGroup = VB.Val(TextBox4.Text)
                Else
                    Players(asp(n)).AgeGroup = FindJSSagegroup(Players(asp(n)).CountryCode)
                End If
            Else
                If FO(nx).JSS Then
                    Players(asp(n)).AgeGroup = FindJSSagegroup(Players(asp(n)).CountryCode)
                Else
                    If FO(nx).Clan Then
                        If Len(TextBox4.Text) > 0 Then
                            Players(asp(n)).Clan = TextBox4.Text.Trim().ToUpper()
                        Else
                            Players(asp(n)).Clan = ""
                        End If
                    End If
                End If
            End If

            ' In this path PreRegByes copies the bye count as well, so the requested count is
            ' stored next to the live Byes value.
            If FO(nx).Prolong = False And FO(nx).Selim = False And FO(nx).BoardGame = False And FO(nx).Manual = False Then
                If FO(nx).DoubleElim = False Then
                    Players(asp(n)).Byes = VB.Val(TextBox9.Text)
                    Players(asp(n)).PreRegByes = Players(asp(n)).Byes
                Else
                    Players(asp(n)).DoubleSeed = VB.Val(TextBox9.Text)
                    Players(asp(n)).Byes = 0
                End If
            Else
                If FO(nx).BoardGame = True Or FO(nx).Manual = True Then
                    Players(asp(n)).Byes = 0
                End If
            End If

            ' Sanct is only taken from entries longer than three characters. A placeholder 1 was
            ' already set on the slot above.
            If Len(TextBox3.Text) > 3 Then
                Players(asp(n)).Sanct = VB.Val(TextBox3.Text)
            End If

            Players(asp(n)).PointLoss = 0
            ' The record starts with PointLoss and Rating2 at 0, and no ratings lookup is done in
            ' this path.
            Players(asp(n)).Rating2 = 0

            If FO(nx).Clan = False Then Players(asp(n)).Clan = ""
            Players(asp(n)).Field3 = "0"
            Players(asp(n)).Field4 = "0"

            KQH = FreeFile()

            FileOpen(KQH, filedelt(nx), OpenMode.Append)
            ' An empty JOE label is stored as a single space before the line is built. The line
            ' uses the same field order as the enrolled append, so both record kinds share one
            ' column layout.
            If Len(Players(asp(n)).JOEnumber) = 0 Then Players(asp(n)).JOEnumber = " "
            linie = CStr(Players(asp(n)).id) & Chr(9) & _
                 CStr(Players(asp(n)).Enrolled) & Chr(9) & _
                 CStr(Players(asp(n)).Status) & Chr(9) & _
                 CStr(Players(asp(n)).Drop) & Chr(9) & _
                 Players(asp(n)).FirstName & Chr(9) & _
                 Players(asp(n)).LastName & Chr(9) & _
                 Players(asp(n)).FullName & Chr(9) & _
                 Players(asp(n)).CountryCode & Chr(9) & _
                 CStr(Players(asp(n)).Sanct) & Chr(9) & _
                 Players(asp(n)).JOEnumber & Chr(9) & _
                 CStr(Players(asp(n)).FixedSeat) & Chr(9) & _
                 CStr(Players(asp(n)).Points) & Chr(9) & _
                 CStr(Players(asp(n)).Carried) & Chr(9) & _
                 CStr(Players(asp(n)).Byes) & Chr(9) & _
                 CStr(Players(asp(n)).ProFlag) & Chr(9) & _
                 CStr(Players(asp(n)).Team) & Chr(9) & _
                 CStr(Players(asp(n)).TeamSeed) & Chr(9) & _
                 CStr(Players(asp(n)).DraftSeat) & Chr(9) & _
                 CStr(Players(asp(n)).Pod) & Chr(9) & _
                 CStr(Players(asp(n)).AgeGroup) & Chr(9) & _
                 Players(asp(n)).ScCode & Chr(9) & _
                 CStr(Players(asp(n)).PointLoss) & Chr(9) & _
                 CStr(Players(asp(n)).Rating2) & Chr(9) & _
                 CStr(Players(asp(n)).DoubleSeed) & Chr(9) & _
                 CStr(Players(asp(n)).DoubleBracket) & Chr(9) & _
                 CStr(Players(asp(n)).Risk2210Units) & Chr(9) & _
                 CStr(Players(asp(n)).Rating1) & Chr(9) & _
                 CStr(Players(asp(n)).Prizes) & Chr(9) & _
                 CStr(Players(asp(n)).PreRegByes) & Chr(9) & _
                 CStr(Players(asp(n)).SkinLoss) & Chr(9) & _
                 Players(asp(n)).Clan & Chr(9) & _
                 Players(asp(n)).Field3 & Chr(9) & _
                 Players(asp(n)).Field4

            PrintLine(KQH, linie)
            FileClose(KQH)

            ' The row goes to grid 2 through Skriv_Linie2 and the grid is sorted. The
            ' pre-registered count rises, and the new index is looked up on column 1 and selected.
            Skriv_Linie2(index)
            SorterGrid2()
            PreRegistered(nx) = PreRegistered(nx) + 1

            'Display the New-Player with loss
            With AxMSFlexGrid2
                .Redraw = False
                .Col = 1
                For i = 1 To .Rows
                    .Row = i
                    If VB.Val(.Text) = asp(nx) Then
                        .TopRow = i
                        .Row = i
                        .Col = .Cols - 1
                        .RowSel = i
                        .ColSel = 0
                        Exit For
                    End If
                Next i
                .Redraw = True
            End With
        ElseIf RadioButton6.Checked Then
            'Changing a PreRegistered player's data

            With AxMSFlexGrid2
                ' The edited record's index is read from column 1 of grid 2 at huskrow2, so
                ' huskrow2 must still point at the selected pre-registered row. Redraw stays off
                ' until the row is reselected after FyldAX2.
                .Redraw = False
                .Row = huskrow2
                .Col = 1
                oops = VB.Val(.Text)
            End With

            n = oops

            Players(n).FirstName = tjek34(TextBox2.Text.Trim())
            Players(n).LastName = tjek34(TextBox10.Text.Trim())

            If FO(nx).nSekvens = False Then
                If Len(Players(n).FirstName) > 0 Then
                    Players(n).FullName = Mid(Players(n).FirstName & " " & _
                            Players(n).LastName, 1, 28)
                Else
                    Players(n).FullName = Mid(Players(n).LastName, 1, 28)
                End If
            Else
                'Dette er i efternavn foerst format
                If Len(Players(n).LastName) > 0 Then
                    Players(n).FullName = Mid(Players(n).LastName & ", " & _
                        Players(n).FirstName, 1, 28)
                Else
                    Players(n).FullName = Mid(Players(n).FirstName, 1, 28)
                End If
            End If

            If FO(nx).PlayerCountryCode Then Players(n).CountryCode = TextBox11.Text

            ' Only a number that passes ValidPin replaces Sanct. A placeholder 1 gets a JOE label
            ' only when the current label is not six characters long, the length of "JOE" plus
            ' three digits, so an existing label is kept.
            If ValidPin(VB.Val(TextBox3.Text)) Then
                Players(n).Sanct = VB.Val(TextBox3.Text)
                anumber = Players(n).Sanct
            Else
                'if the JOE placeholder hasn't yet been assigned, it is done now
                If VB.Val(TextBox3.Text) = 1 Then
                    If Len(Players(n).JOEnumber) <> 6 Then
                        Players(n).JOEnumber = "JOE" & Format(FO(nx).JOE, "000")
                        FO(nx).JOE = FO(nx).JOE + 1
                        SaveFO()
                        Players(n).Sanct = 1
                    End If
                End If
            End If

            ' In this path the spread code excludes the other uses of TextBox4: with
            ' SwissSpreadCode on, age group and clan are left untouched.
            If FO(nx).SwissSpreadCode Then
                If Len(TextBox4.Text) > 0 Then
                    Players(n).ScCode = TextBox4.Text.Trim().ToUpper()
                Else
                    Players(n).ScCode = " "
                End If
            Else
                If FO(nx).AgeGroup Then
                    If Not FO(nx).JSS Then
                        Players(n).AgeGroup = VB.Val(TextBox4.Text)
                    Else
                        Players(n).AgeGroup = FindJSSagegroup(Players(n).CountryCode)
                    End If
                Else
                    If FO(nx).JSS Then
                        Players(n).AgeGroup = FindJSSagegroup(Players(n).CountryCode)
                    Else
                        If FO(nx).Clan Then
                            If Len(TextBox4.Text) > 0 Then
                                Players(n).Clan = TextBox4.Text.Trim().ToUpper()
                            Else
                                Players(n).Clan = ""
                            End If
                        End If
                    End If
                End If
            End If

            If FO(nx).ProFlag = True And FO(nx).Team = False Then
                If VB.Val(TextBox12.Text) = 1 Then
                    Players(n).ProFlag = 1
                Else
                    Players(n).ProFlag = 0
                End If
            End If

            ' For individual events that are not Prolong, BoardGame or Manual, Byes and PreRegByes
            ' follow TextBox9. tWorld events are the exception: they re-store the country code
            ' upper-cased instead. Team events take TextBox9 as TeamSeed.
            If FO(nx).Team = False Then
                If FO(nx).Prolong = False And FO(nx).BoardGame = False _
                  And FO(nx).Manual = False Then
                    If FO(nx).tWorld = False Then
                        Players(n).Byes = VB.Val(TextBox9.Text)
                        Players(n).PreRegByes = Players(n).Byes
                    Else
                        If FO(nx).PlayerCountryCode Then
                            Players(n).CountryCode = TextBox11.Text.Trim().ToUpper()
                        End If
                    End If
                End If
            Else
                Players(n).TeamSeed = VB.Val(TextBox9.Text)
            End If

            ' FyldAX2 refills grid 2. The edited record is then found by its index on column 1 and
            ' scrolled into view only when hidden.
            FyldAX2()

            index = 0
            With AxMSFlexGrid2
                .Redraw = False
                .Col = 1
                Do
                    index = index + 1
                    If index > (.Rows - 1) Then Exit Do
                    .Row = index
                Loop Until VB.Val(.Text) = oops
                If index < .Rows Then
                    If Not .RowIsVisible(index) Then
                        .TopRow = index
                    End If
                    .Row = index
                    .Col = .Cols - 1
                    .RowSel = index
                    .ColSel = 0
                End If

                .Redraw = True
            End With
            Me.Cursor = System.Windows.Forms.Cursors.Default
        ElseIf RadioButton1.Checked Then
            'RadioButton1.checked is the Update Player Button

            'Validate the player is 'proper'
            If oops < 1 Or oops > asp(nx) Then
                ' RadioButton1 edits an enrolled record, so oops must be a valid index. A number
                ' above 1 must pass ValidPin and must not belong to another record, which
                ' LonelyPinExcl tests while leaving oops out.
                System.Media.SystemSounds.Beep.Play()
                If TextBox1.ReadOnly = False Then TextBox1.Focus()
                Exit Sub
            End If

            ' Verify whether the data entry is unique to this tournament
            If VB.Val(TextBox3.Text) > 1 Then
                TextBox3.Text = TextBox3.Text.Trim()
                If ValidPin(VB.Val(TextBox3.Text)) = False Then
                    MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
                    TextBox3.Focus()
                    Exit Sub
                End If

                If IsNumeric(TextBox3.Text) Then
                    If LonelyPinExcl(VB.Val(TextBox3.Text), oops) > 0 Then
                        TextBox3.Focus()
                        Exit Sub
                    End If
                End If
            End If

            'Changing the bye count; this ONLY applies if we are NOT in a team environment
            If FO(nx).Prolong = False Then
                ' Bye changes apply only to individual events outside double elimination. In
                ' client mode, changing the bye count or the number of an existing record is
                ' refused with a message.
                If FO(nx).Team = False And FO(nx).DoubleElim = False Then
                    ' r is the requested bye count and oldByes the stored one. Nothing about byes
                    ' changes unless they differ and TextBox9 is visible.
                    r = VB.Val(TextBox9.Text)
                    oldByes = Players(oops).Byes
                    If swClientServer = True Then
                        If swClient = True Then
                            If r <> oldByes And TextBox9.Visible Then
                                MsgBox(langL(540, 1), MsgBoxStyle.Exclamation)
                                If TextBox9.Visible Then
                                    TextBox9.Focus()
                                End If
                                Exit Sub
                            End If
                            If Players(oops).Sanct <> CLng(VB.Val(TextBox3.Text)) Then
                                MsgBox(langL(542, 1), MsgBoxStyle.Exclamation)
                                TextBox3.Focus()
                                Exit Sub
                            End If
                        End If
                    End If
                    If r <> oldByes And TextBox9.Visible Then

                        ' A new bye count above 3 is refused, and so is lowering the count below
                        ' both the old count and the round in play. Example: with old 2 and p 2, a
                        ' request for 1 is refused and 3 is allowed. With old 2 and p 1, a request
                        ' for 1 is allowed.
                        If r > 3 Or (r < oldByes And r < p) Then
                            System.Media.SystemSounds.Beep.Play()
                            TextBox9.Focus()
                            Exit Sub
                        End If
                        Players(oops).Byes = r
                        Players(oops).PreRegByes = r
                        ' Once a round is set up, the record's round-p match is searched among
                        ' slots 1 to asp(nx) \ 2, so 9 records search slots 1 to 4. Its opponent,
                        ' if found, and the record itself both get byeNo with FO(nx).pover points,
                        ' and the opponents are saved.
                        If p > 0 Then

                            n = 0
                            For i = 1 To asp(nx) \ 2
                                If (Matches(nx, i, p).match > 0) Then
                                    If Matches(nx, i, p).a = oops Or Matches(nx, i, p).b = oops Then
                                        If Matches(nx, i, p).a = oops Then
                                            n = Matches(nx, i, p).b
                                        Else
                                            n = Matches(nx, i, p).a
                                        End If
                                        Exit For
                                    End If
                                End If
                            Next i

                            If n > 0 Then
                                'The opponent gets a bye for this round
                                Oppon(nx, n, p).opponent = byeNo
                                Oppon(nx, n, p).points = FO(nx).pover
                            End If

                            Oppon(nx, oops, p).opponent = byeNo
                            Oppon(nx, oops, p).points = FO(nx).pover
                            SaveOpponents()

                            ' When the round is beyond kampf and the count was raised, the first
                            ' round-p match holding the record is cleared if one of its sides
                            ' equals Oppon(nx, Oppon(nx, oops, p).opponent, p).opponent. That
                            ' value is read after the bye was written. The matches are then saved.
                            If p > kampf And r > oldByes Then
                                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                                For i = 1 To asp(nx) \ 2
                                    If Matches(nx, i, p).a = oops _
                                      Or Matches(nx, i, p).b = oops Then
                                        If Matches(nx, i, p).match > 0 Then
                                            If Matches(nx, i, p).a = Oppon(nx, Oppon(nx, oops, p).opponent, p).opponent _
                                             Or Matches(nx, i, p).b = Oppon(nx, Oppon(nx, oops, p).opponent, p).opponent _
                                             Then
                                                Matches(nx, i, p).match = 0
                                                Matches(nx, i, p).a = 0
                                                Matches(nx, i, p).b = 0
                                                Matches(nx, i, p).da = 0
                                                Matches(nx, i, p).db = 0
                                                Matches(nx, i, p).dd = 0
                                                Exit For
                                            End If
                                        End If
                                    End If
                                Next i
                                Me.Cursor = System.Windows.Forms.Cursors.Default
                                MsgBox(langL(1701, 1), MsgBoxStyle.Information)
                                SaveMatches()
                            End If
                        End If
                    End If
                End If
            End If

            ' A second uniqueness check runs when there are two or more records. A number above 1
            ' held by another record ends the click, and TextBox3 is cleared only in scanner mode.
            If asp(nx) > 1 Then
                If Len(TextBox3.Text) > 0 Then
                    TextBox3.Text = TextBox3.Text.Trim()
                    If IsNumeric(TextBox3.Text) Then
                        If VB.Val(TextBox3.Text) > 1 Then
                            index = LonelyPinExcl(VB.Val(TextBox3.Text), oops)
                            If index > 0 Then
                                If CheckBox5.Visible Then
                                    If CheckBox5.CheckState = System.Windows.Forms.CheckState.Checked Then
                                        TextBox3.Text = ""
                                        TextBox3.Focus()
                                    End If
                                End If
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If

            ' Team records must satisfy check_seed before anything is written.
            If FO(nx).Team = True Then
                If check_seed(oops) = False Then Exit Sub
            End If

            ' In double elimination, once a round exists a seed above 0 cannot be changed. Before
            ' any round, the seed is taken straight from TextBox9.
            If p > 0 And FO(nx).DoubleElim = True Then
                If Players(oops).DoubleSeed > 0 Then
                    If VB.Val(TextBox9.Text) <> Players(oops).DoubleSeed Then
                        MsgBox(langL(1934, 1), MsgBoxStyle.Information)
                        TextBox9.Focus()
                        Exit Sub
                    End If
                End If
            ElseIf FO(nx).DoubleElim = True Then
                Players(oops).DoubleSeed = VB.Val(TextBox9.Text)
            End If

            'Set the Name data for the effected player's record
            n = oops

            Players(n).FirstName = tjek34(TextBox2.Text.Trim())
            Players(n).LastName = tjek34(TextBox10.Text.Trim())

            If FO(nx).nSekvens = False Then
                If Len(Players(n).FirstName) > 0 Then
                    Players(n).FullName = Mid(Players(n).FirstName _
                       & " " & Players(n).LastName, 1, 28)
                Else
                    Players(n).FullName = Mid(Players(n).LastName, 1, 28)
                End If
            Else
                'Dette er i efternavn foerst format
                If Len(Players(n).LastName) > 0 Then
                    Players(n).FullName = Mid(Players(n).LastName _
                       & ", " & Players(n).FirstName, 1, 28)
                Else
                    Players(n).FullName = Mid(Players(n).FirstName, 1, 28)
                End If
            End If

            ' A changed number after round 0 only draws a notice, and not in Manual events. The
            ' new value is still stored.
            If p > 0 Then
                If (Len(TextBox3.Text) > 0) Then
                    If VB.Val(TextBox3.Text) <> Players(n).Sanct _
                     And FO(nx).Manual = False Then
                        MsgBox(langL(402, 1), MsgBoxStyle.Information)
                    End If
                End If
            End If

            Players(n).Sanct = VB.Val(TextBox3.Text)

            ' A placeholder 1 gets a JOE label when the stored label is shorter than six
            ' characters. The raised counter is saved by SaveFO at the end of this path.
            If Players(n).Sanct = 1 Then
                If Len(Players(n).JOEnumber) < 6 Then
                    Players(n).JOEnumber = "JOE" & Format(FO(nx).JOE, "000")
                    FO(nx).JOE = FO(nx).JOE + 1
                End If
            End If

            ' Any nonzero TextBox12 entry stores ProFlag as 1.
            If FO(nx).ProFlag = True And FO(nx).Team = False Then
                If VB.Val(TextBox12.Text) = 0 Then
                    Players(n).ProFlag = 0
                Else
                    Players(n).ProFlag = 1
                End If
            End If

            If FO(nx).PlayerCountryCode = True And FO(nx).Team = False Then
                Players(n).CountryCode = TextBox11.Text.Trim().ToUpper()
            End If

            ' The spread code is stored upper-cased, with a single space for an empty box. Age
            ' group, JSS and clan are handled only when the spread code is off.
            If FO(nx).SwissSpreadCode Then
                Players(n).ScCode = TextBox4.Text.Trim().ToUpper()
                If Len(Players(n).ScCode) = 0 Then Players(n).ScCode = " "
            Else
                If FO(nx).AgeGroup = True Then
                    If Not FO(nx).JSS Then
                        Players(n).AgeGroup = VB.Val(TextBox4.Text)
                    Else
                        Players(n).AgeGroup = FindJSSagegroup(Players(n).CountryCode)
                    End If

                Else
                    If FO(nx).JSS Then
                        Players(n).AgeGroup = FindJSSagegroup(Players(n).CountryCode)

                    ElseIf FO(nx).Clan = True Then
                        If Len(TextBox4.Text) > 0 Then
                            Players(n).Clan = TextBox4.Text.Trim().ToUpper()
                        Else
                            Players(n).Clan = ""
                        End If
                    End If
                End If
            End If

            ' Team records take Team from TextBox4 and TeamSeed from TextBox9. For team numbers up
            ' to MaxTeams, a seed of 1, 2 or 3 places oops in p1, p2 or p3 of that team. Any other
            ' seed only beeps, but Team and TeamSeed stay as entered.
            If FO(nx).Team = True Then
                Players(n).Team = VB.Val(TextBox4.Text)
                Players(n).TeamSeed = VB.Val(TextBox9.Text)
                If MaxTeams >= Players(n).Team Then
                    Select Case Players(n).TeamSeed
                        Case 1
                            Team(Players(n).Team).p1 = oops

                        Case 2
                            Team(Players(n).Team).p2 = oops

                        Case 3
                            Team(Players(n).Team).p3 = oops

                        Case Else
                            System.Media.SystemSounds.Beep.Play()

                    End Select
                End If
            End If

            ' The old grid-1 row at huskrow1 is removed before the record is rewritten, so
            ' huskrow1 must be the edited record's row. With a single data row, the grid is cut to
            ' row 0 instead.
            If AxMSFlexGrid1.Rows > 2 Then
                AxMSFlexGrid1.RemoveItem(huskrow1)
            Else
                AxMSFlexGrid1.Rows = 1
            End If

            Skriv_Linie1(oops)

            SorterGrid1()

            ' In client mode, in round 0 and for numbers above 1 only, the edit is queued as a
            ' CPHT line with code 3.
            If swClientServer = True Then
                If swClient = True And FO(nx).program = 0 Then
                    If Players(n).Sanct > 1 Then
                        linie = "CPHT" & Chr(9) & FO(nx).ident & Chr(9) & "3" & Chr(9) & _
                            Players(n).Sanct.ToString & Chr(9) & Players(n).FirstName & Chr(9) & _
                            Players(n).LastName & Chr(9) & Players(n).FullName & Chr(9) & _
                            Players(n).CountryCode & Chr(9) & _
                            Players(n).ProFlag.ToString & Chr(9) & Players(n).AgeGroup.ToString & Chr(9) & _
                            Players(n).Clan
                        H1.ClientTrans.Items.Add(linie)
                    End If
                End If
            End If

            With AxMSFlexGrid1
                .Redraw = False
                index = 0
                .Col = 1
                Do
                    index = index + 1
                    If index > (.Rows - 1) Then Exit Do
                    .Row = index
                Loop Until VB.Val(.Text) = oops
                If index < .Rows Then
                    If Not .RowIsVisible(index) Then
                        .TopRow = index
                    End If
                    .Row = index
                    .Col = .Cols - 1
                    .RowSel = index
                    .ColSel = 0
                End If
                .Redraw = True
            End With

            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            ' SaveFO keeps any JOE counter change made above, and SavePlayers writes the edited
            ' record.
            SaveFO()
            SavePlayers()

            Me.Cursor = System.Windows.Forms.Cursors.Default

        ElseIf RadioButton2.Checked Or RadioButton8.Checked Then

            'Removing a player without loss
            If p > 0 And FO(nx).Selim = True Then
                ' RadioButton2 and RadioButton8 both drop a player. In Selim events with a round
                ' under way, only BoardGame events may drop. For the others, RadioButton2 shows a
                ' message and both modes reset through LoadAndEdit.
                If FO(nx).BoardGame = False Then
                    If RadioButton2.Checked Then
                        MsgBox(langL(183, 1), MsgBoxStyle.Information)
                    End If
                    GoTo LoadAndEdit
                End If
            End If

            ' Goodbye is True only while R1 and R3, when they exist, have their Button2 clicked.
            ' It is set back before the drop goes on.
            Goodbye = True
            If Not R1 Is Nothing Then
                R1.Button2.PerformClick()
            End If
            If Not R3 Is Nothing Then
                R3.Button2.PerformClick()
            End If
            Goodbye = False

            'Because we're dropping a player, we just have to track PLAYER NO.
            If oops < 1 Or oops > asp(nx) Then
                ' Either drop mode needs oops to be an existing index.
                System.Media.SystemSounds.Beep.Play()
                If TextBox1.ReadOnly = False Then TextBox1.Focus()

                Exit Sub
            End If

            If RadioButton8.Checked Then
                'The late dropper is dropped without loss from the round that is entered

                If Players(oops).Status = 77 Or Players(oops).Status = 78 Then
                    ' A record with Status 77 or 78 cannot be dropped late; langL(37, 1) is shown
                    ' and the form resets.
                    MsgBox(langL(37, 1), MsgBoxStyle.Information)
                    GoTo LoadAndEdit
                End If

                ' Matches and opponents are saved before the dialog, so the stored state is
                ' current even if the user then cancels.
                SaveMatches()
                SaveOpponents()

                Do
                    ' The user enters the drop round r, offered as p - 1; rounds r + 1 to p are
                    ' the ones cleared below. A reply that is not above 0, Cancel included, ends
                    ' the click. An enrolled record that is already dropped refuses any round at
                    ' or after its current Drop. Otherwise only 1 to p - 1 is accepted, and other
                    ' values beep and ask again.
                    r = VB.Val(InputBox(langL(815, 1), "", (p - 1).ToString))
                    If Not r > 0 Then Exit Sub

                    If r >= Players(oops).Drop And Players(oops).Drop > 0 And Players(oops).Enrolled = 1 Then
                        System.Media.SystemSounds.Beep.Play()
                        Select Case LV
                            Case 4
                                k = langL(816, 1) & CStr(Players(oops).Drop) & " gedropt."
                            Case Else
                                k = langL(816, 1) & CStr(Players(oops).Drop)
                        End Select

                        MsgBox(k, MsgBoxStyle.Exclamation)
                    ElseIf r > 0 And r <= p - 1 Then
                        Select Case LV
                            Case 4
                                k = langL(818, 1) & Chr(13) & Chr(10) & CStr(r + 1) _
                                & "-" & CStr(p) & " erhalten ein Freilos."
                                svar = MsgBox(k, MsgBoxStyle.OkCancel)
                            Case Else
                                svar = MsgBox(langL(818, 1) & CStr(r + 1) _
                                & "-" & CStr(p), MsgBoxStyle.OkCancel)
                        End Select

                        ' On OK, Drop becomes r and Status 1. In each round from r + 1 to p, the
                        ' record's match among slots 1 to asp(nx) \ 2 is cleared, its opponent
                        ' gets byeNo with FO(nx).pover points, and the record's own Oppon entry is
                        ' zeroed. Example: p = 5 and r = 3 clears its matches in rounds 4 and 5.
                        If svar = MsgBoxResult.Ok Then
                            Players(oops).Drop = r
                            Players(oops).Status = 1
                            For i = r + 1 To p
                                For index = 1 To asp(nx) \ 2
                                    If Matches(nx, index, i).match > 0 Then
                                        If Matches(nx, index, i).a = oops _
                                         Or Matches(nx, index, i).b = oops Then

                                            'The opponent of the dropped player gets a bye
                                            If Matches(nx, index, i).a = oops Then
                                                Oppon(nx, Matches(nx, index, i).b, i).opponent = byeNo
                                                Oppon(nx, Matches(nx, index, i).b, i).points = FO(nx).pover
                                            Else
                                                Oppon(nx, Matches(nx, index, i).a, i).opponent = byeNo
                                                Oppon(nx, Matches(nx, index, i).a, i).points = FO(nx).pover
                                            End If
                                            Oppon(nx, oops, i).opponent = 0
                                            Oppon(nx, oops, i).points = 0

                                            Matches(nx, index, i).match = 0
                                            Matches(nx, index, i).a = 0
                                            Matches(nx, index, i).b = 0
                                            Matches(nx, index, i).da = 0
                                            Matches(nx, index, i).db = 0
                                            Matches(nx, index, i).dd = 0
                                            Exit For
                                        End If
                                    End If
                                Next index
                            Next i

                            ' Pods are updated for drafts, both tables are saved, and a Late Drop
                            ' line with the index and round is appended to filelog(nx) before
                            ' JumpOver. Cancel on the confirmation ends the click with no further
                            ' change.
                            If FO(nx).Draft = True And FO(nx).pods > 0 Then
                                Drop_Pod(oops)
                            End If

                            SaveMatches()
                            SaveOpponents()

                            KQH = FreeFile()
                            FileOpen(KQH, filelog(nx), OpenMode.Append)
                            WriteLine(KQH, TimeStamp(), _
                               "Late Drop player " & CStr(oops) & " by round " & CStr(r))
                            FileClose(KQH)
                            GoTo JumpOver
                        End If
                        Exit Sub
                    Else
                        System.Media.SystemSounds.Beep.Play()
                    End If
                Loop
            End If

            'This is the oops = player to removal without loss
            n = 0
            ' For individual events, RadioButton2 refuses a record that is already dropped (Drop
            ' above 0, Status not 77, enrolled) and any record with Status 77 or 78.
            If RadioButton2.Checked = True And Not FO(nx).Team Then
                If Players(oops).Drop > 0 And Players(oops).Status <> 77 _
                    And Players(oops).Enrolled = 1 Then
                    'Player already has been dropped
                    MsgBox(langL(370, 1), MsgBoxStyle.Information)
                    GoTo LoadAndEdit
                End If

                If Players(oops).Status = 77 Or Players(oops).Status = 78 Then
                    MsgBox(langL(37, 1), MsgBoxStyle.Information)
                    GoTo LoadAndEdit
                End If

                ' When round p is beyond kampf, the record's match r in round p is found. n
                ' becomes 1 when any of that match's da, db or dd fields is above 0.
                If p > kampf Then
                    'find the match of the player in the current round
                    r = 0

                    For i = 1 To asp(nx) \ 2

                        If Matches(nx, i, p).a = oops Or _
                            Matches(nx, i, p).b = oops Then

                            r = i

                            If Matches(nx, i, p).da > 0 _
                             Or Matches(nx, i, p).db > 0 Or _
                              Matches(nx, i, p).dd > 0 Then
                                n = 1
                            End If
                        End If
                        If r > 0 Then Exit For
                    Next i

                    If r > 0 And n = 0 Then

                        ' side is 2 when the dropping record is side a and 3 when it is side b.
                        ' The branches below use side to pick the record and, after flipping it,
                        ' the opponent.
                        If Matches(nx, r, p).a = oops Then
                            side = 2
                        Else
                            side = 3
                        End If

                        ' The first question needs OK. The later ones combine OkCancel with
                        ' AbortRetryIgnore, which as flags equals YesNoCancel, so Yes, No and
                        ' Cancel are the answers tested. Yes on langL(799) drops only this record
                        ' and hands the opponent the match. No leads to langL(800), where Yes
                        ' drops both players and No leads to a third question. Cancel on any of
                        ' them resets the form.
                        svar = MsgBox(langL(372, 1), _
                            MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, langL(371, 1))

                        If svar <> MsgBoxResult.Ok Then GoTo LoadAndEdit

                        svar = MsgBox(langL(799, 1), _
                            MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore _
                            Or MsgBoxStyle.Question)

                        If svar = MsgBoxResult.Cancel Then GoTo LoadAndEdit

                        If Not svar = MsgBoxResult.Yes Then
                            svar = MsgBox(langL(800, 1), MsgBoxStyle.OkCancel Or _
                                MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question)

                            If svar = MsgBoxResult.Cancel Then GoTo LoadAndEdit

                            If svar = MsgBoxResult.No Then
                                svar = MsgBox(langL(899, 1), MsgBoxStyle.OkCancel _
                                     Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, langL(465, 1))

                                If svar = MsgBoxResult.Cancel Then GoTo LoadAndEdit

                                ' Yes on the third question drops this record and gives the
                                ' opponent a bye instead of a result. Drafts update pods first.
                                ' With kampf above 0 the drop round is kampf; otherwise the record
                                ' is dropped at round 1, or, when p is 0, marked Status 99 and not
                                ' enrolled.
                                If svar = MsgBoxResult.Yes Then

                                    If FO(nx).Draft = True And FO(nx).pods > 0 Then
                                        If side = 2 Then
                                            Drop_Pod(Matches(nx, r, p).a)
                                        ElseIf side = 3 Then
                                            Drop_Pod(Matches(nx, r, p).b)
                                        End If
                                    End If

                                    If kampf > 0 Then
                                        If side = 2 Then
                                            Players(Matches(nx, r, p).a).Drop = kampf
                                            Players(Matches(nx, r, p).a).Status = 1
                                        ElseIf side = 3 Then
                                            Players(Matches(nx, r, p).b).Drop = kampf
                                            Players(Matches(nx, r, p).b).Status = 1
                                        End If
                                    Else
                                        If p = 0 Then
                                            If side = 2 Then
                                                Players(Matches(nx, r, p).a).Status = 99
                                                Players(Matches(nx, r, p).a).Enrolled = 0
                                            ElseIf side = 3 Then
                                                Players(Matches(nx, r, p).b).Status = 99
                                                Players(Matches(nx, r, p).b).Enrolled = 0
                                            End If
                                        Else
                                            If side = 2 Then
                                                Players(Matches(nx, r, p).a).Drop = 1
                                                Players(Matches(nx, r, p).a).Status = 1
                                            ElseIf side = 3 Then
                                                Players(Matches(nx, r, p).b).Drop = 1
                                                Players(Matches(nx, r, p).b).Status = 1
                                            End If
                                        End If
                                    End If

                                    'Remove the player from AxMSFlexGrid1
                                    index = -1
                                    ' The dropped record's grid row is found with FindLinie1 and
                                    ' removed. It is rewritten only while still enrolled, so a
                                    ' record taken out of the event leaves grid 1.
                                    If side = 2 Then
                                        index = FindLinie1(Matches(nx, r, p).a)
                                    ElseIf side = 3 Then
                                        index = FindLinie1(Matches(nx, r, p).b)
                                    End If

                                    If index > 0 Then
                                        If AxMSFlexGrid1.Rows > 2 Then
                                            AxMSFlexGrid1.RemoveItem(index)
                                        Else
                                            AxMSFlexGrid1.Rows = 1 'Clear
                                        End If
                                    End If

                                    If side = 2 Then
                                        If Players(Matches(nx, r, p).a).Enrolled = 1 Then
                                            Skriv_Linie1(Matches(nx, r, p).a)
                                        End If
                                    ElseIf side = 3 Then
                                        If Players(Matches(nx, r, p).b).Enrolled = 1 Then
                                            Skriv_Linie1(Matches(nx, r, p).b)
                                        End If
                                    End If

                                    SorterGrid1()
                                    Count_Players()
                                    SaveFO()

                                    ' side is flipped to name the remaining player, who receives
                                    ' byeNo with FO(nx).pover points.
                                    If side = 2 Then
                                        side = 3
                                    Else
                                        side = 2
                                    End If

                                    'The remaining player is set to the BYE level
                                    If side = 2 Then
                                        Oppon(nx, Matches(nx, r, p).a, p).opponent = byeNo
                                        Oppon(nx, Matches(nx, r, p).a, p).points = FO(nx).pover
                                    ElseIf side = 3 Then
                                        Oppon(nx, Matches(nx, r, p).b, p).opponent = byeNo
                                        Oppon(nx, Matches(nx, r, p).b, p).points = FO(nx).pover
                                    End If

                                    ' With FO(nx).pc set, the match is cleared, except that slot 1
                                    ' keeps its match number and gets dd = 1 with both sides
                                    ' zeroed. Without it, the match stays and da and db are set to
                                    ' 99.
                                    If FO(nx).pc = True Then
                                        If r > 1 Then
                                            'Cancel the match - a drop to no match played
                                            Matches(nx, r, p).match = 0
                                            Matches(nx, r, p).a = 0
                                            Matches(nx, r, p).b = 0
                                            Matches(nx, r, p).da = 0
                                            Matches(nx, r, p).db = 0
                                            Matches(nx, r, p).dd = 0
                                        Else
                                            'Cancel the match - a drop to no match played
                                            Matches(nx, 1, p).a = 0
                                            Matches(nx, 1, p).b = 0
                                            Matches(nx, 1, p).da = 0
                                            Matches(nx, 1, p).db = 0
                                            Matches(nx, 1, p).dd = 1
                                        End If
                                    Else
                                        Matches(nx, r, p).da = 99
                                        Matches(nx, r, p).db = 99
                                    End If
                                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                                    SaveMatches()
                                    SaveOpponents()
                                    Me.Cursor = System.Windows.Forms.Cursors.Default
                                    GoTo JumpOver
                                End If

                                ' No on the third question leads to langL(388). Yes there resets
                                ' the form; No goes on.
                                svar = MsgBox(langL(388, 1), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
                                If svar = MsgBoxResult.Yes Then GoTo LoadAndEdit

                                System.Media.SystemSounds.Beep.Play()
                                ' Outside drafts, the user confirms a table number shown as r +
                                ' sTable(nx, p), with Cancel as default. On OK the record gets
                                ' Drop = kampf and Status 1, or Status 99 and not enrolled when
                                ' kampf is 0. The remaining player is then copied into both sides
                                ' of the match: a = 4 and b = 9 with 4 dropping leaves a = 9 and b
                                ' = 9. Drafts get langL(995) and no change.
                                If Not FO(nx).Draft Then
                                    svar = MsgBox(langL(900, 1) & CStr(r + sTable(nx, p)), _
                                        MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)
                                    If svar = MsgBoxResult.Ok Then
                                        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                                        If kampf > 0 Then
                                            If side = 2 Then
                                                Players(Matches(nx, r, p).a).Drop = kampf
                                                Players(Matches(nx, r, p).a).Status = 1
                                            ElseIf side = 3 Then
                                                Players(Matches(nx, r, p).b).Drop = kampf
                                                Players(Matches(nx, r, p).b).Status = 1
                                            End If
                                        Else
                                            If side = 2 Then
                                                Players(Matches(nx, r, p).a).Status = 99
                                                Players(Matches(nx, r, p).a).Enrolled = 0
                                            ElseIf side = 3 Then
                                                Players(Matches(nx, r, p).b).Status = 99
                                                Players(Matches(nx, r, p).b).Enrolled = 0
                                            End If
                                        End If

                                        index = -1
                                        If side = 2 Then
                                            index = FindLinie1(Matches(nx, r, p).a)
                                        Else
                                            index = FindLinie1(Matches(nx, r, p).b)
                                        End If
                                        If index > 0 Then
                                            If AxMSFlexGrid1.Rows > 2 Then
                                                AxMSFlexGrid1.RemoveItem(index)
                                            Else
                                                AxMSFlexGrid1.Rows = 1
                                            End If
                                        End If

                                        If side = 2 Then
                                            If Players(Matches(nx, r, p).a).Enrolled = 1 Then
                                                Skriv_Linie1(Matches(nx, r, p).a)
                                            End If
                                        Else
                                            If Players(Matches(nx, r, p).b).Enrolled = 1 Then
                                                Skriv_Linie1(Matches(nx, r, p).b)
                                            End If
                                        End If
                                        SorterGrid1()

                                        If side = 2 Then
                                            If Matches(nx, r, p).b > 0 Then
                                                Matches(nx, r, p).a = Matches(nx, r, p).b
                                            End If
                                        Else
                                            If Matches(nx, r, p).a > 0 Then
                                                Matches(nx, r, p).b = Matches(nx, r, p).a
                                            End If
                                        End If

                                        Count_Players()
                                        SaveMatches()
                                        SaveFO()
                                        SavePlayers()
                                        Me.Cursor = System.Windows.Forms.Cursors.Default
                                        GoTo JumpOver
                                    End If
                                    GoTo LoadAndEdit
                                End If
                                MsgBox(langL(995, 1), MsgBoxStyle.Information)
                                GoTo LoadAndEdit
                            End If

                            'Both players of the match are dropped
                            If FO(nx).Draft = True And FO(nx).pods > 0 Then
                                Drop_Pod(Matches(nx, r, p).a)
                                Drop_Pod(Matches(nx, r, p).b)
                            End If

                            If kampf > 0 Then
                                Players(Matches(nx, r, p).a).Drop = kampf
                                Players(Matches(nx, r, p).a).Status = 1
                                Players(Matches(nx, r, p).b).Drop = kampf
                                Players(Matches(nx, r, p).b).Status = 1
                            Else
                                If p = 0 Then
                                    Players(Matches(nx, r, p).a).Status = 99
                                    Players(Matches(nx, r, p).a).Enrolled = 0
                                    Players(Matches(nx, r, p).b).Status = 99
                                    Players(Matches(nx, r, p).b).Enrolled = 0
                                Else
                                    Players(Matches(nx, r, p).a).Drop = 1
                                    Players(Matches(nx, r, p).a).Status = 1
                                    Players(Matches(nx, r, p).b).Drop = 1
                                    Players(Matches(nx, r, p).b).Status = 1
                                End If
                            End If

                            ' With FO(nx).pc set, both players lose their round-p opponent and
                            ' points. Otherwise both score FO(nx).pddrawn, and da and db become
                            ' 99.
                            If FO(nx).pc Then
                                Oppon(nx, Matches(nx, r, p).a, p).opponent = 0
                                Oppon(nx, Matches(nx, r, p).a, p).points = 0
                                Oppon(nx, Matches(nx, r, p).b, p).opponent = 0
                                Oppon(nx, Matches(nx, r, p).b, p).points = 0
                            Else
                                Oppon(nx, Matches(nx, r, p).a, p).points = FO(nx).pddrawn
                                Oppon(nx, Matches(nx, r, p).b, p).points = FO(nx).pddrawn
                                Matches(nx, r, p).da = 99
                                Matches(nx, r, p).db = 99
                            End If

                            ' Each record's grid-1 row is removed and rewritten only if still
                            ' enrolled. The match slot is cleared with the same slot-1 exception,
                            ' whatever FO(nx).pc is, before everything is saved.
                            index = -1
                            index = FindLinie1(Matches(nx, r, p).a)
                            If index > 0 Then
                                If AxMSFlexGrid1.Rows > 2 Then
                                    AxMSFlexGrid1.RemoveItem(index)
                                Else
                                    AxMSFlexGrid1.Rows = 1
                                End If
                            End If
                            index = -1
                            index = FindLinie1(Matches(nx, r, p).b)
                            If index > 0 Then
                                If AxMSFlexGrid1.Rows > 2 Then
                                    AxMSFlexGrid1.RemoveItem(index)
                                Else
                                    AxMSFlexGrid1.Rows = 1
                                End If
                            End If

                            If Players(Matches(nx, r, p).a).Enrolled = 1 Then
                                Skriv_Linie1(Matches(nx, r, p).a)
                            End If
                            If Players(Matches(nx, r, p).b).Enrolled = 1 Then
                                Skriv_Linie1(Matches(nx, r, p).b)
                            End If
                            SorterGrid1()

                            If r > 1 Then
                                Matches(nx, r, p).match = 0
                                Matches(nx, r, p).a = 0
                                Matches(nx, r, p).b = 0
                                Matches(nx, r, p).da = 0
                                Matches(nx, r, p).db = 0
                                Matches(nx, r, p).dd = 0
                            Else
                                Matches(nx, 1, p).a = 0
                                Matches(nx, 1, p).b = 0
                                Matches(nx, 1, p).da = 0
                                Matches(nx, 1, p).db = 0
                                Matches(nx, 1, p).dd = 1
                            End If

                            Count_Players()
                            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                            SaveMatches()
                            SaveOpponents()
                            SaveFO()
                            SavePlayers()
                            Me.Cursor = System.Windows.Forms.Cursors.Default
                            GoTo JumpOver
                        End If

                        'The opponent is given the win of the match
                        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                        ' Yes on langL(799) leaves the match standing with the opponent as winner.
                        ' With side 2 the dropping record is a, so b wins.
                        System.Windows.Forms.Application.DoEvents()

                        If side = 2 Then
                            ' With FO(nx).pc set, the winner scores FO(nx).pmwon and its field
                            ' takes Games(Gfmtix).WinnerMaxGames, or 1 when Gfmtix is 0. Otherwise
                            ' the winner scores FO(nx).pover with its field set to 1 and the
                            ' loser's to 0.
                            If FO(nx).pc Then
                                Oppon(nx, Matches(nx, r, p).b, p).points = FO(nx).pmwon
                                If Gfmtix > 0 Then
                                    Matches(nx, r, p).db = Games(Gfmtix).WinnerMaxGames
                                Else
                                    Matches(nx, r, p).db = 1
                                End If
                                Matches(nx, r, p).da = 0
                            Else
                                Oppon(nx, Matches(nx, r, p).b, p).points = FO(nx).pover
                                Matches(nx, r, p).db = 1
                                Matches(nx, r, p).da = 0
                            End If

                            ' Both Oppon entries point at each other, and the dropping record
                            ' scores 0.
                            Oppon(nx, Matches(nx, r, p).b, p).opponent = Matches(nx, r, p).a
                            Oppon(nx, Matches(nx, r, p).a, p).opponent = Matches(nx, r, p).b
                            Oppon(nx, Matches(nx, r, p).a, p).points = 0

                        Else
                            If FO(nx).pc Then
                                Oppon(nx, Matches(nx, r, p).a, p).points = FO(nx).pmwon
                                If Gfmtix > 0 Then
                                    Matches(nx, r, p).da = Games(Gfmtix).WinnerMaxGames
                                Else
                                    Matches(nx, r, p).da = 1
                                End If
                                Matches(nx, r, p).db = 0
                            Else
                                Oppon(nx, Matches(nx, r, p).a, p).points = FO(nx).pover
                                Matches(nx, r, p).da = 1
                                Matches(nx, r, p).db = 0
                            End If

                            Oppon(nx, Matches(nx, r, p).a, p).opponent = Matches(nx, r, p).b
                            Oppon(nx, Matches(nx, r, p).b, p).opponent = Matches(nx, r, p).a
                            Oppon(nx, Matches(nx, r, p).b, p).points = 0
                        End If

                        ' The dropping record's Drop is the current round p. Its grid row is
                        ' replaced, and players, FO(nx), matches and opponents are all saved
                        ' before JumpOver.
                        If FO(nx).Draft = True And FO(nx).pods > 0 Then
                            Drop_Pod(oops)
                        End If
                        Players(oops).Drop = p
                        Players(oops).Status = 1
                        If (AxMSFlexGrid1.Rows > 2) Then
                            AxMSFlexGrid1.RemoveItem(FindLinie1(oops))
                        Else
                            AxMSFlexGrid1.Rows = 1
                        End If
                        Skriv_Linie1(oops)

                        SorterGrid1()
                        Count_Players()
                        SavePlayers()
                        SaveFO()
                        SaveMatches()
                        SaveOpponents()

                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        GoTo JumpOver
                    End If
                End If
            End If

            ' Reached by team drops and by records with no round-p match or with n = 1. When n is
            ' 1, the drop round is p. Otherwise, with kampf above 0, the drop round is kampf, or p
            ' when the round-p opponent is ByeNb. With kampf 0, the record becomes Status 99 and
            ' not enrolled. Example: kampf 3, p 4 and a round-4 bye give Drop 4.
            Count_Players()

            If n = 1 Then
                If FO(nx).Draft = True And FO(nx).pods > 0 Then
                    Drop_Pod(oops)
                End If
                Players(oops).Drop = p
                Players(oops).Status = 1
            Else
                If kampf > 0 Then

                    If FO(nx).Draft = True And FO(nx).pods > 0 Then
                        Drop_Pod(oops)
                    End If

                    'Is this a BYE or a real player we are going to drop
                    If Oppon(nx, oops, p).opponent <> ByeNb Then
                        Players(oops).Drop = kampf
                    Else
                        Players(oops).Drop = p
                    End If
                    Players(oops).Status = 1

                Else

                    If FO(nx).Draft = True And FO(nx).pods > 0 Then
                        Drop_Pod(oops)
                    End If
                    Players(oops).Drop = 0
                    Players(oops).Status = 99
                    Players(oops).Enrolled = 0

                End If
            End If
            ' Counts are refreshed and players saved. The grid row is then replaced through
            ' FindLinie1 and Skriv_Linie1, and the grid is sorted.
            Count_Players()
            r = 0
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            SavePlayers()
            If RadioButton8.Checked Then
                SaveMatches()
                SaveOpponents()
            End If

            If AxMSFlexGrid1.Rows > 2 Then
                AxMSFlexGrid1.RemoveItem(FindLinie1(oops))
            Else
                AxMSFlexGrid1.Rows = 1 'Clear
            End If

            Skriv_Linie1(oops)

            SorterGrid1()
            Me.Cursor = System.Windows.Forms.Cursors.Default
        ElseIf RadioButton3.Checked Then
            ' RadioButton3 undoes a drop. It is refused in Selim events with a round under way, in
            ' team events, and for records whose Status is 0, 77 or 78.
            If p > 0 And FO(nx).Selim = True Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(708, 1), MsgBoxStyle.Exclamation)
                GoTo LoadAndEdit
            End If

            If oops < 1 Or oops > asp(nx) Then
                If TextBox1.ReadOnly = False Then TextBox1.Focus()

                Exit Sub
            End If

            If FO(nx).Team = True Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(708, 1), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            If Players(oops).Status = 0 Or Players(oops).Status = 77 Or _
              Players(oops).Status = 78 Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(376, 1), MsgBoxStyle.Information)
                GoTo LoadAndEdit
            End If

            ' In events with none of the sanct, Draft, Selim, DoubleElim, DoubleSwiss, BoardGame
            ' and SwissSkin flags, a record dropped in a round below kampf while p equals kampf
            ' can be restored on Yes. Restoring clears Drop and Status, rewrites the row, and,
            ' while Goodbye is True, closes fStandings after emptying its grid, then fPlayers. No
            ' resets the form.
            If FO(nx).sanct = False Then

                If FO(nx).Draft = False And FO(nx).Selim = False And _
                  FO(nx).DoubleElim = False And FO(nx).DoubleSwiss = False And _
                  FO(nx).BoardGame = False And FO(nx).SwissSkin = False Then
                    If Players(oops).Drop > 0 And Players(oops).Drop < kampf _
                        And p = kampf Then

                        If LV <> 4 Then
                            svar = MsgBox(langL(1521, 1) & CStr(Players(oops).Drop) & Chr(13) & Chr(10) & langL(1611, 1), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)
                        Else
                            svar = MsgBox(langL(1521, 1) & CStr(Players(oops).Drop) & " gedropt." & Chr(13) & Chr(10) & langL(1611, 1), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)
                        End If

                        If svar = MsgBoxResult.Yes Then
                            Players(oops).Drop = 0
                            Players(oops).Status = 0
                            If (AxMSFlexGrid1.Rows > 2) Then
                                AxMSFlexGrid1.RemoveItem(FindLinie1(oops))
                            Else
                                AxMSFlexGrid1.Rows = 1
                            End If
                            Skriv_Linie1(oops)

                            SorterGrid1()

                            Count_Players()
                            MsgBox(langL(380, 1), MsgBoxStyle.Information)
                            Goodbye = True
                            If Not fStandings Is Nothing Then
                                fStandings.AxMSFlexGrid1.Rows = 1
                                fStandings.Close()
                            End If
                            If Not fPlayers Is Nothing Then fPlayers.Close()
                            Goodbye = False
                            GoTo JumpOver
                        End If
                        GoTo LoadAndEdit
                    End If
                End If
            End If

            ' Before any round, only a record with Status 99 can be restored; anything else ends
            ' quietly at JumpOver. Drafts need Re_Pod to succeed first.
            If kampf = 0 And p = 0 Then
                If Players(oops).Status <> 99 Then
                    GoTo JumpOver
                End If

                If FO(nx).Draft = True And FO(nx).pods > 0 Then
                    If Re_Pod(oops) = False Then GoTo LoadAndEdit
                End If

                Players(oops).Drop = 0
                Players(oops).Status = 0

                If (AxMSFlexGrid1.Rows > 2) Then
                    AxMSFlexGrid1.RemoveItem(FindLinie1(oops))
                Else
                    AxMSFlexGrid1.Rows = 1
                End If
                Skriv_Linie1(oops)

                SorterGrid1()
                Count_Players()
                MsgBox(langL(380, 1), MsgBoxStyle.Information)

                GoTo JumpOver
            End If

            ' When p equals kampf, a record dropped in round kampf or with Status 101 can return.
            ' A Status 101 return is logged, and it is fully cleared only while kampf is below
            ' FO(nx).ar; otherwise Status becomes 1 and Drop is kept. Other records get
            ' langL(381).
            If kampf > 0 And kampf = p Then

                If Players(oops).Drop = kampf _
                    Or Players(oops).Status = 101 Then

                    If FO(nx).Draft = True And FO(nx).pods > 0 Then
                        If Re_Pod(oops) = False Then GoTo LoadAndEdit
                    End If

                    'The re-entry after a DQ is written to the log
                    If Players(oops).Status = 101 Then
                        KQH = FreeFile()
                        FileOpen(KQH, filelog(nx), OpenMode.Append)
                        WriteLine(KQH, TimeStamp(), _
                        "Re-entry from DQ, round " & CStr(p) & _
                        ", " & CStr(oops) & " " & Players(oops).FullName)
                        FileClose(KQH)
                    End If

                    If Players(oops).Status <> 101 Then
                        Players(oops).Drop = 0
                        Players(oops).Status = 0
                    Else
                        If kampf < FO(nx).ar Then
                            Players(oops).Drop = 0
                            Players(oops).Status = 0
                        Else
                            Players(oops).Status = 1
                        End If
                    End If

                    If (AxMSFlexGrid1.Rows > 2) Then
                        AxMSFlexGrid1.RemoveItem(FindLinie1(oops))
                    Else
                        AxMSFlexGrid1.Rows = 1
                    End If
                    Skriv_Linie1(oops)
                    SorterGrid1()
                    Count_Players()
                    MsgBox(langL(380, 1), MsgBoxStyle.Information)
                    GoTo JumpOver
                End If

                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(381, 1), MsgBoxStyle.Exclamation)
                GoTo LoadAndEdit
            End If

            ' When p is kampf + 1, a record dropped in round p is restored; if its Byes reach p it
            ' also gets a round-p bye worth FO(nx).pover. Example: kampf 3, p 4 and Byes 4 restore
            ' it with a round-4 bye; Byes 2 restores it with no bye.
            If p = kampf + 1 Then

                If Players(oops).Drop = p Then
                    If Players(oops).Byes >= p Then
                        Players(oops).Drop = 0
                        Players(oops).Status = 0
                        Count_Players()
                        Oppon(nx, oops, p).opponent = byeNo
                        Oppon(nx, oops, p).points = FO(nx).pover
                        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                        SaveOpponents()
                        SavePlayers()
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        If (AxMSFlexGrid1.Rows > 2) Then
                            AxMSFlexGrid1.RemoveItem(FindLinie1(oops))
                        Else
                            AxMSFlexGrid1.Rows = 1
                        End If

                        Skriv_Linie1(oops)

                        SorterGrid1()
                        Count_Players()
                        MsgBox(langL(380, 1), MsgBoxStyle.Information)
                        GoTo JumpOver
                    End If

                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    If FO(nx).Draft = True And FO(nx).pods > 0 Then
                        If Re_Pod(oops) = False Then GoTo LoadAndEdit
                    End If

                    Players(oops).Drop = 0
                    Players(oops).Status = 0

                    If (AxMSFlexGrid1.Rows > 2) Then
                        AxMSFlexGrid1.RemoveItem(FindLinie1(oops))
                    Else
                        AxMSFlexGrid1.Rows = 1
                    End If

                    Skriv_Linie1(oops)

                    SorterGrid1()
                    Count_Players()
                    SavePlayers()
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    MsgBox(langL(380, 1), MsgBoxStyle.Information)
                    GoTo JumpOver
                End If

                ' A drop in round kampf needs OK on a warning first; Cancel resets the form.
                ' Drafts need Re_Pod to succeed before the record is cleared.
                If Players(oops).Drop = kampf Or Players(oops).Drop = kampf + 1 Then
                    If Players(oops).Drop = kampf Then
                        svar = MsgBox(langL(409, 1), MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question)
                        If svar <> MsgBoxResult.Ok Then
                            GoTo LoadAndEdit
                        End If
                    End If

                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    If FO(nx).Draft = True And FO(nx).pods > 0 Then
                        If Re_Pod(oops) = False Then GoTo LoadAndEdit
                    End If

                    Players(oops).Drop = 0
                    Players(oops).Status = 0

                    If (AxMSFlexGrid1.Rows > 2) Then
                        AxMSFlexGrid1.RemoveItem(FindLinie1(oops))
                    Else
                        AxMSFlexGrid1.Rows = 1
                    End If

                    Skriv_Linie1(oops)

                    SorterGrid1()
                    Count_Players()
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    MsgBox(langL(380, 1), MsgBoxStyle.Information)

                    GoTo JumpOver
                End If

                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(381, 1), MsgBoxStyle.Exclamation)
                GoTo LoadAndEdit
            End If

            ' Every other combination of p and kampf is refused with langL(381).
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(381, 1), MsgBoxStyle.Exclamation)
            GoTo LoadAndEdit

        ElseIf RadioButton7.Checked = True Then
            ' RadioButton7 disqualifies the record after a question that defaults to Cancel.
            ' Cancel skips to JumpOver with nothing changed.
            System.Media.SystemSounds.Beep.Play()
            k = langL(935, 1) & CStr(oops) & " " & _
                Players(oops).FullName & Chr(13) & Chr(10) & _
                Chr(13) & Chr(10)

            svar = MsgBox(k, MsgBoxStyle.OkCancel _
                Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, _
                langL(930, 1))
            If svar <> MsgBoxResult.Ok Then
                GoTo JumpOver
            End If

            ' With a round set up, the record's round-p match is looked for among slots 1 to
            ' asp(nx) \ 2. If it is found, R1 and R3 have Button2 clicked and fPlayers, M1 and M2
            ' are closed while Goodbye is True, and the opponent is given the match.
            If p > 0 Then
                anumber = oops 'this is the Players() sub
                'look up the match that the player is involved with
                r = 0
                For i = 1 To asp(nx) \ 2
                    If Matches(nx, i, p).a = anumber _
                        Or Matches(nx, i, p).b = anumber Then

                        r = i

                        Exit For
                    End If
                Next i

                If r > 0 Then
                    Goodbye = True

                    If Not R1 Is Nothing Then
                        R1.Button2.PerformClick()
                    End If
                    If Not R3 Is Nothing Then
                        R3.Button2.PerformClick()
                    End If

                    If Not fPlayers Is Nothing Then fPlayers.Close()
                    If Not M1 Is Nothing Then M1.Close()
                    If Not M2 Is Nothing Then M2.Close()

                    Goodbye = False

                    ' side here names the winner: 3 when the disqualified record is a, so b wins.
                    ' The winner's field becomes 2 and the loser's 0, the winner scores
                    ' FO(nx).pmwon and the loser 0, and dd is cleared.
                    If Matches(nx, r, p).a = anumber Then
                        side = 3
                    Else
                        side = 2
                    End If

                    If side = 2 Then
                        Matches(nx, r, p).da = 2
                        Matches(nx, r, p).db = 0
                        Oppon(nx, Matches(nx, r, p).a, p).points = FO(nx).pmwon
                        Oppon(nx, Matches(nx, r, p).b, p).points = 0
                    Else
                        Matches(nx, r, p).da = 0
                        Matches(nx, r, p).db = 2
                        Oppon(nx, Matches(nx, r, p).a, p).points = 0
                        Oppon(nx, Matches(nx, r, p).b, p).points = FO(nx).pmwon
                    End If
                    Matches(nx, r, p).dd = 0
                    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                    SaveOpponents()
                    SaveMatches()
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                End If
            End If

            'DQ with loss and no prize
            Players(oops).Status = 101
            ' Drop stores the round of the DQ, and Status 101 is what RadioButton3 checks to allow
            ' a logged return. With no match found, only these fields, the pods, the grid row and
            ' the log change.
            Players(oops).Drop = p
            Count_Players()
            If FO(nx).Draft = True And FO(nx).pods > 0 Then
                Drop_Pod(oops)
            End If
            If AxMSFlexGrid1.Rows > 2 Then
                AxMSFlexGrid1.RemoveItem(FindLinie1(oops))
            Else
                AxMSFlexGrid1.Rows = 1
            End If
            Skriv_Linie1(oops)

            SorterGrid1()
            Count_Players()

            'The DQ is written to the log file
            KQH = FreeFile()
            ' The DQ is appended to filelog(nx) with a time stamp, round, index and full name
            ' before the players are saved.
            FileOpen(KQH, filelog(nx), OpenMode.Append)
            WriteLine(KQH, TimeStamp(), _
                "DQ without prize, round " & CStr(p) & _
                ", " & CStr(oops) & " " & _
                Players(oops).FullName)
            FileClose(KQH)

            SavePlayers()

        End If

' JumpOver clears the name fields. TextBox6, TextBox5 and TextBox7 show Aktive(nx),
' PreRegistered(nx) and FO(nx).tmax. With kampf below 1, UpdateCounters runs; otherwise TextBox8
' and Label8 are hidden and Label6 gets langL(385).
JumpOver:
        TextBox2.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox6.Text = Aktive(nx).ToString
        TextBox5.Text = PreRegistered(nx).ToString
        TextBox7.Text = FO(nx).tmax.ToString
        If kampf < 1 Then
            UpdateCounters()
        Else
            TextBox8.Visible = False
            Label6.Text = langL(385, 1)
            Label8.Visible = False
        End If
        TextBox3.Text = ""

        ' TextBox4 is cleared for spread-code, clan, tWorld and JSS events, and set to "0" for
        ' age-group events.
        If FO(nx).SwissSpreadCode _
             Or FO(nx).Clan = True _
             Or FO(nx).tWorld = True _
             Or FO(nx).JSS = True Then
            TextBox4.Text = ""

        ElseIf FO(nx).AgeGroup Then
            TextBox4.Text = "0"
        End If

        If FO(nx).ProFlag = True And FO(nx).Team = False Then TextBox12.Text = "0"

        ' Individual events reset the bye box. Team events move to the next seat: FO(nx).teams
        ' grows to TextBox4 when that is higher, then TextBox9 rises by 1 and wraps to 1 with the
        ' next team number when it passes team_size. Example: with team_size 3, team 5 seat 3
        ' becomes team 6 seat 1, and seat 1 also clears TextBox3.
        If FO(nx).Team = False Then
            TextBox9.Text = "0"
        Else
            If VB.Val(TextBox4.Text) > 0 Then
                If VB.Val(TextBox4.Text) > FO(nx).teams Then
                    FO(nx).teams = VB.Val(TextBox4.Text)
                End If
            End If
            TextBox9.Text = (VB.Val(TextBox9.Text) + 1).ToString

            If VB.Val(TextBox9.Text) > FO(nx).team_size Then
                TextBox9.Text = "1"
                TextBox4.Text = (VB.Val(TextBox4.Text) + 1).ToString
            End If

            If VB.Val(TextBox9.Text) = 1 Then TextBox3.Text = ""
        End If

        ' Only the undo-drop mode saves FO(nx) here, and fPlayers is closed if open.
        If RadioButton3.Checked Then SaveFO()
        If Not fPlayers Is Nothing Then fPlayers.Close()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' With kampf 0, new-record mode proposes asp(nx) + 1 as the next index, and grid 2 gets
        ' focus when CheckBox3 is checked. An edit in round 0 for individual events switches back
        ' to new-record mode. With kampf above 0, only the new-record modes keep TextBox1, and
        ' focus goes to the scanner box or to an editable TextBox1.
        If kampf = 0 Then

            If RadioButton4.Checked Then
                TextBox1.Text = (asp(nx) + 1).ToString
            Else
                If RadioButton1.Checked Then TextBox1.Text = ""
            End If

            If CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked Then
                Me.AxMSFlexGrid2.Focus()

            ElseIf RadioButton1.Checked And p = 0 And FO(nx).Team = False Then
                RadioButton4.Checked = True
                TextBox3.Focus()

            Else
                TextBox3.Focus()
            End If

        Else
            If RadioButton4.Checked = False And RadioButton5.Checked = False _
                Then TextBox1.Text = ""

            If CheckBox5.Visible Then
                If CheckBox5.CheckState = CheckState.Checked Then
                    TextBox3.Focus()

                ElseIf TextBox1.ReadOnly = False Then
                    TextBox1.Focus()
                Else
                    TextBox3.Focus()
                End If
            Else
                If TextBox1.ReadOnly = False Then
                    TextBox1.Focus()
                Else
                    TextBox3.Focus()
                End If
            End If
        End If

        Exit Sub

' LoadAndEdit resets the form after a refusal. TextBox1 gets asp(nx) + 1 when kampf is 0 and is
' cleared otherwise, and the name and number boxes are emptied. TextBox4 is reset as at JumpOver,
' except that team events keep it unless the seat is 1.
LoadAndEdit:

        If kampf = 0 Then
            TextBox1.Text = (asp(nx) + 1).ToString
        Else
            TextBox1.Text = ""
        End If
        TextBox2.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        TextBox3.Text = ""

        If FO(nx).Team = False Then
            If FO(nx).SwissSpreadCode _
            Or FO(nx).Clan = True _
            Or FO(nx).tWorld = True _
            Or FO(nx).JSS = True Then
                TextBox4.Text = ""

            ElseIf FO(nx).AgeGroup Then
                TextBox4.Text = "0"
            End If
        Else
            If VB.Val(TextBox9.Text) = 1 Then TextBox4.Text = ""
        End If
        If (FO(nx).ProFlag = True) And (FO(nx).Team = False) Then TextBox12.Text = "0"
        Me.Cursor = System.Windows.Forms.Cursors.Default
        ' Focus goes to the number box when kampf is 0. Otherwise it goes to TextBox1 when
        ' scanning is off and the box is editable, and to TextBox3 when scanning is on.
        If kampf = 0 Then
            TextBox3.Focus()
        Else
            If CheckBox5.Visible Then
                If CheckBox5.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                    If TextBox1.ReadOnly = False Then TextBox1.Focus()
                Else
                    TextBox3.Focus()
                End If

            ElseIf TextBox1.ReadOnly = False Then
                TextBox1.Focus()
            End If
        End If

    End Sub
End Class
