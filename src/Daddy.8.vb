' Starts up, shuts down and serves several menu commands for the main MDI form. On load it sets
' fixed limits, shows a splash, builds the user folders under C:\, copies the English language
' database and the parameter, penalty, prize and stature files from the program folder when they
' are missing or older, and reads each one. It then chooses a language database from LV and builds
' the menus and dialogs. Shared flags such as abort, ParamPen, ParamPrz and ParamSta carry the
' readers' results back into Load, and every fatal case goes to one exit point. The menu handlers
' create each child form once and show the same instance again on later clicks.
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region
    ''' <summary>
    ''' Reads a tab-separated file into Statures, one entry per line with exactly four fields: id,
    ''' name, minimum and maximum. Lines with any other field count, or with an id that is not
    ''' positive, are skipped, so blank or header lines do no harm. For example, the line
    ''' "12&lt;tab&gt;X&lt;tab&gt;3&lt;tab&gt;9" sets Statures(12) to MinValue 3 and MaxValue 9, and
    ''' first grows the array if its upper bound is below 12. ParamSta becomes True only when the
    ''' whole file has been read.
    ''' </summary>
    Private Sub ReadStatures(ByVal fnavn As String)
        Dim f, i As Integer
        Dim n As String
        Dim T() As String
        On Error GoTo Err_Renamed
        ' f stays 0 until FreeFile returns, which is how the handler below knows whether there is
        ' a file to close.
        f = FreeFile()
        FileOpen(f, fnavn, OpenMode.Input)
        Do While Not EOF(f)
            n = LineInput(f)
            T = n.Split(vbTab)
            ' Split on a blank line gives a single element, so UBound is 0 and the line is
            ' ignored.
            If UBound(T) = 3 Then
                i = Val(T(0))
                If i > 0 Then
                    ' Statures must already be dimensioned, because UBound on an unallocated array
                    ' raises an error and sends control to the handler. The array only ever grows,
                    ' so ids from an earlier read that are above this file's largest id stay in
                    ' place.
                    If i > UBound(Statures) Then
                        ReDim Preserve Statures(i)
                    End If
                    Statures(i).id = i
                    Statures(i).Name = T(1).Trim
                    ' Val reads only the leading numeric text, so a non-numeric field gives 0. A
                    ' value too large for CInt or CLng raises an error and ends the read.
                    Statures(i).MinValue = CInt(Val(T(2)))
                    Statures(i).MaxValue = CLng(Val(T(3)))
                End If
            End If
        Loop
        FileClose(f)
        ParamSta = True
        Exit Sub
