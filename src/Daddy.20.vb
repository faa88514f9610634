' Handles three menu commands that open child forms parented to H1, each depending on whether an
' event is selected in nx. Each child form is held in a shared variable, created on first use and
' reused afterwards. The upload command runs an ordered chain of checks on FO(nx), the per-round
' timestamps, manual seating, the playoff, the prizes and the players. Each failed check shows a
' message and returns, often opening the form where the problem can be fixed. The upload form
' opens only once every check has passed, and timestamps repaired along the way are saved with
' SaveFO first.
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Media
Imports System.Math

Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The checks run in a fixed order, and the first failure ends the handler. Timestamps are
    ''' repaired before the date-range check so that it sees the corrected values. The
    ''' manual-seating and playoff checks come before the prize check because either can send the
    ''' user off to finish earlier work.
    ''' </summary>
    Private Sub mnuDCIupload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDCIupload.Click
        ' Upload the event to the MELVATIA or AWA
        ' Check that event is valid
        Dim b As String = Nothing, z As Integer, x As Integer, c As Integer, da As Date, se As Date, ft As Date
        Dim p As Integer, d As Integer, en As Integer
        ' A runtime error anywhere below moves on to the next statement instead of leaving the
        ' handler. A failed Date conversion therefore leaves se or da holding its earlier value.
        On Error Resume Next   ' Jan 23, 2011
        If nx = 0 Then
            If fInfo Is Nothing Then
                fInfo = New frmInfo
                fInfo.MdiParent = H1
            End If
            ' With no event selected, the two language lines go into the info form's text box
            ' instead of a message box.
            fInfo.TextBox1.Text = langL(1433, 1) & vbCrLf & vbCrLf & langL(521, 1)
            fInfo.Show()
            Exit Sub
        End If
        If Not FO(nx).sanct Then
            MsgBox(langL(21, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' An event_sanct value of exactly 1 stops the upload and opens the setup form so the value
        ' can be completed.
        If Val(FO(nx).event_sanct) = 1 Then
            MsgBox(langL(55, 1), MsgBoxStyle.Information)   ' Incomplete country sanct id
            If fSetup Is Nothing Then
                ' This Form is not yet loaded.
                fSetup = New frmSetup
                fSetup.MdiParent = H1
            End If
            ' Display the Form
            fSetup.Show()
            Exit Sub
        End If
        ' Both the start date and the end date must pass ValidEventDate, and either failure sends
        ' the user to setup.
        If Not ValidEventDate(FO(nx).event_date) OrElse Not ValidEventDate(FO(nx).EventEndDate) Then
            MsgBox(langL(961, 1), MsgBoxStyle.Exclamation)
            If fSetup Is Nothing Then
                ' This Form is not yet loaded.
                fSetup = New frmSetup
                fSetup.MdiParent = H1
            End If
            ' Display the Form
            fSetup.Show()
            Exit Sub
        End If
        ' A country code is accepted only if it has at least two characters and is not numeric.
        If Len(FO(nx).country_code) < 2 OrElse IsNumeric(FO(nx).country_code) Then
            MsgBox(langL(108, 1), MsgBoxStyle.Exclamation)    ' Invalid country code
            If fSetup Is Nothing Then
                ' This Form is not yet loaded.
                fSetup = New frmSetup
                fSetup.MdiParent = H1
            End If
            ' Display the Form
            fSetup.Show()
            Exit Sub
        End If
        ' Zero-round events skip both checks on kampf. For the others, kampf below 1 stops the
        ' upload, and kampf below ar asks for confirmation with Cancel as the default button.
        If FO(nx).kampf < 1 AndAlso Not FO(nx).ZeroRoundEvent Then
            MsgBox(langL(22, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).kampf < FO(nx).ar AndAlso Not FO(nx).ZeroRoundEvent Then
            If MsgBoxResult.Ok <> MsgBox(langL(48, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) Then
                Exit Sub
            End If
        End If
        ' A board game needs asp(nx) of at least 2.
        If asp(nx) < 2 AndAlso FO(nx).BoardGame Then
            MsgBox(langL(1808, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If Not AllPinsValid() Then
            MsgBox(langL(788, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        On Error Resume Next
        If Not FO(nx).ZeroRoundEvent Then

            ' If the first round's stamp is not 19 or 20 characters long, it is rebuilt from
            ' event_date, read as month/day/two-digit year. For example, "03/15/11" gives
            ' "2011-03-15T09:00:00".
            If Len(TimeStampPair(nx, 1)) <> 19 AndAlso Len(TimeStampPair(nx, 1)) <> 20 Then
                b = "20" & VB6.Format(Val(Mid(FO(nx).event_date, 7, 2)), "00") & "-" & VB6.Format(Val(Mid(FO(nx).event_date, 1, 2)), "00") & "-" & VB6.Format(Val(Mid(FO(nx).event_date, 4, 2)), "00") & "T09:00:00"
                TimeStampPair(nx, 1) = b
                SaveFO()
            End If
            ' p is the number of stamps to check: kampf, or ar plus POKampf when POar is positive.
            p = FO(nx).kampf
            If FO(nx).POar > 0 Then
                p = FO(nx).ar + FO(nx).POKampf
            End If
            x = 0
            ' Each stamp after the first must be later than the one before it. Otherwise it
            ' becomes the previous stamp plus five minutes, keeping a trailing Z if the previous
            ' stamp had one. For example, a previous "2011-03-15T09:00:00" followed by
            ' "2011-03-15T08:50:00" turns the second into "2011-03-15T09:05:00".
            For z = 1 To p
                If z > 1 Then
                    If Len(TimeStampPair(nx, z)) > 10 Then
                        se = TimeStampPair(nx, z - 1)
                        da = TimeStampPair(nx, z)
                        If da <= se Then

                            ' x is set only when an out-of-order stamp is replaced, so the SaveFO
                            ' after the loop runs only in that case.
                            x = 1
                            ' The previous stamp must be 19 or 20 characters with a T in position
                            ' 11 before it can be rebuilt as "date time" and shifted. Any other
                            ' shape ends the upload with a numbered error.
                            If Len(TimeStampPair(nx, z - 1)) = 19 OrElse Len(TimeStampPair(nx, z - 1)) = 20 Then
                                If Mid(TimeStampPair(nx, z - 1), 11, 1) = "T" Then
                                    se = (Mid(TimeStampPair(nx, z - 1), 1, 10) & " " & Mid(TimeStampPair(nx, z - 1), 12, 8))
                                    da = DateAdd(DateInterval.Minute, 5, se)
                                    If Len(TimeStampPair(nx, z - 1)) = 19 Then
                                        TimeStampPair(nx, z) = da.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss")
                                    Else
                                        TimeStampPair(nx, z) = da.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'Z'")
                                    End If
                                Else
                                    MsgBox(langL(2096, 1) & " (#1)", MsgBoxStyle.Critical) 'Serious error in tournament program. Please try again later.
                                    Exit Sub
                                End If
                            Else
                                MsgBox(langL(2096, 1) & " (#2)", MsgBoxStyle.Critical) 'Serious error in tournament program. Please try again later.
                                Exit Sub
                            End If
                        End If
                    Else
                        ' A stamp of 10 characters or fewer is filled in from the previous stamp
                        ' plus five minutes, under the same shape rules as above.
                        If Len(TimeStampPair(nx, z - 1)) = 19 OrElse Len(TimeStampPair(nx, z - 1)) = 20 Then
                            If Mid(TimeStampPair(nx, z - 1), 11, 1) = "T" Then
                                se = (Mid(TimeStampPair(nx, z - 1), 1, 10) & " " & Mid(TimeStampPair(nx, z - 1), 12, 8))
                                da = DateAdd(DateInterval.Minute, 5, se)
                                If Len(TimeStampPair(nx, z - 1)) = 19 Then
                                    TimeStampPair(nx, z) = da.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss")
                                Else
                                    TimeStampPair(nx, z) = da.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'Z'")
                                End If

                            Else
                                MsgBox(langL(2096, 1) & " (#3)", MsgBoxStyle.Critical)
                                Exit Sub
                            End If
                        Else
                            MsgBox(langL(2096, 1) & " (#4)", MsgBoxStyle.Critical)
                            Exit Sub
                        End If
                    End If
                End If
            Next
            If x > 0 Then SaveFO()

            se = ConvertDCIdate(FO(nx).event_date)
            ft = ConvertDCIdate(FO(nx).EventEndDate)

            ' Only each stamp's day is compared with the start and end dates. The first stamp
            ' outside that range raises one OK/Cancel prompt. Cancel stops the upload, and OK
            ' skips checking the remaining stamps.
            For z = 1 To p
                da = TimeStampPair(nx, z)
                If DateDiff(DateInterval.Day, da, se) > 0 OrElse DateDiff(DateInterval.Day, da, ft) < 0 Then
                    If MsgBoxResult.Ok <> MsgBox(langL(58, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2) Then
                        Exit Sub
                    End If
                    Exit For
                End If
            Next
        End If

        ' Manual events need Aktive(nx) of at least 4 after Count_Players recounts, and the
        ' FileFinish file must exist. If the manual form is open, its finish order must also be
        ' complete.
        If FO(nx).Manual Then
            Count_Players()
            If Aktive(nx) < 4 Then
                MsgBox(langL(43, 1), MsgBoxStyle.Information)
                Exit Sub
            End If
            If Not File.Exists(FileFinish(nx)) Then
                MsgBox(langL(1953, 1), MsgBoxStyle.Information)
                If fManual Is Nothing Then
                    ' This Form is not yet loaded.
                    fManual = New frmManual
                    fManual.MdiParent = H1
                End If
                ' Display the Form
                fManual.Show()
                Exit Sub
            Else
                If Not fManual Is Nothing Then ' Manual seating Oct 21, 2011
                    If Not fManual.FinishOrder Then
                        MsgBox(langL(2089, 1), MsgBoxStyle.Information)
                        If fManual.WindowState = FormWindowState.Normal Then
                            fManual.Focus()
                        End If
                        Exit Sub
                    Else
                        ' Goodbye is True only while the manual form closes, so any code that
                        ' reads it during the close sees True.
                        Goodbye = True
                        fManual.Close()
                        Goodbye = False
                    End If
                End If
            End If
        End If

        ' Check if complete round
        If Not FO(nx).ZeroRoundEvent Then
            ' The head judge PIN must be nonzero, pass ValidPin and be exactly 10 characters long.
            If Val(FO(nx).HeadJudgePin) = 0 OrElse Not ValidPin(FO(nx).HeadJudgePin) OrElse Len(FO(nx).HeadJudgePin.ToString) <> 10 Then
                MsgBox(langL(305, 1), MsgBoxStyle.Information)
                If fSetup Is Nothing Then
                    ' This Form is not yet loaded.
                    fSetup = New frmSetup
                    fSetup.MdiParent = H1
                End If

                ' Display the Form
                fSetup.Show()
                Exit Sub
            End If
            If TjekOrgJudge() Then
                MsgBox(langL(2061, 1), MsgBoxStyle.Exclamation)                    'You cannot judge yourself
                Exit Sub
            End If
            ' p is reused here as a flag. It is raised when the last playoff match, at index ar
            ' plus POar, has no match number, lacks a side, or has zero in both result fields
            ' (da/db for singles, ma/mb for teams). A raised flag brings a Yes/No prompt, and No
            ' abandons the upload.
            If FO(nx).POar > 0 Then
                p = 0
                If Not FO(nx).Team Then
                    If Matches(nx, 1, FO(nx).ar + FO(nx).POar).match > 0 Then
                        If Matches(nx, 1, FO(nx).ar + FO(nx).POar).a > 0 AndAlso Matches(nx, 1, FO(nx).ar + FO(nx).POar).b > 0 Then
                            If Matches(nx, 1, FO(nx).ar + FO(nx).POar).da = 0 AndAlso Matches(nx, 1, FO(nx).ar + FO(nx).POar).db = 0 Then
                                p = 1
                            End If
                        Else
                            p = 1
                        End If
                    Else
                        p = 1
                    End If
                Else
                    If TMatches(nx, 1, FO(nx).ar + FO(nx).POar).match > 0 Then
                        If TMatches(nx, 1, FO(nx).ar + FO(nx).POar).a > 0 AndAlso TMatches(nx, 1, FO(nx).ar + FO(nx).POar).b > 0 Then
                            If TMatches(nx, 1, FO(nx).ar + FO(nx).POar).ma = 0 AndAlso TMatches(nx, 1, FO(nx).ar + FO(nx).POar).mb = 0 Then
                                p = 1
                            End If
                        Else
                            p = 1
                        End If
                    Else
                        p = 1

                    End If
                End If
                If p = 1 Then
                    SystemSounds.Beep.Play()
                    If MsgBoxResult.No = MsgBox(langL(1815, 1), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) Then
                        Exit Sub ' Playoff selection abandoned
                    End If
                End If
            Else
                ' Without a playoff, ordinary events that are not Selim ask for confirmation. Any
                ' answer other than OK stops the upload, and it also opens the playoff form when
                ' ar equals kampf.
                If Not FO(nx).BoardGame AndAlso Not FO(nx).Manual AndAlso Not FO(nx).DoubleElim AndAlso Not FO(nx).tWorld Then
                    If Not FO(nx).Selim Then
                        If MsgBoxResult.Ok <> MsgBox(langL(710, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2) Then
                            If FO(nx).ar = FO(nx).kampf Then
                                If fPlayoff Is Nothing Then
                                    ' This Form is not yet loaded.
                                    fPlayoff = New frmPlayoff
                                    fPlayoff.MdiParent = H1
                                End If
                                ' Display the Form
                                fPlayoff.Show()
                            End If
                            Exit Sub
                        End If ' Playoff should be run now

                    End If
                End If
            End If
        End If
        ' When prize support is required, the first prize entry must carry a PIN. Its Round must
        ' match d, which is kampf, or ar plus POKampf once ar equals kampf and POar is positive.
        If FO(nx).PrizeSupportRequired Then
            If EvPrizes(1).pin = 0 Then
                MsgBox(langL(1985, 1), MsgBoxStyle.Information)
                If fPrizeT Is Nothing Then
                    ' This Form is not yet loaded.
                    fPrizeT = New frmPrizeT
                    fPrizeT.MdiParent = H1
                End If
                ' Display the Form
                fPrizeT.Show()
                Exit Sub
            End If
            If Not FO(nx).ZeroRoundEvent Then
                d = FO(nx).kampf
                If FO(nx).ar = FO(nx).kampf AndAlso FO(nx).POar > 0 Then
                    d = FO(nx).ar + FO(nx).POKampf
                End If
                If EvPrizes(1).Round <> d Then
                    MsgBox(langL(1965, 1), MsgBoxStyle.Information)
                    If fPrizeT Is Nothing Then
                        ' This Form is not yet loaded.
                        fPrizeT = New frmPrizeT
                        fPrizeT.MdiParent = H1
                    End If
                    ' Display the Form
                    fPrizeT.Show()
                    Exit Sub
                End If
            End If
        Else
            ' ReDim without Preserve discards any prize entries and leaves three default elements.
            ReDim EvPrizes(2)

        End If

        ' This player check runs only on the final round of a sanctioned event that is not a
        ' zero-round event.
        If FO(nx).ar = FO(nx).kampf AndAlso Not FO(nx).ZeroRoundEvent AndAlso FO(nx).sanct Then         ' Yellow warnings December 23, 2010
            ' Check if Yellow card warnings have been issued directly to players
            If asp(nx) > 300 Then
                If LV = 1 Then
                    MsgBox(langL(1482, 1), MsgBoxStyle.Information, VB6.Format(asp(nx) ^ 2) & langL(1802, 1))
                End If
            End If
            If asp(nx) > 1 Then
                ' DoEvents lets the wait cursor appear before the player loop, which can take a
                ' while.
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()

                For z = 1 To asp(nx)
                    ' Players with status 99 and players whose Enrolled is not 1 are skipped. The
                    ' first positive result from LonelyPinExcl restores the cursor and stops the
                    ' upload.
                    If Players(z).Status <> 99 AndAlso Players(z).Enrolled = 1 Then     ' July 8, 2012
                        en = LonelyPinExcl(Players(z).Sanct, z)
                        If en > 0 Then
                            Me.Cursor = Cursors.Default
                            Exit Sub
                        End If

                    End If

                Next
                Me.Cursor = Cursors.Default
            End If
        End If

        ' Before the upload form opens, SelRange is cleared and any open fStanRange form is
        ' closed, with Goodbye raised for the duration of the close.
        SelRange = False
        If Not fStanRange Is Nothing Then
            Goodbye = True
            fStanRange.Close()
            Goodbye = False
        End If

        If fDCIupload Is Nothing Then
            ' This Form is not yet loaded.
            fDCIupload = New frmDCIupload
            fDCIupload.MdiParent = H1
        End If
        ' Display the Form
        fDCIupload.Show()

    End Sub

    ''' <summary>
    ''' The Swiss Skin prize form opens only when the selected event has SwissSkin set. With no
    ''' event selected, a message is shown instead.
    ''' </summary>
    Private Sub mnuSwissSkin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSwissSkin.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
        Else
            If FO(nx).SwissSkin Then
                If fSwissSkinPrizes Is Nothing Then
                    ' This Form is not yet loaded.
                    fSwissSkinPrizes = New frmSwissSkinPrizes
                    fSwissSkinPrizes.MdiParent = H1
                End If
                ' Display the Form
                fSwissSkinPrizes.Show()
            End If
        End If
    End Sub

    Private Sub mnuDCIDBlookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDCIDBlookup.Click

        ' With an event selected, the player entry form is created and shown the first time, and
        ' an existing instance only receives focus.
        If nx > 0 Then                                          ' Step 1: get an event with melvatia membership numbers
            If F2 Is Nothing Then
                ' This Form is not yet loaded.
                F2 = New frmPlayerEntry
                F2.MdiParent = H1
                F2.Show()
                ' Display the Form
            Else
                F2.Focus()
            End If
        Else
            ' With no event selected, the name lookup form needs a non-empty pin_dbname in koord.
            ' Otherwise the PIN database menu item is clicked in code, which raises its Click
            ' handler.
            If Len(koord.pin_dbname) > 0 Then                  ' Step 2: Open PIN-DBname
                If fLookUpName Is Nothing Then
                    ' This Form is not yet loaded.
                    fLookUpName = New frmLookUpName
                    fLookUpName.MdiParent = H1
                End If
                ' Display the Form
                fLookUpName.Show()
            Else
                mnuPINdb.PerformClick()
            End If
        End If

    End Sub

End Class
