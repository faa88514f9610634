Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' Start of the main window: its constructor, the language tables and the menus shown before and
''' after the user file is read.
''' </summary>
Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

    ''' <summary>Column of langL that the messages of this window read.</summary>
    Private Const iLang As Integer = 1

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' The grid's own settings (its OcxState) are not here. This work grid has no fixed row or
        ' column: the tournaments window sorts it from row 0 (frmTournaments.GridSort).
        AxMSFlexGrid1.FixedRows = 0 : AxMSFlexGrid1.FixedCols = 0
    End Sub

    ''' <summary>
    ''' Fills menusL() from table Menus of the English database, then of the chosen one, and gives
    ''' each menu item named in that table its caption. A text missing from the chosen database
    ''' keeps the English one.
    ''' </summary>
    Private Sub SetMenus(ByVal language As Integer, ByVal englishDB As String, ByVal chosenDB As String)
        Dim item As System.Reflection.PropertyInfo
        Dim rd As OleDbDataReader
        ReDim menusL(300)
        For Each f As String In New String() {englishDB, chosenDB}
            rd = OpenLanguageTable(f, "SELECT ID, Name, Caption FROM Menus")
            While rd.Read()
                If rd.IsDBNull(2) Then Continue While
                If Not rd.IsDBNull(0) Then menusL(CInt(rd.GetValue(0))) = rd.GetString(2)
                If rd.IsDBNull(1) Then Continue While
                item = GetType(Daddy).GetProperty(rd.GetString(1), Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.IgnoreCase)
                If item IsNot Nothing Then CType(item.GetValue(Me), MenuItem).Text = rd.GetString(2)
            End While
            rd.Close()
            If chosenDB = englishDB Then Exit For
        Next
    End Sub

    ''' <summary>
    ''' Fills langL(id, 1) with the texts of table Dialogs in the chosen language, falling back to
    ''' English, and langL(id, 2) with the English texts.
    ''' </summary>
    Private Sub SetDialogs(ByVal language As Integer, ByVal englishDB As String, ByVal chosenDB As String)
        Dim id As Integer
        Dim rd As OleDbDataReader
        ReDim langL(2299, 2)
        For Each f As String In New String() {englishDB, chosenDB}
            rd = OpenLanguageTable(f, "SELECT ID, Caption FROM Dialogs")
            While rd.Read()
                If rd.IsDBNull(1) Then Continue While
                id = CInt(rd.GetValue(0))
                langL(id, 1) = rd.GetString(1)
                If f Is englishDB Then langL(id, 2) = rd.GetString(1)
            End While
            rd.Close()
            If chosenDB = englishDB Then Exit For
        Next
    End Sub

    ''' <summary>A reader over one table of a language database; closing it closes the file.</summary>
    Private Function OpenLanguageTable(ByVal file As String, ByVal sql As String) As OleDbDataReader
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
        cn.Open()
        Return New OleDbCommand(sql, cn).ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' The menus with no event open: the tournament menus, without the side-event ones.
    ''' </summary>
    Private Sub Menu_managementStart()
        For Each m As MenuItem In New MenuItem() {mnuFile, mnuEdit, mnuView, mnuPerform, mnuPrint}
            m.Visible = True
            m.Enabled = True
        Next
        For Each m As MenuItem In New MenuItem() {mnuFile2, mnuEdit2, mnuView2, mnuPerform2, mnuPrint2}
            m.Visible = False
        Next
        For Each m As MenuItem In New MenuItem() {mnuSetup, mnuTieOptions, mnuMultiFormat, mnuProlong, mnuBackUp, mnuClose}
            m.Enabled = False
        Next
        mnuDCIutil.Visible = False
    End Sub

    ''' <summary>
    ''' After the user file is read: the items that its options turn on.
    ''' </summary>
    Private Sub Menu_managementStart2()
        mnuSideEvents.Visible = UserConfig.SideEvents
        mnuCS.Visible = UserConfig.ClientServer
        mnuComposite.Visible = UserConfig.Composite
        mnuMultiFormat.Visible = UserConfig.Multiformat
        mnuSpecialEditor.Visible = UserConfig.SpecialEditor
        mnuSwissSkin.Visible = UserConfig.SwissSkin
        mnuSideboard.Visible = UserConfig.SideBoard
        mnuImportPre.Visible = UserConfig.PreRegistration
        mnuViewPreReg.Visible = UserConfig.PreRegistration
        pmnuPreReg.Visible = UserConfig.PreRegistration
        MenuProPins.Visible = UserConfig.UseProFlag
        mnuImportRatings.Visible = UserConfig.UseRatings
        mnuCalcAwardByes.Visible = UserConfig.AwardedByes
        mnuCut.Visible = UserConfig.Cut
        mnuPlayoffPairing.Visible = UserConfig.Playoff
        mnuBrackets.Visible = UserConfig.Playoff
        mnuAlert.Visible = UserConfig.PhoneAlerts Or UserConfig.EmailAlerts
        mnuCellProvider.Visible = UserConfig.PhoneAlerts
        mnupAlertSlip.Visible = UserConfig.PhoneAlerts Or UserConfig.EmailAlerts
        mnuDCIutil.Visible = UserConfig.DCIutilities
        mnuCertify.Visible = OPcertification
    End Sub

    ''' <summary>
    ''' Keeps the lines not handled yet (the server's CStrans, a client's ClientTrans) in
    ''' fileServerTrans or fileClientTrans, which the network manager offers to load at its next start.
    ''' </summary>
    Private Sub ClientServerBackup()
        Dim f As Integer
        Dim lst As ListBox = If(swServer, CStrans, ClientTrans)
        If lst.Items.Count = 0 Then Exit Sub
        f = FreeFile()
        FileOpen(f, If(swServer, fileServerTrans, fileClientTrans), OpenMode.Output)
        For Each t As Object In lst.Items
            WriteLine(f, lst.GetItemText(t))
        Next
        FileClose(f)
    End Sub

    ''' <summary>
    ''' Writes the penalties (317) that LoadPlayers reads: one a line, its fields in the order of the
    ''' structure penalty; slots emptied by a deletion (PlayerNo 0) are left out. The penalties
    ''' window saves with it too.
    ''' </summary>
    Friend Sub SavePenalties()
        Dim f As Integer = FreeFile()
        FileOpen(f, filewarn(nx), OpenMode.Output)
        For i As Integer = 1 To UBound(Warning)
            If Warning(i).PlayerNo > 0 Then PrintLine(f, RecordLine(Warning(i)))
        Next
        FileClose(f)
    End Sub

    ''' <summary>
    ''' Pairs the next playoff round (POProgram + 1) from the bracket: row m of the new round is
    ''' the winner of rows 2m - 1 and 2m of the round before; an 8-entry bracket with a
    ''' third-place match seats the losers of the semifinals in rows 3 and 4 of its final round.
    ''' The matches go to round ar + POProgram, and the bracket file is written again.
    ''' </summary>
    Private Sub PlayoffPairing()
        Dim k, m, r As Integer
        PlayoffResults()
        k = FO(nx).POProgram + 1
        If FO(nx).POKampf < FO(nx).POProgram OrElse k > FO(nx).POar Then Exit Sub
        r = FO(nx).ar + k
        ClearRound(r)
        For m = 1 To selimasp(nx) \ CInt(2 ^ (k - 1))
            selim(nx, m, 3 * k - 1) = PlayoffSide(2 * m - 1, k - 1, True)
            selim(nx, m, 3 * k) = 0
        Next
        If PlayoffRows(k) = 4 AndAlso k = FO(nx).POar Then
            selim(nx, 3, 3 * k - 1) = PlayoffSide(1, k - 1, False)
            selim(nx, 4, 3 * k - 1) = PlayoffSide(3, k - 1, False)
        End If
        For m = 1 To PlayoffRows(k) - 1 Step 2
            SetTable(r, (m + 1) \ 2, selim(nx, m, 3 * k - 1), selim(nx, m + 1, 3 * k - 1))
        Next
        If FO(nx).Team Then PairBoards(r)
        TimeStampPair(nx, r) = TimeStamp()
        FO(nx).POProgram = k
        SaveSelim()
        SaveFO()
        SaveMatches()
        SaveOpponents()
        RoundLog("Playoff round " & k & " paired")
        OpdatStatus()
        menu_management()
    End Sub

    ''' <summary>
    ''' Edit > Import > Pro DCI Numbers: every player of the event whose DCI number begins a line of
    ''' the chosen text file gets the Pro flag. Flags already set stay.
    ''' </summary>
    Private Sub ProFlagUpdate()
        Dim f, n As Integer
        Dim pros As New HashSet(Of Long)
        Using d As New OpenFileDialog
            d.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
            If d.ShowDialog() <> DialogResult.OK Then Exit Sub
            f = FreeFile()
            FileOpen(f, d.FileName, OpenMode.Input)
            Do Until EOF(f)
                pros.Add(CLng(Val(LineInput(f).Split(New Char() {vbTab, ","c, " "c})(0))))
            Loop
            FileClose(f)
        End Using
        For i As Integer = 1 To asp(nx)
            If Players(i).Sanct > 1 AndAlso Players(i).ProFlag <> 1 AndAlso pros.Contains(Players(i).Sanct) Then
                Players(i).ProFlag = 1
                n += 1
            End If
        Next
        SavePlayers()
        MsgBox(langL(501, 1) & ": " & n, MsgBoxStyle.Information)
    End Sub
End Class
