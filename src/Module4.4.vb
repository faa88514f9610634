' Builds printable pairing lists for the round r of the event indexed by nx into the shared rbox
' text, and prints a text reader page by page. M1DocList adds a page header from M1DocHeader, then
' bye lines, pairing lines with table numbers and scores, and awarded-bye lines. It calls
' StandardFooter and a new header each time the line counter xpp passes lpp. M2DocHeader writes a
' similar header whose title depends on mpswitch and an optional name range. Query_Print draws
' lines from fileToPrint, so that reader must be open before printing starts, and it is used up
' across pages.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing

Partial Module Module4

    ''' <summary>
    ''' Prints one page per call: as many lines as fit between the top and bottom margins, read in
    ''' order from fileToPrint, so each later page continues where the last one stopped.
    ''' </summary>
    Private Sub Query_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles QueryDoc.PrintPage

        Dim XLeft, YTop, YPosition, LinesPerPage As Single
        Dim linecount As Integer


        Dim line As String

        ' Any exception ends the page with HasMorePages left False, so the print job stops quietly
        ' with no message.
        Try
            LinesPerPage = 0
            YPosition = 0
            linecount = 0
            XLeft = e.MarginBounds.Left
            YTop = e.MarginBounds.Top

            line = Nothing

            ' For example, a margin height of 720 and a font height of 18 give 40 lines, with
            ' linecount running from 0 to 39.
            LinesPerPage = e.MarginBounds.Height / printFont.GetHeight(e.Graphics)
            Do While (linecount < LinesPerPage)
                line = fileToPrint.ReadLine   'Grab the first line
                If line Is Nothing Then Exit Do

                YPosition = YTop + (linecount * _
                                    printFont.GetHeight(e.Graphics))
                e.Graphics.DrawString(line, printFont, System.Drawing.Brushes.Black, XLeft, YPosition, New StringFormat())
                linecount = linecount + 1 'Increments the linecount
            Loop

            ' line is still set only when the page filled up. If the reader also has text left,
            ' the print engine calls back for another page.
            If Not line Is Nothing AndAlso fileToPrint.Peek() <> -1 Then
                'If you are in here, this means that more lines have to be printed
                'So, set the hasMorePages property to true
                e.HasMorePages = True
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Appends a page header to rbox: a blank line, the FirstLine text with a page label and
    ''' number, and a round title and column heading chosen from r, FO(nx).program and FO(nx).kampf.
    ''' </summary>
    Private Sub M1DocHeader(ByVal pnr As Integer)

        With rbox
            ' Only page 1 clears rbox, so later pages are added below the text already built.
            If pnr = 1 Then
                .Text = ""
                .Text = .Text & vbCrLf
            Else
                .Text = .Text & vbCrLf
            End If

            Call FirstLine()
            .Text = .Text & linie & langL(503, 1) & " " & pnr.ToString & vbCrLf & vbCrLf


            ' This case needs three things: r equals the program value, r is past 1, and kampf is
            ' below program. Only this case uses a different column heading for double
            ' elimination.
            If r = FO(nx).program AndAlso r > 1 AndAlso FO(nx).kampf < FO(nx).program Then
                If mpswitch <> 12 Then
                    linie = Space(15) & langL(462, 1) & r.ToString & " " & Now & vbCrLf
                Else
                    linie = Space(15) & langL(172, 1) & r.ToString & " " & Now & vbCrLf
                End If
                If Not FO(nx).DoubleElim Then
                    linie = linie & vbCrLf & langL(467, 1)
                Else
                    linie = linie & vbCrLf & langL(605, 1)
                End If
            ElseIf FO(nx).kampf >= r Then
                If mpswitch <> 12 Then
                    linie = Space(9) & langL(462, 1) & r.ToString & langL(468, 1) & " " & Now & vbCrLf
                Else
                    linie = Space(15) & langL(172, 1) & r.ToString & " " & Now & vbCrLf
                End If
                linie = linie & vbCrLf & langL(469, 1)
            Else
                If mpswitch <> 12 Then
                    linie = Space(15) & langL(462, 1) & r.ToString & " " & Now & vbCrLf
                Else
                    linie = Space(15) & langL(172, 1) & r.ToString & " " & Now & vbCrLf

                End If
                linie = linie & vbCrLf & langL(470, 1)
            End If

            linie = linie & vbCrLf & vbCrLf

            .Text = .Text & linie

        End With

    End Sub

    ''' <summary>
    ''' Writes the whole list for round r into rbox in three passes: byes with Byes below r, then
    ''' pairings from Matches, then awarded byes with Byes of at least r, which are left out for
    ''' double elimination. Every printed line counts toward the page break.
    ''' </summary>
    Private Sub M1DocList()

        ' Any runtime error jumps to QueryErr, which leaves the list without its closing footer.
        On Error GoTo QueryErr
        Dim tl, tl1, tl2, i, alp, plim, s0, s1, s2, l, xpp, pnr, cnt As Integer


        Call M1DocHeader(1)

        l = 1
        xpp = 0
        pnr = 1
        alp = 1

        For i = alp To asp(nx)
            ' A player whose opponent in round r is ByeNb gets a bye line here only if Byes is
            ' below r. The others are printed in the last pass.
            If Oppon(nx, i, r).opponent = ByeNb Then
                tl = i
                If Players(tl).Byes < r Then
                    ' MBCS widens the layout: the indent grows from 6 to 10, and both column
                    ' widths passed to SpaceSet grow by 5.
                    If Not MBCS Then
                        s1 = 38 : s2 = 65 : s0 = 6
                    Else
                        s1 = 43 : s2 = 70 : s0 = 10
                    End If
                    linie = Space(s0)
                    If Not FO(nx).PlayerCountryCode Then
                        If Not FO(nx).Play_Num Then
                            ' Names are cut to 25 characters alone, to 20 when " #" and the player
                            ' number follow, and to 19 when a three-letter country tag follows.
                            linie = linie & Mid(Players(tl).FullName, 1, 25)
                        Else
                            linie = linie & Mid(Players(tl).FullName, 1, 20) & " #" & i.ToString
                        End If
                    Else
                        linie = linie & Mid(Players(tl).FullName, 1, 19) & " [" & Find3Letter(Players(tl).CountryCode) & "]"
                    End If
                    linie = linie & SpaceSet(s1, linie)

                    Select Case LV
                        Case 1
                            linie = linie & "** BYE **"
                        Case Else
                            linie = linie & "** " & langL(577, 1) & " **"
                    End Select
                    linie = linie & SpaceSet(s2, linie)
                    ' The score column uses the same round conditions as the header. Points are
                    ' shown, or Points plus Carried when Prolong and ProlongedInclude both hold,
                    ' or DoubleSeed for double elimination.
                    If r = FO(nx).program AndAlso r > 1 AndAlso FO(nx).kampf < FO(nx).program AndAlso Not FO(nx).Selim AndAlso Not FO(nx).Team Then
                        If Not (FO(nx).Prolong AndAlso ProlongedInclude(nx)) Then
                            If Not FO(nx).DoubleElim Then
                                linie = linie & String.Format("{0,4}", Players(tl).Points.ToString)
                            Else
                                linie = linie & String.Format("{0,3}", Players(tl).DoubleSeed.ToString)
                            End If
                        Else
                            linie = linie & String.Format("{0,4}", (Players(tl).Points + Players(tl).Carried).ToString)
                        End If
                    ElseIf FO(nx).kampf >= r AndAlso Not FO(nx).Selim AndAlso Not FO(nx).Team AndAlso Not FO(nx).DoubleElim Then
                        linie = linie & String.Format("{0,4}", Oppon(nx, i, r).points.ToString)
                    End If


                    With rbox
                        .Text = .Text & linie & vbCrLf
                    End With

                    ' Once more than lpp lines are on a page, the footer closes it and a header
                    ' for the next page number starts the next one.
                    xpp = xpp + 1
                    If xpp > lpp Then
                        pnr = pnr + 1
                        Call StandardFooter()
                        xpp = 0
                        Call M1DocHeader(pnr)
                    End If
                End If
            End If
        Next


        alp = 1
        ' There are at most asp(nx) \ 2 tables. l moves forward in both branches, so it stays
        ' equal to i, and empty or incomplete matches are skipped without a line.
        plim = asp(nx) \ 2

        For i = alp To plim
            If Matches(nx, l, r).match > 0 AndAlso Matches(nx, l, r).a > 0 AndAlso Matches(nx, l, r).b > 0 Then
                tl1 = Matches(nx, l, r).a
                If mpswitch <> 12 Then
                    tl2 = Matches(nx, l, r).b
                Else
                    ' With mpswitch 12, the second player comes from the match two tables away,
                    ' chosen by the first player's TeamSeed. For example, a first player with
                    ' TeamSeed 1 at table 5 faces Matches(nx, 7, r).b.
                    Select Case Players(Matches(nx, l, r).a).TeamSeed
                        Case 1
                            tl2 = Matches(nx, l + 2, r).b
                        Case 3
                            tl2 = Matches(nx, l - 2, r).b
                        Case Else
                            tl2 = Matches(nx, l, r).b
                    End Select
                End If


                ' The table number is offset by sTable for this round. For example, l = 4 with
                ' sTable 10 prints " 14".
                linie = String.Format("{0,3}", (l + sTable(nx, r)).ToString) & "   "


                If Not MBCS Then
                    s1 = 36 : s2 = 67
                Else
                    s1 = 41 : s2 = 72
                End If
                ' The score column moves 2 to the left for double elimination.
                If FO(nx).DoubleElim Then s2 = s2 - 2
                If Not FO(nx).PlayerCountryCode Then
                    If Not FO(nx).Play_Num Then
                        linie = linie & Mid(Players(tl1).FullName, 1, 25)
                        linie = linie & SpaceSet(s1, linie)
                        linie = linie & "- "
                        linie = linie & Mid(Players(tl2).FullName, 1, 25)
                        linie = linie & SpaceSet(s2, linie)
                    Else
                        linie = linie & Mid(Players(tl1).FullName, 1, 20) & " #" & tl1.ToString
                        linie = linie & SpaceSet(s1, linie)
                        linie = linie & "- "
                        linie = linie & Mid(Players(tl2).FullName, 1, 20) & " #" & tl2.ToString
                        linie = linie & SpaceSet(s2, linie)
                    End If
                Else
                    linie = linie & Mid(Players(tl1).FullName, 1, 19) & " [" & Find3Letter(Players(tl1).CountryCode) & "]"
                    linie = linie & SpaceSet(s1, linie)
                    linie = linie & "- "
                    linie = linie & Mid(Players(tl2).FullName, 1, 19) & " [" & Find3Letter(Players(tl2).CountryCode) & "]"
                    linie = linie & SpaceSet(s2, linie)
                End If
                ' Finds the first player's row in SMA by scanning column 3 from 1 to MaxPlayers.
                ' If the player is not found, cnt ends above MaxPlayers and no first score is
                ' printed.
                If r = FO(nx).program AndAlso r > 1 AndAlso FO(nx).kampf < FO(nx).program AndAlso Not FO(nx).Selim AndAlso Not FO(nx).Team AndAlso Not FO(nx).DoubleElim Then
                    cnt = 0
                    Do
                        cnt = cnt + 1
                        If cnt > MaxPlayers Then Exit Do
                    Loop While SMA(nx, cnt, 3) <> tl1
                    If Not cnt > MaxPlayers Then
                        If Not (FO(nx).Prolong AndAlso ProlongedInclude(nx)) Then
                            linie = linie & String.Format("{0,2}", SMA(nx, cnt, 1).ToString)
                        Else
                            linie = linie & String.Format("{0,2}", (SMA(nx, cnt, 1) + Players(SMA(nx, cnt, 3)).Carried).ToString)
                        End If
                    End If
                ElseIf FO(nx).kampf >= r AndAlso Not FO(nx).Team Then
                    linie = linie & String.Format("{0,2}", Oppon(nx, tl1, r).points.ToString)
                ElseIf r = FO(nx).program AndAlso FO(nx).kampf < FO(nx).program AndAlso FO(nx).DoubleElim Then
                    linie = linie & String.Format("{0,3}", Players(tl1).DoubleSeed.ToString)
                Else
                    ' When none of the score cases applies, the "-" and the second score are
                    ' skipped, and the line holds only the table and names.
                    GoTo min3
                End If
                linie = linie & "-"
                ' The second score's search skips the Selim and Team checks of the first. If the
                ' second player is missing from SMA, the line ends right after "-".
                If r = FO(nx).program AndAlso r > 1 AndAlso FO(nx).kampf < FO(nx).program AndAlso Not FO(nx).DoubleElim Then
                    cnt = 0
                    Do
                        cnt = cnt + 1
                        If cnt > MaxPlayers Then Exit Do
                    Loop While SMA(nx, cnt, 3) <> tl2
                    If cnt > MaxPlayers Then GoTo min3
                    If Not (FO(nx).Prolong AndAlso ProlongedInclude(nx)) Then
                        linie = linie & VB6.Format(SMA(nx, cnt, 1), "")
                    Else
                        linie = linie & (Players(SMA(nx, cnt, 3)).Points + Players(SMA(nx, cnt, 3)).Carried).ToString
                    End If
                ElseIf r = FO(nx).program AndAlso r > 1 AndAlso FO(nx).kampf < FO(nx).program AndAlso FO(nx).DoubleElim Then
                    linie = linie & VB6.Format(Players(tl2).DoubleSeed, "")
                ElseIf FO(nx).kampf >= r Then
                    linie = linie & VB6.Format(Oppon(nx, tl2, r).points, "")
                End If
' Every pairing line joins here, whether or not a score was added, so it is always counted for
' paging.
min3:
                With rbox
                    .Text = .Text & linie & vbCrLf
                End With
                xpp = xpp + 1
                If xpp > lpp Then
                    pnr = pnr + 1
                    Call StandardFooter()
                    xpp = 0
                    Call M1DocHeader(pnr)
                End If
                l = l + 1
            Else
                l = l + 1
            End If
        Next

        ' Double elimination skips the awarded-bye pass and goes straight to the final footer.
        If FO(nx).DoubleElim Then GoTo xend
        For i = alp To asp(nx)
            If Oppon(nx, i, r).opponent = ByeNb Then
                tl = i
                ' Only players with Byes of at least r are printed here. The rest were handled in
                ' the first pass.
                If Not Players(tl).Byes >= r Then GoTo xmin
                ' This section chooses its widths from MBCS, like the first bye section.
                If Not MBCS Then
                    s1 = 38 : s2 = 65 : s0 = 6
                Else
                    s1 = 43 : s2 = 70 : s0 = 10
                End If
                If Not FO(nx).PlayerCountryCode Then
                    If Not FO(nx).Play_Num Then
                        linie = Space(s0) & Mid(Players(tl).FullName, 1, 25)
                        linie = linie & SpaceSet(s1, linie)
                    Else
                        linie = Space(s0) & Mid(Players(tl).FullName, 1, 20) & " #" & i.ToString
                        linie = linie & SpaceSet(s1, linie)
                    End If
                Else
                    linie = Space(s0) & Mid(Players(tl).FullName, 1, 19) & " [" & Find3Letter(Players(tl).CountryCode) & "]"
                    linie = linie & SpaceSet(s1, linie)
                End If
                Select Case LV
                    ' With LV 1 the marker is fixed text. Any other LV uses a text from langL.
                    Case 1 : linie = linie & "** AWARDED BYE **" : linie = linie & SpaceSet(s2, linie)

                    Case Else : linie = linie & "* " & langL(23, 1) & " *" : linie = linie & SpaceSet(s2, linie)
                End Select
                ' The score here uses Points, or Points plus Carried, and has no DoubleSeed option
                ' because double elimination never reaches this pass.
                If r = FO(nx).program AndAlso r > 1 AndAlso FO(nx).kampf < FO(nx).program AndAlso Not FO(nx).Selim AndAlso Not FO(nx).Team Then
                    If Not (FO(nx).Prolong AndAlso ProlongedInclude(nx)) Then
                        linie = linie & String.Format("{0,4}", Players(tl).Points.ToString)
                    Else
                        linie = linie & String.Format("{0,4}", (Players(tl).Points + Players(tl).Carried).ToString)
                    End If
                ElseIf FO(nx).kampf >= r AndAlso Not FO(nx).Selim Then
                    linie = linie & String.Format("{0,4}", Oppon(nx, i, r).points.ToString)
                End If
                With rbox
                    .Text = .Text & linie & vbCrLf
                End With

                xpp = xpp + 1
                If xpp > lpp Then
                    pnr = pnr + 1
                    Call StandardFooter()
                    xpp = 0
                    Call M1DocHeader(pnr)
                End If
            End If
' The label sits before Next, so GoTo xmin goes on to the next player.
xmin:
        Next
xend:
        Call StandardFooter()
        ' A form is shown only on the mpswitch 11 path. It also needs an alert option, sanct set,
        ' an event_sanct longer than 10 characters, and CollectedPrint off.
        If (FO(nx).CellPhoneAlert OrElse FO(nx).CellEmailAlert) AndAlso FO(nx).sanct AndAlso Len(FO(nx).event_sanct) > 10 AndAlso Not CollectedPrint Then
            If mpswitch = 11 Then
                ' The form is made once and kept in fCellPhone, so later calls show the same
                ' instance again.
                If fCellPhone Is Nothing Then
                    fCellPhone = New frmCellPhone
                    fCellPhone.MdiParent = H1
                End If
                fCellPhone.Show()
            End If
        End If

        ' Stops here so a successful run does not fall into the error handler.
        Exit Sub

QueryErr:

        ' In collected printing, errors are dropped without a message.
        If Not CollectedPrint Then MsgBox(Err.Description, MsgBoxStyle.Exclamation)


    End Sub
    ''' <summary>
    ''' Writes a page header for lists whose title comes from mpswitch. Values 21, 22 and 10 each
    ''' pick a label followed by r; any other value leaves only the indent before the time.
    ''' </summary>
    Private Sub M2DocHeader(ByVal pnr As Integer)

        With rbox
            ' With FixNameRange on, page 1 clears rbox only when prunder is 1. This lets several
            ' name-range runs add to one text.
            If (pnr = 1 AndAlso Not FixNameRange) OrElse (pnr = 1 AndAlso FixNameRange AndAlso prunder = 1) Then
                .Text = ""
                .Text = .Text & vbCrLf
            Else
                .Text = .Text & vbCrLf
            End If


            Call FirstLine()
            .Text = .Text & linie & langL(503, 1) & " " & pnr.ToString & vbCrLf & vbCrLf

            linie = Space(8)
            If mpswitch = 21 Then
                linie = linie & langL(464, 1) & r.ToString
            ElseIf mpswitch = 22 Then
                linie = linie & langL(172, 1) & r.ToString
            ElseIf mpswitch = 10 Then
                linie = linie & langL(1957, 1) & r.ToString
            End If
            ' A name range is shown as ", prl1 - prl2" only when FixNameRange is on and mpswitch
            ' is not 10.
            If Not FixNameRange OrElse mpswitch = 10 Then
                linie = linie & " " & Now
            Else
                linie = linie & ", " & prl1 & " - "
                ' prl2 is added only if its first character code is below 90 ("Z"). For example,
                ' "M" (77) is shown, while "Z" leaves the range end open.
                If Asc(prl2) < 90 Then linie = linie & prl2
                linie = linie & " " & Now
            End If
            .Text = .Text & linie & vbCrLf & vbCrLf

            ' The column heading is picked first by Selim, then by DoubleElim. In each case
            ' mpswitch 10 picks its own text.
            If Not FO(nx).Selim Then
                If Not FO(nx).DoubleElim Then
                    If mpswitch <> 10 Then
                        .Text = .Text & langL(471, 1)

                    Else
                        .Text = .Text & langL(1958, 1)

                    End If
                Else
                    If mpswitch <> 10 Then
                        .Text = .Text & langL(616, 1)

                    Else
                        .Text = .Text & langL(1959, 1)

                    End If

                End If
            Else
                If mpswitch <> 10 Then
                    .Text = .Text & langL(466, 1)

                Else
                    .Text = .Text & langL(1960, 1)

                End If
            End If

            .Text = .Text & vbCrLf & vbCrLf

        End With

    End Sub

End Module
