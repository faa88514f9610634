' Draws entries at random from the match table Matches(nx, slot, FO(nx).program) and shows them in
' three list boxes: players in ListBox1, their opponents in ListBox2, and displayed table or
' pairing numbers in ListBox3. Button3 runs the draw in the mode chosen by the radio buttons: a
' single active player, any enrolled player whose Status is below 99, one active team with all its
' boards, or a set of distinct tables. Each radio handler clears the lists through blank4 and
' shows only the controls its mode uses. The table mode also sets the scroll bar's range, and the
' scroll bar's position sets the table count in TextBox2. Button1 prints only when ListBox3 holds
' rows, and closing the form clears the shared fSelect reference.
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class frmSelect

    ''' <summary>
    ''' Empties all three lists and, in team events, both team-name labels. It runs when a mode is
    ''' switched or a table draw cannot run, so no earlier selection stays visible or printable
    ''' through Button1.
    ''' </summary>
    Private Sub blank4()

        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        ListBox3.Items.Clear()
        If FO(nx).Team Then
            Label7.Text = ""
            Label8.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Works like blank4 but keeps ListBox1, so the drawn player stays on screen when no opponent
    ''' or table can be shown for them.
    ''' </summary>
    Private Sub blank2()

        ListBox3.Items.Clear()
        ListBox2.Items.Clear()
        If FO(nx).Team Then
            Label7.Text = ""
            Label8.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Returns True at the first team in 1..FO(nx).teams with Drop = 0 and enrolled = 1. When teams
    ''' is zero or below the loop body never runs and the result is False.
    ''' </summary>
    Private Function HasActiveTeam() As Boolean

        Dim t As Integer
        For t = 1 To FO(nx).teams
            If Team(t).Drop = 0 AndAlso Team(t).enrolled = 1 Then Return True
        Next
        Return False

    End Function

    Private Sub frmSelect_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Clears the shared form reference so it no longer points at this closed form.
        fSelect = Nothing

    End Sub

    Private Sub frmSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        On Error Resume Next

        ' Showing the form first lets it paint while the captions are filled. Because of On Error
        ' Resume Next, a failing step is skipped and loading goes on.
        Me.Show()
        Label1.Text = langL(1553, 1)
        Label2.Text = langL(465, 1) & ":"
        Label3.Text = langL(1987, 1)
        Label4.Text = langL(225, 1)
        ' Non-team events hide both team labels and RadioButton4, so Button3 can never enter its
        ' team-draw branch.
        If Not FO(nx).Team Then
            Label7.Visible = False
            Label8.Visible = False
            RadioButton4.Visible = False
        End If
        ' Board games hide the table mode, so the table branch of Button3 is only reachable in
        ' other events.
        If FO(nx).BoardGame Then RadioButton3.Visible = False
        ' A starting range only: half of asp(nx) by integer division, so 15 gives 7. RadioButton3
        ' replaces it with the last slot that holds a full match.
        VScrollBar1.Maximum = asp(nx) \ 2
        count_players()
        'MAKE ALL BUTTONS AND TITLES MATCH LANGUAGE SELECTION
        If LV > 1 Then
            Me.Text = menusL(76)
            RadioButton1.Text = langL(338, 1)
            RadioButton2.Text = langL(551, 1).TrimEnd
            RadioButton3.Text = langL(156, 1)
            RadioButton4.Text = langL(391, 1)
            Button1.Text = langL(665, 1)
            Button2.Text = langL(652, 1)
            Button3.Text = langL(655, 1)
        End If
        ' Seeds Rnd from the system timer so draws differ between sessions.
        Randomize()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Close()

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        On Error Resume Next

        Dim x, item, index, ok As Integer
        Dim r As Integer
        Dim Laufzeit As Double
        Dim max_tables, upper_table, table_number, item2 As Integer

        Randomize()

        ' Nothing is drawn when asp(nx) is zero, since every draw and slot scan below is scaled by
        ' it.
        If asp(nx) = 0 Then Exit Sub

        'PLAYER PLAYER

        If Not RadioButton3.Checked Then
            ' The team draw needs a team event, RadioButton4 checked, and at least one active
            ' team. Without an active team it beeps and leaves, so the retry loop below always has
            ' a team to stop on.
            If FO(nx).Team AndAlso RadioButton4.Checked Then
                If Not HasActiveTeam() Then
                    System.Media.SystemSounds.Beep.Play()
                    Exit Sub
                End If
                Do
                    ' The draw is repeated until it hits a team that is neither dropped nor
                    ' unenrolled, so at least one such team must exist for the loop to end. The
                    ' check above confirms one exists before the draw.
                    r = Int(FO(nx).teams * Rnd() + 1)
                Loop While Team(r).Drop <> 0 OrElse Team(r).enrolled <> 1

                'LISTBOX1 TEAM PLAYER
                With ListBox1
                    ' Lists up to three members in the order p1, p2, p3 and skips slots holding 0.
                    ' index tracks the row just added, so SetItemData attaches that member's
                    ' player number to the right row. p3 is used only when team_size is 3.
                    .Items.Clear()
                    .Sorted = False
                    index = 0

                    If Team(r).p1 > 0 Then
                        .Items.Add(PINmask(Players(Team(r).p1).Sanct, Team(r).p1).TrimStart & " " & Players(Team(r).p1).FullName)
                        SetItemData(ListBox1, index, Team(r).p1)
                        ' The player number is appended as " (#n)" unless HidePlayNum is set; the
                        ' same rule applies to every player row on this form.
                        If Not FO(nx).HidePlayNum Then .Items(index) += " (#" & Team(r).p1.ToString & ")"
                        index = index + 1
                    End If

                    If Team(r).p2 > 0 Then
                        .Items.Add(PINmask(Players(Team(r).p2).Sanct, Team(r).p2).TrimStart & " " & Players(Team(r).p2).FullName)
                        SetItemData(ListBox1, index, Team(r).p2)
                        If Not FO(nx).HidePlayNum Then .Items(index) += " (#" & Team(r).p2 & ")"
                        index = index + 1
                    End If

                    If FO(nx).team_size = 3 Then
                        If Team(r).p3 > 0 Then
                            .Items.Add(PINmask(Players(Team(r).p3).Sanct, Team(r).p3).TrimStart & " " & Players(Team(r).p3).FullName)
                            SetItemData(ListBox1, index, Team(r).p3)
                            If Not FO(nx).HidePlayNum Then .Items(index) += " (#" & Team(r).p3 & ")"
                            index = index + 1
                        End If
                    End If
                End With
                ' Label7 shows the drawn team's name; Label8 is filled from the opponents found
                ' below.
                Label7.Text = Team(r).TeamName

                'LISTBOX2 OPPONENT PLAYER
                With ListBox2
                    .Items.Clear()
                    .Sorted = False
                    ' item counts the opponent rows added to ListBox2 during the scan, kept apart
                    ' from index, which counts ListBox3 rows.
                    item = 0
                End With

                With ListBox3
                    .Items.Clear()
                    .Sorted = False
                    index = 0

                    ' When FO(nx).program is 0 or less, only the team members are shown, with no
                    ' opponents or tables.
                    If FO(nx).program > 0 Then
                        ' TEAM
                        If Toppon(nx, r, FO(nx).program).opponent = ByeNb Then
                            .Items.Add(langL(577, 1))
                            SetItemData(ListBox3, index, ByeNb)
                            index = index + 1
                            Label8.Text = ""
                        Else
                            ' Sets the wait cursor, and DoEvents lets it paint before the scan
                            ' over all slots.
                            Cursor = Cursors.WaitCursor
                            Application.DoEvents()
                            ' Walks slots 1..asp(nx)\2 and keeps only those whose match, a and b
                            ' are all above zero. A slot is taken when p1, p2 or p3 sits on either
                            ' side: ListBox3 gets x + sTable, right-aligned to width 4, and
                            ' ListBox2 gets the player on the other side. For example, slot 3 with
                            ' sTable 10 shows "  13" while its row data stays 3.
                            For x = 1 To asp(nx) \ 2
                                If Matches(nx, x, FO(nx).program).match > 0 AndAlso Matches(nx, x, FO(nx).program).a > 0 AndAlso Matches(nx, x, FO(nx).program).b > 0 Then
                                    If Matches(nx, x, FO(nx).program).a = Team(r).p1 OrElse Matches(nx, x, FO(nx).program).b = Team(r).p1 Then
                                        .Items.Add(String.Format("{0,4}", (x + sTable(nx, FO(nx).program)).ToString))
                                        SetItemData(ListBox3, index, x)
                                        index = index + 1
                                        'ITEM2
                                        If Matches(nx, x, FO(nx).program).a = Team(r).p1 Then
                                            ListBox2.Items.Add(PINmask(Players(Matches(nx, x, FO(nx).program).b).Sanct, Matches(nx, x, FO(nx).program).b).TrimStart & " " & Players(Matches(nx, x, FO(nx).program).b).FullName)
                                            SetItemData(ListBox2, item, Matches(nx, x, FO(nx).program).b)
                                            If Not FO(nx).HidePlayNum Then ListBox2.Items(item) += " (#" & Matches(nx, x, FO(nx).program).b.ToString & ")"
                                            item = item + 1
                                            ' Label8 is overwritten by every opponent found, so it
                                            ' ends with the team name of the last opponent added.
                                            Label8.Text = Team(Players(Matches(nx, x, FO(nx).program).b).Team).TeamName
                                        Else
                                            ListBox2.Items.Add(PINmask(Players(Matches(nx, x, FO(nx).program).a).Sanct, Matches(nx, x, FO(nx).program).a).TrimStart & " " & Players(Matches(nx, x, FO(nx).program).a).FullName)
                                            SetItemData(ListBox2, item, Matches(nx, x, FO(nx).program).a)
                                            If Not FO(nx).HidePlayNum Then ListBox2.Items(item) += " (#" & Matches(nx, x, FO(nx).program).a.ToString & ")"
                                            item = item + 1
                                            Label8.Text = Team(Players(Matches(nx, x, FO(nx).program).a).Team).TeamName
                                        End If
                                        ' The scan stops once ListBox3 holds team_size rows, for
                                        ' example after the third board of a three-member team.
                                        If .Items.Count = FO(nx).team_size Then Exit For
                                    ElseIf Matches(nx, x, FO(nx).program).a = Team(r).p2 OrElse Matches(nx, x, FO(nx).program).b = Team(r).p2 Then
                                        .Items.Add(String.Format("{0,4}", (x + sTable(nx, FO(nx).program)).ToString))
                                        SetItemData(ListBox3, index, x)
                                        index = index + 1
                                        'ITEM2
                                        If Matches(nx, x, FO(nx).program).a = Team(r).p2 Then
                                            ListBox2.Items.Add(PINmask(Players(Matches(nx, x, FO(nx).program).b).Sanct, Matches(nx, x, FO(nx).program).b).TrimStart & " " & Players(Matches(nx, x, FO(nx).program).b).FullName)
                                            SetItemData(ListBox2, item, Matches(nx, x, FO(nx).program).b)
                                            If Not FO(nx).HidePlayNum Then ListBox2.Items(item) += " (#" & Matches(nx, x, FO(nx).program).b.ToString & ")"
                                            item = item + 1
                                            Label8.Text = Team(Players(Matches(nx, x, FO(nx).program).b).Team).TeamName
                                        Else
                                            ListBox2.Items.Add(PINmask(Players(Matches(nx, x, FO(nx).program).a).Sanct, Matches(nx, x, FO(nx).program).a).TrimStart & " " & Players(Matches(nx, x, FO(nx).program).a).FullName)
                                            SetItemData(ListBox2, item, Matches(nx, x, FO(nx).program).a)
                                            If Not FO(nx).HidePlayNum Then ListBox2.Items(item) += " (#" & Matches(nx, x, FO(nx).program).a.ToString & ")"
                                            item = item + 1
                                            Label8.Text = Team(Players(Matches(nx, x, FO(nx).program).a).Team).TeamName
                                        End If
                                        If .Items.Count = FO(nx).team_size Then Exit For
                                    ElseIf Matches(nx, x, FO(nx).program).a = Team(r).p3 OrElse Matches(nx, x, FO(nx).program).b = Team(r).p3 Then
                                        .Items.Add(String.Format("{0,4}", (x + sTable(nx, FO(nx).program)).ToString))
                                        SetItemData(ListBox3, index, x)
                                        index = index + 1
                                        'ITEM2
                                        If Matches(nx, x, FO(nx).program).a = Team(r).p3 Then
                                            ListBox2.Items.Add(PINmask(Players(Matches(nx, x, FO(nx).program).b).Sanct, Matches(nx, x, FO(nx).program).b).TrimStart & " " & Players(Matches(nx, x, FO(nx).program).b).FullName)
                                            SetItemData(ListBox2, item, Matches(nx, x, FO(nx).program).b)
                                            If Not FO(nx).HidePlayNum Then ListBox2.Items(item) += " (#" & Matches(nx, x, FO(nx).program).b.ToString & ")"
                                            item = item + 1
                                            Label8.Text = Team(Players(Matches(nx, x, FO(nx).program).b).Team).TeamName
                                        Else
                                            ListBox2.Items.Add(PINmask(Players(Matches(nx, x, FO(nx).program).a).Sanct, Matches(nx, x, FO(nx).program).a).TrimStart & " " & Players(Matches(nx, x, FO(nx).program).a).FullName)
                                            SetItemData(ListBox2, item, Matches(nx, x, FO(nx).program).a)
                                            If Not FO(nx).HidePlayNum Then ListBox2.Items(item) += " (#" & Matches(nx, x, FO(nx).program).a.ToString & ")"
                                            item = item + 1
                                            Label8.Text = Team(Players(Matches(nx, x, FO(nx).program).a).Team).TeamName
                                        End If
                                        If .Items.Count = FO(nx).team_size Then Exit For
                                    End If
                                End If
                            Next x
                        End If
                    End If   'PROGRAMM
                    'LISTBOX3 PAIRING NUMBER / TABLE NUMBER
                End With
                ' Restores the cursor and leaves, so the single-player display code below is
                ' skipped in team mode.
                Cursor = Cursors.Default
                Exit Sub

            ElseIf RadioButton1.Checked Then
                'SELECT PLAYER
                If Aktive(nx) <= 0 Then Exit Sub
                If Not FO(nx).Team Then
                    Do
                        r = Int(asp(nx) * Rnd() + 1)
                    Loop While Players(r).Drop <> 0 OrElse Players(r).Enrolled <> 1
                Else
                    Do
                        r = Int(asp(nx) * Rnd() + 1)
                    Loop While Players(r).Drop <> 0 OrElse Not Players(r).Team > 0 OrElse Not Players(r).Enrolled = 1
                End If
            Else
                'SELECT DROPOUT
                ok = Aktive(nx) + FO(nx).dropouts
                If ok > 0 Then
                    If Not FO(nx).Team Then
                        Do
                            r = Int(asp(nx) * Rnd() + 1)
                        Loop While Players(r).Status >= 99 OrElse Players(r).Enrolled <> 1
                    Else
                        Do
                            r = Int(asp(nx) * Rnd() + 1)
                        Loop While Players(r).Status >= 99 OrElse Not Players(r).Team > 0 OrElse Not Players(r).Enrolled = 1
                    End If
                Else
                    Exit Sub
                End If
            End If

            'LISTBOX 1 PLAYER
            With ListBox1
                ' ListBox1 shows just the drawn player, with r as the data of row 0.
                .Items.Clear()
                index = 0
                .Items.Add(PINmask(Players(r).Sanct, r).TrimStart & " " & Players(r).FullName)                   'SELECTED PLAYER
                SetItemData(ListBox1, index, r)
                If Not FO(nx).HidePlayNum Then .Items(index) += " (#" & r.ToString & ")"
                index = index + 1
            End With 'LISTBOX1 PLAYER

            'TEAM / NO BYE / SELECTED ITEM 

            ListBox2.Items.Clear()
            'LISTBOX3 PAIRING NUMBER / TABLE NUMBER
            ListBox3.Items.Clear()
            'LISTBOX2 OPPONENT PLAYER
            item = 0
            ' table_number is the next ListBox3 row. ok becomes 1 when a slot containing r is
            ' found.
            table_number = 0
            ok = 0
            If Not FO(nx).Team Then
                If FO(nx).program > 0 Then
                    ' If r's opponent entry is not ByeNb, the first slot with match, a and b above
                    ' zero and r on either side supplies the opponent and the table. Exit For
                    ' stops at that slot.
                    If Oppon(nx, r, FO(nx).program).opponent <> ByeNb Then
                        For x = 1 To asp(nx) \ 2
                            If Matches(nx, x, FO(nx).program).match > 0 AndAlso Matches(nx, x, FO(nx).program).a > 0 AndAlso Matches(nx, x, FO(nx).program).b > 0 AndAlso (Matches(nx, x, FO(nx).program).a = r OrElse Matches(nx, x, FO(nx).program).b = r) Then
                                ok = 1
                                If Matches(nx, x, FO(nx).program).a = r Then
                                    ListBox2.Items.Add(PINmask(Players(Matches(nx, x, FO(nx).program).b).Sanct, Matches(nx, x, FO(nx).program).b).TrimStart & " " & Players(Matches(nx, x, FO(nx).program).b).FullName)
                                    SetItemData(ListBox2, item, Matches(nx, x, FO(nx).program).b)
                                    If Not FO(nx).HidePlayNum Then ListBox2.Items(item) += " (#" & Matches(nx, x, FO(nx).program).b.ToString & ")"
                                    item = item + 1
                                Else
                                    ListBox2.Items.Add(PINmask(Players(Matches(nx, x, FO(nx).program).a).Sanct, Matches(nx, x, FO(nx).program).a).TrimStart & " " & Players(Matches(nx, x, FO(nx).program).a).FullName)
                                    SetItemData(ListBox2, item, Matches(nx, x, FO(nx).program).a)
                                    If Not FO(nx).HidePlayNum Then ListBox2.Items(item) += " (#" & Matches(nx, x, FO(nx).program).a.ToString & ")"
                                    item = item + 1
                                End If
                                ListBox3.Items.Add(String.Format("{0,4}", (x + sTable(nx, FO(nx).program)).ToString))
                                SetItemData(ListBox3, table_number, x)
                                table_number = table_number + 1
                                Exit For
                            End If
                        Next x
                        ' No slot holds r, so blank2 clears the opponent and table lists but keeps
                        ' the drawn player shown.
                        If ok = 0 Then blank2()
                    Else
                        'BYE 'BYE 'BYE
                        If Oppon(nx, r, FO(nx).program).opponent = ByeNb Then
                            ' A bye shows the langL(577) text in ListBox3 with ByeNb as its data,
                            ' and no opponent.
                            ListBox3.Items.Add(langL(577, 1))
                            SetItemData(ListBox3, table_number, ByeNb)
                            table_number = table_number + 1
                        Else
                            blank2()
                        End If
                    End If
                Else
                    ' When FO(nx).program is 0 or less, only the drawn player is shown.
                    blank2()
                End If
            Else
                'TEAM
                If FO(nx).program > 0 Then
                    ' In team events the bye test uses the entry of the player's team, Toppon(nx,
                    ' Players(r).Team, ...), rather than the player's own entry.
                    If Toppon(nx, Players(r).Team, FO(nx).program).opponent <> ByeNb Then
                        For x = 1 To asp(nx) \ 2
                            ' Here a slot is taken as soon as r appears on either side; match, a
                            ' and b are not checked first.
                            If Matches(nx, x, FO(nx).program).a = r OrElse Matches(nx, x, FO(nx).program).b = r Then
                                ok = 1
                                If Matches(nx, x, FO(nx).program).a = r Then
                                    ListBox2.Items.Add(PINmask(Players(Matches(nx, x, FO(nx).program).b).Sanct, Matches(nx, x, FO(nx).program).b).TrimStart & " " & Players(Matches(nx, x, FO(nx).program).b).FullName)
                                    SetItemData(ListBox2, item, Matches(nx, x, FO(nx).program).b)
                                    If Not FO(nx).HidePlayNum Then ListBox2.Items(item) += " (#" & Matches(nx, x, FO(nx).program).b.ToString & ")"
                                    item = item + 1
                                    Label8.Text = Team(Players(Matches(nx, x, FO(nx).program).b).Team).TeamName
                                Else
                                    ListBox2.Items.Add(PINmask(Players(Matches(nx, x, FO(nx).program).a).Sanct, Matches(nx, x, FO(nx).program).a).TrimStart & " " & Players(Matches(nx, x, FO(nx).program).a).FullName)
                                    SetItemData(ListBox2, item, Matches(nx, x, FO(nx).program).a)
                                    If Not FO(nx).HidePlayNum Then ListBox2.Items(item) += " (#" & Matches(nx, x, FO(nx).program).a.ToString & ")"
                                    item = item + 1
                                    Label8.Text = Team(Players(Matches(nx, x, FO(nx).program).a).Team).TeamName
                                End If
                                ' Label7 shows the drawn player's team and Label8 the opponent's
                                ' team, both looked up through Players(...).Team.
                                Label7.Text = Team(Players(r).Team).TeamName
                                ListBox3.Items.Add(String.Format("{0,4}", (x + sTable(nx, FO(nx).program)).ToString))
                                SetItemData(ListBox3, table_number, x)
                                table_number = table_number + 1
                                Exit For
                            End If
                        Next x
                        If ok = 0 Then blank2()
                    Else
                        ' On a bye the opponent list and Label8 are emptied, and only the player's
                        ' own team name is kept.
                        If Toppon(nx, Players(r).Team, FO(nx).program).opponent = ByeNb Then
                            ListBox3.Items.Add(langL(577, 1))
                            SetItemData(ListBox3, table_number, ByeNb)
                            table_number = table_number + 1
                            ListBox2.Items.Clear()
                            Label7.Text = Team(Players(r).Team).TeamName
                            Label8.Text = ""
                        Else
                            blank2()
                        End If
                    End If
                End If
            End If
            'NOT BOARD GAME ONLY
        Else
            ' Laufzeit stores the Timer seconds at the start, so the table draw gives up after
            ' three seconds even if it cannot fill the request.
            Laufzeit = DateAndTime.Timer
            ListBox3.Items.Clear()
            'SELECT TABLE
            'LISTBOX1 PLAYER
            ListBox1.Items.Clear()

            'LISTBOX2 OPPONENT PLAYER
            ListBox2.Items.Clear()

            'LISTBOX3 PAIRING NUMBER / TABLE NUMBER
            ListBox3.Items.Clear()
            index = 0
            item = 0
            table_number = 0
            Label7.Text = ""
            Label8.Text = ""
            If FO(nx).program > 0 Then
                max_tables = VScrollBar1.Maximum
                ' TextBox1 holds a displayed number, so subtracting sTable turns it into a slot
                ' index. For example, "25" with sTable 10 gives 15.
                upper_table = CInt(Val(TextBox1.Text) - sTable(nx, FO(nx).program))
                ' When the upper limit is below max_tables and the requested count in TextBox2
                ' exceeds it, the limit is raised to the count. For example, a limit of 3 with a
                ' count of 5 becomes 5, leaving enough slots to draw from.
                If upper_table < max_tables Then
                    If Val(TextBox2.Text) > upper_table OrElse upper_table > max_tables Then
                        upper_table = CInt(Val(TextBox2.Text))
                    End If
                End If
                ' The wait cursor is shown only for requests of more than 50 tables.
                If Val(TextBox2.Text) > 50 Then Me.Cursor = Cursors.WaitCursor

                ' The outer Do repeats passes of the For loop until Exit Do fires: the time limit
                ' passes, or ListBox3 reaches max_tables or the requested count.
                If max_tables > 0 Then
                    Do
                        If DateAndTime.Timer - Laufzeit > 3 Then Exit Do
                        ' Each pass tries to add TextBox2 tables. A slot already in ListBox3,
                        ' found by comparing GetItemData, ends the pass through Exit For, and the
                        ' outer loop starts a fresh pass.
                        For x = 1 To CInt(Val(TextBox2.Text))   'NUMBER OF TABLES
                            ok = 0
                            Do
                                ' Int(n * Rnd() + 1) gives 1..n. A draw is retried until it hits a
                                ' match with both players set at or below upper_table, or until
                                ' the three-second limit passes.
                                r = Int(max_tables * Rnd() + 1)   'SELECT TABLE
                                If DateAndTime.Timer - Laufzeit > 3 Then Exit Do
                            Loop While Not Matches(nx, r, FO(nx).program).match > 0 OrElse Not Matches(nx, r, FO(nx).program).a > 0 OrElse Not Matches(nx, r, FO(nx).program).b > 0 OrElse Not r <= upper_table
                            If DateAndTime.Timer - Laufzeit > 3 Then Exit Do
                            With ListBox3
                                If .Items.Count > 0 Then
                                    ' Checked before the duplicate test, and only once rows exist.
                                    ' With a count of 2, two distinct draws fill the rows and the
                                    ' For ends; the next pass draws once, sees Count = 2 and ends
                                    ' the whole draw.
                                    If .Items.Count >= max_tables OrElse .Items.Count = Val(TextBox2.Text) Then Exit Do
                                    For item2 = 0 To .Items.Count - 1
                                        If GetItemData(ListBox3, item2) = r Then
                                            ok = 1
                                            Exit For
                                        End If
                                    Next
                                End If
                            End With
                            ' A new slot adds one row to each list: the displayed table number,
                            ' side a in ListBox1 and side b in ListBox2. table_number, index and
                            ' item advance together, so rows with the same index belong to the
                            ' same table.
                            If ok = 0 Then
                                'LISTBOX3 PAIRING NUMBER / TABLE NUMBER
                                ListBox3.Items.Add(String.Format("{0,4}", (r + sTable(nx, FO(nx).program)).ToString))
                                SetItemData(ListBox3, table_number, r)
                                table_number = table_number + 1
                                'LISTBOX1 PLAYER
                                ListBox1.Items.Add(PINmask(Players(Matches(nx, r, FO(nx).program).a).Sanct, Matches(nx, r, FO(nx).program).a).TrimStart & " " & Players(Matches(nx, r, FO(nx).program).a).FullName)
                                SetItemData(ListBox1, index, Matches(nx, r, FO(nx).program).a)
                                If Not FO(nx).HidePlayNum Then ListBox1.Items(index) += " (#" & Matches(nx, r, FO(nx).program).a.ToString & ")"
                                index = index + 1
                                'LISTBOX2 OPPONENT PLAYER
                                ListBox2.Items.Add(PINmask(Players(Matches(nx, r, FO(nx).program).b).Sanct, Matches(nx, r, FO(nx).program).b).TrimStart & " " & Players(Matches(nx, r, FO(nx).program).b).FullName)
                                SetItemData(ListBox2, item, Matches(nx, r, FO(nx).program).b)
                                If Not FO(nx).HidePlayNum Then ListBox2.Items(item) += " (#" & Matches(nx, r, FO(nx).program).b.ToString & ")"
                                item = item + 1
                            Else
                                Exit For
                            End If
                        Next x
                    Loop
                Else
                    ' No slot has a full match, so the draw beeps and clears every list.
                    System.Media.SystemSounds.Beep.Play()
                    blank4()
                End If   'MAX TABLES
            Else
                ' With FO(nx).program at 0 or less, the draw beeps, shows the langL(57) message
                ' and clears the lists.
                System.Media.SystemSounds.Beep.Play()
                Cursor = Cursors.Default
                MsgBox(langL(57, 1), MsgBoxStyle.Exclamation)
                blank4()
            End If
        End If  'NOT BOARD GAME
        ' Every path that reaches the end restores the default cursor here.
        Cursor = Cursors.Default
    End Sub

    Private Sub frmSelect_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        ' While Goodbye is set, activating the form does nothing.
        If Goodbye Then Exit Sub

        ' Counts are refreshed and Rnd reseeded each time the form is activated.
        count_players()
        Randomize()

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

        ' Player mode hides the table controls and the print button and shrinks ListBox3 to the
        ' height of one row, since it shows a single table.
        If RadioButton1.Checked Then
            Randomize()
            blank4()
            VScrollBar1.Visible = False
            ListBox3.Height = 30
            TextBox2.Visible = False
            Label4.Visible = False
            TextBox1.Visible = False
            Label3.Visible = False
            ListBox2.Visible = True
            Button1.Visible = False
        End If

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged

        ' Dropout mode matches player mode but leaves ListBox2's visibility unchanged.
        If RadioButton2.Checked Then
            Randomize()
            blank4()
            ListBox3.Height = 30
            VScrollBar1.Visible = False
            TextBox2.Visible = False
            Label4.Visible = False
            TextBox1.Visible = False
            Label3.Visible = False
            Button1.Visible = False
        End If

    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged

        ' On Error Resume Next lets the rest of the setup run if one step fails.
        If RadioButton3.Checked Then
            On Error Resume Next
            Randomize()
            blank4()
            With VScrollBar1
                .Visible = True
                ' Value is set to 1 before the maximum changes, so it stays inside the new range
                ' when that range shrinks.
                .Value = 1
            End With
            Dim max_tables As Integer
            max_tables = 0
            Dim x As Integer
            ' max_tables becomes the highest slot whose match, a and b are above zero: the last
            ' such slot, not a count. For example, full slots 1, 2 and 4 give 4, and the empty
            ' slot 3 is skipped later by the draw loop.
            For x = 1 To asp(nx) \ 2
                If Matches(nx, x, FO(nx).program).match > 0 AndAlso Matches(nx, x, FO(nx).program).a > 0 AndAlso Matches(nx, x, FO(nx).program).b > 0 Then
                    max_tables = x
                End If
            Next
            VScrollBar1.Maximum = max_tables
            ListBox3.Height = 84
            TextBox2.Visible = True
            ' TextBox2 starts at "1" and TextBox1 at the highest displayed number, max_tables +
            ' sTable, so the upper limit covers every full slot.
            TextBox2.Text = "1"
            Label4.Visible = True
            TextBox1.Visible = True
            Label3.Visible = True
            TextBox1.Text = (max_tables + sTable(nx, FO(nx).program)).ToString
            Button1.Visible = True
            ' Moving to Maximum fires ValueChanged, which writes |Max - Max| + 1 = 1 into
            ' TextBox2. Focusing the scroll bar lets the arrow keys change the count right away.
            VScrollBar1.Value = VScrollBar1.Maximum
            VScrollBar1.Focus()
        End If

    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged

        ' Team mode shows Label7, makes ListBox3 tall enough for several boards, and shows the
        ' print button.
        If RadioButton4.Checked Then
            Randomize()
            blank4()
            Label7.Visible = True
            VScrollBar1.Visible = False
            ListBox3.Height = 100
            TextBox2.Visible = False
            Label4.Visible = False
            TextBox1.Visible = False
            Label3.Visible = False
            Button1.Visible = True
        End If

    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown

        ' Enter in TextBox1 runs the draw as if Button3 were pressed. Handled stops the key's
        ' default processing.
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            Button3.PerformClick()
        End If

    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        ' Enter in TextBox2 moves to TextBox1, so the count is entered first, then the upper
        ' limit, then the draw runs.
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            TextBox1.Focus()
        End If

    End Sub

    Private Sub VScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrollBar1.ValueChanged

        ' The scale is inverted, so the top of the bar gives the largest count. With Maximum 12,
        ' Value 9 gives |9 - 12| + 1 = 4 and Value 1 gives 12.
        TextBox2.Text = (Math.Abs(VScrollBar1.Value - VScrollBar1.Maximum) + 1).ToString

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Printing needs at least one row in ListBox3; otherwise it only beeps. When rows exist,
        ' the job named "SelectedPlayers" goes to PrintJob.
        If ListBox3.Items.Count = 0 Then
            System.Media.SystemSounds.Beep.Play()
        Else
            PrintJob("SelectedPlayers")
        End If

    End Sub

    Private Sub frmSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click

        ' A click on the form's background gives focus back to the form.
        Me.Focus()

    End Sub

    Private Sub frmSelect_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Escape closes the form, the same as Button2.
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Close()
        End If

    End Sub

End Class
