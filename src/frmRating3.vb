' Lets the user check and set the first rating of enrolled players, either one at a time from a
' list or in bulk from an imported file of pin and rating pairs. FyldPanel fills ListBox1 in name
' order and attaches each player's index into Players as item data. The edit, double-click and
' Enter handlers read that index back to reach the record, and every change is written out with
' SavePlayers. Closing this form shows frmRating again unless Goodbye is set, and the import sets
' Goodbye only while it closes fRating and fRating2.
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class frmRating3
    ''' <summary>
    ''' Builds the rows in a hidden ListBox2, then copies them to ListBox1 in ListBox2's sorted
    ''' order, reading each player index back with GetItemData. Names padded to 28 characters are
    ''' the sort key.
    ''' </summary>
    Private Sub FyldPanel()

        Dim ix As Integer, X As Integer, Y As Integer
        Dim ListBox2 As System.Windows.Forms.ListBox

        If asp(nx) > 0 Then

            ListBox2 = New System.Windows.Forms.ListBox

            With ListBox2

                .Items.Clear()
                .Sorted = False
                .BeginUpdate()

                Y = 0

                For ix = 1 To asp(nx)

                    ' Players are indexed from 1, and those with Status 99 or not enrolled are
                    ' left out.
                    If Players(ix).Status <> 99 AndAlso Players(ix).Enrolled = 1 Then

                        .Items.Add(String.Format("{0,-28}", Players(ix).FullName))

                        ' Out-of-range ratings are replaced by 1600 and persisted by the
                        ' SavePlayers below. A rating of 0 becomes 1600, while exactly 1000 or
                        ' 3000 is kept.
                        If Players(ix).Rating1 < 1000 OrElse Players(ix).Rating1 > 3000 Then Players(ix).Rating1 = 1600

                        Microsoft.VisualBasic.Compatibility.VB6.SetItemData(ListBox2, Y, ix)

                        Y = Y + 1

                    End If

                Next

                .Sorted = True
                .EndUpdate()

                SavePlayers()

                ListBox1.Items.Clear()

                Y = 0

                If .Items.Count > 0 Then

                    For ix = 0 To .Items.Count - 1

                        X = GetItemData(ListBox2, ix)

                        ' Item data of 0 or less means there is no player record, so the row is
                        ' skipped.
                        If X > 0 Then
                            ' Fixed-width row. Sanct is right-aligned in 10 characters and the
                            ' rating in 5. For example, Sanct 12345 with rating 1850 gives "
                            ' 12345 1850 " followed by the name.
                            ListBox1.Items.Add( _
                              String.Format("{0,10}", Players(X).Sanct.ToString) + _
                              String.Format("{0,5}", Players(X).Rating1.ToString) + " " + Players(X).FullName)
                            SetItemData(ListBox1, Y, X)
                            Y = Y + 1
                        End If

                    Next

                    ListBox1.TopIndex = 0

                End If
            End With

        End If

    End Sub


    Private Sub frmRating3_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        fRating3 = Nothing

    End Sub


    Private Sub frmRating3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Goodbye suppresses reopening frmRating while the import closes the other rating forms.
        If Not Goodbye Then
            If Not fInfo Is Nothing Then fInfo.Close()
            If fRating Is Nothing Then
                fRating = New frmRating
                fRating.MdiParent = H1
            End If
            fRating.Show()
        End If

    End Sub


    Private Sub frmRating3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        On Error Resume Next
        ' Labels are replaced by language text only when LV is above 1, but Label1 is always set.
        If LV > 1 Then
            Me.Text = langL(1224, 1)
            Command1.Text = langL(655, 1)
            Command2.Text = langL(652, 1)
            Command3.Text = langL(1945, 1)
            Command4.Text = langL(1013, 1)
            RadioButton1.Text = langL(1356, 1)
            RadioButton2.Text = langL(1355, 1)
        End If
        Label1.Text = langL(1946, 1)

        FyldPanel()
        Me.Show()

    End Sub

    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click

        On Error Resume Next
        Dim ix As Integer
        Dim X As Integer

        ix = ListBox1.SelectedIndex
        If ix < 0 Then Exit Sub

        ' Both bounds are exclusive. 1500 is accepted, but 1000 and 3000 get the message, although
        ' FyldPanel keeps those two values.
        If Val(TextBox1.Text) > 1000 AndAlso Val(TextBox1.Text) < 3000 Then

            X = GetItemData(ListBox1, ix)
            If X > 0 Then
                Players(X).Rating1 = Val(TextBox1.Text)
                ' Rewrites the selected row in place so the list stays in the same order, then
                ' attaches the player index again.
                ListBox1.Items.Item(ix) = String.Format("{0,10}", Players(X).Sanct.ToString) + String.Format("{0,5}", Players(X).Rating1.ToString) + " " + Players(X).FullName
                SetItemData(ListBox1, ix, X)

                SavePlayers()
                TextBox1.Text = ""
                If Not fRating2 Is Nothing Then fRating2.Close()
                ListBox1.Focus()
            End If

        Else
            MsgBox(langL(1947, 1), MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click

        Me.Close()

    End Sub

    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click

        Dim ii As Integer, iii As Integer, cnt As Integer, cnt2 As Integer, cnt3 As Integer, cnt4 As Integer, cnt5 As Integer, x As Long
        Dim xx As Integer, yy As Integer
        Dim lp(,) As Long
        Dim FileName As String, LineT As String

        ' With no players there is nothing to match, so no file is asked for.
        If asp(nx) < 1 Then Exit Sub

        On Error GoTo L0

        With OpenFileDialog1
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            FileName = .FileName
        End With

        If Len(FileName) = 0 Then Exit Sub

        On Error Resume Next

        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        ' At most 30000 pairs are kept. Row 0 of lp is unused, column 1 holds the pin and column 2
        ' the rating.
        cnt4 = 30000

        ReDim lp(cnt4 + 1, 3)
        cnt3 = 1

        yy = FreeFile()
        Err.Clear()
        FileOpen(yy, FileName, OpenMode.Input)
        If Err.Number <> 0 Then
            Me.Cursor = Cursors.Default
            MsgBox(Err.Description, MsgBoxStyle.Information)
            Exit Sub
        End If

        Do While Not EOF(yy)

            ' RadioButton1 means one tab-separated pair per line. For example, "12345<tab>1850"
            ' gives x 12345 and xx 1850. Otherwise two comma-delimited fields are read per record.
            If RadioButton1.Checked Then
                LineT = LineInput(yy)
                x = Val(Mid$(LineT, 1, InStr(1, LineT, vbTab) - 1))
                xx = Val(Mid$(LineT, InStr(1, LineT, vbTab) + 1))
            Else
                Input(yy, LineT)
                x = Val(LineT)
                Input(yy, LineT)
                xx = Val(LineT)
            End If

            ' cnt5 counts accepted pairs and cnt2 counts rejected ones. The rating must lie
            ' strictly between 1000 and 3000.
            If ValidPin(x) AndAlso xx > 1000 AndAlso xx < 3000 Then

                cnt5 = cnt5 + 1

                lp(cnt3, 1) = x
                lp(cnt3, 2) = xx

                cnt3 = cnt3 + 1

                ' cnt3 is the next free row, so exceeding cnt4 means 30000 pairs are stored and
                ' the rest of the file is ignored.
                If cnt3 > cnt4 Then
                    Me.Cursor = Cursors.Default
                    MsgBox(langL(1948, 1), MsgBoxStyle.Information)
                    Exit Do
                End If

            Else
                cnt2 = cnt2 + 1
            End If

        Loop

        FileClose(yy)

        ' cnt3 becomes the number of stored pairs.
        cnt3 = cnt3 - 1

        If cnt3 > 0 Then

            For ii = 1 To asp(nx)

                x = Players(ii).Sanct

                If ValidPin(x) AndAlso x > 1 Then

                    ' Linear search, so with duplicate pins the first occurrence in the file wins.
                    ' cnt counts players updated, not pairs used.
                    For iii = 1 To cnt3
                        If lp(iii, 1) = x Then
                            Players(ii).Rating1 = lp(iii, 2)
                            cnt = cnt + 1
                            Exit For
                        End If
                    Next

                End If
            Next
        End If

        SavePlayers()
        Me.Cursor = Cursors.Default
        ' The message reports players updated, pairs accepted and pairs rejected.
        MsgBox(cnt & langL(1949, 1) & vbCrLf & cnt5 & langL(1950, 1) & vbCrLf & cnt2 & langL(1951, 1), MsgBoxStyle.Information)

        ' The list is refilled so the imported ratings show.
        FyldPanel()
        Goodbye = True
        If Not fRating Is Nothing Then fRating.Close()
        If Not fRating2 Is Nothing Then fRating2.Close()
        Goodbye = False

        Exit Sub
' Only errors raised while the first file dialog is open arrive here, because error handling is
' switched to Resume Next before the file is opened.
L0:
        If OpenFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.Cancel Then
            MsgBox(Err.Description, MsgBoxStyle.Information)
        End If
        OpenFileDialog1.Dispose()
    End Sub

    Private Sub Command4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command4.Click

        On Error Resume Next

        If fInfo Is Nothing Then
            fInfo = New frmInfo
            fInfo.MdiParent = H1
        End If

        With fInfo
            .TextBox1.Text = langL(1952, 1)
            .Top = Me.Top
            ' Puts the info window beside this form, 5 pixels to its right, with the same top and
            ' height.
            .Left = Me.Left + Me.Width + 5
            .Height = Me.Height
            .Show()
            .Focus()
        End With

    End Sub

    Private Sub frmRating3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Close()
        ElseIf e.KeyCode = Keys.F1 Then
            e.Handled = True
            ' F1 opens the same help text as Command4.
            Command4.PerformClick()
        End If

    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        On Error Resume Next
        With ListBox1
            If .SelectedIndex > -1 Then
                ' Copies the selected player's rating into TextBox1. Sending END puts the caret
                ' after the text, ready for editing.
                If GetItemData(ListBox1, .SelectedIndex) > 0 Then
                    TextBox1.Text = Players(GetItemData(ListBox1, .SelectedIndex)).Rating1.ToString
                    System.Windows.Forms.SendKeys.Send("{END}")
                    TextBox1.Focus()
                End If
            End If
        End With
    End Sub

    Private Sub ListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            With ListBox1
                If .SelectedIndex > -1 Then
                    ' Enter does the same as a double-click on the row.
                    If GetItemData(ListBox1, .SelectedIndex) > 0 Then
                        TextBox1.Text = Players(GetItemData(ListBox1, .SelectedIndex)).Rating1.ToString
                        System.Windows.Forms.SendKeys.Send("{END}")
                        TextBox1.Focus()
                    End If
                End If
            End With

        End If
    End Sub

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter in TextBox1 applies the rating through Command1. Marking the key handled keeps it
        ' out of the text box.
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            Command1.PerformClick()
        End If
    End Sub

    Private Sub frmRating3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Focus()
    End Sub
End Class
