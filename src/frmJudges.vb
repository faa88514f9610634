' Edits and prints the judge list of the current event or side event in a three-column flex grid:
' a fixed row number, a PIN and a name, with row 1 for the head judge and the rows below for the
' other judges. Load fills the grid from the head-judge fields and the judge file. A single
' floating TextBox2 is moved over whichever cell is being edited, and it can look up a 10-digit
' PIN in an OleDb PIN database. FormClosing validates and normalises the PINs, stores the head
' judge and rewrites the judge file. Button4 builds the printout as text in rbox, copies it into
' H1.RichTextBoxPrintCtrl1 and pages it through the PrintPage and BeginPrint handlers, which share
' checkPrint.
Imports System.Data.OleDb
Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Public Class frmJudges
    ''' <summary>
    ''' Grid row of the most recent left click. MouseDown compares the next click with it to decide
    ''' whether the editor text belongs to the other column of the same row.
    ''' </summary>
    Dim muserk As Integer
    ''' <summary>
    ''' A new PrintDocument is created for each Button4 print run. WithEvents lets the PrintPage and
    ''' BeginPrint handlers below attach to whichever instance is current.
    ''' </summary>
    Private WithEvents judgelist As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Smaller font applied by f8 to each occurrence of WOTCcert in the printed text.
    ''' </summary>
    Dim Font8 As New Font("Courier New", 8, FontStyle.Regular)
    ''' <summary>
    ''' Fallback font for the font dialog, used when BrugerFont or BrugerFS is not set.
    ''' </summary>
    Dim cFont As New Font("Courier New", 12, FontStyle.Regular)

    Dim dlgPS As New PageSetupDialog
    Dim dlgFD As New FontDialog
    Dim dlgPD As New PrintDialog

    ''' <summary>
    ''' Set by PrinterSetup, BeregnLpp, sFontDialog and sPrintDialog when the user cancels or an
    ''' exception is caught. Button4_Click resets it before setup and stops when it is set.
    ''' </summary>
    Dim abort As Boolean = False
    ''' <summary>
    ''' Character offset in the print control's text where the next page starts. BeginPrint resets
    ''' it and PrintPage advances it.
    ''' </summary>
    Dim checkPrint As Integer
    Dim iPrintAreaHeight As Integer
    ''' <summary>
    ''' Lines per page available to the listing, computed by BeregnLpp and compared against in
    ''' judgelistList.
    ''' </summary>
    Dim lpp As Integer

    ''' <summary>
    ''' RichTextBox that is never shown, used only to accumulate the printout text before it is
    ''' copied into the print control.
    ''' </summary>
    Dim rbox As New RichTextBox

    Public Sub New()
        InitializeComponent()
        ' frmJudges_Load has no Handles clause, so it is attached to the Load event here.
        AddHandler Load, AddressOf frmJudges_Load
    End Sub

    ''' <summary>
    ''' Runs the font dialog and then the page setup dialog, and computes lpp only if both were
    ''' confirmed. A cancel at either step sets abort, so Button4_Click stops before building any
    ''' text.
    ''' </summary>
    Private Sub PrinterSetup()
        Try
            sFontDialog()
            If dlgFD.ShowDialog = DialogResult.OK Then
                ' Margins are in hundredths of an inch, so 30 gives 0.3 inch on each side.
                Dim margins As New Drawing.Printing.Margins(30, 30, 30, 30)
                dlgPS.Document = judgelist
                dlgPS.PageSettings.Margins = margins
                If dlgPS.ShowDialog = DialogResult.OK Then
                    BeregnLpp()
                Else
                    abort = True
                End If
            Else
                abort = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub

    ''' <summary>
    ''' The usable height is the paper dimension that runs down the page, minus the top and bottom
    ''' margins. Six lines are reserved for the page header. For example, portrait paper 1100 high
    ''' with 30 margins gives 1040, and a font Height of 19 gives Int(54.7) = 54, minus 6 = 48
    ''' lines.
    ''' </summary>
    Private Sub BeregnLpp()
        Dim Linjer As Integer
        Try
            Linjer = 6
            With dlgPS.PageSettings
                ' In landscape the paper width runs down the page, so Width is used instead of
                ' Height.
                iPrintAreaHeight = Int(If(.Landscape, .PaperSize.Width, .PaperSize.Height) - .Margins.Top - .Margins.Bottom)
                lpp = Int(iPrintAreaHeight / dlgFD.Font.Height) - Linjer
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub

    ''' <summary>
    ''' Fixed pitch is required because the listing lines up its columns by padding with spaces. The
    ''' user's saved font is used only when both the name and the size are set.
    ''' </summary>
    Private Sub sFontDialog()
        Try
            With dlgFD
                .FixedPitchOnly = True
                .FontMustExist = True
                If Len(BrugerFont) <> 0 AndAlso BrugerFS <> 0 Then
                    Dim myfont As New Font(BrugerFont, BrugerFS)
                    .Font = myfont
                Else
                    .Font = cFont
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub

    ''' <summary>
    ''' Sets the printer dialog options. The Try only reports exceptions from the property
    ''' assignments.
    ''' </summary>
    Private Sub sPrintDialog()
        Try
            With dlgPD
                .AllowPrintToFile = True
                .AllowSomePages = True
                .AllowSelection = True
                .ShowNetwork = True
                .ShowHelp = False
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            abort = True
        End Try
    End Sub
    Private Sub StandardFooter()
        ' Ends a page: a blank line, the WOTCcert text, then a form feed. It is called after every
        ' page of the listing, including the last.
        rbox.Text &= vbCrLf & WOTCcert & vbFormFeed
    End Sub

    ''' <summary>
    ''' Walks every case-insensitive match of WOTCcert in the print control's text and gives each
    ''' one Font8. It must run after Button4_Click assigns .Text and before Print, because it
    ''' formats the text that is in the control at that moment. Any error is swallowed.
    ''' </summary>
    Private Sub f8()
        Dim sPos As Integer = 1
        Try
            With H1.RichTextBoxPrintCtrl1
                Do While InStr(sPos, .Text, WOTCcert, CompareMethod.Text) > 0
                    ' InStr is 1-based and SelectionStart is 0-based, hence the minus 1.
                    .SelectionStart = InStr(sPos, .Text, WOTCcert, CompareMethod.Text) - 1
                    ' A match that starts at a 0-based position from 1 to 9 is shifted back one
                    ' character before the selection is made.
                    If .SelectionStart < 10 AndAlso .SelectionStart > 0 Then
                        .SelectionStart -= 1
                    End If
                    .SelectionLength = Len(WOTCcert)
                    .SelectionFont = Font8
                    ' The search resumes one character after the start of the current match, so
                    ' overlapping matches are also visited.
                    sPos = InStr(sPos, .Text, WOTCcert, CompareMethod.Text) + 1
                Loop
            End With
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the PIN typed in TextBox2 in the database named by koord.pin_dbname and writes the
    ''' PIN and the found name into columns 1 and 2 of the current grid row. It then leaves the
    ''' editor over the name cell. A lookup happens only for exactly 10 characters that ValidPin
    ''' accepts and that are all digits. Any runtime error jumps to slut.
    ''' </summary>
    Private Sub PinLookup()
        'hvis FODB eksisterer, så tjek pin i FODB
        Dim cn1 As OleDbConnection = Nothing
        Dim cmd1 As OleDbCommand
        Dim myReader As OleDbDataReader
        Dim strSQL As String

        Dim Fname As String = ""
        Dim Navn As String
        Dim Mname As String = ""
        Dim Lname As String = ""

        On Error GoTo slut
        ' With no database configured, the method only returns focus to the editor.
        If Len(koord.pin_dbname) = 0 Then
            If TextBox2.Visible Then
                TextBox2.Focus()
            End If
            Exit Sub
        End If
        TextBox2.Text = TextBox2.Text.Trim
        If Len(koord.pin_dbname) > 1 AndAlso Len(TextBox2.Text) = 10 Then
            If Not ValidPin(Val(TextBox2.Text)) OrElse Not TextBox2.Text.All(AddressOf Char.IsDigit) Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
                If TextBox2.Visible Then
                    TextBox2.Focus()
                End If
                Exit Sub
            End If
            With AxMSFlexGrid1
                .Redraw = False

                If File.Exists(koord.pin_dbname) Then
                    ' The first digit selects the table and the other nine digits are the key. For
                    ' example, 1234567890 queries table PIN1 where PIN = 234567890.
                    strSQL = "select FirstName, MiddleName, LastName " _
                    & "from PIN" & Mid(TextBox2.Text, 1, 1) _
                    & " where PIN = " & Mid(TextBox2.Text, 2)
                Else
                    ' A configured but missing database file ends the lookup silently, with redraw
                    ' restored.
                    .Redraw = True
                    Exit Sub
                End If
                cn1 = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + koord.pin_dbname)
                cmd1 = New OleDbCommand(strSQL, cn1)
                cn1.Open()
                ' CloseConnection makes closing the reader also close cn1.
                myReader = cmd1.ExecuteReader(CommandBehavior.CloseConnection)
                With myReader
                    If .HasRows Then
                        ' If several rows match, the last row's non-null columns win. Null columns
                        ' keep their previous value, which starts as empty.
                        Do While .Read
                            If Not .IsDBNull(0) Then
                                Fname = .GetString(0)
                            End If
                            If Not .IsDBNull(1) Then
                                Mname = .GetString(1)
                            End If
                            If Not .IsDBNull(2) Then
                                Lname = .GetString(2)
                            End If
                        Loop
                    End If
                    .Close()
                End With

                Navn = Fname & " " & Mname

                ' Trimming twice drops the gap left by an empty middle name. For example, "Ann" +
                ' " " + "" becomes "Ann", then "Ann Lee".
                Navn = (Navn.Trim & " " & Lname).Trim
                ' Cut to 28 characters, the same limit as the name editor's MaxLength.
                Navn = Mid(Navn, 1, 28)
                ' No name found: the PIN is kept and a placeholder name is written. The editor
                ' then opens on the name cell so the user can type the name.
                If Len(Navn) = 0 Then
                    System.Media.SystemSounds.Beep.Play()
                    .Col = 1
                    .Text = TextBox2.Text
                    .Col = 2
                    .Text = langL(1341, 1) 'Noname
                    ' Cell coordinates come from the grid in twips and are converted to pixels to
                    ' lay TextBox2 exactly over the current cell. The +1 covers the grid lines.
                    TextBox2.Left = .Left + VB6.TwipsToPixelsX(.CellLeft)
                    TextBox2.Top = .Top + VB6.TwipsToPixelsY(.CellTop)
                    TextBox2.Width = VB6.TwipsToPixelsX(.CellWidth) + 1
                    TextBox2.Height = VB6.TwipsToPixelsY(.CellHeight) + 1
                    TextBox2.MaxLength = 28
                    TextBox2.Text = .Text.TrimStart
                    ' Moves the caret to the end of the text just loaded into the editor.
                    SendKeys.Send("{END}")
                    TextBox2.Visible = True
                    TextBox2.Focus()
                    .Redraw = True
                    Exit Sub
                End If
                .Col = 1
                .Text = TextBox2.Text
                .Col = 2
                .Text = Navn
                TextBox2.Left = .Left + VB6.TwipsToPixelsX(.CellLeft)
                TextBox2.Top = .Top + VB6.TwipsToPixelsY(.CellTop)
                TextBox2.Width = VB6.TwipsToPixelsX(.CellWidth) + 1
                TextBox2.Height = VB6.TwipsToPixelsY(.CellHeight) + 1
                TextBox2.MaxLength = 28
                TextBox2.Text = .Text.TrimStart
                SendKeys.Send("{END}")
                TextBox2.Visible = True
                TextBox2.Focus()
                ' From here on, errors no longer jump to slut, so redraw is always restored.
                On Error Resume Next
                .Redraw = True
            End With
        End If
        Exit Sub
