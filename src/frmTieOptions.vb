''' <summary>
''' File > Tiebreaker Options (also offered after a cut): the points the current event gives for a
''' match, a bye and a game, and the values the tiebreakers count for a won or drawn match and game
''' (ModCompute). Button1 saves them, Button2 closes without saving.
''' </summary>
Public Class frmTieOptions

    Private Function Boxes() As TextBox()
        Return New TextBox() {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox9, TextBox10, TextBox11}
    End Function

    Private Sub frmTieOptions_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        fTieOptions = Nothing
    End Sub

    Private Sub frmTieOptions_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.Text = H1.mnuTieOptions.Text
        Dim v() As Integer
        With FO(nx)
            v = New Integer() {.pmwon, .pmdrawn, .pmlost, .pover, .pdwon, .pddrawn, .pdlost, .tbmw, .tbmd, .tbdw, .tbdd}
        End With
        For i As Integer = 0 To UBound(v)
            Boxes()(i).Text = v(i).ToString
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim v(10) As Integer
        For i As Integer = 0 To 10
            Dim t As TextBox = Boxes()(i)
            If Not IsNumeric(t.Text) OrElse Val(t.Text) < 0 OrElse Val(t.Text) <> Int(Val(t.Text)) Then
                System.Media.SystemSounds.Beep.Play() : t.Focus() : Exit Sub
            End If
            v(i) = CInt(Val(t.Text))
        Next
        With FO(nx)
            .pmwon = v(0) : .pmdrawn = v(1) : .pmlost = v(2) : .pover = v(3)
            .pdwon = v(4) : .pddrawn = v(5) : .pdlost = v(6)
            .tbmw = v(7) : .tbmd = v(8) : .tbdw = v(9) : .tbdd = v(10)
        End With
        SaveFO()
        ' Standings are computed anew with the new values.
        CalcSwitch = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmTieOptions_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
