Option Strict Off
Option Explicit On

Imports AxMSFlexGridLib.AxMSFlexGrid
Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the user file, checks it against its stored code, and fills Games(1..event count) and
    ''' the UserConfig feature flags. Every rejection sets abort, either directly or through hell,
    ''' while a full pass leaves abort unchanged. The running sum in access is the checksum: it
    ''' starts from the gcode pairs and grows with every digit read from the event rows.
    ''' </summary>
    Private Sub ReadParameters(ByVal fnavn As String)
        Dim votum As Int32
        Dim code As Int64
        Dim magicdate As Int64
        Dim pausing As Boolean = False
        Dim fnr As Integer
        Dim bpin As String
        Dim s As String
        Dim basearr() As String
        Dim access As Int64
        Dim niveau As Integer
        Dim n As Integer
        Dim event_day As Integer
        Dim key As String
        Dim gcode As String
        Dim fpin As Int64
        Dim nn As Int64
        Dim suffix As Int64
        Dim i As Integer
        Dim vcrlf As String = vbCrLf
        Dim vcrcrlf As String = vbCrLf & vbCrLf
        ' Event rows are stored from index 1, so a file with more event lines than MaxGames raises
        ' an index error and ends at hell.
        ReDim basearr(MaxGames)

        ' Every feature flag starts off and the limits start at their defaults, so only pairs in
        ' gcode that pass the checks can switch features on.
        UserConfig.Version = 0 ''--- keep this to know
        UserConfig.AwardedByes = False
        UserConfig.TeamAwardedByes = False
        UserConfig.UseCountryCode = False
        UserConfig.PreRegistration = False
        UserConfig.Cut = False
        UserConfig.DCIutilities = False
        UserConfig.MaxPlayers = MaxPlayers
        UserConfig.MaxRounds = MaxRounds - 5
        UserConfig.Multiformat = False
        UserConfig.EmailAlerts = False
        UserConfig.PhoneAlerts = False
        UserConfig.Playoff = False
        UserConfig.SideEvents = False
        UserConfig.SpecialEditor = False
        UserConfig.SideBoard = False
        UserConfig.SwissSkin = False
        UserConfig.UseProFlag = False
        UserConfig.UseAgeModifiedSwiss = False
        UserConfig.ClientServer = False
        UserConfig.Composite = False
        UserConfig.Tester = False
        UserConfig.ProxyServer = False
        UserConfig.LocalPlayersMul = False
        UserConfig.UseRatings = False
        ' ### Let's start protecting
        key = ""
        bpin = ""
        gcode = ""
        ' Any runtime error, such as a missing file, a non-numeric Input field or an array
        ' overflow, jumps to hell and rejects the file.
        On Error GoTo hell
        fnr = FreeFile()
        FileOpen(fnr, fnavn, OpenMode.Input)
        ' #user name, pin, code, changecode
        Input(fnr, key)
        Input(fnr, code)
        Input(fnr, key)
        Input(fnr, bpin)
        Input(fnr, key)
        Input(fnr, gcode)
        Input(fnr, key)
        i = 1
        While Not EOF(fnr)
            basearr(i) = LineInput(fnr)
            i = i + 1
        End While
        FileClose(fnr)
        ' The loop leaves i one past the last filled slot, so after this step i is the count of
        ' event rows.
        i = i - 1 : ' number of events
        access = 0
        ' An empty gcode, NONE in any letter case, or a pair sum below 200 all give the same start
        ' value of 1217.
        If Len(gcode) = 0 Then
            access = 1217
        ElseIf String.Compare(gcode, "NONE", True) = 0 Then
            access = 1217
        Else
            ' The manual n = n + 1 makes the loop step by two over two-digit pairs, and an odd
            ' trailing character is never read. For example, "1427" gives 14*3 + 27*3 = 123, which
            ' is below 200, so access becomes 1217. A pair of 43 sets pausing.
            For n = 1 To Len(gcode) - 1
                niveau = Val(Mid(gcode, n, 2))
                If niveau = 43 Then pausing = True
                access = access + (niveau * 3)
                n = n + 1
            Next n
            If access < 200 Then
                access = 1217 : ' fail
            End If
        End If
        ' nn keeps the value that comes from gcode alone, before the event checksums are added,
        ' and the pausing branch below compares it with 1217.
        nn = access
        ' An empty pin or "All" skips the pin check. Any other value is taken as a number and must
        ' pass ValidPin.
        If Len(bpin) > 0 Then
            If String.Compare(bpin, "All", True) <> 0 Then
                fpin = Val(bpin) : ' just make sure
                If Not ValidPin(fpin) Then GoTo hell
            End If
        End If
        ' The grid serves as a row parser: AddItem splits a tab-delimited line into cells, so each
        ' event line needs its fields in columns 0 to 7.
        With AxMSFlexGrid1
            .Clear()
            .Rows = 2
            .Cols = 8
        End With

        ' Each pass removes the previous data row and adds the next one, so row 1 always holds the
        ' current event, and event n is written to Games(n).
        For n = 1 To i
            AxMSFlexGrid1.RemoveItem(1)
            event_day = n
            AxMSFlexGrid1.AddItem(basearr(n))
            AxMSFlexGrid1.Row = 1
            AxMSFlexGrid1.Col = 0
            Games(event_day).format = Val(AxMSFlexGrid1.Text)
            AxMSFlexGrid1.Col = 1
            Games(event_day).InternalGameCode = AxMSFlexGrid1.Text.Trim
            AxMSFlexGrid1.Col = 2
            Games(event_day).Type = Val(AxMSFlexGrid1.Text)
            ' A type of 0 or blank is taken as 1, so the accepted types are 1 to 3.
            If Games(event_day).Type = 0 Then
                Games(event_day).Type = 1
            End If
            If Games(event_day).Type > 3 Then
                MsgBox("GameType = " + Games(event_day).Type.ToString + " is specified for MELVATIA Format " + Games(event_day).format.ToString + vcrlf + _
                        "This GameType value is currently not supported." + vcrcrlf + _
                        "Please change the GameType to some other" + vcrlf + _
                        "value or update the code of the application." + vcrcrlf + _
                        "Must exit.", MsgBoxStyle.Critical)
                abort = True
                Exit Sub
            End If
            AxMSFlexGrid1.Col = 3
            Games(event_day).GameName = AxMSFlexGrid1.Text.Trim


            AxMSFlexGrid1.Col = 4
            Games(event_day).FamilyName = AxMSFlexGrid1.Text.Trim

            AxMSFlexGrid1.Col = 5
            ' Column 5 holds one digit per scoring field, and the position picks the field. Each
            ' digit plus the event number plus the position is added to access, so for event 2 a
            ' digit 3 in position 1 adds 3+2+1 = 6. More than 12 digits sends the file to hell.
            s = AxMSFlexGrid1.Text.Trim
            If Len(s) = 0 Then GoTo hell
            For niveau = 1 To Len(s)
                access = access + Val(Mid(s, niveau, 1)) + event_day + niveau
                Select Case niveau
                    Case 1
                        Games(event_day).ByePoints = Val(Mid(s, niveau, 1))
                    Case 2
                        Games(event_day).MatchWinPoints = Val(Mid(s, niveau, 1))
                    Case 3
                        Games(event_day).MatchDrawPoints = Val(Mid(s, niveau, 1))
                    Case 4
                        Games(event_day).GameWinPoints = Val(Mid(s, niveau, 1))
                    Case 5
                        Games(event_day).TBGameDrawPoints = Val(Mid(s, niveau, 1))
                    Case 6
                        Games(event_day).TBMatchWinPoints = Val(Mid(s, niveau, 1))
                    Case 7
                        Games(event_day).TBMatchDrawPoints = Val(Mid(s, niveau, 1))
                    Case 8
                        Games(event_day).TBGameWinPoints = Val(Mid(s, niveau, 1))
                    Case 9
                        Games(event_day).TBGameDrawPoints = Val(Mid(s, niveau, 1))
                    Case 10
                        ' The tenth digit is a best-of count that becomes the number of games
                        ' needed to win. For example, 3 gives 2, 5 gives 3 and 9 gives 5, and any
                        ' unlisted digit gives 2.
                        votum = Val(Mid(s, niveau, 1))
                        Select Case votum
                            Case 0
                                Games(event_day).WinnerMaxGames = 0
                            Case 1
                                Games(event_day).WinnerMaxGames = 1
                            Case 3
                                Games(event_day).WinnerMaxGames = 2
                            Case 5
                                Games(event_day).WinnerMaxGames = 3
                            Case 7
                                Games(event_day).WinnerMaxGames = 4
                            Case 9
                                Games(event_day).WinnerMaxGames = 5
                            Case Else
                                Games(event_day).WinnerMaxGames = 2
                        End Select
                    Case 11
                        ' The eleventh digit uses the same mapping for playoffs, except that 0 has
                        ' no case of its own here and so becomes 2.
                        votum = Val(Mid(s, niveau, 1))
                        Select Case votum
                            Case 1
                                Games(event_day).PlayoffWinnerMaxGames = 1
                            Case 3
                                Games(event_day).PlayoffWinnerMaxGames = 2
                            Case 5
                                Games(event_day).PlayoffWinnerMaxGames = 3
                            Case 7
                                Games(event_day).PlayoffWinnerMaxGames = 4
                            Case 9
                                Games(event_day).PlayoffWinnerMaxGames = 5
                            Case Else
                                Games(event_day).PlayoffWinnerMaxGames = 2
                        End Select
                    Case 12
                        Games(event_day).TeamSize = Val(Mid(s, niveau, 1))

                        ' Only digit 0, 2 or 3 passes this check. A team size of 1 or 4 to 9 shows
                        ' the message and aborts.
                        If Games(event_day).TeamSize <= 0 OrElse _
                            Games(event_day).TeamSize >= 2 AndAlso Games(event_day).TeamSize <= 3 Then
                        Else
                            MsgBox("Team Size value = " + Games(event_day).TeamSize.ToString + " is specified for MELVATIA Format " + Games(event_day).format.ToString + vcrlf + _
                                    "This value is currently not supported." + vcrcrlf + _
                                    "Please change the team size to some other" + vcrlf + _
                                    "value or update the code of the application." + vcrcrlf + _
                                    "Must exit.", MsgBoxStyle.Critical)
                            abort = True
                            Exit Sub
                        End If

                    Case Else
                        GoTo hell
                End Select
            Next niveau
            AxMSFlexGrid1.Col = 6
            ' Column 6 holds flag digits, where only "1" sets a flag and any other character
            ' clears it. Position 2 holds ResultType instead. The checksum rule is the same as for
            ' column 5, and more than 10 digits sends the file to hell.
            s = AxMSFlexGrid1.Text.Trim
            If Len(s) = 0 Then GoTo hell
            For niveau = 1 To Len(s)
                access = access + Val(Mid(s, niveau, 1)) + event_day + niveau
                Select Case niveau
                    Case 1
                        If Val(Mid(s, niveau, 1)) = 1 Then
                            Games(event_day).PointsConversion = True
                        Else
                            Games(event_day).PointsConversion = False
                        End If
                    Case 2
                        Games(event_day).ResultType = Int(Val(Mid(s, niveau, 1)))
                    Case 3
                        If Val(Mid(s, niveau, 1)) = 1 Then
                            Games(event_day).Team = True
                        Else
                            Games(event_day).Team = False
                        End If
                    Case 4
                        If Val(Mid(s, niveau, 1)) = 1 Then
                            Games(event_day).MatchDraw = True
                        Else
                            Games(event_day).MatchDraw = False
                        End If
                    Case 5
                        If Val(Mid(s, niveau, 1)) = 1 Then
                            Games(event_day).AdjudicatedScoring = True
                        Else
                            Games(event_day).AdjudicatedScoring = False
                        End If
                    Case 6
                        If Val(Mid(s, niveau, 1)) = 1 Then
                            Games(event_day).Swiss = True
                        Else
                            Games(event_day).Swiss = False
                        End If
                    Case 7
                        If Val(Mid(s, niveau, 1)) = 1 Then
                            Games(event_day).Draft = True
                        Else
                            Games(event_day).Draft = False
                        End If
                    Case 8
                        If Val(Mid(s, niveau, 1)) = 1 Then
                            Games(event_day).SingleElim = True
                        Else
                            Games(event_day).SingleElim = False
                        End If
                    Case 9
                        If Val(Mid(s, niveau, 1)) = 1 Then
                            Games(event_day).DoubleElim = True
                        Else
                            Games(event_day).DoubleElim = False
                        End If
                    Case 10
                        If Val(Mid(s, niveau, 1)) = 1 Then
                            Games(event_day).Clan = True
                        Else
                            Games(event_day).Clan = False
                        End If

                    Case Else
                        GoTo hell
                End Select
            Next niveau
            AxMSFlexGrid1.Col = 7
            ' Column 7 holds two-digit tiebreaker codes, and the manual increment steps the
            ' positions 1, 3, 5 and so on. Pairs after the third feed only the checksum, and an
            ' odd trailing character is ignored. For example, "0312" gives Tiebreaker1 = 3 and
            ' Tiebreaker2 = 12. A first code of zero rejects the file.
            s = AxMSFlexGrid1.Text.Trim
            If Len(s) = 0 Then GoTo hell
            For niveau = 1 To Len(s) - 1
                access = access + CInt(Val(Mid(s, niveau, 2))) + event_day + niveau
                Select Case niveau
                    Case 1
                        Games(event_day).Tiebreaker1 = Val(Mid(s, niveau, 2))
                        If Games(event_day).Tiebreaker1 = 0 Then
                            GoTo hell ' safe
                        End If
                    Case 3
                        Games(event_day).Tiebreaker2 = Val(Mid(s, niveau, 2))
                    Case 5
                        Games(event_day).Tiebreaker3 = Val(Mid(s, niveau, 2))
                End Select
                niveau = niveau + 1
            Next niveau
        Next n

        ' The expected code is the cube of access integer-divided by 3. In pausing mode, a gcode
        ' that produced its own access value is first reduced by 129.
        If pausing <> True Then
            magicdate = (access \ 3) ^ 3
        Else
            If nn <> 1217 Then access = access - 129
            magicdate = (access \ 3) ^ 3
        End If
        ' Results shorter than 8 digits are raised. For example, access 300 gives 100^3 = 1000000,
        ' which has 7 digits, so it becomes 13345678.
        If Len(magicdate.ToString) < 8 Then
            magicdate = magicdate + 12345678
        End If
        ' Mid starting at Len-6 takes the last seven digits, for example "3345678" from 13345678.
        ' The first digit of MakeDigit2's result is then appended as one extra digit.
        suffix = MakeDigit2(Val(Mid(magicdate.ToString, Len(magicdate.ToString) - 6)))
        magicdate = Val(magicdate.ToString & Mid(suffix.ToString, 1, 1))

        ' When gcode contains the pair 43, the routine shows the computed expected code and aborts
        ' instead of comparing it with code.
        If pausing = True Then
            MsgBox(magicdate.ToString)
            abort = True
            Exit Sub
        End If

        ' The code read from the file must equal the computed value exactly, or the file is
        ' rejected.
        If code <> magicdate Then GoTo hell
        gcode = gcode.Trim
        ' A gcode of odd length skips this block and falls into hell. An empty gcode or NONE
        ' passes with no features enabled.
        If Len(gcode) Mod 2 = 0 Then
            If String.Compare(gcode, "NONE", True) <> 0 Then
                ' it's a code
                For i = 1 To Len(gcode) - 1
                    ' Each pair minus 11 selects one feature. For example, "1427" gives 3, which
                    ' sets UseRatings, and then 16, which sets AwardedByes. An unknown pair
                    ' rejects the whole file, but flags already set by earlier pairs stay set.
                    Select Case CInt(Val(Mid(gcode, i, 2))) - 11
                        Case 0
                            OPcertification = True
                        Case 3
                            UserConfig.UseRatings = True ' we want cutom ratings
                        Case 16
                            UserConfig.AwardedByes = True
                        Case 18
                            UserConfig.TeamAwardedByes = True
                        Case 20
                            UserConfig.UseProFlag = True
                        Case 21
                            UserConfig.UseAgeModifiedSwiss = True
                        Case 22
                            UserConfig.UseCountryCode = True
                        Case 23
                            UserConfig.SwissSkin = True
                        Case 24
                            UserConfig.PreRegistration = True
                        Case 28
                            UserConfig.SideBoard = True
                        Case 30
                            UserConfig.ProxyServer = True
                        Case 31
                            UserConfig.LocalPlayersMul = True
                        Case 33
                            UserConfig.Tester = True
                        Case 35
                            UserConfig.Composite = True
                        Case 40
                            UserConfig.SideEvents = True
                        Case 42
                            UserConfig.ClientServer = True
                        Case 55
                            UserConfig.Cut = True
                        Case 58
                            UserConfig.SpecialEditor = True
                        Case 61
                            UserConfig.DCIutilities = True
                            ' These assign the same limits that were set at the start, so
                            ' DCIutilities changes only its own flag.
                            UserConfig.MaxPlayers = MaxPlayers
                            UserConfig.MaxRounds = MaxRounds - 5
                        Case 67
                            UserConfig.EmailAlerts = True
                        Case 74
                            UserConfig.PhoneAlerts = True
                        Case 76
                            UserConfig.Multiformat = True : ' mult format
                        Case 82
                            UserConfig.Playoff = True

                        Case Else
                            GoTo hell
                    End Select
                    i = i + 1
                Next i
            End If
            ' This is the only success exit, and it leaves abort as the caller set it.
            Exit Sub
        End If
