' Prints one named report: a Select Case on ReportName puts a new PrintDocument in a module-level
' variable, and most branches then call PrinterSetup, stop if abort is True, fill rbox through a
' list routine for that report, copy rbox text and the dlgFD font into H1.RichTextBoxPrintCtrl1,
' attach the document to dlgPS and dlgPD, show the print dialog, call f8 and print. CollectedPrint
' switches many dialogs off and makes some branches read their options from fCollPrint check
' boxes. Settings pass between steps through module fields such as r, idrop, tb, wsw and
' fileToPrint, not parameters. Errors go to one handler that reports them.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports System.IO

Partial Module Module4
    ''' <summary>
    ''' Callers pick a report by passing one of the exact strings in the Select Case below. Only a
    ''' branch that runs to its end, or an unmatched name, reaches the clearing of rbox, lbox and
    ''' the print control; every early Exit Sub leaves them filled.
    ''' </summary>
    Public Sub PrintJob(ByVal ReportName As String)
        ' A run-time error here, or one from a called routine that has no handler of its own,
        ' jumps to Err_, which shows the message so the error does not reach the caller.
        On Error GoTo Err_
        ' Reset so a True left by an earlier call cannot stop this job; each branch tests abort
        ' again right after its PrinterSetup call.
        abort = False
        Dim m, ir As Integer
        Dim answer As MsgBoxResult

        If Not CollectedPrint Then
            ' Only checked in interactive mode; a collected print goes ahead without this question
            ' even when no printers are installed.
            If Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
                ' DefaultButton2 makes No the default, and any answer other than Yes leaves before
                ' anything is built or printed.
                answer = MsgBox(langL(1459, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                If answer <> MsgBoxResult.Yes Then
                    Exit Sub
                End If
            End If
        End If

        ' Runs before the report name is examined, so it is called for every report, even a name
        ' that matches no Case.
        WOTCcertification()

        Select Case ReportName
            Case "QueryDoc"

                ' Each call replaces the previous QueryDoc with a new document, so no settings
                ' carry over from an earlier print of this report.
                QueryDoc = New Printing.PrintDocument

                sFontDialog()
                If Not CollectedPrint Then
                    ' Cancelling the font dialog ends the job; in collected mode the dialog is
                    ' skipped and printFont takes whatever font dlgFD already holds.
                    If dlgFD.ShowDialog() <> DialogResult.OK Then Exit Sub
                End If
                printFont = dlgFD.Font
                dlgPD.Document = QueryDoc
                ' Lets pending window messages run before the print dialog opens.
                Application.DoEvents()
                If Not CollectedPrint Then
                    If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                End If


                ' FreeFile returns an unused file number, so this file does not clash with other
                ' files open through the VB file functions.
                m = FreeFile()
                FileOpen(m, swissdir & "printfile.txt", OpenMode.Output)
                With fQuery.ListBox1
                    If .Items.Count > 0 Then
                        For ir = 0 To .Items.Count - 1
                            ' Print does not add a line end, so CrLf is appended to put each list
                            ' item on its own line; an empty list leaves an empty file.
                            Print(m, .GetItemText(.Items.Item(ir)) & ControlChars.CrLf)
                        Next
                    End If
                End With
                ' The file must be closed before the StreamReader below opens it, so the written
                ' lines are complete when it is read.
                FileClose(m)

                ' fileToPrint is module-level so other code can read from it during printing, and
                ' the error handler can close it.
                fileToPrint = New StreamReader(swissdir & "printfile.txt")

                ' PrintDocument.Print runs its print events before returning, so the reader is
                ' closed only after the whole job has been handed to the printer.
                QueryDoc.Print()
                fileToPrint.Close()

            Case "M1Doc"
                M1Doc = New Printing.PrintDocument
                ' If PrinterSetup leaves abort True, the branch ends here before r is set or any
                ' text is built.
                PrinterSetup(M1Doc)
                If abort Then
                    Exit Sub
                End If
                If Not CollectedPrint Then
                    ' Sets r from fWR.sindx before the form is closed. Example: with POar 0,
                    ' program 7 and sindx 2, r = 5; with POar nonzero, ar 9, POProgram 3 and sindx
                    ' 2, r = 9 + 3 - 2 = 10.
                    If FO(nx).POar = 0 Then
                        r = FO(nx).program - fWR.sindx
                    Else
                        r = FO(nx).ar + FO(nx).POProgram - fWR.sindx
                    End If
                    fWR.Visible = True
                    fWR.Close()
                Else
                    ' In collected mode fWR is not used, so r is the program value with no offset.
                    r = FO(nx).program
                End If
                ' Builds the report text in rbox, which the next block copies into the print
                ' control.
                M1DocList()

                With H1.RichTextBoxPrintCtrl1
                    ' The print control's font comes from dlgFD, so a font picked there earlier in
                    ' the session applies here too.
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                ' The page settings chosen in dlgPS become this document's defaults before the
                ' dialogs are linked to it.
                M1Doc.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = M1Doc
                sPrintDialog()
                dlgPD.Document = M1Doc
                Application.DoEvents()
                If Not CollectedPrint Then
                    If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                End If
                ' Called only once the print dialog has been accepted or skipped, just before
                ' printing starts.
                f8()

                M1Doc.Print()
            Case "M2Doc"
                ' Same sequence as M1Doc, with M2DocList building the text and one more dialog,
                ' dlgPP, shown before printing.
                M2Doc = New Printing.PrintDocument
                PrinterSetup(M2Doc)
                If abort Then
                    Exit Sub
                End If
                If Not CollectedPrint Then
                    If FO(nx).POar = 0 Then
                        r = FO(nx).program - fWR.sindx
                    Else
                        r = FO(nx).ar + FO(nx).POProgram - fWR.sindx
                    End If
                    fWR.Visible = True
                    fWR.Close()
                Else
                    r = FO(nx).program
                End If
                M2DocList()

                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                M2Doc.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = M2Doc
                sPrintDialog()
                dlgPD.Document = M2Doc
                If Not CollectedPrint Then
                    If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                End If
                f8()
                If Not CollectedPrint Then
                    ' dlgPP gets this document and must be accepted; cancelling it ends the job
                    ' after f8 has already run.
                    dlgPP.Document = M2Doc
                    If Not CollectedPrint Then
                        If dlgPP.ShowDialog() <> DialogResult.OK Then Exit Sub
                    End If
                End If
                M2Doc.Print()
            Case "M3Doc"
                ' Same sequence as M1Doc, with M3DocList building the text.
                M3Doc = New Printing.PrintDocument
                PrinterSetup(M3Doc)
                If abort Then
                    Exit Sub
                End If
                If Not CollectedPrint Then
                    If FO(nx).POar = 0 Then
                        r = FO(nx).program - fWR.sindx
                    Else
                        r = FO(nx).ar + FO(nx).POProgram - fWR.sindx
                    End If
                    fWR.Visible = True
                    fWR.Close()
                Else
                    r = FO(nx).program
                End If
                M3DocList()

                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                M3Doc.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = M3Doc
                sPrintDialog()
                dlgPD.Document = M3Doc
                Application.DoEvents()
                If Not CollectedPrint Then
                    If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                End If
                f8()

                M3Doc.Print()
            Case "M4Doc"
                ' Same sequence as M1Doc, with M4DocList building the text.
                M4Doc = New Printing.PrintDocument
                PrinterSetup(M4Doc)
                If abort Then
                    Exit Sub
                End If
                If Not CollectedPrint Then
                    If FO(nx).POar = 0 Then
                        r = FO(nx).program - fWR.sindx
                    Else
                        r = FO(nx).ar + FO(nx).POProgram - fWR.sindx
                    End If
                    fWR.Visible = True
                    fWR.Close()
                Else
                    r = FO(nx).program
                End If
                M4DocList()

                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                M4Doc.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = M4Doc
                sPrintDialog()
                dlgPD.Document = M4Doc
                Application.DoEvents()
                If Not CollectedPrint Then
                    If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                End If
                f8()

                M4Doc.Print()
            Case "PrintStandings"
                If Not CollectedPrint Then
                    ' When mpswitch is 88, wrindx keeps fWR.sindx before the form is closed, so
                    ' the value is still there after Close.
                    If mpswitch = 88 Then
                        wrindx = fWR.sindx
                        fWR.Visible = True
                        fWR.Close()
                    End If
                End If
                ' Start points are added only for a Prolong event printed in full (not SelRange)
                ' with mpswitch 1.
                If FO(nx).Prolong AndAlso Not SelRange AndAlso mpswitch = 1 Then AddStartPoints()
                ' SwissSkinUpdate runs only when program equals kampf and mpswitch is not 88.
                If FO(nx).SwissSkin AndAlso mpswitch <> 88 Then
                    If FO(nx).program = FO(nx).kampf Then
                        SwissSkinUpdate()
                    End If
                End If
                ' idrop rules: interactive with kampf = ar asks with Yes as default; interactive
                ' with lastcut > 0 asks with No as default, unless swGroupStand is set; collected
                ' mode always takes CheckBox5. In any other case idrop keeps its previous value.
                If FO(nx).kampf = FO(nx).ar AndAlso Not CollectedPrint Then
                    answer = MsgBox(langL(798, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo, langL(644, 1))
                    If answer = MsgBoxResult.Yes Then
                        idrop = 1
                    Else
                        idrop = 0
                    End If
                ElseIf FO(nx).lastcut > 0 AndAlso Not CollectedPrint Then
                    If Not swGroupStand Then
                        answer = MsgBox(langL(798, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, langL(644, 1))
                        If answer = MsgBoxResult.Yes Then
                            idrop = 1
                        Else
                            idrop = 0
                        End If
                    End If
                ElseIf CollectedPrint Then
                    If fCollPrint.CheckBox5.Checked Then
                        idrop = 1
                    Else
                        idrop = 0
                    End If
                End If
                ' Interactive runs ask only while kampf < ar and the event is not tWorld;
                ' otherwise tb stays as it was until the checks below.
                If FO(nx).kampf < FO(nx).ar AndAlso Not FO(nx).tWorld AndAlso Not CollectedPrint Then
                    answer = MsgBox(langL(191, 1) & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                    If answer = MsgBoxResult.Yes Then
                        tb = 1
                    Else
                        tb = 0
                    End If

                ElseIf CollectedPrint Then
                    ' In collected mode a SwissSkin event always gets tb = 1; other events follow
                    ' CheckBox6.
                    If FO(nx).SwissSkin = False Then
                        If fCollPrint.CheckBox6.Checked Then
                            tb = 1
                        Else
                            tb = 0
                        End If
                    Else
                        tb = 1
                    End If
                End If
                ' For a non-team tWorld event tb is forced to 1 whatever was answered above; wsw
                ' becomes 1 for mpswitch 88, SelRange or collected mode, and an interactive run
                ' asks with No as default.
                If Not FO(nx).Team AndAlso FO(nx).tWorld Then
                    tb = 1
                    If mpswitch = 88 OrElse SelRange Then
                        wsw = 1
                    ElseIf Not CollectedPrint Then
                        answer = MsgBox(langL(1138, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                        If answer = MsgBoxResult.Yes Then
                            wsw = 1
                        Else
                            ' On No, wsw keeps its previous value and WorldsTeamTotalIndiv runs
                            ' instead.
                            WorldsTeamTotalIndiv()
                        End If
                    Else
                        wsw = 1
                    End If
                End If

                ' Final override: when kampf equals ar, tb is 1 whatever was answered. Example:
                ' kampf 5, ar 5, interactive, not tWorld skips the question because 5 < 5 is
                ' false, then gets tb = 1 here.
                If FO(nx).kampf = FO(nx).ar Then tb = 1

                PrintStandings = New Printing.PrintDocument
                ' DocumentName is the name the print system shows for this job.
                PrintStandings.DocumentName = "Standings"
                PrinterSetup(PrintStandings)
                If abort Then
                    Exit Sub
                End If
                ' pStandings runs after idrop, tb and wsw are set, so the choices above are in
                ' place before the text is built.
                pStandings()

                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                PrintStandings.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = PrintStandings
                sPrintDialog()
                dlgPD.Document = PrintStandings
                Application.DoEvents()
                If Not CollectedPrint Then
                    If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                End If
                f8()
                PrintStandings.Print()
            Case "PrintTStandings"
                ' Unlike PrintStandings, start points are added for any Prolong event printed in
                ' full, whatever mpswitch is.
                If FO(nx).Prolong AndAlso Not SelRange Then AddStartPoints()
                If Not CollectedPrint Then
                    ' A No answer sets idrop or tb to 0.
                    If FO(nx).kampf = FO(nx).ar Then
                        answer = MsgBox(langL(798, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo, langL(644, 1))
                        If answer = MsgBoxResult.Yes Then
                            idrop = 1
                        Else
                            idrop = 0
                        End If

                    ElseIf FO(nx).lastcut > 0 Then
                        answer = MsgBox(langL(798, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, langL(644, 1))
                        If answer = MsgBoxResult.Yes Then
                            idrop = 1
                        Else
                            idrop = 0
                        End If
                    End If
                    ' tb is asked only while kampf < ar; once they are equal it is always 1.
                    If FO(nx).kampf < FO(nx).ar Then
                        answer = MsgBox(langL(191, 1) & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                        If answer = MsgBoxResult.Yes Then
                            tb = 1
                        Else
                            tb = 0
                        End If
                    Else
                        tb = 1
                    End If

                Else
                    ' Collected mode sets idrop to 1 when kampf = ar or lastcut > 0, otherwise
                    ' leaves it unchanged; tb is always 1.
                    If FO(nx).kampf = FO(nx).ar Then
                        idrop = 1
                    ElseIf FO(nx).lastcut > 0 Then
                        idrop = 1
                    End If

                    tb = 1
                End If
                PrintTStandings = New Printing.PrintDocument
                PrintTStandings.DocumentName = "TStandings"
                PrinterSetup(PrintTStandings)
                If abort Then
                    Exit Sub
                End If
                ' pTStandings runs after idrop and tb are set, as in PrintStandings.
                pTStandings()

                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                PrintTStandings.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = PrintTStandings
                sPrintDialog()
                dlgPD.Document = PrintTStandings
                Application.DoEvents()
                If Not CollectedPrint Then
                    If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                End If
                f8()
                PrintTStandings.Print()
            Case "POT"

                POT = New Printing.PrintDocument
                ' Same print sequence as M1Doc, without the r or fWR steps; POTlist builds the
                ' text.
                PrinterSetup(POT)
                If abort Then
                    Exit Sub
                End If
                POTlist()
                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                POT.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = POT
                sPrintDialog()
                dlgPD.Document = POT
                Application.DoEvents()
                If Not CollectedPrint Then
                    If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                End If
                f8()
                POT.Print()
            Case "Players1"
                ' Players1 follows the same sequence as POT, with pPlayers1list building the text.
                Players1 = New Printing.PrintDocument
                PrinterSetup(Players1)
                If abort Then
                    Exit Sub
                End If
                pPlayers1list()
                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                Players1.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = Players1
                sPrintDialog()
                dlgPD.Document = Players1
                Application.DoEvents()
                If Not CollectedPrint Then
                    If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                End If
                f8()
                Players1.Print()
            Case "Players2"
                Players2 = New Printing.PrintDocument
                PrinterSetup(Players2)
                If abort Then
                    Exit Sub
                End If
                pPlayers2List()
                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                Players2.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = Players2
                sPrintDialog()
                dlgPD.Document = Players2
                Application.DoEvents()
                ' Here the print dialog is shown in every mode, so cancelling it ends this report
                ' even during a collected print; PlayersPod, PlayersCC, PlayersAB, PlayersPro,
                ' PreReg, PrintBrackets and TeamMaster do the same.
                If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                f8()
                Players2.Print()
            Case "PlayersPod"
                PlayersPod = New Printing.PrintDocument
                PrinterSetup(PlayersPod)
                If abort Then
                    Exit Sub
                End If
                pPlayersPodlist()
                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                PlayersPod.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = PlayersPod
                sPrintDialog()
                dlgPD.Document = PlayersPod
                Application.DoEvents()
                If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                f8()
                PlayersPod.Print()
            Case "PlayersCC"
                PlayersCC = New Printing.PrintDocument
                PrinterSetup(PlayersCC)
                If abort Then
                    Exit Sub
                End If
                pPlayersCClist()
                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                PlayersCC.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = PlayersCC
                sPrintDialog()
                dlgPD.Document = PlayersCC
                Application.DoEvents()
                If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                f8()
                PlayersCC.Print()
            Case "PlayersAB"
                PlayersAB = New Printing.PrintDocument
                PrinterSetup(PlayersAB)
                If abort Then
                    Exit Sub
                End If
                pPlayersABlist()
                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                PlayersAB.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = PlayersAB
                sPrintDialog()
                dlgPD.Document = PlayersAB
                Application.DoEvents()
                If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                f8()
                PlayersAB.Print()
            Case "PlayersPro"
                PlayersPro = New Printing.PrintDocument
                PrinterSetup(PlayersPro)
                If abort Then
                    Exit Sub
                End If
                pPlayersProList()
                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                PlayersPro.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = PlayersPro
                sPrintDialog()
                dlgPD.Document = PlayersPro
                Application.DoEvents()
                If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                f8()
                PlayersPro.Print()
            Case "PreReg"
                PreReg = New Printing.PrintDocument
                PrinterSetup(PreReg)
                If abort Then
                    Exit Sub
                End If
                pPreReglist()
                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                PreReg.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = PreReg
                sPrintDialog()
                dlgPD.Document = PreReg
                Application.DoEvents()
                If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                f8()
                PreReg.Print()
            Case "SelectedPlayers"
                ' Same sequence as POT; the print dialog is skipped in collected mode.
                SelectedPlayers = New Printing.PrintDocument
                PrinterSetup(SelectedPlayers)
                If abort Then
                    Exit Sub
                End If
                pSelectedPlayerslist()
                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                SelectedPlayers.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = SelectedPlayers
                sPrintDialog()
                dlgPD.Document = SelectedPlayers
                If Not CollectedPrint Then
                    If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                End If
                f8()
                SelectedPlayers.Print()

            Case "PrintBrackets"
                ' Same sequence as POT, with pPrintBracketslist building the text.
                PrintBrackets = New Printing.PrintDocument
                PrinterSetup(PrintBrackets)
                If abort Then
                    Exit Sub
                End If
                pPrintBracketslist()
                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                PrintBrackets.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = PrintBrackets
                sPrintDialog()
                dlgPD.Document = PrintBrackets
                If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                f8()
                PrintBrackets.Print()

            Case "TeamMaster"

                ' Same sequence as POT, with pTeamMasterList building the text.
                TeamMaster = New Printing.PrintDocument
                PrinterSetup(TeamMaster)
                If abort Then
                    Exit Sub
                End If
                pTeamMasterList()
                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                TeamMaster.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = TeamMaster
                sPrintDialog()
                dlgPD.Document = TeamMaster
                If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                f8()
                TeamMaster.Print()
            Case "TeamActive"
                ' Same sequence as POT; the print dialog is skipped in collected mode.
                TeamActive = New Printing.PrintDocument
                PrinterSetup(TeamActive)
                If abort Then
                    Exit Sub
                End If
                pTeamActiveList()
                With H1.RichTextBoxPrintCtrl1
                    .Font = dlgFD.Font
                    .Text = rbox.Text
                End With

                TeamActive.DefaultPageSettings = dlgPS.PageSettings
                dlgPS.Document = TeamActive
                sPrintDialog()
                dlgPD.Document = TeamActive
                If Not CollectedPrint Then
                    If dlgPD.ShowDialog() <> DialogResult.OK Then Exit Sub
                End If
                f8()
                TeamActive.Print()

            ' A name not listed prints nothing, yet still reaches the clearing below.
            Case Else

        End Select

        ' Empties the shared buffers so the next report starts with no text left from this one.
        rbox.Clear()
        lbox.Items.Clear()
        H1.RichTextBoxPrintCtrl1.Text = ""
        Exit Sub

Err_:
        ' Closes the reader if one exists, so printfile.txt is not left held open after an error.
        If fileToPrint IsNot Nothing Then fileToPrint.Close()
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)

    End Sub
End Module
