' Builds the text header of each printed seating page in rbox, and handles the print button and
' the option checkboxes that decide what gets printed. SeatAllHeader either clears rbox.Text and
' starts over or appends to it. Which column headings it writes depends on PBTable, pbpin,
' FixNameRange, CheckBox4, CheckBox5 and whether lbox fits on one page. Button5_Click sets PBName
' from the table and pin flags, may show a notice, then calls PrintJobS. Each checkbox handler
' unchecks the boxes that conflict with it, disables the output buttons and cuts AxMSFlexGrid1
' back to one blank data row.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmSeatAll
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' prl1 and prl2 are the ends of the name range written next to the name heading when
    ''' FixNameRange is set.
    ''' </summary>
    Private prl1, prl2 As String
    Private linie As String
    ''' <summary>
    ''' When a fixed name range is in use, rbox is cleared on page 1 only if this equals 1, so each
    ''' later range is appended after the earlier ones.
    ''' </summary>
    Private Prunder As Integer
    ''' <summary>
    ''' Its item count is compared with the lines per page to choose between a single heading column
    ''' and two side-by-side columns.
    ''' </summary>
    Private lbox As New ListBox
    Private Sub SeatAllHeader(ByVal pnr As Integer)
        With rbox

            ' In table or pin mode, or with no fixed range, every page 1 starts a fresh text, and
            ' later pages add a blank line after the previous page.
            If (Not FixNameRange Or pbpin) OrElse PBTable Then
                If pnr = 1 Then
                    .Text = ""
                    .Text = vbCrLf
                Else

                    .Text &= vbCrLf
                End If
            ElseIf FixNameRange Then
                If pnr = 1 And Prunder = 1 Then
                    .Text = ""
                    .Text = vbCrLf
                Else

                    .Text &= vbCrLf
                End If
            End If
            linie = AppShortName & Space(5) & FO(nx).event_name
            ' Pads the title so the page label starts at column 64; for example, a 40-character
            ' title gets 23 spaces. Longer titles are not cut, so the label moves to the right.
            If Len(linie) < 63 Then linie &= Space(63 - Len(linie))
            linie &= langL(503, 1) & " " & pnr.ToString
            .Text &= linie & vbCrLf & vbCrLf
            ' The second line names the list type with the current time: the individual form, or
            ' the pin form when pbpin is set, and the team form, with an extra label when
            ' CheckBox5 is checked.
            If FO(nx).Team = False Then
                If pbpin = False Then .Text &= Space(15) & menusL(74) & " " & Now & vbCrLf Else .Text &= Space(15) & menusL(74) & " " & menusL(98) & " " & Now & vbCrLf

            Else
                If CheckBox5.CheckState = CheckState.Unchecked Then .Text &= Space(15) & menusL(75) & " " & Now & vbCrLf Else .Text &= Space(15) & menusL(75) & ", " & langL(1974, 1) & " " & Now & vbCrLf
            End If
            .Text &= " " & vbCrLf
            ' The limit lpp - 7 - 2 leaves room on the page for the header lines. When lbox fits
            ' within it and no special mode is on, one heading column is written, indented 15
            ' spaces.
            If lbox.Items.Count <= lpp - 7 - 2 AndAlso PBTable = False AndAlso pbpin = False AndAlso CheckBox5.CheckState = CheckState.Unchecked Then
                linie = Space(15) & langL(156, 1) & "     " & langL(34, 1)
                If FixNameRange Then
                    linie &= " " & prl1 & " - "
                    ' prl2 is printed only when the code of its first character is below 90;
                    ' otherwise the range is left open after the dash.
                    If Asc(prl2) < 90 Then linie &= prl2
                End If
            ElseIf PBTable OrElse pbpin Then
                If PBTable Then
                    linie = langL(34, 1)
                    ' The first label is brought to column 33 with SpaceSet. When it is already
                    ' that long, a single space separates it from the next heading.
                    If Len(linie) < 33 Then
                        linie &= SpaceSet(33, linie)
                    Else
                        linie &= " "
                    End If
                    linie &= langL(156, 1) & "     " & langL(34, 1)
                Else
                    ' In pin mode the first label is indented 18 spaces and padded to 30
                    ' characters before the name headings.
                    linie = Space(18) & langL(44, 1)
                    If linie.Length < 30 Then
                        linie &= Space(30 - linie.Length)
                    Else
                        linie &= " "
                    End If
                    linie &= langL(156, 1) & "     " & langL(34, 1)
                End If
            Else
                ' The list is longer than one page, so the headings for two columns go side by
                ' side, with the left column padded to 35 characters.
                If CheckBox5.CheckState = CheckState.Unchecked Then
                    linie = langL(156, 1) & Space(4) & langL(34, 1)
                    If FixNameRange Then
                        linie &= " " & prl1 & " - "
                        If Asc(prl2) < 90 Then linie &= prl2
                    End If
                    If Len(linie) < 35 Then
                        linie &= SpaceSet(35, linie)
                    Else
                        linie &= " "
                    End If
                    linie &= langL(156, 1)
                Else
                    linie = Space(15) & langL(156, 1) & "  " & langL(722, 1)

                End If

                ' Under a fixed range, the right-hand column also gets the name label with the
                ' same range.
                If FixNameRange AndAlso Not PBTable AndAlso Not pbpin AndAlso CheckBox5.CheckState = CheckState.Unchecked Then
                    linie &= Space(5) & langL(34, 1) & " " & prl1 & " - "
                    If Asc(prl2) < 90 Then linie &= prl2
                End If
                ' With no range and neither CheckBox4 nor CheckBox5 checked, the right-hand column
                ' gets the plain name label.
                If (Not PBTable AndAlso Not pbpin AndAlso Not FixNameRange AndAlso CheckBox4.CheckState = CheckState.Unchecked AndAlso CheckBox5.CheckState = CheckState.Unchecked) Then linie &= Space(5) & langL(34, 1)

            End If
            .Text &= linie
            .Text &= vbCrLf & vbCrLf
        End With
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' With no printer installed, the job goes on only if the user answers Yes; the default
        ' button is No.
        If Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
            If MsgBox(langL(1459, 1), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Nothing) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        ' From here on, errors are skipped and the method carries on to PrintJobS.
        On Error Resume Next
        If PBTable = True OrElse pbpin = True Then
            PBName = False
        ElseIf PBTable = False AndAlso pbpin = False Then
            PBName = True
        End If

        ' The message shows when CheckBox2 is unchecked, the draft condition does not hold, and
        ' either kampf is 0 or CheckBox1 is unchecked. It only informs; printing still follows.
        If FO(nx).kampf = 0 OrElse CheckBox1.CheckState = CheckState.Unchecked Then
            If CheckBox2.CheckState = CheckState.Unchecked Then
                If (FO(nx).Draft AndAlso FO(nx).pods > 0) = False Then
                    MsgBox(langL(160, 1), MsgBoxStyle.Information, Nothing)

                End If
            End If
        End If
        PrintJobS()
    End Sub

    ''' <summary>
    ''' Checking CheckBox1 unchecks all four other boxes.
    ''' </summary>
    Private Sub CheckBox1_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckStateChanged

        On Error Resume Next
        Dim i As Integer
        If CheckBox1.CheckState = CheckState.Checked Then
            CheckBox2.Checked = False
            CheckBox3.Checked = False
            CheckBox4.Checked = False
            CheckBox5.Checked = False
        End If


        ' Any change of options disables the output buttons until the list is built again. Button6
        ' stays enabled for team events.
        Button3.Enabled = False
        Button5.Enabled = False
        If FO(nx).Team = False Then Button6.Enabled = False
        If Button9.Visible Then Button9.Enabled = False
        ' Keeps row 0 and one data row, and blanks every cell of that row. Redraw is off so the
        ' grid does not repaint for each cell.
        If AxMSFlexGrid1.Rows > 2 Then
            With AxMSFlexGrid1
                .Redraw = False
                .Rows = 2 : .Row = 1
                For i = 0 To .Cols - 1
                    .Col = i : .Text = ""
                Next
                .Redraw = True
            End With
        End If

    End Sub

    Private Sub CheckBox2_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckStateChanged
        On Error Resume Next
        Dim i As Integer
        If CheckBox2.CheckState = CheckState.Checked Then

            ' CheckBox2 only excludes CheckBox1, so it can be combined with CheckBox3, CheckBox4
            ' or CheckBox5.
            CheckBox1.Checked = False

        End If


        Button3.Enabled = False
        Button5.Enabled = False
        If FO(nx).Team = False Then Button6.Enabled = False
        If Button9.Visible Then Button9.Enabled = False
        If AxMSFlexGrid1.Rows > 2 Then
            With AxMSFlexGrid1
                .Redraw = False
                .Rows = 2 : .Row = 1
                For i = 0 To .Cols - 1
                    .Col = i : .Text = ""
                Next
                .Redraw = True
            End With
        End If

    End Sub

    Private Sub CheckBox3_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckStateChanged
        Dim i As Integer
        ' CheckBox3 and CheckBox4 exclude each other, and each also unchecks CheckBox1 and
        ' CheckBox5.
        If CheckBox3.CheckState = CheckState.Checked Then
            CheckBox4.Checked = False
            CheckBox1.Checked = False
            CheckBox5.Checked = False
        End If
        On Error Resume Next

        Button3.Enabled = False
        Button5.Enabled = False
        If FO(nx).Team = False Then Button6.Enabled = False
        If Button9.Visible Then Button9.Enabled = False
        If AxMSFlexGrid1.Rows > 2 Then
            With AxMSFlexGrid1
                .Redraw = False
                .Rows = 2 : .Row = 1
                For i = 0 To .Cols - 1
                    .Col = i : .Text = ""
                Next
                .Redraw = True
            End With
        End If

    End Sub

    Private Sub CheckBox4_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckStateChanged
        Dim i As Integer
        If CheckBox4.CheckState = CheckState.Checked Then
            CheckBox3.Checked = False
            CheckBox1.Checked = False
            CheckBox5.Checked = False
        End If


        On Error Resume Next
        Button3.Enabled = False
        Button5.Enabled = False
        If FO(nx).Team = False Then Button6.Enabled = False
        If Button9.Visible Then Button9.Enabled = False
        If AxMSFlexGrid1.Rows > 2 Then
            With AxMSFlexGrid1
                .Redraw = False
                .Rows = 2 : .Row = 1
                For i = 0 To .Cols - 1
                    .Col = i : .Text = ""
                Next
                .Redraw = True
            End With
        End If


    End Sub

    Private Sub CheckBox5_CheckStateChanged(sender As Object, e As EventArgs) Handles CheckBox5.CheckStateChanged
        On Error Resume Next
        ' Only checking the box resets the buttons and grid and changes the Button5 caption.
        ' Unchecking it restores the caption and leaves everything else as it is. Button6 is not
        ' touched here.
        If CheckBox5.CheckState = CheckState.Checked Then
            Button3.Enabled = False

            Button5.Enabled = False
            If Button9.Visible Then Button9.Enabled = False
            CheckBox1.Checked = False
            CheckBox3.Checked = False
            CheckBox4.Checked = False
            Button5.Text = langL(1973, 1)
            Dim i As Integer
            If AxMSFlexGrid1.Rows > 2 Then
                With AxMSFlexGrid1
                    .Redraw = False
                    .Rows = 2 : .Row = 1
                    For i = 0 To .Cols - 1
                        .Col = i : .Text = ""
                    Next
                    .Redraw = True
                End With
            End If
        Else
            Button5.Text = langL(1660, 1)
        End If
    End Sub

    Private Sub frmSeatAll_Click(sender As Object, e As EventArgs) Handles Me.Click
        ' Clicking the bare form moves the focus to the form itself.
        Me.Focus()
    End Sub
End Class
