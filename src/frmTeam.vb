' Looks up a player's name by a ten-digit number and fills the team lists of a tournament form
' from the shared FO, Team, Players and LP arrays, using the entry at index nx. fyld_list1 fills
' ListBox1 with enrolled teams, and fyld_list3 fills ListBox3 with teams whose enrolled flag is
' zero. Each has a seat view (RadioButton1) and a team-detail view (RadioButton2). fyld_list2
' fills ListBox2 with active players who hold no valid seat. In player view, fyld_list1 first
' rebuilds every team's seats from the players' Team and TeamSeed values, so ListBox1, ListBox2
' and the saved teams agree only when fyld_list1 runs before fyld_list2. find_spiller and
' find_team search the lists incrementally and keep their resume positions in form fields between
' calls.
Imports System.Data.OleDb
Imports System.IO
Imports TALNOZO.Module1
Imports TALNOZO.ModDeclarations
Imports TALNOZO.ModFunctions
Imports TALNOZO.ModMySQL
Imports TALNOZO.ModSecurity
Imports TALNOZO.ModTourDB
Imports TALNOZO.ModSkak
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class frmTeam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number parsed from TextBox1 for the scan of the loaded LP list.
    ''' </summary>
    Private searchpin As Long
    ''' <summary>
    ''' Cleared when a database lookup gives a name under three characters and no list is loaded.
    ''' </summary>
    Private FraList As Boolean
    ''' <summary>
    ''' ListBox1 index where the next player search starts; it becomes the line after a match, wraps
    ''' to 0 past the end and is reset to 0 on a miss.
    ''' </summary>
    Private sofarP As Integer
    ''' <summary>
    ''' Same resume index for team searches in ListBox1.
    ''' </summary>
    Private sofarT As Integer
    ''' <summary>
    ''' Resume index for player searches in ListBox3.
    ''' </summary>
    Private sofarPP As Integer
    ''' <summary>
    ''' Resume index for team searches in ListBox3.
    ''' </summary>
    Private sofarPT As Integer
    ''' <summary>
    ''' ListBox1 scroll position saved before a player-view refill and restored afterwards.
    ''' </summary>
    Private Husk2 As Integer
    ''' <summary>
    ''' When set, the team-detail view adds a line with both team ratings.
    ''' </summary>
    Private UseRatings As Boolean

    ''' <summary>
    ''' Team header lines start with the team number and detail lines start with a space; both
    ''' searches tell the two kinds apart by that first character.
    ''' </summary>
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    ''' <summary>
    ''' Players with no valid team seat.
    ''' </summary>
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    ''' <summary>
    ''' Teams whose enrolled flag is zero, shown only when FO(nx).program is 0.
    ''' </summary>
    Friend WithEvents ListBox3 As System.Windows.Forms.ListBox
    ''' <summary>
    ''' Ten-digit player number entered for the name lookup.
    ''' </summary>
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Player search text; TextBox15 holds the team search text.
    ''' </summary>
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button

    ''' <summary>
    ''' Fills the name boxes from a number by trying the Jet database and the loaded LP list in
    ''' turn. Labels nxrec (database), LV2 (list) and LV1 (show result) are jumped between, and
    ''' dbTried stops the two sources from calling each other endlessly.
    ''' </summary>
    Private Sub PINmdbLookup()
        Dim sql As String
        Dim dbTried As Boolean = False
        On Error GoTo feil
        TextBox1.Text = TextBox1.Text.Trim()
        ' Only a complete ten-character entry triggers a lookup; shorter or longer input is
        ' ignored without a message.
        If Len(TextBox1.Text) <> 10 Then Exit Sub
        Application.DoEvents()
        ' With no database path, a loaded list is searched directly; with neither, control reaches
        ' nxrec, where File.Exists fails and the method exits.
        If Len(koord.pin_dbname) < 2 Then
            If lasp > 0 Then GoTo LV2
        End If
