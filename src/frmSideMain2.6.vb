' Handles the command buttons of a side-event form: adding and editing player rows in
' AxMSFlexGrid1, saving an event's settings, moving between events by status, and stepping an
' event's status up or down. Most handlers act on the event whose index is in Text4 and read or
' write the shared SEturn array, whose status value of 0, 1 or 2 decides what each button may do.
' PINs typed into Text1 are normalized through ValidPin, MakeDigit and MakeDigit2 before use.
' After grid changes the handlers call the gem_ and opdat_statusS routines, then show or refresh
' the companion forms fOpenEv, fRunEv or fsidePrizes. Goodbye is set to True only while other
' forms are being closed and is reset right after.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmSideMain2
    Inherits System.Windows.Forms.Form
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths

    ''' <summary>
    ''' Adds the player typed into Text1 to Text3 to the first free slot of the current event's
    ''' grid, after normalizing the PIN and refusing the head judge and PINs already placed.
    ''' </summary>
    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Dim k As Integer
        Dim KL As Integer
        Dim PIN5 As Int64
        Dim st As Integer
        Dim turn As Integer
        ' ast is used as the count of events; with none set up nothing can be added, Text1 is
        ' cleared and focus moves to Text5.
        If ast = 0 Then
            MsgBox(langL(983, 1), MsgBoxStyle.Information)
            Text1.Text = ""
            Text5.Focus()
            Exit Sub
        End If
        Dim ok As Boolean
        Text1.Text = Text1.Text.Trim
        If Text1.Text = "" Then
            Text7.Focus()
            Exit Sub
        End If
        ' Val drops leading zeros, so the length test below sees the numeric value: "0012345"
        ' becomes 12345, which has five digits.
        PIN5 = Val(Text1.Text)
        ' Ten- and eight-digit values must pass ValidPin, and an eight-digit one is then rewritten
        ' by MakeDigit2. A four- to seven-digit value goes through MakeDigit and then MakeDigit2.
        ' Three digits or fewer, nine digits, or more than ten are rejected.
        Select Case Len(PIN5.ToString)
            Case 10
                If ValidPin(PIN5) = False Then
                    MsgBox(langL(1043, 1), MsgBoxStyle.Information)
                    Text1.Focus()
                    Exit Sub
                End If
            Case 8
                If ValidPin(PIN5) = False Then
                    MsgBox(langL(1043, 1), MsgBoxStyle.Information)
                    Text1.Focus()
                    Exit Sub
                Else
                    Text1.Text = MakeDigit2(PIN5).ToString
                End If
            Case Else
                If Len(PIN5.ToString) > 3 AndAlso Len(PIN5.ToString) < 8 Then
                    PIN5 = MakeDigit(PIN5)
                    Text1.Text = MakeDigit2(PIN5).ToString
                Else
                    MsgBox(langL(1043, 1), MsgBoxStyle.Information)
                    Text1.Focus()
                    Exit Sub
                End If
        End Select
        ' Compares Text1 rather than PIN5 because the 8-digit and 4–7-digit cases rewrote Text1
        ' with the normalized PIN.
        If Val(Text1.Text) = FOL.HeadJudgePin Then
            MsgBox(langL(2061, 1), MsgBoxStyle.Exclamation)
            Text1.Focus()
            Exit Sub
        End If
        ' From here on runtime errors are ignored, so a failing statement, such as an out-of-range
        ' index into SEturn or SEtdata, is skipped instead of ending the handler.
        On Error Resume Next
        If ast > 0 Then
            Dim tt As Int64 : tt = Val(Text1.Text)
            For st = 1 To ast
                KL = 0
                ' Only events with status below 2 are searched, scanning SEtdata rows 14 down to 1
                ' for the PIN. The first matching row decides: if its column 6 is nonzero the
                ' event is passed over. Otherwise a match in another event asks for confirmation,
                ' where Cancel aborts, and a match in the current event is refused.
                If SEturn(st).status < 2 Then
                    For turn = 14 To 1 Step -1
                        If Val(SEtdata(turn, 1, st)) <> tt Then Continue For
                        If Val(SEtdata(turn, 6, st)) = 0 Then
                            If SEturn(st).status = 0 OrElse SEturn(st).status = 1 Then
                                If (st <> Val(Text4.Text)) Then
                                    Dim v As MsgBoxResult
                                    v = MsgBox(langL(1040, 1) & st & vbCrLf & langL(1611, 1), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question)
                                    If (v <> MsgBoxResult.Ok) Then
                                        KL = 1
                                    End If
                                    ' Exit For leaves only the row scan, so after OK the PIN is
                                    ' still checked against later events, each of which can ask
                                    ' again.
                                    Exit For
                                ElseIf (st = Val(Text4.Text)) Then
                                    MsgBox(langL(1042, 1), MsgBoxStyle.Exclamation)
                                    KL = 1
                                    Exit For
                                End If
                            End If
                        Else
                            Exit For
                        End If
                    Next
                    If KL = 1 Then
                        Text1.Focus()
                        Exit Sub
                    End If
                End If
            Next
        End If
        ' Both name fields need at least two characters, and the short one receives focus.
        If Len(Text2.Text) < 2 Then Text2.Focus() : Exit Sub
        If Len(Text3.Text) < 2 Then Text3.Focus() : Exit Sub
        Dim Rki As Integer : Rki = Val(Text4.Text)
        With AxMSFlexGrid1
            .Redraw = False
            ' Player slots are rows 1, 2, 4, 5, 7, 8, 10 and 11, with rows 3, 6 and 9 left out.
            ' The first slot whose column 1 is not numeric receives the PIN and names.
            Dim RMcards() As Integer = {1, 2, 4, 5, 7, 8, 10, 11}
            For k = 0 To 7
                .Row = RMcards(k) : .Col = 1
                If IsNumeric(.Text) = False Then
                    .Text = Text1.Text
                    .Col = 2 : .Text = Text2.Text
                    .Col = 3 : .Text = Text3.Text
                    ok = True
                    Exit For
                End If
            Next
            ' When all eight slots hold a numeric PIN, nothing is written and fPlayerMaster is
            ' closed.
            If ok = False Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(1044, 1), MsgBoxStyle.Exclamation)
                .Redraw = True
                If fPlayerMaster Is Nothing = False Then fPlayerMaster.Close()
                Text1.Focus()
                Exit Sub
            End If
            ' The count covers every row 1 to 11 with a numeric column 1. With slots 1, 2 and 4
            ' filled, players becomes 3.
            Dim p As Integer = 0
            .Col = 1
            For k = 1 To 11
                .Row = k
                If IsNumeric(.Text) Then p = p + 1
            Next
            SEturn(Rki).players = p
            .Redraw = True
        End With
        gem_Lturn() : gem_deltS() : gem_Ldelt()
        ' Creates the open-events form as an MDI child of H1 on first use, otherwise tells the
        ' existing one to refresh.
        If fOpenEv Is Nothing Then
            fOpenEv = New frmSideOpenEv
            fOpenEv.MdiParent = H1
            fOpenEv.Show()
        Else
            fOpenEv.VisOpenEvents()
        End If
        Text2.Text = "" : Text3.Text = "" : Text1.Text = ""
        Text1.Focus()
    End Sub

    ''' <summary>
    ''' Scrolls VScrollBar1 to the next event with status 1 after the current one, wrapping round to
    ''' the first.
    ''' </summary>
    Private Sub Command10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command10.Click
        On Error Resume Next
        If ast < 1 Then Exit Sub
        Dim k As Integer
        Dim st As Integer
        Dim Vin As Integer
        Vin = Val(Text4.Text)
        If ast = 1 Then
            If SEturn(1).status = 1 Then
                k = 1
            Else
            End If
        Else
            ' The search starts after the current event and wraps, so the current event is tried
            ' last: with ast 5 and Text4 at 3, events 4, 5, 1, 2, 3 are checked. When Vin wraps to
            ' 1 the second loop is empty, because the first one already covered every event.
            Vin = Vin + 1
            If Vin > ast Then Vin = 1
            For st = Vin To ast
                If SEturn(st).status = 1 Then
                    k = st
                    Exit For
                End If
            Next
            If k = 0 Then
                For st = 1 To Vin - 1
                    If SEturn(st).status = 1 Then k = st : Exit For
                Next
            End If
        End If
        ' k stays 0 when no event matches, and the message is shown instead of scrolling.
        If k > 0 Then
            VScrollBar1.Value = k
        ElseIf k = 0 Then
            MsgBox(langL(1054, 1), MsgBoxStyle.Information)
        End If
        Text1.Focus()
    End Sub

    ''' <summary>
    ''' Saves the type, format, fee and judge of the current event from Text5 to Text8, then updates
    ''' the grid header, the labels and the list selection before showing the open-events form.
    ''' </summary>
    Private Sub Command11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command11.Click
        On Error Resume Next
        If ast = 0 Then Exit Sub
        Dim Rki As Integer
        Dim jk As Integer
        ' At least one of the type, format or fee boxes must hold text, otherwise nothing is
        ' saved.
        If Not (Text5.Text <> "" OrElse Text6.Text <> "" OrElse Text7.Text <> "") Then Exit Sub
        Rki = Val(Text4.Text)
        Goodbye = True
        If fAllEv Is Nothing = False Then fAllEv.Close()
        If fSideSummary Is Nothing = False Then fSideSummary.Close()
        If fPlayerMaster Is Nothing = False Then fPlayerMaster.Close()
        If fJudgeLoad Is Nothing = False Then fJudgeLoad.Close()
        If fOpenEv Is Nothing = False Then fOpenEv.Close()
        Goodbye = False
        With AxMSFlexGrid1
            .Redraw = False : .Row = 1
            If Len(Text5.Text) > 0 Then
                SEturn(Rki).type = tjek34(Text5.Text.Trim)
            Else
                SEturn(Rki).type = ""
            End If
            ' The format changes only for a positive value, so a blank or zero Text6 keeps the
            ' stored format.
            If Val(Text6.Text) > 0 Then SEturn(Rki).format = Val(Text6.Text)
            ' A blank fee is saved as 0, which also clears the header cell in column 4.
            If Text7.Text = "" Then Text7.Text = "0"
            If IsNumeric(Text7.Text) Then
                SEturn(Rki).fee = CInt(Val(Text7.Text))
                .Row = 0 : .Col = 4
                If SEturn(Rki).fee > 0 Then
                    .Text = langL(634, 1)
                Else
                    .Text = ""
                End If
            End If
            If Len(Text8.Text) > 0 Then
                SEturn(Rki).Judge = Text8.Text
            Else
                ' With no judge entered, the langL default text is stored. Command16_Click later
                ' checks the judge field before an event may advance.
                SEturn(Rki).Judge = langL(1341, 1)
            End If
            .Redraw = True
        End With
        RadioButton1.Checked = True
        Dim H As String
        With ListBox1
            ' Looks for the list item whose ItemData equals the stored format. If none matches, jk
            ' ends equal to Items.Count, FormatName keeps its old value and Label1 shows the type
            ' alone.
            For jk = 0 To .Items.Count - 1
                If VB6.GetItemData(ListBox1, jk) = SEturn(Rki).format Then Exit For
            Next
            H = SEturn(Rki).type
            If jk < .Items.Count Then
                SEturn(Rki).FormatName = .GetItemText(.Items(jk))
                H = H & " " & SEturn(Rki).FormatName
            End If
        End With
        Label1.Text = H
        Label4.Text = langL(633, 1) & ": " & SEturn(Rki).fee
        ' The boxes are rewritten from the stored values, so they show the trimmed,
        ' tjek34-processed type and the fee as an integer.
        Text5.Text = SEturn(Rki).type
        Text7.Text = SEturn(Rki).fee.ToString
        gem_Lturn()
        If fOpenEv Is Nothing Then
            fOpenEv = New frmSideOpenEv
            fOpenEv.MdiParent = H1
        End If
        fOpenEv.Show() : Text1.Focus()
    End Sub

    ''' <summary>
    ''' Closes any open prizes form, then reopens it only when some event has status 2.
    ''' </summary>
    Private Sub Command12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command12.Click
        If fsidePrizes Is Nothing = False Then Goodbye = True : fsidePrizes.Close() : Goodbye = False
        If ast = 0 Then
            MsgBox(langL(1513, 1), MsgBoxStyle.Information) : Exit Sub
        End If
        Dim turn As Integer
        Dim ok As Integer
        For turn = 1 To ast
            If SEturn(turn).status = 2 Then ok = 1 : Exit For
        Next
        If ok = 0 Then MsgBox(langL(1514, 1), MsgBoxStyle.Information) : Exit Sub

        If fsidePrizes Is Nothing Then
            fsidePrizes = New frmSidePrizes
            fsidePrizes.MdiParent = H1
        End If
        fsidePrizes.Show()
    End Sub

    ''' <summary>
    ''' Overwrites the grid row remembered in huskrk with the PIN and names from Text1 to Text3,
    ''' using the same PIN normalization and head-judge check as Command1_Click.
    ''' </summary>
    Private Sub Command13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command13.Click
        On Error Resume Next
        Dim turn As Integer
        Dim PIN5 As Int64
        AxMSFlexGrid1.Row = huskrk
        ' Row 0 is the header row, so when huskrk holds no player row the edit is abandoned.
        If AxMSFlexGrid1.Row = 0 Then Exit Sub
        Text1.Text = Text1.Text.Trim : PIN5 = Val(Text1.Text)
        Select Case Len(PIN5.ToString)
            Case 10
                If ValidPin(PIN5) = False Then
                    MsgBox(langL(1043, 1), MsgBoxStyle.Information) : Text1.Focus() : Exit Sub
                End If
            Case 8
                If ValidPin(PIN5) = False Then
                    MsgBox(langL(1043, 1), MsgBoxStyle.Information) : Text1.Focus() : Exit Sub
                Else : Text1.Text = MakeDigit2(PIN5).ToString
                End If
            Case Else
                If Len(PIN5.ToString) > 3 AndAlso Len(PIN5.ToString) < 8 Then
                    PIN5 = MakeDigit(PIN5) : Text1.Text = MakeDigit2(PIN5).ToString
                Else
                    MsgBox(langL(1043, 1), MsgBoxStyle.Information) : Text1.Focus() : Exit Sub
                End If
        End Select
        If Val(Text1.Text) = FOL.HeadJudgePin Then
            MsgBox(langL(2061, 1), MsgBoxStyle.Exclamation) : Text1.Focus() : Exit Sub
        End If
        AxMSFlexGrid1.Col = 1
        ' Looks for duplicates only in this grid, in rows 1 to 11 minus multiples of 3, matching
        ' the slot list in Command1_Click. The row being edited is ignored, so saving it again
        ' with the same PIN is accepted.
        For turn = 1 To 11
            AxMSFlexGrid1.Row = turn
            If turn Mod 3 <> 0 Then
                If Val(AxMSFlexGrid1.Text) = Val(Text1.Text) AndAlso huskrk <> turn Then
                    MsgBox(langL(1057, 1), MsgBoxStyle.Exclamation) : Text1.Text = "" : Text1.Focus() : Exit Sub
                End If
            End If
        Next
        AxMSFlexGrid1.Redraw = False
        AxMSFlexGrid1.Row = huskrk
        AxMSFlexGrid1.Col = 1 : AxMSFlexGrid1.Text = Text1.Text
        ' Names pass through tjek34 here, while Command1_Click stores them exactly as typed.
        AxMSFlexGrid1.Col = 2 : AxMSFlexGrid1.Text = tjek34(Text2.Text)
        AxMSFlexGrid1.Col = 3 : AxMSFlexGrid1.Text = tjek34(Text3.Text)
        AxMSFlexGrid1.Redraw = True
        gem_deltS() : gem_Ldelt()
        Text1.Text = "" : Text2.Text = "" : Text3.Text = ""
        If fOpenEv Is Nothing Then
            fOpenEv = New frmSideOpenEv
            fOpenEv.MdiParent = H1
        End If
        fOpenEv.Show() : Text1.Focus()
    End Sub

    ''' <summary>
    ''' Uses the same wrap-around search as Command10_Click, but for events with status 2 and with a
    ''' different message when none is found.
    ''' </summary>
    Private Sub Command15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command15.Click
        On Error Resume Next
        If ast < 1 Then Exit Sub
        Dim k As Integer
        Dim st As Integer
        Dim Vin As Integer
        Vin = Val(Text4.Text)
        If ast = 1 Then
            If SEturn(1).status = 2 Then
                k = 1
            Else
            End If
        Else
            Vin = Vin + 1
            If Vin > ast Then Vin = 1
            For st = Vin To ast
                If SEturn(st).status = 2 Then
                    k = st
                    Exit For
                End If
            Next
            If k = 0 Then
                For st = 1 To Vin - 1
                    If SEturn(st).status = 2 Then
                        k = st : Exit For
                    End If
                Next
            End If
        End If
        If k > 0 Then
            VScrollBar1.Value = k
        ElseIf k = 0 Then
            MsgBox(langL(1514, 1), MsgBoxStyle.Information)
        End If
        Text1.Focus()
    End Sub

    ''' <summary>
    ''' Moves the current event from status 1 to 2, marking grid row 3 with "C", then shows the
    ''' run-events form.
    ''' </summary>
    Private Sub Command16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command16.Click
        On Error Resume Next
        Dim turn As Integer : turn = Val(Text4.Text)
        If turn > 0 Then
            If SEturn(turn).status = 1 Then
                ' Mid takes the first ten characters of Judge, and IsNumeric must accept them, so
                ' a blank Judge or one starting with letters blocks the step.
                If Not IsNumeric(Mid(SEturn(turn).Judge, 1, 10)) Then
                    MsgBox(langL(1058, 1), MsgBoxStyle.Information) : Exit Sub
                End If
                SEturn(turn).status = 2
                With AxMSFlexGrid1 : .Redraw = False : .Row = 3 : .Col = 0 : .Text = "C" : .Redraw = True : End With
                gem_Lturn() : opdat_statusS()
                Goodbye = True
                If fRunEv Is Nothing = False Then fRunEv.Close()
                If fJudgeLoad Is Nothing = False Then fJudgeLoad.Close()
                If fSideComposite Is Nothing = False Then fSideComposite.Close()
                If fPlayerMaster Is Nothing = False Then fPlayerMaster.Close()
                Goodbye = False
                Text1.Focus()
            Else
                MsgBox(langL(1061, 1), MsgBoxStyle.Information)
            End If
        End If
        ' Runs even when Text4 is 0 or the status check failed, so the run-events form is always
        ' shown.
        If fRunEv Is Nothing Then
            fRunEv = New frmSideRunEv
            fRunEv.MdiParent = H1
        End If
        fRunEv.Show() : Text1.Focus()
    End Sub

    ''' <summary>
    ''' Steps the current event's status back one level. Going from 2 to 1 puts "R" in row 2 and
    ''' clears row 3, going from 1 to 0 clears both, and status 0 is left unchanged.
    ''' </summary>
    Private Sub Command17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command17.Click
        On Error Resume Next
        Dim turn As Integer : turn = Val(Text4.Text)
        If turn > 0 Then
            ' fRunEv is closed here without setting Goodbye, then recreated or shown again at the
            ' end of the handler.
            If fRunEv Is Nothing = False Then fRunEv.Close()
            With AxMSFlexGrid1
                .Redraw = False
                If SEturn(turn).status = 2 Then
                    SEturn(turn).status = 1
                    .Row = 2 : .Col = 0 : .Text = "R" : .Row = 3 : .Text = ""
                    gem_Lturn() : opdat_statusS()
                    If fJudgeLoad Is Nothing = False Then
                        Goodbye = True : fJudgeLoad.Close() : Goodbye = False
                    End If
                    Text1.Focus()
                ElseIf SEturn(turn).status = 1 Then
                    SEturn(turn).status = 0
                    .Row = 2 : .Col = 0 : .Text = "" : .Row = 3 : .Text = ""
                    gem_Lturn() : opdat_statusS()
                    If fJudgeLoad Is Nothing = False Then
                        Goodbye = True : fJudgeLoad.Close() : Goodbye = False
                    End If
                    Text1.Focus()
                Else
                End If
                .Redraw = True
            End With
        End If
        If fRunEv Is Nothing Then
            fRunEv = New frmSideRunEv
            fRunEv.MdiParent = H1
        End If
        fRunEv.Show() : Text1.Focus()
    End Sub

    ''' <summary>
    ''' When grid rows 19 and 20 both hold a numeric PIN in column 1, puts "D" in column 5 of both,
    ''' clears column 6 of both and sets the current event to status 2.
    ''' </summary>
    Private Sub Command19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command19.Click
        On Error Resume Next
        Dim turn As Integer
        With AxMSFlexGrid1
            .Redraw = False
            .Col = 1 : .Row = 19
            If IsNumeric(.Text) = True Then
                .Row = 20
                If IsNumeric(.Text) = True Then
                    .Col = 5 : .Text = "D" : .Row = 19 : .Text = "D"
                    .Col = 6 : .Text = "" : .Row = 20 : .Text = ""
                    turn = Val(Text4.Text)
                    SEturn(turn).status = 2
                    gem_deltS() : gem_Ldelt() : opdat_statusS()
                    Text1.Focus()
                End If
            End If : .Redraw = True
        End With
        Text1.Focus()
    End Sub
End Class
