Option Strict Off
Option Explicit On

''' <summary>
''' A new pre-registered team (Edit > Teams, Add): its name, country and one player for each seat.
''' The team and its players are not enrolled; the team screen lists them with the pre-registered
''' teams, from where they are enrolled.
''' </summary>
Public Class frmTeamN

    Private Sub frmTeamN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = 200 : Me.Top = 60
        If FO(nx).team_size < 3 Then Label8.Visible = False : TextBox11.Visible = False : TextBox12.Visible = False : TextBox13.Visible = False
        If Len(koord.CountryCode) > 1 Then TextBox2.Text = koord.CountryCode
    End Sub

    Private Sub frmTeamN_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        TeamNewLUN = False
        fTeamN = Nothing
    End Sub

    ''' <summary>The DCI number and names of seat s (1 to 3).</summary>
    Private Function Seat(ByVal s As Integer) As TextBox()
        Select Case s
            Case 1 : Return New TextBox() {TextBox5, TextBox6, TextBox7}
            Case 2 : Return New TextBox() {TextBox8, TextBox9, TextBox10}
            Case Else : Return New TextBox() {TextBox11, TextBox12, TextBox13}
        End Select
    End Function

    ''' <summary>
    ''' Checks every field the way the team screen checks a player (a DCI number of ten digits
    ''' with a right check digit, or 1; both names; no number twice), then adds the team.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim pins(3) As Long
        Dim t, i As Integer
        TextBox1.Text = TextBox1.Text.Trim
        If Len(TextBox1.Text) < 2 Then System.Media.SystemSounds.Beep.Play() : TextBox1.Focus() : Exit Sub
        TextBox2.Text = TextBox2.Text.Trim.ToUpper
        If Len(TextBox2.Text) < 2 OrElse Not ValidCountry(TextBox2.Text) Then
            MsgBox(langL(137, 1), MsgBoxStyle.Information) : TextBox2.Focus() : Exit Sub
        End If
        If FO(nx).teams + 1 > MaxTeams OrElse asp(nx) + FO(nx).team_size > MaxPlayers Then
            System.Media.SystemSounds.Beep.Play() : Exit Sub
        End If
        For s As Integer = 1 To FO(nx).team_size
            Dim f() As TextBox = Seat(s)
            f(0).Text = f(0).Text.Trim
            If Len(f(0).Text) = 8 AndAlso ValidPin(Val(f(0).Text)) Then f(0).Text = MakeDigit2(Val(f(0).Text)).ToString
            pins(s) = Val(f(0).Text)
            If pins(s) <> 1 AndAlso (Len(f(0).Text) <> 10 OrElse Not ValidPin(pins(s))) Then
                MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation) : f(0).Focus() : Exit Sub
            End If
            If Len(f(1).Text.Trim) = 0 Then f(1).Focus() : Exit Sub
            If Len(f(2).Text.Trim) = 0 Then f(2).Focus() : Exit Sub
            For j As Integer = 1 To s - 1
                If pins(j) = pins(s) AndAlso pins(s) <> 1 Then MsgBox(langL(361, 1), MsgBoxStyle.Information) : f(0).Focus() : Exit Sub
            Next
            If LonelyPin(pins(s)) > 0 Then f(0).Focus() : Exit Sub
        Next

        t = FO(nx).teams + 1
        Team(t) = New TeamData
        Team(t).id = t
        Team(t).TeamName = Replace(tjek34(TextBox1.Text), "&", " ")
        Team(t).Country = TextBox2.Text
        For s As Integer = 1 To FO(nx).team_size
            Dim f() As TextBox = Seat(s)
            i = asp(nx) + 1
            Players(i) = New person
            With Players(i)
                .id = i
                .FirstName = tjek34(f(1).Text.Trim)
                .LastName = tjek34(f(2).Text.Trim)
                If Not FO(nx).nSekvens Then .FullName = Mid(.FirstName & " " & .LastName, 1, 28) Else .FullName = Mid(.LastName & ", " & .FirstName, 1, 28)
                .CountryCode = Team(t).Country
                .Sanct = pins(s)
                If .Sanct = 1 Then .JOEnumber = "JOE" & Format(FO(nx).JOE, "000") : FO(nx).JOE += 1
                .ScCode = " " : .Clan = "" : .Field3 = "0" : .Field4 = "0"
                .Team = t
                .TeamSeed = s
            End With
            If s = 1 Then Team(t).p1 = i Else If s = 2 Then Team(t).p2 = i Else Team(t).p3 = i
            asp(nx) = i
        Next
        FO(nx).teams = t
        SavePlayers()
        SaveTeams()
        SaveFO()
        count_teams()
        Count_Players()
        For Each tb As TextBox In Controls.OfType(Of TextBox)()
            If tb IsNot TextBox2 Then tb.Text = ""
        Next
        If fTeam IsNot Nothing Then fTeam.fyld_list3()
        TextBox1.Focus()
    End Sub

    ''' <summary>The lookup window writes the numbers it finds into the empty seats here.</summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Len(koord.pin_dbname) < 2 Then
            MsgBox(langL(1970, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        TeamNewLUN = True
        If fLookUpName Is Nothing Then
            fLookUpName = New frmLookUpName
            fLookUpName.MdiParent = H1
        End If
        fLookUpName.Show()
        fLookUpName.Focus()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
