' Handles mouse and keyboard events for three lists on the team form. ListBox1 holds player rows,
' ListBox2 holds players outside a team, and ListBox3 holds the line-up, with team header rows
' followed by rows marked A, B or C. In ListBox3 and ListBox1, a left press records a source slot
' in swapaseed/swapanum, and a later left release records a target in swapbseed/swapbnum; the two
' are then exchanged and all four fields are cleared. The shared fields side, FraList, husk and
' Husk2 carry the active list, where the text boxes got their data, and the scroll and selection
' to restore after the fyld_list refills. Team and player changes are written with SaveTeams and
' SavePlayers.
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class frmTeam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A right release takes the selected player out of their team and puts them in ListBox2. A
    ''' left release in RadioButton1 mode completes a seed swap, using the held source values.
    ''' </summary>
    Private Sub ListBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Errors, such as reading Items at SelectedIndex -1 when nothing is selected, are stepped
        ' over, and execution goes on at the following statement.
        On Error Resume Next
        Dim ans As MsgBoxResult
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If FO(nx).program > 0 Then
                ' Asks for confirmation only when FO(nx).program is above zero. Cancel is the
                ' default button, so pressing Enter leaves the player where they are.
                ans = MsgBox(langL(1993, 1), MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.OkCancel)
                If ans = MsgBoxResult.Ok Then
                Else
                    Exit Sub
                End If
            End If
            ' Only rows whose text begins with a space are player rows, and their item data holds
            ' the player number.
            If Mid(ListBox1.GetItemText(ListBox1.Items(ListBox1.SelectedIndex)), 1, 1) = " " Then
                Dim pnum As Integer = GetItemData(ListBox1, ListBox1.SelectedIndex)
                If pnum > 0 Then
                    Dim tx As Integer
                    ListBox2.BeginUpdate()
                    ' Sorting is switched off so that the new row is at Count - 1 when SetItemData
                    ' tags it. The list is sorted again afterwards. The {0,4} format right-aligns
                    ' the number, so player 7 reads "   7 Name".
                    ListBox2.Sorted = False
                    ListBox2.Items.Add(String.Format("{0,4}", pnum.ToString) & " " & Players(pnum).FullName)
                    SetItemData(ListBox2, ListBox2.Items.Count - 1, pnum)
                    ListBox2.Sorted = True
                    ListBox2.EndUpdate()
                    tx = Players(pnum).Team
                    If tx > 0 Then
                        ' Clears whichever of p1/p2/p3 holds the player. If none of them match,
                        ' the team stays as it is, but the player's Team and TeamSeed are still
                        ' reset below.
                        If Team(tx).p1 = pnum Then
                            Team(tx).p1 = 0
                        ElseIf Team(tx).p2 = pnum Then
                            Team(tx).p2 = 0
                        ElseIf Team(tx).p3 = pnum Then
                            Team(tx).p3 = 0
                        End If
                        ' Clears the edit fields, because they may still show the removed player.
                        TextBox1.Text = "" : TextBox2.Text = "" : TextBox3.Text = "" : TextBox12.Text = "0"
                        SaveTeams()
                        Players(pnum).Team = 0
                        Players(pnum).TeamSeed = 0
                        fyld_list1()
                        SavePlayers()
                        ' Goodbye is True only while F2's Button2 is clicked and fPlayers is
                        ' closed, then it is reset.
                        Goodbye = True
                        If Not F2 Is Nothing Then F2.Button2.PerformClick()
                        If Not fPlayers Is Nothing Then fPlayers.Close()
                        Goodbye = False
                    End If
                End If
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            ' Left-click swapping is done only in RadioButton1 mode.
            If RadioButton1.Checked Then
                On Error Resume Next
                With ListBox1
                    If Mid(.GetItemText(.Items(.SelectedIndex)), 1, 1) = " " Then
                        ' The seed comes from the row's second character: Asc("A") is 65, so A
                        ' gives 1, B gives 2 and C gives 3. A row with item data 0 gives swapbnum
                        ' 0, which is an empty slot.
                        If GetItemData(ListBox1, .SelectedIndex) > 0 Then swapbseed = Asc(Mid(.GetItemText(.Items(.SelectedIndex)), 2, 1)) - 64 : swapbnum = GetItemData(ListBox1, .SelectedIndex) Else swapbseed = Asc(Mid(.GetItemText(.Items(.SelectedIndex)), 2, 1)) - 64 : swapbnum = 0

                        ' Both sides name different players, so their TeamSeed values are
                        ' exchanged. For example, player 4 with seed 1 and player 9 with seed 3
                        ' end up as player 4 seed 3 and player 9 seed 1. The loop stops once cnt
                        ' reaches 2.
                        If swapbseed > 0 AndAlso swapbnum > 0 AndAlso swapaseed > 0 AndAlso swapanum > 0 AndAlso swapanum <> swapbnum Then
                            'em en senior, holdt - ren vanvid, men bytter begge dog ..... 
                            Dim cnt As Integer = 0
                            For i = 1 To asp(nx)
                                If i = swapanum Then
                                    Players(i).TeamSeed = swapbseed : cnt += 1
                                ElseIf i = swapbnum Then
                                    Players(i).TeamSeed = swapaseed : cnt += 1
                                End If
                                If cnt = 2 Then Exit For

                            Next
                            ' TopIndex is held in Husk2 so that refilling both lists does not
                            ' scroll ListBox1 away.
                            Husk2 = .TopIndex
                            fyld_list1()
                            fyld_list2()
                            .TopIndex = Husk2
                        ElseIf swapaseed > 0 AndAlso swapanum > 0 AndAlso swapbseed > 0 AndAlso swapanum <> swapbnum Then
                            'em en senior, holdt - ren vanvid men det bytter dog
                            For i = 1 To asp(nx)
                                ' This branch is reached when the target has no player, or names
                                ' the same player as the source. Only the source player takes the
                                ' target seed.
                                If i = swapanum Then
                                    Players(i).TeamSeed = swapbseed
                                    Exit For
                                End If
                            Next
                            Husk2 = .TopIndex
                            fyld_list1()
                            fyld_list2()
                            .TopIndex = Husk2
                        Else
                            ' Any other combination clears all four swap fields, so a leftover
                            ' source cannot apply to a later click.
                            swapaseed = 0 : swapanum = 0 : swapbseed = 0 : swapbnum = 0
                        End If
                    Else
                        swapaseed = 0 : swapanum = 0 : swapbseed = 0 : swapbnum = 0
                    End If
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' A double-click moves the selected ListBox2 player to the list chosen by side. That is
    ''' ListBox1 through Button3, or a team slot in ListBox3.
    ''' </summary>
    Private Sub ListBox2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        CheckBox1.Checked = False
        If ListBox2.Items.Count = 0 Then Exit Sub
        ' In RadioButton2 mode nothing moves. The mode switches to RadioButton1, whose
        ' CheckedChanged handler refills the lists.
        If RadioButton2.Checked Then
            System.Media.SystemSounds.Beep.Play()
            RadioButton1.Checked = True
            ListBox2.Focus()
        Else
            Dim pnum, tval As Integer
            FraList = False
            pnum = GetItemData(ListBox2, ListBox2.SelectedIndex)
            If pnum > 0 Then
                ' F2's Button2 is clicked with Goodbye set, and DoEvents lets it finish before the
                ' text boxes are filled.
                If Not F2 Is Nothing Then
                    Goodbye = True
                    F2.Button2.PerformClick()
                    Goodbye = False
                    Application.DoEvents()
                End If

                With Players(pnum)
                    TextBox1.Text = .Sanct.ToString
                    TextBox2.Text = .FirstName
                    TextBox3.Text = .LastName
                    TextBox12.Text = pnum.ToString

                    ' The side 1 path marks FraList True, because the fields now come from the
                    ' list.
                    If side = 1 AndAlso ListBox1.Items.Count > 0 Then 'venster 
                        FraList = True
                        If IsNumeric(TextBox1.Text) Then
                            ' A positive result from LonelyPinExcl for this value and player stops
                            ' the move, and focus returns to TextBox1.
                            Dim off As Integer = LonelyPinExcl(Val(TextBox1.Text), pnum)
                            If off > 0 Then TextBox1.Focus() : Exit Sub
                        End If
                        Button3.PerformClick()
                        ' husk and Husk2 keep the selection and scroll of ListBox1 across
                        ' fyld_list1.
                        Husk2 = ListBox1.TopIndex : husk = ListBox1.SelectedIndex
                        fyld_list1()
                        ListBox1.TopIndex = Husk2 : ListBox1.SetSelected(husk, True)
                        fyld_list2()

                    ElseIf side = 3 AndAlso ListBox3.Items.Count > 0 Then
                        ' Val of non-numeric text is 0, which fails the tval > 0 check and goes to
                        ' the invalid-team branch.
                        tval = Val(TextBox4.Text)
                        If tval <= FO(nx).teams AndAlso tval > 0 Then
                            ' this fulfils all the criteria for allowing the move of a player from the drop area to the line-up 
                            ' now the program must try to determine where the player will fit into the team of choice for his sanctionid ...
                            Dim pos As Integer = 0

                            ' The letter in TextBox5 chooses the slot: A is p1, B is p2 and C is
                            ' p3. pos stays 0 when that slot is already filled.
                            Select Case TextBox5.Text
                                Case "A"
                                    If Team(tval).p1 = 0 Then pos = 1
                                Case "B"
                                    If Team(tval).p2 = 0 Then pos = 2
                                Case "C"
                                    If Team(tval).p3 = 0 Then pos = 3
                                Case Else
                                    System.Media.SystemSounds.Beep.Play()
                                    Exit Sub
                            End Select

                            If pos = 0 Then 'something is wrong - one of the spaces seems to be occupied ...
                                System.Media.SystemSounds.Beep.Play()
                                MsgBox(langL(1733, 1), MsgBoxStyle.Information)

                            Else 'put the player in the position
                                Select Case pos
                                    Case 1 : Team(tval).p1 = pnum
                                    Case 2 : Team(tval).p2 = pnum
                                    Case 3 : Team(tval).p3 = pnum
                                End Select
                                ' The player's Drop is cleared once the slot is filled. ListBox3
                                ' is then refilled, keeping its scroll and selection.
                                Players(pnum).Drop = 0
                                'if this works you take away the player from the drop list and leave him in his new team assignment

                                Husk2 = ListBox3.TopIndex : husk = ListBox3.SelectedIndex
                                fyld_list3() : ListBox3.TopIndex = Husk2
                                ListBox3.SetSelected(husk, True)
                                fyld_list2()

                            End If
                        Else 'invalid team number
                            System.Media.SystemSounds.Beep.Play()
                            TextBox4.Focus()
                            Exit Sub
                        End If
                    Else
                        System.Media.SystemSounds.Beep.Play()
                    End If
                End With

            Else
                System.Media.SystemSounds.Beep.Play()
            End If
        End If
    End Sub
    ''' <summary>
    ''' A right press marks the selected player instead of deleting them, because the Players record
    ''' stays in place.
    ''' </summary>
    Private Sub ListBox2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        '    Eksisterende personer må ikke kunne slettes. Hvis du vil helt væk,
        '     må du ændre status og anden information (evt. navn/cpr.nr) så de ikke længere kan identificeres.
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim pnum As Integer = GetItemData(ListBox2, ListBox2.SelectedIndex)
            ' Only numbers from 1 to asp(nx) are accepted, which keeps the Players index inside
            ' the players in use.
            If pnum > 0 AndAlso pnum <= asp(nx) Then
                ' Only Status changes. The refill of ListBox2 that follows reflects the new
                ' status.
                Players(pnum).Status = 99
                If Not F2 Is Nothing Then Goodbye = True : F2.Button2.PerformClick() : Goodbye = False
                fyld_list2()
            End If
        End If
    End Sub
    ''' <summary>
    ''' A left press in ListBox3 records the source slot of a swap within a team: swapanum is the
    ''' team and swapaseed is the position.
    ''' </summary>
    Private Sub ListBox3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next
        ' side is set on any button, so a later ListBox2 double-click goes to the ListBox3 path.
        side = 3
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Clears the ListBox1 selection, so that only one list shows a selection.
            If ListBox1.SelectedItems.Count > 0 Then ListBox1.SelectedIndex = -1
            If RadioButton1.Checked Then
                With ListBox3
                    If Mid(.GetItemText(.Items(.SelectedIndex)), 1, 1) = " " Then 'em en senior - det kun senior må byttes
                        husk = .SelectedIndex 'find ud af hvilke seed det drejer sig
                        Dim x, num As Integer
                        x = husk
                        ' Walks upward to the nearest row whose item data is above zero, which
                        ' gives the owning team. For example, with row 7 selected, rows 6 and 5 at
                        ' 0 and row 4 at 12, num is 12. If no such row exists, x ends at -1.
                        Do
                            x -= 1
                            If x < 0 Then Exit Do
                        Loop Until GetItemData(ListBox3, x) > 0
                        If x >= 0 Then
                            num = GetItemData(ListBox3, x)
                        Else
                            num = -1
                        End If

                        ' With no team row above, the swap state is cleared.
                        If num < 0 Then 'jeg behøver ikke lede mere - den første drive er en dud
                            swapaseed = 0 : swapanum = 0 : swapbseed = 0 : swapbnum = 0
                            Exit Sub

                        Else 'den finder en med
                            swapanum = num
                            ' Maps A, B and C to 1, 2 and 3. Any other letter clears the source,
                            ' so the release handler exits early.
                            Select Case Mid(.GetItemText(.Items(husk)), 2, 1)
                                Case "A"
                                    swapaseed = 1
                                Case "B"
                                    swapaseed = 2
                                Case "C"
                                    swapaseed = 3
                                Case Else
                                    swapanum = 0 : swapaseed = 0
                            End Select
                        End If
                    Else
                        swapaseed = 0 : swapanum = 0 : swapbseed = 0 : swapbnum = 0
                    End If
                End With
            Else 'nothing to do in the drop list
                swapaseed = 0 : swapanum = 0 : swapbseed = 0 : swapbnum = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Completes or cancels a swap on a left release, and clears a slot on a right release. Both
    ''' apply only in RadioButton1 mode.
    ''' </summary>
    Private Sub ListBox3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim x, replak As Integer
        Dim ans As MsgBoxResult
        If Not RadioButton1.Checked Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            On Error Resume Next
            ' There is nothing to swap unless ListBox3_MouseDown recorded a source seed.
            If swapaseed = 0 Then
                Exit Sub
            End If
            With ListBox3
                husk = .SelectedIndex 'find ud af hvilke seed det drejer sig
                If Mid(.GetItemText(.Items(.SelectedIndex)), 1, 1) = " " Then 'em en senior - det kun senior må byttes
                    x = .SelectedIndex
                    ' Releasing on the same letter as the source exits without swapping. The swap
                    ' fields are not cleared in that case.
                    Select Case Mid(.GetItemText(.Items(x)), 2, 1)
                        Case "A"
                            If swapaseed = 1 Then
                                Exit Sub
                            End If
                        Case "B"
                            If swapaseed = 2 Then
                                Exit Sub
                            End If
                        Case "C"
                            If swapaseed = 3 Then
                                Exit Sub
                            End If
                        Case Else
                            ' A row without a letter still goes on to the team lookup. swapbseed
                            ' then becomes 0 and no swap happens.
                            GoTo skip
                    End Select

