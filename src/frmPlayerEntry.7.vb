' Handles clicks and state changes on the player-entry form, switching it between entry modes by
' clearing fields, setting TextBox1 read-only or editable, changing Button12's caption and moving
' focus. Most mode handlers first test FO(nx), asp(nx) or PreRegistered(nx), and when the mode is
' refused they check RadioButton1, RadioButton2 or RadioButton4 instead, which runs any
' CheckedChanged handler of that button. Label printing is split across handlers: ticking
' CheckBox7 shows Button19, Button19 opens the label setup form, and LabelReceipt's BeginPrint and
' PrintPage share checkPrint to page through H1.RichTextBoxPrintCtrl1. Button14 enrols pending
' players in bulk, then refreshes the grids and counters and saves.
Option Strict Off
Option Explicit On
Partial Public Class frmPlayerEntry
    Inherits System.Windows.Forms.Form

    Private Sub RadioButton3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButton3.Click
        ' On Error Resume Next makes any failing statement below be skipped while the handler
        ' carries on.
        On Error Resume Next

        ' With asp(nx) at zero this mode is refused and RadioButton4 is checked instead, so its
        ' CheckedChanged handler sets up that mode.
        If asp(nx) = 0 Then
            RadioButton4.Checked = True
            Exit Sub
        End If

        ' When FO(nx).kampf equals FO(nx).ar and is above zero the user must confirm; No is the
        ' default button, so pressing Enter declines, shows a second message and falls back to
        ' RadioButton1.
        If FO(nx).kampf = FO(nx).ar And FO(nx).kampf > 0 Then
            Dim reply As MsgBoxResult = MsgBox(langL(2091, 1), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, vbNullString)
            If reply <> vbYes Then
                MsgBox(langL(4, 1), MsgBoxStyle.Exclamation)
                RadioButton1.Checked = True
                Exit Sub
            End If
        End If

        If FO(nx).program = 0 Then CheckBox3.Checked = False

        ' Button12's caption is changed only while Label1 is visible.
        If Label1.Visible = True Then Button12.Text = langL(398, 1) 'Delete
        TextBox1.Text = "" : TextBox1.ReadOnly = False : TextBox2.Text = ""
        TextBox10.Text = "" : TextBox11.Text = "" : TextBox3.Text = ""

        If Not M1 Is Nothing Then M1.Close()
        If Not M2 Is Nothing Then M2.Close()
        If Not fPlayers Is Nothing Then fPlayers.Close()

        ' Button1 takes focus first so that focus has a defined place if none of the later Focus
        ' calls apply.
        Button1.Focus()

        ' With CheckBox5 shown and checked, focus goes to TextBox3; otherwise it goes to TextBox1
        ' when that box is editable.
        If CheckBox5.Visible Then
            If CheckBox5.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                If Not TextBox1.ReadOnly Then TextBox1.Focus()
            Else

                TextBox3.Focus()
            End If
        Else
            If Not TextBox1.ReadOnly Then TextBox1.Focus()
        End If
    End Sub
    Private Sub RadioButton5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButton5.Click
        On Error Resume Next

        ' Any positive FO(nx).program keeps this mode from being entered: a value of 1 shows a
        ' message first, other positive values silently fall back to RadioButton1 and focus
        ' TextBox3.
        If FO(nx).program > 0 Then
            If FO(nx).program = 1 Then
                MsgBox(langL(396, 1), MsgBoxStyle.Information) 'Can't be cancelled
                RadioButton1.Checked = True
            Else
                RadioButton1.Checked = True
                TextBox3.Focus()
            End If

            Exit Sub
        End If


        If Label1.Visible Then Button12.Text = langL(890, 1) 'Cancel registration

        ' The next number is asp(nx) + 1, e.g. asp(nx) = 12 gives "13", and the box is locked so
        ' it cannot be edited.
        TextBox1.Text = (asp(nx) + 1).ToString
        TextBox1.ReadOnly = True
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""

        If FO(nx).ProFlag And Not FO(nx).Team Then TextBox12.Text = "0"

        If Not FO(nx).Team Then TextBox9.Text = "0"       'Number of previous Swiss participations
        If FO(nx).program = 0 Then CheckBox3.Checked = False
        TextBox3.Focus()

    End Sub
    Private Sub RadioButton6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButton6.Click
        On Error Resume Next

        ' The mode needs FO(nx).program to be 0 and PreRegistered(nx) to be above zero; otherwise
        ' RadioButton1 or RadioButton4 is checked instead.
        If FO(nx).program > 0 Then
            RadioButton1.Checked = True
            Exit Sub
        End If


        If PreRegistered(nx) = 0 Then
            RadioButton4.Checked = True
            Exit Sub
        End If

        If Label1.Visible Then Button12.Text = langL(398, 1) 'Delete
        TextBox1.Text = "" : TextBox1.ReadOnly = False : TextBox2.Text = ""
        TextBox10.Text = "" : TextBox11.Text = ""
        ' FO(nx).program is already known to be 0 here, so CheckBox3 is always cleared at this
        ' point.
        If FO(nx).program = 0 Then CheckBox3.Checked = False
        TextBox3.Text = ""

        Button1.Focus()

        ' Unlike the other modes, the unchecked or hidden CheckBox5 case sends focus to
        ' AxMSFlexGrid2 when that grid is visible.
        If CheckBox5.Visible Then
            If CheckBox5.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                If AxMSFlexGrid2.Visible Then AxMSFlexGrid2.Focus()
            Else

                TextBox3.Focus()
            End If
        Else
            If AxMSFlexGrid2.Visible Then AxMSFlexGrid2.Focus()
        End If
    End Sub
    Private Sub RadioButton7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButton7.Click
        On Error Resume Next
        If asp(nx) = 0 Then
            RadioButton4.Checked = True
            Exit Sub
        End If

        ' The mode is entered only when FO(nx).program is positive and neither Selim nor Team is
        ' set; Selim falls back to RadioButton1, Team and a zero program fall back to
        ' RadioButton2.
        If FO(nx).program > 0 Then
            If FO(nx).Selim Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(708, 1), MsgBoxStyle.Exclamation) ' Not allowed
                RadioButton1.Checked = True
                Exit Sub
            Else
                If FO(nx).Team Then
                    System.Media.SystemSounds.Beep.Play()
                    MsgBox(langL(929, 1), MsgBoxStyle.Information)  'Not allowed
                    RadioButton2.Checked = True
                    Exit Sub
                Else
                    If Label1.Visible Then Button12.Text = langL(398, 1) 'Delete
                    TextBox1.Text = "" : TextBox1.ReadOnly = False : TextBox2.Text = ""
                    TextBox10.Text = "" : TextBox11.Text = ""
                    If FO(nx).program = 0 Then CheckBox3.Checked = False
                    TextBox3.Text = ""
                    ' TextBox4 is cleared when ProFlag is set without Team, or when
                    ' SwissSpreadCode is set.
                    If (FO(nx).ProFlag And Not FO(nx).Team) OrElse FO(nx).SwissSpreadCode Then TextBox4.Text = ""
                    If Not FO(nx).Team Then TextBox9.Text = "0"
                    If Not fPlayers Is Nothing Then fPlayers.Close()
                    Button1.Focus()

                    If CheckBox5.Visible Then
                        If CheckBox5.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                            If Not TextBox1.ReadOnly Then TextBox1.Focus()
                        Else

                            TextBox3.Focus()
                        End If
                    Else
                        If Not TextBox1.ReadOnly Then TextBox1.Focus()
                    End If
                End If

            End If
        Else
            RadioButton2.Checked = True
        End If

    End Sub
    Private Sub RadioButton8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButton8.Click
        On Error Resume Next
        ' With asp(nx) at zero this mode is refused in favour of RadioButton4.
        If asp(nx) = 0 Then
            RadioButton4.Checked = True
            Exit Sub
        End If


        If Label1.Visible Then Button12.Text = langL(398, 1) 'Delete

        ' When Enrolled(nx) and FO(nx).program are both above zero, the fields keep their contents
        ' while AxMSFlexGrid1.RowSel is 1 or more, and TextBox11 is never cleared; otherwise every
        ' field including TextBox11 is cleared.
        If Enrolled(nx) > 0 And FO(nx).program > 0 Then
            If AxMSFlexGrid1.RowSel < 1 Then
                TextBox1.Text = "" : TextBox2.Text = "" : TextBox10.Text = "" : TextBox3.Text = ""
                If FO(nx).ProFlag And Not FO(nx).Team Then TextBox4.Text = ""
                If Not FO(nx).Team Then TextBox9.Text = "0"
            End If
        Else
            TextBox1.Text = "" : TextBox2.Text = "" : TextBox10.Text = "" : TextBox11.Text = "" : TextBox3.Text = ""
            If FO(nx).ProFlag And Not FO(nx).Team Then TextBox4.Text = ""
            If Not FO(nx).Team Then TextBox9.Text = "0"
        End If

        ' TextBox1 is made editable here, so the focus call at the end always takes effect.
        TextBox1.ReadOnly = False
        If Not M1 Is Nothing Then M1.Close()
        If Not M2 Is Nothing Then M2.Close()
        If Not fPlayers Is Nothing Then fPlayers.Close()
        Button1.Focus()
        If Not TextBox1.ReadOnly Then TextBox1.Focus()

    End Sub

    Private Sub Button15_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        ' fLookUpName is created once as an MDI child of H1 and shown; later clicks only bring the
        ' existing form to focus.
        If fLookUpName Is Nothing Then
            fLookUpName = New frmLookUpName
            fLookUpName.MdiParent = H1
            fLookUpName.Show()
        Else
            fLookUpName.Focus()
        End If

    End Sub

    Private Sub AxMSFlexGrid2_RowColChange(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CheckBox3.CheckState = CheckState.Checked Then
            With AxMSFlexGrid2
                .Redraw = False
                ' huskrow2 is updated only while CheckBox3 is checked, and only when .Row lies
                ' between 0 and .Rows - 1.
                If .Row >= 0 And .Row < .Rows Then huskrow2 = .Row
                .Redraw = True
            End With
        End If
    End Sub


    Private Sub CheckBox7_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBox7.CheckedChanged
        If CheckBox7.CheckState = CheckState.Checked Then
            ' With no printer installed the user is asked whether to go on; any reply above Yes
            ' (6), such as No (7), unticks CheckBox7.
            If Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
                Dim reply As MsgBoxResult = MsgBox(langL(1459, 1), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, vbNullString)
                If reply > 6 Then
                    CheckBox7.Checked = False
                    Exit Sub
                End If
            End If
            ' Error skipping applies only from here on, so the printer check above runs without
            ' it.
            On Error Resume Next

            Button19.Visible = True
            MsgBox(langL(510, 1), MsgBoxStyle.Information)
            TextBox3.Focus()
        Else
            Button19.Visible = False
        End If
    End Sub


    Private Sub labelreceipt_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles LabelReceipt.BeginPrint
        ' Resetting checkPrint to 0 makes every print job start at the first character of the
        ' text.
        checkPrint = 0

    End Sub


    Private Sub LabelReceipt_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles LabelReceipt.PrintPage
        With H1.RichTextBoxPrintCtrl1
            ' The returned value is used as the start for the next page; e.g. for a 2500-character
            ' text that returns 1200 and then 2400, a third page is requested and the job ends
            ' once the value reaches 2500.
            checkPrint = .Print(checkPrint, .TextLength, e)
            If checkPrint < .TextLength Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If
        End With


    End Sub

    Private Sub CheckBox7_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBox7.MouseHover
        ToolTip1.SetToolTip(CheckBox7, " Using a label printer set up as the default printer ")
    End Sub

    Private Sub CheckBox1_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ToolTip1.SetToolTip(CheckBox1, langL(2058, 1)) 'Player's spread is not considered in SDT
    End Sub

    Private Sub Button14_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button14.Click

        ' The bulk enrolment does nothing when FO(nx).program is positive or the event is a team
        ' event.
        If FO(nx).program > 0 Or FO(nx).Team Then Exit Sub
        Dim v As String
        Count_Players()
        For x As Integer = 1 To asp(nx)
            ' Only players with both Enrolled and Status at 0 are considered, over indices 1 to
            ' asp(nx).
            If Players(x).Enrolled = 0 And Players(x).Status = 0 Then
                v = Players(x).Sanct.ToString.Trim
                ' A numeric trimmed Sanct of 4 to 7 characters, such as "12345", passes through
                ' MakeDigit and then MakeDigit2; an 8-character one passes through MakeDigit2 only
                ' when ValidPin accepts it; other lengths are left unchanged.
                If Len(v) > 3 And Len(v) < 8 Then
                    If IsNumeric(v) Then
                        Players(x).Sanct = MakeDigit(Val(v))
                        Players(x).Sanct = MakeDigit2(Players(x).Sanct)
                    End If
                ElseIf Len(v) = 8 Then
                    If ValidPin(Val(v)) Then Players(x).Sanct = MakeDigit2(Players(x).Sanct)
                End If
                ' A Sanct of 1 enrols the player directly; any other value enrols only when
                ' ValidPin accepts it and LonelyPin returns 0.
                If Players(x).Sanct <> 1 Then
                    If ValidPin(Players(x).Sanct) Then
                        If LonelyPin(Players(x).Sanct) = 0 Then
                            Players(x).Enrolled = 1
                            Players(x).Status = 0
                        End If
                    End If
                Else
                    Players(x).Enrolled = 1
                    Players(x).Status = 0
                End If
            End If
        Next x

        ' After the loop the players are recounted, the grids refilled (AX2 only when not a
        ' ZeroRoundEvent), the counters updated and the players saved, in that order.
        Count_Players()
        FyldAX1()
        If Not FO(nx).ZeroRoundEvent Then FyldAX2()
        UpdateCounters()
        SavePlayers()
        TextBox3.Focus()
    End Sub

    Private Sub Button19_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button19.Click
        ' Here only an explicit Yes lets the label setup open when no printer is installed.
        If Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
            Dim reply As MsgBoxResult = MsgBox(langL(1459, 1), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, vbNullString)
            If reply <> vbYes Then
                Exit Sub
            End If
        End If
        ' fLabelSetup is created once and reused, while Show runs on every click.
        If fLabelSetup Is Nothing Then
            fLabelSetup = New frmLabelSetup
            fLabelSetup.MdiParent = H1
        End If
        fLabelSetup.Show()
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked Then
            ' Button14 is shown only when not a ZeroRoundEvent and FO(nx).program is 0; leaving
            ' RadioButton4 always hides it.
            If Not FO(nx).ZeroRoundEvent Then
                If FO(nx).program = 0 Then Button14.Visible = True Else Button14.Visible = False
            End If
            ' In this single-line If both statements after Then depend on FO(nx).program being 0.
            If FO(nx).program = 0 Then TextBox1.Text = (asp(nx) + 1).ToString : TextBox1.ReadOnly = True
            If FO(nx).PlayerCountryCode Then TextBox11.Text = ""
            spil_farver()
            TextBox3.Focus()
        Else
            Button14.Visible = False
        End If
    End Sub

    Private Sub TextBox9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        ' Clicking cycles the count 0, 1, 2, 3 and back to 0, e.g. "3" becomes "0"; non-numeric
        ' text reads as 0 and becomes "1".
        If FO(nx).Draft Or FO(nx).Selim Or FO(nx).DoubleElim Then Exit Sub
        If Not FO(nx).Team Then
            If RadioButton1.Checked = True Or RadioButton6.Checked = True Then
                If Val(TextBox9.Text) < 3 Then
                    TextBox9.Text = (Val(TextBox9.Text) + 1).ToString
                Else
                    TextBox9.Text = "0"
                End If
            End If

        End If
    End Sub

    Private Sub TextBox3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        ' Delete clears the whole of TextBox3 rather than one character, and the key is marked
        ' handled.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Delete Then
            eventArgs.Handled = True
            TextBox3.Text = ""
        End If
    End Sub



    Private Sub CheckBox3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBox3.CheckedChanged
        On Error Resume Next
        ' Checking CheckBox3 unticks CheckBox5 and forces RadioButton4, whose handler then runs;
        ' AxMSFlexGrid2 takes focus only when FO(nx).program is 0 and the grid has more than one
        ' row.
        If CheckBox3.CheckState = CheckState.Checked Then
            CheckBox3.BackColor = System.Drawing.SystemColors.Info
            CheckBox5.Checked = False
            RadioButton4.Checked = True
            If FO(nx).program = 0 Then
                If AxMSFlexGrid2.Rows > 1 Then AxMSFlexGrid2.Focus()
            End If

        Else
            CheckBox3.BackColor = System.Drawing.SystemColors.ControlLight
            TextBox3.Focus()
        End If
    End Sub


    Private Sub TextBox3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next

        If CheckBox5.Visible Then
            ' With CheckBox5 shown and checked, a click clears TextBox3 and resets ScanSwitch to
            ' False.
            If CheckBox5.CheckState = System.Windows.Forms.CheckState.Checked Then
                TextBox3.Text = ""
                ScanSwitch = False
            End If
        End If
    End Sub


    Private Sub frmPlayerEntry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Me.Focus()
    End Sub
    Private Sub Button7_MouseHover(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ToolTip1.SetToolTip(Button7, "F1")
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then spil_farver()
        ' This branch runs on both checking and unchecking RadioButton2, since CheckedChanged
        ' fires for both, while spil_farver runs only on checking.
        If CheckBox5.CheckState = System.Windows.Forms.CheckState.Checked Then
            TextBox1.Text = "" : TextBox1.ReadOnly = False : TextBox3.Text = ""
            TextBox3.Focus()
        Else
            If Not TextBox1.ReadOnly Then TextBox1.Focus()
        End If
    End Sub

    Private Sub TextBox10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Delete Then
            eventArgs.Handled = True
            TextBox10.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Character index where the next printed page starts, reset in BeginPrint and advanced in
    ''' PrintPage.
    ''' </summary>
    Private checkPrint As Integer

End Class
