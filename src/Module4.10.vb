' Builds printable text reports in the rich text box rbox: a two-column pod list, a
' pre-registration list in one of six orders, a list of players by country, and the page header
' for an alphabetical player list. Each list routine first calls its header with page number 1,
' which clears rbox. It then appends one line per entry and counts the lines in y. Once y passes a
' limit based on lpp, it calls StandardFooter and then the header again with the next page number.
' The pre-registration and country lists first fill the list box lbox with text whose leading part
' is the sort key, storing the player or team number as item data, then switch on sorting and read
' the numbers back in sorted order to build each row; nx selects the tournament in FO, Pod and asp
' throughout, and linie is the shared line buffer each header appends after FirstLine.
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module4

    '------------player pod list ------------------------------------------
    Private Sub pPlayersPodlist()
        '1- y= linienr
        '2- x= pod nummer
        '3- label aufbau
        '4- listen aufbau
        '5- footer aufbau
        Dim y, PrintFlag, x As Integer
        ' Page 1 header clears rbox, so the pod list always starts on an empty report.
        pPlayersPodHeader(1)
        Dim pnr As Integer = 1
        ' Any error jumps to Endline, which leaves silently, keeping whatever text was already
        ' appended and writing no footer.
        On Error GoTo Endline
        ' Pods are printed in pairs, with pod x on the left and x+1 on the right; for 5 pods max
        ' becomes 4 and then 5, giving x = 1, 3, 5, while 4 pods give max 3 and x = 1, 3.
        Dim max As Integer = FO(nx).pods - 1
        If FO(nx).pods Mod 2 <> 0 Then max += 1
        Dim num As Integer

        For x = 1 To max Step 2
            ' Seat slots 2 to PodSize-1 hold player numbers; slot PodSize is not a seat here and
            ' is only printed in the header for pod 1.
            For num = 2 To PodSize - 1
                ' A row is written when either pod of the pair has a player at this seat, so seats
                ' that are empty in both pods produce no line.
                PrintFlag = 0
                If Pod(nx, x, num) > 0 Then
                    PrintFlag = 1
                End If
                ' The right-hand pod is only read when it exists; for an odd pod count the last
                ' pair has only a left pod.
                If FO(nx).pods > x Then
                    If Pod(nx, x + 1, num) > 0 Then
                        PrintFlag = 1
                    End If
                End If
                If PrintFlag = 1 Then
                    ' This branch handles an occupied left seat; the Else branch handles a row
                    ' where only the right pod has a player.
                    If Pod(nx, x, num) > 0 Then

                        ' The pod number appears only on the first seat row, right-aligned in 3
                        ' characters; later rows get 3 spaces so the names stay in line.
                        If num = 2 Then
                            linie = String.Format("{0,3}", x.ToString)
                        Else
                            linie = Space(3)
                        End If
                        ' With podseat on, a 4-wide draft seat plus a space precedes the name, and
                        ' the target given to SpaceSet is 5 larger (38 against 33) to allow for
                        ' those extra characters.
                        If FO(nx).podseat > 0 Then
                            linie &= String.Format("{0,4}", Players(Pod(nx, x, num)).DraftSeat.ToString) & " "
                            linie &= EditPlayerCountryName(Pod(nx, x, num), 22)
                            linie &= SpaceSet(38, linie)
                        Else
                            linie &= EditPlayerCountryName(Pod(nx, x, num), 22)
                            linie &= SpaceSet(33, linie)
                        End If
                        ' Every path below writes exactly one line for this seat and adds 1 to y,
                        ' whether or not a right-hand entry is added.
                        If FO(nx).pods >= x + 1 Then
                            If Pod(nx, x + 1, num) > 0 Then
                                If Pod(nx, x + 1, num) > 0 Then
                                    If num = 2 Then
                                        linie &= String.Format("{0,3}", (x + 1).ToString)
                                    Else
                                        linie &= Space(3)
                                    End If
                                    If FO(nx).podseat > 0 Then
                                        linie &= String.Format("{0,4}", Players(Pod(nx, x + 1, num)).DraftSeat.ToString) & " "
                                    End If

                                    ' The leading space separates the right-hand name from its pod
                                    ' and seat fields.
                                    linie &= " " & EditPlayerCountryName(Pod(nx, x + 1, num), 22)
                                    rbox.Text &= linie & vbCrLf
                                    y += 1
                                Else
                                    rbox.Text &= linie & vbCrLf
                                    y += 1
                                End If 'pod+1 >0
                            Else
                                rbox.Text &= linie & vbCrLf
                                y += 1

                            End If 'pod + 1 >0
                        Else
                            rbox.Text &= linie & vbCrLf
                            y += 1
                        End If ' end pods >= x+1
                    Else
                        If FO(nx).pods >= x + 1 Then
                            If Pod(nx, x + 1, num) > 0 Then
                                ' With the left half empty, 41 spaces move the right-hand pod
                                ' entry into its column.
                                linie = Space(41)
                                If num = 2 Then
                                    linie &= String.Format("{0,3}", (x + 1).ToString)
                                Else
                                    linie &= Space(3)
                                End If
                                If FO(nx).podseat > 0 Then
                                    linie &= String.Format(Players(Pod(nx, x + 1, num)).DraftSeat.ToString) & " "
                                End If

                                linie &= " " & EditPlayerCountryName(Pod(nx, x + 1, num), 22)
                                rbox.Text &= linie & vbCrLf 'new line
                                y += 1
                            End If
                        End If
                    End If 'pod px,x,num>0

                End If 'PrintFlag=1
            Next num
            ' A blank line closes each pair of pods and counts toward the page length.
            rbox.Text &= vbCrLf
            y += 1
            ' Page break once more than lpp-8 lines are used, for example past 52 when lpp is 60,
            ' but only if pod x+2 still exists, so no empty page follows the last pair.
            If y > lpp - 6 - 2 AndAlso FO(nx).pods > x + 1 Then
                StandardFooter()
                pnr += 1
                y = 0
                pPlayersPodHeader(pnr)
            End If
        Next x
        ' Closes the last page; the page-break footers only cover earlier pages.
        StandardFooter()
        Exit Sub