' Any error stops the read with ParamSta False and a warning that names the file. Entries stored
' before the error are kept.
Err_Renamed:
        If f > 0 Then FileClose(f)
        ParamSta = False
        Media.SystemSounds.Beep.Play()
        MsgBox("Invalid " & fnavn & vbNewLine & vbNewLine & "Please download your current file from" & vbNewLine & "the DCICoordinator Download Center at www.thedci.com", MsgBoxStyle.Exclamation)
    End Sub
    ''' <summary>
    ''' Closing the main form ends the whole application, child forms included.
    ''' </summary>
    Private Sub Daddy_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Application.Exit()
    End Sub
    ''' <summary>
    ''' In client-server mode the server must confirm the close and must have no items pending in
    ''' CStrans before it logs off; if either check fails, the close is cancelled. Server and client
    ''' both run ClientServerBackup afterwards, and Goodbye is set only when the close goes ahead.
    ''' </summary>
    Private Sub Daddy_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If swClientServer Then
            If swServer Then
                Dim B As MsgBoxResult
                B = MsgBox(langL(1124, 1) & vbCrLf & langL(1125, 1), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)
                If B <> MsgBoxResult.Ok Then
                    e.Cancel = True
                    Exit Sub
                End If
                If CStrans.Items.Count > 0 Then
                    MsgBox(langL(1771, 1), MsgBoxStyle.Information)
                    e.Cancel = True
                    Exit Sub
                End If
                SharedServerLogoff()
            End If
            ClientServerBackup()
        End If
        Goodbye = True
    End Sub
    ''' <summary>
    ''' The order of steps matters. Show comes before the splash because the splash is made an MDI
    ''' child of this form. The folders are created before files are copied into them. All the
    ''' parameter files are read before LoadCoord, and the language is chosen after LoadCoord from
    ''' LV. Fatal failures jump to Err_Renamed.
    ''' </summary>
    Private Sub Daddy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim k As Integer
        Dim fLangDir, ff, fReal As String
        Dim CR2, CR9 As String
        Dim E99 As Exception
        Dim E01, E02, E03, E04, E05, E06, E07, E08, E09 As Exception
        Dim E09a, E09b, E9c As Exception
        Dim E10, E11, E12, E13, E14 As Exception
        Dim B As MsgBoxResult
        CR9 = vbCrLf
        CR2 = CR9 & vbCrLf
        H1 = Me
        AppShortName = "DCIR V3 1.0.12"
        AppLongName = "DCI Reporter V3 1.0.12"
        AppShortVersion = "1.0.12"
        MaxGames = 201
        MaxTourns = 10
        MaxRounds = 29
        MaxPlayers = 2000
        MaxTeams = 1000
        ' Integer division, so the 2000 players give 333 pods.
        MaxPods = MaxPlayers \ 6
        abort = False
        AppPath = Application.StartupPath & IO.Path.DirectorySeparatorChar
        fileSpeech = AppPath & "speech.dat"
        Show()
        Menu_managementStart()
        fSplash = New frmSplash
        fSplash.MdiParent = Me
        fSplash.Show()
        ' The sleep blocks the interface for two seconds while the splash is on screen.
        System.Threading.Thread.Sleep(2000)
        fSplash.Close()
        DCIRsetup()
        Application.DoEvents()

        kunde = 2
        Try
            ' A failure to create the root folder is fatal, because every file below is stored
            ' inside it.
            If Not Directory.Exists("C:\DCIReporterUser") Then
                Try
                    Directory.CreateDirectory("C:\DCIReporterUser")
                Catch E99
                    MsgBox(E99.Message & CR2 & "It was not possible to create an application folder on your" & CR9 & "C:\ Drive. Must exit.", MsgBoxStyle.Critical, "Create New Folder Error")
                    GoTo Err_Renamed
                End Try
            End If
        Catch E01
        End Try
        Try
            If Not Directory.Exists("C:\DCIReporterUser\Databases") Then
                Try
                    Directory.CreateDirectory("C:\DCIReporterUser\Databases")
                Catch E02
                    Media.SystemSounds.Beep.Play()
                    MsgBox(E02.Message, MsgBoxStyle.Exclamation, "Create New Folder Error")
                    GoTo Err_Renamed
                End Try
            End If
        Catch E03
        End Try
        ' LangDB is a path prefix: a two-letter code and ".mdb" are appended to form each database
        ' name, e.g. LangDB & "EN.mdb".
        LangDB = "C:\DCIreporterUser\databases\DCIrepLang"
        ' The English database is required, and start-up stops when neither the user copy nor the
        ' program-folder copy exists. An existing user copy is replaced only when the program copy
        ' is newer. Its attributes are reset first so that a read-only copy can be overwritten,
        ' and a failed overwrite keeps the older copy without any message.
        If Not File.Exists(LangDB & "EN.mdb") Then
            If File.Exists(AppPath & "DCIrepLangEN.mdb") Then
                Try
                    File.Copy(AppPath & "DCIrepLangEN.mdb", LangDB & "EN.mdb", True)
                Catch E04
                    MsgBox(E04.Message, MsgBoxStyle.Critical)
                    GoTo Err_Renamed
                End Try
            Else
                MsgBox("The English language database named DCIrepLangEN.mdb" & CR9 & "was not found in C:\DCIreporterUser\Databases\" & CR2 & "The application is not able to run without this database." & CR9 & _
                       "If you have got this database on your system," & CR9 & "please copy or move it to C:\DCIreporterUser\Databases\", _
                       MsgBoxStyle.Critical)
                GoTo Err_Renamed
            End If
        ElseIf File.Exists(AppPath & "DCIrepLangEN.mdb") Then
            If FileDateTime(AppPath & "DCIrepLangEN.mdb") > FileDateTime(LangDB & "EN.mdb") Then
                Try
                    SetAttr(LangDB & "EN.mdb", FileAttribute.Normal)
                Catch E05
                End Try
                Try
                    File.Copy(AppPath & "DCIrepLangEN.mdb", LangDB & "EN.mdb", True)
                Catch E06
                End Try
            End If
        End If
        fileParameter = "C:\DCIReporterUser\ReporterUser.txt"
        ' When the user copy is missing, the program copy is copied but then read from the program
        ' folder, so a failed copy still yields parameters. With neither copy present,
        ' CreateDefaultUser runs and the user path is read afterwards. abort is checked after each
        ' step.
        If Not File.Exists(fileParameter) Then
            If File.Exists(AppPath & "ReporterUser.txt") Then
                Try
                    File.Copy(AppPath & "ReporterUser.txt", fileParameter, True)
                Catch E07
                End Try
                ReadParameters(AppPath & "ReporterUser.txt")
                If abort Then GoTo Err_Renamed
            Else
                CreateDefaultUser()
                If abort Then GoTo Err_Renamed
                ReadParameters(fileParameter)
                If abort Then GoTo Err_Renamed
            End If
        Else
            ReadParameters(fileParameter)
            If abort Then GoTo Err_Renamed
        End If
        ' Penalties, prizes and statures follow the same pattern. The user copy is read unless the
        ' program copy is newer; in that case the program copy is copied over it and read
        ' directly. When neither file exists, the matching flag is set to False.
        ff = "C:\DCIReporterUser\Penalties.txt"
        If File.Exists(ff) Then
            If File.Exists(AppPath & "Penalties.txt") Then
                If FileDateTime(AppPath & "Penalties.txt") > FileDateTime(ff) Then
                    Try
                        File.Copy(AppPath & "Penalties.txt", ff, True)
                    Catch E08
                    End Try
                    ReadPenalties(AppPath & "Penalties.txt")
                Else
                    ReadPenalties(ff)
                End If
            Else
                ReadPenalties(ff)
            End If
        Else
            If File.Exists(AppPath & "Penalties.txt") Then
                Try
                    File.Copy(AppPath & "Penalties.txt", ff, True)
                Catch E09
                End Try
                ReadPenalties(AppPath & "Penalties.txt")
            Else
                ParamPen = False
            End If
        End If
        If File.Exists("C:\DCIReporterUser\Prizes.txt") Then
            If File.Exists(AppPath & "Prizes.txt") Then
                If FileDateTime(AppPath & "Prizes.txt") > FileDateTime("C:\DCIReporterUser\Prizes.txt") Then
                    Try
                        File.Copy(AppPath & "Prizes.txt", "C:\DCIReporterUser\Prizes.txt", True)
                    Catch E09a
                    End Try
                    ReadPrizeParameters(AppPath & "Prizes.txt")
                Else
                    ReadPrizeParameters("C:\DCIReporterUser\Prizes.txt")
                End If
            Else
                ReadPrizeParameters("C:\DCIReporterUser\Prizes.txt")
            End If
        Else
            If File.Exists(AppPath & "Prizes.txt") Then
                Try
                    File.Copy(AppPath & "Prizes.txt", "C:\DCIReporterUser\Prizes.txt", True)
                Catch E09b
                End Try
                ReadPrizeParameters(AppPath & "Prizes.txt")
            Else
                ParamPrz = False
            End If
        End If
        fReal = "C:\DCIReporterUser\Stature.txt"
        If File.Exists(fReal) Then
            If File.Exists(AppPath & "Stature.txt") Then
                If FileDateTime(AppPath & "Stature.txt") > FileDateTime(fReal) Then
                    Try
                        File.Copy(AppPath & "Stature.txt", fReal, True)
                    Catch E10
                    End Try
                    ReadStatures(AppPath & "Stature.txt")
                Else
                    ReadStatures(fReal)
                End If
            Else
                ReadStatures(fReal)
            End If
        Else
            If File.Exists(AppPath & "Stature.txt") Then
                Try
                    File.Copy(AppPath & "Stature.txt", fReal, True)
                Catch E9c
                End Try
                ReadStatures(AppPath & "Stature.txt")
            Else
                ParamSta = False
            End If
        End If
        ' abort is tested only here, so an abort set by any of the three readers above takes
        ' effect after all three have run.
        If abort Then GoTo Err_Renamed
        ' These lines only ever set the UserConfig flags to True; a flag that is already True is
        ' never cleared here.
        If ParamPen Then
            UserConfig.ParaFilePen = True
        End If
        If ParamPrz Then
            UserConfig.ParaFilePrz = True
        End If
        If ParamSta Then
            UserConfig.ParaFileSta = True
        End If
        LoadCoord()
        ' An LV of 0 is treated as English, and any language other than English hides the ReadMe
        ' menu item.
        If LV = 0 Then LV = 1
        If LV > 1 Then mnuReadMe.Visible = False
        ff = LangDB & "EN.mdb"
        ' ff is always the English database and is passed alongside the chosen one. MBCS is True
        ' only for LV 2 and 7, and any LV outside 1 to 8 is reset to 1.
        Select Case LV
            Case 1
                fLangDir = LangDB & "EN.mdb"
                MBCS = False 'Unicode character set does not apply
            Case 2
                fLangDir = LangDB & "JP.mdb"
                MBCS = True 'Unicode character set applies
            Case 3
                fLangDir = LangDB & "FR.mdb"
                MBCS = False
            Case 4
                fLangDir = LangDB & "DE.mdb"
                MBCS = False
            Case 5
                fLangDir = LangDB & "ES.mdb"
                MBCS = False
            Case 6
                fLangDir = LangDB & "IT.mdb"
                MBCS = False
            Case 7
                fLangDir = LangDB & "CN.mdb"
                MBCS = True 'Unicode character set applies
            Case 8
                fLangDir = LangDB & "GR.mdb"
                MBCS = False
            Case Else
                fLangDir = LangDB & "EN.mdb"
                MBCS = False
                LV = 1
        End Select
        ' When the chosen language database file is missing, LV falls back to 1 and the English
        ' database is used for both arguments.
        If LV > 1 Then
            If File.Exists(fLangDir) Then
                SetMenus(LV, ff, fLangDir)
                SetDialogs(LV, ff, fLangDir)
            Else
                LV = 1
                fLangDir = LangDB & "EN.mdb"
                SetMenus(LV, ff, fLangDir)
                SetDialogs(LV, ff, fLangDir)
            End If
        Else
            SetMenus(LV, ff, fLangDir)
            SetDialogs(LV, ff, fLangDir)
        End If
        Text = AppLongName
        'Set file directories for MBCS screencaps (Japanese, Chinese ...)
        JPdir = "C:\DCIReporterUser\Databases\MBCSimages\JP"
        ' If the image folder cannot be created, LV is set back to 1 without a message, after the
        ' menus and dialogs have already been built.
        If MBCS Then
            Try
                If Not Directory.Exists("C:\DCIReporterUser\Databases\MBCSimages") Then
                    Try
                        Directory.CreateDirectory("C:\DCIReporterUser\Databases\MBCSimages")
                    Catch E11
                        LV = 1
                    End Try
                End If
            Catch E12
                Media.SystemSounds.Exclamation.Play()
                MsgBox(E12.Message, MsgBoxStyle.Exclamation)
            End Try
        End If
        Application.DoEvents()
        ByeNb = 9999
        ResultHotKeys = True
        Try
            ' When PrevInstance returns True, start-up continues only if the user answers OK.
            If PrevInstance() Then
                B = MsgBox(langL(960, 1), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2)
                If B <> MsgBoxResult.Ok Then
                    ' As at Err_Renamed, the exit waits until the start has shown the main window.
                    BeginInvoke(New MethodInvoker(AddressOf Application.Exit))
                    Exit Sub
                End If
            End If
        Catch E13
        End Try
        ' MaxTourns was set to 10 above, so the status bar is hidden only if something that has
        ' run since then lowered it below 2.
        If MaxTourns < 2 Then StatusBar1.Visible = False
        Try
            ' The first line of tsudir.txt becomes swissdir. Without the file, swissdir is the
            ' program folder.
            If File.Exists(AppPath & "tsudir.txt") Then
                k = FreeFile()
                Try
                    FileOpen(k, AppPath & "tsudir.txt", OpenMode.Input)
                    swissdir = LineInput(k)
                Catch E15 As Exception
                    swissdir = AppPath
                    Media.SystemSounds.Exclamation.Play()
                    MsgBox(E15.Message, MsgBoxStyle.Exclamation)
                Finally
                    ' The close runs even when the open failed, and swissdir then holds the
                    ' program folder.
                    FileClose(k)
                End Try
            Else
                swissdir = AppPath
            End If
            AxMSFlexGrid1.Rows = 1
            AxMSFlexGrid2.Rows = 1
            Cursor = Cursors.Default
            Application.DoEvents()
            ' This goes through mnuTournament_Click, which sets ShowAllTourns True when H2 is
            ' still Nothing.
            mnuTournament.PerformClick()
        Catch E14
        End Try
        txtServer = ""
        txtUserName = ""
        txtPassword = ""
        Menu_managementStart2()
        Exit Sub
