Option Strict Off
Option Explicit On

Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Called by Daddy_Load once MaxGames, MaxTourns, MaxRounds, MaxPlayers, MaxTeams and MaxPods
    ''' are set. Sets the check-digit weights, PodSize and the tiebreaker table, and allocates the
    ''' global arrays that are indexed before any routine of their own ReDims them. Every event
    ''' slot nx runs 1 to MaxTourns, every round 1 to MaxRounds; index 0 is allocated but unused.
    ''' </summary>
    Private Sub DCIRsetup()
        Dim i As Integer

        ' Check-digit weights for CheckDigit, ValidPin, MakeDigit and MakeDigit2: the last twelve
        ' primes under 100, and the last eight primes under 100.
        aPrims12 = New Integer() {43, 47, 53, 59, 61, 67, 71, 73, 79, 83, 89, 97}
        aPrims8 = New Integer() {61, 67, 71, 73, 79, 83, 89, 97}

        ' Pod(nx, pod, j): j = 1 player count, 2 to PodSize - 1 the 11 seats a pod has at most (pod
        ' pairing draws slots 2 to 12), (1, PodSize) the round the pods were made for; column 13
        ' is also frmMakePods's fill counter before it sets that round.
        PodSize = 13

        ' Tiebreaker codes 10 to 24 (FindTiebreakerValueD/I/String), searched from index 1.
        Dim tbS() As String = {"CMWP", "CGWP", "OMWP", "OGWP", "OOMWP", "OOGWP", "DOMWP", "DCMWP", _
                               "DCS", "VP", "VPS", "RtgT", "RtgN", "RSDF", "TSDF"}
        Dim tbL() As String = {"Match-win percentage", "Game-win percentage", _
                               "Opponents' match-win percentage", "Opponents' game-win percentage", _
                               "Opponents' opponents' match-win percentage", "Opponents' opponents' game-win percentage", _
                               "Defeated opponents' match-win percentage", "Match-win percentage against tied opponents", _
                               "Defeated all tied opponents (1 or 0)", "Victory points", "Victory points summary", _
                               "Ratings Set 1", "Ratings Set 2", "Round score differential", "Summary score differential"}
        ReDim Tiebreakers(tbS.Length)
        For i = 1 To tbS.Length
            Tiebreakers(i).id = 9 + i
            Tiebreakers(i).ShortName = tbS(i - 1)
            Tiebreakers(i).LongName = tbL(i - 1)
        Next

        ReDim Games(MaxGames)             ' ReadParameters fills 1 to the number of formats
        ReDim Statures(8)                 ' stature codes 1 to 8; ReadStatures grows it by UBound
        ReDim FTprizes(2), EvPrizes(2)    ' the program's own "no prizes" size
        ReDim Warning(0)                  ' UBound 0 = no warnings; Daddy.24 appends from 1
        ReDim Ratings(2)                  ' UBound > 2 means a rating file is loaded

        ' Per event
        ReDim FO(MaxTourns), strTourns(MaxTourns)
        ReDim asp(MaxTourns), Aktive(MaxTourns), Taktive(MaxTourns), Enrolled(MaxTourns)
        ReDim PreRegistered(MaxTourns), Pteams(MaxTourns), selimasp(MaxTourns)
        ReDim SeatRandomly(MaxTourns), ProlongedInclude(MaxTourns)
        ReDim LabelText(MaxTourns), UseLabelText(MaxTourns), UseLabelBarCode(MaxTourns)
        ReDim filefast(MaxTourns), filedelt(MaxTourns), fileteam(MaxTourns), filewarn(MaxTourns)
        ReDim filealert(MaxTourns), filelog(MaxTourns), filejudge(MaxTourns), fileseat(MaxTourns)
        ReDim filekamp(MaxTourns), filetkamp(MaxTourns), fileskem(MaxTourns), filetskem(MaxTourns)
        ReDim filepod(MaxTourns), fileselim(MaxTourns), FileFinish(MaxTourns), FileRisk(MaxTourns)
        ReDim FileRisk2(MaxTourns), fileFNR(MaxTourns), fileNotePad(MaxTourns), fileEvPrizes(MaxTourns)
        ReDim fileRatings(MaxTourns)

        ' Per event and round
        ReDim sTable(MaxTourns, MaxRounds), dciFormat(MaxTourns, MaxRounds)
        ReDim TimeStampPair(MaxTourns, MaxRounds)

        ' Players and teams; one spare slot (frmTeam shifts Team(B + 1) up to teams + 1)
        ReDim Players(MaxPlayers + 1), Team(MaxTeams + 1)
        ReDim AP(MaxPlayers + 1)          ' alerts per player, the size frmTeam gives it
        ReDim Accum1(MaxPlayers + 1)      ' ComputePT resizes it; Module4.8 may read it first

        ' Pairings (nx, match, round): at most one match per two entrants plus the bye
        ReDim Matches(MaxTourns, MaxPlayers \ 2 + 1, MaxRounds)
        ReDim TMatches(MaxTourns, MaxTeams \ 2 + 1, MaxRounds)
        ' Opponents (nx, player or team, round)
        ReDim Oppon(MaxTourns, MaxPlayers + 1, MaxRounds)
        ReDim Toppon(MaxTourns, MaxTeams + 1, MaxRounds)

        ' Standings (nx, rank, 1 points / 3 entry number)
        ReDim SMA(MaxTourns, MaxPlayers + 1, 3)
        ReDim Pod(MaxTourns, MaxPods + 1, PodSize + 1)
        ReDim selim(MaxTourns, 32, 15)    ' playoff bracket: 32 rows of 15 values
    End Sub
End Class
