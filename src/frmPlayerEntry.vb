' Handles player entry: it looks up a typed 10-character PIN to fill the first-name, last-name and
' country boxes, adds a player to a pod in the shared Pod table, and builds status text. PIN
' lookup first searches the in-memory LP list when lasp is above zero. It falls back to an Access
' database read through OleDb when the PIN is not in the list or there is no list. Every method
' works on the event selected by the global nx, through FO, Pod, Players and Oppon. Closing the
' form saves event and player data and, unless Goodbye is already set, asks to confirm when
' unsaved names would be lost.
Imports System.Data.OleDb
Partial Public Class frmPlayerEntry
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents AxMSFlexGrid2 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Numeric value of the PIN text, used to match LP entries by pin.
    ''' </summary>
    Dim SearchPin As Long
    Dim Dcode As Integer
    ''' <summary>
    ''' Tab-separated text that disk_text appends to; the caller must set or clear it before each
    ''' use.
    ''' </summary>
    Dim linie As String

''' <summary>
''' Returns the first grid row from 1 upward whose column-1 text, read with Val, equals ixp, or 0
''' when none matches, so header row 0 is never returned. Redraw is turned off while Row moves
''' during the scan and is turned back on before both returns.
''' </summary>
Private Function FindLinie2(ByVal ixp As Integer) As Integer
        Dim i, i1 As Integer

        With AxMSFlexGrid2
            .Redraw = False
            .Col = 1
            For i = 1 To .Rows - 1
                .Row = i
                If CInt(Val(.Text)) = ixp Then
                    i1 = i
                    .Redraw = True
                    Return i
                End If
            Next i
            .Redraw = True
        End With
        ' i1 is set only just before the early return, so reaching this line means no row matched.
        If i1 = 0 Then Return 0

    End Function
    ''' <summary>
    ''' Returns False only when the prompt gives 0 or cancel, because Val of an empty reply is 0. A
    ''' number outside 1..pods asks again. Slot 1 of a pod holds its player count, and slots 2 to
    ''' PodSize-1 hold player indices, with 0 for an empty slot.
    ''' </summary>
    Private Function Re_Pod(ByVal ixp As Integer) As Boolean

        Dim p, i, px As Integer
Start:
        p = Val(InputBox(langL(901, 1), , Players(ixp).Pod))
        If p = 0 Then Return False

        If p < 1 Or p > FO(nx).pods Then
            GoTo Start
        End If

        px = p
        ' Stops at the player, at the first empty slot, or at the last slot, so the check below
        ' tells whether ixp is already in this pod.
        For i = 2 To PodSize - 1
            If Pod(nx, px, i) = ixp Then
                Exit For
            End If
            If Pod(nx, px, i) = 0 Then Exit For
            If i = PodSize - 1 Then Exit For
        Next i

        If Pod(nx, px, i) = ixp Then
            Return True
        End If

        ' Recounts the filled slots instead of trusting the stored count before the capacity test.
        Pod(nx, px, 1) = 0
        For i = 2 To PodSize - 1
            If Pod(nx, px, i) > 0 Then Pod(nx, px, 1) += 1
        Next i

        ' The pod counts as full at PodSize-3 players. For example, with PodSize 10 there are 8
        ' slots but only 7 players are allowed, and the prompt repeats.
        If Pod(nx, px, 1) >= PodSize - 3 Then
            MsgBox(langL(868, 1), MsgBoxStyle.Information)
            GoTo Start
        End If


        ' Puts the player in the first empty slot, so i afterwards points at the new player's slot
        ' for the bye code below.
        For i = 2 To PodSize - 1
            If Pod(nx, px, i) = 0 Then
                Pod(nx, px, i) = ixp
                Pod(nx, px, 1) += 1
                Exit For
            End If
            If i = PodSize - 1 Then Exit For
        Next i


        SavePods()

        ' In a draft event with pods, an odd count while program exceeds kampf gives the player
        ' just added a bye for round program, worth pover points. An even count only shows a
        ' message.
        If FO(nx).Draft = True And FO(nx).pods > 0 Then
            If Pod(nx, px, 1) Mod 2 <> 0 And FO(nx).program > FO(nx).kampf Then

                MsgBox(langL(869, 1), MsgBoxStyle.Information)
                Oppon(nx, Pod(nx, px, i), FO(nx).program).opponent = ByeNb
                Oppon(nx, Pod(nx, px, i), FO(nx).program).points = FO(nx).pover

            Else
                If Pod(nx, px, 1) Mod 2 = 0 Then
                    If FO(nx).program > FO(nx).kampf Then
                        MsgBox(langL(996, 1), MsgBoxStyle.Information)
                    End If
                End If

            End If
        End If

        Return True

    End Function


    ''' <summary>
    ''' Gives the checked radio button the Info colour and each unchecked one ControlLight. Call it
    ''' again whenever a Checked state changes.
    ''' </summary>
    Private Sub spil_farver()
        If RadioButton1.Checked = False Then
            RadioButton1.BackColor = System.Drawing.SystemColors.ControlLight
        Else
            RadioButton1.BackColor = System.Drawing.SystemColors.Info
        End If
        If RadioButton2.Checked = False Then
            RadioButton2.BackColor = System.Drawing.SystemColors.ControlLight
        Else
            RadioButton2.BackColor = System.Drawing.SystemColors.Info
        End If
        If RadioButton3.Checked = False Then
            RadioButton3.BackColor = System.Drawing.SystemColors.ControlLight
        Else
            RadioButton3.BackColor = System.Drawing.SystemColors.Info
        End If
        If RadioButton4.Checked = False Then
            RadioButton4.BackColor = System.Drawing.SystemColors.ControlLight
        Else
            RadioButton4.BackColor = System.Drawing.SystemColors.Info
        End If
        If RadioButton5.Checked = False Then
            RadioButton5.BackColor = System.Drawing.SystemColors.ControlLight
        Else
            RadioButton5.BackColor = System.Drawing.SystemColors.Info
        End If
        If RadioButton6.Checked = False Then
            RadioButton6.BackColor = System.Drawing.SystemColors.ControlLight
        Else
            RadioButton6.BackColor = System.Drawing.SystemColors.Info
        End If
        If RadioButton7.Checked = False Then
            RadioButton7.BackColor = System.Drawing.SystemColors.ControlLight
        Else
            RadioButton7.BackColor = System.Drawing.SystemColors.Info
        End If
    End Sub
    ''' <summary>
    ''' Adds nothing when Status is 0 or below. When Drop is above 0 and Status is below 77, it adds
    ''' text 39 followed by Dcode. Otherwise Status 77, 78 and 101 each get their own text, and any
    ''' other positive value gets text 38. For example, Status 77 with Drop 2 takes the Select
    ''' branch, because 77 is not below 77.
    ''' </summary>
    Private Sub disk_text(ByVal i As Integer)

        Dim i2 As Integer
        With Players(i)
            i2 = .Status
            If i2 > 0 Then

                If .Drop > 0 And .Status < 77 Then
                    linie = linie & vbTab & langL(39, 1) & Dcode
                Else
                    Select Case i2
                        Case 77
                            linie = linie & vbTab & langL(189, 1)
                        Case 78
                            linie = linie & vbTab & langL(959, 1)
                        Case 101
                            linie += vbTab + " DQ"


                        Case Else
                            linie = linie & vbTab & langL(38, 1)
                    End Select
                End If
            End If
        End With
    End Sub

    Private Sub CheckMax()

        ' Shows Label11 only before any program exists and when active players exceed tmax. For
        ' example, tmax 32 with Aktive 33 gives -1, so the label is shown.
        If FO(nx).program = 0 Then
            If FO(nx).tmax - Aktive(nx) < 0 Then
                Label11.Visible = True
            Else : Label11.Visible = False
            End If
        Else
            Label11.Visible = False
        End If

    End Sub


    Private Sub PINmdbLookup()

        Dim i, i5 As Integer
        Dim fnam, fMid, lnam, fCountry, strSQL As String
        Dim konstr As String
        Dim cncn As OleDbConnection
        TextBox3.Text = TextBox3.Text.Trim

        ' Only exactly 10 characters after trimming trigger a lookup; any other length returns
        ' silently.
        If Len(TextBox3.Text) <> 10 Then Exit Sub

        Try

            ' With an in-memory list the search starts at label 3. Without one, a database name
            ' shorter than 4 characters ends the lookup.
            If lasp > 0 Then GoTo 3
            If Len(koord.pin_dbname) < 4 Then
                Exit Sub
            End If
2:          If Len(TextBox3.Text) = 10 Then
                If System.IO.File.Exists(koord.pin_dbname) Then
                    ' The first PIN character picks the table, and the remaining nine digits are
                    ' the key. For example, "A123456789" queries table PINA for PIN 123456789.
                    strSQL = "select FirstName, MiddleName, LastName, Country from PIN" & Mid(TextBox3.Text, 1, 1) & " where PIN = ?"

                Else
                    ' When the database file is missing, opens the PIN database form instead,
                    ' creating it once with H1 as its MDI parent, and stops.
                    If fPINdb Is Nothing Then
                        fPINdb = New frmPINdb
                        fPINdb.MdiParent = H1
                    End If
                    fPINdb.Show()
                    Exit Sub
                End If
                konstr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & koord.pin_dbname
                cncn = New OleDbConnection(konstr)

                Dim cmd As New OleDbCommand(strSQL, cncn)
                ' OleDb binds "?" parameters by position, so the order of additions matters, not
                ' the parameter name.
                cmd.Parameters.AddWithValue("PIN", Val(Mid(TextBox3.Text, 2)))
                cncn.Open()
                Dim rdr As OleDbDataReader = cmd.ExecuteReader(CommandBehavior.SingleResult)
                With rdr
                    If .HasRows Then
                        ' When several rows match, each non-null column of the last row read wins.
                        Do While .Read
                            If Not .IsDBNull(0) Then
                                fnam = .GetString(0)
                            End If
                            If Not .IsDBNull(1) Then
                                fMid = .GetString(1)
                            End If
                            If Not .IsDBNull(2) Then
                                lnam = .GetString(2)
                            End If
                            If Not .IsDBNull(3) Then
                                fCountry = .GetString(3)
                            End If
                        Loop
                        .Close()
                    End If
                End With

                cncn.Close()

                ' A missing last name counts as not found. Unless CheckBox5 is checked, the name
                ' boxes are cleared when RadioButton1 is off, with a beep if CheckBox1 is checked,
                ' or a message is shown when RadioButton1 is on.
                If Len(lnam) = 0 Then
                    If CheckBox5.CheckState = CheckState.Unchecked Then
                        If RadioButton1.Checked = False Then
                            TextBox2.Text = ""
                            TextBox10.Text = ""
                            If CheckBox1.CheckState = CheckState.Checked Then System.Media.SystemSounds.Beep.Play()
                        End If
                        Button1.Focus()
                        If RadioButton1.Checked Then
                            MsgBox(langL(240, 1), MsgBoxStyle.Information)
                        End If
                        If RadioButton4.Checked = True Or RadioButton5.Checked = True Then TextBox2.Focus()
                    End If
                Else
4:                  If Len(fMid) > 0 Then
                        TextBox2.Text = (fnam & " " & fMid).Trim
                    Else
                        TextBox2.Text = Trim(fnam)
                    End If
                    TextBox10.Text = lnam.Trim
                    ' The country is copied only when the event uses player country codes and JSS
                    ' is off.
                    If FO(nx).PlayerCountryCode = True AndAlso FO(nx).JSS = False Then
                        TextBox11.Text = Trim(fCountry)
                    End If

                    ' The else branch is reached only from the in-memory path through GoTo 4,
                    ' where an LP entry can have an empty last name.
                    If Len(lnam) > 0 Then
                        Button1.Focus()
                    Else
                        If RadioButton1.Checked = False Then
                            TextBox2.Text = ""
                            TextBox10.Text = ""
                            TextBox11.Text = ""
                        End If
                        Button1.Focus()
                        TextBox2.Focus()
                    End If

                End If
                ' Ends the database path so that it does not fall into the in-memory search at
                ' label 3.
                Exit Sub
            End If

3:          If lasp = 0 Then GoTo 2

            SearchPin = Val(TextBox3.Text)

            i5 = 0
            ' Linear search of LP from index 1; the first entry with a matching pin is used.
            For i = 1 To UBound(LP)
                If LP(i).pin = SearchPin Then
                    i5 = i
                    Exit For
                End If
            Next

            If i5 > 0 Then
                fnam = LP(i5).FirstName.Trim
                lnam = LP(i5).LastName.Trim
                ' Takes the country from the entry's f1 field, or from koord.CountryCode when f1
                ' is empty.
                If FO(nx).PlayerCountryCode = True Then
                    If Len(LP(i5).f1) > 0 Then
                        fCountry = LP(i5).f1
                    ElseIf Len(koord.CountryCode) > 0 Then
                        fCountry = koord.CountryCode
                    End If
                End If
            Else
                ' A PIN missing from the list is retried against the database when a database name
                ' is set. Without one, a not-found message is shown.
                If Len(koord.pin_dbname) > 1 Then GoTo 2
                MsgBox(langL(240, 1), MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Reuses the shared code at label 4 to fill the text boxes from fnam, lnam and
            ' fCountry.
            GoTo 4

        Catch ex As Exception
            If cncn IsNot Nothing Then cncn.Close()
            ' The error text is shown only when the whole PIN is numeric, and focus moves to
            ' Button1 either way.
            If IsNumeric(TextBox3.Text) Then MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Button1.Focus()

        End Try

    End Sub

    Private Sub frmPlayerEntry_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        F2 = Nothing
    End Sub

    Private Sub frmPlayerEntry_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' When Goodbye is set, all saving and prompting here is skipped.
        If Goodbye Then Exit Sub
        ' Any error in the steps below is skipped so that the save-and-close sequence keeps going.
        On Error Resume Next

        ' Once kampf is above 0, text left in either name box asks for confirmation, and anything
        ' but OK keeps the form open.
        If FO(nx).kampf > 0 AndAlso (Len(TextBox2.Text) > 0 OrElse Len(TextBox10.Text) > 0) Then
            If Not Goodbye Then
                System.Media.SystemSounds.Beep.Play()
                Dim result As MsgBoxResult = MsgBox(langL(709, 1), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question)
                If result <> MsgBoxResult.Ok Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        Me.Cursor = Cursors.WaitCursor
        If asp(nx) > 0 Then
            SavePlayers()
        End If

        ' For a sanctioned event, a true result from TjekOrgJudge only shows a warning; closing
        ' still goes on. The cursor is reset while the message is shown.
        If Not Goodbye AndAlso FO(nx).sanct Then
            If TjekOrgJudge() Then
                Me.Cursor = Cursors.Default
                MsgBox(langL(2061, 1), MsgBoxStyle.Exclamation)
                Me.Cursor = Cursors.WaitCursor
            End If
        End If

        SaveFO()
        SavePlayers()
        If fPlayers IsNot Nothing Then
            fPlayers.Close()
        End If
        If fInfo IsNot Nothing Then
            fInfo.Close()
        End If

        ' Status is updated only for events that are neither manual nor zero-round.
        If Not Goodbye AndAlso Not FO(nx).Manual AndAlso Not FO(nx).ZeroRoundEvent Then
            OpdatStatus()
        End If

        ' Goodbye is true only while fLookUpName closes and is reset afterwards, so the Goodbye
        ' checks below still see it as false.
        If fLookUpName IsNot Nothing Then
            Goodbye = True
            fLookUpName.Close()
            Goodbye = False
        End If
        Me.Cursor = Cursors.Default

        ' Manual events open the manual form, created once with H1 as its MDI parent.
        If FO(nx).Manual AndAlso Not Goodbye Then
            If fManual Is Nothing Then
                fManual = New frmManual
                fManual.MdiParent = H1
            End If
            fManual.Show()
        End If
    End Sub
End Class
