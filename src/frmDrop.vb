Option Strict Off
Option Explicit On

''' <summary>
''' Drops of the round being played, as a result card gives them: a dropped player plays this round
''' and is not paired after it (Drop = program, Status = 1). Only a drop of this round can be taken
''' back here; older ones are re-entered on the Players screen. A client has no drop window (Daddy's
''' mnuDrops): it drops on the result card.
''' </summary>
Public Class frmDrop

    Private Sub frmDrop_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = 10 : Me.Top = 10
        Me.Text = Me.Text & " - " & langL(41, 1) & FO(nx).program
        FillLists()
    End Sub

    Private Sub frmDrop_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fDrop = Nothing
    End Sub

    ''' <summary>Each row is the player's name and, in brackets, his number.</summary>
    Private Sub FillLists()
        ListBox1.Items.Clear() : ListBox2.Items.Clear()
        For i As Integer = 1 To asp(nx)
            With Players(i)
                If .Enrolled = 1 AndAlso .Status = 0 Then ListBox1.Items.Add(.FullName & " (" & i & ")")
                If .Enrolled = 1 AndAlso .Status = 1 AndAlso .Drop = FO(nx).program Then ListBox2.Items.Add(.FullName & " (" & i & ")")
            End With
        Next
    End Sub

    Private Function Chosen(ByVal l As ListBox) As Integer
        If l.SelectedIndex < 0 Then Return 0
        Return Val(Mid(l.Text, InStrRev(l.Text, "(") + 1))
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer = Chosen(ListBox1)
        If i = 0 Then System.Media.SystemSounds.Beep.Play() : Exit Sub
        Players(i).Drop = FO(nx).program
        Players(i).Status = 1
        Saved()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim i As Integer = Chosen(ListBox2)
        If i = 0 Then System.Media.SystemSounds.Beep.Play() : Exit Sub
        Players(i).Drop = 0
        Players(i).Status = 0
        Saved()
    End Sub

    Private Sub Saved()
        SavePlayers()
        Count_Players()
        FillLists()
    End Sub

    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        Button1.PerformClick()
    End Sub

    Private Sub ListBox2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.DoubleClick
        Button3.PerformClick()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
