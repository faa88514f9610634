''' <summary>
''' Pairing a round, entering its results and viewing them (issue 6). The event is set up in the
''' global arrays as the event files and the player entry leave it; those are other forms' jobs.
''' </summary>
Public Class PairingTests

    ''' <summary>Event slot 1: n players, or teams of teamSize players, of a games format.</summary>
    Private Shared Sub NewEvent(ByVal n As Integer, Optional ByVal teamSize As Integer = 0)
        Dim g As Integer = 1
        Do Until Games(g).ResultType = 1 AndAlso Games(g).WinnerMaxGames = 2 AndAlso Not Games(g).Team
            g += 1
        Loop
        nx = 1
        strTourns(1) = "TEST"
        Gfmtix = g
        FO(1) = New EventData With {.ident = "TEST", .event_name = "Test event", .format = Games(g).format, .ar = 5,
            .RT = 1, .pc = True, .pmwon = 3, .pmdrawn = 1, .pover = 3, .tbmw = 3, .tbmd = 1, .tbdw = 3, .tbdd = 1}
        asp(1) = n
        For i As Integer = 1 To n
            Players(i) = New person With {.id = i, .Enrolled = 1, .FirstName = "First" & i, .LastName = "Last" & i,
                                          .FullName = "Player " & Chr(64 + i), .Sanct = 1000 + i}
        Next
        If teamSize > 0 Then
            FO(1).Team = True
            FO(1).team_size = teamSize
            FO(1).teams = n \ teamSize
            For t As Integer = 1 To FO(1).teams
                Team(t) = New TeamData With {.id = t, .enrolled = 1, .TeamName = "Team " & t}
                For k As Integer = 1 To teamSize
                    Players((t - 1) * teamSize + k).Team = t
                    Players((t - 1) * teamSize + k).TeamSeed = k
                Next
            Next
        End If
    End Sub

    ''' <summary>Perform > Pairing and the Pair button of the Swiss pairing form.</summary>
    Private Shared Sub PairNext()
        H1.mnuPair.PerformClick()
        Application.DoEvents()
        fSwissP.Button1.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Edit > Results Entry: side A wins every open table of the current round 2-0.</summary>
    Private Shared Sub EnterAll()
        H1.mnuResults.PerformClick()
        Application.DoEvents()
        For Each t As Integer In OpenTables(FO(1).program)
            Enter(t, 2, 0, 0)
        Next
    End Sub

    Private Shared Sub Enter(ByVal t As Integer, ByVal a As Integer, ByVal b As Integer, ByVal d As Integer)
        R1.TextBox1.Text = CStr(TableNo(FO(1).program, t))
        R1.TextBox2.Text = CStr(a)
        R1.TextBox3.Text = CStr(b)
        R1.TextBox4.Text = CStr(d)
        R1.Button1.PerformClick()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub PairsThreeRoundsOfSevenWithoutRematchAndOneByeEach()
        Using run As New ProgramRun()
            run.Start()
            NewEvent(7)
            For r As Integer = 1 To 3
                PairNext()
                Assert.Equal(r, FO(1).program)
                Assert.Equal(0, FO(1).res - (r - 1))
                Dim byes As Integer = 0
                For p As Integer = 1 To 7
                    Dim o As Integer = Oppon(1, p, r).opponent
                    Assert.NotEqual(0, o)
                    If o = ByeNb Then
                        byes += 1
                        For q As Integer = 1 To r - 1
                            Assert.NotEqual(ByeNb, Oppon(1, p, q).opponent)
                        Next
                    Else
                        Assert.Equal(p, Oppon(1, o, r).opponent)
                        For q As Integer = 1 To r - 1
                            Assert.NotEqual(o, Oppon(1, p, q).opponent)
                        Next
                    End If
                Next
                Assert.Equal(1, byes)
                Assert.Equal(3, OpenTables(r).Count)
                EnterAll()
                Assert.Equal(r, FO(1).kampf)
            Next
            Assert.Empty(run.Dialogs.FindAll(Function(d) d.Length > 3))
        End Using
    End Sub
End Class
