Option Strict Off
Option Explicit On

Imports System.Drawing.Printing.PrinterSettings

Partial Public Class Daddy
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Menu handlers that open seating and slip windows or start printed player lists for the event
	''' selected by nx. Each handler checks its conditions in turn: an event is selected, then a
	''' player count (asp, Enrolled or PreRegistered) is nonzero, plus other per-event flags. The
	''' first failing check shows a langL message or leaves quietly. Otherwise the handler either
	''' shows one MDI child of H1, created on first use and reused after, or sets the shared
	''' PreRegSwitch and then calls PrintJob with a report name. The pre-registration handlers call
	''' Count_Players first, so PreRegistered reflects current data.
	''' </summary>
	Private Sub mnuSAT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSAT.Click
		' With On Error Resume Next, any failing statement below is skipped and the next one still
		' runs, so no error reaches the user.
		On Error Resume Next
		' Only the first failing condition shows a message. For example, with nx = 2 and asp(2) =
		' 0, message 31 appears and the team count is never looked at.
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf asp(nx) < 1 Then 
			MsgBox(langL(31, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf FO(nx).teams < 1 Then 
			MsgBox(langL(647, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		Else
			' The form is created once and kept in fSeatAll as an MDI child of H1; later clicks
			' show that same instance.
			If fSeatAll Is Nothing Then
				fSeatAll = New frmSeatAll
				' MdiParent is assigned before Show, so the form opens inside H1 rather than as a
				' separate top-level window.
				fSeatAll.MdiParent = H1
			End If
			fSeatAll.Show()
		End If
	End Sub
	''' <summary>
	''' Prints the Players1 report in variant 1 once an event is selected and asp(nx) is not zero.
	''' </summary>
	Private Sub pmnuPBN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuPBN.Click
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf asp(nx) = 0 Then 
			MsgBox(langL(31, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		Else
			' PreRegSwitch picks the list variant in this class: 1 by name or number, 2 by
			' country, 3 by professional status, 4 by spread, 5 by age, 6 by carried points.
			PreRegSwitch = 1
			PrintJob("Players1")
		End If
	End Sub
	''' <summary>
	''' Same checks, report and variant as pmnuPBN_Click, except that AcPl is set before PrintJob
	''' runs.
	''' </summary>
	Private Sub pmnuAct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuAct.Click
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf asp(nx) = 0 Then 
			MsgBox(langL(31, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		Else
			PreRegSwitch = 1
			' Nothing in this class sets AcPl back to False, so it stays True for prints started
			' after this one.
			AcPl = True
			PrintJob("Players1")
		End If
	End Sub
	''' <summary>
	''' Prints Players1 in variant 3, but only for events whose sanct flag is set.
	''' </summary>
	Private Sub pmnuPbP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuPbP.Click
		' Unsanctioned events leave here silently, before the nx = 0 test and before any message
		' is shown.
		If Not FO(nx).sanct Then Exit Sub
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf asp(nx) = 0 Then 
			MsgBox(langL(31, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		Else
			PreRegSwitch = 3
			PrintJob("Players1")
		End If
	End Sub
	''' <summary>
	''' Prints the PlayersPod report for draft, non-team events that have players and at least one
	''' pod.
	''' </summary>
	Private Sub pmnuPlayersPod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuPlayersPod.Click
		' Team events leave silently, and events that are not drafts only beep; the later checks
		' run only for draft events.
		If FO(nx).Team Then Exit Sub
        If Not FO(nx).Draft Then
            System.Media.SystemSounds.Beep.Play()
        ElseIf nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
        ElseIf asp(nx) = 0 Then
            MsgBox(langL(31, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
        ElseIf FO(nx).pods = 0 Then
            MsgBox(langL(839, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
        Else
            Call PrintJob("PlayersPod")
        End If
	End Sub
	''' <summary>
	''' Prints the pre-registration list in variant 1 after checking there is something to list.
	''' </summary>
	Private Sub pmnuPreName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuPreName.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
        Else
            ' The counts are refreshed before PreRegistered(nx) is read, so the check below sees
            ' current data.
            Call Count_Players()
            ' Team events are checked on their team count rather than on pre-registered players.
            If FO(nx).Team = False Then
                If PreRegistered(nx) = 0 Then
                    MsgBox(langL(711, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                    Exit Sub
                End If
            Else
                If FO(nx).teams = 0 Then
                    System.Media.SystemSounds.Beep.Play()
                    MsgBox(langL(647, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If

            ' Both team and individual events reach this point with the same variant and report
            ' name.
            PreRegSwitch = 1
            Call PrintJob("PreReg")
        End If
	End Sub
	''' <summary>
	''' Prints the PreReg report in variant 2. There is no team branch here, so team events are
	''' checked on PreRegistered(nx) like any other event.
	''' </summary>
	Private Sub pmnuPreCC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuPreCC.Click
		Call Count_Players()
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf PreRegistered(nx) = 0 Then 
			MsgBox(langL(711, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		Else
			PreRegSwitch = 2
			Call PrintJob("PreReg")
		End If
	End Sub
	''' <summary>
	''' Prints PlayersAB from pre-registered players after the usual selection and count checks.
	''' </summary>
	Private Sub pmnuPreByes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuPreByes.Click
		Call Count_Players()
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf PreRegistered(nx) = 0 Then 
			MsgBox(langL(711, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		Else
			' PreRegSwitch is not assigned on this path, so it keeps whatever value the last
			' handler left.
			Call PrintJob("PlayersAB")
		End If
	End Sub
	''' <summary>
	''' Prints the PreReg report in variant 3 when the freshly counted PreRegistered(nx) is not
	''' zero.
	''' </summary>
	Private Sub pmnuPrePro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuPrePro.Click
		Call Count_Players()
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf PreRegistered(nx) = 0 Then 
			MsgBox(langL(711, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		Else
			PreRegSwitch = 3
			Call PrintJob("PreReg")
		End If
	End Sub
	''' <summary>
	''' Same as pmnuPreName_Click for individual events, but team events are tested on
	''' PreRegistered(nx) instead of their team count.
	''' </summary>
	Private Sub pmnuPreNumber_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuPreNumber.Click
		Call Count_Players()
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf PreRegistered(nx) = 0 Then 
			MsgBox(langL(711, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		Else
			PreRegSwitch = 1
			Call PrintJob("PreReg")
		End If
	End Sub
	''' <summary>
	''' Prints the PreReg report in variant 4 when pre-registered players exist.
	''' </summary>
	Private Sub pmnuPreSpread_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuPreSpread.Click
		Call Count_Players()
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf PreRegistered(nx) = 0 Then 
			MsgBox(langL(711, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		Else
			PreRegSwitch = 4
			Call PrintJob("PreReg")
		End If
	End Sub
	''' <summary>
	''' Prints the PreReg report in variant 5 when pre-registered players exist.
	''' </summary>
	Private Sub pmnuPreAge_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuPreAge.Click
		Call Count_Players()
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf PreRegistered(nx) = 0 Then 
			MsgBox(langL(711, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		Else
			PreRegSwitch = 5
			Call PrintJob("PreReg")
		End If
	End Sub
	''' <summary>
	''' Prints the PreReg report in variant 6 when pre-registered players exist.
	''' </summary>
	Private Sub pmnuPreCarried_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuPreCarried.Click
		Call Count_Players()
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf PreRegistered(nx) = 0 Then 
			MsgBox(langL(711, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		Else
			PreRegSwitch = 6
			Call PrintJob("PreReg")
		End If
	End Sub
	''' <summary>
	''' Opens the fixed seating window, kept in fFixedSeating, for a selected event with players.
	''' </summary>
	Private Sub mnuFixedSeating_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFixedSeating.Click
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf asp(nx) = 0 Then 
			MsgBox(langL(31, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf (FO(nx).kampf = FO(nx).ar And FO(nx).kampf > 0) Then 
			MsgBox(langL(92, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf FO(nx).MultiPlayerMagic Then 
			Exit Sub
		Else
			If fFixedSeating Is Nothing Then
				fFixedSeating = New frmFixedSeating
				fFixedSeating.MdiParent = H1
			End If
			fFixedSeating.Show()
		End If
	End Sub
	''' <summary>
	''' Opens the slips window once the event has a program value of at least 1.
	''' </summary>
	Private Sub pmnuSlips_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuSlips.Click
		Dim Msg As MsgBoxResult
		On Error Resume Next
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf FO(nx).program < 1 Then 
			MsgBox(langL(57, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
        ElseIf InstalledPrinters.Count = 0 Then
            Msg = MsgBox(langL(1459, 1), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
            If Msg = MsgBoxResult.No Then Exit Sub
            If fSlips Is Nothing Then
                fSlips = New frmSlips
                fSlips.MdiParent = H1
            End If
            fSlips.Show()
        Else
            If fSlips Is Nothing Then
                fSlips = New frmSlips
                fSlips.MdiParent = H1
            End If
            fSlips.Show()
		End If
	End Sub
	''' <summary>
	''' Prints Players2 when Enrolled(nx) is not zero. Errors in the checks or the print are skipped
	''' because of On Error Resume Next.
	''' </summary>
	Private Sub pmnuMasterList_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuMasterList.Click
		On Error Resume Next
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf Enrolled(nx) = 0 Then 
			MsgBox(langL(31, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		Else
			Call PrintJob("Players2")
		End If
	End Sub
	''' <summary>
	''' Prints PlayersCC for non-team events. Team events leave before the selection check and see
	''' no message.
	''' </summary>
	Private Sub pmnuPlayersCC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuPlayersCC.Click
		If FO(nx).Team Then Exit Sub
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf Enrolled(nx) < 1 Then 
			MsgBox(langL(31, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		Else
			Call PrintJob("PlayersCC")
		End If
	End Sub
	''' <summary>
	''' Prints PlayersAB from enrolled players rather than pre-registered ones, so it needs
	''' Enrolled(nx) to be nonzero.
	''' </summary>
	Private Sub pmnuPlayersByes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuPlayersByes.Click
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf Enrolled(nx) = 0 Then 
			MsgBox(langL(31, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		Else
			Call PrintJob("PlayersAB")
		End If
	End Sub
	''' <summary>
	''' Prints the PlayersPro report once an event is selected and has enrolled players.
	''' </summary>
	Private Sub pmnuPlayersPro_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pmnuPlayersPro.Click
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		ElseIf Enrolled(nx) = 0 Then 
			MsgBox(langL(31, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
		Else
			Call PrintJob("PlayersPro")
		End If
	End Sub
End Class
