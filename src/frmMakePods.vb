' Lets the user build the pods for the next kampf. Each pod is a row of Pod(nx, ...) whose slots 2
' to PodSize-1 hold player numbers; the pods are shown in a six-column grid, and active players
' not yet placed are listed in ListBox1. Load fills both from the stored pods, Button6 sizes and
' fills pods automatically in memory, and the double-click, right-click and column-1 drag handlers
' move players and swap draft seats by hand. Button1 reads the grid back rather than the Pod
' array, assigns draft seats, saves, may write a pod table file and logs the step. huskpods
' carries the pod count from before an auto-fill, so closing without Button1 restores it.
Option Explicit On

Imports MSFlexGridLib
Imports AxMSFlexGridLib
Imports Microsoft.VisualBasic.Compatibility.VB6.Support

Public Class frmMakePods
    ''' <summary>
    ''' Pod count saved by Button6 before it rebuilds Pod in memory. While it is above 0,
    ''' FormClosing and Button5 put it back into FO(nx).pods and call LoadPods. Button1 sets it to 0
    ''' after saving, so the newly saved pods are kept.
    ''' </summary>
    Dim huskpods As Integer
    ''' <summary>
    ''' Grid row and column under the mouse at the last MouseDown. MouseUp uses huskrow1 as the
    ''' source row of a seat swap, and a right click uses it to find the player to take out of the
    ''' grid.
    ''' </summary>
    Dim huskrow1 As Integer, HuskCol1 As Integer

    ''' <summary>
    ''' Closes the form. If unplaced players remain in ListBox1, kampf is below ar and at least 6
    ''' players are active, it first beeps and asks; any answer other than OK keeps the form open.
    ''' The Escape key in frmMakePods_KeyDown runs the same check.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ListBox1.Items.Count > 0 AndAlso FO(nx).kampf < FO(nx).ar AndAlso Aktive(nx) >= 6 Then
            System.Media.SystemSounds.Beep.Play()
            If MsgBox(langL(905, 1), MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then
                Exit Sub
            End If
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clears the shared fMakePods reference once the form has closed.
    ''' </summary>
    Private Sub frmMakePods_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fMakePods = Nothing
    End Sub

    ''' <summary>
    ''' Unless Goodbye is set, an unsaved auto-fill is undone on close. huskpods above 0 means
    ''' Button6 changed the Pod array and FO(nx).pods but Button1 never saved, so the old count is
    ''' restored before LoadPods runs. On Error Resume Next keeps a failing step here from stopping
    ''' the close.
    ''' </summary>
    Private Sub frmMakePods_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Goodbye Then Exit Sub
        On Error Resume Next
        If fInfo IsNot Nothing Then fInfo.Close()
        If huskpods > 0 Then
            FO(nx).pods = huskpods
            LoadPods()
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sizes and shows the form first, with a wait cursor, so it is visible while the grid and list
    ''' are filled. Button2 stays disabled until the filling ends.
    ''' </summary>
    Private Sub frmMakePods_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Top = 30
        Left = 310
        Width = 520
        Height = 544
        Show()
        Cursor = Cursors.WaitCursor
        Label2.Text = langL(920, 1)
        Label3.Text = langL(919, 1)
        Label4.Text = langL(1232, 1)
        ' The ScCode option is offered only when FO(nx).SwissSpreadCode is set. Otherwise the
        ' check box is unchecked and hidden, which also keeps Button6 out of its ScCode branches,
        ' since they test CheckState.Checked.
        If Not FO(nx).SwissSpreadCode Then
            CheckBox1.Checked = False
            CheckBox1.Visible = False
        End If
        ' Maps the stored podseat to a seating option: 0 and 1 both select RadioButton2, 2 selects
        ' RadioButton3, and any other value selects RadioButton4. The CheckedChanged handlers
        ' below write podseat again whenever a button's checked state changes, so these
        ' assignments can alter the stored value.
        If FO(nx).podseat = 0 Then
            RadioButton2.Checked = True
        Else
            If FO(nx).podseat = 1 Then
                RadioButton2.Checked = True
            Else
                If FO(nx).podseat = 2 Then
                    RadioButton3.Checked = True
                Else
                    RadioButton4.Checked = True
                End If
            End If
        End If
        ' tWorld overrides the stored choice with RadioButton2.
        If FO(nx).tWorld Then RadioButton2.Checked = True
        If FO(nx).SwissSpreadCode Then CheckBox1.Checked = True
        ' Captions are replaced from langL and menusL only when LV is above 1; otherwise the
        ' designer captions stay.
        If LV > 1 Then
            Text = menusL(71)
            Button1.Text = langL(925, 1)
            Button2.Text = langL(650, 1)
            Button4.Text = langL(921, 1)
            Button5.Text = langL(472, 1)
            Button6.Text = langL(922, 1)
            Button7.Text = langL(1013, 1)
            CheckBox1.Text = langL(1225, 1)
            RadioButton1.Text = langL(1806, 1)
            RadioButton2.Text = langL(1528, 1)
            RadioButton3.Text = langL(1529, 1)
            RadioButton4.Text = langL(1643, 1)
        End If
        Button2.Enabled = False
        Count_Players()
        Dim SystemBackgroundColor As Color, SystemFileBackColor As Color
        Dim g As Integer, i As Integer, j As Integer, k As Integer, n As Integer, z As Integer, zz As Integer, rNv As Integer
        If FO(nx).pods = 0 Then
            j = 1
        End If
        ' The grid gets a header row plus one row per active player, with at least 34 rows. For
        ' example, 20 active players give 34 rows and 50 give 51. The fill loop below still adds
        ' rows if the pods hold more players.
        z = Aktive(nx) + 1
        If z < 34 Then z = 34
        SystemBackgroundColor = SystemColors.ControlText
        SystemFileBackColor = SystemColors.Control
        With AxMSFlexGrid1
            .Redraw = False
            .ScrollBars = ScrollBarsSettings.flexScrollBarVertical  'Vertical Scrollbar
            .ScrollTrack = True
            .Rows = z
            ' Six columns: 0 is the pod number (only on a pod's first row), 1 the draft seat, 2
            ' the full name, 3 the upper-cased ScCode, 4 the points and 5 the player number.
            ' Button1, the mouse handlers and ListBox1_DoubleClick read column 5 back as the index
            ' into Players, so the column positions must stay fixed.
            .Cols = 6
            .FixedRows = 1
            .FixedCols = 0
            .ColWidth(0) = 500   '1
            .ColWidth(1) = 450   '2
            .ColWidth(2) = 2200  '3
            .ColWidth(3) = 600   '4
            .ColWidth(4) = 600   '5
            .ColWidth(5) = 500   '6
            ' Every column except the name column is centred. Fixed-row alignment is skipped under
            ' MBCS because those headings are pictures.
            For g = 0 To .Cols - 1
                If g <> 2 Then
                    If Not MBCS Then .FixedAlignment(g) = 4 'Center
                    .ColAlignment(g) = 4 'Center
                End If
            Next
            .Row = 0
            If Not MBCS Then
                .Col = 0 : .Text = langL(805, 1)
                .Col = 1 : If FO(nx).podseat > 0 Then .Text = langL(1326, 1) Else .Text = ""
                .Col = 2 : .Text = langL(34, 1)
                .Col = 3
                If FO(nx).SwissSpreadCode Then .Text = langL(1327, 1) Else .Text = ""
                .Col = 4 : .Text = langL(422, 1)
            Else
                ' Under MBCS each heading is rendered by MBCSjdraw and then loaded as a cell
                ' picture from JPdir. The file name uses the same number passed to MBCSjdraw, for
                ' example 805 and 805.jpg.
                .Col = 0 'Horzalignement did not work
                MBCSjdraw(805, SystemBackgroundColor, SystemFileBackColor)
                .CellPicture = LoadHeadingImage(JPdir & "805.jpg")
                .Col = 1 'Horzalignement did not work
                If FO(nx).podseat > 0 Then
                    MBCSjdraw(1326, SystemBackgroundColor, SystemFileBackColor)
                    .CellPicture = LoadHeadingImage(JPdir & "1326.jpg")
                Else
                    .Text = ""
                End If
                .Col = 2 : MBCSjdraw(34, SystemBackgroundColor, SystemFileBackColor) : .CellPicture = LoadHeadingImage(JPdir & "34.jpg")
                .Col = 3
                If FO(nx).SwissSpreadCode Then
                    MBCSjdraw(1327, SystemBackgroundColor, SystemFileBackColor)
                    .CellPicture = LoadHeadingImage(JPdir & "1327.jpg")
                Else
                    .Text = ""
                End If
                .Col = 4 : MBCSjdraw(422, SystemBackgroundColor, SystemFileBackColor) : .CellPicture = LoadHeadingImage(JPdir & "422.jpg")
                .Text = langL(422, 1)
            End If
            .Col = 5 : .Text = "#"
            ' Redraw is switched on and events are pumped so the headings paint before the
            ' possibly long fill. Redraw is then switched off again so each cell write does not
            ' repaint.
            .Redraw = True
            System.Windows.Forms.Application.DoEvents()
            .Redraw = False
            zz = 0
            ' Writes the stored pods in order, one grid row per filled slot; a zero slot is
            ' skipped rather than shown as a blank row. j marks the first player of each pod so
            ' the pod number appears only once. For example, if pod 1 holds players 5 and 9, row 1
            ' shows 1, row 2 has an empty pod cell, and pod 2 starts on row 3.
            If FO(nx).pods > 0 Then 'End Pairings
                For g = 1 To FO(nx).pods
                    j = 0
                    For k = 2 To PodSize - 1
                        If Pod(nx, g, k) > 0 Then
                            zz += 1
                            If zz > .Rows - 1 Then .Rows += 1
                            .Row = zz
                            .Col = 0
                            If j = 0 Then
                                .Text = g.ToString
                                j = 1
                            Else
                                .Text = ""
                            End If
                            .Col = 1
                            If FO(nx).podseat > 0 Then
                                .Text = Players(Pod(nx, g, k)).DraftSeat.ToString
                            Else
                                .Text = ""
                            End If
                            .Col = 2 : .Text = Players(Pod(nx, g, k)).FullName
                            .Col = 3
                            If FO(nx).SwissSpreadCode Then
                                .Text = UCase(Players(Pod(nx, g, k)).ScCode)
                            Else
                                .Text = ""
                            End If
                            .Col = 4 : .Text = Players(Pod(nx, g, k)).Points.ToString
                            .Col = 5 : .Text = Pod(nx, g, k).ToString
                        End If
                    Next
                Next
                System.Windows.Forms.Application.DoEvents()
            End If
            .Redraw = True
        End With
        ' The scroll bar steps from pod to pod, so its maximum is the pod count.
        If FO(nx).pods > 0 Then VScrollBar1.Maximum = FO(nx).pods
        System.Windows.Forms.Application.DoEvents()
        ' Rebuilds ListBox1 with every player whose Drop is 0 and Enrolled is 1 and who sits in no
        ' pod slot. Sorting is off while items are added so each new item's index equals zz, the
        ' index SetItemData links to player j; sorting is switched on only afterwards. Padding the
        ' points to three characters makes the text order follow the point value for values 0 to
        ' 999.
        ListBox1.Items.Clear()
        ListBox1.Sorted = False
        ListBox1.BeginUpdate()
        zz = 0
        For j = 1 To asp(nx)
            If Players(j).Drop = 0 AndAlso Players(j).Enrolled = 1 Then
                n = j
                rNv = 0
                ' The nested search stops at the first slot holding j; rNv = 1 marks the player as
                ' already placed.
                If FO(nx).pods > 0 Then
                    For i = 1 To FO(nx).pods
                        For k = 2 To PodSize - 1
                            If Pod(nx, i, k) = j Then rNv = 1 : Exit For
                        Next
                        If rNv = 1 Then Exit For
                    Next
                End If
                If rNv = 0 Then
                    ListBox1.Items.Add(String.Format("{0,3}", Players(n).Points.ToString) & " " & Players(n).FullName & " " & Players(n).ScCode)
                    'Gather the elements into an array
                    SetItemData(ListBox1, zz, j)
                    zz += 1
                End If
            End If
        Next
        ListBox1.Sorted = True
        ListBox1.EndUpdate()
        Cursor = Cursors.Default
        Button2.Enabled = True
        AxMSFlexGrid1.TopRow = 1
    End Sub

    ''' <summary>
    ''' F1 opens the help text through Button7. Escape closes the form after the same
    ''' unplaced-player check as Button2.
    ''' </summary>
    Private Sub frmMakePods_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            e.Handled = True
            Button7.PerformClick()
        ElseIf e.KeyCode = Keys.Escape Then
            e.Handled = True
            If ListBox1.Items.Count > 0 AndAlso FO(nx).kampf < FO(nx).ar AndAlso Aktive(nx) >= 6 Then
                System.Media.SystemSounds.Beep.Play()
                If MsgBox(langL(905, 1), MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then
                    Exit Sub
                End If
            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Saves the pods exactly as they stand in the grid. It refuses when kampf equals ar, when row
    ''' 1 holds no pod number, or while ListBox1 still lists unplaced players, so every active
    ''' player must be in the grid before anything is written. It then rebuilds the pods from the
    ''' grid rows, assigns draft seats, replaces the Pod array, saves, optionally writes the pod
    ''' table file, logs and closes. Any runtime error jumps to FehlerP2.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i, j, zaehler, k As Integer
        Dim tmplistbox As New ListBox
        Dim FF1 As Integer, X() As Integer, FF2 As Integer, FFZ As Integer, hilfs As String, X1 As Integer, ID1 As String, F3 As Integer
        Dim Zi As Integer, RX(,) As Integer, dr As Integer, MMessage As String
        Dim NewPods As Integer, row As String
        Dim NbPlayers As Integer, FFo As Integer, ju As Integer
        On Error GoTo FehlerP2
        If FO(nx).kampf = FO(nx).ar Then System.Media.SystemSounds.Beep.Play() : MsgBox(langL(261, 1), MsgBoxStyle.Exclamation) : Exit Sub
        With AxMSFlexGrid1
            .Redraw = False
            .Row = 1
            .Col = 0
            If Not IsNumeric(.Text) Then
                .Redraw = True
                MsgBox(langL(873, 1), MsgBoxStyle.Information)
                Exit Sub
            End If
            If ListBox1.Items.Count > 0 Then
                System.Media.SystemSounds.Beep.Play()
                .Redraw = True
                MsgBox(langL(874, 1), MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Existing pods raise questions first. When program equals kampf and kampf is at least
            ' the stamp in Pod(nx, 1, PodSize), which Button1 and Button6 set to kampf + 1,
            ' overwriting needs OK. When program is ahead of kampf, Yes deletes the current
            ' pairings through DeleteCurrentPairings. No leads to a second question, and OK there
            ' carries on with the pairings kept.
            If FO(nx).pods > 0 Then
                If FO(nx).program = FO(nx).kampf Then
                    If FO(nx).kampf >= Pod(nx, 1, PodSize) Then
                        If MsgBox(langL(875, 1), MsgBoxStyle.Critical + MsgBoxStyle.OkCancel + MsgBoxStyle.Question) <> MsgBoxResult.Ok Then .Redraw = True : Exit Sub
                    End If
                ElseIf FO(nx).program > FO(nx).kampf Then
                    System.Media.SystemSounds.Beep.Play()
                    MMessage = langL(118, 1)
                    If FO(nx).res = FO(nx).program Then MMessage += langL(119, 1)
                    MMessage += vbCrLf
                    MMessage += langL(876, 1) & vbCrLf & langL(877, 1)
                    If MsgBox(MMessage, MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                        If MsgBox(langL(903, 1), MsgBoxStyle.Question + MsgBoxStyle.OkCancel) <> MsgBoxResult.Ok Then .Redraw = True : Exit Sub
                    Else
                        Cursor = Cursors.WaitCursor
                        DeleteCurrentPairings()
                        Cursor = Cursors.Default
                        MsgBox(langL(72, 1), MsgBoxStyle.Information)
                    End If
                End If
            End If

            ' The pod count is the last pod number in column 0, found by scanning upward from the
            ' bottom row and stopping at row 1. For example, with 34 rows and 4 as the lowest pod
            ' number on row 25, rows 33 down to 25 are read and FO(nx).pods becomes 4. This gives
            ' the count only when the numbers rise down the grid, as every fill in this form
            ' writes them.
            zaehler = .Rows
            .Col = 0
            Do
                zaehler -= 1
                .Row = zaehler
                If IsNumeric(.Text) Then Exit Do
            Loop Until zaehler = 1
            FO(nx).pods = Val(.Text)
            If FO(nx).pods = 0 Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(878, 1), MsgBoxStyle.Exclamation)
                .Redraw = True
                Exit Sub
            Else
                Cursor = Cursors.WaitCursor
            End If
            ' RX is the working copy of the grid. RX(i, 1) gets the number of players in pod i,
            ' and RX(i, 2) onward the player numbers in grid order. RX(1, PodSize) and, with more
            ' than one pod, RX(2, PodSize) carry kampf + 1 and the pod count.
            ReDim RX(FO(nx).pods + 1, PodSize + 1)
            RX(1, PodSize) = FO(nx).kampf + 1
            If FO(nx).pods > 1 Then RX(2, PodSize) = FO(nx).pods

            ' Row 1 is read before the loop so that its pod number does not close a pod. When row
            ' 1 holds a name and a player number, that player goes to RX(1, 2) and reading
            ' continues at row 2. A seat typed in column 1 is kept only when it lies between 1 and
            ' 11.
            zaehler = 1
            j = 2
            Zi = 1
            .Row = zaehler
            .Col = 2
            If Len(.Text) > 1 Then
                .Col = 5
                If IsNumeric(.Text) Then
                    RX(Zi, j) = Val(.Text)
                    If FO(nx).podseat > 0 Then
                        .Col = 1
                        If IsNumeric(.Text) Then
                            If Val(.Text) > 0 AndAlso Val(.Text) < 12 Then
                                Players(RX(Zi, j)).DraftSeat = Val(.Text)
                            End If
                        End If
                    End If
                    j += 1
                    zaehler = zaehler + 1
                End If
            End If
            ' Walks the remaining rows. A pod number in column 0 closes the current pod, stores
            ' its player count in RX(Zi, 1) and opens the next pod, so the number on a row belongs
            ' to the player on that row. For example, rows holding (1, player 5), (blank, player
            ' 7), (2, player 3) give RX(1, 1) = 2 with players 5 and 7, and RX(2, 1) = 1 with
            ' player 3. A name shorter than two characters counts as an empty row.
            Do
                .Row = zaehler
                .Col = 0
                If IsNumeric(.Text) Then
                    FFo = 0
                    For k = 2 To PodSize - 1
                        If RX(Zi, k) > 0 Then FFo += 1
                    Next
                    RX(Zi, 1) = FFo
                    Zi += 1
                    j = 2
                End If
                .Col = 2
                If Len(.Text) > 1 Then
                    .Col = 5
                    If IsNumeric(.Text) Then
                        RX(Zi, j) = Val(.Text)
                        If FO(nx).podseat > 0 Then
                            .Col = 1
                            If IsNumeric(.Text) Then
                                If Val(.Text) > 0 AndAlso Val(.Text) < 12 Then
                                    Players(RX(Zi, j)).DraftSeat = Val(.Text)
                                End If
                            End If
                        Else
                            ' Without seating (podseat 0), each player read in this loop gets
                            ' DraftSeat 0.
                            Players(RX(Zi, j)).DraftSeat = 0
                        End If
                        j += 1
                    End If
                End If
                zaehler = zaehler + 1
            Loop Until zaehler = .Rows
            ' Closes the last pod, which no following pod number closed.
            FFo = 0
            For k = 2 To PodSize - 1
                If RX(Zi, k) > 0 Then FFo += 1
            Next
            RX(Zi, 1) = FFo

            ' Any pod holding 1 to 5 players triggers a question. Only the answer No continues;
            ' any other answer stops before anything is changed. Pods with no players pass this
            ' check and are removed below.
            FFo = 0
            For FFZ = 1 To FO(nx).pods ' Falls eine Pod < 6 Personen hat, fragen.
                If RX(FFZ, 1) < 6 Then
                    If RX(FFZ, 1) > 0 Then
                        FFo = 1
                        Exit For
                    End If
                End If
            Next
            If FFo = 1 Then
                System.Media.SystemSounds.Beep.Play()
                Cursor = Cursors.Default
                If MsgBox(langL(904, 1), MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.No Then .Redraw = True : Exit Sub
                Cursor = Cursors.WaitCursor
            End If

            ' Random seating. Every player's seat is cleared first, so seats typed into column 1
            ' are discarded. For each pod of n players, X(1..n) is filled with random values from
            ' 1 to n and redrawn whole until no value repeats, giving a permutation. The k-th slot
            ' then gets seat X(k); for example, X = (2, 3, 1) seats slots 2, 3 and 4 at 2, 3 and
            ' 1. This needs on average n^n / n! draws, about 416 for n = 8.
            If FO(nx).podseat = 1 Then
                ' Randomize seeds Rnd from the system timer, so each run gives different seats.
                Randomize()
                For k = 1 To asp(nx) : Players(k).DraftSeat = 0 : Next
                If FO(nx).pods > 0 Then
                    For i = 1 To FO(nx).pods
                        NbPlayers = RX(i, 1)
                        If NbPlayers > 0 Then
                            Do
                                ReDim X(NbPlayers + 1)
                                For ju = 1 To NbPlayers
                                    X(ju) = CInt(Int(Rnd() * NbPlayers + 1))
                                Next
                                FFo = 0
                                For ju = 1 To NbPlayers
                                    For FF2 = 1 To NbPlayers
                                        If X(ju) = X(FF2) Then
                                            If ju <> FF2 Then FFo = 1 : Exit For
                                        End If
                                    Next
                                    If FFo > 0 Then Exit For
                                Next
                            Loop Until FFo = 0
                            For dr = 2 To PodSize - 1
                                If RX(i, dr) > 0 Then
                                    Players(RX(i, dr)).DraftSeat = X(dr - 1)
                                End If
                            Next
                        End If
                    Next
                End If
            ElseIf FO(nx).podseat = 2 Then
                If FO(nx).pods > 0 Then
                    For k = 1 To asp(nx) : Players(k).DraftSeat = 0 : Next
                    For i = 1 To FO(nx).pods
                        For dr = 2 To PodSize - 1
                            If RX(i, dr) > 0 Then Players(RX(i, dr)).DraftSeat = dr - 1
                        Next
                    Next
                End If
            End If

            ' Empty pods are dropped and the rest are renumbered in order. Every Pod row up to
            ' MaxPods is cleared, non-empty RX pods are copied to consecutive rows, and each
            ' player's Pod field gets the new number. For example, with three pods where the
            ' second is empty, the third becomes pod 2 and FO(nx).pods goes from 3 to 2.
            NewPods = 0
            For i = 1 To FO(nx).pods
                If RX(i, 1) = 0 Then NewPods += 1
            Next
            For i = 1 To MaxPods
                For j = 1 To PodSize + 1
                    Pod(nx, i, j) = 0
                Next
            Next
            zaehler = 1
            For i = 1 To FO(nx).pods
                If RX(i, 1) > 0 Then
                    For j = 1 To PodSize - 1
                        Pod(nx, zaehler, j) = RX(i, j)
                        If j > 1 AndAlso j < PodSize Then
                            If Pod(nx, zaehler, j) > 0 Then Players(Pod(nx, zaehler, j)).Pod = zaehler
                        End If
                    Next
                    zaehler += 1
                End If
            Next
            FO(nx).pods = FO(nx).pods - NewPods
            ' Players are saved first. Then the stamp kampf + 1 goes into Pod(nx, 1, PodSize)
            ' before SavePods is called; this is the value the next Button1 and Button6 runs
            ' compare against.
            SavePlayers()
            Pod(nx, 1, PodSize) = FO(nx).kampf + 1
            SavePods()
            ' When AutoSBfiles is set, the pods are also written as a table file named from
            ' swissdir, ident, r and kampf + 1 padded to two characters. For example, kampf 2
            ' gives r 3pod.txt and kampf 11 gives r12pod.txt. The Points column is written only
            ' when the stamp is above 1, that is, from kampf 1 onward.
            If FO(nx).AutoSBfiles = True Then
                X1 = FreeFile()
                ID1 = swissdir & FO(nx).ident & "r" & String.Format("{0,2}", (FO(nx).kampf + 1).ToString) & "pod.txt"
                hilfs = "</b></td><td><b>"
                FileOpen(X1, ID1, OpenMode.Output)

                Print(X1, "<table shade=" & """" & Microsoft.VisualBasic.Compatibility.VB6.Support.Format(1) & """" & " shadecolor=" & """" & "#ffffcc" & """" & " w=" & """" & Microsoft.VisualBasic.Compatibility.VB6.Support.Format(500) & """" & ">")
                row = "<sortrow><td><b>Pod" & hilfs & "Seat" & hilfs & "Player" & hilfs

                If Pod(nx, 1, PodSize) > 1 Then
                    row = row & "Points</b></td></sortrow>"
                Else
                    row = row & " </b></td></sortrow>"
                End If
                Print(X1, row & vbCrLf)

                ' tmplistbox is used only for sorting. Each entry is the pod number padded to two
                ' characters followed by the two-digit seat, so pod 1 seat 3 gives " 103". Sorting
                ' therefore orders the rows by pod and then by seat, for up to 99 pods. The item
                ' data keeps the player number for each entry.
                With tmplistbox
                    .Items.Clear()
                    .Sorted = False
                    .BeginUpdate()
                    j = 0
                    For i = 1 To FO(nx).pods
                        For k = 2 To PodSize - 1
                            If Pod(nx, i, k) > 0 Then
                                row = String.Format("{0,2}", i.ToString)
                                row = row & Microsoft.VisualBasic.Compatibility.VB6.Support.Format(Players(Pod(nx, i, k)).DraftSeat, "00")
                                .Items.Add(row)
                                SetItemData(tmplistbox, j, Pod(nx, i, k))
                                j += 1
                            End If
                        Next
                    Next
                    .Sorted = True
                    .EndUpdate()
                    FF1 = 0
                    ' Writes one table row per entry. The pod number is printed only when it
                    ' differs from the previous one held in FF1, and a seat of 0 prints as a blank
                    ' cell instead of 00. Names pass through XMLConv before they are written.
                    For FFZ = 0 To .Items.Count - 1
                        row = "<tr><td>"
                        If Val(Mid(.GetItemText(.Items(FFZ)), 1, 2)) <> FF1 Then
                            row = row & Val(Mid(.GetItemText(.Items(FFZ)), 1, 2)) & "</td><td>"
                            FF1 = Val(Mid(.GetItemText(.Items(FFZ)), 1, 2))
                        Else
                            row = row & " </td><td>"
                        End If
                        If Val(Microsoft.VisualBasic.Right(.GetItemText(.Items(FFZ)), 2)) > 0 Then
                            row = row & Microsoft.VisualBasic.Right(.GetItemText(.Items(FFZ)), 2) & "</td><td>"
                        Else
                            row = row & "  </td><td>"
                        End If
                        row = row & XMLConv(Players(GetItemData(tmplistbox, FFZ)).FullName).TrimEnd & "</td><td>"
                        If Pod(nx, 1, PodSize) > 1 Then
                            row = row & Players(GetItemData(tmplistbox, FFZ)).Points & "</td></tr>"
                        Else
                            row = row & " </td></tr>"
                        End If
                        Print(X1, row & vbCrLf)
                    Next
                End With
                Print(X1, "</table>" & vbCrLf)
                FileClose(X1)

            End If

            ' FO(nx) is saved, and a line with TimeStamp and kampf + 1 is appended to the file
            ' filelog(nx).
            SaveFO()
            F3 = FreeFile()
            FileOpen(F3, filelog(nx), OpenMode.Append)
            WriteLine(F3, TimeStamp, "New pods created for round " & FO(nx).kampf + 1)
            FileClose(F3)
            Cursor = Cursors.Default
            ' Clearing huskpods here keeps FormClosing from restoring the old pod count over the
            ' pods just saved.
            huskpods = 0
            .Redraw = True
        End With
        MsgBox(langL(879, 1), MsgBoxStyle.Information)
        ' After saving, fPlayers is closed and OpdatStatus runs. When a phone or e-mail alert
        ' option is on, frmCellPhone is created if needed as a child of H1 and shown.
        If fPlayers IsNot Nothing Then fPlayers.Close()
        OpdatStatus()
        If FO(nx).CellPhoneAlert OrElse FO(nx).CellEmailAlert Then
            If fCellPhone Is Nothing Then
                fCellPhone = New frmCellPhone
                fCellPhone.MdiParent = H1
            End If
            fCellPhone.Show()
        End If
        tmplistbox.Items.Clear()
        Me.Close()
        Exit Sub
' Error path for any runtime error in Button1: it repaints the grid, restores the cursor and shows
' a message. Steps that already ran, such as SavePlayers or SavePods, stay done.
FehlerP2:
        AxMSFlexGrid1.Redraw = True
        Cursor = Cursors.Default
        System.Media.SystemSounds.Beep.Play() : MsgBox(langL(880, 1), MsgBoxStyle.Exclamation) : Exit Sub

    End Sub

    ''' <summary>
    ''' Adds an empty pod at the end of the grid and refuses when ListBox1 is empty or kampf equals
    ''' ar. Ten rows are appended, and the new pod number (last pod number plus 1) goes ten rows
    ''' below the last pod number found in column 0. Column 1 of the ten rows from there gets seats
    ''' 1 to 10. For example, with pod 3 as the last number on row 17, pod 4 starts at row 27 with
    ''' seats on rows 27 to 36.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim j As Integer, zaehler As Integer, Z1 As Integer
        On Error Resume Next
        If ListBox1.Items.Count = 0 Then System.Media.SystemSounds.Beep.Play() : MsgBox(langL(883, 1), MsgBoxStyle.Exclamation) : Exit Sub
        If FO(nx).kampf = FO(nx).ar Then System.Media.SystemSounds.Beep.Play() : MsgBox(langL(261, 1), MsgBoxStyle.Exclamation) : Exit Sub
        With AxMSFlexGrid1
            .Redraw = False
            .Rows += 10
            j = .Rows
            .Col = 0
            Do
                j -= 1
                If j < 1 Then Exit Do
                .Row = j
            Loop Until IsNumeric(.Text)
            Z1 = Val(.Text)
            .Row = .Row + 10
            .Text = (Z1 + 1).ToString

            j = .Row
            zaehler = 1 : .Col = 1
            .Text = "1"
            Do
                j += 1
                zaehler += 1
                .Row = j
                .Text = zaehler.ToString
            Loop Until zaehler = 10
            .Redraw = True
        End With
        ' Lets the scroll bar reach the new pod.
        If FO(nx).pods + 1 > VScrollBar1.Maximum Then VScrollBar1.Maximum = FO(nx).pods + 1
    End Sub

    ''' <summary>
    ''' Shows the saved pods again, each sorted by points with the highest first, and rebuilds
    ''' ListBox1. A pending auto-fill count in huskpods is restored and cleared first, so LoadPods
    ''' gives the stored pods. The sort changes only Matrix and the grid, not the Pod array, though
    ''' a following Button1 saves the grid order.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Dim i, j, k, row As Integer, Matrix(,) As Integer
        Dim Liste As New ListBox
        Dim M As Integer, zaehler As Integer, n As Integer, FFo As Integer, col As Integer
        On Error GoTo FehlerR1
        If huskpods > 0 Then
            FO(nx).pods = huskpods
            huskpods = 0
        End If
        LoadPods()
        If FO(nx).pods = 0 Then System.Media.SystemSounds.Beep.Play() : MsgBox(langL(884, 1), MsgBoxStyle.Exclamation) : Exit Sub
        If FO(nx).kampf = FO(nx).ar Then System.Media.SystemSounds.Beep.Play() : MsgBox(langL(261, 1), MsgBoxStyle.Exclamation) : Exit Sub
        Cursor = Cursors.WaitCursor
        If FO(nx).pods > 0 Then
            ReDim Matrix(FO(nx).pods + 1, PodSize + 1)
            For i = 1 To FO(nx).pods
                For j = 1 To PodSize
                    Matrix(i, j) = Pod(nx, i, j)
                Next
            Next
            ' For each pod, the points text padded to three characters is sorted ascending and
            ' read back from the last item to the first, so Matrix(i, 2) gets the player with the
            ' most points. For example, points 12, 30 and 7 end up in the order 30, 12, 7.
            With Liste
                For i = 1 To FO(nx).pods
                    .Items.Clear()
                    .Sorted = False
                    .BeginUpdate()
                    j = 0
                    For k = 2 To PodSize - 1
                        If Matrix(i, k) > 0 Then
                            .Items.Add(String.Format("{0,3}", Players(Matrix(i, k)).Points.ToString))
                            'Gather the elements into an array
                            SetItemData(Liste, j, Matrix(i, k))
                            j += 1
                        End If
                    Next
                    .Sorted = True
                    .EndUpdate()
                    j = 2
                    For k = .Items.Count - 1 To 0 Step -1
                        Matrix(i, j) = GetItemData(Liste, k)
                        j += 1
                    Next
                Next
            End With
        End If
        ' Redraws the grid from Matrix the same way Load does, then blanks every row below the
        ' last player so rows from a previous fill do not remain.
        With AxMSFlexGrid1
            .Redraw = False
            M = .Rows
            Application.DoEvents()
            .Rows = M
            zaehler = 0
            For i = 1 To FO(nx).pods
                n = 0
                For j = 2 To PodSize - 1
                    If Matrix(i, j) > 0 Then
                        zaehler += 1
                        If zaehler > .Rows - 1 Then .Rows += 1
                        .Row = zaehler
                        .Col = 0
                        If n = 0 Then .Text = i.ToString : n = 1 Else .Text = ""
                        .Col = 1
                        If FO(nx).podseat > 0 Then .Text = Players(Matrix(i, j)).DraftSeat.ToString Else .Text = ""
                        .Col = 2 : .Text = Players(Matrix(i, j)).FullName
                        .Col = 3
                        If FO(nx).SwissSpreadCode Then .Text = UCase(Players(Matrix(i, j)).ScCode) Else .Text = ""
                        .Col = 4 : .Text = Players(Matrix(i, j)).Points.ToString
                        .Col = 5 : .Text = Matrix(i, j).ToString
                    End If
                Next
            Next
            If zaehler < .Rows - 1 Then
                For row = zaehler + 1 To .Rows - 1
                    .Row = row
                    For col = 0 To .Cols - 1
                        .Col = col : .Text = ""
                    Next
                Next
            End If
            .Redraw = True
        End With

        ' Same list of unplaced active players as Load builds.
        ListBox1.Items.Clear()
        ListBox1.Sorted = False
        ListBox1.BeginUpdate()
        zaehler = 0
        For j = 1 To asp(nx)
            If Players(j).Drop = 0 AndAlso Players(j).Enrolled = 1 Then
                n = j : FFo = 0
                For i = 1 To FO(nx).pods
                    For k = 2 To PodSize - 1
                        If Pod(nx, i, k) = n Then FFo = 1 : Exit For
                    Next
                    If FFo = 1 Then Exit For
                Next
                If FFo = 0 Then
                    ListBox1.Items.Add(String.Format("{0,3}", Players(n).Points.ToString) & " " & Players(n).FullName & " " & Players(n).ScCode)
                    'Gather the elements into an array
                    SetItemData(ListBox1, zaehler, j)
                    zaehler += 1
                End If
            End If
        Next
        ListBox1.Sorted = True
        ListBox1.EndUpdate()
        Liste.Items.Clear()
        Cursor = Cursors.Default
        Exit Sub
FehlerR1:
        System.Media.SystemSounds.Beep.Play() : AxMSFlexGrid1.Redraw = True : Cursor = Cursors.Default : MsgBox(langL(885, 1), MsgBoxStyle.Exclamation) : Exit Sub
    End Sub

    ''' <summary>
    ''' Fills new pods automatically in memory. It checks the preconditions, works out the number
    ''' and size of the pods, and fills them in SMA order after the first kampf or at random for
    ''' kampf 0. It then assigns draft seats and redraws the grid and list. SavePods is not called
    ''' here; Button1 saves the grid, and huskpods lets closing or Button5 return to the previous
    ''' pods. Under On Error Resume Next a failing statement is skipped and the rest still runs.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim X() As Integer, Zi As Integer, FF1 As Integer, FF2 As Integer, rest As Integer
        Dim RX(,) As Integer
        Dim Liste As New ListBox
        Dim PaPod As Integer, Zf As Integer, xyz As Integer
        Dim FFo As Integer, j As Integer, MMessage As String
        Dim i As Integer, ii As Integer, k As Integer, n As Integer, z As Integer, zz As Integer, Z1 As Integer, rNv As Integer
        Dim mplayer As Integer, Pa As Integer, dr As Integer, FF As Integer, NbPlayers As Integer, ju As Integer
        On Error Resume Next
        Randomize()
        If FO(nx).kampf = FO(nx).ar Then System.Media.SystemSounds.Beep.Play() : MsgBox(langL(261, 1), MsgBoxStyle.Exclamation) : Exit Sub
        Count_Players()
        ' Count_Players runs first, and Aktive(nx) must then be at least 6.
        If Aktive(nx) < 6 Then
            System.Media.SystemSounds.Beep.Play() : MsgBox(langL(837, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' When program is ahead of kampf, the pairings must be deleted through
        ' DeleteCurrentPairings before pods are made; No stops here.
        If FO(nx).program > FO(nx).kampf Then
            System.Media.SystemSounds.Beep.Play()
            If MsgBox(langL(118, 1) & vbCrLf & langL(877, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                MsgBox(langL(886, 1), MsgBoxStyle.Exclamation)
                Exit Sub
            Else
                DeleteCurrentPairings()
                MsgBox(langL(123, 1), MsgBoxStyle.Information)
            End If

        End If
        ' The user must confirm when kampf is not a multiple of 3, podmod is still off, kampf is
        ' above 0, program equals kampf, pods exist and the stamp in Pod(nx, 1, PodSize) is not 1.
        ' OK sets podmod and saves FO(nx). For example, kampf 4 (4 Mod 3 = 1) asks, while kampf 3
        ' or 6 does not.
        If FO(nx).kampf Mod 3 <> 0 AndAlso Not FO(nx).podmod AndAlso FO(nx).kampf > 0 AndAlso FO(nx).program = FO(nx).kampf AndAlso FO(nx).pods > 0 Then
            If Pod(nx, 1, PodSize) <> 1 Then
                If MsgBox(langL(906, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Question) <> MsgBoxResult.Ok Then
                    Exit Sub
                Else
                    FO(nx).podmod = True
                    SaveFO()
                End If
            End If
        End If

        ' Remembers the current count before FO(nx).pods is recomputed below.
        huskpods = FO(nx).pods

        If FO(nx).kampf = 0 Then mpswitch = 1
        j = 0
        ' Only the very first build, with no pods and kampf 0, clears every player's Pod field.
        If FO(nx).pods = 0 AndAlso FO(nx).kampf = 0 Then j = 1
        If j = 1 Then
            For i = 1 To asp(nx)
                Players(i).Pod = 0
            Next
        End If
        SaveFO()
        mplayer = 8
        ' When kunde is 1, the active count can be overridden through an input box. Entering 0, or
        ' anything Val turns into 0, cancels.
        If kunde = 1 Then
            j = Val(InputBox("aktive ?", "", Aktive(nx).ToString))
            If j = 0 Then Exit Sub Else Aktive(nx) = j
        End If
        ' Default sizing: pods of 8, plus one more pod for any remainder, then one place is
        ' removed pod by pod from the last backward until the places match the active count. For
        ' example, 45 players: 45 \ 8 = 5 with remainder 5 gives 6 pods and 48 places. Pods 6, 5
        ' and 4 each lose one, leaving 8, 8, 8, 7, 7, 7.
        FO(nx).pods = Aktive(nx) \ mplayer
        rest = Aktive(nx) - (FO(nx).pods * mplayer)
        If rest > 0 Then FO(nx).pods += 1
        For ii = 1 To MaxPods
            For dr = 1 To PodSize
                Pod(nx, ii, dr) = 0
            Next
        Next
        For i = 1 To FO(nx).pods
            Pod(nx, i, 1) = mplayer
        Next
        If (FO(nx).pods * mplayer) > Aktive(nx) Then
            i = FO(nx).pods + 1
            xyz = FO(nx).pods * mplayer
            Do
                i -= 1
                If i = 0 Then i = FO(nx).pods
                Pod(nx, i, 1) -= 1
                xyz -= 1
            Loop Until xyz = Aktive(nx)
        End If
        ' Clears every player slot again while keeping the target sizes in column 1.
        For ii = 1 To MaxPods
            For dr = 2 To PodSize
                Pod(nx, ii, dr) = 0
            Next
        Next
        ' Below 40 active players, a fixed table overrides the default sizes. From 6 to 11
        ' players, except 8, everyone goes into one pod, so 10 players give one pod of 10 instead
        ' of 5 and 5. The Case lists set two to five pods for counts from 13 to 38. From 40 up,
        ' the default sizing always applies.
        Select Case Aktive(nx)
            Case Is < 40
                If Aktive(nx) < 12 Then
                    If Aktive(nx) <> 8 Then
                        FO(nx).pods = 1
                        Pod(nx, 1, 1) = Aktive(nx)
                    End If
                ElseIf Aktive(nx) < 22 Then
                    ' Counts with no Case keep the default sizing: 12 gives 6 and 6, 16 gives two
                    ' pods of 8, 23 gives 8, 8, 7, 24 gives three pods of 8, 32 gives four pods of
                    ' 8, and 39 gives 8, 8, 8, 8, 7.
                    If Aktive(nx) <> 12 AndAlso Aktive(nx) <> 16 Then FO(nx).pods = 2
                    Select Case Aktive(nx)
                        Case 13
                            Pod(nx, 1, 1) = 6 : Pod(nx, 2, 1) = 7
                        Case 14
                            Pod(nx, 1, 1) = 6 : Pod(nx, 2, 1) = 8
                        Case 15
                            Pod(nx, 1, 1) = 8 : Pod(nx, 2, 1) = 7
                        Case 17 ' wäre eine 9, 8er gäit ziemlich sicher
                            Pod(nx, 1, 1) = 8 : Pod(nx, 2, 1) = 9
                        Case 18
                            Pod(nx, 1, 1) = 8 : Pod(nx, 2, 1) = 10
                        Case 19
                            Pod(nx, 1, 1) = 10 : Pod(nx, 2, 1) = 9
                        Case 20
                            Pod(nx, 1, 1) = 10 : Pod(nx, 2, 1) = 10
                        Case 21
                            Pod(nx, 1, 1) = 10 : Pod(nx, 2, 1) = 11
                    End Select
                ElseIf Aktive(nx) < 30 Then
                    If Aktive(nx) <> 23 AndAlso Aktive(nx) <> 24 Then FO(nx).pods = 3
                    Select Case Aktive(nx)
                        Case 22
                            Pod(nx, 1, 1) = 8 : Pod(nx, 2, 1) = 8 : Pod(nx, 3, 1) = 6
                        Case 25
                            Pod(nx, 1, 1) = 8 : Pod(nx, 2, 1) = 8 : Pod(nx, 3, 1) = 9
                        Case 26
                            Pod(nx, 1, 1) = 8 : Pod(nx, 2, 1) = 8 : Pod(nx, 3, 1) = 10
                        Case 27
                            Pod(nx, 1, 1) = 8 : Pod(nx, 2, 1) = 9 : Pod(nx, 3, 1) = 10
                        Case 28
                            Pod(nx, 1, 1) = 8 : Pod(nx, 2, 1) = 10 : Pod(nx, 3, 1) = 10
                        Case 29
                            Pod(nx, 1, 1) = 10 : Pod(nx, 2, 1) = 10 : Pod(nx, 3, 1) = 9
                    End Select
                ElseIf Aktive(nx) < 37 Then
                    FO(nx).pods = 4
                    If Aktive(nx) <> 32 Then 'Bei 32 gäit 8-8-6-10
                    End If
                    Select Case Aktive(nx)
                        Case 30
                            Pod(nx, 1, 1) = 6 : Pod(nx, 2, 1) = 8 : Pod(nx, 3, 1) = 8 : Pod(nx, 4, 1) = 8
                        Case 31
                            Pod(nx, 1, 1) = 8 : Pod(nx, 2, 1) = 8 : Pod(nx, 3, 1) = 8 : Pod(nx, 4, 1) = 7
                        Case 33
                            Pod(nx, 1, 1) = 8 : Pod(nx, 2, 1) = 8 : Pod(nx, 3, 1) = 8 : Pod(nx, 4, 1) = 9
                        Case 34
                            Pod(nx, 1, 1) = 8 : Pod(nx, 2, 1) = 8 : Pod(nx, 3, 1) = 8 : Pod(nx, 4, 1) = 10 'oder 8-6-10-10
                        Case 35
                            Pod(nx, 1, 1) = 8 : Pod(nx, 2, 1) = 8 : Pod(nx, 3, 1) = 9 : Pod(nx, 4, 1) = 10
                        Case 36
                            Pod(nx, 1, 1) = 8 : Pod(nx, 2, 1) = 8 : Pod(nx, 3, 1) = 10 : Pod(nx, 4, 1) = 10
                    End Select
                ElseIf Aktive(nx) < 39 Then
                    FO(nx).pods = 5
                    Select Case Aktive(nx)
                        Case 37
                            Pod(nx, 1, 1) = 8 : Pod(nx, 2, 1) = 8 : Pod(nx, 3, 1) = 8
                            Pod(nx, 4, 1) = 6 : Pod(nx, 5, 1) = 7
                        Case 38
                            Pod(nx, 1, 1) = 8 : Pod(nx, 2, 1) = 8 : Pod(nx, 3, 1) = 8
                            Pod(nx, 4, 1) = 6 : Pod(nx, 5, 1) = 8
                    End Select
                End If
            Case Else
        End Select
        ' With more than one pod, the planned sizes are shown (for example 6 pods and
        ' 8-8-8-7-7-7), and Cancel stops. Pod has already been cleared in memory at this point, so
        ' closing afterwards relies on huskpods to bring back the previous pods.
        If FO(nx).pods > 1 Then
            MMessage = FO(nx).pods & langL(1530, 1) & vbCrLf
            For i = 1 To FO(nx).pods - 1
                MMessage += Pod(nx, i, 1) & "-"
            Next
            MMessage &= Pod(nx, FO(nx).pods, 1)
            If MsgBox(MMessage, MsgBoxStyle.OkCancel + MsgBoxStyle.Information) <> MsgBoxResult.Ok Then
                Cursor = Cursors.Default
                Exit Sub
            End If
        End If

        Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        ' After the first kampf, ComputePT runs and active players are placed in the order listed
        ' in SMA(nx, i, 3). Each player goes into the first pod with room, with Pod(nx, ii, 1)
        ' counting down the remaining room, so pod 1 fills completely before pod 2 gets anyone.
        ' Dropped or not-enrolled players are skipped.
        If FO(nx).kampf > 0 Then
            mpswitch = 1
            ComputePT()
        End If
        If FO(nx).kampf > 0 Then
            For i = 1 To asp(nx)
                If SMA(nx, i, 3) > 0 Then
                    If Players(SMA(nx, i, 3)).Drop = 0 AndAlso Players(SMA(nx, i, 3)).Enrolled = 1 Then
                        FFo = 0
                        For ii = 1 To FO(nx).pods
                            For k = 2 To PodSize - 1
                                If Pod(nx, ii, k) = 0 AndAlso Pod(nx, ii, 1) > 0 Then
                                    Pod(nx, ii, k) = SMA(nx, i, 3)
                                    Pod(nx, ii, 1) += -1
                                    FFo = 1
                                    Exit For
                                End If
                            Next
                            If FFo = 1 Then Exit For
                        Next
                    End If
                End If
            Next
            ' With the ScCode option on, only a check follows. If any pod holds two players whose
            ' ScCode, longer than one character, matches ignoring case, a message is shown; the
            ' pods are not changed.
            If CheckBox1.CheckState = CheckState.Checked Then
                For i = 1 To FO(nx).pods
                    For Pa = 2 To PodSize - 1
                        If Pod(nx, i, Pa) > 0 Then
                            If Len(Players(Pod(nx, i, Pa)).ScCode) > 1 Then
                                j = 0
                                For k = 2 To PodSize - 1
                                    If Pod(nx, i, k) > 0 Then
                                        If String.Compare(Players(Pod(nx, i, Pa)).ScCode, Players(Pod(nx, i, k)).ScCode, True) = 0 AndAlso k <> Pa Then j = 1 : Exit For
                                    End If
                                Next
                            End If
                        End If
                        If j > 0 Then Exit For
                    Next
                    If j > 0 Then Exit For
                Next

                If j > 0 Then
                    System.Media.SystemSounds.Beep.Play()
                    Cursor = Cursors.Default
                    MsgBox(langL(1122, 1), MsgBoxStyle.Information)
                    Cursor = Cursors.WaitCursor
                    j = 0
                End If
            End If
        ElseIf FO(nx).kampf = 0 Then
            With Liste
                .Items.Clear()
                .Sorted = False
                .BeginUpdate()
                If CheckBox1.CheckState = CheckState.Unchecked Then
                    j = 0
                    For i = 1 To asp(nx)
                        If Players(i).Drop = 0 AndAlso Players(i).Enrolled = 1 Then
                            .Items.Add(String.Format("{0,4}", CInt(Int(asp(nx) * Rnd() + 1)).ToString))
                            'Gather the elements into an array
                            SetItemData(Liste, j, i)
                            j += 1
                        End If
                    Next
                    .Sorted = True
                    .EndUpdate()
                    ' k runs through the slots of pod j. Once k - 1 passes that pod's target size,
                    ' filling moves to slot 2 of the next pod.
                    j = 1
                    k = 2
                    For i = 0 To .Items.Count() - 1
                        Pod(nx, j, k) = GetItemData(Liste, i)
                        k += 1
                        If (k - 1) > Pod(nx, j, 1) Then j += 1 : k = 2
                    Next
                Else
                    ' With the ScCode option, each key starts with the ScCode padded to four
                    ' characters, so players sharing a code sort next to each other. A random part
                    ' follows and mixes the order within a code. Dealing them out one pod after
                    ' another then spreads each code over different pods.
                    .Items.Clear()
                    .Sorted = False
                    .BeginUpdate()
                    ' Slot 13 of each pod row counts the players dealt to that pod so far and is
                    ' reset to 0 after dealing.
                    For i = 1 To FO(nx).pods
                        Pod(nx, i, 13) = 0
                    Next
                    Zf = 0
                    For i = 1 To asp(nx)
                        If Players(i).Drop = 0 AndAlso Players(i).Enrolled = 1 Then
                            .Items.Add(String.Format("{0,4}", Players(i).ScCode) & String.Format("{0,4}", CInt(Int(asp(nx) * Rnd() + 1)).ToString))
                            'Gather the elements into an array
                            SetItemData(Liste, Zf, i)
                            Zf += 1
                        End If
                    Next
                    .Sorted = True
                    .EndUpdate()
                    ' Deals from the last sorted item back to the first, round-robin. Each player
                    ' goes to the first free slot of pod PaPod if that pod is below its target.
                    ' PaPod moves on after every placement or refusal, wrapping from the last pod
                    ' to pod 1. With 3 pods, three consecutive players of one code go to three
                    ' different pods unless one is already full.
                    PaPod = 1
                    For i = .Items.Count() - 1 To 0 Step -1
                        Do
                            FF = 0 : FF1 = 0
                            For zz = 2 To Pod(nx, PaPod, 1) + 1
                                If Pod(nx, PaPod, zz) = 0 AndAlso Pod(nx, PaPod, 13) < Pod(nx, PaPod, 1) Then
                                    Pod(nx, PaPod, zz) = GetItemData(Liste, i)
                                    Pod(nx, PaPod, 13) += 1
                                    FF = 1
                                    Exit For
                                End If
                            Next
                            If FF = 1 Then
                                PaPod += 1 : If PaPod > FO(nx).pods Then PaPod = 1
                                Exit Do
                            Else
                                PaPod += 1 : If PaPod > FO(nx).pods Then PaPod = 1 : FF1 = FF1 + 1 : If FF1 > 1 Then Cursor = Cursors.Default : MsgBox(langL(1060, 1), MsgBoxStyle.Information) : Exit Sub
                            End If
                        Loop
                    Next
                    For i = 1 To FO(nx).pods : Pod(nx, i, 13) = 0 : Next
                    ' Afterwards the pods are checked as in the kampf-above-0 case, here for codes
                    ' that are not empty and do not start with a space. A shared code only
                    ' produces a message.
                    For i = 1 To FO(nx).pods
                        For Pa = 2 To Pod(nx, i, 1) + 1
                            If Pod(nx, i, Pa) > 0 Then
                                If Len(Players(Pod(nx, i, Pa)).ScCode) > 0 AndAlso Mid(Players(Pod(nx, i, Pa)).ScCode, 1, 1) <> " " Then
                                    j = 0
                                    For k = 2 To PodSize - 1
                                        If Pod(nx, i, k) > 0 Then
                                            If String.Compare(Players(Pod(nx, i, Pa)).ScCode, Players(Pod(nx, i, k)).ScCode, True) = 0 AndAlso k <> Pa Then j = 1 : Exit For
                                        End If
                                    Next
                                End If
                            End If
                            If j > 0 Then Exit For
                        Next
                        If j > 0 Then Exit For
                    Next
                    If j > 0 Then
                        System.Media.SystemSounds.Beep.Play()
                        Cursor = Cursors.Default
                        MsgBox(langL(1123, 1), MsgBoxStyle.Information)
                        Cursor = Cursors.WaitCursor
                        j = 0
                    End If
                End If
            End With
        End If

        ' ComputePT and SortPods run on the filled Pod array before the player records are
        ' updated.
        mpswitch = 1
        ComputePT()
        SortPods()
        ' Players' Pod fields are set only if no player has one yet. In that case every filled
        ' slot gives its player the pod number, and a total different from Aktive(nx) goes to
        ' FehlerM instead of SavePlayers.
        j = 0
        For i = 1 To asp(nx)
            If Players(i).Pod > 0 Then
                j = 1
            End If
            If j = 1 Then Exit For
        Next
        n = 0
        If j = 0 AndAlso FO(nx).pods > 0 Then
            For i = 1 To FO(nx).pods
                For dr = 2 To PodSize - 1
                    If Pod(nx, i, dr) > 0 Then Players(Pod(nx, i, dr)).Pod = i : n += 1
                Next
            Next
            If n <> Aktive(nx) Then GoTo FehlerM
        End If
        SavePlayers()
        ' The stamp kampf + 1 is set in memory only.
        If FO(nx).pods > 0 Then
            Pod(nx, 1, PodSize) = FO(nx).kampf + 1
        End If
        Me.Focus()
        Cursor = Cursors.Default
        MsgBox(langL(908, 1), MsgBoxStyle.Information)
        Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        zz = 1 : If FO(nx).lastcut > 0 Then zz = FO(nx).lastcut + 1

        ListBox1.Items.Clear()
        ' z is the row count for the grid redraw below: one header row plus one row per active
        ' player.
        z = Aktive(nx) + 1
        If FO(nx).pods > 0 Then
            ' RX copies Pod so that seating and the redraw read the same snapshot; RX(i, 1) is
            ' taken as the pod's player count.
            ReDim RX(FO(nx).pods + 1, PodSize + 1)
            For i = 1 To FO(nx).pods
                For j = 1 To PodSize
                    RX(i, j) = Pod(nx, i, j)
                Next
            Next

        End If

        ' Draft seats by podseat, each mode clearing all seats first. Mode 0 leaves them at 0.
        ' Mode 1 gives each pod a random permutation using the same redraw-until-distinct method
        ' as Button1. Mode 2 numbers players by their slot. Mode 3 uses a fixed order per pod
        ' size.
        If FO(nx).podseat = 0 Then
            For i = 1 To asp(nx)
                Players(i).DraftSeat = 0
            Next
        ElseIf FO(nx).podseat = 1 Then  'randomly
            Randomize()
            For i = 1 To asp(nx) : Players(i).DraftSeat = 0 : Next
            If FO(nx).pods > 0 Then
                For i = 1 To FO(nx).pods
                    NbPlayers = RX(i, 1)
                    Do
                        ReDim X(NbPlayers + 1)
                        For ju = 1 To NbPlayers
                            X(ju) = CInt(Int(Rnd() * NbPlayers + 1))
                        Next
                        FFo = 0
                        For ju = 1 To NbPlayers
                            For FF2 = 1 To NbPlayers
                                If X(ju) = X(FF2) Then
                                    If ju <> FF2 Then FFo = 1 : Exit For
                                End If
                            Next
                            If FFo > 0 Then Exit For
                        Next
                    Loop Until FFo = 0
                    For ju = 2 To Pod(nx, i, 1) + 1
                        If RX(i, ju) > 0 Then
                            Players(RX(i, ju)).DraftSeat = X(ju - 1)
                        End If
                    Next
                Next
            End If
        ElseIf FO(nx).podseat = 2 Then  'ranked  
            If FO(nx).pods > 0 Then
                For i = 1 To asp(nx) : Players(i).DraftSeat = 0 : Next
                For i = 1 To FO(nx).pods
                    For ju = 2 To Pod(nx, i, 1) + 1
                        If RX(i, ju) > 0 Then Players(RX(i, ju)).DraftSeat = ju - 1
                    Next
                Next
            End If
        ElseIf FO(nx).podseat = 3 Then  'fixed
            ' Fixed order: the Zi-th filled slot of a pod gets entry Zi - 1 of the list for that
            ' pod's size, from X0 for 11 players down to X6 for 5. For 8 players, the slots
            ' receive seats 1, 4, 6, 3, 7, 2, 8, 5; any other size gets seat 0. Each list holds
            ' every seat from 1 to its size exactly once.
            Dim X0() As Integer = {1, 4, 6, 3, 10, 7, 11, 9, 2, 8, 5}
            Dim X1() As Integer = {1, 4, 6, 3, 10, 7, 9, 2, 8, 5}
            Dim X2() As Integer = {1, 4, 6, 3, 7, 9, 2, 8, 5}
            Dim X3() As Integer = {1, 4, 6, 3, 7, 2, 8, 5}
            Dim X4() As Integer = {1, 4, 6, 3, 7, 2, 5}
            Dim X5() As Integer = {1, 4, 6, 3, 2, 5}
            Dim X6() As Integer = {1, 4, 3, 2, 5}
            If FO(nx).pods > 0 Then
                For i = 1 To asp(nx) : Players(i).DraftSeat = 0 : Next
                For i = 1 To FO(nx).pods
                    Zi = 1
                    For ju = 2 To Pod(nx, i, 1) + 1
                        If RX(i, ju) > 0 Then
                            Select Case RX(i, 1)
                                Case 11
                                    Players(RX(i, ju)).DraftSeat = X0(Zi - 1)
                                Case 10
                                    Players(RX(i, ju)).DraftSeat = X1(Zi - 1)
                                Case 9
                                    Players(RX(i, ju)).DraftSeat = X2(Zi - 1)
                                Case 8
                                    Players(RX(i, ju)).DraftSeat = X3(Zi - 1)
                                Case 7
                                    Players(RX(i, ju)).DraftSeat = X4(Zi - 1)
                                Case 6
                                    Players(RX(i, ju)).DraftSeat = X5(Zi - 1)
                                Case 5
                                    Players(RX(i, ju)).DraftSeat = X6(Zi - 1)
                                Case Else
                                    Players(RX(i, ju)).DraftSeat = 0
                            End Select
                            Zi += 1
                        End If
                    Next
                Next
            End If
        End If
        Cursor = Cursors.WaitCursor
        ' Redraws the grid from RX. Z1 is the grid row, rNv the pod, j the slot in that pod, and
        ' Zi the position that shows the pod number on the first row only. Once j passes the pod's
        ' size, j returns to 2 and rNv moves on; the loop stops after the last pod. For example,
        ' pods of 2 and 3 players fill rows 1 and 2 for pod 1 and rows 3 to 5 for pod 2.
        With AxMSFlexGrid1
            .Redraw = False
            ' Shrinking the grid to two rows and refreshing drops the previous contents. The grid
            ' then grows back to z rows, at least 34, before the rows are written.
            .Rows = 2
            .Refresh()
            If z < 34 Then .Rows = 34 Else .Rows = z
            System.Windows.Forms.Application.DoEvents()
            Z1 = 1 : rNv = 1 : Zi = 1 : j = 2
            For i = 1 To z
                .Row = Z1
                .Col = 0
                If Zi = 1 Then .Text = rNv.ToString Else .Text = ""
                If FO(nx).podseat = 0 Then
                    .Col = 1 : .Text = ""
                Else
                    .Col = 1
                    If RX(rNv, j) > 0 Then .Text = Players(RX(rNv, j)).DraftSeat.ToString
                End If
                Zi += 1 : .Col = 2
                If FO(nx).pods > 0 Then
                    If RX(rNv, j) > 0 Then .Text = Players(RX(rNv, j)).FullName Else .Text = ""
                Else
                    .Text = ""
                End If
                .Col = 3

                If FO(nx).pods > 0 Then
                    If RX(rNv, j) > 0 Then
                        If FO(nx).SwissSpreadCode Then
                            .Text = UCase(Players(RX(rNv, j)).ScCode)
                        Else
                            .Text = ""
                        End If
                    Else
                        .Text = ""
                    End If
                Else
                    .Text = ""
                End If

                .Col = 4
                If FO(nx).pods > 0 Then
                    If RX(rNv, j) > 0 Then
                        .Text = Players(RX(rNv, j)).Points.ToString
                    Else
                        .Text = ""
                    End If
                Else
                    .Text = ""
                End If

                .Col = 5
                If FO(nx).pods > 0 Then
                    If RX(rNv, j) > 0 Then
                        .Text = RX(rNv, j).ToString
                    Else
                        .Text = ""
                    End If
                Else
                    .Text = ""
                End If

                j += 1 : Z1 += 1
                If Zi > Pod(nx, rNv, 1) Then Zi = 1
                If j > Pod(nx, rNv, 1) + 1 Then j = 2 : rNv += 1
                If rNv > FO(nx).pods Then Exit For
            Next
            .Redraw = True

        End With
        ' Lists the active players who are in no pod. When program is above 0, those whose
        ' opponent in Oppon(nx, zz, program) is ByeNb are left out. Sorted stays off here, so the
        ' list keeps player-number order.
        ListBox1.Items.Clear()
        ListBox1.Sorted = False
        ListBox1.BeginUpdate()
        Z1 = 0
        For zz = 1 To asp(nx)
            If Players(zz).Drop = 0 AndAlso Players(zz).Enrolled = 1 Then
                n = zz : rNv = 0
                For i = 1 To FO(nx).pods
                    For j = 2 To Pod(nx, i, 1) + 1
                        If Pod(nx, i, j) = zz Then
                            rNv = 1 : Exit For
                        End If
                    Next
                    If rNv = 1 Then Exit For

                Next
                If rNv = 0 Then
                    If FO(nx).program > 0 Then
                        If Oppon(nx, zz, FO(nx).program).opponent <> ByeNb Then
                            ListBox1.Items.Add(String.Format("{0,3}", Players(n).Points.ToString) & " " & Players(n).FullName & " " & Players(n).ScCode)
                            'Gather the elements into an array
                            SetItemData(ListBox1, Z1, zz)
                            Z1 += 1
                        End If
                    Else
                        ListBox1.Items.Add(String.Format("{0,3}", Players(n).Points.ToString) & " " & Players(n).FullName & " " & Players(n).ScCode)
                        'Gather the elements into an array
                        SetItemData(ListBox1, Z1, zz)
                        Z1 += 1
                    End If
                End If
            End If
        Next
        ListBox1.EndUpdate()
        Cursor = Cursors.Default
        AxMSFlexGrid1.TopRow = 1
        Liste.Items.Clear()
        Exit Sub
' Reached when the number of placed players differs from Aktive(nx); the players have not been
' saved at this point.
FehlerM:
        System.Media.SystemSounds.Beep.Play() : Cursor = Cursors.Default : MsgBox(langL(1062, 1), MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>
    ''' Shows the help text from langL in frmInfo, which is created once as a child of H1. This form
    ''' moves to x = 50, and frmInfo is placed to its right at the same top.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        On Error Resume Next
        If fInfo Is Nothing Then
            fInfo = New frmInfo
            fInfo.MdiParent = H1
        End If
        With fInfo
            .Top = Me.Top
            .Height = 390
            Me.Left = 50
            .Left = Me.Left + Me.Width + 50
            .TextBox1.Text = langL(911, 1)
            .Show()
        End With
        fInfo.Focus()
    End Sub

    ''' <summary>
    ''' Tooltip texts are set on hover, so each control gets its langL text when the mouse rests on
    ''' it.
    ''' </summary>
    Private Sub Button1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseHover
        ToolTip1.SetToolTip(Button1, langL(1230, 1))
    End Sub

    Private Sub Button2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.MouseHover
        ToolTip1.SetToolTip(Button2, langL(1197, 1))
    End Sub

    Private Sub Button5_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.MouseHover
        ToolTip1.SetToolTip(Button5, langL(1228, 1))
    End Sub

    Private Sub Button6_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.MouseHover
        ToolTip1.SetToolTip(Button6, langL(1227, 1))
    End Sub

    Private Sub CheckBox1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.MouseHover
        ToolTip1.SetToolTip(CheckBox1, langL(1231, 1))
    End Sub

    ''' <summary>
    ''' The tooltip for Label4 is set only by a click, so it appears when hovering after the first
    ''' click.
    ''' </summary>
    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label4.Click
        ToolTip1.SetToolTip(Label4, langL(1233, 1))
    End Sub

    Private Sub RadioButton1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.MouseHover
        ToolTip1.SetToolTip(RadioButton1, langL(1234, 1))
    End Sub

    Private Sub RadioButton2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.MouseHover
        ToolTip1.SetToolTip(RadioButton2, langL(1235, 1))
    End Sub

    Private Sub RadioButton3_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.MouseHover
        ToolTip1.SetToolTip(RadioButton3, langL(1236, 1))
    End Sub

    ''' <summary>
    ''' CheckedChanged runs on every change of Checked, including when the button becomes unchecked.
    ''' This handler sets podseat 3, the fixed order Button6 uses.
    ''' </summary>
    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        FO(nx).podseat = 3
    End Sub

    ''' <summary>
    ''' In the normal window state, keeps the width between 260 and 520 and the height at least 544,
    ''' and gives the grid the form height minus 184.
    ''' </summary>
    Private Sub frmMakePods_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        On Error Resume Next
        If Me.WindowState = FormWindowState.Normal Then
            On Error Resume Next
            If Me.Width > 520 Then
                Me.Width = 520
            ElseIf Me.Width < 260 Then
                Me.Width = 260
            End If
            If Me.Height < 544 Then Me.Height = 544
            AxMSFlexGrid1.Height = Me.Height - 184
        End If
    End Sub

    ''' <summary>
    ''' With the right button (2) on any column except the name column, a placed player is taken out
    ''' of the grid. The player's seat is cleared, the player is added back to ListBox1 with item
    ''' data set while sorting is off, and columns 2 to 5 are emptied. The pod number and seat stay
    ''' in the row for the next player. A right click on the name column opens frmF12 with that name
    ''' instead. The left button (1) only records the cell for MouseUp.
    ''' </summary>
    Private Sub AxMSFlexGrid1_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent) Handles AxMSFlexGrid1.MouseDownEvent
        On Error Resume Next
        Dim J1, j As Integer, DlgMeldung As String
        With AxMSFlexGrid1
            .Redraw = False
            If e.button = 2 Then
                On Error Resume Next
                huskrow1 = .MouseRow : HuskCol1 = .MouseCol
                .Row = huskrow1
                If HuskCol1 <> 2 Then
                    .Col = 2
                    If Len(.Text) > 1 Then
                        .Col = 5
                        J1 = Val(.Text)
                        DlgMeldung = String.Format("{0,3}", Players(J1).Points.ToString) & " " & Players(J1).FullName & " " & Players(J1).ScCode
                        Players(J1).DraftSeat = 0
                        ListBox1.Sorted = False
                        ListBox1.Items.Add(DlgMeldung)
                        SetItemData(ListBox1, ListBox1.Items.Count - 1, J1)
                        ListBox1.Sorted = True
                        For j = 2 To .Cols - 1
                            .Col = j
                            .Text = ""
                        Next
                    Else
                        System.Media.SystemSounds.Beep.Play()
                    End If
                Else
                    .Row = huskrow1 : .Col = 2
                    If F12 Is Nothing Then
                        F12 = New frmF12
                        F12.MdiParent = H1
                    End If
                    F12.Show()
                    F12.TextBox1.Text = ""
                    F12.TextBox1.Text = .Text.Trim
                    F12.Focus()
                End If
            ElseIf e.button = 1 Then
                huskrow1 = .MouseRow : HuskCol1 = .MouseCol
            End If
            .Redraw = True
        End With
    End Sub

    ''' <summary>
    ''' Releasing the left button over column 1 swaps the draft seats of the pressed row (huskrow1)
    ''' and the released row, but only when neither RadioButton2 nor RadioButton3 is checked. Both
    ''' rows need a seat and a player number and must be in the same pod, found by scanning column 0
    ''' upward to the nearest pod number; rows in different pods only beep. For example, rows 5
    ''' (seat 3, player 12) and 7 (seat 6, player 20) leave player 12 at seat 6 and player 20 at
    ''' seat 3.
    ''' </summary>
    Private Sub AxMSFlexGrid1_MouseUpEvent(ByVal sender As System.Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseUpEvent) Handles AxMSFlexGrid1.MouseUpEvent
        On Error Resume Next
        If e.button = 1 Then
            Dim Spalte As Integer, Zeile As Integer, DnbP As Integer, DnbD As Integer, PNr As Integer, Dno As Integer
            Dim j As Integer, DnbS1 As Integer, DnbS2 As Integer, i As Integer
            With AxMSFlexGrid1
                .Redraw = False
                Zeile = .MouseRow : Spalte = .MouseCol
                If Spalte = 1 Then
                    If RadioButton2.Checked OrElse RadioButton3.Checked Then
                        i = 1
                    Else
                        i = 0
                    End If
                    If i = 0 Then
                        .Row = huskrow1 : .Col = 0
                        If Val(.Text) > 0 Then
                            DnbP = Val(.Text)
                        Else
                            j = huskrow1
                            Do
                                j -= 1
                                If j < 1 Then Exit Do
                                .Row = j
                            Loop Until Val(.Text) > 0
                            DnbP = Val(.Text)
                            .Row = huskrow1
                        End If
                        .Col = 1
                        If Val(.Text) > 0 Then
                            DnbS1 = Val(.Text)
                            .Col = 5
                            If Val(.Text) > 0 Then
                                DnbD = Val(.Text)
                                .Row = Zeile : .Col = 0
                                If Val(.Text) > 0 Then
                                    PNr = Val(.Text)
                                Else
                                    j = Zeile
                                    Do
                                        j -= 1
                                        If j < 1 Then Exit Do
                                        .Row = j
                                    Loop Until Val(.Text) > 0
                                    PNr = Val(.Text)
                                    .Row = Zeile
                                End If
                                If PNr <> DnbP Then
                                    System.Media.SystemSounds.Beep.Play()
                                Else
                                    .Col = 1
                                    If Val(.Text) > 0 Then
                                        DnbS2 = Val(.Text)
                                        .Col = 5
                                        If Val(.Text) > 0 Then
                                            Dno = Val(.Text)
                                            .Col = 1
                                            .Text = DnbS1.ToString
                                            .Row = huskrow1 : .Col = 1
                                            .Text = DnbS2.ToString
                                            Players(DnbD).DraftSeat = DnbS2
                                            Players(Dno).DraftSeat = DnbS1
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                .Redraw = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Puts the selected ListBox1 player into the pod whose number is in TextBox1. It finds the row
    ''' with that number in column 0, then from there the first row whose column 5 is not a number,
    ''' checking at most PodSize - 1 rows, and writes the player there. A seat already in column 1,
    ''' such as one Button4 pre-filled, becomes the player's DraftSeat. An unknown pod number only
    ''' beeps; no free row within the limit shows a message.
    ''' </summary>
    Private Sub ListBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Dim m As Integer, u1 As Integer, huskrow As Integer, NevrNb As Integer, Ri As Integer, k As Integer
        On Error Resume Next
        If Not IsNumeric(TextBox1.Text) Then System.Media.SystemSounds.Beep.Play() : TextBox1.Focus() : Exit Sub
        huskrow = ListBox1.SelectedIndex
        NevrNb = GetItemData(ListBox1, Me.ListBox1.SelectedIndex)
        AxMSFlexGrid1.Row = 1
        Ri = Val(TextBox1.Text)
        m = 0
        With AxMSFlexGrid1
            .Redraw = False
            .Col = 0
            Do
                m += 1
                If m = .Rows Then
                    System.Media.SystemSounds.Beep.Play()
                    .Redraw = True
                    Exit Sub
                End If
                .Row = m
            Loop Until Val(.Text) = Ri
            m = m - 1 : k = 0 : .Col = 5
            Do
                m += 1 : k += 1 : If k > PodSize - 1 Then Exit Do
                .Row = m
            Loop Until IsNumeric(.Text) = False
            If k <= PodSize - 1 Then
                .Col = 2 : .Text = Players(NevrNb).FullName
                .Col = 3
                If FO(nx).SwissSpreadCode Then
                    .Text = UCase(Players(NevrNb).ScCode)
                Else
                    .Text = ""
                End If
                .Col = 4 : .Text = Players(NevrNb).Points.ToString
                .Col = 5 : .Text = NevrNb.ToString
                .Col = 1
                If Val(.Text) > 0 Then Players(NevrNb).DraftSeat = Val(.Text)
                Me.ListBox1.Items.RemoveAt(huskrow)
                u1 += 1
                .RowSel = .Row : .Col = 1 : .ColSel = 5
                ' Errors while scrolling the grid to the new row go to FehlerL1, which repeats the
                ' scroll and selection with errors ignored. The player is already placed by then.
                On Error GoTo FehlerL1
                .Redraw = True
                Application.DoEvents()
                .TopRow = .Row
            Else
                System.Media.SystemSounds.Beep.Play() : MsgBox(langL(868, 1), MsgBoxStyle.Exclamation)
            End If
            .Redraw = True
            Exit Sub
FehlerL1:
            Err.Clear()
            On Error Resume Next
            .Redraw = True
            Application.DoEvents()
            .TopRow = .Row
            .Col = 1 : .RowSel = .Row : .ColSel = 5
            .Redraw = True
        End With
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        FO(nx).podseat = 0
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        FO(nx).podseat = 1
    End Sub

    ''' <summary>
    ''' Ranked seating is refused while kampf is 0; the choice falls back to RadioButton1, whose
    ''' handler sets podseat 0.
    ''' </summary>
    Private Sub RadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If FO(nx).kampf = 0 Then System.Media.SystemSounds.Beep.Play() : RadioButton1.Checked = True : Exit Sub
        FO(nx).podseat = 2
    End Sub

    Private Sub RadioButton4_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.MouseHover
        ' The tooltip text matches the fixed order for a pod of 8, the same as X3 in Button6.
        ToolTip1.SetToolTip(RadioButton4, " 1-4-6-3-7-2-8-5 ")
    End Sub

    ''' <summary>
    ''' Moves the scroll bar to the typed pod number when it lies between 1 and FO(nx).pods; a
    ''' larger number sets the bar to the last pod. Setting Value raises ValueChanged, not Scroll,
    ''' so the grid moves only through VScrollBar1_Scroll.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        If FO(nx).pods > 0 Then
            If Val(TextBox1.Text) > 0 Then
                If Val(TextBox1.Text) <= FO(nx).pods Then
                    If Val(TextBox1.Text) <= VScrollBar1.Maximum Then VScrollBar1.Value = Val(TextBox1.Text)
                Else
                    VScrollBar1.Maximum = FO(nx).pods
                    VScrollBar1.Value = FO(nx).pods
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicking the box empties it for a new pod number.
    ''' </summary>
    Private Sub TextBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.Click
        TextBox1.Text = ""
    End Sub

    ''' <summary>
    ''' Scrolls the grid so that the pod numbered by the scroll value is the top row. Value 1 shows
    ''' row 1; any other value is searched for in column 0 from row 4 down, and if no row matches,
    ''' only TextBox1 is updated. Writing TextBox1 runs TextBox1_TextChanged, which sets the same
    ''' value back. Errors go to FehlerL1, which shows the first row and selects the last one.
    ''' </summary>
    Private Sub VScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScrollBar1.Scroll
        On Error GoTo FehlerL1
        With AxMSFlexGrid1
            .Redraw = False
            If FO(nx).pods > 0 Then
                VScrollBar1.Maximum = FO(nx).pods
                VScrollBar1.Minimum = 1
                If VScrollBar1.Value = 1 Then
                    .TopRow = 1
                    TextBox1.Text = VScrollBar1.Value.ToString
                Else
                    .Row = 3
                    .Col = 0
                    Do
                        If .Row < .Rows - 1 Then
                            .Row += 1
                            If Val(.Text) = VScrollBar1.Value Then
                                .TopRow = .Row : .Redraw = True
                                If Val(TextBox1.Text) <> VScrollBar1.Value Then
                                    TextBox1.Text = VScrollBar1.Value.ToString
                                End If
                                Exit Do
                            End If
                        Else
                            If Val(TextBox1.Text) <> VScrollBar1.Value Then
                                TextBox1.Text = VScrollBar1.Value.ToString
                            End If
                            Exit Do
                        End If
                    Loop
                End If
            End If
            .Redraw = True
            Exit Sub
        End With
FehlerL1:
        Err.Clear()
        On Error Resume Next
        With AxMSFlexGrid1
            .Redraw = False
            TextBox1.Text = VScrollBar1.Value.ToString
            .TopRow = 1 : .Row = .Rows - 1
            .Redraw = True
        End With
    End Sub

    Private Sub Button7_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.MouseHover
        ToolTip1.SetToolTip(Button7, "F1")
    End Sub

    ''' <summary>
    ''' Clicking the form body gives it the focus.
    ''' </summary>
    Private Sub frmMakePods_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Focus()
    End Sub
End Class