skip:
                    ' The same upward walk used on the press finds the team of the release row,
                    ' which becomes swapbnum.
                    Do
                        x -= 1
                        If x < 0 Then Exit Do
                    Loop Until GetItemData(ListBox3, x) > 0
                    If x >= 0 Then
                        swapbnum = GetItemData(ListBox3, x)
                    Else
                        Exit Sub
                    End If

                    'num nu indeholder det nummer som team forgængeren for replakeret spilleren
                    If swapanum > 0 Then 'em en parnumre
                        Select Case Mid(.GetItemText(.Items(husk)), 2, 1)
                            Case "A"
                                swapbseed = 1
                            Case "B"
                                swapbseed = 2
                            Case "C"
                                swapbseed = 3
                            Case Else
                                swapbseed = 0
                        End Select

                        ' A swap happens only when both rows belong to the same team, swapanum =
                        ' swapbnum, and both seeds are known.
                        If swapbseed > 0 AndAlso swapaseed > 0 AndAlso swapanum > 0 AndAlso swapbnum > 0 AndAlso swapanum = swapbnum Then 'em en senior, holdt !
                            Husk2 = .TopIndex
                            ' replak keeps the source slot's player before it is overwritten. For
                            ' example, with team 5 having p1=12 and p3=40, swapaseed=1 and
                            ' swapbseed=3 give p1=40 and p3=12.
                            If swapaseed = 1 Then replak = Team(swapanum).p1
                            If swapaseed = 2 Then replak = Team(swapanum).p2
                            If swapaseed = 3 Then replak = Team(swapanum).p3
                            If swapaseed = 1 AndAlso swapbseed = 2 Then Team(swapanum).p1 = Team(swapbnum).p2 : GoTo 1
                            If swapaseed = 1 AndAlso swapbseed = 3 Then Team(swapanum).p1 = Team(swapbnum).p3 : GoTo 1
                            If swapaseed = 2 AndAlso swapbseed = 1 Then Team(swapanum).p2 = Team(swapbnum).p1 : GoTo 1
                            If swapaseed = 2 AndAlso swapbseed = 3 Then Team(swapanum).p2 = Team(swapbnum).p3 : GoTo 1
                            If swapaseed = 3 AndAlso swapbseed = 1 Then Team(swapanum).p3 = Team(swapbnum).p1 : GoTo 1
                            If swapaseed = 3 AndAlso swapbseed = 2 Then Team(swapanum).p3 = Team(swapbnum).p2 : GoTo 1

