' This form edits team and player records held in the shared arrays Team, Players, TMatches and
' Toppon, based on what is selected in ListBox1 or ListBox3, then saves them and refills the
' lists. Button12 drops a team from the current round and can first rewrite that team's pairing in
' the round. Button13 shows only the dropped teams and gives the user ten seconds to pick one to
' reinstate. Button15, Button17 and Button18 unenroll a team, detach a team's players, or scroll
' to an incomplete team, and Button16 opens the new-team form. In both lists, rows whose text
' starts with a space are skipped as non-team rows, and list-row-to-team mapping comes from
' GetItemData.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmTeam
	Inherits System.Windows.Forms.Form
	
	#Region "DropA"
	''' <summary>
	''' Drops the selected team and any players whose Team field matches it, asking first how to
	''' treat a pairing the team already has in the current round.
	''' </summary>
	Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
		On Error Resume Next
		
		Dim T As Integer
		Dim a, i, nb, bb As Integer
		Dim f, m As Integer
		Dim y As Microsoft.VisualBasic.MsgBoxResult
		
		If ListBox1.SelectedItems.Count = 0 Or side <> 1 Then
			System.Media.SystemSounds.Beep.Play()
			MsgBox(langL(529, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		
		' The team number is read through husk used as a list row, not through SelectedIndex; a
		' result of 0 means the row holds no team.
		T = GetItemData(ListBox1, husk)
		If T = 0 Then
			System.Media.SystemSounds.Beep.Play()
			MsgBox(langL(529, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		
		' A team that already has a Drop round and a status below 77 is only told which round it
		' was dropped in, and nothing is changed.
		If Team(T).Drop > 0 And Team(T).Status < 77 Then
			If LV = 4 Then
				MsgBox(langL(1618, 1) & Team(T).Drop & " gedropt.", MsgBoxStyle.Information)
			Else
				MsgBox(langL(1618, 1) & Team(T).Drop, MsgBoxStyle.Information)
			End If
			Exit Sub
		End If
		
		If Team(T).Status = 77 Then
			MsgBox(langL(1425, 1), MsgBoxStyle.Information) 'deltageren har trukket sig
			Exit Sub
		End If
		If Team(T).Status = 99 Then
			MsgBox(langL(1426, 1), MsgBoxStyle.Information) 'deltageren er udmeldt
			Exit Sub
		End If
		
		' This applies only when the current program round is ahead of kampf and the team has a
		' real opponent rather than ByeNb; the three nested Yes answers below are mutually
		' exclusive ways to handle that board.
		If FO(nx).program > FO(nx).kampf Then
			If Toppon(nx, T, FO(nx).program).opponent <> ByeNb Then
				y = MsgBox(langL(954, 1) & T & " " & Team(T).TeamName, MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, langL(955, 1))
				If y <> MsgBoxResult.Ok Then
					Exit Sub
				End If
				
				y = MsgBox(langL(163, 1), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, langL(63, 1))
				If y = MsgBoxResult.Cancel Then Exit Sub
				' First choice: the opponent wins the board outright. With team_size 3 the
				' opponent's side scores 3 to 0, md is cleared, the opponent gets pmwon points and
				' the dropping team gets 0.
				If y = MsgBoxResult.Yes Then
					Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
					For a = 1 To FO(nx).teams \ 2
						If TMatches(nx, a, FO(nx).program).a = T Or TMatches(nx, a, FO(nx).program).b = T Then
							If TMatches(nx, a, FO(nx).program).a = T Then
								TMatches(nx, a, FO(nx).program).mb = FO(nx).team_size
								TMatches(nx, a, FO(nx).program).ma = 0
								Toppon(nx, TMatches(nx, a, FO(nx).program).b, FO(nx).program).points = FO(nx).pmwon
								Toppon(nx, TMatches(nx, a, FO(nx).program).a, FO(nx).program).points = 0
							Else
								TMatches(nx, a, FO(nx).program).ma = FO(nx).team_size
								TMatches(nx, a, FO(nx).program).mb = 0
								Toppon(nx, TMatches(nx, a, FO(nx).program).a, FO(nx).program).points = FO(nx).pmwon
								Toppon(nx, TMatches(nx, a, FO(nx).program).b, FO(nx).program).points = 0
							End If
							TMatches(nx, a, FO(nx).program).md = 0
						End If
					Next a
				Else
					' Second choice: the board is dissolved and the opponent gets a bye worth
					' pover points. The dropping team's opponent and points are cleared, and all
					' fields of the board are zeroed.
					y = MsgBox(langL(1427, 1), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, langL(63, 1))
					If y = MsgBoxResult.Cancel Then Exit Sub
					If y = MsgBoxResult.Yes Then
						Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
						For a = 1 To FO(nx).teams \ 2
							If TMatches(nx, a, FO(nx).program).a = T Or TMatches(nx, a, FO(nx).program).b = T Then
								If TMatches(nx, a, FO(nx).program).a = T Then
									Toppon(nx, TMatches(nx, a, FO(nx).program).b, FO(nx).program).opponent = ByeNb
									Toppon(nx, TMatches(nx, a, FO(nx).program).b, FO(nx).program).points = FO(nx).pover
									Toppon(nx, TMatches(nx, a, FO(nx).program).a, FO(nx).program).opponent = 0
									Toppon(nx, TMatches(nx, a, FO(nx).program).a, FO(nx).program).points = 0
								Else
									Toppon(nx, TMatches(nx, a, FO(nx).program).a, FO(nx).program).opponent = ByeNb
									Toppon(nx, TMatches(nx, a, FO(nx).program).a, FO(nx).program).points = FO(nx).pover
									Toppon(nx, TMatches(nx, a, FO(nx).program).b, FO(nx).program).opponent = 0
									Toppon(nx, TMatches(nx, a, FO(nx).program).b, FO(nx).program).points = 0
								End If
								TMatches(nx, a, FO(nx).program).match = 0
								TMatches(nx, a, FO(nx).program).a = 0
								TMatches(nx, a, FO(nx).program).b = 0
								TMatches(nx, a, FO(nx).program).ma = 0
								TMatches(nx, a, FO(nx).program).mb = 0
								TMatches(nx, a, FO(nx).program).md = 0
								
							End If
						Next a
					Else
						' Third choice: after a second confirmation, both teams on the board and
						' their players are removed from this round onward.
						y = MsgBox(langL(1428, 1), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, langL(63, 1))
						If y = MsgBoxResult.Cancel Then Exit Sub
						If y = MsgBoxResult.Yes Then
							y = MsgBox(langL(1485, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
							If y <> MsgBoxResult.Ok Then Exit Sub
							
							Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
							For a = 1 To FO(nx).teams \ 2
								If TMatches(nx, a, FO(nx).program).a = T Or TMatches(nx, a, FO(nx).program).b = T Then
									i = TMatches(nx, a, FO(nx).program).a
									nb = TMatches(nx, a, FO(nx).program).b
									Toppon(nx, i, FO(nx).program).opponent = 0
									Toppon(nx, i, FO(nx).program).points = 0
									Toppon(nx, nb, FO(nx).program).opponent = 0
									Toppon(nx, nb, FO(nx).program).points = 0
									' If the program is 4, both teams get Drop 3, so they count as
									' dropped after the last round they completed. In round 1
									' there is no earlier round, so both are unenrolled with
									' status 99 instead.
									If FO(nx).program > 1 Then
										Team(i).Drop = FO(nx).program - 1
										Team(nb).Drop = FO(nx).program - 1
										Team(i).Status = 1
										Team(nb).Status = 1
									Else
										Team(i).enrolled = 0
										Team(nb).enrolled = 0
										Team(i).Status = 99
										Team(nb).Status = 99
									End If
									For bb = 1 To asp(nx)
										If Players(bb).Team = i Or Players(bb).Team = nb Then
											If FO(nx).program > 1 Then
												Players(bb).Drop = FO(nx).program - 1
												Players(bb).Status = 1
											Else
												Players(bb).Drop = 0
												Players(bb).Status = 99
											End If
											
										End If
									Next bb
									' Only the first board containing the team is processed.
									Exit For
								End If
							Next a
							' Jumps past the single-team drop below, because both teams on the
							' board have already been updated.
							GoTo Gem_alt
						Else
							MsgBox(langL(209, 1), MsgBoxStyle.Information) 'trækket så intet gøres
							Exit Sub
						End If
					End If
				End If
				
			Else
				y = MsgBox(langL(954, 1) & T & " " & Team(T).TeamName, MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, langL(955, 1))
				If y <> MsgBoxResult.Ok Then
					Exit Sub
				End If
			End If
		Else
			y = MsgBox(langL(954, 1) & T & " " & Team(T).TeamName, MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, langL(955, 1))
			If y <> MsgBoxResult.Ok Then
				Exit Sub
			End If
		End If
		
		'- bl,Metoden til at droppe et hold
		m = T
		' Normal drop: the team is marked as dropped in the current program round, for example
		' Drop 5 in round 5. Before round 1 (program 0) the team is unenrolled instead.
		If FO(nx).program > 0 Then
			Team(m).Drop = FO(nx).program
			Team(m).Status = 1
		Else
			Team(m).enrolled = 0
			Team(m).Drop = 0
			Team(m).Status = 99
		End If
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		' DoEvents lets the wait cursor appear before the player loop and the saves.
		System.Windows.Forms.Application.DoEvents()
		If asp(nx) > 0 Then
			For a = 1 To asp(nx)
				f = a
				If Players(f).Team = T Then
					If FO(nx).program > 0 Then
						Players(f).Drop = FO(nx).program
						Players(f).Status = 1
					Else
						Players(f).Enrolled = 0
						Players(f).Drop = 0
						Players(f).Status = 99
					End If
				End If
			Next
		End If
Gem_alt: 
		SaveTeams()
		RadioButton1.Checked = True
		'-endA
		'- judgeA
		
		ListBox1.TopIndex = 0
		
		' Finds the dropped team again after the list refresh and selects it, checking only rows
		' that do not start with a space.
		a = -1
		Do
			a = a + 1
			If VB.Mid(ListBox1.GetItemText(ListBox1.Items.Item(a)), 1, 1) <> " " Then
				If GetItemData(ListBox1, a) = T Then
					ListBox1.SetSelected(a, True)
					ListBox1.TopIndex = a
					Exit Do
				End If
			End If
		Loop Until a > ListBox1.Items.Count - 1
		
		'-endJ
		If asp(nx) > 0 Then
			SavePlayers()
			SaveMatches()
			SaveOpponents()
		End If
		OpdatStatus()
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Focus()
		
		Exit Sub
Error_Renamed: 
		System.Media.SystemSounds.Beep.Play()
		MsgBox(Err.Description, MsgBoxStyle.Exclamation)
	End Sub
	
	''' <summary>
	''' Reinstates a dropped team by temporarily filling ListBox1 with only the candidate teams and
	''' waiting for the user to click one.
	''' </summary>
	Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
		On Error Resume Next
		
		Dim a, k, ii As Integer
		Dim y As Microsoft.VisualBasic.MsgBoxResult
		Dim s As Double
		
		If FO(nx).teams = 0 Then
			MsgBox(langL(530, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		
		With ListBox1
			.Items.Clear()
			.BeginUpdate()
			ii = 0
			' Candidates are enrolled teams that have a Drop round and a status other than 77.
			' SetItemData maps each new row index ii to its team number a.
			For a = 1 To FO(nx).teams
				If Team(a).Drop > 0 And Team(a).Status <> 77 And Team(a).enrolled = 1 Then
					.Items.Add(Team(a).TeamName)
					SetItemData(ListBox1, ii, a)
					ii = ii + 1
				End If
			Next a
			.EndUpdate()
			If .Items.Count = 0 Then
				MsgBox(langL(530, 1), MsgBoxStyle.Information) 'drop
				fyld_list1()
				Exit Sub
			End If
		End With
		
		'-dropA
		MsgBox(langL(619, 1), MsgBoxStyle.Information)
		' Polls for up to ten seconds, with DoEvents letting the click register. VB Timer counts
		' seconds since midnight, so s > Timer ends the wait if midnight passes.
		s = VB.Timer()
		Do Until VB.Timer() - s >= 10
			If ListBox1.SelectedItems.Count = 1 Or s > VB.Timer() Then Exit Do
			System.Windows.Forms.Application.DoEvents()
		Loop 
		
		If ListBox1.SelectedItems.Count = 0 Then
			System.Media.SystemSounds.Beep.Play()
			fyld_list1()
			ListBox1.TopIndex = 0
			Exit Sub
		End If
		
		k = GetItemData(ListBox1, ListBox1.SelectedIndex)
		' Here husk is given the team number itself.
		husk = k
		If k < 1 Then
			System.Media.SystemSounds.Beep.Play()
			fyld_list1()
			Exit Sub
		End If
		
		' The confirmation text differs depending on whether the team dropped before round kampf
		' or later.
		If Team(k).Drop < FO(nx).kampf Then
			y = MsgBox(langL(790, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
			If y <> MsgBoxResult.Ok Then
				fyld_list1()
				Exit Sub
			End If
		Else
			y = MsgBox(langL(795, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Question)
			If y <> MsgBoxResult.Ok Then
				fyld_list1()
				Exit Sub
			End If
		End If
		
		' Clearing Drop and Status to 0 returns the team and all its players to active play.
		Team(k).Drop = 0
		Team(k).Status = 0
		If asp(nx) > 0 Then
			For a = 1 To asp(nx)
				If Players(a).Team = k Then
					Players(a).Drop = 0
					Players(a).Status = 0
				End If
			Next a
		End If
		
		MsgBox(langL(380, 1), MsgBoxStyle.Information)
		fyld_list1()
		
		' Looks for the reinstated team in the normal list. If it is not found, a ends equal to
		' Items.Count and no row is selected.
		With ListBox1
			a = -1
			Do
				a = a + 1
				If a > .Items.Count - 1 Then Exit Do
			Loop Until VB.Mid(.GetItemText(.Items.Item(a)), 1, 1) <> " " AndAlso GetItemData(ListBox1, a) = k
			If a < .Items.Count Then
				.TopIndex = a
				.SetSelected(a, True)
			End If
		End With
		
		
		'-endD
		'-endA
		
		fyld_list2()
		SaveTeams()
		SavePlayers()
	End Sub
	
	#End Region
	
	'-endA
	
	'======================Middle Button(4) Delete ======================================
	Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
		On Error Resume Next
		
		Dim k As Integer
		Dim a As Integer
		Dim y As Microsoft.VisualBasic.MsgBoxResult
		
		With ListBox1
			k = .SelectedIndex
			' The selection must be on page 1, not be a space-prefixed row, and map to a nonzero
			' team.
			If side <> 1 OrElse .SelectedItems.Count = 0 OrElse VB.Mid(.GetItemText(.Items.Item(k)), 1, 1) = " " OrElse GetItemData(ListBox1, k) = 0 Then
				MsgBox(langL(1720, 1), MsgBoxStyle.Information)
				Exit Sub
			End If
			
			y = MsgBox(langL(1721, 1) & .GetItemText(.Items.Item(k)) & langL(1722, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
			If y <> MsgBoxResult.Ok Then Exit Sub
			
		End With
		k = GetItemData(ListBox1, k)
		Team(k).enrolled = 0
		If Team(k).p1 > 0 Then Players(Team(k).p1).Enrolled = 0
		If Team(k).p2 > 0 Then Players(Team(k).p2).Enrolled = 0
		' The third player slot is only cleared when team_size is above 2.
		If FO(nx).team_size > 2 Then
			If Team(k).p3 > 0 Then Players(Team(k).p3).Enrolled = 0
		End If
		
		count_teams()
		fyld_list1()
		fyld_list3()
		
		With ListBox3
			' Scrolls so that roughly the last 18 rows of ListBox3 are visible.
			.TopIndex = .Items.Count - 18
			
			' Starts at the second-to-last row, since a is decremented before the test, and walks
			' upward to the last row not starting with a space.
			If Pteams(nx) > 0 Then
				a = .Items.Count - 1
				Do
					a = a - 1
					If a < 0 Then Exit Do
				Loop While VB.Mid(.GetItemText(.Items.Item(a)), 1, 1) = " "
				If a >= 0 Then .SetSelected(a, True)
			End If
		End With
		
		SaveTeams()
		' The scrollbar maximum is kept at least 1, even with zero or one team.
		If FO(nx).teams > 1 Then
			VScrollBar1.Maximum = FO(nx).teams
		Else
			VScrollBar1.Maximum = 1
		End If
		SavePlayers()
		If Not fPlayers Is Nothing Then fPlayers.Close()
		Count_Players()
	End Sub
	'======================Middle Button(5) Add ======================================
	Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click
		On Error Resume Next
		
		If Not fPlayers Is Nothing Then fPlayers.Close()
		TeamLUN = False
		' frmTeamN is created once and reused afterwards, with MdiParent set to H1.
		If fTeamN Is Nothing Then
			fTeamN = New frmTeamN
			fTeamN.MdiParent = H1
		End If
		fTeamN.Show()
	End Sub
	
	Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
		'Sletter et team midlertidigt
		On Error Resume Next
		
		Dim k As Integer
		Dim t As String
		
		' Requires page 3, and uses husk as the ListBox3 row to validate and resolve to a team.
		If side <> 3 OrElse ListBox3.SelectedItems.Count = 0 OrElse VB.Mid(ListBox3.GetItemText(ListBox3.Items.Item(husk)), 1, 1) = " " OrElse GetItemData(ListBox3, husk) = 0 Then
			System.Media.SystemSounds.Beep.Play()
			MsgBox(langL(1723, 1), MsgBoxStyle.Information)
			Exit Sub
		End If
		k = 0
		k = GetItemData(ListBox3, husk)
		' Unlike Button15, the team keeps its enrolled flag and only gets status 99. Each of its
		' players is unenrolled and has Team and TeamSeed reset to 0.
		Team(k).Status = 99
		If Team(k).p1 > 0 Then
			Players(Team(k).p1).Status = 99
			Players(Team(k).p1).Enrolled = 0
			Players(Team(k).p1).Team = 0
			Players(Team(k).p1).TeamSeed = 0
		End If
		If Team(k).p2 > 0 Then
			Players(Team(k).p2).Status = 99
			Players(Team(k).p2).Enrolled = 0
			Players(Team(k).p2).Team = 0
			Players(Team(k).p2).TeamSeed = 0
		End If
		If Team(k).p3 > 0 Then
			Players(Team(k).p3).Status = 99
			Players(Team(k).p3).Enrolled = 0
			Players(Team(k).p3).Team = 0
			Players(Team(k).p3).TeamSeed = 0
		End If
		' The row text is captured before fyld_list3 refills ListBox3, because the refill replaces
		' the rows.
		t = ListBox3.GetItemText(ListBox3.Items.Item(husk))
		If k > 0 Then
			fyld_list3()
			MsgBox(t & langL(1724, 1), MsgBoxStyle.Information)
		End If
		If Not fPlayers Is Nothing Then fPlayers.Close()
	End Sub
	
	''' <summary>
	''' Works only before play starts (program 0). Selects the first team in ListBox3 whose player
	''' slots all hold values below 2.
	''' </summary>
	Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
		On Error Resume Next
		
		Dim a, i, top As Integer
		If FO(nx).program = 0 And ListBox3.Items.Count > 0 Then
			If Not RadioButton1.Checked Then RadioButton1.Checked = True
			top = -1
			' Each team is assumed to occupy team_size + 2 rows, so with team_size 3 only rows 0,
			' 5, 10 and so on are read as team header rows.
			For a = 0 To ListBox3.Items.Count - 1 Step FO(nx).team_size + 2
				i = GetItemData(ListBox3, a)
				If i > 0 Then
					If FO(nx).team_size = 3 Then
						If Team(i).p1 < 2 And Team(i).p2 < 2 And Team(i).p3 < 2 Then
							top = a
							Exit For
						End If
					Else
						If Team(i).p1 < 2 And Team(i).p2 < 2 Then
							top = a
							Exit For
						End If
					End If
				End If
			Next a
			' Beeps when no such team exists.
			If top >= 0 Then
				ListBox3.TopIndex = top
				ListBox3.SetSelected(top, True)
			Else
				System.Media.SystemSounds.Beep.Play()
			End If
		End If
	End Sub
	
End Class
