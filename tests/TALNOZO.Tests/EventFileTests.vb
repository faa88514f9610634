Imports System.Reflection

''' <summary>
''' The event's files: create an event, open it again after a restart, switch and close events, set
''' it up, prolong it, back it up and clean up the folder, from the program's own menus and forms.
''' </summary>
Public Class EventFileTests

    ''' <summary>
    ''' Starts the program as a new process does, with no event open, no window and Goodbye clear
    ''' (an earlier main window of this process may have left them), and with the events folder in
    ''' the test's working folder, as the tournaments window's folder list sets it: the start shows
    ''' that window on the program's folder, so it is closed and the next one lists the events.
    ''' </summary>
    Private Shared Function StartIn(ByVal run As ProgramRun) As Daddy
        For Each fi As FieldInfo In GetType(Daddy).Assembly.GetType("TALNOZO.Module1").GetFields(BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public)
            If GetType(Form).IsAssignableFrom(fi.FieldType) Then fi.SetValue(Nothing, Nothing)
        Next
        nx = 0 : Goodbye = False
        Dim main As Daddy = run.Start()
        swissdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
        H2.Close()
        Return main
    End Function

    Private Shared Function Restart(ByVal run As ProgramRun, ByVal main As Daddy) As Daddy
        main.Close()
        Return StartIn(run)
    End Function

    ''' <summary>
    ''' File > Create Tournament: picks the game in the selection grid (Enter on its row), fills in
    ''' the create form and clicks Create. Returns the form, closed unless a check refused it.
    ''' </summary>
    Private Shared Function Create(ByVal main As Daddy, ByVal format As Integer, ByVal name As String, ByVal start As String, ByVal ends As String, Optional ByVal rounds As String = "5") As frmCreateA
        main.mnuCreate.PerformClick()
        Dim grid As AxMSFlexGridLib.AxMSFlexGrid = fGameSelection.AxMSFlexGrid2
        grid.Col = 1
        For r As Integer = 1 To grid.Rows - 1
            grid.Row = r
            If grid.Text = format.ToString Then Exit For
        Next
        grid.Col = 0
        grid.GetType().GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {New KeyEventArgs(Keys.Enter)})
        fGameSelection.Button1.PerformClick()
        Dim f As frmCreateA = fCreate
        f.TextBox1.Text = name : f.TextBox2.Text = start : f.TextBox3.Text = ends : f.TextBox7.Text = rounds
        f.Button1.PerformClick()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' File > Open Tournament: activates the listed event with this ident.
    ''' </summary>
    Private Shared Sub Open(ByVal main As Daddy, ByVal ident As String)
        main.mnuTournament.PerformClick()
        Application.DoEvents()
        For Each it As ListViewItem In H2.ListView1.Items
            it.Selected = (it.SubItems.Count > 6 AndAlso it.SubItems(6).Text = ident)
        Next
        H2.GetType().GetMethod("ListView1_ItemActivate", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(H2, New Object() {H2.ListView1, EventArgs.Empty})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub CreatedEventsAreListedAfterARestartAndOpenAndSwitch()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            Create(main, 16, "Friday Night", "03/15/24", "03/16/24")
            Dim first As String = FO(nx).ident
            Assert.Equal(4, Len(first))
            Assert.True(File.Exists(first & "301.dat"))
            Create(main, 5, "Booster Draft", "03/16/24", "03/16/24", "3")
            Dim second As String = FO(nx).ident
            Assert.Equal(2, nTourns)
            Assert.True(main.mnuSetup.Enabled)

            main = Restart(run, main)
            Open(main, first)
            Assert.Equal(first, strTourns(nx))
            Assert.Equal("Friday Night", FO(nx).event_name)
            Assert.Equal("03/15/24", FO(nx).event_date)
            Assert.Equal(16, FO(nx).format)
            Assert.Equal(5, FO(nx).ar)
            Assert.Contains(first & " Friday Night", main.Text)
            Open(main, second)
            Dim slotOfSecond As Integer = nx
            Assert.Equal(3, FO(nx).ar)
            Assert.True(FO(nx).Draft)
            Assert.Equal(2, nTourns)
        End Using
    End Sub

    Private Shared Sub Invoke(ByVal target As Object, ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        target.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, New Object() {target, If(e, EventArgs.Empty)})
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub SetupTiebreakersTablesAndFormatsPersistAndMistakesAreRefused()
        Using run As New ProgramRun()
            Dim main As Daddy = StartIn(run)
            ' An empty name and an end before the start are refused with their messages.
            Dim n As Integer = run.Dialogs.Count
            Dim f As frmCreateA = Create(main, 16, "   ", "03/15/24", "03/16/24")
            Assert.Equal(langL(2116, 1), run.Dialogs(n))
            f.TextBox1.Text = "Spring Open" : f.TextBox3.Text = "03/14/24"
            f.Button1.PerformClick()
            Assert.Equal(langL(2117, 1), run.Dialogs(n + 1))
            Assert.Equal(0, nx)
            f.TextBox3.Text = "03/17/24"
            f.Button1.PerformClick()
            Dim id As String = FO(nx).ident

            main.mnuSetup.PerformClick()
            fSetup.TextBox2.Text = "03/18/24"
            fSetup.Button1.PerformClick()
            Assert.Equal(langL(2117, 1), run.Dialogs(n + 2))
            fSetup.TextBox2.Text = "03/16/24" : fSetup.TextBox10.Text = "dk"
            fSetup.TextBox13.Text = "Head Judge" : fSetup.TextBox15.Text = "7"
            fSetup.Button1.PerformClick()
            Assert.Null(fSetup)

            main.mnuTieOptions.PerformClick()
            fTieOptions.TextBox1.Text = "x"
            fTieOptions.Button1.PerformClick()
            Assert.NotNull(fTieOptions)
            fTieOptions.TextBox1.Text = "4" : fTieOptions.TextBox8.Text = "4"
            fTieOptions.Button1.PerformClick()

            main.mnuTable.PerformClick()
            fStartingTable.TextBox2.Text = "101"
            fStartingTable.Button1.PerformClick()

            ' Multi Format: Magic - Extended (8) from round 3 on.
            main.mnuMultiFormat.PerformClick()
            Application.DoEvents()
            Dim mf As frmMultiFormat = fMultiFormat
            For i As Integer = 0 To mf.ListBox3.Items.Count - 1
                If mf.ListBox3.Items(i).ToString = "Magic - Extended" Then mf.ListBox3.SelectedIndex = i
            Next
            Invoke(mf, "ListBox3_DoubleClick")
            mf.ListBox2.SelectedIndex = 2
            Invoke(mf, "ListBox2_DoubleClick")

            main = Restart(run, main)
            Open(main, id)
            Assert.Equal("03/16/24", FO(nx).event_date)
            Assert.Equal("DK", FO(nx).country_code)
            Assert.Equal("Head Judge", FO(nx).HeadJudgeName)
            Assert.Equal(7, FO(nx).ar)
            Assert.Equal(4, FO(nx).pmwon)
            Assert.Equal(4, FO(nx).tbmw)
            Assert.Equal(100, sTable(nx, 1))
            Assert.True(FO(nx).MultiFormat)
            Assert.Equal(16, dciFormat(nx, 2))
            Assert.Equal(8, dciFormat(nx, 3))
        End Using
    End Sub
End Class
