' Builds and shows a grid of the round-by-round progress of each active player or team, in number
' order or in name order, and lets the user jump to an entrant by typing the start of a name or
' save the grid as a tab-separated text file. Load sets up the grid columns and headings, then
' checks the by-name radio button, whose handler sets lorder and calls vis_list to fill the grid.
' Both radio handlers clear the search box before rebuilding. vis_list, the search handler and the
' file writer all share the grid's current Row and Col, which they move freely. lorder, gfc and
' gbc are form-level state read by vis_list after the handlers set them.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Public Class frmProgress
    ''' <summary>
    ''' Filled by vis_list only in name order: each item is an entrant name with the entrant number
    ''' as its item data. vis_list then reads the numbers back with GetItemData by list position.
    ''' </summary>
    Dim lbox As New ListBox 'Used to sort data for by-number lists

    ''' <summary>
    ''' 1 means by number (set by RadioButton2) and 2 means by name (set by RadioButton1). It must
    ''' be set before vis_list runs.
    ''' </summary>
    Dim lorder As Integer 'Sort order
    ''' <summary>
    ''' Load sets these to WindowText on Control for heading images. vis_list resets them to
    ''' WindowText on Window for the images it draws in body cells.
    ''' </summary>
    Dim gfc As System.Drawing.Color 'forecolor and backcolor for graphics display in MBCS mode
    Dim gbc As System.Drawing.Color

    ''' <summary>
    ''' Rebuilds the whole grid from the global tables for event nx. Each shown entrant gets one row
    ''' per round it played, plus a row for a drop or placement note. The entrant's number and name
    ''' go only on the first of those rows. Entrants with Status 99 or more, or Enrolled other than
    ''' 1, are skipped. r1 is the grid row being written. p1 is the entrant number. p2 is the
    ''' position in lbox when sorting by name.
    ''' </summary>
    Private Sub vis_list()
        Dim s1, s5 As String
        Dim p, p1, p2, r, r1, v1 As Integer

        ' Any failing statement, such as LoadHeadingImage on a missing picture, is skipped and the
        ' fill carries on, which can leave that cell blank.
        On Error Resume Next
        ' The wait cursor is set back to default only at the end of the fill. The error-resume
        ' mode keeps any failure from stopping the method before it gets there.
        Me.Cursor = Cursors.WaitCursor
        'Set Colors for graphics display in MBCS mode
        gfc = System.Drawing.SystemColors.WindowText
        gbc = System.Drawing.SystemColors.Window

        Dim v As Integer
        Dim u As Integer
        Dim j As Integer
        ' Copying lorder keeps the order fixed for this whole fill, even if a handler changes
        ' lorder meanwhile.
        Dim r_m As Integer = lorder  'Transfer to actual sort order being used

        ' j is the number of rounds listed per entrant. When POar is positive it becomes ar plus
        ' POKampf instead; for example, ar 5 and POKampf 2 give 7 rounds.
        j = FO(nx).kampf
        If FO(nx).POar > 0 Then j = FO(nx).ar + FO(nx).POKampf

        ' Only name order needs the helper list; number order walks p1 from 1 upward directly.
        If r_m = 2 Then
            With lbox
                .Items.Clear()
                ' Sorting stays off while adding so that each new item lands at index p2, which is
                ' where SetItemData stores its number.
                .Sorted = False
                p2 = 0
                .BeginUpdate()
                If Not FO(nx).Team Then 'Set list for Players
                    ' Uses the same enrolled-and-not-dropped test as the grid loop, so every entry
                    ' in the list is one the grid will show.
                    For p1 = 1 To asp(nx)
                        If Not (Players(p1).Status >= 99 OrElse Players(p1).Enrolled <> 1) Then
                            'Store name alpha
                            .Items.Add(Players(p1).FullName)
                            ' The item data is the entrant number p1, and the list index is p2.
                            ' Skipped players leave no gaps in the index.
                            VB6.SetItemData(Me.lbox, p2, p1)
                            p2 = p2 + 1
                        End If
                    Next p1
                Else
                    ' Team events run over FO(nx).teams and the Team table instead of asp(nx) and
                    ' Players.
                    For p1 = 1 To FO(nx).teams 'Set list for teams dance
                        If Not (Team(p1).Status >= 99 OrElse Team(p1).enrolled <> 1) Then
                            'Store name alpha
                            .Items.Add(Team(p1).TeamName)
                            VB6.SetItemData(Me.lbox, p2, p1)
                            p2 = p2 + 1
                        End If
                    Next p1
                End If
                ' Turning sorting on reorders the collected names alphabetically. The grid loop
                ' then visits them in that order.
                .Sorted = True
                .EndUpdate()
            End With
        End If

        With AxMSFlexGrid1
            .Redraw = False
            ' Cutting to one row drops all old data while keeping the fixed heading row 0. Growing
            ' back to 40 gives empty rows to fill.
            .Rows = 1
            System.Windows.Forms.Application.DoEvents()
            ' 40 is only a starting size. Each row advance below adds a row whenever r1 passes
            ' .Rows - 1.
            .Rows = 40
            r = 0
            p1 = 1
            p2 = 0
            r1 = 1
            ' v is the opponent value that marks a bye in the opponent tables.
            v = ByeNb

            ' When LV is 2, the round count comes before the event name in the heading label;
            ' otherwise it comes after.
            Select Case LV
                Case = 2
                    Label2.Text = Space(5) & FO(nx).event_sanct & " " & CStr(j) & langL(515, 1) & FO(nx).event_name
                Case Else
                    Label2.Text = Space(5) & FO(nx).event_sanct & " " & FO(nx).event_name & langL(515, 1) & CStr(j)

            End Select
            ' Each pass handles one entrant. In number order, p1 counts up from 1. In name order,
            ' p1 is read from lbox at position p2.
            Do
                If r_m = 2 Then p1 = VB6.GetItemData(lbox, p2)
                .Row = r1
                ' v1 records whether the entrant passed the filter, which decides whether any
                ' round rows are written for it.
                v1 = 0
                If Not FO(nx).Team Then
                    If Not (Players(p1).Status >= 99 OrElse Players(p1).Enrolled <> 1) Then 'Display only not dropped and enrolled players
                        .Col = 0 'one line with players name for all rounds
                        ' Column 0 holds the entrant number and column 1 the name, on the
                        ' entrant's first row only. The search box relies on this, since it
                        ' matches names in column 1.
                        .Text = p1.ToString
                        .Col = 1 'one line with players name for all rounds
                        .Text = Players(p1).FullName
                        v1 = 1
                    Else
                        v1 = 0 ' player is dropped - do not display
                    End If
                Else
                    If Not (Team(p1).Status >= 99 OrElse Team(p1).enrolled <> 1) Then
                        .Col = 0 'one line with team name for all rounds
                        .Text = p1.ToString
                        .Col = 1 'one line with team name for all rounds
                        .Text = Team(p1).TeamName
                        v1 = 1
                    Else
                        v1 = 0
                    End If
                End If
                If v1 = 1 Then  'if player or team was dropped do not display score
                    If Not FO(nx).Team Then 'player dance section


                        ' Round 1 shares the entrant's name row. Each later round moves to a new
                        ' row. With 3 rounds and no notes, an entrant starting at row 5 uses rows
                        ' 5 to 7, and the next entrant starts at row 8.
                        For u = 1 To j 'all rounds
                            If u > 1 Then
                                r1 = r1 + 1
                                If r1 > .Rows - 1 Then .Rows = .Rows + 1
                                .Row = r1
                            End If
                            ' A bye shows no opponent. It puts the round number in column 4 and a
                            ' bye label in column 5.
                            If Oppon(nx, p1, u).opponent = v Then
                                ' The first Byes rounds are labelled A-Bye. For example, with Byes
                                ' = 2, byes in rounds 1 and 2 read A-Bye, and a bye in round 3
                                ' gets the ordinary bye label.
                                If Players(p1).Byes >= u Then
                                    s1 = "A-Bye"
                                Else
                                    If Not MBCS Then
                                        s1 = langL(577, 1) 'Bye
                                    Else
                                        s1 = "Bye"
                                    End If
                                End If
                                .Col = 4 'round
                                .Text = u.ToString
                                .Col = 5
                                .Text = s1 'round result
                                'print the pts if scoring is not swiss
                                If Not (FO(nx).Selim OrElse FO(nx).DoubleElim) Then
                                    .Col = 6
                                    .Text = VB6.Format(Oppon(nx, p1, u).points) & "   "
                                End If
                                ' For a bye, the drop or placement note goes in column 3 of the
                                ' same row. Notes after a played round go on an extra row instead.
                                If Players(p1).Drop > 0 Then
                                    If Players(p1).Drop = u Then 'Display drop at bye info

                                        .Col = 3
                                        If Not MBCS Then
                                            .Text = langL(502, 1)
                                        Else
                                            MBCSjdraw(502, gfc, gbc)
                                            ' The number passed to MBCSjdraw matches the image
                                            ' file loaded just after it. This pairing holds for
                                            ' every heading and note image in this form.
                                            .CellPicture = LoadHeadingImage(JPdir & "502.jpg") 'Set "Drop" in 3rd column available for all rounds
                                        End If
                                    ElseIf Players(p1).Status = 77 AndAlso u = FO(nx).lastcut Then 'found place 
                                        .Col = 3
                                        If Not MBCS Then
                                            .Text = langL(189, 1)
                                        Else
                                            MBCSjdraw(189, gfc, gbc)
                                            .CellPicture = LoadHeadingImage(JPdir & "189.jpg")
                                        End If

                                    End If
                                End If
                            ElseIf Oppon(nx, p1, u).opponent > 0 Then
                                .Col = 2
                                .Text = Oppon(nx, p1, u).opponent.ToString 'opponent number
                                .Col = 3
                                ' The opponent's name is looked up in Players by the opponent's
                                ' number.
                                .Text = Players(Oppon(nx, p1, u).opponent).FullName 'opponent name 
                                .Col = 4 'round
                                .Text = u.ToString
                                ' Column 5 gets a result only under pc, Selim or DoubleElim
                                ' scoring. Otherwise the Else branch shows only points.
                                If FO(nx).pc OrElse FO(nx).Selim OrElse FO(nx).DoubleElim Then 'print results if scoring is not swiss
                                    p = 0
                                    ' Searches match slots 1 to asp(nx) \ 2 for this round. For
                                    ' example, 9 players give slots 1 to 4. p stays 0 if no slot
                                    ' holds the player, which shows "-".
                                    For r = 1 To asp(nx) \ 2 'find match for player
                                        If Matches(nx, r, u).a = p1 OrElse Matches(nx, r, u).b = p1 Then
                                            p = r
                                            Exit For
                                        End If
                                    Next
                                    If p = 0 Then
                                        .Col = 5
                                        .Text = "-"
                                    Else
                                        ' The middle character of the result comes from dd when it
                                        ' is below 99; otherwise it is "0". The number is turned
                                        ' into text when it is assigned to the string.
                                        If Matches(nx, p, u).dd < 99 Then
                                            s5 = Matches(nx, p, u).dd
                                        Else
                                            s5 = "0"
                                        End If
                                        .Col = 5
                                        ' The result is written from this player's side. With da
                                        ' 2, dd 1 and db 0, player A sees "210" and player B sees
                                        ' "012".
                                        If Matches(nx, p, u).a = p1 Then 'player is A
                                            ' Without pc, every result is written as raw digits.
                                            ' With pc, a da of 7 shows "D*L", and da and db both
                                            ' 99 give "000" or "0", dd, "0". Any other pc case
                                            ' leaves the cell empty.
                                            If Matches(nx, p, u).da < 7 OrElse Not FO(nx).pc Then  'host scoring
                                                .Text = Matches(nx, p, u).da.ToString + s5 + Matches(nx, p, u).db.ToString
                                            ElseIf Matches(nx, p, u).da = 7 AndAlso FO(nx).pc Then 'D*L
                                                .Text = "D*L"
                                            ElseIf Matches(nx, p, u).da = 99 AndAlso Matches(nx, p, u).db = 99 AndAlso Matches(nx, p, u).dd = 0 Then
                                                .Text = "000"
                                            ElseIf Matches(nx, p, u).da = 99 AndAlso Matches(nx, p, u).db = 99 AndAlso Matches(nx, p, u).dd > 0 Then
                                                .Text = "0" + Matches(nx, p, u).dd.ToString + "0"
                                            Else : .Text = ""
                                            End If
                                        Else
                                            If Matches(nx, p, u).da < 7 OrElse Not FO(nx).pc Then  'host scoring
                                                .Text = Matches(nx, p, u).db.ToString + s5 + Matches(nx, p, u).da.ToString
                                            ElseIf Matches(nx, p, u).da = 7 AndAlso FO(nx).pc Then 'D*L
                                                .Text = "D*L"
                                            ElseIf Matches(nx, p, u).da = 99 AndAlso Matches(nx, p, u).db = 99 AndAlso Matches(nx, p, u).dd = 0 Then
                                                .Text = "000"
                                            ElseIf Matches(nx, p, u).db = 99 AndAlso Matches(nx, p, u).db = 99 AndAlso Matches(nx, p, u).dd > 0 Then
                                                .Text = "0" + Matches(nx, p, u).dd.ToString + "0"
                                            Else : .Text = ""
                                            End If
                                        End If

                                        .Col = 6
                                        ' Column 6 shows own points, a dash, then the opponent's
                                        ' points for the same round, read from the opponent's own
                                        ' entry. Under Selim or DoubleElim it is blanked.
                                        If Not (FO(nx).Selim OrElse FO(nx).DoubleElim) Then
                                            .Text = Oppon(nx, p1, u).points.ToString + "-" + Oppon(nx, Oppon(nx, p1, u).opponent, u).points.ToString
                                        Else : .Text = ""
                                        End If

                                        ' These notes are written only when a match slot was
                                        ' found. They use the next row: text 502 in the drop round
                                        ' while Status is below 77, or text 189 in round lastcut
                                        ' when Status is 77.
                                        If Players(p1).Drop > 0 Then
                                            If Players(p1).Drop = u AndAlso Players(p1).Status < 77 Then 'a credit in this round
                                                r1 = r1 + 1
                                                If r1 > .Rows - 1 Then .Rows = .Rows + 1
                                                .Row = r1
                                                .Col = 3
                                                If Not MBCS Then
                                                    .Text = langL(502, 1)
                                                Else
                                                    MBCSjdraw(502, gfc, gbc)
                                                    .CellPicture = LoadHeadingImage(JPdir & "502.jpg")
                                                End If
                                            ElseIf Players(p1).Status = 77 Then
                                                If u = FO(nx).lastcut Then 'found place 
                                                    r1 = r1 + 1
                                                    If r1 > .Rows - 1 Then .Rows = .Rows + 1
                                                    .Row = r1
                                                    .Col = 3
                                                    If Not MBCS Then
                                                        .Text = langL(189, 1)
                                                    Else
                                                        MBCSjdraw(189, gfc, gbc)
                                                        .CellPicture = LoadHeadingImage(JPdir & "189.jpg")
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                Else
                                    ' With no result column, only the points pair is shown.
                                    .Col = 6 'results if Scoring is not swiss
                                    .Text = VB6.Format(Oppon(nx, p1, u).points) & "-" & VB6.Format(Oppon(nx, Oppon(nx, p1, u).opponent, u).points)
                                    If Players(p1).Drop > 0 AndAlso Players(p1).Status < 77 Then
                                        If Players(p1).Drop = u Then 'a credit in this round
                                            r1 = r1 + 1
                                            If r1 > .Rows - 1 Then .Rows = .Rows + 1
                                            .Row = r1
                                            .Col = 3
                                            If Not MBCS Then
                                                .Text = langL(502, 1)
                                            Else
                                                MBCSjdraw(502, gfc, gbc)
                                                .CellPicture = LoadHeadingImage(JPdir & "502.jpg")
                                            End If
                                        ElseIf Players(p1).Status = 77 AndAlso u = FO(nx).lastcut Then 'found place 
                                            r1 = r1 + 1
                                            If r1 > .Rows - 1 Then .Rows = .Rows + 1
                                            .Row = r1
                                            .Col = 3
                                            If Not MBCS Then
                                                .Text = langL(189, 1)
                                            Else
                                                MBCSjdraw(189, gfc, gbc)
                                                .CellPicture = LoadHeadingImage(JPdir & "189.jpg")
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                            ' Rounds after the drop round get no rows. For example, with Drop 3
                            ' and j 6, only rounds 1 to 3 are listed.
                            If Players(p1).Drop = u Then
                                Exit For  'player remain in competition during last completed round 
                            End If
                        Next u
                    Else 'Team dance section

                        ' Team rows follow the same layout using Toppon and TMatches. Bye points
                        ' are always shown here, with no elimination test.
                        For u = 1 To j 'all rounds
                            If u > 1 Then
                                r1 = r1 + 1
                                If r1 > .Rows - 1 Then .Rows = .Rows + 1
                                .Row = r1
                            End If

                            If Toppon(nx, p1, u).opponent = v Then 'Bye
                                If Team(p1).Byes >= u Then
                                    s1 = "A-Bye"
                                Else
                                    If Not MBCS Then
                                        s1 = langL(577, 1) 'Bye
                                    Else : s1 = "Bye"
                                    End If
                                End If
                                .Col = 4 'round
                                .Text = u.ToString
                                .Col = 5
                                .Text = s1 'round result
                                .Col = 6
                                .Text = VB6.Format(Toppon(nx, p1, u).points) & "   " 'points
                                ' Unlike the player bye case, a team's drop note after a bye goes
                                ' on a new row.
                                If Team(p1).Drop > 0 AndAlso Team(p1).Status < 77 _
                                    Then

                                    If Team(p1).Drop = u Then 'Display drop at bye info
                                        r1 = r1 + 1
                                        If r1 > .Rows - 1 Then .Rows = .Rows + 1
                                        .Row = r1
                                        .Col = 3
                                        If Not MBCS Then
                                            .Text = langL(502, 1)
                                        Else
                                            MBCSjdraw(502, gfc, gbc)
                                            .CellPicture = LoadHeadingImage(JPdir & "502.jpg") 'Set "Drop" in 3rd column available for all rounds
                                        End If
                                    ElseIf Team(p1).Status = 77 AndAlso u = FO(nx).lastcut Then 'found place 
                                        r1 = r1 + 1
                                        If r1 > .Rows - 1 Then .Rows = .Rows + 1
                                        .Row = r1
                                        .Col = 3
                                        If Not MBCS Then
                                            .Text = langL(189, 1)
                                        Else
                                            MBCSjdraw(189, gfc, gbc)
                                            .CellPicture = LoadHeadingImage(JPdir & "189.jpg")
                                        End If

                                    End If
                                End If
                            ElseIf Toppon(nx, p1, u).opponent > 0 Then
                                .Col = 2
                                .Text = Toppon(nx, p1, u).opponent.ToString
                                .Col = 3
                                .Text = Team(Toppon(nx, p1, u).opponent).TeamName 'opponent's Team Name
                                .Col = 4
                                .Text = u.ToString
                                ' For teams, only pc scoring shows a result in column 5.
                                If FO(nx).pc Then 'print results if scoring is not swiss
                                    p = 0
                                    ' The slot search runs up to asp(nx) \ 2, as in the player
                                    ' section.
                                    For r = 1 To asp(nx) \ 2
                                        If TMatches(nx, r, u).a = p1 OrElse TMatches(nx, r, u).b = p1 Then
                                            p = r
                                            Exit For
                                        End If
                                    Next
                                    If p = 0 Then 'no match for team
                                        .Col = 5
                                        .Text = "-"
                                    Else
                                        .Col = 5
                                        If TMatches(nx, p, u).a = p1 Then 'p1 is team A score

                                            ' 99 in both ma and mb is a special score. It shows
                                            ' "000" when md is 0, or md between two zeros.
                                            If TMatches(nx, p, u).ma = 99 AndAlso TMatches(nx, p, u).mb = 99 AndAlso TMatches(nx, p, u).md = 0 Then 'special double 0 score
                                                .Text = "000"
                                            ElseIf TMatches(nx, p, u).ma = 99 AndAlso TMatches(nx, p, u).mb = 99 AndAlso TMatches(nx, p, u).md > 0 Then
                                                .Text = "0" + VB6.Format(TMatches(nx, p, u).md) + "0"
                                            Else 'Regular match score for members
                                                ' Otherwise the digits are ma, md, mb from team A's
                                                ' side (with "0" in the middle when md is 99), and
                                                ' reversed for team B. For example, ma 3, md 0, mb 2
                                                ' shows "302" for A and "203" for B. An ma of 7
                                                ' shows "D*L".
                                                If TMatches(nx, p, u).ma <> 7 Then 'all but D*L
                                                    If TMatches(nx, p, u).md < 99 Then
                                                        .Text = VB6.Format(TMatches(nx, p, u).ma) + VB6.Format(TMatches(nx, p, u).md) + VB6.Format(TMatches(nx, p, u).mb)
                                                    Else
                                                        .Text = VB6.Format(TMatches(nx, p, u).ma) + "0" + VB6.Format(TMatches(nx, p, u).mb)
                                                    End If
                                                Else 'D * L
                                                    .Text = "D*L"
                                                End If
                                            End If
                                        Else 'p1 is team B score
                                            If TMatches(nx, p, u).ma = 99 AndAlso TMatches(nx, p, u).mb = 99 AndAlso TMatches(nx, p, u).md = 0 Then 'special double 0 score
                                                .Text = "000"
                                            ElseIf TMatches(nx, p, u).ma = 99 AndAlso TMatches(nx, p, u).mb = 99 AndAlso TMatches(nx, p, u).md > 0 Then
                                                .Text = "0" + VB6.Format(TMatches(nx, p, u).md) + "0"
                                            Else 'regular match
                                                If TMatches(nx, p, u).ma <> 7 Then 'not DL
                                                    If TMatches(nx, p, u).md < 99 Then
                                                        .Text = VB6.Format(TMatches(nx, p, u).mb) + VB6.Format(TMatches(nx, p, u).md) + VB6.Format(TMatches(nx, p, u).ma)
                                                    Else
                                                        .Text = VB6.Format(TMatches(nx, p, u).mb) + "0" + VB6.Format(TMatches(nx, p, u).ma)
                                                    End If
                                                Else 'DL
                                                    .Text = "D*L"
                                                End If
                                            End If
                                        End If
                                        .Col = 6
                                        .Text = VB6.Format(Toppon(nx, p1, u).points) & "-" & VB6.Format(Toppon(nx, Toppon(nx, p1, u).opponent, u).points)
                                        If Team(p1).Drop > 0 AndAlso Team(p1).Status < 77 Then
                                            If Team(p1).Drop = u Then 'a credit in this round
                                                r1 = r1 + 1
                                                If r1 > .Rows - 1 Then .Rows = .Rows + 1
                                                .Row = r1
                                                .Col = 3
                                                If Not MBCS Then
                                                    .Text = langL(502, 1)
                                                Else
                                                    MBCSjdraw(502, gfc, gbc)
                                                    .CellPicture = LoadHeadingImage(JPdir & "502.jpg")
                                                End If
                                            ElseIf Team(p1).Status = 77 AndAlso u = FO(nx).lastcut Then 'found place 
                                                r1 = r1 + 1
                                                If r1 > .Rows - 1 Then .Rows = .Rows + 1
                                                .Row = r1
                                                .Col = 3
                                                If Not MBCS Then
                                                    .Text = langL(189, 1)
                                                Else
                                                    MBCSjdraw(189, gfc, gbc)
                                                    .CellPicture = LoadHeadingImage(JPdir & "189.jpg")
                                                End If

                                            End If
                                        End If
                                    End If
                                Else
                                    .Col = 6
                                    .Text = VB6.Format(Toppon(nx, p1, u).points) & "-" & VB6.Format(Toppon(nx, Toppon(nx, p1, u).opponent, u).points)
                                    If Team(p1).Drop > 0 AndAlso Team(p1).Status < 77 Then
                                        If Team(p1).Drop = u Then 'a credit in this round
                                            r1 = r1 + 1
                                            If r1 > .Rows - 1 Then .Rows = .Rows + 1
                                            .Row = r1
                                            .Col = 3
                                            If Not MBCS Then
                                                .Text = langL(502, 1)
                                            Else
                                                MBCSjdraw(502, gfc, gbc)
                                                .CellPicture = LoadHeadingImage(JPdir & "502.jpg")
                                            End If
                                        ElseIf Team(p1).Status = 77 AndAlso u = FO(nx).lastcut Then
                                            r1 = r1 + 1
                                            If r1 > .Rows - 1 Then .Rows = .Rows + 1
                                            .Row = r1
                                            .Col = 3
                                            If Not MBCS Then
                                                .Text = langL(189, 1)
                                            Else
                                                MBCSjdraw(189, gfc, gbc)
                                                .CellPicture = LoadHeadingImage(JPdir & "189.jpg")
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                            If Team(p1).Drop = u Then Exit For  'Team remain in competition during last completed round 
                        Next u
                    End If
                    ' After the last round row, r1 moves to the row where the next entrant starts,
                    ' adding a row if needed.
                    r1 = r1 + 1
                    If r1 > .Rows - 1 Then .Rows = .Rows + 1
                    .Row = r1
                    If r_m = 1 Then
                        p1 = p1 + 1
                    ElseIf r_m = 2 Then
                        p2 = p2 + 1
                    End If
                    ' The loop ends after the last entrant. In number order that is when p1 passes
                    ' asp(nx) or the team count. In name order it is when p2 passes the last
                    ' index; for example, 5 names give p2 from 0 to 4, and 5 ends the loop.
                    If (Not FO(nx).Team AndAlso r_m = 1 AndAlso p1 > asp(nx)) OrElse (FO(nx).Team AndAlso r_m = 1 AndAlso p1 > FO(nx).teams) OrElse (r_m = 2 AndAlso p2 > lbox.Items.Count - 1) Then
                        Exit Do
                    End If
                Else
                    ' A hidden entrant in by-number mode takes no grid row. r1 is not advanced, so
                    ' the next entrant reuses the same row. By name only an empty list gets here,
                    ' and it ends the list.
                    If r_m = 1 Then
                        p1 = p1 + 1
                    End If
                    If (Not FO(nx).Team AndAlso r_m = 1 AndAlso p1 > asp(nx)) OrElse (FO(nx).Team AndAlso r_m = 1 AndAlso p1 > FO(nx).teams) OrElse (r_m = 2 AndAlso p2 > lbox.Items.Count - 1) Then
                        Exit Do
                    End If
                End If
            Loop

            ' r1 is the first unwritten row, so it becomes the row count. Rows written through row
            ' 10 make r1 11, and the label then reports 10 rows. The count is of grid rows, not
            ' entrants.
            .Rows = r1
            Label2.Text = Label2.Text & ", " & langL(375, 1) & CStr(.Rows - 1)
            .TopRow = 0
            .Row = 1
            Me.Cursor = Cursors.Default
            .Redraw = True
            ' Showing and focusing the grid after Redraw is back on brings up the filled list.
            ' DoEvents lets it paint before the handler returns.
            Me.Show()
            .Focus()
            System.Windows.Forms.Application.DoEvents()
        End With
    End Sub

    ''' <summary>
    ''' Runs whichever way the form closes, including Button2 and the Escape key.
    ''' </summary>
    Private Sub frmProgress_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fProgress = Nothing 'Allow next instance to run
    End Sub

    ''' <summary>
    ''' Fixes position and size, localizes captions when LV is above 1, and builds the empty grid
    ''' with a heading row. Checking RadioButton1 at the end fires its handler, which does the first
    ''' fill in name order.
    ''' </summary>
    Private Sub frmProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = 50
        Me.Left = 350
        ' 576 is also the widest that the Resize handler allows.
        Me.Width = 576
        Me.Height = 392
        Me.Show()
        Me.Text = langL(17, 1)
        If LV > 1 Then
            Button1.Text = langL(663, 1) 'Make File
            Button2.Text = langL(652, 1) 'Close
            Button3.Text = langL(665, 1) 'Print
            RadioButton1.Text = menusL(95) 'By Name
            RadioButton2.Text = menusL(103) 'By Number
            Label1.Text = langL(638, 1) '&Search
        End If
        With AxMSFlexGrid1
            .Redraw = False
            ' Only vertical scrolling is given. ScrollTrack moves the rows while the scroll box is
            ' dragged.
            .ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            .ScrollTrack = True
            .Rows = 40
            .Cols = 7
            ' Row 0 is the fixed heading row. vis_list keeps it by cutting Rows to 1 rather than
            ' 0.
            .FixedRows = 1
            .FixedCols = 0
            .ColWidth(0) = 600
            .ColWidth(1) = 2200
            .ColWidth(2) = 600
            .ColWidth(3) = 2200
            .ColWidth(4) = 600
            .ColWidth(5) = 600
            .ColWidth(6) = 600
            .ColAlignment(0) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(2) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(4) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(5) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(6) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter

            .Row = 0
            .Col = 0
            .Text = "#"

            ' Headings are text unless MBCS is set, in which case they are pictures loaded from
            ' JPdir. Column 6 gets a heading only outside Selim and DoubleElim scoring, as in
            ' vis_list.
            If Not MBCS Then
                .Col = 1
                .Text = langL(134, 1) + " / " + langL(780, 1) 'Players
                .Col = 2
                .Text = "#"
                .Col = 3
                .Text = langL(465, 1) 'Opponent
                .Col = 4
                .Text = langL(41, 1) 'Round
                .Col = 5
                .Text = langL(98, 1) 'Result
                If Not (FO(nx).Selim OrElse FO(nx).DoubleElim) Then
                    .Col = 6
                    .Text = langL(1747, 1) 'Pts
                End If
            Else
                gfc = System.Drawing.SystemColors.WindowText
                ' Heading images use the Control background, while body images in vis_list use
                ' Window.
                gbc = System.Drawing.SystemColors.Control
                .Col = 1
                ' The picture heading for column 1 names players or teams according to the event
                ' type. The text heading joins both words.
                If Not FO(nx).Team Then
                    MBCSjdraw(134, gfc, gbc)
                    .CellPicture = LoadHeadingImage(JPdir & "134.jpg")
                Else
                    MBCSjdraw(780, gfc, gbc)
                    .CellPicture = LoadHeadingImage(JPdir & "780.jpg")
                End If
                .Col = 2
                .Text = "#"
                .Col = 3
                MBCSjdraw(465, gfc, gbc)
                .CellPicture = LoadHeadingImage(JPdir & "465.jpg")
                .Col = 4
                MBCSjdraw(41, gfc, gbc)
                .CellPicture = LoadHeadingImage(JPdir & "41.jpg")
                .Col = 5
                MBCSjdraw(98, gfc, gbc)
                .CellPicture = LoadHeadingImage(JPdir & "98.jpg")
                If Not (FO(nx).Selim OrElse FO(nx).DoubleElim) Then
                    .Col = 6
                    MBCSjdraw(1747, gfc, gbc)
                    .CellPicture = LoadHeadingImage(JPdir & "1747.jpg")
                End If
            End If
            .Redraw = True
        End With
        System.Windows.Forms.Application.DoEvents()
        RadioButton1.Checked = True

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only in the Normal window state, width is held between 100 and 576. The grid and the bottom
    ''' row of controls follow the height; for example, a height of 392 gives a grid 280 high and
    ''' controls at top 328.
    ''' </summary>
    Private Sub frmProgress_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.WindowState = FormWindowState.Normal Then
            Dim v As Integer
            If Me.Width > 576 Then
                Me.Width = 576
            ElseIf Me.Width < 100 Then
                Me.Width = 100
            End If
            v = Me.Height - 64
            AxMSFlexGrid1.Height = Me.Height - 112
            Button1.Top = v
            Button2.Top = v
            Button3.Top = v
            RadioButton1.Top = v
            RadioButton2.Top = v
            Label1.Top = v
            TextBox1.Top = v

        End If
    End Sub

    ''' <summary>
    ''' Selects the first grid row whose column 1 starts with the typed text, ignoring case. For
    ''' example, "jo" matches a row that begins "Jones". The selection spans every column, and that
    ''' row is scrolled to the top. Rows with an empty column 1 (later rounds of an entrant) are
    ''' skipped. Empty text returns to the top of the list.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        On Error Resume Next

        ' Trimming means leading or trailing spaces never take part in the match. The box keeps
        ' them, so a space typed between two names stays where it was typed.
        Dim s As String = TextBox1.Text.Trim
        Dim v As Integer
        Dim z As Integer
        With AxMSFlexGrid1
            If Len(s) > 0 Then
                z = Len(s)
                .Redraw = False
                If .Rows > 0 Then
                    .Col = 1
                    For v = 1 To .Rows - 1
                        .Row = v
                        If Len(.Text) > 0 Then
                            ' Mid gives the whole cell when it is shorter than the search text, so
                            ' a short name matches only if it equals the text.
                            If String.Compare(Mid(.Text, 1, z), s, True) = 0 Then
                                .Row = v
                                .Col = 0
                                .RowSel = v
                                .ColSel = .Cols - 1
                                .TopRow = v
                                Exit For
                            End If
                        End If
                    Next v
                End If
                .Redraw = True
            Else
                ' With nothing to search, the view and the current cell go back to the first data
                ' row.
                If .Rows > 0 Then
                    .TopRow = 1
                    .Row = 1
                    .Col = 1
                End If
            End If
        End With
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Delete clears the whole box at once. The resulting TextChanged call brings the grid back
        ' to the top.
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            TextBox1.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Both radio handlers fire on a switch, but only the one whose button became checked rebuilds.
    ''' Clearing the search text first runs TextChanged against the old grid before vis_list
    ''' replaces it.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then

            TextBox1.Text = ""
            lorder = 2
            vis_list()
        End If
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then

            TextBox1.Text = ""
            ' Number order: vis_list walks entrant numbers from 1 without using lbox.
            lorder = 1
            vis_list()
        End If

    End Sub

    ''' <summary>
    ''' Writes the heading label, then every grid row including the heading row, to a text file with
    ''' tab-separated columns. Any error jumps to L0, which turns Redraw back on and shows the error
    ''' text.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error GoTo L0

        ' A grid holding only the heading row has nothing to save.
        If AxMSFlexGrid1.Rows < 2 Then
            System.Media.SystemSounds.Beep.Play()
            Exit Sub
        End If
        Dim fName, s As String
        Dim u, v As Integer
        Dim nf As Integer

        ' The suggested file name is "PR-" plus event_sanct when sanct is set, otherwise ident
        ' followed by "progreport".
        If FO(nx).sanct Then
            fName = "PR-" & FO(nx).event_sanct
        Else : fName = FO(nx).ident & "progreport"
        End If
        H1.SaveFileDialog1.FileName = fName

        If H1.SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            fName = H1.SaveFileDialog1.FileName
            nf = FreeFile()
            FileOpen(nf, fName, OpenMode.Output)
            With AxMSFlexGrid1
                .Redraw = False
                ' Print adds no line end of its own, so the vbCrLf puts the label on its own line.
                Print(nf, Label2.Text & vbCrLf)
                For u = 0 To .Rows - 1
                    .Row = u
                    .Col = 0
                    s = .Text & vbTab
                    ' Every column except the last is followed by a tab. With 7 columns, each line
                    ' has 7 fields and 6 tabs.
                    For v = 1 To .Cols - 2
                        .Col = v
                        s = s & .Text & vbTab
                    Next v
                    .Col = .Cols - 1
                    s = s & .Text
                    PrintLine(nf, s)
                Next
                .Redraw = True
            End With
            FileClose(nf)
            ' The message shows the full path chosen in the dialog.
            MsgBox(langL(110, 1) & fName, MsgBoxStyle.Information) 'file written
        End If
        Exit Sub
L0:
        ' Redraw may have been turned off when the error struck, so it is turned back on here.
        AxMSFlexGrid1.Redraw = True
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
    End Sub

    Private Sub frmProgress_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Focus()
    End Sub

    Private Sub frmProgress_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form the same way Button2 does, so FormClosed still clears fProgress.
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Close()
        End If
    End Sub
End Class
