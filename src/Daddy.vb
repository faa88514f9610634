' Declares the state of a Windows Forms main window, Daddy: its menu tree, status bar, two ActiveX
' grids, two list boxes, two timers, a pair of ActiveX mail controls, file dialogs and a
' print-capable rich text control, plus a few flags and a TCP client. Daddy is a Partial class, so
' its event handlers and setup code live in other declarations of the same class and share these
' fields directly. Option Strict On forbids implicit narrowing conversions and late binding, so
' every value moved between these controls and typed fields needs an explicit conversion.
Option Strict On
Option Explicit On 

Imports System.Net.Sockets
Imports System
Imports System.Windows.Forms
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Printing

Partial Public Class Daddy
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "

	''' <summary>
	''' Holds components created with the form; it stays Nothing until code in another part of the
	''' class creates it.
	''' </summary>
	Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Every control field below is declared WithEvents, so any method with a Handles clause naming
    ''' it is wired up when the field is assigned, and assigning a new object moves those handlers
    ''' from the old object to the new one. Each field is Friend, so code elsewhere in the same
    ''' assembly can reach these controls.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCreate As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem27 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem40 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem45 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem48 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem52 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem53 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem42 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem83 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem84 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem85 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem86 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem87 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem88 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem89 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem113 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem114 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem115 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem116 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem117 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem118 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem119 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem120 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem121 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem122 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem123 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem124 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem128 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem135 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem136 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem137 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem140 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem144 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem159 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem160 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem161 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem171 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem174 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Named menu items from here on are separate MenuItem objects. A MenuItem has one parent menu
    ''' at a time, so an entry that must appear in two places needs its own item.
    ''' </summary>
    Friend WithEvents mnuTournament As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlayers As System.Windows.Forms.MenuItem
    Friend WithEvents mnuResults As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPBT As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPBP As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPair As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStandings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStanRange As System.Windows.Forms.MenuItem
    Friend WithEvents mnuF12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSetup As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The legacy StatusBar shows its Text property only while ShowPanels is False; with panels on,
    ''' text has to go into a StatusBarPanel.
    ''' </summary>
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents mnuPbPIN As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImportPre As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewPlayers As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewPreReg As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMakePods As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPPC As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRepair As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewRBT As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChTS As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChTD As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProgress As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The dialog's FileName is only meaningful after ShowDialog returns DialogResult.OK; on Cancel
    ''' it keeps whatever value it held before.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuStansel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStanProvi As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStanAma As System.Windows.Forms.MenuItem
    Friend WithEvents mnuStanAge As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTieOptions As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBackUp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuJudges As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLocalPlayers As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDouble As System.Windows.Forms.MenuItem
    Friend WithEvents MenuProPins As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMatchResults As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDrops As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewRBP As System.Windows.Forms.MenuItem
    Friend WithEvents MenuManual As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProlong As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMultiFormat As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuView As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPerform As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrint As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReadMe As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuery As System.Windows.Forms.MenuItem
    Friend WithEvents mnupPBT As System.Windows.Forms.MenuItem
    Friend WithEvents mnupNameRanges As System.Windows.Forms.MenuItem
    Friend WithEvents mnupCancelFont As System.Windows.Forms.MenuItem
    Friend WithEvents mnupPBP As System.Windows.Forms.MenuItem
    Friend WithEvents mnupPBPin As System.Windows.Forms.MenuItem
    Friend WithEvents mnupStandings As System.Windows.Forms.MenuItem
    Friend WithEvents mnupStansel As System.Windows.Forms.MenuItem
    Friend WithEvents mnupStanRange As System.Windows.Forms.MenuItem
    Friend WithEvents mnupStanAma As System.Windows.Forms.MenuItem
    Friend WithEvents mnupStanAge As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTable As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNotepad As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPenalties As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSAP As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSAT As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPlayers As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPBN As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuAct As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPbP As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPlayersPod As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPreReg As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPreName As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPreCC As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPreByes As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPrePro As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPreNumber As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPreSpread As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPreAge As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPreCarried As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFixedSeating As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuSlips As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuMasterList As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPlayersCC As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPlayersByes As System.Windows.Forms.MenuItem
    Friend WithEvents pmnuPlayersPro As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyToFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCTFstandings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCTFpairings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCTFresults As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A rich text control of type RichTextBoxPrintCtrl from the ClassLibrary1 library, so that
    ''' assembly has to be referenced for this form to build.
    ''' </summary>
    Friend WithEvents RichTextBoxPrintCtrl1 As ClassLibrary1.RichTextBoxPrintCtrl.RichTextBoxPrintCtrl
    Friend WithEvents mnuSelect As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPlayoffPairing As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDCIreport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOrdPodPair As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOrdPairing As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOrdTable As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClock As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPINdb As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTeam As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTPBM As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTPBT As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTDSBT As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTDSBP As System.Windows.Forms.MenuItem
    Friend WithEvents mnupTPBM As System.Windows.Forms.MenuItem
    Friend WithEvents mnupTPBT As System.Windows.Forms.MenuItem
    Friend WithEvents mnupTDSBT As System.Windows.Forms.MenuItem
    Friend WithEvents mnupTDSBP As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTeamMaster As System.Windows.Forms.MenuItem
    Friend WithEvents mnupTeamMaster As System.Windows.Forms.MenuItem
    Friend WithEvents mnupActTeams As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCollPrint As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCertify As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDCIupload As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSwissSkin As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDCIDBlookup As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCheckRequest As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Both grids are ActiveX interop wrappers around the MSFlexGrid COM control, so that control
    ''' has to be registered on the machine or creating the form fails. Their cell indexes are
    ''' zero-based, and fixed rows and columns count toward those indexes.
    ''' </summary>
    Friend WithEvents AxMSFlexGrid1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents AxMSFlexGrid2 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents mnuSpecialStandings As System.Windows.Forms.MenuItem
    Friend WithEvents mnupSpecialStandings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDCIutil As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOrdTeamPairing As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBrackets As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRatings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCertificate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTsummary As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSideEvents As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' These items with a trailing 2 are separate objects from mnuFile, mnuEdit, mnuView,
    ''' mnuPerform and mnuPrint. Enabling, checking or renaming one does not affect its counterpart.
    ''' </summary>
    Friend WithEvents mnuFile2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEdit2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuView2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPerform2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrint2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem46 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem49 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem55 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem56 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem57 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem67 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem68 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem69 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem70 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem73 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem74 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem90 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem91 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSECreate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEUpdateEvent As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEBackup As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEClose As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEprizes As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEjudges As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEbtext As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSENotepad As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEOpenTourns As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSERunEv As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEAllEv As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEJudgeLoad As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEcomposite As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEeventmaster As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEplayermaster As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEeventreport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEsummary As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSEPinCorr As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSideDCIreport As System.Windows.Forms.MenuItem
    Friend WithEvents mnuXwinners As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrunning As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPall As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPsummary As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A plain ListBox field. Its Items collection keeps insertion order and accepts duplicate
    ''' entries unless the calling code checks for them first.
    ''' </summary>
    Friend WithEvents CStrans As System.Windows.Forms.ListBox
    ''' <summary>
    ''' As with SaveFileDialog1, read FileName only after an OK result. With Multiselect set, the
    ''' full selection is in FileNames.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuRisk2210 As System.Windows.Forms.MenuItem
    Friend WithEvents mnupAlertSlip As System.Windows.Forms.MenuItem
    Friend WithEvents mnuComposite As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCS As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSideboard As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGPRounds As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpecialEditor As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFrench As System.Windows.Forms.MenuItem
    Friend WithEvents mnuJapanese As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGerman As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEnglish As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLanguage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAlert As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpanish As System.Windows.Forms.MenuItem
    Friend WithEvents mnuItalian As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRM1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRM2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRM3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRM4 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread through the message loop, so its handler
    ''' can touch controls without Invoke. Ticks from this timer and TimerServerSharedUpdate never
    ''' run at the same time, but a slow handler freezes the window until it returns.
    ''' </summary>
    Friend WithEvents TimerTransHandle As System.Windows.Forms.Timer
    ''' <summary>
    ''' A second ListBox, separate from CStrans. The two keep their own item lists, so text added to
    ''' one does not appear in the other.
    ''' </summary>
    Friend WithEvents ClientTrans As System.Windows.Forms.ListBox
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Like TimerTransHandle, it raises Tick only while Enabled is True. Its Interval is in
    ''' milliseconds, and stopping it does not interrupt a Tick handler that is already running.
    ''' </summary>
    Friend WithEvents TimerServerSharedUpdate As System.Windows.Forms.Timer
    Friend WithEvents mnuCalcAwardByes As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHistory As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBeta As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRM5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnupClan As System.Windows.Forms.MenuItem
    Friend WithEvents mnuClan As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrizes As System.Windows.Forms.MenuItem
    Friend WithEvents mnuChinese As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuThisEv As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImportRatings As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' ActiveX wrappers for the MAPI messages and session controls. With these controls, the
    ''' session signs on first, and its SessionID is then copied to the messages control before a
    ''' message can be composed or sent.
    ''' </summary>
    Friend WithEvents AxMAPIMessages1 As AxMSMAPI.AxMAPIMessages
    ''' <summary>
    ''' The session control must be signed on before AxMAPIMessages1 can use it. Signing off ends
    ''' the session shared by both controls.
    ''' </summary>
    Friend WithEvents AxMAPISession1 As AxMSMAPI.AxMAPISession
    Friend WithEvents mnuCellProvider As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDBLookup As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents mnupChangePS As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPinUpdate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGreek As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
