Option Strict Off
Option Explicit On
''' <summary>
''' View > Re-Pairings: the tables of rounds 2 to the current one whose two players had met in an
''' earlier round (the pod pairing makes such pairings when a pod leaves no other choice), with
''' the round they met in.
''' </summary>
Public Class frmRepairings

    Private Sub frmRepairings_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Dim r, t, a, b, q As Integer
        If Goodbye Then Exit Sub
        Me.Text = H1.mnuRepair.Text
        ListBox1.Items.Clear()
        For r = 2 To FO(nx).program
            For t = 1 To TableCount()
                If TableEntries(r, t, a, b) AndAlso HaveMet(a, b, r) Then
                    q = Enumerable.Range(1, r - 1).First(Function(x) Opp(a, x) = b)
                    ListBox1.Items.Add(langL(41, 1) & r & "  " & langL(156, 1) & " " & TableNo(r, t) & ":  " & String.Format("{0,4}", a) & " " & EntryName(a) & " - " & String.Format("{0,4}", b) & " " & EntryName(b) & "  (" & langL(41, 1) & q & ")")
                End If
            Next
        Next
        If ListBox1.Items.Count = 0 Then ListBox1.Items.Add(langL(438, 1) & "0")
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frmRepairings_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fRepairings = Nothing
    End Sub
End Class
