' Handles menu clicks and a timer tick on the main form. Most handlers first check nx and flags in
' FO(nx). They then either show a child window or run a job. Each child window is created once,
' parented to H1, kept in a field and shown again on later clicks. The two clan handlers give each
' enrolled player a clan number in AgeGroup, then, if the user answers Yes, refresh state and
' print or display group standings. The language handlers switch LV, the thread culture, the
' menus, the dialogs and koord.lv, and save that choice.
Option Strict Off
Option Explicit On
Imports RichTextBoxPrintCtrl
Imports System.IO
Imports System.Windows.Forms
Imports System.Threading

Partial Public Class Daddy
	Inherits System.Windows.Forms.Form
	
	Private Sub TimerServerSharedUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerServerSharedUpdate.Tick
		' The shared update runs only when nx is nonzero and both swClientServer and swServer are
		' True; otherwise the tick does nothing.
		If (nx > 0 And swClientServer And swServer) Then SharedServerUpdate()
	End Sub
	
	''' <summary>
	''' Uses the same guards and the same cached fImportRatings window as mnuImportRatings_Click;
	''' only the message box style differs.
	''' </summary>
	Private Sub mnuCalcAwardByes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCalcAwardByes.Click
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		If FO(nx).program > 0 Then
			MsgBox(langL(1204, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		
		' The window is built only on the first click; later clicks show the same instance again,
		' with whatever state it kept.
		If fImportRatings Is Nothing Then
			fImportRatings = New frmImportRatings()
			fImportRatings.MdiParent = H1
		End If
		fImportRatings.Show()
	End Sub
	
	Private Sub mnuBeta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBeta.Click
		HistoryBeta()
	End Sub
	
	Private Sub mnuRM5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRM5.Click
		ReadMeChapter = 5
		' The old readme window is closed and a new one built each time, so the text always
		' matches the requested chapter.
		If Not fReadMe Is Nothing Then
			fReadMe.Close()
		End If
		fReadMe = New frmReadMeW
		fReadMe.MdiParent = DirectCast(H1, System.Windows.Forms.Form)
		fReadMe.Show()
		fReadMe.Text = langL(645, 1)
		' If the chapter's text for the current LV has two characters or fewer, the text from
		' column 1 is shown instead.
		If Len(ReadMeL(ReadMeChapter, LV)) > 2 Then
			fReadMe.RichTextBox1.Text = ReadMeL(ReadMeChapter, LV)
		Else
			fReadMe.RichTextBox1.Text = ReadMeL(ReadMeChapter, 1)
		End If
	End Sub
	
	Private Sub mnupClan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupClan.Click
		Dim Message As String
		Dim rr, r, rp As Integer
		Dim inlist As Boolean
		Dim rrp(200) As String
		Dim clancnt As Integer
		Dim y As Integer
		
		' Any runtime error in the rest of this handler is skipped and execution goes on with the
		' next statement.
		On Error Resume Next
		If (FO(nx).kampf < 1 Or nx = 0) Then
			MsgBox(langL(22, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		
		Message = ""
		' Clan numbering starts at 1. y records whether the first clan has been stored in rrp(1).
		' Example: clans "Red", "blue", "RED" in that order give Red=1 and blue=2, and "RED"
		' matches slot 1, so clancnt ends at 2.
		clancnt = 1
		rrp(0) = "NONE"
		y = 0
		rr = 1
		For r = rr To asp(nx)
			' Players who are not enrolled, or whose Status is 99 or more, are left with whatever
			' AgeGroup they already had.
			If Players(r).Enrolled = 1 AndAlso Players(r).Status < 99 Then
				Players(r).AgeGroup = 0 ' set all players to "no clan" initially.
				
				If Len(Players(r).Clan) > 0 Then ' if player in a clan then...
					
					If y = 0 Then    ' place the player in the clan
						y = 1
						rrp(1) = Players(r).Clan
						Players(r).AgeGroup = clancnt
					Else    ' determine if not in the clan and place him there
						inlist = False
						For rp = 1 To clancnt
							' The comparison ignores case, so clan names that differ only in
							' capitals share one number.
							If String.Compare(rrp(rp), Players(r).Clan, True) = 0 Then
								Players(r).AgeGroup = rp
								inlist = True
								Exit For
							End If
						Next
						If inlist = False Then    ' not in clan
							clancnt = clancnt + 1
							' rrp has slots 0 to 200, so at most 200 clans fit. When a 201st would
							' be added, the count is stepped back and the player loop stops, and
							' later players are left untouched.
							If clancnt > UBound(rrp) Then
								clancnt = clancnt - 1
								Exit For
							End If
							rrp(clancnt) = Players(r).Clan
							Players(r).AgeGroup = clancnt
						End If
					End If
				End If
			End If
		Next
		
		' The message starts with the clan count, followed by localized text.
		Message = clancnt.ToString & langL(1770, 1)
		Dim Response As MsgBoxResult = MsgBox(Message, MsgBoxStyle.YesNo + MsgBoxStyle.Question)
		If Response = MsgBoxResult.Yes Then    ' if they want standings that way then..
			' Players are saved before standings are rebuilt. Goodbye is True only while
			' fStanRange closes.
			SavePlayers()
			SelRange = False
			If fStanRange IsNot Nothing Then
				Goodbye = True
				fStanRange.Close()
				Goodbye = False
			End If
			
			Amateur = False ' don't just do amateurs
			' Here mpswitch is set only when a recompute is pending, and CalcSwitch is cleared
			' before ComputePT runs.
			If CalcSwitch = True Then
				mpswitch = 1
				CalcSwitch = False
				ComputePT()
			End If
			' swGroupStand is set last, after any recompute, so the standings job groups players
			' by the AgeGroup numbers assigned above.
			swGroupStand = True
			PrintJob("PrintStandings")
		End If
	End Sub
	
	''' <summary>
	''' Same clan numbering as mnupClan_Click, but the result goes to the screen through
	''' DisplayStandings.
	''' </summary>
	Private Sub mnuClan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClan.Click
		Dim Message As String
		Dim rr, r, rp As Integer
		Dim y As Integer
		Dim inlist As Boolean
		Dim clancnt As Integer
		Dim rrp(200) As String
		Dim Response As MsgBoxResult
		
		On Error Resume Next
		
		If (nx = 0 Or FO(nx).kampf < 1) Then
			MsgBox(langL(46, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		
		Message = ""
		clancnt = 1
		rrp(0) = "NONE"
		y = 0
		rr = 1
		For r = rr To asp(nx)
			If (Players(r).Enrolled = 1 And Players(r).Status < 99) Then
				Players(r).AgeGroup = 0 ' set all players to "no clan" initially.
				
				If Len(Players(r).Clan) > 0 Then ' if player in a clan then...
					
					If y = 0 Then 'place the player in the clan
						y = 1
						rrp(1) = Players(r).Clan
						Players(r).AgeGroup = clancnt
					Else 'determine if not in the clan and place him there
						inlist = False
						For rp = 1 To clancnt
							If String.Compare(rrp(rp), Players(r).Clan, True) = 0 Then
								Players(r).AgeGroup = rp
								inlist = True
								Exit For
							End If
						Next 
						If inlist = False Then ' not in clan
							clancnt = clancnt + 1
							If clancnt > UBound(rrp) Then
								clancnt = clancnt - 1
								Exit For
							End If
							rrp(clancnt) = Players(r).Clan
							
							Players(r).AgeGroup = clancnt
						End If
					End If
				End If
				
			End If
		Next 
		
		Message = clancnt.ToString & langL(1770, 1)
		Response = MsgBox(Message, MsgBoxStyle.YesNo + MsgBoxStyle.Question)
		If Response = MsgBoxResult.Yes Then ' if they want standings that way then..
			SavePlayers()
			' Unlike the print variant, Provi is cleared and mpswitch is set to 1 whether or not a
			' recompute is needed, and CalcSwitch is cleared only after ComputePT returns.
			Provi = False
			mpswitch = 1
			SelRange = False
			Amateur = False ' don't just do amateurs
			If fStanRange IsNot Nothing Then
				Goodbye = True
				fStanRange.Close()
				Goodbye = False
			End If
			If CalcSwitch = True Then
				ComputePT()
				CalcSwitch = False
			End If
			swGroupStand = True
			DisplayStandings()
		End If
	End Sub
	
	Private Sub mnuPrizes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrizes.Click
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		
		' With no sanction flag the menu item silently does nothing.
		If FO(nx).sanct = False Then Exit Sub
		
		If fPrizeT Is Nothing Then
			fPrizeT = New frmPrizeT()
			fPrizeT.MdiParent = H1
		End If
		fPrizeT.Show()
	End Sub
	
	Private Sub mnuChinese_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChinese.Click
		Try
			' The images folder is created if it is absent. If creation fails, a message is shown
			' and the switch is cancelled. If the existence check itself throws, the handler exits
			' without a message.
			If Directory.Exists("C:\DCIReporterUser\Databases\MBCSimages") = False Then
				Try
					Directory.CreateDirectory("C:\DCIReporterUser\Databases\MBCSimages")
				Catch ex As Exception
					MsgBox(langL(308, 1), MsgBoxStyle.Exclamation)
					Exit Sub
				End Try
			End If
		Catch ex As Exception
			Exit Sub
		End Try
		
		If (File.Exists(LangDB & "CN.mdb")) Then
			Try
				LV = 7    ' chinese
				
				Cursor = Cursors.WaitCursor
				' Setting the thread culture changes number and date formatting for later work on
				' this UI thread. Menus and dialogs are loaded from the English database together
				' with the Chinese one.
				Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("zh-CN")
				SetMenus(LV, LangDB & "EN.mdb", LangDB & "CN.mdb") ' just bring in menu language at startup
				SetDialogs(LV, LangDB & "EN.mdb", LangDB & "CN.mdb")
				' MBCS is True only for Chinese; the Greek handler sets it False.
				MBCS = True
				' koord.lv is saved through SaveCoord, so the language choice is stored as well as
				' applied.
				koord.lv = 7
				SaveCoord()
				mnuReadMe.Visible = False
				
				' Once a tournament is open, the two view items are relabelled from menusL: 51 and
				' 52 for non-team events, 141 and 142 for team events. The status display is then
				' refreshed.
				If nx > 0 Then
					If FO(nx).Team = False Then
						mnuViewRBT.Text = menusL(51)
						mnuViewRBP.Text = menusL(52)
					Else
						mnuViewRBT.Text = menusL(141)
						mnuViewRBP.Text = menusL(142)
					End If
					OpdatStatus()
				End If
			Catch ex As Exception
				Cursor = Cursors.Default
				MsgBox(ex.Message, MsgBoxStyle.Exclamation)
			End Try
		Else
			Cursor = Cursors.Default
			MsgBox("The Chinese language database was not found.", MsgBoxStyle.Exclamation)
		End If
		' Every path ends with the default cursor, including the exception and missing-file paths.
		Cursor = Cursors.Default
	End Sub
	
	Private Sub mnuThisEv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuThisEv.Click
		' Without an open event this silently does nothing.
		If nx = 0 Then Exit Sub
		If fThisEvent Is Nothing Then
			fThisEvent = New frmThisEvent()
			fThisEvent.MdiParent = H1
		End If
		fThisEvent.Show()
	End Sub
	
	Private Sub mnuImportRatings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportRatings.Click
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		If FO(nx).program > 0 Then
			MsgBox(langL(1204, 1), MsgBoxStyle.Exclamation)
			Exit Sub
		End If
		If fImportRatings Is Nothing Then
			fImportRatings = New frmImportRatings()
			fImportRatings.MdiParent = H1
		End If
		fImportRatings.Show()
	End Sub
	
	Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
		ReadMeChapter = 6
		If Not fReadMe Is Nothing Then
			fReadMe.Close()
		End If
		fReadMe = New frmReadMeW
		fReadMe.MdiParent = DirectCast(H1, System.Windows.Forms.Form)
		fReadMe.Show()
		fReadMe.Text = langL(645, 1)
		If Len(ReadMeL(ReadMeChapter, LV)) > 2 Then
			fReadMe.RichTextBox1.Text = ReadMeL(ReadMeChapter, LV)
		Else
			fReadMe.RichTextBox1.Text = ReadMeL(ReadMeChapter, 1)
		End If
	End Sub
	
	Private Sub mnuAlert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAlert.Click
		If (nx = 0) Then
			MsgBox(langL(1, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		If FO(nx).sanct = False Then
			MsgBox(langL(752, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		' event_sanct must be at least two characters long and must not read as the number 1.
		' Examples: "1" fails on length, "01" fails because Val gives 1, "12345" passes. On
		' failure the setup menu is clicked programmatically.
		If Len(FO(nx).event_sanct) < 2 OrElse CLng(Val(FO(nx).event_sanct)) = 1 Then
			MsgBox(langL(55, 1), MsgBoxStyle.Information)
			mnuSetup.PerformClick()
			Exit Sub
		End If
		
		If fCellPhone Is Nothing Then
			fCellPhone = New frmCellPhone()
			fCellPhone.MdiParent = H1
		End If
		fCellPhone.Show()
	End Sub
	
	Private Sub mnuCellProvider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCellProvider.Click
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		' Both the user-level phone setting and the event's phone flag must be on; otherwise
		' nothing happens.
		If UserConfig.PhoneAlerts = False Then Exit Sub
		If FO(nx).CellPhoneAlert = False Then Exit Sub
		If fCellPhone3 Is Nothing Then
			fCellPhone3 = New frmCellPhone3()
			fCellPhone3.MdiParent = H1
		End If
		fCellPhone3.Show()
	End Sub
	
	Private Sub mnupAlertSlip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupAlertSlip.Click
		If nx = 0 Then
			MsgBox(langL(1, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		' Needs at least one alert channel, phone or email, enabled both in the user settings and
		' in the event.
		If UserConfig.PhoneAlerts = False And UserConfig.EmailAlerts = False Then Exit Sub
		If FO(nx).CellPhoneAlert = False And FO(nx).CellEmailAlert = False Then Exit Sub
		
		If fCellPhoneDisclaimer Is Nothing Then
			fCellPhoneDisclaimer = New frmCellPhoneDisclaimer()
			fCellPhoneDisclaimer.MdiParent = H1
		End If
		fCellPhoneDisclaimer.Show()
	End Sub
	
	Private Sub mnuDBLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDBLookup.Click
		' A usable PIN database path opens the lookup window. An existing lookup window is only
		' focused, not shown again. Without a usable path, the PIN database window opens instead.
		If Len(koord.pin_dbname) > 1 AndAlso File.Exists(koord.pin_dbname) Then
			If fLookUpName Is Nothing Then
				fLookUpName = New frmLookUpName()
				fLookUpName.MdiParent = H1
				fLookUpName.Show()
			Else
				fLookUpName.Focus()
			End If
		Else
			If fPINdb Is Nothing Then
				fPINdb = New frmPINdb()
				fPINdb.MdiParent = H1
			End If
			fPINdb.Show()
		End If
	End Sub
	
	Private Sub mnupChangePS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnupChangePS.Click
		MsgBox(langL(2087, 1), MsgBoxStyle.Information)
		' Clearing this flag is the only state change here; the same effect is wired to
		' MenuItem25.
		PrinterPageSetupDefault = False
	End Sub
	
	Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
		MsgBox(langL(2087, 1), MsgBoxStyle.Information)
		PrinterPageSetupDefault = False
	End Sub
	
	Private Sub mnuPinUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPinUpdate.Click
		' PIN database updates are refused while nx is nonzero.
		If nx > 0 Then
			MsgBox(langL(96, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		If fPINdbUpdate Is Nothing Then
			fPINdbUpdate = New frmPINdbUpdate()
			fPINdbUpdate.MdiParent = H1
		End If
		fPINdbUpdate.Show()
	End Sub
	
	Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
		If fAboutW Is Nothing Then
			fAboutW = New frmAboutW()
			fAboutW.MdiParent = H1
		End If
		fAboutW.Show()
	End Sub
	
	Private Sub mnuGreek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGreek.Click
		If (File.Exists(LangDB & "GR.mdb")) Then
			Try
				' Follows the same steps as the Chinese handler, except there is no image folder
				' setup and MBCS is False.
				LV = 8 ' greek
				Cursor = Cursors.WaitCursor
				Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("el-GR")
				
				SetMenus(LV, LangDB & "EN.mdb", LangDB & "GR.mdb")
				SetDialogs(LV, LangDB & "EN.mdb", LangDB & "GR.mdb")
				MBCS = False
				koord.lv = 8    ' greek
				SaveCoord()
				mnuReadMe.Visible = False
				
				If nx > 0 Then
					If FO(nx).Team = False Then
						mnuViewRBT.Text = menusL(51)
						mnuViewRBP.Text = menusL(52)
					Else
						mnuViewRBT.Text = menusL(141)
						mnuViewRBP.Text = menusL(142)
					End If
					OpdatStatus()
				End If
			Catch ex As Exception
				Cursor = Cursors.Default
				MsgBox(ex.Message, MsgBoxStyle.Exclamation)
			End Try
		Else
			Cursor = Cursors.Default
			MsgBox("The Greek language database was not found.", MsgBoxStyle.Exclamation)
		End If
		Cursor = Cursors.Default
	End Sub
	
	''' <summary>
	''' No Handles clause is attached, so this runs only if it is wired up at run time; it maximizes
	''' the form unless it is already maximized.
	''' </summary>
	Private Sub NotifyIcon1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		If Me.WindowState <> FormWindowState.Maximized Then
			Me.WindowState = FormWindowState.Maximized
		End If
	End Sub
	
End Class
