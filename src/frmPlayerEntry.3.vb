' A player-entry form whose Activated handler reconfigures its radio buttons, check boxes, text
' boxes and grids from the current event record FO(nx) and from UserConfig each time the form
' gains focus. The Resize handler clamps the window size and lays out the grids and bottom buttons
' using the same visibility rule. Both handlers share the global index nx and the Goodbye flag,
' which is raised around any Close or PerformClick on another form so that handlers checking it,
' this Activated handler included, return at once. The activation order is: close fOrdPair, set up
' the radio options, enforce the MaxPlayers limit, fill the counters, refresh R1 or R3, and
' finally put focus on TextBox3.
Partial Public Class frmPlayerEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cleared to False on every activation.
    ''' </summary>
    Private ScanSwitch As Boolean

    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

#Region " Windows Form Designer generated code "

    Private Sub Spillere_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Goodbye Then Exit Sub
        If fmstart Then Exit Sub

        ' Any statement that raises an error is skipped and execution continues, so a single
        ' failure does not stop the rest of the setup.
        On Error Resume Next
        If fOrdPair IsNot Nothing Then
            Goodbye = True
            fOrdPair.Close()
            Goodbye = False
        End If


        ScanSwitch = False

        ' The whole block of radio-button and check-box rules is skipped for zero-round events.
        If Not FO(nx).ZeroRoundEvent Then
            If FO(nx).kampf > 0 Then
                RadioButton1.Checked = True
                RadioButton2.Text = langL(386, 1)
                Label6.Text = langL(385, 1)
            End If
            If FO(nx).kampf < 2 OrElse FO(nx).Team OrElse FO(nx).Selim OrElse FO(nx).DoubleElim OrElse FO(nx).DoubleSwiss Then
                RadioButton8.Visible = False
            End If
            If FO(nx).program > 0 AndAlso FO(nx).Team Then
                RadioButton1.Checked = True
            End If
            ' When ar has reached kampf, or when Selim is set with program above zero,
            ' RadioButton4 is disabled and RadioButton1 is forced on.
            If FO(nx).ar = FO(nx).kampf AndAlso FO(nx).kampf > 0 Then
                RadioButton4.Enabled = False
                RadioButton1.Checked = True
            ElseIf FO(nx).Selim AndAlso FO(nx).program > 0 Then
                RadioButton4.Enabled = False
                RadioButton1.Checked = True
            End If
            If UserConfig.PreRegistration Then
                If FO(nx).program = 0 Then
                    CheckBox1.Visible = True
                Else
                    CheckBox1.Checked = False
                    CheckBox1.Visible = False
                End If
                If FO(nx).program > 0 OrElse FO(nx).Team Then
                    Button14.Visible = False
                Else
                    Button14.Visible = True
                End If
            End If
            ' Before the first kampf, RadioButton4 prefills TextBox1 with the next number; for
            ' example, asp(nx) of 12 gives "13". TextBox1 is cleared unless RadioButton1 or
            ' RadioButton6 is checked.
            If FO(nx).kampf = 0 Then
                If RadioButton4.Checked Then
                    TextBox1.Text = (asp(nx) + 1).ToString
                ElseIf Not RadioButton1.Checked AndAlso Not RadioButton6.Checked Then
                    TextBox1.Text = ""
                End If
            End If
            TextBox1.Enabled = True
            If FO(nx).program = 0 AndAlso UserConfig.DCIutilities AndAlso Not FO(nx).Team Then
                CheckBox7.Visible = True
            Else
                CheckBox7.Checked = False
                CheckBox7.Visible = False
            End If
        End If

        ' This is the same condition Spillere_Resize uses. It hides the second grid and its labels
        ' and moves Label2 and the first grid to the top of the form.
        If Not UserConfig.PreRegistration OrElse FO(nx).kampf > 0 OrElse FO(nx).Team OrElse FO(nx).ZeroRoundEvent Then
            AxMSFlexGrid2.Visible = False
            Label3.Visible = False
            Label5.Visible = False
            TextBox5.Visible = False
            Label2.Top = 0
            AxMSFlexGrid1.Top = 20
        End If
        Dim s As String
        ' Once the count exceeds MaxPlayers, a message is shown, the form closes and H2 is shown.
        ' Exit Sub keeps the remaining setup from running on the closed form.
        If asp(nx) > MaxPlayers Then
            s = langL(347, 1) & vbNewLine
            s = s & langL(1558, 1) & MaxPlayers & langL(348, 1)
            MsgBox(s, MsgBoxStyle.Information, langL(349, 1))
            Me.Close()
            If H2 IsNot Nothing Then
                H2.Show()
            End If
            Exit Sub
        End If
        Me.Cursor = Cursors.Default
        TextBox5.Text = PreRegistered(nx).ToString
        TextBox6.Text = Aktive(nx).ToString
        TextBox7.Text = FO(nx).tmax.ToString
        If FO(nx).program >= 1 Then
            Label11.Visible = False
            RadioButton5.Enabled = False
            RadioButton6.Enabled = False
            CheckBox3.Checked = False
            CheckBox3.Visible = False
            TextBox8.Visible = False
            Label6.Text = langL(385, 1)
            Label8.Visible = False
        Else
            ' UpdateCounters runs before CheckMax, so CheckMax works with freshly updated
            ' counters.
            UpdateCounters()
            CheckMax()
            If UserConfig.PreRegistration AndAlso Not FO(nx).ZeroRoundEvent Then
                If PreRegistered(nx) > 0 AndAlso Not FO(nx).Team Then
                    CheckBox3.Visible = True
                Else
                    CheckBox3.Visible = False
                End If
            End If
            If (Not swClient) AndAlso Not FO(nx).ZeroRoundEvent Then
                RadioButton5.Enabled = True
                RadioButton6.Enabled = True
            End If
        End If
        ' RT picks which results form to refresh. Raising Goodbye during the click makes handlers
        ' that check it return early.
        If FO(nx).RT = 1 Then
            If R1 IsNot Nothing Then
                Goodbye = True
                R1.Button2.PerformClick()
                Goodbye = False
            End If
        Else
            If R3 IsNot Nothing Then
                Goodbye = True
                R3.Button2.PerformClick()
                Goodbye = False
            End If
        End If
        Me.Focus()
        If Not FO(nx).ZeroRoundEvent Then
            If FO(nx).Team Then
                ' For team events, every option except RadioButton1 is disabled and RadioButton1
                ' is selected. RadioButton2 stays enabled only while program is zero.
                If FO(nx).program > 0 Then RadioButton2.Enabled = False
                RadioButton3.Enabled = False
                RadioButton4.Enabled = False
                RadioButton5.Enabled = False
                RadioButton6.Enabled = False
                RadioButton7.Enabled = False
                RadioButton8.Enabled = False
                RadioButton1.Checked = True
            End If
            If Not FO(nx).ProFlag OrElse FO(nx).Team Then
                Label9.Visible = False
                TextBox12.Visible = False
            ElseIf FO(nx).ProFlag Then
                Label9.Visible = True
                TextBox12.Visible = True
            End If
            ' The empty first branch leaves the buttons untouched unless the event is BoardGame,
            ' Manual or DoubleElim. Among those, program above zero disables the options, and
            ' DoubleElim with program zero re-enables them.
            If (Not (FO(nx).BoardGame OrElse FO(nx).Manual)) AndAlso (Not FO(nx).DoubleElim) Then
            ElseIf FO(nx).program > 0 Then
                RadioButton2.Enabled = False
                RadioButton3.Enabled = False
                RadioButton4.Enabled = False
                RadioButton7.Enabled = False
            ElseIf FO(nx).DoubleElim AndAlso FO(nx).program = 0 Then
                RadioButton2.Enabled = True
                RadioButton3.Enabled = True
                RadioButton4.Enabled = True
                RadioButton7.Enabled = True
            End If
            ' Lets pending window messages run before Button12 is shown.
            Application.DoEvents()
            Button12.Visible = True
        End If
        ' Label1 shows text 892 only when pin_dbname is longer than one character and that file
        ' exists. Otherwise it shows text 1504 if lasp is above zero and is hidden if not.
        If Len(koord.pin_dbname) > 1 Then
            If System.IO.File.Exists(koord.pin_dbname) Then
                Label1.Text = langL(892, 1)
                Label1.Visible = True
            Else
                If lasp > 0 Then
                    Label1.Text = langL(1504, 1)
                    Label1.Visible = True
                Else
                    Label1.Visible = False
                End If
            End If
        Else
            If lasp > 0 Then
                Label1.Text = langL(1504, 1)
                Label1.Visible = True
            Else
                Label1.Visible = False
            End If
        End If
        If Not FO(nx).AdjudicatedScoring AndAlso Not FO(nx).ZeroRoundEvent Then
            CheckBox5.Visible = True
        End If
        spil_farver()
        ' Focus always ends on TextBox3.
        TextBox3.Focus()
    End Sub
    Private Sub Spillere_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Resizing is only applied in the Normal window state, so minimized and maximized states
        ' are left alone.
        If WindowState = FormWindowState.Normal Then
            If Not UseRatings Then
                ' Width is capped at 860, or at 940 when ratings are used. The grids take the
                ' width minus 428; for example, a width of 900 gives grids 472 wide.
                If Width > 860 Then Width = 860
            Else
                If Width > 940 Then Width = 940
            End If
            AxMSFlexGrid1.Width = Width - 428
            AxMSFlexGrid2.Width = Width - 428
            ' Height has a minimum of 464. The bottom buttons sit 60 pixels above the bottom edge,
            ' so that minimum puts them at 404.
            If Height < 464 Then Height = 464
            Dim ty As Integer = Height - 60
            Button1.Top = ty
            Button2.Top = ty
            Button7.Top = ty
            Button11.Top = ty
            Button15.Top = ty
            Label17.Top = ty
            ' When the second grid is hidden under the Activated rule, the first grid grows to
            ' Height minus 100. Otherwise it gets Height minus 220, which leaves room for the
            ' pre-registration grid.
            If FO(nx).kampf > 0 OrElse FO(nx).Team OrElse Not UserConfig.PreRegistration OrElse FO(nx).ZeroRoundEvent Then
                AxMSFlexGrid1.Height = Height - 100
            Else
                AxMSFlexGrid1.Height = Height - 220
            End If
        End If
    End Sub
#End Region


End Class
