' Menu handlers of the main form Daddy, each checking the current entry FO(nx) before opening a
' child window or starting a print. Five handlers share one pattern: after their guard they open
' or re-show the shared fWR window as an MDI child of H1, fill its ListBox1 with numbered entries
' counting down from a computed total, select the first entry and store their own value in
' mpswitch. The team handlers refresh counts with count_teams and Count_Players before reading
' Pteams or Taktive, and the team-master print sets teamIP and teamSPD from user answers before
' calling PrintJob. The remaining handlers create their form once, keep it in a field and re-show
' it on later clicks.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars
Imports System.Drawing.Printing

Partial Public Class Daddy
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Unlike the other list handlers, this one first exits silently when FO(nx).Team is False,
    ''' before the nx and program check that shows a message.
    ''' </summary>
    Private Sub mnuTDSBP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTDSBP.Click
        On Error Resume Next
        If (FO(nx).Team = False) Then Exit Sub
        If (nx <> 0 AndAlso FO(nx).program >= 1) = False Then
            MsgBox(langL(40, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' fWR is created once and kept; later clicks only make it visible and focus it, and any
        ' earlier list is replaced by the Clear below.
        If (fWR Is Nothing) Then
            fWR = New frmWR
            fWR.MdiParent = H1
            fWR.Show()
        Else
            fWR.Visible = True
            fWR.Focus()
        End If
        ' DoEvents lets the newly shown window handle pending messages before its list is filled.
        System.Windows.Forms.Application.DoEvents()
        Dim P As Integer = 0

        ' PRG is the number of entries to list; when POar is positive it becomes ar plus POProgram
        ' instead of program, e.g. ar 3 and POProgram 2 give 5.
        Dim PRG As Integer = FO(nx).program
        If FO(nx).POar > 0 Then
            PRG = FO(nx).ar + FO(nx).POProgram
        End If
        With fWR.ListBox1
            .Items.Clear()
            ' Entries run from PRG down to 1, so the top item carries the highest number. With LV
            ' 2 the number comes first, e.g. " 5 " followed by the langL text; otherwise the text
            ' is followed directly by "5".
            Select Case LV
                Case 2
                    For P = PRG - 1 To 0 Step -1
                        .Items.Add(String.Format("{0,2}", (P + 1).ToString()) & " " & langL(41, 1))
                    Next
                Case Else
                    For P = PRG - 1 To 0 Step -1
                        .Items.Add(langL(41, 1) & (P + 1).ToString())
                    Next
            End Select

            ' If PRG is 0 or less the list stays empty and this call raises an error, which On
            ' Error Resume Next skips, so mpswitch is still set.
            .SetSelected(0, True)
        End With
        ' Each handler of this pattern leaves a different value in mpswitch: 8 here, then 12, 22,
        ' 31 and 41 in the handlers below.
        mpswitch = 8
    End Sub


    Private Sub mnupTDSBT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupTDSBT.Click
        On Error Resume Next
        ' Here the message comes from langL(57, 1) instead of langL(40, 1), and there is no Team
        ' check before it.
        If (FO(nx).program >= 1 AndAlso nx <> 0) = False Then
            MsgBox(langL(57, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If (fWR Is Nothing) Then
            fWR = New frmWR
            fWR.MdiParent = H1
            fWR.Show()
        Else
            fWR.Visible = True
            fWR.Focus()
        End If
        System.Windows.Forms.Application.DoEvents()
        Dim P, PRG As Integer

        PRG = FO(nx).program
        If FO(nx).POar > 0 Then
            PRG = FO(nx).ar + FO(nx).POProgram
        End If
        With fWR.ListBox1
            .Items.Clear()
            Select Case LV
                Case 2
                    For P = PRG - 1 To 0 Step -1
                        .Items.Add(String.Format("{0,2}", (P + 1).ToString()) & " " & langL(41, 1))
                    Next
                Case Else
                    For P = PRG - 1 To 0 Step -1
                        .Items.Add(langL(41, 1) & (P + 1).ToString())
                    Next
            End Select

            .SetSelected(0, True)
        End With
        mpswitch = 12
    End Sub

    ''' <summary>
    ''' Same guard, window handling, list fill and selection as mnupTDSBT; only the mpswitch value
    ''' differs.
    ''' </summary>
    Private Sub mnupTDSBP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupTDSBP.Click
        On Error Resume Next
        If (FO(nx).program >= 1 AndAlso nx <> 0) = False Then
            MsgBox(langL(57, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If (fWR Is Nothing) Then
            fWR = New frmWR
            fWR.MdiParent = H1
            fWR.Show()
        Else
            fWR.Visible = True
            fWR.Focus()
        End If
        System.Windows.Forms.Application.DoEvents()
        Dim P As Integer = 0

        Dim PRG As Integer = FO(nx).program
        If FO(nx).POar > 0 Then
            PRG = FO(nx).ar + FO(nx).POProgram
        End If
        With fWR.ListBox1
            .Items.Clear()

            Select Case LV


                Case 2
                    For P = PRG - 1 To 0 Step -1
                        ' {0,2} pads the number to two characters, as in the other
                        ' handlers.
                        .Items.Add(String.Format("{0,2}", (P + 1).ToString()) & " " & langL(41, 1))
                    Next
                Case Else

                    For P = PRG - 1 To 0 Step -1
                        .Items.Add(langL(41, 1) & (P + 1).ToString())
                    Next

            End Select

            .SetSelected(0, True)
        End With
        mpswitch = 22
    End Sub

    ''' <summary>
    ''' Same steps as mnupTDSBT, ending with mpswitch set to 31.
    ''' </summary>
    Private Sub mnupTPBM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupTPBM.Click
        On Error Resume Next
        If (FO(nx).program >= 1 AndAlso nx <> 0) = False Then
            MsgBox(langL(57, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If (fWR Is Nothing) Then
            fWR = New frmWR
            fWR.MdiParent = H1
            fWR.Show()
        Else
            fWR.Visible = True
            fWR.Focus()
        End If
        System.Windows.Forms.Application.DoEvents()
        Dim P As Integer = 0

        Dim PRG As Integer = FO(nx).program
        If FO(nx).POar > 0 Then
            PRG = FO(nx).ar + FO(nx).POProgram
        End If
        With fWR.ListBox1
            .Items.Clear()

            Select Case LV


                Case 2
                    For P = PRG - 1 To 0 Step -1
                        .Items.Add(String.Format("{0,2}", (P + 1).ToString()) & " " & langL(41, 1))
                    Next
                Case Else

                    For P = PRG - 1 To 0 Step -1
                        .Items.Add(langL(41, 1) & (P + 1).ToString())
                    Next

            End Select

            .SetSelected(0, True)
        End With
        mpswitch = 31
    End Sub

    ''' <summary>
    ''' Same steps as mnupTDSBT, ending with mpswitch set to 41.
    ''' </summary>
    Private Sub mnupTPBT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupTPBT.Click
        On Error Resume Next
        If (FO(nx).program >= 1 AndAlso nx <> 0) = False Then
            MsgBox(langL(57, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If (fWR Is Nothing) Then
            fWR = New frmWR
            fWR.MdiParent = H1
            fWR.Show()
        Else
            fWR.Visible = True
            fWR.Focus()
        End If
        System.Windows.Forms.Application.DoEvents()
        Dim P As Integer = 0

        Dim PRG As Integer = FO(nx).program
        If FO(nx).POar > 0 Then
            PRG = FO(nx).ar + FO(nx).POProgram
        End If
        With fWR.ListBox1
            .Items.Clear()

            Select Case LV


                Case 2
                    For P = PRG - 1 To 0 Step -1
                        .Items.Add(String.Format("{0,2}", (P + 1).ToString()) & " " & langL(41, 1))
                    Next
                Case Else

                    For P = PRG - 1 To 0 Step -1
                        .Items.Add(langL(41, 1) & (P + 1).ToString())
                    Next

            End Select

            .SetSelected(0, True)
        End With
        mpswitch = 41
    End Sub

    ''' <summary>
    ''' Checks run in order: no entry selected, then no teams; only when both pass is the form
    ''' shown, created on first use and reused afterwards.
    ''' </summary>
    Private Sub mnuTeamMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTeamMaster.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
        ElseIf FO(nx).teams = 0 Then
            MsgBox(langL(647, 1), MsgBoxStyle.Information)
        Else
            If fTeamMaster Is Nothing Then
                fTeamMaster = New frmTeamMaster
                fTeamMaster.MdiParent = H1
            End If
            fTeamMaster.Show()
        End If

    End Sub

    Private Sub mnupTeamMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupTeamMaster.Click
        ' teamIP is reset on each click so an answer from an earlier run does not carry over.
        teamIP = False
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).Team = False Then Exit Sub
        ' Counts are refreshed here, before Pteams(nx) is read below.
        count_teams()
        Count_Players()
        ' The question is asked only when program is 0 and Pteams(nx) is positive; Yes sets
        ' teamIP.
        If FO(nx).program = 0 AndAlso Pteams(nx) > 0 Then
            Dim a As MsgBoxResult
            a = MsgBox(langL(290, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo, )
            If a = MsgBoxResult.Yes Then teamIP = True
        End If
        ' Printing stops when FO(nx).teams is 0, unless Pteams(nx) is positive and the user
        ' answered Yes above.
        If Pteams(nx) = 0 OrElse Not teamIP Then
            If FO(nx).teams = 0 Then
                MsgBox(langL(647, 1), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If
        If Pteams(nx) Then
        ElseIf teamIP Then
            MsgBox(langL(997, 1), MsgBoxStyle.Exclamation)
            If FO(nx).teams = 0 Then
                Exit Sub
            End If
        End If
        ' teamSPD defaults to 99 and becomes 1 only when cut or dropouts is positive and the user
        ' chooses OK; Cancel keeps 99 and printing still goes ahead.
        teamSPD = 99
        If FO(nx).cut > 0 OrElse FO(nx).dropouts > 0 Then
            Dim a As MsgBoxResult
            a = MsgBox(langL(589, 1), MsgBoxStyle.Question + MsgBoxStyle.OkCancel, )
            If a = MsgBoxResult.Ok Then teamSPD = 1
        End If
        PrintJob("TeamMaster")

    End Sub

    Private Sub mnupActTeams_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupActTeams.Click
        ' count_teams runs before the nx check, so it is called even when the click ends with the
        ' no-entry message.
        count_teams()
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).Team = False Then Exit Sub
        If FO(nx).teams = 0 Then
            MsgBox(langL(647, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Printing needs a nonzero Taktive(nx) in addition to a nonzero teams count.
        If Taktive(nx) = 0 Then
            MsgBox(langL(1034, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        PrintJob("TeamActive")
    End Sub

    Private Sub mnuCollPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCollPrint.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
        ElseIf FO(nx).program = FO(nx).kampf AndAlso FO(nx).POar > 0 Then
            MsgBox(langL(708, 1), MsgBoxStyle.Information)
        Else
            ' With no printers installed the user must confirm; DefaultButton2 makes No the
            ' default, and any answer but Yes stops here.
            If PrinterSettings.InstalledPrinters.Count = 0 Then
                Dim a As MsgBoxResult
                a = MsgBox(langL(1459, 1), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, )
                If a <> MsgBoxResult.Yes Then Exit Sub
            End If
            If fCollPrint Is Nothing Then
                fCollPrint = New frmCollPrint
                fCollPrint.MdiParent = H1
            End If
            fCollPrint.Show()
        End If
    End Sub

    Private Sub mnuCertify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCertify.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
        ElseIf Val(FO(nx).event_sanct) = 1 Then
            MsgBox(langL(2056, 1), MsgBoxStyle.Information)
        Else
            If fCertification Is Nothing Then
                fCertification = New frmCertification
                fCertification.MdiParent = H1
            End If
            fCertification.Show()

        End If
    End Sub
End Class
