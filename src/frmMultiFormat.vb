' Lets the user assign a game format to each round of the current event nx, reading and writing
' the shared dciFormat(nx, round) table and FO(nx). On load the form labels itself and may read a
' play-off bracket file. It then lists round numbers in ListBox1, the per-round format names in
' ListBox2 via setBox2, and the formats of matching games in ListBox3. Double-clicking a game
' stores its format in mFormat, and a later double-click on a round writes that format to that
' round and every later one. Each round double-click then rebuilds ListBox2, recomputes
' FO(nx).MultiFormat and calls SaveFO.
Imports Microsoft.VisualBasic.Compatibility.VB6
Public Class frmMultiFormat
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Format picked by double-clicking ListBox3; it stays 0 until a pick is made, so round
	''' double-clicks do nothing before then.
	''' </summary>
	Dim mFormat As Integer
	
	''' <summary>
	''' Fills any gap in the per-round formats, rebuilds ListBox2 with one name per round, and
	''' copies round 1's format into FO(nx).format.
	''' </summary>
	Public Sub setBox2()
		Dim lbx As System.Windows.Forms.ListBox
        lbx = Me.ListBox2
		Dim r As Integer
		Dim q As Integer
		lbx.Items.Clear()
		
		' Only the first zero round is repaired, and every round after it is overwritten too. The
		' copy runs upward, so each round takes the value just set below it. Example: rounds
		' 3,3,7,0 make round 4 and all later rounds 7. A zero in round 1 instead sets every round
		' to FO(nx).format.
		For r = 1 To FO(nx).ar + 5
			If dciFormat(nx, r) = 0 Then
				If r > 1 Then
					For q = r To MaxRounds
						dciFormat(nx, q) = dciFormat(nx, q - 1)
					Next q
				Else
					For q = 1 To MaxRounds
						dciFormat(nx, q) = FO(nx).format
					Next q
				End If
				Exit For
			End If
		Next r
		
		' Regular rounds with no format get no row, but play-off rounds ar+1 to ar+POar are always
		' added, so rows stay aligned with ListBox1 only when no regular round is zero.
		For r = 1 To FO(nx).ar
			If dciFormat(nx, r) > 0 Then
				lbx.Items.Add(format_name2(dciFormat(nx, r)))
			End If
		Next r
		
		If FO(nx).POar > 0 Then
			For r = FO(nx).ar + 1 To FO(nx).ar + FO(nx).POar
				lbx.Items.Add(format_name2(dciFormat(nx, r)))
			Next r
		End If
		
		lbx = Nothing
		
		If dciFormat(nx, 1) > 0 Then
			FO(nx).format = dciFormat(nx, 1)
		End If
		Return
	End Sub
	
	
	Private Sub frmMultiFormat_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		
		fMultiFormat = Nothing
		
	End Sub
	
	Private Sub frmMultiFormat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any runtime error in this handler, including one raised inside LoadSelim or
        ' PopulateSelim, is skipped and execution moves on to the next statement.
        On Error Resume Next

        Dim a As Integer, b As Integer
        Dim c As Integer

        Show()

        Me.Text = menusL(12)

       
        ' Translated captions are applied only when LV is above 1; Label1 is set in every case.
        If LV > 1 Then
            Label2.Text = langL(41, 1)
            Label3.Text = langL(1472, 1)
            Button1.Text = langL(652, 1)
            CheckBox1.Text = menusL(12)
        End If

        Label1.Text = langL(277, 1)

       
        'Filling the List Boxes

        If FO(nx).POar > 0 Then
            ' The bracket is read from disk only when the event has play-off rounds and
            ' selimasp(nx) is still 0.
            If selimasp(nx) = 0 Then
                If System.IO.File.Exists(fileselim(nx)) Then
                    LoadSelim()
                    PopulateSelim()
                End If
            End If
        End If
        
        With ListBox1
            For b = 1 To FO(nx).ar
                ' Round numbers are right-aligned to width 2, so round 7 shows as " 7"; Val turns
                ' that back into 7 on double-click.
                .Items.Add(String.Format("{0,2}", b.ToString))
            Next b
            If FO(nx).POar > 0 Then
                For b = FO(nx).ar + 1 To FO(nx).ar + FO(nx).POar
                    .Items.Add(String.Format("{0,2}", b.ToString))
                Next b
            End If
        End With

        setBox2()
        With ListBox3
            .Items.Clear()
            .BeginUpdate()
            c = 0
            ' Lists only games with a format and the event's InternalGameCode. For a team event
            ' the game must also be a team game with the same TeamSize. c follows the index of
            ' each added row, so each row's item data holds its game's format.
            For b = 1 To UBound(Games)
                If Games(b).format > 0 Then
                    If FO(nx).Team = False Then
                        If FO(nx).InternalGameCode = Games(b).InternalGameCode Then
                            If Games(b).Team = False Then
                                .Items.Add(Games(b).GameName)
                                SetItemData(ListBox3, c, Games(b).format)
                                c += 1
                            End If
                        End If
                    Else
                        If FO(nx).InternalGameCode = Games(b).InternalGameCode Then
                            If Games(b).Team = True Then
                                If Games(b).TeamSize = FO(nx).team_size Then
                                    .Items.Add(Games(b).GameName)
                                    SetItemData(ListBox3, c, Games(b).format)
                                    c += 1
                                End If
                            End If
                        End If
                    End If
                End If
            Next b
            .EndUpdate()
        End With

        a = dciFormat(nx, 1)

        FO(nx).MultiFormat = False
        CheckBox1.CheckState = System.Windows.Forms.CheckState.Unchecked
        ' The event counts as multi-format if any later round has a nonzero format that differs
        ' from round 1; zero rounds are ignored.
        For b = 2 To MaxRounds - 1
            If (dciFormat(nx, b) <> a) And (dciFormat(nx, b) > 0) Then
                FO(nx).MultiFormat = True
                CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
                Exit For
            End If
        Next b

        If FO(nx).MultiFormat = True Then
            CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            CheckBox1.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If

    End Sub

	
	Private Sub ListBox3_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox3.DoubleClick
		
		
		If Me.ListBox3.SelectedIndex >= 0 Then
			' Only remembers the choice; nothing is written until a round is double-clicked.
			mFormat = GetItemData(Me.ListBox3, Me.ListBox3.SelectedIndex)
		End If
		
		
	End Sub
	
	Private Sub ListBox2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.DoubleClick
		
		Dim q As Integer
		Dim t As Integer
        Dim lbx As ListBox

		If mFormat > 0 AndAlso Me.ListBox2.SelectedIndex >= 0 Then
			' The ListBox2 row index is used to read ListBox1, so the two lists are expected to
			' line up row by row.
			If Val(ListBox1.Items(Me.ListBox2.SelectedIndex)) > 0 Then
                lbx = Me.ListBox2

                lbx.Items.Item(Me.ListBox2.SelectedIndex) = format_name2(mFormat)
                SetItemData(Me.ListBox2, lbx.SelectedIndex, mFormat)
                If lbx.SelectedIndex + 1 <= MaxRounds - 1 Then
                    ' Row index i is round i+1, so double-clicking row 2 sets round 3 and every
                    ' round up to MaxRounds-1 to mFormat.
                    For q = lbx.SelectedIndex + 1 To MaxRounds - 1
                        dciFormat(nx, q) = mFormat
                    Next
                    If GetItemData(Me.ListBox2, 0) > 0 Then
                        FO(nx).format = GetItemData(Me.ListBox2, 0)
                    End If
                    setBox2()
                End If
                lbx = Nothing
            End If
		End If

        t = dciFormat(nx, 1)

        FO(nx).MultiFormat = False
        CheckBox1.CheckState = System.Windows.Forms.CheckState.Unchecked
        For q = 2 To MaxRounds - 1
            If (dciFormat(nx, q) <> t) And (dciFormat(nx, q) > 0) Then
                FO(nx).MultiFormat = True
                CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
                Exit For
            End If
        Next q

        SaveFO()
    End Sub
	
	Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
		
		
		Dim q As Integer
		Dim t As Integer
        Dim lbx As ListBox

        If mFormat > 0 AndAlso Me.ListBox1.SelectedIndex >= 0 Then
            ' The same edit as ListBox2_DoubleClick, started from the round-number list;
            ' FO(nx).format is updated here only through setBox2.
            If Val(ListBox1.GetItemText(ListBox1.Items(Me.ListBox1.SelectedIndex))) > 0 Then
                lbx = Me.ListBox1
                ListBox2.Items.Item(lbx.SelectedIndex) = format_name2(mFormat)
                SetItemData(ListBox2, lbx.SelectedIndex, mFormat)
                If lbx.SelectedIndex + 1 <= (MaxRounds - 1) Then
                    For q = lbx.SelectedIndex + 1 To MaxRounds - 1
                        dciFormat(nx, q) = mFormat
                    Next q
                    setBox2()
                End If
                lbx = Nothing
            End If
        End If

        t = dciFormat(nx, 1)

        FO(nx).MultiFormat = False
        CheckBox1.CheckState = System.Windows.Forms.CheckState.Unchecked
        For q = 2 To MaxRounds - 1
            If (dciFormat(nx, q) <> t) And (dciFormat(nx, q) > 0) Then
                FO(nx).MultiFormat = True
                CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
                Exit For
            End If
        Next q

        SaveFO()
    End Sub
	
	Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
		
		
		Close()
		
		
	End Sub
	
	Private Sub frmMultiFormat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
		
		
		Focus()
		
		
	End Sub
	
	Private Sub frmMultiFormat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		
		If e.KeyCode = Windows.Forms.Keys.Escape Then
			e.Handled = True
			Button1.PerformClick()
		End If
	End Sub
	
	Private Sub frmMultiFormat_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
		
		' Each time this form gains focus, it triggers Button2 on fSetup if that form exists.
		If fSetup Is Nothing = False Then fSetup.Button2.PerformClick()
		
	End Sub
    ''' <summary>
    ''' The lines of the play-off bracket file as frmPlayoff writes it: selimasp on the first, then
    ''' 32 rows of 15 values separated by commas.
    ''' </summary>
    Private selimLines() As String

    ''' <summary>
    ''' Reads the whole file at once; a missing or unreadable file raises an error to the caller.
    ''' </summary>
    Private Sub LoadSelim()
        selimLines = System.IO.File.ReadAllLines(fileselim(nx))
    End Sub

    ''' <summary>
    ''' Puts the bracket read by LoadSelim into selimasp(nx) and selim(nx, 1 to 32, 1 to 15).
    ''' </summary>
    Private Sub PopulateSelim()
        Dim v() As String
        selimasp(nx) = CInt(Val(selimLines(0)))
        ' UBound is the last line index, so a short file fills only the rows it has, and lines
        ' after the 32nd are ignored.
        For ms As Integer = 1 To Math.Min(32, UBound(selimLines))
            v = selimLines(ms).Split(","c)
            ' Extra columns are ignored; missing columns leave the earlier selim values untouched,
            ' and Val reads empty or non-numeric text as 0.
            For z As Integer = 1 To Math.Min(15, v.Length)
                selim(nx, ms, z) = CInt(Val(v(z - 1)))
            Next
        Next
    End Sub
End Class
