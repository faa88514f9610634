' Builds team list reports as plain text in rbox, one page at a time, and prints that text through
' a set of print-document event handlers. pTeamMasterList and pTeamActiveList first fill lbox with
' the chosen team names, each carrying its team number as item data. They then switch Sorted on so
' the names come out in alphabetical order, and read the numbers back in that order. Lines are
' counted in tc against lpp. Each full page is closed with StandardFooter and the next one opened
' with a header numbered by pgn. Every BeginPrint handler resets the shared checkPrint offset to
' zero, and each PrintPage handler prints from that offset until the whole text has been used.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Module Module4
    ''' <summary>
    ''' Writes a report with up to two sections. The first, written when Taktive(nx) is positive,
    ''' lists teams that are enrolled and have Drop below teamSPD. The second, written when teamIP
    ''' is set, lists teams with enrolled and Status both zero. Each team gets a number-and-name
    ''' line, an optional rating line, an optional byes/carried line, its player lines and a blank
    ''' separator, so one team block takes at most seven lines.
    ''' </summary>
    Private Sub pTeamMasterList()
        Dim a As Integer
        Dim tc As Integer = 0
        Dim i As Integer
        Dim vs As String
        Dim vs1 As String
        Dim vi1, c, pgn As Integer
        pgn = 1
        ' When Taktive(nx) is not positive, the first section and its header are skipped entirely.
        ' tc then stays zero, so the second section starts on page 1 with no footer before it.
        If Taktive(nx) > 0 Then
            pTeamMasterHeader1(pgn)
            With lbox
                .Items.Clear()
                ' Sorting is off while items are added, so each new item lands at index c, the
                ' position passed to SetItemData. Turning Sorted on afterwards reorders the names
                ' alphabetically.
                .Sorted = False
                .BeginUpdate()
                c = 0
                For a = 1 To FO(nx).teams
                    If Team(a).Drop < teamSPD AndAlso Team(a).enrolled = 1 Then
                        .Items.Add((Team(a).TeamName))
                        Call VB6.SetItemData(lbox, c, a)
                        c = c + 1
                    End If
                Next
                .Sorted = True
                .EndUpdate()
            End With
            ' Walks the sorted list. The team number comes from each item's data, not from the
            ' loop position, which is only the alphabetical rank.
            For a = 0 To lbox.Items.Count - 1
                i = VB6.GetItemData(lbox, a)
                ' The team number is right-aligned in four columns, followed by a space, then the
                ' name left-aligned and padded to 28. For example, team 7 named Eagles gives three
                ' spaces, 7, a space, Eagles and 22 trailing spaces.
                vs = String.Format("{0,4}", i.ToString) & (" ") & String.Format("{0,-28}", (Team(i).TeamName))
                If Not FO(nx).tWorld Then
                    ' Country codes are added only outside tWorld mode. SetCountryCodes is called
                    ' while CountryList is still empty, before Lkoder is searched.
                    If VB.Len(CountryList) = 0 Then Call SetCountryCodes()
                    vs1 = Team(i).Country.Trim
                    ' The trimmed country is appended after the name only when it matches an entry
                    ' in column 1 of Lkoder. The search stops at the first match.
                    If VB.Len(vs1) > 1 Then
                        For c = 1 To UBound(Lkoder, 1) - 1
                            If Lkoder(c, 1) = vs1 Then
                                vs += " " & Lkoder(c, 1)
                                Exit For
                            End If
                        Next
                    End If
                End If
                rbox.Text = rbox.Text & vs & vbCrLf
                tc = tc + 1
                vi1 = i
                If Not FO(nx).tWorld Then
                    ' The rating line is written only when the first dimension of Ratings has an
                    ' upper bound above 2. It shows Rating1 and Rating2, each right-aligned in
                    ' five columns.
                    If UBound(Ratings, 1) > 2 Then
                        vs = Space(5) & langL(90, 1) & String.Format("{0,5}", Team(vi1).Rating1.ToString) & String.Format("{0,5}", Team(vi1).Rating2.ToString)
                        rbox.Text = rbox.Text & vs & vbCrLf
                        tc = tc + 1
                    End If
                End If
                vs = ""
                ' Byes and, in Prolong mode, a positive Carried value share one indented line.
                ' With 2 byes and 1 carried, the line reads the byes label, ": 2 ", then the
                ' carried label and ": 1". With no byes, the carried part starts the line itself.
                ' Nothing is written when both are absent.
                If Team(vi1).Byes > 0 Then vs = Space(5) & langL(389, 1) & ": " & Team(vi1).Byes & " "
                If FO(nx).Prolong AndAlso Team(vi1).Carried > 0 Then
                    If Len(vs) > 0 Then vs &= langL(138, 1) & ": " & Team(vi1).Carried Else vs = Space(5) & langL(138, 1) & ": " & Team(vi1).Carried
                End If
                If VB.Len(vs) > 0 Then
                    rbox.Text = rbox.Text & vs & vbCrLf
                    tc = tc + 1
                End If

                ' A player line is written only when the index lies between 1 and asp(nx). With
                ' sanct set, the PINmask text for that player goes before the full name.
                If Team(vi1).p1 > 0 AndAlso Team(vi1).p1 <= asp(nx) Then
                    vs = Space(6) & "A "
                    If FO(nx).sanct Then vs &= PINmask(Players(Team(vi1).p1).Sanct, Team(vi1).p1) & " "
                    vs &= Players(Team(vi1).p1).FullName
                    rbox.Text = rbox.Text & vs & vbCrLf
                    tc = tc + 1
                End If
                If Team(vi1).p2 > 0 AndAlso Team(vi1).p2 <= asp(nx) Then
                    vs = Space(6) & "B "
                    If FO(nx).sanct Then vs &= PINmask(Players(Team(vi1).p2).Sanct, Team(vi1).p2) & " "
                    vs &= Players(Team(vi1).p2).FullName
                    rbox.Text = rbox.Text & vs & vbCrLf
                    tc = tc + 1
                End If
                ' The third player, labelled C, appears only for three-player teams.
                If Team(vi1).p3 > 0 AndAlso FO(nx).team_size = 3 AndAlso Team(vi1).p3 <= asp(nx) Then
                    vs = Space(6) & "C "
                    If FO(nx).sanct Then vs &= PINmask(Players(Team(vi1).p3).Sanct, Team(vi1).p3) & " "
                    vs &= Players(Team(vi1).p3).FullName
                    rbox.Text = rbox.Text & vs & vbCrLf
                    tc = tc + 1
                End If
                ' A page counts as full once tc exceeds lpp minus team_size minus 3. With lpp 60
                ' and team_size 3, the break comes after the first team block that pushes tc above
                ' 54. Otherwise a blank line separates this team from the next.
                If tc > lpp - 2 - FO(nx).team_size - 1 Then
                    ' After the last team the page stays open and is closed by the code after the
                    ' loop.
                    If a < lbox.Items.Count - 1 Then
                        Call StandardFooter()
                        tc = 0
                        pgn = pgn + 1
                        pTeamMasterHeader1(pgn)
                    End If
                Else
                    rbox.Text = rbox.Text & vbCrLf : tc += 1
                End If
            Next
        End If
        ' Any page already begun is closed first, so the second section starts on a fresh page
        ' under its own header. When the first section wrote nothing, header2 simply opens page
        ' pgn as it stands.
        If teamIP Then
            If tc > 0 Then
                Call StandardFooter()
                tc = 0
                pgn = pgn + 1
            End If
            pTeamMasterHeader2(pgn)
            With lbox
                .Items.Clear()
                .Sorted = False
                .BeginUpdate()
                c = 0
                For a = 1 To FO(nx).teams
                    ' Only teams whose enrolled and Status values are both 0 are collected here.
                    If Team(a).enrolled = 0 AndAlso Team(a).Status = 0 Then
                        .Items.Add((Team(a).TeamName))
                        Call VB6.SetItemData(lbox, c, a)
                        c = c + 1
                    End If
                Next
                .Sorted = True
                .EndUpdate()
            End With
            ' Same line layout as the first section, but the country check accepts codes of any
            ' nonempty length, and carried games are not shown.
            For a = 0 To lbox.Items.Count - 1
                i = VB6.GetItemData(lbox, a)
                vs = String.Format("{0,4}", i.ToString) & (" ") & String.Format("{0,-28}", (Team(i).TeamName))
                If Not FO(nx).tWorld Then
                    If VB.Len(CountryList) = 0 Then Call SetCountryCodes()
                    vs1 = Team(i).Country.Trim
                    If VB.Len(vs1) > 0 Then
                        For c = 1 To UBound(Lkoder, 1) - 1
                            If Lkoder(c, 1) = vs1 Then
                                vs += " " & Lkoder(c, 1)
                                Exit For
                            End If
                        Next
                    End If
                End If
                rbox.Text = rbox.Text & vs & vbCrLf
                tc = tc + 1
                vi1 = i
                If Not FO(nx).tWorld Then
                    If UBound(Ratings, 1) > 2 Then
                        vs = Space(5) & langL(90, 1) & String.Format("{0,5}", Team(vi1).Rating1.ToString) & String.Format("{0,5}", Team(vi1).Rating2.ToString)
                        rbox.Text = rbox.Text & vs & vbCrLf
                        tc = tc + 1
                    End If
                End If
                vs = ""
                If Team(vi1).Byes > 0 Then vs = Space(5) & langL(389, 1) & ": " & Team(vi1).Byes & " "
                If VB.Len(vs) > 0 Then
                    rbox.Text = rbox.Text & vs & vbCrLf
                    tc = tc + 1
                End If

                ' Player lines here require only a positive index and, for C, a three-player team.
                If Team(vi1).p1 > 0 Then
                    vs = Space(6) & "A "
                    If FO(nx).sanct Then vs &= PINmask(Players(Team(vi1).p1).Sanct, Team(vi1).p1) & " "
                    vs &= Players(Team(vi1).p1).FullName
                    rbox.Text = rbox.Text & vs & vbCrLf
                    tc = tc + 1
                End If
                If Team(vi1).p2 > 0 Then
                    vs = Space(6) & "B "
                    If FO(nx).sanct Then vs &= PINmask(Players(Team(vi1).p2).Sanct, Team(vi1).p2) & " "
                    vs &= Players(Team(vi1).p2).FullName
                    rbox.Text = rbox.Text & vs & vbCrLf
                    tc = tc + 1
                End If
                If Team(vi1).p3 > 0 AndAlso FO(nx).team_size = 3 Then
                    vs = Space(6) & "C "
                    If FO(nx).sanct Then vs &= PINmask(Players(Team(vi1).p3).Sanct, Team(vi1).p3) & " "
                    vs &= Players(Team(vi1).p3).FullName
                    rbox.Text = rbox.Text & vs & vbCrLf
                    tc = tc + 1
                End If
                ' Uses the same page threshold as the first section. Here, though, the footer and
                ' next header are written even after the last team, and the StandardFooter after
                ' the loop closes that final page.
                If tc > lpp - 2 - FO(nx).team_size - 1 Then
                    Call StandardFooter()
                    tc = 0
                    pgn = pgn + 1
                    pTeamMasterHeader2(pgn)
                Else
                    rbox.Text = rbox.Text & vbCrLf : tc += 1
                End If
            Next
            Call StandardFooter()
        Else
            ' Without teamIP, this footer closes the page the first section left open after its
            ' last team.
            Call StandardFooter()
        End If
    End Sub
    ''' <summary>
    ''' Opens one page of the active-team list. Page 1 clears rbox first, while later pages only add
    ''' a blank line after the previous footer. Then come FirstLine, the page label with pnr after
    ''' linie, and a line stamped with the current date and time.
    ''' </summary>
    Private Sub pTeamActiveHeader(ByVal pnr As Integer)
        With rbox
            If pnr = 1 Then
                .Text = ""
                .Text = .Text & vbCrLf
            Else
                .Text = .Text & vbCrLf
            End If
            Call FirstLine()
            .Text = .Text & linie & langL(503, 1) & " " & pnr.ToString & vbCrLf & vbCrLf
            .Text = .Text & Space(15) & langL(951, 1) & " " & VB.Now & vbCrLf & vbCrLf
        End With
    End Sub
    ''' <summary>
    ''' Lists enrolled teams whose Drop equals 0, one number-and-name line each, sorted by name
    ''' through lbox in the same way as pTeamMasterList. Unlike that report, every page here is
    ''' closed by StandardFooter after the loop or at a break.
    ''' </summary>
    Private Sub pTeamActiveList()
        Dim tc As Integer = 0
        Dim i, c, pgn As Integer
        pgn = 1
        Call pTeamActiveHeader(pgn)
        With lbox
            .Items.Clear()
            .Sorted = False
            .BeginUpdate()
            c = 0
            For i = 1 To FO(nx).teams
                If Team(i).Drop = 0 AndAlso Team(i).enrolled = 1 Then
                    .Items.Add((Team(i).TeamName))
                    Call VB6.SetItemData(lbox, c, i)
                    c = c + 1
                End If
            Next
            .Sorted = True
            .EndUpdate()
        End With
        For i = 0 To lbox.Items.Count - 1
            With rbox
                ' The number comes from the item data and the name from the sorted item text, both
                ' read at position i, after a 16-space indent.
                .Text = .Text & Space(16) & String.Format("{0,4}", VB6.GetItemData(lbox, i).ToString) & (" ") & lbox.Items.Item(i).ToString & vbCrLf
            End With
            tc = tc + 1
            ' A page ends only once tc exceeds lpp. For example, with lpp 50 the 51st team line
            ' triggers the footer and a new header.
            If tc > lpp Then
                Call StandardFooter()
                tc = 0
                pgn = pgn + 1
                Call pTeamActiveHeader(pgn)
            End If
        Next
        Call StandardFooter()
    End Sub

    ''' <summary>
    ''' Starts the M1Doc job at character offset 0 of the shared checkPrint, which the PrintPage
    ''' handlers then advance.
    ''' </summary>
    Private Sub MDoc1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles M1Doc.BeginPrint
        checkPrint = 0
    End Sub

    ''' <summary>
    ''' Prints one page starting at checkPrint. The return value of Print is stored as the offset
    ''' where the next page resumes, and more pages are requested while it is below TextLength. Any
    ''' exception is swallowed, so HasMorePages keeps its default of False and the job ends.
    ''' </summary>
    Private Sub MDoc1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles M1Doc.PrintPage
        Try
            With H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If (checkPrint < .TextLength) Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Because all documents share checkPrint, M2Doc must reset it here or its first page would
    ''' resume where the previous job stopped.
    ''' </summary>
    Private Sub MDoc2_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles M2Doc.BeginPrint
        checkPrint = 0
    End Sub

    ''' <summary>
    ''' Same paging as MDoc1_PrintPage. The text printed is whatever H1.RichTextBoxPrintCtrl1 holds
    ''' when M2Doc runs.
    ''' </summary>
    Private Sub MDoc2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles M2Doc.PrintPage
        Try
            With H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If (checkPrint < .TextLength) Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the shared offset so M3Doc prints from the first character.
    ''' </summary>
    Private Sub MDoc3_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles M3Doc.BeginPrint
        checkPrint = 0
    End Sub

    ''' <summary>
    ''' M3Doc pages through the control's text from checkPrint until the offset reaches TextLength.
    ''' </summary>
    Private Sub MDoc3_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles M3Doc.PrintPage
        Try
            With H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If (checkPrint < .TextLength) Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the shared offset before M4Doc's first page.
    ''' </summary>
    Private Sub MDoc4_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles M4Doc.BeginPrint
        checkPrint = 0
    End Sub

    ''' <summary>
    ''' Same loop as the other PrintPage handlers. An error on any page stops the M4Doc job
    ''' silently.
    ''' </summary>
    Private Sub MDoc4_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles M4Doc.PrintPage
        Try
            With H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If (checkPrint < .TextLength) Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Pages the standings text. Because checkPrint is zeroed by Standings_BeginPrint, the first
    ''' page starts at offset 0.
    ''' </summary>
    Private Sub Standings_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintStandings.PrintPage
        Try
            With H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If (checkPrint < .TextLength) Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the shared offset for PrintStandings, which runs before Standings_PrintPage is
    ''' raised.
    ''' </summary>
    Private Sub Standings_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintStandings.BeginPrint
        checkPrint = 0
    End Sub

    ''' <summary>
    ''' Same paging for PrintTStandings. A return value equal to TextLength ends the job.
    ''' </summary>
    Private Sub TStandings_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintTStandings.PrintPage
        Try
            With H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If (checkPrint < .TextLength) Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the shared offset before PrintTStandings prints its first page.
    ''' </summary>
    Private Sub TStandings_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintTStandings.BeginPrint
        checkPrint = 0
    End Sub

    ''' <summary>
    ''' Pages the control's text for POT, resuming from the offset left by the previous page.
    ''' </summary>
    Private Sub POT_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles POT.PrintPage
        Try
            With H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If (checkPrint < .TextLength) Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the shared offset so POT starts at the first character.
    ''' </summary>
    Private Sub POT_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles POT.BeginPrint
        checkPrint = 0
    End Sub

    ''' <summary>
    ''' Resets the shared offset for the Players1 job.
    ''' </summary>
    Private Sub Players1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles Players1.BeginPrint
        checkPrint = 0
    End Sub

    ''' <summary>
    ''' Players1 prints the same control text from checkPrint, asking for another page while any
    ''' characters remain.
    ''' </summary>
    Private Sub Players1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Players1.PrintPage
        Try
            With H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If (checkPrint < .TextLength) Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the shared offset for the Players2 job.
    ''' </summary>
    Private Sub Players2_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles Players2.BeginPrint
        checkPrint = 0
    End Sub

    ''' <summary>
    ''' Same paging for Players2. Exceptions are swallowed, which leaves HasMorePages False.
    ''' </summary>
    Private Sub Players2_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Players2.PrintPage
        Try
            With H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If (checkPrint < .TextLength) Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the shared offset before PlayersPod's first page.
    ''' </summary>
    Private Sub PlayersPod_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PlayersPod.BeginPrint
        checkPrint = 0
    End Sub

    ''' <summary>
    ''' PlayersPod pages through the control's text from checkPrint up to TextLength.
    ''' </summary>
    Private Sub PlayersPod_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PlayersPod.PrintPage
        Try
            With H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If (checkPrint < .TextLength) Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the shared offset for the PlayersCC job.
    ''' </summary>
    Private Sub PlayersCC_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PlayersCC.BeginPrint
        checkPrint = 0
    End Sub

    ''' <summary>
    ''' Same paging for PlayersCC, keeping the offset returned by Print for the next page.
    ''' </summary>
    Private Sub PlayersCC_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PlayersCC.PrintPage
        Try
            With H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If (checkPrint < .TextLength) Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the shared offset for the PlayersAB job.
    ''' </summary>
    Private Sub PlayersAB_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PlayersAB.BeginPrint
        checkPrint = 0
    End Sub

    ''' <summary>
    ''' PlayersAB prints one page per call until the offset reaches the text length.
    ''' </summary>
    Private Sub PlayersAB_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PlayersAB.PrintPage
        Try
            With H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If (checkPrint < .TextLength) Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the shared offset for the PlayersPro job.
    ''' </summary>
    Private Sub PlayersPro_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PlayersPro.BeginPrint
        checkPrint = 0
    End Sub

    ''' <summary>
    ''' Same paging for PlayersPro. A failed page ends the job without notice.
    ''' </summary>
    Private Sub PlayersPro_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PlayersPro.PrintPage
        Try
            With H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If (checkPrint < .TextLength) Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the shared offset before PreReg prints.
    ''' </summary>
    Private Sub PreReg_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PreReg.BeginPrint
        checkPrint = 0
    End Sub

    ''' <summary>
    ''' PreReg pages through the control's text from checkPrint, requesting more pages while
    ''' characters remain.
    ''' </summary>
    Private Sub PreReg_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PreReg.PrintPage
        Try
            With H1.RichTextBoxPrintCtrl1
                checkPrint = .Print(checkPrint, .TextLength, e)
                If (checkPrint < .TextLength) Then
                    e.HasMorePages = True
                Else
                    e.HasMorePages = False
                End If
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the shared offset so a SelectedPlayers job starts at the first character.
    ''' </summary>
    Private Sub SelectedPlayers_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles SelectedPlayers.BeginPrint
        checkPrint = 0
    End Sub

End Module
