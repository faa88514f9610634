' Menu handlers on the main MDI form that switch the program into and out of side-events mode,
' open its child windows, and launch a few tournament tools. mnuSideEvents_Click enters the mode:
' it disables the main menus, reads bracket text from fileSEbtxt, asks the user to confirm the
' clock, sets SEActive and shows the frmSideLH2 list. mnuSEexit_Click leaves the mode, and
' mnuSEclose_Click drops only the current event. Most other handlers check the shared SEActive,
' ActiveSideEvent and ast values in turn. They then create their form once into a shared variable,
' parent it to H1 and show it, so later clicks show the same instance. Goodbye is set True around
' programmatic Close calls and reset afterwards.
Imports TALNOZO.mod2
Imports TALNOZO.frmHue
Imports System.IO.File
Imports TALNOZO.modMELVATIA
Imports TALNOZO.modPrompts
Imports TALNOZO.ModDeclarations
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

#Region "PVS Studio Suppressed Warnings"
    'PVSSuppressionSource begin
    '- File contains Microsoft Windows Forms 2.0 Control Declarations
    'PVSSuppressionSource end
#End Region
    ''' <summary>
    ''' Refuses to start while UserConfig.SideEvents is False or nx is positive. When
    ''' koord.pin_dbname is shorter than three characters, it opens the PIN database form instead
    ''' and exits.
    ''' </summary>
    Private Sub mnuSideEvents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSideEvents.Click
        If UserConfig.SideEvents = False Then Exit Sub
        If nx > 0 Then MsgBox(langL(80, 1), MsgBoxStyle.Information) : Exit Sub
        If fComposite IsNot Nothing Then fComposite.Button2.PerformClick()
        If Len(koord.pin_dbname) < 3 Then
            MsgBox(langL(1567, 1), MsgBoxStyle.Information)
            If fPINdb Is Nothing Then fPINdb = New frmPINdb : fPINdb.MdiParent = H1
            fPINdb.Show()
            Exit Sub
        End If
        Dim bf As Integer
        ' Setup runs only when the mode is not yet active; otherwise the jump to L1 just exits, so
        ' a second click while in side-events mode does nothing.
        If SEActive = False Then
            If H2 IsNot Nothing Then Goodbye = True : H2.Close() : Goodbye = False
            ' The six main menus stay disabled from here until the user declines at L0, the clock
            ' check fails, or mnuSEexit_Click runs.
            mnuFile.Enabled = False
            mnuEdit.Enabled = False
            mnuView.Enabled = False
            mnuPerform.Enabled = False
            mnuPrint.Enabled = False
            mnuDCIutil.Enabled = False
            firma = "MELVATIA Reporter V3 Side Events"
            ' A failing langL lookup is skipped. From the next line on, any error during the file
            ' read goes to L2, which closes the file and continues at L0.
            On Error Resume Next
            BracketText = langL(279, 1)
            On Error GoTo L2
            bf = FreeFile()                   ' Get unused file number.
            FileOpen(bf, fileSEbtxt, OpenMode.Input)
            Dim oneLine As String
            ' Input reads one comma- or line-delimited field at a time, and the loop joins them
            ' with no separator. A file holding the fields a, b and c leaves BracketText2 as
            ' "abc".
            Input(bf, BracketText2)
            Do While Not EOF(bf)
                Input(bf, oneLine)
                BracketText2 = BracketText2 & oneLine
            Loop
            FileClose(bf)
        Else
            GoTo L1
        End If
' Both the normal path and the L2 error path arrive here, so a failed bracket-text read does not
' stop the mode from being entered.
L0:     On Error Resume Next
        ' If the system clock shows a year before 2006, the user sees a message, the menus are
        ' re-enabled and the tournament menu is clicked. SEActive stays False. A clock reading
        ' 2005 takes this branch.
        If Val(VB6.Format(Now, "yyyy")) < 2006 Then MsgBox(CStr(Now) & langL(280, 1), MsgBoxStyle.Information, langL(83, 1)) : mnuFile.Enabled = True : mnuEdit.Enabled = True : mnuView.Enabled = True : mnuPerform.Enabled = True : mnuPrint.Enabled = True : mnuDCIutil.Enabled = True : mnuTournament.PerformClick() : Exit Sub
        ' DefaultButton2 makes No the default, and any answer other than Yes restores the menus
        ' exactly as the clock check does.
        Dim dummy4 As MsgBoxResult = MsgBox(langL(81, 1) & CStr(Now) & langL(82, 1), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, langL(83, 1))
        If dummy4 <> MsgBoxResult.Yes Then mnuFile.Enabled = True : mnuEdit.Enabled = True : mnuView.Enabled = True : mnuPerform.Enabled = True : mnuPrint.Enabled = True : mnuDCIutil.Enabled = True : mnuTournament.PerformClick() : Exit Sub
        If H2 IsNot Nothing Then Goodbye = True : H2.Close() : Goodbye = False
        ' Set only after confirmation, so every handler gated on SEActive unlocks here and not
        ' earlier.
        SEActive = True
        SendKeys.Send("{ENTER}")
        ' ShowAllTourns is True only when the list form is created fresh, and False when an
        ' existing instance is reused.
        If fLH2 Is Nothing Then
            fLH2 = New frmSideLH2
            fLH2.MdiParent = H1
            ShowAllTourns = True
        Else
            ShowAllTourns = False
        End If
        fLH2.Show()
        Exit Sub
L1:     Exit Sub
' bf is non-zero only once FreeFile has returned a number, so the close is attempted only for a
' file that may be open. Resume L0 then carries on to the clock check.
L2:     If bf > 0 Then FileClose(bf)
        Resume L0
    End Sub
    ''' <summary>
    ''' Clears both mode flags and calls menu_management before closing any side-event window. It
    ''' ends on the tournament menu, as the refusal paths in mnuSideEvents_Click do.
    ''' </summary>
    Private Sub mnuSEexit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEExit.Click
        Goodbye = True
        SEActive = False
        ActiveSideEvent = False
        menu_management()
        ' The inline reset leaves Goodbye False while fSideMain2 and fCreateL are closed. DoEvents
        ' lets pending window messages run after fLH2 closes and before those closes.
        If fLH2 IsNot Nothing Then Goodbye = True : fLH2.Close() : Goodbye = False : System.Windows.Forms.Application.DoEvents()
        If fSideMain2 IsNot Nothing Then fSideMain2.Close()
        If fCreateL IsNot Nothing Then fCreateL.Close()
        Cursor = Cursors.Default
        Goodbye = False
        mnuTournament.PerformClick()
    End Sub
    ''' <summary>
    ''' Needs both SEActive and an active event. It clears ActiveSideEvent and closes the event
    ''' window, then returns to the list form showing all tournaments.
    ''' </summary>
    Private Sub mnuSEclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEClose.Click
        If SEActive = False Then Exit Sub
        If ActiveSideEvent = False Then Exit Sub
        ActiveSideEvent = False
        Goodbye = True
        If fSideMain2 IsNot Nothing Then fSideMain2.Close()
        Goodbye = False
        If fLH2 Is Nothing Then fLH2 = New frmSideLH2 : fLH2.MdiParent = H1
        ShowAllTourns = True
        fLH2.Show()
    End Sub
    ''' <summary>
    ''' Same body as mnuSEbtext_Click, sharing the single fBtxt instance.
    ''' </summary>
    Private Sub mnuBtext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If SEActive = False Then Exit Sub
        If fBtxt Is Nothing Then fBtxt = New frmSideBtxt : fBtxt.MdiParent = H1
        fBtxt.Show()
    End Sub
    ''' <summary>
    ''' Shares fAllEv with mnuSEAllEv_Click, so both menu items bring up one window.
    ''' </summary>
    Private Sub mnuSEalltourns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If ActiveSideEvent = False Then Exit Sub
        If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
        If fAllEv Is Nothing Then fAllEv = New frmSideAllEv : fAllEv.MdiParent = H1
        fAllEv.Show()
    End Sub
    ''' <summary>
    ''' Needs an active event and a positive ast; a non-positive ast shows message 1513 and opens
    ''' nothing.
    ''' </summary>
    Private Sub mnuSEcomposite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEcomposite.Click
        If ActiveSideEvent = False Then Exit Sub
        If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
        If fSideComposite Is Nothing Then fSideComposite = New frmSideComposite : fSideComposite.MdiParent = H1
        fSideComposite.Show()
    End Sub
    ''' <summary>
    ''' Unlike most event windows, the backup form opens even when ast is zero or negative.
    ''' </summary>
    Private Sub mnuSEbackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEBackup.Click
        If ActiveSideEvent = False Then Exit Sub
        If fBackUp Is Nothing Then fBackUp = New frmBackup : fBackUp.MdiParent = H1
        fBackUp.Show()
    End Sub
    Private Sub mnuSEeventmaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEeventmaster.Click
        If ActiveSideEvent = False Then Exit Sub
        If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
        If fEventMaster Is Nothing Then fEventMaster = New frmSideEventMaster : fEventMaster.MdiParent = H1
        fEventMaster.Show()
    End Sub
    Private Sub mnuSEplayermaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEplayermaster.Click
        If ActiveSideEvent = False Then Exit Sub
        If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
        If fPlayerMaster Is Nothing Then fPlayerMaster = New frmSidePlayerMaster : fPlayerMaster.MdiParent = H1
        fPlayerMaster.Show()
    End Sub
    Private Sub mnuSEeventreport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEeventreport.Click
        If ActiveSideEvent = False Then Exit Sub
        If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
        If fsideDCImatches Is Nothing Then fsideDCImatches = New frmSideDCImatches : fsideDCImatches.MdiParent = H1
        fsideDCImatches.Show()
    End Sub
    ''' <summary>
    ''' Exits silently outside side-events mode. Without an active event it shows message 1515; with
    ''' one but a non-positive ast it shows message 1513.
    ''' </summary>
    Private Sub mnuSEjudgeload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEJudgeLoad.Click
        If SEActive = False Then Exit Sub
        If ActiveSideEvent Then
            If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
            If fJudgeLoad Is Nothing Then fJudgeLoad = New frmSideJudgeLoad : fJudgeLoad.MdiParent = H1
            fJudgeLoad.Show()
        Else
            MsgBox(langL(1515, 1), MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' dc is 0 only when BrugerFont is empty and BrugerFS is at most zero; otherwise message 13 is
    ''' shown instead of 1593. BrugerFont empty with BrugerFS 12 gives dc = 1. Both values are
    ''' cleared in every case.
    ''' </summary>
    Private Sub mnuSEPcancelfont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim dc As Integer
        If BrugerFont = "" And BrugerFS <= 0 Then dc = 0 Else dc = 1
        If dc <> 0 Then
            MsgBox(langL(13, 1), MsgBoxStyle.Information)
        Else
            MsgBox(langL(1593, 1), MsgBoxStyle.Information)
        End If
        BrugerFont = ""
        BrugerFS = 0
    End Sub
    ''' <summary>
    ''' Needs only SEActive, so a new event can be created with no event active. It shares fCreateL
    ''' with mnuSEUpdateEvent_Click.
    ''' </summary>
    Private Sub mnuSECreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSECreate.Click
        If SEActive = False Then Exit Sub
        If fCreateL Is Nothing Then fCreateL = New frmSideCreate : fCreateL.MdiParent = H1
        fCreateL.Show()
    End Sub
    Private Sub mnuSEUpdateEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEUpdateEvent.Click
        If SEActive = False Then Exit Sub
        If ActiveSideEvent Then
            If fCreateL Is Nothing Then fCreateL = New frmSideCreate : fCreateL.MdiParent = H1
            fCreateL.Show()
        Else
            MsgBox(langL(1515, 1), MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub mnuSEprizes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEprizes.Click
        If SEActive = False Then Exit Sub
        ' In this handler the ast check runs before the ActiveSideEvent check and shows 1513,
        ' while the inactive branch shows 1515, the same messages as the other handlers.
        If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
        If ActiveSideEvent Then
            If fsidePrizes Is Nothing Then fsidePrizes = New frmSidePrizes : fsidePrizes.MdiParent = H1
            fsidePrizes.Show()
        Else
            MsgBox(langL(1515, 1), MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Requires only an active event; ast is not checked here.
    ''' </summary>
    Private Sub mnuSEjudges_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEjudges.Click
        If ActiveSideEvent = False Then Exit Sub
        If fJudges Is Nothing Then fJudges = New frmJudges : fJudges.MdiParent = H1
        fJudges.Show()
    End Sub
    Private Sub mnuSEbtext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEbtext.Click
        If SEActive = False Then Exit Sub
        If fBtxt Is Nothing Then fBtxt = New frmSideBtxt : fBtxt.MdiParent = H1
        fBtxt.Show()
    End Sub
    ''' <summary>
    ''' Quoting fileSENotePad passes a path with spaces as one argument, and Wait False returns
    ''' without waiting for the editor to close. On failure the file is deleted if it exists.
    ''' Without an active event this shows message 84 rather than 1515.
    ''' </summary>
    Private Sub mnuSENotepad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSENotepad.Click
        If SEActive = False Then Exit Sub
        If ActiveSideEvent Then
            Try
                Shell("c:\windows\notepad.exe """ & fileSENotePad & """", AppWinStyle.NormalFocus, False)
            Catch ex As Exception
                If Exists(fileSENotePad) Then Delete(fileSENotePad)
                MsgBox(langL(1846, 1) & vbCrLf & SEdir & FOL.ident & "357.txt" & langL(1847, 1), MsgBoxStyle.Information)
            End Try
        Else
            MsgBox(langL(84, 1), MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub mnuSEOpenTourns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEOpenTourns.Click
        If ActiveSideEvent = False Then Exit Sub
        If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
        If fOpenEv Is Nothing Then fOpenEv = New frmSideOpenEv : fOpenEv.MdiParent = H1
        fOpenEv.Show()
    End Sub
    ''' <summary>
    ''' Same gate as the other event windows: an active event and a positive ast.
    ''' </summary>
    Private Sub mnuSERunEv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSERunEv.Click
        If ActiveSideEvent = False Then Exit Sub
        If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
        If fRunEv Is Nothing Then fRunEv = New frmSideRunEv : fRunEv.MdiParent = H1
        fRunEv.Show()
    End Sub
    Private Sub mnuSEAllEv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEAllEv.Click
        If ActiveSideEvent = False Then Exit Sub
        If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
        If fAllEv Is Nothing Then fAllEv = New frmSideAllEv : fAllEv.MdiParent = H1
        fAllEv.Show()
    End Sub
    Private Sub mnuSEsummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEsummary.Click
        If SEActive = False Then Exit Sub
        If ActiveSideEvent Then
            If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
            If fSideSummary Is Nothing Then fSideSummary = New frmSideSummary : fSideSummary.MdiParent = H1
            fSideSummary.Show()
        Else
            MsgBox(langL(1515, 1), MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub mnuSEPinCorr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSEPinCorr.Click
        If SEActive = False Then Exit Sub
        If ActiveSideEvent Then
            If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
            If fCorrPin Is Nothing Then fCorrPin = New frmSideCorrPin : fCorrPin.MdiParent = H1
            fCorrPin.Show()
        Else
            MsgBox(langL(1515, 1), MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Same three-step gate as the summary and PIN correction handlers, opening the DCI reporting
    ''' window.
    ''' </summary>
    Private Sub mnuSideDCIreport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSideDCIreport.Click
        If SEActive = False Then Exit Sub
        If ActiveSideEvent Then
            If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
            If fSideDCIreport Is Nothing Then fSideDCIreport = New frmSideDCIreporting : fSideDCIreport.MdiParent = H1
            fSideDCIreport.Show()
        Else
            MsgBox(langL(1515, 1), MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub mnuXwinners_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuXwinners.Click
        If SEActive = False Then Exit Sub
        If ActiveSideEvent Then
            If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
            If fXwinners Is Nothing Then fXwinners = New frmSideXwinners : fXwinners.MdiParent = H1
            fXwinners.Show()
        Else
            MsgBox(langL(1515, 1), MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' The three print handlers differ only in the report code passed to PrintLJob; each is gated
    ''' like the window handlers.
    ''' </summary>
    Private Sub mnuPopen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopen.Click
        If SEActive = False Then Exit Sub
        If ActiveSideEvent Then
            If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
            PrintLJob("Ropen", 0)
        Else
            MsgBox(langL(1515, 1), MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub mnuPrunning_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrunning.Click
        If SEActive = False Then Exit Sub
        If ActiveSideEvent Then
            If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
            PrintLJob("Rrunning", 0)
        Else
            MsgBox(langL(1515, 1), MsgBoxStyle.Information)
        End If
    End Sub
    Private Sub mnuPall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPall.Click
        If SEActive = False Then Exit Sub
        If ActiveSideEvent Then
            If ast <= 0 Then MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
            PrintLJob("Rall", 0)
        Else
            MsgBox(langL(1515, 1), MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Printing stops at the first SEturn entry from 1 to ast whose status is 1. With ast 3 and
    ''' statuses 2, 1, 2, the loop stops at kk = 2, shows message 87 and prints nothing.
    ''' </summary>
    Private Sub mnuPsummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPsummary.Click
        If SEActive = False Then Exit Sub
        If ActiveSideEvent Then
            If ast > 0 Then
                Dim dummy1 As MsgBoxResult
                For kk As Integer = 1 To ast
                    If SEturn(kk).status = 1 Then
                        dummy1 = MsgBox(langL(87, 1), MsgBoxStyle.Information)
                        Exit Sub
                    End If
                Next
                PrintLJob("Rsummary", 0)
            Else
                MsgBox(langL(1513, 1), MsgBoxStyle.Information)
            End If
        Else
            MsgBox(langL(1515, 1), MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Does nothing unless nx is positive and FO(nx).BoardGame is set.
    ''' </summary>
    Private Sub mnuRisk2210_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRisk2210.Click
        If nx <= 0 Then Exit Sub
        If FO(nx).BoardGame Then
            If fRisk2210 Is Nothing Then fRisk2210 = New frmRisk2210 : fRisk2210.MdiParent = H1
            fRisk2210.Show()
        End If
    End Sub
    ''' <summary>
    ''' m9 is 0 only when nx is not positive and side-events mode is off; the Integer then acts as
    ''' the condition, with any non-zero value refusing. nx 0 with SEActive True gives m9 = 1, so
    ''' message 96 is shown.
    ''' </summary>
    Private Sub mnuComposite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComposite.Click
        Dim m9 As Integer
        If nx <= 0 And SEActive = False Then m9 = 0 Else m9 = 1
        If m9 Then MsgBox(langL(96, 1), MsgBoxStyle.Information) : Exit Sub
        If fComposite Is Nothing Then fComposite = New frmComposite : fComposite.MdiParent = H1
        fComposite.Show()
    End Sub
    Private Sub mnuCS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCS.Click
        ' Refused when nTourns exceeds one or no network is available.
        If nTourns > 1 Then MsgBox(langL(202, 1), MsgBoxStyle.Information) : Exit Sub
        ' Check network available
        If My.Computer.Network.IsAvailable = False Then MsgBox(langL(203, 1), MsgBoxStyle.Exclamation) : Exit Sub
        If nx > 0 Then
            Dim dummy1 As Integer
            ' With nx positive, any of the Team, Selim, BoardGame or Manual flags refuses with
            ' message 254.
            If FO(nx).Team OrElse FO(nx).Selim OrElse FO(nx).BoardGame OrElse FO(nx).Manual Then dummy1 = 1 Else dummy1 = 0
            If dummy1 Then MsgBox(langL(254, 1), MsgBoxStyle.Information) : Exit Sub
            ' Also refused when program, kampf and ar are all equal; values 5, 5, 5 show message
            ' 490.
            If FO(nx).program = FO(nx).kampf And FO(nx).kampf = FO(nx).ar Then dummy1 = 1 Else dummy1 = 0
            If dummy1 Then MsgBox(langL(490, 1), MsgBoxStyle.Information) : Exit Sub
        End If
        If fNM Is Nothing Then fNM = New frmNetworkManager : fNM.MdiParent = H1
        fNM.Show()
    End Sub
    ''' <summary>
    ''' Needs nx non-zero and FO(nx).program non-zero, showing message 1 or 57 otherwise.
    ''' </summary>
    Private Sub mnuSideboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSideboard.Click
        If nx = 0 Then MsgBox(langL(1, 1), MsgBoxStyle.Information) : Exit Sub
        If FO(nx).program = 0 Then MsgBox(langL(57, 1), MsgBoxStyle.Information) : Exit Sub
        If fSideBoard Is Nothing Then fSideBoard = New frmSideBoard : fSideBoard.MdiParent = H1
        fSideBoard.Show()
    End Sub
    ''' <summary>
    ''' Unlike the other handlers, this closes any existing instance and always builds a new one, so
    ''' the window starts from fresh state on every click.
    ''' </summary>
    Private Sub mnuGPRounds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGPRounds.Click
        If fGProunds IsNot Nothing Then Goodbye = True : fGProunds.Close() : Goodbye = False
        fGProunds = New frmGProunds
        fGProunds.MdiParent = H1
        fGProunds.Show()
    End Sub

    ''' <summary>
    ''' Needs nx non-zero, and either a non-zero FO(nx).program or Prolong set.
    ''' </summary>
    Private Sub mnuSpecialEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpecialEditor.Click
        If nx = 0 Then MsgBox(langL(1, 1), MsgBoxStyle.Information) : Exit Sub
        If Not (FO(nx).program <> 0 Or FO(nx).Prolong) Then MsgBox(langL(387, 1), MsgBoxStyle.Information) : Exit Sub
        ' When kampf equals ar and POar is positive, the results menu is clicked instead. kampf 4,
        ' ar 4 and POar 2 lead there, and the special editor is not opened.
        If FO(nx).kampf = FO(nx).ar Then
            If FO(nx).POar > 0 Then H1.mnuResults.PerformClick() : Exit Sub
        End If
        If fSpecialEditor Is Nothing Then fSpecialEditor = New frmSpecialEditor : fSpecialEditor.MdiParent = H1
        fSpecialEditor.Show()
    End Sub
End Class
