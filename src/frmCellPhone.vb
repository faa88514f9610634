' Sends round alerts to the players of event nx, either as text messages or as e-mails. Text
' messages are written into one XML batch file, uploaded through H1.UploadCellPhone and then
' removed. E-mails go out one at a time through SMessage. Button1_Click does the sending for the
' mode chosen by the three radio buttons: pairings of round FO(nx).program, a free bulk text from
' TextBox1, or pod assignments. Button4_Click imports a tab-separated contact file into AP, and
' SaveAP and LoadAP keep AP in filealert(nx). Between forms the shared state is fnavn, which
' FormClosing deletes, and CPAtime.txt, which spaces uploads at least 120 seconds apart.
Imports System
Imports System.IO
Public Class frmCellPhone
    ''' <summary>
    ''' Full path of the XML batch built by Button1_Click. It stays empty until a text-message batch
    ''' is started, and FormClosing deletes this file if it is still on disk.
    ''' </summary>
    Dim fnavn As String
    ''' <summary>
    ''' Bare file name of the same batch. It is passed with fnavn to H1.UploadCellPhone.
    ''' </summary>
    Dim fnavn2 As String

    Private Sub frmCellPhone_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Setting the shared reference back to Nothing makes a Nothing test see the form as gone,
        ' the same pattern this form uses to create fCellPhone2 and fCellPhone3 only when needed.
        fCellPhone = Nothing
    End Sub

    Private Sub frmCellPhone_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' When Goodbye is set, all of the cleanup below is skipped: the batch file is not deleted
        ' and the helper forms are left open.
        If Goodbye Then Exit Sub
        ' Len of an unassigned String is 0, so this guard also covers the case where no batch was
        ' ever started.
        If Len(fnavn) > 0 Then
            If File.Exists(fnavn) Then
                File.Delete(fnavn)
            End If
        End If
        ' These are the help form opened by Button5 and the form opened by Button3. Both are
        ' closed together with this one.
        If Not fInfo Is Nothing Then fInfo.Close()
        If Not fCellPhone2 Is Nothing Then fCellPhone2.Close()
    End Sub

    Private Sub frmCellPhone_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape runs the close button (Button2) and F1 runs the help button (Button5), so each
        ' key behaves exactly like a click.
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Button2.PerformClick()
        ElseIf e.KeyCode = Keys.F1 Then
            e.Handled = True
            Button5.PerformClick()
        End If
    End Sub

    Private Sub frmCellPhone_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The form is shown first so that the Focus calls later in Load can take effect, because a
        ' control that is not visible cannot receive focus.
        Me.Show()

        ' And binds tighter than Or, so this reads as Draft = False Or (Team And Not tWorld). For
        ' example, Draft True, Team True and tWorld False disable the pod option, while Draft True
        ' with Team False leaves it enabled.
        If FO(nx).Draft = False Or FO(nx).Team = True And FO(nx).tWorld = False Then
            RadioButton3.Enabled = False
        End If

        Me.Text = langL(2006, 1)
        ' Captions are replaced from langL only when LV > 1. Otherwise the designer captions stay.
        If LV > 1 Then
            RadioButton1.Text = langL(2007, 1)
            RadioButton2.Text = langL(2009, 1)
            RadioButton3.Text = langL(2008, 1)
            CheckBox2.Text = langL(2010, 1)
            Button1.Text = langL(2012, 1)
            Button2.Text = langL(651, 1)
            Button3.Text = langL(2011, 1)
            Button4.Text = langL(2013, 1)
            Button5.Text = langL(1013, 1)
        End If

        ' When a round exists, the pairing text is preset and locked. Otherwise, checking
        ' RadioButton2 fires its CheckedChanged handler, which clears and unlocks TextBox1 for
        ' free text.
        If FO(nx).program > 0 Then
            TextBox1.Text = langL(2024, 1) & FO(nx).program
            TextBox1.ReadOnly = True
            Button1.Focus()
        Else
            RadioButton2.Checked = True
        End If
        Label1.Text = langL(2032, 1)
        If FO(nx).CellPhoneAlert Then Label2.Text = "Minimum two minutes must elapse between Cell Phone uploads. Proxy is not optional."
        ' The import hint depends on the alert flags. If neither flag is set, Label3 keeps its
        ' existing text, and the line added below is appended to it.
        If FO(nx).CellPhoneAlert Then
            Label3.Text = "File Import: Tab separated, PIN Number Carrier E-mail"
        ElseIf FO(nx).CellEmailAlert Then
            Label3.Text = langL(2033, 1)
        End If
        Label3.Text &= ControlChars.CrLf & langL(2034, 1)
        ' Visibility follows UserConfig, while the enabled and checked states follow the FO(nx)
        ' flags. A hidden checkbox can therefore still be checked and still cause sending.
        If UserConfig.PhoneAlerts = False Then CheckBox1.Visible = False
        If FO(nx).CellPhoneAlert = False Then
            CheckBox1.Enabled = False
        Else
            CheckBox1.Enabled = True
        End If
        If UserConfig.EmailAlerts = False Then CheckBox2.Visible = False
        If FO(nx).CellEmailAlert = False Then
            CheckBox2.Enabled = False
        Else
            CheckBox2.Enabled = True
        End If
        If FO(nx).CellPhoneAlert Then
            CheckBox1.Checked = True
        Else
            CheckBox1.Checked = False
        End If
        If FO(nx).CellEmailAlert Then
            CheckBox2.Checked = True
        Else
            CheckBox2.Checked = False
        End If
        Button3.Focus()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Text messages need txtServer, txtUserName and txtPassword. If any of them has fewer than
        ' 2 characters, frmCellPhone3 is opened (or reused) to collect them and nothing is sent.
        If FO(nx).CellPhoneAlert Then
            If Len(txtServer) < 2 OrElse Len(txtUserName) < 2 OrElse Len(txtPassword) < 2 Then
                If fCellPhone3 Is Nothing Then
                    fCellPhone3 = New frmCellPhone3()
                    fCellPhone3.MdiParent = H1
                End If
                fCellPhone3.Show()
                Exit Sub
            End If
        End If
        Dim carrier As String
        Dim phone As Long
        Dim cp1, p As String
        Dim fnr As Integer
        Dim cnt, t, nb1, nb2 As Integer
        Dim Ms As String
        Dim ans As Integer
        Dim lastTime As Double
        Dim nx1, nx2 As Double
        Dim mbox As MsgBoxResult
        ' Throttle: CPAtime.txt holds the DateAndTime.Timer value (seconds since midnight) of the
        ' last successful upload. The send is refused until 120 seconds have passed since then.
        If CheckBox1.CheckState = CheckState.Checked Then
            If File.Exists(swissdir & "CPAtime.txt") Then
                fnr = FreeFile()
                FileOpen(fnr, swissdir & "CPAtime.txt", OpenMode.Input)
                Input(fnr, lastTime)
                FileClose(fnr)
                If lastTime > 0 Then
                    nx1 = DateAndTime.Timer
                    nx2 = nx1 - lastTime
                    ' This handles a wrap past midnight. For example, lastTime 86350 and now 30
                    ' give -86320, plus 86400 gives 80, which is under 120, so the send is
                    ' refused.
                    If nx2 < 0.0R Then nx2 += 86400.0R
                    If nx2 < 120.0R Then
                        MsgBox(langL(309, 1), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' From here on, a runtime error moves on to the next statement instead of stopping. The
        ' file-open step below checks Err.Number itself.
        On Error Resume Next
        ' Pairing messages are refused while FO(nx).program equals FO(nx).kampf.
        If FO(nx).program = FO(nx).kampf AndAlso RadioButton1.Checked = True Then
            MsgBox(langL(2016, 1) & FO(nx).program & ".", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' At least one channel, text message or e-mail, must be selected.
        If CheckBox1.CheckState = CheckState.Unchecked And CheckBox2.CheckState = CheckState.Unchecked Then
            MsgBox(langL(2017, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        TextBox1.Text = TextBox1.Text.Trim
        ' The check uses the trimmed text, which must have at least 6 characters. In pairing and
        ' pod modes the text is preset from langL, so this check mainly applies to bulk text.
        If Len(TextBox1.Text) < 6 Then
            MsgBox(langL(2018, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' None of the five characters in Ms may appear anywhere in the text. Bulk text is later
        ' placed directly inside XML message elements.
        Ms = "<>/\^"
        For t = 1 To Len(Ms)
            If InStr(1, TextBox1.Text, Mid(Ms, t, 1), CompareMethod.Text) > 0 Then
                MsgBox(langL(2019, 1) & " < > / \ ^", MsgBoxStyle.Information)
                Exit Sub
            End If
        Next t
        ' A trailing period is added when missing. For example, "abcdef" becomes "abcdef.", and
        ' text already ending in "." is unchanged.
        If Strings.Right(TextBox1.Text, 1) <> "." Then
            TextBox1.Text &= "."
        End If
        Cursor = Cursors.WaitCursor
        If CheckBox1.CheckState = CheckState.Checked Then

            ' The batch file is named after today's date in yyyy-MM-dd form. OpenMode.Output
            ' truncates, so a second batch on the same day overwrites the earlier file.
            fnavn2 = "wizards-" & Format(Now(), "yyyy-MM-dd") & ".xml"
            fnavn = swissdir & fnavn2
            fnr = FreeFile()
            FileOpen(fnr, fnavn, OpenMode.Output)
            If Err.Number <> 0 Then
                Cursor = Cursors.Default
                MsgBox(Err.Description, MsgBoxStyle.Information)
                Exit Sub
            End If
            ' cnt counts the messages written and is passed to CellPhoneString1 as a running
            ' number. When that call returns an empty string, cnt is stepped back so the numbering
            ' stays consecutive.
            cnt = 0
            ' This writes the XML declaration and the opening batch element. The closing batch tag
            ' is written only if at least one message follows.
            cp1 = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "UTF-8" & Chr(34) & "?><batch>"
            Print(fnr, cp1 & vbCrLf)

            '  message
            If RadioButton1.Checked Then
                ' Each t is one entry of Matches for this round, and there are asp(nx) \ 2 of
                ' them. For example, 15 players give 7 entries. Both players of a match are told
                ' the name of the other.
                For t = 1 To asp(nx) \ 2
                    'got match
                    If Matches(nx, t, FO(nx).program).match > 0 Then
                        nb1 = Matches(nx, t, FO(nx).program).a
                        nb2 = Matches(nx, t, FO(nx).program).b
                        ' Both player indexes must be positive and no larger than asp(nx) before
                        ' AP and Players are indexed with them.
                        If nb1 > 0 And nb2 > 0 Then
                            If nb1 <= asp(nx) AndAlso nb2 <= asp(nx) Then
                                ' A player gets a text message only with a non-empty carrier and a
                                ' phone number greater than zero.
                                If Len(AP(nb1).Carrier) > 0 AndAlso Val(AP(nb1).Phone) > 0.0R Then
                                    cnt += 1
                                    carrier = AP(nb1).Carrier
                                    phone = AP(nb1).Phone
                                    p = CellPhoneString1(cnt, carrier, phone, Players(nb1).Sanct, CellPhoneConv(Players(nb1).FirstName), CellPhoneConv(Players(nb1).LastName))
                                    If Len(p) > 0 Then
                                        ' p is the opening of a message element returned by
                                        ' CellPhoneString1. This line appends the subject
                                        ' attribute and closes the tag, and the lines after it add
                                        ' the body and the closing message tag.
                                        cp1 = p & " subject=""" & langL(2024, 1) & Format(FO(nx).program, "") & """>" & langL(2025, 1)

                                        ' The number shown is t plus the offset sTable(nx,
                                        ' FO(nx).program). For example, t = 3 with an offset of 10
                                        ' gives 13.
                                        cp1 &= Format(t + sTable(nx, FO(nx).program), "")

                                        cp1 &= " " & langL(2052, 1) & CellPhoneConv(Players(nb2).FirstName) & " " & CellPhoneConv(Players(nb2).LastName)

                                        ' In team events the opponent's team name, passed through
                                        ' CellPhoneConv, is added before the closing tag.
                                        If FO(nx).Team = False Then
                                            cp1 &= ".</message>"
                                        Else
                                            cp1 &= ", team " & CellPhoneConv(Team(Players(nb2).Team).TeamName) & ".</message>"
                                        End If
                                        Print(fnr, cp1 & vbCrLf)
                                    Else
                                        cnt -= 1
                                    End If
                                End If
                                ' This is the same message for the second player, naming the first
                                ' player as the opponent.
                                If Len(AP(nb2).Carrier) > 0 AndAlso AP(nb2).Phone > 0 Then
                                    cnt += 1
                                    carrier = AP(nb2).Carrier
                                    phone = AP(nb2).Phone
                                    p = CellPhoneString1(cnt, carrier, phone, Players(nb2).Sanct, CellPhoneConv(Players(nb2).FirstName), CellPhoneConv(Players(nb2).LastName))
                                    If Len(p) > 0 Then
                                        cp1 = p & " subject=""" & langL(2024, 1) & Format(FO(nx).program, "") & """>" & langL(2025, 1)

                                        cp1 &= Format(t + sTable(nx, FO(nx).program), "")

                                        cp1 &= " " & langL(2052, 1) & CellPhoneConv(Players(nb1).FirstName) & " " & CellPhoneConv(Players(nb1).LastName)

                                        If FO(nx).Team = False Then
                                            cp1 &= ".</message>"
                                        Else
                                            cp1 &= ", team " & CellPhoneConv(Team(Players(nb1).Team).TeamName) & ".</message>"
                                        End If
                                        Print(fnr, cp1 & vbCrLf)
                                    Else
                                        cnt -= 1
                                    End If

                                End If
                            End If
                        End If
                    End If
                Next
                ' Byes are only announced outside team events. Any player whose Oppon entry for
                ' this round equals ByeNb gets the langL(2026, 1) text.
                If FO(nx).Team = False Then
                    For t = 1 To asp(nx)
                        If Oppon(nx, t, FO(nx).program).opponent = ByeNb Then
                            If Len(AP(t).Carrier) > 0 And AP(t).Phone > 0 Then
                                cnt += 1
                                carrier = AP(t).Carrier
                                phone = AP(t).Phone
                                p = CellPhoneString1(cnt, carrier, phone, Players(t).Sanct, CellPhoneConv(Players(t).FirstName), CellPhoneConv(Players(t).LastName))
                                If Len(p) > 0 Then
                                    cp1 = p & " subject=""" & langL(2024, 1) & Format(FO(nx).program, "") & """>" & langL(2026, 1) & "</message>"
                                    Print(fnr, cp1 & vbCrLf)
                                Else
                                    cnt -= 1
                                End If

                            End If
                        End If
                    Next
                End If

            ElseIf RadioButton2.Checked Then

                ' Bulk mode: every player with Drop = 0 and Enrolled = 1 who has a carrier and
                ' phone number gets TextBox1's text under the subject "Information".
                For t = 1 To asp(nx)
                    If Players(t).Drop = 0 AndAlso Players(t).Enrolled = 1 AndAlso _
                    Len(AP(t).Carrier) > 0 AndAlso AP(t).Phone > 0 Then
                        cnt += 1
                        carrier = AP(t).Carrier
                        phone = AP(t).Phone
                        p = CellPhoneString1(cnt, carrier, phone, Players(t).Sanct, CellPhoneConv(Players(t).FirstName), CellPhoneConv(Players(t).LastName))
                        If Len(p) > 0 Then
                            cp1 = p & " subject=""Information"">" & TextBox1.Text & "</message>"
                            Print(fnr, cp1 & vbCrLf)
                        Else
                            cnt -= 1
                        End If
                    End If
                Next
            ElseIf RadioButton3.Checked Then
                ' Pod mode uses the same player filter as bulk mode, and also skips players whose
                ' Pod is 0.
                For t = 1 To asp(nx)
                    If Players(t).Drop = 0 AndAlso Players(t).Enrolled = 1 AndAlso _
                    Len(AP(t).Carrier) > 0 AndAlso AP(t).Phone > 0 Then
                        If Players(t).Pod > 0 Then
                            cnt += 1
                            carrier = AP(t).Carrier
                            phone = AP(t).Phone
                            p = CellPhoneString1(cnt, carrier, phone, Players(t).Sanct, CellPhoneConv(Players(t).FirstName), CellPhoneConv(Players(t).LastName))
                            If Len(p) > 0 Then
                                cp1 = p & " subject=""" & langL(2027, 1) & """>" & langL(2028, 1) & Players(t).Pod & "</message>"
                                Print(fnr, cp1 & vbCrLf)
                            Else
                                cnt -= 1
                            End If
                        End If
                    End If
                Next
            End If
            ' Only a batch with at least one message is closed and uploaded. An empty batch is
            ' just closed, and it is deleted either at the end of this handler or when the form
            ' closes.
            If cnt > 0 Then
                Print(fnr, "</batch>" & vbCrLf)
                FileClose(fnr)
                H1.UploadCellPhone(fnavn, fnavn2)

                ' After a failed upload the process stops, unless e-mail alerts are enabled and
                ' the user chooses Yes to continue with e-mail.
                If H1.swUploadError Then
                    H1.msdClosehOpen()
                    If FO(nx).CellEmailAlert = False Then
                        Cursor = Cursors.Default
                        Exit Sub
                    Else
                        mbox = MsgBox(langL(324, 1), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                        If mbox = MsgBoxResult.Yes Then

                        Else
                            Cursor = Cursors.Default
                            Exit Sub
                        End If
                    End If
                End If
                ' The batch file is deleted after the upload attempt, whether the upload succeeded
                ' or the user continued to e-mail after a failure.
                If Dir(fnavn) <> "" Then
                    Kill(fnavn)
                End If
                ' Only a successful upload is written to filelog(nx) with its count and mode. It
                ' also stores the current Timer in CPAtime.txt, which is the value the 120-second
                ' check above reads.
                If H1.swUploadError = False Then
                    'actually uploaded
                    fnr = FreeFile()
                    FileOpen(fnr, filelog(nx), OpenMode.Append)
                    If RadioButton1.Checked Then
                        WriteLine(fnr, TimeStamp(), cnt.ToString & " Cell Phone pairing alerts round " & FO(nx).program.ToString)
                    ElseIf RadioButton2.Checked Then
                        WriteLine(fnr, TimeStamp(), cnt.ToString & " Cell Phone bulk alerts round " & FO(nx).program.ToString & ": " & TextBox1.Text)
                    ElseIf RadioButton3.Checked Then
                        WriteLine(fnr, TimeStamp(), cnt.ToString & " Cell Phone pod assignment alerts round " & FO(nx).program.ToString)
                    End If
                    FileClose(fnr)
                    Cursor = Cursors.Default
                    MsgBox(cnt & " cell phone alerts successfully uploaded.", MsgBoxStyle.Information)
                    H1.msdClosehOpen()
                    fnr = FreeFile()
                    FileOpen(fnr, swissdir & "CPAtime.txt", OpenMode.Output)
                    Print(fnr, DateAndTime.Timer & vbCrLf)
                    FileClose(fnr)
                End If
            Else
                FileClose(fnr)
            End If
        End If
        If CheckBox2.CheckState = CheckState.Checked Then
            ' In round 1 with FO(nx).kampf at 0, the user is offered one extra e-mail for every
            ' enrolled, not-dropped player whose address is longer than 2 characters. Its subject
            ' is the event name plus today's date.
            If FO(nx).program = 1 AndAlso FO(nx).kampf = 0 Then
                mbox = MsgBox(langL(2020, 1), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                If mbox = MsgBoxResult.Yes Then
                    For t = 1 To asp(nx)
                        If Players(t).Drop = 0 AndAlso Players(t).Enrolled = 1 AndAlso Len(AP(t).Email) > 2 Then
                            Dim m As String = AP(t).Email
                            Dim s As String = FO(nx).event_name & " - " & Format(Now, "MM/dd/yyyy")
                            Dim b As String = langL(2021, 1) & FO(nx).event_sanct & langL(2022, 1)

                            SMessage(m, s, b)
                            ' SMessage reports failure through swMAPIerror. On the first failure,
                            ' e-mail is unchecked and the rest is abandoned. Messages already sent
                            ' stay sent, and nothing is written to the log.
                            If swMAPIerror Then
                                MsgBox(langL(1229, 1), MsgBoxStyle.Information)
                                CheckBox2.Checked = False
                                Exit Sub
                            End If
                            ' DoEvents runs between sends to keep the form responsive during a
                            ' long loop.
                            Application.DoEvents()
                            ans += 1
                        End If
                    Next
                    ' ans is reset after the extra round-1 e-mails are reported, so the count and
                    ' log entry below cover only the alerts themselves.
                    If ans > 0 Then
                        MsgBox(ans & langL(2023, 1), MsgBoxStyle.Information)
                        ans = 0
                    End If
                End If
            End If
            ' This follows the text-message pairing logic, but the only requirement is a non-empty
            ' e-mail address. The plain-text body starts with the recipient's own name on its own
            ' line.
            If RadioButton1.Checked Then
                For t = 1 To asp(nx) \ 2
                    If Matches(nx, t, FO(nx).program).match > 0 Then
                        nb1 = Matches(nx, t, FO(nx).program).a
                        nb2 = Matches(nx, t, FO(nx).program).b
                        If nb1 > 0 And nb2 > 0 Then
                            If nb1 <= asp(nx) And nb2 <= asp(nx) Then

                                If Len(AP(nb1).Email) > 0 Then
                                    Dim m As String = AP(nb1).Email
                                    Dim s As String = langL(2024, 1) & Format(FO(nx).program, "")
                                    cp1 = Players(nb1).FirstName & " " & Players(nb1).LastName & vbCrLf & langL(2025, 1)
                                    cp1 &= Format(t + sTable(nx, FO(nx).program), "")
                                    cp1 &= " " & langL(2052, 1) & CellPhoneConv(Players(nb2).FirstName) & " " & CellPhoneConv(Players(nb2).LastName)
                                    If FO(nx).Team Then
                                        cp1 &= ", team " & Team(Players(nb2).Team).TeamName
                                    End If
                                    Dim b As String = cp1
                                    SMessage(m, s, b)
                                    If swMAPIerror Then
                                        MsgBox(langL(1229, 1), MsgBoxStyle.Information)
                                        CheckBox2.Checked = False
                                        Exit Sub
                                    End If
                                    Application.DoEvents()
                                    ans += 1
                                End If
                                If Len(AP(nb2).Email) > 0 Then
                                    Dim m As String = AP(nb2).Email
                                    Dim s As String = langL(2024, 1) & FO(nx).program.ToString
                                    cp1 = Players(nb2).FirstName & " " & Players(nb2).LastName & vbCrLf & langL(2025, 1)
                                    cp1 &= Format(t + sTable(nx, FO(nx).program), "")
                                    cp1 &= " " & langL(2052, 1) & CellPhoneConv(Players(nb1).FirstName) & " " & CellPhoneConv(Players(nb1).LastName)
                                    If FO(nx).Team Then
                                        cp1 &= ", team " & Team(Players(nb1).Team).TeamName
                                    End If
                                    Dim b As String = cp1
                                    SMessage(m, s, b)
                                    If swMAPIerror Then
                                        MsgBox(langL(1229, 1), MsgBoxStyle.Information)
                                        CheckBox2.Checked = False
                                        Exit Sub
                                    End If
                                    Application.DoEvents()
                                    ans += 1
                                End If
                            End If
                        End If
                    End If
                Next
                ' As in the text-message branch, byes are e-mailed only when the event is not a
                ' team event.
                If FO(nx).Team = False Then
                    For t = 1 To asp(nx)
                        If Oppon(nx, t, FO(nx).program).opponent = ByeNb Then
                            If Len(AP(t).Email) > 0 Then
                                Dim m As String = AP(t).Email
                                Dim s As String = langL(2024, 1) & FO(nx).program.ToString
                                Dim b As String = Players(t).FirstName & " " & Players(t).LastName & vbCrLf & langL(2026, 1)
                                SMessage(m, s, b)
                                If swMAPIerror Then
                                    MsgBox(langL(1229, 1), MsgBoxStyle.Information)
                                    CheckBox2.Checked = False
                                    Exit Sub
                                End If
                                Application.DoEvents()
                                ans += 1
                            End If
                        End If
                    Next
                End If
            ElseIf RadioButton2.Checked Then
                ' Bulk e-mail goes to every enrolled, not-dropped player with an address. The
                ' subject is "Information" and the body is TextBox1's text.
                For t = 1 To asp(nx)
                    If Players(t).Drop = 0 AndAlso Players(t).Enrolled = 1 AndAlso _
                            Len(AP(t).Email) > 0 Then
                        Dim m As String = AP(t).Email
                        Dim s As String = "Information"
                        Dim b As String = TextBox1.Text
                        SMessage(m, s, b)
                        If swMAPIerror Then
                            MsgBox(langL(1229, 1), MsgBoxStyle.Information)
                            CheckBox2.Checked = False
                            Exit Sub
                        End If
                        Application.DoEvents()
                        ans += 1
                    End If
                Next
            ElseIf RadioButton3.Checked Then
                ' Unlike the text-message pod branch, this loop does not test Pod > 0, so players
                ' with Pod 0 also receive a message showing that value.
                For t = 1 To asp(nx)
                    If Players(t).Drop = 0 AndAlso Players(t).Enrolled = 1 AndAlso _
                            Len(AP(t).Email) > 0 Then
                        Dim m As String = AP(t).Email
                        Dim s As String = langL(2027, 1)
                        Dim b As String = Players(t).FirstName & " " & Players(t).LastName & vbCrLf & langL(2028, 1) & Players(t).Pod.ToString
                        SMessage(m, s, b)
                        If swMAPIerror Then
                            MsgBox(langL(1229, 1), MsgBoxStyle.Information)
                            CheckBox2.Checked = False
                            Exit Sub
                        End If
                        Application.DoEvents()
                        ans += 1
                    End If
                Next
            End If

            ' The number of e-mails sent is reported and then logged to filelog(nx) with the mode.
            If ans > 0 Then
                Cursor = Cursors.Default
                MsgBox(ans & langL(2029, 1), MsgBoxStyle.Information)
                fnr = FreeFile()
                FileOpen(fnr, filelog(nx), OpenMode.Append)
                If RadioButton1.Checked Then
                    WriteLine(fnr, TimeStamp(), ans.ToString & " e-mail pairing alerts round " & FO(nx).program.ToString)
                ElseIf RadioButton2.Checked Then
                    WriteLine(fnr, TimeStamp(), ans.ToString & " e-mail bulk alerts round " & FO(nx).program.ToString & ": " & TextBox1.Text)
                ElseIf RadioButton3.Checked Then
                    WriteLine(fnr, TimeStamp(), ans.ToString & " e-mail pod assignment alerts round " & FO(nx).program.ToString)
                End If
                FileClose(fnr)
            End If
        End If
        ' If anything went out on either channel, the form closes. Otherwise, any leftover batch
        ' file is deleted and a warning is shown before closing.
        If cnt > 0 Or ans > 0 Then
            Button2.PerformClick()
        Else
            On Error Resume Next
            If File.Exists(fnavn) Then
                File.Delete(fnavn)
            End If
            Cursor = Cursors.Default
            MsgBox(langL(2030, 1), MsgBoxStyle.Exclamation)
            Button2.PerformClick()
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The help form is created once and reused.
        If fInfo Is Nothing Then
            fInfo = New frmInfo()
            fInfo.MdiParent = H1
        End If
        With fInfo
            ' The help form is placed one pixel to the right of this form and aligned with its top
            ' edge. It is shown before its text is set, and then focus returns here.
            .Left = Me.Left + Me.Width + 1
            .Top = Me.Top
            .Show()
            .TextBox1.Text = langL(2015, 1)
        End With
        Me.Focus()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' frmCellPhone2 is created only when no instance exists, and the existing one is shown
        ' otherwise.
        If fCellPhone2 Is Nothing Then
            fCellPhone2 = New frmCellPhone2()
            fCellPhone2.MdiParent = H1
        End If
        fCellPhone2.Show()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        On Error Resume Next
        ' Any open frmCellPhone2 is closed before importing.
        If Not fCellPhone2 Is Nothing Then fCellPhone2.Close()
        Dim naam As String
        With OpenFileDialog1
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            naam = .FileName
        End With
        Dim crP As Long
        Dim carrier, Mail As String
        Dim i, fnr, popol, where, nogot, nomail, nogot2 As Integer
        Dim z1, lin As String
        Dim pin As Long
        ' From here, any runtime error jumps to fejl, which closes the file and reports the error.
        ' This replaces the Resume Next behaviour set at the top of the method.
        On Error GoTo fejl
        fnr = FreeFile()
        FileOpen(fnr, naam, OpenMode.Input)
        Do While Not EOF(fnr)
            lin = LineInput(fnr)
            ' Each line is added as row 0 of the cleared H1.AxMSFlexGrid1, and AddItem splits it
            ' into cells at tab characters. The columns are read as PIN, phone number, carrier and
            ' e-mail, in that order.
            With H1.AxMSFlexGrid1
                .Clear()
                .Cols = 5
                .AddItem(lin, 0)
                .Row = 0
                .Col = 0
                pin = Val(.Text)
                .Col = 1
                crP = Val(.Text)
                .Col = 2
                carrier = .Text
                .Col = 3
                Mail = .Text
                popol = 0
                ' Lines whose PIN fails ValidPin are counted in nogot2 and skipped.
                If ValidPin(pin) Then
                    popol = 0
                    ' popol becomes 1 when the carrier matches, ignoring case, one of the nine
                    ' names in this chain. Any other carrier leaves it at 0.
                    If String.Compare(carrier, "Sprint", True) = 0 Then
                        popol = 1
                    ElseIf String.Compare(carrier, "Virgin", True) = 0 Then
                        popol = 1
                    ElseIf String.Compare(carrier, "Nextel", True) = 0 Then
                        popol = 1
                    ElseIf String.Compare(carrier, "Verizon", True) = 0 Then
                        popol = 1
                    ElseIf String.Compare(carrier, "ATT", True) = 0 Then
                        popol = 1
                    ElseIf String.Compare(carrier, "Cingular", True) = 0 Then
                        popol = 1
                    ElseIf String.Compare(carrier, "TMobile", True) = 0 Then
                        popol = 1
                    ElseIf String.Compare(carrier, "USCellular", True) = 0 Then
                        popol = 1
                    ElseIf String.Compare(carrier, "AllTell", True) = 0 Then
                        popol = 1
                    End If
                    where = 0
                    ' A line is accepted when its carrier is known or e-mail alerts are enabled.
                    ' It is matched to the first enrolled player whose Sanct equals the PIN. A PIN
                    ' with no enrolled match is counted in neither nogot nor nogot2.
                    If popol = 1 OrElse FO(nx).CellEmailAlert Then
                        If asp(nx) > 0 Then
                            For i = 1 To asp(nx)
                                If Players(i).Sanct = pin AndAlso Players(i).Enrolled = 1 Then
                                    ' The carrier and phone number are stored as read only when
                                    ' cell phone alerts are enabled. Setting AP(i).id to the
                                    ' player index marks the entry for SaveAP.
                                    If FO(nx).CellPhoneAlert Then
                                        AP(i).Carrier = carrier
                                        AP(i).Phone = crP
                                        AP(i).id = i
                                        nogot += 1
                                    End If
                                    where = i
                                    'found add email
                                    Exit For
                                End If
                            Next i
                            ' An e-mail address is stored only when it has more than 3 characters
                            ' and a player was found.
                            If Len(Mail) > 3 AndAlso where > 0 Then
                                AP(where).Email = Mail
                                nomail += 1
                            End If
                        Else
                            nogot2 += 1
                        End If
                    Else
                        nogot2 += 1
                    End If
                Else
                    nogot2 += 1
                End If
            End With
        Loop
        FileClose(fnr)
        ' AP is saved only when something was registered. The summary lists phones, then e-mails,
        ' then the rejected count from nogot2.
        If nogot > 0 OrElse nomail > 0 Then
            SaveAP()

            If nogot > 0 Then
                z1 = nogot.ToString & " cell phone numbers have been registered."
                If nomail > 0 Then
                    z1 &= ControlChars.CrLf & nomail.ToString & langL(2014, 1)
                End If
            ElseIf nomail > 0 Then
                z1 = nomail.ToString & langL(2014, 1)
            End If
            If nogot2 > 0 Then
                z1 &= ControlChars.CrLf & nogot2.ToString & langL(312, 1)
            End If
            MsgBox(z1, MsgBoxStyle.Information)
        Else
            ' When nothing was registered, rejected lines produce a warning with their count. If
            ' there were none, an information message is shown instead.
            If nogot2 > 0 Then
                MsgBox(langL(2031, 1) & ControlChars.CrLf & nogot2.ToString & langL(312, 1), MsgBoxStyle.Exclamation)
            Else
                MsgBox(langL(209, 1), MsgBoxStyle.Information)
            End If
        End If
        Exit Sub

fejl:
        ' fnr is still 0 if the error occurred before FreeFile, and in that case no file is
        ' closed.
        If fnr > 0 Then
            FileClose(fnr)
        End If
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        ' Pairing mode needs a round. Before round 1, selecting it switches to bulk mode instead.
        If FO(nx).program > 0 Then
            If RadioButton1.Checked Then
                TextBox1.Text = langL(2024, 1) & FO(nx).program
                TextBox1.ReadOnly = True
                Button1.Focus()
            End If
        Else
            RadioButton2.Checked = True
        End If

    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        ' Bulk mode starts with an empty, editable text box.
        If RadioButton2.Checked Then
            TextBox1.Text = ""
            TextBox1.ReadOnly = False
            TextBox1.Focus()
        End If
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        On Error Resume Next

        If RadioButton3.Checked Then
            ' Pod mode is refused when FO(nx).pods is 0, and the selection falls back to bulk
            ' mode.
            If FO(nx).pods = 0 Then
                MsgBox(langL(853, 1), MsgBoxStyle.Exclamation)
                RadioButton2.Checked = True
                Exit Sub
            End If
            If FO(nx).program > 0 Then
                ' When Pod(nx, 1, PodSize) is not greater than FO(nx).kampf, the user must
                ' confirm. No is the default button, and answering No falls back to bulk mode.
                If Pod(nx, 1, PodSize) <= FO(nx).kampf Then
                    Dim mbox As MsgBoxResult = MsgBox(langL(2035, 1), _
                    MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
                    If mbox = MsgBoxResult.Yes Then
                        'continue, risky
                    Else
                        RadioButton2.Checked = True
                        Exit Sub
                    End If
                End If
            End If
            TextBox1.Text = langL(2027, 1)
            TextBox1.ReadOnly = True
            Button1.Focus()
        End If
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' These keys apply only while typing bulk text. Delete clears the whole box, and Enter is
        ' marked as handled.
        If RadioButton2.Checked Then
            If e.KeyCode = Keys.Delete Then
                TextBox1.Text = ""
            ElseIf e.KeyCode = Keys.Enter Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If RadioButton2.Checked Then
            ' In bulk text, each typed double quote (&H22) is swallowed and a single quote is
            ' typed in its place through SendKeys.
            If Asc(e.KeyChar) = &H22 Then
                e.Handled = True
                SendKeys.Send("'")
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the alert list of the open event to its file (filealert): one line for each player
    ''' with a registration, his number first.
    ''' </summary>
    Friend Shared Sub SaveAP()
        ' WriteLine writes comma-delimited fields with strings in quotes, in the order index, id,
        ' carrier, phone, e-mail. LoadAP reads them back in that same order.
        Dim fnr As Integer = FreeFile()
        FileOpen(fnr, filealert(nx), OpenMode.Output)
        For i As Integer = 1 To asp(nx)
            ' Entries with id 0 and an empty carrier and e-mail are left out. An entry holding
            ' only a phone number is therefore not saved.
            If AP(i).id > 0 OrElse Len(AP(i).carrier) > 0 OrElse Len(AP(i).email) > 0 Then
                WriteLine(fnr, i, AP(i).id, AP(i).carrier, AP(i).phone, AP(i).email)
            End If
        Next
        FileClose(fnr)
    End Sub

    ''' <summary>
    ''' Reads the open event's alert list back (what SaveAP wrote) in place of the one in memory.
    ''' </summary>
    Friend Shared Sub LoadAP()
        Dim i As Integer
        ' ReDim without Preserve resets every entry to its defaults but keeps the array size. This
        ' is done before the file check, so a missing file leaves AP empty.
        ReDim AP(UBound(AP))
        If Not File.Exists(filealert(nx)) Then Exit Sub
        Dim fnr As Integer = FreeFile()
        FileOpen(fnr, filealert(nx), OpenMode.Input)
        Do While Not EOF(fnr)
            ' The index read from each line decides which entry receives the four fields that
            ' follow, so the order of lines in the file does not matter.
            Input(fnr, i)
            Input(fnr, AP(i).id) : Input(fnr, AP(i).carrier) : Input(fnr, AP(i).phone) : Input(fnr, AP(i).email)
        Loop
        FileClose(fnr)
    End Sub

    ''' <summary>
    ''' Sends one e-mail through the main window's MAPI controls (the mail system). swMAPIerror
    ''' tells the caller whether it failed.
    ''' </summary>
    Friend Shared Sub SMessage(ByVal mailTo As String, ByVal subject As String, ByVal body As String)
        ' The flag is cleared first, so after the call it reflects only this message.
        swMAPIerror = False
        Try
            ' Each call signs on, sends and signs off its own MAPI session. If any exception
            ' occurs along the way, only swMAPIerror is set.
            H1.AxMAPISession1.SignOn()
            With H1.AxMAPIMessages1
                .SessionID = H1.AxMAPISession1.SessionID
                .Compose()
                .RecipAddress = mailTo
                .MsgSubject = subject
                .MsgNoteText = body
                ' Passing False to Send sends the message without showing a mail dialog.
                .Send(False)
            End With
            H1.AxMAPISession1.SignOff()
        Catch ex As Exception
            swMAPIerror = True
        End Try
    End Sub
End Class
