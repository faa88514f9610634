' A dialog that turns a total count and three sub-counts into a suggested value of 6 to 9 in
' TextBox5, entered by hand or filled from the shared Players data. The Activated handler enables
' Button4 only when the shared state allows filling. Load shows the form and clicks Button4 when
' it is enabled. Button4 counts the players, writes the four boxes and then clicks Button1 to
' validate and compute.
Imports System.Math
Imports System.Media
Imports VB = Microsoft.VisualBasic
Public Class frmGProunds

    Private Sub frmGProunds_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the shared fGProunds reference once the form closes, so it stops pointing at this
        ' instance.
        fGProunds = Nothing
    End Sub


    Private Sub frmGProunds_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Width = 336
        Height = 288
        ' Showing the form raises Activated, which sets Button4.Enabled before the auto-fill check
        ' at the end of Load.
        Me.Show()
        Label7.Text = langL(1903, 1)
        ' Only Label7 is always relabelled; the other captions keep their designer text unless LV
        ' is above 1.
        If LV > 1 Then
            Me.Text = langL(1904, 1)
            Button1.Text = langL(1198, 1)
            Button2.Text = langL(652, 1)
            Button3.Text = langL(1201, 1)
            Button4.Text = langL(1907, 1)
            Label1.Text = langL(1905, 1)
            Label2.Text = "1 " & langL(23, 1)
            Label3.Text = "2 " & langL(342, 1)
            Label4.Text = "3 " & langL(342, 1)
            Label5.Text = langL(1908, 1) & "1"
            Label6.Text = langL(1908, 1) & "2"
        End If
        Application.DoEvents()
        If Button4.Enabled Then Button4.PerformClick()

    End Sub

    Private Sub Button2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button2.Click


        Me.Close()

    End Sub

    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click

        On Error Resume Next
        Dim m As Double

        ' Val reads empty or non-numeric text as 0, so empty boxes fail here because 0 >= 0, and
        ' the focus goes to the offending box.
        If Val(TextBox2.Text) >= Val(TextBox1.Text) Then
            Media.SystemSounds.Beep.Play()
            TextBox2.Focus()
            Exit Sub
        End If
        If Val(TextBox3.Text) >= Val(TextBox1.Text) Then
            Media.SystemSounds.Beep.Play()
            TextBox3.Focus()
            Exit Sub
        End If
        If Val(TextBox4.Text) >= Val(TextBox1.Text) Then
            Media.SystemSounds.Beep.Play()
            TextBox4.Focus()
            Exit Sub
        End If
        ' The three sub-counts together may not exceed the total; all three are cleared so they
        ' are re-entered from TextBox2.
        If Val(TextBox1.Text) < Val(TextBox2.Text) + Val(TextBox3.Text) + Val(TextBox4.Text) Then
            Media.SystemSounds.Beep.Play()
            MsgBox(langL(1871, 1), MsgBoxStyle.Exclamation)
            TextBox2.Text = ""
            TextBox3.Text = ""
            TextBox4.Text = ""
            TextBox2.Focus()
            Exit Sub
        End If

        ' Weighted sum: with a total of 200 and sub-counts 10, 5 and 2, m = 200 + 5.6 + 11.9 +
        ' 6.94 = 224.44.
        m = Val(TextBox1.Text) + 0.56 * Val(TextBox2.Text) + 2.38 * Val(TextBox3.Text) + 3.47 * Val(TextBox4.Text)

        ' This check uses the raw total, not m; below 50, TextBox5 and TextBox6 keep their
        ' previous text.
        If Val(TextBox1.Text) < 50 Then
            MsgBox(langL(1872, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Bands are inclusive at the top, so m = 224.44 gives 6 and m = 256 still gives 6.
        If m <= 256 Then
            TextBox5.Text = "6"
        ElseIf m <= 512 Then
            TextBox5.Text = "7"
        ElseIf m <= 1024 Then
            TextBox5.Text = "8"
        Else
            TextBox5.Text = "9"
        End If

        ' TextBox6 is set to 6 whenever a result is produced, whatever m is.
        TextBox6.Text = "6"
        TextBox1.Focus()

    End Sub
    Private Sub Button3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button3.Click
        On Error Resume Next

        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
        TextBox4.Text = ""
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox1.Focus()

    End Sub

    Private Sub Button4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button4.Click
        On Error Resume Next

        Dim l As Integer
        Dim m As Integer
        Dim n As Integer
        Dim k As Integer

        Dim P1 As Integer
        Dim i As Integer
        ' Filling needs a positive nx and asp(nx) and none of the Team, BoardGame or Selim flags;
        ' Activated applies the same test.
        If nx <= 0 OrElse asp(nx) <= 0 OrElse FO(nx).Team OrElse FO(nx).BoardGame OrElse FO(nx).Selim Then P1 = 0 Else P1 = 1

        If P1 Then
            ' Scans Players from 1 to asp(nx), skipping Status 99 and anyone whose Enrolled is not
            ' 1; Byes of 1, 2 and 3 go to l, m and n, and any other value counts only toward k.
            For i = 1 To asp(nx)
                If Players(i).Status = 99 OrElse Players(i).Enrolled <> 1 Then P1 = 0 Else P1 = 1
                If P1 Then
                    k = k + 1
                    Select Case Players(i).Byes - 1
                        Case 0
                            l = l + 1
                        Case 1
                            m = m + 1
                        Case 2
                            n = n + 1
                    End Select
                End If
            Next i
            TextBox1.Text = k.ToString
            TextBox2.Text = l.ToString
            TextBox3.Text = m.ToString
            TextBox4.Text = n.ToString
            ' Runs the same validation and calculation as a manual click on the filled values.
            Button1.PerformClick()
        End If
    End Sub

    Private Sub frmGProunds_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' When Goodbye is set, the handler returns before touching Button4.
        If Goodbye Then Exit Sub
        On Error Resume Next
        Dim x1 As Integer
        If nx <= 0 OrElse asp(nx) <= 0 OrElse FO(nx).Team OrElse FO(nx).BoardGame OrElse FO(nx).Selim Then x1 = 0 Else x1 = 1
        If x1 Then
            Button4.Enabled = True
        Else
            Button4.Enabled = False
        End If
    End Sub

    Private Sub TextBox1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        ' Enter acts like Tab, moving to the next input.
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub TextBox2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TextBox3_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TextBox4_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown

        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            e.Handled = True
            ' TextBox4 is the last input, so Enter rewrites it through Val (for example "3abc"
            ' becomes "3") and then computes.
            TextBox4.Text = Val(TextBox4.Text).ToString
            System.Windows.Forms.Application.DoEvents()
            Button1.PerformClick()
        End If

    End Sub

    Private Sub frmGProunds_Click(sender As System.Object, e As System.EventArgs) Handles Me.Click
        Me.Focus()
    End Sub

    Private Sub frmGProunds_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form; this only fires if the form receives key events.
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            e.Handled = True
            Me.Close()
        End If
    End Sub

End Class
