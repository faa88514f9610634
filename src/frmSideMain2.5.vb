' Handles double-clicks on a grid whose entries sit in row pairs (1,2), (4,5), (7,8), (10,11),
' (13,14), (16,17) and (19,20), with every third row between them ignored. Clicking the first
' three cells of an entry with a numeric first cell only loads that row into Text1 to Text3 and
' stores the row in huskrk. An X in column 5, or in column 6 from row 13 on, copies the row's
' first three cells into its slot further down the grid. It also clears the partner row's marks
' and empties later rows that depended on the pair; removing the mark clears those later rows
' instead. SEturn(sttal).status must be nonzero before marks change, is set to 1 or 2 by them, and
' every completed change then calls gem_Lturn, gem_deltS, gem_Ldelt and opdat_statusS in that
' order.
Partial Public Class frmSideMain2
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The grid's own MouseRow and MouseCol identify the cell, not the current selection.
	''' </summary>
	Private Sub AxMSFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AxMSFlexGrid1.DblClick
		' A runtime error skips only the failing statement and execution carries on with the next
		' one, so a bad index or conversion does not stop the remaining grid updates.
		On Error Resume Next
		Dim ts As String
		Dim lnr As String
		Dim huskcol As Integer
		Dim snr As Long
		Dim klikrk As Integer
		Dim sttal As Integer
		' The clicked cell is captured first because the code below keeps moving .Row and .Col and
		' later restores them from these two values.
		huskcol = AxMSFlexGrid1.MouseCol
		klikrk = AxMSFlexGrid1.MouseRow
		
		' This exit comes before Redraw is turned off, so nothing needs restoring here.
		If aST = 0 Then Exit Sub
		' Val returns 0 for a non-numeric Text4, so sttal then selects SEturn(0).
		sttal = Val(Text4.Text)
		With AxMSFlexGrid1
			' Painting is suspended while many cells are rewritten; every later exit sets Redraw
			' back to True.
			.Redraw = False
			
			' Rows 0, 3, 6 and so on up to 21 only separate the pairs and cannot be clicked.
			If klikrk Mod 3 = 0 Or klikrk = 0 Then
				Text1.Focus()
				.Redraw = True
				Exit Sub
			End If
			
			' A click in column 0 changes nothing and falls through to the final Redraw restore.
			If huskcol > 0 Then
				.Row = klikrk
				.Col = 1
				' Only a row whose first cell is numeric counts as an entry, so empty slots are
				' ignored.
				If IsNumeric(.Text) Then
					
					Select Case huskcol
						Case 1, 2, 3
							' Clicking any of the first three cells just loads the entry and
							' records the row in huskrk, which is not local to this handler; no
							' closing routines run.
							huskrk = klikrk
							.Col = 1
							Text1.Text = .Text
							.Col = 2
							Text2.Text = .Text
							.Col = 3
							Text3.Text = .Text
							.Redraw = True
							Exit Sub
						Case 5
							' Marks can only change while the selected SEturn entry has a nonzero
							' status; otherwise the text from langL(897, 1) is shown.
							If SEturn(sttal).status = 0 Then
								MsgBox(langL(897, 1), MsgBoxStyle.Information)
								Text1.Focus()
								.Redraw = True
								Exit Sub
							End If
							.Row = klikrk
							.Col = 5
							' An existing X means this double-click removes the mark; the Else
							' branch places one.
							If .Text = "X" Then
								.Col = 5
								.Text = ""
								' Column 6 is only used from row 13 on, so there it is cleared
								' together with column 5.
								If .Row > 12 Then
									.Col = 6
									.Text = ""
								End If
								
								' Finds the partner in the same pair. Rows 2, 5, up to 20 pair
								' with the row above, and rows 1, 4, up to 19 with the row below.
								' For example row 8 gives 7, which is in the first list, so row 7
								' is the partner. Only the partner's column 6 is cleared here, and
								' only from row 13 on.
								Select Case .Row - 1
									Case 1, 4, 7, 10, 13, 16, 19 : .Row = .Row - 1

                                    If .Row > 12 Then
                                        .Col = 6
                                        .Text = ""
                                    End If

									Case 0, 3, 6, 9, 12, 15, 18 : .Row = .Row + 1

                                    If .Row > 12 Then
                                        .Col = 6
                                        .Text = ""
                                    End If

									Case Else
								End Select
1080:
								' The column 6 handler also jumps here. Pairs 1-2 and 4-5 feed
								' rows 13 and 14, pairs 7-8 and 10-11 feed rows 16 and 17, pair
								' 13-14 feeds row 19, and pair 16-17 feeds row 20. Unmarking
								' empties the fed row and the rows after it, and clears only the
								' marks of their partners.
								.Row = klikrk
								.Col = huskcol
								' For example, unmarking row 5 (case 4) empties rows 14 and 19 and
								' clears the marks in rows 13 and 20. Status returns to 1 in every
								' handled case.
								Select Case klikrk - 1
									Case 0, 1
										.Row = 13
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 14
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 19
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 20
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										SEturn(sttal).status = 1
									Case 3, 4
										.Row = 14
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 13
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 19
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 20
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										SEturn(sttal).status = 1
									Case 6, 7
										.Row = 16
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 17
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 19
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 20
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										SEturn(sttal).status = 1
									Case 9, 10
										.Row = 17
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 16
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 19
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 20
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										SEturn(sttal).status = 1
									Case 12, 13
										.Row = 19
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 20
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										SEturn(sttal).status = 1
									Case 15, 16
										.Row = 20
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 19
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										SEturn(sttal).status = 1
									Case 18, 19
										.Row = 19
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 20
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										SEturn(sttal).status = 1
									' Any other row ends here without the closing routines.
									Case Else
										.Redraw = True
										Exit Sub
								End Select
							Else
								' Marking path. The column 6 handler enters at the label below
								' after setting its own marks.
								.Text = "X"
1000:							
								' Same partner lookup as in the unmark path; the partner's column
								' 5 mark is cleared by the per-row cases that follow.
								Select Case .Row - 1
									Case 1, 4, 7, 10, 13, 16, 19 : .Row = .Row - 1

                                    If .Row > 12 Then
                                        .Col = 6
                                        .Text = ""
                                    End If

									Case 0, 3, 6, 9, 12, 15, 18 : .Row = .Row + 1

                                    If .Row > 12 Then
                                        .Col = 6
                                        .Text = ""
                                    End If

									Case Else
								End Select
								.Row = klikrk
								.Col = huskcol
								' Each case copies the clicked row's first three cells into its
								' fed slot and wipes the marks of that slot and its partner. It
								' also empties or unmarks the later rows that depended on it and
								' clears the partner's column 5.
								Select Case klikrk - 1
									Case 0
										' The first cell passes through Val into a Long, so it is
										' written back as a plain number; "007" would arrive in
										' the target row as "7".
										.Col = 1 : snr = Val(.Text) : .Col = 2 : ts = .Text : .Col = 3 : lnr = .Text
										.Row = 13
										.Col = 1 : .Text = snr : .Col = 2 : .Text = ts : .Col = 3 : .Text = lnr : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 14
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 19
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 20
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										' Row 2 is row 1's partner, so marking row 1 removes any
										' column 5 mark row 2 still had.
										.Row = 2
										.Col = 5 : .Text = ""
									Case 1
										.Col = 1 : snr = Val(.Text) : .Col = 2 : ts = .Text : .Col = 3 : lnr = .Text
										.Row = 13
										.Col = 1 : .Text = snr : .Col = 2 : .Text = ts : .Col = 3 : .Text = lnr : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 14
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 19
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 20
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 1
										.Col = 5 : .Text = ""
									Case 3
										.Col = 1 : snr = Val(.Text) : .Col = 2 : ts = .Text : .Col = 3 : lnr = .Text
										.Row = 14
										.Col = 1 : .Text = snr : .Col = 2 : .Text = ts : .Col = 3 : .Text = lnr : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 13
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 19
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 20
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 5
										.Col = 5 : .Text = ""
									Case 4
										.Col = 1 : snr = Val(.Text) : .Col = 2 : ts = .Text : .Col = 3 : lnr = .Text
										.Row = 14
										.Col = 1 : .Text = snr : .Col = 2 : .Text = ts : .Col = 3 : .Text = lnr : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 13
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 19
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 20
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 4
										.Col = 5 : .Text = ""
									Case 6
										.Col = 1 : snr = Val(.Text) : .Col = 2 : ts = .Text : .Col = 3 : lnr = .Text
										' Rows 7 and 8 feed row 16, so row 20, which is filled
										' from pair 16-17, is emptied.
										.Row = 16
										.Col = 1 : .Text = snr : .Col = 2 : .Text = ts : .Col = 3 : .Text = lnr : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 8
										.Col = 5 : .Text = ""
										.Row = 17
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 20
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 19
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
									Case 7
										.Col = 1 : snr = Val(.Text) : .Col = 2 : ts = .Text : .Col = 3 : lnr = .Text
										.Row = 16
										.Col = 1 : .Text = snr : .Col = 2 : .Text = ts : .Col = 3 : .Text = lnr : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 7
										.Col = 5 : .Text = ""
										.Row = 17
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 20
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 19
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
									Case 9
										.Col = 1 : snr = Val(.Text) : .Col = 2 : ts = .Text : .Col = 3 : lnr = .Text
										.Row = 17
										.Col = 1 : .Text = snr : .Col = 2 : .Text = ts : .Col = 3 : .Text = lnr : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 16
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 11
										.Col = 5 : .Text = ""
										.Row = 19
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 20
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
									Case 10
										.Col = 1 : snr = Val(.Text) : .Col = 2 : ts = .Text : .Col = 3 : lnr = .Text
										.Row = 17
										.Col = 1 : .Text = snr : .Col = 2 : .Text = ts : .Col = 3 : .Text = lnr : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 16
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 10
										.Col = 5 : .Text = ""
										.Row = 19
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 20
										.Col = 1 : .Text = "" : .Col = 2 : .Text = "" : .Col = 3 : .Text = "" : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
									Case 12
										.Col = 1 : snr = Val(.Text) : .Col = 2 : ts = .Text : .Col = 3 : lnr = .Text
										.Row = 19
										' The .Row = 20 partway through this line switches rows
										' before the clears, so row 20 keeps its entry and only
										' loses its marks.
										.Col = 1 : .Text = snr : .Col = 2 : .Text = ts : .Col = 3 : .Text = lnr : .Row = 20 : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 19
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 14
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
									Case 13
										.Col = 1 : snr = Val(.Text) : .Col = 2 : ts = .Text : .Col = 3 : lnr = .Text
										.Row = 19
										.Col = 1 : .Text = snr : .Col = 2 : .Text = ts : .Col = 3 : .Text = lnr : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 20
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 13
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
									Case 15
										.Col = 1 : snr = Val(.Text) : .Col = 2 : ts = .Text : .Col = 3 : lnr = .Text
										.Row = 20
										.Col = 1 : .Text = snr : .Col = 2 : .Text = ts : .Col = 3 : .Text = lnr : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 19
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 17
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
									Case 16
										.Col = 1 : snr = Val(.Text) : .Col = 2 : ts = .Text : .Col = 3 : lnr = .Text
										.Row = 20
										.Col = 1 : .Text = snr : .Col = 2 : .Text = ts : .Col = 3 : .Text = lnr : .Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 19
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
										.Row = 16
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
									' Marking in the last pair copies nothing further; it only
									' clears the other row's marks and sets status to 2.
									Case 18
										SEturn(sttal).status = 2
										.Row = 20
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
									Case 19
										SEturn(sttal).status = 2
										.Row = 19
										.Col = 5 : .Text = "" : .Col = 6 : .Text = ""
									Case Else
										Text1.Focus()
										.Redraw = True
										Exit Sub
								End Select
							End If
						' Column 6 applies only from row 13 on; elsewhere the click is ignored.
						Case 6
							If klikrk > 12 Then
								If SEturn(sttal).status = 0 Then
									MsgBox(langL(897, 1), MsgBoxStyle.Information)
									Text1.Focus()
									.Redraw = True
									Exit Sub
								End If
								If klikrk > 0 And klikrk < 21 Then
									.Row = klikrk
									.Col = 6
									' An empty column 6 means set. The row gets X in both columns
									' 5 and 6, the partner loses both, and control joins the
									' marking path so the row is copied forward.
									If .Text = "" Then
										If klikrk > 12 Then
											.Col = 6
											.Text = "X"
										End If
										.Col = 5 : .Text = "X"
										' Unlike the column 5 lookup, this one clears the
										' partner's column 5 as well as its column 6.
										Select Case .Row - 1
											Case 1, 4, 7, 10, 13, 16, 19 : .Row = .Row - 1 : .Col = 5 : .Text = ""

                                            If .Row > 12 Then
                                                .Col = 6
                                                .Text = ""
                                            End If

											Case 0, 3, 6, 9, 12, 15, 18 : .Row = .Row + 1 : .Col = 5 : .Text = ""

                                            If .Row > 12 Then
                                                .Col = 6
                                                .Text = ""
                                            End If

											Case Else
										End Select
										' The clicked cell is restored before the jump because the
										' marking code reads .Row to find the partner again.
										.Row = klikrk
										.Col = 5
										GoTo 1000
									Else
										' A filled column 6 means unset, and only the column 6
										' marks of this row and its partner are removed.
										If klikrk > 12 Then
											.Row = klikrk
											.Col = 6
											.Text = ""
										End If
										
										' Offsets from row 13 find the partner: rows 14, 17 and 20
										' pair upward and rows 13, 16 and 19 pair downward. For
										' example row 17 gives 4, so row 16 is cleared.
										Select Case .Row - 13
											Case 1, 4, 7 : .Row = .Row - 1 : .Col = 6 : .Text = ""
											Case 0, 3, 6 : .Row = .Row + 1 : .Col = 6 : .Text = ""
											Case Else
										End Select
										.Row = klikrk
										.Col = 5
										' If column 5 still holds X, the row is copied forward
										' again through the marking path, which also resets later
										' rows. Otherwise the unmark path clears them and sets
										' status 1.
										If .Text = "X" Then GoTo 1000
										GoTo 1080
									End If
								End If
							Else
								Text1.Focus()
								.Redraw = True
								Exit Sub
							End If
						Case Else
							Text1.Focus()
							.Redraw = True
							Exit Sub
					End Select
				Else
					Text1.Focus()
					.Redraw = True
					Exit Sub
				End If
				' Reached only after a handled column 5 or 6 change; the four routines always run
				' in this order.
				gem_Lturn()
				gem_deltS()
				gem_Ldelt()
				opdat_statusS()
			End If
			.Redraw = True
		End With
		
		' Focus returns to Text1 after every completed pass.
		Text1.Focus()
	End Sub
End Class
