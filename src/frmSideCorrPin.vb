Option Strict Off
Option Explicit On

''' <summary>
''' Perform > Global PIN Correction: replaces a wrong PIN in every seat of every tournament of the
''' open side event.
''' </summary>
Public Class frmSideCorrPin

    Private Sub frmSideCorrPin_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fCorrPin = Nothing
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim wrong, right As Long
        Dim n As Integer
        wrong = Val(TextBox1.Text.Trim)
        right = Val(TextBox2.Text.Trim)
        If wrong <= 0 Then TextBox1.Focus() : Exit Sub
        ' The correct PIN is taken as player entry takes it: ten digits as typed, eight digits and
        ' four to seven digits get their check digits.
        Select Case Len(right.ToString)
            Case 10
                If Not ValidPin(right) Then right = 0
            Case 8
                If ValidPin(right) Then right = MakeDigit2(right) Else right = 0
            Case 4 To 7
                right = MakeDigit2(MakeDigit(right))
            Case Else
                right = 0
        End Select
        If right = 0 Then
            MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
            TextBox2.Focus()
            Exit Sub
        End If
        For i As Integer = 1 To ast
            For s As Integer = 1 To 14
                If Val(SEtdata(s, 1, i)) = wrong Then SEtdata(s, 1, i) = right.ToString : n += 1
            Next
        Next
        If n = 0 Then
            MsgBox(wrong & " was not found in the side events.", MsgBoxStyle.Information)
            TextBox1.Focus()
            Exit Sub
        End If
        gem_Ldelt()
        ' The window of the open tournament shows the seats from SEtdata again.
        If fSideMain2 IsNot Nothing Then fSideMain2.read_deltS()
        MsgBox(n & " seats changed from " & wrong & " to " & right & ".", MsgBoxStyle.Information)
        TextBox1.Text = "" : TextBox2.Text = ""
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmSideCorrPin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
