' A form that builds the pairings and table numbers for the next round inside each pod, with most
' of its work in the Button1 handler. That handler first checks pod membership, then copies the
' pods into the working array antalbox and orders each pod by points with a random tie-break. It
' hands out byes and pairs players in one of three ways: at random when kampf is 0, strictly top
' against next when kampf equals lastcut, and otherwise Swiss style, avoiding opponents already
' met since a start round. The pairs collect two by two in the flat list MP, are placed on tables
' in the order chosen by the radio buttons, can be moved to fixed seats by OrderFixedSeats, and
' are written with SetTable. The form shares FO, Pod, Players, Oppon and Matches with the rest of
' the program, saves and logs the result, and then opens either the pairing control form or the
' form for players left unpaired.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
''' <summary>
''' The form-level lbox list box is never shown and only sorts. Its items are text keys, zero-padded
''' or right-aligned, so that alphabetical Sorted order matches numeric order, and each item's data
''' holds a player number. Every read-back walks the items from last to first, which gives
''' descending order, and it expects each item's data to stay with its item after sorting.
''' </summary>
Public Class frmPodPairing
    '
    'Pod Pairing Form
    '
    '
    Dim lbox As New System.Windows.Forms.ListBox
    ''' <summary>
    ''' Once FO(nx).program is above 0, unchecking is undone at once, so the box can only stay
    ''' checked. The Swiss search reads this box to decide whether to start its repeat-opponent
    ''' check at the round stored in Pod(nx, 1, PodSize).
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        'After pods have been made it's not allowed to re-pair previous pods
        If FO(nx).program > 0 Then
            If CheckBox1.CheckState = System.Windows.Forms.CheckState.Unchecked Then CheckBox1.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' All pairing work for round kampf + 1 runs here. Errors jump to Fejlfinding10. Too few active
    ''' players in the first round goes to Fejlfinding. Every normal or failed path ends at slut,
    ''' which closes the form. Some early prompts leave by Exit Sub instead and skip slut.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim PP As Integer
        Dim PP1 As Integer
        Dim PPCount As Integer
        Dim Filtercount As Integer
        Dim AutoPair2All As Integer
        Dim DoNotPair As Integer
        Dim DoNotParOdd As Integer
        Dim q As Integer
        Dim i As Integer
        Dim j As Integer
        Dim l As Integer
        Dim R2 As Integer
        Dim s As Integer
        Dim Switch As Integer
        Dim Swisstot As Integer
        Dim Allways As Integer
        Dim antalung As Integer
        Dim Cutstart As Integer
        Dim Respons As MsgBoxResult
        Dim Seats As Integer
        Dim antalpod As Integer
        Dim antalpar As Integer
        Dim Listpointer As Integer
        Dim sortPod As Integer
        Dim sortSlot As Integer
        Dim sortItem As Integer
        Dim antalbox(,) As Integer
        Dim MP() As Integer
        Dim MP1() As Integer
        Dim nrbox() As Integer
        Dim nr1, nr2, nr3, nr4 As Integer
        Dim Testfil As String
        Dim MSG1 As String
        Dim FreeE As Integer
        Dim swTooLowPoint As Boolean
        Dim swBacklog As Boolean
        Dim swShuffleAA As Integer
        Dim swShuffleRest As Integer
        Dim swShuffleIRnd As Integer
        Dim swShuffleTemp() As Integer
        Dim swShuffleIter As Long
        Dim swShuffleComp As Long
        Dim swShuffleCheck As Integer
        Dim swShuffleTotalCount As Integer
        Dim AutoPair As Integer
        Dim AutoPair2 As Integer
        Dim AutoPair3 As Integer
        Dim AutoPair2NR As Integer
        Dim Switch1 As Integer
        Dim PodSieveCount As Integer

        ' The button is disabled before DoEvents so that a second click cannot start another
        ' pairing while messages are pumped. Load and Activated enable it again.
        If FO(nx).Team Then Exit Sub
        Button1.Enabled = False
        System.Windows.Forms.Application.DoEvents()
        On Error GoTo Fejlfinding10
        If FO(nx).pods = 0 Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(839, 1), MsgBoxStyle.Exclamation)
            GoTo slut
        End If

        ' From the second round on, every enrolled player who has not dropped and who names a pod
        ' must appear in that pod's slots 2 to PodSize - 1. Slot 1 of each pod row holds its
        ' player count.
        If FO(nx).kampf > 0 Then
            For i = 1 To asp(nx)
                'If player is not member fo this event, skipp the player
                If Players(i).Drop Then GoTo n234
                If Players(i).Enrolled <> 1 Then GoTo n234
                If Players(i).Pod > 0 Then
                    antalpod = 0
                    For j = 2 To PodSize - 1
                        If Pod(nx, Players(i).Pod, j) = i Then
                            'Player is present in the pod list
                            antalpod = 1
                            Exit For
                        End If
                    Next j
                    If antalpod = 0 Then
                        System.Media.SystemSounds.Beep.Play()
                        ' Yes puts the player back into the pod. No, after a confirmation, drops
                        ' the player. Cancel abandons the whole pairing with the button still
                        ' disabled until the form is activated again.
                        Respons = MsgBox(langL(1634, 1) & i & Players(i).FullName & langL(1679, 1) & Players(i).Pod & ")." & langL(1680, 1), MsgBoxStyle.YesNoCancel)
                        If Respons = MsgBoxResult.Cancel Then Exit Sub 'Exit sub = quit.
                        If Respons = MsgBoxResult.No Then
                            Respons = MsgBox(langL(1696, 1) & vbCrLf & langL(374, 1), MsgBoxStyle.OkCancel, i.ToString() & " " & Players(i).FullName)
                            If Respons = MsgBoxResult.Cancel Then Exit Sub
                            ' The player is marked dropped with the current kampf value and saved,
                            ' then skipped for the rest of this loop.
                            Players(i).Drop = FO(nx).kampf
                            Players(i).Status = 1
                            SavePlayers()
                            MsgBox(langL(1599, 1), MsgBoxStyle.Information)
                            GoTo n234
                        Else
                            ' The player goes into the first empty slot and slot 1's count goes up
                            ' by one, and the pods are saved at once. If every slot is taken, the
                            ' pairing stops.
                            antalpod = 0
                            For j = 2 To PodSize - 1
                                If Pod(nx, Players(i).Pod, j) = 0 Then
                                    Pod(nx, Players(i).Pod, j) = i
                                    Pod(nx, Players(i).Pod, 1) += 1
                                    SavePods()

                                    antalpod = 1
                                    MsgBox(langL(1670, 1), MsgBoxStyle.Information)
                                    Players(i).Status = 0
                                    Exit For
                                End If
                            Next j
                            If antalpod = 0 Then
                                System.Media.SystemSounds.Asterisk.Play()
                                MsgBox(langL(1580, 1), MsgBoxStyle.Critical)
                                Exit Sub
                            End If
                        End If
                    End If
                End If
