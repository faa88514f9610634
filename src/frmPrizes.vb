' Lets the user award event prizes to players and keeps them in two row-aligned lists: ListBox3
' holds "code name" prize rows and ListBox2 the matching player rows, each row's item data being
' the player number. On load, ListBox1 is filled with the catalogue prizes of the chosen type and
' ListBox4 with the finishing order. Every prize with a positive RankingValue is then given by
' position, and stored prizes with RankingValue 0 are added after them. Manual awards and
' right-click removals edit both lists together, and each change calls MakeEVprizes so EvPrizes
' mirrors ListBox3. Button1 rebuilds EvPrizes, saves it and closes.
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Class frmPrizes
    ''' <summary>
    ''' Prize type taken from fPrizeT on load; it stays 0 unless that form supplied one, and 0 makes
    ''' load hand control back to that form. It filters FTprizes both in load and in MakeEVprizes.
    ''' </summary>
    Dim Ptype As Integer = 0
    Dim Pcode As String
    ''' <summary>
    ''' True whenever the lists may differ from the saved file: set by load and by every add or
    ''' remove, and cleared only by Button1 just before it closes.
    ''' </summary>
    Dim FileDirty As Boolean

    ''' <summary>
    ''' Set when load called FinalStandings, so that closing runs ComputePT again with mpswitch = 1.
    ''' </summary>
    Dim FSset As Boolean

    ''' <summary>
    ''' Fills ListBox4 with one row per eligible entrant in insertion order, with item data set to
    ''' the player or team number. In team events each team row is the team name led by ten spaces,
    ''' followed by its member rows. A full block is team_size + 1 rows, the stride that load and
    ''' Button2 step with; e.g. team_size 2 puts team rows at 0, 3, 6.
    ''' </summary>
    Private Sub PopulateFinishingOrder()
        Dim pos, x, s, tn As Integer

        ListBox4.Items.Clear()
        ' Insertion order must be kept because the row index is the finishing position that
        ' RankingValue is matched against in load.
        ListBox4.Sorted = False
        ListBox4.BeginUpdate()

        pos = 0
        ' Ranked events take entrants from SMA(nx, s, 3) for position s = 1, 2, ...; a value of 0
        ' or less is skipped, as is anyone with status 99 or more or not enrolled.
        If Not FO(nx).ZeroRoundEvent Then

            If Not FO(nx).Team Then
                For s = 1 To asp(nx)
                    tn = SMA(nx, s, 3)
                    If tn > 0 Then
                        If Players(tn).Status < 99 AndAlso Players(tn).Enrolled = 1 Then
                            ListBox4.Items.Add(Players(tn).FullName)
                            ' SetItemData works by row index, so pos counts only rows actually
                            ' added; skipping an entrant must not advance it.
                            Support.SetItemData(ListBox4, pos, tn)
                            pos = pos + 1
                        End If
                    End If
                Next s
            Else

                For s = 1 To FO(nx).teams
                    tn = SMA(nx, s, 3)
                    If tn > 0 Then
                        If Team(tn).Status < 99 AndAlso Team(tn).enrolled = 1 Then
                            ListBox4.Items.Add(Space(10) & Team(tn).TeamName)
                            Support.SetItemData(ListBox4, pos, tn)
                            pos = pos + 1
                            If Team(tn).p1 > 0 Then
                                ListBox4.Items.Add(Players(Team(tn).p1).FullName)
                                Support.SetItemData(ListBox4, pos, Team(tn).p1)
                                pos = pos + 1
                            End If
                            If Team(tn).p2 > 0 Then
                                ListBox4.Items.Add(Players(Team(tn).p2).FullName)
                                Support.SetItemData(ListBox4, pos, Team(tn).p2)
                                pos = pos + 1
                            End If
                            If FO(nx).team_size = 3 Then
                                If Team(tn).p3 > 0 Then
                                    ListBox4.Items.Add(Players(Team(tn).p3).FullName)
                                    Support.SetItemData(ListBox4, pos, Team(tn).p3)
                                    pos = pos + 1
                                End If
                            End If
                        End If
                    End If
                Next s
            End If
        Else

            ' Without rounds there is no ranking, so players are listed by player number from 1 to
            ' asp(nx).
            For x = 1 To asp(nx)
                If Players(x).Status < 99 AndAlso Players(x).Enrolled = 1 Then
                    ListBox4.Items.Add(Players(x).FullName)
                    Support.SetItemData(ListBox4, pos, x)
                    pos = pos + 1
                End If
            Next
        End If
        ListBox4.EndUpdate()
    End Sub

    ''' <summary>
    ''' Rebuilds EvPrizes from ListBox3: row s becomes element s + 1, leaving element 0 unused. It
    ''' takes pnr from the row's item data, pin from that player's Sanct and the code from the first
    ''' two characters of the row upper-cased. PrizeName and RankingValue come from the FTprizes
    ''' entry of type Ptype with that code, and the last such entry wins if there are several.
    ''' </summary>
    Private Sub MakeEVprizes()
        Dim evround, s, ns, i As Integer
        If Not FO(nx).ZeroRoundEvent Then
            ' Round stored with each prize: kampf, or ar + POKampf when POar > 0; e.g. ar 7 and
            ' POKampf 2 give round 9. Events without rounds get round 1.
            evround = FO(nx).kampf
            If FO(nx).POar > 0 Then
                evround = FO(nx).ar + FO(nx).POKampf
            End If
        End If
        If ListBox3.Items.Count > 0 Then
            ' ReDim without Preserve discards all old elements, so the array is always rebuilt
            ' whole from the list. With 3 rows, elements 1 to 3 are filled and element 4 keeps pnr
            ' 0.
            ReDim EvPrizes(ListBox3.Items.Count + 1)
            For s = 0 To ListBox3.Items.Count - 1
                ns = s + 1
                EvPrizes(ns).pin = Players(Support.GetItemData(ListBox3, s)).Sanct
                EvPrizes(ns).code = Mid$(ListBox3.Items(s).ToString, 1, 2).ToUpper
                EvPrizes(ns).pnr = Support.GetItemData(ListBox3, s)
                For i = 0 To UBound(FTprizes)
                    If FTprizes(i).Type = Ptype AndAlso FTprizes(i).Code = EvPrizes(ns).code Then
                        EvPrizes(ns).PrizeName = FTprizes(i).PrizeName
                        EvPrizes(ns).RankingValue = FTprizes(i).RankingValue
                    End If
                Next i
                If Not FO(nx).ZeroRoundEvent Then
                    EvPrizes(ns).Round = evround
                Else
                    EvPrizes(ns).Round = 1
                End If
            Next s
        Else
            ' With an empty list every element keeps pnr 0, so SaveEventPrizes writes no record.
            ReDim EvPrizes(2)
        End If
    End Sub

    Private Sub frmPrizes_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the shared form reference so the next open creates a new instance.
        fPrizes = Nothing
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' If the user answers Yes to saving, the close is cancelled and Button1 is clicked instead.
    ''' Button1 saves, clears FileDirty and calls Close again, so the question is not repeated.
    ''' Answering No closes without saving.
    ''' </summary>
    Private Sub frmPrizes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim msgboxresult As MsgBoxResult

        If Not Goodbye Then
            If FileDirty Then
                msgboxresult = MsgBox(langL(1005, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                If msgboxresult = MsgBoxResult.Yes Then
                    e.Cancel = True
                    Button1.PerformClick()
                    Exit Sub
                End If
            End If

            ' Runs ComputePT again with mpswitch = 1 when load called FinalStandings, then resets
            ' CalcSwitch.
            If FSset Then
                mpswitch = 1
                ComputePT()
                CalcSwitch = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Escape goes through Button1, so it saves before closing rather than discarding changes.
    ''' </summary>
    Private Sub frmPrizes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Button1.PerformClick()
        End If
    End Sub

    Private Sub frmPrizes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim x, ns, i, p, SPX, pc As Integer

        Me.Show()
        Me.Text = menusL(146)
        Label1.Text = langL(294, 1)
        Label2.Text = langL(295, 1)
        Label3.Text = langL(842, 1)
        Label4.Text = langL(1910, 1)
        If LV > 1 Then
            Button1.Text = langL(651, 1)
            Button2.Text = langL(655, 1)
            Button3.Text = langL(650, 1)
        End If
        ' Ptype can only become nonzero from fPrizeT, so the Else branch below always has fPrizeT
        ' to close.
        If Not fPrizeT Is Nothing Then Ptype = fPrizeT.PType
        If Ptype = 0 Then
            MsgBox(langL(293, 1), MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
            If fPrizeT Is Nothing Then
                fPrizeT = New frmPrizeT
                fPrizeT.MdiParent = H1
            End If
            fPrizeT.Show()
            Me.Close()
            Exit Sub
        Else
            fPrizeT.Close()
        End If

        ' ComputePT, and FinalStandings when POKampf > 0, run before PopulateFinishingOrder reads
        ' SMA to build the order.
        If Not FO(nx).ZeroRoundEvent Then
            mpswitch = 1
            ComputePT()
            If FO(nx).POKampf > 0 Then
                FinalStandings()
                FSset = True
            End If
        End If

        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        ListBox3.Items.Clear()

        'Create a listbox1 of all prizes for category sppecified in form Table
        p = 0

        ' Item data holds the FTprizes index. The loop starts at 1, so entry 0 is never listed,
        ' while MakeEVprizes and the right-click handlers scan from 0.
        For i = 1 To UBound(FTprizes)
            If FTprizes(i).Type = Ptype Then
                ListBox1.Items.Add(FTprizes(i).Code & " " & FTprizes(i).PrizeName & " " & FTprizes(i).RankingValue.ToString)
                Support.SetItemData(ListBox1, p, i)
                p = p + 1
            End If
        Next i
        'Sort of Listbox1 has not been done; the position of a prize within listbox1 corresponds to its RANKING

        PopulateFinishingOrder()

        ' In individual events RankingValue is a 1-based finishing position. RankingValue 3 takes
        ' ListBox4 row 2, the third entrant; values of 0 or beyond the number of rows award
        ' nothing.
        If Not FO(nx).ZeroRoundEvent Then
            p = 0
            If Not FO(nx).Team Then
                For i = 0 To ListBox1.Items.Count - 1
                    SPX = FTprizes(Support.GetItemData(ListBox1, i)).RankingValue
                    If SPX > 0 AndAlso SPX <= ListBox4.Items.Count Then
                        x = Support.GetItemData(ListBox1, i)
                        ns = Support.GetItemData(ListBox4, SPX - 1)
                        ListBox3.Items.Add(FTprizes(x).Code & " " & FTprizes(x).PrizeName)
                        ListBox2.Items.Add(PINmask(Players(ns).Sanct, ns) & " " & Players(ns).FullName)
                        Support.SetItemData(ListBox3, p, ns)
                        Support.SetItemData(ListBox2, p, ns)
                        p = p + 1
                    End If
                Next i
            Else
                pc = 0
                ' For teams, i steps over team rows (0, 4, 8 for team_size 3) while pc walks
                ' ListBox1 in list order. So the pc-th prize of the type goes to the pc-th team,
                ' and its exact RankingValue only needs to be above 0. The bound keeps row i +
                ' team_size inside the list.
                For i = 0 To ListBox4.Items.Count - FO(nx).team_size - 1 Step FO(nx).team_size + 1
                    SPX = FTprizes(Support.GetItemData(ListBox1, pc)).RankingValue
                    If SPX > 0 Then
                        x = Support.GetItemData(ListBox1, pc)
                        ' Each member at rows i + 1 to i + team_size gets its own prize row and
                        ' player row, all with the same prize text.
                        ns = Support.GetItemData(ListBox4, i + 1)
                        ListBox3.Items.Add(FTprizes(x).Code & " " & FTprizes(x).PrizeName)
                        ListBox2.Items.Add(PINmask(Players(ns).Sanct, ns) & " " & Players(ns).FullName)
                        Support.SetItemData(ListBox3, p, ns)
                        Support.SetItemData(ListBox2, p, ns)
                        p = p + 1
                        ns = Support.GetItemData(ListBox4, i + 2)
                        ListBox3.Items.Add(FTprizes(x).Code & " " & FTprizes(x).PrizeName)
                        ListBox2.Items.Add(PINmask(Players(ns).Sanct, ns) & " " & Players(ns).FullName)
                        Support.SetItemData(ListBox3, p, ns)
                        Support.SetItemData(ListBox2, p, ns)
                        p = p + 1
                        If FO(nx).team_size = 3 Then
                            ns = Support.GetItemData(ListBox4, i + 3)
                            ListBox3.Items.Add(FTprizes(x).Code & " " & FTprizes(x).PrizeName)
                            ListBox2.Items.Add(PINmask(Players(ns).Sanct, ns) & " " & Players(ns).FullName)
                            Support.SetItemData(ListBox3, p, ns)
                            Support.SetItemData(ListBox2, p, ns)
                            p = p + 1
                        End If
                    End If
                    pc = pc + 1
                    ' Stops once every listed prize has been matched to a team.
                    If pc > ListBox1.Items.Count - 1 Then
                        Exit For
                    End If
                Next i
            End If
        End If

        'Add the Event prizes to Prizes list and finishing order list
        LoadEventPrizes()
        ' p continues from the rows already added, so the item data indexes line up with the
        ' appended rows.
        p = ListBox3.Items.Count
        If UBound(EvPrizes) > 0 Then
            For x = 1 To UBound(EvPrizes)
                ' Only stored prizes with RankingValue 0 are added back, because ranked prizes
                ' were just recomputed from the finishing order; entries with pin 0 are ignored.
                If EvPrizes(x).pin > 0 AndAlso EvPrizes(x).RankingValue = 0 Then
                    ListBox3.Items.Add(EvPrizes(x).code & " " & EvPrizes(x).PrizeName)
                    ListBox2.Items.Add(PINmask(EvPrizes(x).pin, EvPrizes(x).pnr) & " " & Players(EvPrizes(x).pnr).FullName)
                    Support.SetItemData(ListBox3, p, EvPrizes(x).pnr)
                    Support.SetItemData(ListBox2, p, EvPrizes(x).pnr)
                    p = p + 1
                End If
            Next x
        End If
        MakeEVprizes()

        ' Set even with no edits, so closing always offers to save the freshly derived awards.
        FileDirty = True
        TextBox1.Focus()
    End Sub


    ''' <summary>
    ''' Enter moves focus from TextBox1 to TextBox2 and then to Button2, allowing entry by keyboard
    ''' alone.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Button2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Awards the prize whose code is in TextBox2 to the player in TextBox1. Numeric input under 10
    ''' characters is a player number, e.g. "17" means player 17. Longer input is a pin checked by
    ''' ValidPin and resolved by FindPlayerNumber(pin, 1). The player must be enrolled and have Drop
    ''' of 98 or less, and each failure refocuses the box at fault.
    ''' </summary>
    Private Sub Button2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim pin As Long
        Dim pnr, s, np, itm, i As Integer
        Dim code As String
        Dim found As Boolean

        If ListBox1.Items.Count = 0 Then Exit Sub

        TextBox1.Text = TextBox1.Text.Trim
        ' Empty or non-numeric input just returns focus, with no message.
        If TextBox1.TextLength > 0 AndAlso IsNumeric(TextBox1.Text) Then
            If TextBox1.TextLength < 10 Then
                np = Val(TextBox1.Text)
                If np > 0 AndAlso np <= asp(nx) Then
                    If Players(np).Enrolled = 1 Then
                        If Players(np).Drop <= 98 Then
                            ' A valid player number is replaced by the player's Sanct, so the box
                            ' shows the same form of entry as the pin path.
                            TextBox1.Text = Players(np).Sanct.ToString
                            pnr = np
                        Else
                            MsgBox(langL(300, 1), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                            TextBox1.Focus()
                            Exit Sub
                        End If
                    Else
                        MsgBox(langL(300, 1), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                        TextBox1.Focus()
                        Exit Sub
                    End If
                Else
                    MsgBox(langL(301, 1), MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                    TextBox1.Focus()
                    Exit Sub
                End If
            Else
                pin = Val(TextBox1.Text)
                If Not ValidPin(pin) Then
                    '{from langE:	1043	PIN ... not found!				}
                    MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                    TextBox1.Focus()
                    Exit Sub
                End If
                pnr = FindPlayerNumber(pin, 1)
                If pnr > 0 Then
                    If Players(pnr).Drop > 98 Then
                        MsgBox(langL(300, 1), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                        TextBox1.Focus()
                        Exit Sub
                    End If
                Else
                    '{from langE:	1043	PIN ... not found!				}
                    MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                    TextBox1.Focus()
                    Exit Sub
                End If
            End If
        Else
            TextBox1.Focus()
            Exit Sub
        End If

        TextBox2.Text = TextBox2.Text.Trim
        ' The code must be exactly two characters, matching how codes are cut from the first two
        ' characters of each ListBox1 row.
        If TextBox2.TextLength = 2 Then
            code = TextBox2.Text.ToUpper
            ' The first pass refuses the code if any matching row is ranked, even when an unranked
            ' row with the same code comes first; the second pass then takes the first match.
            For s = 0 To ListBox1.Items.Count - 1
                If String.Compare(Mid$(ListBox1.Items(s).ToString, 1, 2), code, True) = 0 Then
                    If FTprizes(Support.GetItemData(ListBox1, s)).RankingValue > 0 Then
                        MsgBox(langL(302, 1), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                        TextBox2.Text = ""
                        TextBox2.Focus()
                        Exit Sub
                    End If
                End If
            Next s
            found = False
            For s = 0 To ListBox1.Items.Count - 1
                If String.Compare(Mid$(ListBox1.Items(s).ToString, 1, 2), code, True) = 0 Then
                    found = True
                    itm = Support.GetItemData(ListBox1, s)
                    Exit For
                End If
            Next s
            If Not found Then
                MsgBox(langL(303, 1), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                TextBox2.Focus()
                Exit Sub
            End If
        Else
            MsgBox(langL(303, 1), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            TextBox2.Focus()
            Exit Sub
        End If

        'Check if player number (pnr) has already been previously given an Event Prize
        For i = 1 To UBound(EvPrizes)
            ' EvPrizes mirrors ListBox3, so this also refuses players already holding a prize
            ' awarded by position on load.
            If EvPrizes(i).pnr = pnr Then
                MsgBox(langL(304, 1), MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
                TextBox1.Text = ""
                TextBox1.Focus()
                Exit Sub
            End If
        Next i

        If Not FO(nx).Team Then
            ListBox3.Items.Add(TextBox2.Text.ToUpper & " " & FTprizes(itm).PrizeName)
            ListBox2.Items.Add(PINmask(Players(pnr).Sanct, pnr) & " " & Players(pnr).FullName)
            ' Both lists were just appended, so their last index is the same row.
            Support.SetItemData(ListBox3, ListBox3.Items.Count - 1, pnr)
            Support.SetItemData(ListBox2, ListBox2.Items.Count - 1, pnr)
        Else
            Dim pl As Integer
            Dim um As Boolean
            ' The player's Team value must lie in 1 to teams. Every required member slot must be
            ' filled and every member must pass ValidPin; otherwise the handler beeps or shows a
            ' message and adds nothing.
            pl = Players(pnr).Team
            um = True
            If pl = 0 OrElse pl > FO(nx).teams Then
                System.Media.SystemSounds.Beep.Play()
                Exit Sub
            End If
            If Team(pl).p1 = 0 OrElse Team(pl).p2 = 0 Then
                um = False
            End If
            If FO(nx).team_size = 3 Then
                If Team(pl).p3 = 0 Then
                    um = False
                End If
            End If
            If Not um Then
                System.Media.SystemSounds.Beep.Play()
                Exit Sub
            End If
            If Not ValidPin(Players(Team(pl).p1).Sanct) OrElse Not ValidPin(Players(Team(pl).p2).Sanct) Then
                um = False
            End If
            If um AndAlso FO(nx).team_size = 3 Then
                If Not ValidPin(Players(Team(pl).p3).Sanct) Then
                    um = False
                End If
            End If
            If Not um Then
                MsgBox(langL(788, 1), MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)   '{from langE:	788	Team's player(s) have no valid player no, assign them First!				}
                Exit Sub
            End If
            ' Scans only team rows of ListBox4 for this team. If the team is not listed, no rows
            ' are added, but EvPrizes is still rebuilt and FileDirty set.
            For s = 0 To ListBox4.Items.Count - FO(nx).team_size - 1 Step FO(nx).team_size + 1
                If Support.GetItemData(ListBox4, s) = pl Then
                    ListBox3.Items.Add(TextBox2.Text.ToUpper & " " & FTprizes(itm).PrizeName)
                    ListBox2.Items.Add(PINmask(Players(Team(pl).p1).Sanct, Team(pl).p1) & " " & Players(Team(pl).p1).FullName)
                    Support.SetItemData(ListBox3, ListBox3.Items.Count - 1, Team(pl).p1)
                    ' ListBox3's count is used as the ListBox2 index; both lists have just grown
                    ' by one row, so the indexes agree.
                    Support.SetItemData(ListBox2, ListBox3.Items.Count - 1, Team(pl).p1)
                    ListBox3.Items.Add(TextBox2.Text.ToUpper & " " & FTprizes(itm).PrizeName)
                    ListBox2.Items.Add(PINmask(Players(Team(pl).p2).Sanct, Team(pl).p2) & " " & Players(Team(pl).p2).FullName)
                    Support.SetItemData(ListBox3, ListBox3.Items.Count - 1, Team(pl).p2)
                    Support.SetItemData(ListBox2, ListBox3.Items.Count - 1, Team(pl).p2)
                    If FO(nx).team_size = 3 Then
                        ListBox3.Items.Add(TextBox2.Text.ToUpper & " " & FTprizes(itm).PrizeName)
                        ListBox2.Items.Add(PINmask(Players(Team(pl).p3).Sanct, Team(pl).p3) & " " & Players(Team(pl).p3).FullName)
                        Support.SetItemData(ListBox3, ListBox3.Items.Count - 1, Team(pl).p3)
                        Support.SetItemData(ListBox2, ListBox3.Items.Count - 1, Team(pl).p3)
                    End If
                End If
            Next s
        End If

        MakeEVprizes()
        FileDirty = True
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Selection and scroll position are copied by index to ListBox2, which works only while both
    ''' lists stay row-aligned.
    ''' </summary>
    Private Sub ListBox3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox3.Click
        If ListBox3.SelectedIndex < 0 Then Exit Sub
        ListBox2.TopIndex = ListBox3.TopIndex
        ListBox2.SetSelected(ListBox3.SelectedIndex, True)
    End Sub

    ''' <summary>
    ''' Same as ListBox3_Click in the other direction.
    ''' </summary>
    Private Sub ListBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.Click
        If ListBox2.SelectedIndex < 0 Then Exit Sub
        ListBox3.TopIndex = ListBox2.TopIndex
        ListBox3.SetSelected(ListBox2.SelectedIndex, True)
    End Sub

    ''' <summary>
    ''' A right click removes the selected award. Any FTprizes entry with that code and RankingValue
    ''' above 0, of any type, blocks removal, because ranked prizes follow the finishing order.
    ''' </summary>
    Private Sub ListBox3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox3.MouseDown
        Dim codex As String
        Dim i As Integer
        Dim s, z, dl, TeamP As Integer

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If ListBox3.SelectedIndex < 0 Then Exit Sub
            If ListBox3.Items.Count > 0 Then
                codex = Mid$(ListBox3.Items(ListBox3.SelectedIndex).ToString, 1, 2)
                For i = 0 To UBound(FTprizes)
                    If String.Compare(FTprizes(i).Code, codex, True) = 0 AndAlso FTprizes(i).RankingValue > 0 Then
                        MsgBox(langL(306, 1), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                Next
                dl = ListBox3.SelectedIndex
                If Not FO(nx).Team Then
                    ListBox3.Items.RemoveAt(dl)     'delete from both list boxes
                    ListBox2.Items.RemoveAt(dl)
                    FileDirty = True
                Else
                    z = FO(nx).team_size
                    ' The team is taken from the player on the selected row, so every member's row
                    ' holding this code can be found.
                    TeamP = Players(Support.GetItemData(ListBox3, dl)).Team
                    ' Each pass rescans from row 0 and removes the first row holding this code for
                    ' a player of the team, since each removal shifts the later indexes. This
                    ' repeats team_size times, e.g. twice for pairs.
                    Do
                        s = 0
                        Do
                            If String.Compare(Mid$(ListBox3.Items(s).ToString, 1, 2), codex, True) = 0 Then
                                If Players(Support.GetItemData(ListBox3, s)).Team = TeamP Then
                                    ListBox3.Items.RemoveAt(s)      'delete from both list boxes
                                    ListBox2.Items.RemoveAt(s)
                                    FileDirty = True
                                    z = z - 1
                                    Exit Do
                                End If
                            End If
                            s = s + 1
                        Loop While s < ListBox3.Items.Count
                    Loop Until z = 0
                End If
                ' EvPrizes must be rebuilt after every removal so the save and duplicate checks
                ' see the current lists.
                MakeEVprizes()              'rebuild prizes array
            End If
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Rebuilds before saving so the file reflects the lists exactly, and clears FileDirty
        ' before Close so FormClosing does not ask again.
        MakeEVprizes()
        SaveEventPrizes()
        FileDirty = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the double-clicked player's Sanct into TextBox1 for Button2. A team row, recognised
    ''' by its leading spaces, copies the first member's Sanct.
    ''' </summary>
    Private Sub ListBox4_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox4.DoubleClick
        Dim s, tn As Integer
        s = ListBox4.SelectedIndex
        If s < 0 Then Exit Sub
        With ListBox4
            If Mid$(.Items(s).ToString, 1, 2) <> "  " Then
                If ValidPin(Players(Support.GetItemData(ListBox4, s)).Sanct) Then
                    TextBox1.Text = Players(Support.GetItemData(ListBox4, s)).Sanct.ToString
                Else
                    MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                End If
            Else
                tn = Support.GetItemData(ListBox4, s)
                If ValidPin(Players(Team(tn).p1).Sanct) Then
                    TextBox1.Text = Players(Team(tn).p1).Sanct.ToString
                Else
                    MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                End If
            End If
        End With
    End Sub


    ''' <summary>
    ''' Same removal as ListBox3_MouseDown, driven by ListBox2's selection. The code is read from
    ''' ListBox3 at the same index, because ListBox2 rows hold player text.
    ''' </summary>
    Private Sub ListBox2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox2.MouseDown
        Dim codex As String
        Dim i As Integer
        Dim s, z, dl, TeamP As Integer

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If ListBox2.SelectedIndex < 0 Then Exit Sub
            If ListBox2.Items.Count > 0 Then
                codex = Mid$(ListBox3.Items(ListBox2.SelectedIndex).ToString, 1, 2)
                For i = 0 To UBound(FTprizes)
                    If String.Compare(FTprizes(i).Code, codex, True) = 0 AndAlso FTprizes(i).RankingValue > 0 Then
                        MsgBox(langL(306, 1), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                        Exit Sub
                    End If
                Next
                dl = ListBox2.SelectedIndex
                If Not FO(nx).Team Then     'NB Individual prizeevent
                    ListBox3.Items.RemoveAt(dl)     'delete from both list boxes
                    ListBox2.Items.RemoveAt(dl)
                    FileDirty = True
                Else                    'Team prize event
                    z = FO(nx).team_size
                    TeamP = Players(Support.GetItemData(ListBox2, dl)).Team
                    Do
                        s = 0
                        Do
                            If String.Compare(Mid$(ListBox3.Items(s).ToString, 1, 2), codex, True) = 0 Then
                                If Players(Support.GetItemData(ListBox3, s)).Team = TeamP Then
                                    ListBox3.Items.RemoveAt(s)      'delete from both list boxes
                                    ListBox2.Items.RemoveAt(s)
                                    FileDirty = True
                                    z = z - 1
                                    Exit Do
                                End If
                            End If
                            s = s + 1
                        Loop While s < ListBox3.Items.Count
                    Loop Until z = 0
                End If
                MakeEVprizes()             'rebuild prizes array
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only an unranked prize's code is copied to TextBox2; ranked prizes are refused with the same
    ''' message Button2 uses.
    ''' </summary>
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        If ListBox1.SelectedIndex < 0 Then Exit Sub
        With ListBox1
            If FTprizes(Support.GetItemData(ListBox1, .SelectedIndex)).RankingValue = 0 Then
                TextBox2.Text = Mid$(.Items(.SelectedIndex).ToString, 1, 2).ToUpper
            Else
                MsgBox(langL(302, 1), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes the prizes of EvPrizes that belong to a player to the event's prize file, which
    ''' LoadEventPrizes reads.
    ''' </summary>
    Private Sub SaveEventPrizes()
        ' FreeFile gives an unused file number. Output mode replaces any earlier contents, so the
        ' file holds only the current EvPrizes.
        Dim f As Integer = FreeFile()
        FileOpen(f, fileEvPrizes(nx), OpenMode.Output)
        ' Starts at 1 because MakeEVprizes fills from element 1. Ranked prizes are written as
        ' well, but load adds back only those with RankingValue 0.
        For i As Integer = 1 To UBound(EvPrizes)
            With EvPrizes(i)
                ' Each record is one line of comma-separated fields with strings quoted, in the
                ' order pin, code, PrizeName, pnr, RankingValue, Round.
                If .pnr > 0 Then WriteLine(f, .pin, .code, .PrizeName, .pnr, .RankingValue, .Round)
            End With
        Next
        FileClose(f)
    End Sub
End Class