Endline:

    End Sub
    Private Sub pPlayersPodHeader(ByVal pnr As Integer)
        On Error GoTo Endline
        With rbox
            ' Page 1 replaces the whole text, while later pages append after the previous footer.
            If pnr = 1 Then
                .Text = ""
                .Text &= vbCrLf
            Else
                .Text &= vbCrLf
            End If 'pnr=1
            FirstLine()
            ' The page label is followed by the page number passed in by the list routine.
            .Text &= linie & langL(503, 1) & " " & pnr.ToString & vbCrLf & vbCrLf
            .Text &= Space(9) & langL(1442, 1)
            ' The value in slot PodSize of pod 1 is printed after label 1442, together with the
            ' current date and time.
            .Text &= Pod(nx, 1, PodSize) & " " & Now & vbCrLf
            .Text &= vbCrLf
            ' Column headings match the row layout: the Seat column appears only when podseat is
            ' nonzero, in both halves.
            If FO(nx).podseat = 0 Then
                .Text &= "Pod Name" & Space(21) & "    Pod Name" & vbCrLf

            Else
                .Text &= "Pod Seat Name" & Space(21) & "    Pod Seat Name" & vbCrLf

            End If
            .Text &= vbCrLf
        End With
        Exit Sub
Endline:

    End Sub
    '------end pod list----------------------------------------------------

    ' -------------Pre Reg Print -------------------------------
    'druckt Preregistration aus
    Private Sub pPreReglist()
        '1- z= playerenr
        '2- y= linienr
        '3- listbox
        '4- listen aufbau
        '5- footer aufbau
        On Error Resume Next
        ' z is the number read back from a list item, y counts lines on the page, and v is the
        ' page number.
        Dim y, z, v As Integer
        Dim rck() As Integer
        v = 1
        ' PreRegSwitch selects the order from 1 to 6; the header receives the same value to print
        ' the matching title.
        Dim order As Integer = PreRegSwitch

        ' Only this header call runs under Resume Next; from the next line on, errors go to
        ' Endline and show a message.
        pPreRegHeader(v, order)
        On Error GoTo Endline
        lbox.Items.Clear()
        ' Items are added unsorted so each new item sits at index cc when SetItemData stores its
        ' number; sorting is switched on only after all items are in.
        lbox.Sorted = False
        lbox.BeginUpdate()
        Dim cc As Integer
        cc = 0
        Dim i, t, x, z1, p As Integer

        ' Each order lists only players with Enrolled 0 and no Status; in order 1 the item text is
        ' just the name, so the list sorts by name.
        If order = 1 Then 'Cod
            If FO(nx).Team = False Then
                For t = 1 To asp(nx)
                    i = t
                    If Players(i).Enrolled = 0 Then
                        If Players(i).Status = Nothing Then
                            lbox.Items.Add(Players(i).FullName)
                            SetItemData(lbox, cc, t)
                            cc += 1
                        End If
                    End If
                Next
            Else
                ' In team mode one item is added per member, tagged A, B or C, and every member
                ' carries the team number, so the rows are later numbered by team.
                If FO(nx).Team = True Then
                    For tm = 1 To FO(nx).teams
                        If Team(tm).enrolled = 0 Then
                            If Team(tm).Drop = 0 Then
                                x = tm
                                If Team(x).p1 > 0 Then
                                    lbox.Items.Add(String.Format("{0,-28}", Players(Team(x).p1).FullName) & PINmask(Players(Team(x).p1).Sanct, Team(x).p1) & "   A  " & Team(x).TeamName)
                                    SetItemData(lbox, cc, tm)
                                    cc += 1
                                End If
                                If Team(x).p2 > 0 Then
                                    lbox.Items.Add(String.Format("{0,-28}", Players(Team(x).p2).FullName) & PINmask(Players(Team(x).p2).Sanct, Team(x).p2) & "   B  " & Team(x).TeamName)
                                    SetItemData(lbox, cc, tm)
                                    cc += 1
                                End If
                                ' The third member is listed only when the team size is 3.
                                If FO(nx).team_size = 3 Then
                                    If Team(x).p3 > 0 Then
                                        lbox.Items.Add(String.Format("{0,-28}", Players(Team(x).p3).FullName) & PINmask(Players(Team(x).p3).Sanct, Team(x).p3) & "   C  " & Team(x).TeamName)
                                        SetItemData(lbox, cc, tm)
                                        cc += 1
                                    End If
                                End If
                            End If
                        End If
                    Next

                Else
                    For x = 1 To asp(nx)
                        z1 = x
                        If Players(z1).Enrolled = 0 Then
                            If Players(z1).Status = Nothing Then
                                If Players(z1).id > 0 Then
                                    If rck(Players(z1).id) = 0 Then
                                        lbox.Items.Add(String.Format("{0,-28}", Players(z1).FullName))
                                        SetItemData(lbox, cc, Players(z1).id)
                                        cc += 1
                                    End If
                                End If
                            End If
                        End If
                    Next

                End If
            End If

        Else
            ' The three-letter code in front of the name makes the sort go by country, then by
            ' name; players whose country code has fewer than 2 characters are left out.
            If order = 2 Then 'country
                For x = 1 To asp(nx)
                    p = x
                    If Players(p).Enrolled = 0 Then
                        If Players(p).Status = Nothing Then
                            If Len(Players(p).CountryCode) > 1 Then
                                lbox.Items.Add(String.Format("{0,3}", Find3Letter(Players(p).CountryCode)) & Players(p).FullName)
                                SetItemData(lbox, cc, x)
                                cc += 1
                            End If
                        End If
                    End If
                Next

            Else
                ' Order 3 lists players only when the pro option is on, and then only those with
                ' ProFlag 1, sorted by name.
                If order = 3 Then
                    For x = 1 To asp(nx)
                        p = x
                        If Players(p).Enrolled = 0 Then
                            If Players(p).Status = Nothing Then
                                If FO(nx).ProFlag = True Then
                                    If Players(p).ProFlag = 1 Then
                                        lbox.Items.Add(Players(p).FullName)
                                        SetItemData(lbox, cc, x)
                                        cc += 1
                                    End If
                                End If
                            End If
                        End If
                    Next
                Else
                    ' The right-aligned 4-wide ScCode prefix makes numeric codes of up to 4 digits
                    ' sort by value, since a space sorts before any digit: "   7" comes before "
                    ' 12".
                    If order = 4 Then
                        For x = 1 To asp(nx)
                            p = x
                            If Players(p).Enrolled = 0 Then
                                If Players(p).Status = Nothing Then
                                    lbox.Items.Add(String.Format("{0,4}", Players(p).ScCode) & Players(p).FullName)
                                    SetItemData(lbox, cc, x)
                                    cc += 1
                                End If
                            End If
                        Next
                    Else
                        If order = 5 Then
                            For x = 1 To asp(nx)
                                p = x
                                If Players(p).Enrolled = 0 Then
                                    If Players(p).Status = Nothing Then
                                        ' The AgeGroup prefix sorts by group, then by name.
                                        lbox.Items.Add(Support.Format(Players(p).AgeGroup, "0") & Players(p).FullName)
                                        SetItemData(lbox, cc, x)
                                        cc += 1
                                    End If
                                End If
                            Next
                        Else
                            If order = 6 Then
                                For x = 1 To asp(nx)
                                    p = x
                                    If Players(p).Enrolled = 0 Then
                                        If Players(p).Status = Nothing Then
                                            ' The zero-padded 4-digit Carried value makes the text
                                            ' sort follow its numeric order, for example 0007
                                            ' before 0012.
                                            lbox.Items.Add(Support.Format(Players(p).Carried, "0000") & Players(p).FullName)
                                            SetItemData(lbox, cc, x)
                                            cc += 1
                                        End If
                                    End If
                                Next
                            End If
                        End If 'order
                    End If
                End If 'order=4
            End If 'order=3
        End If 'order = 1

        ' Turning on sorting reorders the items by their text; the loop below reads each number
        ' back by sorted position with GetItemData.
        lbox.Sorted = True
        lbox.EndUpdate()

        ' When no player matches, a beep sounds and the routine ends after the header, with no
        ' footer.
        If lbox.Items.Count = 0 Then
            System.Media.SystemSounds.Beep.Play()
            Exit Sub
        End If

        ' The number read back is the player number in single mode and the team number in team
        ' mode.
        For x = 0 To lbox.Items.Count - 1
            z = GetItemData(lbox, x)
            If FO(nx).Team = False Then
                Dim ipos As Integer = z
                linie = String.Format("{0,4}", z.ToString) & " " & String.Format("{0,-28}", Players(ipos).FullName)
                ' Every optional column has a fixed width and is filled with spaces when its
                ' option is off, so the rows stay under the header columns: PIN 14, country 5, Pro
                ' 5, code 5, byes 6.
                If FO(nx).sanct = True Then
                    linie &= PINmask(Players(ipos).Sanct, z) & " "

                Else
                    linie &= Space(14)
                End If


                If FO(nx).PlayerCountryCode = True Then
                    linie &= String.Format("{0,4}", Find3Letter(Players(ipos).CountryCode)) & " "
                Else
                    linie &= Space(5)
                End If

                If FO(nx).ProFlag = True Then

                    If Players(ipos).ProFlag > 0 Then
                        linie &= "Pro  "
                    Else
                        linie &= Space(5)
                    End If
                Else
                    linie &= Space(5)
                End If
                If FO(nx).SwissSpreadCode = True Then
                    linie &= String.Format("{0,4}", Players(ipos).ScCode) & " "
                Else
                    linie &= Space(5)
                End If

                ' A byes count of 0 prints as blank.
                If Players(ipos).Byes > 0 Then
                    linie &= String.Format("{0,4}", Players(ipos).Byes.ToString) & "  "
                Else
                    linie &= Space(6)

                End If
                ' The last column shows the age group when that option is on, otherwise the clan,
                ' otherwise nothing.
                If FO(nx).AgeGroup = True Then
                    linie &= String.Format("{0,4}", Players(ipos).AgeGroup.ToString)
                Else
                    If FO(nx).Clan = True Then
                        linie &= String.Format("{0,4}", Players(ipos).Clan)
                    End If
                End If

            Else 'if not fo(nx).team
                ' Team rows reuse the list item text built above, with the team number in front.
                linie = String.Format("{0,4}", z.ToString) & " " & lbox.Items(x).ToString
            End If 'fo(nx).team

            rbox.Text &= linie & vbCrLf
            y += 1
            ' Unlike the pod list, the page breaks only when the line count exceeds lpp itself.
            If y > lpp Then
                StandardFooter()
                y = 0
                v += 1
                pPreRegHeader(v, order)
            End If

        Next


        StandardFooter()
        Exit Sub
