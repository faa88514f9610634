' Fills a side window with a read-only grid of pairings, one row per paired or flagged entry
' across every active SEturn record, and keeps that grid sized to the form. Load builds the header
' row first, then a hidden ListBox that puts active turns in order by StartingTime and keeps each
' turn index as ItemData. It then walks each turn's SEtdata slots in odd/even pairs to write the
' rows. MBCS picks between plain text cells and heading images loaded from JPdir. FormClosed
' clears the shared fsideDCImatches reference.
Option Strict On
Option Explicit On
Public Class frmSideDCImatches
    Private Sub frmSideDCImatches_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the shared reference so it no longer points to a closed form.
        fsideDCImatches = Nothing
    End Sub
    Private Sub frmSideDCImatches_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim black As Integer
        Dim ast8p1 As Integer
        Dim fline As Integer
        Dim i As Integer
        Dim je As Integer
        Dim el As Integer
        Dim csb As System.Drawing.Color
        Dim ca As System.Drawing.Color
        Dim eb As Integer
        Dim ex As Integer
        Dim reph3a As System.Windows.Forms.ListBox

        reph3a = New System.Windows.Forms.ListBox

        ' Any runtime error after this point, such as a missing heading image, skips that one
        ' statement and loading goes on.
        On Error Resume Next
        Me.Top = CInt(200)

        ' Puts the form 5 units in from the right edge of its screen.
        Me.Left = System.Windows.Forms.Screen.GetBounds(Me).Width - (Me.Width + 5)

        If LV > 1 Then Me.Text = menusL(125)

        ' Each turn has seven slot pairs, so it writes at most seven rows. Rows = ast*8+1 plus one
        ' header row leaves room for all of them. For example, ast = 3 gives 25 data rows and 26
        ' rows in total.
        ast8p1 = (ast * 8) + 1

        With AxMSFlexGrid2
            .Redraw = False
            .ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            .ScrollTrack = True
            .FixedRows = 1
            .FixedCols = 0
            .Rows = ast8p1 + 1
            .Cols = 5
            .set_ColWidth(0, 700)
            .set_ColWidth(1, 1100)
            .set_ColWidth(2, 1100)
            .set_ColWidth(3, 800)
            .set_ColWidth(4, 800)

            .set_FixedAlignment(0, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .set_FixedAlignment(1, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .set_FixedAlignment(2, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .set_FixedAlignment(3, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .set_FixedAlignment(4, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)

            .set_ColAlignment(0, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .set_ColAlignment(1, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .set_ColAlignment(2, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .set_ColAlignment(3, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .set_ColAlignment(4, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)

            .Row = 0

            If MBCS = False Then
                .Col = 0
                .Text = langL(787, 1)
                .Col = 1
                .Text = langL(635, 1)
                .Col = 2
                .Text = langL(25, 1)
                .Col = 3
                .Text = langL(41, 1)
                .Col = 4
                .Text = langL(1333, 1)
            Else
                csb = System.Drawing.SystemColors.ControlText
                ca = System.Drawing.SystemColors.Control
                .Col = 0
                MBCSjdraw(787, csb, ca)
                .CellPictureAlignment = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .CellPicture = LoadHeadingImage(JPdir & "787.jpg")
                .Col = 1
                MBCSjdraw(635, csb, ca)
                .CellPicture = LoadHeadingImage(JPdir & "635.jpg")
                .Col = 2
                MBCSjdraw(25, csb, ca)
                .CellPictureAlignment = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                .CellPicture = LoadHeadingImage(JPdir & "25.jpg")
                .Col = 3
                MBCSjdraw(41, csb, ca)
                .CellPicture = LoadHeadingImage(JPdir & "41.jpg")
                .Col = 4
                MBCSjdraw(1333, csb, ca)
                .CellPicture = LoadHeadingImage(JPdir & "1333.jpg")
            End If

            .Redraw = True
        End With

        ' The form is shown before the rows are filled, so the visible-row repaint further down
        ' can show rows as they are written.
        Me.Show()
        Me.Focus()

        ' The ListBox is never added to the form. It only orders the turns: items are the
        ' StartingTime text, and the ListBox sorts them as strings. GetItemData later reads back
        ' each turn index.
        With reph3a
            .Items.Clear()
            .Sorted = False
            .BeginUpdate()
            fline = 0
            For i = 1 To ast
                If SEturn(i).status > 0 Then
                    .Items.Add(SEturn(i).StartingTime.ToString)
                    Microsoft.VisualBasic.Compatibility.VB6.SetItemData(reph3a, fline, i)
                    fline = fline + 1
                End If
            Next i
            .Sorted = True
            .EndUpdate()
        End With

        csb = System.Drawing.SystemColors.WindowText
        ca = System.Drawing.SystemColors.Window
        ' Data rows start at 1 because row 0 is the header. The body uses window colours instead
        ' of the header's control colours.
        fline = 1

        If reph3a.Items.Count > 0 Then
            With AxMSFlexGrid2
                .Redraw = False
                For i = 0 To reph3a.Items.Count - 1
                    je = Microsoft.VisualBasic.Compatibility.VB6.GetItemData(reph3a, i)
                    If SEturn(je).status > 0 Then
                        ' el takes the odd values 1 to 13. Each pass looks at slot el and its
                        ' partner el+1.
                        For el = 1 To 13 Step 2
                            eb = 0
                            ex = 0
                            .Row = fline
                            ' The first branch takes slot el when it is flagged X, B or D. The
                            ' second branch takes slot el+1 when it is flagged X or B. Column 1
                            ' holds the flagged slot, and column 2 holds the partner only for X or
                            ' D. If neither slot is flagged, the pair is skipped without using up
                            ' a row.
                            If SEtdata(el, 5, je) = "X" OrElse SEtdata(el, 5, je) = "B" OrElse SEtdata(el, 5, je) = "D" Then
                                If SEtdata(el, 5, je) = "B" Then eb = 1 Else If SEtdata(el, 5, je) = "D" Then ex = 1
                                .Col = 0
                                .Text = SEturn(je).format.ToString
                                .Col = 1
                                .Text = SEtdata(el, 1, je)
                                If SEtdata(el, 5, je) = "X" OrElse SEtdata(el, 5, je) = "D" Then
                                    .Col = 2
                                    .Text = SEtdata(el + 1, 1, je)
                                End If
                            ElseIf SEtdata(el + 1, 5, je) = "X" OrElse SEtdata(el + 1, 5, je) = "B" Then
                                If SEtdata(el + 1, 5, je) = "B" Then eb = 1
                                .Col = 0
                                .Text = SEturn(je).format.ToString
                                .Col = 1
                                .Text = SEtdata(el + 1, 1, je)
                                If SEtdata(el + 1, 5, je) = "X" Then
                                    .Col = 2
                                    .Text = SEtdata(el, 1, je)
                                End If
                            Else
                                GoTo Exceller
                            End If
                            ' Column 3 is set from the pair position: el 1 to 7 gives 1, el 9 and
                            ' 11 give 2, and el 13 gives 3.
                            .Col = 3
                            If el <= 7 Then
                                .Text = "1"
                            ElseIf el <= 11 Then
                                .Text = "2"
                            Else
                                .Text = "3"
                            End If
                            ' Column 4 text comes from eb, which is set by flag B, then from ex,
                            ' which is set by D. If neither is set, a third text is used.
                            .Col = 4
                            If MBCS = False Then
                                If eb = 1 Then
                                    .Text = langL(577, 1)
                                ElseIf ex = 1 Then
                                    .Text = langL(26, 1)
                                Else
                                    .Text = langL(1334, 1)
                                End If
                            Else
                                If eb = 1 Then
                                    MBCSjdraw(577, csb, ca)
                                    .CellPicture = LoadHeadingImage(JPdir & "577.jpg")
                                ElseIf ex = 1 Then
                                    MBCSjdraw(26, csb, ca)
                                    .CellPicture = LoadHeadingImage(JPdir & "26.jpg")
                                Else
                                    ' black stays 1 for the rest of the load, so MBCSjdraw(1334)
                                    ' runs once. Every later row loads the same 1334 image.
                                    If black = 0 Then
                                        MBCSjdraw(1334, csb, ca)
                                        black = 1
                                    End If
                                    .CellPicture = LoadHeadingImage(JPdir & "1334.jpg")
                                End If
                            End If
                            ' Turning Redraw on and off again repaints only when the new row is on
                            ' screen. Off-screen rows are still filled in one batch.
                            If .get_RowIsVisible(fline) = True Then
                                .Redraw = True
                                .Redraw = False
                            End If
                            fline = fline + 1
Exceller:
                        Next el
                    End If
                Next i
                ' Scrolls back to the first data row once filling is done.
                .TopRow = 1
                .Row = 1
                .Redraw = True
            End With
            Me.Focus()
        End If

    End Sub
    
    Private Sub frmSideDCImatches_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            eventArgs.Handled = True
            Me.Close()
        End If
    End Sub

    Private Sub frmSideDCImatches_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' Sizes are only recomputed in the Normal window state.
        If Me.WindowState <> System.Windows.Forms.FormWindowState.Normal Then Exit Sub
        ' Width is capped at 344. The grid then fills the form, less 58 in height and 24 in width.
        If Me.Width > 344 Then Me.Width = 344
        AxMSFlexGrid2.Height = Me.Height - 58
        AxMSFlexGrid2.Width = Me.Width - 24
    End Sub
End Class
