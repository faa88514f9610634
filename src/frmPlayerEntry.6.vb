' Runs the player-entry form's grid clicks, its PIN-database button and its entry-mode radio
' buttons. A double-click takes the player number from column 1 of the clicked grid row and either
' withdraws that player (RadioButton5 mode) or loads the number into TextBox1. A right-click shows
' the row's name in F12. Button12 sends a typed PIN to PINmdbLookup, or lets the user drop the
' current PIN database or pick a new .mdb file and test it. The radio-button handlers reset the
' entry fields and focus according to the FO(nx) flags, asp(nx) and CheckBox5. State shared across
' handlers includes huskrow1, koord.pin_dbname, lasp, Label1.Visible and Button12.Text.
Option Compare Text

Imports System.Data.OleDb

Partial Public Class frmPlayerEntry
    Inherits System.Windows.Forms.Form
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

    ''' <summary>
    ''' The grid's Redraw is switched off while Row and Col are moved, and each early exit sets it
    ''' back to True. A non-numeric or empty column-1 cell gives Val = 0, so the handler stops
    ''' there.
    ''' </summary>
    Private Sub AxMSFlexGrid1_DblClick(ByVal sender As Object, ByVal e As System.EventArgs)
        huskrow1 = AxMSFlexGrid1.MouseRow
        ' From here on, an error in any step is skipped and the next statement runs, so a failing
        ' refresh or save does not stop the rest.
        On Error Resume Next
        If CheckBox5.CheckState = CheckState.Checked Then CheckBox5.Checked = False
        Dim spiller As Integer
        With AxMSFlexGrid1
            .Redraw = False
            .Row = huskrow1 : .Col = 1
            spiller = Val(.Text)
            If spiller = 0 Then .Redraw = True : Exit Sub
            ' Withdrawal in RadioButton5 mode needs FO(nx).program = 0 and both Enrolled(nx) and
            ' asp(nx) at least 1. The player's Enrolled flag is cleared, then the grid is
            ' refilled, counted, re-sorted and saved.
            If RadioButton5.Checked Then
                If FO(nx).program > 0 Then .Redraw = True : Exit Sub
                If Enrolled(nx) < 1 Then .Redraw = True : Exit Sub
                If asp(nx) < 1 Then .Redraw = True : Exit Sub
                Players(spiller).Enrolled = 0
                FyldAX1()
                Skriv_Linie2(spiller)
                Call Count_Players()
                Call SorterGrid2()
                .Redraw = False
                Call SavePlayers()
            End If
            If RadioButton1.Checked Then
                ' In RadioButton1 mode a player with Status 99 only gets a beep, and TextBox1 is
                ' left unchanged.
                If Players(spiller).Status = 99 Then
                    Media.SystemSounds.Beep.Play()
                    .Redraw = True
                    Exit Sub
                End If
            End If
            TextBox1.Text = spiller
            Call UpdateCounters()
            If CheckBox2.CheckState = CheckState.Checked Then CheckBox2.Checked = False
            TextBox3.Focus()
            .Redraw = True
        End With
    End Sub
    ''' <summary>
    ''' Runs on right-click only (button 2) and does nothing when FO(nx).ZeroRoundEvent is set. F12
    ''' is created as an MDI child of H1 on first use and reused afterwards. Its TextBox1 is cleared
    ''' first, so a row with an empty column 0 leaves it blank.
    ''' </summary>
    Private Sub AxMSFlexgrid1_MouseDownEvent(ByVal sender As Object, ByVal e As AxMSFlexGridLib.DMSFlexGridEvents_MouseDownEvent)
        If FO(nx).ZeroRoundEvent Then Exit Sub
        huskrow1 = AxMSFlexGrid1.MouseRow
        If e.button = 2 Then
            On Error Resume Next
            If F12 Is Nothing Then
                F12 = New frmF12
                F12.MdiParent = H1
                F12.Show()
            Else
                F12.Show()
            End If
            F12.TextBox1.Text = ""
            With AxMSFlexGrid1
                Dim spiller As Integer : .Redraw = False
                .Row = huskrow1 : .Col = 1
                spiller = Val(.Text)
                .Col = 0
                If Len(.Text) > 0 Then
                    ' When FO(nx).Team is True, the name shown comes from the player's team,
                    ' Team(Players(spiller).Team).TeamName, not from the player.
                    If FO(nx).Team = False Then F12.TextBox1.Text = Players(spiller).FullName Else F12.TextBox1.Text = Team(Players(spiller).Team).TeamName
                    F12.Focus()
                End If
                .Redraw = True
            End With
        End If
    End Sub
    Private Sub Button12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button12.Click
        On Error GoTo L1
        Dim pin As Integer
        Dim Filename As String
        Dim SQLtekst As String = "select FirstName, MiddleName, LastName from PIN9 where PIN = 999999999"
        Dim sql_Command As OleDbCommand
        Dim sqlDataReader As OleDbDataReader
        Dim strFirstName, strMiddleName, strLastName As String
        Dim cnPIN As OleDbConnection
        Dim xx As MsgBoxResult
        TextBox3.Text = TextBox3.Text.Trim
        ' First stage, used when a PIN database is already shown as loaded. In RadioButton4/5
        ' modes, Yes on prompt 1581 falls through to GoTo L3 to pick a new file. Any answer except
        ' No on prompt 1582 (which defaults to No) forgets the database and closes fPINdb.
        If Label1.Visible = True AndAlso Len(koord.pin_dbname) > 1 Then
            If RadioButton4.Checked OrElse RadioButton5.Checked Then
                xx = MsgBox(langL(1581, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                If xx = MsgBoxResult.Yes Then
                Else
                    xx = MsgBox(langL(1582, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                    If xx <> MsgBoxResult.No Then
                        koord.pin_dbname = ""
                        If Not (fPINdb Is Nothing) Then fPINdb.Close()
                        If lasp = 0 Then Label1.Visible = False Else Label1.Text = langL(1504, 1)
                    End If
                    TextBox3.Focus()
                    Exit Sub
                End If
            Else
                ' Outside RadioButton4/5 modes, the length of the trimmed TextBox3 picks the path.
                ' 8 characters are checked with ValidPin and then passed through MakeDigit2. 4 to
                ' 7 characters, e.g. "12345", go through MakeDigit and then MakeDigit2 with no
                ' ValidPin check. 10 characters are only checked with ValidPin. Each path ends in
                ' PINmdbLookup.
                If Len(TextBox3.Text) = 8 Then
                    If ValidPin(Val(TextBox3.Text)) = False Then
                        Media.SystemSounds.Beep.Play()
                        MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
                        TextBox3.Focus()
                        Exit Sub
                    End If
                    TextBox3.Text = MakeDigit2(Val(TextBox3.Text))
                    PINmdbLookup()
                    Exit Sub
                End If
                If Len(TextBox3.Text) > 3 AndAlso Len(TextBox3.Text) < 8 Then
                    TextBox3.Text = MakeDigit(Val(TextBox3.Text))
                    TextBox3.Text = MakeDigit2(Val(TextBox3.Text))
                    PINmdbLookup()
                    Exit Sub
                End If
                If Len(TextBox3.Text) = 10 Then
                    If ValidPin(Val(TextBox3.Text)) = False Then
                        Media.SystemSounds.Beep.Play()
                        MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
                        TextBox3.Focus()
                        Exit Sub
                    End If
                    PINmdbLookup()
                    Exit Sub
                End If
                ' Lengths 1–3, 9, 11 or more, or empty text, reach this same keep-or-drop prompt.
                ' Yes leads on to the file picker.
                xx = MsgBox(langL(1581, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                If xx = MsgBoxResult.Yes Then
                Else
                    xx = MsgBox(langL(1582, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                    If xx <> MsgBoxResult.No Then
                        koord.pin_dbname = ""
                        If lasp = 0 Then Label1.Visible = False Else Label1.Text = langL(1504, 1)
                    End If
                    TextBox3.Focus()
                    Exit Sub
                End If
            End If
            GoTo L3
        End If
        ' Second stage, used when no database is shown as loaded. With a database name or lasp >
        ' 0, a valid 8- or 10-character PIN is looked up. Other non-empty lengths, a Yes on the
        ' prompt, or RadioButton4/5 being checked all fall through to showing fPINdb below. With
        ' neither a name nor lasp, the file picker opens.
        If RadioButton4.Checked = False AndAlso RadioButton5.Checked = False Then
            If Len(koord.pin_dbname) > 1 OrElse lasp > 0 Then
                If Len(TextBox3.Text) > 0 Then
                    TextBox3.Text = TextBox3.Text.Trim
                    If Len(TextBox3.Text) = 8 OrElse Len(TextBox3.Text) = 10 Then
                        If ValidPin(Val(TextBox3.Text)) = False Then
                            Media.SystemSounds.Beep.Play()
                            MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
                            TextBox3.Focus()
                            Exit Sub
                        End If
                        If Len(TextBox3.Text) = 8 Then TextBox3.Text = MakeDigit2(Val(TextBox3.Text))
                        PINmdbLookup()
                        Exit Sub
                    End If
                Else
                    xx = MsgBox(langL(1581, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                    If xx = MsgBoxResult.Yes Then
                    Else
                        xx = MsgBox(langL(1582, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                        If xx <> MsgBoxResult.No Then
                            koord.pin_dbname = ""
                            If lasp = 0 Then Label1.Visible = False Else Label1.Text = langL(1504, 1)
                        End If
                        TextBox3.Focus()
                        Exit Sub
                    End If
                End If
            Else
                GoTo L3
            End If
        End If
        Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Cursor = Cursors.Default
        ' fPINdb is created as an MDI child of H1 only if it does not exist yet; otherwise the
        ' existing form is shown again.
        If fPINdb Is Nothing Then fPINdb = New frmPINdb : fPINdb.MdiParent = H1
        fPINdb.Show()
        Exit Sub
' Handles errors raised before L3. If xx is Cancel, Label1 is hidden when lasp is 0 and the
' handler returns; otherwise it resumes at the file picker.
L1:     Cursor = Cursors.Default : FileClose(pin)
        If xx = MsgBoxResult.Cancel Then
            If lasp = 0 Then Label1.Visible = False
            TextBox3.Focus()
            Exit Sub
        Else
            Resume L3
        End If
' From here, errors go to L4. Cancelling the dialog exits with the database setting unchanged.
L3:     On Error GoTo L4
        With OpenFileDialog1
            .InitialDirectory = "C:\DCIReporterUser" : If .ShowDialog() = Windows.Forms.DialogResult.OK Then Filename = .FileName Else Exit Sub
            .Dispose()
        End With
        ' A path is taken as the PIN database only if it contains "Pin" and ends in ".mdb". Under
        ' Option Compare Text both tests ignore case, so "pin9.MDB" passes. Otherwise an OK/Cancel
        ' prompt (default Cancel) appears. OK shows a notice and goes on with koord.pin_dbname as
        ' it was; Cancel moves focus to Button1 and exits.
        If InStr(1, Filename, "Pin") > 0 AndAlso Strings.Right(Filename, 4) = ".mdb" Then koord.pin_dbname = Filename Else Cursor = Cursors.Default : xx = MsgBox(langL(1583, 1) & vbCrLf & langL(1611, 1), MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2) : If xx = MsgBoxResult.Ok Then MsgBox(langL(1584, 1), MsgBoxStyle.Information) Else Button1.Focus() : Exit Sub

        Cursor = Cursors.WaitCursor
        Application.DoEvents()
        If fPINdb IsNot Nothing Then fPINdb.Close()
        ' Opens the file through the Jet 4.0 OLE DB provider and runs the fixed PIN9 query. A file
        ' without that table or those columns raises an error and goes to L4.
        ' CommandBehavior.CloseConnection makes closing the reader also close cnPIN.
        cnPIN = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & koord.pin_dbname)
        sql_Command = New OleDbCommand(SQLtekst, cnPIN)
        cnPIN.Open()
        sqlDataReader = sql_Command.ExecuteReader(CommandBehavior.CloseConnection)
        With sqlDataReader
            Do While .Read()
                If Not .IsDBNull(0) Then strFirstName = .GetString(0)
                If Not .IsDBNull(1) Then strFirstName = .GetString(1)
                If Not .IsDBNull(2) Then strFirstName = .GetString(2)
            Loop
            .Close()
        End With
        Application.DoEvents()
        Cursor = Cursors.Default
        ' On success Label1 marks the database as loaded. Button12 gets text 890 in RadioButton4/5
        ' modes and 398 otherwise, the same texts the radio-button handlers give it.
        Label1.Text = langL(892, 1)
        Label1.Visible = True
        If RadioButton4.Checked = True OrElse RadioButton5.Checked = True Then
            Button12.Text = langL(890, 1)
        Else
            Button12.Text = langL(398, 1)
        End If
        Cursor = Cursors.Default
        TextBox3.Focus()
        Exit Sub
' Unless the last prompt answer was Cancel, the error number and description are shown and
' koord.pin_dbname is cleared, so the failed file is not used again. Label1 is then hidden when
' neither a name nor lasp remains.
L4:     If cnPIN IsNot Nothing Then cnPIN.Close()
        If xx <> MsgBoxResult.Cancel Then
            Media.SystemSounds.Beep.Play()
            Cursor = Cursors.Default
            MsgBox(Err.Number & " " & Err.Description, MsgBoxStyle.Exclamation)
            koord.pin_dbname = ""
        Else
            If Len(koord.pin_dbname) > 1 Then Label1.Visible = True Else If lasp = 0 Then Label1.Visible = False
            Cursor = Cursors.Default
            TextBox3.Focus()
            Exit Sub
        End If
        Cursor = Cursors.Default
        If Len(koord.pin_dbname) < 2 AndAlso lasp = 0 Then Label1.Visible = False
        TextBox3.Focus()
    End Sub

    ''' <summary>
    ''' Button7 and Button11 differ only in the text id (234 or 328). Each moves this form to x = 5
    ''' and gives fInfo the same height and top as this form. fInfo's right edge is then aligned
    ''' with the right edge of the screen bounds.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If fInfo Is Nothing Then fInfo = New frmInfo : fInfo.MdiParent = H1 : fInfo.Show() Else fInfo.Show()
        Left = 5
        With fInfo
            .Height = Height
            .Top = Top
            Dim screenSize As Rectangle : screenSize = Screen.GetBounds(Me) : .Left = screenSize.Width - .Width
            .TextBox1.Text = langL(234, 1) : .TextBox1.SendToBack() : .Show() : Application.DoEvents()
        End With
        fInfo.Focus()
    End Sub
    Private Sub Button11_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If fInfo Is Nothing Then fInfo = New frmInfo : fInfo.MdiParent = H1 : fInfo.Show() Else fInfo.Show()
        Left = 5
        With fInfo
            .Height = Height
            .Top = Top
            Dim screenSize As Rectangle : screenSize = Screen.GetBounds(Me) : .Left = screenSize.Width - .Width
            .TextBox1.Text = langL(328, 1) : .TextBox1.SendToBack() : .Show() : Application.DoEvents()
        End With
        fInfo.Focus()
    End Sub
    ''' <summary>
    ''' When FO(nx).program &gt; 0, BoardGame, DoubleElim, DoubleSwiss or SwissSkin events refuse
    ''' this mode with a message and reselect RadioButton1.
    ''' </summary>
    Private Sub RadioButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton4.Click
        On Error Resume Next
        Dim seed As Integer
        If FO(nx).program > 0 Then
            If FO(nx).BoardGame Then
                MsgBox(langL(1853, 1), MsgBoxStyle.Information)
                RadioButton1.Checked = True
                Exit Sub
            End If
            If FO(nx).DoubleElim OrElse FO(nx).DoubleSwiss OrElse FO(nx).SwissSkin Then
                MsgBox(langL(1933, 1), MsgBoxStyle.Information)
                RadioButton1.Checked = True
                Exit Sub
            End If
        End If
        Dim txt1, txt As String
        Dim mask, i, w9 As Integer
        Dim emne As MsgBoxResult
        If FO(nx).Team = False Then
            If FO(nx).Selim Then
                Call Count_Players()
                w9 = 0
                If Aktive(nx) = 2 Then w9 = 1
                ' Seed 2 to 10 tests 4 to 1024. Together with the check for 2, w9 is 1 when Aktive
                ' is a power of two, e.g. 16 gives 1 and 12 gives 0.
                For seed = 2 To 10
                    If Aktive(nx) = 2 ^ seed Then w9 = 1 : Exit For
                Next
                ' In a Selim event, the mode is refused only when Aktive(nx) is a power of two (w9
                ' = 1) and program is greater than kampf. For example, with Aktive 16, program 3
                ' and kampf 2, message 708 plus 1709 is shown.
                If w9 = 1 OrElse FO(nx).program > 1 OrElse FO(nx).kampf > 0 Then
                    txt1 = langL(708, 1)
                    If w9 = 1 AndAlso FO(nx).program > FO(nx).kampf Then Media.SystemSounds.Beep.Play() : txt1 = txt1 & vbCrLf & langL(1709, 1) : MsgBox(txt1, MsgBoxStyle.Exclamation) : RadioButton1.Checked = True : Exit Sub
                End If
            End If
            ' When kampf equals a non-zero program, a non-Selim event first needs OK on prompt
            ' 956. TextBox1 then gets the next number, asp(nx) + 1 (24 gives 25), and is made
            ' read-only so it cannot be edited.
            If FO(nx).kampf > 0 AndAlso FO(nx).kampf = FO(nx).program Then
                If FO(nx).Selim = False Then emne = MsgBox(langL(956, 1), MsgBoxStyle.OkCancel + MsgBoxStyle.Information) : If emne = MsgBoxResult.Ok Then Else RadioButton1.Checked = True : Exit Sub
                If Label1.Visible Then Button12.Text = langL(890, 1)
                TextBox1.Text = asp(nx) + 1
                TextBox1.ReadOnly = True
                TextBox2.Text = ""
                TextBox10.Text = ""
                TextBox3.Text = ""
                If FO(nx).ProFlag AndAlso FO(nx).Team = False Then TextBox12.Text = "0"
                TextBox3.Focus()
            Else
                ' A kampf between 1 and program − 1 is refused with message 1841. Otherwise
                ' TextBox9 is zeroed, and focus goes to AxMSFlexGrid2 when PreRegistered(nx) > 0
                ' and CheckBox5 is unchecked, else to TextBox3.
                If FO(nx).kampf > 0 AndAlso FO(nx).kampf < FO(nx).program Then Media.SystemSounds.Beep.Play() : MsgBox(langL(1841, 1), MsgBoxStyle.Exclamation) : RadioButton1.Checked = True : Exit Sub
                If Label1.Visible Then Button12.Text = langL(890, 1)
                TextBox1.Text = asp(nx) + 1
                TextBox1.ReadOnly = True
                TextBox2.Text = ""
                TextBox10.Text = ""
                TextBox3.Text = ""
                If FO(nx).ProFlag AndAlso FO(nx).Team = False Then TextBox12.Text = "0"
                TextBox9.Text = "0"
                Button1.Focus()
                If PreRegistered(nx) > 0 AndAlso CheckBox5.Checked = False Then AxMSFlexGrid2.Focus() Else TextBox3.Focus()
            End If
        Else
            ' For team events, the mode is refused whenever program > 0. Otherwise TextBox4 and
            ' TextBox9 start at "1", and TextBox1 stays editable.
            If FO(nx).program > 0 Then TextBox1.Text = "" : RadioButton1.Checked = True : Exit Sub
            If Label1.Visible Then Button12.Text = langL(890, 1)
            TextBox1.Text = asp(nx) + 1
            TextBox2.Text = ""
            TextBox10.Text = ""
            TextBox3.Text = ""
            TextBox4.Text = "1"
            TextBox9.Text = "1"
            TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' With asp(nx) = 0 in a non-team event, there is nothing to edit, so RadioButton4 is
    ''' reselected. Otherwise TextBox1 becomes editable and the entry fields are cleared.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        On Error Resume Next
        If asp(nx) = 0 AndAlso FO(nx).Team = False Then RadioButton4.Checked = True : Exit Sub
        If Label1.Visible Then Button12.Text = langL(398, 1)
        TextBox1.ReadOnly = False
        TextBox3.Text = ""
        TextBox2.Text = ""
        TextBox10.Text = ""
        TextBox11.Text = ""
        If TextBox4.Visible Then TextBox4.Text = ""
        If FO(nx).Team = False Then TextBox9.Text = "0"
        Button1.Focus()
        ' When program is 0, the number box is emptied and focus goes to TextBox1, or to TextBox3
        ' if CheckBox5 is visible and checked. When program > 0, focus only moves to TextBox3 in
        ' that same CheckBox5 case; otherwise Button1 keeps it.
        If FO(nx).program = 0 Then
            CheckBox3.Checked = False
            TextBox1.Text = ""
            If CheckBox5.Visible = True Then
                If CheckBox5.CheckState = CheckState.Unchecked Then
                    If TextBox1.ReadOnly = False Then TextBox1.Focus()
                Else
                    TextBox3.Focus()
                End If
            Else
                If TextBox1.ReadOnly = False Then TextBox1.Focus()
            End If
        Else
            If CheckBox5.Visible = True Then If CheckBox5.CheckState = CheckState.Checked Then TextBox3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Applies the same asp(nx) = 0 guard as RadioButton1_Click before resetting the fields.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        On Error Resume Next
        If asp(nx) = 0 AndAlso FO(nx).Team = False Then RadioButton4.Checked = True : Exit Sub
        If Label1.Visible Then Button12.Text = langL(398, 1)
        If FO(nx).program = 0 Then
            CheckBox3.Checked = False
            TextBox1.Text = ""
            TextBox2.Text = ""
            TextBox10.Text = ""
            TextBox11.Text = ""
            TextBox3.Text = ""
            If FO(nx).ProFlag AndAlso FO(nx).Team = False Then TextBox4.Text = ""
            If FO(nx).Team = False Then TextBox9.Text = "0"
        End If
        ' Once players are enrolled and program > 0, the player number in column 1 of the grid's
        ' current row is copied into TextBox1. This needs a row above 0, CheckBox5 unchecked and a
        ' non-zero value. Setting Col moves the grid's current column to 1.
        If Enrolled(nx) > 0 AndAlso FO(nx).program > 0 Then
            If AxMSFlexGrid1.Row > 0 Then
                If CheckBox5.CheckState = CheckState.Unchecked Then
                    With AxMSFlexGrid1
                        .Col = 1
                        If Val(.Text) > 0 Then TextBox1.Text = Val(.Text)
                    End With
                End If
            Else
                TextBox1.Text = ""
                TextBox2.Text = ""
                TextBox10.Text = ""
                TextBox3.Text = ""
                If FO(nx).ProFlag AndAlso FO(nx).Team = False Then TextBox4.Text = ""
                If FO(nx).Team = False Then TextBox9.Text = "0"
            End If
        Else
            TextBox1.Text = ""
            TextBox2.Text = ""
            TextBox10.Text = ""
            TextBox3.Text = ""
            If FO(nx).ProFlag AndAlso FO(nx).Team = False Then TextBox4.Text = ""
            If FO(nx).Team = False Then TextBox9.Text = "0"
        End If

        ' M1, M2 and fPlayers are closed if they exist before focus is placed.
        If Not M1 Is Nothing Then M1.Close()
        If Not M2 Is Nothing Then M2.Close()
        If Not fPlayers Is Nothing Then fPlayers.Close()
        Button1.Focus()
        If CheckBox5.Visible = True Then
            If CheckBox5.CheckState = CheckState.Unchecked Then
                If TextBox1.ReadOnly = False Then TextBox1.Focus()
            Else
                TextBox3.Focus()
            End If
        Else
            If TextBox1.ReadOnly = False Then TextBox1.Focus()
        End If
    End Sub
End Class
