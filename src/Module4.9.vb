' Builds two printable player listings in the rbox text control, using the lbox list control as a
' sort buffer. Each listing adds one sort key per chosen player to lbox, stores the player index
' as that item's data, lets the list sort, then reads the indices back in sorted order to format
' fixed-width lines. pPlayers1list picks keys by draft mode, H1.AcPl and PreRegSwitch, and in
' draft name-range mode prints one page set per range, counted by prunder. pPlayers2List sorts by
' number or name and uses pPlayers2Header. Both start a new page through StandardFooter and a
' header once their line counter passes lpp, and both build each line in the shared linie string.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module Module4
	
	Private Sub pPlayers1list()
		
		Dim p, i, ktr, lineCount, fi, r As Integer
		Dim y, Y1() As String
		
		' Errors while the list is built are ignored; handling switches to errorhandler only once
		' printing starts.
		On Error Resume Next
		
		' Range mode is switched off when no ranges exist, so the loop below runs a single pass.
		If FixNameRange Then
			If nRanges = 0 Then FixNameRange = False
		End If
		
		Do 
			' In draft preregistration range mode each pass advances prunder and loads the next
			' range, 1 to 6, into Y1. prunder is not reset in this routine.
			If FixNameRange And FO(nx).Draft And PreRegSwitch = 1 Then
				prunder = prunder + 1
				If prunder = 1 Then
					ReDim Y1(UBound(nrange1))
					' Copies only slots 1 to UBound-1. For example, nrange1 with UBound 4 gives
					' Y1(1) to Y1(3), leaving slot 0 and the last slot empty.
					For p = 1 To UBound(Y1) - 1
						Y1(p) = nrange1(p)
					Next 
				ElseIf prunder = 2 Then 
					ReDim Y1(UBound(nrange2))
					For p = 1 To UBound(Y1) - 1
						Y1(p) = nrange2(p)
					Next 
				ElseIf prunder = 3 Then 
					ReDim Y1(UBound(nrange3))
					For p = 1 To UBound(Y1) - 1
						Y1(p) = nrange3(p)
					Next 
				ElseIf prunder = 4 Then 
					ReDim Y1(UBound(nrange4))
					For p = 1 To UBound(Y1) - 1
						Y1(p) = nrange4(p)
					Next 
				ElseIf prunder = 5 Then 
					ReDim Y1(UBound(nrange5))
					For p = 1 To UBound(Y1) - 1
						Y1(p) = nrange5(p)
					Next 
				ElseIf prunder = 6 Then 
					ReDim Y1(UBound(nrange6))
					For p = 1 To UBound(Y1) - 1
						Y1(p) = nrange6(p)
					Next 
				End If
				' Records the first and last copied entries of the current range.
				prl1 = Y1(1)
				prl2 = Y1(UBound(Y1) - 1)
			End If
			
			With lbox
				.Items.Clear()
				' Sorting stays off while adding, so ktr always equals the position of the item
				' just added and SetItemData tags the right item. Sorting happens once, at the
				' end.
				.Sorted = False
				.BeginUpdate()
				ktr = 0
				If FO(nx).Draft = 0 Then
					' Without H1.AcPl, non-draft lists every enrolled player whose Status is below
					' 99.
					If H1.AcPl = 0 Then
						For p = 1 To CInt(asp(nx))
							If Not (Players(p).Status >= 99) And Players(p).Enrolled = 1 Then
								If PreRegSwitch = 1 Then
									.Items.Add(Players(p).FullName)
									VB6.SetItemData(lbox, ktr, p)
									ktr = ktr + 1
									
								ElseIf PreRegSwitch = 3 Then 
									If Players(p).Sanct > 1 Then
										' Keys are right-aligned in 10 characters so numbers sort
										' by value: "        42" comes before "      1000" because
										' a space sorts before a digit.
										.Items.Add(String.Format("{0,10}", Players(p).Sanct.ToString))
									Else
										.Items.Add(String.Format("{0,10}", Players(p).JOEnumber))
									End If
									VB6.SetItemData(lbox, ktr, p)
									ktr = ktr + 1
								End If
							End If
						Next 
					Else
						' With H1.AcPl set, only PreRegSwitch 1 adds items; any other switch
						' leaves the list empty and the routine exits.
						If H1.AcPl And PreRegSwitch = 1 Then
							If Not FO(nx).DoubleElim Then
								For p = 1 To CInt(asp(nx))
									If Players(p).Drop = 0 And Players(p).Enrolled = 1 Then
										.Items.Add(Players(p).FullName)
										VB6.SetItemData(lbox, ktr, p)
										ktr = ktr + 1
									End If
								Next 
							Else
								For p = 1 To CInt(asp(nx))
									If Players(p).Drop = 0 And Players(p).Enrolled = 1 Then
										' The bracket digit prefix groups double-elimination
										' players by bracket, then by name.
										.Items.Add(VB6.Format(Players(p).DoubleBracket, "0") & Players(p).FullName)
										VB6.SetItemData(lbox, ktr, p)
										ktr = ktr + 1
									End If
								Next 
							End If
						End If
					End If
				Else
					' Draft mode leaves out dropped players; r marks whether an item was added, so
					' item data and ktr advance only for added items.
					For p = 1 To CInt(asp(nx))
						r = 0
						If Players(p).Drop = 0 And Players(p).Enrolled = 1 Then
							If PreRegSwitch = 1 Then
								If FixNameRange = True Then
									' In range mode a player is listed only if the upper-cased
									' first letter of the name matches an entry of Y1.
									y = UCase(Mid(Players(p).FullName, 1, 1))
									For i = 1 To UBound(Y1) - 1
										If y = Y1(i) Then
											r = 1
											.Items.Add(Players(p).FullName)
											Exit For
										End If
									Next 
								Else 
									.Items.Add(Players(p).FullName)
									r = 1
								End If
							ElseIf PreRegSwitch = 3 Then 
								If Players(p).Sanct > 1 Then
									' The masked PIN is trimmed so leading spaces do not decide
									' the sort order.
									.Items.Add(PINmask(Players(p).Sanct, p).TrimStart)
								Else
									.Items.Add(Players(p).JOEnumber)
								End If
								r = 1
							End If
							If r = 1 Then
								VB6.SetItemData(lbox, ktr, p)
								ktr = ktr + 1
							End If
						End If
					Next 
				End If
				.Sorted = True
				.EndUpdate()
				' An empty list ends the routine before any header, footer or reset of H1.AcPl. In
				' range mode, an empty range still gets its page and later ranges follow.
				If .Items.Count = 0 And Not (FixNameRange And FO(nx).Draft And PreRegSwitch = 1) Then Exit Sub
			End With
			
			
			On Error GoTo errorhandler
			
			fi = 1
			pPlayers1header(1)
			' Items now come out in sorted order; the stored item data gives back the player
			' index, and zero entries are skipped.
			For p = 0 To lbox.Items.Count - 1
				i = VB6.GetItemData(lbox, p)
				If i > CInt(0) Then
					With Players(i)
						
						' Non-draft lines start with the 4-wide player number. Draft lines start
						' with the 3-wide pod, plus a 5-wide number when H1.AcPl is set.
						If FO(nx).Draft = 0 Then
							linie = String.Format("{0,4}", i.ToString) & "   "
						Else
							If H1.AcPl = 0 Then
								linie = String.Format("{0,3}", Players(i).Pod.ToString) & " "
							Else
								linie = String.Format("{0,3}", Players(i).Pod.ToString) & String.Format("{0,5}", i.ToString) & " "
							End If
						End If
						' The name is cut to 22 characters when the extra number column is
						' present.
						If H1.AcPl = 0 Then
							linie = linie & Mid(Players(i).FullName, 1, 28)
						Else
							linie = linie & Mid(Players(i).FullName, 1, 22)
						End If
						linie = linie & SpaceSet(36, linie)
						If Players(i).Sanct > 1 Then
							linie = linie & PINmask(Players(i).Sanct, i)
						Else
							linie = linie & String.Format("{0,13}", Players(i).JOEnumber)
						End If
						
						' Only the first set flag, in the order Pro, Team, spread code, age group,
						' clan, double seed, country, fills the 6-wide column. Otherwise six
						' spaces keep the later columns aligned.
						If FO(nx).ProFlag = True Then
							If Players(i).ProFlag > 0 Then
								linie = linie & String.Format("{0,6}", "Pro")
							Else
								linie = linie & Space(6)
							End If
							
						ElseIf FO(nx).Team = True Then 
							linie = linie & String.Format("{0,6}", VB6.Format(Players(i).Team, "") & "/" & VB6.Format(Players(i).TeamSeed, ""))
							
						ElseIf FO(nx).SwissSpreadCode = True Then 
							linie = linie & String.Format("{0,6}", Players(i).ScCode, "{0,6}")
						ElseIf FO(nx).AgeGroup = True Then 
							linie = linie & String.Format("{0,6}", Players(i).AgeGroup.ToString)
						ElseIf FO(nx).Clan = True Then 
							linie = linie & String.Format("{0,6}", Players(i).Clan)
						ElseIf FO(nx).DoubleElim = True Then 
							linie = linie & String.Format("{0,6}", Players(i).DoubleSeed.ToString)
						ElseIf FO(nx).PlayerCountryCode = True Then 
							linie = linie & String.Format("{0,6}", Find3Letter(Players(i).CountryCode))
						Else
							linie = linie & Space(6)
						End If
						
						' The byes column shows individual byes unless the event is team, Selim or
						' double elimination. Team events without Selim show the team's byes, and
						' the 1..teams check keeps the Team index in range.
						If Not(FO(nx).Team = True Or FO(nx).Selim = True Or FO(nx).DoubleElim = True) Then
							If Players(i).Byes > 0 Then
								linie = linie & String.Format("{0,5}", Players(i).Byes.ToString) & " "
							Else
								linie = linie & Space(6)
							End If
						ElseIf FO(nx).Team = True And FO(nx).Selim = False Then 
							If Players(i).Team > 0 And Players(i).Team <= FO(nx).teams Then
								If Team(Players(i).Team).Byes > 0 Then
									linie = linie & String.Format("{0,5}", Team(Players(i).Team).Byes.ToString) & " "
								Else
									linie = linie & Space(6)
								End If
							Else
								linie = linie & Space(6)
							End If
						Else
							linie = linie & Space(6)
						End If
						linie = linie & " "
						' Status 77, 78, 99 and 101 map to fixed texts; any other positive status
						' shows text 39 followed by the Drop value.
						If Players(i).Status > 0 Then
							If Players(i).Status = 77 Then 
								linie = linie & langL(37, 1)
							ElseIf Players(i).Status = 78 Then 
								linie = linie & langL(959, 1)
							ElseIf Players(i).Status = 99 Then 
								linie = linie & langL(38, 1)
							ElseIf Players(i).Status = 101 Then 
								linie = linie & langL(1332, 1)
							Else
								linie = linie & langL(39, 1) & Players(i).Drop
							End If
						Else
							' Active double-elimination players in bracket 1 or 2 get the bracket
							' noted instead.
							If FO(nx).DoubleElim = True And Players(i).DoubleBracket > 0 And Players(i).DoubleBracket < 3 Then
								linie = linie & langL(1388, 1) & Players(i).DoubleBracket
							End If
						End If
						
						With rbox
							.Text = .Text & linie & vbNewLine
							lineCount = lineCount + 1
							' lineCount starts at 0 and is reset to 0, so each page holds lpp+1
							' lines before the break.
							If lineCount > lpp Then
								Call StandardFooter()
								lineCount = 0
								fi = fi + 1
								pPlayers1header(fi)
							End If
						End With
					End With
				End If
			Next 
			If FixNameRange = False Then
				Exit Do
			End If
			' After the last range (prunder reaches nRanges) the loop ends. Otherwise the page is
			' closed and the next range starts on a fresh page numbered 1.
			If FixNameRange And FO(nx).Draft And PreRegSwitch = 1 Then
				If prunder >= nRanges Then Exit Do
				Call StandardFooter()
				lineCount = 0
				fi = 1
				pPlayers1header(1)
			Else
				Exit Do
			End If
		Loop 
		
		' H1.AcPl is cleared after printing, so the next call uses the default layout unless it is
		' set again.
		Call StandardFooter()
		H1.AcPl = False
		Exit Sub
		
