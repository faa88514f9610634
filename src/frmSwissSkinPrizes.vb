''' <summary>
''' Edit > Swiss Skin Format Prizes: the skins of a Swiss Skin event, for each round the prize
''' money that a match won and a match drawn pay (SkinPrize), kept in the event's file 320, which
''' SwissSkinUpdate reads to give each player his Prizes.
''' </summary>
Public Class frmSwissSkinPrizes

    Private Sub frmSwissSkinPrizes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = H1.mnuSwissSkin.Text
        Label1.Text = langL(2183, 1)
        DataGridView1.Columns(0).HeaderText = langL(41, 1).Trim
        DataGridView1.Columns(1).HeaderText = langL(2184, 1)
        DataGridView1.Columns(2).HeaderText = langL(2185, 1)
        Button1.Text = langL(651, 1)
        Button2.Text = langL(652, 1)
        LoadSkinPrizes()
        DataGridView1.Rows.Clear()
        For r As Integer = 1 To Math.Min(FO(nx).ar, MaxRounds)
            DataGridView1.Rows.Add(r, SkinPrize(r, 1), SkinPrize(r, 2))
        Next
    End Sub

    ''' <summary>Save: the skins of every round to the event's file, and the players' Prizes anew.</summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim f As Integer = FreeFile()
        DataGridView1.EndEdit()
        FileOpen(f, swissdir & strTourns(nx) & "320.dat", OpenMode.Output)
        For Each row As DataGridViewRow In DataGridView1.Rows
            WriteLine(f, CInt(row.Cells(0).Value), CInt(Val(row.Cells(1).Value)), CInt(Val(row.Cells(2).Value)))
        Next
        FileClose(f)
        SwissSkinUpdate()
        SavePlayers()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmSwissSkinPrizes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fSwissSkinPrizes = Nothing
    End Sub
End Class
