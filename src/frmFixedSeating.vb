' Lets the operator give entered players, or whole teams when FO(nx).Team is set, a fixed seat,
' using two grids. Grid 1 lists the entries that already hold a seat, in seat order; grid 2 lists
' the ones that can still be picked, sorted by name and searchable through TextBox1.
' Double-clicking either grid loads an entry into Label4 as text ending in "#index", and Button4
' reads that index back. Button4 then checks the number in TextBox2, writes FixedSeat, rebuilds
' both grids and saves. Both grids keep each row's array index in the narrow column 3, which is
' the only way a clicked row is traced back to Players or Team.
Option Compare Text

Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class frmFixedSeating

    ''' <summary>
    ''' Rebuilds grid 1 from Players or Team and records in FO(nx).FixedSeats whether any entry
    ''' holds a seat. An entry is listed when it is enrolled and its FixedSeat is above zero;
    ''' players must also have Status 0. A hidden ListBox does the sorting: each item's text is the
    ''' seat as shown, and its item data is the array index.
    ''' </summary>
    Private Sub vis_list1()
        '----- Startliste nach Skatingorder auflisten und angemeldete Cpl mit festem Platz anzeigen
        On Error Resume Next
        Dim anzplayers, index, autono As Integer
        Dim newli As New Windows.Forms.ListBox
        With newli
            .Items.Clear()
            .Sorted = False
            .BeginUpdate()
            autono = 0
            '----- Skating Order lesen und vergleichen
            If FO(nx).Team = 0 Then
                For anzplayers = 1 To asp(nx)
                    If Players(anzplayers).FixedSeat > 0 Then
                        If Players(anzplayers).Enrolled = 1 And Players(anzplayers).Status = 0 Then
                            ' The shown seat is FixedSeat plus an sTable offset. The next
                            ' program's offset is used when program equals kampf and kampf is
                            ' below ar; otherwise the current program's offset is used. Example:
                            ' FixedSeat 3 with an offset of 40 gives the text "  43".
                            If (FO(nx).program = FO(nx).kampf) And (FO(nx).kampf < FO(nx).ar) Then
                                ' Padding to width four makes the alphabetical sort match numeric
                                ' order for seats of up to four digits, e.g. "   9" sorts before "
                                ' 43".
                                .Items.Add(String.Format("{0,4}", (Players(anzplayers).FixedSeat + sTable(nx, FO(nx).program + 1)).ToString))
                            Else
                                .Items.Add(String.Format("{0,4}", (Players(anzplayers).FixedSeat + sTable(nx, FO(nx).program)).ToString))
                            End If
                            ' autono counts the items added so far, so it is the index of the item
                            ' just added.
                            SetItemData(newli, autono, anzplayers)
                            autono = autono + 1
                        End If
                    End If
                Next
            Else
                For anzplayers = 1 To FO(nx).teams
                    If Team(anzplayers).FixedSeat > 0 Then
                        If Team(anzplayers).enrolled = 1 Then
                            If (FO(nx).program = FO(nx).kampf) And (FO(nx).kampf < FO(nx).ar) Then
                                .Items.Add(String.Format("{0,4}", (Team(anzplayers).FixedSeat + sTable(nx, FO(nx).program + 1)).ToString))
                            Else
                                .Items.Add(String.Format("{0,4}", (Team(anzplayers).FixedSeat + sTable(nx, FO(nx).program)).ToString))
                            End If
                            SetItemData(newli, autono, anzplayers)
                            autono = autono + 1
                        End If
                    End If
                Next
            End If
            ' Turning Sorted on after the list is filled sorts all collected items in one pass.
            .Sorted = True
            .EndUpdate()
        End With
        ' The flag is written out by SaveFO on every rebuild, even when it has not changed.
        If newli.Items.Count = 0 Then
            FO(nx).FixedSeats = False
        Else
            FO(nx).FixedSeats = True
        End If
        SaveFO()
        autono = 0
        If newli.Items.Count > 0 Then
            '----- Liste aufbauen
            If FO(nx).Team = 0 Then
                With AxMSFlexGrid1
                    .Redraw = False
                    .Clear()
                    ' Resetting to 15 rows and 4 columns drops rows added by a longer earlier
                    ' list. The loop then adds a row whenever the next one would fall past the
                    ' end.
                    .Rows = 15
                    .Cols = 4
                    For index = 0 To newli.Items.Count - 1
                        anzplayers = GetItemData(newli, index)
                        ' Column 0 shows the stored FixedSeat without the sTable offset, unlike
                        ' the sort key.
                        .Row = autono : .Col = 0 : .Text = Players(anzplayers).FixedSeat.ToString
                        .Col = 1 : .Text = Players(anzplayers).FullName
                        If FO(nx).sanct Then
                            .Col = 2 : .Text = PINmask(Players(anzplayers).Sanct, anzplayers)
                        End If
                        ' Column 3 is only 10 twips wide and keeps the array index; both
                        ' double-click handlers read the row's index back from here.
                        .Col = 3 : .Text = anzplayers.ToString  'komplizierter weg um die Nummer zu sichern
                        autono = autono + 1
                        ' Example: with 15 rows, after the 15th entry autono is 15, which is
                        ' greater than 14, so a 16th row is added.
                        If autono > .Rows - 1 Then .Rows += 1
                    Next
                    .TopRow = 0
                    .Col = 0
                    .Redraw = True
                End With
            Else
                With AxMSFlexGrid1
                    .Redraw = False
                    ' As for players, no row of an earlier list stays behind.
                    .Clear()
                    For index = 0 To newli.Items.Count - 1
                        anzplayers = GetItemData(newli, index)
                        .Row = autono : .Col = 0 : .Text = Team(anzplayers).FixedSeat.ToString
                        .Col = 1 : .Text = Team(anzplayers).TeamName
                        ' Team rows show the PIN of member p1 only.
                        If FO(nx).sanct Then .Col = 2 : .Text = PINmask(Players(Team(anzplayers).p1).Sanct, Team(anzplayers).p1)
                        .Col = 3 : .Text = anzplayers.ToString
                        autono = autono + 1
                        If autono > .Rows - 1 Then .Rows += 1
                    Next
                    ' With more than 14 teams, the row count is set to the number of teams, which
                    ' removes the spare empty row the loop leaves at the end.
                    If autono > 14 Then .Rows = autono
                    .TopRow = 0
                    .Col = 0
                    .Redraw = True
                End With
            End If
        Else    'leeres flexgrid
            ' With no entries, grid 1 is reset to 15 empty rows.
            With AxMSFlexGrid1
                .Redraw = False
                .Clear()
                .Rows = 15
                .Cols = 4
                .Redraw = True
            End With
        End If
    End Sub 'vis_list1 - Startliste mit festem Platz

    ''' <summary>
    ''' Fills grid 2 with the entries that can be picked and sorts them by name. It also empties
    ''' TextBox1, TextBox2 and Label4, so any selection waiting for Button4 is dropped whenever the
    ''' lists are rebuilt. For players the filter includes FixedSeat = 0; for teams it checks only
    ''' Status and enrolled.
    ''' </summary>
    Private Sub vis_list2()
        '----- Suchliste mit allen Spielern die keinen festen Platz haben aber angemeldet sind
        TextBox1.Text = ""
        TextBox2.Text = ""
        Label4.Text = ""
        Dim som As Integer = 0
        With AxMSFlexGrid2
            .Redraw = False
            If FO(nx).Team = 0 Then
                '----- Spielerliste aufbauen (mit FullName)
                For index As Integer = 1 To asp(nx)
                    If Players(index).Enrolled = 1 AndAlso Players(index).Status < 99 AndAlso Players(index).FixedSeat = 0 Then
                        .Row = som : .Col = 0 : .Text = ""
                        .Col = 1 : .Text = Players(index).FullName
                        .Col = 2 : .Text = PINmask(Players(index).Sanct, index)
                        .Col = 3 : .Text = index.ToString()
                        som = som + 1
                        If som > .Rows - 1 Then .Rows += 1
                    End If
                Next
                ' Cutting the row count to som removes rows left over from the size set in Load or
                ' from an earlier fill.
                .Rows = som
                ' MSFlexGrid sorts the selected rows using columns Col through ColSel as keys, so
                ' selecting column 1 over all rows sorts by name. The index in column 3 moves with
                ' its row.
                .Row = 0 : .Col = 1 : .RowSel = .Rows - 1 : .ColSel = 1
                .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending 'nach Namen sortieren
            Else
                '----- Teamliste aufbauen
                For index As Integer = 1 To FO(nx).teams
                    If Team(index).Status < 99 AndAlso Team(index).enrolled = 1 Then
                        .Row = som : .Col = 0 : .Text = ""
                        .Col = 1 : .Text = Team(index).TeamName
                        .Col = 2 : .Text = PINmask(Players(Team(index).p1).Sanct, Team(index).p1)
                        .Col = 3 : .Text = index.ToString()
                        som = som + 1
                        If som > .Rows - 1 Then .Rows += 1
                    End If
                Next
                .Rows = som
                .Row = 0 : .Col = 1 : .RowSel = .Rows - 1 : .ColSel = 1
                .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending 'nach TeamNames sortieren
            End If
            .TopRow = 0
            .Col = 0
            .Redraw = True
        End With
    End Sub 'vis_list2 - Liste mit allen Spielern/innen ohne festen Platz

    ''' <summary>
    ''' Clears the shared reference fFixedSeating once this form has closed.
    ''' </summary>
    Private Sub frmFixedSeating_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fFixedSeating = Nothing
    End Sub

    Private Sub frmFixedSeating_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If fInfo IsNot Nothing Then fInfo.Close()
    End Sub

    Private Sub frmFixedSeating_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Height = 464 : Me.Width = 418
        ' Showing the form and pumping messages before the grids are filled lets it paint while
        ' the wait cursor is shown.
        Me.Show()
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Me.Text = menusL(29) & " - " & FO(nx).event_name
        Label1.Text = langL(1006, 1)          'Fixed Seating je Skating Order
        ' Captions from langL are set only when LV is above 1; otherwise the designer texts stay.
        If LV > 1 Then
            Label2.Text = langL(638, 1)         'Search Name
            Button1.Text = langL(1013, 1)         'Info
            Button2.Text = langL(652, 1)         'exit
            Button4.Text = langL(655, 1)         'enter
        End If
        With AxMSFlexGrid1
            .Redraw = False
            .Rows = 15 : .Cols = 4
            .ScrollTrack = True : .ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical : .FixedRows = 0
            .FixedCols = 0
            .ColWidth(0) = 600
            .ColWidth(1) = 2200
            .ColWidth(2) = 1200
            .ColWidth(3) = 10   'dient zum retten der Spieler/Teamnummer
            .ColAlignment(2) = 4
            .Redraw = True
        End With
        With AxMSFlexGrid2
            .Redraw = False
            ' Grid 2 starts with Aktive(nx) rows; vis_list2 adds or removes rows to fit its list.
            .Rows = Aktive(nx) : .Cols = 4
            .ScrollTrack = True : .ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical : .FixedRows = 0
            .FixedCols = 0
            .ColWidth(0) = 600
            .ColWidth(1) = 2200
            .ColWidth(2) = 1200
            .ColWidth(3) = 10   'dient zum retten der Spieler/Teamnummer
            .ColAlignment(2) = 4
            .Redraw = True
        End With
        vis_list1() : vis_list2()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub AxMSFlexGrid1_DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxMSFlexGrid1.DblClick
        On Error Resume Next
        ' Moving Row to the clicked row makes the following .Text reads refer to that row. An
        ' empty column 3 gives 0 from Val, and then nothing happens.
        AxMSFlexGrid1.Row = AxMSFlexGrid1.MouseRow
        With AxMSFlexGrid1
            Dim nxplayer As Integer
            .Col = 3 : nxplayer = Val(.Text)
            If nxplayer > 0 Then
                ' When program is beyond kampf, a confirmation is asked first with Cancel as the
                ' default; any answer but OK leaves without loading the entry.
                If FO(nx).program > FO(nx).kampf Then
                    If MsgBox(langL(761, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question) <> MsgBoxResult.Ok Then Exit Sub
                End If
                If FO(nx).Team = 0 Then
                    ' Label4 ends with " #" and the array index. Button4 finds the entry by
                    ' reading the number after the "#", so that suffix must stay last.
                    Label4.Text = langL(1220, 1) & vbNewLine & PINmask(Players(nxplayer).Sanct, nxplayer) & " " & Players(nxplayer).FullName & " #" & Format(nxplayer)
                    If (FO(nx).program = FO(nx).kampf) AndAlso (FO(nx).kampf < FO(nx).ar) Then
                        ' TextBox2 is prefilled with the seat as shown, i.e. FixedSeat plus the
                        ' same sTable offset that vis_list1 chooses.
                        TextBox2.Text = (Players(nxplayer).FixedSeat + sTable(nx, FO(nx).program + 1)).ToString
                    Else
                        TextBox2.Text = (Players(nxplayer).FixedSeat + sTable(nx, FO(nx).program)).ToString
                    End If
                Else
                    Label4.Text = langL(1220, 1) & vbNewLine & Team(nxplayer).TeamName & " #" & Format(nxplayer)
                    If (FO(nx).program = FO(nx).kampf) AndAlso (FO(nx).kampf < FO(nx).ar) Then
                        ' For teams the seat is read from member p1, which Button4 sets to the
                        ' team's own FixedSeat.
                        TextBox2.Text = (Players(Team(nxplayer).p1).FixedSeat + sTable(nx, FO(nx).program + 1)).ToString
                    Else
                        TextBox2.Text = (Players(Team(nxplayer).p1).FixedSeat + sTable(nx, FO(nx).program)).ToString
                    End If
                End If
                ' SendKeys only queues the End key, and focus then moves to TextBox2, so the caret
                ' ends up after the prefilled number.
                System.Windows.Forms.SendKeys.Send("{END}")
                TextBox2.Focus()
            End If
        End With
    End Sub

    Private Sub AxMSFlexGrid2_DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxMSFlexGrid2.DblClick
        On Error Resume Next
        AxMSFlexGrid2.Row = AxMSFlexGrid2.MouseRow
        With AxMSFlexGrid2
            Dim nxteam As Integer
            ' This uses the same index lookup as grid 1. The entry has no seat yet, so TextBox2 is
            ' left empty for a new number.
            .Col = 3 : nxteam = Val(.Text)
            If nxteam > 0 Then
                If FO(nx).program > FO(nx).kampf Then
                    If MsgBox(langL(967, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question) <> MsgBoxResult.Ok Then Exit Sub
                End If
                If FO(nx).Team = 0 Then
                    Label4.Text = langL(1220, 1) & vbNewLine & PINmask(Players(nxteam).Sanct, nxteam) & " " & Players(nxteam).FullName & " #" & Format(nxteam)
                Else
                    ' The break here is vbCr; Button4 only looks at the text after "#", so either
                    ' break works.
                    Label4.Text = langL(1220, 1) & vbCr & Team(nxteam).TeamName & " #" & Format(nxteam)
                End If
                TextBox2.Text = "" : TextBox2.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs an incremental search over the names in grid 2. Each row's column 1 is compared with
    ''' the trimmed search text over its first anzlen characters, ignoring case, so "mi" matches
    ''' "Miller" and "MIKE". vis_list2 sorted the grid by name, so the matches form one block and
    ''' the loop stops at the first miss after a hit.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        '----- Suchtext eintragen im Name suchen und evtl Namen in der Liste anzeigen
        Dim last, first As Integer
        On Error GoTo ErrorExit
        Dim suchtext As String = TextBox1.Text.Trim
        Dim anzlen As Integer = Len(suchtext)
        With AxMSFlexGrid2
            ' An empty search moves back to the first row and leaves before Redraw is switched
            ' off.
            If anzlen = 0 Then
                .Row = 0 : .Col = 0
                Exit Sub
            End If
            .Redraw = False
            If anzlen > 0 Then
                '----- Feldinhalt vergleichen mit neuem Suchtext
                .Col = 1
                For index As Integer = 0 To .Rows - 1
                    .Row = index
                    If String.Compare(Mid(.Text, 1, anzlen), suchtext, True) = 0 Then
                        If first = 0 Then
                            first = index
                        End If
                        last = index
                    Else
                        If first > 0 Then Exit For
                    End If
                Next
                .TopRow = first
                If first > 0 Then
                    ' Selects the block of matches from first to last over columns 1 to 3, after
                    ' scrolling it to the top.
                    .Row = first : .Col = .Cols - 1 : .RowSel = last : .ColSel = 1
                Else
                    .TopRow = 0 : .Row = 0
                    .Col = 1
                End If
            End If
            .Redraw = True
        End With