errorhandler: 
		MsgBox(Err.Description, MsgBoxStyle.Exclamation)
	End Sub
	
	Private Sub pPlayers2Header(ByVal pnr As Integer)
		
		With rbox
			' Page 1 clears rbox and starts a new document; later pages append to it.
			If pnr = 1 Then
				.Text = ""
				.Text = .Text & vbNewLine
			Else
				.Text = .Text & vbNewLine
			End If
			Call FirstLine()
			' linie is appended right after FirstLine, so the title text is whatever FirstLine
			' leaves in the shared string.
			.Text = .Text & linie & langL(503, 1) & " " & pnr.ToString & vbNewLine & vbNewLine
			
			.Text = .Text & Space(7) & langL(606, 1) & Now & vbNewLine & vbNewLine
			
			' Without spread code, age group or Pro, the localized text 607 serves as the column
			' heading. Otherwise a fixed heading is built, in German when LV is 4 and in English
			' for any other value.
			If Not (FO(nx).SwissSpreadCode Or FO(nx).AgeGroup Or FO(nx).ProFlag) Then
				.Text = .Text & langL(607, 1) & vbNewLine
				
			Else
				Select Case LV
					Case 4
						linie = "Nummer Name" & Space(32) & "PIN"
						If FO(nx).ProFlag = True Then
							linie = linie & "    Pro"
						ElseIf FO(nx).SwissSpreadCode = True Then 
							linie = linie & "   Kode"
						ElseIf FO(nx).AgeGroup = True Then 
							linie = linie & " Gruppe"
						ElseIf FO(nx).Clan = True Then 
							linie = linie & "   Clan"
						ElseIf FO(nx).DoubleElim = True Then 
							linie = linie & "   Seed"
						End If
						linie = linie & " Frei Bemerkungen"
					Case Else
						linie = "Number Name" & Space(32) & "PIN"
						If FO(nx).ProFlag = True Then
							linie = linie & "    Pro"
						ElseIf FO(nx).SwissSpreadCode = True Then 
							linie = linie & "   Code"
						ElseIf FO(nx).AgeGroup = True Then 
							linie = linie & "  Group"
						ElseIf FO(nx).Clan = True Then 
							linie = linie & "   Clan"
						ElseIf FO(nx).DoubleElim = True Then 
							linie = linie & "   Seed"
						End If
						linie = linie & " Byes Remarks"
				End Select
				
				
				.Text = .Text & linie & vbNewLine
				
			End If
			.Text = .Text & vbNewLine
		End With
	End Sub
	
	Private Sub pPlayers2List()
		
		
		Dim Indx, p As Integer
		
		Dim zeilenzaehler, seiten, ktr As Integer
		Dim gefunden() As Integer
		Dim n As Integer
		
		
		On Error GoTo errorhandler
		
		' The counter starts at 1 but is reset to 0 after a break. With lpp = 50, the first page
		' gets 50 lines and later pages 51.
		zeilenzaehler = 1
		' gefunden is sized to cover every player index up to MaxPlayers+1.
		ReDim gefunden(MaxPlayers + 1)
		seiten = 1
		Call pPlayers2Header(1)
		
		
		With lbox
			.Items.Clear()
			.Sorted = False
			.BeginUpdate()
			ktr = 0
			If FO(nx).Selim = 0 Then
				For p = 1 To CInt(asp(nx))
					If Players(p).Enrolled = 1 Then
						' Without Selim, the key is the 4-digit player number followed by the
						' name, so player 7 becomes "0007…" and the list sorts by number. With
						' Selim it sorts by name.
						.Items.Add(VB6.Format(p, "0000") & Players(p).FullName)
						VB6.SetItemData(lbox, ktr, p)
						ktr = ktr + 1
					End If
				Next 
			Else
				For p = 1 To CInt(asp(nx))
					If Players(p).Enrolled = 1 Then
						.Items.Add(Players(p).FullName)
						VB6.SetItemData(lbox, ktr, p)
						ktr = ktr + 1
					End If
				Next 
			End If
			.Sorted = True
			.EndUpdate()
		End With
		
		For n = 0 To lbox.Items.Count - 1
			Indx = VB6.GetItemData(lbox, n)
			' Only indices whose gefunden entry is still zero are printed.
			If gefunden(Indx) = 0 Then
				With Players(Indx)
					linie = String.Format("{0,4}", Indx.ToString) & "   " & Mid(Players(Indx).FullName, 1, 28)
					
					linie = linie & SpaceSet(37, linie)
					
					If Players(Indx).Sanct > 1 Then
						linie = linie & PINmask(Players(Indx).Sanct, Indx)
					Else
						linie = linie & String.Format("{0,13}", Players(Indx).JOEnumber)
					End If
					
					If FO(nx).ProFlag = True Then
						If Players(Indx).ProFlag > 0 Then
							linie = linie & String.Format("{0,6}", "Pro")
						Else
							linie = linie & Space(6)
						End If
						
					ElseIf FO(nx).SwissSpreadCode = True Then 
						linie = linie & String.Format("{0,6}", Players(Indx).ScCode)
					ElseIf FO(nx).AgeGroup = True Then 
						linie = linie & String.Format("{0,6}", Players(Indx).AgeGroup.ToString)
					ElseIf FO(nx).Clan = True Then 
						linie = linie & String.Format("{0,6}", Players(Indx).Clan)
					ElseIf FO(nx).DoubleElim = True Then 
						linie = linie & String.Format("{0,6}", Players(Indx).DoubleSeed.ToString)
					ElseIf FO(nx).PlayerCountryCode = True Then 
						linie = linie & String.Format("{0,6}", Find3Letter(Players(Indx).CountryCode))
					Else
						linie = linie & Space(6)
					End If
					
					' Non-team events show individual byes. Team events show the team's byes only
					' for a team number within 1..teams; otherwise the column is blank.
					If FO(nx).Team = 0 Then
						If Players(Indx).Byes > 0 Then
							linie = linie & String.Format("{0,5}", Players(Indx).Byes.ToString) & " "
						Else
							linie = linie & Space(6)
						End If
					ElseIf FO(nx).Team Then 
						If Players(Indx).Team > 0 And Players(Indx).Team <= FO(nx).teams Then
							If Team(Players(Indx).Team).Byes > 0 Then
								linie = linie & String.Format("{0,5}", Team(Players(Indx).Team).Byes.ToString) & " "
							Else
								linie = linie & Space(6)
							End If
						Else
							linie = linie & Space(6)
						End If
					Else
						linie = linie & Space(6)
					End If
					
					linie = linie & " "
					If Players(Indx).Status > 0 Then
						If Players(Indx).Status = 77 Then 
							linie = linie & langL(37, 1)
						ElseIf Players(Indx).Status = 78 Then 
							linie = linie & langL(959, 1)
						ElseIf Players(Indx).Status = 99 Then 
							linie = linie & langL(38, 1)
						ElseIf Players(Indx).Status = 101 Then 
							linie = linie & langL(1332, 1)
						Else
							linie = linie & langL(39, 1) & Players(Indx).Drop
						End If
					End If
					
					With rbox
						.Text = .Text & linie & vbNewLine
						zeilenzaehler = zeilenzaehler + 1
						If zeilenzaehler > lpp Then
							Call StandardFooter()
							zeilenzaehler = 0
							seiten = seiten + 1
							pPlayers2Header(seiten)
						End If
					End With
				End With
			End If
		Next 
		Call StandardFooter()
		' Shrinks the array once printing is done.
		ReDim gefunden(1)
		
		
		Exit Sub
errorhandler: 
		MsgBox(Err.Description, MsgBoxStyle.Exclamation)
	End Sub
End Module
