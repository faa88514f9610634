' Builds text reports in ListBox1 from the shared arrays Players, Team, Oppon and Toppon, the
' FO(nx) record and a log file, with one report per button. Each report clears ListBox1 and writes
' a header taken from langL. It then builds its rows through the hidden lbox: sort keys are added
' there, Sorted is switched on, and the original array indexes are read back in sorted order. The
' Load and Activated handlers decide which report buttons are shown and enabled. Button8 hands the
' printing to PrintJob, and Button9 or Escape closes the form.
Imports Microsoft.VisualBasic.Compatibility

Public Class frmQuery

    ''' <summary>
    ''' Never placed on the form; it only sorts rows for the reports. Each row's text is a sort key
    ''' and its item data is the Players or Team index, read back with VB6.GetItemData after
    ''' sorting. Every report shares this one instance, so each clears it before use.
    ''' </summary>
    Dim lbox As New ListBox
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lists entries with a positive Drop ordered by Drop, then, when FO(nx).lastcut is nonzero,
    ''' lists the players whose Status is exactly 77 in name order.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Any runtime error moves on to the next statement, so a bad array index leaves a partial
        ' report instead of raising an exception.
        On Error Resume Next
        Dim ix As Integer
        Dim j As Integer
        Dim cix As Integer = 0
        ListBox1.Items.Clear()
        ' Lets the cleared list repaint before the possibly long fill below.
        Application.DoEvents()
        ListBox1.BeginUpdate()
        ' BeginUpdate has already run, so this early exit must call EndUpdate or ListBox1 stays
        ' frozen.
        If FO(nx).kampf < 1 Then
            ListBox1.Items.Add(langL(205, 1))
            ListBox1.EndUpdate()
            Exit Sub
        End If

        With lbox
            .Items.Clear()
            ' Items must be appended unsorted while filling, because SetItemData addresses the new
            ' item by the running position j, which only matches the last added item while Sorted
            ' is False.
            .Sorted = False

            ListBox1.Items.Add(" " & langL(206, 1) & ":")
            ListBox1.Items.Add(" ")
            ' Team mode reads the Team array up to FO(nx).teams; otherwise the Players array up to
            ' asp(nx) is used.
            If Not FO(nx).Team Then
                j = 0
                .BeginUpdate()
                For ix = 1 To asp(nx)
                    ' Only rows with Drop above 0, Status below 77 and Enrolled equal to 1 are
                    ' taken.
                    If Players(ix).Drop > 0 AndAlso _
                      Players(ix).Status < 77 AndAlso _
                      Players(ix).Enrolled = 1 Then
                        ' The key right-aligns Drop to two characters, so Drop 3 gives " 3" and
                        ' sorts before "12" because a space sorts before a digit. String order
                        ' therefore matches numeric order while Drop fits in two digits, and names
                        ' break ties.
                        .Items.Add(String.Format("{0,2}", Players(ix).Drop.ToString) & _
                                  Players(ix).FullName)
                        VB6.SetItemData(lbox, j, ix)
                        j = j + 1
                        cix = cix + 1
                    End If
                Next
                ' Sorting is switched on only after the whole fill, so every key is placed at
                ' once.
                .Sorted = True
                .EndUpdate()
                If cix = 0 Then
                    ListBox1.Items.Add(langL(205, 1))
                Else
                    For ix = 0 To .Items.Count - 1
                        ' cix is reused here, so from this point it holds an array index and no
                        ' longer a count.
                        cix = VB6.GetItemData(lbox, ix)
                        If cix > 0 Then
                            ' Name is cut to 28 characters and followed by SpaceSet(28, ...) so
                            ' the index in parentheses lands in a fixed column.
                            ListBox1.Items.Add(langL(41, 1) & _
                                               String.Format("{0,2}", Players(cix).Drop.ToString) & " " & _
                                               Mid$(Players(cix).FullName, 1, 28) & _
                                               SpaceSet(28, Mid$(Players(cix).FullName, 1, 28)) & _
                                               " (" & cix.ToString & ")")
                        End If
                    Next ix
                End If
            Else
                j = 0
                .BeginUpdate()
                For ix = 1 To FO(nx).teams
                    If Team(ix).Drop > 0 AndAlso _
                       Team(ix).Status < 77 AndAlso _
                       Team(ix).enrolled = 1 Then
                        .Items.Add(String.Format("{0,2}", Team(ix).Drop.ToString) & _
                                  Team(ix).TeamName)
                        VB6.SetItemData(lbox, j, ix)
                        j = j + 1
                        cix = cix + 1
                    End If
                Next
                .Sorted = True
                .EndUpdate()
                If cix = 0 Then
                    ListBox1.Items.Add(langL(205, 1))
                Else
                    For ix = 0 To .Items.Count - 1
                        cix = VB6.GetItemData(lbox, ix)
                        If cix > 0 Then
                            ListBox1.Items.Add(langL(41, 1) & _
                                               String.Format("{0,2}", Team(cix).Drop.ToString) & " " & _
                                               Mid$(Team(cix).TeamName, 1, 28) & _
                                               SpaceSet(28, Mid$(Team(cix).TeamName, 1, 28)) & _
                                               " (" & VB6.Format(cix) & ")")
                        End If
                    Next ix
                End If
            End If

            ' With lastcut equal to 0, the second section is skipped entirely.
            If FO(nx).lastcut = 0 Then
                ListBox1.EndUpdate()
                Exit Sub
            End If
            ListBox1.Items.Add(" ")
            ListBox1.Items.Add(" " & langL(37, 1) & ":")
            ListBox1.Items.Add(" ")
            cix = 0
            ' lbox is emptied and set back to unsorted for the same SetItemData position reason as
            ' above.
            .Items.Clear()
            .Sorted = False
            j = 0
            .BeginUpdate()
            ' This section always walks Players, in team mode as well.
            For ix = 1 To asp(nx)
                If Players(ix).Status = 77 Then
                    ' The key is the name alone, so this section is alphabetical.
                    .Items.Add(Players(ix).FullName)
                    VB6.SetItemData(lbox, j, ix)
                    j = j + 1
                    cix = cix + 1
                End If
            Next
            .Sorted = True
            .EndUpdate()
            If cix = 0 Then
                ListBox1.Items.Add(langL(205, 1))
            Else
                For ix = 0 To .Items.Count - 1
                    cix = VB6.GetItemData(lbox, ix)
                    If cix > 0 Then
                        ListBox1.Items.Add(Mid$(Players(cix).FullName, 1, 28) & _
                                           SpaceSet(28, Mid$(Players(cix).FullName, 1, 28)) & _
                                           " (" & cix.ToString & ")")
                    End If
                Next ix
            End If
        End With

        ListBox1.EndUpdate()

    End Sub

    ''' <summary>
    ''' Shows the log file named by filelog(nx), one line per record.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim hh, nn As String
        ListBox1.Items.Clear()
        Application.DoEvents()
        ListBox1.BeginUpdate()
        '***************************** begin with header
        ListBox1.Items.Add(langL(208, 1))
        ListBox1.Items.Add(" ")
        ' Any error while opening or reading jumps to L1, which closes the file and adds the
        ' langL(15, 1) message under the header.
        On Error GoTo L1
        ' FreeFile supplies a file number not in use, so this handler does not collide with other
        ' open files.
        Dim Log2FileH1 As Integer = FreeFile()
        FileOpen(Log2FileH1, filelog(nx), OpenMode.Input)

        Do While EOF(Log2FileH1) = False

            ' Each record is read as two fields, hh then nn. The displayed line keeps characters 1
            ' to 10 and 12 to 19 of hh, dropping character 11 and anything after 19, then appends
            ' nn.
            Input(Log2FileH1, hh)
            Input(Log2FileH1, nn)
            'get each entry of the log
            'put a line together
            '********************
            ListBox1.Items.Add(Mid(hh, 1, 10) & _
                               " " & _
                               Mid(hh, 12, 8) & _
                               " " & _
                               nn)
        Loop
        'end of log file
        '******************
        FileClose(Log2FileH1)
        ListBox1.EndUpdate()
        Exit Sub