n234:
            Next i
        End If

        ' Only the first radio button counts as random seating, and that choice is stored per
        ' event in SeatRandomly.
        If RadioButton1.Checked = True Then SeatRandomly(nx) = True Else SeatRandomly(nx) = False

        'Should Pods be modified?
        If FO(nx).kampf > 0 Then
            ' The rebuild prompt appears when kampf is a multiple of 3 and podmod is still False,
            ' or when lastcut is past the round stored in Pod(nx, 1, PodSize). It is not shown if
            ' that stored value already equals kampf + 1. Example: kampf 3, podmod False, stored
            ' value 1 gives the prompt; with a stored value of 4 it does not.
            If ((FO(nx).kampf Mod 3 = 0) AndAlso (FO(nx).podmod = False)) OrElse (FO(nx).lastcut > Pod(nx, 1, PodSize)) Then
                If Pod(nx, 1, PodSize) <> (FO(nx).kampf + 1) Then
                    If LV <> 4 Then
                        Respons = MsgBox(langL(840, 1) & FO(nx).kampf & vbCrLf & langL(841, 1), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    Else
                        Respons = MsgBox(langL(840, 1) & FO(nx).kampf & " erstellt." & vbCrLf & langL(841, 1), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                    End If
                    If Respons = MsgBoxResult.Yes Then
                        'Propose a Make Pod
                        If fRepairings IsNot Nothing Then fRepairings.Close()
                        If fMakePods Is Nothing Then
                            fMakePods = New frmMakePods
                            fMakePods.MdiParent = H1
                        End If
                        fMakePods.Show()
                        fMakePods.Focus()
                        ' Yes hands over to the pod builder by clicking its Button6, and this form
                        ' closes without pairing.
                        fMakePods.Button6.PerformClick()

                        Me.Close()
                        Exit Sub
                    Else
                        ' Answering No sets podmod so the multiple-of-3 prompt is not shown again.
                        ' The lastcut condition can still trigger it.
                        FO(nx).podmod = True
                    End If
                End If
            End If
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        ' Randomize reseeds Rnd, so the random tie-breaks, byes and table draws below differ from
        ' run to run.
        mpswitch = 1 ' No ranges used 
        SelRange = False
        ComputePT()
        Randomize()
        ' Seats is the round slot being filled, FO(nx).program + 1. It indexes Oppon, Matches,
        ' Byes comparisons and TimeStampPair.
        Seats = FO(nx).program + 1
        If FO(nx).FixedSeats Then
            For i = 1 To asp(nx)
                If Players(i).FixedSeat > 0 Then 'Does player has a fixed seat?
                    ' Aktive(nx) \ 2 is the number of tables. Example: 15 active players give 7
                    ' tables, so a fixed seat of 8 stops the pairing, and the fixed seating form
                    ' opens so the value can be corrected.
                    If Players(i).FixedSeat > Aktive(nx) \ 2 Then 'Does the fixed seat number exist?
                        If Players(i).Drop Then GoTo n654
                        If Players(i).Enrolled <> 1 Then GoTo n654
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        Testfil = langL(1955, 1) & (Aktive(nx) \ 2) + sTable(nx, Seats) & ("." & vbCrLf & vbCrLf) & langL(1956, 1) & vbCrLf & i & " " & Players(i).FullName & "."
                        System.Media.SystemSounds.Exclamation.Play()
                        MsgBox(Testfil, MsgBoxStyle.Exclamation)
                        If fFixedSeating Is Nothing Then
                            fFixedSeating = New frmFixedSeating
                            fFixedSeating.MdiParent = H1
                        End If
                        fFixedSeating.Show()
                        Me.Close()

                        Exit Sub
                    End If
                End If
n654:
            Next i
        End If

        ' The target round is cleared for every player and table first, so that pairing a round
        ' again starts from empty opponents, points and matches.
        For i = 1 To asp(nx)
            Oppon(nx, i, Seats).opponent = 0
            Oppon(nx, i, Seats).points = 0
        Next i
        For i = 1 To asp(nx) \ 2
            Matches(nx, i, Seats).match = 0
            Matches(nx, i, Seats).a = 0
            Matches(nx, i, Seats).b = 0
            Matches(nx, i, Seats).da = 0
            Matches(nx, i, Seats).db = 0
            Matches(nx, i, Seats).dd = 0
        Next i

        ' A first round with fewer than 6 active players is refused with a message.
        If (Aktive(nx) < 6) AndAlso (FO(nx).kampf = 0) Then GoTo Fejlfinding

        PP = 0
        If FO(nx).pods > 0 Then
            SortPods()
        Else
            If FO(nx).pods = 0 Then
                System.Media.SystemSounds.Exclamation.Play()
                MsgBox(langL(839, 1), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If
        System.IO.File.Delete(fileseat(nx))
        ' antalbox mirrors Pod with one row per pod and copies only players who have not dropped.
        ' Slot 1 stays 0 until the sieving below counts the players back in.
        ReDim antalbox(FO(nx).pods + 1, PodSize + 1)
        For i = 1 To FO(nx).pods
            For j = 2 To PodSize - 1
                If Pod(nx, i, j) > 0 Then
                    If Players(Pod(nx, i, j)).Drop Then GoTo n12
                    antalbox(i, j) = Pod(nx, i, j)
                End If
n12:
            Next j
        Next i

        'pod sieving
        With lbox
            ' Each pod is reordered by points, highest first. The key is the points as three
            ' digits followed by a random two-digit number from 01 to 99, so players with equal
            ' points come out in random order.
            For sortPod = 1 To FO(nx).pods
                'Clears lbox listbox and points to first entry
                .Items.Clear()
                .Sorted = False
                .BeginUpdate() 'To avoid flickering of screen
                antalpar = 0
                For sortSlot = 2 To PodSize - 1
                    If antalbox(sortPod, sortSlot) > 0 Then
                        'appends data ascending (lowest nr on top)
                        .Items.Add(VB6.Format(Players(antalbox(sortPod, sortSlot)).Points, "000") & VB6.Format(CInt(Int((99 * Rnd()) + 1)), "00"))
                        'seeds listbox with player pointers
                        VB6.SetItemData(lbox, antalpar, antalbox(sortPod, sortSlot))
                        antalpar += 1
                        antalbox(sortPod, sortSlot) = 0
                    End If
                Next sortSlot
                .Sorted = True
                .EndUpdate() 'Enable repainting
                'Writes data back into antalbox array
                If .Items.Count > 0 Then
                    antalbox(sortPod, 1) = 0
                    Listpointer = 2
                    For sortItem = .Items.Count - 1 To 0 Step -1
                        antalbox(sortPod, Listpointer) = VB6.GetItemData(lbox, sortItem)
                        antalbox(sortPod, 1) += 1
                        Listpointer += 1
                    Next sortItem
                Else
                    antalbox(sortPod, 1) = 0
                End If
            Next sortPod
        End With
        ' A pod left with exactly one player gets an information message naming the pod number,
        ' because that player has no one to pair with inside it.
        For i = 1 To FO(nx).pods
            If antalbox(i, 1) = 1 Then
                MsgBox(langL(1573, 1) & i, MsgBoxStyle.Information)
            End If
        Next i
        antalbox(1, PodSize) = Pod(nx, 1, PodSize)
        For i = 1 To FO(nx).pods
            For j = 2 To PodSize - 1
                If antalbox(i, j) > 0 Then
                    ' A player whose bye count has reached Seats gets a bye for this round,
                    ' recorded as opponent ByeNb with pover points. The player is taken out of the
                    ' pod, and DoNotPair counts them so that antalung excludes them.
                    If Players(antalbox(i, j)).Byes >= Seats Then
                        'If a player has already received a ByeNb in this program (prior to a rebuy) then do not give another ByeNb to player
                        Oppon(nx, antalbox(i, j), Seats).opponent = ByeNb
                        Oppon(nx, antalbox(i, j), Seats).points = FO(nx).pover
                        antalbox(i, j) = 0
                        antalbox(i, 1) -= 1
                        DoNotPair += 1
                    End If
                End If
            Next j
            'antallet er ulige
            If (antalbox(i, 1) > 0) AndAlso (antalbox(i, 1) Mod 2 <> 0) Then
                If FO(nx).kampf = 0 Then
                    j = 0
                    Do
                        ' The draw gives slots 2 to count + 1. Removals can leave gaps, so it
                        ' repeats until it hits an occupied slot.
                        j = Int((antalbox(i, 1) * Rnd()) + 2) 'A random j value
                    Loop Until antalbox(i, j) > 0
                    DoNotPair += 1
                    Oppon(nx, antalbox(i, j), Seats).opponent = ByeNb
                    Oppon(nx, antalbox(i, j), Seats).points = FO(nx).pover
                    antalbox(i, j) = 0
                    antalbox(i, 1) -= 1
                Else
                    ' From the second round on, the bye goes to the lowest-ranked player who has
                    ' had no bye since the round stored in Pod(nx, 1, PodSize), walking up from
                    ' the bottom. If everyone has had one, the walk reaches slot 1 and the pod
                    ' keeps an odd count.
                    j = antalbox(i, 1) + 2
                    swBacklog = False
                    Do
                        swTooLowPoint = False
                        swBacklog = False
                        Do
                            j -= 1
                            If j = 1 Then Exit Do
                        Loop Until antalbox(i, j) > 0
                        If j > 1 Then
                            If FO(nx).kampf >= Pod(nx, 1, PodSize) Then
                                For q = Pod(nx, 1, PodSize) To FO(nx).kampf
                                    If Oppon(nx, antalbox(i, j), q).opponent = ByeNb Then
                                        swTooLowPoint = True
                                        Exit For
                                    End If
                                Next q
                            End If
                        Else
                            Exit Do
                        End If
                        swBacklog = False
                        If swTooLowPoint = False AndAlso j > 1 AndAlso antalbox(i, j) > 0 Then
                            swBacklog = True
                            DoNotPair += 1
                            Oppon(nx, antalbox(i, j), Seats).opponent = ByeNb
                            Oppon(nx, antalbox(i, j), Seats).points = FO(nx).pover
                            antalbox(i, j) = 0
                            antalbox(i, 1) -= 1
                        End If
                    Loop Until swBacklog = True
                End If
            End If

        Next i

        ' antalung is the number of active players still to be seated in pairs. MP receives them
        ' two by two from index 1, and Switch is the next free index in MP.
        antalung = Aktive(nx) - DoNotPair
        ReDim MP(asp(nx) + 1)
        Switch = 1
        ' First round: players are drawn at random from each pod, and each two consecutive draws
        ' form a pair. The slot draw covers slots 2 to 12 and repeats until it hits an occupied
        ' one.
        If FO(nx).kampf = 0 Then
            For i = 1 To FO(nx).pods
                If antalbox(i, 1) > 0 Then
                    Do
                        Do
                            j = Int((11 * Rnd()) + 2) 'A random j value
                        Loop Until antalbox(i, j) > 0
                        MP(Switch) = antalbox(i, j)
                        antalbox(i, j) = 0
                        Switch += 1
                        antalbox(i, 1) -= 1
                    Loop While antalbox(i, 1) <> 0
                End If
            Next i
        Else
            ' When kampf equals lastcut, each pod is paired strictly in rank order, first against
            ' second and third against fourth, with no check for earlier meetings.
            If FO(nx).kampf = FO(nx).lastcut Then
                For i = 1 To FO(nx).pods
                    If (antalbox(i, 1) >= 2) Then
                        Do
                            j = 1
                            Do
                                j += 1
                            Loop Until antalbox(i, j) > 0
                            'An "upper" player
                            MP(Switch) = antalbox(i, j)
                            antalbox(i, j) = 0
                            Switch += 1
                            antalbox(i, 1) -= 1
                            Do
                                j += 1
                                ' Running past the last slot for the second player means the pod
                                ' row does not hold the count slot 1 claims, so the whole pairing
                                ' stops through the error branch.
                                If j > (PodSize - 1) Then GoTo Fejlfinding10
                            Loop Until antalbox(i, j) > 0
                            'A lower rank player
                            MP(Switch) = antalbox(i, j)
                            antalbox(i, j) = 0
                            Switch += 1
                            antalbox(i, 1) -= 1
                        Loop Until (antalbox(i, 1) < 2)
                    End If
                Next i
                ' Players still left in any pod after the top-against-next pairing only produce a
                ' warning. They are not seated in this branch.
                j = 0
                For i = 1 To FO(nx).pods
                    For q = 2 To PodSize - 1
                        If antalbox(i, q) > 0 Then j += 1
                    Next q
                Next i
                If j > 0 Then
                    System.Media.SystemSounds.Beep.Play()
                    MsgBox(langL(810, 1), MsgBoxStyle.Exclamation)
                End If
            Else
                'Sort out Swiss style
                Cutstart = 1
                ' Cutstart is the first round searched for repeat opponents. It is the round after
                ' lastcut, or, when the check box is checked and the stored pod round is above 1,
                ' that stored round.
                If FO(nx).lastcut > 0 Then Cutstart = FO(nx).lastcut + 1
                If (CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked) AndAlso (Pod(nx, 1, PodSize) > 1) Then
                    Cutstart = Pod(nx, 1, PodSize)
                    If Cutstart = 0 Then Cutstart = 1
                End If
                ' Swiss pairing runs per pod in up to 10 attempts (Allways). Swisstot remembers
                ' where this pod's pairs begin in MP, so that a failed attempt can be discarded by
                ' resetting Switch.
                For i = 1 To FO(nx).pods
                    Allways = 0
                    Swisstot = Switch
                    'The procedure is repeated until a "pairing" is found
                    Do
                        Allways += 1
                        Do
                            j = 1
                            Do
                                j += 1
                                If j > (PodSize - 1) Then Exit Do
                            Loop Until antalbox(i, j) > 0
                            If j > (PodSize - 1) Then Exit Do
                            'An "upper" player
                            R2 = j
                            Do
                                Do
                                    R2 += 1
                                    If R2 > (PodSize - 1) Then Exit Do
                                Loop Until antalbox(i, R2) > 0
                                If R2 > (PodSize - 1) Then Exit Do
                                'A lower rank player
                                PP = 0
                                ' PP becomes 1 if the top player already met this candidate in any
                                ' round from Cutstart to kampf.
                                If Cutstart <= FO(nx).kampf Then
                                    For s = Cutstart To FO(nx).kampf
                                        If Oppon(nx, antalbox(i, j), s).opponent = antalbox(i, R2) Then
                                            PP = 1
                                            Exit For
                                        End If
                                    Next s
                                End If
                                ' After a repeat, the candidate moves further down the pod to the
                                ' first player not yet met. If the bottom is passed, this attempt
                                ' ends with the pod only partly paired.
                                If (antalbox(i, 1) > 1) AndAlso (PP > 0) Then
                                    Do
                                        PP = 0
                                        Do
                                            R2 += 1
                                            If R2 > (PodSize - 1) Then Exit Do
                                        Loop Until antalbox(i, R2) > 0
                                        If R2 > (PodSize - 1) Then Exit Do
                                        If Cutstart <= FO(nx).kampf Then
                                            For s = Cutstart To FO(nx).kampf
                                                If Oppon(nx, antalbox(i, j), s).opponent = antalbox(i, R2) Then
                                                    PP = 1
                                                    Exit For
                                                End If
                                            Next s
                                        End If
                                        If PP = 0 Then Exit Do
                                    Loop
                                End If
                                If R2 > (PodSize - 1) Then Exit Do
                                If PP = 0 Then
                                    'Hvis en spiller har modtaget en ny ligeværdig modstander, og selv var blevet mødt af en svagere modstander
                                    'deles matches om.
                                    If antalbox(i, 1) = 2 Then
                                        If (Pod(nx, i, 1) > 5) AndAlso (Seats > Pod(nx, 1, PodSize)) Then
                                            nr1 = Players(antalbox(i, R2)).Points
                                            nr2 = Players(MP(Switch - 1)).Points
                                            nr3 = Players(MP(Switch - 2)).Points
                                            nr4 = Players(MP(Switch - 3)).Points
                                            If (nr1 > nr2) OrElse (nr1 > nr3) OrElse (nr1 > nr4) OrElse (nr2 > nr4) OrElse ((Players(antalbox(i, j)).Points >= nr3) AndAlso (nr1 >= nr2) AndAlso (nr1 < nr3)) Then
                                                PP = 1 'Do a new pair search
                                                R2 = PodSize
                                                Filtercount += 1
                                            End If
                                        End If
                                    End If
                                End If
                                ' An accepted pair is appended to MP and both players are removed
                                ' from the pod row.
                                If PP = 0 Then
                                    MP(Switch) = antalbox(i, j)
                                    Switch += 1
                                    antalbox(i, 1) -= 1
                                    antalbox(i, j) = 0
                                    MP(Switch) = antalbox(i, R2)
                                    Switch += 1
                                    antalbox(i, 1) -= 1
                                    antalbox(i, R2) = 0
                                    Exit Do
                                End If
                            Loop
                            If (j > (PodSize - 1)) OrElse (R2 > (PodSize - 1)) Then Exit Do
                        Loop
                        ' The attempt loop ends when the pod is empty or on the tenth attempt. On
                        ' the tenth attempt it leaves before the rebuild, so the partial pairs and
                        ' leftover players stay in place for the fallback below.
                        If (antalbox(i, 1) = 0) OrElse (Allways = 10) Then Exit Do

                        'If no autopairing can be found the pod is rebuilt and the search starts all over again
                        If PPCount < 3 Then PPCount = 2
                        For q = 1 To PodSize - 1
                            antalbox(i, q) = 0
                        Next q
                        ' The pod row is reloaded from Pod, without dropped players or players
                        ' whose byes have reached Seats. Any bye given this round to a reloaded
                        ' player is cancelled, because the odd-count bye is chosen again below.
                        For q = 2 To PodSize - 1
                            If Pod(nx, i, q) > 0 Then
                                If Players(Pod(nx, i, q)).Drop Then GoTo NextPod
                                If Players(Pod(nx, i, q)).Byes < Seats Then
                                    If Oppon(nx, Pod(nx, i, q), Seats).opponent = ByeNb Then
                                        Oppon(nx, Pod(nx, i, q), Seats).opponent = 0
                                        Oppon(nx, Pod(nx, i, q), Seats).points = 0
                                    End If
                                    antalbox(i, q) = Pod(nx, i, q)
                                    antalbox(i, 1) += 1
                                End If
                            End If
NextPod:
                        Next q

                        ' Every pod is sieved again, so players with equal points get fresh random
                        ' tie-breaks and the next attempt can try a different order.
                        With lbox
                            For sortPod = 1 To FO(nx).pods
                                .Items.Clear()
                                .Sorted = False
                                .BeginUpdate() 'To avoid flickering of screen
                                antalpar = 0
                                For sortSlot = 2 To PodSize - 1
                                    If antalbox(sortPod, sortSlot) > 0 Then
                                        .Items.Add(VB6.Format(Players(antalbox(sortPod, sortSlot)).Points, "000") & VB6.Format(CInt(Int((99 * Rnd()) + 1)), "00"))
                                        VB6.SetItemData(lbox, antalpar, antalbox(sortPod, sortSlot))
                                        antalpar += 1
                                        antalbox(sortPod, sortSlot) = 0
                                    End If
                                Next sortSlot
                                .Sorted = True
                                .EndUpdate() 'Enable repainting
                                'Writes data back into antalbox array
                                If .Items.Count > 0 Then
                                    antalbox(sortPod, 1) = 0
                                    Listpointer = 2
                                    For sortItem = .Items.Count - 1 To 0 Step -1
                                        antalbox(sortPod, Listpointer) = VB6.GetItemData(lbox, sortItem)
                                        antalbox(sortPod, 1) += 1
                                        Listpointer += 1
                                    Next sortItem
                                Else
                                    antalbox(sortPod, 1) = 0
                                End If
                            Next sortPod
                        End With

                        ' If the rebuilt pod is odd, the bye again goes to the lowest-ranked
                        ' player with no bye since the stored pod round. The check only runs while
                        ' that round is set and not later than kampf.
                        If antalbox(i, 1) Mod 2 <> 0 Then
                            j = PodSize
                            Do
                                j -= 1
                                If j < 2 Then Exit Do
                                If antalbox(i, j) > 0 Then
                                    PP = 0
                                    If (Pod(nx, 1, PodSize) > 0) AndAlso (Pod(nx, 1, PodSize) <= FO(nx).kampf) Then
                                        For q = Pod(nx, 1, PodSize) To FO(nx).kampf
                                            If Oppon(nx, antalbox(i, j), q).opponent = ByeNb Then
                                                PP = 1
                                                Exit For
                                            End If
                                        Next q
                                    End If
                                    If PP = 0 Then
                                        Oppon(nx, antalbox(i, j), Seats).opponent = ByeNb
                                        Oppon(nx, antalbox(i, j), Seats).points = FO(nx).pover
                                        antalbox(i, j) = 0
                                        antalbox(i, 1) = antalbox(i, 1) - 1
                                        Exit Do
                                    End If
                                End If
                            Loop
                        End If
                        ' Resetting Switch to Swisstot throws away the pairs this pod wrote during
                        ' the failed attempt.
                        Switch = Swisstot
                    Loop

                    ' After 10 attempts, MP1 gathers the last attempt's pairs and then the players
                    ' still unpaired, up to PodSize - 2 entries. A random shuffle then searches it
                    ' for a pairing with no repeat meetings.
                    If Allways = 10 Then
                        ReDim MP1(PodSize)
                        j = 1
                        For q = Swisstot To Switch - 1
                            MP1(j) = MP(q)
                            j += 1
                        Next q
                        For q = 2 To PodSize - 1
                            If antalbox(i, q) > 0 Then
                                MP1(j) = antalbox(i, q)
                                antalbox(i, 1) = antalbox(i, 1) - 1
                                j += 1
                                If j > (PodSize - 1) Then Exit For
                            End If
                        Next q
                        If Switch > Swisstot Then
                            Switch = Swisstot
                            PPCount = 3
                            PP1 += 1
                            ReDim Preserve MP1(j)
                            ' swShuffleAA is the number of players collected, and swShuffleAA to
                            ' the power 4 caps the shuffles. Example: 6 players allow up to 1296
                            ' shuffles, and 4 players allow up to 256.
                            swShuffleAA = UBound(MP1) - 1
                            swShuffleIter = 0
                            swShuffleIRnd = 0
                            swShuffleComp = swShuffleAA ^ 4
                            Do
                                swShuffleCheck = 0
                                If Cutstart <= FO(nx).kampf Then
                                    ' Positions 1 and 2, 3 and 4, and so on form the pairs.
                                    ' swShuffleCheck records the first pair whose players met in
                                    ' rounds Cutstart to kampf, and 0 means none did.
                                    For q = 1 To swShuffleAA - 1 Step 2
                                        For s = Cutstart To FO(nx).kampf
                                            If Oppon(nx, MP1(q), s).opponent = MP1(q + 1) Then
                                                swShuffleCheck = q + 1
                                                Exit For
                                            End If
                                        Next s
                                        If swShuffleCheck > 0 Then Exit For
                                    Next q
                                End If
                                If swShuffleCheck = 0 Then Exit Do
                                ' With more than 4 players, the first pair stays fixed and only
                                ' positions 3 onward are shuffled. With 4 or fewer, all positions
                                ' are shuffled. Each shuffle draws from swShuffleTemp and zeroes
                                ' each used entry so no player is placed twice.
                                If swShuffleAA > 4 Then swShuffleRest = 2 Else swShuffleRest = 0
                                swShuffleTotalCount = swShuffleAA - swShuffleRest + 1
                                ReDim swShuffleTemp(swShuffleTotalCount)
                                For q = 1 + swShuffleRest To swShuffleAA
                                    swShuffleTemp(q - swShuffleRest) = MP1(q)
                                Next q
                                j = 1 + swShuffleRest
                                Do
                                    Do
                                        swShuffleIRnd = Int(((swShuffleAA - swShuffleRest) * Rnd()) + 1)
                                    Loop Until swShuffleTemp(swShuffleIRnd) > 0
                                    MP1(j) = swShuffleTemp(swShuffleIRnd)
                                    j += 1
                                    swShuffleTemp(swShuffleIRnd) = 0
                                Loop Until j > swShuffleAA
                                swShuffleIter += 1
                            Loop Until swShuffleIter > swShuffleComp
                            ' A clean shuffle is appended to MP and the pod row is emptied.
                            ' Otherwise AutoPair2All counts the failure, and the pod is reloaded,
                            ' sieved again, and stripped of players holding a bye this round. The
                            ' players left in it are then treated as unpaired below.
                            If swShuffleCheck = 0 Then
                                For q = 1 To swShuffleAA
                                    MP(Switch) = MP1(q)
                                    Switch += 1
                                Next q
                                For q = 1 To PodSize - 1
                                    antalbox(i, q) = 0
                                Next q
                            Else
                                AutoPair2All += 1
                                For q = 1 To PodSize - 1
                                    antalbox(i, q) = 0
                                Next q
                                j = 2
                                For q = 2 To PodSize - 1
                                    If Pod(nx, i, q) > 0 Then
                                        If Players(Pod(nx, i, q)).Drop = 0 Then
                                            antalbox(i, j) = Pod(nx, i, q)
                                            j += 1
                                            antalbox(i, 1) += 1
                                        End If
                                    End If
                                Next q

                                With lbox
                                    For sortPod = 1 To FO(nx).pods
                                        .Items.Clear()
                                        .Sorted = False
                                        .BeginUpdate() 'To avoid flickering of screen
                                        antalpar = 0
                                        For sortSlot = 2 To PodSize - 1
                                            If antalbox(sortPod, sortSlot) > 0 Then
                                                .Items.Add(VB6.Format(Players(antalbox(sortPod, sortSlot)).Points, "000") & VB6.Format(CInt(Int((99 * Rnd()) + 1)), "00"))
                                                VB6.SetItemData(lbox, antalpar, antalbox(sortPod, sortSlot))
                                                antalpar += 1
                                                antalbox(sortPod, sortSlot) = 0
                                            End If
                                        Next sortSlot
                                        .Sorted = True
                                        .EndUpdate() 'Enable repainting
                                        'Writes data back into antalbox array
                                        If .Items.Count > 0 Then
                                            antalbox(sortPod, 1) = 0
                                            Listpointer = 2
                                            For sortItem = .Items.Count - 1 To 0 Step -1
                                                antalbox(sortPod, Listpointer) = VB6.GetItemData(lbox, sortItem)
                                                antalbox(sortPod, 1) += 1
                                                Listpointer += 1
                                            Next sortItem
                                        Else
                                            antalbox(sortPod, 1) = 0
                                        End If
                                    Next sortPod
                                End With

                                For q = 2 To PodSize - 1
                                    If antalbox(i, q) > 0 Then
                                        If Oppon(nx, antalbox(i, q), Seats).opponent = ByeNb Then
                                            antalbox(i, q) = 0
                                            antalbox(i, 1) -= 1
                                        End If
                                    End If
                                Next q
                            End If
                        End If
                    End If
                Next i

                ' l starts at 1, so l > 1 means at least one player is still in a pod. After l -=
                ' 1 it is the number of unpaired players, kept in DoNotParOdd.
                l = 1
                For i = 1 To FO(nx).pods
                    For j = 2 To PodSize - 1
                        If antalbox(i, j) > 0 Then l += 1
                    Next j
                Next i
                If l > 1 Then
                    l -= 1
                    DoNotParOdd = l
                    ' If fewer than 2 players would remain to be seated, the pairing is abandoned
                    ' and the form closes.
                    If (antalung - l) < 2 Then
                        System.Media.SystemSounds.Asterisk.Play()
                        Respons = MsgBox(langL(811, 1), MsgBoxStyle.Critical)
                        Me.Close()
                        Exit Sub
                    End If
                    MSG1 = DoNotParOdd & langL(812, 1)
                    If FO(nx).AutoSBfiles Then MSG1 &= langL(813, 1)
                    System.Media.SystemSounds.Exclamation.Play()
                    MsgBox(MSG1, MsgBoxStyle.Exclamation)
                    ' The unpaired players are taken out of antalung and MP is trimmed to match.
                    ' Each unpaired player is then given opponent ByeNb with pover points, so they
                    ' do not count as open for this round.
                    antalung -= l
                    ReDim Preserve MP(antalung + 1)
                    For i = 1 To FO(nx).pods
                        For j = 2 To PodSize - 1
                            If antalbox(i, j) > 0 Then
                                If Players(antalbox(i, j)).Drop Then GoTo Nxt
                                Oppon(nx, antalbox(i, j), Seats).opponent = ByeNb
                                Oppon(nx, antalbox(i, j), Seats).points = FO(nx).pover
                            End If
Nxt:
                        Next j
                    Next i
                End If
            End If
        End If

        ' After this decrement, Switch is the last filled index of MP, so the pairs are MP(1) and
        ' MP(2) up to MP(Switch - 1) and MP(Switch). The tables are cleared again before they are
        ' filled.
        Switch -= 1
        For i = 1 To asp(nx) \ 2
            Matches(nx, i, Seats).match = 0
            Matches(nx, i, Seats).a = 0
            Matches(nx, i, Seats).b = 0
            Matches(nx, i, Seats).da = 0
            Matches(nx, i, Seats).db = 0
            Matches(nx, i, Seats).dd = 0
        Next i

        With lbox
            .Items.Clear()
            .Sorted = False

            ' Random seating is used when the first option is checked or in the first program
            ' round (Seats = 1). The other two options order the tables by points.
            If RadioButton1.Checked OrElse Seats = 1 Then
                ReDim nrbox(antalung + 1)
                AutoPair = 2
                If FO(nx).pods > 1 Then
                    ' With several pods, each pair is dropped into a free odd position of nrbox
                    ' and the position after it, which shuffles the pair order while keeping
                    ' partners adjacent.
                    Do
                        Do
                            AutoPair2NR = Int((antalung * Rnd()) + 1)
                        Loop Until (nrbox(AutoPair2NR) = 0) AndAlso (AutoPair2NR Mod 2 <> 0)
                        nrbox(AutoPair2NR) = MP(AutoPair - 1)
                        nrbox(AutoPair2NR + 1) = MP(AutoPair)
                        AutoPair += 2
                    Loop While AutoPair <= antalung
                    Switch1 = 1
                    ' Tables are filled by turning through the pods from a random start. Each step
                    ' takes the first unused pair whose first player belongs to the current pod,
                    ' then moves to the next pod. Example: 3 pods starting at pod 2 fill tables
                    ' from pods 2, 3, 1, 2 and so on. Used slots are set to ByeNb, which the
                    ' less-than-ByeNb test skips.
                    PodSieveCount = Int((FO(nx).pods * Rnd()) + 1)
                    Do
                        For i = 1 To antalung
                            If (nrbox(i) < ByeNb) AndAlso (nrbox(i) > 0) Then
                                If Players(nrbox(i)).Pod = PodSieveCount Then
                                    Matches(nx, Switch1, Seats).match = Switch1
                                    Matches(nx, Switch1, Seats).a = nrbox(i)
                                    Matches(nx, Switch1, Seats).b = nrbox(i + 1)
                                    nrbox(i) = ByeNb
                                    nrbox(i + 1) = ByeNb
                                    Switch1 += 1
                                    Exit For
                                End If
                            End If
                        Next i
                        PodSieveCount += 1
                        If PodSieveCount > FO(nx).pods Then PodSieveCount = 1
                    Loop Until Switch1 > (antalung \ 2)
                Else
                    ' With a single pod, each pair goes to a random table number among the tables
                    ' still empty.
                    AutoPair = 1
                    AutoPair2 = antalung \ 2
                    For i = 1 To AutoPair2
                        Do
                            Switch1 = Int((AutoPair2 * Rnd()) + 1)
                        Loop While Matches(nx, Switch1, Seats).match <> 0
                        Matches(nx, Switch1, Seats).match = Switch1
                        Matches(nx, Switch1, Seats).a = MP(AutoPair)
                        Matches(nx, Switch1, Seats).b = MP(AutoPair + 1)
                        AutoPair += 2
                    Next i
                End If
            Else
                ' Each pair becomes a key made of the first player's points right-aligned to 3
                ' characters and the partner's number right-aligned to 4, with the item data
                ' holding the first player. Example: 12 points and partner 7 give " 12   7". Read
                ' back from the end, the highest-scoring pair gets table 1.
                If RadioButton2.Checked Then
                    AutoPair3 = 0
                    ' creates a sorted listbox with ".point.nr." then reads back
                    .BeginUpdate()
                    For AutoPair = 1 To Switch - 1 Step 2
                        If (MP(AutoPair) > 0) AndAlso (MP(AutoPair + 1) > 0) Then
                            .Items.Add(String.Format("{0,3}", Players(MP(AutoPair)).Points.ToString) & String.Format("{0,4}", MP(AutoPair + 1).ToString))
                            VB6.SetItemData(lbox, AutoPair3, MP(AutoPair))
                            AutoPair3 += 1
                        End If
                    Next
                    .Sorted = True
                    .EndUpdate()
                    AutoPair3 = 1
                    For AutoPair = .Items.Count - 1 To 0 Step -1
                        MP(AutoPair3) = VB6.GetItemData(lbox, AutoPair)
                        ' The partner's number is recovered from the last four characters of the
                        ' key.
                        MP(AutoPair3 + 1) = Val(Strings.Right(.GetItemText(.Items(AutoPair)), 4))
                        AutoPair3 += 2
                    Next
                    AutoPair = 1
                    AutoPair3 = 1
                    Do
                        Matches(nx, AutoPair, Seats).match = AutoPair
                        Matches(nx, AutoPair, Seats).a = MP(AutoPair3)
                        Matches(nx, AutoPair, Seats).b = MP(AutoPair3 + 1)
                        AutoPair += 1
                        AutoPair3 += 2
                    Loop While AutoPair <= (antalung \ 2)
                Else
                    ' Same sorted list, but the tables are filled from the end of MP backwards, so
                    ' the lowest-scoring pair gets table 1. The loop stops once AutoPair3 drops
                    ' below 0, after the pair at index 1 has been placed.
                    If RadioButton3.Checked Then
                        AutoPair3 = 0
                        ' creates a sorted listbox with ".point.nr." then reads back
                        .BeginUpdate()
                        For AutoPair = 1 To Switch - 1 Step 2
                            If (MP(AutoPair) > 0) AndAlso (MP(AutoPair + 1) > 0) Then
                                .Items.Add(String.Format("{0,3}", Players(MP(AutoPair)).Points.ToString) & String.Format("{0,4}", MP(AutoPair + 1).ToString))
                                VB6.SetItemData(lbox, AutoPair3, MP(AutoPair))
                                AutoPair3 += 1
                            End If
                        Next
                        .Sorted = True
                        .EndUpdate()
                        AutoPair3 = 1
                        For AutoPair = .Items.Count - 1 To 0 Step -1
                            MP(AutoPair3) = VB6.GetItemData(lbox, AutoPair)
                            MP(AutoPair3 + 1) = Val(Strings.Right(.GetItemText(.Items(AutoPair)), 4))

                            AutoPair3 += 2
                        Next
                        AutoPair = 1
                        AutoPair3 -= 2
                        Do
                            Matches(nx, AutoPair, Seats).match = AutoPair
                            Matches(nx, AutoPair, Seats).a = MP(AutoPair3)
                            Matches(nx, AutoPair, Seats).b = MP(AutoPair3 + 1)
                            AutoPair += 1
                            AutoPair3 -= 2
                        Loop While (AutoPair3 >= 0)
                    End If
                End If
            End If
        End With
        'Continued for both Swiss or full rounds.

        On Error Resume Next
        ' From here on errors are ignored, so a failure in fixed seating, saving or opening forms
        ' does not reach the error branches.
        If FO(nx).FixedSeats Then OrderFixedSeats(Seats)
        ' Each player of a table gets its opponent, as the pairing control and results read them.
        For i = 1 To asp(nx) \ 2
            If Matches(nx, i, Seats).match > 0 AndAlso Matches(nx, i, Seats).a > 0 AndAlso Matches(nx, i, Seats).b > 0 Then SetTable(Seats, i, Matches(nx, i, Seats).a, Matches(nx, i, Seats).b)
        Next i

        Label2.Text = vbCrLf & langL(433, 1) & vbCrLf

        If FO(nx).kampf = 0 Then Label2.Text &= langL(834, 1) & vbCrLf Else Label2.Text &= langL(835, 1) & vbCrLf

        ' The result label reports the rebuild/fallback code PPCount and how many endings the
        ' points filter rejected.
        If PPCount > 0 Then Label2.Text &= langL(438, 1) & PPCount.ToString
        If Filtercount > 0 Then
            If PPCount > 0 Then Label2.Text &= ", "
            Label2.Text &= "Filter count: " & Filtercount.ToString
        End If

        ' One line is appended to the event log for round kampf + 1, and the pairing time is
        ' stored for round slot Seats before the event settings are saved.
        FreeE = FreeFile()
        FileOpen(FreeE, filelog(nx), OpenMode.Append)
        WriteLine(FreeE, TimeStamp(), "Pairing of round " & (FO(nx).kampf + 1) & " completed")
        FileClose(FreeE)
        TimeStampPair(nx, Seats) = TimeStamp()
        SaveFO()
        Afslut_resultater()
        Provi = False 'No more Provi check
        Me.Cursor = System.Windows.Forms.Cursors.Default
        System.Windows.Forms.Application.DoEvents()
        ' PP1 counts pods that needed the shuffle fallback. When some stayed unresolved, the
        ' message adds AutoPair2All and DoNotParOdd.
        If PP1 > 0 Then
            Testfil = PP1 & langL(1549, 1)
            If AutoPair2All > 0 Then
                Testfil = Testfil & langL(1550, 1) & AutoPair2All.ToString() & langL(1551, 1) & DoNotParOdd.ToString() & langL(1552, 1)
            Else
                Testfil &= langL(1548, 1)
            End If
            System.Media.SystemSounds.Hand.Play()
            MsgBox(Testfil, MsgBoxStyle.Information)
        End If

        If DoNotParOdd = 0 Then
            System.Media.SystemSounds.Hand.Play()
            MsgBox(langL(836, 1), MsgBoxStyle.Information)
        End If
        ' When automatic files are on and every player was paired, the side-board form is opened
        ' for this round, the pairing menu click on H1 is run, and the forms are closed again.
        ' SB_switch and autoSB are set only for that run.
        If FO(nx).AutoSBfiles AndAlso (DoNotParOdd = 0) Then
            SB_switch = True
            autoSB = True
            If fSideBoard Is Nothing Then
                fSideBoard = New frmSideBoard
                fSideBoard.MdiParent = H1
            End If
            fSideBoard.Show()
            fSideBoard.SBround = Seats
            System.Windows.Forms.Application.DoEvents()
            vis_mp1()
            System.Windows.Forms.Application.DoEvents()
            H1.mnuCTFpairings.PerformClick()
            System.Windows.Forms.Application.DoEvents()
            If M1 IsNot Nothing Then M1.Close()
            autoSB = False
            SB_switch = False
            If fSideBoard IsNot Nothing Then fSideBoard.Close()
        End If

        ' Unpaired players lead to a newly created fOrdPodPair form, where they can be handled.
        ' Otherwise the pod pairing control form is shown, reusing the open one if there is one.
        If DoNotParOdd > 0 Then
            On Error Resume Next
            OpdatStatus()
            If fOrdPodPair IsNot Nothing Then fOrdPodPair.Close()
            System.Windows.Forms.Application.DoEvents()
            fOrdPodPair = New frmOrdPodPair
            fOrdPodPair.MdiParent = H1
            fOrdPodPair.Show()
        Else
            OpdatStatus()
            If fPodPairingControl Is Nothing Then
                fPodPairingControl = New frmPodPairingControl
                fPodPairingControl.MdiParent = H1
            End If
            fPodPairingControl.Show()
        End If
        GoTo slut
' Reached only when a first round has fewer than 6 active players.
Fejlfinding:
        Err.Clear()
        System.Media.SystemSounds.Exclamation.Play()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        MsgBox(langL(837, 1), MsgBoxStyle.Exclamation)
        GoTo slut
' Error branch: it recomputes with ComputePT, clears the result label and shows a critical message
' before closing.
Fejlfinding10:
        Err.Clear()
        ComputePT()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        System.Media.SystemSounds.Asterisk.Play()
        Label2.Text = ""
        MsgBox(langL(444, 1), MsgBoxStyle.Critical)

' In client-server mode on the server side, the shared data is updated after any pairing outcome,
' including errors.
slut:
        If ((swClientServer) AndAlso (swServer)) Then SharedServerUpdate()
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closing without pairing still refreshes the status through OpdatStatus.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        OpdatStatus()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clearing fPodPair lets code that checks it for Nothing create a new form next time.
    ''' </summary>
    Private Sub frmPodPairing_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fPodPair = Nothing
    End Sub

    ''' <summary>
    ''' Errors are ignored while the form sizes itself and, when LV is above 1, loads its captions
    ''' from langL.
    ''' </summary>
    Private Sub frmPodPairing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next
        Me.Height = 352
        Me.Width = 328
        Me.Show()
        If LV > 1 Then
            Me.Text = langL(1571, 1) & " " & langL(41, 1) & (FO(nx).program + 1)
            RadioButton1.Text = langL(675, 1)
            RadioButton2.Text = langL(1963, 1)
            RadioButton3.Text = langL(1962, 1)
            CheckBox1.Text = langL(928, 1)
            Button1.Text = langL(676, 1)
            Button2.Text = langL(650, 1)
        End If
        Label1.Text = langL(978, 1)
        Button1.Enabled = True
    End Sub

    ''' <summary>
    ''' Each activation re-enables pairing and rereads the state. The check box is checked when the
    ''' stored pod round is above 1. The seating options are hidden in the first round and for team
    ''' events, where the click handler also does nothing.
    ''' </summary>
    Private Sub frmPodPairing_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Goodbye = True Then Exit Sub
        Me.Text = langL(1571, 1) & " " & langL(41, 1) & (FO(nx).program + 1)
        Label2.Text = ""
        Button1.Enabled = True
        If FO(nx).pods > 0 Then
            If Pod(nx, 1, PodSize) <= 1 Then
                CheckBox1.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
            End If
        End If
        If FO(nx).kampf = 0 Then
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton3.Visible = False
        Else
            RadioButton1.Visible = True
            RadioButton2.Visible = True
            RadioButton3.Visible = True
        End If
        If FO(nx).Team Then
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            RadioButton3.Visible = False
        End If
        Button1.Focus()

    End Sub

    ''' <summary>
    ''' The tooltip text is set on hover each time, taken from langL.
    ''' </summary>
    Private Sub Button1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseHover
        ToolTip1.SetToolTip(Button1, langL(1657, 1))
    End Sub

    Private Sub CheckBox1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.MouseHover
        ToolTip1.SetToolTip(CheckBox1, langL(1575, 1))
    End Sub

    Private Sub frmPodPairing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Escape refreshes the status and closes, the same as Button2.
    ''' </summary>
    Private Sub frmPodPairing_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            OpdatStatus()
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Moves each table of round Seats with a player on a fixed seat to that table, where the
    ''' round has it and no fixed-seat player sits there already.
    ''' </summary>
    Private Sub OrderFixedSeats(ByVal Seats As Integer)
        Dim t, f, n As Integer
        Dim m As matchesLayout
        ' n is the number of tables in the round.
        n = asp(nx) \ 2
        For t = 1 To n
            ' f is the larger fixed seat of the table's two players, so a pair takes the seat of
            ' whichever player has one.
            f = Math.Max(Players(Matches(nx, t, Seats).a).FixedSeat, Players(Matches(nx, t, Seats).b).FixedSeat)
            If Matches(nx, t, Seats).match > 0 AndAlso f >= 1 AndAlso f <= n AndAlso f <> t Then
                ' A table is moved only when the target table f is not already held by its own
                ' fixed-seat pair. Example: table 3 has a player with fixed seat 1 and table 1 has
                ' none, so tables 3 and 1 swap.
                If Math.Max(Players(Matches(nx, f, Seats).a).FixedSeat, Players(Matches(nx, f, Seats).b).FixedSeat) <> f Then
                    m = Matches(nx, t, Seats)
                    Matches(nx, t, Seats) = Matches(nx, f, Seats) : Matches(nx, f, Seats) = m
                    ' After the swap, each table's match number is rewritten to its new position.
                    ' The table moved into t keeps 0 if it has no player a.
                    Matches(nx, t, Seats).match = If(Matches(nx, t, Seats).a > 0, t, 0) : Matches(nx, f, Seats).match = f
                End If
            End If
        Next
    End Sub
End Class
