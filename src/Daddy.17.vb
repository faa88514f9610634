' Writes the pairing or result table shown in the active grid window to a file, either as
' tab-separated text or as HTML. The one menu handler first checks the open event (nx, FO(nx)) and
' that M1 or M2 is the active MDI child. It then picks the target path and a layout code da from
' the window title, the round number at the end of that title, and the SB_switch and autoSB flags.
' With SB_switch set, the path is built under the fSideBoard folder without a dialog and the
' output is always a table fragment. Otherwise a save dialog picks the file and a Yes/No question
' chooses plain text or an HTML page wrapped in PRE. The grid is then read cell by cell by moving
' Row and Col on AxMSFlexGrid1, with redraw off while exporting and turned back on when the export
' finishes, is cancelled or fails.
Imports System.IO       'für StreamWriter
Imports System.Security.Cryptography
Imports System.data
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

#Region "Menuitem zum Erzeugen der Paarungstexte"
    ''' <summary>
    ''' Menu handler that reads shared state: nx, FO, SB_switch, autoSB, swissdir, fSideBoard, M1,
    ''' M2, H1, Players and asp. Only the Wurstfehler handler changes one of them: it sets SB_switch
    ''' back to False.
    ''' </summary>
    Private Sub mnuCTFpairings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCTFpairings.Click
        'Paarungstexte für CTF
        Dim i, k, RK, kz As Integer
        ' Errors are ignored while the preconditions are checked, so a failing lookup falls
        ' through to the next statement instead of reaching the handler.
        On Error Resume Next
        ' nx = 0 means no event is selected, and an event whose FO(nx).program is 0 is also
        ' refused; each case shows its own message and leaves before anything is opened or hidden.
        If nx = 0 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        Else
            If FO(nx).program = 0 Then
                MsgBox(langL(40, 1), MsgBoxStyle.Information)
                Exit Sub
            End If
        End If
        ' afg is an Integer used as a flag, and any nonzero value counts as True in the If below.
        ' The export therefore goes on only when M1 or M2 is the active MDI child.
        Dim afg As Integer = 0
        If H1.ActiveMdiChild Is M2 OrElse H1.ActiveMdiChild Is M1 Then
            afg = 0
        Else : afg = 1
        End If
        If afg Then
            Media.SystemSounds.Beep.Play()
            MsgBox(langL(29, 1), MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' From here on any runtime error jumps to Wurstfehler, which closes the file, resets
        ' SB_switch and turns grid drawing back on.
        On Error GoTo Wurstfehler
        Dim datei As String
        Dim nam As String
        Dim fnr, anr As Integer
        Dim da As Integer
        Dim Datz As String
        Dim a
        Dim lin As Integer
        Dim x, y As Integer
        ' pctrl closes one bold header cell and opens the next, so each header row below is a
        ' chain of bold cells joined by it.
        Dim pctrl As String = "</b></td><td><b>"
        Dim myOpt As MsgBoxResult
        ' Outside sideboard mode the user picks the file. The proposed name is swissdir, the event
        ' ident, a two-letter kind code and the round as two digits.
        If Not SB_switch Then
            With SaveFileDialog1
                .OverwritePrompt = True
                .CheckPathExists = True
                ' da records which grid and layout are used: 1 and 6 read M2, while 2, 3 and 5
                ' read M1. The other window is hidden and the grid's redraw is turned off while
                ' exporting.
                If H1.ActiveMdiChild Is M2 Then
                    M2.AxMSFlexGrid1.Redraw = False
                    If Not M1 Is Nothing Then M1.Visible = False
                    ' The round is read from the last two characters of the window title. Val
                    ' skips leading blanks, so a title ending in " 7" gives 7, written as "07" in
                    ' the name, and one ending in "12" gives 12.
                    k = Val(VB.Right(H1.ActiveMdiChild.Text, 2))
                    ' A title containing langL(703,1) is exported as pairings (code PN, da 1). Any
                    ' other M2 title is exported as results (code RN, da 6).
                    If InStr(1, H1.ActiveMdiChild.Text, langL(703, 1), CompareMethod.Text) > 0 Then
                        .FileName = swissdir & FO(nx).ident & "PN" & VB6.Format(k, "00")
                        da = 1
                    Else
                        .FileName = swissdir & FO(nx).ident & "RN" & VB6.Format(k, "00")
                        da = 6
                    End If
                Else
                    If H1.ActiveMdiChild Is M1 Then
                        M1.AxMSFlexGrid1.Redraw = False
                        If Not M2 Is Nothing Then M2.Visible = False
                        k = Val(VB.Right(H1.ActiveMdiChild.Text, 2))
                        ' An M1 pairing title must also contain langL(546,1) (code TP, da 3) or
                        ' langL(462,1) (code PT, da 2). A pairing title with neither only beeps,
                        ' turns redraw back on and returns.
                        If InStr(1, H1.ActiveMdiChild.Text, langL(703, 1), CompareMethod.Text) > 0 Then
                            If InStr(1, H1.ActiveMdiChild.Text, langL(546, 1), CompareMethod.Text) > 0 Then
                                .FileName = swissdir & FO(nx).ident & "TP" & VB6.Format(k, "00")
                                da = 3
                            ElseIf InStr(1, H1.ActiveMdiChild.Text, langL(462, 1), CompareMethod.Text) > 0 Then
                                .FileName = swissdir & FO(nx).ident & "PT" & VB6.Format(k, "00")
                                da = 2
                            Else
                                Media.SystemSounds.Beep.Play()
                                M1.AxMSFlexGrid1.Redraw = True
                                Exit Sub
                            End If
                        Else
                            ' M1 windows that are not pairings are exported as results with da 5.
                            ' FO(nx).Team only changes the proposed code from RT to RM.
                            If Not FO(nx).Team Then
                                .FileName = swissdir & FO(nx).ident & "RT" & VB6.Format(k, "00")
                                da = 5
                            Else
                                .FileName = swissdir & FO(nx).ident & "RM" & VB6.Format(k, "00")
                                da = 5
                            End If
                        End If
                    End If
                End If
                ' On cancel, the grid that was set to no-redraw is drawn again and the hidden
                ' window is shown again. da tells which of the two it was, since both the M1 and
                ' M2 branches end here.
                If .ShowDialog <> DialogResult.OK Then
                    If da = 1 OrElse da = 6 Then
                        M2.AxMSFlexGrid1.Redraw = True
                        If Not M1 Is Nothing Then M1.Visible = True
                    Else
                        M1.AxMSFlexGrid1.Redraw = True
                        If Not M2 Is Nothing Then M2.Visible = True
                    End If
                    Exit Sub
                End If
                Datz = .FileName
            End With
        Else 'Sideboard
            ' Sideboard mode builds the path itself. k starts as fSideBoard.SBround, and the base
            ' is the DirListBox folder, or swissdir when autoSB is set, followed by the ident, "r"
            ' and the two-digit round.
            k = fSideBoard.SBround
            If Not autoSB Then
                Datz = fSideBoard.DirListBox1.Path
                ' DirListBox1.Path may lack a trailing separator. Without adding it, the file name
                ' would be glued onto the folder name.
                If VB.Right(Datz, 1) <> IO.Path.DirectorySeparatorChar Then Datz = Datz & IO.Path.DirectorySeparatorChar
                Datz = Datz & FO(nx).ident & "r" & VB6.Format(k, "00")
            Else
                ' With ident "abc" and SBround 3 the base ends in "abcr03", and a suffix such as
                ' "pairp.txt" is appended below, giving "abcr03pairp.txt".
                Datz = swissdir & FO(nx).ident & "r" & VB6.Format(k, "00")
            End If
            If H1.ActiveMdiChild Is M2 Then
                M2.AxMSFlexGrid1.Redraw = False
                If Not M1 Is Nothing Then M1.Visible = False
                ' An M2 pairing window writes pairp.txt, and k stays SBround whatever the title
                ' says.
                If InStr(1, H1.ActiveMdiChild.Text, langL(703, 1), CompareMethod.Text) > 0 Then
                    Datz = Datz & "pairp.txt"
                    da = 1
                Else
                    ' For an M2 result window the round comes from its title. If that round
                    ' differs from SBround, the path is rebuilt for it, and this always uses the
                    ' DirListBox folder, even when autoSB is set. Team events get rest.txt, others
                    ' resp.txt.
                    k = Val(VB.Right(H1.ActiveMdiChild.Text, 2))
                    If k = fSideBoard.SBround Then
                        If Not FO(nx).Team Then
                            Datz = Datz & "resp.txt"
                        Else
                            Datz = Datz & "rest.txt"
                        End If
                    Else
                        Datz = fSideBoard.DirListBox1.Path
                        If VB.Right(Datz, 1) <> IO.Path.DirectorySeparatorChar Then Datz = Datz & IO.Path.DirectorySeparatorChar
                        Datz = Datz & FO(nx).ident & "r" & VB6.Format(k, "00")
                        If Not FO(nx).Team Then
                            Datz = Datz & "resp.txt"
                        Else
                            Datz = Datz & "rest.txt"
                        End If
                    End If
                    da = 6
                End If
            Else
                If H1.ActiveMdiChild Is M1 Then
                    M1.AxMSFlexGrid1.Redraw = False
                    If Not M2 Is Nothing Then M2.Visible = False
                    ' Both M1 pairing layouts (da 3 and da 2) write pair.txt. k stays SBround
                    ' here, not the round in the title.
                    If InStr(1, H1.ActiveMdiChild.Text, langL(703, 1), CompareMethod.Text) > 0 Then
                        If InStr(1, H1.ActiveMdiChild.Text, langL(546, 1), CompareMethod.Text) > 0 Then
                            Datz = Datz & "pair.txt"
                            da = 3
                        ElseIf InStr(1, H1.ActiveMdiChild.Text, langL(462, 1), CompareMethod.Text) > 0 Then
                            Datz = Datz & "pair.txt"
                            da = 2
                        Else
                            Media.SystemSounds.Beep.Play()
                            M1.AxMSFlexGrid1.Redraw = True
                            Exit Sub
                        End If
                    Else
                        ' An M1 result window is recognised by menusL(87) in its title and may
                        ' name another round, in which case the path is rebuilt as for M2. Any
                        ' other M1 window beeps and returns with redraw turned back on.
                        If InStr(1, H1.ActiveMdiChild.Text, menusL(87), CompareMethod.Text) > 0 Then  'Ergebnisliste
                            k = CInt(Val(VB.Right(H1.ActiveMdiChild.Text, 2)))
                            If k = fSideBoard.SBround Then
                                Datz = Datz & "res.txt"
                            Else
                                Datz = fSideBoard.DirListBox1.Path
                                If VB.Right(Datz, 1) <> IO.Path.DirectorySeparatorChar Then Datz = Datz & IO.Path.DirectorySeparatorChar
                                Datz = Datz & FO(nx).ident & "r" & VB6.Format(k, "00")
                                Datz = Datz & "res.txt"
                            End If
                            da = 5
                        Else
                            Media.SystemSounds.Beep.Play()
                            M1.AxMSFlexGrid1.Redraw = True
                            Exit Sub
                        End If
                    End If
                End If
            End If
        End If
        ' Errors in the question are ignored. If it fails, myOpt keeps its default value, which is
        ' not Yes, so plain text is written.
        On Error Resume Next
        If Not SB_switch Then
            ' Yes chooses HTML and adds ".htm" to the chosen name; No is the default button. In
            ' sideboard mode HTML is forced without asking.
            myOpt = MsgBox(langL(1162, 1), MsgBoxStyle.Question Or MsgBoxStyle.YesNo _
            Or MsgBoxStyle.DefaultButton2)
            If myOpt = MsgBoxResult.Yes Then
                Datz = Datz & ".htm"
            End If
        Else
            myOpt = MsgBoxResult.Yes
        End If
        On Error GoTo Wurstfehler
        fnr = FreeFile()                  ' freie Dateinummer ermitteln
        ' FreeFile supplies an unused file number. OpenMode.Output creates the file, or replaces
        ' it if it exists.
        FileOpen(fnr, Datz, OpenMode.Output)   ' Datei öffnen
        If myOpt <> MsgBoxResult.Yes Then
            ' Plain text starts with one line holding the event name and the window title. The
            ' current date and time are added only when k is greater than FO(nx).kampf. Both da
            ' branches build the same text.
            If k > FO(nx).kampf Then
                Select Case da
                    Case 1, 6
                        datei = FO(nx).event_name & ", " & H1.ActiveMdiChild.Text & ", " & Now
                    Case Else
                        datei = FO(nx).event_name & ", " & H1.ActiveMdiChild.Text & ", " & Now
                End Select
            Else
                Select Case da
                    Case 1, 6
                        datei = FO(nx).event_name & ", " & H1.ActiveMdiChild.Text
                    Case Else
                        datei = FO(nx).event_name & ", " & H1.ActiveMdiChild.Text
                End Select
            End If
            Print(fnr, datei & vbNewLine)
        Else  'Html - Kopf
            ' Outside sideboard mode a full HTML page is opened with the content inside PRE, so
            ' the fixed-width padding used below keeps the columns aligned.
            If Not SB_switch Then
                Print(fnr, "<HTML>" & vbNewLine)
                Print(fnr, "<HEAD>" & vbNewLine)
                Print(fnr, "<TITLE>" & FO(nx).event_name & "</TITLE>" & vbNewLine)
                Print(fnr, "</HEAD>" & vbNewLine)
                Print(fnr, "<PRE>" & vbNewLine)
                Print(fnr, " " & vbNewLine)
                Select Case da
                    Case 1, 6
                        Print(fnr, FO(nx).event_name & ", " & H1.ActiveMdiChild.Text & vbNewLine)
                    Case Else
                        Print(fnr, FO(nx).event_name & ", " & H1.ActiveMdiChild.Text & vbNewLine)
                End Select
                Print(fnr, " " & vbNewLine)
            Else
                ' Sideboard output is a table fragment, not a page. VB6.Format with an empty
                ' format turns 1 and 500 into plain digits for the attributes.
                Print(fnr, ("<table shade=" & Chr(34) & VB6.Format(1, "") & Chr(34) & " shadecolor=" & Chr(34) & _
                "#ffffcc" & Chr(34) & " w=" & Chr(34) & VB6.Format(500, "") & Chr(34) & ">" & vbNewLine))
                ' The bold header row depends on da, Team, k and tWorld. Points columns are added
                ' after round 1, and team pairings also show them in round 1 when tWorld is set.
                Select Case da
                    Case 3, 2  'Paarungen für Team
                        If Not FO(nx).Team Then
                            If k = 1 Then
                                Print(fnr, "<sortrow><td><b>Table" & pctrl & "Player" & pctrl & " " & pctrl & "Opponent</b></td></sortrow>" & vbNewLine)
                            Else
                                Print(fnr, "<sortrow><td><b>Table" & pctrl & "Player" & pctrl & "Points" & pctrl & " " & pctrl & "Opponent" & pctrl & "Points</b></td></sortrow>" & vbNewLine)
                            End If
                        Else
                            If k = 1 AndAlso Not FO(nx).tWorld Then
                                Print(fnr, "<sortrow><td><b>Team" & pctrl & " " & pctrl & "Opponent</b></td></sortrow>" & vbNewLine)
                            Else
                                Print(fnr, "<sortrow><td><b>Team" & pctrl & "Points" & pctrl & " " & pctrl & "Opponent" & pctrl & "Points</b></td></sortrow>" & vbNewLine)
                            End If
                        End If
                    Case 1 'Paarungen für Einzel
                        If k = 1 Then
                            Print(fnr, "<sortrow><td><b>Player" & pctrl & " " & pctrl & "Opponent</b></td></sortrow>" & vbNewLine)
                        Else
                            Print(fnr, "<sortrow><td><b>Player" & pctrl & "Points" & pctrl & " " & pctrl & "Opponent" & pctrl & "Points</b></td></sortrow>" & vbNewLine)
                        End If
                    Case 5 'Ergebnis
                        If Not FO(nx).Team Then
                            Print(fnr, "<sortrow><td><b>Table" & pctrl & "Player" & pctrl & "Result" & pctrl & " " & pctrl & "Opponent</b></td></sortrow>" & vbNewLine)
                        Else
                            Print(fnr, "<sortrow><td><b>Team" & pctrl & "Result" & pctrl & " " & pctrl & "Opponent" & "</b></td></sortrow>" & vbNewLine)
                        End If
                    Case 6 'Einzelergebnis
                        If Not FO(nx).Team Then
                            Print(fnr, "<sortrow><td><b>Player" & pctrl & "Result" & pctrl & " " & pctrl & "Opponent</b></td></sortrow>" & vbNewLine)
                        Else
                            Print(fnr, "<sortrow><td><b>Team" & pctrl & "Result" & pctrl & " " & pctrl & "Opponent</b></td></sortrow>" & vbNewLine)
                        End If
                End Select
            End If
        End If
        ' lin and anr are the row and column counts of the grid chosen by da. All reading below
        ' goes through that grid's Row, Col and Text, so the current cell is moved before every
        ' read.
        Cursor = Cursors.WaitCursor
        Select Case da
            Case 1, 6
                lin = M2.AxMSFlexGrid1.Rows
                anr = M2.AxMSFlexGrid1.Cols
            Case Else
                lin = M1.AxMSFlexGrid1.Rows
                anr = M1.AxMSFlexGrid1.Cols
        End Select
        If myOpt <> MsgBoxResult.Yes Then  'Normal
            ' Plain text writes every grid row from row 0 on. Each line is column 0 followed by
            ' tab-separated cells, with no tab after the last cell.
            For y = 0 To lin - 1
                Select Case da
                    Case 1, 6
                        M2.AxMSFlexGrid1.Row = y
                        M2.AxMSFlexGrid1.Col = 0
                        datei = M2.AxMSFlexGrid1.Text & vbTab
                    Case Else
                        M1.AxMSFlexGrid1.Row = y
                        M1.AxMSFlexGrid1.Col = 0
                        datei = M1.AxMSFlexGrid1.Text & vbTab
                End Select
                If da < 5 Then
                    ' Pairings (da below 5) get all columns once k > 1 and FO(nx).kampf < k.
                    ' Otherwise, as in round 1, only some columns are written.
                    If k > 1 AndAlso FO(nx).kampf < k Then
                        If da = 1 Then
                            For x = 1 To anr - 2
                                M2.AxMSFlexGrid1.Col = x
                                datei = datei & M2.AxMSFlexGrid1.Text & vbTab
                            Next
                            M2.AxMSFlexGrid1.Col = anr - 1
                            datei = datei & M2.AxMSFlexGrid1.Text
                        Else
                            For x = 1 To anr - 2
                                M1.AxMSFlexGrid1.Col = x
                                datei = datei & M1.AxMSFlexGrid1.Text & vbTab
                            Next
                            M1.AxMSFlexGrid1.Col = anr - 1
                            datei = datei & M1.AxMSFlexGrid1.Text
                        End If
                    Else
                        ' In the reduced layout, da 1 writes columns 2 and 3. M1 writes columns 2
                        ' to anr-2 except column 3, then the last one, so with anr = 6 a line
                        ' holds columns 0, 2, 4 and 5.
                        If da = 1 Then
                            M2.AxMSFlexGrid1.Col = 2
                            datei = datei & M2.AxMSFlexGrid1.Text & vbTab
                            M2.AxMSFlexGrid1.Col = 3
                            datei = datei & M2.AxMSFlexGrid1.Text
                        Else
                            For x = 2 To anr - 2
                                If x <> 3 Then
                                    M1.AxMSFlexGrid1.Col = x
                                    datei = datei & M1.AxMSFlexGrid1.Text & vbTab
                                End If
                            Next
                            M1.AxMSFlexGrid1.Col = anr - 1
                            datei = datei & M1.AxMSFlexGrid1.Text
                        End If
                    End If
                Else
                    ' Results (da 5 from M1, da 6 from M2) always write columns 1 to anr-1 after
                    ' column 0.
                    If da = 5 Then
                        For x = 1 To anr - 2
                            M1.AxMSFlexGrid1.Col = x
                            datei = datei & M1.AxMSFlexGrid1.Text & vbTab
                        Next
                        M1.AxMSFlexGrid1.Col = anr - 1
                        datei = datei & M1.AxMSFlexGrid1.Text
                    Else
                        For x = 1 To anr - 2
                            M2.AxMSFlexGrid1.Col = x
                            datei = datei & M2.AxMSFlexGrid1.Text & vbTab
                        Next
                        M2.AxMSFlexGrid1.Col = anr - 1
                        datei = datei & M2.AxMSFlexGrid1.Text
                    End If
                End If
                PrintLine(fnr, datei)
            Next
        Else 'Html
            ' The sideboard table skips grid row 0, while the PRE page includes it.
            If SB_switch Then
                a = 1
            Else : a = 0
            End If
            For y = a To lin - 1
                Select Case da
                    Case 1, 6
                        M2.AxMSFlexGrid1.Row = y
                        M2.AxMSFlexGrid1.Col = 0
                        ' In sideboard mode an empty column 0 on M2 ends the whole export, so no
                        ' rows after the first blank one are written.
                        If SB_switch Then
                            If VB.Len(M2.AxMSFlexGrid1.Text) = 0 Then Exit For
                        End If
                        If da = 1 Then
                            datei = M2.AxMSFlexGrid1.Text
                            ' A "#" ends the name: Mid keeps only the text before the character
                            ' that precedes the "#", so "Smith #12" becomes "Smith". A "#" as the
                            ' first character gives Mid a negative length; the resulting error
                            ' goes to Wurstfehler.
                            If VB.InStr(1, datei, "#", CompareMethod.Text) > 0 Then datei = Mid(datei, 1, VB.InStr(1, datei, "#", CompareMethod.Text) - 2)
                            If SB_switch = True Then  'für sideboard
                                datei = XMLConv(datei).TrimEnd
                                datei = "<tr><td>" & datei & "</td><td>"
                            Else
                                ' On the PRE page the name is left-aligned in 28 characters so the
                                ' columns line up.
                                datei = String.Format("{0,-28}", datei)
                            End If
                        Else
                            If SB_switch = True Then
                                ' For da 6 in sideboard mode, a row is column 0, column 2, "vs"
                                ' and column 1. If column 2 contains "BYE *" (matched ignoring
                                ' case), two blank cells come first and then column 2 alone.
                                datei = "<tr><td>" & XMLConv(M2.AxMSFlexGrid1.Text).TrimEnd & "</td><td>"
                                M2.AxMSFlexGrid1.Col = 2
                                If VB.InStr(1, M2.AxMSFlexGrid1.Text, "BYE *", CompareMethod.Text) = 0 Then
                                    datei = datei & M2.AxMSFlexGrid1.Text & "</td><td>" & "vs" _
                                          & "</td><td>"
                                    M2.AxMSFlexGrid1.Col = 1
                                    datei = datei & XMLConv(M2.AxMSFlexGrid1.Text).TrimEnd _
                                          & "</td></tr>"
                                Else
                                    datei = datei & " " & "</td><td>" & " " _
                                          & "</td><td>" & M2.AxMSFlexGrid1.Text & "</td></tr>"
                                End If
                            Else
                                datei = M2.AxMSFlexGrid1.Text
                            End If
                        End If
                    Case Else
                        M1.AxMSFlexGrid1.Row = y
                        M1.AxMSFlexGrid1.Col = 0
                        If SB_switch Then
                            ' On M1 in sideboard mode, a row whose column 0 reads as 0 (empty or
                            ' non-numeric) and whose column 2 is empty ends the export.
                            x = CInt(Val(M1.AxMSFlexGrid1.Text))
                            If x = 0 Then
                                M1.AxMSFlexGrid1.Col = 2
                                If VB.Len(M1.AxMSFlexGrid1.Text) = 0 Then Exit For
                                M1.AxMSFlexGrid1.Col = 0
                            End If
                        End If
                        If SB_switch = False Then
                            ' Column 0 is right-aligned in 6 characters on the PRE page, or in 3
                            ' characters inside a cell for the table. Team tables include that
                            ' cell only for da 3 and 5, so team da 2 rows start with the name.
                            datei = String.Format("{0,6}", M1.AxMSFlexGrid1.Text) & " "
                        Else
                            If Not FO(nx).Team Then
                                datei = "<tr><td>" & String.Format("{0,3}", M1.AxMSFlexGrid1.Text) & "</td><td>"
                            Else
                                datei = "<tr><td>"
                                Select Case da
                                    Case 3, 5
                                        datei = datei & String.Format("{0,3}", M1.AxMSFlexGrid1.Text) & "</td><td>"
                                End Select
                            End If
                        End If
                End Select
                ' da 3 writes table cells in both HTML modes. The row is the name from column 2,
                ' then its points from column 1 when k > 1 or tWorld, then either the column 5
                ' "Bye *" entry alone, or "vs", the opponent from column 5 and its points from
                ' column 4.
                If da = 3 Then
                    M1.AxMSFlexGrid1.Col = 2
                    nam = M1.AxMSFlexGrid1.Text
                    nam = XMLConv(nam)
                    datei = datei & nam.TrimEnd & "</td><td>"
                    If k > 1 OrElse FO(nx).tWorld Then
                        M1.AxMSFlexGrid1.Col = 1
                        ' Val then CStr turns the points into a number, so an empty cell shows 0
                        ' and "2.5" stays "2.5".
                        datei = datei & CStr(Val(M1.AxMSFlexGrid1.Text)) & "</td><td>"
                    End If
                    M1.AxMSFlexGrid1.Col = 5
                    If InStr(1, M1.AxMSFlexGrid1.Text, "Bye *", CompareMethod.Text) > 0 Then
                        datei = datei & "</td><td>" & M1.AxMSFlexGrid1.Text & "</td></tr>"
                    Else
                        datei = datei & "vs" & "</td><td>"
                        M1.AxMSFlexGrid1.Col = 5
                        nam = M1.AxMSFlexGrid1.Text
                        nam = XMLConv(nam)
                        datei = datei & nam.TrimEnd
                        If k > 1 OrElse FO(nx).tWorld Then
                            M1.AxMSFlexGrid1.Col = 4
                            datei = datei & "</td><td>" & CStr(Val(M1.AxMSFlexGrid1.Text))
                        End If
                        datei = datei & "</td></tr>"
                    End If
                Else
                    If da < 5 Then
                        ' Pairings after round 1 with FO(nx).kampf < k, or any pairing when tWorld
                        ' is set, walk columns 1 to anr-1 and place each by its index. Each column
                        ' beyond 5 adds one space.
                        If (k > 1 AndAlso FO(nx).kampf < k) OrElse FO(nx).tWorld Then
                            For x = 1 To anr - 1
                                Select Case x
                                    Case 1
                                        If da = 1 Then
                                            M2.AxMSFlexGrid1.Row = y
                                            M2.AxMSFlexGrid1.Col = x
                                            If SB_switch = False Then
                                                datei = datei & String.Format("{0,6}", M2.AxMSFlexGrid1.Text)
                                            Else
                                                ' In the table, da 1 puts column 1 in a 3-wide cell,
                                                ' then checks column 3 for "BYE *" to choose between
                                                ' "vs" and a blank cell.
                                                datei = datei & String.Format("{0,3}", M2.AxMSFlexGrid1.Text) _
                                            & "</td><td>"
                                                M2.AxMSFlexGrid1.Col = 3
                                                If VB.InStr(1, M2.AxMSFlexGrid1.Text, "BYE *", CompareMethod.Text) = 0 Then
                                                    datei = datei & "vs" & "</td><td>"
                                                Else
                                                    datei = datei & " " & "</td><td>"
                                                End If
                                            End If
                                        Else
                                            M1.AxMSFlexGrid1.Row = y
                                            M1.AxMSFlexGrid1.Col = x
                                            If SB_switch = False Then
                                                ' For da 2 the PRE page prints column 1 four wide.
                                                ' The table leaves it out and shows points taken
                                                ' from Players at column 2 instead.
                                                datei = datei & String.Format("{0,4}", M1.AxMSFlexGrid1.Text) & " "
                                            End If
                                        End If
                                    Case 2
                                        If da = 1 Then
                                            M2.AxMSFlexGrid1.Row = y
                                            M2.AxMSFlexGrid1.Col = x
                                            If SB_switch = False Then
                                                datei = datei & String.Format("{0,6}", M2.AxMSFlexGrid1.Text) & " "
                                            End If
                                        Else
                                            M1.AxMSFlexGrid1.Row = y
                                            M1.AxMSFlexGrid1.Col = x
                                            If SB_switch = True Then
                                                datei = datei & XMLConv(M1.AxMSFlexGrid1.Text).TrimEnd & "</td><td>"
                                                M1.AxMSFlexGrid1.Col = 1
                                                ' Column 1 holds a number used as an index into
                                                ' Players, and the points shown come from
                                                ' Players(pts).Points when it lies from 1 to
                                                ' asp(nx). For example 17 with asp(nx) = 40 reads
                                                ' Players(17). Zero, text, or a value above asp(nx)
                                                ' writes "0" and a blank cell, with no "vs".
                                                Dim pts As Integer = CInt(Val(M1.AxMSFlexGrid1.Text))
                                                If pts > 0 AndAlso pts <= asp(nx) Then
                                                    datei = datei & String.Format("{0,3}", Players(pts).Points.ToString) & "</td><td>"
                                                    M1.AxMSFlexGrid1.Col = 5
                                                    If VB.InStr(1, M1.AxMSFlexGrid1.Text, "BYE *", CompareMethod.Text) = 0 Then
                                                        datei = datei & "vs" & "</td><td>"
                                                    Else
                                                        datei = datei & " " & "</td><td>"
                                                    End If
                                                Else
                                                    datei = datei & "0</td><td> </td><td>"
                                                End If
                                            Else
                                                datei = datei & String.Format("{0,-28}", M1.AxMSFlexGrid1.Text) & " "
                                            End If
                                        End If
                                    Case 3
                                        If da = 1 Then
                                            M2.AxMSFlexGrid1.Row = y
                                            M2.AxMSFlexGrid1.Col = x
                                            nam = M2.AxMSFlexGrid1.Text
                                            ' Column 3 is the opponent name for da 1, cut at "#"
                                            ' in the same way as column 0.
                                            If VB.InStr(1, nam, "#", CompareMethod.Text) > 0 Then nam = Mid(nam, 1, VB.InStr(1, nam, "#", CompareMethod.Text) - 2)
                                            If SB_switch = True Then
                                                nam = XMLConv(nam).TrimEnd
                                                datei = datei & nam & "</td><td>"
                                            Else
                                                datei = datei & String.Format("{0,-28}", nam)
                                            End If
                                        End If
                                    Case 4
                                        If da = 1 Then
                                            M2.AxMSFlexGrid1.Row = y
                                            M2.AxMSFlexGrid1.Col = x
                                            If SB_switch = True Then
                                                ' In the table, column 4 closes the da 1 row, three
                                                ' wide. On the PRE page it is six wide.
                                                datei = datei & String.Format("{0,3}", M2.AxMSFlexGrid1.Text) & "</td></tr>"
                                            Else
                                                datei = datei & String.Format("{0,6}", M2.AxMSFlexGrid1.Text)
                                            End If
                                        Else
                                            If SB_switch = False Then
                                                M1.AxMSFlexGrid1.Row = y
                                                M1.AxMSFlexGrid1.Col = x
                                                datei = datei & String.Format("{0,6}", M1.AxMSFlexGrid1.Text) & " "
                                            End If
                                        End If
                                    Case 5
                                        ' Column 5 (da 2 here) is the opponent. In the table its
                                        ' points come from Players, using the index in column 4
                                        ' with the same range check; the cell is left empty
                                        ' otherwise.
                                        If da > 1 Then
                                            M1.AxMSFlexGrid1.Row = y
                                            M1.AxMSFlexGrid1.Col = x
                                            If SB_switch = False Then
                                                datei = datei & M1.AxMSFlexGrid1.Text
                                            Else
                                                datei = datei & XMLConv(M1.AxMSFlexGrid1.Text).TrimEnd & "</td><td>"
                                                M1.AxMSFlexGrid1.Col = 4
                                                Dim pts As Integer = CInt(Val(M1.AxMSFlexGrid1.Text))
                                                If pts > 0 AndAlso pts <= asp(nx) Then
                                                    datei = datei & String.Format("{0,3}", Players(pts).Points.ToString) & "</td></tr>"
                                                Else
                                                    datei = datei & "</td></tr>"
                                                End If
                                            End If
                                        End If
                                    Case Else
                                        datei = datei & " "
                                End Select
                            Next
                        Else
                            ' The whole loop runs only in the HTML branch, so the HTML part
                            ' further down is the one that produces these rows.
                            If myOpt <> MsgBoxResult.Yes Then  'Normal
                                If da = 1 Then
                                    M2.AxMSFlexGrid1.Col = 2
                                    datei = datei & M2.AxMSFlexGrid1.Text & vbTab
                                    M2.AxMSFlexGrid1.Col = 3
                                    datei = datei & M2.AxMSFlexGrid1.Text
                                Else
                                    For x = 2 To anr - 2
                                        M1.AxMSFlexGrid1.Col = x
                                        datei = datei & M1.AxMSFlexGrid1.Text & vbTab
                                    Next
                                    M1.AxMSFlexGrid1.Col = anr - 1
                                    datei = datei & M1.AxMSFlexGrid1.Text
                                End If
                            Else 'html
                                ' When the full-column layout does not apply, da 1 on the PRE page
                                ' writes column 2 six wide. The table uses column 3 for the "BYE
                                ' *" test, and both then end with the opponent from column 3, cut
                                ' at "#".
                                If da = 1 Then
                                    M2.AxMSFlexGrid1.Row = y
                                    M2.AxMSFlexGrid1.Col = 2
                                    If SB_switch = False Then
                                        datei = datei & String.Format("{0,6}", M2.AxMSFlexGrid1.Text) & " "
                                    Else
                                        M2.AxMSFlexGrid1.Col = 3
                                        If VB.InStr(1, M2.AxMSFlexGrid1.Text, "BYE *", CompareMethod.Text) = 0 Then
                                            datei = datei & "vs" & "</td><td>"
                                        Else
                                            datei = datei & " " & "</td><td>"
                                        End If
                                    End If
                                    M2.AxMSFlexGrid1.Col = 3
                                    nam = M2.AxMSFlexGrid1.Text
                                    If VB.InStr(1, nam, "#", CompareMethod.Text) > 0 Then nam = Mid(nam, 1, VB.InStr(1, nam, "#", CompareMethod.Text) - 2)
                                    If SB_switch = True Then
                                        nam = XMLConv(nam).TrimEnd
                                        datei = datei & nam & "</td></tr>"
                                    Else
                                        datei = datei _
                                        & String.Format("{0,-28}", nam)
                                    End If
                                Else
                                    ' da 2 here writes the name from column 2, column 3 six wide
                                    ' on the PRE page only, and the opponent from column 5. The
                                    ' table uses column 5 for the "BYE *" test and leaves out
                                    ' column 3.
                                    M1.AxMSFlexGrid1.Row = y
                                    M1.AxMSFlexGrid1.Col = 2
                                    If SB_switch = True Then
                                        datei = datei & XMLConv(M1.AxMSFlexGrid1.Text).TrimEnd & "</td><td>"
                                        M1.AxMSFlexGrid1.Col = 5
                                        If VB.InStr(1, M1.AxMSFlexGrid1.Text, "BYE *", CompareMethod.Text) = 0 Then
                                            datei = datei & "vs" & "</td><td>"
                                        Else
                                            datei = datei & " " & "</td><td>"
                                        End If
                                    Else
                                        datei = datei & String.Format("{0,-28}", M1.AxMSFlexGrid1.Text)
                                    End If
                                    M1.AxMSFlexGrid1.Col = 3
                                    If SB_switch = False Then
                                        datei = datei & String.Format("{0,6}", M1.AxMSFlexGrid1.Text) & " "
                                    End If
                                    M1.AxMSFlexGrid1.Col = 5
                                    If SB_switch = True Then
                                        datei = datei & XMLConv(M1.AxMSFlexGrid1.Text).TrimEnd & "</td></tr>"
                                    Else
                                        datei = datei & String.Format("{0,-28}", M1.AxMSFlexGrid1.Text)
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' For da 5, the PRE page pads columns 1 to anr-2 to 28 characters and
                        ' writes the last column as it is.
                        If da = 5 Then
                            If myOpt <> MsgBoxResult.Yes Then  'Normal
                                For x = 1 To anr - 2
                                    M1.AxMSFlexGrid1.Col = x
                                    datei = datei & M1.AxMSFlexGrid1.Text & vbTab
                                Next
                                M1.AxMSFlexGrid1.Col = anr - 1
                                datei = datei & M1.AxMSFlexGrid1.Text
                            Else 'html
                                If SB_switch = False Then
                                    For x = 1 To anr - 2
                                        M1.AxMSFlexGrid1.Col = x
                                        datei = datei & String.Format("{0,-28}", M1.AxMSFlexGrid1.Text) & " "
                                    Next
                                    M1.AxMSFlexGrid1.Col = anr - 1
                                    datei = datei & M1.AxMSFlexGrid1.Text
                                Else
                                    ' The results table writes column 1, then tests column 2
                                    ' (single players) or column 3 (teams) for "BYE *". A normal
                                    ' row adds column 3, "vs" and column 2; a bye row adds two
                                    ' blank cells and the column that was tested.
                                    M1.AxMSFlexGrid1.Col = 1
                                    datei = datei & XMLConv(M1.AxMSFlexGrid1.Text).TrimEnd & "</td><td>"
                                    If Not FO(nx).Team Then
                                        M1.AxMSFlexGrid1.Col = 2
                                    Else
                                        M1.AxMSFlexGrid1.Col = 3
                                    End If
                                    If VB.InStr(1, M1.AxMSFlexGrid1.Text, "BYE *", CompareMethod.Text) = 0 Then
                                        M1.AxMSFlexGrid1.Col = 3
                                        datei = datei & M1.AxMSFlexGrid1.Text & "</td><td>" _
                                         & "vs"


                                        datei = datei & "</td><td>"
                                        M1.AxMSFlexGrid1.Col = 2
                                        datei = datei & XMLConv(M1.AxMSFlexGrid1.Text).TrimEnd _
                                        & "</td></tr>"
                                    Else
                                        datei = datei & " " & "</td><td>" _
                                        & " " & "</td><td>"
                                        If Not FO(nx).Team Then
                                            M1.AxMSFlexGrid1.Col = 2
                                        Else
                                            M1.AxMSFlexGrid1.Col = 3
                                        End If
                                        datei = datei & XMLConv(M1.AxMSFlexGrid1.Text).TrimEnd _
                                        & "</td></tr>"
                                    End If
                                End If
                            End If
                        ElseIf da = 6 Then
                            If myOpt <> MsgBoxResult.Yes Then  'Normal
                                For x = 1 To anr - 2
                                    M2.AxMSFlexGrid1.Col = x
                                    datei = datei & M2.AxMSFlexGrid1.Text & vbTab
                                Next
                                M2.AxMSFlexGrid1.Col = anr - 1
                                datei = datei & M2.AxMSFlexGrid1.Text
                            Else
                                ' In sideboard mode da 6 adds nothing here, because its whole row
                                ' was already built from M2 above.
                                If SB_switch = False Then
                                    For x = 1 To anr - 2
                                        M2.AxMSFlexGrid1.Col = x
                                        datei = datei & String.Format("{0,-28}", M2.AxMSFlexGrid1.Text) & " "
                                    Next
                                    M2.AxMSFlexGrid1.Col = anr - 1
                                    datei = datei & M2.AxMSFlexGrid1.Text

                                End If
                            End If
                        End If
                    End If
                End If
                ' One grid row always becomes one line, also when a row carries only the cells
                ' built before this point.
                PrintLine(fnr, datei)
                ' A blank line follows row 0. As the sideboard loop starts at row 1, this only
                ' happens on the PRE page.
                If y = 0 Then
                    Print(fnr, " " & vbNewLine)
                End If
            Next
        End If
        ' The footer matches the header: PRE page tags for a normal HTML export, the closing table
        ' tag for sideboard mode, and nothing for plain text.
        If myOpt = MsgBoxResult.Yes Then
            If Not SB_switch Then
                Print(fnr, "</PRE></HTML>" & vbNewLine)
            Else
                Print(fnr, "</table>" & vbNewLine)
            End If
        End If
        ' The file is closed before the confirmation showing the path. Sideboard exports finish
        ' without a message.
        FileClose(fnr)
        If Not SB_switch Then MsgBox(langL(110, 1) & Datz, MsgBoxStyle.Information)
        ' Redraw is turned back on for whichever of M1 or M2 is active at the end.
        If H1.ActiveMdiChild Is M1 Then
            M1.AxMSFlexGrid1.Redraw = True
        Else
            If H1.ActiveMdiChild Is M2 Then
                M2.AxMSFlexGrid1.Redraw = True
            End If
        End If
        Cursor = Cursors.Default
        Exit Sub
' Error handler: it shows the error text, then, with further errors ignored, closes the file and
' turns redraw back on for the active grid.
Wurstfehler:
        Cursor = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        Err.Clear()
        On Error Resume Next
        FileClose(fnr)
        ' After a failed export SB_switch is False, so the next call goes through the dialog path
        ' unless the caller sets it again.
        SB_switch = False
        If H1.ActiveMdiChild Is M1 Then
            M1.AxMSFlexGrid1.Redraw = True
        Else
            If H1.ActiveMdiChild Is M2 Then
                M2.AxMSFlexGrid1.Redraw = True
            End If
        End If


    End Sub
#End Region

End Class
