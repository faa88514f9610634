''' <summary>
''' Lets the user split the active players into up to six consecutive alphabetical ranges by the
''' first letter of their full name, and stores them for the event. Twelve scroll bars hold letter
''' codes 65 to 90 in pairs: odd bars are the first letter and even bars the last letter of ranges 1
''' to 6. Their ValueChanged handlers chain so that each range starts one letter after the previous
''' one ends, and an end of 90 (Z) closes the list and hides the later group boxes. Rtotaler shows
''' how many players each visible range holds, using the per-letter counts from CountLetters. Saving
''' copies the bars into the shared fnr and nRanges, writes them to fileFNR(nx) and rebuilds the
''' nrange letter lists, while Button7 proposes ranges of about equal size.
''' </summary>
Public Class frmFixedRanges

    ''' <summary>
    ''' Players per first letter, with index 1 for A up to 26 for Z, as filled by CountLetters;
    ''' slots 0 and 27 stay unused.
    ''' </summary>
    Dim matL() As Integer

    ''' <summary>
    ''' Copies the saved bounds in fnr into the bars when ranges are fixed, hides the group boxes
    ''' after the first range that ends at Z, and sets the status label either way.
    ''' </summary>
    Private Sub fyld_frames()
        On Error Resume Next

        If FixNameRange Then
            ' Each assignment fires that bar's ValueChanged, which can move the bars after it, so
            ' the bars are set in order 1 to 12 and each saved value overrides what the previous
            ' one pushed. The Minimum check skips entries below the bar's range, so such an entry
            ' leaves the bar where the chain put it.
            If fnr(1) >= HScrollBar1.Minimum Then HScrollBar1.Value = fnr(1)
            If fnr(2) >= HScrollBar2.Minimum Then HScrollBar2.Value = fnr(2)
            If fnr(3) >= HScrollBar3.Minimum Then HScrollBar3.Value = fnr(3)
            If fnr(4) >= HScrollBar4.Minimum Then HScrollBar4.Value = fnr(4)
            If fnr(5) >= HScrollBar5.Minimum Then HScrollBar5.Value = fnr(5)
            If fnr(6) >= HScrollBar6.Minimum Then HScrollBar6.Value = fnr(6)
            If fnr(7) >= HScrollBar7.Minimum Then HScrollBar7.Value = fnr(7)
            If fnr(8) >= HScrollBar8.Minimum Then HScrollBar8.Value = fnr(8)
            If fnr(9) >= HScrollBar9.Minimum Then HScrollBar9.Value = fnr(9)
            If fnr(10) >= HScrollBar10.Minimum Then HScrollBar10.Value = fnr(10)
            If fnr(11) >= HScrollBar11.Minimum Then HScrollBar11.Value = fnr(11)
            If fnr(12) >= HScrollBar12.Minimum Then HScrollBar12.Value = fnr(12)
            ' Only the first even bar at 90 counts, because ElseIf stops there; e.g. HScrollBar4
            ' at 90 with HScrollBar2 below it hides groups 3 to 6 and leaves ranges 1 and 2.
            If HScrollBar2.Value = 90 Then
                GroupBox2.Visible = False
                GroupBox3.Visible = False
                GroupBox4.Visible = False
                GroupBox5.Visible = False
                GroupBox6.Visible = False
            ElseIf HScrollBar4.Value = 90 Then
                GroupBox3.Visible = False
                GroupBox4.Visible = False
                GroupBox5.Visible = False
                GroupBox6.Visible = False
            ElseIf HScrollBar6.Value = 90 Then
                GroupBox4.Visible = False
                GroupBox5.Visible = False
                GroupBox6.Visible = False
            ElseIf HScrollBar8.Value = 90 Then
                GroupBox5.Visible = False
                GroupBox6.Visible = False
            ElseIf HScrollBar10.Value = 90 Then
                GroupBox6.Visible = False
            End If
            Label14.Text = langL(338, 1)
            Application.DoEvents()
        Else
            Label14.Text = langL(77, 1)
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Recounts the players per letter, then for each visible group sums matL from its start
    ''' label's letter to its end label's letter. E.g. labels "C" and "F" give Asc - 64 = 3 to 6, so
    ''' the total is matL(3) + matL(4) + matL(5) + matL(6).
    ''' </summary>
    Private Sub Rtotaler()
        On Error Resume Next
        Dim L, A1(7) As Integer, i, txt As Integer

        NulstilTotaler()
        CountLetters()
        If GroupBox1.Visible Then
            L = 0
            txt = Asc(Mid(Label1.Text, 1, 1)) - 64
            For i = txt To Asc(Mid(Label2.Text, 1, 1)) - 64
                L = L + matL(i)
            Next
            A1(1) = L
        End If
        If GroupBox2.Visible Then
            L = 0
            For i = Asc(Mid(Label3.Text, 1, 1)) - 64 To Asc(Mid(Label4.Text, 1, 1)) - 64
                L = L + matL(i)
            Next
            A1(2) = L
        End If
        If GroupBox3.Visible Then
            L = 0
            For i = Asc(Mid(Label5.Text, 1, 1)) - 64 To Asc(Mid(Label6.Text, 1, 1)) - 64
                L = L + matL(i)
            Next
            A1(3) = L
        End If
        If GroupBox4.Visible Then
            L = 0
            For i = Asc(Mid(Label7.Text, 1, 1)) - 64 To Asc(Mid(Label8.Text, 1, 1)) - 64
                L = L + matL(i)
            Next
            A1(4) = L
        End If
        If GroupBox5.Visible Then
            L = 0
            For i = Asc(Mid(Label9.Text, 1, 1)) - 64 To Asc(Mid(Label10.Text, 1, 1)) - 64
                L = L + matL(i)
            Next
            A1(5) = L
        End If
        If GroupBox6.Visible Then
            L = 0
            For i = Asc(Mid(Label11.Text, 1, 1)) - 64 To Asc(Mid(Label12.Text, 1, 1)) - 64
                L = L + matL(i)
            Next
            A1(6) = L
        End If
        ' A group that is hidden leaves its A1 slot at 0, so its label shows 0.
        lblr1.Text = A1(1).ToString
        lblr2.Text = A1(2).ToString
        lblr3.Text = A1(3).ToString
        lblr4.Text = A1(4).ToString
        lblr5.Text = A1(5).ToString
        lblr6.Text = A1(6).ToString
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' ReDim rebuilds matL zeroed on each call, then counts players 1 to asp(nx), but only those
    ''' with Drop 0, Enrolled 1 and Status 0.
    ''' </summary>
    Private Sub CountLetters()
        On Error Resume Next
        Dim a, b As Integer
        ReDim matL(27)
        For a = 1 To asp(nx)
            If Players(a).Drop = 0 AndAlso Players(a).Enrolled = 1 AndAlso Players(a).Status = 0 Then
                ' ToUpper makes a lower-case initial count under the same slot as its capital,
                ' e.g. "berg" gives 66 and adds to matL(2).
                b = Asc(Mid(Players(a).FullName, 1, 1).ToUpper)
                ' An initial outside A to Z, such as a digit (Asc 48 to 57), is counted under Z,
                ' slot 26.
                If b > 90 OrElse b < 65 Then b = 90
                matL(b - 64) = matL(b - 64) + 1
            End If
        Next a
    End Sub

    Private Sub NulstilTotaler()
        On Error Resume Next
        lblr1.Text = "0"
        lblr2.Text = "0"
        lblr3.Text = "0"
        lblr4.Text = "0"
        lblr5.Text = "0"
        lblr6.Text = "0"
    End Sub

    Private Sub frmFixedRanges_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        fFixedRanges = Nothing
    End Sub

    ''' <summary>
    ''' Shows the form before the work so that it paints first. Captions are replaced only when LV
    ''' is above 1; LV 2 puts the range number before the word, any other value puts it after.
    ''' </summary>
    Private Sub frmFixedRanges_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Show()
        Application.DoEvents()

        Label13.Text = langL(74, 1)
        If LV > 1 Then
            If LV = 2 Then
                GroupBox1.Text = "1 " & langL(75, 1)
                GroupBox2.Text = "2 " & langL(75, 1)
                GroupBox3.Text = "3 " & langL(75, 1)
                GroupBox4.Text = "4 " & langL(75, 1)
                GroupBox5.Text = "5 " & langL(75, 1)
                GroupBox6.Text = "6 " & langL(75, 1)
            Else
                GroupBox1.Text = langL(75, 1) & " 1"
                GroupBox2.Text = langL(75, 1) & " 2"
                GroupBox3.Text = langL(75, 1) & " 3"
                GroupBox4.Text = langL(75, 1) & " 4"
                GroupBox5.Text = langL(75, 1) & " 5"
                GroupBox6.Text = langL(75, 1) & " 6"
            End If
            Me.Text = langL(76, 1)
            Button1.Text = langL(651, 1)
            Button2.Text = langL(472, 1)
            Button3.Text = langL(691, 1)
            Button4.Text = langL(652, 1)
            Button6.Text = langL(665, 1)
            Button7.Text = langL(932, 1)

        End If
        ' Counts first, then fills the bars from the saved ranges, whose handlers may call
        ' Rtotaler on the way, and finally totals once more for the settled bars.
        CountLetters()
        fyld_frames()
        Rtotaler()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Saves the ranges. When a program already exists and ranges are set, the user must confirm,
    ''' and Cancel leaves everything unchanged.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next

        If FO(nx).program > 0 AndAlso nRanges > 0 Then
            Dim Msg As MsgBoxResult
            Msg = MsgBox(langL(1215, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
            If Msg = MsgBoxResult.Cancel Then Exit Sub
        End If
        ' At least two ranges are required; GroupBox2 is hidden when range 1 already runs to Z.
        If Not GroupBox2.Visible Then
            System.Media.SystemSounds.Beep.Play()
            MsgBox(langL(1776, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Walks the pairs in order: each later range must start one letter after the previous end,
        ' and a mismatch beeps and focuses the offending start bar. The first end bar at 90 jumps
        ' straight to storing, because no range follows it.
        If HScrollBar2.Value <> 90 Then
            If HScrollBar3.Value <> HScrollBar2.Value + 1 Then
                System.Media.SystemSounds.Beep.Play()
                HScrollBar3.Focus()
                Exit Sub
            End If
        Else
            GoTo GemFNR
        End If
        If HScrollBar4.Value <> 90 Then
            If HScrollBar5.Value <> HScrollBar4.Value + 1 Then
                System.Media.SystemSounds.Beep.Play()
                HScrollBar5.Focus()
                Exit Sub
            End If
        Else
            GoTo GemFNR
        End If
        If HScrollBar6.Value <> 90 Then
            If HScrollBar7.Value <> HScrollBar6.Value + 1 Then
                System.Media.SystemSounds.Beep.Play()
                HScrollBar7.Focus()
                Exit Sub
            End If
        Else
            GoTo GemFNR
        End If
        If HScrollBar8.Value <> 90 Then
            If HScrollBar9.Value <> HScrollBar8.Value + 1 Then
                System.Media.SystemSounds.Beep.Play()
                HScrollBar9.Focus()
                Exit Sub
            End If
        Else
            GoTo GemFNR
        End If
        If HScrollBar10.Value <> 90 Then
            If HScrollBar11.Value <> HScrollBar10.Value + 1 Then
                System.Media.SystemSounds.Beep.Play()
                HScrollBar11.Focus()
                Exit Sub
            End If
        End If

GemFNR:
        ' Rebuilds fnr from the bars. nRanges stays 0 until the first end at 90 is met, and then
        ' becomes that range's number, so later pairs keep the zeros from ReDim. E.g. bars 72 (H),
        ' 73 and 90 give fnr = 65, 72, 73, 90, then zeros, with nRanges 2.
        ReDim fnr(13)
        nRanges = 0
        fnr(1) = 65
        fnr(2) = HScrollBar2.Value
        If fnr(2) <> 90 Then
            fnr(3) = HScrollBar3.Value
            fnr(4) = HScrollBar4.Value
        Else
            nRanges = 1
        End If
        If nRanges = 0 AndAlso fnr(4) <> 90 Then
            fnr(5) = HScrollBar5.Value
            fnr(6) = HScrollBar6.Value
        Else
            If nRanges = 0 Then nRanges = 2
        End If
        If nRanges = 0 AndAlso fnr(6) <> 90 Then
            fnr(7) = HScrollBar7.Value
            fnr(8) = HScrollBar8.Value
        Else
            If nRanges = 0 Then nRanges = 3
        End If
        If nRanges = 0 AndAlso fnr(8) <> 90 Then
            fnr(9) = HScrollBar9.Value
            fnr(10) = HScrollBar10.Value
        Else
            If nRanges = 0 Then nRanges = 4
        End If
        If nRanges = 0 AndAlso fnr(10) <> 90 Then
            fnr(11) = HScrollBar11.Value
            fnr(12) = HScrollBar12.Value
        Else
            If nRanges = 0 Then nRanges = 5
        End If
        ' No end at 90 in ranges 1 to 5 means six ranges, with the last one forced to end at Z.
        If nRanges = 0 Then
            nRanges = 6
            fnr(12) = 90
        End If
        ' FixNameRange is set before saving, and MakeFixedRanges then builds the letter lists from
        ' the fnr and nRanges just stored.
        FixNameRange = True
        SaveFixedRanges()
        MakeFixedRanges()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Discards the edits by reloading the saved ranges. LoadFixedRanges sets FixNameRange back to
    ''' True only when the file yields ranges, and fyld_frames copies into the bars only in that
    ''' case.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        FixNameRange = False
        LoadFixedRanges()
        fyld_frames()
    End Sub
    ''' <summary>
    ''' With ranges fixed, and after confirmation, clears fnr, deletes the event's file and closes
    ''' the form. Without fixed ranges it only refreshes the totals.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        On Error Resume Next
        If FixNameRange Then
            Dim Msg As Microsoft.VisualBasic.MsgBoxResult = MsgBox(langL(78, 1), Microsoft.VisualBasic.MsgBoxStyle.OkCancel + Microsoft.VisualBasic.MsgBoxStyle.Question + Microsoft.VisualBasic.MsgBoxStyle.DefaultButton2)
            If Msg = MsgBoxResult.Cancel Then Exit Sub
            ReDim fnr(13) : FixNameRange = False
            IO.File.Delete(fileFNR(nx))
            nRanges = 0
            Me.Close()
        End If
        Rtotaler()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Proposes ranges holding about equal numbers of active players, after the user picks how many
    ''' ranges to use.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        On Error Resume Next

        Dim i, j, NofR, f As Integer
        Dim Msg As MsgBoxResult

        Count_Players()
        If Aktive(nx) < 1 Then
            MsgBox(langL(1857, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' With 1 to 47 active players the user must confirm first; with more the proposal starts
        ' at once.
        If Aktive(nx) > 47 OrElse Aktive(nx) < 1 Then
            GoTo Optimering
        Else : Msg = MsgBox(langL(1856, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2)
            If Msg = MsgBoxResult.Cancel Then Exit Sub
        End If

Optimering:
        GroupBox1.Visible = True
        GroupBox2.Visible = True
        GroupBox3.Visible = True
        GroupBox4.Visible = True
        GroupBox5.Visible = True
        GroupBox6.Visible = True

        HScrollBar2.Value = 66
        HScrollBar3.Value = 67
        HScrollBar4.Value = 68
        HScrollBar5.Value = 69
        HScrollBar6.Value = 70
        HScrollBar7.Value = 71
        HScrollBar8.Value = 72
        HScrollBar9.Value = 73
        HScrollBar10.Value = 74
        HScrollBar11.Value = 75
        HScrollBar12.Value = 90

        ' Same counting rule as CountLetters, but into a local array; an initial outside A to Z
        ' goes to slot 26.
        Dim Countery(27) As Integer
        Dim U As Integer

        For i = 1 To asp(nx)
            If Players(i).Drop = 0 AndAlso Players(i).Enrolled = 1 AndAlso Players(i).Status = 0 Then
                U = Asc(Mid(Players(i).FullName, 1, 1).ToUpper) : U = U - 64
                If U < 27 AndAlso U > 0 Then Countery(U) += 1 Else Countery(26) += 1

            End If
        Next i

        ' Default number of ranges by active players: below 188 gives two, 188 to 281 three, 282
        ' to 377 four, 378 to 469 five, and 470 or more six.
        If Aktive(nx) < 188 Then NofR = 2
        If Aktive(nx) < 282 AndAlso Aktive(nx) > 187 Then NofR = 3
        If Aktive(nx) < 378 AndAlso Aktive(nx) > 281 Then NofR = 4
        If Aktive(nx) < 470 AndAlso Aktive(nx) > 377 Then NofR = 5
        If Aktive(nx) > 469 Then NofR = 6

        ' Val of an empty or cancelled input is 0, which aborts. A value from 2 to 6 replaces the
        ' default, and any other number keeps the default.
        Dim no_of_rs As Integer = Val(InputBox(langL(1049, 1), , NofR.ToString))
        If no_of_rs = 0 Then Exit Sub
        If no_of_rs > 1 AndAlso no_of_rs < 7 Then NofR = no_of_rs
        Dim matA(NofR) As Integer

        ' f is the target size of a range, e.g. 100 players in 2 ranges gives 50. matA(k) will
        ' hold the last letter index of range k, and the last range is preset to end at 26.
        f = Int(Aktive(nx) / NofR)
        matA(NofR) = 26

        Dim tæl As Integer = 1
        Dim tot, tot_sum As Integer

        ' Scans A to Y, with tot as the size of the open range and tot_sum as the running total.
        ' When tot passes f, the range closes before letter i and letter i opens the next range.
        ' From the second range on, if tot_sum is still below f times tæl, letter i is kept and
        ' the next range starts empty. E.g. A 10, B 15, C 20, D 10 with f 50: tot reaches 55 at D,
        ' so matA(1) = 3 (C) and range 2 starts at D with 10.
        For i = 1 To 25

            tot += Countery(i)
            tot_sum += Countery(i)

            If tot > f AndAlso tot_sum < f * tæl AndAlso tæl > 1 Then
                ' Once tæl passes NofR, the last slot is set to 26 and the scan ends, so the final
                ' range always reaches Z.
                matA(tæl) = i : tæl = tæl + 1 : If tæl > NofR Then matA(tæl - 1) = 26 : Exit For Else tot = 0
            ElseIf tot > f Then
                matA(tæl) = i - 1 : tæl = tæl + 1 : If tæl > NofR Then matA(tæl - 1) = 26 : Exit For Else tot = Countery(i)
            End If

        Next i

        ' Bars take letter codes as index + 64, e.g. 3 becomes 67 for C, and each assignment sets
        ' off the chain that moves the next start bar. With 2 ranges matA(2) is 26, so bar 4
        ' becomes 90 and hides groups 3 to 6.
        HScrollBar2.Value = matA(1) + 64
        HScrollBar4.Value = matA(2) + 64
        If NofR > 2 Then HScrollBar6.Value = matA(3) + 64
        If NofR > 3 Then HScrollBar8.Value = matA(4) + 64
        If NofR > 4 Then HScrollBar10.Value = matA(5) + 64
        If NofR = 6 Then HScrollBar12.Value = 90
        Rtotaler()
        ' Enter now presses Button1, which saves the proposal.
        AcceptButton = Button1
    End Sub


    ''' <summary>
    ''' Tooltips take their text from langL when the pointer rests on a button.
    ''' </summary>
    Private Sub Button1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseHover
        ToolTip1.SetToolTip(Button1, langL(1772, 1))
    End Sub

    Private Sub Button2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.MouseHover
        ToolTip1.SetToolTip(Button2, langL(1773, 1))
    End Sub

    Private Sub Button3_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.MouseHover
        ToolTip1.SetToolTip(Button3, langL(1774, 1))
    End Sub

    Private Sub Button4_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.MouseHover
        ToolTip1.SetToolTip(Button4, langL(1775, 1))
    End Sub

    Private Sub Button6_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.MouseHover
        ToolTip1.SetToolTip(Button6, langL(1266, 1))
    End Sub

    Private Sub Button7_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.MouseHover
        ToolTip1.SetToolTip(Button7, langL(1265, 1))
    End Sub

    ''' <summary>
    ''' Range 1 always starts at A: any change is forced back to 65. Its end bar is reset to 66,
    ''' which sets off the chain through the later bars.
    ''' </summary>
    Private Sub HScrollBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScrollBar1.ValueChanged
        On Error Resume Next
        With HScrollBar1
            .Value = 65
            Label1.Text = Chr(.Value)
            HScrollBar2.Value = .Value + 1
        End With
    End Sub

    ''' <summary>
    ''' The end of range 5 may not fall below its start. The start of range 6 follows at end + 1, or
    ''' 90 when range 5 ends at Z, and group 6 shows only when range 5 stops before Z.
    ''' </summary>
    Private Sub HScrollBar10_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScrollBar10.ValueChanged
        On Error Resume Next
        With HScrollBar10
            If .Value < HScrollBar9.Value Then .Value = HScrollBar9.Value
            Label10.Text = Chr(.Value)
            If .Value < 90 Then HScrollBar11.Value = .Value + 1 Else HScrollBar11.Value = 90
            If .Value = 90 Then
                GroupBox6.Visible = False
            Else
                GroupBox6.Visible = True
            End If
        End With

        Rtotaler()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The last range always ends at Z, so any change is forced back to 90.
    ''' </summary>
    Private Sub HScrollBar12_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScrollBar12.ValueChanged
        On Error Resume Next
        With HScrollBar12
            .Value = 90
            Label12.Text = Chr(.Value)
        End With
    End Sub

    ''' <summary>
    ''' The start of range 6 stays one letter after the end of range 5 while that end is before Z.
    ''' </summary>
    Private Sub HScrollBar11_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScrollBar11.ValueChanged
        On Error Resume Next
        With HScrollBar11
            If .Value <> HScrollBar10.Value + 1 AndAlso HScrollBar10.Value < 90 Then
                .Value = HScrollBar10.Value + 1
            End If
            Label11.Text = Chr(.Value)
        End With

        Rtotaler()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The end of range 1 must lie after its start. A lower value is raised to start + 1, which
    ''' runs this handler again with the raised value and sets the label. At Z groups 2 to 6 hide;
    ''' otherwise all show, and the later handlers hide them again as their bars require.
    ''' </summary>
    Private Sub HscrollBar2_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScrollBar2.ValueChanged
        On Error Resume Next
        With HScrollBar2
            If .Value > HScrollBar1.Value Then
                Label2.Text = Chr(.Value)
            Else
                .Value = HScrollBar1.Value + 1
            End If
            If .Value < 90 Then HScrollBar3.Value = .Value + 1
            If .Value = 90 Then
                GroupBox2.Visible = False
                GroupBox3.Visible = False
                GroupBox4.Visible = False
                GroupBox5.Visible = False
                GroupBox6.Visible = False

            Else
                GroupBox2.Visible = True
                GroupBox3.Visible = True
                GroupBox4.Visible = True
                GroupBox5.Visible = True
                GroupBox6.Visible = True
            End If
        End With

        Rtotaler()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' The start of range 2 is pinned to one after the end of range 1, and it pushes the end of
    ''' range 2 to one letter later, e.g. an end of 72 (H) gives a start of 73 (I) and an end of 74
    ''' (J).
    ''' </summary>
    Private Sub HscrollBar3_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScrollBar3.ValueChanged
        On Error Resume Next
        With HScrollBar3
            If .Value <> HScrollBar2.Value + 1 AndAlso HScrollBar2.Value < 90 Then
                .Value = HScrollBar2.Value + 1
            End If
            Label3.Text = Chr(.Value)
            If .Value < 90 Then HScrollBar4.Value = .Value + 1 Else HScrollBar4.Value = 90
        End With
    End Sub
    ''' <summary>
    ''' The end of range 2 may equal its start, so a range can be a single letter. The next start
    ''' follows at end + 1 while the end is before Z.
    ''' </summary>
    Private Sub HscrollBar4_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScrollBar4.ValueChanged
        On Error Resume Next
        With HScrollBar4
            If .Value < HScrollBar3.Value Then .Value = HScrollBar3.Value
            Label4.Text = Chr(.Value)
            If .Value < 90 Then HScrollBar5.Value = .Value + 1
            If .Value = 90 Then
                GroupBox3.Visible = False
                GroupBox4.Visible = False
                GroupBox5.Visible = False
                GroupBox6.Visible = False
            Else
                GroupBox3.Visible = True
                GroupBox4.Visible = True
                GroupBox5.Visible = True
                GroupBox6.Visible = True
            End If
        End With

        Rtotaler()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Unlike the end-bar handlers, this one has no branch that shows groups again; that is left to
    ''' HScrollBar6, which this handler moves.
    ''' </summary>
    Private Sub HscrollBar5_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScrollBar5.ValueChanged
        On Error Resume Next
        With HScrollBar5
            If .Value <> HScrollBar4.Value + 1 AndAlso HScrollBar4.Value < 90 Then
                .Value = HScrollBar4.Value + 1
            End If
            Label5.Text = Chr(.Value)
            If .Value < 90 Then HScrollBar6.Value = .Value + 1 Else HScrollBar6.Value = 90
            If .Value = 90 Then
                GroupBox4.Visible = False
                GroupBox5.Visible = False
                GroupBox6.Visible = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' At 89 (Y) the next range starts at Z through HScrollBar7 = 90, and groups 5 and 6 are also
    ''' hidden.
    ''' </summary>
    Private Sub HscrollBar6_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScrollBar6.ValueChanged
        On Error Resume Next
        With HScrollBar6
            If .Value < HScrollBar5.Value Then .Value = HScrollBar5.Value
            Label6.Text = Chr(.Value)
            If .Value < 90 Then HScrollBar7.Value = .Value + 1 Else HScrollBar7.Value = 90
            If .Value = 90 Then
                GroupBox4.Visible = False
                GroupBox5.Visible = False
                GroupBox6.Visible = False
            Else
                GroupBox4.Visible = True
                GroupBox5.Visible = True
                GroupBox6.Visible = True
            End If
            If .Value = 89 Then
                GroupBox5.Visible = False
                GroupBox6.Visible = False
            End If
        End With

        Rtotaler()
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' The start of range 4 follows the end of range 3; at Z, groups 5 and 6 are hidden.
    ''' </summary>
    Private Sub HscrollBar7_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScrollBar7.ValueChanged
        On Error Resume Next
        With HScrollBar7
            If .Value <> HScrollBar6.Value + 1 AndAlso HScrollBar6.Value < 90 Then
                .Value = HScrollBar6.Value + 1
            End If
            Label7.Text = Chr(.Value)
            If .Value < 90 Then HScrollBar8.Value = .Value + 1 Else HScrollBar8.Value = 90
            If .Value = 90 Then
                GroupBox5.Visible = False
                GroupBox6.Visible = False
            End If
        End With

    End Sub

    ''' <summary>
    ''' At 89 (Y) or 90 the next start becomes 90. At 89 group 6 is hidden and range 5 is Z alone.
    ''' </summary>
    Private Sub HscrollBar8_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScrollBar8.ValueChanged
        On Error Resume Next
        With HScrollBar8
            If .Value < HScrollBar7.Value Then .Value = HScrollBar7.Value
            Label8.Text = Chr(.Value)
            If .Value < 89 Then HScrollBar9.Value = .Value + 1 Else HScrollBar9.Value = 90
            If .Value = 90 Then
                GroupBox5.Visible = False
                GroupBox6.Visible = False
            Else
                GroupBox5.Visible = True
                GroupBox6.Visible = True
            End If
            If .Value = 89 Then
                GroupBox6.Visible = False
            End If
        End With

    End Sub

    ''' <summary>
    ''' The start of range 5 follows the end of range 4, and it moves the end of range 5 to at least
    ''' one letter later or to Z.
    ''' </summary>
    Private Sub HscrollBar9_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScrollBar9.ValueChanged
        On Error Resume Next
        With HScrollBar9
            If .Value <> HScrollBar8.Value + 1 AndAlso HScrollBar8.Value < 90 Then
                .Value = HScrollBar8.Value + 1
            End If
            Label9.Text = Chr(.Value)
            If .Value < 90 Then HScrollBar10.Value = .Value + 1 Else HScrollBar10.Value = 90
            If .Value = 90 Then
                GroupBox6.Visible = False
            End If
        End With

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A click on the form's background gives the focus back to the form.
    ''' </summary>
    Private Sub frmFixedRanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Escape closes the form without saving, and Handled stops further processing of the key.
    ''' </summary>
    Private Sub frmFixedRanges_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Reads the event's saved name ranges (fileFNR, as SaveFixedRanges writes them) back into
    ''' nRanges and fnr and makes their letter lists; without the file there are no ranges.
    ''' </summary>
    Private Sub LoadFixedRanges()
        ReDim fnr(13)
        nRanges = 0
        If Not IO.File.Exists(fileFNR(nx)) Then Exit Sub
        ' Reads nRanges and then fnr(1) to fnr(12) in the order SaveFixedRanges writes them, so
        ' the two methods must change together.
        Dim f As Integer = FreeFile()
        FileOpen(f, fileFNR(nx), OpenMode.Input)
        Input(f, nRanges)
        For i As Integer = 1 To 12
            Input(f, fnr(i))
        Next
        FileClose(f)
        FixNameRange = nRanges > 0
        MakeFixedRanges()
    End Sub

    ''' <summary>
    ''' Writes nRanges and the twelve range bounds fnr(1 to 12) to the event's file fileFNR.
    ''' </summary>
    Private Sub SaveFixedRanges()
        Dim f As Integer = FreeFile()
        ' OpenMode.Output replaces any existing file, and Write separates the values with commas
        ' so that Input can read them back.
        FileOpen(f, fileFNR(nx), OpenMode.Output)
        Write(f, nRanges)
        For i As Integer = 1 To 12
            Write(f, fnr(i))
        Next
        FileClose(f)
    End Sub

    ''' <summary>
    ''' Makes nrange1 to nrange6 from fnr: the letters of range k, from Chr(fnr(2k - 1)) to
    ''' Chr(fnr(2k)), in slots 1 to their count and one empty slot after them, since the prints
    ''' read slots 1 to UBound - 1. A range past nRanges gets no letters.
    ''' </summary>
    Private Sub MakeFixedRanges()
        Dim letters() As String
        For k As Integer = 1 To 6
            If k <= nRanges Then
                ReDim letters(fnr(2 * k) - fnr(2 * k - 1) + 2)
                For c As Integer = fnr(2 * k - 1) To fnr(2 * k)
                    letters(c - fnr(2 * k - 1) + 1) = Chr(c)
                Next
            Else
                ' Slots 0 and 1 both stay empty, so a reader of slots 1 to UBound - 1 finds no
                ' letters.
                ReDim letters(1)
            End If
            Select Case k
                Case 1 : nrange1 = letters
                Case 2 : nrange2 = letters
                Case 3 : nrange3 = letters
                Case 4 : nrange4 = letters
                Case 5 : nrange5 = letters
                Case 6 : nrange6 = letters
            End Select
        Next
    End Sub
End Class