1:
                            ' The target slot receives the saved source player, which completes
                            ' the exchange.
                            If swapbseed = 1 Then Team(swapbnum).p1 = replak : GoTo 2
                            If swapbseed = 2 Then Team(swapbnum).p2 = replak : GoTo 2
                            If swapbseed = 3 Then Team(swapbnum).p3 = replak : GoTo 2

2:
                            ' The swap is saved and ListBox3 is refilled at its old scroll
                            ' position.
                            SaveTeams()
                            fyld_list3()
                            .TopIndex = Husk2
                        End If
                    End If
                End If
            End With

            ' The swap state is cleared after every left release that reaches this point.
            swapanum = 0 : swapaseed = 0 : swapbnum = 0 : swapbseed = 0


        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right release empties a team slot after confirmation.
            With ListBox3
                If Mid(.GetItemText(.Items(.SelectedIndex)), 1, 1) = " " Then 'em en senior - det kun senior må byttes
                    husk = .SelectedIndex
                    Husk2 = .TopIndex
                    Select Case Mid(.GetItemText(.Items(husk)), 2, 1)
                        Case "A"
                            replak = 1
                        Case "B"
                            replak = 2
                        Case "C"
                            replak = 3
                        Case Else
                            replak = 0
                    End Select
                    If replak = 0 Then
                        System.Media.SystemSounds.Beep.Play() : Exit Sub
                    End If
                    ' husk - replak is the row replak lines above: one for A, two for B, three for
                    ' C. For example, a B row at 12 gives 10. Item data above zero there means the
                    ' header row is where the layout puts it, and it holds the team number.
                    If GetItemData(ListBox3, husk - replak) > 0 Then
                        'det var en replak og spilleren reelt drevet fra sig, og ikke bare totallinjen.
                        ans = MsgBox(langL(1734, 1) & Mid(.GetItemText(.Items(husk)), 4), MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.OkCancel)
                        If ans = MsgBoxResult.Ok Then
                        Else
                            Exit Sub
                        End If
                        Dim pnum As Integer = GetItemData(ListBox3, husk - replak)
                        ' Clears p1, p2 or p3 of that team according to the letter.
                        If replak = 1 Then Team(pnum).p1 = 0 : GoTo 11
                        If replak = 2 Then Team(pnum).p2 = 0 : GoTo 11
                        If replak = 3 Then Team(pnum).p3 = 0 : GoTo 11
