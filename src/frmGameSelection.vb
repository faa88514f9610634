''' <summary>
''' Lets the user pick a game format from a grid built from the Games array and passes the choice to
''' the creation form. Load fills the grid with a highlighted family heading row whenever
''' InternalGameCode changes, each followed by game rows whose narrow second column holds the format
''' number. Double-click or Enter on a game row stores that number in fmat and shows its name in
''' Label1. Button1 requires a nonzero fmat, records the matching Games index in Gfmtix and opens
''' frmCreateA with the format. Closing the form clears the shared fGameSelection reference.
''' </summary>
Public Class frmGameSelection

    ''' <summary>
    ''' Chosen format number; it stays 0 until a game row is picked, which Button1 treats as no
    ''' selection.
    ''' </summary>
    Dim fmat As Integer
    Private Sub frmGameSelection_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Clears the shared reference to this form once it has closed.
        fGameSelection = Nothing
    End Sub

    Private Sub frmGameSelection_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ix As Integer, icv As Color, lcv As Color, cc As String
        With Me
            .Top = 100 : .Left = 250 : .Show()
            Label3.Text = langL(943, 1)
            Me.Text = langL(278, 1)
            If LV > 1 Then
                Button1.Text = langL(330, 1)
                Button2.Text = langL(650, 1)
            End If
            'Set colors for window items
            lcv = System.Drawing.Color.White
            icv = System.Drawing.Color.Green

            With AxMSFlexGrid2
                .Redraw = False
                .ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
                .ScrollTrack = True
                .SelectionMode = MSFlexGridLib.SelectionModeSettings.flexSelectionByRow
                ' Rows starts at 2, so AddItem appends after a placeholder row 1, which is removed
                ' once filling is done.
                .Rows = 2 : .Cols = 2 : .FixedRows = 1 : .FixedCols = 0
                .set_FixedAlignment(0, MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter)
                ' Column 1 is only 10 twips wide, which keeps the format number out of sight while
                ' the selection handlers still read it.
                .set_ColWidth(0, 4200) : .set_ColWidth(1, 10)
                .Row = 0 : .Col = 0
                .set_RowHeight(0, 300)
                .CellBackColor = Color.Green : .CellForeColor = Color.White : .CellFontBold = True
                If MBCS = False Then
                    .Text = langL(938, 1)
                Else
                    Call MBCSjdraw(938, lcv, icv)
                    .CellPicture = LoadHeadingImage(JPdir & "938.jpg")
                End If

                ' Games is read from index 1, and entries with format 0 are skipped.
                For ix = 1 To UBound(Games)
                    If Games(ix).format > 0 Then
                        ' A heading row is added each time the code differs from the last listed
                        ' game's, so games sharing a code get one heading only if they are
                        ' adjacent in Games.
                        If Games(ix).InternalGameCode <> cc Then
                            .AddItem(Games(ix).FamilyName)
                            cc = Games(ix).InternalGameCode
                            ' Chr(9) splits the item into cells: the name goes in column 0 and the
                            ' format in column 1. For example, format 5 gives a row whose column 1
                            ' reads "5".
                            .AddItem(Games(ix).GameName & Chr(9) & Games(ix).format.ToString)
                        Else
                            .AddItem(Games(ix).GameName & Chr(9) & Games(ix).format.ToString)
                        End If
                    End If
                Next
                ' Drops the placeholder row left by the initial Rows = 2.
                .RemoveItem(1)
                .Col = 1
                For ix = 1 To .Rows - 1
                    .Row = ix
                    ' Only family heading rows have an empty column 1, so only they get the yellow
                    ' bold style.
                    If Len(.Text) = 0 Then
                        .Col = 0
                        .CellBackColor = Color.LightGoldenrodYellow
                        .CellForeColor = Color.Black
                        .CellFontBold = True
                        .Col = 1
                    End If
                Next
                .Row = 1 : .Col = 0
                .Redraw = True
            End With
        End With
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmGameSelection_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True : Me.Close()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If fmat = 0 Then
            MsgBox(langL(940, 1), MsgBoxStyle.Information)
        Else
            Dim i As Integer
            For i = 1 To UBound(Games)
                ' If several entries share the format, the first one found sets Gfmtix.
                If Games(i).format = fmat Then Gfmtix = i : Exit For
            Next
            ' Reuses an existing creation form; otherwise it creates one as an MDI child of H1.
            If fCreate Is Nothing Then
                fCreate = New frmCreateA : fCreate.MdiParent = H1
            End If
            fCreate.Show()
            ' The format is handed over through Label7's text, and Label8 gets the format name
            ' only when that text parses as positive.
            fCreate.Label7.Text = fmat.ToString
            If Val(fCreate.Label7.Text) > 0 Then
                fCreate.Label8.Text = format_name2(fmat)
            End If
            Me.Close()
        End If
    End Sub

    Private Sub AxMSFlexGrid2_DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxMSFlexGrid2.DblClick
        With AxMSFlexGrid2
            .Row = .MouseRow() : .Redraw = False
            ' Row 0 is the fixed header, and heading rows are filtered out by the empty column 1
            ' test.
            If .Row > 0 Then
                .Col = 1
                If Len(.Text) > 0 Then
                    fmat = CInt(Val(.Text))
                    Label1.Text = format_name2(fmat)
                End If
            End If
            .Redraw = True
        End With
    End Sub

    Private Sub AxMSFlexGrid2_KeyDownEvent(ByVal sender As System.Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyDownEvent) Handles AxMSFlexGrid2.KeyDownEvent
        If e.keyCode = 13 Then
            With AxMSFlexGrid2
                .Redraw = False
                If .Row > 0 Then
                    .Col = 1
                    ' IsNumeric rejects heading rows; on a match the name is shown and focus moves
                    ' to Button1, ready to confirm.
                    If IsNumeric(.Text) Then fmat = CInt(Val(.Text)) : Label1.Text = format_name2(fmat) : .Redraw = True : Button1.Focus()
                End If
                .Redraw = True
            End With
        End If
    End Sub

End Class
