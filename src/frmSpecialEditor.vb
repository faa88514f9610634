Option Strict Off
Option Explicit On
''' <summary>
''' Edit > Special Editor: the results entry of frmResult1 for any round paired so far, chosen in
''' ComboBox1; the grid lists every table of that round with its result, and entering a table
''' again corrects it. The standings are computed anew from the changed round.
''' </summary>
Public Class frmSpecialEditor
    Inherits frmResult1

    Protected Overrides Function EditRound() As Integer
        Return ComboBox1.SelectedIndex + 1
    End Function

    Protected Overrides Function ListedTables(ByVal r As Integer) As List(Of Integer)
        Dim a, b As Integer
        Return Enumerable.Range(1, TableCount()).Where(Function(t) TableEntries(r, t, a, b)).ToList()
    End Function

    Private Sub frmSpecialEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        For r As Integer = 1 To FO(nx).program
            ComboBox1.Items.Add(langL(41, 1) & r)
        Next
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = ComboBox1.Items.Count - 1
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        FillTables()
    End Sub

    Private Sub frmSpecialEditor_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fSpecialEditor = Nothing
    End Sub
End Class
