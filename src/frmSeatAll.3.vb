' Loads, edits and saves the seating grid and five option check boxes for the entry selected by
' nx, using the file fileseat(nx) as storage. Button8 reads that file into the grid and enables
' the action buttons, and Button7 writes the grid back in the same layout and clears file_dirty.
' Button3 and Button6 set the mode flags before clicking Button5 programmatically. Button2 and
' Escape close the form, asking first if there are unsaved changes. Activated decides which
' controls are visible from FO(nx), and Resize keeps the layout tied to the form's height.
Option Strict Off
Option Explicit On
Partial Public Class frmSeatAll
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

#Region "declarations"
    ''' <summary>
    ''' Mode flags that must be set before Button5's handler runs; Button3 and Button6 each leave
    ''' exactly one of the three True.
    ''' </summary>
    Dim PBName As Boolean, PBTable As Boolean, pbpin As Boolean
#End Region
    
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If file_dirty = True Then
            ' The prompt is skipped when kampf is set and both CheckBox1 and CheckBox2 are
            ' checked, or when Goodbye is True; Cancel exits and leaves the form open.
            If (FO(nx).kampf = False) OrElse (CheckBox1.CheckState = System.Windows.Forms.CheckState.Unchecked) OrElse (CheckBox2.CheckState = System.Windows.Forms.CheckState.Unchecked) Then
                If Goodbye = False Then
                    If MsgBox(langL(1135, 1), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Ok Then Exit Sub
                End If
            End If
        End If
        Close()
    End Sub
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        PBTable = True
        PBName = False
        pbpin = False
        Button5.PerformClick()
    End Sub


    ''' <summary>
    ''' Creates the info form on first use as an MDI child of H1, then docks it to the right of this
    ''' form. Errors in the layout steps are ignored.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        On Error Resume Next
        If fInfo Is Nothing = True Then
            fInfo = New frmInfo
            fInfo.MdiParent = H1
        End If
        With fInfo
            Me.Left = 50
            fInfo.Left = Me.Left + Me.Width + 5
            fInfo.Top = Me.Top
            fInfo.Height = Me.Height
            ' The info form fills the rest of the screen: with Me.Width 523, Left 50 and a 1920
            ' wide screen, fInfo.Left is 578 and its width is 1342.
            fInfo.Width = Screen.GetBounds(Me).Width - (Me.Left + Me.Width + 5)
            .TextBox1.Text = langL(399, 1)
            .Show()
        End With
        fInfo.Focus()
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        pbpin = True
        PBTable = False
        PBName = False
        Button5.PerformClick()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        On Error Resume Next
        Dim fnr, j, i As Integer
        With AxMSFlexGrid1
            .Row = 1
            .Col = 0
            ' Nothing is saved, and a beep sounds, when the first cell of row 1 is empty.
            If Len(.Text) > 0 Then
                Cursor = Cursors.WaitCursor
                .Redraw = False
                ' The error handler is switched on only after the cursor and Redraw change, so
                ' Blad can restore both.
                On Error GoTo Blad
                fnr = FreeFile()
                FileOpen(fnr, fileseat(nx), OpenMode.Output)
                ' File layout: the first line holds the five check box states, then each grid row
                ' from 1 onward is one line. Write separates the cells and the final WriteLine
                ' ends the line. Header row 0 is not stored.
                WriteLine(fnr, CheckBox1.Checked, CheckBox2.Checked, CheckBox3.Checked, CheckBox4.Checked, CheckBox5.Checked)
                For j = 1 To (.Rows - 1)
                    .Row = j
                    For i = 0 To (.Cols - 2)
                        .Col = i
                        Write(fnr, .Text)
                    Next i
                    .Col = .Cols - 1
                    WriteLine(fnr, .Text)
                Next j
                FileClose(fnr)
                On Error Resume Next
                .Row = 1
                .Col = 1
                .Redraw = True
                Cursor = Cursors.Default
                ' file_dirty is cleared only after the file has been closed without error.
                file_dirty = False
                MsgBox(langL(1132, 1) & fileseat(nx), MsgBoxStyle.Information)
            Else
                System.Media.SystemSounds.Beep.Play()
            End If
        End With
        Exit Sub
Blad:
        FileClose(fnr)
        AxMSFlexGrid1.Redraw = True
        Cursor = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.Information)
    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim b1, b2, b3, b4, b5 As Boolean
        On Error GoTo Blad
        Dim j, i, fnr As Integer
        Dim cells() As String

        fnr = FreeFile()
        FileOpen(fnr, fileseat(nx), OpenMode.Input)
        ' The values are read in the same order Button7 wrote them, so the check boxes line up
        ' with the saved states.
        Input(fnr, b1)
        Input(fnr, b2)
        Input(fnr, b3)
        Input(fnr, b4)
        Input(fnr, b5)
        CheckBox1.Checked = b1
        CheckBox2.Checked = b2
        CheckBox3.Checked = b3
        CheckBox4.Checked = b4
        CheckBox5.Checked = b5
        With AxMSFlexGrid1
            .Redraw = False
            ' Keeps only the header row before the file's rows are appended.
            .Rows = 1
            ' Cells are stored at indexes 1 to Cols, and index 0 is not used.
            ReDim cells(.Cols + 1)
            j = 0
            ' Each pass reads exactly Cols fields and adds one grid row. With Cols 4, four fields
            ' fill row j, so a line with a different field count shifts every later cell.
            Do While Not EOF(fnr)
                For i = 0 To .Cols - 1
                    Input(fnr, cells(i + 1))
                Next i
                .Rows = .Rows + 1
                j = j + 1
                .Row = j
                For i = 0 To .Cols - 1
                    .Col = i
                    .Text = cells(i + 1)
                Next i
            Loop
            FileClose(fnr)
            .Row = 1
            .Col = 1
            .Redraw = True
        End With
        ' Button6 is enabled only for non-team entries, and Button9 only when Activated made it
        ' visible.
        Button5.Enabled = True
        Button3.Enabled = True
        If FO(nx).Team = False Then Button6.Enabled = True

        If Button9.Visible = True Then Button9.Enabled = True

        Exit Sub
' On a read error the grid keeps whatever rows were already loaded, and the buttons keep their
' earlier state.
Blad:
        FileClose(fnr)
        MsgBox(Err.Description, MsgBoxStyle.Information)
        AxMSFlexGrid1.Redraw = True
    End Sub
    Private Sub frmSeatAll_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If Goodbye = True Then Exit Sub

        ' When kampf is off, CheckBox1 is unchecked as well as hidden, so the hidden box cannot
        ' save a checked state through Button7.
        If FO(nx).kampf = 0 Then
            CheckBox1.CheckState = 0
            CheckBox1.Visible = False
        Else
            CheckBox1.Visible = True
        End If

        ' Button9 appears only when either alert is enabled, and it starts disabled until Button8
        ' loads a file.
        If FO(nx).CellEmailAlert = False And FO(nx).CellPhoneAlert = False Then
            Button9.Visible = False
        Else
            Button9.Visible = True
            Button9.Enabled = False
        End If

    End Sub
    Private Sub frmSeatAll_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 opens the same help view as Button4.
        If e.KeyCode = Keys.F1 Then
            e.Handled = True
            Button4.PerformClick()
            Exit Sub
        End If
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            ' Uses the same unsaved-changes confirmation as Button2.
            If file_dirty = True Then
                If (FO(nx).kampf = False) OrElse (CheckBox1.CheckState = System.Windows.Forms.CheckState.Unchecked) OrElse (CheckBox2.CheckState = System.Windows.Forms.CheckState.Unchecked) Then
                    If Goodbye = False Then
                        If MsgBox(langL(1135, 1), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2) <> MsgBoxResult.Ok Then Exit Sub
                    End If
                End If
            End If
            Close()
            Exit Sub
        End If
    End Sub
    Private Sub Button7_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.MouseHover
        ToolTip1.SetToolTip(Button7, langL(1977, 1))
    End Sub
    Private Sub Button8_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button8.MouseHover
        ToolTip1.SetToolTip(Button8, langL(1976, 1))
    End Sub
    Private Sub CheckBox5_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox5.MouseHover
        ToolTip1.SetToolTip(CheckBox5, langL(1975, 1))
    End Sub

    Private Sub CheckBox3_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox3.MouseHover
        ToolTip1.SetToolTip(CheckBox3, langL(500, 1))
    End Sub

    Private Sub CheckBox4_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox4.MouseHover
        ToolTip1.SetToolTip(CheckBox4, langL(591, 1))
    End Sub
    Private Sub CheckBox1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.MouseHover
        ' No tooltip is set for CheckBox1 unless LV is 4.
        If LV = 4 Then
            ToolTip1.SetToolTip(CheckBox1, "Geteilte Platzzuweisung")
        End If
    End Sub

    Private Sub frmSeatAll_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Runs only in the Normal window state. Width is capped at 523 for non-team entries and at
        ' 791 for team entries.
        If Me.WindowState = FormWindowState.Normal Then
            On Error Resume Next
            If FO(nx).Team = False Then
                If Me.Width > 523 Then Me.Width = 523
            Else
                If Me.Width > 791 Then Me.Width = 791
            End If
            AxMSFlexGrid1.Height = Me.Height - 165
            AxMSFlexGrid1.Width = Me.Width - 18

            Dim t As Integer
            ' Controls are placed in two rows measured from the bottom: with Height 500, t is 428,
            ' the upper row sits at 396, the grid is 335 high and GroupBox1 starts at 348.
            t = Me.Height - 72

            Button2.Top = t
            Button1.Top = t
            Button4.Top = t - 32
            Button7.Top = t
            Button8.Top = t - 32
            Button9.Top = t - 32
            GroupBox1.Top = Me.Height - 152
            CheckBox1.Top = t
            CheckBox4.Top = Me.Height - 84
            CheckBox2.Top = t - 32
            CheckBox3.Top = t - 32
            CheckBox5.Top = Me.Height - 64
        End If
    End Sub
End Class
