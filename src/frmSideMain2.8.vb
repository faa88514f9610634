' Handles the user actions of a tournament editing form: deleting and finding tournaments, moving,
' removing and marking players in the grid, choosing judges, entering player pins and starting
' printouts. SEturn holds one record per tournament at indexes 1 to ast. The current index lives
' in both Text4 and VScrollBar1, whose change handlers keep each other in step and reload the
' grid. AxMSFlexGrid1 shows the current tournament, with player rows 1, 2, 4, 5, 7, 8, 10 and 11
' and further paired rows from 13 to 20; a left drag is split across MouseDown and MouseUp, which
' share the HuskPin1/HuskPin2 fields to swap two rows. Grid changes are followed by calls to
' gem_deltS and gem_Ldelt, preceded by gem_Lturn when the tournament record itself changed, and
' many handlers use On Error Resume Next, so a failing step is skipped rather than ending the
' handler.
Imports System.Data.OleDb
Imports RichTextBoxPrintCtrl
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility.VB6


Partial Public Class frmSideMain2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Deletes the tournament whose index is in Text4. Status 2 refuses, and status 1 asks first;
    ''' when a fee is recorded and any "OK" is in column 4, it asks again and logs the deletion.
    ''' Only the last index actually shrinks SEturn, and any other index stays as a blank slot.
    ''' Example: with ast 5, deleting 5 leaves ast 4, while deleting 3 keeps ast 5 with slot 3
    ''' zeroed; deleting the only tournament clears its grid but keeps ast at 1.
    ''' </summary>
    Private Sub Command8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command8.Click
        '                                                                           Delete Event/Tournament
        On Error Resume Next
        ' With no tournaments there is nothing to delete, and SEturn(Nr) below would not be a
        ' valid record.
        If ast = 0 Then Exit Sub
        Dim Lh, Fj As Integer
        Dim MsgRetur As MsgBoxResult
        Dim Nr As Integer = Val(Text4.Text)
        ' Goodbye is True only for the span of these six Close calls and is reset right after, so
        ' any code reading it sees True only during this shutdown.
        Goodbye = True
        If Not fAllEv Is Nothing Then fAllEv.Close()
        If Not fRunEv Is Nothing Then fRunEv.Close()
        If Not fSideSummary Is Nothing Then fSideSummary.Close()
        If Not fPlayerMaster Is Nothing Then fPlayerMaster.Close()
        If Not fJudgeLoad Is Nothing Then fJudgeLoad.Close()
        If Not fOpenEv Is Nothing Then fOpenEv.Close()
        Goodbye = False
        If SEturn(Nr).status = 1 Then
            System.Media.SystemSounds.Beep.Play()
            MsgRetur = MsgBox(langL(1168, 1), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If MsgRetur = MsgBoxResult.Yes Then
                If SEturn(Nr).fee > 0 Then
                    With AxMSFlexGrid1
                        .Redraw = False
                        .Col = 4
                        ' Only the first row carrying "OK" matters: one confirmation and one log
                        ' line cover the whole tournament, and Exit For then ends the scan.
                        For Lh = 1 To 20
                            .Row = Lh
                            If .Text = "OK" Then
                                MsgRetur = MsgBox(langL(1171, 1), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                                If MsgRetur = MsgBoxResult.Yes Then
                                    Fj = FreeFile()
                                    ' OpenMode.Append adds to fileSElog, so each such
                                    ' deletion is kept after what was written before.
                                    FileOpen(Fj, fileSElog, OpenMode.Append)
                                    WriteLine(Fj, TimeStamp(), "Tournament " & Nr.ToString & ", deleted with fee paid.")
                                    FileClose(Fj)
                                Else
                                    ' Declining the second question must restore Redraw before
                                    ' leaving, or the grid stays frozen.
                                    .Redraw = True
                                    Exit Sub
                                End If
                                Exit For
                            End If
                        Next Lh
                        .Redraw = True
                    End With
                End If
            Else
                Exit Sub
            End If
        ElseIf SEturn(Nr).status = 2 Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(1174, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        With SEturn(Nr)
            .fee = 0
            .players = 0
            .status = 0
            .Judge = ""
            .format = 0
            .FormatName = ""
            .players = 0
            .StartingTime = ""
            .type = "0"
        End With
        ' Only the highest index can be removed from the array; ReDim Preserve keeps entries 1 to
        ' ast. Setting Text4 fires its TextChanged handler, which moves VScrollBar1 to the new
        ' last tournament.
        If Nr = ast AndAlso ast > 1 Then
            ast -= 1
            ReDim Preserve SEturn(ast)
            VScrollBar1.Maximum = ast
            Text4.Text = ast.ToString
        Else
            ' Otherwise the grid is cleared in place. Lh Mod 3 is nonzero for rows 1, 2, 4, 5, 7,
            ' 8, 10, 11, 13, 14, 16, 17, 19 and 20, so every third row is left untouched. Rows
            ' above 12 lose every column, while rows up to 11 keep their last column.
            With AxMSFlexGrid1
                .Redraw = False
                For Lh = 1 To 20
                    .Row = Lh
                    If Lh Mod 3 Then
                        If Lh > 12 Then
                            For Fj = 0 To .Cols - 1
                                .Col = Fj
                                .Text = ""
                            Next Fj
                        Else
                            For Fj = 0 To .Cols - 2
                                .Col = Fj
                                .Text = ""
                            Next Fj
                        End If
                    End If
                Next Lh
                .Redraw = True
            End With
        End If
        ' The save routines run in this order after the record is reset; DoEvents lets pending
        ' window messages be processed between the first and second save.
        Text9.Text = ast.ToString
        gem_Lturn()
        System.Windows.Forms.Application.DoEvents()
        gem_deltS()
        gem_Ldelt()
        opdat_statusS()
        ' fOpenEv was closed above; a new one is created only when the reference is Nothing, then
        ' shown either way.
        If fOpenEv Is Nothing Then
            fOpenEv = New frmSideOpenEv
            fOpenEv.MdiParent = H1
        End If
        fOpenEv.Show()
        Text1.Focus()
    End Sub

    ''' <summary>
    ''' Finds the next tournament with status 0, fewer than 8 players and a format set, starting
    ''' after the current one and wrapping to 1. Example: with ast 5 and current 4, it checks 5,
    ''' then 1 to 4; with current 5, it wraps to 1 and checks 1 to 5.
    ''' </summary>
    Private Sub Command9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command9.Click
        '                                                                                       FIND EVENT
        On Error Resume Next
        If ast < 1 Then Exit Sub
        Dim L, nrSt As Integer
        Dim Nr As Integer = Val(Text4.Text)
        ' With a single tournament the status is not checked. A hit changes nothing on screen,
        ' because the scrollbar move needs ast above 1; only a miss shows the message.
        If ast = 1 Then
            If SEturn(1).players < 8 AndAlso SEturn(1).format > 0 Then nrSt = 1
        Else
            Nr += 1
            If Nr > ast Then Nr = 1
            For L = Nr To ast
                If SEturn(L).status = 0 AndAlso SEturn(L).players < 8 AndAlso SEturn(L).format > 0 Then
                    nrSt = L
                    Exit For
                End If
            Next
            If nrSt = 0 Then
                For L = 1 To Nr - 1
                    If SEturn(L).status = 0 AndAlso SEturn(L).players < 8 AndAlso SEturn(L).format > 0 Then
                        nrSt = L
                        Exit For
                    End If
                Next
            End If
        End If
        If nrSt > 0 AndAlso ast > 1 Then
            ' Setting the scrollbar value raises ValueChanged, which updates Text4 and loads that
            ' tournament.
            VScrollBar1.Value = nrSt
            Text1.Focus()
        Else
            If nrSt = 0 Then
                MsgBox(langL(1179, 1), MsgBoxStyle.Information)
                Text5.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A left-button press starts a drag between player rows. For an open tournament (status 0) it
    ''' records the pressed row's pin, names and column 4 text in the HuskPin1/HuskRow1 fields,
    ''' which MouseUp reads to swap rows. A press in column 4 instead toggles "OK" on a player row,
    ''' which is allowed only when the tournament has a fee.
    ''' </summary>
    Private Sub AxMSFlexGrid1_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent) Handles AxMSFlexGrid1.MouseDownEvent
        '                                                                                       CLICK by NAME
        On Error Resume Next
        Dim colNr, Rad As Integer
        colNr = AxMSFlexGrid1.MouseCol
        Rad = AxMSFlexGrid1.MouseRow
        If e.button = 1 Then
            With AxMSFlexGrid1
                .Redraw = False
                If Val(Text4.Text) > 0 Then
                    If SEturn(Val(Text4.Text)).status = 0 Then
                        .Row = Rad
                        If colNr <> 4 Then
                            If .Row > 11 Then
                                .Redraw = True
                                Exit Sub
                            End If
                            .Col = 1
                            ' An empty row sets HuskPin1 to 0, so the following MouseUp writes
                            ' nothing into the target row.
                            If Val(.Text) > 0 Then
                                HuskPin1 = Val(.Text)
                                HuskRow1 = .Row
                                .Col = 2
                                HuskFNavn1 = .Text
                                .Col = 3
                                HuskLNavn1 = .Text
                                .Col = 4
                                HuskBet1 = .Text
                                .Col = 1
                            Else
                                HuskPin1 = 0
                            End If
                        End If
                    End If
                    ' This column 4 branch sits outside the status test, so it runs whatever the
                    ' tournament's status.
                    If colNr = 4 Then
                        If Val(Text4.Text) > 0 Then
                            If SEturn(Val(Text4.Text)).fee = 0 Then
                                .Redraw = True
                                MsgBox(langL(1202, 1), MsgBoxStyle.Information)
                                Text1.Focus()
                                Exit Sub
                            End If
                        End If
                        If .Row > 0 AndAlso .Row < 12 Then
                            Select Case .Row
                                ' These eight rows are the only ones in 1 to 11 outside every
                                ' third row; rows 3, 6 and 9 ignore the click. Each toggle is
                                ' saved at once.
                                Case 1, 2, 4, 5, 7, 8, 10, 11
                                    .Col = 4
                                    If .Text = "OK" Then
                                        .Text = ""
                                    Else
                                        .Text = "OK"
                                    End If
                                    gem_deltS()
                                    gem_Ldelt()
                                Case Else
                                    .Redraw = True
                                    Text1.Focus()
                                    Exit Sub
                            End Select
                        Else
                            .Redraw = True
                            Text1.Focus()
                            Exit Sub
                        End If
                    End If
                End If
                .Redraw = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' The right button clears a player or, on rows 19 and 20 of column 5, marks both with "NC".
    ''' Any other button ends the drag begun in MouseDown by swapping the stored row with the
    ''' released one. Column 4 is left to MouseDown alone.
    ''' </summary>
    Private Sub AxMSFlexGrid1_MouseUpEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseUpEvent) Handles AxMSFlexGrid1.MouseUpEvent
        '                                                                                      DELETE/SET PLAYER
        On Error Resume Next
        Dim Fj, H, Rad, Col As Integer
        Rad = AxMSFlexGrid1.MouseRow
        Col = AxMSFlexGrid1.MouseCol
        If Col = 4 Then Exit Sub
        Dim Nr As Integer = Val(Text4.Text)
        If e.button = 2 Then
            On Error Resume Next
            With AxMSFlexGrid1
                .Redraw = False
                H = 0
                Select Case Rad
                    Case 19, 20
                        H = 1
                End Select
                ' The NC mark needs an "X" in column 5 of row 13 or 14, an "X" in row 16 or 17,
                ' and a number in column 1 of both rows 19 and 20. When all hold, status becomes
                ' 2, which later blocks deletion and player removal.
                If H Then
                    If Col = 5 Then
                        Fj = 0
                        .Col = 5
                        .Row = 13
                        If .Text = "X" Then Fj = 1
                        .Row = 14
                        If .Text = "X" Then Fj = 1
                        If Fj = 1 Then
                            Fj = 0
                            .Row = 16
                            If .Text = "X" Then Fj = 1
                            .Row = 17
                            If .Text = "X" Then Fj = 1
                        End If
                        If Fj = 1 Then
                            .Row = 19
                            .Col = 1
                            ' If row 19 has a number but row 20 does not, this block has no Else,
                            ' so control reaches the row-clearing step below with Rad at 19 or 20.
                            If Val(.Text) > 0 Then
                                .Row = 20
                                If Val(.Text) > 0 Then
                                    .Col = 5
                                    .Text = "NC"
                                    .Col = 6
                                    .Text = ""
                                    .Row = 19
                                    .Col = 5
                                    .Text = "NC"
                                    .Col = 6
                                    .Text = ""
                                    SEturn(Nr).status = 2
                                    gem_Lturn()
                                    gem_deltS()
                                    gem_Ldelt()
                                    .Redraw = True
                                    Exit Sub
                                End If
                            Else
                                .Redraw = True
                                Exit Sub
                            End If
                        Else
                            .Redraw = True
                            Exit Sub
                        End If
                    Else
                        .Redraw = True
                        Exit Sub
                    End If
                Else
                    ' Outside rows 19 and 20, only rows 1 to 11 may be cleared; rows 12 to 18 just
                    ' beep.
                    If Rad > 11 Then
                        .Redraw = True
                        System.Media.SystemSounds.Beep.Play()
                        Text1.Focus()
                        Exit Sub
                    End If
                End If
                .Row = Rad
                .Col = 1
                ' A row is cleared only if column 1 holds numeric text, and only while status is
                ' 0. Columns 1 to 6 are blanked and the player count drops by one, never below 0.
                If IsNumeric(.Text) Then
                    If SEturn(Nr).status > 0 Then
                        .Redraw = True
                        System.Media.SystemSounds.Beep.Play()
                        MsgBox(langL(1204, 1), MsgBoxStyle.Exclamation)
                        Text1.Focus()
                        Exit Sub
                    End If
                    .Row = Rad
                    For Fj = 1 To 6
                        .Col = Fj
                        .Text = ""
                    Next
                    SEturn(Nr).players -= 1
                    If SEturn(Nr).players < 0 Then SEturn(Nr).players = 0
                    gem_Lturn()
                    gem_deltS()
                    gem_Ldelt()
                End If
                .Redraw = True
            End With
        Else
            ' Swap: the released row's data go to the HuskPin2 fields, the pressed row's data are
            ' written into it, and the released row's old data go back to the pressed row.
            ' Example: pressing on row 2 holding pin A and releasing on row 5 holding pin B leaves
            ' B on row 2 and A on row 5. Releasing on an empty row exits with nothing moved.
            If SEturn(Nr).status = 0 Then
                With AxMSFlexGrid1
                    .Redraw = False
                    .Row = Rad
                    If .Row > 11 Then
                        .Redraw = True
                        Exit Sub
                    End If
                    .Col = 1
                    If Val(.Text) > 0 Then
                        HuskPin2 = Val(.Text)
                        .Col = 2
                        HuskFNavn2 = .Text
                        .Col = 3
                        HuskLNavn2 = .Text
                        .Col = 4
                        HuskBet2 = .Text
                    Else
                        HuskPin2 = 0
                        .Redraw = True
                        Exit Sub
                    End If
                    If HuskPin1 > 0 Then
                        .Col = 1
                        .Text = HuskPin1.ToString
                        .Col = 2
                        .Text = HuskFNavn1
                        .Col = 3
                        .Text = HuskLNavn1
                        .Col = 4
                        .Text = HuskBet1
                        If HuskPin2 > 0 And HuskRow1 > 0 Then
                            .Row = HuskRow1
                            .Col = 1
                            .Text = HuskPin2.ToString
                            .Col = 2
                            .Text = HuskFNavn2
                            .Col = 3
                            .Text = HuskLNavn2
                            .Col = 4
                            .Text = HuskBet2
                        End If
                    End If
                    .Redraw = True
                End With
            End If
        End If
        ' This is reached only when no branch above has exited. The open-events form is created if
        ' missing; otherwise it is asked to refresh through VisOpenEvents.
        If fOpenEv Is Nothing Then
            fOpenEv = New frmSideOpenEv
            fOpenEv.MdiParent = H1
            fOpenEv.Show()
        Else
            fOpenEv.VisOpenEvents()
        End If
        Text1.Focus()
    End Sub
    ''' <summary>
    ''' A double-click copies the chosen judge into the form. In number mode the item data value
    ''' goes to Text6. In name mode the item text, built as name, space, number, is flipped: the
    ''' last 10 characters come first, then the name without the space. Example: "AB 1234567890" (13
    ''' characters) gives "1234567890 AB". For text of 12 characters or fewer, Text8 gets a message
    ''' text instead.
    ''' </summary>
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        On Error Resume Next
        With ListBox1
            If RadioButton1.Checked Then
                If GetItemData(ListBox1, .SelectedIndex) > 0 Then
                    Text6.Text = GetItemData(ListBox1, .SelectedIndex).ToString
                    Text7.Focus()
                End If
            ElseIf RadioButton2.Checked Then
                If Len(.GetItemText(.Items(.SelectedIndex))) > 12 Then
                    Text8.Text = Microsoft.VisualBasic.Right(.GetItemText(.Items(.SelectedIndex)), 10) & " " & Mid(.GetItemText(.Items(.SelectedIndex)), 1, Len(.GetItemText(.Items(.SelectedIndex))) - 11)
                Else
                    Text8.Text = langL(1341, 1)
                End If
            End If
        End With
    End Sub
   
    ''' <summary>
    ''' Selecting number mode reloads the list through FormatLkoder.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        '                                                                                           JUDGE NUMBER
        If RadioButton1.Checked Then
            FormatLkoder()
            Text1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Name mode fills lbox with the head judge and then with each number/name pair read from
    ''' fileSEjudge, skipping number 0, and copies the result into ListBox1.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        '                                                                                           JUDGE NAME
        Dim XSt As String
        Dim XNr As Long
        Dim Jfil As Integer
        Dim X As Integer
        If RadioButton2.Checked Then
            On Error Resume Next
            With lbox
                .Items.Clear()
                .Sorted = False
                .BeginUpdate()

                'ADD Head Judge first
                If FOL.HeadJudgePin > 0 Then
                    .Items.Add(FOL.HeadJudgeName & " " & FOL.HeadJudgePin.ToString)
                End If

                Jfil = FreeFile()
                ' A file error jumps to Lok, which closes the file and returns focus; ListBox1 is
                ' then left as it was and EndUpdate is not reached.
                On Error GoTo Lok
                FileOpen(Jfil, fileSEjudge, OpenMode.Input)
                Do While Not EOF(Jfil)
                    Input(Jfil, XNr)
                    Input(Jfil, XSt)
                    If XNr > 0 Then .Items.Add(XSt & " " & XNr.ToString)
                Loop
                FileClose(Jfil)
                ' Turning Sorted on after the adds sorts every item in lbox by its text, the head
                ' judge entry included.
                .Sorted = True
                .EndUpdate()
                On Error Resume Next
                'Adds them to the Listbox
                If .Items.Count > 0 Then
                    ListBox1.Items.Clear()
                    For X = 0 To .Items.Count - 1
                        ListBox1.Items.Add(.GetItemText(.Items(X)))
                    Next X
                Else
                    ListBox1.Items.Add(langL(1341, 1))
                End If
            End With
        End If
        Text1.Focus()
        Exit Sub
Lok:    If Jfil > 0 Then
            FileClose(Jfil)
        End If
        Text1.Focus()
    End Sub


    ''' <summary>
    ''' Fills the name boxes for the typed pin. Only numeric input longer than 3 characters is
    ''' considered, and any other input clears the names. With more than one tournament and exactly
    ''' 10 digits, every tournament's player rows 1 to 8 in SEtdata are searched; the first match
    ''' fills the first and last names and returns, skipping the checks below.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1.TextChanged
        '                                                                                       PLAYER ID.
        On Error Resume Next
        Dim X, Q, N As Integer
        ' Set only when the trim changes it: setting the same text selects it on Mono, and the
        ' next key typed would replace it.
        If Text1.Text <> Text1.Text.Trim Then Text1.Text = Text1.Text.Trim
        If Len(Text1.Text) > 3 AndAlso IsNumeric(Text1.Text) Then
            If ast > 1 Then
                If Len(Text1.Text) = 10 Then
                    N = 0
                    ' ReadOnly blocks typing while the search runs, and it is reset on both the
                    ' found and not-found paths.
                    Text1.ReadOnly = True
                    For Q = 1 To ast
                        For X = 1 To 8
                            If Val(SEtdata(X, 1, Q)) = Val(Text1.Text) Then
                                Text2.Text = SEtdata(X, 2, Q)
                                Text3.Text = SEtdata(X, 3, Q)
                                Text1.ReadOnly = False
                                N = 1
                                Exit Sub
                            End If
                        Next
                    Next
                    Text1.ReadOnly = False
                    If N = 0 Then
                        Text2.Text = ""
                        Text3.Text = ""
                    End If
                Else
                    Text2.Text = ""
                    Text3.Text = ""
                End If
            End If
            ' A 10-digit pin not found in any tournament must pass ValidPin; pinLookup runs only
            ' when koord.pin_dbname is set.
            If Len(Text1.Text) = 10 Then
                If ValidPin(Val(Text1.Text)) = False Then
                    System.Media.SystemSounds.Beep.Play()
                    MsgBox(langL(1043, 1), MsgBoxStyle.Information)
                    Text1.Focus()
                    Exit Sub
                End If
                If Len(koord.pin_dbname) > 0 Then
                    If Len(Text1.Text) = 10 Then
                        pinLookup()
                    End If
                End If
            End If
        Else
            Text2.Text = ""
            Text3.Text = ""
        End If
    End Sub

   
    ''' <summary>
    ''' Delete empties the whole box instead of removing one character.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            Text1.Text = ""
        End If
    End Sub
 
    ''' <summary>
    ''' A hyphen (character code 45) is swallowed and replaced by a Backspace, so typing it erases
    ''' the previous character.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        If Asc(e.KeyChar) = 45 Then
            e.Handled = True
            SendKeys.Send("{BACKSPACE}")
        End If
    End Sub

    ''' <summary>
    ''' Text4 and VScrollBar1 both hold the current tournament index. Each handler updates the other
    ''' only when they differ, so the pair settles after one round. Values outside 1 to the
    ''' scrollbar maximum leave the scrollbar where it is.
    ''' </summary>
    Private Sub Text4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text4.TextChanged
        '                               Event number changed
        On Error Resume Next
        If ast > 0 Then
            If VScrollBar1.Value <> Val(Text4.Text) AndAlso Val(Text4.Text) > 0 Then
                If Val(Text4.Text) <= VScrollBar1.Maximum Then
                    VScrollBar1.Value = Val(Text4.Text)
                End If
            End If
            If Val(Text4.Text) > 0 Then
                ' Command20 prints seating and is offered only for formats 5 and 26.
                If SEturn(Val(Text4.Text)).format = 5 OrElse SEturn(Val(Text4.Text)).format = 26 Then
                    Command20.Enabled = True
                Else
                    Command20.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the tournament chosen by the scrollbar; with no tournaments, the bar and Text4 are
    ''' pinned to 1. Once the status is above 0, Label12 shows the start time, or stays blank if
    ''' there is none; for status 0 it shows a message text.
    ''' </summary>
    Private Sub VScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScrollBar1.ValueChanged
        On Error Resume Next
        If ast = 0 Then
            VScrollBar1.Maximum = 1
            VScrollBar1.Minimum = 1
            VScrollBar1.Value = 1
            Text4.Text = "1"
            Exit Sub
        End If
        If Val(Text4.Text) <> VScrollBar1.Value Then Text4.Text = VScrollBar1.Value.ToString
        Dim Jtur As Integer = Val(Text4.Text)
        If Jtur > 0 Then
            If Len(SEturn(Jtur).StartingTime) > 0 AndAlso SEturn(Jtur).status > 0 Then
                Label12.Text = SEturn(Jtur).StartingTime.ToString
            ElseIf SEturn(Jtur).status > 0 Then
                Label12.Text = ""
            Else
                Label12.Text = langL(1065, 1)
            End If
        End If
        ' The turn and player data are read after Text4 is updated, so they load the chosen index.
        ' Switching back to number mode raises RadioButton1_CheckedChanged.
        read_turnS()
        read_deltS()
        If RadioButton2.Checked Then RadioButton1.Checked = True
        If Jtur > 0 Then
            ' Focus goes to the pin box only for an open tournament, where players may still be
            ' entered.
            If SEturn(Jtur).status = 0 Then Text1.Focus()
        Else
            Text1.Focus()
        End If
    End Sub

    
    ''' <summary>
    ''' Characters above code 57 ('9') are dropped, so letters cannot be typed. Codes below 48, such
    ''' as space and control keys, still pass, and a hyphen becomes a Backspace as in Text1.
    ''' </summary>
    Private Sub Text7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        If Asc(e.KeyChar) > 57 Then
            e.Handled = True
            Exit Sub
        End If
        If Asc(e.KeyChar) = 45 Then
            e.Handled = True
            SendKeys.Send("{BACKSPACE}")
        End If
    End Sub
    ''' <summary>
    ''' Brackets are printed only for a tournament with at least 8 players and status 1 or more, and
    ''' without an installed printer the user must confirm first. The run form is then shown.
    ''' </summary>
    Private Sub Command14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command14.Click
        Dim NrT As Integer
        Dim JaNei As MsgBoxResult
        If ast = 0 Then
        Else
            NrT = Val(Text4.Text)
            If SEturn(NrT).players < 8 Then
                MsgBox(langL(1205, 1), MsgBoxStyle.Information)
            ElseIf SEturn(NrT).status < 1 Then
                MsgBox(langL(1206, 1), MsgBoxStyle.Information)
            Else
                If PrinterSettings.InstalledPrinters.Count = 0 Then
                    JaNei = MsgBox(langL(1459, 1), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                    If JaNei <> MsgBoxResult.Yes Then Exit Sub
                End If
                PrintLBrackets()
                If fRunEv Is Nothing Then
                    fRunEv = New frmSideRunEv
                    fRunEv.MdiParent = H1
                End If
                fRunEv.Show()
            End If
        End If
    End Sub

    Private Sub Command20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command20.Click
        Dim JaNei As MsgBoxResult
        Dim KS, NrT As Integer
        ' The printer check comes before the tournament check, so the question is asked even with
        ' no tournaments.
        If PrinterSettings.InstalledPrinters.Count = 0 Then
            JaNei = MsgBox(langL(1459, 1), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If JaNei <> MsgBoxResult.Yes Then Exit Sub
        End If
        On Error Resume Next
        If ast > 0 Then
            NrT = Val(Text4.Text)
            If NrT > 0 Then
                If SEturn(NrT).status = 1 Then
Tastkn:
                    ' Val turns Cancel, blank or text into 0, which ends the handler; any other
                    ' number besides 1 or 2, such as 3, asks again.
                    KS = Val(InputBox(langL(1207, 1), langL(1209, 1), "1"))
                    If KS = 0 Then Exit Sub
                    If KS <> 1 And KS <> 2 Then GoTo Tastkn
                    If KS = 1 Then
                        PrintSeating(1)
                    Else
                        PrintSeating(2)
                    End If
                Else
                    MsgBox(langL(1210, 1), MsgBoxStyle.Information)
                    Exit Sub
                End If
            End If
        End If
        Text1.Focus()
    End Sub

    Private Sub frmSideMain2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Focus received by the form is passed on to the pin box.
    ''' </summary>
    Private Sub frmSideMain2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        Text1.Focus()
    End Sub

    ''' <summary>
    ''' Only one lookup form is kept: it is created once and later just brought to focus.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If fLookUpName Is Nothing Then
            fLookUpName = New frmLookUpName
            fLookUpName.MdiParent = H1
            fLookUpName.Show()
        Else
            fLookUpName.Focus()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Raises the Click of mnuSEClose as though the menu item were chosen, so closing runs
        ' through that handler.
        H1.mnuSEClose.PerformClick()
    End Sub
End Class
