Imports System.Reflection
Imports System.Xml

''' <summary>
''' Side events (File > Open Side Events): 8-seat single-elimination tournaments of a side event,
''' from the program's start.
''' </summary>
Public Class SideEventTests

    ''' <summary>
    ''' Answers the program's modal windows in place of ProgramRun, whose timer it stops: a question
    ''' (a message box with two or more buttons) gets Yes or OK while Agree is above 0, every other
    ''' message box is closed, and the print, font and page dialogs get OK. Message texts go to
    ''' Dialogs.
    ''' </summary>
    Private NotInheritable Class Answers
        Implements IDisposable
        Public Agree As Integer
        Private ReadOnly run As ProgramRun
        Private WithEvents tick As New Timer With {.Interval = 50}

        Public Sub New(ByVal run As ProgramRun)
            Me.run = run
            CType(GetType(ProgramRun).GetField("_answer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(run), Timer).Stop()
            tick.Start()
        End Sub

        Private Sub tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tick.Tick
            For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
                If Not f.Modal Then Continue For
                Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Dim buttons As List(Of Button) = f.Controls.OfType(Of Button)().ToList()
                Dim yes As Button = buttons.FirstOrDefault(Function(b) b.Text = "Yes" OrElse b.Text = "OK")
                If text Is Nothing Then
                    yes.PerformClick()
                Else
                    run.Dialogs.Add(CStr(text.GetValue(f)))
                    If buttons.Count > 1 AndAlso Agree > 0 Then Agree -= 1 : yes.PerformClick() Else f.Close()
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            tick.Dispose()
        End Sub
    End Class

    ''' <summary>Valid ten-digit PINs: the check digit before nine digits.</summary>
    Private Shared Function Pin(ByVal n As Integer) As String
        Return MakeDigit2(1000 + n).ToString
    End Function

    ''' <summary>
    ''' A PIN database as frmPINdb connects one (tables PIN0 to PIN9 by first digit), made by
    ''' sqlite3, with players 1 to 9.
    ''' </summary>
    Private Shared Function MakePinDatabase() As String
        Dim file As String = Path.Combine(Environment.CurrentDirectory, "pins.mdb")
        Dim sql As New Text.StringBuilder
        For t As Integer = 0 To 9
            sql.AppendLine("CREATE TABLE PIN" & t & " (PIN INTEGER, FirstName TEXT, MiddleName TEXT, LastName TEXT, Zip TEXT, City TEXT, Country TEXT);")
        Next
        For n As Integer = 1 To 9
            sql.AppendLine(String.Format("INSERT INTO PIN{0} VALUES ({1}, 'First{2}', NULL, 'Last{2}', '', '', 'US');", Pin(n).Substring(0, 1), Pin(n).Substring(1), n))
        Next
        Dim p As Process = Process.Start(New ProcessStartInfo("sqlite3", """" & file & """") With {.UseShellExecute = False, .RedirectStandardInput = True})
        p.StandardInput.Write(sql.ToString())
        p.StandardInput.Close()
        p.WaitForExit()
        Return file
    End Function

    ''' <summary>Double-clicks cell (row, col) of a grid as the mouse does.</summary>
    Private Shared Sub DoubleClickCell(ByVal grid As AxMSFlexGridLib.AxMSFlexGrid, ByVal row As Integer, ByVal col As Integer)
        grid.Row = row : grid.Col = col
        Dim at As New MouseEventArgs(MouseButtons.None, 0, grid.CellLeft \ 15 + 3, grid.CellTop \ 15 + 3, 0)
        GetType(Control).GetMethod("OnMouseMove", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {at})
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, New Object() {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    Private Shared Function Cell(ByVal grid As AxMSFlexGridLib.AxMSFlexGrid, ByVal row As Integer, ByVal col As Integer) As String
        grid.Row = row : grid.Col = col
        Return grid.Text
    End Function

    ''' <summary>
    ''' Opens side events (the licence flag set after the start's check), with the working folder as
    ''' SEdir and a PIN database, and creates an event named name.
    ''' </summary>
    Private Shared Function OpenSideEvents(ByVal main As Daddy, ByVal answers As Answers, ByVal name As String) As frmSideMain2
        UserConfig.SideEvents = True
        SEdir = Environment.CurrentDirectory & Path.DirectorySeparatorChar
        koord.pin_dbname = MakePinDatabase()
        answers.Agree = 1
        main.mnuSideEvents.PerformClick()
        Application.DoEvents()
        main.mnuSECreate.PerformClick()
        fCreateL.Text1.Text = name
        fCreateL.Button1.PerformClick()
        Application.DoEvents()
        Return fSideMain2
    End Function

    ''' <summary>
    ''' Makes a tournament in format code format with judge PIN 9, then enters players first to
    ''' last by PIN, each looked up in the PIN database.
    ''' </summary>
    Private Shared Sub AddTournament(ByVal m As frmSideMain2, ByVal type As String, ByVal format As Integer, ByVal first As Integer, ByVal last As Integer)
        m.Text5.Text = type
        m.Text6.Text = format.ToString
        m.Text7.Text = "0"
        m.Text8.Text = Pin(9) & " Judge Nine"
        m.Command2.PerformClick()
        For n As Integer = first To last
            m.Text1.Text = Pin(n)
            Assert.Equal("First" & n, m.Text2.Text)
            Assert.Equal("Last" & n, m.Text3.Text)
            m.Command1.PerformClick()
        Next
    End Sub

    ''' <summary>
    ''' Seats and starts tournament 1 of m, then marks the winners of seats 1, 4, 7 and 10, then
    ''' of the semi-finals' upper seats, then of the final's upper seat.
    ''' </summary>
    Private Shared Sub PlayTournament1(ByVal m As frmSideMain2)
        m.VScrollBar1.Value = 1
        m.Command4.PerformClick()
        Application.DoEvents()
        For Each row As Integer In New Integer() {1, 4, 7, 10, 13, 16, 19}
            DoubleClickCell(m.AxMSFlexGrid1, row, 5)
        Next
    End Sub

    Private Shared Function AFormat(ByVal m As frmSideMain2) As Integer
        ' A format of the list other than 5 and 26, which ask how to print the seating.
        For i As Integer = 0 To m.ListBox1.Items.Count - 1
            Dim f As Integer = Compatibility.VB6.GetItemData(m.ListBox1, i)
            If f <> 5 AndAlso f <> 26 Then Return f
        Next
        Return 0
    End Function

    <Fact>
    Public Sub RunsASideEventFromItsCreationToAWinnerAndBackToTheTournamentMenus()
        Using run As New ProgramRun(), answers As New Answers(run)
            Dim main As Daddy = run.Start()
            Dim m As frmSideMain2 = OpenSideEvents(main, answers, "Friday Side Events")
            Assert.True(SEActive)
            Assert.True(main.mnuFile2.Visible)
            Assert.False(main.mnuFile.Visible)
            Assert.NotNull(m)
            Assert.True(ActiveSideEvent)
            Dim id As String = FOL.ident
            Assert.True(File.Exists(SEdir & id & "351.dat"))

            Dim format As Integer = AFormat(m)
            AddTournament(m, "Booster", format, 1, 8)
            AddTournament(m, "Sealed", format, 1, 0)
            Assert.Equal(2, ast)
            Assert.Equal(8, SEturn(1).players)
            Assert.Equal(0, SEturn(2).players)
            Assert.NotNull(fOpenEv)

            ' A ninth player finds no free seat.
            m.VScrollBar1.Value = 1
            Dim before As Integer = run.Dialogs.Count
            m.Text1.Text = Pin(9) : m.Command1.PerformClick()
            Assert.Equal(If(langL(1044, 1), ""), If(run.Dialogs(before), ""))
            Assert.Equal(8, SEturn(1).players)

            PlayTournament1(m)
            Assert.Equal(2, SEturn(1).status)
            Dim finalist As String = Cell(m.AxMSFlexGrid1, 19, 1)
            Assert.Equal("X", Cell(m.AxMSFlexGrid1, 19, 5))
            Assert.Equal(Cell(m.AxMSFlexGrid1, 13, 1), finalist)

            ' Update Current Event keeps the new host event in the event's file.
            main.mnuSEUpdateEvent.PerformClick()
            fCreateL.Text2.Text = "GP Example"
            fCreateL.Button3.PerformClick()
            Assert.Null(fCreateL)

            ' Close Event shows the lobby, which lists the event and opens it again as it was.
            main.mnuSEClose.PerformClick()
            Application.DoEvents()
            Assert.False(ActiveSideEvent)
            Assert.Null(fSideMain2)
            Assert.True(fLH2.Visible)
            Dim row As ListViewItem = fLH2.ListView1.Items.Cast(Of ListViewItem)().Single(Function(r) r.SubItems(4).Text = id)
            Assert.Equal("GP Example", row.SubItems(1).Text)
            row.Selected = True
            fLH2.Button1.PerformClick()
            Application.DoEvents()
            m = fSideMain2
            Assert.Equal(2, ast)
            Assert.Equal(2, SEturn(1).status)
            Assert.Equal("Sealed", SEturn(2).type)
            m.VScrollBar1.Value = 2
            m.VScrollBar1.Value = 1
            Assert.Equal(finalist, Cell(m.AxMSFlexGrid1, 19, 1))
            Assert.Equal("X", Cell(m.AxMSFlexGrid1, 19, 5))

            ' Close Side Events gives back the tournament menus.
            main.mnuSEExit.PerformClick()
            Application.DoEvents()
            Assert.False(SEActive)
            Assert.True(main.mnuFile.Visible)
            Assert.True(main.mnuFile.Enabled)
            Assert.False(main.mnuFile2.Visible)
            Assert.True(main.mnuDCIutil.Enabled)
            Assert.Null(fSideMain2)
            Assert.Null(fLH2)
            Assert.NotNull(H2)
        End Using
    End Sub
End Class