slut:
        If cn1 IsNot Nothing Then cn1.Close()
        ' The error message is shown only when the current cell has text.
        If Len(AxMSFlexGrid1.Text) Then
            MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        End If
        AxMSFlexGrid1.Redraw = True
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frmJudges_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Runs only after FormClosing was not cancelled. It releases the shared form reference.
        fJudges = Nothing
    End Sub
    ''' <summary>
    ''' Validates the grid, stores row 1 as the head judge, saves the event data and overwrites the
    ''' judge file with rows 2 and down. Any invalid PIN, or any PIN without a name, cancels the
    ''' close and returns focus to the grid. Resume Next means a failing step does not stop the ones
    ''' after it.
    ''' </summary>
    Private Sub frmJudges_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        If Goodbye Then 'via shortcut keys
            Exit Sub
        End If
        Dim filenr As Integer
        Dim Navn As String
        Dim i As Integer
        Dim pin As Long
        With AxMSFlexGrid1
            .Redraw = False
            .Row = 1
            .Col = 1
            .Text = .Text.Trim
            ' A head-judge entry needs at least 4 digits (over 999). Anything else clears the
            ' stored head judge to PIN 0 and name " ".
            If IsNumeric(.Text) Then
                If Val(.Text) > 999 Then
                    ' Only 8- and 10-character PINs are checked by ValidPin here. Shorter ones are
                    ' converted first.
                    If Len(.Text) = 10 OrElse Len(.Text) = 8 Then
                        If Not ValidPin(Val(.Text)) Then
                            System.Media.SystemSounds.Beep.Play()
                            MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
                            .Redraw = True
                            .Focus()
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                    ' Entries of 4 to 7 digits go through MakeDigit and then MakeDigit2, and
                    ' 8-digit entries through MakeDigit2 only. 10-digit entries are stored as
                    ' typed.
                    If Len(.Text) < 8 AndAlso Len(.Text) > 3 Then
                        .Text = MakeDigit(Val(.Text)).ToString
                        .Text = MakeDigit2(Val(.Text)).ToString
                    Else
                        If Len(.Text) = 8 Then
                            .Text = MakeDigit2(Val(.Text)).ToString
                        End If
                    End If
                    If Not SEActive Then
                        FO(nx).HeadJudgePin = Val(.Text)
                    Else
                        FOL.HeadJudgePin = Val(.Text)
                    End If
                    .Col = 2
                    If Not SEActive Then
                        ' A name of 2 characters or fewer is replaced with the langL(1341) text.
                        If Len(.Text) > 2 Then
                            FO(nx).HeadJudgeName = .Text.TrimStart
                        Else
                            FO(nx).HeadJudgeName = langL(1341, 1)
                        End If
                    Else
                        If Len(.Text) > 2 Then
                            FOL.HeadJudgeName = .Text.TrimStart
                        Else
                            FOL.HeadJudgeName = langL(1341, 1)
                        End If
                    End If
                Else
                    If Not SEActive Then
                        FO(nx).HeadJudgePin = 0
                        FO(nx).HeadJudgeName = " "
                    Else
                        FOL.HeadJudgePin = 0
                        FOL.HeadJudgeName = " "
                    End If
                End If
            Else
                If Not SEActive Then
                    FO(nx).HeadJudgePin = 0
                    FO(nx).HeadJudgeName = " "
                Else
                    FOL.HeadJudgePin = 0
                    FOL.HeadJudgeName = " "
                End If
            End If
            ' Every row with a positive PIN, including the head judge, must have a name of at
            ' least 2 characters. Otherwise the close is cancelled with a beep and no message.
            For i = 1 To .Rows - 1
                .Row = i
                .Col = 1
                If Val(.Text) > 0 Then
                    .Col = 2
                    If Len(.Text) < 2 Then
                        System.Media.SystemSounds.Beep.Play()
                        e.Cancel = True
                        Exit For
                    End If
                End If
            Next
            If e.Cancel Then
                .Redraw = True
                .Focus()
                Exit Sub
            End If
            ' The event data is saved before the judge file is written, even if the write later
            ' fails.
            If Not SEActive Then
                SaveFO()
            Else
                gem_Lfaste()
            End If
            ' Clears errors left by the steps above, so the check after FileClose reports only
            ' errors from writing the file.
            Err.Clear()
            filenr = FreeFile()
            ' Open judge file for writing.
            If Not SEActive Then
                ' OpenMode.Output truncates the existing file, so rows that are now empty
                ' disappear from it.
                FileOpen(filenr, filejudge(nx), OpenMode.Output)
            Else
                FileOpen(filenr, fileSEjudge, OpenMode.Output)
            End If
            ' Write data.
            For i = 2 To .Rows - 1
                .Row = i
                .Col = 1
                .Text = .Text.Trim
                ' Rows whose PIN cell is not numeric are not written at all.
                If IsNumeric(.Text) Then
                    If Len(.Text) = 10 OrElse Len(.Text) = 8 Then
                        If Not ValidPin(Val(.Text)) Then
                            System.Media.SystemSounds.Beep.Play()
                            MsgBox(langL(1043, 1) & " " & .Text, MsgBoxStyle.Exclamation)
                            FileClose(filenr)
                            .Col = 1
                            .Redraw = True
                            .Focus()
                            e.Cancel = True
                            Exit Sub
                        End If
                    End If
                    ' PIN lengths of 1 to 3, 9, or more than 10 characters are written as 0. Load
                    ' skips zero PINs, so such rows are dropped on the next open.
                    If Len(.Text) > 3 AndAlso Len(.Text) < 8 Then
                        .Text = MakeDigit(Val(.Text)).ToString
                        .Text = MakeDigit2(Val(.Text)).ToString
                        If .Text = vbNullString Then
                            .Text = "0"
                        End If
                    Else
                        If Len(.Text) = 8 Then
                            .Text = MakeDigit2(Val(.Text)).ToString
                        ElseIf Len(.Text) <> 10 Then
                            .Text = "0"
                        End If
                    End If
                    pin = Val(.Text)
                    .Col = 2
                    If Len(.Text) > 2 Then
                        Navn = (.Text.Trim)
                        ' WriteLine writes a comma-separated record with the name quoted, the
                        ' format that Input reads back in Load.
                        WriteLine(filenr, pin, .Text.Trim)
                    Else
                        WriteLine(filenr, pin, " ")
                    End If
                End If
            Next i
            FileClose(filenr)
            If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Exclamation)
            .Redraw = True
        End With
        ' Goodbye is raised only while fPenalties' Button2 click runs, and is reset right after.
        If Not SEActive Then
            If fPenalties IsNot Nothing Then
                Goodbye = True
                fPenalties.Button2.PerformClick()
                Goodbye = False
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Normalises a 4- to 7-digit PIN with MakeDigit and MakeDigit2, or an 8-digit PIN with
    ''' MakeDigit2 once ValidPin accepts it. It then puts the PIN into the cell and calls PinLookup.
    ''' It acts only while the editor is open over column 1 with numeric text.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        On Error Resume Next
        With AxMSFlexGrid1
            .Redraw = False
            If .Col = 1 Then
                If TextBox2.Visible = True Then
                    If IsNumeric(TextBox2.Text) Then
                        If Len(TextBox2.Text) > 3 AndAlso Len(TextBox2.Text) < 8 Then
                            TextBox2.Text = MakeDigit(Val(TextBox2.Text)).ToString
                            TextBox2.Text = MakeDigit2(Val(TextBox2.Text)).ToString
                            SendKeys.Send("{END}")
                            .Text = TextBox2.Text
                            ' PinLookup queries the database only when the editor now holds
                            ' exactly 10 characters.
                            PinLookup()
                        Else
                            If Len(TextBox2.Text) = 8 Then
                                If ValidPin(Val(TextBox2.Text)) Then
                                    TextBox2.Text = MakeDigit2(Val(TextBox2.Text)).ToString
                                    SendKeys.Send("{END}")
                                    .Text = TextBox2.Text
                                    PinLookup()
                                Else
                                    MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            .Redraw = True
        End With
    End Sub

    Private Sub frmJudges_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Goodbye Then
            Exit Sub
        End If
        On Error Resume Next
        ' Label2 shows the langL(1989) text only when a PIN database is configured, and is cleared
        ' otherwise.
        If Len(koord.pin_dbname) > 0 Then
            Label2.Text = langL(1989, 1)
        Else
            Label2.Text = ""
        End If
        Me.Focus()
    End Sub

    Private Sub Button3_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.MouseHover
        ToolTip1.SetToolTip(Me.Button3, langL(223, 1))
    End Sub

    Private Sub Button4_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.MouseHover
        ToolTip1.SetToolTip(Me.Button4, langL(1650, 1))
    End Sub

    ''' <summary>
    ''' Enter (key code 13) opens the editor over the current data cell, with MaxLength 10 for the
    ''' PIN column and 28 for the name column. It does nothing while the editor is already open,
    ''' because its own KeyDown handles Enter then.
    ''' </summary>
    Private Sub AxMSFlexGrid1_KeyDownEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_KeyDownEvent) Handles AxMSFlexGrid1.KeyDownEvent
        On Error Resume Next
        If TextBox2.Visible Then
            Exit Sub
        End If
        If e.keyCode = 13 Then
            With AxMSFlexGrid1
                .Redraw = False

                If .Row > 0 AndAlso .Row < .Rows Then
                    If .Col > 0 Then
                        TextBox2.Left = .Left + VB6.TwipsToPixelsX(.CellLeft)
                        TextBox2.Top = .Top + VB6.TwipsToPixelsY(.CellTop)
                        TextBox2.Width = VB6.TwipsToPixelsX(.CellWidth) + 1
                        TextBox2.Height = VB6.TwipsToPixelsY(.CellHeight) + 1
                        If .Col = 1 Then
                            TextBox2.MaxLength = 10
                        ElseIf .Col = 2 Then
                            TextBox2.MaxLength = 28
                        End If
                        TextBox2.Text = .Text.TrimStart
                        SendKeys.Send("{END}")
                        TextBox2.Visible = True
                        .Redraw = True
                        TextBox2.Focus()
                        Exit Sub
                    End If
                    ' The current column is fixed column 0 (row numbers), which is not editable.
                    TextBox2.Text = ""
                    TextBox2.Visible = False
                Else
                    TextBox2.Visible = False
                End If
                .Redraw = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' A left click selects the clicked cell and opens the editor there. A second click in the same
    ''' row first copies TextBox2's text into the other column of that row. A right click clears PIN
    ''' and name on any row except row 1.
    ''' </summary>
    Private Sub AxMSFlexGrid1_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent) Handles AxMSFlexGrid1.MouseDownEvent
        On Error Resume Next
        With AxMSFlexGrid1
            .Redraw = False
            .Row = .MouseRow
            .Col = .MouseCol
            If .Row > 0 AndAlso .Row < .Rows Then
                If e.button = 1 Then 'left button
                    If .Col > 0 Then
                        ' Clicking the name cell commits numeric editor text over 3 characters
                        ' into the PIN cell if ValidPin accepts it, and otherwise clears the
                        ' editor. Clicking the PIN cell commits non-numeric text over 1 character
                        ' into the name cell.
                        If .Row = muserk Then
                            If .Col = 2 Then
                                .Col = 1
                                If Len(TextBox2.Text) > 3 AndAlso IsNumeric(TextBox2.Text) Then
                                    If Not ValidPin(Val(TextBox2.Text)) Then
                                        MsgBox(langL(1043, 1), MsgBoxStyle.Information)
                                        TextBox2.Text = ""
                                    Else
                                        .Text = TextBox2.Text.Trim
                                    End If
                                End If
                                .Col = 2
                            ElseIf .Col = 1 Then
                                .Col = 2
                                If Len(TextBox2.Text) > 1 AndAlso Not IsNumeric(TextBox2.Text) Then
                                    .Text = TextBox2.Text.Trim
                                End If
                                .Col = 1
                            End If
                        Else
                            muserk = .Row
                        End If
                        TextBox2.Left = .Left + VB6.TwipsToPixelsX(.CellLeft)
                        TextBox2.Top = .Top + VB6.TwipsToPixelsY(.CellTop)
                        TextBox2.Width = VB6.TwipsToPixelsX(.CellWidth) + 1
                        TextBox2.Height = VB6.TwipsToPixelsY(.CellHeight) + 1
                        If .Col = 1 Then
                            TextBox2.MaxLength = 10
                        ElseIf .Col = 2 Then
                            TextBox2.MaxLength = 28
                        End If
                        TextBox2.Text = .Text.TrimStart
                        SendKeys.Send("{END}")
                        .Redraw = True
                        TextBox2.Visible = True
                        TextBox2.Focus()
                        Exit Sub
                    End If
                    TextBox2.Text = ""
                    TextBox2.Visible = False
                ElseIf e.button = 2 Then 'right
                    ' Row 1 holds the head judge and is not cleared by a right click.
                    If .Row > 1 Then
                        .Col = 1
                        .Text = ""
                        .Col = 2
                        .Text = ""
                        .Col = 1
                    End If
                End If
            Else
                TextBox2.Visible = False
            End If
            .Redraw = True
        End With
    End Sub

    Private Sub AxMSFlexGrid1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles AxMSFlexGrid1.Scroll
        ' The editor sits at fixed pixel coordinates, so it would no longer cover its cell after
        ' the grid scrolls. It is hidden and emptied instead.
        TextBox2.Visible = False
        TextBox2.Text = ""
    End Sub

    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        'detect + character
        On Error Resume Next
        ' Key codes 43 (+) and 61 (=) are swallowed only when FO(nx).sanct is set. In that case
        ' they act as Button3 when the editor holds more than 3 characters.
        If Asc(e.KeyChar) = 43 OrElse Asc(e.KeyChar) = 61 Then
            If FO(nx).sanct Then
                e.Handled = True
                If Button3.Visible AndAlso Len(TextBox2.Text) > 3 Then
                    Button3.PerformClick()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Key handling while the editor is open. Enter commits and advances, Delete clears the cell,
    ''' Left and Right switch between the two columns, and the navigation keys close the editor and
    ''' hand focus back to the grid.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        On Error Resume Next
        With AxMSFlexGrid1
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                ' The editor text is written into the cell before any check, so a rejected PIN
                ' below is cleared from the cell itself.
                .Text = TextBox2.Text
                ' advance now to the next grid entry
                If .Col = 1 Then
                    If Len(TextBox2.Text) > 3 Then
                        If Not ValidPin(Val(.Text)) Then
                            MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
                            .Text = ""
                            Exit Sub
                        End If
                    End If
                    ' A 10-digit PIN with a database configured goes to PinLookup, which also
                    ' places the editor. Other PINs move on to the name column.
                    If Len(TextBox2.Text) = 10 Then
                        If Len(koord.pin_dbname) > 0 Then
                            PinLookup()
                            Exit Sub
                        Else
                            .Text = TextBox2.Text
                            .Col = 2
                        End If
                    Else
                        .Col = 2
                    End If
                Else
                    If .Col = 2 Then
                        ' Enter on a name moves to the PIN cell of the next row, scrolling TopRow
                        ' when that row is off-screen. On the last row the editor just closes.
                        .Col = 1
                        If .Row + 1 < .Rows Then
                            ' next row
                            If .RowIsVisible(.Row + 1) Then
                                .Row += 1

                            Else
                                .TopRow += 1
                                .Row += 1
                            End If
                        Else
                            TextBox2.Visible = False
                            Exit Sub
                        End If
                    End If
                End If
                TextBox2.Left = .Left + VB6.TwipsToPixelsX(.CellLeft)
                TextBox2.Top = .Top + VB6.TwipsToPixelsY(.CellTop)
                TextBox2.Width = VB6.TwipsToPixelsX(.CellWidth) + 1
                TextBox2.Height = VB6.TwipsToPixelsY(.CellHeight) + 1
                If .Col = 1 Then
                    TextBox2.MaxLength = 10
                ElseIf .Col = 2 Then
                    TextBox2.MaxLength = 28
                Else
                    ' The column can only be 0 here, which is not meant for input.
                    TextBox2.MaxLength = 1
                End If
                TextBox2.Text = .Text
                TextBox2.Visible = True
                SendKeys.Send("{END}")
                TextBox2.Focus()
            ElseIf e.KeyCode = Keys.Delete Then
                e.Handled = True
                TextBox2.Text = ""
                .Text = TextBox2.Text
            ElseIf e.KeyCode = Keys.Left Then
                e.Handled = True
                If .Col = 2 Then
                    .Col = 1
                End If
                TextBox2.Left = .Left + VB6.TwipsToPixelsX(.CellLeft)
                TextBox2.Top = .Top + VB6.TwipsToPixelsY(.CellTop)
                TextBox2.Width = VB6.TwipsToPixelsX(.CellWidth) + 1
                TextBox2.Height = VB6.TwipsToPixelsY(.CellHeight) + 1
                If .Col = 2 Then
                    TextBox2.MaxLength = 28
                ElseIf .Col = 1 Then
                    TextBox2.MaxLength = 10
                End If
                TextBox2.Text = .Text
                TextBox2.Visible = True
                SendKeys.Send("{END}")
                TextBox2.Focus()
            ElseIf e.KeyCode = Keys.Right Then
                e.Handled = True
                If .Col = 1 OrElse .Col = 2 Then
                    If .Col = 1 Then
                        ' Moving right from an invalid PIN clears both cells of the row and keeps
                        ' the editor where it is. The message appears only when more than 3
                        ' characters were typed.
                        If Not ValidPin(Val(.Text)) Then
                            If Len(TextBox2.Text) > 3 Then
                                System.Media.SystemSounds.Beep.Play()
                                MsgBox(langL(1043, 1), MsgBoxStyle.Information)
                            End If
                            .Col = 1
                            .Text = ""
                            .Col = 2
                            .Text = ""
                            .Col = 1
                            Exit Sub
                        End If
                        .Col = 2
                    ElseIf .Col = 2 Then
                        .Col = 1
                    End If
                    TextBox2.Left = .Left + VB6.TwipsToPixelsX(.CellLeft)
                    TextBox2.Top = .Top + VB6.TwipsToPixelsY(.CellTop)
                    TextBox2.Width = VB6.TwipsToPixelsX(.CellWidth) + 1
                    TextBox2.Height = VB6.TwipsToPixelsY(.CellHeight) + 1
                    If .Col = 2 Then
                        TextBox2.MaxLength = 28
                    ElseIf .Col = 1 Then
                        TextBox2.MaxLength = 10
                    End If
                    TextBox2.Text = .Text
                    TextBox2.Visible = True
                    SendKeys.Send("{END}")
                    TextBox2.Focus()
                End If
            ElseIf e.KeyCode = Keys.Home Then
                e.Handled = True
                ' Home moves the grid to the head-judge PIN cell without reopening the editor.
                TextBox2.Visible = False
                .Col = 1
                .Row = 1
            ElseIf e.KeyCode = Keys.PageDown Then
                e.Handled = True
                TextBox2.Visible = False
                .Focus()
            ElseIf e.KeyCode = Keys.PageUp Then
                e.Handled = True
                TextBox2.Visible = False
                .Focus()
            ElseIf e.KeyCode = Keys.Up Then
                e.Handled = True
                TextBox2.Visible = False
                .Focus()
            ElseIf e.KeyCode = Keys.Down Then
                e.Handled = True
                TextBox2.Visible = False
                .Focus()
            ElseIf e.KeyCode = Keys.Subtract Then
                e.Handled = True
                If AxMSFlexGrid1.Col = 1 Then
                    e.SuppressKeyPress = True
                    SendKeys.Send("{BACKSPACE}")
                End If
            End If
        End With

    End Sub

    Private Sub frmJudges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Prints the judge list. If no printer is installed, the user is asked whether to continue,
    ''' with No as the default. The steps must run in order: page and font setup (which fills lpp
    ''' and the font), building the text in rbox, copying it into the print control with that font,
    ''' the print dialog, then f8 formatting and Print.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim ny As MsgBoxResult
        If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
            ny = MsgBox(langL(1459, 1), MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If ny <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        ' A fresh PrintDocument per run, so page settings from an earlier run do not carry over.
        judgelist = New System.Drawing.Printing.PrintDocument
        abort = False
        PrinterSetup()
        If abort Then
            Exit Sub
        End If
        WOTCcertification()
        judgelistList()
        With H1.RichTextBoxPrintCtrl1
            .Font = dlgFD.Font
            .Text = rbox.Text
        End With
        judgelist.DefaultPageSettings = dlgPS.PageSettings
        dlgPS.Document = judgelist
        sPrintDialog()
        dlgPD.Document = judgelist
        ' Lets pending window messages be processed before the print dialog opens.
        Application.DoEvents()
        If dlgPD.ShowDialog <> DialogResult.OK Then
            Exit Sub
        End If
        f8()
        judgelist.Print()

    End Sub

    ''' <summary>
    ''' Builds the listing in rbox. Only rows with a positive PIN are listed, and each takes two
    ''' lines (the entry and a blank). Pages are split on a line count that starts at 6 for the
    ''' header. With lpp = 48, the 21st judge brings the count to 48 ≥ 47, which closes the page
    ''' with the footer and starts a new header.
    ''' </summary>
    Private Sub judgelistList()
        judgelistHeader(1)

        Dim linjer As Integer = 6
        Dim pnr As Integer = 1
        Dim liney As String
        Dim i As Integer

        With AxMSFlexGrid1
            .Redraw = False
            For i = 1 To .Rows - 1
                .Row = i
                .Col = 1
                If Val(.Text) > 0 Then
                    .Col = 0
                    ' Row number right-aligned in two characters, followed by the PIN formatted by
                    ' PINmask and the name.
                    liney = String.Format("{0,2}", .Text)
                    .Col = 1
                    liney &= PINmask(Val(.Text), 0) & " "
                    .Col = 2
                    liney &= .Text
                    ' Lines shorter than 50 characters get SpaceSet(50, liney) appended, and
                    ' longer ones a single space. A 20-underscore field follows in either case.
                    If Len(liney) < 50 Then
                        liney &= SpaceSet(50, liney)
                    Else
                        liney &= " "
                    End If
                    liney &= StrDup(20, "_")

                    rbox.Text &= liney & vbCrLf & vbCrLf
                    linjer += 2
                    If linjer >= lpp - 1 Then
                        pnr += 1

                        StandardFooter()
                        judgelistHeader(pnr)

                        linjer = 6
                    End If
                End If
            Next

            .Redraw = True
        End With

        ' Closes the last page, even when it holds no entries.
        StandardFooter()
    End Sub

    ''' <summary>
    ''' Writes a page header into rbox. Page 1 first clears any text from an earlier print run. Each
    ''' header is a blank line, AppShortName and the event name padded to 63 characters followed by
    ''' the page label and number, then the langL(1650) title indented 20 spaces, each with a blank
    ''' line after it.
    ''' </summary>
    Private Sub judgelistHeader(ByVal pnr As Integer)
        Dim linje As String
        With rbox
            If pnr = 1 Then
                .Text = ""
                .Text &= vbCrLf
            Else
                .Text &= vbCrLf
            End If

            linje = AppShortName & Space(5) & FO(nx).event_name
            If Len(linje) < 63 Then
                linje &= Space(63 - Len(linje))
            Else
                linje &= " "
            End If
            .Text &= linje & langL(503, 1) & " " & pnr.ToString & vbCrLf & vbCrLf 'header
            .Text &= Space(20) & langL(1650, 1) & vbCrLf & vbCrLf
        End With

    End Sub

    Private Sub judgelist_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles judgelist.PrintPage
        With H1.RichTextBoxPrintCtrl1
            ' The value returned by Print is kept as the start for the next page. More pages are
            ' requested while it is still below the text length.
            checkPrint = .Print(checkPrint, .TextLength, e)

            ' Check for more pages
            If checkPrint < .TextLength Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If
        End With
    End Sub

    Private Sub judgelist_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles judgelist.BeginPrint
        ' Each print job starts from the beginning of the text, even if an earlier job stopped
        ' part way.
        checkPrint = 0
    End Sub

    Private Sub frmJudges_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            ' Escape goes through Button1, so FormClosing's validation and saving still run.
            Button1.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' Row 1 of the grid is the head judge of the event (or side event); rows 2 on are the judges
    ''' of the judge file, a number and a name each, as FormClosing writes them.
    ''' </summary>
    Private Sub frmJudges_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim f, i As Integer
        Dim pin As Long
        Dim navn As String = ""
        Dim fil As String
        On Error Resume Next
        Me.Left = 10 : Me.Top = 10
        With AxMSFlexGrid1
            .Redraw = False
            ' 100 data rows below one fixed header row, plus fixed column 0 for row numbers.
            ' Column widths are in twips.
            .Cols = 3 : .Rows = 101 : .FixedRows = 1 : .FixedCols = 1
            .ColWidth(0) = 400 : .ColWidth(1) = 1500 : .ColWidth(2) = 3000
            .Row = 0 : .Col = 1 : .Text = langL(44, 1) : .Col = 2 : .Text = langL(34, 1)
            For i = 1 To .Rows - 1
                .Row = i : .Col = 0 : .Text = i.ToString
            Next i
            .Row = 1
            If Not SEActive Then
                ' SEActive selects the side-event head judge and judge file instead of those of
                ' event nx.
                pin = FO(nx).HeadJudgePin : navn = FO(nx).HeadJudgeName : fil = filejudge(nx)
            Else
                pin = FOL.HeadJudgePin : navn = FOL.HeadJudgeName : fil = fileSEjudge
            End If
            ' In a single-line If, every statement after Then is conditional, so a head judge with
            ' PIN 0 leaves row 1 empty.
            If pin > 0 Then .Col = 1 : .Text = pin.ToString : .Col = 2 : .Text = navn
            If File.Exists(fil) Then
                f = FreeFile()
                FileOpen(f, fil, OpenMode.Input)
                i = 2
                Do Until EOF(f) OrElse i > .Rows - 1
                    ' Reads back the PIN and name pairs written by FormClosing.
                    Input(f, pin) : Input(f, navn)
                    ' i advances only for positive PINs, so zero records take no row. Reading
                    ' stops at end of file or after row 100, whichever comes first.
                    If pin > 0 Then .Row = i : .Col = 1 : .Text = pin.ToString : .Col = 2 : .Text = navn : i += 1
                Loop
                FileClose(f)
            End If
            .Row = 1 : .Col = 1
            .Redraw = True
        End With
    End Sub
End Class
