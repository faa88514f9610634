' Drives the team form: adding a team partway through an event, browsing teams with a scroll bar
' that keeps ListBox1 in step, showing team or player details on double-click, and recording a
' player clicked in the list for a swap. Button4_Click raises the team count and fills the new
' team's round entries, then saves and moves VScrollBar1 to the new team. Depending on the offer
' accepted, those entries are a pairing with a team that has a bye, a bye in the current round,
' byes in rounds 1 to 3, or nothing. VScrollBar1_ValueChanged shows the team at the scroll value
' and selects its header line. In ListBox1, lines not starting with a space are team headers whose
' item data is the team number; indented lines are players whose item data is the player number,
' with the seed letter as the second character.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmTeam

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Seed number (1 for letter A) and player number of the indented player line picked in
    ''' ListBox1_MouseDown; all four swap fields are zeroed when the pick is not such a line.
    ''' </summary>
    Dim swapaseed As Integer
    Dim swapanum As Integer
    Dim swapbseed As Integer
    Dim swapbnum As Integer

    ''' <summary>
    ''' Asks for a name, then tries up to four offers in turn; cancelling an offer falls through to
    ''' the next one, and cancelling the last shows message 209 and adds nothing.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim k As Integer

        Dim team1 As Integer
        Dim roundkod As Integer
        Dim txt0 As String
        Dim txt1 As String
        Dim txt3 As String
        Dim akode As MsgBoxResult

        On Error Resume Next

        ' With program 0 the Else shows message 708 and no team is added, so every path below runs
        ' with program of at least 1.
        If FO(nx).program > 0 Then

            ' Takes the lowest-numbered team whose opponent this round is ByeNb and whose Byes
            ' value is below the current round; team1 stays 0 when none qualifies.
            For k = 1 To FO(nx).teams
                If ((Toppon(nx, k, FO(nx).program).opponent = ByeNb) And (Team(k).Byes < FO(nx).program)) Then
                    team1 = k
                    Exit For
                End If
            Next

nyhandl:

            ' A blank or cancelled entry ends the handler; a one-character name asks again.
            txt0 = InputBox(langL(1725, 1))

            txt0 = txt0.Trim
            If Len(txt0) = 0 Then Exit Sub
            If Len(txt0) = 1 Then GoTo nyhandl

            ' First offer: pair the new team with the team found above instead of leaving that
            ' team's bye.
            If team1 > 0 Then
                txt1 = langL(1726, 1) & vbCrLf

                akode = MsgBox(txt1 & Team(team1).TeamName & " ?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question)
                If akode = MsgBoxResult.Ok Then
                    roundkod = 0

                    ' A slot whose match is 0 is unused. Only slots 1 to (teams + 1) \ 2 are
                    ' searched, so 9 teams gives slots 1 to 5.
                    For k = 1 To (FO(nx).teams + 1) \ 2
                        If TMatches(nx, k, FO(nx).program).match = 0 Then
                            roundkod = k
                            Exit For
                        End If
                    Next

                    ' With no free slot the handler beeps and returns with nothing changed.
                    If roundkod > 0 Then

                        ' The new team's number is teams + 1 here because the count is only raised
                        ' below; the scores start at zero and the two opponent entries point at
                        ' each other.
                        TMatches(nx, roundkod, FO(nx).program).match = roundkod
                        TMatches(nx, roundkod, FO(nx).program).a = team1
                        TMatches(nx, roundkod, FO(nx).program).b = FO(nx).teams + 1
                        TMatches(nx, roundkod, FO(nx).program).ma = 0
                        TMatches(nx, roundkod, FO(nx).program).mb = 0
                        TMatches(nx, roundkod, FO(nx).program).md = 0

                        Toppon(nx, team1, FO(nx).program).opponent = FO(nx).teams + 1
                        Toppon(nx, team1, FO(nx).program).points = 0

                        Toppon(nx, FO(nx).teams + 1, FO(nx).program).opponent = team1
                        Toppon(nx, FO(nx).teams + 1, FO(nx).program).points = 0

                        txt3 = langL(1727, 1) & vbCrLf & langL(1729, 1)

                        MsgBox(txt3)

                        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                        ' After this increment Team(FO(nx).teams) is the new team; "&" in the name
                        ' becomes a space.
                        FO(nx).teams += 1
                        VScrollBar1.Maximum = FO(nx).teams
                        Team(FO(nx).teams).TeamName = Replace(txt0, "&", " ")

                        If Len(TextBox16.Text) > 0 Then Team(FO(nx).teams).Country = TextBox16.Text.ToUpper

                        SaveTeams()

                        If FO(nx).program > 0 Then
                            SaveMatches()
                            SaveOpponents()
                        End If

                        SaveFO()
                        OpdatStatus()

                        side = 1
                        Me.Focus()

                        SaveMatches()
                        SaveOpponents()

                        If RadioButton2.Checked = False Then
                            RadioButton2.Checked = True
                        Else
                            fyld_list1()
                        End If

                        ' Setting the value one down and back up raises ValueChanged even when the
                        ' scroll bar already shows the new team, so its details and list selection
                        ' refresh.
                        If VScrollBar1.Value <> FO(nx).teams Then
                            VScrollBar1.Value = FO(nx).teams
                        Else
                            VScrollBar1.Value -= 1
                            VScrollBar1.Value += 1
                        End If

                        GoTo nax
                    Else
                        System.Media.SystemSounds.Beep.Play()
                        Exit Sub
                    End If
                End If
            End If

        Else
            MsgBox(langL(708, 1), MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Second offer, when the current round is past kampf: the new team gets a bye this round
        ' worth pover points; cancelling falls through to the third offer.
        If FO(nx).program > FO(nx).kampf Then

            akode = MsgBox(langL(1728, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Question)
            If akode = MsgBoxResult.Ok Then
                FO(nx).teams += 1
                VScrollBar1.Maximum = FO(nx).teams
                Team(FO(nx).teams).TeamName = Replace(txt0, "&", " ")

                If Len(TextBox16.Text) > 0 Then Team(FO(nx).teams).Country = TextBox16.Text.ToUpper

                SaveTeams()

                If FO(nx).program > 0 Then
                    SaveMatches()
                    SaveOpponents()
                End If

                SaveFO()
                OpdatStatus()

                side = 1
                Me.Focus()

                ' These bye entries are set after SaveFO, so the SaveOpponents call below is what
                ' stores them.
                Toppon(nx, FO(nx).teams, FO(nx).program).opponent = ByeNb
                Toppon(nx, FO(nx).teams, FO(nx).program).points = FO(nx).pover

                txt3 = langL(1727, 1)

                MsgBox(txt3, MsgBoxStyle.Information)
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                SaveOpponents()

                If RadioButton2.Checked = False Then
                    RadioButton2.Checked = True
                Else
                    fyld_list1()
                End If

                If VScrollBar1.Value <> FO(nx).teams Then
                    VScrollBar1.Value = FO(nx).teams
                Else
                    VScrollBar1.Value -= 1
                    VScrollBar1.Value += 1
                End If

                GoTo nax
            End If
        End If

        ' Third offer, for rounds 1 to 3: byes are written for round 1 up to the current round,
        ' e.g. program 2 gives byes in rounds 1 and 2, each worth pover.
        If (FO(nx).program < 4) And (FO(nx).program > 0) Then

            akode = MsgBox(langL(1730, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Question)
            If akode = MsgBoxResult.Ok Then
                FO(nx).teams += 1
                VScrollBar1.Maximum = FO(nx).teams
                Team(FO(nx).teams).TeamName = Replace(txt0, "&", " ")

                If Len(TextBox16.Text) > 0 Then Team(FO(nx).teams).Country = TextBox16.Text.ToUpper

                SaveTeams()

                If FO(nx).program > 0 Then
                    SaveMatches()
                    SaveOpponents()
                End If

                SaveFO()
                OpdatStatus()

                side = 1
                Me.Focus()

                ' Byes is set to the current round number. Bye entries follow for round 1 and for
                ' each later round up to the current one.
                Team(FO(nx).teams).Byes = FO(nx).program

                Toppon(nx, FO(nx).teams, 1).opponent = ByeNb
                Toppon(nx, FO(nx).teams, 1).points = FO(nx).pover
                If FO(nx).program >= 2 Then
                    Toppon(nx, FO(nx).teams, 2).opponent = ByeNb
                    Toppon(nx, FO(nx).teams, 2).points = FO(nx).pover
                End If
                If FO(nx).program = 3 Then
                    Toppon(nx, FO(nx).teams, 3).opponent = ByeNb
                    Toppon(nx, FO(nx).teams, 3).points = FO(nx).pover
                End If

                txt3 = langL(1727, 1)

                MsgBox(txt3, MsgBoxStyle.Information)

                If RadioButton2.Checked = False Then
                    RadioButton2.Checked = True
                Else
                    fyld_list1()
                End If

                If VScrollBar1.Value <> FO(nx).teams Then
                    VScrollBar1.Value = FO(nx).teams
                Else
                    VScrollBar1.Value -= 1
                    VScrollBar1.Value += 1
                End If

                SaveOpponents()

                GoTo nax
            End If

        End If

        ' Last offer: the team is added with no round entries.
        akode = MsgBox(langL(1731, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Question)

        If akode = MsgBoxResult.Ok Then

            FO(nx).teams += 1
            VScrollBar1.Maximum = FO(nx).teams
            Team(FO(nx).teams).TeamName = Replace(txt0, "&", " ")
            If Len(TextBox16.Text) > 0 Then Team(FO(nx).teams).Country = TextBox16.Text.ToUpper

            SaveTeams()

            If FO(nx).program > 0 Then
                SaveMatches()
                SaveOpponents()
            End If

            SaveFO()
            OpdatStatus()

            side = 1
            Me.Focus()

            txt3 = langL(1727, 1)

            MsgBox(txt3, MsgBoxStyle.Information)

            If RadioButton2.Checked = False Then
                RadioButton2.Checked = True
            Else
                fyld_list1()
            End If

            If VScrollBar1.Value <> FO(nx).teams Then
                VScrollBar1.Value = FO(nx).teams
            Else
                VScrollBar1.Value -= 1
                VScrollBar1.Value += 1
            End If

        Else
            MsgBox(langL(209, 1), MsgBoxStyle.Information)
            Exit Sub

        End If
' Shared ending for every path that added a team: it restores the cursor and scrolls ListBox1 near
' its end.
nax:
        side = 1
        Me.Cursor = System.Windows.Forms.Cursors.Default

        Button3.Focus()

        Dim v As Integer
        v = 0
        ' v adds one line to the offsets when ProFlag is on; e.g. 40 items with ProFlag off gives
        ' top index 31, selects index 34 and stores 34 in husk.
        If FO(nx).ProFlag = True Then v = 1

        ListBox1.TopIndex = ListBox1.Items.Count - (9 + v)
        ListBox1.SetSelected(ListBox1.Items.Count - (6 + v), True)
        husk = ListBox1.Items.Count - (6 + v)

    End Sub

    ''' <summary>
    ''' Shows the fields of the team at the scroll value and selects that team's header line in
    ''' ListBox1.
    ''' </summary>
    Private Sub VScrollBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim i, u1 As Integer

        On Error Resume Next

        u1 = VScrollBar1.Value

        TextBox11.Text = u1.ToString
        TextBox4.Text = u1.ToString

        ' A value of 0 or above the team count updates only the two number boxes.
        If (u1 > 0) And (u1 <= FO(nx).teams) Then
            With Team(u1)
                TextBox6.Text = Replace(.TeamName, "&", " ")
                TextBox10.Text = .Country


                ' The Byes box is filled only when tWorld is off, and the ProFlag box only when
                ' the event's ProFlag is on.
                If FO(nx).tWorld = False Then TextBox13.Text = .Byes.ToString
                If FO(nx).ProFlag = True Then
                    TextBox17.Text = .ProFlag.ToString
                End If

                Application.DoEvents()

                ' Scans from the top for the first header line whose item data equals the scroll
                ' value; indented player lines are skipped.
                i = -1
                With ListBox1
                    Do
                        i = i + 1
                        If i > .Items.Count - 1 Then Exit Do
                        If Mid(.GetItemText(.Items(i)), 1, 1) <> " " Then
                            If VB6.GetItemData(ListBox1, i) = VScrollBar1.Value Then Exit Do
                        End If
                    Loop While True


                    ' When no header matches, i ends equal to Count and the selection is left as
                    ' it was.
                    If i < .Items.Count Then
                        .TopIndex = i
                        .SetSelected(i, True)
                    End If

                End With


            End With

        End If

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Opens one shared info form, creating it once as a child of H1, and places it beside this
    ''' form.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click

        On Error Resume Next

        If fInfo Is Nothing Then
            fInfo = New frmInfo
            fInfo.MdiParent = H1
        End If

        With fInfo
            .Height = Me.Height
            Me.Left = 5
            .Left = Me.Left + Me.Width + 5
            ' The width puts the info form's right edge at 1024 pixels, with this form moved to 5
            ' pixels from the left.
            .Width = 1024 - (Me.Left + Me.Width + 5)


            ' Before the first round the help text gets an extra leading part.
            If FO(nx).program = 0 Then
                .TextBox1.Text = langL(1047, 1) & langL(1073, 1)
            Else
                .TextBox1.Text = langL(1073, 1)
            End If

            .Show()
        End With

        fInfo.Focus()

    End Sub

    Private Sub frmTeam_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' GroupBox2 is shown only while program is 0.
        If FO(nx).program = 0 Then
            GroupBox2.Visible = True
        Else
            GroupBox2.Visible = False
        End If

        GroupBox5.Visible = True

        Me.Focus()

    End Sub

    Private Sub frmTeam_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim ch As Integer

        On Error Resume Next

        ch = Asc(e.KeyChar)


        ' A typed double quote is dropped and an apostrophe is sent in its place.
        Select Case ch
            Case 34 ' " tegn
                e.Handled = True
                SendKeys.Send("'")
            Case Else
        End Select

    End Sub

    Private Sub frmTeam_Resize(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim dy As Integer

        ' Minimised or maximised windows are not resized.
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub

        On Error Resume Next

        ' Width is capped at 774 before the first round and at 590 afterwards; list heights and
        ' the button row follow the form height.
        If FO(nx).program = 0 Then
            If Me.Width > 774 Then Me.Width = 774
        Else
            If Me.Width > 590 Then Me.Width = 590
        End If
        ListBox1.Height = Me.Height - 257
        ListBox3.Height = Me.Height - 153

        dy = Me.Height - 72
        Button3.Top = dy
        Button5.Top = dy
        Button8.Top = dy
    End Sub

    Private Sub ListBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        side = 1

    End Sub

    ''' <summary>
    ''' Loads the clicked line into the edit boxes: a team header, a player, or an empty player slot
    ''' under a team.
    ''' </summary>
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim a, t1 As Integer

        On Error Resume Next

        ' husk and Husk2 keep the clicked index and top index.
        husk = ListBox1.SelectedIndex
        Husk2 = ListBox1.TopIndex
        side = 1

        t1 = VB6.GetItemData(ListBox1, husk)

        CheckBox1.Checked = False


        ' A line starting with a space can never start with "**", so this branch runs for every
        ' line that does not start with a space, that is, team headers.
        If Not ((Mid(ListBox1.GetItemText(ListBox1.Items(husk)), 1, 1) = " ") And (Mid(ListBox1.GetItemText(ListBox1.Items(husk)), 1, 2) <> "**")) Then

            TextBox12.Text = "0"

            TextBox1.Text = ""
            TextBox2.Text = ""
            TextBox3.Text = ""

            TextBox4.Text = t1.ToString
            TextBox5.Text = ""

            ' When t1 is 0 or already the scroll value, the value goes one down and back up to
            ' raise ValueChanged again.
            If (VScrollBar1.Value <> t1) And (t1 <> 0) Then
                VScrollBar1.Value = t1
            Else
                VScrollBar1.Value -= 1
                Application.DoEvents()
                VScrollBar1.Value += 1

            End If


            If t1 = 0 Then
                blank_tekst()
                ListBox1.Focus()
                Exit Sub
            End If

        Else

            ' Player line: the team name and country boxes are cleared.
            TextBox6.Text = ""
            TextBox10.Text = ""

            If t1 > 0 Then
                With Players(t1)

                    FraList = True

                    TextBox1.Text = .Sanct.ToString
                    TextBox2.Text = .FirstName
                    TextBox3.Text = .LastName

                    TextBox4.Text = .Team.ToString
                    ' Converts the seed digit to a letter by adding 16 to its character code, e.g.
                    ' "1" (49) becomes "A" (65).
                    TextBox5.Text = Chr(Asc(.TeamSeed.ToString) + 16)
                    TextBox11.Text = .Team.ToString
                    TextBox12.Text = (t1).ToString
                    TextBox13.Text = ""

                End With

            Else

                ' An indented line with item data 0 is an empty slot, handled only when
                ' RadioButton1 is checked.
                If (Mid(ListBox1.GetItemText(ListBox1.Items(husk)), 1, 1) = " ") And RadioButton1.Checked = True Then

                    With ListBox1 ' Waiting player selected

                        t1 = husk

                        ' Walks up past indented lines to the team header above the slot; t1
                        ' becomes -1 if none exists.
                        Do
                            t1 -= 1
                            If t1 < 0 Then Exit Do
                        Loop While Mid(.GetItemText(.Items(t1)), 1, 1) = " "

                        Husk2 = (.TopIndex)


                        blank_tekst()


                        If t1 >= 0 Then

                            ' Counts the header's leading digits, e.g. "12 Name" stops at a = 3 on
                            ' the space, a becomes 2 and the team number read is 12.
                            a = 1
                            Do While IsNumeric(Mid(.GetItemText(.Items(t1)), a, 1))
                                a += 1
                            Loop

                            a -= 1

                            TextBox4.Text = (Val(Mid(.GetItemText(.Items(t1)), 1, a))).ToString
                            ' The slot's seed letter is its second character.
                            TextBox5.Text = Mid(.GetItemText(.Items(husk)), 2, 1)
                            ' The player number offered is one more than asp(nx).
                            TextBox12.Text = (asp(nx) + 1).ToString

                            ' FraList is False for a new entry in an empty slot and True when an
                            ' existing player was loaded.
                            FraList = False

                            .SelectedIndex = husk

                            TextBox1.Focus()

                        End If


                        .TopIndex = Husk2

                    End With


                Else

                    ' Any other indented line clears the boxes and sets the team and player
                    ' numbers to 0.
                    blank_tekst()
                    TextBox4.Text = "0"
                    TextBox11.Text = "0"
                    TextBox12.Text = "0"
                    TextBox1.Focus()

                End If

            End If
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' With the left button and RadioButton1 checked, records the seed and player number of the
    ''' selected player line as the first half of a swap.
    ''' </summary>
    Private Sub ListBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        side = 1

        If e.Button = Windows.Forms.MouseButtons.Left Then
            If RadioButton1.Checked = True Then
                On Error Resume Next

                If FO(nx).program = 0 Then
                    ' Before the first round, any selection in ListBox3 is cleared.
                    If ListBox3.SelectedItems.Count > 0 Then ListBox3.SelectedIndex = -1
                End If


                With ListBox1
                    If Mid(.GetItemText(.Items(.SelectedIndex)), 1, 1) = " " Then
                        If VB6.GetItemData(ListBox1, .SelectedIndex) > 0 Then
                            ' The seed letter becomes a number by subtracting the code of "@",
                            ' e.g. "A" gives 1 and "B" gives 2.
                            swapaseed = Asc(Mid(.GetItemText(.Items(.SelectedIndex)), 2, 1)) - Asc("@")


                            swapanum = VB6.GetItemData(ListBox1, .SelectedIndex)


                        Else
                            swapaseed = 0
                            swapanum = 0

                            swapbseed = 0
                            swapbnum = 0

                        End If
                    Else
                        swapaseed = 0
                        swapanum = 0

                        swapbseed = 0
                        swapbnum = 0
                    End If
                End With


            End If

        End If
    End Sub

End Class