#End Region
	' the next are connected to the dial up access
	Dim bActiveSession As Boolean
	''' <summary>
	''' Class-level Dim makes these fields Private to Daddy. Long is a 64-bit integer in VB.NET, and
	''' each value starts at 0 when the form is built.
	''' </summary>
	Dim hOpen As Long, hConnection As Long, dwType As Long
	' the next is set to attempt auto upload in dcimult
	Public swUploadError As Boolean
	''' <summary>
	''' Public and False until some code sets it. Any class holding a reference to the form can
	''' change it.
	''' </summary>
	Public AcPl As Boolean
	' next are to create a listbox
	Dim lbox As ListBox

    ''' <summary>
    ''' Private through Dim and False when the form is constructed. The value persists across
    ''' handler calls for the life of this form instance.
    ''' </summary>
    Dim abort As Boolean
    ''' <summary>
    ''' ParamPen, ParamSta and ParamPrz are three separate private Boolean fields, each starting
    ''' False. One of them changing does not change the others.
    ''' </summary>
    Dim ParamPen As Boolean
    Dim ParamSta As Boolean
    Dim ParamPrz As Boolean
    ''' <summary>
    ''' Holds one TcpClient for the life of the form and is Nothing until assigned. The client has
    ''' to be connected before GetStream is called, and Close releases its socket, after which the
    ''' same object cannot connect again and a new TcpClient is needed.
    ''' </summary>
    Private mobjClientD As TcpClient

#Region " Printing"

#End Region     ' Printing
End Class
