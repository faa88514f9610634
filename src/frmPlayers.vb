''' <summary>
''' Shows a player listing in a detail-view ListView: with mpswitch 0 it lists players whose
''' Enrolled flag is 1, and with mpswitch 1 those whose Enrolled flag is 0. Load saves the mode in
''' HuskMPS, picks the title, decides UseRatings, builds the twelve columns with SetGrid and fills
''' the rows with populate. SetGrid runs before populate because it clears the list and adds the
''' columns. Each row populate adds has twelve cells (the name plus eleven subitems) in the order
''' SetGrid adds the columns. The refresh button rebuilds only the rows, and a header click installs
''' a new ListViewItemComparer for that column.
''' </summary>
Public Class frmPlayers

    ' player listing

    Public SortOrder As Integer
    ''' <summary>
    ''' Copy of mpswitch taken in Load, so the refresh button can restore the listing mode the form
    ''' opened with even if mpswitch has changed since.
    ''' </summary>
    Private HuskMPS As Integer
    ''' <summary>
    ''' Decided once in Load, before SetGrid and populate run; both read it, so the rating columns
    ''' and the rating cells appear together.
    ''' </summary>
    Private UseRatings As Boolean = False

#Region "Run Time"

    Private Sub frmPlayers_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' When the Goodbye flag is set, activation does nothing else.
        If Goodbye Then Exit Sub
        Application.DoEvents()
    End Sub

    Private Sub frmPlayers_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs after the form has closed, whether by Button2, Escape or the window's close box,
        ' and sets the shared fPlayers to Nothing.
        fPlayers = Nothing
    End Sub

    Private Sub frmPlayers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The empty Catch means any failure during setup leaves the form open as far as it got;
        ' the cursor is still set back to Default after the Try block.
        Try
            Me.Width = 880
            Me.Height = 480
            ' The form is shown before the rows are filled, so the window is already visible, with
            ' the wait cursor, while populate runs.
            Me.Show()
            ' mpswitch is read again by populate and by the refresh button, so its value at load
            ' time is kept here.
            HuskMPS = mpswitch

            If mpswitch = 0 Then
                Me.Text = langL(697,1)
            ElseIf mpswitch = 1 Then
                Me.Text = langL(695,1)
            Else
                Me.Text = langL(740,1)
            End If
            ' The button captions and the label are replaced from langL only when LV is greater
            ' than 1; otherwise they keep the text they already have.
            If LV > 1 Then
                Button1.Text = langL(1631,1) 'refresh
                Button2.Text = langL(652,1) 'close
                Label1.Text = langL(1608,1) ' left click headder to sort 
            End If
            ' Ratings are shown when the user setting is on or RatingsActive accepts
            ' FO(nx).format, but never when FO(nx).tWorld is set, whatever the other two say.
            If (UserConfig.UseRatings OrElse RatingsActive(FO(nx).format)) AndAlso Not FO(nx).tWorld Then
                UseRatings = True
            End If
            SetGrid()
            Cursor = Cursors.WaitCursor
            Application.DoEvents()
            Me.Focus()
            populate()
            Application.DoEvents()
            ' Sorting is switched to Ascending only after populate has added every row, so the
            ' rows are not re-sorted as each one is inserted.
            Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Catch ex As Exception
        End Try
        Me.Cursor = Cursors.Default
    End Sub
#End Region

 ''' <summary>
 ''' Rebuilds the header: four fixed columns, then eight columns whose headers depend on the FO(nx)
 ''' flags. A column with nothing to show still gets a filler header (langL(1413,1)), so populate
 ''' can always add eleven subitems. Each filler column sets its slot in blois (slots 0 to 7, one
 ''' per conditional column), and the form is then narrowed by the run of filler columns at the
 ''' right-hand end.
 ''' </summary>
 Private Sub SetGrid()
            Dim blois(7) As Int32
            Dim bobo As Int32
            Dim i As Int32
            With ListView1
                .Alignment = ListViewAlignment.Default
                .MultiSelect = False
                .Scrollable = True
                .GridLines = True
                .View = View.Details
                .FullRowSelect = False
                .Activation = ItemActivation.Standard
                ' Sorting is turned off before columns are added, and the Clear below removes both
                ' the old columns and the old items.
                .Sorting = System.Windows.Forms.SortOrder.None
                .BeginUpdate()
                .Clear()
                .Columns.Add(langL(34,1), 160, HorizontalAlignment.Left)
                .Columns.Add(langL(44,1), 80, HorizontalAlignment.Center) ' id
                .Columns.Add("#", 50, HorizontalAlignment.Center) '# enroll status
                .Columns.Add(langL(699,1), 60, HorizontalAlignment.Center) ' status
                ' Fifth column: the country-code header unless JSS is set, the langL(1565,1)
                ' header when JSS is set, and the filler only when neither PlayerCountryCode nor
                ' JSS is set.
                If FO(nx).PlayerCountryCode Then
                    If Not FO(nx).JSS Then
                        .Columns.Add(langL(614,1), 60, HorizontalAlignment.Center) ' cc 
                    Else
                        .Columns.Add(langL(1565,1), 60, HorizontalAlignment.Center)
                    End If
                Else
                    If FO(nx).JSS Then
                        .Columns.Add(langL(1565,1), 60, HorizontalAlignment.Center)
                    Else
                        .Columns.Add(langL(1413,1), 60, HorizontalAlignment.Center) ' age 
                        blois(0) = 1
                    End If
                End If

                ' Sixth column: the byes header appears only when none of these five format flags
                ' is set. populate fills this cell the same way whatever the header is.
                If FO(nx).Selim OrElse FO(nx).DoubleElim OrElse FO(nx).BoardGame OrElse FO(nx).Manual OrElse FO(nx).tWorld Then
                    .Columns.Add(langL(1413,1), 60, HorizontalAlignment.Center) ' extra column ?team?
                    blois(1) = 1
                Else
                    .Columns.Add(langL(35,1), 60, HorizontalAlignment.Center) ' byes
                End If
                ' Seventh column: the Draft header takes priority; otherwise a "1" rating header
                ' when awarded byes or ratings are on (never with tWorld); otherwise a filler.
                If FO(nx).Draft Then
                    .Columns.Add(langL(805,1), 60, HorizontalAlignment.Center)
                Else

                    If (UserConfig.AwardedByes OrElse UseRatings) AndAlso Not FO(nx).tWorld Then
                        .Columns.Add(langL(1570,1) & " 1", 60, HorizontalAlignment.Center)
                    Else
                        .Columns.Add(langL(1413,1), 60, HorizontalAlignment.Center) ' extra column ?team?
                        blois(2) = 1
                    End If
                End If
                ' Eighth column: the team and draft-seat headers apply only in mode 0 (mpswitch
                ' 0), and the draft-seat header also needs podseat above 0. Otherwise the "2"
                ' rating header appears when UseRatings is set, and the filler when it is not.
                If mpswitch = 0 AndAlso FO(nx).team Then
                    .Columns.Add(langL(780,1), 60, HorizontalAlignment.Center)
                ElseIf mpswitch = 0 AndAlso FO(nx).Draft AndAlso FO(nx).podseat > 0 Then
                    .Columns.Add(langL(1326,1), 60, HorizontalAlignment.Center)
                ElseIf UseRatings Then
                    .Columns.Add(langL(1570,1) & " 2", 60, HorizontalAlignment.Center)
                Else
                    .Columns.Add(langL(1413,1), 60, HorizontalAlignment.Center) ' extra column ?team?
                    blois(3) = 1
                End If
                ' Ninth column: a seed header for team or double-elimination formats, matching the
                ' TeamSeed and DoubleSeed cells populate adds for those formats.
                If FO(nx).Team OrElse FO(nx).DoubleElim Then
                    .Columns.Add(langL(1273,1), 60, HorizontalAlignment.Center) 'seed 
                Else
                    .Columns.Add(langL(1413,1), 60, HorizontalAlignment.Center) ' extra column ?team?
                    blois(4) = 1
                End If
                If FO(nx).ProFlag Then
                    .Columns.Add(langL(501,1), 60, HorizontalAlignment.Center)
                    .Text = langL(501,1)
                Else
                    .Columns.Add(langL(1413,1), 60, HorizontalAlignment.Center) ' extra column ?team?
                    blois(5) = 1
                End If
                ' Eleventh column: AgeGroup wins over Clan when both flags are set, and populate
                ' uses the same order when choosing the cell.
                If FO(nx).AgeGroup Then
                    .Columns.Add(langL(1565,1), 60, HorizontalAlignment.Center)
                ElseIf FO(nx).Clan Then
                    .Columns.Add("Clan", 60, HorizontalAlignment.Center)
                Else
                    .Columns.Add(langL(1413,1), 60, HorizontalAlignment.Center) ' extra column ?team?
                    blois(6) = 1
                End If
                ' Twelfth column: SwissSpreadCode wins; otherwise langL(422,1) is used when
                ' Prolong is set and Team is not; otherwise the filler.
                If FO(nx).SwissSpreadCode Then
                    .Columns.Add("Spread", 60, HorizontalAlignment.Center)
                Else
                    If FO(nx).Prolong AndAlso Not FO(nx).Team Then
                        .Columns.Add(langL(422,1), 60, HorizontalAlignment.Center)
                    Else
                        .Columns.Add(langL(1413,1), 60, HorizontalAlignment.Center) ' extra column ?team?
                        blois(7) = 1
                    End If
                End If
                .EndUpdate()
                .Show()
                ' Scans the blois slots from the last to the first and stops at the last column
                ' that is not a filler. The 8 - i filler columns after it each take 62 off the
                ' width. Example: slots 7 and 6 are fillers and slot 5 is not, so the scan stops
                ' at i = 6 and the width drops by 2 * 62 = 124, from 880 to 756.
                For i = 8 To 1 Step -1
                    If blois(i - 1) = 0 Then
                        Me.Width = Me.Width - ((8 - i) * 62)
                        bobo = i
                        Exit For
                    End If
                Next
                ' bobo stays 0 only when all eight slots are fillers. The width then drops by 7 *
                ' 62 = 434, from 880 to 446.
                If bobo = 0 Then Me.Width = Me.Width - (7 * 62)
            End With
        End Sub

        ''' <summary>
        ''' Adds one row per listed player. In mode 0 it lists players with Enrolled = 1, and in
        ''' mode 1 players with Enrolled = 0; for any other mpswitch value it adds nothing. It walks
        ''' the player array from index 1 to asp(nx) and never clears the list, so callers must
        ''' clear it first: Load gets an empty list from SetGrid, and the refresh button calls
        ''' Items.Clear. An exception ends the fill early, and the rows added so far stay in the
        ''' list.
        ''' </summary>
        Private Sub populate()
            Dim i As Int32
            ' psi is the index of the row being built. It moves only when a player is listed, so
            ' it differs from i as soon as one player is skipped, and every SubItems.Add must go
            ' to Items(psi), not Items(i).
            Dim psi As Int32 = 0
            Try
                With Me.ListView1
                    .BeginUpdate()
                    If mpswitch = 0 Then
                        For i = 1 To asp(nx)
                            If Players(i).Enrolled = 1 Then
                                .Items.Add(Players(i).FullName)
                                If FO(nx).sanct Then
                                    ' The ID cell shows PINmask's result with leading spaces
                                    ' removed, and only when FO(nx).sanct is set; otherwise it
                                    ' holds a single space.
                                    .Items(psi).SubItems.Add(PINmask(Players(i).Sanct, i).TrimStart)
                                Else
                                    .Items(psi).SubItems.Add(" ")
                                End If
                                ' The "#" cell is the player's array index, right-aligned in eight
                                ' characters, so a text comparison of these cells follows numeric
                                ' order: "       9" sorts before "      10".
                                .Items(psi).SubItems.Add(String.Format("{0,8}", i.ToString))
                                Select Case Players(i).Status
                                    Case 0
                                        .Items(psi).SubItems.Add(langL(338,1)) ' active
                                    Case 77
                                        .Items(psi).SubItems.Add(langL(189,1)) ' IA
                                    Case 78
                                        .Items(psi).SubItems.Add(langL(959,1)) ' isr
                                    Case 99
                                        .Items(psi).SubItems.Add(langL(38,1)) 'W drop 
                                    Case 101
                                        .Items(psi).SubItems.Add("DQ")
                                        .Text = "DQ"
                                    Case Else
                                        ' For any status code not listed above, a positive Drop
                                        ' shows langL(39,1) followed by the drop value, and
                                        ' anything else leaves the cell blank.
                                        If Players(i).Drop > 0 Then
                                            .Items(psi).SubItems.Add(langL(39,1) & Players(i).Drop.ToString)
                                        Else
                                            .Items(psi).SubItems.Add(" ") ' active
                                        End If
                                End Select 'players(i).Status
                                If FO(nx).PlayerCountryCode Then
                                    If Not FO(nx).JSS Then
                                        .Items(psi).SubItems.Add(Find3Letter(Players(i).CountryCode)) ' c
                                    Else
                                        ' With both PlayerCountryCode and JSS set, this cell shows
                                        ' the age group when AgeGroup is on and the raw country
                                        ' code when it is off; without JSS the code goes through
                                        ' Find3Letter.
                                        If FO(nx).AgeGroup Then
                                            .Items(psi).SubItems.Add(Players(i).AgeGroup.ToString)
                                        Else
                                            .Items(psi).SubItems.Add(Players(i).CountryCode) ' c
                                        End If

                                    End If
                                Else
                                    If FO(nx).JSS Then
                                        .Items(psi).SubItems.Add(Players(i).AgeGroup.ToString)
                                    Else
                                        .Items(psi).SubItems.Add(" ") ' age
                                    End If
                                End If
                                ' In team formats the byes come from the player's team record,
                                ' looked up only when Players(i).Team is above 0, so a player with
                                ' no team never indexes Team(0).
                                If Not FO(nx).team Then
                                    If Players(i).Byes > 0 Then
                                        .Items(psi).SubItems.Add(Players(i).Byes.ToString)
                                    Else
                                        .Items(psi).SubItems.Add(" ") ' active
                                    End If
                                Else ' team 
                                    If Players(i).Team > 0 Then
                                        If Team(Players(i).Team).Byes > 0 Then
                                            .Items(psi).SubItems.Add(Team(Players(i).Team).Byes.ToString)
                                        Else
                                            .Items(psi).SubItems.Add(" ") ' active
                                        End If
                                    Else
                                        .Items(psi).SubItems.Add(" ") ' active
                                    End If
                                End If
                                If FO(nx).Draft Then
                                    ' A draft pod number is shown only for a player with Drop = 0
                                    ' and a positive Pod; a dropped player shows "-" even if a pod
                                    ' is still stored.
                                    If Players(i).Drop = 0 AndAlso Players(i).Pod > 0 Then
                                        .Items(psi).SubItems.Add(String.Format("{0,4}", Players(i).Pod.ToString))
                                    Else
                                        .Items(psi).SubItems.Add("-") ' r
                                    End If
                                Else
                                    ' Same test as the seventh column in SetGrid, so Rating1
                                    ' appears exactly when that column has the "1" rating header,
                                    ' unless Draft is set.
                                    If (UserConfig.AwardedByes OrElse UseRatings) AndAlso Not FO(nx).tWorld Then
                                        .Items(psi).SubItems.Add(String.Format("{0,4}", Players(i).Rating1.ToString)) ' r
                                    Else
                                        .Items(psi).SubItems.Add(" ") ' r
                                    End If
                                End If
                                ' Priority is team number first, then draft seat (Draft with
                                ' podseat above 0), then Rating2. SetGrid tests the same flags in
                                ' the same order.
                                If FO(nx).team Then
                                    If Players(i).team > 0 Then
                                        .Items(psi).SubItems.Add(String.Format("{0,4}", Players(i).Team.ToString)) ' r
                                    Else
                                        .Items(psi).SubItems.Add("-") ' r
                                    End If
                                Else
                                    If FO(nx).Draft AndAlso FO(nx).podseat > 0 Then
                                        If Players(i).DraftSeat > 0 AndAlso Players(i).Drop = 0 Then
                                            .Items(psi).SubItems.Add(Players(i).DraftSeat.ToString)
                                        Else
                                            .Items(psi).SubItems.Add("-")
                                        End If
                                    Else
                                        If UseRatings Then
                                            .Items(psi).SubItems.Add(String.Format("{0,4}", Players(i).Rating2.ToString)) ' r
                                        Else
                                            .Items(psi).SubItems.Add(" ") ' r
                                        End If
                                    End If
                                End If
                                If FO(nx).Team OrElse FO(nx).DoubleElim Then
                                    If FO(nx).Team Then
                                        ' Turns TeamSeed 1 to 5 into a letter suffix. For example,
                                        ' TeamSeed 3 gives Case 2 and shows "3 (C)". A seed of 0,
                                        ' or one above 5, falls to Case Else and leaves the cell
                                        ' blank.
                                        Select Case Players(i).TeamSeed - 1
                                            Case 0
                                                .Items(psi).SubItems.Add(Players(i).TeamSeed.ToString & " (A)")
                                            Case 1
                                                .Items(psi).SubItems.Add(Players(i).TeamSeed.ToString & " (B)")
                                            Case 2
                                                .Items(psi).SubItems.Add(Players(i).TeamSeed.ToString & " (C)")
                                            Case 3
                                                .Items(psi).SubItems.Add(Players(i).TeamSeed.ToString & " (D)")
                                            Case 4
                                                .Items(psi).SubItems.Add(Players(i).TeamSeed.ToString & " (E)")
                                            Case Else
                                                .Items(psi).SubItems.Add(" ")
                                        End Select

                                    Else
                                        .Items(psi).SubItems.Add(String.Format("{0,4}", Players(i).DoubleSeed.ToString))
                                    End If ' autoseed
                                Else
                                    .Items(psi).SubItems.Add(" ") ' r
                                End If
                                If FO(nx).ProFlag Then
                                    ' In team formats the PRO mark comes from the team record's
                                    ' ProFlag, and only for a player with a positive team number;
                                    ' a player without a team gets a blank cell.
                                    If Not FO(nx).Team Then
                                        If Players(i).ProFlag = 1 Then
                                            .Items(psi).SubItems.Add(langL(1664,1)) ' PRO
                                        Else
                                            .Items(psi).SubItems.Add(" ") ' r
                                        End If
                                    Else
                                        If Players(i).Team > 0 Then
                                            If Team(Players(i).Team).ProFlag = 1 Then
                                                .Items(psi).SubItems.Add(langL(1664,1)) ' PRO
                                            Else
                                                .Items(psi).SubItems.Add(" ") ' r
                                            End If
                                        Else
                                            .Items(psi).SubItems.Add(" ") ' r
                                        End If
                                    End If
                                Else
                                    .Items(psi).SubItems.Add(" ") ' r
                                End If
                                If FO(nx).AgeGroup Then
                                    .Items(psi).SubItems.Add(Players(i).AgeGroup.ToString)
                                ElseIf FO(nx).Clan Then
                                    .Items(psi).SubItems.Add(Players(i).Clan)
                                Else
                                    .Items(psi).SubItems.Add(" ") ' r
                                End If
                                If FO(nx).SwissSpreadCode Then
                                    .Items(psi).SubItems.Add(Players(i).ScCode) ' r
                                Else
                                    If FO(nx).Prolong AndAlso Not FO(nx).Team Then
                                        .Items(psi).SubItems.Add(String.Format("{0,3}", Players(i).Carried.ToString)) ' r
                                    Else
                                        .Items(psi).SubItems.Add(" ") ' r
                                    End If
                                End If
                                psi = psi + 1
                            End If
                            ' Ends the update batch once, at index 200, so the list can repaint
                            ' part-way through a long fill; the batch then resumes until the final
                            ' EndUpdate.
                            If i = 200 Then
                                .EndUpdate()
                                Application.DoEvents()
                                .BeginUpdate()
                            End If
                        Next i
                    ElseIf mpswitch = 1 Then
                        ' Mode 1 fills the same twelve cells but with fewer choices. Status shows
                        ' only the drop mark for status 99, the byes cell is blank only for
                        ' DoubleElim, and both rating cells are shown or blanked together by
                        ' UseRatings, with no team, draft-seat or pod values.
                        psi = 0

                        For i = 1 To asp(nx)
                            If Players(i).Enrolled = 0 Then
                                .Items.Add(Players(i).FullName)
                                If FO(nx).sanct Then
                                    .Items(psi).SubItems.Add(PINmask(Players(i).Sanct, i).TrimStart)
                                Else
                                    .Items(psi).SubItems.Add(" ")
                                End If
                                .Items(psi).SubItems.Add(String.Format("{0,8}", i.ToString))
                                If Players(i).Status = 99 Then
                                    .Items(psi).SubItems.Add(langL(38,1)) ' wdrop
                                Else
                                    .Items(psi).SubItems.Add(" ") ' r
                                End If

                                If FO(nx).PlayerCountryCode Then
                                    If Not FO(nx).JSS Then
                                        .Items(psi).SubItems.Add(Find3Letter(Players(i).CountryCode))
                                    Else
                                        .Items(psi).SubItems.Add(Players(i).CountryCode) ' c
                                    End If
                                Else
                                    .Items(psi).SubItems.Add(" ") ' r
                                End If
                                If Not FO(nx).DoubleElim Then
                                    If Players(i).Byes > 0 Then
                                        .Items(psi).SubItems.Add(Players(i).Byes.ToString)
                                    Else
                                        .Items(psi).SubItems.Add(" ") ' r
                                    End If
                                Else
                                    .Items(psi).SubItems.Add(" ") ' r
                                End If

                                If UseRatings Then
                                    .Items(psi).SubItems.Add(String.Format("{0,4}", Players(i).Rating1.ToString)) ' r
                                    .Items(psi).SubItems.Add(String.Format("{0,4}", Players(i).Rating2.ToString)) ' r
                                Else
                                    .Items(psi).SubItems.Add(" ") ' r
                                    .Items(psi).SubItems.Add(" ") ' r
                                End If
                                If FO(nx).Team OrElse FO(nx).DoubleElim Then
                                    If FO(nx).Team Then
                                        ' In this mode seeds are shown as plain numbers, without
                                        ' the letter suffix mode 0 adds for team seeds.
                                        .Items(psi).SubItems.Add(Players(i).TeamSeed.ToString)
                                    Else
                                        .Items(psi).SubItems.Add(Players(i).DoubleSeed.ToString)
                                    End If ' autoseed
                                 Else
                                    .Items(psi).SubItems.Add(" ") ' r
                                End If
                                If FO(nx).ProFlag Then
                                    If Players(i).ProFlag = 1 Then
                                        .Items(psi).SubItems.Add(langL(1664,1)) ' PRO
                                    Else
                                        .Items(psi).SubItems.Add(" ") ' r
                                    End If
                                Else
                                    .Items(psi).SubItems.Add(" ") ' r
                                End If
                                If FO(nx).AgeGroup Then
                                    .Items(psi).SubItems.Add(Players(i).AgeGroup.ToString)
                                ElseIf FO(nx).Clan Then
                                    .Items(psi).SubItems.Add(Players(i).Clan)
                                Else
                                    .Items(psi).SubItems.Add(" ") ' r
                                End If

                                If FO(nx).SwissSpreadCode Then
                                    .Items(psi).SubItems.Add(Players(i).ScCode.ToString) ' r
                            Else
                                If FO(nx).Prolong AndAlso Not FO(nx).Team Then
                                        .Items(psi).SubItems.Add(String.Format("{0,3}", Players(i).Carried.ToString)) ' r
                                    Else
                                        .Items(psi).SubItems.Add(" ") ' r
                                    End If
                                End If
                                ' Like mode 0, psi advances only for listed players, and the
                                ' update batch is ended and resumed at index 200 below.
                                psi = psi + 1
                            End If
                            If i = 200 Then
                                .EndUpdate()
                                Application.DoEvents()
                                .BeginUpdate()
                            End If
                        Next i
                    End If
                    ' Closes whichever update batch is open: the one from the start, or the one
                    ' resumed at index 200.
                    .EndUpdate()
                End With 'listview 1 
            Catch ex As Exception
            End Try
            Me.Focus()
        End Sub

    ''' <summary>
    ''' Refresh: clears and refills the rows with the existing columns, then sorts ascending by the
    ''' first column through a new ListViewItemComparer(0). SetGrid is not called again, so the
    ''' headers and the narrowed width set at load are not recalculated, and the width is simply
    ''' reset to 880.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' When FO(nx).program is 0, the mode saved at load is restored; for any other value
            ' the refresh always lists mode 0, the Enrolled = 1 players.
            If FO(nx).program = 0 Then
                mpswitch = HuskMPS 
            Else
                mpswitch = 0 ' alway team for now
            End If
            Me.Width = 880
            SortOrder = 0
            Me.ListView1.Items.Clear()
            ' Sorting is off while populate adds rows, then set to Ascending after the comparer is
            ' installed, so the list is sorted once at the end.
            Me.ListView1.Sorting = System.Windows.Forms.SortOrder.None
            Cursor = Cursors.WaitCursor
            populate()
            Application.DoEvents()
            Me.ListView1.ListViewItemSorter = New ListViewItemComparer(0)
            Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
            ' With no rows, Items(0) throws; the Catch below discards the exception, and the
            ' cursor is still reset after the Try block.
            Me.ListView1.TopItem = Me.ListView1.Items(0)
        Catch ex As Exception
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps the layout tied to the form size in the Normal window state only. The width is capped
    ''' at 1000, so SetGrid's narrowing and this cap set the range. Example: a height of 480 gives a
    ''' list 390 high, buttons at 418 and the label at 427.
    ''' </summary>
    Private Sub frmPlayers_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            If Me.WindowState = FormWindowState.Normal Then
                If Me.Width > 1000 Then Me.Width = 1000
                ListView1.Width = Me.Width - 20
                ListView1.Height = Me.Height - 90
                Label1.Top = Me.Height - 53
                Button1.Top = Me.Height - 62
                Button2.Top = Me.Height - 62
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmPlayers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Focus()
    End Sub

    Private Sub frmPlayers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form and marks the key as handled, so it goes no further.
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Close()
        End If

    End Sub

    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        ' Subtracting 5 maps the cases to columns 5, 9 and 11 (the sixth, tenth and twelfth
        ' columns), which set SortOrder to 1; every other column sets 0.
        Select Case e.Column - 5
            Case 0, 4, 6
                SortOrder = 1

            Case Else
                SortOrder = 0

        End Select

        ' Assigning a new comparer makes the ListView re-sort with it; scrolling back to the first
        ' item is skipped when the list is empty, so Items(0) is never read without a row.
        Me.ListView1.ListViewItemSorter = New ListViewItemComparer(e.Column)
        If Me.ListView1.Items.Count > 0 Then
            Me.ListView1.TopItem = Me.ListView1.Items(0)
        End If
    End Sub
End Class
