' Lists the tournament files found in a chosen folder and opens the one the user activates. The
' folder path is kept in tsudir.txt under AppPath: the load and activate handlers read it back,
' and a double-click in the folder list writes it. vis_tfiles reads the first line of each
' "????301.dat" file into H1.AxMSFlexGrid1, then copies chosen columns into ListView1. GridSort
' re-sorts the list by sending its rows through the same grid and back. ItemActivate puts the
' four-character id of the chosen row into SelId and calls OpenTournament, which claims a free
' strTourns slot, loads the data and shows the next form.
Imports System.Globalization

Public Class frmTournaments
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of tournament rows vis_tfiles placed in the list; reset to 0 at the start of each
    ''' scan.
    ''' </summary>
    Dim antalT As Integer
    ''' <summary>
    ''' Id of the activated row, taken from list column 6; OpenTournament accepts it only when it is
    ''' exactly four characters long and clears it afterwards.
    ''' </summary>
    Dim SelId As String
    ''' <summary>
    ''' Off-screen file list for the chosen folder; H2_Load makes it read-only with pattern "*.*",
    ''' and its Path follows the folder list.
    ''' </summary>
    Dim fbox As New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public NewTournament As Boolean

    ''' <summary>
    ''' Sorts ListView1 by column kol, using the flex grid as a sorting buffer. Each list row is
    ''' joined into one tab-separated line of 7 fields and added to the grid. The grid's first blank
    ''' row is removed, column kol is selected over every row, and the rows are copied back into the
    ''' list in sorted order. stype 1 gives a case-insensitive ascending text sort; any other value
    ''' sets Sort to 6.
    ''' </summary>
    Private Sub GridSort(ByVal stype As Integer, ByVal kol As Integer)

        Dim i, j, k As Integer
        Dim altogether As String
        Dim itM As ListView.ListViewItemCollection

        Try
            With H1.AxMSFlexGrid1
                .Redraw = False
                .Clear()
                ' Rows = 1 leaves one empty row; AddItem appends after it, and RemoveItem(0) below
                ' drops it so only list data is sorted.
                .Rows = 1
                .Cols = 7
                itM = Me.ListView1.Items
                For j = 0 To itM.Count - 1
                    altogether = itM(j).Text
                    For k = 1 To 6
                        ' Columns 1 to 6 are read, so every list row must already have six
                        ' subitems, as vis_tfiles builds them.
                        altogether = altogether + Chr(9) + itM(j).SubItems.Item(k).Text
                    Next
                    .AddItem(altogether)
                Next j
                .Redraw = True
                .RemoveItem(0)
                .Redraw = False
                ' Sort acts on the selected range, so the selection covers column kol from row 0
                ' to the last row.
                .Row = 0 : .Col = kol : .RowSel = .Rows - 1 : .ColSel = kol

                If stype = 1 Then
                    .Sort = MSFlexGridLib.SortSettings.flexSortStringNoCaseAscending
                Else
                    .Sort = 6
                End If

                .Redraw = True
                Me.ListView1.Items.Clear()
                Me.ListView1.BeginUpdate()
                .Redraw = False
                ' All grid rows are rebuilt in order, so list item i matches grid row i when its
                ' subitems are added.
                For i = 0 To .Rows - 1
                    .Row = i : .Col = 0
                    Me.ListView1.Items.Add(.Text)
                    For j = 1 To .Cols - 1
                        .Col = j
                        Me.ListView1.Items(i).SubItems.Add(.Text)
                    Next j
                Next i
                Me.ListView1.EndUpdate()
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
            GoTo Slut
        End Try

Slut:
    End Sub
    ''' <summary>
    ''' Rebuilds the list from the files in fbox. A file counts when characters 5 to 11 of its name
    ''' are "301.dat", ignoring case; characters 1 to 4 are its id. The first line of each such file
    ''' is added to a 99-column grid as a tab-split row, and column 0 is replaced by the id. Each
    ''' grid row then becomes a list row with name, format, a format_name2 text, date, two stamp
    ''' fields and the upper-cased id. An empty folder or no matching file leaves a single
    ''' placeholder text item.
    ''' </summary>
    Sub vis_tfiles()

        Dim swrow, filfastl, i, n, FirstPos As Integer
        Dim nu, tdir, swissfile, datex As String
        Dim filnr, swissfilenew, fnavn, nooFmt, orgdt, modD As String

        ' Goodbye is set while OpenTournament closes MDI children, so no rescan happens during
        ' that step.
        If Goodbye Then Exit Sub

        Try

            tdir = ""
            antalT = 0
            Me.ListView1.Items.Clear()
            fbox.Refresh()

            If fbox.Items.Count < 1 Then
                ' Placeholder text as the only item; OpenTournament and ItemActivate compare the
                ' first item with it and do nothing.
                Me.ListView1.Items.Add(langL(491, 1))
                Exit Sub
            End If

            n = 0
            H1.AxMSFlexGrid1.Redraw = True
            H1.AxMSFlexGrid1.Clear()
            H1.AxMSFlexGrid1.Rows = 1
            ' 99 columns so fields up to index 89 of the file's first line have a place.
            H1.AxMSFlexGrid1.Cols = 99

            H1.AxMSFlexGrid1.Redraw = True
            H1.AxMSFlexGrid1.Redraw = False

            For i = 0 To fbox.Items.Count - 1

                If String.Compare(Mid(fbox.Items(i), 5, 7), "301.dat", True) = 0 Then

                    nu = Mid(fbox.Items(i), 1, 4)

                    ' tdir holds the last id read, so a name that repeats the previous id is not
                    ' read twice; only consecutive repeats are skipped.
                    If nu <> tdir Then

                        tdir = nu : swissfile = swissdir & nu & "301.dat"

                        If System.IO.File.Exists(swissfile) Then
                            FirstPos = FreeFile()
                            FileOpen(FirstPos, swissfile, OpenMode.Input)
                            ' An empty file adds no row.
                            If EOF(FirstPos) Then swissfilenew = Nothing Else swissfilenew = LineInput(FirstPos)
                            FileClose(FirstPos)
                            If swissfilenew IsNot Nothing Then
                                With H1.AxMSFlexGrid1
                                    .AddItem(swissfilenew)
                                    .Row = .Rows - 1
                                    .Col = 0
                                    ' Column 0 is replaced by the four-character id, which later
                                    ' becomes the last list column.
                                    .Text = nu
                                End With
                            End If
                        End If

                    End If

                End If
            Next i

            ListView1.BeginUpdate()
            With H1.AxMSFlexGrid1
                .Redraw = True

                If .Rows > 1 Then
                    .Redraw = False
                    ' Starts at 1 because row 0 is the empty row left by Rows = 1.
                    For i = 1 To .Rows - 1
                        .Row = i : .Col = 0 : nu = .Text
                        .Col = 3 : modD = .Text
                        .Col = 4 : orgdt = .Text
                        ' Only an 8-character field is treated as a date; anything else shows
                        ' "????-??-??".
                        If Len(orgdt) = 8 Then datex = orgdt Else datex = ""
                        .Col = 5 : nooFmt = .Text
                        .Col = 12 : filfastl = Val(.Text)
                        .Col = 88 : fnavn = .Text
                        .Col = 89 : filnr = .Text
                        n = n + 1
                        ListView1.Items.Add(Mid(modD, 1, 50))
                        ListView1.Items(n - 1).SubItems.Add(nooFmt)
                        ListView1.Items(n - 1).SubItems.Add(format_name2(filfastl) & " (" & filfastl.ToString & ")")
                        If Len(datex) = 8 Then
                            ' Two-digit years below 50 become 20xx and the rest 19xx, with
                            ' characters 1-2 and 4-5 moved after the year. For example "03/15/24"
                            ' gives "2024/03/15" and "12-31-99" gives "1999/12/31".
                            If Val(Mid(datex, 7, 2)) < 50 Then
                                ListView1.Items(n - 1).SubItems.Add("20" & Mid(datex, 7, 2) & "/" & Mid(datex, 1, 2) & "/" & Mid(datex, 4, 2))
                            Else
                                ListView1.Items(n - 1).SubItems.Add("19" & Mid(datex, 7, 2) & "/" & Mid(datex, 1, 2) & "/" & Mid(datex, 4, 2))
                            End If
                        Else
                            ListView1.Items(n - 1).SubItems.Add("????-??-??")
                        End If
                        ' Shown only when it is 10 characters long and its first four characters
                        ' are a number above 2000; otherwise a blank subitem keeps the column
                        ' count at seven.
                        If Len(fnavn) = 10 Then
                            If Val(Mid(fnavn, 1, 4)) > 2000 Then ListView1.Items(n - 1).SubItems.Add(fnavn) Else ListView1.Items(n - 1).SubItems.Add(" ")
                        Else
                            ListView1.Items(n - 1).SubItems.Add(" ")
                        End If
                        If Len(filnr) = 10 Then
                            If Val(Mid(filnr, 1, 4)) > 2000 Then ListView1.Items(n - 1).SubItems.Add(filnr) Else ListView1.Items(n - 1).SubItems.Add(" ")
                        Else
                            ListView1.Items(n - 1).SubItems.Add(" ")
                        End If
                        ' Subitem 6 is the id that ItemActivate reads into SelId and that
                        ' OpenTournament checks against strTourns.
                        ListView1.Items(n - 1).SubItems.Add(nu.ToUpper)
                        antalT += 1
                    Next i
                End If
            End With
            ListView1.EndUpdate()

            If ListView1.Items.Count = 0 Then
                ListView1.Items.Add(langL(431, 1))
            Else
                ' Setting a button False and then True always raises CheckedChanged, so the saved
                ' order in koord.TurnOrder is applied again after every rescan. Unknown values
                ' fall back to the third button.
                Select Case koord.TurnOrder
                    Case 1
                        RadioButton1.Checked = False : RadioButton1.Checked = True
                    Case 2
                        RadioButton2.Checked = False : RadioButton2.Checked = True
                    Case 3
                        RadioButton3.Checked = False : RadioButton3.Checked = True
                    Case Else
                        RadioButton3.Checked = False : RadioButton3.Checked = True
                End Select
            End If

            ' ShowAllTourns is cleared so H2_Activated does not rescan on every activation; a new
            ' request sets it again.
            ShowAllTourns = False : NewTournament = False

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information)
            GoTo Slut
        End Try

Slut:
    End Sub
    ''' <summary>
    ''' Opens the tournament whose id is in SelId. It refuses when nTourns &gt; 0 while fNM exists,
    ''' or when nx already equals MaxTourns. It also refuses when the id is not four characters long
    ''' or already sits in strTourns. Otherwise it puts the id in the first strTourns slot whose
    ''' entry is not four characters long and sets nx to that slot. Then it loads the data, sets the
    ''' title and menus, and shows a form chosen by the FO(nx) flags. Early Exit Sub returns skip
    ''' the Slut step at the end.
    ''' </summary>
    Private Sub OpenTournament()


        Dim ifile, filnr As String
        Dim dxL, nnm As Integer
        Dim slotTaken As Boolean
        Dim itM As ListView.ListViewItemCollection

        If fBackUp IsNot Nothing Then fBackUp.Close()

        If fNM IsNot Nothing Then
            If nTourns > 0 Then
                MsgBox(langL(202, 1), MsgBoxStyle.Information) : Me.Hide() : Exit Sub
            End If
        End If

        Try

            If nx = MaxTourns Then
                MsgBox(langL(791, 1), MsgBoxStyle.Exclamation) : Me.Hide() : Exit Sub
            End If

            ' When nx is already set and not in client/server mode, every MDI child except this
            ' form, fLocalPlayers2 and fKlokke is closed first. Goodbye is raised during this so
            ' vis_tfiles and H2_Activated return at once if they run.
            If nx > 0 Then
                If swClientServer Then
                    MsgBox(langL(543, 1), MsgBoxStyle.Information) : Me.Hide() : Exit Sub
                Else
                    Dim frmChild As Form
                    Goodbye = True
                    For Each frmChild In H1.MdiChildren
                        If frmChild IsNot Nothing Then
                            If frmChild IsNot Me AndAlso frmChild IsNot fLocalPlayers2 AndAlso frmChild IsNot fKlokke Then frmChild.Close()
                        End If
                    Next
                    Goodbye = False
                End If
            End If

            itM = Me.ListView1.Items
            ifile = itM(0).Text

            ' The list holds only a placeholder message, so there is nothing to open.
            If String.Compare(ifile, langL(431, 1), True, CultureInfo.CurrentCulture) = 0 OrElse _
                String.Compare(ifile, langL(491, 1), True, CultureInfo.CurrentCulture) = 0 Then
                Exit Sub
            End If

            filnr = SelId

            If Len(filnr) <> 4 Then
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(1038, 1), MsgBoxStyle.Information)
                SelId = ""
                filnr = ""
                Exit Sub
            End If

            ' An id already held in any slot is refused, ignoring case, so one tournament never
            ' fills two slots.
            For dxL = 1 To MaxTourns
                If String.Compare(strTourns(dxL), filnr, True) = 0 Then
                    MsgBox(langL(1587, 1), MsgBoxStyle.Exclamation)
                    SelId = ""
                    filnr = ""
                    Exit Sub
                End If
            Next

            nx = 0

            For dxL = 1 To MaxTourns
                If Len(strTourns(dxL)) <> 4 Then
                    ' slotTaken lets the exception handler free this slot again if loading fails.
                    strTourns(dxL) = filnr : nx = dxL : slotTaken = True : Exit For
                End If
            Next

            Me.ListView1.SelectedIndices.Clear() : SelId = ""

            If nx = 0 Then Exit Sub

            first()

            ' If filefast(nx) does not exist, the slot just taken is cleared and nx is reset to 0.
            If System.IO.File.Exists(filefast(nx)) Then
                LoadFO()
            Else
                MsgBox(langL(448, 1), MsgBoxStyle.Exclamation)
                For dxL = 1 To MaxTourns
                    If strTourns(dxL) = filnr Then strTourns(dxL) = "" : Exit For
                Next
                nx = 0
                Exit Sub
            End If

            nnm = 0

            If nnm = 1 Then
                MsgBox(langL(958, 1), MsgBoxStyle.Exclamation)
                strTourns(nx) = ""
                ResetEverything()
                nx = 0
                For dxL = 1 To MaxTourns
                    If Len(strTourns(dxL)) <> 4 Then nx = dxL : Exit For
                Next
                Me.Hide()
                Exit Sub
            End If

            ' When FO(nx).kampf > 0 and dciFormat has a positive entry for it, that entry picks
            ' Gfmtix; otherwise FO(nx).format does.
            If FO(nx).kampf > 0 Then
                If dciFormat(nx, FO(nx).kampf) > 0 Then
                    Gfmtix = FindGameIndex(dciFormat(nx, FO(nx).kampf))
                Else
                    Gfmtix = FindGameIndex(FO(nx).format)
                End If
            Else
                Gfmtix = FindGameIndex(FO(nx).format)
            End If

            H1.Text = FO(nx).ident & " " & FO(nx).event_name & " - " & AppLongName

            If Not FO(nx).Team Then
                H1.mnuViewRBT.Text = menusL(51) : H1.mnuViewRBP.Text = menusL(52)
            Else
                H1.mnuViewRBT.Text = menusL(141) : H1.mnuViewRBP.Text = menusL(142)
            End If

            Me.Cursor = Cursors.WaitCursor

            LoadPlayers()
            If FO(nx).Team Then LoadTeams()
            ' Opponents, matches and pods (pods only when Draft is set) are loaded only for events
            ' that are not ZeroRoundEvent.
            If Not FO(nx).ZeroRoundEvent Then LoadOpponents() : LoadMatches() : If FO(nx).Draft Then LoadPods()
            LoadEventPrizes()
            ' From here on the data is loaded, so a later exception no longer frees the slot.
            slotTaken = False

            Me.Cursor = Cursors.Default
            OpdatStatusBar() : If Not FO(nx).ZeroRoundEvent Then OpdatStatus()
            menu_management()

            ' A Manual event shows fManual and returns before the Me.Hide below and before the
            ' Slut step. Otherwise DoubleElim, BoardGame and ZeroRoundEvent pick the next form, in
            ' that order of precedence.
            If FO(nx).Manual Then
                If fManual Is Nothing Then fManual = New frmManual : fManual.MdiParent = H1
                Me.Hide() : fManual.Show() : Exit Sub
            End If

            If FO(nx).DoubleElim Then
                If asp(nx) = 0 Then
                    If F2 Is Nothing Then F2 = New frmPlayerEntry : F2.MdiParent = H1
                    F2.Show()
                Else
                    If fDouble Is Nothing Then fDouble = New frmDouble : fDouble.MdiParent = H1
                    fDouble.Show()
                End If
            Else
                If FO(nx).BoardGame Then
                    If fRisk2210 Is Nothing Then fRisk2210 = New frmRisk2210 : fRisk2210.MdiParent = H1
                    fRisk2210.Show()
                Else
                    If FO(nx).ZeroRoundEvent Then
                        If F2 Is Nothing Then F2 = New frmPlayerEntry : F2.MdiParent = H1
                        F2.Show()
                    End If
                End If
            End If

            Me.Hide()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' Frees the slot only when loading failed before slotTaken was cleared.
            If slotTaken Then strTourns(nx) = "" : nx = 0
            MsgBox(ex.Message, MsgBoxStyle.Exclamation) : GoTo Slut
        End Try

Slut:
        ' Reached after a normal finish or through the exception handler; the earlier Exit Sub
        ' returns do not set these.
        mpswitch = 1 : CalcSwitch = True
    End Sub

    Private Sub frmTournaments_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        H2 = Nothing
    End Sub

    Private Sub frmTournaments_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveCoord()
    End Sub
    ''' <summary>
    ''' Sets the window size and the seven list columns in the order vis_tfiles fills them. It then
    ''' reads the saved folder from tsudir.txt. With a saved folder, the folder list and fbox point
    ''' at it and ShowAllTourns is set; otherwise the folder list shows AppPath. Either way, the
    ''' list is then built.
    ''' </summary>
    Private Sub H2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ix As Integer

        Me.Left = 50 : Me.Top = 100 : Me.Width = 842 : Me.Height = 500 ' enlarge screens
        Me.WindowState = FormWindowState.Normal : Me.Show()

        Me.Text = langL(613, 1)
        Me.Button1.Text = menusL(145)

        Try
            If LV > 1 Then
                Me.RadioButton1.Text = langL(1684, 1)
                Me.RadioButton2.Text = langL(1685, 1)
                Me.RadioButton3.Text = langL(523, 1)
            End If

            With fbox
                .ReadOnly = True
                .Pattern = "*.*"
            End With

            With Me.ListView1
                .Alignment = System.Windows.Forms.ListViewAlignment.Left
                .MultiSelect = False
                .Scrollable = True
                .GridLines = True
                .View = System.Windows.Forms.View.Details
                .FullRowSelect = True
                .Activation = System.Windows.Forms.ItemActivation.Standard
                .Clear()
                .BeginUpdate()

                .Columns.Add(langL(514, 1), 208, HorizontalAlignment.Left)
                .Columns.Add(langL(1164, 1), 108, HorizontalAlignment.Center) ' format
                .Columns.Add(langL(1579, 1), 200, HorizontalAlignment.Left)
                .Columns.Add(langL(523, 1), 72, HorizontalAlignment.Center) ' date
                .Columns.Add(langL(1360, 1), 74, HorizontalAlignment.Center)
                .Columns.Add(langL(1385, 1), 72, HorizontalAlignment.Center)
                .Columns.Add(langL(1327, 1), 52, HorizontalAlignment.Left) ' id
                .EndUpdate()
                .Show()
            End With

            If System.IO.File.Exists(AppPath & "tsudir.txt") Then
                ix = FreeFile()
                FileOpen(ix, AppPath & "tsudir.txt", OpenMode.Input)
                ' Only the first line of tsudir.txt is used.
                If Not EOF(ix) Then swissdir = LineInput(ix)
                FileClose(ix)
            End If

            System.Windows.Forms.Application.DoEvents()

            If Len(swissdir) > 0 Then
                ChDrive(swissdir) : DirListBox1.Path = swissdir : fbox.Path = DirListBox1.Path : fbox.Refresh() : ShowAllTourns = True
            Else
                ChDrive(AppPath) : DirListBox1.Path = AppPath
            End If

            vis_tfiles()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            GoTo Slut
        End Try

Slut:
    End Sub
    ''' <summary>
    ''' Each button saves its order in koord.TurnOrder and sorts: button 1 sorts column 0 as text,
    ''' button 2 sorts column 0 with Sort 6, and button 3 sorts the date column 3 with Sort 6.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked Then koord.TurnOrder = 1 : GridSort(1, 0)
    End Sub
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked Then koord.TurnOrder = 2 : GridSort(2, 0)
    End Sub
    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        If RadioButton3.Checked Then koord.TurnOrder = 3 : GridSort(2, 3)
    End Sub

    ''' <summary>
    ''' Reads tsudir.txt again on each activation and rescans only when ShowAllTourns or
    ''' NewTournament asks for it.
    ''' </summary>
    Private Sub H2_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Dim ix As Integer

        If Goodbye Then Exit Sub

        If System.IO.File.Exists(AppPath & "tsudir.txt") Then
            ix = FreeFile()
            FileOpen(ix, AppPath & "tsudir.txt", OpenMode.Input)
            If Not EOF(ix) Then swissdir = LineInput(ix)
            FileClose(ix)
        End If

        If NewTournament Then ShowAllTourns = True : NewTournament = False

        If ShowAllTourns Then vis_tfiles()

    End Sub
    ''' <summary>
    ''' Only in the normal window state: height is held at 200 or more and width between 200 and
    ''' 850. The list, buttons and folder controls are then laid out from the bottom edge. Layout
    ''' errors are ignored.
    ''' </summary>
    Private Sub H2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.WindowState <> FormWindowState.Normal Then Exit Sub
        Try
            If Me.Height < 200 Then Me.Height = 200
            If Me.Width < 200 Then
                Me.Width = 200
            ElseIf Me.Width > 850 Then
                Me.Width = 850
            End If

            Me.GroupBox1.Width = Me.Width - 20
            Me.GroupBox1.Height = Me.Height - 197

            With Me.ListView1
                .Width = Me.GroupBox1.Width - 15
                .Height = Me.GroupBox1.Height - 28
            End With

            Me.DirListBox1.Top = Me.Height - 180 : Me.DirListBox1.Height = 135

            Me.DriveListBox1.Top = Me.DirListBox1.Top
            Me.Button1.Top = Me.DirListBox1.Top
            Me.Button1.Left = Me.Width - Me.Button1.Width - 20
            Me.RadioButton1.Top = Me.Height - 180
            Me.RadioButton2.Top = Me.Height - 160
            Me.RadioButton3.Top = Me.Height - 140
        Catch ex As Exception
        End Try
    End Sub

    Private Sub H2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape hides the form only when nx > 0; with nx = 0 the form stays shown.
        If e.KeyCode = Keys.Escape Then e.Handled = True : If nx > 0 Then Me.Hide()
    End Sub
    Private Sub DriveListBox1_SelectedIndexChanged(ByVal sender As System.Object, _
       ByVal e As System.EventArgs) Handles DriveListBox1.SelectedIndexChanged

        Dim olddir As String

        If fComposite IsNot Nothing Then fComposite.Close()

        Try
            ' Mid(…, 1, 2) takes the drive letter and colon from the DriveListBox text. If
            ' changing drive fails, the folder saved in olddir is restored.
            olddir = CurDir() : System.IO.Directory.SetCurrentDirectory(Mid(DriveListBox1.Drive, 1, 2) & "\")
            ChDrive(DriveListBox1.Drive) : DirListBox1.Path = DriveListBox1.Drive
        Catch myex As Exception
            ChDrive(olddir) : DirListBox1.Path = olddir
        End Try
    End Sub

    Private Sub frmTournaments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Clicks on columns 0 and 3 go through radio buttons 1 and 3, so the order is also saved in
    ''' koord.TurnOrder. Other columns clear all three buttons and sort directly: columns 1, 4 and 5
    ''' with mode 2, and columns 2 and 6 as case-insensitive text. The order chosen this way is not
    ''' saved.
    ''' </summary>
    Private Sub ListView1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListView1.ColumnClick
        Dim ix As Integer

        Select Case e.Column
            Case 0
                Me.RadioButton1.Checked = False : Me.RadioButton1.Checked = True
            Case 1, 4, 5
                Me.RadioButton1.Checked = False : Me.RadioButton2.Checked = False : Me.RadioButton3.Checked = False
                GridSort(2, e.Column)
            Case 2, 6
                Me.RadioButton1.Checked = False : Me.RadioButton2.Checked = False : Me.RadioButton3.Checked = False
                GridSort(1, e.Column)
            Case 3 : Me.RadioButton3.Checked = False : Me.RadioButton3.Checked = True
        End Select

    End Sub
    ''' <summary>
    ''' Does nothing when the list shows only a placeholder message. Otherwise the id in column 6 of
    ''' the selected row goes into SelId before OpenTournament runs. An error in the placeholder
    ''' check is reported, and the second step is tried anyway.
    ''' </summary>
    Private Sub ListView1_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.ItemActivate

        Dim fileName As String
        Dim itM As ListView.ListViewItemCollection
        Dim selItem As ListView.SelectedListViewItemCollection

        SelId = ""

        Try
            itM = Me.ListView1.Items
            fileName = itM(0).Text

            If String.Compare(fileName, langL(431, 1), True, CultureInfo.CurrentCulture) = 0 OrElse _
                String.Compare(fileName, langL(491, 1), True, CultureInfo.CurrentCulture) = 0 Then
                Exit Sub
            End If

        Catch x As Exception
            MsgBox(x.Message, MsgBoxStyle.Exclamation)
        End Try

        Try
            selItem = Me.ListView1.SelectedItems
            SelId = selItem.Item(0).SubItems(6).Text
            OpenTournament()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub DirListBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DirListBox1.MouseDoubleClick

        Dim myerror As Exception
        Dim ix As Integer

        Try
            If fComposite IsNot Nothing Then fComposite.Close()
            ' A directory separator is added to swissdir so vis_tfiles can build paths as swissdir
            ' & id & "301.dat".
            swissdir = DirListBox1.Path & IO.Path.DirectorySeparatorChar : fbox.Path = DirListBox1.Path : fbox.Refresh()
            ' The old tsudir.txt is deleted and rewritten with the new folder and CRLF, so the
            ' next load or activation uses it.
            System.IO.File.Delete(AppPath & "tsudir.txt") : ix = FreeFile() : FileOpen(ix, AppPath & "tsudir.txt", OpenMode.Output)
            Print(ix, swissdir & Chr(13) & Chr(10)) : FileClose(ix)
            ShowAllTourns = True : vis_tfiles()
        Catch myerror
            MsgBox(myerror.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' fCleanup opens only while nx is 0; otherwise a message is shown instead.
        If nx > 0 Then MsgBox(langL(96, 1), MsgBoxStyle.Information) : Exit Sub
        If fCleanup Is Nothing Then fCleanup = New frmCleanup : fCleanup.MdiParent = H1
        fCleanup.Show()
    End Sub
End Class
