Imports System.Reflection

''' <summary>
''' The event's files: create an event, open it again after a restart, switch and close events, set
''' it up, prolong it, back it up and clean up the folder, from the program's own menus and forms.
''' </summary>
Public Class EventFileTests

    ''' <summary>
    ''' Starts the program with the events folder in the test's working folder, as the tournaments
    ''' window's folder list sets it (the start shows that window on the program's folder; it is
    ''' closed, so the next one lists the events folder).
    ''' </summary>
    Private Shared Function StartIn(ByVal run As ProgramRun) As Daddy
        ' An earlier main window's closing left Goodbye set, which a new process does not have.
        Goodbye = False
        Dim main As Daddy = run.Start()
        swissdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
        H2.Close()
        Return main
    End Function

    ''' <summary>
    ''' Ends the program and starts it again, with what a new process has: no event open and no
    ''' window.
    ''' </summary>
    Private Shared Function Restart(ByVal run As ProgramRun, ByVal main As Daddy) As Daddy
        main.Close()
        For Each fi As FieldInfo In GetType(Daddy).Assembly.GetType("TALNOZO.Module1").GetFields(BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public)
            If GetType(Form).IsAssignableFrom(fi.FieldType) Then fi.SetValue(Nothing, Nothing)
        Next
        nx = 0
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
End Class
