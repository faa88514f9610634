' Exports the standings grid on fStandings to a file in one of three layouts: tab-separated text,
' an HTML page with fixed-width columns inside PRE, or a tagged table fragment for sideboard
' output. SB_switch, or a GlobalJudge answer offered when AutoSBfiles is set, selects the table
' fragment; that mode builds the file name itself from the event ident, a round number and a
' stand*.txt suffix. Otherwise a save dialog supplies the path and a prompt chooses between HTML
' and text. The grid is read by moving its current Row and Col, so Redraw is off during the walk
' and is restored both at the end and in the error handler, which also closes the file.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class Daddy
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the export and, unless SB_switch is set, reports the final path. Reads FO(nx),
    ''' fStandings, fSideBoard and the shared flags, and changes only the cursor and grid redraw
    ''' state.
    ''' </summary>
    Private Sub mnuCTFstandings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCTFstandings.Click
        Dim fn As String
        Dim i1 As Integer
        Dim i2 As Integer
        Dim i3 As Integer
        Dim iPos As Integer
        Dim Pfad As String
        Dim mResult As MsgBoxResult
        Dim zahl As Integer
        Dim bis As Integer
        Dim GlobalJudge As Boolean
        Dim mResult1 As MsgBoxResult
        Dim Text3 As String
        Dim Proz As String

        ' Two guards: no event selected (nx = 0), or an event whose kampf is below 1, ends the
        ' export before any file is touched.
        If nx = 0 Then MsgBox(langL(1, 1), MsgBoxStyle.Information) : Exit Sub
        If FO(nx).kampf < 1 Then MsgBox(langL(46, 1), MsgBoxStyle.Information) : Exit Sub
        If Not fStandings Is Nothing Then
            ' From here any runtime error jumps to L11, which restores the grid and cursor.
            On Error GoTo L11
            ' The sideboard question is asked only when AutoSBfiles is on and SB_switch is off. A
            ' Yes makes GlobalJudge take the same table layout and column range as SB_switch.
            If Not (FO(nx).AutoSBfiles = False Or SB_switch = True) Then
                mResult1 = MsgBox("SideBoard format ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                If mResult1 = MsgBoxResult.Yes Then GlobalJudge = True
            End If
            ' Only the plain export asks for a path. For example, ident "ABC" with kampf 3
            ' suggests "ABC_S03". Cancelling leaves the method before any file is opened.
            If SB_switch = False And GlobalJudge = False Then
                With Me.SaveFileDialog1
                    .FileName = FO(nx).ident & "_S" & VB6.Format(FO(nx).kampf, "00")
                    .ShowHelp = False
                    If (.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                        Pfad = .FileName
                    Else
                        Exit Sub
                    End If
                End With
            Else
                If SB_switch = True Then
                    Pfad = fSideBoard.DirListBox1.Path
                    ' Adds a separator only when the directory path lacks one, so the file lands
                    ' inside that folder.
                    If Strings.Right(Pfad, 1) <> IO.Path.DirectorySeparatorChar Then Pfad = Pfad & IO.Path.DirectorySeparatorChar
                    Pfad = Pfad & FO(nx).ident & "r"
                    ' Uses the smaller of SBround and kampf. For example, SBround 5 with kampf 3
                    ' gives "r03", and SBround 2 with kampf 3 gives "r02".
                    If fSideBoard.SBround >= FO(nx).kampf Then Pfad = Pfad & VB6.Format(FO(nx).kampf, "00") Else Pfad = Pfad & VB6.Format(fSideBoard.SBround, "00")
                    If FO(nx).ProFlag = False Then
                        ' With ProFlag off, "standt.txt" is used only when both tWorld and
                        ' fSideBoard.WorldsTeam are set. ProFlag with Amateur gives "standa.txt",
                        ' and every other case gives "stand.txt".
                        If FO(nx).tWorld = False Then Pfad = Pfad & "stand.txt" Else If fSideBoard.WorldsTeam = False Then Pfad = Pfad & "stand.txt" Else Pfad = Pfad & "standt.txt"
                    Else
                        If FO(nx).ProFlag = True Then
                            If Amateur = True Then Pfad = Pfad & "standa.txt" Else Pfad = Pfad & "stand.txt"
                        End If
                    End If
                Else
                    If GlobalJudge = True Then
                        ' The round comes from the last two characters of the standings window
                        ' caption. Val followed by "00" turns a caption ending in " 7" into "r07".
                        Pfad = swissdir & FO(nx).ident & "r" & VB6.Format(Val(Strings.Right(fStandings.Text, 2)), "00")
                        If FO(nx).ProFlag = False Then
                            Pfad = Pfad & "stand.txt"
                        Else
                            If FO(nx).ProFlag = True Then
                                If Amateur = True Then Pfad = Pfad & "standa.txt" Else Pfad = Pfad & "stand.txt"
                            End If
                        End If
                    End If
                End If
            End If

            ' Errors while asking about HTML are ignored; the handler is re-armed just before the
            ' file is opened.
            On Error Resume Next
            If SB_switch = False And GlobalJudge = False Then
                ' No is the default button, so the plain export writes tab-separated text unless
                ' HTML is chosen explicitly. A Yes adds ".htm" to the chosen path.
                mResult = MsgBox(langL(1162, 1), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                If mResult = MsgBoxResult.Yes Then Pfad = Pfad & ".htm"
            Else
                ' The table layouts are forced down the HTML branch so they share its row loop.
                mResult = MsgBoxResult.Yes
            End If

            Me.Cursor = Cursors.WaitCursor
            ' Lets the wait cursor paint before the loop blocks the UI thread.
            Application.DoEvents()
            On Error GoTo L11
            With fStandings.AxMSFlexGrid1
                ' Each cell read changes the current Row and Col, so repainting is turned off
                ' until the loop ends.
                .Redraw = False
                i3 = FreeFile()
                ' Output mode replaces any existing file at Pfad.
                FileOpen(i3, Pfad, OpenMode.Output)
                If mResult <> MsgBoxResult.Yes Then
                    fn = FO(nx).event_name & ", " & fStandings.Text & ", " & Now()
                    Print(i3, fn & vbCrLf)
                    Print(i3, " " & vbCrLf)
                Else
                    If SB_switch = False And GlobalJudge = False Then
                        Print(i3, "<HTML>" & vbCrLf)
                        Print(i3, "<HEAD>" & vbCrLf)
                        Print(i3, "<TITLE>" & FO(nx).event_name & "</TITLE>" & vbCrLf)
                        Print(i3, "</HEAD>" & vbCrLf)
                        Print(i3, "<PRE>" & vbCrLf)
                        Print(i3, " " & vbCrLf)
                        Print(i3, FO(nx).event_name & ", " & fStandings.Text & vbCrLf)
                        Print(i3, " " & vbCrLf)
                    Else
                        ' The table fragment has no HTML or HEAD wrapper, only this opening tag
                        ' and the matching "</table>" written after the loop.
                        Print(i3, "<table shade=" & """" & VB6.Format(1, "") & """" & " shadecolor=" & """" & "#ffffcc" & """" & " " & "w=" & """" & VB6.Format(500, "") & """" & ">" & vbCrLf)
                    End If
                End If

                ' The table layouts start at grid row 2 and stop at column 4, skipping rows 0 and
                ' 1. The full layouts take every row and column.
                If SB_switch = True Or GlobalJudge = True Then
                    zahl = 2
                    bis = 4
                Else
                    zahl = 0
                    bis = .Cols - 1
                    ' Team grids carry one extra column after the name, and later cases read one
                    ' column to the right. Reducing bis keeps the last read inside the grid.
                    If FO(nx).Team = True Then bis = bis - 1
                End If

                If mResult <> MsgBoxResult.Yes Then
                    ' The text layout includes header row 0, writes column 0 and then columns 2 to
                    ' the last, and never writes column 1. The last column is appended without a
                    ' trailing tab.
                    For i1 = 0 To .Rows - 1
                        .Row = i1
                        .Col = 0
                        fn = .Text & vbTab
                        For i2 = 2 To .Cols - 2
                            .Col = i2
                            fn = fn & .Text & vbTab
                        Next
                        .Col = .Cols - 1
                        fn = fn & .Text
                        PrintLine(i3, fn)
                    Next
                Else
                    If SB_switch = True Or GlobalJudge = True Then
                        ' Whenever Team is set, the Team heading is chosen. The fourth heading is
                        ' the short name of the first tiebreaker of the current game format.
                        If FO(nx).Team = True AndAlso (FO(nx).tWorld = False OrElse FO(nx).Team = True OrElse fSideBoard.WorldsTeam = True) Then
                            fn = "<sortrow><td><b>Rank</b></td><td><b>Team</b></td><td><b>Points</b></td><td><b>" & FindTiebreakerShort(Games(Gfmtix).Tiebreaker1) & "</b></td></sortrow>"
                        Else
                            If FO(nx).SwissSkin = False Then
                                fn = "<sortrow><td><b>Rank</b></td><td><b>Player</b></td><td><b>Points</b></td><td><b>" & FindTiebreakerShort(Games(Gfmtix).Tiebreaker1) & "</b></td></sortrow>"
                            Else
                                fn = "<sortrow><td><b>Rank</b></td><td><b>Player</b></td><td><b>Points</b></td><td><b>" & FindTiebreakerShort(Games(Gfmtix).Tiebreaker1) & "</b></td><td><b>Prizes Earned</b></td></sortrow>"
                            End If
                        End If
                        Print(i3, fn & vbCrLf)
                    End If

                    ' Row 0 is reached only in the PRE layout, where it becomes the column-heading
                    ' line in the Else branch below.
                    For i1 = zahl To .Rows - 1
                        .Row = i1
                        .Col = 0
                        If .Row <> 0 Then
                            If SB_switch = True Or GlobalJudge = True Then
                                ' The rank is computed rather than read: grid row 2 prints as rank
                                ' 1, row 3 as rank 2, and so on.
                                fn = "<tr><td>" & String.Format("{0,4}", (i1 - 1).ToString()) & " </td><td>"
                            Else
                                fn = String.Format("{0,4}", .Text) & " "
                            End If
                            For i2 = 2 To bis
                                Select Case i2
                                    Case 2
                                        .Row = i1
                                        .Col = i2
                                        If SB_switch = True Or GlobalJudge = True Then
                                            Text3 = .Text
                                            ' Only the name cell in the table layouts passes
                                            ' through XMLConv. The PRE layout writes cell text
                                            ' unchanged.
                                            Text3 = XMLConv(Text3).TrimEnd()
                                            fn = fn & Text3 & "</td><td>"
                                        Else
                                            ' The name is left-aligned in 28 characters so the
                                            ' numeric columns that follow line up in PRE.
                                            fn = fn & String.Format("{0,-28}", .Text)
                                        End If
                                    Case 3
                                        .Row = i1
                                        .Col = i2
                                        ' On team grids, cases 3 to 7 read one column further
                                        ' right to step over the extra column. Case Else does not
                                        ' shift.
                                        If FO(nx).Team = True Then .Col = i2 + 1
                                        If SB_switch = True Or GlobalJudge = True Then
                                            fn = fn & String.Format("{0,3}", .Text) & "</td><td>"
                                        Else
                                            fn = fn & String.Format("{0,7}", .Text)
                                        End If
                                    Case 4
                                        .Row = i1
                                        .Col = i2
                                        If FO(nx).Team = True Then .Col = i2 + 1
                                        If SB_switch = True Then
                                            If fSideBoard.SBround < FO(nx).ar Then
                                                ' Before round ar, the last two characters are
                                                ' dropped before the "%". For example, "66,6667"
                                                ' becomes " 66,66%" and then " 66.66%". From round
                                                ' ar on, the full text is kept in an 8-wide field.
                                                Proz = String.Format("{0,7}", Mid(.Text, 1, Len(.Text) - 2) & "%")
                                                ' Only the first comma is changed to a period, so
                                                ' decimal commas from the cell text become decimal
                                                ' points.
                                                If InStr(1, Proz, ",", CompareMethod.Text) > 0 Then
                                                    iPos = InStr(1, Proz, ",", CompareMethod.Text)
                                                    Proz = Mid(Proz, 1, iPos - 1) & "." & Mid(Proz, iPos + 1)
                                                End If
                                            Else
                                                Proz = String.Format("{0,8}", .Text & "%")
                                                If InStr(1, Proz, ",", CompareMethod.Text) > 0 Then
                                                    iPos = InStr(1, Proz, ",", CompareMethod.Text)
                                                    Proz = Mid(Proz, 1, iPos - 1) & "." & Mid(Proz, iPos + 1)
                                                End If
                                            End If
                                            If FO(nx).SwissSkin = False Then
                                                fn = fn & Proz & "</td></tr>"
                                            Else
                                                fn = fn & Proz & "</td><td>"
                                                ' The prize cell is always taken from absolute
                                                ' column 8, with no team shift, and is prefixed with
                                                ' "US$".
                                                .Col = 8
                                                fn = fn & "US$" & .Text & "</td></tr>"
                                            End If
                                        Else
                                            If GlobalJudge = True Then
                                                ' The same rounding rule as SB_switch, but the round
                                                ' comes from the caption's last two digits instead
                                                ' of SBround.
                                                If Val(Strings.Right(fStandings.Text, 2)) < FO(nx).ar Then
                                                    Proz = String.Format("{0,7}", Mid(.Text, 1, Len(.Text) - 2) & "%")
                                                    If InStr(1, Proz, ",", CompareMethod.Text) > 0 Then
                                                        iPos = InStr(1, Proz, ",", CompareMethod.Text)
                                                        Proz = Mid(Proz, 1, iPos - 1) & "." & Mid(Proz, iPos + 1)
                                                    End If
                                                Else
                                                    Proz = String.Format("{0,8}", .Text & "%")
                                                    If InStr(1, Proz, ",", CompareMethod.Text) > 0 Then
                                                        iPos = InStr(1, Proz, ",", CompareMethod.Text)
                                                        Proz = Mid(Proz, 1, iPos - 1) & "." & Mid(Proz, iPos + 1)
                                                    End If
                                                End If
                                                If FO(nx).SwissSkin = False Then
                                                    fn = fn & Proz & "</td></tr>"
                                                Else
                                                    fn = fn & Proz & "</td><td>"
                                                    .Col = 8
                                                    fn = fn & "US$" & .Text & "</td></tr>"
                                                End If
                                            Else
                                                ' In the PRE layout, column 4 is right-aligned in 9
                                                ' characters, like columns 5 to 7.
                                                fn = fn & String.Format("{0,9}", .Text)
                                            End If
                                        End If
                                    ' Columns 5 to 7 appear only in the PRE layout. The table
                                    ' layouts stop at column 4.
                                    Case 5, 6, 7
                                        .Row = i1
                                        .Col = i2
                                        If FO(nx).Team = True Then .Col = i2 + 1
                                        If SB_switch = False And GlobalJudge = False Then
                                            fn = fn & String.Format("{0,9}", .Text)
                                        End If
                                    ' Columns beyond 7 add just a space; their text is not
                                    ' written.
                                    Case Else
                                        .Row = i1
                                        .Col = i2
                                        fn = fn & " "
                                End Select
                            Next
                            Print(i3, fn & vbCrLf)
                            If SB_switch = False And GlobalJudge = False Then
                                ' In the PRE layout, a "<BR>" line follows grid row 1.
                                If i1 = 1 Then Print(i3, "<BR>" & vbCrLf)
                            End If
                        Else
                            If SB_switch = False And GlobalJudge = False Then
                                ' The heading line starts 40 spaces in, which matches rank (5)
                                ' plus name (28) plus column 3 (7). It then right-aligns the
                                ' captions of columns 4 onward in 9 characters each.
                                fn = Space(40)
                                For i2 = 4 To .Cols - 1
                                    .Col = i2
                                    fn = fn & String.Format("{0,9}", .Text)
                                Next
                                Print(i3, fn & vbCrLf)
                            End If
                        End If
                    Next
                End If
                ' Restores painting after the walk. L11 does the same when an error interrupts the
                ' export.
                .Redraw = True
            End With

            ' Closes the layout that was opened. The text layout needs no closing line.
            If mResult = MsgBoxResult.Yes Or SB_switch = True Or GlobalJudge = True Then
                If SB_switch = True Or GlobalJudge = True Then
                    Print(i3, "</table>" & vbCrLf)
                Else
                    Print(i3, "</PRE></HTML>" & vbCrLf)
                End If
            End If
            FileClose(i3)
            Me.Cursor = Cursors.Default
            ' The path is reported only outside SB_switch. GlobalJudge exports still show it.
            If SB_switch = False Then MsgBox(langL(110, 1) & Pfad, MsgBoxStyle.Information)
        Else
            MsgBox(langL(30, 1), MsgBoxStyle.Information)
        End If
        Exit Sub
' The error path puts the grid and cursor back, shows the error text and closes the file number it
' holds.
L11:
        fStandings.AxMSFlexGrid1.Redraw = True
        Me.Cursor = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        FileClose(i3)
    End Sub
End Class
