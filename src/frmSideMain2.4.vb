' Shows one side-event tournament at a time from the shared arrays SEturn and SEtdata, with the
' tournament number taken from Text4. read_turnS and read_deltS copy that tournament's header
' fields and 14 participant records into the controls and a 21-row grid, where every third row is
' a separator. gem_deltS reads the grid back into SEtdata and derives the column 6 flags that pair
' neighbouring records. pinLookup fills the two name boxes from a Jet database keyed by the
' 10-character code in Text1. Load lays out the grid and edit boxes, KeyDown cycles the scroll bar
' through tournaments, and FormClosing shuts the other open forms while Goodbye is set.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class frmSideMain2
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The first character of the trimmed code picks the table PIN&lt;c&gt;, and the other nine,
	''' converted with CDbl, become the PIN parameter. For example, "A123456789" queries table PINA
	''' with PIN = 123456789. Any runtime error jumps to demo2.
	''' </summary>
	Private Sub pinLookup()
		Dim uc As String
        On Error GoTo demo2

        Dim varFornavn As String
		Dim varMellemnavn As String
		Dim r3pin As String

		Dim thisConnection As OleDbConnection
		Dim thisSqlCmd As OleDbCommand
		Dim thisReader As OleDbDataReader

        ' r3 check.
        ' sammen med scroll lookup
        If Text1.Text <> Text1.Text.Trim() Then Text1.Text = Text1.Text.Trim()
        ' Only a code of exactly 10 characters after trimming is looked up, so partial typing does
        ' nothing.
        If VB.Len(Text1.Text) <> 10 Then
            Exit Sub
        End If
		System.Windows.Forms.Application.DoEvents()

		' A database name shorter than 2 characters is treated as no PIN database, and the method
		' returns silently.
		If VB.Len(koord.pin_dbname) < 2 Then
			Exit Sub
		End If

        If System.IO.File.Exists(koord.pin_dbname) Then
            uc = "select FirstName, MiddleName, LastName from PIN" & Mid(Text1.Text, 1, 1) & " where PIN = ?"
        Else
            Exit Sub
        End If

        r3pin = ""

        thisConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & koord.pin_dbname)

        thisSqlCmd = New OleDbCommand(uc, thisConnection)
        ' If the last nine characters are not numeric, CDbl raises an error and control goes to
        ' demo2.
        thisSqlCmd.Parameters.AddWithValue("?", CDbl(Mid(Text1.Text, 2)))

		thisConnection.Open()

		thisReader = thisSqlCmd.ExecuteReader(CommandBehavior.SingleResult)
		With thisReader
			If .HasRows Then
				' If several rows match, the last non-null value of each column wins. A null
				' column keeps the value from an earlier row.
				Do While .Read
					If Not .IsDBNull(0) Then varFornavn = .GetString(0)
					If Not .IsDBNull(1) Then varMellemnavn = .GetString(1)
					If Not .IsDBNull(2) Then r3pin = .GetString(2)
				Loop
			End If

			.Close()

		End With

		thisConnection.Close()

		' An empty LastName counts as no match, and the name boxes are left as they were.
		If VB.Len(r3pin) = 0 Then ' ikke fundet
			Exit Sub
		End If

		' nsekvens decides whether first names go in Text2 and the last name in Text3, or the
		' reverse. Load swaps the labels and grid columns 2 and 3 the same way, so the boxes stay
		' in line with the grid.
		If FOL.nsekvens = 0 Then
			Text2.Text = (varFornavn & " " & varMellemnavn).Trim()
			Text3.Text = r3pin.Trim()
		Else
			Text3.Text = (varFornavn & " " & varMellemnavn).Trim()
			Text2.Text = r3pin.Trim()
		End If
		thisConnection.Close()
		Exit Sub
demo2: 
		thisConnection.Close()

		' The error is shown only when all of Text1 is numeric, so a failure on a letter-prefixed
		' code stays silent.
		If IsNumeric(Text1.Text) Then
            MsgBox(Err.Number & " " & Err.Description, MsgBoxStyle.Exclamation)
        End If
	End Sub
	
	''' <summary>
	''' Tallies tournaments 1..ast by status: 0, 1, and any other value. The three counts go into
	''' Label3 under localized captions; with ast = 0 all three show 0.
	''' </summary>
	Private Sub opdat_statusS()
		Dim anturK, antturB, antturF As Integer
		Dim x As Integer
		On Error Resume Next
		If ast > 0 Then
			
			For x = 1 To ast
				Select Case SEturn(x).status
					Case 0
						anturK = anturK + 1
					Case 1
						antturB = antturB + 1
					Case Else
						antturF = antturF + 1
				End Select
			Next x
		End If
		
		Label3.Text = langL(1226, 1) & " " & anturK & "  " & langL(1229, 1) & " " & antturB & vbCrLf & langL(1238, 1) & "   " & antturF
	End Sub
	
	''' <summary>
	''' Text4 holds the selected tournament index. Val of an empty or non-numeric entry is 0, and
	''' the method then exits without touching the controls.
	''' </summary>
	Private Sub read_turnS()
		Dim ndx, x As Integer
        On Error Resume Next

		If ast = 0 Then Exit Sub
		
		x = Val(Text4.Text)
		If x = 0 Then Exit Sub
		
		If SEturn(x).format > 0 Then
			Label1.Text = SEturn(x).type & " " & SEturn(x).FormatName
		Else
			Label1.Text = ""
		End If
		
		Text5.Text = SEturn(x).type
		Text7.Text = SEturn(x).fee.ToString()
		Text8.Text = SEturn(x).Judge
		Label4.Text = langL(633, 1) & ": " & SEturn(x).fee
		
		With AxMSFlexGrid1
			.Redraw = False
			.Row = 1
			.Col = 0
			.Text = SEturn(x).number.ToString()
			.Row = 0
			.Col = 4
			' The fee column heading in grid row 0 appears only when the tournament has a fee
			' greater than 0.
			If SEturn(x).fee > 0 Then
				If Not MBCS Then
					.Text = langL(634, 1)
				Else
					MBCSjdraw(634, SystemColors.WindowText, SystemColors.Window)
					.CellPicture = LoadHeadingImage(JPdir & "634.jpg")
				End If
			Else
				.Text = ""
			End If
			.Redraw = True
		End With
		
		Text6.Text = SEturn(x).format.ToString()
		ListBox1.BeginUpdate()
		ndx = -1
		' This is a linear search for the list item whose ItemData equals the tournament format.
		' If nothing matches, ndx ends at Items.Count and the selection is cleared below.
		Do 
            ndx = ndx + 1
            If ndx > ListBox1.Items.Count - 1 Then
                Exit Do
            End If
		Loop Until Compatibility.VB6.GetItemData(ListBox1, ndx) = SEturn(x).format
		ListBox1.EndUpdate()
		If ndx <= ListBox1.Items.Count - 1 Then
			ListBox1.SetSelected(ndx, True)
		Else
			ListBox1.SelectedIndex = -1
		End If
	End Sub
	
	''' <summary>
	''' Fills grid rows 1..20 from SEtdata(record, column, tournament). Rows that are multiples of 3
	''' are skipped, so records 1..14 land on rows 1,2,4,5,7,8,10,11,13,14,16,17,19,20.
	''' </summary>
	Friend Sub read_deltS()
		Dim dx, cx, m, ndx, x As Integer
		
		On Error Resume Next
		If ast = 0 Then Exit Sub
		
		x = Val(Text4.Text)
		If x = 0 Then Exit Sub
		
		With AxMSFlexGrid1
			
			.Redraw = False
			' Shrinking the grid to 2 rows and clearing row 1 before regrowing to 21 leaves no
			' text from the previously shown tournament.
			.Rows = 2
			.Row = 1
			For cx = 1 To .Cols - 1
				.Col = cx
				.Text = ""
			Next cx
			.Rows = 21
			
			dx = 1
			For ndx = 1 To 14
				If dx Mod 3 = 0 Then dx = dx + 1
				.Row = dx
				For cx = 1 To 5
					.Col = cx
					If cx = 1 Then
						' A zero or empty number in column 1 is shown as blank, not "0".
						If Val(SEtdata(ndx, cx, x)) > 0 Then
							.Text = Val(SEtdata(ndx, cx, x)).ToString()
						Else
							.Text = ""
						End If
					Else
						.Text = SEtdata(ndx, cx, x)
					End If
					' Column 5 codes decide column 6. "B" is shown as "X", with column 6 set to
					' "X" below row 12 and "-" above it. "NC" blanks column 6 below row 12, "D"
					' blanks it on rows 19 and 20, and any other code puts "-" in rows under 12.
					If cx = 5 Then
						If SEtdata(ndx, cx, x) = "B" Then
							.Text = "X"
							If .Row > 12 Then
								.Col = 6
								.Text = "X"
							Else
								.Col = 6
								.Text = "-"
							End If
						ElseIf SEtdata(ndx, cx, x) = "NC" Then 
							.Text = "NC"
							If .Row > 12 Then
								.Col = 6
								.Text = " "
							End If
						ElseIf SEtdata(ndx, cx, x) = "D" Then 
							.Text = "D"
							If .Row = 19 Or .Row = 20 Then
								.Col = 6
								.Text = ""
							End If
						Else
							If .Row < 12 Then
								.Col = 6
								.Text = "-"
							End If
						End If
					End If
				Next cx
				dx = dx + 1
			Next ndx
			
			For dx = 3 To 18 Step 3
				.Row = dx
				' Rows 12 and 18 are filled across every column; the other separator rows only
				' span columns 1 to 3.
				If dx <> 12 And dx <> 18 Then
					For cx = 1 To 3
						.Col = cx
						' Each column's width is converted from twips to pixels and divided by 7
						' to give the count of "<" characters. For example, 1100 twips is about 73
						' pixels at 96 dpi, giving 10 characters.
						m = Int(VB6.TwipsToPixelsX(.get_ColWidth(cx)) / 7)
						.Text = StrDup(m, "<")
					Next cx
				Else
					For cx = 1 To .Cols - 1
						.Col = cx
						m = Int(VB6.TwipsToPixelsX(.get_ColWidth(cx)) / 7)
						.Text = StrDup(m, "<")
					Next cx
				End If
			Next dx
			
			' The fixed column labels sections S1, S2 and F. R on row 2 marks status above 0, and
			' C on row 3 marks status 2.
			.Row = 13
			.Col = 0
			.Text = "S1"
			.Row = 16
			.Text = "S2"
			.Row = 19
			.Col = 0
			.Text = "F"
			If SEturn(x).status > 0 Then
				.Row = 2
				.Col = 0
				.Text = "R"
			End If
			If SEturn(x).status = 2 Then
				.Row = 3
				.Col = 0
				.Text = "C"
			End If
			
			.Redraw = True
		End With
	End Sub
	
	''' <summary>
	''' Reverses read_deltS by reading the grid rows that are not multiples of 3 back into SEtdata
	''' records 1..14 for tournament x. It then rebuilds the column 6 flags from the column 5 codes.
	''' </summary>
	Public Sub gem_deltS()
		Dim dx, cx, x As Integer
		Dim y As Integer
		On Error Resume Next
		If ast = 0 Then Exit Sub
		
		x = Val(Text4.Text)
		y = 1
		With AxMSFlexGrid1
			.Redraw = False
			For dx = 1 To 20
				If dx Mod 3 <> 0 Then
					.Row = dx
					For cx = 1 To 5
						.Col = cx
						SEtdata(y, cx, x) = .Text
					Next cx
					.Col = 6
					' An "X" in grid column 6 is stored as code "B" in column 5, matching how
					' read_deltS displays "B".
					If .Text = "X" Then SEtdata(y, 5, x) = "B"
					y = y + 1
				End If
			Next dx
			' Records 1..12 form pairs (1,2), (3,4) and so on. A code of "X", "B" or "NC" on one
			' record sets its partner's column 6 to "1"; any other code sets it to "0". For
			' example, record 3 with "B" gives SEtdata(4, 6, x) = "1".
			For dx = 1 To 12
				If dx Mod 2 <> 0 Then
					If SEtdata(dx, 5, x) = "X" Or SEtdata(dx, 5, x) = "B" Then
						SEtdata(dx + 1, 6, x) = "1"
					ElseIf SEtdata(dx, 5, x) = "NC" Then 
						SEtdata(dx + 1, 6, x) = "1"
					Else
						SEtdata(dx + 1, 6, x) = "0"
					End If
				Else
					If SEtdata(dx, 5, x) = "X" Or SEtdata(dx, 5, x) = "B" Then
						SEtdata(dx - 1, 6, x) = "1"
					ElseIf SEtdata(dx, 5, x) = "NC" Then 
						SEtdata(dx - 1, 6, x) = "1"
					Else
						SEtdata(dx - 1, 6, x) = "0"
					End If
				End If
			Next dx
			
			' The final pair, records 13 and 14, is flagged together. A listed code on either
			' record sets both flags to "1", shows C on grid row 3 and closes fRunEv; otherwise
			' both flags are "0" and the mark is cleared.
			If SEtdata(13, 5, x) = "X" Or SEtdata(13, 5, x) = "B" Or SEtdata(14, 5, x) = "X" Or SEtdata(14, 5, x) = "NC" Or SEtdata(14, 5, x) = "D" Then
				SEtdata(13, 6, x) = "1"
				SEtdata(14, 6, x) = "1"
				.Row = 3
				.Col = 0
				.Text = "C"
				If fRunEv Is Nothing = False Then fRunEv.Close()
			Else
				SEtdata(13, 6, x) = "0"
				SEtdata(14, 6, x) = "0"
				.Row = 3
				.Col = 0
				.Text = ""
			End If
			
			.Redraw = True
		End With
	End Sub
	
	Private Sub frmSideMain2_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' Clears the shared reference to this form once it has closed.
		fSideMain2 = Nothing
	End Sub
	
	Private Sub frmSideMain2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' With no tournaments, the two side-event data files are deleted instead of being left
        ' empty.
        If ast = 0 Then
            IO.File.Delete(fileSEdelt)
            IO.File.Delete(fileSEturn)
        End If

		' Goodbye stays True while the other forms are closed or cancelled, which stops Activated
		' from pulling focus back to Text1. It is reset afterwards, and the side event is marked
		' inactive.
		Goodbye = True
		If fCreateL Is Nothing = False Then fCreateL.Button2.PerformClick()
		If fBackUp Is Nothing = False Then fBackUp.Button1.PerformClick()
		If fInfo Is Nothing = False Then fInfo.Close()
		If fRunEv Is Nothing = False Then fRunEv.Close()
		If fOpenEv Is Nothing = False Then fOpenEv.Close()
		If fAllEv Is Nothing = False Then fAllEv.Close()
		If fSideComposite Is Nothing = False Then fSideComposite.Command2.PerformClick()
		If fEventMaster Is Nothing = False Then fEventMaster.Button2.PerformClick()
		If fPlayerMaster Is Nothing = False Then fPlayerMaster.Close()
		
		If fsideDCImatches Is Nothing = False Then fsideDCImatches.Close()
		If fsidePrizes Is Nothing = False Then fsidePrizes.Button1.PerformClick()
		
		If fJudgeLoad Is Nothing = False Then fJudgeLoad.Close()
		If fSideSummary Is Nothing = False Then fSideSummary.Close()
		If fCorrPin Is Nothing = False Then fCorrPin.Button2.PerformClick()
		If fSideDCIreport Is Nothing = False Then fSideDCIreport.Button2.PerformClick()
        ' fXwinners
        If fXwinners Is Nothing = False Then fXwinners.Button2.PerformClick()
        If fLookUpName Is Nothing = False Then fLookUpName.Button2.PerformClick()
        Goodbye = False
		ActiveSideEvent = False
	End Sub
	
	Private Sub frmSideMain2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim EditCellBackcolor As System.Drawing.Color
		Dim EditCellForecolor As System.Drawing.Color
		On Error Resume Next
		' upstart keeps Activated from refocusing Text1 while the form is still being built.
		upstart = True
		Me.Top = 5
		Me.Left = 2
		Me.Show()
		System.Windows.Forms.Application.DoEvents()
		Me.Text = langL(1336, 1)
		
		Label5.Text = langL(981, 1)
		Label9.Text = langL(982, 1)
		Label8.Text = langL(44, 1)
		
        If FOL.nsekvens = 0 Then
            Label13.Text = langL(2103, 1)
            Label14.Text = langL(2104, 1)
        Else
            Label13.Text = langL(2104, 1)
            Label14.Text = langL(2103, 1)
        End If
        ' Captions are localized only when LV is above 1; otherwise the designer texts stay.
        If LV > 1 Then
            Label2.Text = langL(1349, 1)
            Label6.Text = langL(1372, 1)
            Label7.Text = langL(1386, 1)
            Label10.Text = langL(1351, 1)
            Label11.Text = langL(787, 1)
            GroupBox1.Text = langL(1357, 1)
            GroupBox2.Text = langL(1983, 1)
            GroupBox3.Text = langL(1387, 1)
            Button1.Text = langL(887, 1)
            Button2.Text = langL(652, 1)
            Command1.Text = langL(688, 1)
            Command2.Text = langL(1404, 1)
            Command3.Text = langL(1013, 1)
            Command4.Text = langL(1406, 1)
            Command5.Text = langL(1636, 1)
            Command6.Text = langL(1414, 1)
            Command8.Text = langL(691, 1)
            Command9.Text = langL(1409, 1)
            Command10.Text = langL(863, 1)
            Command11.Text = langL(1012, 1)
            Command12.Text = langL(842, 1)
            Command13.Text = langL(1012, 1)
            Command14.Text = langL(1216, 1)
            Command15.Text = langL(1901, 1)
            Command16.Text = langL(1431, 1)
            Command17.Text = langL(1430, 1)
            Command19.Text = langL(1151, 1)
            Command20.Text = langL(1407, 1)
            RadioButton1.Text = langL(787, 1)
            RadioButton2.Text = langL(624, 1)
        End If
		
		EditCellForecolor = System.Drawing.SystemColors.ControlText
		EditCellBackcolor = System.Drawing.SystemColors.Control
		
		With AxMSFlexGrid1
			.Redraw = False
			.ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarNone
			.ScrollTrack = False
            .AllowBigSelection = False
            .SelectionMode = MSFlexGridLib.SelectionModeSettings.flexSelectionByRow
            .HighLight = MSFlexGridLib.HighLightSettings.flexHighlightAlways
            ' The grid size matches read_deltS and gem_deltS: 21 rows (header plus 20) and 7
            ' columns (row marker, five data columns and the column 6 flag).
            .Rows = 21
			.Cols = 7
			.FixedRows = 1
			.FixedCols = 1
			.set_FixedAlignment(0, 4)
			.set_FixedAlignment(1, 4)
			.set_FixedAlignment(4, 4)
			.set_FixedAlignment(5, 4)
			.set_FixedAlignment(6, 4)
			.set_ColAlignment(1, 4)
			.set_ColAlignment(4, 4)
			.set_ColAlignment(5, 4)
			.set_ColAlignment(6, 4)
			.set_ColWidth(0, 300)
			.set_ColWidth(1, 1100)
			If FOL.nsekvens = 0 Then
				.set_ColWidth(2, 900)
				.set_ColWidth(3, 1300)
			Else
				.set_ColWidth(2, 1300)
				.set_ColWidth(3, 900)
			End If
			.set_ColWidth(4, 500)
			.set_ColWidth(5, 650)
			.set_ColWidth(6, 600)
			.Row = 0
			.Col = 0
			.Text = "#"
			' With MBCS set, headings are drawn as images through MBCSjdraw and loaded into the
			' cells instead of being set as text.
			If Not MBCS Then
				.Col = 1
				.Text = langL(44, 1)
				If FOL.nsekvens = 0 Then
					.Col = 2
					.Text = langL(979, 1)
					.Col = 3
					.Text = langL(980, 1)
				Else
					.Col = 2
					.Text = langL(980, 1)
					.Col = 3
					.Text = langL(979, 1)
				End If
				.Col = 4
				.Text = langL(634, 1)
				.Col = 5
				.Text = langL(635, 1)
				.Col = 6
				.Text = langL(577, 1)
			Else
				.Col = 1
				MBCSjdraw(44, EditCellForecolor, EditCellBackcolor)
				.CellPicture = LoadHeadingImage(JPdir & "44.jpg")
				If FOL.nsekvens = 0 Then
					.Col = 2
					MBCSjdraw(979, EditCellForecolor, EditCellBackcolor)
					.CellPicture = LoadHeadingImage(JPdir & "979.jpg")
					.Col = 3
					MBCSjdraw(980, EditCellForecolor, EditCellBackcolor)
					.CellPicture = LoadHeadingImage(JPdir & "980.jpg")
				Else
					.Col = 2
					MBCSjdraw(980, EditCellForecolor, EditCellBackcolor)
					.CellPicture = LoadHeadingImage(JPdir & "980.jpg")
					.Col = 3
					MBCSjdraw(979, EditCellForecolor, EditCellBackcolor)
					.CellPicture = LoadHeadingImage(JPdir & "979.jpg")
				End If
				.Col = 4
				MBCSjdraw(634, EditCellForecolor, EditCellBackcolor)
				.CellPicture = LoadHeadingImage(JPdir & "634.jpg")
				.Col = 5
				MBCSjdraw(635, EditCellForecolor, EditCellBackcolor)
				.CellPicture = LoadHeadingImage(JPdir & "635.jpg")
				.Col = 6
				MBCSjdraw(577, EditCellForecolor, EditCellBackcolor)
				.CellPictureAlignment = 4
				.CellPicture = LoadHeadingImage(JPdir & "577.jpg")
			End If
			.Redraw = True
		End With
		
		System.Windows.Forms.Application.DoEvents()
		' The edit boxes are sized and placed edge to edge over grid columns 1 to 3 by converting
		' the grid's twip widths to pixels, so they follow the nsekvens column swap.
		Text1.Width = Int(VB6.TwipsToPixelsX(AxMSFlexGrid1.get_ColWidth(1)) - 1)
		Text2.Left = Text1.Left + Text1.Width + 1
		Text2.Width = Int(VB6.TwipsToPixelsX(AxMSFlexGrid1.get_ColWidth(2)) - 1)
		Text3.Left = Text2.Left + Text2.Width + 1
		Text3.Width = Int(VB6.TwipsToPixelsX(AxMSFlexGrid1.get_ColWidth(3)) - 1)
		Label8.Left = Text1.Left
		Label13.Left = Text2.Left
		Label14.Left = Text3.Left
		in_Lturn()
		in_Ldelt()
		
		RadioButton1.Checked = True
		System.Windows.Forms.Application.DoEvents()
		
		With VScrollBar1
			' The scroll bar range is 1..ast and starts on the last tournament. With no
			' tournaments it is fixed at 1.
			If ast > 0 Then
				.Value = ast
				.Minimum = 1
				.Maximum = ast
				Text9.Text = ast.ToString()
				System.Windows.Forms.Application.DoEvents()
			Else
				.Value = 1
				.Minimum = 1
				.Maximum = 1
			End If
		End With
		
		opdat_statusS()
		ActiveSideEvent = True
		H1.mnuSEOpenTourns.PerformClick()
		System.Windows.Forms.Application.DoEvents()
		Me.Focus()
		upstart = False
		System.Windows.Forms.SendKeys.Send("%")
		Text1.Focus()
		System.Windows.Forms.SendKeys.Send("{TAB}")
	End Sub
	
	Private Sub frmSideMain2_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		If Not Goodbye And Not upstart Then
			Text1.Focus()
		End If
	End Sub
	
	Private Sub frmSideMain2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		On Error Resume Next
		' PageUp steps to the previous tournament and wraps from 1 to the last.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			eventArgs.Handled = True
			If ast = 0 Then Exit Sub
			With VScrollBar1
				If .Value > 1 Then
					.Value = .Value - 1
				Else
					If .Value = 1 Then
						.Value = .Maximum
					End If
				End If
			End With
			Exit Sub
		ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then 
			eventArgs.Handled = True
			' PageDown steps forward and wraps from the last to 1. With ast = 0 the range is 1..1,
			' so the value stays 1.
			With VScrollBar1
				If .Value < .Maximum Then
					.Value = .Value + 1
				Else
					.Value = 1
				End If
			End With
			Exit Sub
		ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F7 Then 
			eventArgs.Handled = True
			Command4.PerformClick()
		ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then 
			eventArgs.Handled = True
			Command3.PerformClick()
		ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then 
			eventArgs.Handled = True
			H1.mnuSEClose.PerformClick()
		End If
		Me.Focus()
	End Sub
End Class
