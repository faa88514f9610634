''' <summary>
''' File > Round Clock: counts the round's time down, from the minutes set, in minutes and seconds.
''' Start runs it and Stop holds it; Reset sets it back to the minutes. At 0:00 it beeps and shows
''' the time in red. The window stays open when another event is opened.
''' </summary>
Public Class frmKlokke
    ''' <summary>The time still to run while the clock is held.</summary>
    Private remaining As TimeSpan
    ''' <summary>When the running clock reaches 0:00.</summary>
    Private ends As Date

    Private Sub frmKlokke_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = H1.mnuClock.Text
        Label2.Text = langL(2181, 1)
        Button1.Text = langL(1012, 1)
        Button2.Text = langL(472, 1)
        Button2.PerformClick()
    End Sub

    ''' <summary>Start, or Stop while it runs.</summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If Timer1.Enabled Then
            Timer1.Stop()
            remaining = ends - Date.Now
            Button1.Text = langL(1012, 1)
        ElseIf remaining > TimeSpan.Zero Then
            ends = Date.Now + remaining
            Timer1.Start()
            Button1.Text = langL(2182, 1)
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Timer1.Stop()
        Button1.Text = langL(1012, 1)
        remaining = TimeSpan.FromMinutes(Math.Max(0, Val(TextBox1.Text)))
        Label1.ForeColor = SystemColors.ControlText
        ShowTime(remaining)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim left As TimeSpan = ends - Date.Now
        If left <= TimeSpan.Zero Then
            Timer1.Stop()
            remaining = TimeSpan.Zero
            left = TimeSpan.Zero
            Button1.Text = langL(1012, 1)
            Label1.ForeColor = Color.Red
            Beep()
        End If
        ShowTime(left)
    End Sub

    ''' <summary>Shows a time in whole minutes and seconds, rounded up: 49:59.2 shows 50:00.</summary>
    Private Sub ShowTime(ByVal t As TimeSpan)
        Dim s As Integer = CInt(Math.Ceiling(t.TotalSeconds))
        Label1.Text = (s \ 60).ToString("00") & ":" & (s Mod 60).ToString("00")
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Button2.PerformClick()
        End If
    End Sub

    Private Sub frmKlokke_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Timer1.Stop()
        fKlokke = Nothing
    End Sub
End Class
