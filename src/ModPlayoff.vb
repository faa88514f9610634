Option Strict Off
Option Explicit On

''' <summary>
''' Playoff brackets. selim(nx, row, column) holds the bracket: playoff round k (1 to 5) uses
''' column 3k - 2 for the match number (odd rows), 3k - 1 for the entry and 3k for the games it
''' won; rows 1 to selimasp / 2^(k-1) are its entries, and rows 2t - 1 and 2t meet at table t of
''' round ar + k. An 8-entry bracket with a third-place match (POthird) plays it in rows 3 and 4
''' of round 3.
''' </summary>
Module ModPlayoff

    ''' <summary>
    ''' Removes the playoff: its matches, the seating and bracket files, the bracket and the
    ''' playoff counters; entries put out of the playoff (Status 78) are in play again.
    ''' </summary>
    Public Sub DeletePlayoff()
        Dim i, z As Integer
        If nx = 0 Then Exit Sub
        For i = 1 To FO(nx).POar
            If FO(nx).ar + i <= MaxRounds Then ClearRound(FO(nx).ar + i)
        Next
        For i = 1 To 32
            For z = 1 To 15
                selim(nx, i, z) = 0
            Next z
        Next i
        For i = 1 To asp(nx)
            If Players(i).Status = 78 Then Players(i).Status = 0
        Next
        If FO(nx).Team Then
            For i = 1 To FO(nx).teams
                If Team(i).Status = 78 Then Team(i).Status = 0
            Next
        End If
        selimasp(nx) = 0
        FO(nx).POar = 0
        FO(nx).POProgram = 0
        FO(nx).POKampf = 0
        System.IO.File.Delete(swissdir & FO(nx).ident & "sepo.dat")
        System.IO.File.Delete(fileselim(nx))
        SaveFO()
        SaveMatches()
        SaveOpponents()
        SavePlayers()
        If FO(nx).Team Then SaveTeams()
    End Sub

    ''' <summary>
    ''' Brings the bracket up to the results entered for the playoff rounds: the games of each
    ''' table go into the winners' column, and POKampf becomes the last playoff round whose
    ''' matches all have a winner.
    ''' </summary>
    Public Sub PlayoffResults()
        Dim k, t, r, a, b, rows As Integer
        If nx = 0 OrElse FO(nx).POar = 0 OrElse selimasp(nx) < 2 Then Exit Sub
        FO(nx).POKampf = 0
        For k = 1 To FO(nx).POProgram
            r = FO(nx).ar + k
            rows = PlayoffRows(k)
            Dim decided As Boolean = True
            For t = 1 To rows \ 2
                If TableEntries(r, t, a, b) Then
                    If FO(nx).Team Then
                        selim(nx, 2 * t - 1, 3 * k) = TMatches(nx, t, r).ma : selim(nx, 2 * t, 3 * k) = TMatches(nx, t, r).mb
                    Else
                        selim(nx, 2 * t - 1, 3 * k) = Matches(nx, t, r).da : selim(nx, 2 * t, 3 * k) = Matches(nx, t, r).db
                    End If
                End If
                If selim(nx, 2 * t - 1, 3 * k) = selim(nx, 2 * t, 3 * k) Then decided = False
            Next
            If decided AndAlso FO(nx).POKampf = k - 1 Then FO(nx).POKampf = k
        Next
        SaveSelim()
        SaveFO()
    End Sub

    ''' <summary>Rows of playoff round k: its entries, with a third-place match's two.</summary>
    Friend Function PlayoffRows(ByVal k As Integer) As Integer
        PlayoffRows = selimasp(nx) \ CInt(2 ^ (k - 1))
        If k = 3 AndAlso selimasp(nx) = 8 AndAlso FO(nx).POthird Then PlayoffRows = 4
    End Function

    ''' <summary>The winner (True) or loser of rows m and m + 1 of playoff round k.</summary>
    Friend Function PlayoffSide(ByVal m As Integer, ByVal k As Integer, ByVal winner As Boolean) As Integer
        If (selim(nx, m, 3 * k) > selim(nx, m + 1, 3 * k)) = winner Then Return selim(nx, m, 3 * k - 1)
        Return selim(nx, m + 1, 3 * k - 1)
    End Function

    ''' <summary>Writes the bracket file: selimasp, then 32 rows of 15 values.</summary>
    Friend Sub SaveSelim()
        Dim q, m, z As Integer
        q = FreeFile()
        FileOpen(q, fileselim(nx), OpenMode.Output)
        Print(q, selimasp(nx) & vbCrLf)
        For m = 1 To 32
            For z = 1 To 14
                Write(q, selim(nx, m, z))
            Next z
            Print(q, selim(nx, m, 15) & vbCrLf)
        Next m
        FileClose(q)
    End Sub
End Module

Partial Module Module4
    ''' <summary>
    ''' The text of Print Brackets: each playoff round with its matches, the games won and the
    ''' winner of the final.
    ''' </summary>
    Public Sub pPrintBracketslist()
        Dim k, m, rows, a, b As Integer
        Dim s As String
        FirstLine()
        s = linie & vbCrLf & langL(1937, 1) & vbCrLf
        For k = 1 To FO(nx).POar
            s = s & vbCrLf & langL(41, 1) & (FO(nx).ar + k) & vbCrLf
            rows = PlayoffRows(k)
            For m = 1 To rows - 1 Step 2
                a = selim(nx, m, 3 * k - 1) : b = selim(nx, m + 1, 3 * k - 1)
                If a > 0 OrElse b > 0 Then
                    s = s & String.Format("{0,4} {1,-28} {2,2} - {3,-2} {4}", (m + 1) \ 2, BracketName(a), selim(nx, m, 3 * k), selim(nx, m + 1, 3 * k), BracketName(b)) & vbCrLf
                End If
            Next
        Next
        If FO(nx).POKampf = FO(nx).POar AndAlso FO(nx).POar > 0 Then
            s = s & vbCrLf & langL(93, 1) & " " & BracketName(PlayoffSide(1, FO(nx).POar, True)) & vbCrLf
        End If
        rbox.Text = s
    End Sub

    Private Function BracketName(ByVal e As Integer) As String
        If e <= 0 Then Return ""
        If FO(nx).Team Then Return Team(e).TeamName
        Return Players(e).FullName
    End Function
End Module
