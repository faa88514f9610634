' Keeps the team list (ListBox3) and its edit fields in step with the current event's settings in
' FO(nx). Each team row in the list carries the team number as item data and is followed by its
' player rows, in blocks of team_size + 2 items. Selecting a row loads it into the text boxes, and
' the index is kept in husk for the Button11 handler. The bulk button drives Button11 once per row
' through the shared flags alle and AlleFejl. Activation reloads the lists and switches the
' controls between two layouts, chosen by whether FO(nx).program is 0.
Imports System
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO.File
Imports System.Data.OleDb

Partial Public Class frmTeam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the database file name, cut from koord.pin_dbname after its last backslash, or a text
    ''' from langL when no path is set and lasp is nonzero.
    ''' </summary>
    Friend WithEvents Label16 As System.Windows.Forms.Label
    ''' <summary>
    ''' One tooltip serves every hover handler, and each handler sets its control's text anew from
    ''' langL when the pointer rests on it.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    ''' <summary>
    ''' Finds the first team with an empty player slot and selects that player row. It only works
    ''' while FO(nx).program is 0 and the list has items; otherwise nothing happens.
    ''' </summary>
    Private Sub Button19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button19.Click
        On Error Resume Next
        Dim otto As Integer
        Dim i As Integer
        Dim huskitem As Integer
        Dim tom As Integer
        Dim s9 As Integer
        Dim Team_Nr As Integer
        Dim Spiller_nr As Integer

        ' otto is 1 only before the program starts (program = 0) and when there are rows to
        ' search.
        If FO(nx).program = 0 AndAlso ListBox3.Items.Count > 0 Then otto = 1 Else otto = 0
        If otto = 1 Then
            ' Player rows are only selectable in the mode that RadioButton1 turns on, so it is
            ' switched on first.
            If RadioButton1.Checked = False Then RadioButton1.Checked = True
            tom = 0
            ' s9 is the start index of the last full block. For team_size 3 and 10 items, s9 = 10
            ' - 3 - 2 = 5, so the loop visits team rows 0 and 5.
            s9 = ListBox3.Items.Count - FO(nx).team_size - 2
            For huskitem = tom To s9 Step FO(nx).team_size + 2
                ' The team row's item data is the team number used to index Team.
                Team_Nr = VB6.GetItemData(ListBox3, huskitem)

                ' Only slots p1 to p3 are checked, so a team_size above 3 adds no further matches.
                ' The player row for slot n sits n items below its team row.
                For Spiller_nr = 1 To FO(nx).team_size
                    If Spiller_nr = 1 Then
                        If Team(Team_Nr).p1 = 0 Then
                            i = huskitem + Spiller_nr
                            Exit For
                        End If
                    ElseIf Spiller_nr = 2 Then
                        If Team(Team_Nr).p2 = 0 Then
                            i = huskitem + Spiller_nr
                            Exit For
                        End If
                    ElseIf Spiller_nr = 3 Then
                        If Team(Team_Nr).p3 = 0 Then
                            i = huskitem + Spiller_nr
                            Exit For
                        End If
                    End If
                Next
                ' i starts at 0 and is set only when a slot is found, so any nonzero value ends
                ' the search at the first empty slot.
                If i > 0 Then Exit For
            Next
            If i > 0 Then
                ListBox3.TopIndex = i
                ListBox3.SetSelected(i, True)
            Else
                ' A beep is the only feedback when every team is full.
                System.Media.SystemSounds.Beep.Play()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Takes every row off ListBox3 in one run by repeating Button11 on the top row. It needs
    ''' program not past kampf, a nonempty list and a nonzero Pteams(nx), or it just beeps.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        Dim otto As Integer
        If FO(nx).program <= FO(nx).kampf AndAlso ListBox3.Items.Count <> 0 Then
            If Pteams(nx) Then otto = 0 Else otto = 1
        Else
                otto = 1
        End If
        If otto Then
            System.Media.SystemSounds.Beep.Play()
            Exit Sub
        End If
        ' DefaultButton2 makes Cancel the default, so pressing Enter does not start the run.
        Dim svar As MsgBoxResult = MsgBox(langL(1712, 1), _
                          MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Question Or MsgBoxStyle.OkCancel)
        If svar <> MsgBoxResult.Ok Then Exit Sub
        ' alle tells other handlers that a batch is running, and side 3 marks the team list as the
        ' source.
        alle = True
        side = 3
        ' The loop ends only when the list is empty or AlleFejl is set, so each Button11 run must
        ' either shrink the list or set AlleFejl.
        Do Until ListBox3.Items.Count <= 0
            ListBox3.SetSelected(0, True)
            TextBox6.Text = ListBox3.GetItemText(ListBox3.Items.Item(0))
            ' husk = 0 points Button11 at the top row, which was just selected and copied into
            ' TextBox6.
            husk = 0
            Button11.PerformClick()
            If AlleFejl Then
                ' AlleFejl is cleared here so the next run does not stop at once.
                AlleFejl = False
                Exit Do
            End If
        Loop
        alle = False
    End Sub

    Private Sub ListBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        side = 3
    End Sub

    ''' <summary>
    ''' Loads the double-clicked row into the edit fields. A row whose first character is not a
    ''' space is a team row. Any other row is a player row, whose second character (A, B or C) gives
    ''' the slot.
    ''' </summary>
    Private Sub ListBox3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim ts As Integer
        Dim x As Integer
        Dim tt As Integer

        CheckBox1.Checked = False
        TextBox12.Text = ""
        TextBox14.Text = ""
        TextBox15.Text = ""
        ' The selected index and scroll position are kept in husk and Husk2 for the handlers that
        ' later act on this row.
        husk = ListBox3.SelectedIndex
        Husk2 = ListBox3.TopIndex
        side = 3
        If Mid(ListBox3.GetItemText(ListBox3.Items.Item(husk)), 1, 1) <> " " Then
            x = VB6.GetItemData(ListBox3, husk)
            TextBox5.Text = ""
            If x > 0 Then
                ' A team number above FO(nx).teams is handled like a row with no team: the fields
                ' are blanked.
                If x <= FO(nx).teams AndAlso ListBox3.Items.Count > 0 Then ts = 1 Else ts = 0
                If ts = 1 Then
                    TextBox4.Text = x.ToString()
                    With Team(x)
                        ' An ampersand in the team name is shown as a space, since in label text
                        ' it would mark a mnemonic.
                        TextBox6.Text = Strings.Replace(.TeamName, "&", " ")
                        TextBox10.Text = .Country
                    End With
                    TextBox1.Text = ""
                    TextBox2.Text = ""
                    TextBox3.Text = ""
                    If Not FO(nx).tWorld Then TextBox13.Text = Team(x).Byes.ToString()
                    If FO(nx).ProFlag Then
                        TextBox17.Text = Team(x).ProFlag.ToString()
                    End If

                Else
                    blank_tekst()
                    TextBox4.Text = ""
                    TextBox11.Text = "0"
                    TextBox12.Text = "0"
                    If FO(nx).ProFlag Then TextBox17.Text = "0"
                End If
            Else
                blank_tekst()
                TextBox4.Text = ""
                TextBox11.Text = "0"
                TextBox12.Text = "0"
            End If
        Else
            ' Player rows can only be edited in RadioButton1's mode; in any other mode there is a
            ' beep and nothing is loaded.
            If RadioButton1.Checked = False Then
                System.Media.SystemSounds.Beep.Play()
                Exit Sub
            End If
            Select Case Mid(ListBox3.GetItemText(ListBox3.Items.Item(husk)), 2, 1)

                Case "A"
                    TextBox5.Text = "A"
                    ' The slot letter gives the distance back to the team row. For a "B" row at
                    ' index 7, tt = 7 - 2 = 5.
                    tt = husk - 1
                Case "B"
                    TextBox5.Text = "B"
                    tt = husk - 2
                Case "C"
                    TextBox5.Text = "C"
                    tt = husk - 3
                Case Else
                    tt = -1
            End Select

            If tt >= 0 AndAlso RadioButton1.Checked Then ts = 1 Else ts = 0
            If ts = 1 Then
                FraList = True
                x = VB6.GetItemData(ListBox3, tt)
                ' A team row with item data 0 ends the handler before the fields are filled or the
                ' cursor is reset.
                If x = 0 Then Return
                ' tt turns back into the slot number; in the example above it is 7 - 5 = 2, so p2
                ' is shown.
                tt = husk - tt
                TextBox4.Text = x.ToString()
                If tt = 1 Then
                    If Team(x).p1 > 0 Then TextBox1.Text = Players(Team(x).p1).Sanct.ToString() Else TextBox1.Text = ""
                    ' The name fields and the slot letter are set only when the slot holds a
                    ' player; an empty slot leaves only the licence field cleared.
                    If Team(x).p1 > 0 Then TextBox2.Text = Players(Team(x).p1).FirstName : TextBox3.Text = Players(Team(x).p1).LastName : TextBox5.Text = "A"
                ElseIf tt = 2 Then
                    If Team(x).p2 > 0 Then TextBox1.Text = Players(Team(x).p2).Sanct.ToString() Else TextBox1.Text = ""
                    If Team(x).p2 > 0 Then TextBox2.Text = Players(Team(x).p2).FirstName : TextBox3.Text = Players(Team(x).p2).LastName : TextBox5.Text = "B"
                Else
                    If Team(x).p3 > 0 Then TextBox1.Text = Players(Team(x).p3).Sanct.ToString() Else TextBox1.Text = ""
                    If Team(x).p3 > 0 Then TextBox2.Text = Players(Team(x).p3).FirstName : TextBox3.Text = Players(Team(x).p3).LastName : TextBox5.Text = "C"
                End If
                ' The team fields are blanked so that a save acts on the player, not on the team.
                TextBox6.Text = ""
                TextBox10.Text = ""
                If Not FO(nx).tWorld Then
                    TextBox13.Text = "0"
                    If FO(nx).ProFlag Then
                        TextBox17.Text = "0"
                    End If
                End If
                ' FraList marks that the current entry came from the list.
                FraList = True
                TextBox1.Focus()
            Else
                FraList = False
                blank_tekst()
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Each hover handler looks up its tooltip text in langL by a fixed text number, always in
    ''' column 1.
    ''' </summary>
    Private Sub Button2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.MouseHover
        ToolTip1.SetToolTip(Button2, langL(1410, 1))
    End Sub
    Private Sub Button4_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.MouseHover
        ToolTip1.SetToolTip(Button4, langL(1742, 1))
    End Sub
    Private Sub Button5_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.MouseHover
        ToolTip1.SetToolTip(Button5, langL(1301, 1))
    End Sub
    Private Sub Button11_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button11.MouseHover
        ToolTip1.SetToolTip(Button11, langL(1740, 1))
    End Sub
    Private Sub Button12_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button12.MouseHover
        ToolTip1.SetToolTip(Button12, langL(1743, 1))
    End Sub
    Private Sub Button13_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button13.MouseHover
        ToolTip1.SetToolTip(Button13, langL(1744, 1))
    End Sub
    Private Sub Button15_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button15.MouseHover
        ToolTip1.SetToolTip(Button15, langL(1741, 1))
    End Sub
    Private Sub Button16_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button16.MouseHover
        ToolTip1.SetToolTip(Button16, langL(1738, 1))
    End Sub
    Private Sub Button17_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button17.MouseHover
        ToolTip1.SetToolTip(Button17, langL(1739, 1))
    End Sub
    Private Sub Button18_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button18.MouseHover
        ToolTip1.SetToolTip(Button18, langL(1736, 1))
    End Sub
    Private Sub Button19_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button19.MouseHover
        ToolTip1.SetToolTip(Button19, langL(1737, 1))
    End Sub

    Private Sub CheckBox1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        ToolTip1.SetToolTip(CheckBox1, langL(1735, 1))
    End Sub

    ''' <summary>
    ''' Runs each time the form gets focus: it refills the lists, then sets which buttons and group
    ''' boxes show for the current stage. Goodbye skips everything.
    ''' </summary>
    Private Sub frmTeam_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        If Goodbye Then Exit Sub
        Application.DoEvents()
        On Error Resume Next
        fyld_list1()
        Application.DoEvents()
        fyld_list2()
        ' The team list is filled only before the program starts, outside tWorld mode, and when
        ' Pteams(nx) is nonzero.
        If FO(nx).program = 0 AndAlso Not FO(nx).tWorld Then
            If Pteams(nx) > 0 Then
                fyld_list3()
                Application.DoEvents()
            End If
        End If

        ' Before the program, the entry and edit buttons show. Once a program exists, or in tWorld
        ' mode, those are hidden and Button12 and Button13 are enabled instead.
        If FO(nx).program = 0 AndAlso Not FO(nx).tWorld Then
            Button2.Visible = True
            Button4.Enabled = False
            Button6.Visible = True
            Button11.Visible = True
            Button11.Enabled = True
            Button12.Enabled = False
            Button13.Enabled = False
            Button15.Visible = True
            Button15.Enabled = True
            Button16.Visible = True
            Button16.Enabled = True
            Button17.Visible = True
            Button17.Enabled = True
            Button18.Visible = True
            Button19.Visible = True
            GroupBox2.Visible = True
            GroupBox6.Visible = True
        ElseIf FO(nx).program > 0 OrElse FO(nx).tWorld Then
            Button2.Visible = False
            If FO(nx).program > FO(nx).kampf AndAlso FO(nx).kampf > 0 Then Button4.Enabled = False Else Button4.Enabled = True
            Button6.Visible = False
            Button11.Visible = False
            Button11.Enabled = False
            Button12.Enabled = True
            Button13.Enabled = True
            Button15.Visible = False
            Button15.Enabled = False
            Button16.Visible = False
            Button16.Enabled = False
            Button17.Visible = False
            Button17.Enabled = False
            Button18.Visible = False
            Button19.Visible = False
            GroupBox2.Visible = False
            GroupBox6.Visible = False
        End If
        ' Button13 is off once program has passed kampf and on when they are equal and nonzero;
        ' otherwise it keeps the state set above.
        If FO(nx).program > FO(nx).kampf Then
            Button13.Enabled = False
        ElseIf FO(nx).program > 0 AndAlso FO(nx).program = FO(nx).kampf Then
            Button13.Enabled = True
        End If

        If FO(nx).program > 0 Then
            Button3.BackColor = Color.Green
            Button3.ForeColor = SystemColors.ControlLightLight
        Else
            Button3.BackColor = SystemColors.Control
            Button3.ForeColor = SystemColors.ControlText
        End If
        Application.DoEvents()
        If FO(nx).program > 0 Then
            ' asp(nx) is shown plus one, so a value of 0 shows as 1.
            TextBox12.Text = (asp(nx) + 1).ToString()
        End If
        ' When kampf equals FO(nx).ar, Button4 is disabled whatever the layout code chose.
        If FO(nx).kampf = FO(nx).ar Then
            Button4.Enabled = False
        End If
        TextBox1.ReadOnly = False
        If FO(nx).ProFlag Then
            TextBox17.Visible = True
            Label23.Visible = True
        Else
            TextBox17.Visible = False
            Label23.Visible = False
        End If
        Dim Idx As Integer
        ' The scan goes backward from the end of the path to find the last backslash. For
        ' "C:\data\x.mdb", Idx stops at 8 and Mid from 9 gives "x.mdb". With no backslash, Idx
        ' falls to 0 and the label is hidden.
        If Len(koord.pin_dbname) > 2 Then
            Idx = Len(koord.pin_dbname)
            Idx = Idx + 1
            Do
                Idx = Idx - 1
                If Idx < 1 Then Exit Do
            Loop Until (Mid(koord.pin_dbname, Idx, 1)) = "\"
            If Idx > 1 Then
                Label16.Text = Mid(koord.pin_dbname, Idx + 1) & vbNewLine & langL(792, 1)
                Label16.Visible = True
            Else
                Label16.Visible = False
            End If
        Else
            If lasp = 0 Then
                Label16.Visible = False
            Else
                Label16.Text = langL(1504, 1) & vbNewLine & langL(792, 1)
                Label16.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears every entry field for a new record and shows the entry group boxes, with GroupBox2
    ''' only before the program starts, as in the activation layout.
    ''' </summary>
    Private Sub Button21_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        blank_tekst()
        TextBox4.Text = ""
        TextBox10.Text = ""
        TextBox14.Text = ""
        TextBox15.Text = ""
        GroupBox3.Visible = True
        If FO(nx).program = 0 Then
            GroupBox2.Visible = True
        Else
            GroupBox2.Visible = False
        End If
        GroupBox5.Visible = True
        TextBox1.Focus()
    End Sub
End Class
