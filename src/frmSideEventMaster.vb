' Tallies the values found in slots 1 to 8 of SEtdata across every turn whose SEturn status is
' above zero, and lists each distinct value once in AxMSFlexGrid1 with how often it occurs and how
' often a second condition held. Load lays out the grid headings and widths, closes fPlayerMaster
' if it is open, then calls VisList; Button1 reruns VisList to refresh the counts. VisList leaves
' the number of filled rows in antal, and a left click on a heading uses antal to sort only those
' rows. Closing clears fEventMaster.
Imports MSFlexGridLib
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class frmSideEventMaster

    ''' <summary>
    ''' Count of data rows VisList last wrote; MouseDown sorts only rows 1 to antal and does nothing
    ''' unless it is above zero.
    ''' </summary>
    Dim antal As Integer

    ''' <summary>
    ''' Rebuilds the grid in three stages: gather distinct values into sec, order them by column 3
    ''' text through a hidden ListBox, then copy them into the grid in that order.
    ''' </summary>
    Private Sub VisList()
        Dim i, j As Integer
        ' Never shown; it serves only as a sorter whose item data carries each entry's row index
        ' in sec.
        Dim list As New ListBox
        Dim sec(,) As String
        ' Each counted turn gives at most 8 values, so ast turns give at most ast*8 distinct ones;
        ' with ast = 3, seci is 25, which leaves a spare slot so the empty-slot searches below
        ' always find one.
        Dim seci As Integer = (ast * 8) + 1
        Dim ix As Integer
        Dim lng As Long
        Dim h, ttyp As Integer

        With AxMSFlexGrid1
            .Redraw = False

            ReDim sec(seci + 1, 6)
            ' A "0" in column 1 marks an unused slot; filled slots always run on from 1 with no
            ' gaps, which the searches rely on.
            For i = 1 To seci
                sec(i, 1) = "0"
            Next
            For i = 1 To ast
                If SEturn(i).status > 0 Then
                    For h = 1 To 8
                        ' A value of zero or less in slot h is skipped and never becomes an entry.
                        If Val(SEtdata(h, 1, i)) > 0 Then
                            lng = Val(SEtdata(h, 1, i))
                            ix = 0
                            j = 0
                            ' Scans the filled slots for lng and stops at the first "0" slot,
                            ' since no entry can lie beyond it; j = 1 means the value is already
                            ' listed.
                            For ttyp = 1 To seci
                                If lng = Val(sec(ttyp, 1)) Then j = 1 : Exit For
                                If Val(sec(ttyp, 1)) = 0 Then Exit For
                            Next
                            If j = 1 Then
                                ix = 0
                                ' The search above proved lng is present, so this loop always ends
                                ' on its slot.
                                Do
                                    ix = ix + 1
                                Loop Until Val(sec(ix, 1)) = lng
                                ' Column 4 counts every turn in which the value appears in slots 1
                                ' to 8.
                                sec(ix, 4) = (Val(sec(ix, 4)) + 1).ToString
                                ' Column 5 is raised when the value sits in slot 13, or failing
                                ' that slot 14, and that slot's field 5 is X, B, D or NC; any
                                ' other field 5 counts only when FOL.prize2 is set.
                                If Val(SEtdata(13, 1, i)) = lng Then
                                    Select Case SEtdata(13, 5, i)
                                        Case "X", "B", "D", "NC"
                                            sec(ix, 5) = (Val(sec(ix, 5)) + 1).ToString
                                        Case Else
                                            If FOL.prize2 Then sec(ix, 5) = (Val(sec(ix, 5)) + 1).ToString
                                    End Select
                                ElseIf Val(SEtdata(14, 1, i)) = lng Then
                                    Select Case SEtdata(14, 5, i)
                                        Case "X", "B", "D", "NC"
                                            sec(ix, 5) = (Val(sec(ix, 5)) + 1).ToString
                                        Case Else
                                            If FOL.prize2 Then sec(ix, 5) = (Val(sec(ix, 5)) + 1).ToString
                                    End Select
                                End If
                                ' Independently of the check above, with FOL.prize34 set a match
                                ' in the first of slots 9 to 12 adds one more unless its field 5
                                ' is "X", so one turn can raise column 5 by two.
                                If FOL.prize34 Then
                                    If Val(SEtdata(9, 1, i)) = lng Then
                                        If Not SEtdata(9, 5, i) = "X" Then sec(ix, 5) = (Val(sec(ix, 5)) + 1).ToString
                                    ElseIf Val(SEtdata(10, 1, i)) = lng Then
                                        If Not SEtdata(10, 5, i) = "X" Then sec(ix, 5) = (Val(sec(ix, 5)) + 1).ToString
                                    ElseIf Val(SEtdata(11, 1, i)) = lng Then
                                        If Not SEtdata(11, 5, i) = "X" Then sec(ix, 5) = (Val(sec(ix, 5)) + 1).ToString
                                    ElseIf Val(SEtdata(12, 1, i)) = lng Then
                                        If Not SEtdata(12, 5, i) = "X" Then sec(ix, 5) = (Val(sec(ix, 5)) + 1).ToString
                                    End If
                                End If

                            Else
                                ' New value: it takes the first empty slot and copies fields 2 and
                                ' 3 from the turn's slot h.
                                ix = 0
                                Do
                                    ix = ix + 1
                                Loop Until Val(sec(ix, 1)) = 0
                                sec(ix, 1) = lng.ToString
                                sec(ix, 2) = SEtdata(h, 2, i)
                                sec(ix, 3) = SEtdata(h, 3, i)
                                sec(ix, 4) = "1"
                                ' The same tests as for a known value, but they set column 5 to
                                ' "1" rather than adding to it.
                                If Val(SEtdata(13, 1, i)) = lng Then
                                    Select Case SEtdata(13, 5, i)
                                        Case "X", "B", "D", "NC"
                                            sec(ix, 5) = "1"
                                        Case Else
                                            If FOL.prize2 Then sec(ix, 5) = "1"
                                    End Select
                                ElseIf Val(SEtdata(14, 1, i)) = lng Then
                                    Select Case SEtdata(14, 5, i)
                                        Case "X", "B", "D", "NC"
                                            sec(ix, 5) = "1"
                                        Case Else
                                            If FOL.prize2 Then sec(ix, 5) = "1"
                                    End Select
                                End If
                                If FOL.prize34 Then
                                    If Val(SEtdata(9, 1, i)) = lng Then
                                        If Not SEtdata(9, 5, i) = "X" Then sec(ix, 5) = "1"
                                    ElseIf Val(SEtdata(10, 1, i)) = lng Then
                                        If Not SEtdata(10, 5, i) = "X" Then sec(ix, 5) = "1"
                                    ElseIf Val(SEtdata(11, 1, i)) = lng Then
                                        If Not SEtdata(11, 5, i) = "X" Then sec(ix, 5) = "1"
                                    ElseIf Val(SEtdata(12, 1, i)) = lng Then
                                        If Not SEtdata(12, 5, i) = "X" Then sec(ix, 5) = "1"
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            ' Items are added unsorted so each index j lines up with its SetItemData call; turning
            ' Sorted on afterwards orders them by column 3 text.
            list.Items.Clear()
            list.Sorted = False
            list.BeginUpdate()
            j = 0
            For i = 1 To seci
                If Val(sec(i, 1)) > 0 Then
                    list.Items.Add(sec(i, 3))
                    ' Stores the sec row i with list position j so it can be read back after
                    ' sorting.
                    SetItemData(list, j, i)
                    j = j + 1
                End If
            Next i
            list.Sorted = True
            list.EndUpdate()
            ' If nothing was found, the grid is left as it was and antal ends at -1, which turns
            ' off header sorting.
            If list.Items.Count > 0 Then

                ' Cutting to the header row and toggling Redraw repaints the grid empty before it
                ' is sized to exactly one row per entry.
                .Rows = 1
                .Redraw = True
                .Redraw = False
                .Rows = list.Items.Count + 1
                j = 1
                For i = 0 To list.Items.Count - 1
                    ' Reads back which sec row belongs at this sorted position.
                    ix = GetItemData(list, i)
                    .Row = j
                    .Col = 0
                    ' Column 0 holds the running row number, so it follows the column 3 order, not
                    ' the order the values were found.
                    .Text = j.ToString
                    .Col = 1
                    .Text = sec(ix, 1)


                    ' sec holds the names in the event's order (FOL.nsekvens), as Text2 and Text3
                    ' of the side event window took them; the headings and column widths in Load
                    ' follow the same order.
                    .Col = 2
                    .Text = sec(ix, 2)
                    .Col = 3
                    .Text = sec(ix, 3)

                    .Col = 4
                    .Text = sec(ix, 4)
                    .Col = 5
                    .Text = sec(ix, 5)

                    j = j + 1
                Next i
            End If
            ' j has gone one past the last row written, so this is the number of rows filled.
            antal = j - 1

            .TopRow = 1
            .Row = 1
            .Redraw = True
        End With

    End Sub

    Private Sub frmSideEventMaster_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Lets an Is Nothing test on fEventMaster, like the one Load makes on fPlayerMaster, treat
        ' this form as closed.
        fEventMaster = Nothing
    End Sub

    Private Sub frmSideEventMaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes the form and is marked handled so it goes no further.
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Close()
        End If
    End Sub

    Private Sub frmSideEventMaster_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Shows the form before the grid is built, and DoEvents further down lets it paint before
        ' the counting starts.
        Show()
        Me.Text = menusL(123)
        ' When LV is above 1, the button and label captions come from langL.
        If LV > 1 Then
            Button1.Text = langL(1631, 1)
            Button2.Text = langL(652, 1)

            Label1.Text = langL(1608, 1)

        End If

        With AxMSFlexGrid1
            .Redraw = False
            .ScrollBars = ScrollBarsSettings.flexScrollBarVertical

            .ScrollTrack = True
            ' Sized to the most entries VisList could produce; VisList later resizes it to the
            ' real count.
            .Rows = (ast * 8) + 1
            .Cols = 6
            .FixedRows = 1
            .FixedCols = 1

            .ColWidth(0) = 400
            .ColWidth(1) = 1100
            ' FOL.nsekvens swaps the widths and headings of columns 2 and 3, so the wider column
            ' always carries the langL(979) heading.
            If FOL.nsekvens = 0 Then
                .ColWidth(2) = 1000
                .ColWidth(3) = 1400
            Else
                .ColWidth(2) = 1400
                .ColWidth(3) = 1000
            End If
            .ColWidth(4) = 700
            .ColWidth(5) = 700

            .FixedAlignment(0) = 4
            .FixedAlignment(1) = 4
            .FixedAlignment(2) = 1
            .FixedAlignment(3) = 1
            .FixedAlignment(4) = 4
            .FixedAlignment(5) = 4

            .ColAlignment(1) = 4
            .ColAlignment(4) = 4
            .ColAlignment(5) = 4

            .Row = 0
            .Col = 0
            .Text = "#"
            ' Without MBCS the headings are plain text; with it, each heading cell gets
            ' MBCSjdraw's output and then a picture loaded from a JPdir file named by the same
            ' langL number.
            If MBCS = False Then
                .Col = 1
                .Text = langL(44, 1)
                If FOL.nsekvens = 0 Then
                    .Col = 2
                    .Text = langL(979, 1)
                    .Col = 3
                    .Text = langL(980, 1)
                Else
                    .Col = 3
                    .Text = langL(979, 1)
                    .Col = 2
                    .Text = langL(980, 1)
                End If
                .Col = 4
                .Text = langL(620, 1)
                .Col = 5
                .Text = langL(842, 1)
            Else
                Dim vVf As System.Drawing.Color
                Dim vVb As System.Drawing.Color
                vVf = System.Drawing.SystemColors.ControlText
                vVb = System.Drawing.SystemColors.Control
                .Col = 1
                MBCSjdraw(44, vVf, vVb)
                .CellPicture = LoadHeadingImage(JPdir & "44" & ".jpg")
                If FOL.nsekvens = 0 Then
                    .Col = 2
                    MBCSjdraw(979, vVf, vVb)
                    .CellPicture = LoadHeadingImage(JPdir & "979" & ".jpg")
                    .Col = 3
                    MBCSjdraw(980, vVf, vVb)
                    .CellPicture = LoadHeadingImage(JPdir & "980" & ".jpg")
                Else
                    .Col = 3
                    MBCSjdraw(979, vVf, vVb)
                    .CellPicture = LoadHeadingImage(JPdir & "979" & ".jpg")
                    .Col = 2
                    MBCSjdraw(980, vVf, vVb)
                    .CellPicture = LoadHeadingImage(JPdir & "980" & ".jpg")
                End If
                .Col = 4
                MBCSjdraw(620, vVf, vVb)
                .CellPicture = LoadHeadingImage(JPdir & "620" & ".jpg")
                .Col = 5
                MBCSjdraw(842, vVf, vVb)
                .CellPicture = LoadHeadingImage(JPdir & "842" & ".jpg")

            End If
            .Redraw = True
        End With
        Application.DoEvents()
        ' The other form is closed before VisList runs, so only one of the two stays open.
        If Not fPlayerMaster Is Nothing Then fPlayerMaster.Close()


        VisList()

    End Sub

    Private Sub frmSideEventMaster_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Errors in layout, such as a height too small for the subtractions below, are ignored so
        ' resizing never stops the form.
        On Error Resume Next
        If WindowState = FormWindowState.Normal Then
            ' The width is capped at 400, and the grid and buttons are kept relative to the bottom
            ' edge.
            If Me.Width > 400 Then Me.Width = 400
            AxMSFlexGrid1.Width = Me.Width - 24
            AxMSFlexGrid1.Height = Me.Height - 88
            Button1.Top = Me.Height - 64
            Button2.Top = Me.Height - 64
            Label1.Top = Me.Height - 64
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        VisList()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub AxMSFlexGrid1_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent) Handles AxMSFlexGrid1.MouseDownEvent
        On Error Resume Next
        ' Reacts only to the left button, and only on heading cells past column 0 while the grid
        ' holds data.
        If e.button <> 1 Then Exit Sub
        With AxMSFlexGrid1
            If .MouseRow = 0 AndAlso antal > 0 AndAlso .MouseCol > 0 Then
                .Redraw = False
                ' Each branch selects rows 1 to antal in the clicked column before setting Sort,
                ' so the sort covers just the filled rows; text columns sort ascending without
                ' regard to case.
                If .MouseCol = 1 Then
                    .Col = 1
                    .Row = 1
                    .RowSel = antal
                    .ColSel = 1
                    .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
                ElseIf .MouseCol = 2 Then
                    .Col = 2
                    .Row = 1
                    .RowSel = antal
                    .ColSel = 2
                    .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
                ElseIf .MouseCol = 3 Then
                    .Col = 3
                    .Row = 1
                    .RowSel = antal
                    .ColSel = 3
                    .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
                ElseIf .MouseCol = 4 Then
                    .Col = 4
                    .Row = 1
                    .RowSel = antal
                    .ColSel = 4
                    ' Counts sort descending as numbers.
                    .Sort = MSFlexGridLib.SortSettings.flexSortNumericDescending
                ElseIf .MouseCol = 5 Then
                    .Col = 5
                    .Row = 1
                    .RowSel = antal
                    .ColSel = 5
                    .Sort = MSFlexGridLib.SortSettings.flexSortNumericDescending
                End If
                ' Scrolls back to the top so the first sorted row is visible.
                .TopRow = 1
                .Row = 1
                .Redraw = True
            End If
        End With
    End Sub
End Class