' This is also re-entered from LV2 when the number is not in the loaded list, a database path
' is set and the database has not been tried yet.
nxrec:
        ' Set before querying so that a later miss in the list does not jump back here a second
        ' time.
        dbTried = True
        If Len(TextBox1.Text) = 10 Then
            If File.Exists(koord.pin_dbname) Then
                ' Entries that are not all digits skip the database and go to the list search.
                If Not TextBox1.Text Like "##########" Then GoTo LV2
                ' The first digit picks the table and the other nine are the key: "1234567890"
                ' queries table PIN1 with PIN = 234567890.
                sql = "select Firstname, MiddleName, LastName from PIN" & Mid(TextBox1.Text, 1, 1) _
                      & " where PIN = " & Mid(TextBox1.Text, 2)
            Else
                If lasp > 0 Then
                    GoTo LV2
                End If
                Exit Sub
            End If
        Else
            Exit Sub
        End If
        Dim dbConn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & koord.pin_dbname)
        Dim dbCmnd As New OleDbCommand(sql, dbConn)
        dbConn.Open()
        ' CloseConnection means closing the reader below also closes dbConn.
        Dim HentRek As OleDbDataReader = dbCmnd.ExecuteReader(CommandBehavior.CloseConnection)
        Dim fn As String = ""
        Dim mn As String = ""
        Dim ln As String = ""

        With HentRek
            ' With several rows, the last non-null value of each column wins; with no rows all
            ' three names stay empty.
            While .Read
                If Not .IsDBNull(0) Then
                    fn = .GetString(0)
                End If
                If Not .IsDBNull(1) Then
                    mn = .GetString(1)
                End If
                If Not .IsDBNull(2) Then
                    ln = .GetString(2)
                End If
            End While
            .Close()
        End With

        ' A cleaned name under three characters counts as not found.
        Dim tst As String = tjek34(fn & mn & ln).Trim
        If Len(tst) < 3 Then
            TextBox2.Text = ""
            TextBox3.Text = ""
            If lasp > 0 Then
                GoTo LV2
            End If
            FraList = False
            TextBox1.Focus()
            Exit Sub
        End If
' Shared ending for both sources: shows the name only if tjek34 leaves something.
LV1:
        On Error Resume Next
        tst = tjek34(tst.Trim)
        If Len(tst) > 0 Then
            ' Trim removes the joining space when the middle name is empty: "Anna", "", "Berg"
            ' gives "Anna" and "Berg".
            TextBox2.Text = (fn & " " & mn).Trim
            TextBox3.Text = ln.Trim

        Else
            TextBox2.Text = ""
            TextBox3.Text = ""
            TextBox1.Focus()
        End If
        Exit Sub

' List lookup; it is also the resume point of the error handler, so a database failure falls back
' to the list.
LV2:
        On Error Resume Next
        ' Without a loaded list, focus passes through Button1 and ends on TextBox2, and the name
        ' boxes stay as they are.
        If lasp = 0 Then
            Button1.Focus()
            TextBox2.Focus()
            Exit Sub
        End If
        searchpin = Val(TextBox1.Text)
        Dim foundIdx As Integer = 0
        ' Linear scan from index 1; the first matching entry is used.
        For j = 1 To UBound(LP)
            If LP(j).pin = searchpin Then
                foundIdx = j
                Exit For
            End If
        Next
        If foundIdx > 0 Then
            fn = LP(foundIdx).FirstName.Trim
            ln = LP(foundIdx).LastName.Trim
            tst = fn & ln
        Else
            ' A miss in the list tries the database once if a path is set and it has not been
            ' queried yet.
            If Len(koord.pin_dbname) > 2 AndAlso Not dbTried Then
                GoTo nxrec
            End If
            ' Neither source knows the number.
            MsgBox(langL(240, 1), 64, "")
            Exit Sub
        End If
        GoTo LV1
