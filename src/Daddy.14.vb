' Menu handlers on the main MDI form. Each one checks the FO(nx) record and the shared nx index
' first, and any failed check shows a langL message and stops. Passing handlers then either open a
' child form, fill the shared fWR list and store a code in mpswitch, or recompute and print
' standings through ComputePT and PrintJob. Child forms are either created once and reused, or
' closed and rebuilt on every click. Closing another form is wrapped in Goodbye = True and then
' False, and the flags Provi, CalcSwitch, SelRange, Amateur and swGroupStand are set before each
' print.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Math
Imports System.Drawing.Printing
Partial Public Class Daddy
	Inherits System.Windows.Forms.Form
    Private Sub mnuMatchResults_Click(sender As System.Object, e As System.EventArgs) Handles mnuMatchResults.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).program = 0 Then
            MsgBox(langL(57, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Refused when kampf equals ar, and also refused when program equals kampf.
        If FO(nx).kampf = FO(nx).ar Then
            MsgBox(langL(92, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).program = FO(nx).kampf Then
            MsgBox(langL(1924, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).Team Then
            MsgBox(langL(1052, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Only allowed when pc is True and none of Selim, DoubleElim, DoubleSwiss or tWorld is
        ' set; any one of these gives the same message.
        If Not FO(nx).pc OrElse FO(nx).Selim OrElse FO(nx).DoubleElim OrElse FO(nx).DoubleSwiss OrElse FO(nx).tWorld Then
            MsgBox(langL(54, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Created once and reused: later clicks only call Show on the existing instance, so its
        ' state carries over between openings.
        If fMatchResults Is Nothing Then
            fMatchResults = New frmMatchResults
            fMatchResults.MdiParent = H1
        End If
        fMatchResults.Show()
    End Sub
    Private Sub mnuViewRBP_Click(sender As System.Object, e As System.EventArgs) Handles mnuViewRBP.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).kampf < 1 Then
            MsgBox(langL(22, 1), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' fWR is shared with the PBT, PBP, PBPin and Stansel handlers; an existing instance is
        ' made visible and focused rather than rebuilt, and its list is refilled below.
        If fWR Is Nothing Then
            fWR = New frmWR
            fWR.MdiParent = H1
            fWR.Show()
        Else
            fWR.Visible = True
            fWR.Focus()
        End If

        ' The default count is kampf; when POar is positive it becomes ar + POKampf instead, e.g.
        ' ar 7 and POKampf 2 give 9 entries.
        Dim FHCount As Integer = FO(nx).kampf
        If FO(nx).POar > 0 Then FHCount = FO(nx).ar + FO(nx).POKampf
        fWR.ListBox1.Items.Clear()

        With fWR.ListBox1
            .Items.Clear()
            .BeginUpdate()
            Select Case LV
                Case 2
                    ' Numbers are added in descending order, so index 0 holds the highest number,
                    ' e.g. 9, 8 … 1, and selecting index 0 picks the latest.
                    For i As Integer = FHCount - 1 To 0 Step -1
                        ' With LV = 2 the number comes first, right-aligned to width 2 ("{0,2}"),
                        ' then the text; otherwise the text comes first with the number appended.
                        .Items.Add(String.Format("{0,2}", (i + 1).ToString) + " " + langL(41, 1))
                    Next
                Case Else
                    For i As Integer = FHCount - 1 To 0 Step -1
                        .Items.Add(langL(41, 1) + (i + 1).ToString)
                    Next

            End Select

            .EndUpdate()
            .TopIndex = 0
            ' When POar is 0, the kampf < 1 check above guarantees at least one item to select.
            .SetSelected(0, True)

        End With

        ' This value records which menu filled the list; the handlers sharing fWR set 6, 11, 21,
        ' 10 or 78.
        mpswitch = 6
    End Sub

	Private Sub MenuManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuManual.Click
        ' With On Error Resume Next, any failing statement is skipped and execution carries on
        ' with the next one.
        On Error Resume Next
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		' When Manual is False the click does nothing and shows no message.
		If FO(nx).Manual Then
			' Any open manual form is closed and DoEvents lets the close be processed, so each
			' click gives a fresh frmManual.
			If Not fManual Is Nothing Then
				fManual.Close()
				Application.DoEvents()
			End If
			fManual = New frmManual()
			fManual.MdiParent = H1
            fManual.Show()
        End If
	End Sub

    Private Sub mnuProlong_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProlong.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Only allowed when ar equals kampf and kampf is nonzero; the next check then also refuses
        ' a positive POar.
        If FO(nx).ar <> FO(nx).kampf OrElse FO(nx).kampf = 0 Then
            MsgBox(langL(48, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).ar = FO(nx).kampf AndAlso FO(nx).POar > 0 Then
            MsgBox(langL(1667, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).Selim Then
            MsgBox(langL(708, 1), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' A Prolong already set on the record is refused with a beep.
        If FO(nx).Prolong Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(1665, 1), MsgBoxStyle.Information)
            Exit Sub
        End If

        If fProlong Is Nothing Then
            fProlong = New frmProlong
            fProlong.MdiParent = H1
        End If
        fProlong.Show()
    End Sub
    Private Sub mnuMultiFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMultiFormat.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Unlike most forms here, fMultiFormat is always closed and rebuilt, so no state from a
        ' previous opening survives.
        If Not fMultiFormat Is Nothing Then
            fMultiFormat.Close()
            Application.DoEvents()
        End If
        fMultiFormat = New frmMultiFormat
        fMultiFormat.MdiParent = H1
        fMultiFormat.Show()
    End Sub

    Private Sub mnuQuery_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuery.Click
        ' Count_Players runs before the query form is built, and runs even when nx is 0.
        Count_Players()
        If Not fQuery Is Nothing Then
            ' Goodbye is True only around this Close and is reset straight after.
            Goodbye = True
            fQuery.Close()
            Goodbye = False
        End If
        fQuery = New frmQuery
        fQuery.MdiParent = H1
        fQuery.Show()
    End Sub
    Private Sub mnuDrops_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDrops.Click
        On Error Resume Next
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).program < 1 Then
            MsgBox(langL(57, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Uses And, so both sides are evaluated; the refusal applies only when kampf equals ar and
        ' kampf is positive.
        If FO(nx).kampf = FO(nx).ar And FO(nx).kampf > 0 Then
            MsgBox(langL(92, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' In client-server mode a client leaves silently.
        If swClientServer Then
            If swClient Then Exit Sub
        End If
        ' While Goodbye is True, Button2 is clicked on F2 and R1 and fPlayers is closed; each step
        ' is skipped when its reference is Nothing.
        Goodbye = True
        If Not F2 Is Nothing Then F2.Button2.PerformClick()
        If Not fPlayers Is Nothing Then fPlayers.Close()
        If Not R1 Is Nothing Then R1.Button2.PerformClick()
        Goodbye = False
        If fDrop Is Nothing Then
            fDrop = New frmDrop
            fDrop.MdiParent = H1
        End If
        fDrop.Show()
    End Sub
    Private Sub mnupPBT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupPBT.Click
        On Error Resume Next
        ' Both a program below 1 and nx = 0 give the same message.
        If FO(nx).program < 1 OrElse nx = 0 Then
            MsgBox(langL(57, 1), MsgBoxStyle.Information)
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

        Application.DoEvents()
        Dim i As Integer
        ' Same count rule as the RBP list, but based on program, or ar + POProgram when POar is
        ' positive.
        Dim count As Integer = FO(nx).program
        If FO(nx).POar > 0 Then count = FO(nx).ar + FO(nx).POProgram
        fWR.ListBox1.Items.Clear()
        ' Filled in descending order so index 0 is the highest number; mpswitch 11 marks this
        ' fill.
        For i = count - 1 To 0 Step -1
            fWR.ListBox1.Items.Add(langL(41, 1) + (i + 1).ToString)
        Next
        fWR.ListBox1.SetSelected(0, True)
        mpswitch = 11
    End Sub

    Private Sub mnupNameRanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupNameRanges.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If asp(nx) = 0 Then
            MsgBox(langL(31, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' With no installed printer the user is asked Yes/No with No as the default; any answer
        ' except Yes cancels.
        If PrinterSettings.InstalledPrinters.Count = 0 Then
            Dim _FLAG As MsgBoxResult = MsgBox(langL(1459, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
            If _FLAG <> MsgBoxResult.Yes Then
                Return
            End If
        End If


        If fFixedRanges Is Nothing Then
            fFixedRanges = New frmFixedRanges
            fFixedRanges.MdiParent = H1
        End If
        fFixedRanges.Show()
    End Sub

    Private Sub mnupCancelFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupCancelFont.Click
        On Error Resume Next
        ' The message only reports whether a font name or a positive size was set; both values are
        ' cleared in either case.
        If BrugerFont = "" And Not BrugerFS > 0 Then
            MsgBox(langL(1593, 1), MsgBoxStyle.Information)
        Else
            MsgBox(langL(13, 1), MsgBoxStyle.Information)
        End If
        BrugerFont = ""
        BrugerFS = 0
    End Sub
    Private Sub mnupPBP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupPBP.Click
        On Error Resume Next
        If FO(nx).program < 1 OrElse nx = 0 Then
            MsgBox(langL(57, 1), MsgBoxStyle.Information)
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
        Application.DoEvents()
        Dim i As Integer
        ' Same list as the PBT handler; only the mpswitch value (21) differs.
        Dim count As Integer = FO(nx).program
        If FO(nx).POar > 0 Then count = FO(nx).ar + FO(nx).POProgram
        fWR.ListBox1.Items.Clear()
        For i = count - 1 To 0 Step -1
            fWR.ListBox1.Items.Add(langL(41, 1) + (i + 1).ToString)
        Next
        fWR.ListBox1.SetSelected(0, True)
        mpswitch = 21
    End Sub
    Private Sub mnupPBPin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupPBPin.Click
        On Error Resume Next
        If FO(nx).program < 1 OrElse nx = 0 Then
            MsgBox(langL(57, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' When MultiPlayerMagic is set the handler exits without a message.
        If FO(nx).MultiPlayerMagic Then Exit Sub
        If fWR Is Nothing Then
            fWR = New frmWR
            fWR.MdiParent = H1
            fWR.Show()
        Else
            fWR.Visible = True
            fWR.Focus()
        End If
        Application.DoEvents()
        Dim i As Integer
        Dim count As Integer = FO(nx).program
        If FO(nx).POar > 0 Then count = FO(nx).ar + FO(nx).POProgram
        fWR.ListBox1.Items.Clear()
        For i = count - 1 To 0 Step -1
            fWR.ListBox1.Items.Add(langL(41, 1) + (i + 1).ToString)
        Next
        fWR.ListBox1.SetSelected(0, True)
        ' Code 10 distinguishes this fill from the otherwise identical PBT (11) and PBP (21)
        ' lists.
        mpswitch = 10
    End Sub

    Private Sub mnupStandings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupStandings.Click
        On Error Resume Next
        If FO(nx).kampf < 1 OrElse nx = 0 Then
            MsgBox(langL(22, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Selim and DoubleElim leave silently; Afslut_resultater runs first whenever program
        ' differs from kampf.
        If FO(nx).Selim = True OrElse FO(nx).DoubleElim Then Exit Sub
        If FO(nx).program <> FO(nx).kampf Then Afslut_resultater()

        ' Unlike the Ama and Age handlers, which recompute only when CalcSwitch is True, this one
        ' always recomputes with mpswitch 1, Provi False and CalcSwitch False, under a wait
        ' cursor.
        Cursor = Cursors.WaitCursor
        mpswitch = 1
        Provi = False
        CalcSwitch = False
        ComputePT()
        Cursor = Cursors.Default

        If FO(nx).kampf = 0 AndAlso FO(nx).tWorld AndAlso FO(nx).Team Then
            Provi = False
            mpswitch = 1
            SelRange = False
            swGroupStand = False
            PrintJob("PrintTStandings")
        Else
            ' Amateur and SelRange are reset and any range form is closed, so a plain full
            ' standings print results.
            Amateur = False
            SelRange = False
            If Not fStanRange Is Nothing Then
                Goodbye = True
                fStanRange.Close()
                Goodbye = False
            End If
            swGroupStand = False
            ' Individual events print PrintStandings and team events print PrintTStandings.
            If FO(nx).Team = False Then
                PrintJob("PrintStandings")
            Else
                PrintJob("PrintTStandings")
            End If
        End If
    End Sub
    Private Sub mnupStansel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupStansel.Click
        On Error Resume Next
        swGroupStand = False
        ' Needs at least two kampf entries, one more than the other standings menus.
        If FO(nx).kampf < 2 OrElse nx = 0 Then
            MsgBox(langL(22, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        SelRange = False
        If Not fStanRange Is Nothing Then
            Goodbye = True
            fStanRange.Close()
            Goodbye = False
        End If
        Amateur = False
        If FO(nx).Team = False Then
            ' Individual pc events without Selim get a list of kampf … 1 to pick from, marked with
            ' mpswitch 78, instead of printing directly; other individual events print straight
            ' away.
            If FO(nx).kampf > 1 AndAlso FO(nx).pc AndAlso Not FO(nx).Selim Then
                If fWR Is Nothing Then
                    fWR = New frmWR
                    fWR.MdiParent = H1
                    fWR.Show()
                Else
                    fWR.Visible = True
                    fWR.Focus()
                End If
                Application.DoEvents()
                fWR.ListBox1.Items.Clear()
                For i As Integer = FO(nx).kampf - 1 To 0 Step -1
                    fWR.ListBox1.Items.Add(langL(41, 1) + CStr(i + 1))
                Next
                fWR.ListBox1.SelectedIndex = 0
                mpswitch = 78
            Else
                PrintJob("PrintStandings")
            End If
        Else
            PrintJob("PrintTStandings")
        End If
    End Sub


    Private Sub mnupStanRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupStanRange.Click

        On Error Resume Next
        ' Message 46 covers both no nx and no kampf; fewer than 4 kampf entries gives message 746.
        If nx = 0 OrElse FO(nx).kampf < 1 Then
            MsgBox(langL(46, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If nx > 0 Then
            If FO(nx).kampf < 4 Then
                MsgBox(langL(746, 1), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        swGroupStand = False
        ' The range's rounds are counted, not those of an earlier round's standings (88).
        mpswitch = 1
        ' fStanRange is reused here, but the other standings handlers close it under Goodbye
        ' before they print.
        If fStanRange Is Nothing Then
            fStanRange = New frmStanRange1
            fStanRange.MdiParent = H1
        End If
        fStanRange.Show()
    End Sub
    Private Sub mnupStanAma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupStanAma.Click
        On Error Resume Next
        If FO(nx).kampf < 1 OrElse nx = 0 Then
            MsgBox(langL(22, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' The only handler that sets Amateur to True; the other standings menus reset it to False.
        Amateur = True
        SelRange = False
        If Not fStanRange Is Nothing Then
            Goodbye = True
            fStanRange.Close()
            Goodbye = False
        End If
        ' Points are recomputed only when CalcSwitch is True, using the same flag settings as the
        ' main standings handler.
        If CalcSwitch Then
            mpswitch = 1
            Provi = False
            CalcSwitch = False
            ComputePT()
        End If
        swGroupStand = False
        If FO(nx).Team = False Then
            PrintJob("PrintStandings")
        Else
            PrintJob("PrintTStandings")
        End If
    End Sub
    Private Sub mnupStanAge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupStanAge.Click
        On Error Resume Next
        If FO(nx).kampf < 1 OrElse nx = 0 Then
            MsgBox(langL(22, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        SelRange = False
        If Not fStanRange Is Nothing Then
            Goodbye = True
            fStanRange.Close()
            Goodbye = False
        End If
        Amateur = False
        If CalcSwitch Then
            mpswitch = 1
            Provi = False
            CalcSwitch = False
            ComputePT()
        End If
        ' The only handler that sets swGroupStand to True, and it prints PrintStandings even for
        ' team events.
        swGroupStand = True
        PrintJob("PrintStandings")
    End Sub
    Private Sub mnuTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTable.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If fStartingTable Is Nothing Then
            fStartingTable = New frmStartingTable
            fStartingTable.MdiParent = H1
        End If
        fStartingTable.Show()
    End Sub
    Private Sub mnuNotepad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNotepad.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        Try
            ' The path is swissdir + ident + "323.txt"; if Shell throws, fileNotePad(nx) is
            ' deleted and named in the message.
            Shell("c:\windows\notepad.exe " + swissdir + FO(nx).ident + "323.txt", AppWinStyle.NormalFocus)
        Catch ex As Exception
            File.Delete(fileNotePad(nx))
            MsgBox(langL(1846, 1) + vbCrLf + fileNotePad(nx) + langL(1847, 1), MsgBoxStyle.Information)
        End Try
    End Sub

    Private Sub mnuPenalties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPenalties.Click
        On Error Resume Next
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If asp(nx) = 0 Then
            MsgBox(langL(31, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Penalties need asp(nx) to be nonzero and sanct to be True.
        If FO(nx).sanct = False Then
            MsgBox(langL(21, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If fPenalties Is Nothing Then
            fPenalties = New frmPenalties
            fPenalties.MdiParent = H1
        End If
        fPenalties.Show()
    End Sub

    Private Sub mnuSAP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSAP.Click
        On Error Resume Next
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If asp(nx) < 1 Then
            MsgBox(langL(31, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Team events also need at least one entry in teams before seats can be assigned.
        If FO(nx).Team AndAlso FO(nx).teams < 1 Then
            MsgBox(langL(647, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If fSeatAll Is Nothing Then
            fSeatAll = New frmSeatAll
            fSeatAll.MdiParent = H1
        End If
        fSeatAll.Show()
    End Sub
End Class