ErrorExit:
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Delete empties the whole search text, which fires TextChanged and resets the grid.
        If e.KeyCode = Keys.Delete Then TextBox1.Text = ""
    End Sub

    ''' <summary>
    ''' Stores or removes the fixed seat of the entry loaded into Label4. A value of 0, or any text
    ''' Val reads as 0, removes the seat. A positive value has the sTable offset subtracted, is
    ''' checked against other holders, and is written; both lists are then rebuilt and saved.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        On Error Resume Next
        ' Without a prior double-click, Label4 is empty and nothing happens.
        If Len(Label4.Text) = 0 OrElse asp(nx) = 0 Then Exit Sub
        If (FO(nx).program = FO(nx).kampf) AndAlso (FO(nx).kampf < FO(nx).ar) Then
            ' The entered seat must lie above the offset. Example: with an offset of 40, entering
            ' 40 gives 0, which is below 1, and the message names 41 as the lowest seat. Entering
            ' 0 passes through as a removal.
            If (Val(TextBox2.Text) - sTable(nx, FO(nx).program + 1) < 1) AndAlso Val(TextBox2.Text) <> 0 Then
                MsgBox(langL(258, 1) & langL(963, 1) & CStr(sTable(nx, FO(nx).program + 1) + 1) & ".", MsgBoxStyle.Exclamation) : Exit Sub
            End If
        Else
            If (Val(TextBox2.Text) - sTable(nx, FO(nx).program) < 1) AndAlso Val(TextBox2.Text) <> 0 Then
                MsgBox(langL(258, 1) & langL(963, 1) & CStr(sTable(nx, FO(nx).program) + 1) & ".", MsgBoxStyle.Exclamation) : Exit Sub
            End If
        End If
        Dim amatch, nxplayer As Integer
        Dim nxstart, table, track As Integer
        Dim atab() As Integer
        Dim astring As String
        ' The index is everything after the first "#" in Label4, as written by the double-click
        ' handlers.
        nxplayer = Val(Mid(Label4.Text, InStr(1, Label4.Text, "#") + 1))
        If nxplayer > 0 Then
            If Val(TextBox2.Text) > 0 Then
                If (FO(nx).program = FO(nx).kampf) AndAlso (FO(nx).kampf < FO(nx).ar) Then
                    nxstart = CInt(Val(TextBox2.Text)) - sTable(nx, FO(nx).program + 1)
                Else
                    nxstart = CInt(Val(TextBox2.Text)) - sTable(nx, FO(nx).program)
                End If
                If FO(nx).Team = 0 Then
                    ' A seat may belong to only one player with Drop 0 and Status 0. The same
                    ' player already holding it passes, so re-entering a player's own seat
                    ' rewrites it.
                    For index As Integer = 1 To asp(nx)
                        If Players(index).Drop = 0 AndAlso Players(index).Status = 0 Then
                            If Players(index).FixedSeat = nxstart Then
                                If index <> nxplayer Then
                                    If (FO(nx).program = FO(nx).kampf) AndAlso (FO(nx).kampf < FO(nx).ar) Then
                                        MsgBox(langL(156, 1) & " " & CStr(nxstart + sTable(nx, FO(nx).program + 1)) & langL(1080, 1), MsgBoxStyle.Information)
                                    Else
                                        MsgBox(langL(156, 1) & " " & CStr(nxstart + sTable(nx, FO(nx).program)) & langL(1080, 1), MsgBoxStyle.Information)
                                    End If
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                Else
                    '----- Teamliste
                    If (FO(nx).program = FO(nx).kampf) AndAlso (FO(nx).kampf < FO(nx).ar) Then
                        table = sTable(nx, FO(nx).program + 1)
                    Else
                        table = sTable(nx, FO(nx).program)
                    End If
                    ' atab lists the allowed starting seats: table + 1, then steps of team_size.
                    ' Example: table 0 and team_size 3 give 1, 4, 7, 10 and so on, and nxstart
                    ' must equal one of them.
                    ReDim atab(MaxTeams + 1)
                    atab(1) = table + 1
                    For amatch = 2 To MaxTeams
                        atab(amatch) = atab(amatch - 1) + FO(nx).team_size
                    Next
                    track = 0
                    For amatch = 1 To MaxTeams
                        If nxstart = atab(amatch) Then track = 1 : Exit For
                    Next
                    If track = 0 Then
                        astring = langL(132, 1) & vbNewLine '# is not a know start
                        ' The message shows the first ten allowed starts joined by "-".
                        For amatch = 1 To 10
                            astring = astring & atab(amatch) & "-"
                        Next
                        astring = astring & "etc."
                        MsgBox(astring, MsgBoxStyle.Information)
                        TextBox2.Focus()
                        Exit Sub
                    Else
                        For amatch = 1 To FO(nx).teams
                            If Team(amatch).Drop = 0 Then
                                If Team(amatch).FixedSeat = nxstart Then
                                    ' If the team holding nxstart is the one being edited, no
                                    ' message is shown, but the handler still leaves and nothing
                                    ' is rewritten.
                                    If amatch <> nxplayer Then
                                        If (FO(nx).program = FO(nx).kampf) AndAlso (FO(nx).kampf < FO(nx).ar) Then
                                            MsgBox(langL(156, 1) & " " & CStr(nxstart + sTable(nx, FO(nx).program + 1)) & langL(1080, 1), MsgBoxStyle.Information)
                                        Else
                                            MsgBox(langL(156, 1) & " " & CStr(nxstart + sTable(nx, FO(nx).program)) & langL(1080, 1), MsgBoxStyle.Information)
                                        End If
                                    End If
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If
                End If
                '----- Startplatz eintragen
                If FO(nx).Team = 0 Then
                    Players(nxplayer).FixedSeat = nxstart
                Else
                    ' Members get consecutive seats from the team's start: p1 at nxstart, p2 one
                    ' higher and, for teams of three, p3 two higher, e.g. 4, 5, 6.
                    Team(nxplayer).FixedSeat = nxstart
                    Players(Team(nxplayer).p1).FixedSeat = nxstart
                    Players(Team(nxplayer).p2).FixedSeat = nxstart + 1
                    If FO(nx).team_size = 3 Then Players(Team(nxplayer).p3).FixedSeat = nxstart + 2
                End If
            Else    '----- Startplatz streichen
                If FO(nx).Team = 0 Then
                    Players(nxplayer).FixedSeat = 0
                Else
                    Team(nxplayer).FixedSeat = 0
                    Players(Team(nxplayer).p1).FixedSeat = 0
                    Players(Team(nxplayer).p2).FixedSeat = 0
                    If FO(nx).team_size = 3 Then Players(Team(nxplayer).p3).FixedSeat = 0
                End If
            End If
            ' Rebuilding refreshes FO(nx).FixedSeats through vis_list1. vis_list2 clears Label4,
            ' so the next change needs a new double-click.
            vis_list1() : vis_list2()
            ' Teams are saved only in team mode, the only mode in which Team was changed; players
            ' are saved in both modes.
            SavePlayers() : If FO(nx).Team Then SaveTeams()
        End If
    End Sub
    ''' <summary>
    ''' Creates the info window once as an MDI child of H1 and reuses it while it exists. It is
    ''' placed 5 pixels to the right of this form, with the same top and height.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If (fInfo Is Nothing) Then
            fInfo = New frmInfo
            fInfo.MdiParent = H1
        End If
        fInfo.TextBox1.Text = langL(1196, 1) ' infotext zuweisen 
        fInfo.Height = Me.Height
        fInfo.Top = Me.Top
        fInfo.Left = Me.Left + Me.Width + 5
        fInfo.Show()
        fInfo.Focus()
    End Sub

    Private Sub frmFixedSeating_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 opens the info window as Button1 does, and Escape closes the form; both keys are
        ' marked handled.
        If e.KeyCode = Keys.F1 Then e.Handled = True : Button1.PerformClick() Else _
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub

    Private Sub frmFixedSeating_Click(sender As Object, e As EventArgs) Handles Me.Click
        Me.Focus()
    End Sub
End Class
