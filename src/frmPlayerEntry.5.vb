' Handles user interaction on the player-entry form: two flex grids of player rows, and the text
' boxes that show one Players record. A number typed into TextBox1 fills the detail boxes from
' Players and highlights that number's row in AxMSFlexGrid1 or AxMSFlexGrid2, depending on the
' radio-button mode. With CheckBox2 checked, text typed into TextBox2 runs a prefix search down
' column 0 of both grids. TextBox3 is trimmed, and when koord.pin_dbname is set a ten-character
' value is checked with ValidPin and looked up. The handlers share huskrow1 and huskrow2, and
' their branches depend on FO(nx) flags and on the Enrolled(nx) and PreRegistered(nx) counts.
Partial Public Class frmPlayerEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Row where TextBox1_TextChanged last found the typed number; both search branches write it,
    ''' so it does not record which grid the row came from.
    ''' </summary>
    Private huskrow1 As Integer
    ''' <summary>
    ''' Row under the mouse in AxMSFlexGrid2 at the last double-click or mouse-down; 0 is the header
    ''' row, which the right-click removal ignores.
    ''' </summary>
    Private huskrow2 As Integer

#Region " Windows Form Designer generated code "

	''' <summary>
	''' One tooltip is shared by every MouseHover handler below, and each handler replaces its text
	''' for its own control on hover.
	''' </summary>
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
#End Region

	''' <summary>
	''' Acts on the double-clicked row by mode: RadioButton4 enrolls through EnrollPreReg, and
	''' RadioButton6 copies the row's number into TextBox1, whose TextChanged handler then loads
	''' that player.
	''' </summary>
	Private Sub AxMSFlexGrid2_DblClick(ByVal sender As Object, ByVal e As EventArgs)
		Dim a As Integer
		Dim mgc As AxMSFlexGridLib.AxMSFlexGrid
		huskrow2 = AxMSFlexGrid2.MouseRow
		On Error Resume Next

		' The double-click is ignored when FO(nx).Team is True.
		If FO(nx).Team = True Then Exit Sub

		' Clearing CheckBox5 runs its CheckedChanged handler, which also unchecks CheckBox2 and
		' moves focus to TextBox3.
		If CheckBox5.CheckState = CheckState.Checked Then CheckBox5.CheckState = CheckState.Unchecked



		' When FO(nx).program is positive only RadioButton4 mode may act: the user is warned, the
		' mode is switched and the click is otherwise dropped.
		If FO(nx).program > 0 And RadioButton4.Checked = False Then
			Media.SystemSounds.Beep.Play()
			MsgBox(langL(390, 1), MsgBoxStyle.Exclamation)
			RadioButton4.Checked = True : TextBox3.Focus() : Exit Sub
		End If

		If RadioButton4.Checked = True Then
			EnrollPreReg()
			' The PreRegistered(nx) count left after EnrollPreReg decides whether H1.mnuViewPreReg
			' and H1.pmnuPreReg stay enabled and which control gets focus.
			If PreRegistered(nx) > 0 Then
				H1.mnuViewPreReg.Enabled = True
				H1.pmnuPreReg.Enabled = True
				AxMSFlexGrid2.Focus()
			Else
				H1.mnuViewPreReg.Enabled = False
				H1.pmnuPreReg.Enabled = False
				TextBox3.Focus()
			End If
			Exit Sub
		End If

		If RadioButton6.Checked = True Then
			mgc = AxMSFlexGrid2
			mgc.Redraw = False
			' Column 1 holds the number TextBox1 expects; Val turns "12" into 12 and a blank cell
			' into 0, which TextBox1_TextChanged treats as a clear.
			mgc.Col = 1 : mgc.Row = huskrow2
			a = Val(mgc.Text)
			TextBox1.Text = a.ToString
			mgc.Redraw = True : mgc = Nothing
		End If
	End Sub

	''' <summary>
	''' Loads the Players entry numbered by TextBox1 into the detail boxes, then selects its row in
	''' one grid. The typed number is ignored in RadioButton4 and RadioButton5 modes.
	''' </summary>
	Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
		Dim a As Integer
		Dim nr As Integer
		Dim rod As Integer
		Dim fgc As AxMSFlexGridLib.AxMSFlexGrid
		Dim mgc As AxMSFlexGridLib.AxMSFlexGrid
		On Error Resume Next
		' When trimming changes the text, this assignment raises TextChanged again before the rest
		' of this call runs.
		TextBox1.Text = TextBox1.Text.Trim

		If RadioButton4.Checked = True Or RadioButton5.Checked = True Then Exit Sub

		If IsNumeric(TextBox1.Text) = True Then
			nr = Val(TextBox1.Text)
			' Numbers of 0 or less and numbers above asp(nx) clear the detail boxes the same way:
			' with asp(nx) = 40, typing 41 blanks the names, TextBox3 and TextBox11, and sets
			' TextBox9 to "0" in non-team events.
			If nr <= 0 Then
				TextBox2.Text = "" : TextBox10.Text = "" : TextBox3.Text = ""
				' TextBox4's reset depends on the FO(nx) flags: empty for SwissSpreadCode or Clan,
				' "0" for AgeGroup; a later check overwrites an earlier one when several flags are
				' set.
				If FO(nx).SwissSpreadCode = True Then TextBox4.Text = ""
				If FO(nx).AgeGroup = True Then TextBox4.Text = "0"
				If FO(nx).Clan = True Then TextBox4.Text = ""
				If FO(nx).Team = False Then TextBox9.Text = "0"
				If FO(nx).ProFlag = True Then TextBox12.Text = "0"
				TextBox11.Text = "" : If TextBox1.ReadOnly = False Then TextBox1.Focus()
				Exit Sub
			End If
			If nr > asp(nx) Then
				TextBox2.Text = "" : TextBox10.Text = "" : TextBox3.Text = ""
				If FO(nx).SwissSpreadCode = True Then TextBox4.Text = ""
				If FO(nx).AgeGroup = True Then TextBox4.Text = "0"
				If FO(nx).Clan = True Then TextBox4.Text = ""
				If FO(nx).Team = False Then TextBox9.Text = "0"
				If FO(nx).ProFlag = True Then TextBox12.Text = "0"
				TextBox11.Text = "" : If TextBox1.ReadOnly = False Then TextBox1.Focus()
				Exit Sub
			End If
			With Players(nr)
				' Mode follows enrollment: a player with Enrolled = 1 moves RadioButton6 mode to
				' RadioButton1. Any other player in RadioButton1 mode switches to RadioButton6
				' when FO(nx).program is 0; otherwise the lookup stops without filling anything.
				' Each switch fires that button's CheckedChanged handler.
				If .Enrolled = 1 Then
					If RadioButton6.Checked = True Then RadioButton1.Checked = True
				Else
					If RadioButton1.Checked = True Then
						If FO(nx).program = 0 Then
							RadioButton6.Checked = True
						Else
							If TextBox1.ReadOnly = False Then TextBox1.Focus()
							Exit Sub
						End If
					End If
				End If

				TextBox2.Text = .FirstName : TextBox10.Text = .LastName
				TextBox3.Text = .Sanct.ToString
				If FO(nx).Team = False And FO(nx).PlayerCountryCode = True Then TextBox11.Text = .CountryCode
				If FO(nx).ProFlag = True And FO(nx).Team = False Then TextBox12.Text = .ProFlag.ToString
				' TextBox4 shows only one of ScCode, AgeGroup or Clan, checked in that order;
				' ScCode and Clan are shown upper-cased.
				If FO(nx).SwissSpreadCode = True Then
					TextBox4.Text = UCase(.ScCode)
				Else
					If FO(nx).AgeGroup = True Then
						TextBox4.Text = .AgeGroup.ToString
					Else
						If FO(nx).Clan = True Then TextBox4.Text = .Clan.ToUpper
					End If
				End If
				' In non-team events TextBox9 gets DoubleSeed when DoubleElim is set, otherwise
				' Byes unless Draft is set, in which case it keeps its old text. Team events
				' overwrite TextBox4 with Team and TextBox9 with TeamSeed.
				If FO(nx).Team = False Then
					If FO(nx).DoubleElim = True Then TextBox9.Text = .DoubleSeed.ToString Else If FO(nx).Draft = False Then TextBox9.Text = .Byes.ToString
				Else
					TextBox4.Text = .Team.ToString : TextBox9.Text = .TeamSeed.ToString
				End If
				rod = 0
				' The row is looked up in AxMSFlexGrid1, except in RadioButton6 mode, which
				' searches AxMSFlexGrid2. The other grid's cursor goes back to row 1, column 1
				' when its count is positive; AxMSFlexGrid2 is reset only if FO(nx).program is 0.
				If RadioButton6.Checked = False Then
					If FO(nx).program = 0 Then
						fgc = AxMSFlexGrid2
						fgc.Redraw = False
						If PreRegistered(nx) > 0 Then fgc.Row = 1 : fgc.Col = 1
						fgc.Redraw = True : fgc = Nothing
					End If
					mgc = AxMSFlexGrid1
					mgc.Redraw = False
					' -1 means not found; the scan reads column 1 of each data row from row 1 and
					' stops at the first row whose Val equals nr.
					rod = -1
					mgc.Col = 1
					For a = 1 To mgc.Rows - 1
						mgc.Row = a
						If nr = Val(mgc.Text) Then rod = a : Exit For
					Next a
					If rod > -1 Then
						mgc.Row = rod
						' Selecting from the last column back to column 0 on one row highlights
						' the whole row, and TopRow scrolls it to the top of the view.
						mgc.Col = mgc.Cols - 1 : mgc.RowSel = rod : mgc.ColSel = 0
						mgc.TopRow = rod
						huskrow1 = rod
					End If
					' Redraw stays off while the loop moves Row one row at a time, so the grid
					' repaints once here.
					mgc.Redraw = True : mgc = Nothing
				Else
					mgc = AxMSFlexGrid1
					mgc.Redraw = False
					If Enrolled(nx) > 0 Then mgc.Row = 1 : mgc.Col = 1
					mgc.Redraw = True : mgc = Nothing
					mgc = AxMSFlexGrid2
					mgc.Redraw = False
					rod = -1
					mgc.Col = 1
					For a = 1 To mgc.Rows - 1
						mgc.Row = a
						If nr = Val(mgc.Text) Then rod = a : Exit For
					Next a
					If rod > -1 Then
						mgc.Row = rod
						mgc.Col = mgc.Cols - 1 : mgc.RowSel = rod : mgc.ColSel = 0
						mgc.TopRow = rod
						huskrow1 = rod
					End If
					mgc.Redraw = True : mgc = Nothing
				End If
			End With
		Else
			' Non-numeric text, including an empty box, clears the same detail boxes as an
			' out-of-range number.
			TextBox2.Text = "" : TextBox10.Text = "" : TextBox3.Text = ""
			If FO(nx).SwissSpreadCode = True Or FO(nx).Clan = True Then TextBox4.Text = "" Else If FO(nx).AgeGroup = True Then TextBox4.Text = "0"
			If FO(nx).ProFlag = True Then TextBox12.Text = "0"
			If FO(nx).Team = False Then TextBox9.Text = "0"
			TextBox11.Text = ""
			If TextBox1.ReadOnly = False Then TextBox1.Focus()
			Exit Sub
		End If

		If TextBox1.ReadOnly = False Then TextBox1.Focus()
	End Sub

	''' <summary>
	''' TextBox1 takes no lookup input in RadioButton4 and RadioButton5 modes, so a click on it
	''' passes focus to TextBox3.
	''' </summary>
	Private Sub TextBox1_Click(ByVal sender As Object, ByVal e As EventArgs)
		If RadioButton4.Checked = True Or RadioButton5.Checked = True Then
			On Error Resume Next
			TextBox3.Focus()
			Exit Sub
		End If
	End Sub

	''' <summary>
	''' Tidies TextBox3 and, when koord.pin_dbname is longer than two characters, handles a
	''' ten-character value. Nothing happens while FromLclPlayers is True.
	''' </summary>
	Private Sub TextBox3_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
		On Error Resume Next
		If FromLclPlayers = True Then Exit Sub
		TextBox3.Text = TextBox3.Text.Trim

		' Text longer than three characters loses trailing non-digits one at a time. It stops at a
		' digit or when fewer than two characters remain, so "12345ab" becomes "12345".
		If Len(TextBox3.Text) > 3 Then
			If IsNumeric(Microsoft.VisualBasic.Right(TextBox3.Text, 1)) = False Then 'no numeric character at the end
				With TextBox3
					Do
						.Text = Mid(.Text, 1, Len(.Text) - 1)
						If Len(.Text) < 2 Then Exit Do
					Loop While IsNumeric(Microsoft.VisualBasic.Right(.Text, 1)) = False
				End With
			End If
		End If

		If Label1.Visible = True And Len(koord.pin_dbname) > 2 Then
			' A ten-character value in RadioButton4 or RadioButton5 mode is checked with ValidPin.
			' A valid one runs PINmdbLookup, and with CheckBox5 checked it is submitted at once
			' through Button1, filling in "Unknown Player" when no last name was found.
			If Len(TextBox3.Text) = 10 Then
				If RadioButton4.Checked = True Or RadioButton5.Checked = True Then
					If ValidPin(Val(TextBox3.Text)) = True Then
						PINmdbLookup()
						If CheckBox5.CheckState = CheckState.Checked Then
							If Len(TextBox10.Text) = 0 Then TextBox2.Text = "Unknown" : TextBox10.Text = "Player"
							Button1.PerformClick() : Exit Sub
						End If
					Else
						' An invalid value keeps focus in TextBox3, and a Right-arrow key press is
						' sent to it.
						TextBox3.Focus() : Windows.Forms.SendKeys.Send("{RIGHT}") : Exit Sub
					End If
				End If
			Else
				' Other lengths clear the name boxes unless RadioButton1 or RadioButton6 is
				' selected.
				If TextBox3.Text = "" Then
					If RadioButton1.Checked = False And RadioButton6.Checked = False Then TextBox2.Text = "" : TextBox10.Text = ""
				Else
					If RadioButton1.Checked = False And RadioButton6.Checked = False Then TextBox2.Text = "" : TextBox10.Text = ""
				End If
			End If
		Else
			' Outside that lookup, an emptied TextBox3 clears the name boxes only when CheckBox5
			' is unchecked and neither RadioButton1 nor RadioButton6 is selected.
			If TextBox3.Text = "" Then
				If CheckBox5.CheckState = CheckState.Unchecked Then If RadioButton1.Checked = False And RadioButton6.Checked = False Then TextBox2.Text = "" : TextBox10.Text = ""
			End If
		End If
	End Sub

	Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs)
		Me.Close()
	End Sub

	''' <summary>
	''' Buttons 3, 4 and 5 put the fixed values 1, 2 and 3 into TextBox9 and move focus to Button1.
	''' </summary>
	Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs)
		TextBox9.Text = "1" : Button1.Focus()
	End Sub

	Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs)
		TextBox9.Text = "2" : Button1.Focus()
	End Sub

	Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs)
		TextBox9.Text = "3" : Button1.Focus()
	End Sub

	''' <summary>
	''' Checking it makes TextBox2 the search box for TextBox2_TextChanged: the last-name box is
	''' hidden and TextBox3 is cleared. Unchecking restores the last-name box and label.
	''' </summary>
	Private Sub CheckBox2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox2.CheckedChanged
		On Error Resume Next
		If CheckBox2.CheckState = CheckState.Checked Then
			TextBox2.Text = "" : TextBox10.Text = "" : TextBox10.Visible = False : Label10.Visible = False
			Label13.Text = langL(2060, 1)
			TextBox3.Text = ""
			' The box unchecks itself when the visible grids have no rows to search. This
			' re-enters the handler and runs the unchecked branch, and the colour step below then
			' reads the new state and leaves focus in TextBox3.
			If AxMSFlexGrid2.Visible = True Then If Enrolled(nx) = 0 And PreRegistered(nx) = 0 Then CheckBox2.Checked = False
			If AxMSFlexGrid2.Visible = False Then If Enrolled(nx) = 0 Then CheckBox2.Checked = False
			TextBox2.Focus()
		Else
			TextBox10.Visible = True : Label10.Visible = True : Label13.Text = " " & langL(979, 1)
			If RadioButton1.Checked = False And RadioButton6.Checked = False Then TextBox2.Text = "" : TextBox10.Text = ""
		End If
		' In this single-line If, the Else part holds both the colour change and TextBox3.Focus,
		' so focus moves only when the box is unchecked.
		If CheckBox2.CheckState = CheckState.Checked Then CheckBox2.BackColor = SystemColors.Info Else CheckBox2.BackColor = SystemColors.ControlLight : TextBox3.Focus()
	End Sub

	''' <summary>
	''' The Delete key (KeyCode 46) empties TextBox2 entirely.
	''' </summary>
	Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		If e.KeyCode = 46 Then e.Handled = True : TextBox2.Text = ""
	End Sub

	''' <summary>
	''' With CheckBox2 checked, selects the rows whose column 0 starts with the typed text, ignoring
	''' case. AxMSFlexGrid2 is searched first when it is visible and PreRegistered(nx) is positive,
	''' then AxMSFlexGrid1 when Enrolled(nx) is positive.
	''' </summary>
	Private Sub TextBox2_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
		Dim q As Integer
		Dim rod As Integer
		Dim roe As Integer
		Dim thing As Integer
		Dim line As String
		Dim fgc As AxMSFlexGridLib.AxMSFlexGrid
		Dim mgc As AxMSFlexGridLib.AxMSFlexGrid
		If CheckBox2.CheckState = CheckState.Checked Then
			On Error GoTo L1
			line = TextBox2.Text.Trim
			q = Len(line)
			' Empty text moves both grids' cursor back to row 1, column 0 instead of searching.
			If q = 0 Then
				If PreRegistered(nx) > 0 Then AxMSFlexGrid2.Row = 1 : AxMSFlexGrid2.Col = 0
				If Enrolled(nx) > 0 Then AxMSFlexGrid1.Row = 1 : AxMSFlexGrid1.Col = 0
				TextBox2.Focus() : Exit Sub
			End If
			If AxMSFlexGrid2.Visible = True Then
				If PreRegistered(nx) < 1 Then GoTo L0
				fgc = AxMSFlexGrid2
				fgc.Redraw = False
				If q > 0 Then
					fgc.Col = 0
					For rod = 1 To fgc.Rows - 1
						fgc.Row = rod
						' Mid cuts the cell to the search length, so InStr returning 1 is a prefix
						' match: "ha" matches "Hansen" and "Hall". roe keeps the first match and
						' thing the last; the first non-match after a match ends the loop, so only
						' the first contiguous run is selected.
						If InStr(1, Mid(fgc.Text, 1, q), line, CompareMethod.Text) = 1 Then
							If roe = 0 Then roe = rod
							thing = rod
						Else
							If roe > 0 Then Exit For
						End If
					Next rod
					If roe > 0 And thing > 0 Then
						If fgc.get_RowIsVisible(roe) = False Then fgc.TopRow = roe
						' The selection spans rows roe through thing across all columns; the grid
						' scrolls only when the first match is out of view.
						fgc.Row = roe : fgc.Col = fgc.Cols - 1 : fgc.RowSel = thing : fgc.ColSel = 0
					End If
				Else
					fgc.Row = 1 : fgc.Col = 0 : fgc.TopRow = 1
					TextBox10.Text = "" : TextBox3.Text = "" : If TextBox4.Visible = True Then TextBox4.Text = ""
				End If
				fgc.Redraw = True : fgc = Nothing
			End If
