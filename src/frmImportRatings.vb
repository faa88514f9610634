Imports System.IO

''' <summary>
''' Edit > Import > Ratings and Perform > Calculate Awarded Byes, before the first pairings. A rating
''' file gives Ratings (kept in the event's file 327) and the event's players their two ratings; the
''' byes follow from the lowest ratings given for 1, 2 and 3 byes. Byes entered by hand
''' (PreRegByes) are never changed here.
''' </summary>
Public Class frmImportRatings

    Private Sub frmImportRatings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If FO(nx).Team Then GroupBox2.Enabled = UserConfig.TeamAwardedByes Else GroupBox2.Enabled = UserConfig.AwardedByes
    End Sub

    Private Sub frmImportRatings_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fImportRatings = Nothing
    End Sub

    Private Sub frmImportRatings_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim FileName As String
        Dim v() As String
        Dim r As RatingFile
        Dim read As New List(Of RatingFile)
        Dim i, k, f, updated, refused As Integer
        With OpenFileDialog1
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            FileName = .FileName
        End With
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        For Each line As String In File.ReadAllLines(FileName)
            If Len(line.Trim) = 0 Then Continue For
            v = line.Split(New Char() {CChar(vbTab), ","c})
            r = New RatingFile
            r.pin = CLng(Val(v(0)))
            If v.Length > 1 Then r.Rating1 = CInt(Val(v(1)))
            If v.Length > 2 Then r.Rating2 = CInt(Val(v(2)))
            If ValidPin(r.pin) Then read.Add(r) Else refused += 1
        Next
        ' The ratings take slots 1 to n and two empty slots follow, so that any file read makes
        ' UBound(Ratings) > 2, the sign of a loaded rating file.
        ReDim Ratings(read.Count + 2)
        f = FreeFile()
        FileOpen(f, fileRatings(nx), OpenMode.Output)
        For k = 1 To read.Count
            Ratings(k) = read(k - 1)
            PrintLine(f, Ratings(k).pin & vbTab & Ratings(k).Rating1 & vbTab & Ratings(k).Rating2)
        Next
        FileClose(f)
        For i = 1 To asp(nx)
            If Players(i).Sanct > 1 Then
                For k = 1 To read.Count
                    If Ratings(k).pin = Players(i).Sanct Then
                        Players(i).Rating1 = Ratings(k).Rating1
                        Players(i).Rating2 = Ratings(k).Rating2
                        updated += 1
                        Exit For
                    End If
                Next
            End If
        Next
        SavePlayers()
        ' A team's ratings are the averages of its rated members' ratings.
        If FO(nx).Team Then
            For i = 1 To FO(nx).teams
                Dim members() As Integer = {Team(i).p1, Team(i).p2, Team(i).p3}
                Dim n, s1, s2 As Integer
                n = 0 : s1 = 0 : s2 = 0
                For Each p As Integer In members
                    If p > 0 AndAlso (Players(p).Rating1 > 0 OrElse Players(p).Rating2 > 0) Then n += 1 : s1 += Players(p).Rating1 : s2 += Players(p).Rating2
                Next
                If n > 0 Then Team(i).Rating1 = CInt(s1 / n) : Team(i).Rating2 = CInt(s2 / n)
            Next
            SaveTeams()
        End If
        Me.Cursor = Cursors.Default
        MsgBox(updated & langL(1949, 1) & vbCrLf & read.Count & langL(1950, 1) & vbCrLf & refused & langL(1951, 1), MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' The byes that ratings earn: the most whose lowest rating, in either set, is reached. An
    ''' empty or zero box gives no byes.
    ''' </summary>
    Private Function ByesFor(ByVal rating1 As Integer, ByVal rating2 As Integer, ByVal lowest() As Integer) As Integer
        For k As Integer = 3 To 1 Step -1
            If (lowest(k) > 0 AndAlso rating1 >= lowest(k)) OrElse (lowest(k + 3) > 0 AndAlso rating2 >= lowest(k + 3)) Then Return k
        Next
        Return 0
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim lowest() As Integer = {0, CInt(Val(TextBox1.Text)), CInt(Val(TextBox2.Text)), CInt(Val(TextBox3.Text)), CInt(Val(TextBox4.Text)), CInt(Val(TextBox5.Text)), CInt(Val(TextBox6.Text))}
        Dim i, cnt As Integer
        If lowest.Max() <= 0 Then Media.SystemSounds.Beep.Play() : TextBox1.Focus() : Exit Sub
        If Not FO(nx).Team Then
            For i = 1 To asp(nx)
                If Players(i).Status <> 99 AndAlso Players(i).PreRegByes = 0 Then
                    Players(i).Byes = ByesFor(Players(i).Rating1, Players(i).Rating2, lowest)
                    If Players(i).Byes > 0 Then cnt += 1
                End If
            Next
            SavePlayers()
        Else
            For i = 1 To FO(nx).teams
                If Team(i).Status <> 99 AndAlso Team(i).PreRegByes = 0 Then
                    Team(i).Byes = ByesFor(Team(i).Rating1, Team(i).Rating2, lowest)
                    If Team(i).Byes > 0 Then cnt += 1
                End If
            Next
            SaveTeams()
        End If
        Label2.Text = langL(342, 1) & ": " & cnt
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
