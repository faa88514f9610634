' Shows the pairings of round FO(nx).program grouped by pod, lists the active players left
' unpaired, and lets the user re-pair one chosen pod. fyld_grid builds the grid and the list from
' the global Matches, Players and Oppon arrays. The scroll bar picks a pod number, copies it into
' TextBox1 and highlights that pod's rows. Button1_Click reads TextBox1, rebuilds that pod's
' pairs, rewrites Matches and Oppon for the round, redraws through fyld_grid and saves. The
' startup flag stops Activated from toggling Button1 while Load is still running.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports TALNOZO.ModDeclarations
Public Class frmPodPairingControl
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	''' <summary>
	''' True only while the Load handler runs, so Activated leaves Button1's state to Load until
	''' then.
	''' </summary>
	Dim startup As Boolean

	''' <summary>
	''' Fills the grid with the round's matches, ordered by pod and then by points, and fills
	''' ListBox1 with players who are in no match this round.
	''' </summary>
	Private Sub fyld_grid()
		Dim cntr, kntr, recnr, paired, pod2 As Integer
		Dim Spr As Integer
		Dim sortlist As New ListBox()

		On Error Resume Next
		Cursor = Cursors.WaitCursor

		' With no pods the grid keeps only the headers set in Load, but ListBox1 is still filled.
		If FO(nx).pods > 0 Then
			sortlist.Items().Clear()
			sortlist.Sorted = False
			sortlist.BeginUpdate()
			kntr = 0
			For cntr = 1 To asp(nx) \ 2
				If Matches(nx, cntr, FO(nx).program).match > 0 Then
					If Matches(nx, cntr, FO(nx).program).a > 0 And Matches(nx, cntr, FO(nx).program).b > 0 Then
						' Sort key: 4 digits of |pod − pods|+1, then a's and b's points in 3
						' digits each, then b's number in 4 digits. With pods=5, a player in pod 1
						' gets the prefix 0005 and one in pod 5 gets 0001. The item data holds
						' player a.
						sortlist.Items.Add((VB6.Format(Math.Abs(Players(Matches(nx, cntr, FO(nx).program).a).Pod - FO(nx).pods) + 1, "0000") & VB6.Format(Players(Matches(nx, cntr, FO(nx).program).a).Points, "000") & VB6.Format(Players(Matches(nx, cntr, FO(nx).program).b).Points, "000") & VB6.Format(Matches(nx, cntr, FO(nx).program).b, "0000")))
						VB6.SetItemData(sortlist, kntr, Matches(nx, cntr, FO(nx).program).a)
						kntr = kntr + 1
					End If
				End If
			Next cntr
			sortlist.Sorted = True
			sortlist.EndUpdate()

			recnr = 1
			With AxMSFlexGrid1
				.Redraw = False
				' This is a first guess at the row count; it grows inside the loop when needed and
				' is trimmed to the rows actually written afterwards.
				.Rows = Aktive(nx) \ 2 + 2
				' Walking the ascending sorted list backwards gives pod 1 first. Within a pod, a's
				' points come out in descending order, then b's.
				For cntr = sortlist.Items.Count - 1 To 0 Step -1
					kntr = VB6.GetItemData(sortlist, cntr)
					.Row = recnr
					.Col = 0
					.Text = Players(kntr).Pod.ToString()
					.Col = 1
					.Text = kntr.ToString()
					.Col = 2
					.Text = Players(kntr).FullName
					.Col = 3
					.Text = Players(kntr).Points.ToString()
					.Col = 4
					' b's player number is the last 4 characters of the sort key.
					Spr = Val(Microsoft.VisualBasic.Right(sortlist.GetItemText(sortlist.Items(cntr)), 4))
					.Text = Spr.ToString()
					.Col = 5
					.Text = Players(Spr).FullName
					.Col = 6
					.Text = Players(Spr).Points.ToString()
					recnr = recnr + 1
					If recnr > .Rows - 1 Then .Rows = .Rows + 1
				Next
				' recnr is one past the last row written, so this trims the unused rows and keeps
				' the header row.
				.Rows = recnr
				.Redraw = True
			End With
		End If

		With ListBox1
			.Items.Clear()
			.Sorted = False
			.BeginUpdate()
			.Items.Add(langL(804, 1))
			.Items.Add(" ")
			kntr = 0

			For cntr = 1 To (asp(nx))
				' A player is listed only when enrolled, not dropped, in no live match of this
				' round, and not already given ByeNb as opponent this round.
				If Players(cntr).Drop = 0 And Players(cntr).Enrolled = 1 Then
					paired = 0
					For pod2 = 1 To (asp(nx) \ 2)
						If Matches(nx, pod2, FO(nx).program).match > 0 Then
							If Matches(nx, pod2, FO(nx).program).a = cntr Or Matches(nx, pod2, FO(nx).program).b = cntr Then
								paired = 1
								Exit For
							End If
						End If
					Next
					If paired = 0 Then
						If Oppon(nx, cntr, FO(nx).program).opponent <> ByeNb Then
							.Items.Add(String.Format("{0,4}", cntr.ToString()) & " " & Players(cntr).FullName)
							kntr = kntr + 1
						End If
					End If
				End If
			Next
			' With no unpaired players, one placeholder line is added so the list does not show
			' only the header lines.
			If kntr = 0 Then .Items.Add(langL(205, 1))
			.EndUpdate()
		End With

		Cursor = Cursors.Default
	End Sub

	Private Sub frmPodPairingControl_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Clearing the shared reference lets the next open create a fresh form.
		fPodPairingControl = Nothing
	End Sub

	Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
		Close()
	End Sub

	Private Sub frmPodPairingControl_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' When Goodbye is set, the helper window is left open here.
		If Goodbye = True Then Exit Sub
		If Not fInfo Is Nothing Then fInfo.Close()
		Exit Sub

	End Sub

	Private Sub frmPodPairingControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		On Error Resume Next

		' Set before Show, which may raise Activated while Load is still running.
		startup = True
		Me.Show()

		Me.Text = menusL(72)
		Label2.Text = langL(807, 1)

		Label3.Text = langL(41, 1) & FO(nx).program
		Label4.Text = langL(808, 1)

		If LV > 1 Then
			Button1.Text = langL(653, 1)
			Button2.Text = langL(1013, 1)
			Button3.Text = langL(652, 1)
			Label1.Text = langL(805, 1)   '"Pod"
			Label5.Text = langL(1704, 1)
		End If

		With VScrollBar1
			' The scroll bar range is 1..pods, so its value is always a valid pod number for
			' TextBox1 and Button1.
			If FO(nx).pods > 0 Then
				.Minimum = 1
				.Maximum = FO(nx).pods
				.SmallChange = 1
				.Enabled = True
				Button1.Enabled = True
			Else
				.Minimum = 0
				.Maximum = 1
				.Value = 0
				.Enabled = False
				Button1.Enabled = False
			End If
		End With

		With AxMSFlexGrid1
			.Redraw = False
			.ScrollTrack = True
			.ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
			.Rows = 15
			.Cols = 7
			.FixedRows = 1
			.FixedCols = 1
			.set_ColWidth(0, 450)
			.set_ColWidth(1, 500)
			.set_ColWidth(2, 2200)
			.set_ColWidth(3, 500)
			.set_ColWidth(4, 500)
			.set_ColWidth(5, 2200)
			.set_ColWidth(6, 520)
			.set_FixedAlignment(0, 4)
			.set_FixedAlignment(1, 4)
			.set_FixedAlignment(3, 4)
			.set_FixedAlignment(4, 4)
			.set_FixedAlignment(6, 4)
			.set_ColAlignment(1, 4)
			.set_ColAlignment(3, 4)
			.set_ColAlignment(4, 4)
			.set_ColAlignment(6, 4)

			.Row = 0
			' In MBCS mode the headers are pictures loaded from JPdir instead of text. Columns 4
			' to 6 reuse the pictures of columns 1 to 3.
			If Not MBCS Then
				.Col = 0
				.Text = langL(805, 1)   '"Pod"
				.Col = 1
				.Text = langL(33, 1)
				.Col = 2
				.Text = langL(34, 1)
				.Col = 3
				.Text = langL(422, 1)  '# pts
				.Col = 4
				.Text = langL(33, 1)
				.Col = 5
				.Text = langL(34, 1)
				.Col = 6
				.Text = langL(422, 1)  '# pts
			Else
				Dim Bgc, Ftg As Color
				Ftg = System.Drawing.SystemColors.ControlText
				Bgc = System.Drawing.SystemColors.Control

				.Col = 0
				MBCSjdraw(805, Ftg, Bgc)
				.CellPicture = LoadHeadingImage(JPdir & "805.jpg")
				.Col = 1
				MBCSjdraw(33, Ftg, Bgc)
				.CellPicture = LoadHeadingImage(JPdir & "33.jpg")
				.Col = 2
				MBCSjdraw(34, Ftg, Bgc)
				.CellPicture = LoadHeadingImage(JPdir & "34.jpg")
				.Col = 3
				MBCSjdraw(422, Ftg, Bgc)
				.CellPicture = LoadHeadingImage(JPdir & "422.jpg")
				.Col = 4
				.CellPicture = LoadHeadingImage(JPdir & "33.jpg")
				.Col = 5
				.CellPicture = LoadHeadingImage(JPdir & "34.jpg")
				.Col = 6
				.CellPicture = LoadHeadingImage(JPdir & "422.jpg")

			End If

			.Redraw = True
		End With

		System.Windows.Forms.Application.DoEvents()

		If FO(nx).pods > 0 Then
			fyld_grid()
			AxMSFlexGrid1.TopRow = 1

			' ValueChanged fires only when the value actually changes. Setting 2 first makes the
			' following set to 1 a change, so pod 1's rows get selected even if the value was
			' already 1.
			If FO(nx).pods > 1 Then
				VScrollBar1.Value = 2
			End If
			VScrollBar1.Value = 1

			AxMSFlexGrid1.TopRow = 1

		Else
			'no pods in this format?
			Me.Width = 280
		End If

		startup = False
		Cursor = Cursors.Default

	End Sub

	''' <summary>
	''' Re-pairs the pod whose number is in TextBox1 for round FO(nx).program. It gathers the pod's
	''' active players, sets aside one bye player if the count is odd, orders pairs in tp_pl by one
	''' of three rules, then rewrites Matches and Oppon. Any failure ends at ReUse with a warning.
	''' </summary>
	Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
		Dim int_sacrifice, bye2, cntr, bond, partner, qsearch, podnr, indx As Integer
		Dim tp_pl() As Integer
		Dim sortlist As New ListBox()
		Dim bye_pl() As Integer
		Dim rndo, int2 As Integer
		Dim count As Long
		Dim bye As Integer
		Dim intx, pointx, pointy, cntx As Integer
		Dim rndomset, rowint, rowEvent, mark As Integer
		Dim count_max As Long
		Dim new_bye_pl() As Integer
		Dim old_pod() As Integer
		Dim map As Integer
		Dim kntr, lst, inty As Integer

		On Error Resume Next

		If Not fPlayers Is Nothing Then fPlayers.Close()
		If Not fOrdPodPair Is Nothing Then fOrdPodPair.Close()
		If Not F12 Is Nothing Then F12.Close()
		If Not M1 Is Nothing Then M1.Close()
		If Not M2 Is Nothing Then M2.Close()

		If FO(nx).pods = 0 Then
			Media.SystemSounds.Beep.Play()
			MsgBox(langL(839, 1), MsgBoxStyle.Exclamation)
			Exit Sub
		End If

		Randomize()

		bye = FO(nx).program

		' TextBox1 is kept in step with the scroll bar by VScrollBar1_ValueChanged.
		map = Val(TextBox1.Text)
		int_sacrifice = 0

		'check number of players in pod still interested (=playing) and sum
		If FO(nx).pods = 0 Then
			Media.SystemSounds.Beep.Play()
			MsgBox(langL(839, 1), MsgBoxStyle.Exclamation)
			Exit Sub
		End If

		' From here on, any runtime error also jumps to ReUse and shows the failure message.
		On Error GoTo ReUse
		' old_pod(1) holds the count, and slots 2..PodSize-1 hold player numbers. Zero marks an
		' empty slot.
		ReDim old_pod(PodSize + 1)
		For indx = 2 To PodSize - 1
			If Pod(nx, map, indx) > 0 Then
				If Players(Pod(nx, map, indx)).Drop = 0 Then
					old_pod(indx) = Pod(nx, map, indx)
					old_pod(1) += 1
				End If
			End If
		Next indx

		'sort after points and random
		With sortlist
			.Items.Clear()
			.Sorted = False
			.BeginUpdate()
			bond = 0
			For kntr = 2 To PodSize - 1
				If old_pod(kntr) > 0 Then
					If Players(old_pod(kntr)).Drop = 0 Then
						' Key is points in 3 digits plus a random 2-digit tiebreak. For example,
						' 12 points and a draw of 37 give "01237", so equal points are ordered at
						' random.
						.Items.Add(VB6.Format(Players(old_pod(kntr)).Points, "000") & VB6.Format(CInt(Int(99 * Rnd() + 1)), "00"))
						VB6.SetItemData(sortlist, bond, old_pod(kntr))
						bond = bond + 1
						old_pod(kntr) = 0
					End If
				End If
			Next kntr
			.Sorted = True
			.EndUpdate()

			If .Items.Count > 0 Then
				old_pod(1) = 0
				podnr = 2
				' Written back in reverse, so slot 2 holds the highest points and later slots hold
				' lower points.
				For lst = .Items.Count - 1 To 0 Step -1
					old_pod(podnr) = VB6.GetItemData(sortlist, lst)
					old_pod(1) += 1
					podnr = podnr + 1
				Next lst
			Else
				old_pod(1) = 0
			End If
		End With

		If old_pod(1) = 1 Then
			MsgBox(langL(1573, 1) & map, MsgBoxStyle.Information)
		End If

		For indx = 2 To PodSize - 1
			If old_pod(indx) > 0 Then
				' Players whose bye count has reached the round number are dropped from this
				' pairing, which can leave gaps between filled slots.
				If Players(old_pod(indx)).Byes >= bye Then
					old_pod(indx) = 0
					old_pod(1) = old_pod(1) - 1
				End If
			End If
		Next indx

		'int_sacrifice is return value
		If old_pod(1) > 0 And old_pod(1) Mod 2 <> 0 Then
			' With kampf = 0 the bye player is drawn at random. Otherwise the scan starts at the
			' lowest-placed slot and takes the first player with no ByeNb opponent from round
			' Pod(nx,1,PodSize) up to kampf. If nobody qualifies, no bye is given.
			If FO(nx).kampf = 0 Then
				indx = 0
				Do
					' Draws from slots 2 to 12. The loop ends because slot 2 is filled
					' whenever the count is positive.
					indx = Int(11 * Rnd() + 2)
				Loop Until old_pod(indx) > 0
				int_sacrifice = old_pod(indx)
				old_pod(indx) = 0
				old_pod(1) = old_pod(1) - 1
			Else
				bond = PodSize 'as pod
				Do
					int2 = 0
					rowEvent = 0
					Do
						bond = bond - 1
						If bond = 1 Then Exit Do
					Loop Until old_pod(bond) > 0
					If bond > 1 Then
						'Is earlier both pla and ByeNb:
						If FO(nx).kampf >= Pod(nx, 1, PodSize) Then
							For indx = Pod(nx, 1, PodSize) To FO(nx).kampf
								If Oppon(nx, old_pod(bond), indx).opponent = ByeNb Then
									int2 = 1
									Exit For
								End If
							Next indx
						End If
					Else
						Exit Do
					End If

					rowEvent = 0

					If int2 = 0 AndAlso bond > 1 AndAlso old_pod(bond) > 0 Then
						rowEvent = 1
						int_sacrifice = old_pod(bond)
						old_pod(bond) = 0
						old_pod(1) = old_pod(1) - 1
					End If
				Loop Until rowEvent = 1
			End If
		End If

		qsearch = old_pod(1)

		' Fewer than two players to pair is reported as a failure.
		If qsearch < 2 Then GoTo ReUse

		ReDim tp_pl(qsearch + 1)

		cntr = 1

		' kampf = 0: the remaining players go into tp_pl in random order, and consecutive entries
		' become pairs.
		If FO(nx).kampf = 0 Then
			If old_pod(1) > 0 Then
				Do
					Do
						bond = Int(11 * Rnd() + 2)
					Loop Until old_pod(bond) > 0
					tp_pl(cntr) = old_pod(bond)
					old_pod(bond) = 0
					cntr = cntr + 1
					old_pod(1) = old_pod(1) - 1
				Loop Until old_pod(1) = 0
			End If

		ElseIf FO(nx).kampf = FO(nx).lastcut Then
			'find the first guy
			If old_pod(1) >= 2 Then
NewTP1:
				'check opponents
				bond = 1
				Do
					bond = bond + 1
				Loop Until old_pod(bond) > 0
				tp_pl(cntr) = old_pod(bond)
				old_pod(bond) = 0
				cntr = cntr + 1
				old_pod(1) = old_pod(1) - 1

				Do
					bond = bond + 1
					If bond > PodSize - 1 Then Exit Do
				Loop Until old_pod(bond) > 0
				If bond > PodSize - 1 Then GoTo ReUse

				tp_pl(cntr) = old_pod(bond)
				old_pod(bond) = 0
				cntr = cntr + 1
				old_pod(1) = old_pod(1) - 1

				If old_pod(1) >= 2 Then GoTo NewTP1

			End If

			' Any player left in old_pod means the pairing is incomplete.
			bond = 0
			For indx = 2 To PodSize - 1
				If old_pod(indx) > 0 Then bond = bond + 1
			Next indx
			If bond > 0 Then GoTo ReUse

		Else 'don't cut, swiss or double or pure elimination

			' rndomset is the first round checked for repeat opponents: round 1, or lastcut+1, or
			' Pod(nx,1,PodSize) if that is later.
			rndomset = 1
			If FO(nx).lastcut > 0 Then rndomset = FO(nx).lastcut + 1

			'ensure that 1 round is covered
			If Pod(nx, 1, PodSize) > FO(nx).lastcut Then rndomset = Pod(nx, 1, PodSize)

			rowint = 0
NewTP3:
			rowint += 1

			' Greedy pass: the highest remaining player is paired with the next remaining player
			' they have not met in rounds rndomset..kampf. When no partner is found, the pass
			' stops with players left over.
			Do
				bond = 1
				Do
					bond = bond + 1
					If bond > PodSize - 1 Then Exit Do
				Loop Until old_pod(bond) > 0
				If bond > PodSize - 1 Then Exit Do
				partner = bond
				Do
					Do
						partner = partner + 1
						If partner > PodSize - 1 Then Exit Do
					Loop Until old_pod(partner) > 0
					If partner > PodSize - 1 Then Exit Do

					'check all earlier opponents, not only the last
					int2 = 0
					If rndomset <= FO(nx).kampf Then
						For indx = rndomset To FO(nx).kampf
							If Oppon(nx, old_pod(bond), indx).opponent = old_pod(partner) Then
								int2 = 1
								Exit For
							End If
						Next indx
					End If

					If old_pod(1) > 1 And int2 > 0 Then
						Do
							int2 = 0
							Do
								partner = partner + 1
								If partner > PodSize - 1 Then Exit Do
							Loop Until old_pod(partner) > 0
							If partner > PodSize - 1 Then Exit Do

							If rndomset <= FO(nx).kampf Then
								For indx = rndomset To FO(nx).kampf
									If Oppon(nx, old_pod(bond), indx).opponent = old_pod(partner) Then
										int2 = 1
										Exit For
									End If
								Next indx
							End If
							If int2 = 0 Then Exit Do
						Loop
					End If

					If partner > PodSize - 1 Then Exit Do

					'check if last 2 and latest winner
					If int2 = 0 Then
						' For the last two players, the pairing is refused when the partner's
						' points are out of order against the three players placed just before.
						' This needs at least three entries already in tp_pl. Setting partner to
						' PodSize ends the pass.
						If old_pod(1) = 2 Then
							If Pod(nx, map, 1) > 5 AndAlso bye > Pod(nx, 1, PodSize) Then
								intx = Players(old_pod(partner)).Points
								pointx = Players(tp_pl(cntr - 1)).Points
								pointy = Players(tp_pl(cntr - 2)).Points
								cntx = Players(tp_pl(cntr - 3)).Points

								If intx > pointx OrElse intx > pointy OrElse intx > cntx OrElse pointx > cntx OrElse _
								   (Players(old_pod(bond)).Points >= pointy AndAlso intx >= pointx AndAlso intx < pointy) Then
									int2 = 1
									partner = PodSize
								End If
							End If
						End If
					End If

					If int2 = 0 Then
						'pair..
						tp_pl(cntr) = old_pod(bond)
						cntr = cntr + 1
						old_pod(1) = old_pod(1) - 1
						old_pod(bond) = 0
						tp_pl(cntr) = old_pod(partner)
						cntr = cntr + 1
						old_pod(1) = old_pod(1) - 1
						old_pod(partner) = 0
						Exit Do
					End If
				Loop

				If bond > PodSize - 1 Or partner > PodSize - 1 Then Exit Do
			Loop

			' Up to 10 passes. Each retry rebuilds the pod, draws new random tiebreaks, chooses
			' the bye player again and restarts the greedy pairing.
			If old_pod(1) <> 0 AndAlso rowint <> 10 Then
				'start again from the pod
				For indx = 1 To PodSize - 1
					old_pod(indx) = 0
				Next indx
				For indx = 2 To PodSize - 1
					If Pod(nx, map, indx) > 0 Then
						If Players(Pod(nx, map, indx)).Drop = 0 Then
							If Players(Pod(nx, map, indx)).Byes < bye Then
								old_pod(indx) = Pod(nx, map, indx)
								old_pod(1) += 1
							End If
						End If
					End If
				Next indx

				With sortlist
					.Items.Clear()
					.Sorted = False
					.BeginUpdate()
					bond = 0
					For kntr = 2 To PodSize - 1
						If old_pod(kntr) > 0 Then
							If Players(old_pod(kntr)).Drop = 0 Then
								.Items.Add(VB6.Format(Players(old_pod(kntr)).Points, "000") & VB6.Format(CInt(Int(99 * Rnd() + 1)), "00"))
								VB6.SetItemData(sortlist, bond, old_pod(kntr))
								bond = bond + 1
								old_pod(kntr) = 0
							End If
						End If
					Next kntr
					.Sorted = True
					.EndUpdate()

					If .Items.Count > 0 Then
						old_pod(1) = 0
						podnr = 2
						For lst = .Items.Count - 1 To 0 Step -1
							old_pod(podnr) = VB6.GetItemData(sortlist, lst)
							old_pod(1) += 1
							podnr = podnr + 1
						Next lst
					Else
						old_pod(1) = 0
					End If
				End With

				' Same bye choice as before: the lowest-placed player who has had no ByeNb
				' opponent since round Pod(nx,1,PodSize).
				If old_pod(1) Mod 2 <> 0 Then
					bond = PodSize
					Do
						bond = bond - 1
						If bond < 2 Then Exit Do
						If old_pod(bond) > 0 Then
							int2 = 0
							If Pod(nx, 1, PodSize) > 0 And Pod(nx, 1, PodSize) <= FO(nx).kampf Then
								For indx = Pod(nx, 1, PodSize) To FO(nx).kampf
									If Oppon(nx, old_pod(bond), indx).opponent = ByeNb Then
										int2 = 1
										Exit For
									End If
								Next indx
							End If
							If int2 = 0 Then
								int_sacrifice = old_pod(bond)
								old_pod(bond) = 0
								old_pod(1) = old_pod(1) - 1
								Exit Do
							End If
						End If
					Loop
				End If

				ReDim tp_pl(qsearch + 1)
				cntr = 1
				GoTo NewTP3
			End If

			' After 10 failed passes, the paired players come first and the leftovers are appended
			' in bye_pl. That order is then shuffled until no adjacent pair (1,2), (3,4)… has met
			' before.
			If rowint = 10 Then

				ReDim bye_pl(qsearch + 1)
				'tp_pl contain the pairs already done
				bond = 1
				For bye2 = 1 To qsearch
					If tp_pl(bye2) > 0 Then
						bye_pl(bond) = tp_pl(bye2)
						bond = bond + 1
					End If
				Next bye2
				For bye2 = 2 To PodSize - 1
					'now only 2 and up is left
					If old_pod(bye2) > 0 Then
						bye_pl(bond) = old_pod(bye2)
						old_pod(bye2) = 0
						old_pod(1) = old_pod(1) - 1
						bond = bond + 1
					End If
				Next bye2
				cntr = 1

				mark = qsearch
				count = 0
				rndo = 0

				'creates random row
				count_max = mark ^ 4

				Do
					'check opponents
					int2 = 0
					If rndomset <= FO(nx).kampf Then
						For indx = 1 To mark - 1 Step 2
							For inty = rndomset To FO(nx).kampf
								If Oppon(nx, bye_pl(indx), inty).opponent = bye_pl(indx + 1) Then
									int2 = indx + 1
									Exit For
								End If
							Next inty
							If int2 > 0 Then Exit For
						Next indx
					End If
					If int2 = 0 Then Exit Do

					'turn bye_pl
					If mark > 4 Then
						inty = 2
					Else
						inty = 0
					End If
					ReDim new_bye_pl(mark - inty + 1)
					For indx = 1 + inty To mark
						new_bye_pl(indx - inty) = bye_pl(indx)
					Next indx

					bond = 1 + inty

					Do
						Do
							rndo = Int(((mark - inty) * Rnd()) + 1)
						Loop Until new_bye_pl(rndo) > 0
						bye_pl(bond) = new_bye_pl(rndo)
						bond = bond + 1
						new_bye_pl(rndo) = 0
					Loop Until bond > mark
					count = count + 1
				Loop Until count > count_max

				'If randomizing fail reenter loop, else complete
				If int2 = 0 Then
					For indx = 1 To mark
						tp_pl(cntr) = bye_pl(indx)
						cntr = cntr + 1
					Next indx
					For indx = 1 To PodSize - 1
						'rest is zero
						old_pod(indx) = 0
					Next indx
				Else
					GoTo ReUse
				End If
			End If

			bond = 1
			For indx = 2 To PodSize - 1
				If old_pod(indx) > 0 Then
					bond = bond + 1
				End If
			Next indx
			If bond > 1 Then GoTo ReUse
		End If

		partner = 0

		' Earlier bye marks of this round are cleared for pod members still under the bye limit,
		' so the new bye choice replaces them.
		For bye2 = 2 To PodSize - 1
			If Pod(nx, map, bye2) > 0 Then
				If Oppon(nx, Pod(nx, map, bye2), bye).opponent = ByeNb Then 'bye
					If Players(Pod(nx, map, bye2)).Byes < bye Then
						Oppon(nx, Pod(nx, map, bye2), bye).opponent = 0
						Oppon(nx, Pod(nx, map, bye2), bye).points = 0
					End If
				End If
			End If
		Next bye2

		If int_sacrifice > 0 Then
			Oppon(nx, int_sacrifice, bye).opponent = ByeNb
			' The bye player gets ByeNb as opponent and FO(nx).pover points for this round.
			Oppon(nx, int_sacrifice, bye).points = FO(nx).pover
		End If

		' Every match of this round that holds a player being re-paired is emptied first, so no
		' player ends up in two matches.
		For bye2 = 1 To UBound(tp_pl) - 1
			If tp_pl(bye2) > 0 Then
				'map the guys
				For indx = 1 To asp(nx) \ 2
					If Matches(nx, indx, bye).match > 0 Then
						If Matches(nx, indx, bye).a = tp_pl(bye2) Or _
						   Matches(nx, indx, bye).b = tp_pl(bye2) Then
							int2 = 1
							Matches(nx, indx, bye).match = 0
							Matches(nx, indx, bye).a = 0
							Matches(nx, indx, bye).b = 0
							Matches(nx, indx, bye).da = 0
							Matches(nx, indx, bye).db = 0
							Matches(nx, indx, bye).dd = 0
							Exit For
						End If
					End If
				Next indx
				Oppon(nx, tp_pl(bye2), bye).opponent = 0
				Oppon(nx, tp_pl(bye2), bye).points = 0
			End If
		Next bye2

		' Each pair fills the first empty match slot. The slot index becomes .match, and the
		' player with more points becomes a; on equal points the first of the pair becomes a.
		For bye2 = 1 To UBound(tp_pl) - 1 Step 2
			If tp_pl(bye2) > 0 And tp_pl(bye2 + 1) > 0 Then
				bond = 0
				Do
					bond = bond + 1
					With Matches(nx, bond, bye)
						If .match = 0 Then
							.match = bond
							If Players(tp_pl(bye2)).Points >= Players(tp_pl(bye2 + 1)).Points Then
								.a = tp_pl(bye2)
								.b = tp_pl(bye2 + 1)
							Else
								.a = tp_pl(bye2 + 1)
								.b = tp_pl(bye2)
							End If
							Exit Do
						End If
					End With
				Loop Until bond > asp(nx) \ 2
				Oppon(nx, tp_pl(bye2), bye).opponent = tp_pl(bye2 + 1)
				Oppon(nx, tp_pl(bye2 + 1), bye).opponent = tp_pl(bye2)
			End If
		Next bye2

		'Rewrite list
		bond = AxMSFlexGrid1.TopRow
		' The top row and the scroll value are saved so the view returns to the same pod after the
		' grid is rebuilt.
		partner = VScrollBar1.Value

		fyld_grid()

		AxMSFlexGrid1.TopRow = bond
		With VScrollBar1
			' Stepping the value away and back makes ValueChanged fire twice, so the pod's rows
			' get selected again in the rebuilt grid.
			If FO(nx).pods > 1 Then
				If .Value > 1 Then
					.Value -= 1
				Else
					.Value += 1
				End If
				VScrollBar1.Value = partner

				AxMSFlexGrid1.TopRow = bond
			End If
		End With
		AxMSFlexGrid1.Redraw = True

		' Matches and opponents are saved only on success. ReUse comes after Exit Sub, so the
		' failure paths skip the save.
		SaveMatches()
		SaveOpponents()
		Exit Sub

ReUse:
		Media.SystemSounds.Beep.Play()
		MsgBox(langL(1705, 1), MsgBoxStyle.Exclamation)

	End Sub

	''' <summary>
	''' Opens or reuses the shared help window, sets its text, and sets it to the form's top and
	''' height just right of the form after moving the form to Left = 50.
	''' </summary>
	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
		On Error Resume Next

		If fInfo Is Nothing Then
			fInfo = New frmInfo()
			fInfo.MdiParent = H1
		End If

		With fInfo
			.Top = Me.Top
			.Height = Me.Height

			Me.Left = 50
			.Left = Me.Left + Me.Width + 5
			.TextBox1.Text = langL(1713, 1)
			.Show()
		End With

		fInfo.Focus()
	End Sub

	''' <summary>
	''' Re-pairing is turned off when kampf or res has reached the program round.
	''' </summary>
	Private Sub frmPodPairingControl_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		If Goodbye = True Or startup = True Then Exit Sub

		If FO(nx).kampf = FO(nx).program OrElse _
		   FO(nx).res = FO(nx).program Then
			Button1.Enabled = False
		Else
			Button1.Enabled = True
		End If
	End Sub

	''' <summary>
	''' F1 opens help and Escape closes the form, both through the buttons' own click handlers.
	''' </summary>
	Private Sub frmPodPairingControl_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If e.KeyCode = Keys.F1 Then
			e.Handled = True
			Button2.PerformClick()
		ElseIf e.KeyCode = Keys.Escape Then
			e.Handled = True
			Button3.PerformClick()
		End If
	End Sub

	Private Sub AxMSFlexGrid1_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent) Handles AxMSFlexGrid1.MouseDownEvent
		' Right button only. A click in columns 0 to 3 takes player a's name from column 2, any
		' other column takes player b's name from column 5, and the name goes into the F12 window.
		If e.button = 2 Then
			On Error Resume Next
			With AxMSFlexGrid1
				.Redraw = False
				.Row = .MouseRow
				.Col = .MouseCol
				If .Col < 4 Then
					.Col = 2
				Else
					.Col = 5
				End If
				If F12 Is Nothing Then
					F12 = New frmF12
					F12.MdiParent = H1
				End If
				F12.Show()
				F12.TextBox1.Text = ""
				If Len(.Text) > 0 Then
					F12.TextBox1.Text = .Text
					F12.Focus()
				End If
				.Redraw = True
			End With
		End If
	End Sub

	''' <summary>
	''' Copies the pod number into TextBox1 for Button1, scrolls the grid to that pod, and selects
	''' the pod's rows across all columns.
	''' </summary>
	Private Sub VScrollBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VScrollBar1.ValueChanged
		Dim Row As Integer
		On Error GoTo errTop
		TextBox1.Text = VScrollBar1.Value.ToString()
		If Val(TextBox1.Text) > 0 And Button1.Enabled = True Then
			With AxMSFlexGrid1
				.Redraw = False
				.Row = 1
				.Col = 0
				' The loop scrolls down until column 0 shows the pod. Running past the last row
				' raises an error, which resumes at Mpdom.
				If Val(.Text) < Val(TextBox1.Text) Then
					Do
						.Row = .Row + 1
						.TopRow = .Row
					Loop Until Val(.Text) = Val(TextBox1.Text)
				End If
				.Redraw = True
			End With
		End If
Mpdom:
		On Error GoTo endup
		With AxMSFlexGrid1
			.Redraw = False
			Row = 0
			.Col = 0
			' The first row whose pod column equals the scroll value is FromF. If no row matches,
			' the error ends at endup and the selection is left unchanged.
			Do
				Row = Row + 1
				.Row = Row
			Loop Until CInt(Val(.Text)) = VScrollBar1.Value

			Dim FromF As Integer = .Row
			Dim Tof As Integer

			Do
				Row = Row + 1
				' When the pod's rows run to the end of the grid, Tof is set to the row count, so
				' RowSel becomes the last row.
				If Row > .Rows - 1 Then
					Tof = Row
					Exit Do
				End If
				.Row = Row
			Loop Until CInt(Val(.Text)) <> VScrollBar1.Value
			If Tof = 0 Then
				Tof = .Row
			End If
			.Row = FromF
			.Col = 0
			.RowSel = Tof - 1
			.ColSel = .Cols - 1
			.Redraw = True
		End With
		Exit Sub
errTop:
		' Errors in the scrolling part fall through to the selection part.
		Resume Mpdom
endup:
		AxMSFlexGrid1.Redraw = True
	End Sub

	Private Sub frmPodPairingControl_Click(sender As Object, e As EventArgs) Handles MyBase.Click
		' Clicking the form's background gives it focus unless Goodbye is set.
		If Goodbye = False Then Focus()
	End Sub

End Class
