Imports System.Reflection

''' <summary>
''' The PIN database (File > Connect to the DCI database, the DCI DB lookups, PIN Database Update),
''' ratings and awarded byes, rating adjustments, the DCI matches and the electronic event report.
''' </summary>
Public Class PinDatabaseTests

    ''' <summary>
    ''' Makes a PIN database as the program reads it: tables PIN0 to PIN9 by a number's first
    ''' (check) digit, keyed by the nine digits after it. Each player is number, first, middle,
    ''' last, zip, city, country.
    ''' </summary>
    Friend Shared Sub MakePinDatabase(fileName As String, ParamArray players As String()())
        Dim sql As New Text.StringBuilder
        For t As Integer = 0 To 9
            sql.AppendLine("CREATE TABLE PIN" & t & " (PIN INTEGER, FirstName TEXT, MiddleName TEXT, LastName TEXT, Zip TEXT, City TEXT, Country TEXT);")
        Next
        For Each p As String() In players
            sql.AppendFormat("INSERT INTO PIN{0} VALUES ({1}, '{2}', '{3}', '{4}', '{5}', '{6}', '{7}');", p(0).Substring(0, 1), CLng(p(0).Substring(1)), p(1), p(2), p(3), p(4), p(5), p(6)).AppendLine()
        Next
        RunSqlite(fileName, sql.ToString())
    End Sub

    Friend Shared Function RunSqlite(fileName As String, sql As String) As String
        Dim info As New ProcessStartInfo("sqlite3", """" & fileName & """") With {
            .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            p.StandardInput.Write(sql)
            p.StandardInput.Close()
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output.Trim()
        End Using
    End Function

    ''' <summary>
    ''' Answers the next file dialog with a file name (Nothing cancels it), as a user who types the
    ''' name and clicks Open or Save.
    ''' </summary>
    Friend NotInheritable Class FileDialogAnswer
        Implements IDisposable
        Private ReadOnly fileName As String
        Private WithEvents timer As New Timer With {.Interval = 100}
        Public Answered As Boolean
        Private tries As Integer

        Public Sub New(fileName As String)
            Me.fileName = fileName
            timer.Start()
        End Sub

        Private Sub timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
            For Each f As Form In Application.OpenForms
                Dim owner As FieldInfo = f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance)
                If owner Is Nothing OrElse Not TypeOf owner.GetValue(f) Is FileDialog OrElse Not f.Visible Then Continue For
                Dim dialog As FileDialog = CType(owner.GetValue(f), FileDialog)
                ' A click before the dialog is ready does nothing, so it is repeated until the
                ' dialog closes; a name it keeps refusing is cancelled.
                Answered = True
                tries += 1
                If fileName Is Nothing OrElse tries > 10 Then
                    Field(Of Button)(dialog, "cancelButton").PerformClick()
                Else
                    ' Mono's dialog first checks the folder it shows, which may be a Desktop
                    ' folder that does not exist here, so it is moved to the file's folder.
                    Dim view As Object = Field(Of Object)(dialog, "mwfFileView")
                    view.GetType().GetMethod("ChangeDirectory", {GetType(Object), GetType(String)}).Invoke(view, {Nothing, Path.GetDirectoryName(fileName)})
                    Field(Of ComboBox)(dialog, "fileNameComboBox").Text = fileName
                    Field(Of Button)(dialog, "openSaveButton").PerformClick()
                End If
                Exit For
            Next
        End Sub

        Private Shared Function Field(Of T)(dialog As FileDialog, name As String) As T
            Return CType(GetType(FileDialog).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), T)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            timer.Dispose()
        End Sub
    End Class

    ''' <summary>Clicks a button whose handler shows a file dialog, answering it with fileName.</summary>
    Friend Shared Sub ClickWithFile(button As Button, fileName As String)
        Using answer As New FileDialogAnswer(fileName)
            button.PerformClick()
            Assert.True(answer.Answered, "no file dialog")
        End Using
    End Sub

    Private Shared Function Cell(grid As AxMSFlexGridLib.AxMSFlexGrid, row As Integer, col As Integer) As String
        grid.Row = row
        grid.Col = col
        Return grid.Text
    End Function

    Private Shared Function FullPath(name As String) As String
        Return Path.Combine(Environment.CurrentDirectory, name)
    End Function

    <Fact>
    Public Sub ConnectsAPinDatabaseAndLooksPlayersUpByNameAndNumber()
        Using run As New ProgramRun()
            Dim main As Daddy = run.Start()
            Dim ann As String = MakeDigit2(12345678).ToString()
            Dim bob As String = MakeDigit2(87654321).ToString()
            MakePinDatabase(FullPath("pin.mdb"),
                {ann, "Ann", "", "Smith", "2100", "Copenhagen", "DK"},
                {bob, "Bob", "J", "Smithers", "10001", "New York", "US"},
                {MakeDigit2(MakeDigit(5555)).ToString(), "Carl", "", "Jones", "8000", "Aarhus", "DK"})
            File.WriteAllText(FullPath("other.mdb"), "")

            ' View > DCI DB Lookup without an event or a database opens the connection screen.
            main.mnuDCIDBlookup.PerformClick()
            Assert.NotNull(fPINdb)
            ' A file that is no PIN database is refused, and nothing is stored.
            Dim dialogs As Integer = run.Dialogs.Count
            ClickWithFile(fPINdb.Button1, FullPath("other.mdb"))
            Application.DoEvents()
            Assert.Equal(dialogs + 1, run.Dialogs.Count)
            Assert.Equal("", If(koord.pin_dbname, "").Trim())
            ClickWithFile(fPINdb.Button1, FullPath("pin.mdb"))
            Assert.Equal(FullPath("pin.mdb"), koord.pin_dbname)
            Assert.Equal(FullPath("pin.mdb"), fPINdb.TextBox1.Text)
            Assert.Contains(FullPath("pin.mdb"), File.ReadAllText("C:\DCIReporterUser\Koord.txt"))
            fPINdb.Button2.PerformClick()
            Assert.Null(fPINdb)

            ' File > DCI DB Lookup: by last name, part of a name finds every match.
            main.mnuDBLookup.PerformClick()
            Dim look As frmLookUpName = fLookUpName
            Assert.NotNull(look)
            look.TextBox2.Text = "smith"
            look.Button1.PerformClick()
            Dim grid As AxMSFlexGridLib.AxMSFlexGrid = look.AxMSFlexGrid1
            Assert.Equal("Smith", Cell(grid, 1, 0))
            Assert.Equal(ann, Cell(grid, 1, 3))
            Assert.Equal("Copenhagen", Cell(grid, 1, 6))
            Assert.Equal("Smithers", Cell(grid, 2, 0))
            Assert.Equal(bob, Cell(grid, 2, 3))
            Assert.Equal("", Cell(grid, 3, 0))
            ' By number: an old short number is converted to its 10 digits and then found.
            look.TextBox3.Text = "5555"
            look.Button4.PerformClick()
            Assert.Equal(MakeDigit2(MakeDigit(5555)).ToString(), look.TextBox3.Text)
            look.Button1.PerformClick()
            Assert.Equal("Jones", Cell(grid, 1, 0))
            Assert.Equal("Carl", Cell(grid, 1, 1))
            ' A number with a wrong check digit is refused with a message.
            dialogs = run.Dialogs.Count
            look.TextBox3.Text = (CInt(bob.Substring(0, 1)) Mod 9 + 1).ToString() & bob.Substring(1)
            look.Button1.PerformClick()
            Application.DoEvents()
            Assert.Equal(dialogs + 1, run.Dialogs.Count)
            Assert.Equal("Jones", Cell(grid, 1, 0))
        End Using
    End Sub

    <Fact>
    Public Sub UpdatesThePinDatabaseFromAFile()
        Using run As New ProgramRun()
            Dim main As Daddy = run.Start()
            Dim ann As String = MakeDigit2(12345678).ToString()
            Dim dan As String = MakeDigit2(20000001).ToString()
            MakePinDatabase(FullPath("pin.mdb"), {ann, "Ann", "", "Smith", "2100", "Copenhagen", "DK"})
            File.WriteAllLines(FullPath("update.txt"), {
                ann & vbTab & "Ann" & vbTab & "B" & vbTab & "Smith" & vbTab & "8000" & vbTab & "Aarhus" & vbTab & "DK",
                "",
                dan & vbTab & "Dan" & vbTab & "" & vbTab & "Brown",
                "1" & dan.Substring(1) & vbTab & "Wrong" & vbTab & "" & vbTab & "Digit"})

            main.mnuPinUpdate.PerformClick()
            Dim update As frmPINdbUpdate = fPINdbUpdate
            ' Without a database the connection screen opens instead.
            update.Button1.PerformClick()
            Assert.NotNull(fPINdb)
            koord.pin_dbname = FullPath("pin.mdb")

            ClickWithFile(update.Button1, FullPath("update.txt"))
            Assert.Equal("1 added, 1 changed, 1 refused.", update.Label2.Text)
            Assert.Equal("Ann|B|Smith|8000|Aarhus|DK", RunSqlite(FullPath("pin.mdb"), "select FirstName, MiddleName, LastName, Zip, City, Country from PIN" & ann(0) & " where PIN = 12345678;"))
            Assert.Equal("Dan||Brown|||", RunSqlite(FullPath("pin.mdb"), "select FirstName, MiddleName, LastName, Zip, City, Country from PIN" & dan(0) & " where PIN = 20000001;"))
            Assert.Equal("0", RunSqlite(FullPath("pin.mdb"), "select count(*) from PIN1;"))
        End Using
    End Sub
End Class
