Imports System.Drawing.Printing
Imports System.Drawing.Printing.PrintDocument
Imports System.Drawing.Printing.PrinterSettings
Imports System.Drawing.Printing.PaperSize
Imports System.Drawing.Printing.PrintRange
Imports System.Net.Sockets
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class Daddy
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Each tick handles at most one queued line. As a client it sends the first item of
	''' ClientTrans to the server; otherwise, as a server, it parses and applies the first item of
	''' CStrans. It then shows how many items are still pending. When swClient is set and
	''' ClientTrans has items, the server queue is left for a later tick.
	''' </summary>
	Private Sub TimerTransHandle_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerTransHandle.Tick
		'must handle the server and client transactions on timed basis
		If ClientTrans.Items.Count > 0 AndAlso swClient Then
			' In offline mode the client queue is left as it is, so its items wait until
			' ClientOfflineMode is cleared again.
			If ClientOfflineMode = False Then
				Try
					' A new connection is opened for every item, and Send is called only after
					' mobjClientD holds it.
					mobjClientD = New TcpClient(csServerMachineName, csPort)
					' The item text plus a carriage return forms the one line the server reads
					' from this connection.
					Send(ClientTrans.GetItemText(ClientTrans.Items.Item(0)) & Chr(13))
					' One connection carries one line: closing it ends the server's reader of it.
					mobjClientD.Close()
				Catch ex As SocketException
					' 10060: no answer in time; 10061: refused, the server program has stopped.
					If ex.ErrorCode = 10060 OrElse ex.ErrorCode = 10061 Then
						' On a timeout or refusal with fNM open, Button13 is clicked (only while
						' not yet offline) and a langL message is put on top of TextBox10. Without
						' that form the client only switches to offline mode. In both cases the
						' item stays queued.
						If fNM Is Nothing = False Then
							If ClientOfflineMode = False Then
								fNM.Button13.PerformClick()
								Application.DoEvents()
							End If
							fNM.TextBox10.Text = langL(802, 1) & Chr(13) & Chr(10) & fNM.TextBox10.Text
							Application.DoEvents()
						Else
							ClientOfflineMode = True
						End If
						Exit Sub
					End If
					' Any other socket error is shown with its code, and the item stays at the
					' head of the queue for the next tick.
					MsgBox(ex.ErrorCode.ToString & Chr(13) & Chr(10) & ex.Message, MsgBoxStyle.Exclamation)
					Exit Sub
				Catch ex As Exception
					MsgBox(ex.Message, MsgBoxStyle.Exclamation)
					Exit Sub
				End Try
				' The item is removed only after a send that raised no exception, so failed items
				' are retried in their original order.
				ClientTrans.Items.RemoveAt(0)
			End If
		ElseIf swServer AndAlso CStrans.Items.Count > 0 Then
			' On the server the item is taken out before it is checked, so a malformed or rejected
			' line is dropped and never retried.
			Dim ts As String = CStrans.GetItemText(CStrans.Items.Item(0))
			' Fields are tab-separated. Field 0 must be "CPHT", field 1 must equal FO(nx).ident
			' and field 2 is the message type; the remaining fields depend on the type.
			Dim n1() As String = ts.Split(Chr(9))
			CStrans.Items.RemoveAt(0)
			' At least four fields are needed before any type is looked at.
			If UBound(n1) > 2 Then
				If n1(0) = "CPHT" AndAlso n1(1) = FO(nx).ident Then
					Dim z, j, m, ar1, ar2, ar3, ar4, ar5, a1, b1, ar7, hanb, zer, fnum1, fnum2, k As Integer
					Dim h As String
					Dim t2 As Long

					' Val of non-numeric text gives 0, which matches no Case, so such a line does
					' nothing.
					Dim T As Integer = Val(n1(2))
					' Types 1 to 3 act only while FO(nx).program is 0; types 4 to 6 need program
					' above kampf; types 7 to 9 need program above 0.
					Select Case T
						Case 1
							' Type 1 enrolls a player. Example: "CPHT, ident, 1, 5, 1234" enrolls
							' player 5 if his Sanct is 1234. When the number is out of range or
							' the Sanct differs, the first player with that Sanct who has status 0
							' and is not yet enrolled is taken. Enrolling moves one count from
							' PreRegistered to Aktive and Enrolled.
							If FO(nx).program = 0 Then
								If UBound(n1) = 4 Then
									If FO(nx).Team = False Then
										z = Val(n1(3))
										t2 = Val(n1(4))
										If z > 0 AndAlso z <= asp(nx) AndAlso Players(z).Sanct = t2 Then
											If Players(z).Status = 0 AndAlso Players(z).Enrolled = 0 Then
												Players(z).Enrolled = 1
												Aktive(nx) = Aktive(nx) + 1
												Enrolled(nx) = Enrolled(nx) + 1
												PreRegistered(nx) = PreRegistered(nx) - 1
											End If
										Else
											For j = 1 To asp(nx)
												If Players(j).Sanct = t2 Then
													If Players(j).Status = 0 AndAlso Players(j).Enrolled = 0 Then
														Players(j).Enrolled = 1
														Aktive(nx) = Aktive(nx) + 1
														Enrolled(nx) = Enrolled(nx) + 1
														PreRegistered(nx) = PreRegistered(nx) - 1
														Exit For
													End If
												End If
											Next j
										End If
										' Players are saved even when no one was enrolled.
										SavePlayers()

										If F2 Is Nothing = False Then
											F2.ServerInputUpdate()
											F2.UpdateCounters()
										End If
									Else
									End If
								End If
							End If
						Case 2
							If FO(nx).program = 0 Then
								' XMtest stays True only while this type is handled and is reset
								' before the Case ends.
								XMtest = True
								' A player is added only when LonelyPin returns 0 for the Sanct
								' number in field 7.
								If LonelyPin(CLng(Val(n1(7)))) = 0 Then
									If FO(nx).Team = False Then
										If UBound(n1) = 12 Then
											' The new player goes into slot asp(nx)+1. z is set to
											' nx, so Players(asp(z)) is that new slot. Fields 3 to
											' 12 fill it in order, and unlike type 1,
											' PreRegistered is not changed.
											asp(nx) = asp(nx) + 1
											z = nx
											Players(asp(z)).Enrolled = 1
											Players(asp(z)).Status = 0
											Players(asp(z)).Drop = 0
											Players(asp(z)).FirstName = n1(3)
											Players(asp(z)).LastName = n1(4)
											Players(asp(z)).FullName = n1(5)
											Players(asp(z)).CountryCode = n1(6)
											Players(asp(z)).Sanct = Val(n1(7))
											Players(asp(z)).Byes = Val(n1(8))
											Players(asp(z)).ProFlag = Val(n1(9))
											Players(asp(z)).AgeGroup = Val(n1(10))
											Players(asp(z)).ScCode = n1(11)
											Players(asp(z)).Clan = n1(12)
											Players(asp(z)).Field3 = "0"
											Players(asp(z)).Field4 = "0"
											Aktive(nx) = Aktive(nx) + 1
											Enrolled(nx) = Enrolled(nx) + 1
											SavePlayers()
											If F2 Is Nothing = False Then
												F2.ServerInputUpdate()
												F2.UpdateCounters()
											End If
										End If
									Else
									End If
								End If
								XMtest = False
							End If
						Case 3
							If FO(nx).program = 0 Then
								If FO(nx).Team = False Then
									If UBound(n1) = 10 Then
										' Type 3 edits the first player whose Sanct equals field
										' 3, overwriting the names, country, ProFlag, AgeGroup and
										' Clan from fields 4 to 10. If no player matches, nothing
										' changes, but players are still saved.
										t2 = Val(n1(3))
										For j = 1 To asp(nx)
											If Players(j).Sanct = t2 Then
												hanb = j
												Players(hanb).FirstName = n1(4)
												Players(hanb).LastName = n1(5)
												Players(hanb).FullName = n1(6)
												Players(hanb).CountryCode = n1(7)
												Players(hanb).ProFlag = Val(n1(8))
												Players(hanb).AgeGroup = Val(n1(9))
												Players(hanb).Clan = n1(10)
												Exit For
											End If
										Next j
										SavePlayers()
										If F2 Is Nothing = False Then
											F2.ServerInputUpdate()
										End If
									End If
								Else
								End If
							End If

						Case 4  'card match result announcement
							If FO(nx).program > FO(nx).kampf Then
								If UBound(n1) = 10 Then
									' Field 3 is the match number, fields 4 and 5 the two player
									' numbers, fields 6 to 8 da, db and dd, and fields 9 and 10
									' the points for each player.
									m = Val(n1(3))
									If m > 0 Then 'dont allow accidental choice to be saved
										a1 = Val(n1(4))
										b1 = Val(n1(5))
										ar1 = Val(n1(6))
										ar2 = Val(n1(7))
										ar3 = Val(n1(8))
										ar5 = Val(n1(9))
										ar7 = Val(n1(10))
										' The match number is limited to half the player count,
										' rounded down; for example, 15 players allow matches 1 to
										' 7.
										If m <= asp(nx) \ 2 Then
											' The result is stored only when both player numbers
											' agree with the pairing held for the current round,
											' so a result for another pairing is discarded.
											If Matches(nx, m, FO(nx).program).a = a1 AndAlso Matches(nx, m, FO(nx).program).b = b1 Then
												Matches(nx, m, FO(nx).program).da = ar1
												Matches(nx, m, FO(nx).program).db = ar2
												Matches(nx, m, FO(nx).program).dd = ar3
												fnum1 = FO(nx).program
												Oppon(nx, Matches(nx, m, fnum1).a, fnum1).points = ar5
												Oppon(nx, Matches(nx, m, fnum1).b, fnum1).points = ar7
												' The files are named from ident plus "re" or "sk"
												' plus the round as two digits; for example, round 3
												' gives "re03". The "re" file gets the match line,
												' and the "sk" file gets each player's opponent and
												' points.
												If FO(nx).pc AndAlso FO(nx).POar = 0 Then
													zer = FreeFile()
													FileOpen(zer, swissdir & FO(nx).ident & "re" & VB6.Format(fnum1, "00"), OpenMode.Append)
													If FO(nx).Team = False Then
														WriteLine(zer, m, Matches(nx, m, fnum1).da, Matches(nx, m, fnum1).db, Matches(nx, m, fnum1).dd)
													Else
														WriteLine(zer, m, TMatches(nx, m, fnum1).ma, TMatches(nx, m, fnum1).mb, TMatches(nx, m, fnum1).md)
													End If
													FileClose(zer)

													zer = FreeFile()
													FileOpen(zer, swissdir & FO(nx).ident & "sk" & VB6.Format(fnum1, "00"), OpenMode.Append)
													If FO(nx).Team = False Then
														WriteLine(zer, Matches(nx, m, fnum1).a, Oppon(nx, Matches(nx, m, fnum1).a, fnum1).opponent, Oppon(nx, Matches(nx, m, fnum1).a, fnum1).points)
														WriteLine(zer, Matches(nx, m, fnum1).b, Oppon(nx, Matches(nx, m, fnum1).b, fnum1).opponent, Oppon(nx, Matches(nx, m, fnum1).b, fnum1).points)
													Else
														WriteLine(zer, TMatches(nx, m, fnum1).a, Toppon(nx, TMatches(nx, m, fnum1).a, fnum1).opponent, Toppon(nx, TMatches(nx, m, fnum1).a, fnum1).points)
														WriteLine(zer, TMatches(nx, m, fnum1).b, Toppon(nx, TMatches(nx, m, fnum1).b, fnum1).opponent, Toppon(nx, TMatches(nx, m, fnum1).b, fnum1).points)
													End If
													FileClose(zer)
												End If
												' Once the round has no open tables left,
												' Afslut_resultater and OpdatStatus run and a
												' message shows the round number.
												If OpenTables(fnum1).Count = 0 Then
													Afslut_resultater()
													OpdatStatus()
													MsgBox(langL(6, 1) & fnum1, MsgBoxStyle.Information)
												End If
											End If
											' The alert block runs even when the pairing check
											' above failed, but it repeats that check before
											' writing anything.
											If FO(nx).CellPhoneAlert = True OrElse FO(nx).CellEmailAlert = True Then
												If FO(nx).Team = False Then
													If FO(nx).RT = 1 Then 'report cell players later on other round drawdowns
														fnum1 = FO(nx).program
														Dim zM1 As Integer = nx
														Dim zM2 As Integer = m
														Dim zM3 As Integer = fnum1
														If Matches(nx, m, fnum1).a = a1 Then
															If Matches(nx, m, fnum1).b = b1 Then
																' A line is written only if either player has an id
																' above 0 or an email.
																If AP(Matches(zM1, zM2, zM3).a).id > 0 OrElse AP(Matches(zM1, zM2, zM3).b).id > 0 OrElse Len(AP(Matches(zM1, zM2, zM3).a).email) > 0 OrElse Len(AP(Matches(zM1, zM2, zM3).b).email) > 0 Then
																	zer = FreeFile()
																	' This file name uses the round number without
																	' padding; for example, round 3 gives "rescpa3".
																	FileOpen(zer, swissdir & FO(nx).ident & "rescpa" & fnum1.ToString, OpenMode.Append)
																	If Len(AP(Matches(zM1, zM2, zM3).a).carrier) > 0 OrElse Len(AP(Matches(zM1, zM2, zM3).a).email) > 0 Then
																		' da values 99 and 7 get fixed texts. Otherwise a
																		' langL text is chosen by comparing da with db,
																		' followed by "da-db-dd". For example, da 2, db 1,
																		' dd 0 gives langL(1687) followed by "2-1-0".
																		If Matches(zM1, zM2, zM3).da = 99 Then
																			h = langL(1689, 1) & "0-0"
																		ElseIf Matches(zM1, zM2, zM3).da = 7 Then
																			h = langL(1520, 1)
																		Else
																			If Matches(zM1, zM2, zM3).da > Matches(zM1, zM2, zM3).db Then
																				h = langL(1687, 1)
																			ElseIf Matches(zM1, zM2, zM3).db > Matches(zM1, zM2, zM3).da Then
																				h = langL(1688, 1)
																			Else
																				h = langL(1689, 1)
																			End If
																			h = h & Matches(zM1, zM2, zM3).da.ToString & "-" & Matches(zM1, zM2, zM3).db.ToString & "-" & Matches(zM1, zM2, zM3).dd.ToString
																		End If
																		' In round 1 only this match's points ar5 are
																		' reported. Later rounds add Players(a).Points and
																		' the round number; for example, ar5 3 and Points 6
																		' give 9.
																		If fnum1 = 1 Then
																			h = h & ", " & ar5.ToString & langL(573, 1) & "."
																		Else
																			h = h & langL(2041, 1) & (ar5 + Players(Matches(zM1, zM2, zM3).a).Points).ToString & langL(2042, 1) & fnum1.ToString & "."
																		End If
																		If Len(AP(Matches(zM1, zM2, zM3).a).carrier) > 0 Then
																			' Each line holds the player number, carrier, phone
																			' and text, separated by tabs. "*" replaces carrier
																			' and phone when the player has only an email.
																			PrintLine(zer, Matches(zM1, zM2, zM3).a & vbTab & AP(Matches(zM1, zM2, zM3).a).carrier & vbTab & AP(Matches(zM1, zM2, zM3).a).phone & vbTab & h)
																		Else
																			PrintLine(zer, Matches(zM1, zM2, zM3).a & vbTab & "*" & vbTab & "*" & vbTab & h)
																		End If
																	End If
																	' Player b gets the same text from his own side: the
																	' score reads db-da-dd and uses ar7.
																	If Len(AP(Matches(zM1, zM2, zM3).b).carrier) > 0 OrElse Len(AP(Matches(zM1, zM2, zM3).b).email) > 0 Then
																		If Matches(zM1, zM2, zM3).db = 99 Then
																			h = "0-0 "
																		ElseIf Matches(zM1, zM2, zM3).da = 7 Then
																			h = langL(1520, 1)
																		Else
																			If Matches(zM1, zM2, zM3).db > Matches(zM1, zM2, zM3).da Then
																				h = langL(1687, 1)
																			ElseIf Matches(zM1, zM2, zM3).da > Matches(zM1, zM2, zM3).db Then
																				h = langL(1688, 1)
																			Else
																				h = langL(1689, 1)
																			End If
																			h = h & Matches(zM1, zM2, zM3).db.ToString & "-" & Matches(zM1, zM2, zM3).da.ToString & "-" & Matches(zM1, zM2, zM3).dd.ToString
																		End If
																		If fnum1 = 1 Then
																			h = h & ", " & ar7.ToString & langL(573, 1) & "."
																		Else
																			h = h & langL(2041, 1) & (ar7 + Players(Matches(zM1, zM2, zM3).b).Points).ToString & langL(2042, 1) & fnum1.ToString & "."
																		End If
																		If Len(AP(Matches(zM1, zM2, zM3).b).carrier) > 0 Then
																			PrintLine(zer, Matches(zM1, zM2, zM3).b & vbTab & AP(Matches(zM1, zM2, zM3).b).carrier & vbTab & Val(AP(Matches(zM1, zM2, zM3).b).phone) & vbTab & h)
																		Else
																			PrintLine(zer, Matches(zM1, zM2, zM3).b & vbTab & "*" & vbTab & "*" & vbTab & h)
																		End If
																	End If
																	FileClose(zer)
																End If
															End If
														End If
													End If
												End If
											End If
										End If
									End If
								End If
							End If

						Case 5  'card player drop
							If FO(nx).program > FO(nx).kampf Then
								If FO(nx).Team = False Then
									If UBound(n1) = 5 Then
										' Field 3 is the round stored in Drop. A player who is
										' already dropped keeps his earlier Drop value.
										fnum1 = Val(n1(3))
										z = Val(n1(4))
										t2 = Val(n1(5))
										If z > 0 AndAlso z <= asp(nx) Then
											If Players(z).Drop = 0 Then
												Players(z).Drop = fnum1
												Players(z).Status = 1
												SavePlayers()
											End If
										End If
									End If
								Else
								End If
							End If

						Case 6  'card player un-drop
							If FO(nx).program > FO(nx).kampf Then
								If FO(nx).Team = False Then
									If UBound(n1) = 4 Then
										z = Val(n1(3))
										t2 = Val(n1(4))
										If z > 0 AndAlso z <= asp(nx) Then
											' Only a player dropped in the current round can be
											' restored to Drop 0 and Status 1 cleared to 0.
											If Players(z).Drop = FO(nx).program Then
												Players(z).Drop = 0
												Players(z).Status = 0
												SavePlayers()
											End If
										End If
									End If
								Else
								End If
							End If

						Case 7  'log penalty information
							If FO(nx).program > 0 Then
								If UBound(n1) = 11 Then
									z = Val(n1(3))
									If z <= asp(nx) AndAlso z > 0 Then
										k = 0
										' The first slot with PlayerNo 0 among indices 1 to
										' UBound-1 is reused.
										For j = 1 To UBound(Warning) - 1
											If Warning(j).PlayerNo = 0 Then
												k = j
												Exit For
											End If
										Next j
										If k = 0 Then
											' With no free slot the array grows past its end; for
											' example, UBound 10 gives k = 11 and a new upper
											' bound of 12.
											k = UBound(Warning) + 1
											ReDim Preserve Warning(k + 1)
										End If
										fnum2 = k
										Warning(fnum2).PlayerNo = z
										Warning(fnum2).PenaltyCode = Val(n1(4))
										Warning(fnum2).PointLoss = Val(n1(5))
										Warning(fnum2).Round = Val(n1(6))
										Warning(fnum2).InfractionCode = Val(n1(7))
										Warning(fnum2).Infraction = n1(8)
										Warning(fnum2).JudgePIN = Val(n1(9))
										Warning(fnum2).JudgeName = n1(10)
										Warning(fnum2).Comment = n1(11)
										SavePenalties()
									End If
								End If
							End If
						Case 8  'modify penalty
							If FO(nx).program > 0 Then
								If UBound(n1) = 12 Then
									z = Val(n1(3))
									If z <= asp(nx) AndAlso z > 0 Then
										ar4 = Val(n1(6))
										ar5 = Val(n1(7))
										' The first penalty of player z with round field 6 and
										' infraction code field 7 is overwritten from fields 4, 5
										' and 8 to 12. Field 8 replaces the infraction code used
										' to find it.
										For j = 1 To UBound(Warning) - 1
											If Warning(j).PlayerNo = z Then
												If Warning(j).Round = ar4 AndAlso Warning(j).InfractionCode = ar5 Then
													Warning(j).PenaltyCode = Val(n1(4))
													Warning(j).PointLoss = Val(n1(5))
													Warning(j).InfractionCode = Val(n1(8))
													Warning(j).Infraction = n1(9)
													Warning(j).JudgePIN = Val(n1(10))
													Warning(j).JudgeName = n1(11)
													Warning(j).Comment = n1(12)
													Exit For
												End If
											End If
										Next j
										SavePenalties()
									End If
								End If
							End If
						Case 9  'delete penalty
							If FO(nx).program > 0 Then
								If UBound(n1) = 5 Then
									z = Val(n1(3))
									If z <= asp(nx) AndAlso z > 0 Then
										ar4 = Val(n1(4))
										ar5 = Val(n1(5))
										For j = 1 To UBound(Warning) - 1
											If Warning(j).PlayerNo = z Then
												If Warning(j).Round = ar4 AndAlso Warning(j).InfractionCode = ar5 Then
													' Deleting only clears PlayerNo, which makes the
													' slot free for reuse by type 7.
													Warning(j).PlayerNo = 0
													Exit For
												End If
											End If
										Next j
										SavePenalties()
									End If
								End If
							End If

						Case 50
							If fNM Is Nothing = False Then
								' Field 3 is put on top of TextBox10, so the newest message shows
								' first.
								fNM.TextBox10.Text = n1(3) & Chr(13) & Chr(10) & fNM.TextBox10.Text
								Application.DoEvents()
							End If
					End Select
				End If
			End If
		End If
		' Label15 shows the queue length for whichever role is active, after this tick's removal.
		If swServer Then
			If fNM Is Nothing = False Then
				fNM.Label15.Text = CStrans.Items.Count.ToString
			End If
		ElseIf swClient Then
			If fNM Is Nothing = False Then
				fNM.Label15.Text = ClientTrans.Items.Count.ToString
			End If
		End If
	End Sub
End Class