' Reached from any error in the read loop; the list already shows whatever lines were read before
' the failure.
L1:
        FileClose(Log2FileH1)
        ListBox1.Items.Add(langL(15, 1))
        ListBox1.EndUpdate()
    End Sub

    ''' <summary>
    ''' For each value i3 from 1 to FO(nx).program, lists the entries whose opponent in column i3
    ''' equals ByeNb and whose Byes count is below i3.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        On Error Resume Next
        Dim i1, j As Integer
        Dim i3 As Integer
        ListBox1.Items.Clear()
        Application.DoEvents()
        ' The exit comes before BeginUpdate, so no EndUpdate is needed here.
        If FO(nx).program < 1 Then
            ListBox1.Items.Add(langL(205, 1))
            Exit Sub
        End If

        ListBox1.Items.Add(langL(204, 1))
        ListBox1.Items.Add(" ")
        j = 0
        If Not FO(nx).Team Then
            ListBox1.BeginUpdate()
            For i3 = 1 To FO(nx).program
                ' i3 is the outer loop, so rows are grouped by i3 first and then by entry index.
                For i1 = 1 To asp(nx)
                    If Oppon(nx, i1, i3).opponent = ByeNb Then
                        If Players(i1).Byes < i3 Then
                            ' The index is right-aligned to four characters for players and,
                            ' below, to three for teams.
                            ListBox1.Items.Add(langL(41, 1) & _
                                               String.Format("{0,2}", i3.ToString) & _
                                               " (" & _
                                               String.Format("{0,4}", i1.ToString) & _
                                               ") " & Players(i1).FullName)
                            j = j + 1
                        End If
                    End If
                Next i1
            Next i3
        Else
            ' With no teams nothing more is added, not even the langL(205, 1) fallback.
            If FO(nx).teams < 1 Then
                Exit Sub
            End If
            ListBox1.BeginUpdate()
            For i3 = 1 To FO(nx).program
                For i1 = 1 To FO(nx).teams
                    If (Toppon(nx, i1, i3).opponent = ByeNb AndAlso _
                        Team(i1).Byes < i3) Then
                            ListBox1.Items.Add(langL(41, 1) & _
                                               String.Format("{0,2}", i3.ToString) & _
                                               " (" & _
                                               String.Format("{0,3}", i1.ToString) & _
                                               ") " & Team(i1).TeamName)
                            j = j + 1
                    End If
                Next
            Next i3
        End If
        ' j counts the lines added across both branches; zero means nothing matched.
        If j = 0 Then
            ListBox1.Items.Add(langL(205, 1))
        End If
        ListBox1.EndUpdate()

    End Sub

    ''' <summary>
    ''' Lists Byes counts in up to two sections. Without team mode and without DoubleElim, players
    ''' with Byes and Enrolled equal to 0 are listed. Then players or teams with Byes, Status below
    ''' 99 and Enrolled equal to 1 are listed.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        On Error Resume Next
        Dim ix As Integer
        Dim dp As String
        Dim ddp As Integer = 0
        Dim ge As Integer
        Dim gee As Integer = 0
        Dim j As Integer
        ' A wait cursor is shown during the fill and reset to Default at the end.
        Me.Cursor = Cursors.WaitCursor

        Application.DoEvents()
        ListBox1.Items.Clear()
        Application.DoEvents()
        gee = 0
        ddp = 0
        ' The header depends only on team mode; both later sections sit under it.
        If Not FO(nx).Team Then
            ListBox1.Items.Add(langL(207, 1))
        ElseIf FO(nx).Team Then
            ListBox1.Items.Add(langL(494, 1))
        End If
        ListBox1.Items.Add(" ")
        With lbox
            .Items.Clear()
            .Sorted = False
            .BeginUpdate()
            If Not FO(nx).Team AndAlso Not FO(nx).DoubleElim Then
                If asp(nx) > 0 Then
                    j = 0
                    .BeginUpdate()
                    For ix = 1 To asp(nx)
                        ' Only players with Enrolled equal to 0 are taken here; enrolled ones go
                        ' to the next section.
                        If Players(ix).Byes > 0 AndAlso Players(ix).Enrolled = 0 Then
                            ' The key is the two-character Byes count alone, so this section is
                            ' ordered by Byes only.
                            .Items.Add(String.Format("{0,2}", Players(ix).Byes.ToString))
                            VB6.SetItemData(lbox, j, ix)
                            j = j + 1
                            gee = 1
                        End If
                    Next
                    .Sorted = True
                    .EndUpdate()
                    ' gee is set to 1 only when a row was added, so the subheader appears only
                    ' above a non-empty section.
                    If gee = 1 Then
                        ListBox1.BeginUpdate()
                        ListBox1.Items.Add(langL(698, 1))
                        ' StrDup makes a row of dashes as long as the subheader, underlining it.
                        ListBox1.Items.Add(StrDup(Len(langL(698, 1)), "-"))
                        ListBox1.Items.Add(" ")
                        For ix = 0 To .Items.Count - 1
                            ge = VB6.GetItemData(lbox, ix)
                            If ge > 0 Then
                                dp = String.Format("{0,2}", Players(ge).Byes.ToString) & _
                                    PINmask(Players(ge).Sanct, ge) & _
                                    " " & _
                                    Players(ge).FullName
                                ListBox1.Items.Add(dp)
                            End If
                        Next ix
                        ListBox1.EndUpdate()
                    End If
                End If
            End If
            ' lbox is reset before the second section for the same SetItemData position reason as
            ' in Button1.
            .Items.Clear()
            .Sorted = False
            .BeginUpdate()
            If Not FO(nx).Team Then
                If asp(nx) > 0 Then
                    j = 0
                    .BeginUpdate()
                    For ix = 1 To asp(nx)
                        ' Entries need Status below 99, Enrolled equal to 1 and Byes above 0.
                        If Players(ix).Status < 99 AndAlso Players(ix).Enrolled = 1 Then
                            If Players(ix).Byes > 0 Then
                                ' Byes padded to two characters followed by the name gives Byes
                                ' order with names breaking ties.
                                .Items.Add(String.Format("{0,2}", Players(ix).Byes.ToString) & Players(ix).FullName)
                                VB6.SetItemData(lbox, j, ix)
                                j = j + 1
                                ddp = 1
                            End If
                        End If
                    Next
                    .Sorted = True
                    .EndUpdate()
                End If
                ' This check on lbox, not on ddp, decides whether the second section is printed.
                If .Items.Count > 0 Then
                    ListBox1.BeginUpdate()
                    ListBox1.Items.Add(" ")
                    ListBox1.Items.Add(langL(697, 1))
                    ListBox1.Items.Add(StrDup(Len(langL(697, 1)), "-"))
                    ListBox1.Items.Add(" ")
                    For ix = 0 To .Items.Count - 1
                        ge = VB6.GetItemData(lbox, ix)
                        If ge > 0 Then
                            ' {0,-28} left-aligns the name in 28 characters so the index in
                            ' parentheses lines up; a longer name pushes it right.
                            ListBox1.Items.Add(String.Format("{0,2}", Players(ge).Byes.ToString) & _
                                               PINmask(Players(ge).Sanct, ge) & _
                                               " " & _
                                               String.Format("{0,-28}", Players(ge).FullName) & _
                                               "(" & VB6.Format(ge) & ")")
                        End If
                    Next ix
                    ListBox1.EndUpdate()
                End If

            ElseIf FO(nx).Team Then
                ' The team version has no first section and prints no PINmask column.
                If FO(nx).teams > 0 Then
                    .Items.Clear()
                    .Sorted = False
                    .BeginUpdate()
                    j = 0
                    For ix = 1 To FO(nx).teams
                        If Team(ix).Status < 99 AndAlso Team(ix).enrolled = 1 Then
                            If Team(ix).Byes > 0 Then
                                .Items.Add(String.Format("{0,2}", Team(ix).Byes.ToString) & Team(ix).TeamName)
                                VB6.SetItemData(lbox, j, ix)
                                j = j + 1
                                ddp = 1
                            End If
                        End If
                    Next
                    .Sorted = True
                    .EndUpdate()
                End If
                If .Items.Count > 0 Then
                    ListBox1.BeginUpdate()
                    ListBox1.Items.Add(" ")
                    ListBox1.Items.Add(langL(1595, 1))
                    ListBox1.Items.Add(StrDup(Len(langL(1595, 1)), "-"))
                    ListBox1.Items.Add(" ")
                    For ix = 0 To .Items.Count - 1
                        ge = VB6.GetItemData(lbox, ix)
                        If ge > 0 Then
                            ListBox1.Items.Add(String.Format("{0,2}", Team(ge).Byes.ToString) & _
                                               " " & _
                                               String.Format("{0,-28}", Team(ge).TeamName) & _
                                               "(" & VB6.Format(ge) & ")")
                        End If
                    Next ix
                    ListBox1.EndUpdate()
                End If
            End If
        End With
        ' The "none" text appears only when neither section added a row.
        If ddp = 0 AndAlso gee = 0 Then
            ListBox1.Items.Add(langL(205, 1))
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Counts entrants by CountryCode, listing each code's name with its count from largest to
    ''' smallest, then the total.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        On Error Resume Next
        Dim ccp As String
        Dim ix, ix2, ix3, n As Integer
        Dim ge, ixp As Integer
        ' Rows are used from 1 to 250. Column 1 holds the code, column 2 the display name, column
        ' 3 the count as text. Row 1 is reserved for entries whose code is missing or unknown.
        Dim at(251, 4) As String

        Me.Cursor = Cursors.WaitCursor
        ListBox1.Items.Clear()
        Application.DoEvents()
        ' The lookups below read Lkoder and LkoderN, and SetCountryCodes is called first whenever
        ' CountryList is shorter than 20 characters.
        If Len(CountryList) < 20 Then
            Call SetCountryCodes()
        End If
        ' Row 1 starts at count "0"; its code "???" keeps it from ever being taken as an empty
        ' row.
        at(1, 1) = "???"
        at(1, 2) = langL(854, 1)
        at(1, 3) = "0"
        For ix = 1 To asp(nx)
            ' Only entrants with Status below 99 and Enrolled equal to 1 are counted.
            If Players(ix).Status < 99 AndAlso Players(ix).Enrolled = 1 Then
                n = Len(Players(ix).CountryCode)
                ' Codes of 2 or 3 characters are looked up; any other length goes to row 1.
                If n > 1 AndAlso n < 4 Then
                    ccp = Players(ix).CountryCode
                    ix2 = 0
                    ix3 = 0
                    ' Linear search of Lkoder column 1, ignoring case; ix3 becomes 1 only on a
                    ' match.
                    Do
                        ix2 = ix2 + 1
                        If ix2 > LkoderN Then
                            Exit Do
                        End If
                        If String.Compare(Lkoder(ix2, 1), ccp, True, Globalization.CultureInfo.CurrentCulture) = 0 Then
                            ix3 = 1
                            Exit Do
                        End If
                    Loop
                    If ix3 = 1 Then
                        ' Adds 1 to an existing row with this code, or claims the first empty row.
                        ' Rows fill in the order codes are first seen, so the scan can stop at the
                        ' first empty row.
                        For ix2 = 1 To 250
                            If String.Compare(at(ix2, 1), ccp, True) = 0 Then
                                at(ix2, 3) = (Val(at(ix2, 3)) + 1).ToString
                                Exit For
                            ElseIf at(ix2, 1) = "" Then
                                ' A new row takes its display name from column 4 of the matching
                                ' Lkoder row, and its count starts at "1".
                                at(ix2, 1) = ccp
                                For ix3 = 1 To LkoderN
                                    If String.Compare(Lkoder(ix3, 1), ccp, True, Globalization.CultureInfo.CurrentCulture) = 0 Then
                                        at(ix2, 2) = Lkoder(ix3, 4)
                                        Exit For
                                    End If
                                Next ix3
                                at(ix2, 3) = "1"
                                Exit For
                            End If
                        Next ix2
                    Else
                        ' Codes not found in Lkoder are added to row 1.
                        at(1, 3) = (Val(at(1, 3)) + 1).ToString
                    End If
                Else
                    at(1, 3) = (Val(at(1, 3)) + 1).ToString
                End If
            End If
        Next

        With lbox
            .Items.Clear()
            .Sorted = False
            .BeginUpdate()
            ix3 = 0
            For ix = 1 To 250
                ' A code shorter than 2 characters marks the first unused row, so the scan ends
                ' there; rows with a count of 0, such as an unused row 1, are skipped.
                If Len(at(ix, 1)) > 1 Then
                    If Val(at(ix, 3)) > 0 Then
                        ' The count is zero-padded to four digits ahead of the name, so text order
                        ' equals count order. For example, "0003" sorts before "0012".
                        .Items.Add(VB6.Format(Val(at(ix, 3)), "0000") & at(ix, 2))
                        ' The count itself is kept as item data, not an array index.
                        VB6.SetItemData(lbox, ix3, CInt(Val(at(ix, 3))))
                        ix3 = ix3 + 1
                    End If
                Else
                    Exit For
                End If
            Next ix
            .Sorted = True
            .EndUpdate()
            ListBox1.Sorted = False
            ListBox1.BeginUpdate()
            If FO(nx).JSS = False Then
                ListBox1.Items.Add(langL(212, 1))
            Else
                ListBox1.Items.Add((langL(498, 1)))
            End If
            ListBox1.Items.Add(" ")
            ge = 0
            ' Reading the ascending list from the end gives the largest counts first.
            For ix = .Items.Count - 1 To 0 Step -1
                ixp = VB6.GetItemData(lbox, ix)
                If ixp > 0 Then
                    ' Mid from position 5 strips the four-digit prefix, leaving the display name
                    ' padded to 28 characters before the count.
                    ListBox1.Items.Add(String.Format("{0,-28}", Mid(.Items(ix).ToString, 5)) & _
                                       String.Format("{0,5}", ixp.ToString))
                    ge = ge + ixp
                End If
            Next ix
            ' ge sums every printed count, and the total is aligned under the count column.
            If ge > 0 Then
                ListBox1.Items.Add(" ")
                ListBox1.Items.Add(Space(28) & String.Format("{0,5}", ge.ToString))
            End If
        End With
        ListBox1.EndUpdate()
        ' Scrolls back to the first line after the fill.
        ListBox1.TopIndex = 0
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Lists players whose ProFlag is 1, ordered by PINmask text. Without team mode and without
    ''' DoubleElim, those with Enrolled equal to 0 come first. Enrolled ones with Status below 99
    ''' follow, with their index.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        On Error Resume Next
        Dim ix, ixp As Integer
        Dim ddp As Integer = 0
        Dim ge As Integer
        Dim gee As Integer = 0
        ListBox1.Items.Clear()
        Application.DoEvents()
        ListBox1.Items.Add(langL(1101, 1) & ":")
        ListBox1.Items.Add(" ")
        With lbox
            If Not FO(nx).Team AndAlso Not FO(nx).DoubleElim Then
                ixp = 0
                .Items.Clear()
                .Sorted = False
                .BeginUpdate()
                For ix = 1 To asp(nx)
                    If Players(ix).ProFlag = 1 AndAlso Players(ix).Enrolled = 0 Then

                        ' TrimStart removes leading spaces from the PINmask text so they do not
                        ' affect the sort order.
                        .Items.Add(PINmask(Players(ix).Sanct, ix).TrimStart)
                        VB6.SetItemData(lbox, ixp, ix)
                        ixp = ixp + 1
                        gee = 1
                    End If
                Next
                .Sorted = True
                .EndUpdate()
                If gee = 1 Then
                    ListBox1.BeginUpdate()
                    ListBox1.Items.Add(langL(698, 1))
                    ListBox1.Items.Add(StrDup(Len(langL(698, 1)), "-"))
                    ListBox1.Items.Add(" ")
                    For ix = 0 To .Items.Count - 1
                        ge = VB6.GetItemData(lbox, ix)
                        If ge > 0 Then
                            ListBox1.Items.Add(PINmask(Players(ge).Sanct, ge) & _
                                               " " & _
                                               Players(ge).FullName)
                        End If
                    Next ix
                    ListBox1.EndUpdate()
                End If
            End If
            .Items.Clear()
            .Sorted = False
            ' Team mode produces neither section, so only the header and possibly the "none" text
            ' appear.
            If Not FO(nx).Team Then
                If asp(nx) > 0 Then
                    ixp = 0
                    .BeginUpdate()
                    For ix = 1 To asp(nx)
                        If Players(ix).ProFlag = 1 AndAlso _
                           Players(ix).Status < 99 AndAlso _
                           Players(ix).Enrolled = 1 Then
                            .Items.Add(PINmask(Players(ix).Sanct, ix).TrimStart)
                            VB6.SetItemData(lbox, ixp, ix)
                            ixp = ixp + 1
                            ddp = 1
                        End If
                    Next
                    .Sorted = True
                    .EndUpdate()
                End If
                If .Items.Count > 0 Then
                    ListBox1.BeginUpdate()
                    ListBox1.Items.Add(" ")
                    ListBox1.Items.Add(langL(697, 1))
                    ListBox1.Items.Add(StrDup(Len(langL(697, 1)), "-"))
                    ListBox1.Items.Add(" ")
                    For ix = 0 To .Items.Count - 1
                        ge = VB6.GetItemData(lbox, ix)
                        If ge > 0 Then
                            ' The PINmask text is printed untrimmed here, unlike the sort key.
                            ListBox1.Items.Add(PINmask(Players(ge).Sanct, ge) & _
                                               " " & _
                                               String.Format("{0,-28}", Players(ge).FullName) & _
                                               "(" & ge.ToString & ")")
                        End If
                    Next ix
                    ListBox1.EndUpdate()
                End If
            End If
        End With
        If ddp = 0 AndAlso gee = 0 Then
            ListBox1.Items.Add(langL(205, 1))
        End If

    End Sub

    ''' <summary>
    ''' Computes an exponent cc for the count Aktive(nx) and prints it when Selim is set without
    ''' DoubleElim, followed by two fixed tables.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        On Error Resume Next
        Dim rrd, cc, ix As Integer
        ' Count_Players runs first so that Aktive(nx) holds a fresh count.
        Call Count_Players()
        rrd = Aktive(nx)
        ListBox1.Items.Clear()
        Application.DoEvents()
        cc = 0
        If rrd = 2 Then
            cc = 1
        End If
        For ix = 2 To 10
            ' CInt is needed because ^ returns a Double. Only exact powers of two from 4 to 1024
            ' are matched here; 2 was handled above.
            If rrd = CInt(2 ^ ix) Then
                cc = ix
            End If
        Next
        ' When no exact power matched, cc becomes the exponent of the smallest power of two above
        ' rrd. For rrd = 5: cp = 4 (not above 5), then cp = 8, so cpp ends at 4 and cc = 3. rrd =
        ' 3 gives 2, and rrd of 0 or 1 gives 2.
        If cc = 0 Then
            Dim cpp As Integer = 2
            Do
                Dim cp As Integer = CInt(2 ^ cpp)
                cpp = cpp + 1
                If cp > rrd Then
                    Exit Do
                End If
            Loop
            cc = cpp - 1
        End If

        With ListBox1
            ' The computed cc line is shown only when Selim is set and DoubleElim is not.
            If FO(nx).Selim AndAlso Not FO(nx).DoubleElim Then
                .Items.Add(langL(193, 1) & cc)
                .Items.Add(" ")
            End If
            .Items.Add(langL(991, 1))
            .Items.Add(" ")
            ' Both tables are fixed text and do not depend on rrd or cc.
            .Items.Add(Space(9) & "  2       /  1")
            .Items.Add(Space(9) & "  3 -   4 /  2")
            .Items.Add(Space(9) & "  5 -   8 /  3")
            .Items.Add(Space(9) & "  9 -  16 /  4")
            .Items.Add(Space(9) & " 17 -  32 /  5")
            .Items.Add(Space(9) & " 33 -  64 /  6")
            .Items.Add(Space(9) & " 65 - 128 /  7")
            .Items.Add(Space(9) & "129 - 256 /  8")
            .Items.Add(Space(9) & "257 - 512 /  9")
            .Items.Add(Space(9) & "513 -1024 / 10")
            .Items.Add(" ")
            .Items.Add(langL(1931, 1))
            .Items.Add(" ")
            .Items.Add(Space(9) & "  3 -   4 /  4")
            .Items.Add(Space(9) & "  5 -   8 /  6")
            .Items.Add(Space(9) & "  9 -  16 /  7")
            .Items.Add(Space(9) & " 17 -  32 /  9")
            .Items.Add(Space(9) & " 33 -  64 / 10")
            .Items.Add(Space(9) & " 65 - 128 / 11")
            .Items.Add(Space(9) & "129 - 256 / 12")
            .Items.Add(Space(9) & "257 - 512 / 14")
            .Items.Add(Space(9) & "513 -1024 / 15")
        End With
    End Sub

    ''' <summary>
    ''' Clears the fQuery reference once this form has closed.
    ''' </summary>
    Private Sub frmQuery_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fQuery = Nothing
    End Sub

    ''' <summary>
    ''' Translates captions when LV is above 1, then shows or hides buttons from the UserConfig
    ''' options and the FO(nx) flags.
    ''' </summary>
    Private Sub frmQuery_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Show()
        If LV > 1 Then
            Me.Text = menusL(61)
            Button3.Text = langL(344, 1)
            Button7.Text = langL(1531, 1)
            Button1.Text = langL(206, 1)
            Button4.Text = langL(342, 1)
            Button2.Text = langL(1525, 1)
            Button8.Text = langL(665, 1)
            Button9.Text = langL(652, 1)
            Button5.Text = langL(212, 1)
            Button6.Text = langL(1101, 1).TrimStart
        End If
        ' Button4 follows AwardedByes normally and TeamAwardedByes in team mode. When nx is 0 it
        ' follows AwardedByes.
        If nx > 0 Then
            If Not FO(nx).Team Then
                If Not UserConfig.AwardedByes Then
                    Button4.Visible = False
                End If
            Else
                If Not UserConfig.TeamAwardedByes Then
                    Button4.Visible = False
                End If
            End If
        Else
            If Not UserConfig.AwardedByes Then
                Button4.Visible = False
            End If
        End If
        ' UseProFlag off hides Button6 regardless of nx.
        If Not UserConfig.UseProFlag Then
            Button6.Visible = False
        End If
        If FO(nx).JSS Then Button5.Text = langL(498, 1)
        ' Button5 is visible only when nx is above 0, asp(nx) is positive, team mode is off and
        ' PlayerCountryCode is set.
        If nx > 0 Then
            If asp(nx) > 0 AndAlso Not FO(nx).Team Then
                If FO(nx).PlayerCountryCode Then
                    Button5.Visible = True
                Else
                    Button5.Visible = False
                End If
            Else
                Button5.Visible = False
            End If
        Else
            Button5.Visible = False
        End If
        ListBox1.Items.Clear()

    End Sub

    ''' <summary>
    ''' Runs on every activation, so the enabled states follow any change to nx or FO(nx) made while
    ''' the form was open.
    ''' </summary>
    Private Sub frmQuery_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Goodbye Then
            Exit Sub
        End If
        ' With nx equal to 0, Button1 to Button4 are disabled. Button5 and Button6 keep their
        ' previous Enabled state.
        If nx = 0 Then
            Button1.Enabled = False
            Button2.Enabled = False
            Button3.Enabled = False
            Button4.Enabled = False
        Else
            Button1.Enabled = True
            Button2.Enabled = True
            Button3.Enabled = True
            If asp(nx) > 0 AndAlso Not FO(nx).Team AndAlso FO(nx).PlayerCountryCode Then
                Button5.Enabled = True
            Else
                Button5.Enabled = False
            End If
            If asp(nx) > 0 AndAlso FO(nx).ProFlag AndAlso Not FO(nx).Team Then
                Button6.Enabled = True
            Else
                Button6.Enabled = False
            End If
            ' Button4 is disabled only when Selim is set and team mode is off; in every other case
            ' it is enabled.
            If FO(nx).Team OrElse FO(nx).Selim Then
                If FO(nx).Team Then
                    Button4.Enabled = True
                Else
                    Button4.Enabled = False
                End If
            Else
                Button4.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes the name "QueryDoc" to PrintJob.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        PrintJob("QueryDoc")
    End Sub

    Private Sub frmQuery_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Focus()
    End Sub

    Private Sub frmQuery_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'esc
        If e.KeyCode = Keys.Escape Then
            ' Marks the key as handled before closing.
            e.Handled = True
            Me.Close()
        End If

    End Sub
End Class
