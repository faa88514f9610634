Option Strict Off
Option Explicit On

Imports System.IO

''' <summary>
''' Edit > Import > Pre Registrations: adds the players of a text file to the event as
''' pre-registered (not enrolled), to be enrolled on the Players screen.
''' </summary>
Public Class frmPlayerImport

    Private Sub frmPlayerImport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = 50 : Me.Top = 50
        Me.Text = Me.Text & " - " & FO(nx).event_name
    End Sub

    Private Sub frmPlayerImport_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fImport1 = Nothing
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then TextBox1.Text = OpenFileDialog1.FileName
    End Sub

    ''' <summary>
    ''' One player a line, tab-separated: DCI number, first name, last name, then optionally the
    ''' country code and the byes. Lines without a number above 0 or without both names are
    ''' skipped, and so is a number (other than 1) that a player of the event already has, that
    ''' fails its check digit or that is the organizer's or head judge's, with the Players screen's
    ''' messages.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim f, i, imported, skipped As Integer
        Dim v() As String
        Dim pin As Long
        If Not File.Exists(TextBox1.Text) Then System.Media.SystemSounds.Beep.Play() : TextBox1.Focus() : Exit Sub
        f = FreeFile()
        FileOpen(f, TextBox1.Text, OpenMode.Input)
        Do Until EOF(f) OrElse asp(nx) >= MaxPlayers
            v = Replace(LineInput(f), Chr(34), "'").Split(vbTab)
            If UBound(v) >= 2 Then pin = Val(v(0)) Else pin = 0
            If pin < 1 OrElse Len(v(1).Trim) = 0 OrElse Len(v(2).Trim) = 0 Then skipped += 1 : Continue Do
            If pin <> 1 AndAlso Players.Take(asp(nx) + 1).Any(Function(p) p.Sanct = pin AndAlso p.Status < 99) Then skipped += 1 : Continue Do
            If pin <> 1 AndAlso Not ValidPin(pin) Then MsgBox(langL(1043, 1) & " " & pin, MsgBoxStyle.Exclamation) : skipped += 1 : Continue Do
            If Not TjekOrganizers(pin) Then skipped += 1 : Continue Do
            i = asp(nx) + 1
            Players(i) = New person
            With Players(i)
                .id = i
                .FirstName = tjek34(v(1).Trim)
                .LastName = tjek34(v(2).Trim)
                If Not FO(nx).nSekvens Then .FullName = Mid(.FirstName & " " & .LastName, 1, 28) Else .FullName = Mid(.LastName & ", " & .FirstName, 1, 28)
                If UBound(v) >= 3 Then .CountryCode = v(3).Trim.ToUpper Else .CountryCode = ""
                .Sanct = pin
                If pin = 1 Then .JOEnumber = "JOE" & Format(FO(nx).JOE, "000") : FO(nx).JOE += 1
                If UBound(v) >= 4 Then .Byes = Val(v(4)) : .PreRegByes = .Byes
                .ScCode = " " : .Clan = "" : .Field3 = "0" : .Field4 = "0"
            End With
            asp(nx) = i
            imported += 1
        Loop
        FileClose(f)
        SavePlayers()
        SaveFO()
        Count_Players()
        H1.mnuViewPreReg.Enabled = PreRegistered(nx) > 0
        H1.pmnuPreReg.Enabled = PreRegistered(nx) > 0
        TextBox2.Text = imported.ToString
        TextBox3.Text = skipped.ToString
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
