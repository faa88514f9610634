' Lets the operator enter an event's pairings, results and finishing order by hand, and save them.
' Enrolled players appear in ListBox1; picking one and then clicking a name cell in AxMSFlexGrid2
' places that player in a round. Each round takes rsg consecutive rows, and hidden columns 4 and 5
' keep the player indices behind the visible names. Button1 turns the grid back into Matches and
' FO, then writes the finishing order from AxMSFlexGrid3 to the finish file; Button4 first derives
' points from the grid to rebuild that order and then runs Button1. FileDirty and FinishOrder
' track unsaved grid edits and whether the finishing order still follows the grid, and every close
' path checks both.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Public Class frmManual
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Hidden helper list: items are added unsorted with the player index as item data, then Sorted
    ''' is switched on so the later GetItemData calls read the indices in PIN, name or points order.
    ''' </summary>
    Dim lbox As New ListBox
    ''' <summary>
    ''' True while frmManual_Load runs, so the Activated event raised by Me.Show() there does not
    ''' call SetGrid2 before rsg is set.
    ''' </summary>
    Dim startup As Boolean = False
    ''' <summary>
    ''' Set by edits in AxMSFlexGrid2 and cleared only when Button1 finishes; the closing, Button2
    ''' and Escape paths ask to save while it is set.
    ''' </summary>
    Dim FileDirty As Boolean = False
    ''' <summary>
    ''' True when AxMSFlexGrid3 holds an order read from the file, rebuilt by Button4 or rearranged
    ''' by dragging; edits in AxMSFlexGrid2 reset it, and closing then runs Button4 so points and
    ''' order follow the edited results.
    ''' </summary>
    Public FinishOrder As Boolean = False

    ''' <summary>
    ''' Name of the player last picked in ListBox1 (PlayNo holds the index); the grid click that
    ''' places the player clears both, so each pick fills one cell.
    ''' </summary>
    Dim dName As String
    ''' <summary>
    ''' Row and column of the AxMSFlexGrid2 cell being edited, kept because the duplicate check and
    ''' the list search move .row and .col.
    ''' </summary>
    Dim huskrow As Integer
    ''' <summary>
    ''' Source row of a drag in AxMSFlexGrid3, 0 when no drag is pending.
    ''' </summary>
    Dim rk3 As Integer
    Dim huskcol As Integer
    Dim PlayNo As Integer
    ''' <summary>
    ''' Rows per round in AxMSFlexGrid2, set in frmManual_Load: half the enrolled players rounded
    ''' up, or 32 when none are enrolled.
    ''' </summary>
    Dim rsg As Integer

    ''' <summary>
    ''' Cells 0 to 2 of the row where a drag in AxMSFlexGrid3 started.
    ''' </summary>
    Dim husk31 As String
    Dim husk32 As String
    Dim husk33 As String
    ''' <summary>
    ''' Cells 0 to 2 of the drop row, held while the two rows swap.
    ''' </summary>
    Dim husk41 As String
    Dim husk42 As String
    Dim husk43 As String

    ''' <summary>
    ''' Returns False when player pnr already stands in column 4 or 5 of another row of round runde,
    ''' which spans rows (runde - 1) * rsg + 1 to runde * rsg; with rsg 4, round 2 checks rows 5 to
    ''' 8 and skips row rk. A message names the player only when pnr is above 0. With pnr 0 any
    ''' empty hidden cell matches, so the result is False with no message. On a duplicate, .row is
    ''' put back to rk and dName is cleared.
    ''' </summary>
    Function DupKontrol2(ByVal pnr As Integer, ByVal rk As Integer, ByVal runde As Integer) As Boolean
        On Error Resume Next
        Dim j As Integer
        With Me.AxMSFlexGrid2
            For j = (runde - 1) * rsg + 1 To (runde - 1) * rsg + rsg
                .row = j
                If .row <> rk Then
                    .col = 4
                    If Val(.Text) = pnr Then
                        DupKontrol2 = False
                        If pnr > 0 Then
                            .redraw = True
                            MsgBox(Players(pnr).FullName & langL(1917, 1), MsgBoxStyle.Exclamation)
                        End If
                        .row = rk
                        dName = ""
                        ' Redraw nach MsgBox
                        .redraw = True
                        DupKontrol2 = False
                        Exit Function
                    End If
                    .col = 5
                    If Val(.Text) = pnr Then
                        DupKontrol2 = False
                        If pnr > 0 Then
                            .redraw = True
                            MsgBox(Players(pnr).FullName & langL(1917, 1), MsgBoxStyle.Exclamation)
                        End If
                        .row = rk
                        dName = ""
                        DupKontrol2 = False
                        Exit Function
                    End If
                End If
            Next j
        End With
        ' Reached only when no other row of the round holds pnr.
        DupKontrol2 = True
    End Function

    ''' <summary>
    ''' Sizes AxMSFlexGrid2 and labels column 0 of each row with its round number; Button1 and the
    ''' mouse handler later read that number back from the label's last two characters. Columns 4
    ''' and 5 are only 5 wide, so the player indices stored there stay out of sight.
    ''' </summary>
    Private Sub SetGrid2()
        Dim r, n As Integer
        With Me.AxMSFlexGrid2
            .redraw = False
            .Cols = 6
            ' Example: 3 rounds with rsg 4 give 13 rows, with rounds 1 to 3 on rows 1-4, 5-8 and
            ' 9-12 below the header.
            .Rows = FO(nx).ar * rsg + 1
            .ScrollTrack = True
            .ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            .FixedRows = 1

            .ColWidth(0) = 800
            .ColWidth(1) = 1800
            .ColWidth(2) = 1800
            .ColWidth(3) = 850
            .ColWidth(4) = 5
            .ColWidth(5) = 5

            .ColAlignment(3) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter

            .Row = 0
            .col = 0
            .Text = ""
            .col = 1
            .Text = langL(24, 1)
            .col = 2
            .Text = langL(25, 1)
            .col = 3
            .Text = langL(26, 1) & "/Bye"

            .col = 0

            ' Row r * rsg + n is slot n of round r + 1; even r, that is rounds 1, 3 and 5, is
            ' coloured red and the others blue.
            For r = 0 To FO(nx).ar - 1
                For n = 1 To rsg
                    .row = r * rsg + n
                    .Text = langL(41, 1) & CStr(r + 1)
                    If r Mod 2 = 0 Then
                        .CellBackColor = Color.Red
                        .CellForeColor = System.Drawing.Color.White
                    Else
                        .CellBackColor = Color.Blue
                        .CellForeColor = System.Drawing.Color.White
                    End If
                Next n
            Next r
            .redraw = True
        End With
    End Sub
    ''' <summary>
    ''' Fills ListBox1 with the enrolled players whose Status is below 99, sorted by the PINmask
    ''' text through lbox and capped at 64 entries. When FO(nx).kampf is above 0, it then copies the
    ''' saved Matches into AxMSFlexGrid2 and the saved finishing order into AxMSFlexGrid3.
    ''' </summary>
    Private Sub in_ManualFiles()
        On Error Resume Next
        Dim h As Integer
        Dim fnr, l As Integer
        Dim z As Integer
        Dim ddate As Long
        Dim par As String

        Dim j As Integer

        If asp(nx) > 0 Then
            With lbox
                .Items.Clear()
                .Sorted = False
                z = 0
                For j = 1 To asp(nx)
                    If Players(j).Status < 99 And Players(j).Enrolled = 1 Then
                        .Items.Add(PINmask(Players(j).Sanct, j) & " " & Players(j).FullName)
                        ' Item data carries the player index; z follows the position of the new
                        ' item in the still unsorted list.
                        SetItemData(lbox, z, j)
                        z += 1
                    End If
                Next j
                .Sorted = True

                'Listbox1 nach Pin sortieren
                fnr = 1
                z = 0
                If .Items.Count > 0 Then
                    ListBox1.Items.Clear()
                    ListBox1.BeginUpdate()
                    For j = 0 To .Items.Count - 1
                        ListBox1.Items.Add(.Items(j))
                        SetItemData(ListBox1, z, GetItemData(lbox, j))
                        z += 1
                        ' Any listed player without a valid PIN shows Label4; this form never
                        ' hides it again.
                        If Not ValidPin(Players(GetItemData(lbox, j)).Sanct) Then
                            Label4.Visible = True
                        End If
                        fnr += 1
                        ' fnr starts at 1 and counts added entries, so the loop stops after the
                        ' 64th; the message appears only when more than 64 players are active.
                        If fnr > 64 Then
                            If Aktive(nx) > 64 Then
                                MsgBox(langL(1918, 1), MsgBoxStyle.Information)
                            End If
                            Exit For
                        End If
                    Next j


                    ListBox1.EndUpdate()
                End If
            End With
        End If
    
        'gegeneinander
        If FO(nx).kampf > 0 Then
            fnr = 1
            With AxMSFlexGrid2
                .redraw = False
                'gegeneinander
                For l = 1 To FO(nx).kampf
                    ' Each round's matches are written to consecutive rows from the first row
                    ' labelled with that round, slot by slot.
                    fnr = (l - 1) * rsg + 1
                    For h = 1 To 32
                        ' Slots whose match is 0 use no row, so gaps between saved slots close up
                        ' in the grid.
                        If Matches(nx, h, l).match > 0 Then
                            .row = fnr
                            If Matches(nx, h, l).a > 0 And Matches(nx, h, l).b > 0 Then
                                ' The side with the higher da/db goes into column 1, so the winner
                                ' always appears first whether a or b won; equal values are shown
                                ' as a draw, with a first and X in column 3.
                                If Matches(nx, h, l).da > Matches(nx, h, l).db Then
                                    .col = 1
                                    .Text = Players(Matches(nx, h, l).a).FullName
                                    .col = 4
                                    .Text = CStr(Matches(nx, h, l).a)
                                    .col = 2
                                    .Text = Players(Matches(nx, h, l).b).FullName
                                    .col = 5
                                    .Text = CStr(Matches(nx, h, l).b)
                                Else
                                    If Matches(nx, h, l).db > Matches(nx, h, l).da Then
                                        .col = 1
                                        .Text = Players(Matches(nx, h, l).b).FullName
                                        .col = 4
                                        .Text = CStr(Matches(nx, h, l).b)
                                        .col = 2
                                        .Text = Players(Matches(nx, h, l).a).FullName
                                        .col = 5
                                        .Text = CStr(Matches(nx, h, l).a)
                                    Else
                                        .col = 1
                                        .Text = Players(Matches(nx, h, l).a).FullName
                                        .col = 4
                                        .Text = CStr(Matches(nx, h, l).a)
                                        .col = 2
                                        .Text = Players(Matches(nx, h, l).b).FullName
                                        .col = 5
                                        .Text = CStr(Matches(nx, h, l).b)
                                        .col = 3
                                        .Text = "X"
                                    End If
                                End If

                                fnr += 1
                            ElseIf Matches(nx, h, l).a > 0 And Matches(nx, h, l).b = 0 Then
                                If Matches(nx, h, l).da = ByeNb Then
                                    .col = 1
                                    .Text = Players(Matches(nx, h, l).a).FullName
                                    .col = 4
                                    .Text = CStr(Matches(nx, h, l).a)

                                    .col = 3
                                    .Text = "Bye"
                                    fnr += 1
                                End If
                            End If

                        End If
                    Next h
                Next l
                .redraw = True
            End With

            ' From here, a failure to open or read the finish file jumps to fm10, leaving
            ' AxMSFlexGrid3 filled as far as it got and FinishOrder unchanged.
            On Error GoTo fm10

            'Listbox3 auslesen
            h = FreeFile()
            FileOpen(h, FileFinish(nx), OpenMode.Input)
            With AxMSFlexGrid3
                fnr = 1
                .redraw = False
                Do Until EOF(h)
                    ' Each line holds the sanction number and the name as Button1 writes them.
                    ' Column 1 gets the name and column 2 the index of the player with that
                    ' number and name, which Button1 needs to write the line again.
                    Input(h, ddate)
                    Input(h, par)
                    .row = fnr
                    .col = 1
                    .Text = par
                    For j = 1 To asp(nx)
                        ' Without a matching player, column 2 stays empty and Button1 leaves that
                        ' line out when it rewrites the file.
                        If Players(j).Sanct = ddate AndAlso Players(j).FullName = par Then
                            .col = 2
                            .Text = CStr(j)
                            Exit For
                        End If
                    Next j
                    fnr += 1
                    ' Stops at row 64, the last row of AxMSFlexGrid3.
                    If fnr > .Rows - 1 Then
                        Exit Do
                    End If
                Loop
                .redraw = True
            End With
            FileClose(h)
            ' The order just loaded counts as current, so closing does not rebuild it through
            ' Button4.
            FinishOrder = True
        End If
        Exit Sub
fm10:
        FileClose(h)

    End Sub

 
    ''' <summary>
    ''' Resizes and relabels AxMSFlexGrid2 on each activation after Load unless Goodbye is set;
    ''' because Button1 sets FO(nx).ar to the counted rounds, the next activation fits the grid to
    ''' those rounds.
    ''' </summary>
    Private Sub frmManual_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated

        If Goodbye Or startup Then

            Exit Sub
        End If
        SetGrid2()
    End Sub

    ''' <summary>
    ''' Clears fManual so Button2 can tell that the close went through.
    ''' </summary>
    Private Sub frmManual_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        fManual = Nothing

    End Sub

    ''' <summary>
    ''' Before closing, rebuilds the finishing order through Button4 when grid edits made it stale
    ''' and matches exist. Button4 ends by clicking Button1, which clears FileDirty once it
    ''' completes, so the save prompt below appears only when that path did not run or stopped
    ''' early.
    ''' </summary>
    Private Sub frmManual_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not Me.FinishOrder And FO(nx).kampf > 0 Then
            Button4.PerformClick()
        End If
        On Error Resume Next
        Dim k As MsgBoxResult
        If Not Goodbye Then
            If FileDirty Then
                ' AbortRetryIgnore (2) plus OKCancel (1) gives 3, the YesNoCancel style: Yes saves
                ' through Button1, No closes without saving, Cancel keeps the form open.
                k = MsgBox(langL(1005, 1), MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question)
                If k = MsgBoxResult.Yes Then
                    Button1.PerformClick()
                ElseIf k = MsgBoxResult.Cancel Then
                    eventArgs.Cancel = True
                    Exit Sub
                End If

            End If
        End If
        If Not fInfo Is Nothing Then
            fInfo.Close()
        End If
        ' Re-enables the upload menu, which Button1 leaves disabled when it counted no rounds.
        H1.mnuDCIupload.Enabled = True

    End Sub

    ''' <summary>
    ''' Places and shows the form, translates the captions, computes rsg, builds both grids and
    ''' loads the saved data; startup stays True throughout, so the Activated event raised by
    ''' Me.Show() skips SetGrid2.
    ''' </summary>
    Private Sub frmManual_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Left = 30
        Me.Top = 20
        startup = True
        Me.Show()
        Count_Players()

        Label1.Text = langL(1911, 1)
        Label2.Text = langL(1912, 1)
        Label3.Text = langL(1913, 1)
        Label4.Text = langL(1914, 1)
        Label5.Text = langL(1915, 1)

        Cursor = Cursors.WaitCursor
        If LV > 1 Then
            Text = langL(1909, 1) 'manual entry
            GroupBox1.Text = langL(740, 1) 'players, 
            GroupBox2.Text = langL(410, 1)  'Matches, gegeneinander
            GroupBox3.Text = langL(1910, 1) 'finishing order
            GroupBox4.Text = langL(574, 1)
            Button1.Text = langL(651, 1)
            Button2.Text = langL(652, 1)
            Button3.Text = langL(1013, 1)
            Button4.Text = langL(1916, 1)
            Button5.Text = menusL(98)
            Button6.Text = menusL(95)
        End If
        System.Windows.Forms.Application.DoEvents()

        ' Example: 10 enrolled players give rsg 5 and 7 give 4, one row per pairing, with the odd
        ' player out on a bye row; 0 enrolled falls back to 32, the number of match slots Button1
        ' clears.
        If Enrolled(nx) = 0 Then
            rsg = 32
        ElseIf Enrolled(nx) Mod 2 = 0 Then
            rsg = Enrolled(nx) \ 2
        Else
            rsg = Enrolled(nx) \ 2 + 1
        End If

        SetGrid2()

        'Listbox3 für redefine finishing order
        With AxMSFlexGrid3
            .redraw = False
            ' A header plus 64 places, the same cap as ListBox1; column 0 holds points, column 1
            ' the name and the narrow column 2 the player index.
            .Cols = 3
            .Rows = 65
            .ScrollTrack = True
            .ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            .FixedRows = 1
            .ColWidth(0) = 600
            .ColWidth(1) = 1800
            .ColWidth(2) = 200

            .ColAlignment(0) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .Row = 0
            .col = 0
            .Text = langL(422, 1)
            .col = 1
            .Text = langL(34, 1)
            .redraw = True
        End With

        in_ManualFiles()

        ' With no eligible players nothing can be entered, so computing and saving are disabled
        ' and Label5 is shown.
        If ListBox1.Items.Count = 0 Then
            Label5.Visible = True
            Button4.Enabled = False
            Button1.Enabled = False
        End If
        startup = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Saves in three stages: counts the rounds filled in AxMSFlexGrid2 and stores them in FO,
    ''' rewrites Matches from the grid rows, then checks and writes the finishing order from
    ''' AxMSFlexGrid3 to FileFinish(nx). FO and Matches are already saved when the finishing-order
    ''' checks stop it, and FileDirty then stays set.
    ''' </summary>
    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        Dim ar, myslot As Integer
        Dim f, e As Integer
        Dim k As Long
        Dim p, l As Integer
        Dim h As Integer
        Dim yy As Integer    'finnr
        h = FO(nx).kampf
        ar = FO(nx).ar


        With AxMSFlexGrid2
            FO(nx).kampf = 0
            myslot = 1
            .redraw = False
            'Anzahl der Kämpfe feststellen
            For f = 1 To .Rows - 1
                .row = f
                .col = 1
                If Len(.Text) > 0 Then
                    .col = 2
                    If Len(.Text) > 0 Then
                        .col = 0
                        If Val(Strings.Right(.Text, 2)) <= FO(nx).kampf + 1 Then
                            FO(nx).kampf = CInt(Val(Strings.Right(.Text, 2)))
                        Else
                            MsgBox(langL(1919, 1), MsgBoxStyle.Information)
                            FO(nx).kampf = h
                            .redraw = True
                            Exit Sub
                        End If
                    Else
                        .col = 3
                        If String.Compare(.Text, "Bye", True) = 0 Then
                            .col = 0
                            If Val(Strings.Right(.Text, 2)) <= FO(nx).kampf + 1 Then
                                FO(nx).kampf = CInt(Val(Strings.Right(.Text, 2)))
                            Else
                                MsgBox(langL(1919, 1), MsgBoxStyle.Information)
                                FO(nx).kampf = h
                                .redraw = True
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            Next f
        End With
        H1.mnuDCIupload.Enabled = False

        ' Stops when no row counted; mnuDCIupload stays disabled in that case.
        If FO(nx).kampf <= 0 Then
            MsgBox(langL(2084, 1), MsgBoxStyle.Information)
            AxMSFlexGrid2.redraw = True
            Exit Sub
        End If

        H1.mnuDCIupload.Enabled = True
        'neue Anzahl Kämpfe eintragen
        FO(nx).program = FO(nx).kampf
        FO(nx).ar = FO(nx).kampf
        For f = 1 To FO(nx).kampf
            ' Each round gets a timestamp built from event_date: "20" plus its last two
            ' characters, then characters 1-2 and 4-5, and hour 8 + f, so round 1 gets 09:00:00
            ' and round 3 gets 11:00:00.
            TimeStampPair(nx, f) = "20" & VB6.Format(Val(Strings.Right(FO(nx).event_date, 2)), "00") & "-" & Mid(FO(nx).event_date, 1, 2) & "-" & Mid(FO(nx).event_date, 4, 2) & "T" & VB6.Format(7 + 1 + f, "00") & ":00:00"
           
        Next f
        SaveFO()

        ' All 32 slots of every round are cleared before the grid is written back, so slots
        ' dropped from the grid do not survive.
        If asp(nx) > 0 Then
            For e = 1 To 32
                For k = 1 To MaxRounds
                    Matches(nx, e, k).match = 0
                    Matches(nx, e, k).a = 0
                    Matches(nx, e, k).b = 0
                    Matches(nx, e, k).da = 0
                    Matches(nx, e, k).db = 0
                    Matches(nx, e, k).dd = 0
                Next k
            Next e
        End If

        With AxmsFlexGrid2
            'Eintragen der Ergebnisse in Matches
            p = 0
            myslot = 0
            For f = 1 To .Rows - 1
                .row = f
                .col = 0
                ' The round number comes from the row label; when it rises, slot numbering
                ' restarts, so the first filled row of each round gets slot 1 and each further row
                ' with a player in column 4 gets the next slot.
                l = CInt(Val(Strings.Right(.Text, 2)))
                If l > p Then
                    p = l
                    myslot = 1
                End If
                .col = 4
                ' Only rows with a player index in column 4 become matches; rows with an empty
                ' column 1 use no slot.
                If Val(.Text) > 0 Then
                    Matches(nx, myslot, l).match = myslot

                    Matches(nx, myslot, l).a = Val(.Text)

                    .col = 5
                    If Val(.Text) > 0 Then
                        Matches(nx, myslot, l).b = Val(.Text)

                        ' X stores a draw as 1:1. Otherwise column 1 is the winner and scores 1:0
                        ' for Miniature events and 2:0 for others; in_ManualFiles reads either
                        ' back as a win because da is larger.
                        .col = 3
                        If .Text = "X" Then

                            Matches(nx, myslot, l).da = 1
                            Matches(nx, myslot, l).db = 1
                        Else
                            If FO(nx).Miniature Then
                                Matches(nx, myslot, l).da = 1
                                Matches(nx, myslot, l).db = 0
                            Else
                                Matches(nx, myslot, l).da = 2
                                Matches(nx, myslot, l).db = 0
                            End If

                        End If
                        myslot += 1
                    Else
                        .col = 3
                        ' A lone player marked Bye becomes a bye, with ByeNb in da; a lone player
                        ' without Bye is cleared, yet the slot number still advances.
                        If String.Compare(.Text, "Bye", True) = 0 Then
                            Matches(nx, myslot, l).b = 0
                            Matches(nx, myslot, l).da = ByeNb
                        Else
                            Matches(nx, myslot, l).match = 0
                            Matches(nx, myslot, l).a = 0
                        End If
                        myslot += 1

                    End If
                End If
            Next f
            SaveMatches()
            .redraw = True
        End With

        With AxMSFlexGrid3
            'finishing order ausschreiben
            .redraw = False
            yy = 0
            .col = 0

            ' Points in column 0 must not rise from one row to the next; empty rows read as 0, so
            ' trailing empty places pass. Example: 9, 6, 6, 0 passes, while swapping the first and
            ' third rows gives 6, 6, 9 and is rejected, so a swap between rows with different
            ' points fails here.
            For f = 1 To .Rows - 1
                .row = f
                If f > 1 Then
                    If Val(.Text) > yy Then
                        MsgBox(langL(1920, 1), MsgBoxStyle.Exclamation)
                        .redraw = True
                        Exit Sub
                    Else
                        yy = CInt(Val(.Text))
                    End If

                Else
                    yy = CInt(Val(.Text))
                End If
            Next f

            .row = 1
            .col = 1

            ' An empty first place means there is no order to write, and the file is left
            ' untouched.
            If Len(.Text) = 0 Then
                MsgBox(langL(2089, 1), MsgBoxStyle.Information)
                .redraw = True
                Exit Sub
            End If

            .row = 1
            .col = 1
            If Len(.Text) > 0 Then
                h = FreeFile()
                FileOpen(h, FileFinish(nx), OpenMode.Output)
                For f = 1 To .Rows - 1
                    .row = f
                    .col = 2
                    ' Each row with a player index is written as sanction number and name, the
                    ' pair in_ManualFiles reads back; rows without an index are dropped.
                    If Val(.Text) > 0 Then
                        k = Players(CInt(Val(.Text))).Sanct
                        .col = 1
                        WriteLine(h, k, .Text)
                    End If
                Next
                FileClose(h)
            End If
            .redraw = True
        End With
        FileDirty = False
        MsgBox(langL(1921, 1), MsgBoxStyle.Information)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Offers to save, closes the form and then, when the close went through, clicks H1.mnuClose.
    ''' </summary>
    Private Sub Button2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        Dim antwort As MsgBoxResult
        ' Same Yes/No/Cancel prompt as FormClosing; No leaves FileDirty set, so FormClosing asks a
        ' second time.
        If FileDirty Then
            antwort = MsgBox(langL(1005, 1), MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question)
            If antwort = MsgBoxResult.Yes Then
                Button1.PerformClick()
            ElseIf antwort = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If
        Me.Close()
        ' Cancel in the closing prompt keeps the window, and the event, open.
        If Not fManual Is Nothing Then Exit Sub
        ' Repeats the rebuild FormClosing does when the finishing order is still stale.
        If Not Me.FinishOrder And FO(nx).kampf > 0 Then
            Button4.PerformClick()
        End If
        H1.mnuClose.PerformClick()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Opens the shared fInfo window as an MDI child of H1, creating it only when none exists, and
    ''' shows the help text in it.
    ''' </summary>
    Private Sub Button3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button3.Click
        On Error Resume Next
        If fInfo Is Nothing Then
            fInfo = New frmInfo
            fInfo.MdiParent = H1
        End If
        fInfo.TextBox1.Text = langL(1922, 1)
        fInfo.Show()

    End Sub

    ''' <summary>
    ''' Scores every player from AxMSFlexGrid2, ranks the enrolled players by those points into
    ''' AxMSFlexGrid3 and saves everything through Button1.
    ''' </summary>
    Private Sub Button4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button4.Click
        Dim str1, str2 As String
        Dim fnr, pnr As Integer
        Dim j As Integer
        Dim i As Integer

        If asp(nx) = 0 Then Exit Sub
        With AxMSFlexGrid2
            .redraw = False
            For i = 1 To asp(nx)
                Players(i).Points = 0
            Next i
            ' Column 4 earns 3 points per row, for a win or a bye. For a draw, the column 4 player
            ' gives back 2 and the column 5 player gains 1, so both end with 1; the loser of a
            ' decided match gains nothing. Example: two wins, a draw and a loss give 3 + 3 + 1 + 0
            ' = 7.
            For j = 1 To .Rows - 1
                .row = j
                .col = 4
                str1 = .Text
                If Val(.Text) > 0 Then
                    Players(Val(.Text)).Points += 3
                    .col = 5
                    str2 = .Text
                    If Val(.Text) > 0 Then
                        .col = 3
                        If .Text = "X" Then
                            Players(CInt(Val(str1))).Points -= 2
                            Players(CInt(Val(str2))).Points += 1
                        End If

                    End If
                End If
            Next j
            .redraw = True
            SavePlayers()
        End With

        With lbox
            .Items.Clear()
            .Sorted = False
            .BeginUpdate()
            fnr = 0
            For i = 1 To asp(nx)
                If Players(i).Status < 99 And Players(i).Enrolled = 1 Then
                    ' Points are padded to two characters so that sorting the text matches numeric
                    ' order from 0 to 99, for example " 7" before "12".
                    .Items.Add(String.Format("{0,2}", CStr(Players(i).Points)))
                    SetItemData(lbox, fnr, i)
                    fnr += 1
                End If
            Next i
            .Sorted = True
            .EndUpdate()
        End With

        'In Listbox3 umschreiben
        If lbox.Items.Count > 0 Then
            fnr = 1
            With AxMSFlexGrid3
                .redraw = False
                ' Reading lbox from its end puts the highest points on row 1.
                For j = lbox.Items.Count - 1 To 0 Step -1
                    ' Stops after row 64, the last row of grid3, as in_ManualFiles does.
                    If fnr > .Rows - 1 Then Exit For
                    pnr = GetItemData(lbox, j)
                    .row = fnr
                    .col = 0
                    .Text = CStr(Players(pnr).Points)
                    .col = 1
                    .Text = Players(pnr).FullName
                    .col = 2
                    .Text = CStr(pnr)
                    fnr += 1
                Next j
                .redraw = True
            End With

            ' Saves the matches and the new order in one go, which keeps the finish file in step
            ' with the grid whenever FormClosing or Button2 take this path.
            Button1.PerformClick()

        End If

        Me.FinishOrder = True

    End Sub

    ''' <summary>
    ''' Reloads ListBox1 from the current player data, sorted by the PINmask text, with the same
    ''' 64-entry cap and Label4 check as in_ManualFiles.
    ''' </summary>
    Private Sub Button5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button5.Click
        On Error Resume Next
        Dim h As Integer
        Dim j As Integer
        Dim z As Integer

        Count_Players()

        If asp(nx) > 0 Then
            With lbox
                .Items.Clear()
                .Sorted = False
                z = 0
                For j = 1 To asp(nx)
                    If Players(j).Status < 99 And Players(j).Enrolled = 1 Then
                        .Items.Add(PINmask(Players(j).Sanct, j) & " " & Players(j).FullName)
                        SetItemData(lbox, z, j)
                        z += 1
                    End If
                Next j
                .Sorted = True

                'Listbox1 nach Pin sortieren
                h = 1
                z = 0
                ListBox1.Items.Clear()
                If .Items.Count > 0 Then
                    For j = 0 To .Items.Count - 1
                        ListBox1.Items.Add(.Items(j))
                        SetItemData(ListBox1, z, GetItemData(lbox, j))
                        z += 1
                        If Not ValidPin(Players(GetItemData(lbox, j)).Sanct) Then
                            Label4.Visible = True
                        End If
                        h += 1
                        If h > 64 Then
                            If Aktive(nx) > 64 Then
                                MsgBox(langL(1918, 1), MsgBoxStyle.Information)
                            End If

                            Exit For
                        End If

                    Next j
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Same as Button5 but sorted by name: lbox holds names only for sorting, and the PIN is added
    ''' again as each entry is copied to ListBox1.
    ''' </summary>
    Private Sub Button6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button6.Click
        On Error Resume Next
        Dim fnr As Integer
        Dim h As Integer
        Dim j As Integer
        Dim z As Integer
        Dim pnr As Integer
        Count_Players()

        If asp(nx) > 0 Then
            With lbox
                .Items.Clear()
                .Sorted = False
                .BeginUpdate()
                fnr = 0
                For j = 1 To asp(nx)
                    If Players(j).Status < 99 And Players(j).Enrolled = 1 Then
                        .Items.Add(Players(j).FullName)
                        SetItemData(lbox, fnr, j)
                        fnr += 1
                    End If
                Next j
                .Sorted = True
                .EndUpdate()
                'Listbox1 nach Pin sortieren
                h = 1
                z = 0
                ListBox1.Items.Clear()
                If .Items.Count > 0 Then
                    ListBox1.BeginUpdate()
                    For j = 0 To .Items.Count - 1
                        pnr = GetItemData(lbox, j)
                        ListBox1.Items.Add(PINmask(Players(pnr).Sanct, pnr) & " " & Players(pnr).FullName)
                        SetItemData(ListBox1, z, pnr)
                        z += 1
                        If Not ValidPin(Players(pnr).Sanct) Then
                            Label4.Visible = True
                        End If
                        h += 1
                        If h > 64 Then
                            If Aktive(nx) > 64 Then
                                MsgBox(langL(1918, 1), MsgBoxStyle.Information)
                            End If

                            Exit For
                        End If

                    Next j
                    ListBox1.EndUpdate()
                End If
            End With
        End If

    End Sub

    Private Sub frmManual_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.GotFocus
        AxMSFlexGrid2.redraw = True
    End Sub


    ''' <summary>
    ''' F1 opens help through Button3; Escape offers to save and then leaves through Button2, which
    ''' asks again if No left FileDirty set.
    ''' </summary>
    Private Sub frmManual_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Helpfile bei F1
        Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            eventArgs.Handled = True
            Button3.PerformClick()
        Else
            '**********Keyboard Auswertung***************************
            '   * Closing this Screen with ESC
            '   ********************************************************
            If KeyCode = 27 Then
                eventArgs.Handled = True
                On Error Resume Next
                Dim a As MsgBoxResult
                If FileDirty Then
                    a = MsgBox(langL(1005, 1), MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question)
                    If a = MsgBoxResult.Yes Then
                        Button1.PerformClick()
                    ElseIf a = MsgBoxResult.Cancel Then
                        Exit Sub
                    End If


                End If
                Button2.PerformClick()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Records the picked player for the next click in AxMSFlexGrid2; no selection or item data 0
    ''' clears the pick.
    ''' </summary>
    Private Sub ListBox1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ListBox1.Click
        On Error Resume Next
        With ListBox1
            If .SelectedIndex >= 0 Then
                If GetItemData(ListBox1, .SelectedIndex) > 0 Then
                    dName = Players(GetItemData(ListBox1, .SelectedIndex)).FullName
                    PlayNo = GetItemData(ListBox1, .SelectedIndex)
                Else
                    dName = ""
                    PlayNo = 0
                End If
            Else
                dName = ""
                PlayNo = 0
            End If
        End With
    End Sub

    ''' <summary>
    ''' A player without a valid PIN cannot be placed, because PlayNo is reset and the next grid
    ''' click places nothing. Otherwise, after all highlights are removed, every name cell holding
    ''' the picked player, found through hidden columns 4 and 5, is highlighted in blue.
    ''' </summary>
    Private Sub ListBox1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseUp
        On Error Resume Next
        Dim j As Integer
        If ListBox1.Items.Count = 0 Then Exit Sub
        If ListBox1.SelectedIndex < 0 Then Exit Sub

        If Not ValidPin(Players(GetItemData(ListBox1, ListBox1.SelectedIndex)).Sanct) Then
            MsgBox(langL(1043, 1), MsgBoxStyle.Information)
            PlayNo = 0
            Exit Sub
        End If

        With AxMSFlexGrid2
            .redraw = False
            'zurücksetzen
            For j = 1 To .Rows - 1
                .row = j
                .col = 1
                .CellBackColor = SystemColors.Window
                .CellForeColor = SystemColors.WindowText
                .col = 2
                .CellBackColor = SystemColors.Window
                .CellForeColor = SystemColors.WindowText
            Next
            'farbig markieren

            For j = 1 To .Rows - 1
                .row = j
                .col = 4
                If PlayNo = Val(.Text) Then
                    .col = 1
                    .CellBackColor = Color.Blue
                    .CellForeColor = System.Drawing.Color.White
                End If
                .col = 5
                If PlayNo = Val(.Text) Then
                    .col = 2
                    .CellBackColor = Color.Blue
                    .CellForeColor = System.Drawing.Color.White
                End If
            Next j
            .redraw = True
        End With
    End Sub

    ''' <summary>
    ''' Edits AxMSFlexGrid2: the right button clears the clicked cell, a left click on a name cell
    ''' places the player picked in ListBox1, and a left click on column 3 switches the result
    ''' marker.
    ''' </summary>
    Private Sub AxMSFlexGrid2_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent) Handles AxMSFlexGrid2.MouseDownEvent
        'right-button = 2, left-button = 1, middle-button = 3
        On Error Resume Next
        Dim j, ii, ar As Integer
        If fDCImatches IsNot Nothing Then
            fDCImatches.Close()
        End If

        ' Right click empties the clicked cell in any column. For columns below 3 it also empties
        ' the X/Bye marker, and for a name it empties the hidden index beside it, so that side no
        ' longer counts.
        If eventArgs.button = VB6.MouseButtonConstants.RightButton Then
            With AxMSFlexGrid2
                .redraw = False
                .row = .MouseRow
                .col = .MouseCol
                huskcol = .col
                .Text = ""

                If .col < 3 Then
                    .col = 3
                    .Text = ""
                End If
                If huskcol = 1 Then
                    .col = 4
                    .Text = ""
                ElseIf huskcol = 2 Then
                    .col = 5
                    .Text = ""
                End If

                .redraw = True
            End With
            FileDirty = True
            Me.FinishOrder = False
            Exit Sub
        End If

        If eventArgs.button <> VB6.MouseButtonConstants.LeftButton Then Exit Sub
        With AxMSFlexGrid2
            .redraw = False
            .row = .MouseRow
            .col = .MouseCol
            If .row > 0 And (.col = 1 Or .col = 2) Then
                huskcol = .col
                huskrow = .row
                'first remove eventual attributes
                For ii = 1 To .Rows - 1
                    .row = ii
                    .col = 1
                    .CellBackColor = SystemColors.Window
                    .CellForeColor = SystemColors.WindowText
                    .col = 2
                    .CellBackColor = SystemColors.Window
                    .CellForeColor = SystemColors.WindowText
                Next
                .row = huskrow
                If huskcol = 1 Then
                    .col = 4
                ElseIf huskcol = 2 Then
                    .col = 5
                End If
                ' Selects in ListBox1 the player already in the clicked cell, if there is one.
                For ii = 0 To ListBox1.Items.Count - 1
                    If GetItemData(ListBox1, ii) = Val(.Text) Then
                        ListBox1.SelectedIndex = ii
                        Exit For
                    End If
                Next

                .row = huskrow
                .col = 0
                ar = CInt(Val(Strings.Right(.Text, 2)))
                .col = huskcol
                j = .row
                ' A player already used in another row of the same round is refused, and the pick
                ' is dropped.
                If Not DupKontrol2(PlayNo, j, ar) Then
                    .redraw = True
                    dName = ""
                    PlayNo = 0
                    Exit Sub
                End If

                .row = huskrow
                .col = huskcol
                If PlayNo > 0 Then
                    .Text = dName
                    FileDirty = True
                    'now check if twice the same player, spelled first time from list, second time manually
                    If .col = 1 Then
                        .col = 4
                        .Text = CStr(PlayNo)

                        .col = 5
                        ' The same player on both sides of one row is refused, and the newly
                        ' placed side is emptied again.
                        If PlayNo = Val(.Text) Then
                            If PlayNo > 0 Then
                                MsgBox(langL(1923, 1) & Players(PlayNo).FullName, MsgBoxStyle.Exclamation)
                            End If
                            .col = 1
                            .Text = ""
                            .col = 4
                            .Text = ""
                        Else
                            .col = 1
                        End If
                    ElseIf .col = 2 Then
                        .col = 5
                        .Text = CStr(PlayNo)
                        .col = 4
                        If PlayNo = Val(.Text) Then
                            If PlayNo > 0 Then
                                MsgBox(langL(1923, 1) & Players(PlayNo).FullName, MsgBoxStyle.Exclamation)
                            End If


                            .col = 2
                            .Text = ""
                            .col = 5
                            .Text = ""
                        Else
                            ' With a second player placed, a Bye marker no longer applies.
                            .col = 3
                            If .Text = "Bye" Then
                                .Text = ""
                            End If
                            .col = 2

                        End If


                    End If
                    dName = ""
                    PlayNo = 0
                End If

            ' Column 3 click: an existing X or Bye is removed, leaving a decided result; otherwise
            ' two names give X and a name in column 1 alone gives Bye. With column 1 empty,
            ' nothing changes.
            ElseIf .row > 0 And .col = 3 Then
                .col = 3
                If .Text = "X" OrElse .Text = "Bye" Then
                    .Text = ""
                    FileDirty = True
                    .redraw = True
                    Exit Sub
                End If
                .col = 1
                If Len(.Text) > 0 Then
                    .col = 2
                    If Len(.Text) > 0 Then
                        .col = 3
                        If .Text = "" Then
                            .Text = "X"
                            FileDirty = True
                        End If
                    Else
                        .col = 3

                        .Text = "Bye"
                        FileDirty = True
                    End If
                End If
            End If
            .redraw = True
        End With
        ' Every left click, even one that changes nothing, marks the finishing order stale.
        FinishOrder = False
        Exit Sub

    End Sub

    ''' <summary>
    ''' Remembers the pressed row and its three cells as the source of a drag to another row.
    ''' </summary>
    Private Sub AxMSFlexGrid3_MouseDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent) Handles AxMSFlexGrid3.MouseDownEvent
        'right-button = 2 ,left-button = 1, middle-button = 3
        On Error Resume Next
        If eventArgs.button <> VB6.MouseButtonConstants.LeftButton Then Exit Sub
        With AxMSFlexGrid3
            .redraw = False
            .row = .MouseRow
            rk3 = .row
            .col = 0
            husk31 = .Text
            .col = 1
            husk32 = .Text
            .col = 2
            husk33 = .Text
            .redraw = True
        End With

    End Sub

    ''' <summary>
    ''' On release over a row whose column 0 is filled, swaps the whole source and target rows;
    ''' Button1 later checks that points still fall down the list.
    ''' </summary>
    Private Sub AxMSFlexGrid3_MouseUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSFlexGridLib.DMSFlexGridEvents_MouseUpEvent) Handles AxMSFlexGrid3.MouseUpEvent
        'right-button = 2  ,left-button = 1, middle-button = 3
        On Error Resume Next
        If eventArgs.button <> VB6.MouseButtonConstants.LeftButton Then Exit Sub
        With AxMSFlexGrid3
            .redraw = False
            If .MouseRow > 0 Then
                .row = .MouseRow
                ' All three source cells must be filled. Rows read back from the finish file carry
                ' no points, so they cannot be moved until Button4 rebuilds the list.
                If Val(rk3) > 0 AndAlso Len(husk31) > 0 AndAlso Len(husk32) > 0 AndAlso Len(husk33) > 0 Then
                    .col = 0
                    If Len(.Text) > 0 Then
                        husk41 = .Text
                        .col = 1
                        husk42 = .Text
                        .col = 2
                        husk43 = .Text
                        .Text = husk33
                        .col = 1
                        .Text = husk32
                        .col = 0
                        .Text = husk31
                        .row = rk3
                        .col = 0
                        .Text = husk41
                        .col = 1
                        .Text = husk42
                        .col = 2
                        .Text = husk43
                        rk3 = 0
                        husk31 = ""
                        husk32 = ""
                        husk33 = ""
                        husk41 = ""
                        husk42 = ""
                        husk43 = ""
                    Else
                        ' Drop target without points: the pending drag is discarded.
                        rk3 = 0
                        husk31 = ""
                        husk32 = ""
                        husk33 = ""
                    End If
                End If
            End If
            .redraw = True
        End With
        ' Set even when no swap happened, so closing keeps the order in AxMSFlexGrid3 instead of
        ' rebuilding it.
        FinishOrder = True

    End Sub

    Private Sub frmManual_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Click
        Me.Focus()
    End Sub
End Class