' Reached directly when AxMSFlexGrid2 has nothing to search; roe is reset because the first search
' may have set it.
L0:
			If Enrolled(nx) < 1 Then Exit Sub
			roe = 0
			mgc = AxMSFlexGrid1
			mgc.Redraw = False
			If q > 0 Then
				mgc.Col = 0
				For rod = 1 To mgc.Rows - 1
					mgc.Row = rod
					If InStr(1, Mid(mgc.Text, 1, q), line, CompareMethod.Text) = 1 Then
						If roe = 0 Then roe = rod
						thing = rod
					Else
						If roe > 0 Then Exit For
					End If
				Next rod
				If roe > 0 And thing > 0 Then
					If mgc.get_RowIsVisible(roe) = False Then mgc.TopRow = roe
					mgc.Row = roe : mgc.Col = mgc.Cols - 1 : mgc.RowSel = thing : mgc.ColSel = 0
				End If
			Else
				mgc.Row = 1 : mgc.Col = 0 : mgc.TopRow = 1
			End If
			mgc.Redraw = True : mgc = Nothing
			TextBox2.Focus()
		End If
		Exit Sub
' A runtime error anywhere in the search only returns focus to TextBox2.
L1:     TextBox2.Focus()
	End Sub

	''' <summary>
	''' Each hover handler sets ToolTip1's text for its control from langL at the moment of
	''' hovering.
	''' </summary>
	Private Sub Button1_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
		ToolTip1.SetToolTip(Button1, langL(1286, 1))
	End Sub

	Private Sub Button2_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
		ToolTip1.SetToolTip(Button2, langL(1287, 1))
	End Sub

	Private Sub Button11_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
		ToolTip1.SetToolTip(Button11, langL(1585, 1))
	End Sub

	''' <summary>
	''' Button12 gets a tooltip only while koord.pin_dbname is shorter than two characters;
	''' otherwise its tooltip is left as it was.
	''' </summary>
	Private Sub Button12_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles Button12.MouseHover
		If Len(koord.pin_dbname) < 2 Then ToolTip1.SetToolTip(Button12, langL(326, 1))
	End Sub

	Private Sub Button14_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles Button14.MouseHover
		ToolTip1.SetToolTip(Button14, langL(1516, 1))
	End Sub

	''' <summary>
	''' RadioButton1, 3, 5, 6, 7 and 8 each call spil_farver when they become checked; the event
	''' raised when a button is unchecked does nothing.
	''' </summary>
	Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton1.CheckedChanged
		If RadioButton1.Checked = True Then spil_farver()
	End Sub

	Private Sub RadioButton1_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton1.MouseHover
		ToolTip1.SetToolTip(RadioButton1, langL(1292, 1))
	End Sub

	Private Sub RadioButton2_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton2.MouseHover
		ToolTip1.SetToolTip(RadioButton2, langL(1293, 1))
	End Sub

	Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton3.CheckedChanged
		If RadioButton3.Checked = True Then spil_farver()
	End Sub

	Private Sub RadioButton3_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton3.MouseHover
		ToolTip1.SetToolTip(RadioButton3, langL(1294, 1))
	End Sub

	Private Sub RadioButton4_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton4.MouseHover
		ToolTip1.SetToolTip(RadioButton4, langL(1291, 1))
	End Sub

	Private Sub RadioButton5_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton5.CheckedChanged
		If RadioButton5.Checked = True Then spil_farver()
	End Sub

	Private Sub RadioButton5_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton5.MouseHover
		ToolTip1.SetToolTip(RadioButton5, langL(1288, 1))
	End Sub

	Private Sub RadioButton6_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton6.CheckedChanged
		If RadioButton6.Checked = True Then spil_farver()
	End Sub

	Private Sub RadioButton6_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton6.MouseHover
		ToolTip1.SetToolTip(RadioButton6, langL(1289, 1))
	End Sub

	Private Sub RadioButton7_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton7.CheckedChanged
		If RadioButton7.Checked = True Then spil_farver()
	End Sub

	''' <summary>
	''' RadioButton7's tooltip is set only when FO(nx).Team is False.
	''' </summary>
	Private Sub RadioButton7_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton7.MouseHover
		If FO(nx).Team = False Then ToolTip1.SetToolTip(RadioButton7, langL(1295, 1))
	End Sub

	Private Sub RadioButton8_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton8.CheckedChanged
		If RadioButton8.Checked = True Then spil_farver()
	End Sub

	Private Sub RadioButton8_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton8.MouseHover
		ToolTip1.SetToolTip(RadioButton8, langL(821, 1))
	End Sub

	Private Sub TextBox7_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
		ToolTip1.SetToolTip(TextBox7, langL(1278, 1))
	End Sub

	Private Sub TextBox8_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
		ToolTip1.SetToolTip(TextBox8, langL(1279, 1))
	End Sub

	Private Sub CheckBox2_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox2.MouseHover
		ToolTip1.SetToolTip(CheckBox2, langL(1280, 1))
	End Sub

	Private Sub CheckBox3_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox3.MouseHover
		ToolTip1.SetToolTip(CheckBox3, langL(1290, 1))
	End Sub

	Private Sub CheckBox5_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox5.MouseHover
		ToolTip1.SetToolTip(CheckBox5, langL(327, 1))
	End Sub

	''' <summary>
	''' TextBox3 shows a tooltip in RadioButton5 and RadioButton6 modes, and its tooltip is cleared
	''' in the others.
	''' </summary>
	Private Sub TextBox3_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
		If RadioButton5.Checked = True Or RadioButton6.Checked = True Then
			ToolTip1.SetToolTip(TextBox3, langL(1281, 1))
		Else
			ToolTip1.SetToolTip(TextBox3, "")
		End If
	End Sub

	Private Sub TextBox9_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
		ToolTip1.SetToolTip(TextBox9, langL(1176, 1))
	End Sub

	''' <summary>
	''' TextBox4's tooltip is set only when ProFlag is on and the event is not a team event.
	''' </summary>
	Private Sub TextBox4_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
		If FO(nx).ProFlag = True And FO(nx).Team = False Then ToolTip1.SetToolTip(TextBox4, langL(1673, 1))
	End Sub

	Private Sub Button15_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
		ToolTip1.SetToolTip(Button15, langL(1971, 1))
	End Sub

	''' <summary>
	''' F1 (112) clicks Button7 and Escape (27) closes the form. Enter (13) is marked handled and
	''' submits through Button1 only when CheckBox3 is checked, FO(nx).program is 0,
	''' PreRegistered(nx) is positive and RadioButton4 is selected.
	''' </summary>
	Private Sub frmPlayerEntry_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
		If e.KeyCode = 112 Then
			e.Handled = True : Button7.PerformClick()
		ElseIf e.KeyCode = 13 Then
			e.Handled = True
			If CheckBox3.CheckState = CheckState.Checked Then If FO(nx).program = 0 And PreRegistered(nx) > 0 And RadioButton4.Checked = True Then Button1.PerformClick()
		ElseIf e.KeyCode = 27 Then
			e.Handled = True : Me.Close()
		End If
	End Sub

	''' <summary>
	''' Unchecks CheckBox2 first. Checking CheckBox5 while FO(nx).sanct is set unchecks CheckBox3,
	''' clears TextBox3, and prefills TextBox1 with asp(nx) + 1 (41 when asp(nx) is 40) in
	''' RadioButton4 or RadioButton5 mode, or empties it otherwise. Checking it while sanct is off
	''' changes nothing more.
	''' </summary>
	Private Sub CheckBox5_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox5.CheckedChanged
		On Error Resume Next
		CheckBox2.CheckState = CheckState.Unchecked
		If CheckBox5.CheckState = CheckState.Checked And FO(nx).sanct = True Then
			If CheckBox3.CheckState = CheckState.Checked Then CheckBox3.CheckState = CheckState.Unchecked
			CheckBox5.BackColor = SystemColors.Info
			If RadioButton4.Checked = True Or RadioButton5.Checked = True Then
				' TextBox1_TextChanged returns at once in these modes, so the prefilled number is
				' not looked up in Players.
				TextBox1.Text = (asp(nx) + 1).ToString
			Else
				TextBox1.Text = ""
			End If
			TextBox3.Text = "" : TextBox3.Focus()
		Else
			If CheckBox5.CheckState = CheckState.Unchecked Then CheckBox5.BackColor = SystemColors.ControlLight : TextBox3.Focus()
		End If
	End Sub

	''' <summary>
	''' After OK in a confirmation showing column 0, a right-click (button 2) on a data row removes
	''' that pre-registration. The Players entry numbered in column 1 gets Status 99,
	''' PreRegistered(nx) drops by one, the row leaves the grid, the grid is resorted, counters are
	''' updated and players are saved.
	''' </summary>
	Private Sub AxMSFlexGrid2_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent)
		Dim a As Integer
		Dim mgc As AxMSFlexGridLib.AxMSFlexGrid
		huskrow2 = AxMSFlexGrid2.MouseRow
		If PreRegistered(nx) = 0 Then Exit Sub

		If e.button = 2 And huskrow2 > 0 Then
			On Error Resume Next
			mgc = AxMSFlexGrid2
			mgc.Redraw = False
			mgc.Row = huskrow2 : mgc.Col = 0
			Dim b As MsgBoxResult = MsgBox(langL(244, 1) & vbNewLine & vbNewLine & mgc.Text, MsgBoxStyle.OkCancel + MsgBoxStyle.Question)
			' Cancel turns Redraw back on before leaving, so the grid keeps repainting.
			If b <> MsgBoxResult.Ok Then mgc.Redraw = True : Exit Sub
			mgc.Col = 1
			Players(Val(mgc.Text)).Status = 99
			PreRegistered(nx) -= 1 : a = Val(mgc.Text)
			' RemoveItem is used only while more than one data row remains; the last data row is
			' dropped by setting Rows to 1, leaving only the header row.
			If mgc.Rows > 2 Then mgc.RemoveItem(huskrow2) Else mgc.Rows = 1
			SorterGrid2() : UpdateCounters() : mgc.Redraw = True : mgc = Nothing
			TextBox2.Text = "" : TextBox10.Text = "" : SavePlayers()
			' Focus goes to TextBox3 in RadioButton4 or RadioButton5 mode, or when TextBox1 is
			' read-only; otherwise it goes to TextBox1.
			If RadioButton4.Checked = True Or RadioButton5.Checked = True Then TextBox3.Focus() Else If TextBox1.ReadOnly = False Then TextBox1.Focus() Else TextBox3.Focus()
			Exit Sub
		End If
	End Sub

End Class