Endline:
        ' Errors after the list is filled end the report with a message and no footer.
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
    End Sub

    Private Sub pPreRegHeader(ByVal pnr As Integer, ByVal order As Integer)
        Dim lvTyp As Integer
        With rbox
            If pnr = 1 Then
                .Text = ""
                .Text &= vbCrLf
            Else
                .Text &= vbCrLf
            End If 'pnr=1
            FirstLine()
            .Text &= linie & langL(503, 1) & " " & pnr & vbCrLf & vbCrLf 'page
        End With

        ' The title after label 695 names the order; for order 2 it depends on JSS, and for order
        ' 4 a title appears only when SwissSpreadCode is on.
        linie = Space(10) & langL(695, 1) & " "
        If order = 1 Then
            linie &= menusL(95) 'By COD
        Else
            If order = 2 Then
                If (FO(nx).JSS = False) Then
                    linie &= menusL(97) 'by country
                Else
                    linie &= menusL(60) 'series
                End If
            Else
                If order = 3 Then
                    linie &= menusL(100) 'pro
                Else
                    If order = 4 Then
                        If FO(nx).SwissSpreadCode Then linie &= menusL(104) 'by sc
                    Else
                        If order = 5 Then
                            linie &= menusL(106) 'by age
                        Else
                            If order = 6 Then
                                linie &= menusL(105) 'by clan
                            End If 'order=6

                        End If ' order=5

                    End If 'order=4
                End If
            End If
        End If

        ' Current date and time follow the title.
        linie &= " " & Now & vbCrLf & vbCrLf
        rbox.Text &= linie
        ' LV 4 selects the German column headings; otherwise JSS selects an Age column in place of
        ' Ctry.
        If FO(nx).Team = False Then
            lvTyp = LV
            If lvTyp = 4 Then
                rbox.Text &= " Nr. Name                                  PIN Land Mark Kode Freil. Gruppe" 'swiss
            Else
                If FO(nx).JSS = False Then
                    rbox.Text &= " No. Name                                  PIN Ctry Flag Code  Byes Group" 'swiss
                Else
                    rbox.Text &= " No. Name                                  PIN  Age Flag Code  Byes Group" 'Series
                End If

            End If

        Else
            ' Team reports use a shorter heading with Seed and Team columns.
            Dim LV1 As Integer = LV
            If LV1 = 4 Then
                rbox.Text &= " Nr. Name                                  PIN Seed Team"
            Else
                rbox.Text &= " No. Name                                  PIN Seed Team"

            End If

        End If
        rbox.Text &= vbCrLf & vbCrLf
    End Sub
    '----------- end pre reg

    '----------players by country code-----------------------------------------
    Private Sub pPlayersCCheader(ByVal pnr As Integer)
        With rbox
            If pnr = 1 Then
                .Text = ""
                .Text &= vbCrLf
            Else
                .Text &= vbCrLf
            End If 'pnr=1
            FirstLine()
            .Text &= linie & langL(503, 1) & " " & pnr.ToString & vbCrLf & vbCrLf 'page

            ' JSS selects the series title in place of the country title.
            If FO(nx).JSS = False Then
                .Text &= Space(20) & langL(704, 1) & vbCrLf & vbCrLf 'players by country
            Else
                .Text &= Space(20) & langL(1564, 1) & vbCrLf & vbCrLf 'players by series

            End If
            ' In double elimination the byes column is replaced by Seed.
            If FO(nx).DoubleElim = False Then
                Dim lvTyp As Integer = LV
                If lvTyp = 4 Then
                    .Text &= "    Land Name                                  PIN  Pro Frei Gruppe" & vbCrLf
                Else
                    If FO(nx).JSS = False Then
                        .Text &= " Country Name                                  PIN Flag Byes Group" & vbCrLf
                    Else
                        .Text &= " Series Name                                  PIN Flag Byes Group" & vbCrLf
                    End If

                End If

            Else
                Dim lvTyp As Integer = LV 'double elim
                If lvTyp = 4 Then
                    .Text &= "    Land Name                                  PIN  Pro Seed Gruppe" & vbCrLf
                Else
                    .Text &= " Country Name                                  PIN Flag Seed Group" & vbCrLf

                End If
            End If 'double elim
            .Text &= vbCrLf

        End With 'richtextbox
    End Sub
    '++++++++print players by country ++++++++++++++++++++++++++++++++++++++++++++++++
    Private Sub pPlayersCClist()
        '1- listnraus
        '2- linienr
        '3- player nr aus list out
        '4- k = asp
        Dim k, x, y, Playernr As Integer
        Dim pnr As Integer = 1

        pPlayersCCheader(1)
        y = 0 'zeilenzähler
        With lbox
            .Items.Clear()
            .Sorted = False
            .BeginUpdate()
        End With
        x = 0


        ' Unlike pre-registration, this list takes players with Enrolled 1 whose Status is not 99
        ' and whose country code has at least 2 characters.
        For k = 1 To asp(nx)
            Dim ipos As Integer = k
            If Not Players(ipos).Status = 99 Then
                If Players(ipos).Enrolled = 1 Then

                    If Len(Players(ipos).CountryCode) > 1 Then
                        ' The width of 3 applies to the whole code plus name text, so the item
                        ' sorts by country code and then by name.
                        lbox.Items.Add(String.Format("{0,3}", Find3Letter(Players(ipos).CountryCode) & Players(ipos).FullName))
                        SetItemData(lbox, x, k)
                        x += 1
                    End If
                End If
            End If

        Next
        lbox.Sorted = True
        lbox.EndUpdate()

        On Error GoTo Endline
        For k = 0 To lbox.Items.Count - 1

            ' The item data holds the player number stored during the fill, so each row is built
            ' from the player record, not from the item text.
            Playernr = GetItemData(lbox, k) 'player number
            Dim ipos As Integer = Playernr
            linie = Space(4) & String.Format("{0,3}", Find3Letter(Players(ipos).CountryCode)) & "  "
            linie &= String.Format("{0,-28}", Players(ipos).FullName) & PINmask(Players(ipos).Sanct, Playernr)
            ' The Pro column is always 5 wide, filled with spaces when the option is off or the
            ' player is not a pro.
            If FO(nx).ProFlag = True Then
                If Players(ipos).ProFlag > 0 Then
                    linie &= " Pro "
                Else
                    linie &= Space(5)
                End If
            Else
                linie &= Space(5)

            End If

            ' The byes column is left out entirely in double elimination, where the seed takes the
            ' last column instead.
            If FO(nx).DoubleElim = False Then
                If Players(ipos).Byes > 0 Then
                    linie &= String.Format("{0,4}", Players(ipos).Byes.ToString) & " "
                Else
                    linie &= Space(5)

                End If
            End If
            ' Last column priority: age group, then clan, then the double-elimination seed.
            If FO(nx).AgeGroup = True Then
                linie &= String.Format("{0,4}", Players(ipos).AgeGroup.ToString)
            Else
                If FO(nx).Clan = True Then
                    linie &= String.Format("{0,4}", Players(ipos).Clan)
                Else
                    If FO(nx).DoubleElim = True Then
                        linie &= String.Format("{0,4}", Players(ipos).DoubleSeed.ToString)
                    End If
                End If
            End If

            rbox.Text &= linie & vbCrLf
            y += 1
            ' Page break once more than lpp lines are on the page; the header is called again with
            ' the next page number.
            If y > lpp Then
                StandardFooter()
                y = 0
                pnr += 1
                pPlayersCCheader(pnr)
            End If

        Next

        StandardFooter()
        Exit Sub

Endline:
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
    End Sub
    '------- player header
    Private Sub pPlayersABheader(ByVal pnr As Integer)
        ' Page header for the alphabetical list: page 1 clears rbox, then the page label, the
        ' title from menusL(99) with the current time, and an underline of "=" as long as the
        ' title.
        With rbox
            If pnr = 1 Then
                .Text = ""
                .Text &= vbCrLf
            Else
                .Text &= vbCrLf
            End If 'pnr=1
            FirstLine()
            .Text &= linie & langL(503, 1) & " " & pnr.ToString & vbCrLf & vbCrLf 'page
            .Text &= Space(25) & menusL(99) & "  " & Now & vbCrLf
            .Text &= Space(25) & StrDup(Len(menusL(99)), "=") & vbCrLf & vbCrLf
        End With 'richtextbox
    End Sub

End Module
