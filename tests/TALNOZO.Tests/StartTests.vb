Public Class StartTests

    <Fact>
    Public Sub StartsWithItsDefaultUserFileToTheMainWindowWithEnglishMenus()
        Using run As New ProgramRun()
            Dim main As Daddy = run.Start()
            Assert.Same(main, H1)
            Assert.True(main.Visible, String.Join(" | ", run.Dialogs))
            Assert.True(main.IsMdiContainer)
            ' The default user file turns on the playoff option (code 93) and nothing else.
            Assert.True(File.Exists(ProgramRun.UserFile))
            Assert.True(UserConfig.Playoff)
            Assert.False(UserConfig.SideEvents)
            Assert.False(main.mnuSideEvents.Visible)
            ' Menu texts come from the English language database.
            Assert.Equal("Results by Table", menusL(51))
            Assert.Equal("Pairing", menusL(67))
            Assert.Equal(menusL(51), main.mnuViewRBT.Text)
            Assert.DoesNotContain(run.Dialogs, Function(d) d.StartsWith("Invalid"))
        End Using
    End Sub

    ''' <summary>
    ''' Line 6 of the user file holds its options and the lines after line 7 its games, each read
    ''' into the check code.
    ''' </summary>
    <Theory>
    <InlineData(5, "93", "82")>
    <InlineData(7, vbTab & "331003131330", vbTab & "361003131330")>
    Public Sub RefusesAUserFileWhoseOptionsOrGamesWereEdited(line As Integer, original As String, edited As String)
        Using run As New ProgramRun()
            run.Start().Close()
            Dim lines() As String = File.ReadAllLines(ProgramRun.UserFile)
            Assert.Contains(original, lines(line))
            lines(line) = lines(line).Replace(original, edited)
            File.WriteAllLines(ProgramRun.UserFile, lines)

            Dim main As Daddy = run.Start()
            ' The start ends (Application.Exit) and the main window goes with it.
            Assert.False(main.Visible)
            Assert.Contains(run.Dialogs, Function(d) d.StartsWith("Invalid MELVATIA Reporter User file."))
        End Using
    End Sub
End Class
