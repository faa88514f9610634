' Two menu handlers on the main MDI form decide what happens when the operator asks for the next
' pairings or for standings of the current event FO(nx). The pairing handler checks event dates
' and closes or flushes open result and standings windows. It recomputes points when flagged, then
' tests the round counters (program, kampf, ar, res and the PO playoff counters) in order. Each
' test either stops with a message, deletes the current pairings, or jumps to a label that opens
' one pairing window: result entry, draft pods, Swiss, single elimination or playoff. Goodbye is
' raised while other windows are closed from code and lowered afterwards; Provi, CalcSwitch and
' mpswitch are reset before any recomputation of points. The standings handler picks the game
' format index, then shows final standings directly or provisional ones through another menu.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class Daddy
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region

	'UPGRADE_WARNING: Event mnuPair.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub mnuPair_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPair.Click
		' With On Error Resume Next a failing statement is skipped and execution continues, so
		' errors below never abort the handler; nx = 0 means no event is selected.
		On Error Resume Next
		If nx = 0 Then
			MsgBox(langL(1, iLang), MsgBoxStyle.Information)
			Exit Sub
		End If
		' A sanctioned event needs valid start and end dates, otherwise the setup window is opened
		' (reusing any existing instance) so they can be corrected.
		If FO(nx).sanct Then
			If ValidEventDate(FO(nx).event_date) = True And ValidEventDate(FO(nx).EventEndDate) = True Then
			Else
				MsgBox(langL(962, iLang), MsgBoxStyle.Information)
				If fSetup Is Nothing Then
					fSetup = New frmSetup
					fSetup.MdiParent = H1
				End If
				fSetup.Show()
				Exit Sub
			End If
			Dim eUDate, eEUDate As Date
			eUDate = ConvertDCIdate(FO(nx).event_date)
			eEUDate = ConvertDCIdate(FO(nx).EventEndDate)
			' The converted dates must also pass ValidPairingDate before any pairing work starts.
			If Not ValidPairingDate(eUDate, eEUDate) Then
				My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
				MsgBox(langL(1019, iLang), MsgBoxStyle.Exclamation)
				Exit Sub
			End If
		End If
		Dim Rmtx(,) As Integer
		Dim telm, p, t As Integer
		Dim msg1 As String
		' Goodbye stays True while the result windows are shut through their Button2 and the
		' standings window is closed.
		Goodbye = True
		If Not R1 Is Nothing Then
			R1.Button2.PerformClick()
		End If
		If Not R3 Is Nothing Then
			R3.Button2.PerformClick()
		End If
		If Not fStandings Is Nothing Then
			fStandings.Close()
		End If
		' Provisional or stale points are recomputed as final points (Provi off, mpswitch 1) so
		' pairing uses the current scores.
		If Provi = True Or CalcSwitch = True Then
			Provi = False
			mpswitch = 1
			ComputePT()
			CalcSwitch = False
		End If
		Goodbye = False
		' A double elimination event skips every check below: its window is shown and its Button1
		' pressed to start pairing.
		If FO(nx).DoubleElim Then
			If fDouble Is Nothing Then
				fDouble = New frmDouble
				fDouble.MdiParent = H1
			End If
			fDouble.Show()
			fDouble.Button1.PerformClick()
			Exit Sub
		End If
		' Before the first round is paired, the F2 window is also shut through its Button2 with
		' Goodbye raised.
		If FO(nx).program = 0 Then
			If Not F2 Is Nothing Then
				Goodbye = True
				F2.Button2.PerformClick()
				Goodbye = False
			End If
		End If
		' Player counts, and team counts for team events, are refreshed before asp(nx) is tested;
		' fewer than one player stops here.
		Count_Players()
		If FO(nx).Team Then
			count_teams()
		End If
		If nx = 0 Then
			MsgBox(langL(1, iLang), MsgBoxStyle.Information)
			Exit Sub
		End If
		If asp(nx) < 1 Then
			My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Exclamation)
			MsgBox(langL(31, iLang), MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		' A single elimination event with exactly 8 active players, no round yet paired and
		' selimasp(nx) = 0 goes straight to the single elimination window.
		If FO(nx).program = 0 And Aktive(nx) = 8 And selimasp(nx) = 0 Then
			If FO(nx).Selim = True Then
				If FO(nx).DoubleElim = True Then
					'single elimination
				Else
					GoTo SingleElim
				End If
			End If
		End If
		' When a double Swiss event has paired exactly kampf rounds and 2, 4 or 8 players are
		' active, the operator may move to the playoff: Yes sets ar to kampf, saves, updates the
		' status and opens the playoff window.
		If FO(nx).DoubleSwiss Then
			If FO(nx).program = FO(nx).kampf Then
				If FO(nx).program > 0 Then
					If selimasp(nx) = 0 Then
						Select Case Aktive(nx)
							Case 2, 4, 8
								Dim response As MsgBoxResult = MsgBox(CStr(Aktive(nx)) & langL(1935, iLang), vbYesNo + vbQuestion + vbDefaultButton2)
								If response = vbYes Then
									If FO(nx).kampf > 0 Then
										FO(nx).ar = FO(nx).kampf
									End If
									SaveFO()
									'update status
									OpdatStatus()
									GoTo lasr
								Else
								End If
						End Select
					End If
				End If
			End If
		End If
		' kampf equal to ar means the planned rounds are done; apart from single elimination or
		' events with playoff rounds, pairing stops, and the second line is added only while ar is
		' more than five below MaxRounds (for example ar 10 with MaxRounds 20 gives 10 < 15).
		If FO(nx).kampf = FO(nx).ar Then
			If FO(nx).kampf > 0 Then
				If FO(nx).Selim Then
				Else
					If FO(nx).POar Then
					Else
						msg1 = langL(4, iLang) & Chr(13) & Chr(10)
						If FO(nx).ar < (MaxRounds - 5) Then
							msg1 = msg1 & langL(5, iLang)
						End If
						MsgBox(msg1, MsgBoxStyle.Information)
						Exit Sub
					End If
				End If
			End If
		End If
		'playoffs begin
		If FO(nx).POar > 0 Then
			' Once playoff pairings exist, this block always exits: it pairs the next playoff
			' round only when the paired and finished playoff counts match and are below POar,
			' exits silently when pairings are outstanding, and otherwise shows a message.
			If FO(nx).POProgram > 0 Then
				If FO(nx).POKampf < FO(nx).POar And FO(nx).POProgram = FO(nx).POKampf Then
					'delete current playoff pairigs
					System.Windows.Forms.Application.DoEvents()
					PlayoffPairing()
					Exit Sub
				Else
					If FO(nx).POProgram > FO(nx).POKampf Then
						Exit Sub
					Else
						MsgBox(langL(1557, iLang), MsgBoxStyle.Information)
						Exit Sub
					End If
				End If
			End If
		End If
		' program above kampf means a round is already paired; res equal to program means its
		' results are recorded, so the operator may delete those pairings and is then asked
		' whether to pair the following round.
		If FO(nx).program > FO(nx).kampf Then
			If FO(nx).res = FO(nx).program Then
				My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
				Dim response As MsgBoxResult
				Select Case LV
					Case 4
						msg1 = "Die Ergebnisse von Runde " & FO(nx).program.ToString & " wurden eingetragen." & Chr(13) & Chr(10)
					Case Else
						msg1 = langL(6, iLang) & FO(nx).program.ToString & Chr(13) & Chr(10)
				End Select
				msg1 = msg1 & langL(7, iLang)
				response = MsgBox(msg1, MsgBoxStyle.OkCancel + MsgBoxStyle.Question, langL(8, iLang))
				If response = vbCancel Then
					Exit Sub
				Else
					Me.Cursor = Cursors.WaitCursor
					DeleteCurrentPairings()
					Me.Cursor = Cursors.Default
					msg1 = langL(9, iLang) & (FO(nx).program + 1).ToString & langL(10, iLang)
					msg1 = msg1 & Chr(13) & Chr(10) & langL(1354, iLang) & (FO(nx).program + 1) & " ?"
					response = MsgBox(msg1, MsgBoxStyle.ApplicationModal + MsgBoxStyle.YesNo + MsgBoxStyle.Question)
					If response = vbNo Then
						Select Case LV
							Case 4
								MsgBox(langL(1461, iLang) & FO(nx).program.ToString & " aktuell ist.", MsgBoxStyle.Information)
							Case Else
								MsgBox(langL(1461, iLang) & FO(nx).program.ToString, MsgBoxStyle.Information)
						End Select
						' Declining right after deleting the first-round pairings makes the
						' pre-registration menus and, outside world events, the rating import and
						' bye menus visible again.
						If FO(nx).program = 0 Then
							If UserConfig.PreRegistration = True Then
								H1.mnuViewPreReg.Visible = True
								H1.pmnuPreReg.Visible = True
							End If
							If UserConfig.AwardedByes = False And UserConfig.TeamAwardedByes = False Then
							Else
								If FO(nx).tWorld Then
								Else
									H1.mnuImportRatings.Visible = True
									H1.mnuCalcAwardByes.Visible = True
								End If
							End If
						End If
						Exit Sub
					End If
				End If
			Else
				' Results are not complete here, so the confirmation defaults to Cancel
				' (DefaultButton2) before the pairings are deleted.
				My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
				Dim response As MsgBoxResult = MsgBox(langL(12, iLang) & FO(nx).program.ToString, MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, langL(122, iLang))
				If response = vbCancel Then
					Exit Sub
				Else
					Me.Cursor = Cursors.WaitCursor
					System.Windows.Forms.Application.DoEvents()
					DeleteCurrentPairings()
					Me.Cursor = Cursors.Default
					msg1 = langL(1354, iLang) & (FO(nx).program + 1).ToString
					Dim response1 As MsgBoxResult = MsgBox(msg1, MsgBoxStyle.YesNo + MsgBoxStyle.Question)
					If response1 = vbNo Then
						Select Case LV
							Case 4
								MsgBox(langL(1461, iLang) & FO(nx).program.ToString & " aktuell ist.", MsgBoxStyle.Information)
							Case Else
								MsgBox(langL(1461, iLang) & FO(nx).program.ToString, MsgBoxStyle.Information)
						End Select
						If UserConfig.PreRegistration Then
							If FO(nx).program = 0 Then
								H1.mnuViewPreReg.Visible = True
								H1.pmnuPreReg.Visible = True
							End If
							H1.mnuImportPre.Visible = True
							H1.MenuItem30.Visible = True
						End If
						' This runs after the pre-registration block, so unsanctioned team events
						' keep the import menus hidden even when pre-registration is enabled.
						If FO(nx).Team = True And FO(nx).sanct = False Then
							H1.mnuImportPre.Visible = False
							H1.MenuItem30.Visible = False
						End If
						If FO(nx).Team Then
							If fTeam Is Nothing Then
								fTeam = New frmTeam
								fTeam.MdiParent = H1
							End If
							fTeam.Show()
						End If
						Exit Sub
					End If
				End If
			End If
			' Saves the event record after the pairings were deleted and the operator chose to go
			' on.
			SaveFO()
		Else
			' With no outstanding pairing, the event's kold and bold data files are deleted; the
			' wait cursor is only set for the first round.
			If FO(nx).kampf = 0 Then
				Me.Cursor = Cursors.WaitCursor
				System.Windows.Forms.Application.DoEvents()
			End If
			File.Delete(swissdir & FO(nx).ident & "kold" & ".dat")
			File.Delete(swissdir & FO(nx).ident & "bold" & ".dat")
		End If
		' A draft event needs at least six active players to pair its first round.
		If FO(nx).Draft Then
			If FO(nx).kampf = 0 Then
				If Aktive(nx) < 6 Then
					My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
					Me.Cursor = Cursors.Default
					My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
					MsgBox(langL(837, iLang), MsgBoxStyle.Exclamation)
					Exit Sub
				End If
			End If
		End If
		' Range selection is cleared and the remaining pairing and match windows are closed with
		' Goodbye raised.
		SelRange = False
		Goodbye = True
		If Not fStanRange Is Nothing Then
			fStanRange.Close()
		End If
		If Not F2 Is Nothing Then
			F2.Button2.PerformClick()
		End If
		If Not M1 Is Nothing Then
			M1.Close()
		End If
		If Not M2 Is Nothing Then
			M2.Close()
		End If
		Goodbye = False
		Me.Cursor = Cursors.Default
		' A plain individual Swiss event (not draft, team or single elimination) goes straight to
		' the Swiss pairing window.
		If FO(nx).Draft = False And FO(nx).Team = False And FO(nx).Selim = False Then
			'swiss randomn pairing for rd 2 and higher
			GoTo SchutzLand
		End If
		'check team or individual
		If FO(nx).Team Then
			'check if teams have been entered
			If FO(nx).teams = 0 Then
				My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
				MsgBox(langL(948, iLang), MsgBoxStyle.Exclamation)
				Exit Sub
			End If
			Me.Cursor = Cursors.WaitCursor
			System.Windows.Forms.Application.DoEvents()
			' Rmtx(team, seat) counts active, enrolled players with status 0 per team seat, and
			' column team_size + 1 holds each team's total; row and column 0 stay unused.
			ReDim Rmtx(FO(nx).teams + 1, FO(nx).team_size + 2)
			For p = 1 To asp(nx)
				telm = p
				If Players(telm).Drop = 0 And Players(telm).Enrolled = 1 Then
					If Players(telm).Status = 0 Then
						If Players(telm).Team > 0 And Players(telm).Team <= FO(nx).teams Then
							If Players(telm).TeamSeed > 0 And Players(telm).TeamSeed <= FO(nx).team_size Then
								Rmtx(Players(telm).Team, Players(telm).TeamSeed) = Rmtx(Players(telm).Team, Players(telm).TeamSeed) + 1
							End If
						End If
					End If
				End If
			Next
			Dim ib As Integer
			For p = 1 To FO(nx).teams
				ib = p
				If Team(ib).Drop = 0 And Team(ib).enrolled = 1 Then
					If Team(ib).Status = 0 Then
						For t = 1 To FO(nx).team_size
							Rmtx(p, FO(nx).team_size + 1) = Rmtx(p, FO(nx).team_size + 1) + Rmtx(p, t)
						Next
					End If
				End If
			Next
			' The first active team whose total differs from team_size stops the check: with
			' team_size 3 and players only at seats 1 and 2 the total is 2, so that team is
			' reported.
			Dim te As Integer
			te = 0
			For p = 1 To FO(nx).teams
				ib = p
				If Team(ib).Drop = 0 And Team(ib).enrolled = 1 Then
					If Team(ib).Status = 0 Then
						'complete team
						If Rmtx(p, FO(nx).team_size + 1) <> FO(nx).team_size Then
							My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
							te = p
							MsgBox(langL(777, iLang) & " " & CStr(p) & langL(965, iLang), MsgBoxStyle.Information)
							GoTo TESTENDE
						End If
					End If
				End If
			Next
' An incomplete team opens the team window scrolled to that team; otherwise the ordered team
' pairing window is closed.
TESTENDE:
			Me.Cursor = Cursors.Default
			System.Windows.Forms.Application.DoEvents()
			If te > 0 Then
				If fTeam Is Nothing Then
					fTeam = New frmTeam
					fTeam.MdiParent = H1
				End If
				fTeam.Show()
				fTeam.VScrollBar1.Value = te
				Exit Sub
			Else
				If Not fOrdPairT Is Nothing Then
					Goodbye = True
					fOrdPairT.Close()
					Goodbye = False
				End If
			End If
			' For a single elimination team event, the first round sets ar to the number of
			' rounds, rounding the team count up to a power of two: 8 teams give 3, and 6 teams
			' run the loop to z2 = 8 with L3 = 4, so plog = 3.
			If FO(nx).Selim = True Then
				If FO(nx).kampf = 0 Then
					'pairing disticnt by 2
					count_teams()
					Dim L2, t3, plog As Integer
					t3 = Taktive(nx)
					plog = 0
					If t3 = 2 Then plog = 1
					For L2 = 2 To 9
						If t3 = 2 ^ L2 Then
							plog = L2
						End If
					Next
					If plog = 0 Then
						Dim L3 As Integer
						Dim z2 As Integer
						L3 = 2
						Do
							z2 = (2 ^ L3)
							L3 = L3 + 1
						Loop Until z2 > t3
						plog = L3 - 1
					End If
					FO(nx).ar = plog
					SaveFO()
					GoTo SingleElim
				Else
					' After the first round, selimasp(nx) = 0 opens the single elimination window;
					' otherwise the result window is opened for pairing the bye.
					If selimasp(nx) = 0 Then
						GoTo SingleElim
					Else
						'random pairing for bye
						GoTo pairpl
					End If
				End If
			Else
				If selimasp(nx) = 0 Then
					GoTo SchutzLand
					'swiss pairing for regular events
				Else
					'random pairing for bye
					GoTo pairpl
				End If
			End If
		End If
		' A draft event needs pods; the message differs before and after the first round, and an
		' open pod pairing control window just gets focus instead of a new pairing.
		If FO(nx).Draft = True Then
			If FO(nx).pods = 0 Then
				If FO(nx).kampf = 0 Then
					My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
					MsgBox(langL(844, iLang), MsgBoxStyle.Information)
					Exit Sub
				Else
					My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
					MsgBox(langL(845, iLang), MsgBoxStyle.Exclamation)
					Exit Sub
				End If
			End If
			Goodbye = True
			If Not fMakePods Is Nothing Then
				fMakePods.Close()
			End If
			If Not fOrdPodPair Is Nothing Then
				fOrdPodPair.Close()
			End If
			If Not fPodPairingControl Is Nothing Then
				Goodbye = False
				fPodPairingControl.Focus()
				Exit Sub
			End If
			If Not fRepairings Is Nothing Then
				fRepairings.Close()
			End If
			Goodbye = False
			GoTo DraftPod
		Else
			' With playoff rounds set, playoff pairing runs when the finished playoff rounds have
			' caught up with the paired ones and are below POar; both that path and the
			' outstanding-pairings path fall through to open the result window.
			If FO(nx).Selim Then
				If selimasp(nx) > 0 And FO(nx).POar > 0 Then
					If FO(nx).POKampf < FO(nx).POProgram Then
					Else
						If FO(nx).POKampf < FO(nx).POar Then
							PlayoffPairing()
						Else
							Exit Sub
						End If
					End If
				Else
					If Aktive(nx) < 2 Then
						My.Computer.Audio.PlaySystemSound(Media.SystemSounds.Beep)
						MsgBox(langL(92, iLang), MsgBoxStyle.Information)
						Exit Sub
					Else
						' The first-round confirmation is skipped when DCIutilities is set.
						If FO(nx).program = 0 And UserConfig.DCIutilities = False Then
							Dim vg As MsgBoxResult = MsgBox(langL(190, iLang), MsgBoxStyle.Question + MsgBoxStyle.OkCancel)
							If vg = vbCancel Then
								Exit Sub
							End If
						End If
						' The first round sets ar by the same power-of-two rounding as for teams,
						' here from the count of active players.
						If FO(nx).kampf = 0 Then
							Dim L2, t3, plog As Integer
							t3 = Aktive(nx)
							plog = 0
							If t3 = 2 Then plog = 1
							For L2 = 2 To 10
								If t3 = 2 ^ L2 Then
									plog = L2
								End If
							Next
							If plog = 0 Then
								Dim L3 As Integer
								Dim z2 As Integer
								L3 = 2
								Do
									z2 = (2 ^ L3)
									L3 = L3 + 1
								Loop Until z2 > t3
								plog = L3 - 1
							End If
							FO(nx).ar = plog
							SaveFO()
						End If
						GoTo SingleElim
					End If
				End If
			Else
				Exit Sub
			End If
		End If
' Each label below opens a single window, reusing any open instance and parenting it to H1.
pairpl:
		If R1 Is Nothing Then
			R1 = New frmResult1
			R1.MdiParent = H1
		End If
		R1.Show()

Exit Sub

DraftPod:

		If fPodPair Is Nothing Then
			fPodPair = New frmPodPairing
			fPodPair.MdiParent = H1
		End If
		fPodPair.Show()

Exit Sub
SchutzLand:

		If fSwissP Is Nothing Then
			fSwissP = New frmSwissPairing
			fSwissP.MdiParent = H1
		End If
		fSwissP.Show()

Exit Sub
SingleElim:

		If fSingleElimPairing Is Nothing Then
			fSingleElimPairing = New frmSingleElimPairing
			fSingleElimPairing.MdiParent = H1
		End If
		fSingleElimPairing.Show()

Exit Sub

lasr:
		If fPlayoff Is Nothing Then
			fPlayoff = New frmPlayoff
			fPlayoff.MdiParent = H1
		End If
		fPlayoff.Show()
	End Sub

	'UPGRADE_WARNING: Event mnuStandings.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Public Sub mnuStandings_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuStandings.Click
		' Standings need a selected event and at least one finished round, except for world
		' events.
		On Error Resume Next
		If nx = 0 Then
			MsgBox(langL(46, iLang), MsgBoxStyle.Information)
			Exit Sub
		ElseIf FO(nx).kampf < 1 And Not FO(nx).tWorld Then
			MsgBox(langL(46, iLang), MsgBoxStyle.Information)
			Exit Sub
		End If
		'UPGRADE_WARNING: Couldn't resolve default property of object dciFormat[]. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		If dciFormat(nx, FO(nx).kampf) > 0 Then
			If dciFormat(nx, FO(nx).kampf) > 0 Then
				Gfmtix = FindGameIndex(dciFormat(nx, FO(nx).kampf))
			Else
				Gfmtix = FindGameIndex(FO(nx).format)
			End If
		Else
			Gfmtix = FindGameIndex(FO(nx).format)
		End If
		' A pending recalculation is done first, as final points.
		If CalcSwitch = True Then
			Provi = False
			mpswitch = 1
			ComputePT()
			CalcSwitch = False
		End If
		' A world team event with no finished round shows standings immediately.
		If FO(nx).kampf = 0 Then
			If FO(nx).tWorld Then
				If FO(nx).Team Then
					Provi = False
					mpswitch = 1
					SelRange = False
					swGroupStand = False
					DisplayStandings()
					Exit Sub
				End If
			End If
		End If
		' A paired but unfinished round sends the request to the provisional standings menu.
		If FO(nx).program > FO(nx).kampf Then
			'Standings optional
			mnuStanProvi.PerformClick()
			Exit Sub
		End If
		' Final standings are shown with every mode flag reset and the range window closed while
		' Goodbye is raised.
		Amateur = False
		Provi = False
		mpswitch = 1
		SelRange = False
		If Not fStanRange Is Nothing Then
			Goodbye = True
			fStanRange.Close()
			Goodbye = False
		End If
		System.Windows.Forms.Application.DoEvents()
		swGroupStand = False
		DisplayStandings()


	End Sub
End Class