hell:
        ' fnr is still 0 only when the error came before FreeFile, because no file number had been
        ' taken yet.
        If fnr > 0 Then FileClose(fnr)
        System.Media.SystemSounds.Beep.Play()
        MsgBox("Invalid MELVATIA Reporter User file." & vbCrLf & vbCrLf & _
        "Please download your current file from" & vbCrLf & _
        "the MELVATIACoordinator Download Center at www.download-center.example", _
        MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        ' abort is the only failure signal this routine gives its caller.
        abort = True
    End Sub
    ''' <summary>
    ''' Loads the tab-delimited penalty table into DefaultPenalty(1..count) and reports the outcome
    ''' through ParamPen, without touching abort.
    ''' </summary>
    Private Sub ReadPenalties(ByVal fnavn As String)
        ' all items must be there (and in the right order, line by line 
        ' format is: infraction index, infraction text, penalty list
        ReDim DefaultPenalty(100)
        Dim fnr As Integer
        Dim i As Integer
        Dim counter As Integer = 0
        Dim S As String
        Dim A() As String
        Dim index As Integer
        On Error GoTo hell
        fnr = FreeFile()
        FileOpen(fnr, fnavn, OpenMode.Input)
        'Input          Infraction Code, Infraction Text,   Penalty (team tourney)
        While Not EOF(fnr)
            S = LineInput(fnr)
            ' Only lines with exactly three tab fields are stored, and any other line is skipped
            ' without error. Slot 0 is never filled, and a 101st valid line overflows the array
            ' and ends at hell.
            A = S.Split(vbTab)
            If UBound(A) = 2 Then
                counter = counter + 1
                index = counter
                With DefaultPenalty(index)
                    .InfractionCode = Val(A(0))
                    .InfractionText = A(1).Trim
                    ' Team Table 1st Level     Results           Match               Game                 
                    .PenalCode = New Integer(6) {}
                    ' A five-character penalty list gives one value per level, so "12034" gives
                    ' 1,2,0,3,4. Any other length copies the first character to all five levels,
                    ' so "2" gives 2,2,2,2,2 and an empty field gives all zeros.
                    If Len(A(2)) = 5 Then
                        For i = 1 To 5
                            .PenalCode(i) = Val(Mid(A(2), i, 1)) 'infraction indexed zero is .... err zero
                        Next
                    Else
                        For i = 1 To 5
                            .PenalCode(i) = Val(Mid(A(2), 1, 1))
                        Next
                    End If

                End With
            End If
        End While

        FileClose(fnr)
        ' The array is trimmed to counter+1, which leaves one empty entry after the last stored
        ' penalty.
        ReDim Preserve DefaultPenalty(counter + 1)
        ParamPen = True
        Exit Sub
hell:
        If fnr > 0 Then FileClose(fnr)
        ' Failure is reported only through ParamPen and the message. Entries already stored stay
        ' in DefaultPenalty.
        ParamPen = False
        System.Media.SystemSounds.Beep.Play()
        MsgBox("Invalid " & fnavn & vbCrLf & vbCrLf & _
        "Please download your current file from" & vbCrLf & _
        "the MELVATIACoordinator Download Center at www.download-center.example", _
        MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
    End Sub
    ''' <summary>
    ''' Loads the tab-delimited prize table into FTprizes(1..count) and reports the outcome through
    ''' ParamPrz.
    ''' </summary>
    Private Sub ReadPrizeParameters(ByVal fnavn As String)
        ' all items must be there (and in the right order, line by line 
        Dim fnr As Integer
        ' counter is the next free slot. It starts at 1, so slot 0 is never filled.
        Dim counter As Integer = 1
        Dim S As String
        Dim A() As String
        Dim index As Integer
        ReDim FTprizes(10)
        On Error GoTo hell

        fnr = FreeFile()
        FileOpen(fnr, fnavn, OpenMode.Input)
        '    Input          ET Code,         Family Name       Code Value   Prize Name    Ranking order
        While Not EOF(fnr)
            S = LineInput(fnr)
            A = S.Split(vbTab)
            ' Only lines with exactly five tab fields are stored, and any other line is skipped
            ' without error.
            If UBound(A) = 4 Then
                index = counter
                With FTprizes(index)
                    .Type = Val(A(0))
                    .FamilyName = A(1).Trim
                    .Code = A(2).Trim
                    .PrizeName = A(3).Trim
                    .RankingValue = Val(A(4))
                    counter = counter + 1
                    ' The array grows by one slot whenever the next index would pass its end, so
                    ' the number of prize rows has no fixed limit.
                    If counter > UBound(FTprizes) Then
                        ReDim Preserve FTprizes(counter)
                    End If
                End With

            End If
        End While
        FileClose(fnr)
        ' After this step counter equals the number of stored rows.
        counter = counter - 1
        If counter >= 1 Then
            ReDim Preserve FTprizes(counter)
        Else
            ' A file with no valid rows still succeeds and leaves three empty entries, with
            ' ParamPrz set to True.
            ReDim FTprizes(2)
        End If
        ParamPrz = True
        Exit Sub
hell:
        If fnr > 0 Then FileClose(fnr)
        ParamPrz = False
        System.Media.SystemSounds.Beep.Play()
        MsgBox("Invalid " & fnavn & vbCrLf & vbCrLf & _
        "Please download your current file from" & vbCrLf & _
        "the MELVATIACoordinator Download Center at www.download-center.example", _
        MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)

    End Sub

End Class
