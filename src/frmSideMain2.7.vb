' Manages numbered events of eight seats through four button handlers. Event records live in the
' shared arrays SEturn and SEtdata, indexed 1 to ast, and the current event's seats are shown in
' AxMSFlexGrid1, where rows 1, 2, 4, 5, 7, 8, 10 and 11 are the eight seats and rows 3, 6 and 9
' separate the pairs. Command2 appends a new event and resets the grid. Command4 shuffles the
' seats and then clicks Command5, which marks the event started. Command6 moves the scrollbar to
' the next event that has not started and has eight players.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class frmSideMain2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates event ast+1 from the form fields, clears the grid, saves, and shows fOpenEv. The
    ''' grid is cleared before the record is written, so the grid is empty even if the event is
    ''' never created.
    ''' </summary>
    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        Dim rb, rc, rt As Integer
        Dim ht As Integer
        Dim rm As MsgBoxResult
        Dim tx As String
        ' With Resume Next, any runtime error is skipped and the next statement runs, so a failing
        ' step leaves no message.
        On Error Resume Next

        ' A blank fee becomes "0" so the numeric check below passes. A non-numeric format also
        ' stops here, because Val returns 0 for it.
        If Text7.Text = "" Then Text7.Text = "0"
        If Val(Text6.Text) = 0 Then
            Text6.Focus()
            Exit Sub
        End If
        If Not IsNumeric(Text7.Text) Then
            MsgBox(langL(130, 1), MsgBoxStyle.Exclamation)
            Text7.Focus()
            Exit Sub
        End If
        If Len(Text8.Text) = 0 Then Text8.Text = langL(1341, 1)

        ' Goodbye is True only while the other windows close, so their close code can tell this
        ' shutdown apart from a user close.
        Goodbye = True
        If Not fAllEv Is Nothing Then fAllEv.Close()
        If Not fSideSummary Is Nothing Then fSideSummary.Close()
        If Not fPlayerMaster Is Nothing Then fPlayerMaster.Close()
        If Not fJudgeLoad Is Nothing Then fJudgeLoad.Close()
        If Not fOpenEv Is Nothing Then fOpenEv.Close()
        Goodbye = False

        'nulstil
        With AxMSFlexGrid1
            .Redraw = False
            ' Empties every column of rows 1 to 20 with Redraw off, so the grid paints once when
            ' Redraw is restored.
            For rb = 1 To 20
                .Row = rb
                For rc = 0 To .Cols - 1
                    .Col = rc
                    .Text = ""
                Next rc
            Next rb

            ' Rows 3, 6, 9 and 15 get "<" in columns 1 to 3, and rows 12 and 18 get it in all but
            ' the last column. The count is the column's pixel width divided by 7; at 96 DPI a
            ' 1050-twip column is 70 pixels, giving 10 characters.
            For rb = 3 To 18 Step 3
                .Row = rb
                If rb <> 12 And rb <> 18 Then
                    For rc = 1 To 3
                        .Col = rc
                        ht = TwipsToPixelsX(.get_ColWidth(rc)) / 7
                        .Text = StrDup(ht, "<")
                    Next rc
                Else
                    For rc = 1 To .Cols - 2
                        .Col = rc
                        ht = TwipsToPixelsX(.get_ColWidth(rc)) / 7
                        .Text = StrDup(ht, "<")
                    Next rc
                End If
            Next rb

            .Col = 0 : .Row = 13
            .Text = "S1"
            .Row = 16 : .Text = "S2"
            .Row = 19 : .Text = "F"
            .Row = 2 : .Text = ""
            .Row = 3 : .Text = ""
            ' Row 1 shows ast+1 because ast is not raised until the record is filled.
            .Row = 1 : .Text = CStr(ast + 1)
            .Redraw = True
        End With

        'opret turneringsdata
        rt = ast + 1
        ' ReDim Preserve grows the array by one slot and keeps the earlier events, so rt is always
        ' a new index.
        ReDim Preserve SEturn(rt)
        With SEturn(rt)
            .number = rt
            .type = tjek34(Text5.Text.Trim())
            .format = Val(Text6.Text)
            .fee = Val(Text7.Text)
            .Judge = tjek34(Text8.Text.Trim())
            .status = 0
            .players = 0
            .StartingTime = CDate("")
            ' A judge other than the default text must be confirmed. Cancel, or an empty name,
            ' falls back to the default.
            If Len(.Judge) > 0 Then
                If InStr(1, .Judge, langL(1341, 1), CompareMethod.Text) = 0 Then
                    rm = MsgBox(langL(1064, 1) & " " & (.Judge), MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2)
                    If rm <> MsgBoxResult.Ok Then .Judge = langL(1341, 1)
                End If
            Else
                .Judge = langL(1341, 1)
            End If
        End With
        ast = rt
        With VScrollBar1
            ' The scrollbar range follows the event count. With no events it is pinned to 1.
            If ast > 0 Then
                .Maximum = ast
            Else
                .Maximum = 1 : .Value = 1
            End If
        End With

        ' Preserve can only resize the last dimension, which is why the event index is the third
        ' dimension of SEtdata.
        If ast > 0 Then
            ReDim Preserve SEtdata(15, 8, ast)
        Else
            ReDim SEtdata(15, 8, 1)
        End If

        Text4.Text = CStr(rt)
        If RadioButton1.Checked = False Then RadioButton1.Checked = True
        ' Scans for the list item whose ItemData equals the format. rb ends at Items.Count when
        ' none matches, and then FormatName stays unset and the label shows only the type.
        rb = -1
        With ListBox1
            .BeginUpdate()
            Do
                rb = rb + 1
                If rb > .Items.Count - 1 Then Exit Do
            Loop Until GetItemData(ListBox1, rb) = SEturn(rt).format
            .EndUpdate()
            tx = SEturn(rt).type
            If rb < .Items.Count Then
                SEturn(rt).FormatName = (.GetItemText(.Items(rb)))
                tx = tx & " " & SEturn(rt).FormatName
            End If
            Label1.Text = tx.Trim()
        End With

        ' Writes the stored values back into the fields, so the user sees the trimmed, checked
        ' text and the fee as a number, for example "12.50" shown as 12.5.
        Label4.Text = langL(633, 1) & ": " & SEturn(rt).fee
        Text5.Text = SEturn(rt).type
        Text8.Text = SEturn(rt).Judge
        Text7.Text = CStr(SEturn(rt).fee)
        Text9.Text = CStr(ast)
        Label12.Text = langL(1065, 1)
        opdat_statusS()
        System.Windows.Forms.Application.DoEvents()

        ' Saves the event list and then the data, after the record and ast are final.
        gem_Lturn()
        Call gem_deltS()
        gem_Ldelt()

        If fOpenEv Is Nothing Then
            fOpenEv = New frmSideOpenEv
            fOpenEv.MdiParent = H1
        End If
        fOpenEv.Show()
        Text1.Focus()

    End Sub

    ''' <summary>
    ''' Opens the info window beside this form, at the same height and 300 wide, and returns focus
    ''' here.
    ''' </summary>
    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        If fInfo Is Nothing Then
            fInfo = New frmInfo
            fInfo.MdiParent = H1
        End If
        With fInfo
            .Top = Me.Top
            .Left = Me.Left + Me.Width + 2
            .Height = Me.Height
            .Width = 300
            .TextBox1.Text = langL(1066, 1)
            .Show()
        End With
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Shuffles the eight seats of the current event (Text4) into random order, then starts the
    ''' event through Command5.
    ''' </summary>
    Private Sub Command4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command4.Click
        Dim rb, rt, ft, fejl, tall2, nr As Integer
        Dim rm As MsgBoxResult
        Dim k1 As Long
        Dim x(9, 5) As String
        Dim ll(9) As Integer
        Dim c(9) As Integer
        Dim rn As Boolean
        On Error Resume Next
        rt = Val(Text4.Text)
        If ast = 0 Then Exit Sub
        ' For an event that has started, the shuffle is refused if any row has "X" in column 5.
        ' Otherwise the user must confirm it.
        If SEturn(rt).status = 1 Then
            fejl = 0
            With AxMSFlexGrid1
                .Redraw = False
                .Col = 5
                For rb = 1 To .Rows - 1
                    .Row = rb
                    If .Text = "X" Then
                        fejl = 1
                        Exit For
                    End If
                Next rb
                .Redraw = True
            End With
            If fejl = 1 Then
                MsgBox(langL(1069, 1), MsgBoxStyle.Exclamation)
                Exit Sub
            Else
                rm = MsgBox(langL(1070, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Question)
                If rm <> MsgBoxResult.Ok Then Exit Sub
                fejl = 0
            End If
        Else
            ' An event with status 2, or with fewer than eight players, cannot be shuffled.
            If SEturn(rt).status = 2 Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(1072, 1), MsgBoxStyle.Information)
                Exit Sub
            End If
            If SEturn(rt).players < 8 Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(1079, 1), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If
        ' Formats 5 and 26 ask for choice 1 or 2. Zero, which includes Cancel and non-numeric
        ' input through Val, abandons the shuffle, and any other number asks again.
        If SEturn(rt).format = 5 OrElse SEturn(rt).format = 26 Then
            Do
                tall2 = Val(InputBox(langL(1137, 1), langL(1163, 1), "1"))
                If tall2 = 0 Then Exit Sub
                If tall2 = 1 OrElse tall2 = 2 Then Exit Do
            Loop
            rn = (tall2 = 1)
        End If
        With AxMSFlexGrid1
            .Redraw = False
            Randomize()
            ' Builds a random permutation: each draw finds a seat not yet used and gives it the
            ' next rank. For example, drawing 3 first makes ll(3)=1.
            For rb = 1 To 8
                c(rb) = rb
            Next rb
            ft = 1
            For rb = 1 To 8
                Do
                    nr = VB.Int(8 * Rnd() + 1)
                Loop Until c(nr) > 0
                ll(nr) = ft
                ft = ft + 1
                c(nr) = 0
            Next rb

            ' Copies columns 1 to 4 of each seat row into x(1..8). Column 1 must be numeric, and
            ' CStr(k1) normalizes it, so "007" becomes "7".
            .Col = 1 : .Row = 1
            If Not IsNumeric(.Text) Then
                fejl = 1
            Else
                k1 = CLng(.Text) : x(1, 1) = CStr(k1) : .Col = 2 : x(1, 2) = .Text : .Col = 3 : x(1, 3) = .Text : .Col = 4 : x(1, 4) = .Text
            End If
            .Col = 1 : .Row = 2
            If Not IsNumeric(.Text) Then
                fejl = 1
            Else
                k1 = Val(.Text) : x(2, 1) = CStr(k1) : .Col = 2 : x(2, 2) = .Text : .Col = 3 : x(2, 3) = .Text : .Col = 4 : x(2, 4) = .Text
            End If
            .Col = 1 : .Row = 4
            If Not IsNumeric(.Text) Then
                fejl = 1
            Else
                k1 = Val(.Text) : x(3, 1) = CStr(k1) : .Col = 2 : x(3, 2) = .Text : .Col = 3 : x(3, 3) = .Text : .Col = 4 : x(3, 4) = .Text
            End If
            .Col = 1 : .Row = 5
            If Not IsNumeric(.Text) Then
                fejl = 1
            Else
                k1 = Val(.Text) : x(4, 1) = CStr(k1) : .Col = 2 : x(4, 2) = .Text : .Col = 3 : x(4, 3) = .Text : .Col = 4 : x(4, 4) = .Text
            End If
            .Col = 1 : .Row = 7
            If Not IsNumeric(.Text) Then
                fejl = 1
            Else
                k1 = Val(.Text) : x(5, 1) = CStr(k1) : .Col = 2 : x(5, 2) = .Text : .Col = 3 : x(5, 3) = .Text : .Col = 4 : x(5, 4) = .Text
            End If
            .Col = 1 : .Row = 8
            If Not IsNumeric(.Text) Then
                fejl = 1
            Else
                k1 = Val(.Text) : x(6, 1) = CStr(k1) : .Col = 2 : x(6, 2) = .Text : .Col = 3 : x(6, 3) = .Text : .Col = 4 : x(6, 4) = .Text
            End If
            .Col = 1 : .Row = 10
            If Not IsNumeric(.Text) Then
                fejl = 1
            Else
                k1 = Val(.Text) : x(7, 1) = CStr(k1) : .Col = 2 : x(7, 2) = .Text : .Col = 3 : x(7, 3) = .Text : .Col = 4 : x(7, 4) = .Text
            End If
            .Col = 1 : .Row = 11
            If Not IsNumeric(.Text) Then
                fejl = 1
            Else
                k1 = Val(.Text) : x(8, 1) = CStr(k1) : .Col = 2 : x(8, 2) = .Text : .Col = 3 : x(8, 3) = .Text : .Col = 4 : x(8, 4) = .Text
            End If

            ' Seat rows are cleared and then refilled: row ft, stepping 1, 2, 4, 5, 7, 8, 10, 11,
            ' receives seat ll(rb)'s data. For example, if ll(1)=3, row 1 gets what was in row 4.
            If fejl = 0 Then
                For rb = 1 To 11
                    .Row = rb
                    Select Case rb
                        Case 1, 2, 4, 5, 7, 8, 10, 11
                            .Col = 1 : .Text = ""
                            .Col = 2 : .Text = ""
                            .Col = 3 : .Text = ""
                            .Col = 4 : .Text = ""
                    End Select
                Next rb
                ft = 1
                For rb = 1 To 8
                    .Row = ft
                    .Col = 1 : .Text = CStr(Val(x(ll(rb), 1)))
                    .Col = 2 : .Text = x(ll(rb), 2)
                    .Col = 3 : .Text = x(ll(rb), 3)
                    .Col = 4 : .Text = x(ll(rb), 4)
                    Select Case ft
                        Case 2, 5, 8
                            ft = ft + 2
                        Case Else
                            ft = ft + 1
                    End Select
                Next rb

                ' Saves the new order before printing the seating with the choice made above.
                gem_deltS()
                If SEturn(rt).format = 5 OrElse SEturn(rt).format = 26 Then
                    If rn Then
                        PrintSeating(1)
                    Else
                        PrintSeating(2)
                    End If
                End If

                ' Clicks Command5 to start the event, then Command14. Command5 refuses an event
                ' that has already started.
                Command5.PerformClick()
                Command14.PerformClick()

                Text1.Focus()

                Exit Sub
            End If
            ' If any seat row lacks a numeric column 1, the grid is left unchanged and the same
            ' message as for too few players appears.
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(1079, 1), MsgBoxStyle.Exclamation) : .Redraw = True
        End With
    End Sub

    ''' <summary>
    ''' Marks the current event started (status 1) and records its start time, then reopens fOpenEv
    ''' and fRunEv.
    ''' </summary>
    Private Sub Command5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command5.Click
        Dim rb, rt As Integer
        Dim rm As MsgBoxResult
        On Error Resume Next
        If ast = 0 Then Exit Sub
        rt = Val(Text4.Text)
        If SEturn(rt).status = 1 Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(1587, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If SEturn(rt).status = 2 Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(1072, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If SEturn(rt).players < 8 Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(1165, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        With AxMSFlexGrid1
            .Redraw = False
            ' With a fee set, seat rows are checked in column 4. The first empty cell asks for
            ' confirmation, and Cancel aborts with Redraw restored.
            If SEturn(rt).fee > 0 Then
                'optaget indskud check
                rb = 1
                .Col = 4
                Do
                    .Row = rb
                    If .Text = "" Then
                        System.Media.SystemSounds.Beep.Play()
                        rm = MsgBox(langL(1166, 1), MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2)
                        If rm <> MsgBoxResult.Ok Then .Redraw = True : Exit Sub
                        Exit Do
                    End If
                    rb = rb + 1
                    ' Steps past separator rows 3, 6 and 9, so only the eight seat rows are
                    ' checked.
                    If rb = 3 OrElse rb = 6 OrElse rb = 9 Then rb = rb + 1
                Loop Until rb > 11
            End If

            ' "R" in row 2, column 0 marks the event as running on the grid.
            .Row = 2 : .Col = 0 : .Text = "R"
            .Redraw = True

            SEturn(rt).status = 1
            SEturn(rt).StartingTime = VB.Now
            If Not fRunEv Is Nothing Then fRunEv.Close()

            gem_Lturn()
            opdat_statusS()
        End With

        ' Closes the dependent windows with Goodbye raised, then creates fOpenEv and fRunEv only
        ' if their variables are Nothing, and otherwise shows the existing ones.
        Goodbye = True
        If Not fJudgeLoad Is Nothing Then fJudgeLoad.Close()
        If Not fPlayerMaster Is Nothing Then fPlayerMaster.Close()
        If Not fSideSummary Is Nothing Then fSideSummary.Close()
        If Not fRunEv Is Nothing Then fRunEv.Close()
        If Not fOpenEv Is Nothing Then fOpenEv.Close()
        Goodbye = False
        System.Windows.Forms.Application.DoEvents()

        If fOpenEv Is Nothing Then
            fOpenEv = New frmSideOpenEv
            fOpenEv.MdiParent = H1
        End If
        fOpenEv.Show()
        If fRunEv Is Nothing Then
            fRunEv = New frmSideRunEv
            fRunEv.MdiParent = H1
        End If
        fRunEv.Show()
        Text1.Focus()

    End Sub

    ''' <summary>
    ''' Finds the next event with status 0 and exactly eight players, searching cyclically after the
    ''' current one.
    ''' </summary>
    Private Sub Command6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command6.Click
        Dim lk, lk1, rb As Integer
        On Error Resume Next
        If ast < 1 Then Exit Sub
        lk1 = Val(Text4.Text)
        ' With one event, only event 1 is checked.
        If ast = 1 Then
            If SEturn(1).status = 0 AndAlso SEturn(1).players = 8 Then lk = 1
        Else
            ' The search starts after the current event and wraps around. With ast=5 and current
            ' event 4, it checks 5 and then 1 to 4, so the current event is checked last.
            lk1 = lk1 + 1
            If lk1 > ast Then lk1 = 1
            For rb = lk1 To ast
                If SEturn(rb).status = 0 AndAlso SEturn(rb).players = 8 Then
                    lk = rb
                    Exit For
                End If
            Next rb
            If lk = 0 Then
                For rb = 1 To lk1 - 1
                    If SEturn(rb).status = 0 AndAlso SEturn(rb).players = 8 Then
                        lk = rb
                        Exit For
                    End If
                Next rb
            End If
        End If

        ' Setting the scrollbar value selects the found event. If none qualifies, a message is
        ' shown instead.
        If lk > 0 Then
            VScrollBar1.Value = lk
        Else
            If lk = 0 Then MsgBox(langL(1167, 1), MsgBoxStyle.Information)
        End If
        Text1.Focus()
    End Sub
End Class
