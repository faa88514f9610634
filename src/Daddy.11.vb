' Menu and status-bar handlers that open or reuse MDI child forms under H1 and switch which
' tournament is active. Most handlers first check nx and fields of FO(nx) and show a langL message
' when a check fails. Each child form is held in a shared field, created on first use and shown
' again on later clicks. Switching tournaments is the most involved path. The Goodbye flag is
' raised while child forms are closed, the current players are saved and the chosen event's data
' is loaded. The menus and status are then rebuilt for the new event.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic


Imports Microsoft.Win32
Imports System.Windows.Forms
Imports RichTextBoxPrintCtrl
Imports System.Drawing.Printing
Imports System.Drawing
Imports TALNOZO.modDeclarations
Imports System.Deployment.Application

Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

#Region "Event Procedures"
    Private Sub mnuF12_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuF12.Click
        ' There are two guards before the form opens: nx must be non-zero and Enrolled(nx) must be
        ' at least 1.
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If Enrolled(nx) < 1 Then
            MsgBox(langL(31, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        Try
            ' The form is created and parented to H1 only once, and later clicks show the same
            ' instance.
            If F12 Is Nothing Then F12 = New frmF12() : F12.MdiParent = H1
            F12.Show()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub mnuSetup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSetup.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If fSetup Is Nothing Then
            fSetup = New frmSetup
            fSetup.MdiParent = H1
        End If
        fSetup.Show()
    End Sub
    Private Sub StatusBar1_PanelClick(ByVal sender As Object, ByVal e As StatusBarPanelClickEventArgs) Handles StatusBar1.PanelClick
        Cursor = Cursors.WaitCursor
        ' The panel is matched by the last four characters of its text, so each entry in strTourns
        ' is compared against that 4-character suffix.
        Dim h As String = Microsoft.VisualBasic.Strings.Right(e.StatusBarPanel.Text, 4)
        ' Clicking the panel of the event that is already loaded does nothing apart from restoring
        ' the cursor.
        If nx > 0 Then If h = strTourns(nx) Then Cursor = Cursors.Default : Exit Sub
        For ii As Integer = 1 To MaxTourns
            ' The comparison ignores case, and the first matching index is the one that becomes
            ' active.
            If String.Compare(Microsoft.VisualBasic.Strings.Right(e.StatusBarPanel.Text, 4), strTourns(ii), True) = 0 Then
                If Not fSeatAll Is Nothing Then
                    Cursor = Cursors.Default
                    ' This confirmation appears only while fSeatAll exists, and the default button
                    ' is No. On No the sub exits, and the cursor has already been reset just
                    ' above.
                    Dim stx = MsgBox(langL(2093, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                    If stx <> MsgBoxResult.Yes Then Exit Sub
                    Cursor = Cursors.WaitCursor
                End If
                ' Goodbye stays True only while the child forms are being closed, and it is
                ' cleared right after the loop.
                Goodbye = True
                Dim frm As Form
                For Each frm In Me.MdiChildren
                    If Not frm Is Nothing Then
                        If Not frm Is fLocalPlayers2 AndAlso Not frm Is H2 AndAlso Not frm Is fKlokke Then
                            ' A hidden form is made visible before Close is called on it.
                            If Not frm.Visible Then frm.Visible = True
                            frm.Close()
                        End If
                    End If
                Next frm
                Goodbye = False

                If nx > 0 Then
                    ' The outgoing event's players, and its teams for a team event, are saved
                    ' before nx changes, so the data is written under the old index.
                    SavePlayers()
                    If FO(nx).Team Then SaveTeams()
                End If
                nx = ii
                LoadPlayers()
                If FO(nx).Team Then LoadTeams()
                LoadEventPrizes()
                ' For an event that is not a zero-round event, Gfmtix comes from dciFormat for the
                ' current kampf when that value is positive, and from FO(nx).format otherwise. For
                ' example, if dciFormat(nx, 3) is 0 while kampf is 3, FindGameIndex is given
                ' FO(nx).format.
                If Not FO(nx).ZeroRoundEvent Then
                    If dciFormat(nx, FO(nx).kampf) > 0 Then
                        If dciFormat(nx, FO(nx).kampf) > 0 Then
                            Gfmtix = FindGameIndex(dciFormat(nx, FO(nx).kampf))
                        Else
                            Gfmtix = FindGameIndex(FO(nx).format)
                        End If
                    Else
                        Gfmtix = FindGameIndex(FO(nx).format)
                    End If
                End If
                CalcSwitch = True
                menu_management()
                ' The two result menu captions use different menusL entries for individual events
                ' and for team events.
                If Not FO(nx).Team Then
                    mnuViewRBT.Text = menusL(51)
                    mnuViewRBP.Text = menusL(52)
                Else
                    mnuViewRBT.Text = menusL(141)
                    mnuViewRBP.Text = menusL(142)
                End If
                ' A zero-round event skips OpdatStatus and opens the player entry form instead.
                If Not FO(nx).ZeroRoundEvent Then
                    OpdatStatus()
                Else
                    If F2 Is Nothing Then
                        F2 = New frmPlayerEntry
                        F2.MdiParent = H1
                    End If
                    F2.Show()
                End If
                Me.Text = FO(nx).ident & " " & FO(nx).event_name & " - " & AppLongName

                ' A manual event opens fManual. A double-elimination event instead runs
                ' mnuDouble's click handler.
                If FO(nx).Manual Then

                    If fManual Is Nothing Then
                        fManual = New frmManual
                        fManual.MdiParent = H1
                    End If
                    fManual.Show()
                ElseIf FO(nx).DoubleElim Then

                    mnuDouble.PerformClick()

                End If

                Exit For
            End If
        Next
        Cursor = Cursors.Default
    End Sub
    Private Sub mnuPbPIN_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPbPIN.Click
        ' With On Error Resume Next, any failing statement below is skipped silently rather than
        ' stopping the handler.
        On Error Resume Next

        If nx = 0 Then
            MsgBox(langL(40, 1), MsgBoxStyle.Information)
            Exit Sub
        End If

        '9-14-11 This is about results blocks...there is a poar button
        '.. that should make sense on the results form
        If FO(nx).MultiPlayerMagic Then Exit Sub


        If FO(nx).program < 1 Then
            MsgBox(langL(40, 1), MsgBoxStyle.Information)
            Exit Sub

        Else
            Dim i As Integer
            If fWR Is Nothing Then
                fWR = New frmWR
                fWR.MdiParent = H1
                fWR.Show()
            Else
                fWR.Visible = True
                fWR.Focus()
            End If

            Application.DoEvents()

            ' The list length is FO(nx).program by default, and FO(nx).ar plus FO(nx).POProgram
            ' when POar is positive. For example, with ar 4 and POProgram 2 the list gets six
            ' entries.
            Dim ubound As Integer = FO(nx).program
            If FO(nx).POar > 0 Then ubound = FO(nx).ar + FO(nx).POProgram

            With fWR.ListBox1
                .Items.Clear()

                ' Entries are added from the highest number down. When LV is 2, the number is
                ' padded to width 2 and placed before the langL text. Otherwise the text comes
                ' first.
                Select Case LV
                    Case Is = 2
                        For i = ubound - 1 To 0 Step -1
                            .Items.Add(String.Format("{0,2}", (i + 1).ToString) & " " & langL(41, 1))
                        Next
                    Case Else
                        For i = ubound - 1 To 0 Step -1
                            .Items.Add(langL(41, 1) & (i + 1))
                        Next
                End Select

                ' Item 0 holds the highest number, so that entry starts out selected.
                .SetSelected(0, True)
            End With
            mpswitch = 9
        End If


    End Sub
    Private Sub mnuImportPre_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuImportPre.Click
        On Error Resume Next

        ' Importing is allowed only when an event is loaded and FO(nx).program is 0.
        If nx > 0 AndAlso FO(nx).program = 0 Then
            Goodbye = True
            Dim frm As Form
            For Each frm In Me.MdiChildren
                If Not frm Is Nothing Then
                    ' Every other child form is closed, and H2, fLocalPlayers2, fKlokke and fNM
                    ' are kept open.
                    If Not frm Is H2 AndAlso Not frm Is fLocalPlayers2 AndAlso Not frm Is fKlokke AndAlso Not frm Is fNM Then
                        frm.Close()
                    End If
                End If
            Next frm
            Goodbye = False

            If fImport1 Is Nothing Then
                fImport1 = New frmPlayerImport()
                fImport1.MdiParent = H1
            End If
            fImport1.Show()
        ElseIf nx > 0 AndAlso FO(nx).program > 0 Then
            MsgBox(langL(107, 1), MsgBoxStyle.Information)
        Else
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
        End If

    End Sub
    ''' <summary>
    ''' There is no separate nx check here, so only Enrolled(nx) decides whether the form opens.
    ''' </summary>
    Private Sub mnuViewPlayers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewPlayers.Click

        If Enrolled(nx) = 0 Then
            MsgBox(langL(31, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If Not fPlayers Is Nothing Then fPlayers.Close()
        If fPlayers Is Nothing Then
            fPlayers = New frmPlayers
            fPlayers.MdiParent = H1
        End If
        ' fPlayers is shared with mnuViewPreReg_Click. mpswitch is set to 0 here and to 1 there
        ' before the form is shown.
        mpswitch = 0
        fPlayers.Show()
    End Sub
    Private Sub mnuViewPreReg_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewPreReg.Click

        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If PreRegistered(nx) = 0 Then
            MsgBox(langL(2053, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If Not fPlayers Is Nothing Then fPlayers.Close()
        If fPlayers Is Nothing Then
            fPlayers = New frmPlayers()
            fPlayers.MdiParent = H1
        End If
        mpswitch = 1
        fPlayers.Show()

    End Sub
    Private Sub mnuMakePods_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMakePods.Click
        On Error Resume Next

        ' Only individual draft events have pods; others leave here silently.
        If Not FO(nx).Draft OrElse FO(nx).Team Then Exit Sub

        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If asp(nx) = 0 Then
            MsgBox(langL(31, 1), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' This warning is informational only. After it is shown, the pod form still opens.
        If FO(nx).pods = 0 AndAlso FO(nx).kampf > 0 AndAlso FO(nx).lastcut > 0 AndAlso FO(nx).lastcut <> FO(nx).kampf Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(851, 1), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
        End If

        ' Any open fRepairings form is closed before the pod form appears.
        If Not fRepairings Is Nothing Then fRepairings.Close()
        If fMakePods Is Nothing Then
            fMakePods = New frmMakePods
            fMakePods.MdiParent = H1
            Application.DoEvents()
        End If
        fMakePods.Show()

    End Sub
    Private Sub mnuPPC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPPC.Click
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If Not FO(nx).Draft Then Exit Sub

        ' An event with a program below 1 only beeps.
        If FO(nx).program < 1 Then Media.SystemSounds.Beep.Play() : Exit Sub
        ' When kampf equals program, a message is shown and the form does not open.
        If FO(nx).kampf = FO(nx).program Then
            MsgBox(langL(855, 1), MsgBoxStyle.Information)
            Exit Sub
        End If


        ' If R1 exists, its Button2 click handler runs first. DoEvents lets that finish before the
        ' pod pairing form is shown.
        If Not R1 Is Nothing Then
            R1.Button2.PerformClick()
            Application.DoEvents()
        End If

        If fPodPairingControl Is Nothing Then
            fPodPairingControl = New frmPodPairingControl
            fPodPairingControl.MdiParent = H1
            Application.DoEvents()
        End If

        fPodPairingControl.Show()

    End Sub
#End Region
End Class
