' Builds paged plain-text reports in rbox: players with byes, enrolled pro-flagged players, the
' players or tables picked on fSelect, and page headers for team-master printouts. Each list
' procedure first calls its header routine with page 1, which clears rbox, then appends rows while
' counting lines. When the count passes lpp it calls StandardFooter, resets the count, raises the
' page number and appends the next header. Sorting is done by loading sort keys into the shared
' lbox with the player index as item data, switching Sorted on, then reading the items back in
' order. The shared linie is appended by the header routines after FirstLine and reused as a row
' buffer by the list routines.
Imports Microsoft.VisualBasic.Compatibility
Partial Module Module4
#Region "Players"

    Private Sub pPlayersABlist()
        ' Errors are ignored during the two scans that decide whether there is anything to print;
        ' real error handling starts only after that check.
        On Error Resume Next
        Dim i, k, Nc, Np, r, nrc(MaxPlayers + 1) As Integer
        Dim Benrolled As Integer
        Dim Baktive As Integer
        ' Non-enrolled players are looked at only when the event has pre-registrations; in both
        ' scans status 99 players are skipped, and a flag becomes 1 at the first qualifying player
        ' with at least one bye.
        If PreRegistered(nx) > 0 Then
            For Nc = 1 To asp(nx)
                If (Players(Nc).Enrolled = 0) And Not (Players(Nc).Status = 99) Then
                    If Players(Nc).Byes > 0 Then
                        Benrolled = 1
                        Exit For
                    End If
                End If
            Next Nc
        End If
        For Nc = 1 To asp(nx)
            If Not (Players(Nc).Status = 99) And Players(Nc).Enrolled = 1 Then
                If Players(Nc).Byes > 0 Then
                    Baktive = 1
                    Exit For
                End If
            End If
        Next Nc
        ' With nobody having byes in either group the user gets a message and rbox is left
        ' untouched.
        If Benrolled = 0 And Baktive = 0 Then
            MsgBox(langL(205, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        On Error GoTo err_rtn
        ' r counts rows on the current page and Np is the page number; header lines are not added
        ' to r.
        r = 0 : Np = 1

        pPlayersABheader(1)

        With lbox
            If Benrolled = 1 Then
                rbox.Text = rbox.Text & Space(5) & langL(698, 1) & vbCrLf
                ' The underline is as long as the heading; r grows by 3 for heading, underline and
                ' the blank line.
                rbox.Text = rbox.Text & Space(5) & StrDup(Len(langL(698, 1)), "-") & vbCrLf & vbCrLf
                r = r + 3

                .Items.Clear()
                .Sorted = False
                .BeginUpdate()
                k = 0

                For Nc = 1 To asp(nx)
                    If (Players(Nc).Enrolled = 0) And Not (Players(Nc).Status = 99) Then
                        If Players(Nc).Byes > 0 Then
                            ' The key is the bye count padded to two digits followed by the name,
                            ' so a sorted list orders by byes, then name: "03Smith" comes before
                            ' "10Adams", whereas unpadded "10" would sort before "3"; this holds
                            ' for counts up to 99.
                            .Items.Add(Format(Players(Nc).Byes, "00") & Players(Nc).FullName)
                            ' The player index is kept as item data so each row can be traced back
                            ' to Players after the list is sorted.
                            VB6.SetItemData(lbox, k, Nc)
                            k = k + 1
                        End If
                    End If
                Next Nc
                ' Switching Sorted on after all adds sorts the whole list once; EndUpdate then
                ' lets the listbox redraw.
                .Sorted = True
                .EndUpdate()
                If .Items.Count > 0 Then
                    For Nc = 0 To .Items.Count - 1
                        i = VB6.GetItemData(lbox, Nc)


                        ' Rows in the not-enrolled section show byes, the masked PIN and the name,
                        ' but no player number, unlike the active section below.
                        linie = Space(5) & Format(Players(i).Byes, "") & PINmask(Players(i).Sanct, i) & " " & Players(i).FullName
                        rbox.Text = rbox.Text & linie & vbCrLf
                        r = r + 1

                        ' A full page gets a footer and a fresh header, and the row counter
                        ' restarts at 0.
                        If r > lpp Then
                            StandardFooter()
                            r = 0 : Np = Np + 1
                            pPlayersABheader(Np)
                        End If

                    Next Nc
                End If
            End If
        End With
        ' The blank separator line counts as a row.
        rbox.Text = rbox.Text & " " & vbCrLf
        r = r + 1
        ' The active section is moved to a new page when fewer than about three rows remain, so
        ' its heading is not left alone at a page bottom: with lpp 60 and r 58 a break happens
        ' first.
        If r > (lpp - 3) And Baktive = 1 Then
            StandardFooter()
            r = 0 : Np = Np + 1
            pPlayersABheader(Np)
        End If

        If Baktive = 1 Then
            rbox.Text = rbox.Text & Space(5) & langL(697, 1) & vbCrLf
            rbox.Text = rbox.Text & Space(5) & StrDup(Len(langL(697, 1)), "-") & vbCrLf & vbCrLf
            r = r + 3
            With lbox
                .Items.Clear()
                .Sorted = False
                .BeginUpdate()
                k = 0
                For Nc = 1 To asp(nx)
                    If Not (Players(Nc).Status = 99) And Players(Nc).Enrolled = 1 Then
                        If Players(Nc).Byes > 0 Then
                            .Items.Add(Format(Players(Nc).Byes, "00") & Players(Nc).FullName)
                            VB6.SetItemData(lbox, k, Nc)
                            k = k + 1
                        End If
                    End If
                Next Nc
                .Sorted = True
                .EndUpdate()
                If .Items.Count > 0 Then
                    For Nc = 0 To .Items.Count - 1
                        i = VB6.GetItemData(lbox, Nc)
                        linie = Space(5) & Format(Players(i).Byes, "") & PINmask(Players(i).Sanct, i) & " "
                        ' Active players also get their player number in brackets, e.g. "(12)".
                        linie = linie & Players(i).FullName & " (" & Format(i, "") & ")"
                        rbox.Text = rbox.Text & linie & vbCrLf
                        r = r + 1
                        If r > lpp Then
                            StandardFooter()
                            r = 0 : Np = Np + 1
                            pPlayersABheader(Np)
                        End If
                    Next Nc
                End If
            End With
        End If
        ' The last page is always closed with a footer; on error the partial text stays in rbox
        ' without one.
        StandardFooter()
        ReDim nrc(1)
        Exit Sub
err_rtn:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
    End Sub
    ''' <summary>
    ''' Page 1 clears rbox and later pages append to it, so callers must request page 1 first.
    ''' </summary>
    Private Sub pPlayersProHeader(ByVal pnr As Integer)
        With rbox
            If pnr = 1 Then
                .Text = ""
                .Text = .Text & vbCrLf
            Else
                .Text = .Text & vbCrLf
            End If
            FirstLine()
            .Text = .Text & linie & langL(503, 1) & " " & pnr & vbCrLf & vbCrLf

            .Text = .Text & Space(20) & langL(677, 1) & vbCrLf & vbCrLf
            ' When LV is 4 a differently worded column-title row is written; both rows use the
            ' same column layout.
            If LV = 4 Then
                .Text = .Text & " Name                                  PIN  Pro Frei Kode  Land" & vbCrLf
            Else
                .Text = .Text & " Name                                  PIN Flag Byes Code  Ctry" & vbCrLf
            End If
            .Text = .Text & " " & vbCrLf
        End With
    End Sub
    Private Sub pPlayersProList()
        ' Here Nc is the page number and r the row count on the page.
        Dim i, k, Nc, r As Integer
        r = 0 : Nc = 1
        pPlayersProHeader(1)
        With lbox
            .Items.Clear()
            .Sorted = False
            .BeginUpdate()
            k = 0
        End With
        For i = 1 To asp(nx)
            ' Only enrolled players not in status 99 with a ProFlag above 0 are listed, sorted by
            ' full name.
            If Not (Players(i).Status = 99) And Players(i).Enrolled = 1 Then
                If Players(i).ProFlag > 0 Then
                    lbox.Items.Add(Players(i).FullName)
                    VB6.SetItemData(lbox, k, i)
                    k = k + 1
                End If
            End If
        Next i
        lbox.Sorted = True
        lbox.EndUpdate()
        ' When nobody qualifies the routine beeps and stops; the page-1 header has already been
        ' written to rbox.
        If lbox.Items.Count = 0 Then
            Media.SystemSounds.Beep.Play()
            Exit Sub
        End If
        On Error GoTo err_rtn
        For i = 0 To lbox.Items.Count - 1
            k = VB6.GetItemData(lbox, i)
            With Players(k)
                ' Columns are fixed width: the name is left-aligned in 28 characters, byes and
                ' ScCode are right-aligned in 4, and the three-letter country is right-aligned in
                ' 5, so a 10-character name is followed by 18 spaces.
                linie = " " & String.Format("{0,-28}", .FullName) & PINmask(.Sanct, k) & " " & " Pro  " & String.Format("{0,4}", .Byes.ToString) & " " & String.Format("{0,4}", .ScCode) & " " & String.Format("{0,5}", Find3Letter(.CountryCode))
            End With
            rbox.Text = rbox.Text & linie & vbCrLf
            r = r + 1
            If r > lpp Then
                StandardFooter()
                r = 0 : Nc = Nc + 1
                pPlayersProHeader(Nc)
            End If
        Next i
        StandardFooter()
        Exit Sub
err_rtn:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
    End Sub


#End Region
#Region "Selected result"
    Private Sub pSelectedPlayersHeader(ByVal pnr As Integer)
        Dim spc As Integer

        ' The indent is 18 for individual events and 10 for team events, and it matches the indent
        ' used by the list routine.
        If Not FO(nx).Team Then spc = 18 Else spc = 10
        With rbox
            If pnr = 1 Then
                .Text = ""
                .Text = .Text & vbCrLf
            Else
                .Text = .Text & vbCrLf
            End If
            FirstLine()
            .Text = .Text & linie & langL(503, 1) & " " & pnr & vbCrLf & vbCrLf
            ' The subtitle follows the fSelect radio buttons: button 3 for tables, 1 for an active
            ' player, 4 for an active team named by Label7, and any other for an enrolled player.
            If fSelect.RadioButton3.Checked Then
                .Text = .Text & Space(18) & "Tables selected, round " & FO(nx).program & vbCrLf
            ElseIf fSelect.RadioButton1.Checked Then
                .Text = .Text & Space(spc) & "Active player selected, round " & FO(nx).program & vbCrLf
            ElseIf fSelect.RadioButton4.Checked Then
                .Text = .Text & Space(spc) & "Active team selected, " & fSelect.Label7.Text & ", round " & FO(nx).program & vbCrLf
            Else
                .Text = .Text & Space(spc) & "Enrolled player selected, round " & FO(nx).program & vbCrLf
            End If
            .Text = .Text & vbCrLf
            .Text = .Text & Space(spc) & "Table Players" & vbCrLf & vbCrLf
        End With

    End Sub
    Private Sub pSelectedPlayerslist()
        'print the selected players listbox
        Dim n1, n2, i1, spc, tn, rn, rn2 As Integer
        ' ze holds one output row at a time; tn counts rows on the page and rn is the page number.
        Dim ze As String

        If Not FO(nx).Team Then spc = 18 Else spc = 10
        tn = 0 : rn = 1
        pSelectedPlayersHeader(1)
        With rbox
            ' In team mode the team's players are printed with table numbers, where ListBox1 and
            ' ListBox3 are paired by position.
            If fSelect.RadioButton4.Checked Then
                .Text = .Text & fSelect.Label7.Text & vbCrLf & vbCrLf

                tn = tn + 2

                ' A first ListBox3 value equal to ByeNb means the team has a bye, and every player
                ' is then printed with "Bye" in place of a table.
                If Not VB6.GetItemData(fSelect.ListBox3, 0) = ByeNb Then
                    For i1 = 0 To fSelect.ListBox3.Items.Count - 1
                        n1 = VB6.GetItemData(fSelect.ListBox3, i1)
                        'translate program  if > 1...
                        If n1 = 0 Then GoTo nextspr
                        ' The printed table number is the match number plus the start value sTable
                        ' for the current program, using program 1 when program is 0: match 3 with
                        ' a start of 20 prints as "  23".
                        If FO(nx).program > 0 Then
                            rn2 = n1 + sTable(nx, FO(nx).program)
                        Else
                            rn2 = n1 + sTable(nx, 1)
                        End If
                        ze = Space(spc) & String.Format("{0,4}", rn2.ToString) & "  " & Players(VB6.GetItemData(fSelect.ListBox1, i1)).FullName
                        ' With Play_Num set, the player number is appended as "(#n)".
                        If FO(nx).Play_Num Then ze = ze & " (#" & VB6.GetItemData(fSelect.ListBox1, i1) & ")"
                        With rbox
                            .Text = .Text & ze & vbCrLf
                            tn = tn + 1
                        End With
nextspr:
                    Next i1

                Else
                    For i1 = 0 To fSelect.ListBox1.Items.Count - 1
                        ze = Space(spc) & " Bye  " & Players(VB6.GetItemData(fSelect.ListBox1, i1)).FullName
                        If FO(nx).Play_Num Then ze = ze & " (#" & VB6.GetItemData(fSelect.ListBox1, i1) & ")"
                        With rbox
                            .Text = .Text & ze & vbCrLf
                            tn = tn + 1
                        End With
                    Next i1
                End If
                'If Bye only for one player and not for a second
                '   in a potential opponent program
                If Not (VB6.GetItemData(fSelect.ListBox3, 0) = ByeNb) AndAlso VB6.GetItemData(fSelect.ListBox3, 0) > 0 Then
                    With rbox
                        .Text = .Text & vbCrLf & "Opponent: " & fSelect.Label8.Text & vbCrLf & vbCrLf
                    End With
                    tn = tn + 3

                    For i1 = 0 To fSelect.ListBox2.Items.Count - 1
                        n1 = VB6.GetItemData(fSelect.ListBox3, i1)
                        If Not (n1 = 0) Then
                            'translate program  if > 1...
                            If FO(nx).program > 0 Then
                                rn2 = n1 + sTable(nx, FO(nx).program)
                            Else
                                rn2 = n1 + sTable(nx, 1)
                            End If
                            ze = Space(spc) & String.Format("{0,4}", rn2.ToString) & "  " & Players(VB6.GetItemData(fSelect.ListBox2, i1)).FullName
                            If FO(nx).Play_Num Then ze = ze & " (#" & VB6.GetItemData(fSelect.ListBox2, i1) & ")"
                            With rbox
                                .Text = .Text & ze & vbCrLf
                                tn = tn + 1
                            End With
                        End If
                    Next i1
                End If
            Else
                'not if radiobutton4 checked
                For i1 = 0 To fSelect.ListBox3.Items.Count - 1


                    ' Outside team mode each ListBox3 entry is one match and gives two rows:
                    ' player a and player b.
                    n1 = VB6.GetItemData(fSelect.ListBox3, i1)
                    If FO(nx).program > 0 Then
                        rn2 = n1 + sTable(nx, FO(nx).program)
                    Else
                        rn2 = n1 + sTable(nx, 1)
                    End If
                    ' n2 is set only in table mode for team events, so elsewhere it stays 0 and no
                    ' team name is added.
                    If fSelect.RadioButton3.Checked AndAlso FO(nx).Team Then
                        n2 = Players(Matches(nx, n1, FO(nx).program).a).Team
                    End If
                    If fSelect.RadioButton3.Checked Then
                        'List player a
                        ze = Space(spc) & String.Format("{0,4}", rn2.ToString) & PINmask(Players(Matches(nx, n1, FO(nx).program).a).Sanct, Matches(nx, n1, FO(nx).program).a) & " " & Players(Matches(nx, n1, FO(nx).program).a).FullName
                        If FO(nx).Play_Num Then ze = ze & " (#" & Matches(nx, n1, FO(nx).program).a & ")"
                    Else
                        ' Outside table mode, the selected player in ListBox1 item 0 is marked
                        ' with "* ", and the indent shrinks by 2 so the table column still lines
                        ' up.
                        ze = Space(spc - 2) & "* " & String.Format("{0,4}", rn2.ToString) & "  " & fSelect.ListBox1.Items(0).ToString
                        ' As written, the number is appended only when both Play_Num and
                        ' HidePlayNum are set.
                        If FO(nx).Play_Num AndAlso FO(nx).HidePlayNum Then ze = ze & " (#" & VB6.GetItemData(fSelect.ListBox1, 0) & ")"

                    End If
                    If FO(nx).Team AndAlso n2 > 0 Then ze = ze & " (" & Team(n2).TeamName & ")"
                    With rbox
                        .Text = .Text & ze & vbCrLf
                        tn = tn + 1
                        If fSelect.RadioButton3.Checked AndAlso FO(nx).Team Then
                            n2 = Players(Matches(nx, n1, FO(nx).program).b).Team
                        End If
                        If fSelect.RadioButton3.Checked Then
                            'List player b
                            ze = Space(spc + 6) & PINmask(Players(Matches(nx, n1, FO(nx).program).b).Sanct, Matches(nx, n1, FO(nx).program).b) & " " & Players(Matches(nx, n1, FO(nx).program).b).FullName
                            If FO(nx).Play_Num Then ze = ze & " (#" & Matches(nx, n1, FO(nx).program).b & ")"
                        Else
                            ' For a bye or a 0 match number no opponent is printed; the row shows
                            ' text 577 for a bye and text 502 otherwise.
                            If Not (n1 = ByeNb OrElse n1 = 0) Then
                                ze = Space(spc) & String.Format("{0,4}", rn2.ToString) & "  " & fSelect.ListBox2.Items(0).ToString
                                If FO(nx).Play_Num AndAlso FO(nx).HidePlayNum Then ze = ze & " (#" & VB6.GetItemData(fSelect.ListBox2, 0) & ")"
                            Else
                                If n1 = ByeNb Then ze = Space(spc + 6) & langL(577, 1) Else ze = Space(spc + 6) & langL(502, 1)
                            End If
                        End If

                        If FO(nx).Team AndAlso n2 > 0 Then ze = ze & " (" & Team(n2).TeamName & ")"
                        .Text = .Text & ze & vbCrLf & vbCrLf
                        tn = tn + 3
                        ' The page-break test runs only after both rows of a match, so a pair is
                        ' never split across pages; with lpp 60 a break follows once tn passes 56.
                        If tn > (lpp - 2) - 2 Then
                            StandardFooter()
                            tn = 0
                            rn = rn + 1
                            pSelectedPlayersHeader(rn)
                        End If
                    End With
                Next i1
            End If

        End With
        ' The final footer closes the last page in every branch.
        StandardFooter()

    End Sub
#End Region
#Region "Team Master"
    ''' <summary>
    ''' The team-master header shows menusL(41) with the current date and time; like the other
    ''' headers, page 1 clears rbox.
    ''' </summary>
    Private Sub pTeamMasterHeader1(ByVal pnr As Integer)
        With rbox
            If pnr = 1 Then
                .Text = ""
                .Text = .Text & vbCrLf
            Else
                .Text = .Text & vbCrLf
            End If
            FirstLine()
            .Text = .Text & linie & langL(503, 1) & " " & pnr & vbCrLf & vbCrLf
            .Text = .Text & Space(20) & menusL(41) & " " & Now & vbCrLf & vbCrLf

        End With

    End Sub
    ''' <summary>
    ''' The variant below differs from the one above only in its title, text 1203, followed by the
    ''' current date and time.
    ''' </summary>
    Private Sub pTeamMasterHeader2(ByVal pnr As Integer)
        With rbox
            If pnr = 1 Then
                .Text = ""
                .Text = .Text & vbCrLf
            Else
                .Text = .Text & vbCrLf
            End If
            FirstLine()
            .Text = .Text & linie & langL(503, 1) & " " & pnr.ToString & vbCrLf & vbCrLf
            .Text = .Text & Space(20) & langL(1203, 1) & " " & Now & vbCrLf & vbCrLf
        End With
    End Sub


#End Region

End Module
