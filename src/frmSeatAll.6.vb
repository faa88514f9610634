' Sends the current round's seat assignments to players as text messages, emails, or both,
' depending on FO(nx).CellPhoneAlert and FO(nx).CellEmailAlert. Button9_Click first checks the
' sanction value, the credentials and a two-minute resend limit. It then walks every row of
' AxMSFlexGrid1, turning each player found there into either a message line in an XML batch file
' or a MakeEmail call. Finally it hands the batch to H1.UploadCellPhone and records the send time
' that the next click checks. StopSend undoes the handler's grid, cursor and file state whenever
' abort2 ends the loop early.
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class frmSeatAll
    Inherits System.Windows.Forms.Form

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim edpf As Integer
        Dim ngcell As Integer
        Dim neamail As Integer
        Dim nr As Integer
        Dim nc As Integer
        Dim nteam As Integer
        Dim nrow As Integer
        Dim nf As Integer
        Dim nword As String
        Dim nwordc As String
        Dim nwordb As String
        Dim xmlmessage As String
        Dim worldfile As String
        Dim cstring As String
        Dim tim As Double
        ' Errors are suppressed for the whole handler, so a failed file or grid call leaves its
        ' variable unchanged and execution carries on at the next line.
        On Error Resume Next
        ' An event_sanct value shorter than two characters, or one whose numeric value is 1, stops
        ' both text and email sending before anything is opened.
        If Len(FO(nx).event_sanct) < 2 Or Val(FO(nx).event_sanct) = 1 Then
            MsgBox(langL(55, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).CellPhoneAlert = True Then
            ' If any of the three connection settings is shorter than two characters, the settings
            ' form is shown instead of sending. fCellPhone3 is created once as an MDI child of H1
            ' and reused on later clicks.
            If Len(txtServer) < 2 Or Len(txtUserName) < 2 Or Len(txtPassword) < 2 Then
                If fCellPhone3 Is Nothing Then
                    fCellPhone3 = New frmCellPhone3
                    fCellPhone3.MdiParent = H1
                End If
                fCellPhone3.Show()
                Exit Sub
            End If
        End If

        If FO(nx).CellPhoneAlert = True Then
            ' CPAtime.txt holds the DateAndTime.Timer value (seconds since midnight) from the last
            ' successful upload. It enforces a gap of at least 120 seconds between uploads.
            If IO.File.Exists(swissdir & "CPAtime.txt") = True Then
                nf = FreeFile()
                FileOpen(nf, swissdir & "CPAtime.txt", OpenMode.Input)
                ' If the file is empty or not numeric, the suppressed error leaves tim at 0, and
                ' the time check below is skipped.
                Input(nf, tim)
                FileClose(nf)
                On Error Resume Next
                If tim > 0 Then
                    Dim dtim As Double
                    dtim = DateAndTime.Timer
                    Dim ddtim As Double
                    ddtim = dtim - tim
                    ' Adding 86400 handles a send that spans midnight. For example, tim = 86350
                    ' and a current timer of 30 give -86320 + 86400 = 80 seconds, which is under
                    ' 120, so the send is refused.
                    If ddtim < 0 Then ddtim = ddtim + 86400
                    If ddtim < 120 Then
                        MsgBox(langL(309, 1), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If
            End If
        End If
        Me.Cursor = Cursors.WaitCursor
        On Error Resume Next
        If FO(nx).CellPhoneAlert = True Then
            ' The batch is written to msdwork.txt under swissdir. xmlmessage is the name it is
            ' handed over under, built from the sanction value and today's date in yyyy-MM-dd
            ' form.
            worldfile = swissdir & "msdwork.txt"
            xmlmessage = "wizards-" & FO(nx).event_sanct & "-" & VB6.Format(Now, "yyyy-MM-dd") & ".xml"
            edpf = FreeFile()
            FileOpen(edpf, worldfile, OpenMode.Output)
            ' This is the only place the handler reacts to a caught error. If the output file
            ' cannot be opened, the cursor is restored, the error text is shown, and nothing is
            ' sent.
            If Err.Number <> 0 Then
                Me.Cursor = Cursors.Default
                MsgBox(Err.Description, MsgBoxStyle.Information)
                Exit Sub
            End If
            ' ngcell counts message lines actually written. It also serves as the sequence number
            ' passed to CellPhoneString1, so it must start at zero for each batch.
            ngcell = 0
            cstring = "<?xml version=""1.0"" encoding=""UTF-8""?><batch>"
            Print(edpf, cstring & vbCrLf)
        End If
        If FO(nx).Team = False Then
            With AxMSFlexGrid1
                ' Fewer than three grid rows (the header plus one data row) means nothing is sent.
                ' The batch file opened above is closed before leaving.
                If .Rows < 3 Then
                    Me.Cursor = Cursors.Default
                    If FO(nx).CellPhoneAlert = True Then FileClose(edpf)
                    Exit Sub
                End If
                ' Redraw is off while the loop moves .Row and .Col to read cells, so the grid is
                ' not repainted on every move. StopSend and the end of the loop turn it back on.
                .Redraw = False
                For nr = 1 To .Rows - 1
                    .Row = nr
                    .Col = 1
                    ' In individual events each row holds two players. The player number for the
                    ' first is in column 1 and for the second in column 4, and the table text is
                    ' in column 0.
                    nc = CInt(Val(.Text))
                    If FO(nx).CellPhoneAlert = True Then
                        ' Player numbers outside 1 to asp(nx), including blank cells that give 0,
                        ' are skipped rather than used to index AP and Players.
                        If nc > 0 And nc <= asp(nx) Then
                            If Len(AP(nc).carrier) > 0 And AP(nc).phone > 0 Then
                                .Col = 0
                                nword = langL(2046, 1) & CInt(Val(.Text)).ToString
                                ' The counter is raised before the call so the new line gets the
                                ' next sequence number. It is lowered again when CellPhoneString1
                                ' returns an empty string, keeping numbers gapless. For example,
                                ' after two lines an empty result takes ngcell from 3 back to 2,
                                ' and the next player gets 3.
                                ngcell = ngcell + 1
                                nwordc = CellPhoneString1(ngcell, AP(nc).carrier, AP(nc).phone, Players(nc).Sanct, CellPhoneConv(Players(nc).FirstName), CellPhoneConv(Players(nc).LastName))
                                If Len(nwordc) > 0 Then
                                    ' nwordc opens the message element, and this line appends a
                                    ' subject attribute made from langL(2048, 1) plus the round
                                    ' number FO(nx).program. The body is the table text and the
                                    ' closing tag.
                                    cstring = nwordc & " subject=""" & langL(2048, 1) & VB6.Format(FO(nx).program) & """>" & nword & "</message>"
                                    Print(edpf, cstring & vbCrLf)
                                Else
                                    ngcell = ngcell - 1
                                End If
                            End If
                        End If
                    End If
                    If FO(nx).CellEmailAlert = True Then
                        If nc > 0 And nc <= asp(nx) Then
                            If Len(AP(nc).email) > 0 Then
                                ' The current column was moved to 0 for the text message, so it is
                                ' set again here, independently, before the email body is built
                                ' from the table text.
                                .Col = 0
                                nword = Players(nc).FirstName & " " & Players(nc).LastName & vbCrLf & langL(2046, 1) & CInt(Val(.Text)).ToString
                                Call MakeEmail(nc, nword)
                                ' When abort2 is set after a MakeEmail call, StopSend restores the
                                ' grid and cursor and closes the batch. The handler then leaves
                                ' without uploading, logging or reporting counts.
                                If abort2 = True Then StopSend(edpf) : Exit Sub
                                neamail = neamail + 1
                            End If
                        End If
                    End If
                    ' The column must be reset to 4 explicitly because the blocks above may have
                    ' left it at 0.
                    .Col = 4
                    nc = CInt(Val(.Text))
                    If FO(nx).CellPhoneAlert = True Then
                        If nc > 0 And nc <= asp(nx) Then
                            If Len(AP(nc).carrier) > 0 And AP(nc).phone > 0 Then
                                .Col = 0
                                nword = langL(2046, 1) & CInt(Val(.Text)).ToString
                                ngcell = ngcell + 1
                                nwordc = CellPhoneString1(ngcell, AP(nc).carrier, AP(nc).phone, Players(nc).Sanct, CellPhoneConv(Players(nc).FirstName), CellPhoneConv(Players(nc).LastName))
                                If Len(nwordc) > 0 Then
                                    cstring = nwordc & " subject=""" & langL(2048, 1) & VB6.Format(FO(nx).program) & """>" & nword & "</message>"
                                    Print(edpf, cstring & vbCrLf)
                                Else
                                    ngcell = ngcell - 1
                                End If
                            End If
                        End If
                    End If
                    If FO(nx).CellEmailAlert = True Then
                        If nc > 0 And nc <= asp(nx) Then
                            If Len(AP(nc).email) > 0 Then
                                .Col = 0
                                nword = Players(nc).FirstName & " " & Players(nc).LastName & vbCrLf & langL(2046, 1) & CInt(Val(.Text)).ToString
                                Call MakeEmail(nc, nword)
                                If abort2 = True Then StopSend(edpf) : Exit Sub
                                neamail = neamail + 1
                            End If
                        End If
                    End If
                Next
                .Redraw = True
            End With
        Else
            With AxMSFlexGrid1
                If .Rows < 3 Then
                    Me.Cursor = Cursors.Default
                    If FO(nx).CellPhoneAlert = True Then FileClose(edpf)
                    Exit Sub
                End If
                .Redraw = False
                For nr = 1 To .Rows - 1
                    .Row = nr
                    .Col = 1
                    ' In team events column 1 holds a team number, which is usually written only
                    ' on a team's first row. A blank cell takes the number from the row above, or
                    ' from two rows above when team_size is 3. For example, rows 5, 6 and 7
                    ' holding 12, blank and blank make row 7 read row 6 (0), then row 5, giving
                    ' team 12.
                    nteam = CInt(Val(.Text))
                    If nteam = 0 Then
                        nrow = .Row
                        .Row = .Row - 1
                        If Val(.Text) = 0 Then
                            If FO(nx).team_size = 3 Then
                                .Row = .Row - 1
                                If Val(.Text) = 0 Then
                                    nteam = 0
                                Else
                                    nteam = CInt(Val(.Text))
                                    .Row = nrow
                                End If
                            End If
                        Else
                            nteam = CInt(Val(.Text))
                            .Row = nrow
                        End If
                        ' The row is put back in every case, including the paths above that never
                        ' restored it, so the loop's own row position is not disturbed.
                        .Row = nrow
                    End If

                    nc = 0
                    If nteam > 0 Then
                        ' With CheckBox5 unchecked, each grid row is one player. The letter A, B
                        ' or C in column 4 picks p1, p2 or p3 of the team, and any other letter
                        ' leaves nc at 0 so nothing is sent.
                        If CheckBox5.CheckState = CheckState.Unchecked Then
                            .Col = 4
                            If .Text = "A" Then
                                nc = Team(nteam).p1
                            ElseIf .Text = "B" Then
                                nc = Team(nteam).p2
                            ElseIf .Text = "C" Then
                                nc = Team(nteam).p3
                            End If
                        End If

                        If CheckBox5.CheckState = CheckState.Unchecked Then
                            If FO(nx).CellPhoneAlert = True Then
                                If nc > 0 And nc <= asp(nx) Then
                                    If Len(AP(nc).carrier) > 0 And AP(nc).phone > 0 Then
                                        .Col = 0
                                        nword = langL(2046, 1) & CInt(Val(.Text)).ToString
                                        ngcell = ngcell + 1
                                        nwordc = CellPhoneString1(ngcell, AP(nc).carrier, AP(nc).phone, Players(nc).Sanct, CellPhoneConv(Players(nc).FirstName), CellPhoneConv(Players(nc).LastName))
                                        If Len(nwordc) > 0 Then
                                            cstring = nwordc & " subject=""" & langL(2048, 1) & VB6.Format(FO(nx).program) & """>" & nword & "</message>"
                                            Print(edpf, cstring & vbCrLf)
                                        Else
                                            ngcell = ngcell - 1
                                        End If
                                    End If
                                End If
                            End If
                            If FO(nx).CellEmailAlert = True Then
                                If nc > 0 And nc <= asp(nx) Then
                                    If Len(AP(nc).email) > 0 Then
                                        .Col = 0
                                        nword = Players(nc).FirstName & " " & Players(nc).LastName & vbCrLf & langL(2046, 1) & CInt(Val(.Text)).ToString
                                        Call MakeEmail(nc, nword)
                                        If abort2 = True Then StopSend(edpf) : Exit Sub
                                        neamail = neamail + 1
                                    End If
                                End If
                            End If
                        Else
                            ' With CheckBox5 checked, a single row notifies the whole team. The
                            ' table text is read once from column 0 and reused for every member.
                            .Col = 0
                            nword = langL(2046, 1) & CInt(Val(.Text)).ToString
                            If FO(nx).CellPhoneAlert = True Then
                                nc = Team(nteam).p1
                                If nc > 0 And nc <= asp(nx) Then
                                    If Len(AP(nc).carrier) > 0 And AP(nc).phone > 0 Then
                                        ngcell = ngcell + 1
                                        nwordc = CellPhoneString1(ngcell, AP(nc).carrier, AP(nc).phone, Players(nc).Sanct, CellPhoneConv(Players(nc).FirstName), CellPhoneConv(Players(nc).LastName))
                                        If Len(nwordc) > 0 Then
                                            cstring = nwordc & " subject=""" & langL(2048, 1) & VB6.Format(FO(nx).program) & """>" & nword & "</message>"
                                            Print(edpf, cstring & vbCrLf)
                                        Else
                                            ngcell = ngcell - 1
                                        End If
                                    End If
                                End If

                                nc = Team(nteam).p2
                                If nc > 0 And nc <= asp(nx) Then
                                    If Len(AP(nc).carrier) > 0 And AP(nc).phone > 0 Then
                                        ngcell = ngcell + 1
                                        nwordc = CellPhoneString1(ngcell, AP(nc).carrier, AP(nc).phone, Players(nc).Sanct, CellPhoneConv(Players(nc).FirstName), CellPhoneConv(Players(nc).LastName))
                                        If Len(nwordc) > 0 Then
                                            cstring = nwordc & " subject=""" & langL(2048, 1) & VB6.Format(FO(nx).program) & """>" & nword & "</message>"
                                            Print(edpf, cstring & vbCrLf)
                                        Else
                                            ngcell = ngcell - 1
                                        End If
                                    End If
                                End If
                                ' A third member is notified only for three-person teams, so p3 is
                                ' ignored for pairs.
                                If FO(nx).team_size = 3 Then
                                    nc = Team(nteam).p3
                                    If nc > 0 And nc <= asp(nx) Then
                                        If Len(AP(nc).carrier) > 0 And AP(nc).phone > 0 Then
                                            ngcell = ngcell + 1
                                            nwordc = CellPhoneString1(ngcell, AP(nc).carrier, AP(nc).phone, Players(nc).Sanct, CellPhoneConv(Players(nc).FirstName), CellPhoneConv(Players(nc).LastName))
                                            If Len(nwordc) > 0 Then
                                                cstring = nwordc & " subject=""" & langL(2048, 1) & VB6.Format(FO(nx).program) & """>" & nword & "</message>"
                                                Print(edpf, cstring & vbCrLf)
                                            Else
                                                ngcell = ngcell - 1
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            If FO(nx).CellEmailAlert = True Then
                                ' nwordb keeps the bare table text so each member's email gets
                                ' only their own name in front. Reusing nword would stack the
                                ' previous member's name onto the next email.
                                nwordb = nword
                                nc = Team(nteam).p1
                                If nc > 0 And nc <= asp(nx) Then
                                    If Len(AP(nc).email) > 0 Then
                                        nword = Players(nc).FirstName & " " & Players(nc).LastName & vbCrLf & nwordb
                                        Call MakeEmail(nc, nword)
                                        If abort2 = True Then StopSend(edpf) : Exit Sub
                                        neamail = neamail + 1
                                    End If
                                End If

                                nc = Team(nteam).p2
                                If nc > 0 And nc <= asp(nx) Then
                                    If Len(AP(nc).email) > 0 Then
                                        nword = Players(nc).FirstName & " " & Players(nc).LastName & vbCrLf & nwordb
                                        Call MakeEmail(nc, nword)
                                        If abort2 = True Then StopSend(edpf) : Exit Sub
                                        neamail = neamail + 1
                                    End If
                                End If
                                If FO(nx).team_size = 3 Then
                                    nc = Team(nteam).p3
                                    If nc > 0 And nc <= asp(nx) Then
                                        If Len(AP(nc).email) > 0 Then
                                            nword = Players(nc).FirstName & " " & Players(nc).LastName & vbCrLf & nwordb
                                            Call MakeEmail(nc, nword)
                                            If abort2 = True Then StopSend(edpf) : Exit Sub
                                            neamail = neamail + 1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The opposing side is read only when both check boxes are unchecked. Its team
                    ' number is in column 5 with the same blank-cell inheritance as above, and its
                    ' position letter is in column 8.
                    If CheckBox4.CheckState = CheckState.Unchecked And CheckBox5.CheckState = CheckState.Unchecked Then
                        .Col = 5
                        nteam = CInt(Val(.Text))
                        If nteam = 0 Then
                            nrow = .Row
                            .Row = .Row - 1
                            If Val(.Text) = 0 Then
                                If FO(nx).team_size = 3 Then
                                    .Row = .Row - 1
                                    If Val(.Text) = 0 Then
                                        nteam = 0
                                    Else
                                        nteam = CInt(Val(.Text))
                                        .Row = nrow
                                    End If
                                End If
                            Else
                                nteam = CInt(Val(.Text))
                                .Row = nrow
                            End If
                        End If
                        ' Clearing nc means a row whose team number resolves to 0 sends nothing,
                        ' because both blocks below require nc > 0.
                        nc = 0
                        If nteam > 0 Then
                            .Col = 0
                            ' Here nword is built only when a team was found. Otherwise nc stays 0
                            ' and the stale text is never used.
                            nword = langL(2046, 1) & CInt(Val(.Text)).ToString
                            .Col = 8
                            If .Text = "A" Then
                                nc = Team(nteam).p1
                            ElseIf .Text = "B" Then
                                nc = Team(nteam).p2
                            ElseIf .Text = "C" Then
                                nc = Team(nteam).p3
                            End If
                        End If
                        If FO(nx).CellPhoneAlert = True Then
                            If nc > 0 And nc <= asp(nx) Then
                                If Len(AP(nc).carrier) > 0 And AP(nc).phone > 0 Then
                                    ngcell = ngcell + 1
                                    nwordc = CellPhoneString1(ngcell, AP(nc).carrier, AP(nc).phone, Players(nc).Sanct, CellPhoneConv(Players(nc).FirstName), CellPhoneConv(Players(nc).LastName))
                                    If Len(nwordc) > 0 Then
                                        cstring = nwordc & " subject=""" & langL(2048, 1) & VB6.Format(FO(nx).program) & """>" & nword & "</message>"
                                        Print(edpf, cstring & vbCrLf)
                                    Else
                                        ngcell = ngcell - 1
                                    End If
                                End If
                            End If
                        End If

                        If FO(nx).CellEmailAlert = True Then
                            If nc > 0 And nc <= asp(nx) Then
                                If Len(AP(nc).email) > 0 Then
                                    ' The table text is prefixed with the player's name for the
                                    ' email. nword is not reused after this within the row.
                                    nword = Players(nc).FirstName & " " & Players(nc).LastName & vbCrLf & nword
                                    Call MakeEmail(nc, nword)
                                    If abort2 = True Then StopSend(edpf) : Exit Sub
                                    neamail = neamail + 1
                                End If
                            End If
                        End If
                    End If
                Next
                .Redraw = True
            End With
        End If
        On Error Resume Next
        ' ngcell can only be above zero when CellPhoneAlert is on and at least one message line
        ' was written, so an empty batch is never handed over.
        If ngcell > 0 Then
            If FO(nx).CellPhoneAlert = True Then
                ' The closing tag is written and the file closed before the hand-off, so
                ' H1.UploadCellPhone receives a complete document.
                Print(edpf, "</batch>" & vbCrLf)
                FileClose(edpf)
                H1.UploadCellPhone(worldfile, xmlmessage)
                ' When H1.swUploadError is set and no emails are being sent, the handler stops
                ' here. If emails are being sent, it goes on to report the email count.
                If H1.swUploadError = True Then
                    If FO(nx).CellEmailAlert = False Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
                On Error Resume Next
                ' The batch file is removed after the hand-off whether or not H1.swUploadError was
                ' set.
                If IO.File.Exists(worldfile) = True Then IO.File.Delete(worldfile)

                If H1.swUploadError = False Then
                    nf = FreeFile()
                    FileOpen(nf, filelog(nx), OpenMode.Append)
                    ' After a successful upload a timestamped line with the count and round number
                    ' is appended to filelog(nx).
                    WriteLine(nf, TimeStamp, ngcell.ToString & " Cell Phone seating alerts round " & FO(nx).program.ToString)
                    FileClose(nf)
                    Me.Cursor = Cursors.Default
                    MsgBox(ngcell.ToString & " cell phone seatings successfully uploaded.", MsgBoxStyle.Information)
                    H1.msdClosehOpen()
                    nf = FreeFile()
                    ' The current DateAndTime.Timer is saved to CPAtime.txt. This is the value the
                    ' two-minute check at the top of the handler reads on the next click.
                    FileOpen(nf, swissdir & "CPAtime.txt", OpenMode.Output)
                    Print(nf, CStr(DateAndTime.Timer) & vbCrLf)
                    FileClose(nf)
                End If
            End If
        Else
            ' When no message line was written, the batch file is only closed; no closing tag is
            ' added and nothing is uploaded. The langL(209, 1) notice appears only when emails are
            ' not also being sent.
            Me.Cursor = Cursors.Default
            If FO(nx).CellPhoneAlert = True Then
                FileClose(edpf)
            End If
            If FO(nx).CellEmailAlert = False Then
                MsgBox(langL(209, 1), MsgBoxStyle.Information)
            End If
        End If
        Me.Cursor = Cursors.Default
        ' The email count is reported only when email sending is on and at least one MakeEmail
        ' call completed.
        If FO(nx).CellEmailAlert = True Then
            If neamail > 0 Then
                MsgBox(neamail.ToString & langL(2047, 1), MsgBoxStyle.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reverses the state Button9_Click sets before its loops. The file number is closed only when
    ''' CellPhoneAlert is on, because edpf is opened only in that case.
    ''' </summary>
    Private Sub StopSend(ByVal edpf As Integer)
        AxMSFlexGrid1.Redraw = True
        Me.Cursor = Cursors.Default
        If FO(nx).CellPhoneAlert = True Then FileClose(edpf)
    End Sub
End Class
