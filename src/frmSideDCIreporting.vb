Option Strict Off
Option Explicit On

Imports System.Xml

''' <summary>
''' Perform > DCI Electronic Reporting of side events: writes the completed tournaments (status 2)
''' of the open side event to SEdir as "REP-" plus its ident plus ".xml", one event element each, in
''' the elements of the tournaments' report (frmDCIupload): the players and judge, the players'
''' places, and the matches of the three bracket rounds.
''' </summary>
Public Class frmSideDCIreporting

    Private Sub frmSideDCIreporting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Completed tournaments are counted the same way Button1_Click counts them, so the label
        ' matches what a report would hold.
        Dim n As Integer
        For i As Integer = 1 To ast
            If SEturn(i).status = 2 Then n += 1
        Next
        Label1.Text = n & " completed tournaments of " & FOL.tnavn & " are reported."
        ' Prefills the coordinator PIN and the date that Button1_Click stored after the last
        ' successful report.
        If FOL.OrganizerPin > 0 Then TextBox1.Text = FOL.OrganizerPin.ToString
        If Len(FOL.MadeUpload) > 0 Then Label3.Text = "Last report: " & FOL.MadeUpload
    End Sub

    Private Sub frmSideDCIreporting_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fSideDCIreport = Nothing
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Val reads the trimmed text, so non-numeric input gives 0, which ValidPin then rules on.
        Dim coordinator As Long = Val(TextBox1.Text.Trim)
        Dim fnavn As String = SEdir & "REP-" & FOL.ident & ".xml"
        Dim events, matches As Integer
        If Not ValidPin(coordinator) Then
            MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
            TextBox1.Focus()
            Exit Sub
        End If
        For i As Integer = 1 To ast
            If SEturn(i).status = 2 Then events += 1
        Next
        ' Without a completed tournament no file is created, and a report written earlier stays as
        ' it was.
        If events = 0 Then MsgBox(langL(1514, 1), MsgBoxStyle.Information) : Exit Sub
        Try
            ' The writer creates or overwrites fnavn, and Using closes it even when writing
            ' throws; the Catch then returns before FOL is touched, so MadeUpload only records a
            ' write that finished.
            Using w As New XmlTextWriter(fnavn, System.Text.Encoding.UTF8)
                w.WriteStartDocument()
                w.WriteStartElement("eventupload")
                For i As Integer = 1 To ast
                    ' Each call adds the number of match elements it wrote for that tournament.
                    If SEturn(i).status = 2 Then matches += WriteEvent(w, i, coordinator)
                Next
                w.WriteEndElement()
                w.WriteEndDocument()
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
        FOL.OrganizerPin = coordinator
        FOL.MadeUpload = Format(Now, "yyyy-MM-dd")
        ' gem_Lfaste stores the coordinator PIN and the date, so the next Load shows them.
        gem_Lfaste()
        Label3.Text = fnavn
        MsgBox(events & " tournaments, " & matches & " matches: " & fnavn, MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Writes tournament t and returns the number of matches written. Seats 1 to 8 play the first
    ''' round in pairs, their winners sit in 9 to 12 for the second and 13 and 14 for the final;
    ''' column 5 marks the winner of a pair ("X"), a bye ("B") or a draw ("D").
    ''' </summary>
    Private Function WriteEvent(ByVal w As XmlTextWriter, ByVal t As Integer, ByVal coordinator As Long) As Integer
        ' The judge text holds a PIN in its first 10 characters and the name from character 12 on;
        ' a non-numeric start gives 0, and then no judge is written.
        Dim judge As Long = Val(Mid(SEturn(t).Judge, 1, 10))
        Dim started As Date = SEturn(t).StartingTime
        Dim places As New List(Of Long)
        Dim pin As Long
        Dim a, r, n As Integer
        w.WriteStartElement("event")
        ' For example, tournament 4 of an event with ident ABCD and no host event gets ABCD-4.
        If Len(FOL.hostevent) > 0 Then
            w.WriteAttributeString("sanctionnumber", FOL.hostevent & "-" & t)
        Else
            w.WriteAttributeString("sanctionnumber", FOL.ident & "-" & t)
        End If
        w.WriteAttributeString("gamecd", SEturn(t).format.ToString)
        w.WriteAttributeString("coordinator", coordinator.ToString)
        w.WriteAttributeString("headjudge", judge.ToString)
        w.WriteAttributeString("startdate", Format(started, "yyyy-MM-dd"))
        w.WriteAttributeString("multiformat", "false")
        w.WriteStartElement("participation")
        Person(w, coordinator, FOL.organizer)
        ' The coordinator is always listed; the judge is added only when nonzero and a different
        ' PIN, so no id appears twice.
        If judge > 0 AndAlso judge <> coordinator Then Person(w, judge, Mid(SEturn(t).Judge, 12))
        ' Only seats 1 to 8 are read, since the later seats hold these same players; with nsekvens
        ' set, columns 2 and 3 swap between first and last.
        For s As Integer = 1 To 8
            pin = Val(SEtdata(s, 1, t))
            If pin > 0 Then
                w.WriteStartElement("person")
                w.WriteAttributeString("id", pin.ToString)
                If FOL.nsekvens = 0 Then
                    w.WriteAttributeString("first", SEtdata(s, 2, t))
                    w.WriteAttributeString("last", SEtdata(s, 3, t))
                Else
                    w.WriteAttributeString("first", SEtdata(s, 3, t))
                    w.WriteAttributeString("last", SEtdata(s, 2, t))
                End If
                w.WriteEndElement()
            End If
        Next
        ' Places: the winner of the final, the other finalist, then those out in the second round,
        ' then those out in the first.
        If SEtdata(14, 5, t) = "X" OrElse SEtdata(14, 5, t) = "B" Then places.Add(Val(SEtdata(14, 1, t)))
        ' A player met again at a lower seat is skipped, so each PIN gets the place of its
        ' furthest seat; without an "X" or "B" on seat 14, seat 13 comes first.
        For Each s As Integer In New Integer() {13, 14, 9, 10, 11, 12, 1, 2, 3, 4, 5, 6, 7, 8}
            pin = Val(SEtdata(s, 1, t))
            If pin > 0 AndAlso Not places.Contains(pin) Then places.Add(pin)
        Next
        w.WriteStartElement("role")
        w.WriteAttributeString("cd", "PL")
        w.WriteAttributeString("type", "PA")
        For s As Integer = 0 To places.Count - 1
            w.WriteStartElement("ref")
            w.WriteAttributeString("person", places(s).ToString)
            ' seq is the 1-based place.
            w.WriteAttributeString("seq", (s + 1).ToString)
            w.WriteEndElement()
        Next
        w.WriteEndElement()
        If judge > 0 Then
            w.WriteStartElement("role")
            w.WriteAttributeString("cd", "JG")
            w.WriteAttributeString("type", "PA")
            w.WriteStartElement("ref")
            w.WriteAttributeString("person", judge.ToString)
            w.WriteAttributeString("seq", "1")
            w.WriteEndElement()
            w.WriteEndElement()
        End If
        w.WriteEndElement()
        w.WriteStartElement("matches")
        For r = 1 To 3
            w.WriteStartElement("round")
            w.WriteAttributeString("number", r.ToString)
            w.WriteAttributeString("gamecd", SEturn(t).format.ToString)
            ' Rounds are dated an hour apart from the start, so round 1 is at the starting time
            ' and round 3 two hours later.
            w.WriteAttributeString("date", Format(started.AddMinutes(60 * (r - 1)), "yyyy-MM-ddTHH:mm:ss"))
            w.WriteAttributeString("teamformat", "false")
            ' Choose gives the first seat of each pair: round 1 takes 1, 3, 5 and 7, round 2 takes
            ' 9 and 11, and round 3 only 13; each pairs seat a with a + 1.
            For a = Choose(r, 1, 9, 13) To Choose(r, 7, 11, 13) Step 2
                ' A pair with an empty seat writes no match.
                If Val(SEtdata(a, 1, t)) > 0 AndAlso Val(SEtdata(a + 1, 1, t)) > 0 Then
                    ' An "X" on the second seat makes its player the winner; otherwise an "X" on
                    ' the first seat wins for it, and a "D" on either seat is a draw. A pair with
                    ' no mark, or only "B", writes nothing and is not counted.
                    If SEtdata(a + 1, 5, t) = "X" Then
                        Match(w, SEtdata(a + 1, 1, t), SEtdata(a, 1, t), False) : n += 1
                    ElseIf SEtdata(a, 5, t) = "X" OrElse SEtdata(a, 5, t) = "D" OrElse SEtdata(a + 1, 5, t) = "D" Then
                        Match(w, SEtdata(a, 1, t), SEtdata(a + 1, 1, t), SEtdata(a, 5, t) <> "X") : n += 1
                    End If
                End If
            Next
            w.WriteEndElement()
        Next
        w.WriteEndElement()
        w.WriteEndElement()
        Return n
    End Function

    ''' <summary>
    ''' A match as adjudicated scoring reports it: 1-0-0 for a win, 0-0-1 for a draw.
    ''' </summary>
    Private Sub Match(ByVal w As XmlTextWriter, ByVal person As String, ByVal opponent As String, ByVal draw As Boolean)
        w.WriteStartElement("match")
        ' Val turns the seat text into a number, so leading zeros of a PIN are not written.
        w.WriteAttributeString("person", Val(person).ToString)
        w.WriteAttributeString("opponent", Val(opponent).ToString)
        ' The person is either the winner or one side of a draw, so loss is always 0.
        w.WriteAttributeString("outcome", If(draw, "2", "1"))
        w.WriteAttributeString("win", If(draw, "0", "1"))
        w.WriteAttributeString("loss", "0")
        w.WriteAttributeString("draw", If(draw, "1", "0"))
        w.WriteEndElement()
    End Sub

    ''' <summary>
    ''' A person whose name splits at its first space, as in the tournaments' report.
    ''' </summary>
    Private Sub Person(ByVal w As XmlTextWriter, ByVal id As Long, ByVal name As String)
        name = Trim(name)
        ' Example: a three-word name gives its first word as first and the other two as last; a
        ' single word goes to last, with first set to Unavailable.
        Dim dx As Integer = InStr(name, " ")
        w.WriteStartElement("person")
        w.WriteAttributeString("id", id.ToString)
        If dx = 0 Then
            w.WriteAttributeString("first", "Unavailable")
            w.WriteAttributeString("last", name)
        Else
            w.WriteAttributeString("first", Mid(name, 1, dx - 1))
            w.WriteAttributeString("last", Trim(Mid(name, dx + 1)))
        End If
        w.WriteEndElement()
    End Sub

    Private Sub frmSideDCIreporting_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes the window like Button2.
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
