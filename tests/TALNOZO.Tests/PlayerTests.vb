Imports System.Reflection

''' <summary>
''' Players, teams, judges, penalties and drops, from the program's own menus and forms on an event
''' made with File > Create Tournament.
''' </summary>
Public Class PlayerTests

    ''' <summary>A ten-digit DCI number whose first digit is its check digit (ValidPin).</summary>
    Private Shared Function Pin(ByVal n As Long) As Long
        Return MakeDigit2(n)
    End Function

    ''' <summary>
    ''' Starts the program with the events folder in the test's working folder and creates a
    ''' sanctioned event of this format, which is then the open one.
    ''' </summary>
    Private Shared Function StartWithEvent(ByVal run As ProgramRun, ByVal format As Integer) As Daddy
        ' A new process has no window yet: the window variables of an earlier test are cleared.
        For Each fi As FieldInfo In GetType(Daddy).Assembly.GetType("TALNOZO.Module1").GetFields(BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public)
            If GetType(Form).IsAssignableFrom(fi.FieldType) Then fi.SetValue(Nothing, Nothing)
        Next
        Goodbye = False
        Dim main As Daddy = run.Start()
        swissdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
        H2.Close()
        main.mnuCreate.PerformClick()
        Dim grid As AxMSFlexGridLib.AxMSFlexGrid = fGameSelection.AxMSFlexGrid2
        grid.Col = 1
        For r As Integer = 1 To grid.Rows - 1
            grid.Row = r
            If grid.Text = format.ToString Then Exit For
        Next
        grid.Col = 0
        Raise(grid, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        fGameSelection.Button1.PerformClick()
        fCreate.TextBox1.Text = "Test event"
        fCreate.CheckBox1.Checked = True
        fCreate.Button1.PerformClick()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>Raises a control's event as a user's click or key would (OnDoubleClick, ...).</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        c.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {e})
        Application.DoEvents()
    End Sub

    ''' <summary>Enters one player on the Players screen (F2) in its current mode.</summary>
    Private Shared Sub Enter(ByVal pin As String, ByVal first As String, ByVal last As String)
        F2.TextBox3.Text = pin
        F2.TextBox2.Text = first
        F2.TextBox10.Text = last
        F2.Button1.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>The texts of one column of a grid's data rows.</summary>
    Private Shared Function Column(ByVal grid As AxMSFlexGridLib.AxMSFlexGrid, ByVal c As Integer) As List(Of String)
        Dim l As New List(Of String)
        grid.Col = c
        For r As Integer = 1 To grid.Rows - 1
            grid.Row = r
            l.Add(grid.Text)
        Next
        Return l
    End Function

    <Fact>
    Public Sub EnrolsPlayersAndRefusesABadCheckDigitOrTheSameNumberTwice()
        Using run As New ProgramRun()
            Dim main As Daddy = StartWithEvent(run, 16)
            main.mnuPlayers.PerformClick()
            Application.DoEvents()
            Assert.True(F2.Visible)
            Assert.True(F2.RadioButton4.Checked)
            Enter(Pin(0).ToString, "Zoe", "Young")
            Enter(Pin(1).ToString, "Adam", "Baker")
            Assert.Equal(2, asp(nx))
            Assert.Equal("Adam Baker", Players(2).FullName)
            Assert.Equal(Pin(1), Players(2).Sanct)
            ' The enrolled grid lists them by name.
            Assert.Equal(New String() {"Adam Baker", "Zoe Young"}, Column(F2.AxMSFlexGrid1, 0))
            Assert.Equal("2", F2.TextBox6.Text)

            ' A check digit that does not fit, and a number already enrolled, add nobody.
            Dim bad As String = ((Pin(2) + 1000000000) Mod 10000000000).ToString
            Enter(bad, "Carl", "Dunn")
            Assert.Contains(langL(1043, 1), run.Dialogs)
            Enter(Pin(0).ToString, "Zoe", "Again")
            Assert.Equal(2, asp(nx))
            ' An empty name adds nobody either.
            Enter(Pin(2).ToString, "", "Dunn")
            Assert.Equal(2, asp(nx))

            ' Change player: his number fills the fields, which are then changed.
            F2.RadioButton1.PerformClick()
            F2.TextBox1.Text = "1"
            Assert.Equal("Young", F2.TextBox10.Text)
            F2.TextBox2.Text = "Anna"
            F2.Button1.PerformClick()
            Assert.Equal("Anna Young", Players(1).FullName)
            Assert.Equal(New String() {"Adam Baker", "Anna Young"}, Column(F2.AxMSFlexGrid1, 0))

            ' View > Players lists them, and a click on a column head sorts by it.
            main.mnuViewPlayers.PerformClick()
            Application.DoEvents()
            Raise(fPlayers.ListView1, "OnColumnClick", New ColumnClickEventArgs(2))
            Assert.Equal(New String() {"Anna Young", "Adam Baker"}, fPlayers.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
            Raise(fPlayers.ListView1, "OnColumnClick", New ColumnClickEventArgs(0))
            Assert.Equal(New String() {"Adam Baker", "Anna Young"}, fPlayers.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())

            ' F12 looks a player up by name.
            main.mnuF12.PerformClick()
            F12.TextBox1.Text = "Anna"
            Assert.Contains(F12.ListBox2.Items.Cast(Of String), Function(l) l.EndsWith("Anna Young"))
        End Using
    End Sub

    ''' <summary>Double-clicks a data row of a grid, as the mouse does.</summary>
    Private Shared Sub DoubleClickRow(ByVal grid As AxMSFlexGridLib.AxMSFlexGrid, ByVal row As Integer)
        Dim h As Integer = grid.Font.Height + 3
        Raise(grid, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 20, row * h + h \ 2, 0))
        Raise(grid, "OnDoubleClick", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub ImportsPreRegistrationsAndEnrolsThemFromTheirList()
        Using run As New ProgramRun()
            Dim main As Daddy = StartWithEvent(run, 16)
            UserConfig.PreRegistration = True
            Dim bad As Long = (Pin(13) + 1000000000) Mod 10000000000
            File.WriteAllLines("pre.txt", New String() {Pin(11) & vbTab & "Bea" & vbTab & "Cole" & vbTab & "US", _
                Pin(12) & vbTab & "Al" & vbTab & "Dorn", bad & vbTab & "Cy" & vbTab & "Eck", _
                Pin(11) & vbTab & "Bea" & vbTab & "Again", "no number" & vbTab & "X" & vbTab & "Y"})
            main.mnuImportPre.PerformClick()
            fImport1.TextBox1.Text = Path.GetFullPath("pre.txt")
            fImport1.Button2.PerformClick()
            Assert.Equal("3", fImport1.TextBox2.Text)
            Assert.Equal("2", fImport1.TextBox3.Text)
            Assert.Equal(3, PreRegistered(nx))
            Assert.Equal("US", Players(1).CountryCode)
            fImport1.Close()

            main.mnuPlayers.PerformClick()
            Application.DoEvents()
            Assert.Equal(New String() {"Al Dorn", "Bea Cole", "Cy Eck"}, Column(F2.AxMSFlexGrid2, 0))
            ' A double-click on a pre-registered player enrols him.
            DoubleClickRow(F2.AxMSFlexGrid2, 2)
            Assert.Equal(1, Players(1).Enrolled)
            Assert.Equal(New String() {"Bea Cole"}, Column(F2.AxMSFlexGrid1, 0))
            Assert.Equal("2", F2.TextBox5.Text)
            ' Enrolling the rest passes over the one whose check digit is wrong.
            F2.Button14.PerformClick()
            Assert.Equal(New String() {"Al Dorn", "Bea Cole"}, Column(F2.AxMSFlexGrid1, 0))
            Assert.Equal(New String() {"Cy Eck"}, Column(F2.AxMSFlexGrid2, 0))
            DoubleClickRow(F2.AxMSFlexGrid2, 1)
            Assert.Equal(0, Players(3).Enrolled)
            Assert.Contains(langL(1043, 1) & " " & bad, run.Dialogs)
        End Using
    End Sub
End Class
