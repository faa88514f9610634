' Lists the event's players in groups and prints a results certificate for the one the user
' double-clicks. The load handler fills ListBox1 with headed groups of names sorted
' alphabetically, and stores each player's index as item data. A double-click puts that index in
' chold and runs Certificate. Certificate asks for a fixed-pitch font and page setup, assembles
' the certificate as plain text in the hidden rbox, copies it into H1.RichTextBoxPrintCtrl1, shows
' the print dialog, changes the font of marked phrases with f8 and prints. The abort flag carries
' dialog cancellations and errors between these steps, and checkPrint carries the text position
' from one page to the next.
Option Strict On
Option Explicit On

Imports ClassLibrary1
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class frmCertificate
#Region "variables"
	Private dlgPS As New PageSetupDialog
	Private dlgFD As New FontDialog
	Private dlgPD As New PrintDialog
	''' <summary>
	''' Declared WithEvents so the BeginPrint and PrintPage handlers below attach to it; Certificate
	''' creates a new document for every print.
	''' </summary>
	Private WithEvents Rcertificate As System.Drawing.Printing.PrintDocument
	Private Font8 As New Font("Courier New", 8, FontStyle.Regular)
	Private cFont As New Font("Courier New", 12, FontStyle.Regular)
	Private cFont16 As New Font("Courier New", 16, FontStyle.Bold)
	''' <summary>
	''' Set when a dialog is cancelled or a setup step throws; Certificate clears it first and
	''' checks it after each step that can set it.
	''' </summary>
	Private abort As Boolean = False
	''' <summary>
	''' Character position in the print control's text where the next page starts; reset to 0 by
	''' BeginPrint.
	''' </summary>
	Private checkPrint As Integer
	Private iPrintAreaHeight As Integer
	''' <summary>
	''' Index into Players of the player being certified, taken from the double-clicked list row.
	''' </summary>
	Private chold As Integer
	Private lpp As Integer
	''' <summary>
	''' Hidden list box used only to sort one group of names before they are copied into ListBox1.
	''' </summary>
	Dim lbox As New ListBox
	''' <summary>
	''' Hidden rich text box in which RcertificateList assembles the certificate text before it goes
	''' to the print control.
	''' </summary>
	Dim rbox As New RichTextBox
#End Region