11:
                        SaveTeams()
                        fyld_list3()
                        ListBox3.TopIndex = Husk2 : ListBox3.SetSelected(husk, True)
                    End If
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Refills the lists for the newly chosen mode, keeping the selected entries where they can be
    ''' found again.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        On Error Resume Next
        Dim num1, num3, x As Integer
        With ListBox1
            If .SelectedItems.Count > 0 Then
                x = -1
                ' The loop stops at SelectedIndex, so x takes that value. num1 is the item data of
                ' that row.
                Do
                    x += 1
                    If x > .Items.Count - 1 Then Exit Do
                Loop Until x = .SelectedIndex
                If x < .Items.Count Then num1 = GetItemData(ListBox1, x)
            End If
        End With
        With ListBox3
            ' The ListBox3 selection is kept only when FO(nx).program is 0. That is also the only
            ' case in which ListBox3 is refilled.
            If FO(nx).program = 0 Then
                If .SelectedItems.Count > 0 Then
                    x = -1
                    Do
                        x += 1
                        If x > .Items.Count - 1 Then Exit Do
                    Loop Until x = .SelectedIndex
                    If x < .Items.Count Then num3 = GetItemData(ListBox3, x)
                End If
            End If
        End With
        fyld_list1()
        fyld_list2()
        If FO(nx).program = 0 AndAlso Pteams(nx) > 0 Then fyld_list3()
        If FO(nx).program > 0 Then
            Button12.Enabled = True
            ' Button12 is enabled whenever program is above zero. Button13 is enabled only when
            ' program equals FO(nx).kampf.
            If FO(nx).program = FO(nx).kampf Then Button13.Enabled = True Else Button13.Enabled = False
        Else
            Button12.Enabled = False
            Button13.Enabled = False
        End If
        ' blank_tekst runs and the scroll bar returns to 0 before the selections are restored.
        blank_tekst() : VScrollBar1.Value = 0
        If num1 > 0 Then
            With ListBox1
                x = -1
                ' Selects the first ListBox1 row with item data num1 whose text starts with a
                ' digit. If there is none, x ends at Count and nothing is selected.
                Do
                    x += 1
                    If x > .Items.Count - 1 Then Exit Do
                Loop Until GetItemData(ListBox1, x) = num1 AndAlso IsNumeric(Mid(.GetItemText(.Items(x)), 1, 1))
                If x < .Items.Count Then .TopIndex = x : .SetSelected(x, True)
            End With
        End If
        If num3 > 0 Then
            With ListBox3
                x = -1
                ' Selects the first ListBox3 row with item data num3 whose text does not start
                ' with a space, which is a team row rather than an A/B/C row.
                Do
                    x += 1
                    If x > .Items.Count - 1 Then Exit Do
                Loop Until GetItemData(ListBox3, x) = num3 AndAlso Mid(.GetItemText(.Items(x)), 1, 1) <> " "
                If x < .Items.Count Then .TopIndex = x : .SetSelected(x, True)
            End With
        End If

    End Sub
    ''' <summary>
    ''' Works like RadioButton1_CheckedChanged, except that Button12 and Button13 are always
    ''' disabled. Switching between the two radio buttons raises CheckedChanged on both of them.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        On Error Resume Next
        Dim num1, num3, x As Integer
        With ListBox1
            If .SelectedItems.Count > 0 Then
                x = -1
                Do
                    x += 1
                    If x > .Items.Count - 1 Then Exit Do
                Loop Until x = .SelectedIndex
                If x < .Items.Count Then num1 = GetItemData(ListBox1, x)
            End If
        End With
        With ListBox3
            If FO(nx).program = 0 Then
                If .SelectedItems.Count > 0 Then
                    x = -1
                    Do
                        x += 1
                        If x > .Items.Count - 1 Then Exit Do
                    Loop Until x = .SelectedIndex
                    If x < .Items.Count Then num3 = GetItemData(ListBox3, x)
                End If
            End If
        End With
        fyld_list1()
        fyld_list2()
        If FO(nx).program = 0 AndAlso Pteams(nx) > 0 Then fyld_list3()
        Button12.Enabled = False
        Button13.Enabled = False
        blank_tekst() : VScrollBar1.Value = 0
        If num1 > 0 Then
            With ListBox1
                x = -1
                Do
                    x += 1
                    If x > .Items.Count - 1 Then Exit Do
                Loop Until GetItemData(ListBox1, x) = num1 AndAlso IsNumeric(Mid(.GetItemText(.Items(x)), 1, 1))
                If x < .Items.Count Then .TopIndex = x : .SetSelected(x, True)
            End With
        End If
        If num3 > 0 Then
            With ListBox3
                x = -1
                Do
                    x += 1
                    If x > .Items.Count - 1 Then Exit Do
                Loop Until GetItemData(ListBox3, x) = num3 AndAlso Mid(.GetItemText(.Items(x)), 1, 1) <> " "
                If x < .Items.Count Then .TopIndex = x : .SetSelected(x, True)
            End With
        End If

    End Sub
    ''' <summary>
    ''' Clicking in TextBox1 clears FraList, so its value is then treated as typed rather than taken
    ''' from the list.
    ''' </summary>
    Private Sub TextBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        FraList = False
    End Sub
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' The Delete key clears the whole field.
        If e.KeyCode = Keys.Delete Then e.Handled = True : TextBox1.Text = ""
    End Sub
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The minus sign (code 45) is swallowed and sent as a backspace, so it deletes the
        ' previous character instead.
        If Asc(e.KeyChar) = 45 Then e.Handled = True : SendKeys.Send("{BACKSPACE}")
    End Sub
    Private Sub TextBox10_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Button1.PerformClick()
    End Sub
    ''' <summary>
    ''' The comma (code 44) is blocked in TextBox10.
    ''' </summary>
    Private Sub TextBox10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Asc(e.KeyChar) = 44 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' After trimming, a value of exactly ten characters is checked with ValidPin and then passed
    ''' to PINmdbLookup.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        TextBox1.Text = TextBox1.Text.Trim
        ' An invalid ten-character value keeps focus in TextBox1 and skips the lookup.
        If Len(TextBox1.Text) = 10 Then
            If Not ValidPin(Val(TextBox1.Text)) Then TextBox1.Focus() : Exit Sub
            PINmdbLookup()
        ElseIf Not Val(TextBox1.Text) = 1 Then
            FraList = False
        End If
    End Sub
End Class
