Partial Class Daddy
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Daddy))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.MenuItem174 = New System.Windows.Forms.MenuItem
        Me.mnuTournament = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuSideEvents = New System.Windows.Forms.MenuItem
        Me.MenuItem48 = New System.Windows.Forms.MenuItem
        Me.mnuCreate = New System.Windows.Forms.MenuItem
        Me.mnuCertify = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.mnuCS = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.mnuSetup = New System.Windows.Forms.MenuItem
        Me.MenuItem31 = New System.Windows.Forms.MenuItem
        Me.mnuTieOptions = New System.Windows.Forms.MenuItem
        Me.mnuMultiFormat = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.mnuProlong = New System.Windows.Forms.MenuItem
        Me.mnuComposite = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.mnuClock = New System.Windows.Forms.MenuItem
        Me.mnuLocalPlayers = New System.Windows.Forms.MenuItem
        Me.mnuGPRounds = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.mnuPINdb = New System.Windows.Forms.MenuItem
        Me.mnuDBLookup = New System.Windows.Forms.MenuItem
        Me.MenuItem128 = New System.Windows.Forms.MenuItem
        Me.mnuBackUp = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.mnuLanguage = New System.Windows.Forms.MenuItem
        Me.mnuEnglish = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.mnuFrench = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.mnuChinese = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.mnuJapanese = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnuGerman = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuSpanish = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuItalian = New System.Windows.Forms.MenuItem
        Me.MenuItem33 = New System.Windows.Forms.MenuItem
        Me.mnuGreek = New System.Windows.Forms.MenuItem
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.mnuClose = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuFile2 = New System.Windows.Forms.MenuItem
        Me.mnuSECreate = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuSEUpdateEvent = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.mnuSEBackup = New System.Windows.Forms.MenuItem
        Me.MenuItem49 = New System.Windows.Forms.MenuItem
        Me.mnuSEClose = New System.Windows.Forms.MenuItem
        Me.MenuItem46 = New System.Windows.Forms.MenuItem
        Me.mnuSEExit = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuPlayers = New System.Windows.Forms.MenuItem
        Me.mnuTeam = New System.Windows.Forms.MenuItem
        Me.mnuJudges = New System.Windows.Forms.MenuItem
        Me.MenuItem42 = New System.Windows.Forms.MenuItem
        Me.mnuImport = New System.Windows.Forms.MenuItem
        Me.mnuImportPre = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.MenuProPins = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.mnuMatchResults = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.mnuImportRatings = New System.Windows.Forms.MenuItem
        Me.MenuItem52 = New System.Windows.Forms.MenuItem
        Me.mnuTable = New System.Windows.Forms.MenuItem
        Me.mnuFixedSeating = New System.Windows.Forms.MenuItem
        Me.mnuSwissSkin = New System.Windows.Forms.MenuItem
        Me.MenuItem53 = New System.Windows.Forms.MenuItem
        Me.mnuDouble = New System.Windows.Forms.MenuItem
        Me.mnuRisk2210 = New System.Windows.Forms.MenuItem
        Me.MenuManual = New System.Windows.Forms.MenuItem
        Me.MenuItem35 = New System.Windows.Forms.MenuItem
        Me.mnuResults = New System.Windows.Forms.MenuItem
        Me.MenuItem40 = New System.Windows.Forms.MenuItem
        Me.mnuDrops = New System.Windows.Forms.MenuItem
        Me.mnuPenalties = New System.Windows.Forms.MenuItem
        Me.MenuItem45 = New System.Windows.Forms.MenuItem
        Me.mnuPrizes = New System.Windows.Forms.MenuItem
        Me.mnuNotepad = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuSpecialEditor = New System.Windows.Forms.MenuItem
        Me.mnuEdit2 = New System.Windows.Forms.MenuItem
        Me.mnuSEprizes = New System.Windows.Forms.MenuItem
        Me.MenuItem55 = New System.Windows.Forms.MenuItem
        Me.mnuSEjudges = New System.Windows.Forms.MenuItem
        Me.MenuItem56 = New System.Windows.Forms.MenuItem
        Me.mnuSEbtext = New System.Windows.Forms.MenuItem
        Me.MenuItem57 = New System.Windows.Forms.MenuItem
        Me.mnuSENotepad = New System.Windows.Forms.MenuItem
        Me.mnuView = New System.Windows.Forms.MenuItem
        Me.mnuViewPlayers = New System.Windows.Forms.MenuItem
        Me.mnuViewPreReg = New System.Windows.Forms.MenuItem
        Me.mnuTeamMaster = New System.Windows.Forms.MenuItem
        Me.mnuBrackets = New System.Windows.Forms.MenuItem
        Me.MenuItem89 = New System.Windows.Forms.MenuItem
        Me.mnuPBT = New System.Windows.Forms.MenuItem
        Me.mnuPBP = New System.Windows.Forms.MenuItem
        Me.mnuPbPIN = New System.Windows.Forms.MenuItem
        Me.MenuItem123 = New System.Windows.Forms.MenuItem
        Me.mnuTPBM = New System.Windows.Forms.MenuItem
        Me.mnuTPBT = New System.Windows.Forms.MenuItem
        Me.mnuTDSBT = New System.Windows.Forms.MenuItem
        Me.mnuTDSBP = New System.Windows.Forms.MenuItem
        Me.MenuItem124 = New System.Windows.Forms.MenuItem
        Me.mnuRepair = New System.Windows.Forms.MenuItem
        Me.MenuItem88 = New System.Windows.Forms.MenuItem
        Me.mnuViewRBT = New System.Windows.Forms.MenuItem
        Me.mnuViewRBP = New System.Windows.Forms.MenuItem
        Me.MenuItem87 = New System.Windows.Forms.MenuItem
        Me.mnuStandings = New System.Windows.Forms.MenuItem
        Me.mnuSpecialStandings = New System.Windows.Forms.MenuItem
        Me.mnuStansel = New System.Windows.Forms.MenuItem
        Me.mnuStanRange = New System.Windows.Forms.MenuItem
        Me.mnuStanProvi = New System.Windows.Forms.MenuItem
        Me.mnuStanAma = New System.Windows.Forms.MenuItem
        Me.mnuStanAge = New System.Windows.Forms.MenuItem
        Me.mnuClan = New System.Windows.Forms.MenuItem
        Me.MenuItem86 = New System.Windows.Forms.MenuItem
        Me.mnuQuery = New System.Windows.Forms.MenuItem
        Me.MenuItem85 = New System.Windows.Forms.MenuItem
        Me.mnuDCIreport = New System.Windows.Forms.MenuItem
        Me.MenuItem84 = New System.Windows.Forms.MenuItem
        Me.mnuTsummary = New System.Windows.Forms.MenuItem
        Me.mnuProgress = New System.Windows.Forms.MenuItem
        Me.MenuItem83 = New System.Windows.Forms.MenuItem
        Me.mnuF12 = New System.Windows.Forms.MenuItem
        Me.mnuDCIDBlookup = New System.Windows.Forms.MenuItem
        Me.mnuThisEv = New System.Windows.Forms.MenuItem
        Me.mnuView2 = New System.Windows.Forms.MenuItem
        Me.mnuSEOpenTourns = New System.Windows.Forms.MenuItem
        Me.mnuSERunEv = New System.Windows.Forms.MenuItem
        Me.mnuSEAllEv = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.mnuSEJudgeLoad = New System.Windows.Forms.MenuItem
        Me.MenuItem70 = New System.Windows.Forms.MenuItem
        Me.mnuSEcomposite = New System.Windows.Forms.MenuItem
        Me.MenuItem69 = New System.Windows.Forms.MenuItem
        Me.mnuSEeventmaster = New System.Windows.Forms.MenuItem
        Me.mnuSEplayermaster = New System.Windows.Forms.MenuItem
        Me.MenuItem68 = New System.Windows.Forms.MenuItem
        Me.mnuSEeventreport = New System.Windows.Forms.MenuItem
        Me.MenuItem67 = New System.Windows.Forms.MenuItem
        Me.mnuSEsummary = New System.Windows.Forms.MenuItem
        Me.mnuPerform = New System.Windows.Forms.MenuItem
        Me.mnuPair = New System.Windows.Forms.MenuItem
        Me.mnuPlayoffPairing = New System.Windows.Forms.MenuItem
        Me.MenuItem113 = New System.Windows.Forms.MenuItem
        Me.mnuChTS = New System.Windows.Forms.MenuItem
        Me.mnuChTD = New System.Windows.Forms.MenuItem
        Me.MenuItem114 = New System.Windows.Forms.MenuItem
        Me.mnuMakePods = New System.Windows.Forms.MenuItem
        Me.mnuPPC = New System.Windows.Forms.MenuItem
        Me.MenuItem115 = New System.Windows.Forms.MenuItem
        Me.mnuCut = New System.Windows.Forms.MenuItem
        Me.MenuItem116 = New System.Windows.Forms.MenuItem
        Me.mnuSAP = New System.Windows.Forms.MenuItem
        Me.mnuSAT = New System.Windows.Forms.MenuItem
        Me.MenuItem117 = New System.Windows.Forms.MenuItem
        Me.mnuSelect = New System.Windows.Forms.MenuItem
        Me.MenuItem118 = New System.Windows.Forms.MenuItem
        Me.mnuOrdPairing = New System.Windows.Forms.MenuItem
        Me.mnuOrdPodPair = New System.Windows.Forms.MenuItem
        Me.mnuOrdTeamPairing = New System.Windows.Forms.MenuItem
        Me.mnuOrdTable = New System.Windows.Forms.MenuItem
        Me.MenuItem119 = New System.Windows.Forms.MenuItem
        Me.mnuDCIupload = New System.Windows.Forms.MenuItem
        Me.MenuItem120 = New System.Windows.Forms.MenuItem
        Me.mnuAlert = New System.Windows.Forms.MenuItem
        Me.mnuCellProvider = New System.Windows.Forms.MenuItem
        Me.MenuItem121 = New System.Windows.Forms.MenuItem
        Me.mnuSideboard = New System.Windows.Forms.MenuItem
        Me.mnuCopyToFile = New System.Windows.Forms.MenuItem
        Me.mnuCTFstandings = New System.Windows.Forms.MenuItem
        Me.mnuCTFpairings = New System.Windows.Forms.MenuItem
        Me.mnuCTFresults = New System.Windows.Forms.MenuItem
        Me.mnuPinUpdate = New System.Windows.Forms.MenuItem
        Me.MenuItem122 = New System.Windows.Forms.MenuItem
        Me.mnuCalcAwardByes = New System.Windows.Forms.MenuItem
        Me.mnuRatings = New System.Windows.Forms.MenuItem
        Me.mnuPerform2 = New System.Windows.Forms.MenuItem
        Me.mnuSEPinCorr = New System.Windows.Forms.MenuItem
        Me.MenuItem73 = New System.Windows.Forms.MenuItem
        Me.mnuSideDCIreport = New System.Windows.Forms.MenuItem
        Me.mnuDCIutil = New System.Windows.Forms.MenuItem
        Me.mnuCheckRequest = New System.Windows.Forms.MenuItem
        Me.mnuPrint = New System.Windows.Forms.MenuItem
        Me.mnupCancelFont = New System.Windows.Forms.MenuItem
        Me.mnupChangePS = New System.Windows.Forms.MenuItem
        Me.MenuItem135 = New System.Windows.Forms.MenuItem
        Me.mnuCollPrint = New System.Windows.Forms.MenuItem
        Me.MenuItem136 = New System.Windows.Forms.MenuItem
        Me.mnupNameRanges = New System.Windows.Forms.MenuItem
        Me.MenuItem137 = New System.Windows.Forms.MenuItem
        Me.pmnuPlayers = New System.Windows.Forms.MenuItem
        Me.pmnuMasterList = New System.Windows.Forms.MenuItem
        Me.pmnuPBN = New System.Windows.Forms.MenuItem
        Me.pmnuAct = New System.Windows.Forms.MenuItem
        Me.pmnuPlayersCC = New System.Windows.Forms.MenuItem
        Me.pmnuPbP = New System.Windows.Forms.MenuItem
        Me.pmnuPlayersByes = New System.Windows.Forms.MenuItem
        Me.pmnuPlayersPro = New System.Windows.Forms.MenuItem
        Me.pmnuPlayersPod = New System.Windows.Forms.MenuItem
        Me.pmnuPreReg = New System.Windows.Forms.MenuItem
        Me.pmnuPreName = New System.Windows.Forms.MenuItem
        Me.pmnuPreCC = New System.Windows.Forms.MenuItem
        Me.pmnuPreByes = New System.Windows.Forms.MenuItem
        Me.pmnuPrePro = New System.Windows.Forms.MenuItem
        Me.pmnuPreNumber = New System.Windows.Forms.MenuItem
        Me.pmnuPreSpread = New System.Windows.Forms.MenuItem
        Me.pmnuPreAge = New System.Windows.Forms.MenuItem
        Me.pmnuPreCarried = New System.Windows.Forms.MenuItem
        Me.mnupTeamMaster = New System.Windows.Forms.MenuItem
        Me.mnupActTeams = New System.Windows.Forms.MenuItem
        Me.MenuItem140 = New System.Windows.Forms.MenuItem
        Me.pmnuSlips = New System.Windows.Forms.MenuItem
        Me.MenuItem144 = New System.Windows.Forms.MenuItem
        Me.mnupPBT = New System.Windows.Forms.MenuItem
        Me.mnupPBP = New System.Windows.Forms.MenuItem
        Me.mnupPBPin = New System.Windows.Forms.MenuItem
        Me.MenuItem161 = New System.Windows.Forms.MenuItem
        Me.mnupTPBM = New System.Windows.Forms.MenuItem
        Me.mnupTPBT = New System.Windows.Forms.MenuItem
        Me.mnupTDSBT = New System.Windows.Forms.MenuItem
        Me.mnupTDSBP = New System.Windows.Forms.MenuItem
        Me.MenuItem160 = New System.Windows.Forms.MenuItem
        Me.mnupStandings = New System.Windows.Forms.MenuItem
        Me.mnupSpecialStandings = New System.Windows.Forms.MenuItem
        Me.mnupStansel = New System.Windows.Forms.MenuItem
        Me.mnupStanRange = New System.Windows.Forms.MenuItem
        Me.mnupStanAma = New System.Windows.Forms.MenuItem
        Me.mnupStanAge = New System.Windows.Forms.MenuItem
        Me.mnupClan = New System.Windows.Forms.MenuItem
        Me.MenuItem159 = New System.Windows.Forms.MenuItem
        Me.mnupAlertSlip = New System.Windows.Forms.MenuItem
        Me.mnuCertificate = New System.Windows.Forms.MenuItem
        Me.mnuPrint2 = New System.Windows.Forms.MenuItem
        Me.MenuItem74 = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuPopen = New System.Windows.Forms.MenuItem
        Me.mnuPrunning = New System.Windows.Forms.MenuItem
        Me.mnuPall = New System.Windows.Forms.MenuItem
        Me.MenuItem91 = New System.Windows.Forms.MenuItem
        Me.mnuXwinners = New System.Windows.Forms.MenuItem
        Me.MenuItem90 = New System.Windows.Forms.MenuItem
        Me.mnuPsummary = New System.Windows.Forms.MenuItem
        Me.MenuItem171 = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.mnuReadMe = New System.Windows.Forms.MenuItem
        Me.mnuRM1 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuRM2 = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.mnuRM3 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.mnuRM4 = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.mnuRM5 = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.mnuHistory = New System.Windows.Forms.MenuItem
        Me.mnuBeta = New System.Windows.Forms.MenuItem
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.RichTextBoxPrintCtrl1 = New ClassLibrary1.RichTextBoxPrintCtrl.RichTextBoxPrintCtrl
        Me.AxMSFlexGrid1 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.AxMSFlexGrid2 = New AxMSFlexGridLib.AxMSFlexGrid
        Me.CStrans = New System.Windows.Forms.ListBox
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.TimerTransHandle = New System.Windows.Forms.Timer(Me.components)
        Me.ClientTrans = New System.Windows.Forms.ListBox
        Me.TimerServerSharedUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.AxMAPIMessages1 = New AxMSMAPI.AxMAPIMessages
        Me.AxMAPISession1 = New AxMSMAPI.AxMAPISession
        CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxMSFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxMAPIMessages1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxMAPISession1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuFile2, Me.mnuEdit, Me.mnuEdit2, Me.mnuView, Me.mnuView2, Me.mnuPerform, Me.mnuPerform2, Me.mnuDCIutil, Me.mnuPrint, Me.mnuPrint2, Me.MenuItem171, Me.mnuAbout, Me.mnuReadMe, Me.mnuHistory})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem174, Me.mnuTournament, Me.MenuItem3, Me.mnuSideEvents, Me.MenuItem48, Me.mnuCreate, Me.mnuCertify, Me.MenuItem16, Me.mnuCS, Me.MenuItem10, Me.mnuSetup, Me.MenuItem31, Me.mnuTieOptions, Me.mnuMultiFormat, Me.MenuItem14, Me.mnuProlong, Me.mnuComposite, Me.MenuItem23, Me.mnuClock, Me.mnuLocalPlayers, Me.mnuGPRounds, Me.MenuItem21, Me.mnuPINdb, Me.mnuDBLookup, Me.MenuItem128, Me.mnuBackUp, Me.MenuItem27, Me.mnuLanguage, Me.MenuItem28, Me.mnuClose, Me.MenuItem1, Me.mnuExit})
        Me.mnuFile.Text = "&File"
        '
        'MenuItem174
        '
        Me.MenuItem174.Index = 0
        Me.MenuItem174.Text = "-"
        '
        'mnuTournament
        '
        Me.mnuTournament.Index = 1
        Me.mnuTournament.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnuTournament.Text = "Open Tournament"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "-"
        '
        'mnuSideEvents
        '
        Me.mnuSideEvents.Index = 3
        Me.mnuSideEvents.Text = "Open Side Events"
        '
        'MenuItem48
        '
        Me.MenuItem48.Index = 4
        Me.MenuItem48.Text = "-"
        '
        'mnuCreate
        '
        Me.mnuCreate.Index = 5
        Me.mnuCreate.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.mnuCreate.Text = "Create Tournament"
        '
        'mnuCertify
        '
        Me.mnuCertify.Index = 6
        Me.mnuCertify.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftN
        Me.mnuCertify.Text = "DCI Certification"
        Me.mnuCertify.Visible = False
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 7
        Me.MenuItem16.Text = "-"
        '
        'mnuCS
        '
        Me.mnuCS.Index = 8
        Me.mnuCS.Text = "Client/Server"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 9
        Me.MenuItem10.Text = "-"
        '
        'mnuSetup
        '
        Me.mnuSetup.Index = 10
        Me.mnuSetup.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnuSetup.Text = "Tournament Setup"
        '
        'MenuItem31
        '
        Me.MenuItem31.Index = 11
        Me.MenuItem31.Text = "-"
        '
        'mnuTieOptions
        '
        Me.mnuTieOptions.Index = 12
        Me.mnuTieOptions.Text = "Tiebreaker Options"
        '
        'mnuMultiFormat
        '
        Me.mnuMultiFormat.Index = 13
        Me.mnuMultiFormat.Shortcut = System.Windows.Forms.Shortcut.CtrlM
        Me.mnuMultiFormat.Text = "Multi Format"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 14
        Me.MenuItem14.Text = "-"
        '
        'mnuProlong
        '
        Me.mnuProlong.Index = 15
        Me.mnuProlong.Text = "Prolong this event"
        '
        'mnuComposite
        '
        Me.mnuComposite.Index = 16
        Me.mnuComposite.Text = "Composite Standings"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 17
        Me.MenuItem23.Text = "-"
        '
        'mnuClock
        '
        Me.mnuClock.Index = 18
        Me.mnuClock.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.mnuClock.Text = "Round Clock"
        '
        'mnuLocalPlayers
        '
        Me.mnuLocalPlayers.Index = 19
        Me.mnuLocalPlayers.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        Me.mnuLocalPlayers.Text = "Local Players"
        '
        'mnuGPRounds
        '
        Me.mnuGPRounds.Index = 20
        Me.mnuGPRounds.Text = "Number of rounds in a GP"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 21
        Me.MenuItem21.Text = "-"
        '
        'mnuPINdb
        '
        Me.mnuPINdb.Index = 22
        Me.mnuPINdb.Text = "Connect to the DCI database"
        '
        'mnuDBLookup
        '
        Me.mnuDBLookup.Index = 23
        Me.mnuDBLookup.Text = "DCI DB Lookup"
        '
        'MenuItem128
        '
        Me.MenuItem128.Index = 24
        Me.MenuItem128.Text = "-"
        '
        'mnuBackUp
        '
        Me.mnuBackUp.Index = 25
        Me.mnuBackUp.Shortcut = System.Windows.Forms.Shortcut.CtrlB
        Me.mnuBackUp.Text = "Back UpTournament Files"
        '
        'MenuItem27
        '
        Me.MenuItem27.Index = 26
        Me.MenuItem27.Text = "-"
        '
        'mnuLanguage
        '
        Me.mnuLanguage.Index = 27
        Me.mnuLanguage.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEnglish, Me.MenuItem15, Me.mnuFrench, Me.MenuItem12, Me.mnuChinese, Me.MenuItem18, Me.mnuJapanese, Me.MenuItem8, Me.mnuGerman, Me.MenuItem5, Me.mnuSpanish, Me.MenuItem2, Me.mnuItalian, Me.MenuItem33, Me.mnuGreek})
        Me.mnuLanguage.Text = "Language"
        '
        'mnuEnglish
        '
        Me.mnuEnglish.Index = 0
        Me.mnuEnglish.Text = "US English"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 1
        Me.MenuItem15.Text = "-"
        '
        'mnuFrench
        '
        Me.mnuFrench.Index = 2
        Me.mnuFrench.Text = "French"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 3
        Me.MenuItem12.Text = "-"
        '
        'mnuChinese
        '
        Me.mnuChinese.Index = 4
        Me.mnuChinese.Text = "Chinese"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 5
        Me.MenuItem18.Text = "-"
        '
        'mnuJapanese
        '
        Me.mnuJapanese.Index = 6
        Me.mnuJapanese.Text = "Japanese"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 7
        Me.MenuItem8.Text = "-"
        '
        'mnuGerman
        '
        Me.mnuGerman.Index = 8
        Me.mnuGerman.Text = "German"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 9
        Me.MenuItem5.Text = "-"
        '
        'mnuSpanish
        '
        Me.mnuSpanish.Index = 10
        Me.mnuSpanish.Text = "Spanish"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 11
        Me.MenuItem2.Text = "-"
        '
        'mnuItalian
        '
        Me.mnuItalian.Index = 12
        Me.mnuItalian.Text = "Italian"
        '
        'MenuItem33
        '
        Me.MenuItem33.Index = 13
        Me.MenuItem33.Text = "-"
        '
        'mnuGreek
        '
        Me.mnuGreek.Index = 14
        Me.mnuGreek.Text = "Greek"
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 28
        Me.MenuItem28.Text = "-"
        '
        'mnuClose
        '
        Me.mnuClose.Index = 29
        Me.mnuClose.Shortcut = System.Windows.Forms.Shortcut.CtrlE
        Me.mnuClose.Text = "Close Current Tournament"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 30
        Me.MenuItem1.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Index = 31
        Me.mnuExit.Shortcut = System.Windows.Forms.Shortcut.CtrlQ
        Me.mnuExit.Text = "Exit"
        '
        'mnuFile2
        '
        Me.mnuFile2.Index = 1
        Me.mnuFile2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSECreate, Me.MenuItem7, Me.mnuSEUpdateEvent, Me.MenuItem11, Me.mnuSEBackup, Me.MenuItem49, Me.mnuSEClose, Me.MenuItem46, Me.mnuSEExit})
        Me.mnuFile2.Text = "&File"
        '
        'mnuSECreate
        '
        Me.mnuSECreate.Index = 0
        Me.mnuSECreate.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftC
        Me.mnuSECreate.Text = "Create New Event"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.Text = "-"
        '
        'mnuSEUpdateEvent
        '
        Me.mnuSEUpdateEvent.Index = 2
        Me.mnuSEUpdateEvent.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftS
        Me.mnuSEUpdateEvent.Text = "Update Current Event"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 3
        Me.MenuItem11.Text = "-"
        '
        'mnuSEBackup
        '
        Me.mnuSEBackup.Index = 4
        Me.mnuSEBackup.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftB
        Me.mnuSEBackup.Text = "Back Up Files"
        '
        'MenuItem49
        '
        Me.MenuItem49.Index = 5
        Me.MenuItem49.Text = "-"
        '
        'mnuSEClose
        '
        Me.mnuSEClose.Index = 6
        Me.mnuSEClose.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftE
        Me.mnuSEClose.Text = "Close Event"
        '
        'MenuItem46
        '
        Me.MenuItem46.Index = 7
        Me.MenuItem46.Text = "-"
        '
        'mnuSEExit
        '
        Me.mnuSEExit.Index = 8
        Me.mnuSEExit.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftQ
        Me.mnuSEExit.Text = "Close Side Events"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 2
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPlayers, Me.mnuTeam, Me.mnuJudges, Me.MenuItem42, Me.mnuImport, Me.MenuItem52, Me.mnuTable, Me.mnuFixedSeating, Me.mnuSwissSkin, Me.MenuItem53, Me.mnuDouble, Me.mnuRisk2210, Me.MenuManual, Me.MenuItem35, Me.mnuResults, Me.MenuItem40, Me.mnuDrops, Me.mnuPenalties, Me.MenuItem45, Me.mnuPrizes, Me.mnuNotepad, Me.MenuItem6, Me.mnuSpecialEditor})
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuPlayers
        '
        Me.mnuPlayers.Index = 0
        Me.mnuPlayers.Shortcut = System.Windows.Forms.Shortcut.F2
        Me.mnuPlayers.Text = "Players"
        '
        'mnuTeam
        '
        Me.mnuTeam.Index = 1
        Me.mnuTeam.Text = "Teams"
        '
        'mnuJudges
        '
        Me.mnuJudges.Index = 2
        Me.mnuJudges.Shortcut = System.Windows.Forms.Shortcut.CtrlJ
        Me.mnuJudges.Text = "Judges"
        '
        'MenuItem42
        '
        Me.MenuItem42.Index = 3
        Me.MenuItem42.Text = "-"
        '
        'mnuImport
        '
        Me.mnuImport.Index = 4
        Me.mnuImport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuImportPre, Me.MenuItem30, Me.MenuProPins, Me.MenuItem29, Me.mnuMatchResults, Me.MenuItem26, Me.mnuImportRatings})
        Me.mnuImport.Text = "Import"
        '
        'mnuImportPre
        '
        Me.mnuImportPre.Index = 0
        Me.mnuImportPre.Text = "Pre Registrations"
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 1
        Me.MenuItem30.Text = "-"
        '
        'MenuProPins
        '
        Me.MenuProPins.Index = 2
        Me.MenuProPins.Text = "Pro DCI Numbers"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 3
        Me.MenuItem29.Text = "-"
        '
        'mnuMatchResults
        '
        Me.mnuMatchResults.Index = 4
        Me.mnuMatchResults.Text = "Match Results"
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 5
        Me.MenuItem26.Text = "-"
        '
        'mnuImportRatings
        '
        Me.mnuImportRatings.Index = 6
        Me.mnuImportRatings.Text = "Ratings"
        '
        'MenuItem52
        '
        Me.MenuItem52.Index = 5
        Me.MenuItem52.Text = "-"
        '
        'mnuTable
        '
        Me.mnuTable.Index = 6
        Me.mnuTable.Text = "Starting Table Number"
        '
        'mnuFixedSeating
        '
        Me.mnuFixedSeating.Index = 7
        Me.mnuFixedSeating.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Me.mnuFixedSeating.Text = "Fixed Seating"
        '
        'mnuSwissSkin
        '
        Me.mnuSwissSkin.Index = 8
        Me.mnuSwissSkin.Text = "Swiss Skin Format Prizes"
        '
        'MenuItem53
        '
        Me.MenuItem53.Index = 9
        Me.MenuItem53.Text = "-"
        '
        'mnuDouble
        '
        Me.mnuDouble.Index = 10
        Me.mnuDouble.Text = "Double Elimination"
        '
        'mnuRisk2210
        '
        Me.mnuRisk2210.Index = 11
        Me.mnuRisk2210.Text = "Risk 2210"
        '
        'MenuManual
        '
        Me.MenuManual.Index = 12
        Me.MenuManual.Shortcut = System.Windows.Forms.Shortcut.CtrlG
        Me.MenuManual.Text = "Manual Tournament Registration"
        '
        'MenuItem35
        '
        Me.MenuItem35.Index = 13
        Me.MenuItem35.Text = "-"
        '
        'mnuResults
        '
        Me.mnuResults.Index = 14
        Me.mnuResults.Shortcut = System.Windows.Forms.Shortcut.F3
        Me.mnuResults.Text = "Results Entry"
        '
        'MenuItem40
        '
        Me.MenuItem40.Index = 15
        Me.MenuItem40.Text = "-"
        '
        'mnuDrops
        '
        Me.mnuDrops.Index = 16
        Me.mnuDrops.Text = "Drops"
        '
        'mnuPenalties
        '
        Me.mnuPenalties.Index = 17
        Me.mnuPenalties.Shortcut = System.Windows.Forms.Shortcut.CtrlW
        Me.mnuPenalties.Text = "Penalties"
        '
        'MenuItem45
        '
        Me.MenuItem45.Index = 18
        Me.MenuItem45.Text = "-"
        '
        'mnuPrizes
        '
        Me.mnuPrizes.Index = 19
        Me.mnuPrizes.Text = "Prize Registration"
        '
        'mnuNotepad
        '
        Me.mnuNotepad.Index = 20
        Me.mnuNotepad.Text = "Tournament Notepad"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 21
        Me.MenuItem6.Text = "-"
        '
        'mnuSpecialEditor
        '
        Me.mnuSpecialEditor.Index = 22
        Me.mnuSpecialEditor.Text = "Special Editor"
        '
        'mnuEdit2
        '
        Me.mnuEdit2.Index = 3
        Me.mnuEdit2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSEprizes, Me.MenuItem55, Me.mnuSEjudges, Me.MenuItem56, Me.mnuSEbtext, Me.MenuItem57, Me.mnuSENotepad})
        Me.mnuEdit2.Text = "&Edit"
        '
        'mnuSEprizes
        '
        Me.mnuSEprizes.Index = 0
        Me.mnuSEprizes.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftZ
        Me.mnuSEprizes.Text = "Prizes"
        '
        'MenuItem55
        '
        Me.MenuItem55.Index = 1
        Me.MenuItem55.Text = "-"
        '
        'mnuSEjudges
        '
        Me.mnuSEjudges.Index = 2
        Me.mnuSEjudges.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftJ
        Me.mnuSEjudges.Text = "Judges"
        '
        'MenuItem56
        '
        Me.MenuItem56.Index = 3
        Me.MenuItem56.Text = "-"
        '
        'mnuSEbtext
        '
        Me.mnuSEbtext.Index = 4
        Me.mnuSEbtext.Text = "Bracket Text"
        '
        'MenuItem57
        '
        Me.MenuItem57.Index = 5
        Me.MenuItem57.Text = "-"
        '
        'mnuSENotepad
        '
        Me.mnuSENotepad.Index = 6
        Me.mnuSENotepad.Text = "Event Notepad"
        '
        'mnuView
        '
        Me.mnuView.Index = 4
        Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuViewPlayers, Me.mnuViewPreReg, Me.mnuTeamMaster, Me.mnuBrackets, Me.MenuItem89, Me.mnuPBT, Me.mnuPBP, Me.mnuPbPIN, Me.MenuItem123, Me.mnuTPBM, Me.mnuTPBT, Me.mnuTDSBT, Me.mnuTDSBP, Me.MenuItem124, Me.mnuRepair, Me.MenuItem88, Me.mnuViewRBT, Me.mnuViewRBP, Me.MenuItem87, Me.mnuStandings, Me.mnuSpecialStandings, Me.MenuItem86, Me.mnuQuery, Me.MenuItem85, Me.mnuDCIreport, Me.MenuItem84, Me.mnuTsummary, Me.mnuProgress, Me.MenuItem83, Me.mnuF12, Me.mnuDCIDBlookup, Me.mnuThisEv})
        Me.mnuView.Text = "&View"
        '
        'mnuViewPlayers
        '
        Me.mnuViewPlayers.Index = 0
        Me.mnuViewPlayers.Text = "Players"
        '
        'mnuViewPreReg
        '
        Me.mnuViewPreReg.Index = 1
        Me.mnuViewPreReg.Text = "Pre-registrations"
        '
        'mnuTeamMaster
        '
        Me.mnuTeamMaster.Index = 2
        Me.mnuTeamMaster.Text = "Team Master List"
        '
        'mnuBrackets
        '
        Me.mnuBrackets.Index = 3
        Me.mnuBrackets.Text = "Playoff Brackets"
        '
        'MenuItem89
        '
        Me.MenuItem89.Index = 4
        Me.MenuItem89.Text = "-"
        '
        'mnuPBT
        '
        Me.mnuPBT.Index = 5
        Me.mnuPBT.Shortcut = System.Windows.Forms.Shortcut.F4
        Me.mnuPBT.Text = "Pairings by Table"
        '
        'mnuPBP
        '
        Me.mnuPBP.Index = 6
        Me.mnuPBP.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.mnuPBP.Text = "Pairings by Player"
        '
        'mnuPbPIN
        '
        Me.mnuPbPIN.Index = 7
        Me.mnuPbPIN.Text = "Pairings by DCI Number"
        '
        'MenuItem123
        '
        Me.MenuItem123.Index = 8
        Me.MenuItem123.Text = "-"
        '
        'mnuTPBM
        '
        Me.mnuTPBM.Index = 9
        Me.mnuTPBM.Text = "Team Pairings by Match"
        '
        'mnuTPBT
        '
        Me.mnuTPBT.Index = 10
        Me.mnuTPBT.Text = "Team Pairings by Team"
        '
        'mnuTDSBT
        '
        Me.mnuTDSBT.Index = 11
        Me.mnuTDSBT.Text = "Team Draft Seating by Table"
        '
        'mnuTDSBP
        '
        Me.mnuTDSBP.Index = 12
        Me.mnuTDSBP.Text = "Team Draft Seating by Player"
        '
        'MenuItem124
        '
        Me.MenuItem124.Index = 13
        Me.MenuItem124.Text = "-"
        '
        'mnuRepair
        '
        Me.mnuRepair.Index = 14
        Me.mnuRepair.Text = "Re-Pairings"
        '
        'MenuItem88
        '
        Me.MenuItem88.Index = 15
        Me.MenuItem88.Text = "-"
        '
        'mnuViewRBT
        '
        Me.mnuViewRBT.Index = 16
        Me.mnuViewRBT.Text = "Results by Table"
        '
        'mnuViewRBP
        '
        Me.mnuViewRBP.Index = 17
        Me.mnuViewRBP.Text = "Results by Player"
        '
        'MenuItem87
        '
        Me.MenuItem87.Index = 18
        Me.MenuItem87.Text = "-"
        '
        'mnuStandings
        '
        Me.mnuStandings.Index = 19
        Me.mnuStandings.Shortcut = System.Windows.Forms.Shortcut.F6
        Me.mnuStandings.Text = "Standings"
        '
        'mnuSpecialStandings
        '
        Me.mnuSpecialStandings.Index = 20
        Me.mnuSpecialStandings.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuStansel, Me.mnuStanRange, Me.mnuStanProvi, Me.mnuStanAma, Me.mnuStanAge, Me.mnuClan})
        Me.mnuSpecialStandings.Text = "Special Standings"
        '
        'mnuStansel
        '
        Me.mnuStansel.Index = 0
        Me.mnuStansel.Text = "by a previous round"
        '
        'mnuStanRange
        '
        Me.mnuStanRange.Index = 1
        Me.mnuStanRange.Text = "for a range of rounds"
        '
        'mnuStanProvi
        '
        Me.mnuStanProvi.Index = 2
        Me.mnuStanProvi.Text = "provisional, current round"
        '
        'mnuStanAma
        '
        Me.mnuStanAma.Index = 3
        Me.mnuStanAma.Text = "Amateur flagged players"
        '
        'mnuStanAge
        '
        Me.mnuStanAge.Index = 4
        Me.mnuStanAge.Text = "by Age Group"
        '
        'mnuClan
        '
        Me.mnuClan.Index = 5
        Me.mnuClan.Text = "by Clan"
        '
        'MenuItem86
        '
        Me.MenuItem86.Index = 21
        Me.MenuItem86.Text = "-"
        '
        'mnuQuery
        '
        Me.mnuQuery.Index = 22
        Me.mnuQuery.Shortcut = System.Windows.Forms.Shortcut.CtrlY
        Me.mnuQuery.Text = "Queries"
        '
        'MenuItem85
        '
        Me.MenuItem85.Index = 23
        Me.MenuItem85.Text = "-"
        '
        'mnuDCIreport
        '
        Me.mnuDCIreport.Index = 24
        Me.mnuDCIreport.Text = "DCI Rating Adjusting Matches"
        '
        'MenuItem84
        '
        Me.MenuItem84.Index = 25
        Me.MenuItem84.Text = "-"
        '
        'mnuTsummary
        '
        Me.mnuTsummary.Index = 26
        Me.mnuTsummary.Text = "Tournament Summary"
        '
        'mnuProgress
        '
        Me.mnuProgress.Index = 27
        Me.mnuProgress.Text = "Progress Report"
        '
        'MenuItem83
        '
        Me.MenuItem83.Index = 28
        Me.MenuItem83.Text = "-"
        '
        'mnuF12
        '
        Me.mnuF12.Index = 29
        Me.mnuF12.Shortcut = System.Windows.Forms.Shortcut.F12
        Me.mnuF12.Text = "Look up player data"
        '
        'mnuDCIDBlookup
        '
        Me.mnuDCIDBlookup.Index = 30
        Me.mnuDCIDBlookup.Text = "DCI DB Lookup"
        '
        'mnuThisEv
        '
        Me.mnuThisEv.Index = 31
        Me.mnuThisEv.Text = "This Event"
        '
        'mnuView2
        '
        Me.mnuView2.Index = 5
        Me.mnuView2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSEOpenTourns, Me.mnuSERunEv, Me.mnuSEAllEv, Me.MenuItem13, Me.mnuSEJudgeLoad, Me.MenuItem70, Me.mnuSEcomposite, Me.MenuItem69, Me.mnuSEeventmaster, Me.mnuSEplayermaster, Me.MenuItem68, Me.mnuSEeventreport, Me.MenuItem67, Me.mnuSEsummary})
        Me.mnuView2.Text = "&View"
        '
        'mnuSEOpenTourns
        '
        Me.mnuSEOpenTourns.Index = 0
        Me.mnuSEOpenTourns.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF4
        Me.mnuSEOpenTourns.Text = "Open Tournaments"
        '
        'mnuSERunEv
        '
        Me.mnuSERunEv.Index = 1
        Me.mnuSERunEv.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF5
        Me.mnuSERunEv.Text = "Running Tournaments"
        '
        'mnuSEAllEv
        '
        Me.mnuSEAllEv.Index = 2
        Me.mnuSEAllEv.Text = "All Tournaments"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 3
        Me.MenuItem13.Text = "-"
        '
        'mnuSEJudgeLoad
        '
        Me.mnuSEJudgeLoad.Index = 4
        Me.mnuSEJudgeLoad.Text = "Judge Load"
        '
        'MenuItem70
        '
        Me.MenuItem70.Index = 5
        Me.MenuItem70.Text = "-"
        '
        'mnuSEcomposite
        '
        Me.mnuSEcomposite.Index = 6
        Me.mnuSEcomposite.Text = "Composite Standings"
        '
        'MenuItem69
        '
        Me.MenuItem69.Index = 7
        Me.MenuItem69.Text = "-"
        '
        'mnuSEeventmaster
        '
        Me.mnuSEeventmaster.Index = 8
        Me.mnuSEeventmaster.Text = "Event Master List"
        '
        'mnuSEplayermaster
        '
        Me.mnuSEplayermaster.Index = 9
        Me.mnuSEplayermaster.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF2
        Me.mnuSEplayermaster.Text = "Player Master List"
        '
        'MenuItem68
        '
        Me.MenuItem68.Index = 10
        Me.MenuItem68.Text = "-"
        '
        'mnuSEeventreport
        '
        Me.mnuSEeventreport.Index = 11
        Me.mnuSEeventreport.Text = "DCI Event Report"
        '
        'MenuItem67
        '
        Me.MenuItem67.Index = 12
        Me.MenuItem67.Text = "-"
        '
        'mnuSEsummary
        '
        Me.mnuSEsummary.Index = 13
        Me.mnuSEsummary.Text = "Event Summary"
        '
        'mnuPerform
        '
        Me.mnuPerform.Index = 6
        Me.mnuPerform.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPair, Me.mnuPlayoffPairing, Me.MenuItem113, Me.mnuChTS, Me.mnuChTD, Me.MenuItem114, Me.mnuMakePods, Me.mnuPPC, Me.MenuItem115, Me.mnuCut, Me.MenuItem116, Me.mnuSAP, Me.mnuSAT, Me.MenuItem117, Me.mnuSelect, Me.MenuItem118, Me.mnuOrdPairing, Me.mnuOrdPodPair, Me.mnuOrdTeamPairing, Me.mnuOrdTable, Me.MenuItem119, Me.mnuDCIupload, Me.MenuItem120, Me.mnuAlert, Me.mnuCellProvider, Me.MenuItem121, Me.mnuSideboard, Me.mnuCopyToFile, Me.mnuPinUpdate, Me.MenuItem122, Me.mnuCalcAwardByes, Me.mnuRatings})
        Me.mnuPerform.Text = "Perfor&m"
        '
        'mnuPair
        '
        Me.mnuPair.Index = 0
        Me.mnuPair.Shortcut = System.Windows.Forms.Shortcut.F7
        Me.mnuPair.Text = "Pairing"
        '
        'mnuPlayoffPairing
        '
        Me.mnuPlayoffPairing.Index = 1
        Me.mnuPlayoffPairing.Shortcut = System.Windows.Forms.Shortcut.CtrlF7
        Me.mnuPlayoffPairing.Text = "Playoff Pairing"
        '
        'MenuItem113
        '
        Me.MenuItem113.Index = 2
        Me.MenuItem113.Text = "-"
        '
        'mnuChTS
        '
        Me.mnuChTS.Index = 3
        Me.mnuChTS.Text = "Change to Swiss"
        '
        'mnuChTD
        '
        Me.mnuChTD.Index = 4
        Me.mnuChTD.Text = "Change to Draft Pods"
        '
        'MenuItem114
        '
        Me.MenuItem114.Index = 5
        Me.MenuItem114.Text = "-"
        '
        'mnuMakePods
        '
        Me.mnuMakePods.Index = 6
        Me.mnuMakePods.Text = "Pod Management"
        '
        'mnuPPC
        '
        Me.mnuPPC.Index = 7
        Me.mnuPPC.Text = "Pod Pairing Control"
        '
        'MenuItem115
        '
        Me.MenuItem115.Index = 8
        Me.MenuItem115.Text = "-"
        '
        'mnuCut
        '
        Me.mnuCut.Index = 9
        Me.mnuCut.Text = "Cut"
        '
        'MenuItem116
        '
        Me.MenuItem116.Index = 10
        Me.MenuItem116.Text = "-"
        '
        'mnuSAP
        '
        Me.mnuSAP.Index = 11
        Me.mnuSAP.Text = "Seat All Players"
        '
        'mnuSAT
        '
        Me.mnuSAT.Index = 12
        Me.mnuSAT.Text = "Seat All Teams"
        '
        'MenuItem117
        '
        Me.MenuItem117.Index = 13
        Me.MenuItem117.Text = "-"
        '
        'mnuSelect
        '
        Me.mnuSelect.Index = 14
        Me.mnuSelect.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        Me.mnuSelect.Text = "Select random player or table"
        '
        'MenuItem118
        '
        Me.MenuItem118.Index = 15
        Me.MenuItem118.Text = "-"
        '
        'mnuOrdPairing
        '
        Me.mnuOrdPairing.Index = 16
        Me.mnuOrdPairing.Text = "Ordered Pairing"
        '
        'mnuOrdPodPair
        '
        Me.mnuOrdPodPair.Index = 17
        Me.mnuOrdPodPair.Text = "Ordered Pod Pairing"
        '
        'mnuOrdTeamPairing
        '
        Me.mnuOrdTeamPairing.Index = 18
        Me.mnuOrdTeamPairing.Text = "Ordered Team Pairing"
        '
        'mnuOrdTable
        '
        Me.mnuOrdTable.Index = 19
        Me.mnuOrdTable.Text = "Ordered Table Assignment"
        '
        'MenuItem119
        '
        Me.MenuItem119.Index = 20
        Me.MenuItem119.Text = "-"
        '
        'mnuDCIupload
        '
        Me.mnuDCIupload.Index = 21
        Me.mnuDCIupload.Shortcut = System.Windows.Forms.Shortcut.CtrlD
        Me.mnuDCIupload.Text = "DCI Electronic Reporting"
        '
        'MenuItem120
        '
        Me.MenuItem120.Index = 22
        Me.MenuItem120.Text = "-"
        '
        'mnuAlert
        '
        Me.mnuAlert.Index = 23
        Me.mnuAlert.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.mnuAlert.Text = "Alert Service"
        '
        'mnuCellProvider
        '
        Me.mnuCellProvider.Index = 24
        Me.mnuCellProvider.Text = "Cell Phone Provider"
        '
        'MenuItem121
        '
        Me.MenuItem121.Index = 25
        Me.MenuItem121.Text = "-"
        '
        'mnuSideboard
        '
        Me.mnuSideboard.Index = 26
        Me.mnuSideboard.Text = "Generate Sideboard Files"
        '
        'mnuCopyToFile
        '
        Me.mnuCopyToFile.Index = 27
        Me.mnuCopyToFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCTFstandings, Me.mnuCTFpairings, Me.mnuCTFresults})
        Me.mnuCopyToFile.Text = "Copy to file"
        '
        'mnuCTFstandings
        '
        Me.mnuCTFstandings.Index = 0
        Me.mnuCTFstandings.Text = "Standings"
        '
        'mnuCTFpairings
        '
        Me.mnuCTFpairings.Index = 1
        Me.mnuCTFpairings.Text = "Pairings"
        '
        'mnuCTFresults
        '
        Me.mnuCTFresults.Index = 2
        Me.mnuCTFresults.Text = "Results"
        '
        'mnuPinUpdate
        '
        Me.mnuPinUpdate.Index = 28
        Me.mnuPinUpdate.Text = "PIN Database Update"
        '
        'MenuItem122
        '
        Me.MenuItem122.Index = 29
        Me.MenuItem122.Text = "-"
        '
        'mnuCalcAwardByes
        '
        Me.mnuCalcAwardByes.Index = 30
        Me.mnuCalcAwardByes.Text = "Calculate Awarded Byes"
        '
        'mnuRatings
        '
        Me.mnuRatings.Index = 31
        Me.mnuRatings.Text = "Calculate Rating Adjustments"
        '
        'mnuPerform2
        '
        Me.mnuPerform2.Index = 7
        Me.mnuPerform2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSEPinCorr, Me.MenuItem73, Me.mnuSideDCIreport})
        Me.mnuPerform2.Text = "Perfor&m"
        '
        'mnuSEPinCorr
        '
        Me.mnuSEPinCorr.Index = 0
        Me.mnuSEPinCorr.Text = "Global PIN Correction"
        '
        'MenuItem73
        '
        Me.MenuItem73.Index = 1
        Me.MenuItem73.Text = "-"
        '
        'mnuSideDCIreport
        '
        Me.mnuSideDCIreport.Index = 2
        Me.mnuSideDCIreport.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftD
        Me.mnuSideDCIreport.Text = "DCI Electronic Reporting"
        '
        'mnuDCIutil
        '
        Me.mnuDCIutil.Index = 8
        Me.mnuDCIutil.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCheckRequest})
        Me.mnuDCIutil.Text = "DCI &Utilities"
        '
        'mnuCheckRequest
        '
        Me.mnuCheckRequest.Index = 0
        Me.mnuCheckRequest.Text = "Make Check Request File"
        '
        'mnuPrint
        '
        Me.mnuPrint.Index = 9
        Me.mnuPrint.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnupCancelFont, Me.mnupChangePS, Me.MenuItem135, Me.mnuCollPrint, Me.MenuItem136, Me.mnupNameRanges, Me.MenuItem137, Me.pmnuPlayers, Me.pmnuPreReg, Me.mnupTeamMaster, Me.mnupActTeams, Me.MenuItem140, Me.pmnuSlips, Me.MenuItem144, Me.mnupPBT, Me.mnupPBP, Me.mnupPBPin, Me.MenuItem161, Me.mnupTPBM, Me.mnupTPBT, Me.mnupTDSBT, Me.mnupTDSBP, Me.MenuItem160, Me.mnupStandings, Me.mnupSpecialStandings, Me.MenuItem159, Me.mnupAlertSlip, Me.mnuCertificate})
        Me.mnuPrint.Text = "&Print"
        '
        'mnupCancelFont
        '
        Me.mnupCancelFont.Index = 0
        Me.mnupCancelFont.Text = "Cancel Default Font"
        '
        'mnupChangePS
        '
        Me.mnupChangePS.Index = 1
        Me.mnupChangePS.Text = "Reset Default  Page Setup"
        '
        'MenuItem135
        '
        Me.MenuItem135.Index = 2
        Me.MenuItem135.Text = "-"
        '
        'mnuCollPrint
        '
        Me.mnuCollPrint.Index = 3
        Me.mnuCollPrint.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.mnuCollPrint.Text = "Collected Printouts"
        '
        'MenuItem136
        '
        Me.MenuItem136.Index = 4
        Me.MenuItem136.Text = "-"
        '
        'mnupNameRanges
        '
        Me.mnupNameRanges.Index = 5
        Me.mnupNameRanges.Text = "Set Name Ranges"
        '
        'MenuItem137
        '
        Me.MenuItem137.Index = 6
        Me.MenuItem137.Text = "-"
        '
        'pmnuPlayers
        '
        Me.pmnuPlayers.Index = 7
        Me.pmnuPlayers.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.pmnuMasterList, Me.pmnuPBN, Me.pmnuAct, Me.pmnuPlayersCC, Me.pmnuPbP, Me.pmnuPlayersByes, Me.pmnuPlayersPro, Me.pmnuPlayersPod})
        Me.pmnuPlayers.Text = "Players"
        '
        'pmnuMasterList
        '
        Me.pmnuMasterList.Index = 0
        Me.pmnuMasterList.Text = "Master List"
        '
        'pmnuPBN
        '
        Me.pmnuPBN.Index = 1
        Me.pmnuPBN.Text = "by Name"
        '
        'pmnuAct
        '
        Me.pmnuAct.Index = 2
        Me.pmnuAct.Text = "Active"
        '
        'pmnuPlayersCC
        '
        Me.pmnuPlayersCC.Index = 3
        Me.pmnuPlayersCC.Text = "by Country Code"
        '
        'pmnuPbP
        '
        Me.pmnuPbP.Index = 4
        Me.pmnuPbP.Text = "by DCI Number"
        '
        'pmnuPlayersByes
        '
        Me.pmnuPlayersByes.Index = 5
        Me.pmnuPlayersByes.Text = "with Awarded Byes"
        '
        'pmnuPlayersPro
        '
        Me.pmnuPlayersPro.Index = 6
        Me.pmnuPlayersPro.Text = "with Pro Flag"
        '
        'pmnuPlayersPod
        '
        Me.pmnuPlayersPod.Index = 7
        Me.pmnuPlayersPod.Text = "by Pod"
        '
        'pmnuPreReg
        '
        Me.pmnuPreReg.Index = 8
        Me.pmnuPreReg.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.pmnuPreName, Me.pmnuPreCC, Me.pmnuPreByes, Me.pmnuPrePro, Me.pmnuPreNumber, Me.pmnuPreSpread, Me.pmnuPreAge, Me.pmnuPreCarried})
        Me.pmnuPreReg.Text = "Pre Registrations"
        '
        'pmnuPreName
        '
        Me.pmnuPreName.Index = 0
        Me.pmnuPreName.Text = "by Name"
        '
        'pmnuPreCC
        '
        Me.pmnuPreCC.Index = 1
        Me.pmnuPreCC.Text = "by Country Code"
        '
        'pmnuPreByes
        '
        Me.pmnuPreByes.Index = 2
        Me.pmnuPreByes.Text = "with Awarded Byes"
        '
        'pmnuPrePro
        '
        Me.pmnuPrePro.Index = 3
        Me.pmnuPrePro.Text = "with Pro Flag"
        '
        'pmnuPreNumber
        '
        Me.pmnuPreNumber.Index = 4
        Me.pmnuPreNumber.Text = "by Number"
        '
        'pmnuPreSpread
        '
        Me.pmnuPreSpread.Index = 5
        Me.pmnuPreSpread.Text = "with Spread Code"
        '
        'pmnuPreAge
        '
        Me.pmnuPreAge.Index = 6
        Me.pmnuPreAge.Text = "by Age Group"
        '
        'pmnuPreCarried
        '
        Me.pmnuPreCarried.Index = 7
        Me.pmnuPreCarried.Text = "with Points Carried"
        '
        'mnupTeamMaster
        '
        Me.mnupTeamMaster.Index = 9
        Me.mnupTeamMaster.Text = "Team Master List"
        '
        'mnupActTeams
        '
        Me.mnupActTeams.Index = 10
        Me.mnupActTeams.Text = "Active Teams"
        '
        'MenuItem140
        '
        Me.MenuItem140.Index = 11
        Me.MenuItem140.Text = "-"
        '
        'pmnuSlips
        '
        Me.pmnuSlips.Index = 12
        Me.pmnuSlips.Shortcut = System.Windows.Forms.Shortcut.CtrlH
        Me.pmnuSlips.Text = "Results Entry Slips"
        '
        'MenuItem144
        '
        Me.MenuItem144.Index = 13
        Me.MenuItem144.Text = "-"
        '
        'mnupPBT
        '
        Me.mnupPBT.Index = 14
        Me.mnupPBT.Shortcut = System.Windows.Forms.Shortcut.F8
        Me.mnupPBT.Text = "Pairings By Table"
        '
        'mnupPBP
        '
        Me.mnupPBP.Index = 15
        Me.mnupPBP.Shortcut = System.Windows.Forms.Shortcut.F9
        Me.mnupPBP.Text = "Pairings by Player"
        '
        'mnupPBPin
        '
        Me.mnupPBPin.Index = 16
        Me.mnupPBPin.Text = "Pairings by DCI Number"
        '
        'MenuItem161
        '
        Me.MenuItem161.Index = 17
        Me.MenuItem161.Text = "-"
        '
        'mnupTPBM
        '
        Me.mnupTPBM.Index = 18
        Me.mnupTPBM.Text = "Team Pairings by Match"
        '
        'mnupTPBT
        '
        Me.mnupTPBT.Index = 19
        Me.mnupTPBT.Text = "Team Pairings by Team"
        '
        'mnupTDSBT
        '
        Me.mnupTDSBT.Index = 20
        Me.mnupTDSBT.Text = "Team Draft Seating by Table"
        '
        'mnupTDSBP
        '
        Me.mnupTDSBP.Index = 21
        Me.mnupTDSBP.Text = "Team Draft Seating by Player"
        '
        'MenuItem160
        '
        Me.MenuItem160.Index = 22
        Me.MenuItem160.Text = "-"
        '
        'mnupStandings
        '
        Me.mnupStandings.Index = 23
        Me.mnupStandings.Shortcut = System.Windows.Forms.Shortcut.F11
        Me.mnupStandings.Text = "Standings"
        '
        'mnupSpecialStandings
        '
        Me.mnupSpecialStandings.Index = 24
        Me.mnupSpecialStandings.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnupStansel, Me.mnupStanRange, Me.mnupStanAma, Me.mnupStanAge, Me.mnupClan})
        Me.mnupSpecialStandings.Text = "Special Standings"
        '
        'mnupStansel
        '
        Me.mnupStansel.Index = 0
        Me.mnupStansel.Text = "by a previous round"
        '
        'mnupStanRange
        '
        Me.mnupStanRange.Index = 1
        Me.mnupStanRange.Text = "for a range of rounds"
        '
        'mnupStanAma
        '
        Me.mnupStanAma.Index = 2
        Me.mnupStanAma.Text = "Amateur flagged players"
        '
        'mnupStanAge
        '
        Me.mnupStanAge.Index = 3
        Me.mnupStanAge.Text = "by Group"
        '
        'mnupClan
        '
        Me.mnupClan.Index = 4
        Me.mnupClan.Text = "by Clan"
        '
        'MenuItem159
        '
        Me.MenuItem159.Index = 25
        Me.MenuItem159.Text = "-"
        '
        'mnupAlertSlip
        '
        Me.mnupAlertSlip.Index = 26
        Me.mnupAlertSlip.Text = "Alert Disclaimer and Slip"
        '
        'mnuCertificate
        '
        Me.mnuCertificate.Index = 27
        Me.mnuCertificate.Text = "Certificate or Drop Confirmation"
        '
        'mnuPrint2
        '
        Me.mnuPrint2.Index = 10
        Me.mnuPrint2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem74, Me.MenuItem25, Me.MenuItem4, Me.mnuPopen, Me.mnuPrunning, Me.mnuPall, Me.MenuItem91, Me.mnuXwinners, Me.MenuItem90, Me.mnuPsummary})
        Me.mnuPrint2.Text = "&Print"
        '
        'MenuItem74
        '
        Me.MenuItem74.Index = 0
        Me.MenuItem74.Text = "Cancel Default Font"
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 1
        Me.MenuItem25.Text = "Reset Default Page Setup"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        Me.MenuItem4.Text = "-"
        '
        'mnuPopen
        '
        Me.mnuPopen.Index = 3
        Me.mnuPopen.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF8
        Me.mnuPopen.Text = "Open Tournaments"
        '
        'mnuPrunning
        '
        Me.mnuPrunning.Index = 4
        Me.mnuPrunning.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF9
        Me.mnuPrunning.Text = "Running Tournaments"
        '
        'mnuPall
        '
        Me.mnuPall.Index = 5
        Me.mnuPall.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftF11
        Me.mnuPall.Text = "All Tournaments"
        '
        'MenuItem91
        '
        Me.MenuItem91.Index = 6
        Me.MenuItem91.Text = "-"
        '
        'mnuXwinners
        '
        Me.mnuXwinners.Index = 7
        Me.mnuXwinners.Text = "All Winners + X-random players"
        '
        'MenuItem90
        '
        Me.MenuItem90.Index = 8
        Me.MenuItem90.Text = "-"
        '
        'mnuPsummary
        '
        Me.mnuPsummary.Index = 9
        Me.mnuPsummary.Text = "Event Summary"
        '
        'MenuItem171
        '
        Me.MenuItem171.Index = 11
        Me.MenuItem171.MdiList = True
        Me.MenuItem171.Text = "&Window"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 12
        Me.mnuAbout.Text = "About"
        '
        'mnuReadMe
        '
        Me.mnuReadMe.Index = 13
        Me.mnuReadMe.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRM1, Me.MenuItem9, Me.mnuRM2, Me.MenuItem19, Me.mnuRM3, Me.MenuItem20, Me.mnuRM4, Me.MenuItem22, Me.mnuRM5, Me.MenuItem24, Me.MenuItem17})
        Me.mnuReadMe.Text = "ReadMe"
        '
        'mnuRM1
        '
        Me.mnuRM1.Index = 0
        Me.mnuRM1.Text = "Introduction"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 1
        Me.MenuItem9.Text = "-"
        '
        'mnuRM2
        '
        Me.mnuRM2.Index = 2
        Me.mnuRM2.Text = "Compatibility"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 3
        Me.MenuItem19.Text = "-"
        '
        'mnuRM3
        '
        Me.mnuRM3.Index = 4
        Me.mnuRM3.Text = "Client / Server"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 5
        Me.MenuItem20.Text = "-"
        '
        'mnuRM4
        '
        Me.mnuRM4.Index = 6
        Me.mnuRM4.Text = "Creating and running a tournament"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 7
        Me.MenuItem22.Text = "-"
        '
        'mnuRM5
        '
        Me.mnuRM5.Index = 8
        Me.mnuRM5.Text = "May be nice to know"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 9
        Me.MenuItem24.Text = "-"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 10
        Me.MenuItem17.Text = "Tiebreakers"
        '
        'mnuHistory
        '
        Me.mnuHistory.Index = 14
        Me.mnuHistory.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuBeta})
        Me.mnuHistory.Text = "&History"
        '
        'mnuBeta
        '
        Me.mnuBeta.Index = 0
        Me.mnuBeta.Text = "Beta Test"
        '
        'StatusBar1
        '
        Me.StatusBar1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.StatusBar1.Location = New System.Drawing.Point(0, 171)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.ShowPanels = True
        Me.StatusBar1.Size = New System.Drawing.Size(663, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.TabIndex = 6
        '
        'RichTextBoxPrintCtrl1
        '
        Me.RichTextBoxPrintCtrl1.DetectUrls = False
        Me.RichTextBoxPrintCtrl1.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RichTextBoxPrintCtrl1.Location = New System.Drawing.Point(464, 8)
        Me.RichTextBoxPrintCtrl1.Name = "RichTextBoxPrintCtrl1"
        Me.RichTextBoxPrintCtrl1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.RichTextBoxPrintCtrl1.ShortcutsEnabled = False
        Me.RichTextBoxPrintCtrl1.Size = New System.Drawing.Size(56, 48)
        Me.RichTextBoxPrintCtrl1.TabIndex = 8
        Me.RichTextBoxPrintCtrl1.TabStop = False
        Me.RichTextBoxPrintCtrl1.Text = "RichTextBoxPrintCtrl1"
        Me.RichTextBoxPrintCtrl1.Visible = False
        '
        'AxMSFlexGrid1
        '
        Me.AxMSFlexGrid1.Location = New System.Drawing.Point(536, 12)
        Me.AxMSFlexGrid1.Name = "AxMSFlexGrid1"
        Me.AxMSFlexGrid1.OcxState = CType(resources.GetObject("AxMSFlexGrid1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMSFlexGrid1.Size = New System.Drawing.Size(100, 50)
        Me.AxMSFlexGrid1.TabIndex = 13
        Me.AxMSFlexGrid1.TabStop = False
        Me.AxMSFlexGrid1.Visible = False
        '
        'AxMSFlexGrid2
        '
        Me.AxMSFlexGrid2.Location = New System.Drawing.Point(536, 72)
        Me.AxMSFlexGrid2.Name = "AxMSFlexGrid2"
        Me.AxMSFlexGrid2.OcxState = CType(resources.GetObject("AxMSFlexGrid2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMSFlexGrid2.Size = New System.Drawing.Size(100, 50)
        Me.AxMSFlexGrid2.TabIndex = 14
        Me.AxMSFlexGrid2.TabStop = False
        Me.AxMSFlexGrid2.Visible = False
        '
        'CStrans
        '
        Me.CStrans.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CStrans.Location = New System.Drawing.Point(12, 17)
        Me.CStrans.Name = "CStrans"
        Me.CStrans.Size = New System.Drawing.Size(72, 26)
        Me.CStrans.TabIndex = 16
        Me.CStrans.TabStop = False
        Me.CStrans.Visible = False
        '
        'TimerTransHandle
        '
        Me.TimerTransHandle.Interval = 2000
        '
        'ClientTrans
        '
        Me.ClientTrans.FormattingEnabled = True
        Me.ClientTrans.Location = New System.Drawing.Point(12, 49)
        Me.ClientTrans.Name = "ClientTrans"
        Me.ClientTrans.Size = New System.Drawing.Size(72, 30)
        Me.ClientTrans.TabIndex = 18
        Me.ClientTrans.TabStop = False
        Me.ClientTrans.UseTabStops = False
        Me.ClientTrans.Visible = False
        '
        'TimerServerSharedUpdate
        '
        Me.TimerServerSharedUpdate.Interval = 120000
        '
        'AxMAPIMessages1
        '
        Me.AxMAPIMessages1.Enabled = True
        Me.AxMAPIMessages1.Location = New System.Drawing.Point(13, 117)
        Me.AxMAPIMessages1.Name = "AxMAPIMessages1"
        Me.AxMAPIMessages1.OcxState = CType(resources.GetObject("AxMAPIMessages1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMAPIMessages1.Size = New System.Drawing.Size(38, 38)
        Me.AxMAPIMessages1.TabIndex = 20
        Me.AxMAPIMessages1.TabStop = False
        Me.AxMAPIMessages1.Visible = False
        '
        'AxMAPISession1
        '
        Me.AxMAPISession1.Enabled = True
        Me.AxMAPISession1.Location = New System.Drawing.Point(13, 175)
        Me.AxMAPISession1.Name = "AxMAPISession1"
        Me.AxMAPISession1.OcxState = CType(resources.GetObject("AxMAPISession1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxMAPISession1.Size = New System.Drawing.Size(38, 38)
        Me.AxMAPISession1.TabIndex = 21
        Me.AxMAPISession1.TabStop = False
        Me.AxMAPISession1.Visible = False
        '
        'Daddy
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(663, 193)
        Me.Controls.Add(Me.AxMAPISession1)
        Me.Controls.Add(Me.AxMAPIMessages1)
        Me.Controls.Add(Me.ClientTrans)
        Me.Controls.Add(Me.CStrans)
        Me.Controls.Add(Me.AxMSFlexGrid2)
        Me.Controls.Add(Me.AxMSFlexGrid1)
        Me.Controls.Add(Me.RichTextBoxPrintCtrl1)
        Me.Controls.Add(Me.StatusBar1)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.KeyPreview = True
        Me.Menu = Me.MainMenu1
        Me.Name = "Daddy"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.AxMSFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxMSFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxMAPIMessages1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxMAPISession1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
