Imports System.Globalization
Imports System.Threading

''' <summary>
''' The texts of the language databases (table Menus for menusL, table Dialogs for langL) and
''' File > Language.
''' </summary>
Public Class LanguageTests

    Private Const LangDB As String = "C:\DCIreporterUser\databases\DCIrepLang"

    ''' <summary>Makes a language database with the tables of DCIrepLangEN.mdb and the given rows.</summary>
    Private Shared Sub MakeLanguageDatabase(ByVal code As String, ByVal rows As String)
        Dim start As New ProcessStartInfo("sqlite3", """" & LangDB & code & ".mdb""") With {
            .UseShellExecute = False, .RedirectStandardInput = True}
        Using p As Process = Process.Start(start)
            p.StandardInput.Write("CREATE TABLE Menus (ID INTEGER, Name TEXT, Caption TEXT);" &
                                  "CREATE TABLE Dialogs (ID INTEGER PRIMARY KEY, Caption TEXT);" & rows)
            p.StandardInput.Close()
            p.WaitForExit()
        End Using
    End Sub

    ''' <summary>From the start, with no event: player entry, pairing, closing and standings.</summary>
    <Fact>
    Public Sub MessagesWithNoEventOpenShowTheirEnglishTexts()
        Using run As New ProgramRun()
            Dim main As Daddy = run.Start()
            main.mnuPlayers.PerformClick()
            main.mnuPair.PerformClick()
            ' Closing with no event open leaves at once, without a message.
            main.mnuClose.PerformClick()
            main.mnuStandings.PerformClick()
            Assert.Equal(New String() {"Please open a tournament first.", "Please open a tournament first.",
                                       "No standings are available yet."}, run.Dialogs.ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Every langL and menusL id that the program reads has an English text, and the texts that
    ''' the code compares or searches have the form that the comparison needs.
    ''' </summary>
    <Fact>
    Public Sub TheEnglishDatabaseHoldsEveryTextTheCodeReads()
        Dim source As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "src")
        Dim missing As New List(Of String)
        Dim read As Integer = 0
        Using run As New ProgramRun()
            run.Start()
            For Each file As String In Directory.GetFiles(source, "*.vb")
                For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(IO.File.ReadAllText(file), "(?<!ReDim )(langL|menusL|MBCSjdraw)\((\d+)[,)]")
                    Dim id As Integer = CInt(m.Groups(2).Value)
                    read += 1
                    If String.IsNullOrEmpty(If(m.Groups(1).Value = "menusL", menusL(id), langL(id, 1))) Then
                        missing.Add(m.Value & " in " & Path.GetFileName(file))
                    End If
                Next
            Next
            Assert.True(read > 2000, read.ToString)
            Assert.Empty(missing)
            ' Pairing and result windows are told apart by the texts in their titles (Daddy.17.vb);
            ' frmManual reads a round number back from the last two characters of "Round n"; the
            ' tournament list tells its two placeholder lines from event rows (frmTournaments.vb).
            Assert.Contains(langL(703, 1), langL(462, 1))
            Assert.Contains(langL(703, 1), langL(546, 1))
            Assert.DoesNotContain(langL(703, 1), menusL(51))
            Assert.Contains(menusL(87), menusL(51))
            Assert.Equal(3, CInt(Val(Right(langL(41, 1) & "3", 2))))
            Assert.NotEqual(langL(431, 1), langL(491, 1))
        End Using
    End Sub

    ''' <summary>
    ''' File > Language > French with a French database that has one menu and one message: both
    ''' switch, the rest stays English, the culture follows, and the next start comes up in French.
    ''' US English switches back.
    ''' </summary>
    <Fact>
    Public Sub ALanguageWithItsDatabaseSwitchesMenusAndMessagesAndSurvivesARestart()
        Dim culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Using run As New ProgramRun()
                MakeLanguageDatabase("FR", "INSERT INTO Menus VALUES (67, 'mnuPair', 'Appariement');" &
                                     "INSERT INTO Dialogs VALUES (1, 'Veuillez d''abord ouvrir un tournoi.');")
                Dim main As Daddy = run.Start()
                main.mnuFrench.PerformClick()
                Assert.Equal(3, LV)
                Assert.Equal("fr-FR", Thread.CurrentThread.CurrentCulture.Name)
                Assert.Equal("Appariement", main.mnuPair.Text)
                Assert.Equal("Appariement", menusL(67))
                Assert.Equal("&File", main.mnuFile.Text)
                Assert.Equal("Please open a tournament first.", langL(1, 2))
                Assert.Equal("No standings are available yet.", langL(46, 1))
                Assert.False(main.mnuReadMe.Visible)
                main.mnuPair.PerformClick()
                Assert.Equal("Veuillez d'abord ouvrir un tournoi.", run.Dialogs.Last())
                main.Close()

                main = run.Start()
                Assert.Equal(3, LV)
                Assert.Equal("Appariement", main.mnuPair.Text)
                Assert.Equal("Veuillez d'abord ouvrir un tournoi.", langL(1, 1))

                main.mnuEnglish.PerformClick()
                Assert.Equal(1, LV)
                Assert.Equal("en-US", Thread.CurrentThread.CurrentCulture.Name)
                Assert.Equal("Pairing", main.mnuPair.Text)
                Assert.Equal("Please open a tournament first.", langL(1, 1))
                Assert.True(main.mnuReadMe.Visible)
                Assert.DoesNotContain(run.Dialogs, Function(d) d.Contains("not found"))
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    ''' <summary>A language whose database is missing keeps the current one and says so.</summary>
    <Fact>
    Public Sub ALanguageWithoutItsDatabaseShowsTheNotFoundMessage()
        Dim culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Using run As New ProgramRun()
                Dim main As Daddy = run.Start()
                main.mnuGerman.PerformClick()
                main.mnuChinese.PerformClick()
                Assert.Equal(New String() {"The German language database was not found.",
                                           "The Chinese language database was not found."}, run.Dialogs.ToArray())
                Assert.Equal(1, LV)
                Assert.False(MBCS)
                Assert.Equal("Pairing", main.mnuPair.Text)
                Assert.Equal(culture.Name, Thread.CurrentThread.CurrentCulture.Name)
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    ''' <summary>
    ''' Japanese draws the grid headings as pictures: File > Local Players loads JPdir &amp; id &amp;
    ''' ".jpg", which MBCSjdraw wrote from the Japanese text.
    ''' </summary>
    <Fact>
    Public Sub JapaneseGridHeadingsArePicturesOfTheirTexts()
        Dim culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Using run As New ProgramRun()
                MakeLanguageDatabase("JP", "INSERT INTO Dialogs VALUES (44, 'DCI番号');")
                Dim main As Daddy = run.Start()
                main.mnuJapanese.PerformClick()
                Assert.True(MBCS)
                Assert.Equal("ja-JP", Thread.CurrentThread.CurrentCulture.Name)
                main.mnuLocalPlayers.PerformClick()
                Assert.Empty(run.Dialogs)
                For Each id As Integer In New Integer() {44, 979, 980, 2088}
                    Using picture As New Drawing.Bitmap(JPdir & id & ".jpg")
                        Assert.Equal(TextRenderer.MeasureText(langL(id, 1), Control.DefaultFont).Width, picture.Width)
                    End Using
                Next
                main.mnuEnglish.PerformClick()
                Assert.False(MBCS)
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub
End Class
