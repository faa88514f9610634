Option Strict Off
Option Explicit On

Partial Public Class frmPlayerEntry
    Private cFont As New Font("Courier New", 10, FontStyle.Regular)
    Private WithEvents LabelReceipt As System.Drawing.Printing.PrintDocument

    ''' <summary>The barcode line of a label, in the font named in the coordinator settings.</summary>
    Private ReadOnly Property BarCodeFont As Font
        Get
            Return New Font(koord.BarCodeFont, 24, FontStyle.Regular)
        End Get
    End Property

    ''' <summary>Shows the players again after a client's entry has changed them on the server.</summary>
    Public Sub ServerInputUpdate()
        FyldAX1()
        If AxMSFlexGrid2.Visible Then FyldAX2()
    End Sub

    ''' <summary>Pre-registered, active, maximum and the places left under the maximum.</summary>
    Public Sub UpdateCounters()
        TextBox5.Text = PreRegistered(nx).ToString
        TextBox6.Text = Aktive(nx).ToString
        TextBox7.Text = FO(nx).tmax.ToString
        TextBox8.Text = (FO(nx).tmax - Aktive(nx)).ToString
    End Sub

    ''' <summary>
    ''' The row of one player in either grid: name (with the rating when ratings are used), player
    ''' number, DCI number, the code and byes columns that Spillere_Load heads, and the status text
    ''' of disk_text. Dcode carries the round of a drop.
    ''' </summary>
    Private Sub MakeLine(ByVal i As Integer)
        With Players(i)
            If UseRatings Then linie = .FullName & " (" & .Rating1 & ")" Else linie = .FullName
            linie &= vbTab & i & vbTab & PINmask(.Sanct, i).Trim & vbTab
            If FO(nx).Team Then
                linie &= .Team & vbTab & .TeamSeed
            Else
                If FO(nx).tWorld OrElse (Not FO(nx).Clan AndAlso Not FO(nx).ProFlag) Then
                    linie &= .ScCode
                ElseIf FO(nx).Clan Then
                    linie &= .Clan
                ElseIf .ProFlag = 1 Then
                    linie &= .ProFlag
                End If
                If FO(nx).DoubleElim Then linie &= vbTab & .DoubleSeed Else linie &= vbTab & .Byes
            End If
            Dcode = .Drop
        End With
        disk_text(i)
    End Sub

    Private Sub Skriv_Linie1(ByVal spiller As Integer)
        MakeLine(spiller)
        AxMSFlexGrid1.AddItem(linie)
    End Sub

    Private Sub Skriv_Linie2(ByVal spiller As Integer)
        MakeLine(spiller)
        AxMSFlexGrid2.AddItem(linie)
    End Sub

    ''' <summary>
    ''' Sorts the enrolled players by name, which the name search of TextBox2 relies on.
    ''' </summary>
    Private Sub SorterGrid1()
        With AxMSFlexGrid1
            If .Rows < 3 Then Exit Sub
            .Redraw = False
            .Row = 1 : .Col = 0 : .RowSel = .Rows - 1
            .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
            .Redraw = True
        End With
    End Sub

    Private Sub SorterGrid2()
        With AxMSFlexGrid2
            If .Rows < 3 Then Exit Sub
            .Redraw = False
            .Row = 1 : .Col = 0 : .RowSel = .Rows - 1
            .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
            .Redraw = True
        End With
    End Sub

    ''' <summary>The row of AxMSFlexGrid1 that holds the player, or 0 when none does.</summary>
    Private Function FindLinie1(ByVal spiller As Integer) As Integer
        Dim i As Integer
        With AxMSFlexGrid1
            .Redraw = False
            .Col = 1
            For i = 1 To .Rows - 1
                .Row = i
                If CInt(Val(.Text)) = spiller Then Exit For
            Next i
            .Redraw = True
            If i < .Rows Then Return i
        End With
        Return 0
    End Function

    ''' <summary>Lists the enrolled players, by name.</summary>
    Private Sub FyldAX1()
        Dim i As Integer
        AxMSFlexGrid1.Redraw = False
        AxMSFlexGrid1.Rows = 1
        For i = 1 To asp(nx)
            If Players(i).Enrolled = 1 Then Skriv_Linie1(i)
        Next i
        SorterGrid1()
        AxMSFlexGrid1.Redraw = True
    End Sub

    ''' <summary>Lists the pre-registered players that are not enrolled or withdrawn, by name.</summary>
    Private Sub FyldAX2()
        Dim i As Integer
        AxMSFlexGrid2.Redraw = False
        AxMSFlexGrid2.Rows = 1
        For i = 1 To asp(nx)
            If Players(i).Enrolled = 0 AndAlso Players(i).Status = 0 Then Skriv_Linie2(i)
        Next i
        SorterGrid2()
        AxMSFlexGrid2.Redraw = True
    End Sub

    ''' <summary>
    ''' Takes a dropped player out of his pod: the later seats move up one and the pod's count in
    ''' slot 1 is made again. Players(spiller).Pod keeps the pod, which Re_Pod offers on a return.
    ''' </summary>
    Private Sub Drop_Pod(ByVal spiller As Integer)
        Dim px, i As Integer
        For px = 1 To FO(nx).pods
            For i = 2 To PodSize - 1
                If Pod(nx, px, i) = spiller Then
                    Do While i < PodSize - 1
                        Pod(nx, px, i) = Pod(nx, px, i + 1)
                        i += 1
                    Loop
                    Pod(nx, px, PodSize - 1) = 0
                    Pod(nx, px, 1) = 0
                    For j As Integer = 2 To PodSize - 1
                        If Pod(nx, px, j) > 0 Then Pod(nx, px, 1) += 1
                    Next j
                    SavePods()
                    Exit Sub
                End If
            Next i
        Next px
    End Sub

    ''' <summary>
    ''' In team events the seat in TextBox9 of the team in TextBox4 must not belong to another
    ''' player of that team.
    ''' </summary>
    Private Function check_seed(ByVal spiller As Integer) As Boolean
        Dim i As Integer
        For i = 1 To asp(nx)
            If i <> spiller AndAlso Players(i).Status < 99 AndAlso Players(i).Team = Val(TextBox4.Text) _
                AndAlso Players(i).TeamSeed = Val(TextBox9.Text) Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(780, 1) & " " & Players(i).Team & ": " & Players(i).FullName, MsgBoxStyle.Exclamation)
                TextBox9.Focus()
                Return False
            End If
        Next i
        Return True
    End Function

    ''' <summary>
    ''' Enrols the pre-registered player in row huskrow2 of AxMSFlexGrid2, as entering his number
    ''' with CheckBox1 does: his number must be valid (or 1) and not enrolled already.
    ''' </summary>
    Private Sub EnrollPreReg()
        Dim spiller, row1 As Integer
        If FO(nx).program > 0 OrElse huskrow2 < 1 OrElse huskrow2 >= AxMSFlexGrid2.Rows Then Exit Sub
        AxMSFlexGrid2.Row = huskrow2 : AxMSFlexGrid2.Col = 1
        spiller = Val(AxMSFlexGrid2.Text)
        If spiller < 1 OrElse spiller > asp(nx) Then Exit Sub
        If Players(spiller).Enrolled = 1 Then Exit Sub
        If Players(spiller).Sanct <> 1 Then
            If Not ValidPin(Players(spiller).Sanct) Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(1043, 1) & " " & Players(spiller).Sanct, MsgBoxStyle.Exclamation)
                Exit Sub
            End If
            If LonelyPin(Players(spiller).Sanct) > 0 Then Exit Sub
        End If
        Players(spiller).Enrolled = 1
        Players(spiller).Status = 0
        Enrolled(nx) += 1 : PreRegistered(nx) -= 1 : Aktive(nx) += 1
        If AxMSFlexGrid2.Rows > 2 Then AxMSFlexGrid2.RemoveItem(huskrow2) Else AxMSFlexGrid2.Rows = 1
        Skriv_Linie1(spiller)
        SorterGrid1()
        row1 = FindLinie1(spiller)
        If row1 > 0 Then
            AxMSFlexGrid1.TopRow = row1 : AxMSFlexGrid1.Row = row1
            AxMSFlexGrid1.Col = AxMSFlexGrid1.Cols - 1 : AxMSFlexGrid1.ColSel = 0
        End If
        If swClientServer AndAlso swClient Then
            H1.ClientTrans.Items.Add("CPHT" & Chr(9) & FO(nx).ident & Chr(9) & "1" & Chr(9) & spiller & Chr(9) & Players(spiller).Sanct)
        End If
        CheckMax()
        UpdateCounters()
        SavePlayers()
    End Sub

    ''' <summary>
    ''' Option 1 of a late entry in round one: the round's pairings are taken back, so it can be
    ''' paired again with the new player.
    ''' </summary>
    Private Sub ResetCurrentRound()
        DeleteCurrentPairings()
    End Sub

    ''' <summary>
    ''' The first pass of a scanned entry: the number is completed, a new player's name is looked
    ''' up (an unknown one is entered as "Unknown Player"), and the entry is sent on to Button1.
    ''' </summary>
    Private Sub ScanInput()
        TextBox3.Text = TextBox3.Text.Trim
        If Len(TextBox3.Text) = 8 AndAlso ValidPin(Val(TextBox3.Text)) Then TextBox3.Text = MakeDigit2(Val(TextBox3.Text)).ToString
        If RadioButton4.Checked OrElse RadioButton5.Checked Then
            If Len(TextBox10.Text) = 0 Then PINmdbLookup()
            If Len(TextBox10.Text) = 0 Then TextBox2.Text = "Unknown" : TextBox10.Text = "Player"
        End If
        Button1.PerformClick()
    End Sub
End Class