' Reports the error only for numeric input, closes any open connection and resumes in the list
' lookup, where On Error Resume Next then applies.
feil:
        If IsNumeric(TextBox1.Text) = True Then
            MsgBox(CStr(Err().Number) & " " & Err().Description, 48)
            Err().Clear()
        End If
        If dbConn IsNot Nothing Then dbConn.Close()
        Resume LV2
    End Sub


    ''' <summary>
    ''' Incremental player search: each call selects the next line in ListBox1, and in ListBox3 when
    ''' that list is in use, whose name contains TextBox14's text.
    ''' </summary>
    Private Sub find_spiller()
        Dim stTmp As String
        Dim ret As Integer = 0
        Dim i As Integer
        ' Player lines begin with a seat label such as " A ", so matching starts at character 4;
        ' typing "A" does not match the label in " A Berg".
        Const txtcomp As Integer = 4
        On Error Resume Next
        TextBox14.Text = TextBox14.Text.TrimStart  ' Fjern mellemrum

        If Len(TextBox14.Text) = 0 Then Exit Sub

        ' Typing in the player box switches the form to player view.
        If RadioButton2.Checked Then ' Slå til på spillersøgning
            RadioButton1.Checked = True
            TextBox14.Focus()
        End If
        stTmp = TextBox14.Text

        With ListBox1
            If RadioButton1.Checked = True Then
                If .Items.Count > 0 Then
                    TextBox15.Text = ""
                    For i = sofarP To .Items.Count - 1
                        ' Lines without a leading space are team headers and are skipped.
                        If Mid(.GetItemText(.Items(i)), 1, 1) <> " " Then Continue For
                        ' Case-insensitive substring test.
                        If InStr(txtcomp, .GetItemText(.Items(i)), stTmp, CompareMethod.Text) > 0 Then
                            .SetSelected(i, True)
                            sofarP = i + 1
                            If sofarP > .Items.Count - 1 Then sofarP = 0
                            .TopIndex = i
                            ret = 1
                            Exit For
                        Else
                            ret = 0
                            sofarP = 0
                        End If
                    Next i
                    ' No match: selection cleared and the list scrolled to the top.
                    If ret = 0 Then
                        .SelectedIndex = -1
                        .TopIndex = 0
                    End If
                End If
            End If
        End With

        ' ListBox3 is searched with the same rules and its own index; ret is reused for it.
        If FO(nx).program = 0 AndAlso Pteams(nx) > 0 Then
            With ListBox3
                If RadioButton1.Checked = True Then
                    If .Items.Count > 0 Then
                        TextBox15.Text = ""
                        For i = sofarPP To .Items.Count - 1
                            If Mid(.GetItemText(.Items(i)), 1, 1) <> " " Then Continue For
                            If InStr(txtcomp, .GetItemText(.Items(i)), stTmp, CompareMethod.Text) > 0 Then
                                .SetSelected(i, True)
                                sofarPP = i + 1
                                If sofarPP > .Items.Count - 1 Then sofarPP = 0
                                .TopIndex = i
                                ret = 1
                                Exit For
                            Else
                                ret = 0
                                sofarPP = 0
                            End If
                        Next i
                        If ret = 0 Then
                            .SelectedIndex = -1
                            .TopIndex = 0
                        End If
                    End If
                End If
            End With
        End If
    End Sub


    ''' <summary>
    ''' Incremental team search over header lines, using TextBox15 and the same resume and wrap
    ''' rules as the player search.
    ''' </summary>
    Private Sub find_team()
        Dim stTmp As String
        Dim ret As Integer = 0
        Dim i As Integer
        ' Matching starts at character 1, so the team number prefix is searched too: "12" matches
        ' "12 Lions" and also "112 Rooks".
        Const txtcomp As Integer = 1
        On Error Resume Next
        TextBox15.Text = TextBox15.Text.TrimStart
        If Len(TextBox15.Text) = 0 Then Exit Sub
        stTmp = TextBox15.Text
        ' Clears the player search and switches the form to team view.
        TextBox14.Text = ""
        If RadioButton1.Checked Then
            RadioButton2.Checked = True
            TextBox15.Focus()
        End If

        With ListBox1
            If .Items.Count > 0 Then
                For i = sofarT To .Items.Count - 1
                    ' Detail lines are skipped; in team view, unnamed teams show as " ** Team n
                    ' **" with a leading space, so they are skipped as well.
                    If Mid(.GetItemText(.Items(i)), 1, 1) = " " Then Continue For
                    If InStr(txtcomp, .GetItemText(.Items(i)), stTmp, CompareMethod.Text) > 0 Then
                        .SetSelected(i, True)
                        sofarT = i + 1
                        If sofarT > .Items.Count - 1 Then sofarT = 0
                        .TopIndex = i
                        ret = 1
                        Exit For
                    Else
                        ret = 0
                        sofarT = 0
                    End If

                Next i
                If ret = 0 Then
                    .SelectedIndex = -1
                    .TopIndex = 0
                End If
            End If
        End With

        ' ListBox3 is searched only when it is in use, with its own resume index.
        If FO(nx).program = 0 AndAlso Pteams(nx) > 0 Then
            With ListBox3
                If .Items.Count > 0 Then
                    For i = sofarPT To .Items.Count - 1
                        If Mid(.GetItemText(.Items(i)), 1, 1) = " " Then Continue For
                        If InStr(txtcomp, .GetItemText(.Items(i)), stTmp, CompareMethod.Text) > 0 Then
                            .SetSelected(i, True)
                            sofarPT = i + 1
                            If sofarPT > .Items.Count - 1 Then sofarPT = 0
                            .TopIndex = i
                            ret = 1
                            Exit For
                        Else
                            ret = 0
                            sofarPT = 0
                        End If

                    Next i
                    If ret = 0 Then
                        .SelectedIndex = -1
                        .TopIndex = 0
                    End If
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Clears the entry fields before a list refill; with TeamLUN set, the number and names are
    ''' kept.
    ''' </summary>
    Private Sub blank_tekst()
        On Error Resume Next
        If Not TeamLUN Then
            TextBox1.Text = ""
            TextBox2.Text = ""
            TextBox3.Text = ""
        End If
        TextBox6.Text = ""
        ' TextBox13 is reset unless tWorld is set, and TextBox17 only when ProFlag is set.
        If Not FO(nx).tWorld Then
            TextBox13.Text = "0"
        End If

        If FO(nx).ProFlag Then
            TextBox17.Text = "0"
        End If

    End Sub

    ''' <summary>
    ''' Resets the number, names, TextBox12 and both search boxes.
    ''' </summary>
    Private Sub blank1()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox12.Text = "0"
        TextBox14.Text = ""
        TextBox15.Text = ""
    End Sub


    ''' <summary>
    ''' Fills ListBox1 with enrolled teams, in seat view or detail view depending on the radio
    ''' buttons.
    ''' </summary>
    Public Sub fyld_list1()
        Dim mn As Integer
        Dim i As Integer
        Dim Drop As Integer
        On Error Resume Next
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        blank_tekst()
        Application.DoEvents()

        ' Teams are listed when Team(i).Drop < Drop: unchecked allows drop values up to 98, and
        ' checked allows only values below 1, which hides dropped teams.
        If CheckBox2.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Drop = 99
        Else
            Drop = 1
        End If

        ' Player view first rebuilds each team's seats from the Players array, so seat data always
        ' reflects the players' own Team and TeamSeed.
        If RadioButton1.Checked Then
            If FO(nx).teams > 0 Then
                For i = 1 To FO(nx).teams
                    Team(i).p1 = 0
                    Team(i).p2 = 0
                    Team(i).p3 = 0
                    Team(i).p4 = 0
                    Team(i).p5 = 0
                    ' Team ProFlag and Carried values are cleared when the tournament does not use
                    ' those options.
                    If Not FO(nx).ProFlag Then Team(i).ProFlag = 0
                    If Not FO(nx).Prolong Then Team(i).Carried = 0
                Next i

                If asp(nx) > 0 Then
                    For j = 1 To asp(nx)
                        ' Players with an out-of-range team or seat, or with Status 99 or more,
                        ' take no seat.
                        If Players(j).Team <= 0 _
                        OrElse Players(j).Team > FO(nx).teams _
                        OrElse Players(j).TeamSeed > (FO(nx).team_size) _
                        OrElse Players(j).TeamSeed <= 0 _
                        OrElse Players(j).Status >= 99 Then Continue For
                        ' The lowest-numbered player claims a seat. If players 3 and 7 both ask
                        ' for team 2 seat 1, then p1 = 3 and player 7's TeamSeed becomes 0, which
                        ' puts player 7 in the unassigned list.
                        Select Case Players(j).TeamSeed
                            Case 1
                                If Team(Players(j).Team).p1 = 0 Then
                                    Team(Players(j).Team).p1 = j
                                Else
                                    Players(j).TeamSeed = 0
                                End If
                            Case 2
                                If Team(Players(j).Team).p2 = 0 Then
                                    Team(Players(j).Team).p2 = j
                                Else
                                    Players(j).TeamSeed = 0
                                End If
                            Case 3
                                If Team(Players(j).Team).p3 = 0 Then
                                    Team(Players(j).Team).p3 = j
                                Else
                                    Players(j).TeamSeed = 0
                                End If
                            Case 4
                                If Team(Players(j).Team).p4 = 0 Then
                                    Team(Players(j).Team).p4 = j
                                Else
                                    Players(j).TeamSeed = 0
                                End If
                            Case 5
                                If Team(Players(j).Team).p5 = 0 Then
                                    Team(Players(j).Team).p5 = j
                                Else
                                    Players(j).TeamSeed = 0
                                End If
                            Case Else
                                Players(j).TeamSeed = 0
                        End Select

                    Next j
                End If
                ' SaveTeams is called with the rebuilt seats before the list is drawn.
                If FO(nx).teams > 0 Then
                    Call SaveTeams()
                End If

                With ListBox1
                    ' Scroll position is read before Clear, because Clear resets it.
                    If .Items.Count > 0 Then Husk2 = .TopIndex
                    .Items.Clear()
                    .Sorted = False
                    .BeginUpdate()
                    mn = 0
                    For i = 1 To FO(nx).teams
                        If Team(i).Drop < Drop AndAlso Team(i).enrolled = 1 Then
                            .Items.Add(i.ToString & " " & Team(i).TeamName)
                            ' mn always equals the index of the line just added, so each
                            ' SetItemData hits the right line. Headers carry the team number and
                            ' filled seats the player index, while empty seats, status lines and
                            ' dividers get no item data.
                            VB6.SetItemData(ListBox1, mn, i)
                            mn = mn + 1
                            ' Seat indexes beyond the player count show as empty seats.
                            If Team(i).p1 > 0 AndAlso Team(i).p1 <= asp(nx) Then
                                .Items.Add(" A " & Players(Team(i).p1).FullName)
                                VB6.SetItemData(ListBox1, mn, Team(i).p1)
                            Else
                                .Items.Add(" A ")
                            End If
                            mn = mn + 1
                            If Team(i).p2 > 0 AndAlso Team(i).p2 <= asp(nx) Then
                                ' A player filling two seats keeps only the first; the later seat
                                ' shows empty and the player's Team and TeamSeed are cleared.
                                If Team(i).p2 = Team(i).p1 Then
                                    .Items.Add(" B ")
                                    Players(Team(i).p2).Team = 0
                                    Players(Team(i).p2).TeamSeed = 0
                                Else
                                    .Items.Add(" B " & Players(Team(i).p2).FullName)
                                    VB6.SetItemData(ListBox1, mn, Team(i).p2)
                                End If
                            Else
                                .Items.Add(" B ")
                            End If
                            mn = mn + 1

                            ' Seat C appears only for teams larger than two; only seats A to C are
                            ' listed.
                            If FO(nx).team_size > 2 Then
                                If Team(i).p3 > 0 AndAlso Team(i).p3 <= asp(nx) Then
                                    If Team(i).p3 = Team(i).p1 OrElse Team(i).p3 = Team(i).p2 Then
                                        .Items.Add(" C ")
                                        Players(Team(i).p3).Team = 0
                                        Players(Team(i).p3).TeamSeed = 0
                                    Else
                                        .Items.Add(" C " & Players(Team(i).p3).FullName)
                                        VB6.SetItemData(ListBox1, mn, Team(i).p3)
                                    End If
                                Else
                                    .Items.Add(" C ")
                                End If
                                mn = mn + 1
                            End If
                            ' A dropped team gets a status line with its drop value when Status is
                            ' below 77, or a different text when Status is exactly 77. An
                            ' undropped team with Status 99 gets a third text.
                            If Team(i).Drop > 0 Then
                                If Team(i).Status < 77 Then
                                    .Items.Add(" - " & langL(502, 1) & " / " & Team(i).Drop)
                                    mn = mn + 1
                                ElseIf Team(i).Status = 77 Then
                                    .Items.Add(" - " & langL(1217, 1))
                                    mn = mn + 1
                                End If
                            Else
                                If Team(i).Status = 99 Then
                                    .Items.Add(" - " & langL(1339, 1))
                                    mn = mn + 1
                                End If
                            End If
                            .Items.Add(StrDup(30, "-"))
                            mn = mn + 1
                        End If
                    Next i
                    .EndUpdate()
                    ' Restores the scroll position saved before the refill.
                    .TopIndex = Husk2
                End With

            Else
                ListBox1.Items.Clear()
            End If

        Else
            ' Detail view lists name, country, byes and optional flag and rating lines for each
            ' team, without rebuilding seats.
            With ListBox1
                .Items.Clear()
                .Sorted = False
                .BeginUpdate()
                mn = 0

                If FO(nx).teams > 0 Then
                    For i = 1 To FO(nx).teams
                        If Team(i).Drop < Drop AndAlso Team(i).enrolled = 1 Then
                            If Len(Team(i).TeamName) > 1 Then
                                .Items.Add(i.ToString & " " & Team(i).TeamName)
                            Else
                                ' The placeholder starts with a space, so find_team treats it as a
                                ' detail line.
                                .Items.Add(" ** Team " & i & " **")
                            End If

                            VB6.SetItemData(ListBox1, mn, i)
                            mn = mn + 1
                            If Len(Team(i).Country) > 1 Then
                                .Items.Add(" " & Team(i).Country)
                            Else
                                .Items.Add(" ** " & langL(614, 1) & " **")
                            End If
                            mn = mn + 1
                            .Items.Add(" " & langL(342, 1) & ": " & Team(i).Byes)
                            mn = mn + 1
                            ' Shows one of two texts depending on whether the team's ProFlag is
                            ' above zero.
                            If FO(nx).ProFlag Then
                                If Team(i).ProFlag > 0 Then
                                    .Items.Add(" " & langL(1663, 1) & ": " & langL(178, 1))
                                Else
                                    .Items.Add(" " & langL(1663, 1) & ": " & langL(179, 1))
                                End If
                                mn = mn + 1
                            End If
                            If UseRatings Then
                                ' Each rating is right-aligned to width 5, so 1850 becomes "
                                ' 1850".
                                .Items.Add(" " & langL(90, 1) _
                                & String.Format("{0,5}", Team(i).Rating1.ToString) _
                                & String.Format("{0,5}", Team(i).Rating2.ToString))
                                mn = mn + 1
                            End If
                            .Items.Add(StrDup(30, "-"))
                            mn = mn + 1
                        End If
                    Next i

                End If
                .EndUpdate()
            End With
            TextBox12.Text = "0"
        End If
        Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub
    End Sub


    ''' <summary>
    ''' Lists active players (Status 0) that hold no valid seat, only when FO(nx).program is 0; item
    ''' data is the player index.
    ''' </summary>
    Private Sub fyld_list2()                             ' Her fyldes den nedre liste
        Dim mn As Integer
        Dim i As Integer
        On Error Resume Next
        If asp(nx) > 0 Then
            ListBox2.Items.Clear()
            ListBox2.Sorted = False                       ' Slå sortering fra
            ListBox2.BeginUpdate()
            mn = 0

            For i = 1 To asp(nx)
                Dim j As Integer = i
                If Players(j).Status = 0 Then
                    ' Unassigned means a team outside 1..teams or a seat outside 1..team_size.
                    If (Players(j).Team = 0 OrElse Players(j).Team > FO(nx).teams) OrElse (Players(j).TeamSeed = 0 OrElse Players(j).TeamSeed > FO(nx).team_size) Then
                        If FO(nx).program = 0 Then
                            ' The index is padded to width 4, so player 7 shows as "   7 Berg".
                            ListBox2.Items.Add(String.Format("{0,4}", i.ToString) & " " & Players(j).FullName)

                            VB6.SetItemData(ListBox2, mn, i)
                            mn = mn + 1
                        End If
                    End If
                End If
            Next i

            ' Sorting runs after filling. Because of the padding, text order matches number order
            ' up to four digits: "   7" sorts before "  12".
            ListBox2.Sorted = True
            ListBox2.EndUpdate()
        End If
    End Sub


    ''' <summary>
    ''' Fills ListBox3 with teams whose enrolled, Drop and Status are all zero, in seat view or
    ''' detail view; it does nothing unless FO(nx).program is 0.
    ''' </summary>
    Public Sub fyld_list3()
        Dim i As Integer
        On Error Resume Next
        If FO(nx).program > 0 Then Exit Sub
        ' With no such teams counted in Pteams, the list is only cleared.
        If Pteams(nx) = 0 Then
            ListBox3.Items.Clear()
            Exit Sub
        End If
        Cursor = System.Windows.Forms.Cursors.WaitCursor
        blank_tekst()
        Application.DoEvents()

        If RadioButton1.Checked Then
            ListBox3.Items.Clear()
            ListBox3.Sorted = False
            ListBox3.BeginUpdate()
            Dim mn As Integer = 0
            For i = 1 To FO(nx).teams
                Dim j As Integer = i
                ' Enrolled, dropped or flagged teams belong to ListBox1 or are hidden.
                If Team(j).enrolled <> 0 OrElse Team(j).Drop <> 0 OrElse Team(j).Status <> 0 Then Continue For

                If Len(Team(j).TeamName) > 1 Then
                    ListBox3.Items.Add(Team(j).TeamName)
                Else
                    ' The generated name is written back into the Team array, so the team keeps it
                    ' in later listings. It has no leading space, so team searches match it.
                    Team(j).TeamName = "** " & langL(780, 1) & " " & i & " **"
                    ListBox3.Items.Add(Team(j).TeamName)

                End If

                VB6.SetItemData(ListBox3, mn, i)
                mn = mn + 1
                ' Seat lines get no item data; mn advances by two after seats A and B.
                If Team(i).p1 > 0 Then
                    ListBox3.Items.Add(" A " & Players(Team(j).p1).FullName)
                Else
                    ListBox3.Items.Add(" A ")
                End If
                If Team(i).p2 > 0 Then
                    ListBox3.Items.Add(" B " & Players(Team(j).p2).FullName)
                Else
                    ListBox3.Items.Add(" B ")
                End If
                mn = mn + 2
                ' Seat C appears only when the team size is exactly 3.
                If FO(nx).team_size = 3 Then
                    If Team(i).p3 > 0 Then
                        ListBox3.Items.Add(" C " & Players(Team(j).p3).FullName)
                    Else
                        ListBox3.Items.Add(" C ")
                    End If
                    mn = mn + 1
                End If
                ListBox3.Items.Add(StrDup(30, "-"))
                mn = mn + 1
            Next i
            ListBox3.EndUpdate()
            ' Scrolls so that roughly the last twenty lines are in view.
            ListBox3.TopIndex = ListBox3.Items.Count - 20

        Else
            ' Detail view: name, country, byes and optional flag line, as in ListBox1's detail
            ' view but without ratings.
            With ListBox3
                .Items.Clear()
                .Sorted = False
                .BeginUpdate()
                Dim mn As Integer = 0
                For i = 1 To FO(nx).teams
                    If Team(i).enrolled <> 0 _
                    OrElse Team(i).Drop <> 0 _
                    OrElse Team(i).Status <> 0 Then Continue For

                    If Len(Team(i).TeamName) > 1 Then
                        .Items.Add(Team(i).TeamName)
                    Else
                        Team(i).TeamName = "** " & langL(780, 1) & " " & i & " **"
                        .Items.Add(Team(i).TeamName)

                    End If

                    VB6.SetItemData(ListBox3, mn, i)
                    mn = mn + 1

                    If Len(Team(i).Country) > 1 Then
                        .Items.Add(" " & Team(i).Country)
                    Else
                        .Items.Add(" ** " & langL(614, 1) & " **")
                    End If
                    mn = mn + 1
                    .Items.Add(" " & langL(342, 1) & ": " & Team(i).Byes)
                    mn = mn + 1
                    If FO(nx).ProFlag Then
                        If Team(i).ProFlag > 0 Then
                            .Items.Add(" " & langL(1663, 1) & ": " & langL(178, 1))
                        Else
                            .Items.Add(" " & langL(1663, 1) & ": " & langL(179, 1))
                        End If

                        mn = mn + 1
                    End If

                    .Items.Add(StrDup(30, "-"))
                    mn = mn + 1
                Next i
                .EndUpdate()
            End With
        End If
        Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub
    End Sub


    ''' <summary>
    ''' Clears the shared fTeam reference so it no longer points at this closed form.
    ''' </summary>
    Private Sub frmTeam_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        fTeam = Nothing
    End Sub
End Class
