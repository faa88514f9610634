''' <summary>
''' File > Tournament Setup: the current event's name, dates, sanctioning number, place, organizer,
''' head judge and number of rounds, which the DCI report checks send the user back to, and the
''' event's options (CheckBox2 to CheckBox13). Button1 saves them, Button2 closes without saving.
''' </summary>
Public Class frmSetup

    ''' <summary>
    ''' Clears the shared reference fSetup, so code that tests it for Nothing treats the window as
    ''' closed.
    ''' </summary>
    Private Sub frmSetup_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        fSetup = Nothing
    End Sub

    Private Sub frmSetup_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = H1.mnuSetup.Text
        ' Copies FO(nx) into the controls, and Button1_Click writes the same fields back, so a
        ' field added here needs a matching line there.
        With FO(nx)
            TextBox1.Text = .event_name : TextBox2.Text = .event_date : TextBox3.Text = .EventEndDate
            TextBox4.Text = .event_sanct : CheckBox1.Checked = .sanct
            TextBox5.Text = .address1 : TextBox6.Text = .address2 : TextBox7.Text = .city
            TextBox8.Text = .region : TextBox9.Text = .Zip : TextBox10.Text = .country_code
            TextBox11.Text = .OrganizerName : TextBox13.Text = .HeadJudgeName : TextBox15.Text = .ar.ToString
            ' A PIN of zero is shown as an empty box, and Button1_Click turns an empty box back
            ' into 0 through Val.
            If .OrganizerPin > 0 Then TextBox12.Text = .OrganizerPin.ToString
            If .HeadJudgePin > 0 Then TextBox14.Text = .HeadJudgePin.ToString
            CheckBox2.Checked = .SwissSkin : CheckBox3.Checked = .ProFlag : CheckBox4.Checked = .AgeGroup
            CheckBox5.Checked = .PlayerCountryCode : CheckBox6.Checked = .SwissSpreadCode
            CheckBox7.Checked = .CellPhoneAlert : CheckBox8.Checked = .CellEmailAlert
            CheckBox9.Checked = .PrizeSupportRequired : CheckBox10.Checked = .DeckCheckUsed
            CheckBox11.Checked = .Deckswap : CheckBox12.Checked = .DeckVerification : CheckBox13.Checked = .nSekvens
        End With
        ' The options that the licence or a missing parameter file (Prizes.txt, Stature.txt) turns off are not shown.
        CheckBox2.Visible = UserConfig.SwissSkin : CheckBox3.Visible = UserConfig.UseProFlag
        CheckBox4.Visible = UserConfig.UseAgeModifiedSwiss : CheckBox5.Visible = UserConfig.UseCountryCode
        CheckBox7.Visible = UserConfig.PhoneAlerts : CheckBox8.Visible = UserConfig.EmailAlerts
        CheckBox9.Visible = UserConfig.ParaFilePrz
        ' A hidden box still holds the value loaded above, so saving writes that option back
        ' unchanged; the three deck options share the one ParaFileSta switch.
        CheckBox10.Visible = UserConfig.ParaFileSta : CheckBox11.Visible = UserConfig.ParaFileSta : CheckBox12.Visible = UserConfig.ParaFileSta
        For i As Integer = 2 To 13
            ' Captions come from consecutive langL entries, CheckBox2 taking 2201 and CheckBox13
            ' taking 2212; the lookup by name finds only controls placed directly on the form, so
            ' moving a box into a panel makes it return Nothing and this line fail.
            Controls("CheckBox" & i).Text = langL(2199 + i, 1)
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        ' Val reads the leading digits, so an empty or non-numeric box gives 0 rounds and "12x"
        ' gives 12.
        Dim rounds As Integer = CInt(Val(TextBox15.Text))
        ' Nothing is stored until every check below passes, so a refused entry leaves FO(nx) as it
        ' was.
        If Not frmCreateA.EventFieldsOK(TextBox1, TextBox2, TextBox3) Then Exit Sub
        ' Rounds already played cannot be taken away.
        If rounds < FO(nx).kampf OrElse rounds > UserConfig.MaxRounds OrElse (rounds = 0 AndAlso Not FO(nx).ZeroRoundEvent) Then
            ' Example: with 3 rounds played (kampf 3), entering 2 beeps; 0 passes only for a
            ' zero-round event with no round played yet.
            System.Media.SystemSounds.Beep.Play() : TextBox15.Focus() : Exit Sub
        End If
        ' An empty PIN box passes and is stored as 0; a filled one must pass ValidPin, and the
        ' organizer's box is checked before the head judge's.
        For Each t As TextBox In New TextBox() {TextBox12, TextBox14}
            If Len(t.Text.Trim) > 0 AndAlso Not ValidPin(CLng(Val(t.Text))) Then
                MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation) : t.Focus() : Exit Sub
            End If
        Next
        ' The code is trimmed and upper-cased before the check, so "us " is both checked and
        ' stored as "US".
        TextBox10.Text = TextBox10.Text.Trim.ToUpper
        If Len(TextBox10.Text) > 0 AndAlso Not ValidCountry(TextBox10.Text) Then
            MsgBox(langL(108, 1), MsgBoxStyle.Exclamation) : TextBox10.Focus() : Exit Sub
        End If
        With FO(nx)
            .event_name = TextBox1.Text : .event_date = TextBox2.Text : .EventEndDate = TextBox3.Text
            .event_sanct = TextBox4.Text.Trim : .sanct = CheckBox1.Checked
            ' An empty sanctioning number is stored as "1".
            If Len(.event_sanct) = 0 Then .event_sanct = "1"
            .address1 = TextBox5.Text : .address2 = TextBox6.Text : .city = TextBox7.Text
            .region = TextBox8.Text : .Zip = TextBox9.Text : .country_code = TextBox10.Text
            .OrganizerName = TextBox11.Text.Trim : .OrganizerPin = CLng(Val(TextBox12.Text))
            .HeadJudgeName = TextBox13.Text.Trim : .HeadJudgePin = CLng(Val(TextBox14.Text))
            .ar = rounds
            .SwissSkin = CheckBox2.Checked : .ProFlag = CheckBox3.Checked : .AgeGroup = CheckBox4.Checked
            .PlayerCountryCode = CheckBox5.Checked : .SwissSpreadCode = CheckBox6.Checked
            .CellPhoneAlert = CheckBox7.Checked : .CellEmailAlert = CheckBox8.Checked
            .PrizeSupportRequired = CheckBox9.Checked : .DeckCheckUsed = CheckBox10.Checked
            .Deckswap = CheckBox11.Checked : .DeckVerification = CheckBox12.Checked : .nSekvens = CheckBox13.Checked
        End With
        SaveFO()
        ' The main window's caption is rebuilt from the event's ident and its possibly new name.
        H1.Text = FO(nx).ident & " " & FO(nx).event_name & " - " & AppLongName
        OpdatStatusBar()
        OpdatStatus()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        ' Closes without writing anything, so edits in the boxes are dropped.
        Me.Close()
    End Sub

    Private Sub frmSetup_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Escape acts as Button2 and closes without saving.
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