#Region "private routines"
	''' <summary>
	''' Runs the font dialog first, because BeregnLpp divides by the chosen font's height, then the
	''' page setup dialog with 30-unit margins on every side; cancelling either one sets abort.
	''' </summary>
	Private Sub PrinterSetup()
		Try
			sFontDialog()
			If dlgFD.ShowDialog() <> Windows.Forms.DialogResult.OK Then
				abort = True
				Exit Sub
			End If

			Dim area As New System.Drawing.Printing.Margins(30, 30, 30, 30)
			dlgPS.Document = Rcertificate
			dlgPS.PageSettings.Margins = area
			If dlgPS.ShowDialog() <> Windows.Forms.DialogResult.OK Then
				abort = True
				Exit Sub
			End If
			' Keep variables current...
			BeregnLpp()

		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation)
			abort = True
		End Try
	End Sub
	''' <summary>
	''' Lines per page are the printable height divided by the font height, less 6 header lines. For
	''' example, a height of 1100 with margins of 30 leaves 1040; with a font height of 18 that
	''' gives 57 lines, so lpp is 51.
	''' </summary>
	Private Sub BeregnLpp()
		Dim iHeadmargin As Integer
		Try
			iHeadmargin = 6
			With dlgPS.PageSettings
				' In landscape the page runs along the paper's width, so that dimension is used as
				' the height.
				iPrintAreaHeight = Int(If(.Landscape, .PaperSize.Width, .PaperSize.Height) - .Margins.Top - .Margins.Bottom)
				lpp = CInt(Int(iPrintAreaHeight / dlgFD.Font.Height)) - iHeadmargin
			End With
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation)
			abort = True
		End Try
	End Sub
	''' <summary>
	''' Limits the choice to fixed-pitch fonts, since the certificate lines up its columns with
	''' padding spaces; a saved font is offered only when both its name and size are set, and
	''' otherwise 12-point Courier New is offered.
	''' </summary>
	Private Sub sFontDialog()
		Try
			With dlgFD
				.FixedPitchOnly = True
				.FontMustExist = True
				If Len(BrugerFont) <> 0 AndAlso BrugerFS <> 0 Then
					Dim ff As New Font(BrugerFont, BrugerFS)
					.Font = ff
				Else
					.Font = cFont
				End If
			End With
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation)
			abort = True
		End Try
	End Sub
	Private Sub sPrintDialog()
		Try
			With dlgPD
				.AllowPrintToFile = True
				.AllowSomePages = True
				.AllowSelection = True
				.ShowNetwork = True
				.ShowHelp = False
			End With
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation)
			abort = True
		End Try
	End Sub
	Private Sub StandardFooter()
		' Chr(12) is a form-feed character, so each certificate ends with the footer line followed
		' by a page break.
		rbox.Text &= vbCrLf & WOTCcert & Chr(12)      'add footer
	End Sub
	''' <summary>
	''' Works on the print control's text after it has been set, because setting Text removes all
	''' formatting. Errors are swallowed so that a formatting failure never stops the print.
	''' </summary>
	Private Sub f8()
		Dim a As Integer

		Try
			With H1.RichTextBoxPrintCtrl1
				a = 1
				' Finds every occurrence of the footer text, ignoring case, and sets it in 8-point
				' type. InStr counts from 1 and SelectionStart from 0, hence the minus 1.
				While InStr(a, .Text, WOTCcert, CompareMethod.Text) > 0
					.SelectionStart = InStr(a, .Text, WOTCcert, CompareMethod.Text) - 1
					If .SelectionStart < 10 AndAlso .SelectionStart > 0 Then .SelectionStart -= 1
					.SelectionLength = Len(WOTCcert)
					.SelectionFont = Font8
					' Searching again from one past the last match start makes sure each
					' occurrence is visited once and the loop ends.
					a = InStr(a, .Text, WOTCcert, CompareMethod.Text) + 1
				End While
			End With
		Catch ex As Exception
		End Try

		' Starts at position 3 because the text opens with a CR LF pair; each occurrence of the
		' heading phrase is set in 16-point bold.
		a = 3
		Try
			With H1.RichTextBoxPrintCtrl1
				While InStr(a, .Text, langL(561, 1), CompareMethod.Text) > 0 'big bold letters
					.SelectionStart = InStr(a, .Text, langL(561, 1), CompareMethod.Text) - 1
					If .SelectionStart < 10 Then .SelectionStart -= 1
					.SelectionLength = Len(langL(561, 1))
					.SelectionFont = cFont16
					a = a + .SelectionLength
				End While
			End With
		Catch ex As Exception
		End Try

	End Sub

	''' <summary>
	''' Order matters: page setup comes before the text is built, the page settings are given to the
	''' document before the print dialog, and f8 runs only after the text has been copied into the
	''' print control.
	''' </summary>
	Private Sub Certificate()
		abort = False
		Rcertificate = New System.Drawing.Printing.PrintDocument
		PrinterSetup()
		If abort Then Exit Sub

		WOTCcertification()
		RcertificateList()
		Try
			With H1.RichTextBoxPrintCtrl1
				.Font = dlgFD.Font
				.Text = rbox.Text
			End With
			' ensures access to the page settings (lefttop margin ,etc)
			Rcertificate.DefaultPageSettings = dlgPS.PageSettings

			dlgPS.Document = Rcertificate
			sPrintDialog()
			If abort Then Exit Sub
			dlgPD.Document = Rcertificate
			' Lets pending paint messages run before the modal print dialog opens; cancelling that
			' dialog ends the job quietly without setting abort.
			Application.DoEvents()
			If dlgPD.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
			'now we are ready to print
			f8()
			Rcertificate.Print()
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation)
		End Try
	End Sub
	''' <summary>
	''' Builds the certificate line by line into rbox. Columns are lined up with fixed counts of
	''' spaces, so the result only reads correctly in a fixed-pitch font.
	''' </summary>
	Private Sub RcertificateList()
		Dim x As Integer
		Dim t As String
		Dim o As Integer
		Dim po As Integer
		Dim ta2, ta3 As Boolean
		Dim rx As Integer
		Dim str As String
		Dim ll As Integer

		With rbox
			Me.Cursor = Cursors.WaitCursor
			' Seven CR LF pairs in total push the heading down the page before any text appears.
			.Text = vbCrLf
			For x = 1 To 6
				.Text &= vbCrLf
			Next
			.Text &= CStr(Space(12)) & langL(561, 1) & vbCrLf
			' A line with the player's Drop value is added only for values from 1 to 76 and only
			' for players with Enrolled equal to 1.
			If Players(chold).Drop > 0 AndAlso Players(chold).Drop < 77 AndAlso Players(chold).Enrolled = 1 Then
				.Text &= vbCrLf & CStr(Space(14)) & langL(1986, 1) & Players(chold).Drop & "." & vbCrLf
			End If

			t = vbCrLf & Space(12) & langL(562, 1)
			t &= PINmask(Players(chold).Sanct, chold).TrimStart & " "
			t &= Players(chold).FullName & " (#" & chold.ToString & ")"
			.Text &= t
			For x = 1 To 4
				.Text &= vbCrLf
			Next
			t = "   " & langL(564, 1) & FO(nx).event_name
			' Val turns the sanction text into a number; the text is printed unless that number is
			' exactly 1.
			If Val(FO(nx).event_sanct) <> 1 Then
				t &= " " & FO(nx).event_sanct
			End If
			.Text &= t & vbCrLf
			.Text &= langL(565, 1) & FO(nx).OrganizerName & vbCrLf
			t = Space(3) & format_name(FO(nx).format) & " "
			t &= langL(566, 1) & FO(nx).kampf & langL(567, 1) & (Enrolled(nx) - FO(nx).canceled) & langL(568, 1)
			.Text &= t & vbCrLf
			If FO(nx).POar > 0 AndAlso selimasp(nx) > 0 Then
				.Text &= "   " & langL(534, 1) & CStr(selimasp(nx)) & langL(535, 1).TrimEnd
			End If
			.Text &= vbCrLf
			o = 0
			' Linear search for the player's row among the first asp(nx) rows of SMA. If nothing
			' is found, o ends at asp(nx)+1 and the certificate gets only the footer.
			Do
				o = o + 1
				If o > asp(nx) Then Exit Do
			Loop Until SMA(nx, o, 3) = chold
			If o <= asp(nx) Then
				.Text &= langL(571, 1) & CStr(o) & langL(572, 1) & CStr(SMA(nx, o, 1)) & langL(573, 1) & vbCrLf & vbCrLf
				' Row 1 marks the player as first (ta3), and rows 2 to 4 mark them as placed
				' (ta2); later checks may change these flags.
				If o = 1 Then
					ta3 = True
				ElseIf o < 5 Then
					ta2 = True
				End If
			Else
				StandardFooter()
				Me.Cursor = Cursors.Default
				Exit Sub
			End If 'o<=asp(nx)
			' The placement is kept in po because o is reused below to search for matches.
			po = o
			.Text &= "   " & langL(575, 1) & vbCrLf & vbCrLf
			For ll = 1 To FO(nx).kampf
				If Oppon(nx, chold, ll).opponent <> ByeNb Then
					o = 0
					' Looks in the first asp(nx)\2 match slots of round ll for the one where the
					' player is A or b.
					Do
						o += 1
						If o > asp(nx) \ 2 Then Exit Do
					Loop Until chold = Matches(nx, o, ll).A OrElse chold = Matches(nx, o, ll).b
					If o <= asp(nx) \ 2 Then
						' Scores of 99, or da equal to 7, are printed as " 0-0"; otherwise the
						' player's own score comes first, padded to two places. For example, if
						' the player is b with da=1 and db=2, the text is " 2-1".
						If Matches(nx, o, ll).da <> 99 AndAlso Matches(nx, o, ll).db <> 99 AndAlso Matches(nx, o, ll).da <> 7 Then
							If chold = Matches(nx, o, ll).A Then
								str = String.Format("{0,2}", Matches(nx, o, ll).da.ToString) & "-" & Matches(nx, o, ll).db.ToString
							Else
								str = String.Format("{0,2}", Matches(nx, o, ll).db.ToString) & "-" & Matches(nx, o, ll).da.ToString
							End If
						Else
							str = " 0-0"
						End If
						' A third score dd is added when it is positive. For example, " 2-1" with
						' dd=3 becomes " 2-1-3", while db of 99 or more shows "-0" instead.
						If Matches(nx, o, ll).dd > 0 Then
							If Matches(nx, o, ll).db < 99 Then
								str &= "-" & Matches(nx, o, ll).dd.ToString
							Else
								str &= "-0"
							End If
						End If
					Else
						' When no match slot holds the player, the two players' points from Oppon
						' for that round are printed instead.
						str = String.Format("{0,2}", Oppon(nx, chold, ll).points.ToString) & "-" & Oppon(nx, Oppon(nx, chold, ll).opponent, ll).points.ToString
					End If
					' Pads the score to 7 characters so that the opponent names line up in one
					' column.
					If Len(str) < 7 Then str &= Space(7 - Len(str))
					.Text &= Space(16) & str & " " & Players(Oppon(nx, chold, ll).opponent).FullName & vbCrLf
				Else
					' A round against ByeNb prints the player's points followed by the bye label,
					' with no opponent name.
					.Text &= Space(16) & String.Format("{0,2}", Oppon(nx, chold, ll).points.ToString) & Space(6) & langL(577, 1) & vbCrLf
				End If
			Next           'ar loop
			' SMA rows 1 and 2 decide the flags again after the rounds; for any other row the
			' values set earlier stay.
			If SMA(nx, 1, 3) = chold Then
				ta2 = False : ta3 = True
			ElseIf SMA(nx, 2, 3) = chold Then
				ta2 = True : ta3 = False
			End If
			' Playoff rounds are numbered after the ar regular rounds, and up to 16 match slots
			' are checked in each.
			If FO(nx).POar > 0 AndAlso FO(nx).POKampf > 0 AndAlso selimasp(nx) > 0 Then
				.Text &= vbCrLf
				' The playoff heading appears only when the player's placement po is within
				' selimasp(nx).
				If po <= selimasp(nx) Then
					.Text &= "   " & langL(578, 1) & vbCrLf & vbCrLf
				End If

				For rx = FO(nx).ar + 1 To FO(nx).ar + FO(nx).POKampf
					For x = 1 To 16
						If Matches(nx, x, rx).match > 0 Then
							If Matches(nx, x, rx).A = chold OrElse Matches(nx, x, rx).b = chold Then
								' Any playoff match marks the player as the top finisher. Losing
								' in the last playoff round lowers that to second, and losing in
								' an earlier round removes it.
								ta2 = False : ta3 = True
								If rx = FO(nx).ar + FO(nx).POKampf Then
									If Matches(nx, x, rx).A = chold AndAlso Matches(nx, x, rx).db > Matches(nx, x, rx).da Then
										ta2 = True : ta3 = False
									ElseIf Matches(nx, x, rx).b = chold AndAlso Matches(nx, x, rx).da > Matches(nx, x, rx).db Then
										ta2 = True : ta3 = False
									End If
								ElseIf (Matches(nx, x, rx).A = chold AndAlso Matches(nx, x, rx).db > Matches(nx, x, rx).da) OrElse (Matches(nx, x, rx).b = chold AndAlso Matches(nx, x, rx).da > Matches(nx, x, rx).db) Then
									ta3 = False
								End If
								If Matches(nx, x, rx).A = chold Then
									If Matches(nx, x, rx).da <> Matches(nx, x, rx).db Then
										' When the scores differ and one of them is 9, the
										' langL(1754) label padded to 7 characters replaces the
										' score.
										If Matches(nx, x, rx).da = 9 OrElse Matches(nx, x, rx).db = 9 Then
											t = langL(1754, 1)
											If Len(langL(1754, 1)) < 7 Then t &= Space(7 - Len(langL(1754, 1)))
										Else
											' Scores are written from the player's side; text of 7
											' characters or more gets one separating space. For
											' example, da=3, db=1, dd=2 gives "3-1-2" padded to
											' "3-1-2  ".
											t = Matches(nx, x, rx).da.ToString & "-" & Matches(nx, x, rx).db.ToString
											If Matches(nx, x, rx).dd > 0 Then t &= "-" & Matches(nx, x, rx).dd.ToString
											If Len(t) < 7 Then
												t &= Space(7 - Len(t))
											Else
												t &= " "
											End If
										End If
									Else
										t = Matches(nx, x, rx).da.ToString & "-" & Matches(nx, x, rx).db.ToString
										If Matches(nx, x, rx).dd > 0 Then t &= "-" & Matches(nx, x, rx).dd.ToString
										If Len(t) < 7 Then
											t &= Space(7 - Len(t))
										Else
											t &= " "
										End If
									End If

									t &= Players(Matches(nx, x, rx).b).FullName
								ElseIf Matches(nx, x, rx).b = chold Then
									If Matches(nx, x, rx).da <> Matches(nx, x, rx).db Then
										If Matches(nx, x, rx).da = 9 OrElse Matches(nx, x, rx).db = 9 Then
											t = langL(1754, 1) & Space(Math.Max(0, 7 - Len(langL(1754, 1))))
										Else
											t = Matches(nx, x, rx).db.ToString & "-" & Matches(nx, x, rx).da.ToString
											If Matches(nx, x, rx).dd > 0 Then t &= "-" & Matches(nx, x, rx).dd.ToString
											If Len(t) < 7 Then
												t &= Space(7 - Len(t))
											Else
												t &= " "
											End If
										End If
									Else
										t = Matches(nx, x, rx).db.ToString & "-" & Matches(nx, x, rx).da.ToString
										If Matches(nx, x, rx).dd > 0 Then t &= "-" & Matches(nx, x, rx).dd.ToString
										If Len(t) < 7 Then
											t &= Space(7 - Len(t))
										Else
											t &= " "
										End If
									End If
									t &= Players(Matches(nx, x, rx).A).FullName
								End If
								.Text &= Space(17) & t & vbCrLf
							End If
						End If
					Next

				Next
			End If
			For x = 1 To 3
				.Text &= vbCrLf
			Next
			' The closing line depends only on the final flags: ta3 wins over ta2, and with
			' neither flag set an indented alternative line is used.
			If ta3 Then
				.Text &= langL(581, 1) & vbCrLf
			ElseIf ta2 Then
				.Text &= langL(580, 1) & vbCrLf
			Else
				.Text &= Space(15) & langL(582, 1) & vbCrLf
			End If
		End With   'rbox
		Me.Cursor = Cursors.Default
		' The footer is added only after the cursor has been reset; the early exit above adds it
		' by itself.
		StandardFooter()
	End Sub
	'--- Cert. printing routines below ---------------
	Private Sub Rcertificate_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles Rcertificate.PrintPage
		With H1.RichTextBoxPrintCtrl1
			' Prints from checkPrint to the end of the text on this page; the returned value is
			' treated as the position reached, and more pages are requested while it is short of
			' TextLength.
			checkPrint = .Print(checkPrint, .TextLength, e)
			If checkPrint < .TextLength Then
				e.HasMorePages = True
			Else
				e.HasMorePages = False
			End If
		End With
	End Sub
	Private Sub Rcertificate_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles Rcertificate.BeginPrint
		' Without this reset, a second certificate would start printing where the previous print
		' job stopped.
		checkPrint = 0
	End Sub
#End Region

#Region "form handlers"
	Private Sub frmCertificate_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Clears the fCertificate reference so that it no longer points at the closed form.
		fCertificate = Nothing
	End Sub
	Private Sub frmCertificate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		' Any error while the list is filled is skipped and the next statement runs, so the form
		' still opens.
		On Error Resume Next
		Me.Text = langL(79, 1)
		If LV > 1 Then
			Button1.Text = langL(652, 1)
			Label1.Text = langL(73, 1)
		End If
		With ListBox1
			.Items.Clear()
			.Sorted = False
			.BeginUpdate()
			Dim Lx, o, A As Integer
			' Lx follows ListBox1's row count, so that each name's item data goes onto the row
			' just added; heading and blank rows get none.
			Lx = 0
			If FO(nx).program = FO(nx).ar Then
				.Items.Add(langL(1805, 1) & ":")
				.Items.Add(" ")
				Lx = 2
				o = 0
				lbox.Items.Clear()
				lbox.Sorted = False
				lbox.BeginUpdate()
				' Names are added unsorted together with their Players index, then lbox sorts
				' them, and GetItemData reads back the index for each sorted row before the row is
				' copied across.
				For A = 1 To asp(nx)
					If Players(A).Drop = 0 AndAlso Players(A).Enrolled = 1 Then
						lbox.Items.Add(Players(A).FullName)
						SetItemData(lbox, o, A)
						o += 1
					End If
				Next
				lbox.Sorted = True
				lbox.EndUpdate()
				If lbox.Items.Count > 0 Then
					For A = 0 To lbox.Items.Count - 1
						.Items.Add(lbox.GetItemText(lbox.Items(A)))
						SetItemData(ListBox1, Lx, GetItemData(lbox, A))
						Lx = Lx + 1
					Next
					.Items.Add(" ")
					Lx = Lx + 1
				End If
			End If
			' The groups shown depend on program: players whose Drop equals program; players with
			' a lower nonzero Drop and Status below 77; Status 77 when cut is set; then unplaced
			' enrolled players while program is below ar.
			If FO(nx).program > 0 Then
				.Items.Add(langL(694, 1))
				.Items.Add(" ")
				Lx += 2
				lbox.Items.Clear()
				lbox.Sorted = False
				lbox.BeginUpdate()
				o = 0
				For A = 1 To asp(nx)
					If Players(A).Drop = FO(nx).program Then
						lbox.Items.Add(Players(A).FullName)
						SetItemData(lbox, o, A)
						o += 1
					End If
				Next
				lbox.Sorted = True
				lbox.EndUpdate()
				If lbox.Items.Count > 0 Then
					For A = 0 To lbox.Items.Count - 1
						.Items.Add(lbox.GetItemText(lbox.Items(A)))
						SetItemData(ListBox1, Lx, GetItemData(lbox, A))
						Lx = Lx + 1
					Next
					.Items.Add(" ")
					Lx = Lx + 1
				End If

			End If
			If FO(nx).program > 1 Then
				.Items.Add(langL(696, 1))
				.Items.Add(" ")
				Lx += 2
				lbox.Items.Clear()
				lbox.Sorted = False
				lbox.BeginUpdate()
				o = 0
				For A = 1 To asp(nx)
					If Players(A).Drop < FO(nx).program AndAlso Players(A).Drop > 0 AndAlso Players(A).Status < 77 Then
						lbox.Items.Add(Players(A).FullName)
						SetItemData(lbox, o, A)
						o += 1
					End If
				Next
				lbox.Sorted = True
				lbox.EndUpdate()
				If lbox.Items.Count > 0 Then
					For A = 0 To lbox.Items.Count - 1
						.Items.Add(lbox.GetItemText(lbox.Items(A)))
						SetItemData(ListBox1, Lx, GetItemData(lbox, A))
						Lx += 1
					Next
					.Items.Add(" ")
					Lx = Lx + 1
				End If
				If FO(nx).cut > 0 Then
					.Items.Add(langL(666, 1))
					.Items.Add(" ")
					Lx += 2
					lbox.Items.Clear()
					lbox.Sorted = False
					lbox.BeginUpdate()
					o = 0
					For A = 1 To asp(nx)
						If Players(A).Status = 77 AndAlso Players(A).Enrolled = 1 Then
							lbox.Items.Add(Players(A).FullName)
							SetItemData(lbox, o, A)
							o += 1
						End If
					Next
					lbox.Sorted = True
					lbox.EndUpdate()
					If lbox.Items.Count > 0 Then
						For A = 0 To lbox.Items.Count - 1
							.Items.Add(lbox.GetItemText(lbox.Items(A)))
							SetItemData(ListBox1, Lx, GetItemData(lbox, A))
							Lx += 1
						Next
						.Items.Add(" ")
						Lx = Lx + 1
					End If
				End If
				If FO(nx).program < FO(nx).ar Then
					.Items.Add(langL(1805, 1) & ":")
					.Items.Add(" ")
					Lx += 2
					lbox.Items.Clear()
					lbox.Sorted = False
					lbox.BeginUpdate()
					o = 0
					For A = 1 To asp(nx)
						If Players(A).Status = 0 AndAlso Players(A).Enrolled = 1 Then
							lbox.Items.Add(Players(A).FullName)
							SetItemData(lbox, o, A)
							o += 1
						End If
					Next
					lbox.Sorted = True
					lbox.EndUpdate()
					If lbox.Items.Count > 0 Then
						For A = 0 To lbox.Items.Count - 1
							.Items.Add(lbox.GetItemText(lbox.Items(A)))
							SetItemData(ListBox1, Lx, GetItemData(lbox, A))
							Lx = Lx + 1
						Next
					End If
				End If
			End If
			.EndUpdate()
			.TopIndex = 0
		End With
		' Runs ComputePT only when CalcSwitch asks for it, then clears the flag so the calculation
		' is not repeated when the form is next loaded.
		If CalcSwitch Then
			mpswitch = 1
			ComputePT()
			CalcSwitch = False
		End If
		Me.Focus()
	End Sub
	Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
		Me.Close()
	End Sub
	Private Sub frmCertificate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			eventArgs.Handled = True
			Me.Close()
		End If
	End Sub
	Private Sub ListBox1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListBox1.DoubleClick
		On Error Resume Next
		' Headings and blank rows have no player index, so the range check keeps them from
		' printing; errors from an empty selection are skipped.
		chold = GetItemData(ListBox1, ListBox1.SelectedIndex)
		If chold > 0 AndAlso chold <= asp(nx) Then
			Certificate()
		End If
	End Sub
	Private Sub frmCertificate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Click
		Me.Focus()
	End Sub
#End Region

End Class