Err_Renamed:
        ' The exit waits until the start has shown the main window: Mono's application framework
        ' goes on showing it after Load and fails on one that Load has closed.
        BeginInvoke(New MethodInvoker(AddressOf Application.Exit))
    End Sub
    ''' <summary>
    ''' When tournaments are loaded, only Cancel keeps the application running; OK carries on with
    ''' the exit. The image folder is then emptied and removed, hidden child forms are shown before
    ''' they are closed, and the application ends.
    ''' </summary>
    Private Sub MenuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Dim L As Integer
        Dim B As MsgBoxResult
        Dim E17 As Exception
        Dim fileList As FileListBox
        If nTourns > 0 Then
            Media.SystemSounds.Beep.Play()
            B = MsgBox(langL(2055, 1), MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.Critical)
            If B = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If
        ' Directory.Delete without the recursive flag needs an empty folder, so the files are
        ' deleted first. FileListBox lists files only, so a subfolder makes the delete fail, and
        ' the Catch silently abandons the rest.
        If Directory.Exists("C:\DCIReporterUser\Databases\MBCSimages") Then
            Try
                fileList = New FileListBox
                With fileList
                    .Pattern = "*.*"
                    .Path = "C:\DCIReporterUser\Databases\MBCSimages"
                    .Refresh()
                    If .Items.Count > 0 Then
                        For L = 0 To .Items.Count - 1
                            File.Delete(.Path & "\" & .Items(L))
                        Next
                    End If
                End With
                fileList = Nothing
                Directory.Delete("C:\DCIReporterUser\Databases\MBCSimages")
            Catch E17
            End Try
        End If
        Goodbye = True
        Dim ChildForm As Form
        For Each ChildForm In Me.MdiChildren
            If Not ChildForm Is Nothing Then
                If ChildForm.Visible = False Then
                    ChildForm.Visible = True
                End If
                ChildForm.Close()
            End If
        Next
        Application.Exit()
    End Sub
    ''' <summary>
    ''' The game selection form is created only while fGameSelection is Nothing; later clicks show
    ''' the same instance again.
    ''' </summary>
    Protected Sub mnuCreate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCreate.Click
        If fGameSelection Is Nothing Then
            fGameSelection = New frmGameSelection
            fGameSelection.MdiParent = H1
        End If
        fGameSelection.Show()
    End Sub
    ''' <summary>
    ''' Any open fComposite is closed first. ShowAllTourns is True only when this call creates H2
    ''' and False on later clicks. DoEvents lets Show finish before a minimized or maximized window
    ''' is restored and focused.
    ''' </summary>
    Private Sub mnuTournament_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTournament.Click
        If Not fComposite Is Nothing Then
            fComposite.Close()
        End If
        If H2 Is Nothing Then
            H2 = New frmTournaments
            H2.MdiParent = H1
            ShowAllTourns = True 'Shall be over-ruled by the user in frmTournaments window
        Else
            ShowAllTourns = False 'Shall be over-ruled by the user in frmTournaments window
        End If
        H2.Show()
        Application.DoEvents()
        If H2.WindowState <> FormWindowState.Normal Then
            H2.WindowState = FormWindowState.Normal
        End If
        H2.Focus()
    End Sub
    ''' <summary>
    ''' When nx is below 1, a message is shown and nothing opens; otherwise FO(nx) decides what
    ''' happens. A client in client-server mode is refused when FO(nx).program is above 0. Team
    ''' entries open frmTeam and all others open frmPlayerEntry, and each form is created only once.
    ''' </summary>
    Private Sub mnuPlayers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPlayers.Click
        If nx < 1 Then
            MsgBox(langL(1, 1), MsgBoxStyle.Information)
            Exit Sub
        End If
        If FO(nx).program > 0 AndAlso swClientServer AndAlso swClient Then
            MsgBox(langL(1204, 1), MsgBoxStyle.Information, "C/S Client")
            Exit Sub
        End If
        If Not FO(nx).Team Then
            If F2 Is Nothing Then
                F2 = New frmPlayerEntry
                F2.MdiParent = H1
                Application.DoEvents()
            End If
            F2.Show() 'Players
        Else
            If fTeam Is Nothing Then
                fTeam = New frmTeam
                fTeam.MdiParent = H1
                Application.DoEvents()
            End If
            fTeam.Show()
        End If
    End Sub
End Class
