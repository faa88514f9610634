''' <summary>
''' File > Create Tournament, after frmGameSelection has put the chosen format in Label7 (number)
''' and Label8 (name): takes the event's name, dates, sanctioning number, organizer and rounds,
''' gives it a new four-letter ident, writes its files and opens it as the current event.
''' </summary>
Public Class frmCreateA

    Private Sub frmCreateA_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        fCreate = Nothing
    End Sub

    Private Sub frmCreateA_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = H1.mnuCreate.Text
        TextBox2.Text = Now.ToString("MM'/'dd'/'yy")
        TextBox3.Text = TextBox2.Text
        TextBox4.Text = "1"
        TextBox5.Text = koord.Name
        If koord.Pin > 0 Then TextBox6.Text = koord.Pin.ToString
        TextBox7.Text = "5"
        RadioButton4.Text = langL(2200, 1)
    End Sub

    ''' <summary>
    ''' The checks that creation and setup make on an event's name and dates: a name is needed,
    ''' both dates must read MM/DD/YY, and the end may not come before the start. The first failure
    ''' is shown and its box gets the focus.
    ''' </summary>
    Friend Shared Function EventFieldsOK(ByVal name As TextBox, ByVal d1 As TextBox, ByVal d2 As TextBox) As Boolean
        name.Text = name.Text.Trim
        If Len(name.Text) = 0 Then
            MsgBox(langL(2116, 1), MsgBoxStyle.Exclamation) : name.Focus() : Return False
        End If
        For Each d As TextBox In New TextBox() {d1, d2}
            d.Text = d.Text.Trim
            If Not ValidEventDate(d.Text) Then
                MsgBox(langL(961, 1), MsgBoxStyle.Exclamation) : d.Focus() : Return False
            End If
        Next
        If DciDate(d2.Text) < DciDate(d1.Text) Then
            MsgBox(langL(2117, 1), MsgBoxStyle.Exclamation) : d2.Focus() : Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' A date as MM/DD/YY, the year read as 20YY like ConvertDCIdate.
    ''' </summary>
    Private Shared Function DciDate(ByVal s As String) As Date
        Return DateSerial(2000 + CInt(Val(Mid(s, 7, 2))), CInt(Val(Mid(s, 1, 2))), CInt(Val(Mid(s, 4, 2))))
    End Function

    ''' <summary>
    ''' The chosen game decides whether its events may be single or double elimination.
    ''' </summary>
    Private Sub Label7_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Label7.TextChanged
        Dim g As Integer = FindGameIndex(CInt(Val(Label7.Text)))
        RadioButton2.Enabled = g > 0 AndAlso Games(g).SingleElim
        RadioButton3.Enabled = g > 0 AndAlso Games(g).DoubleElim
        If Not RadioButton2.Enabled AndAlso RadioButton2.Checked OrElse Not RadioButton3.Enabled AndAlso RadioButton3.Checked Then RadioButton1.Checked = True
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim g, i, slot, rounds As Integer
        Dim id As String
        g = FindGameIndex(CInt(Val(Label7.Text)))
        If g = 0 Then MsgBox(langL(940, 1), MsgBoxStyle.Information) : Exit Sub
        If Not EventFieldsOK(TextBox1, TextBox2, TextBox3) Then Exit Sub
        rounds = CInt(Val(TextBox7.Text))
        If rounds < 0 OrElse rounds > UserConfig.MaxRounds Then
            System.Media.SystemSounds.Beep.Play() : TextBox7.Focus() : Exit Sub
        End If
        If Len(TextBox6.Text.Trim) > 0 AndAlso Not ValidPin(CLng(Val(TextBox6.Text))) Then
            MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation) : TextBox6.Focus() : Exit Sub
        End If
        For i = 1 To MaxTourns
            If Len(strTourns(i)) <> 4 Then slot = i : Exit For
        Next
        If slot = 0 Then MsgBox(langL(791, 1), MsgBoxStyle.Exclamation) : Exit Sub

        ' A new code of four capital letters that no event in the folder has yet.
        Randomize()
        Do
            id = ""
            For i = 1 To 4
                id &= Chr(Int(26 * Rnd()) + 65)
            Next
        Loop While IO.File.Exists(swissdir & id & "301.dat")

        ' The other event's windows close, as on opening an event.
        Goodbye = True
        For Each frm As Form In H1.MdiChildren
            If frm IsNot Me AndAlso frm IsNot H2 AndAlso frm IsNot fLocalPlayers2 AndAlso frm IsNot fKlokke Then frm.Close()
        Next
        Goodbye = False

        nx = slot : strTourns(nx) = id
        ResetEverything()
        With FO(nx)
            .ident = id : .Pversion = AppShortVersion : .language = LV
            .event_name = TextBox1.Text : .event_date = TextBox2.Text : .EventEndDate = TextBox3.Text
            .event_sanct = TextBox4.Text.Trim : .sanct = CheckBox1.Checked
            If Len(.event_sanct) = 0 Then .event_sanct = "1"
            .OrganizerName = TextBox5.Text.Trim : .OrganizerPin = CLng(Val(TextBox6.Text))
            .address1 = koord.Address1 : .address2 = koord.Address2 : .city = koord.City
            .region = koord.Region : .Zip = koord.Zip
            .country_code = koord.CountryCode : .DefCountryCode = koord.CountryCode
            .ar = rounds : .ZeroRoundEvent = (rounds = 0) : .JOE = 1
            .format = Games(g).format : .InternalGameCode = Games(g).InternalGameCode
            .Miniature = (Games(g).Type = 2) : .BoardGame = (Games(g).Type = 3)
            .pc = Games(g).PointsConversion : .RT = Games(g).ResultType
            .Team = Games(g).Team : .team_size = Games(g).TeamSize : .Draft = Games(g).Draft
            .Selim = RadioButton2.Checked : .DoubleElim = RadioButton3.Checked : .Manual = RadioButton4.Checked : .Clan = Games(g).Clan
            .AdjudicatedScoring = Games(g).AdjudicatedScoring
            .pover = Games(g).ByePoints : .pmwon = Games(g).MatchWinPoints
            .pmdrawn = Games(g).MatchDrawPoints : .pmlost = Games(g).MatchLossPoints
            .pdwon = Games(g).GameWinPoints : .pddrawn = Games(g).GameDrawPoints : .pdlost = Games(g).GameLossPoints
            .tbmw = Games(g).TBMatchWinPoints : .tbmd = Games(g).TBMatchDrawPoints
            .tbdw = Games(g).TBGameWinPoints : .tbdd = Games(g).TBGameDrawPoints
        End With
        For i = 1 To MaxRounds
            dciFormat(nx, i) = FO(nx).format
        Next
        first()
        SaveFO()
        SavePlayers()
        If FO(nx).Team Then SaveTeams()
        LoadEventPrizes()

        Gfmtix = g
        H1.Text = FO(nx).ident & " " & FO(nx).event_name & " - " & AppLongName
        If Not FO(nx).Team Then
            H1.mnuViewRBT.Text = menusL(51) : H1.mnuViewRBP.Text = menusL(52)
        Else
            H1.mnuViewRBT.Text = menusL(141) : H1.mnuViewRBP.Text = menusL(142)
        End If
        OpdatStatusBar()
        menu_management()
        OpdatStatus()
        ' The tournaments window lists the new event now, as Prolong does: File > Open Tournament
        ' shows a window that exists without listing, and Mono raises no Activated there.
        If H2 IsNot Nothing Then H2.vis_tfiles()
        mpswitch = 1 : CalcSwitch = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmCreateA_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
