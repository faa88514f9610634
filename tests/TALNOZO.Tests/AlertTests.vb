Imports AlertHosts

''' <summary>
''' Alerts to players' phones and e-mail (Perform > Alert Service, Cell Phone Provider, Print > Alert
''' Disclaimer and Slip), sent to the stand-ins of the provider's FTP server and of the mail system.
''' </summary>
Public Class AlertTests
    Implements IDisposable
    ' The mail system of the tests' configuration (App.config): 127.0.0.1:2526.
    Private Shared ReadOnly MailFolder As String = Path.Combine(Path.GetTempPath(), "talnozo-mail-" & Guid.NewGuid().ToString("N"))
    Private Shared ReadOnly MailSystem As New MailStandIn(MailFolder, 2526)

    ''' <summary>
    ''' A five-player event with phone and e-mail alerts (as the licence and the event's setup turn
    ''' them on), made by File > Create Tournament and given its sanctioning number in its setup, its
    ''' players set up in the global arrays as the player entry leaves them, and its first round
    ''' paired by Perform > Pairing: two tables and a bye.
    ''' </summary>
    Private Shared Function OpenEventWithPairings(ByVal run As ProgramRun) As Daddy
        Dim main As Daddy = PlayerTests.StartWithEvent(run, 16)
        UserConfig.PhoneAlerts = True
        UserConfig.EmailAlerts = True
        main.mnuSetup.PerformClick()
        fSetup.TextBox4.Text = "10-1234567" : fSetup.CheckBox7.Checked = True : fSetup.CheckBox8.Checked = True
        fSetup.Button1.PerformClick()
        asp(nx) = 5
        Dim names() As String = {"Ann Able", "Bo Baker", "Cy Cole", "Di Dunn", "Ed Eton"}
        For i As Integer = 1 To 5
            Players(i) = New person With {.id = i, .Enrolled = 1, .FirstName = names(i - 1).Split(" "c)(0),
                .LastName = names(i - 1).Split(" "c)(1), .FullName = names(i - 1), .Sanct = 1000000000 + i}
        Next
        H1.mnuPair.PerformClick()
        fSwissP.Button1.PerformClick()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>Player p's alert for round 1 as the pairing left it: table and opponent, or the bye.</summary>
    Private Shared Function PairingOf(ByVal p As Integer) As String
        If Oppon(nx, p, 1).opponent = ByeNb Then Return langL(2026, 1)
        For t As Integer = 1 To 2
            Dim m As matchesLayout = Matches(nx, t, 1)
            If m.a = p OrElse m.b = p Then
                Dim o As Integer = If(m.a = p, m.b, m.a)
                Return langL(2025, 1) & (t + sTable(nx, 1)) & " " & langL(2052, 1) & Players(o).FirstName & " " & Players(o).LastName
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>Registers the player on line row of the registration window with these boxes.</summary>
    Private Shared Sub Register(ByVal row As Integer, ByVal phone As String, ByVal provider As String, ByVal mail As String)
        With fCellPhone2
            .ListView1.Items(row).Selected = True
            .TextBox1.Text = phone
            .ComboBox1.SelectedIndex = .ComboBox1.FindStringExact(provider)
            .TextBox2.Text = mail
            .Button1.PerformClick()
        End With
    End Sub

    ''' <summary>The text of a printed PDF file (pdftotext).</summary>
    Friend Shared Function PdfText(ByVal file As String) As String
        Dim info As New ProcessStartInfo("pdftotext", """" & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            Dim text As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return text
        End Using
    End Function

    Private Shared Function MailsSent() As String()
        Return Directory.GetFiles(MailFolder, "*.eml").OrderBy(Function(f) f).Select(Function(f) File.ReadAllText(f)).ToArray()
    End Function

    <Fact>
    Public Sub RegistersPlayersThenSendsTheRoundsPairingsByPhoneAndEMail()
        Using run As New ProgramRun()
            Dim main As Daddy = OpenEventWithPairings(run)
            For Each f As String In Directory.GetFiles(MailFolder) : File.Delete(f) : Next
            Dim provider As New FtpStandIn(Path.Combine(Environment.CurrentDirectory, "provider"), 0)

            main.mnuAlert.PerformClick()
            Dim alert As frmCellPhone = fCellPhone
            alert.Button3.PerformClick()
            ' A phone number of the wrong length is refused with its message.
            Register(0, "206555123", "Verizon", "ann@example.org")
            Assert.Contains(run.Dialogs, Function(d) d.StartsWith("A cell phone number has 10 digits"))
            Assert.Equal(0L, AP(1).phone)
            Register(0, "(206) 555-1234", "Verizon", "ann@example.org")
            Register(1, "2065550002", "Sprint", "")
            Register(2, "", "", "cy@example.org")
            Register(4, "2065550005", "TMobile", "")
            Assert.Equal("2065551234", fCellPhone2.ListView1.Items(0).SubItems(4).Text)
            fCellPhone2.Close()
            ' The list is kept in the event's alert file, which loading the event's players reads back.
            SavePlayers()
            ReDim AP(UBound(AP))
            LoadPlayers()
            Assert.Equal(2065551234L, AP(1).phone)
            Assert.Equal("Verizon", AP(1).carrier)
            Assert.Equal("cy@example.org", AP(3).email)
            Assert.Equal(0L, AP(3).phone)

            ' The provider's account: the stand-in on this machine.
            main.mnuCellProvider.PerformClick()
            With fCellPhone3
                .TextBox1.Text = "127.0.0.1:" & provider.Port
                .TextBox2.Text = "organizer"
                .TextBox3.Text = "secret"
                .Button1.PerformClick()
            End With
            Assert.Equal("organizer", txtUserName)

            alert.RadioButton1.Checked = True
            alert.CheckBox1.Checked = True
            alert.CheckBox2.Checked = True
            alert.Button1.PerformClick()

            ' The batch reached the provider: one message for each registered phone.
            Dim batches() As String = Directory.GetFiles("provider")
            Assert.Equal("wizards-" & Format(Now, "yyyy-MM-dd") & ".xml", Path.GetFileName(Assert.Single(batches)))
            Dim batch As String = File.ReadAllText(batches(0))
            Assert.StartsWith("<?xml version=""1.0"" encoding=""UTF-8""?><batch>", batch)
            Assert.EndsWith("</batch>" & vbCrLf, batch)
            Assert.Equal(3, batch.Split(New String() {"<message "}, StringSplitOptions.None).Length - 1)
            Assert.Contains("carrier=""Verizon"" phone=""2065551234"" userid=""1000000001"" username=""Ann Able""", batch)
            For Each p As Integer In New Integer() {1, 2, 5}
                Assert.Contains(PairingOf(p), batch)
            Next
            Assert.Contains(run.Dialogs, Function(d) d = "3 cell phone alerts successfully uploaded.")
            Assert.True(File.Exists(swissdir & "CPAtime.txt"))
            Assert.False(File.Exists(swissdir & Path.GetFileName(batches(0))))

            ' The e-mails reached the mail system: Ann's and Cy's pairings. The welcome mail that the
            ' first round offers first is declined (the question's default answer).
            Assert.Contains(langL(2020, 1), run.Dialogs)
            Dim mails() As String = MailsSent()
            Assert.Equal(2, mails.Length)
            Dim toAnn As String = Assert.Single(mails, Function(m) m.Contains("To: ann@example.org"))
            Assert.Contains("Subject: " & langL(2024, 1) & "1", toAnn)
            Assert.Contains(PairingOf(1), toAnn)
            Assert.Contains(PairingOf(3), Assert.Single(mails, Function(m) m.Contains("To: cy@example.org")))
            Assert.Contains(run.Dialogs, Function(d) d = "2" & langL(2029, 1))
            Dim log As String = File.ReadAllText(filelog(nx))
            Assert.Contains("3 Cell Phone pairing alerts round 1", log)
            Assert.Contains("2 e-mail pairing alerts round 1", log)
        End Using
    End Sub

    ''' <summary>
    ''' An upload with no provider account opens the account window instead; a provider that cannot
    ''' be reached is reported and starts no two-minute wait; an upload within two minutes of the
    ''' last one is refused; an e-mail that the mail system refuses stops the e-mails.
    ''' </summary>
    <Fact>
    Public Sub AsksForTheAccountReportsWhatFailsAndKeepsTwoMinutesBetweenUploads()
        Using run As New ProgramRun()
            Dim main As Daddy = OpenEventWithPairings(run)
            For Each f As String In Directory.GetFiles(MailFolder) : File.Delete(f) : Next
            Dim provider As New FtpStandIn(Path.Combine(Environment.CurrentDirectory, "provider"), 0)
            AP(1).carrier = "Verizon" : AP(1).phone = 2065551234 : AP(1).id = 1
            AP(3).email = "not an address"
            Dim send = Sub(phone As Boolean, mail As Boolean)
                           main.mnuAlert.PerformClick()
                           fCellPhone.RadioButton1.Checked = True
                           fCellPhone.CheckBox1.Checked = phone
                           fCellPhone.CheckBox2.Checked = mail
                           fCellPhone.Button1.PerformClick()
                       End Sub

            send(True, False)
            Assert.NotNull(fCellPhone3)
            fCellPhone3.Close()
            fCellPhone.Close()

            Dim gone As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            gone.Start()
            txtServer = "127.0.0.1:" & CType(gone.LocalEndpoint, Net.IPEndPoint).Port
            gone.Stop()
            txtUserName = "organizer"
            txtPassword = "secret"
            send(True, False)
            Assert.Contains(run.Dialogs, Function(d) d.StartsWith("InternetConnect Err: "))
            Assert.False(File.Exists(swissdir & "CPAtime.txt"))
            Assert.DoesNotContain("Cell Phone", File.ReadAllText(filelog(nx)))

            txtServer = "127.0.0.1:" & provider.Port
            File.WriteAllText(swissdir & "CPAtime.txt", (DateAndTime.Timer - 100).ToString(Globalization.CultureInfo.InvariantCulture))
            run.Dialogs.Clear()
            send(True, False)
            Assert.Contains(langL(309, 1), run.Dialogs)
            Assert.Empty(Directory.GetFiles("provider"))

            send(False, True)
            Assert.Contains(langL(1229, 1), run.Dialogs)
            Assert.False(fCellPhone.CheckBox2.Checked)
            Assert.Empty(MailsSent())
        End Using
    End Sub

    <Fact>
    Public Sub PrintsTheDisclaimerAndSlipForTheAlertsTheEventUses()
        Using run As New ProgramRun()
            Dim main As Daddy = OpenEventWithPairings(run)
            Dim pdf As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
            Dim started As Date = Now.AddSeconds(-1)

            main.mnupAlertSlip.PerformClick()
            Dim slip As String = fCellPhoneDisclaimer.TextBox1.Text
            Assert.StartsWith("Test event", slip)
            Assert.Contains("Cell phone provider:", slip)
            Assert.Contains("E-mail address:", slip)
            fCellPhoneDisclaimer.Button1.PerformClick()
            Assert.Empty(run.Dialogs)
            ' The page that the PDF printer made, read back as text.
            Dim page As String = ""
            Dim waited As Stopwatch = Stopwatch.StartNew()
            Do Until page.Contains("Signature:") OrElse waited.ElapsedMilliseconds > 30000
                Threading.Thread.Sleep(500)
                page = ""
                If Directory.Exists(pdf) Then
                    For Each f As String In Directory.GetFiles(pdf, "*.pdf").Where(Function(x) File.GetLastWriteTime(x) >= started)
                        page &= PdfText(f)
                    Next
                End If
            Loop
            Assert.Contains("ALERT REGISTRATION - Test event", page)
            Assert.Contains("Cell phone provider:", page)
            fCellPhoneDisclaimer.Close()

            main.mnuSetup.PerformClick() : fSetup.CheckBox8.Checked = False : fSetup.Button1.PerformClick()
            main.mnupAlertSlip.PerformClick()
            Assert.DoesNotContain("E-mail", fCellPhoneDisclaimer.TextBox1.Text)
            Assert.Contains("Cell phone number:", fCellPhoneDisclaimer.TextBox1.Text)
        End Using
    End Sub

    ''' <summary>Leaves no event open for the next test's program run.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        nx = 0
    End Sub
End Class
