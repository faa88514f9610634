' Menu handlers on the main MDI form that close the current tournament, open its results window,
' and fill the round list in fWR. The shared index nx picks the current tournament in FO,
' strTourns and dciFormat, and zero means none is open. Closing clears that tournament's slot,
' then makes the first remaining slot with a four-character entry current and reloads its data, or
' shows the tournament list when none is found. Goodbye is set around the steps that close, show
' or drive other forms, and cleared straight after.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.Compatibility.VB6

Imports TreeView

Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        ' With On Error Resume Next, any failing statement below is skipped and the close carries
        ' on.
        On Error Resume Next

        If nx = 0 Then
            Exit Sub
        End If

        ' Validate: if in Client Server, Server must verify that all clients have logged out. 
        If swClientServer Then
            Dim rc As MsgBoxResult
            If swServer Then
                rc = MsgBox(langL(1124, 1) & vbCrLf & langL(1125, 1), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)
                If rc <> MsgBoxResult.Ok Then
                    Exit Sub
                End If
                ' This check runs only after the operator has confirmed. Any entry in CStrans
                ' stops the close, and SharedServerLogoff is then not called.
                If CStrans.Items.Count > 0 Then
                    MsgBox(langL(1771, 1), MsgBoxStyle.Information)
                    Exit Sub
                End If
                SharedServerLogoff()
            End If
        End If
        Cursor = Cursors.WaitCursor
        Application.DoEvents()
        ' Goodbye stays True only while the child forms close, and is cleared again before the
        ' backup and reset.
        Goodbye = True
        Dim MDIChild As System.Windows.Forms.Form, I As Integer
        For Each MDIChild In Me.MdiChildren
            If Not MDIChild Is Nothing Then
                ' H2, fLocalPlayers2, fKlokke and fPINdbUpdate stay open, and every other MDI
                ' child is closed.
                If MDIChild Is H2 OrElse MDIChild Is fLocalPlayers2 OrElse MDIChild Is fKlokke OrElse MDIChild Is fPINdbUpdate Then         ' don't close these child forms
                Else
                    If Not MDIChild.Visible Then
                        MDIChild.Visible = True
                    End If
                    MDIChild.Close()
                End If
            End If
        Next
        Goodbye = False
        If swClientServer Then
            ClientServerBackup()
            menu_management()
        End If
        ResetEverything()

        ' Clearing the slot keeps the search below from choosing the tournament that was just
        ' closed.
        If nx > 0 Then
            strTourns(nx) = ""
        End If
        OpdatStatusBar()

        ' The lowest slot from 1 to MaxTourns whose entry is exactly four characters long becomes
        ' current. For example, if slots 2 and 5 both qualify, nx becomes 2.
        If nTourns > 0 Then
            For I = 1 To MaxTourns
                If Len(strTourns(I)) = 4 Then
                    nx = I
                    Exit For
                End If
            Next I
        Else
            nx = 0
        End If
        If nx > 0 Then

            ' Players, teams (for team events only) and prizes are loaded for the new current
            ' tournament before its game format is resolved.
            LoadPlayers()
            If FO(nx).Team Then LoadTeams()
            LoadEventPrizes()

            If FO(nx).program > 0 Then
                ' A format set for the current round in dciFormat takes precedence over the
                ' event's own format; zero means none is set.
                If dciFormat(nx, FO(nx).program) > 0 Then
                    Gfmtix = FindGameIndex(dciFormat(nx, FO(nx).program))
                Else
                    Gfmtix = FindGameIndex(FO(nx).format)
                End If
            Else
                Gfmtix = FindGameIndex(FO(nx).format)
            End If

            menu_management()
            OpdatStatus()
            Me.Text = FO(nx).ident & " " & FO(nx).event_name & " - " & AppLongName
            ' A manual event opens fManual, created once and then reused. A double-elimination
            ' event instead opens its window through mnuDouble's click handler.
            If FO(nx).Manual Then
                If fManual Is Nothing Then
                    fManual = New frmManual
                    fManual.MdiParent = H1
                End If
                fManual.Show()

            ElseIf FO(nx).DoubleElim Then
                mnuDouble.PerformClick()
            End If

        Else
            ' No tournament is left, so the title loses its event part and the start menus and
            ' tournament list are shown.
            Me.Text = AppLongName
            Menu_managementStart()
            Menu_managementStart2()
            If H2 Is Nothing Then
                H2 = New frmTournaments
                H2.MdiParent = H1
            End If
            Goodbye = True
            H2.Show()
            Goodbye = False
            ' Load and Activated list nothing while Goodbye is set, so the folder is listed here.
            H2.vis_tfiles()
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub mnuResults_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuResults.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' For draft events, the pod pairing window is restored if needed and its Button3 is
        ' clicked before the results window appears. Nothing happens if that form was never
        ' created.
        If FO(nx).Draft Then
            If Not fPodPairingControl Is Nothing Then
                Goodbye = True
                If Not fPodPairingControl.WindowState = FormWindowState.Normal Then
                    fPodPairingControl.WindowState = FormWindowState.Normal
                    Application.DoEvents()
                End If
                fPodPairingControl.Focus()
                fPodPairingControl.Button3.PerformClick()
                Goodbye = False
            End If
        End If
        ' For double-elimination events, the operator sees message 2095 first, then fDouble's
        ' Button2 is clicked. DoEvents before and after lets the form handle the focus change and
        ' the click.
        If FO(nx).DoubleElim Then
            If Not fDouble Is Nothing Then
                MsgBox(langL(2095, 1), MsgBoxStyle.Information)
                Goodbye = True
                fDouble.Focus()

                Application.DoEvents()
                fDouble.Button2.PerformClick()
                Application.DoEvents()
                Goodbye = False
            End If
        End If

        ' An event with program below 1 gets message 57 instead of a window. RT = 1 selects
        ' frmResult1 and any other value selects frmResult3. Each window is created once and
        ' reused, and any exception here is ignored.
        Try
            If FO(nx).program > 0 Then
                If FO(nx).RT = 1 Then
                    If R1 Is Nothing Then
                        R1 = New frmResult1
                        R1.MdiParent = H1
                    End If
                    R1.Show()
                Else
                    If R3 Is Nothing Then
                        R3 = New frmResult3
                        R3.MdiParent = H1
                    End If
                    R3.Show()
                End If
            Else
                MsgBox(langL(57, 1), MsgBoxStyle.Information)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The round list is filled for the mode that mpswitch = 1 marks. mnuPBP does the same for mode
    ''' 2.
    ''' </summary>
    Private Sub mnupbt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPBT.Click

        On Error Resume Next

        If nx = 0 Then
            MsgBox(langL(40, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).program < 1 Then
            MsgBox(langL(40, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If fWR Is Nothing Then
            fWR = New frmWR
            fWR.MdiParent = H1
            fWR.Show()
        Else
            fWR.Visible = True
            fWR.Focus()
        End If

        ' The number of rounds listed is normally program. When POar is above zero it becomes ar
        ' plus POProgram instead, so ar = 5 and POProgram = 2 gives seven entries.
        Dim antart, I As Integer
        antart = FO(nx).program
        If FO(nx).POar > 0 Then
            antart = FO(nx).ar + FO(nx).POProgram
        End If
        fWR.ListBox1.Items.Clear()
        With fWR.ListBox1
            ' Entries run from the highest round down to 1, so the selected first row is the
            ' latest round. With LV = 2 the number comes first, padded to two characters (" 7 "
            ' then the label). Otherwise the label comes first with the number appended.
            Select Case LV
                Case 2
                    For I = antart - 1 To 0 Step -1
                        .Items.Add(String.Format("{0,2}", (I + 1).ToString()) & " " & langL(41, 1))
                    Next
                Case Else
                    For I = antart - 1 To 0 Step -1
                        .Items.Add(langL(41, 1) & (I + 1).ToString())
                    Next
            End Select
            .SetSelected(0, True)
        End With
        mpswitch = 1

    End Sub


    ''' <summary>
    ''' This matches mnuPBT except for the DoEvents before the list is cleared and mpswitch being
    ''' set to 2.
    ''' </summary>
    Private Sub mnuPBP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPBP.Click
        On Error Resume Next
        If nx = 0 Then
            MsgBox(langL(40, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).program < 1 Then
            MsgBox(langL(40, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If fWR Is Nothing Then
            fWR = New frmWR
            fWR.MdiParent = H1
            fWR.Show()
        Else
            fWR.Visible = True
            fWR.Focus()
        End If
        ' DoEvents lets the newly shown or refocused fWR process its pending messages before its
        ' list is rebuilt.
        Application.DoEvents()
        fWR.ListBox1.Items.Clear()

        Dim I, antart As Integer
        antart = FO(nx).program
        If FO(nx).POar > 0 Then
            antart = FO(nx).ar + FO(nx).POProgram
        End If
        With fWR.ListBox1
            Select Case LV
                Case 2
                    For I = antart - 1 To 0 Step -1
                        .Items.Add(String.Format("{0,2}", (I + 1).ToString()) & " " & langL(41, 1))
                    Next
                Case Else
                    For I = antart - 1 To 0 Step -1
                        .Items.Add(langL(41, 1) & CStr(I + 1))
                    Next
            End Select
            .SetSelected(0, True)
        End With
        mpswitch = 2
    End Sub

End Class
