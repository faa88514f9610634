''' <summary>
''' Declares one shared, Friend-level variable per form type, so code anywhere in this assembly
''' works with the same form instance through a single known name rather than passing instances
''' around. Every field starts as Nothing, so a form has to be created and assigned before its
''' variable is used, and the assigned instance stays referenced here until the field is reset. A
''' form that has been closed after being shown modelessly is disposed, yet its variable still holds
''' the disposed object. H1 alone is declared WithEvents, so procedures in this module can handle
''' its events through Handles, and those handlers follow whatever instance is assigned to H1.
''' </summary>
Module Module1
    'used to open forms anywhere
    Friend WithEvents H1 As Daddy
    Friend fAboutW As frmAboutW
    Friend fSplash As frmSplash
    Friend fCreate As frmCreateA
    Friend fGameSelection As frmGameSelection
    Friend H2 As frmTournaments
    Friend fInfo As frmInfo
    Friend F2 As frmPlayerEntry
    Friend fPlayers As frmPlayers
    Friend fSwissP As frmSwissPairing
    Friend fPodPair As frmPodPairing
    Friend fPodPairingControl As frmPodPairingControl
    Friend fRepairings As frmRepairings
    Friend fSingleElimPairing As frmSingleElimPairing
    Friend R1 As frmResult1
    Friend R3 As frmResult3
    Friend fStandings As frmStandings
    Friend F12 As frmF12
    Friend fWR As frmWR
    Friend fSideBoard As frmSideBoard
    Friend M1 As frmM1
    Friend M2 As frmM2
    Friend fStanRange As frmStanRange1
    Friend fStatus As frmStatus
    Friend fSetup As frmSetup
    Friend fImport1 As frmPlayerImport
    Friend fMakePods As frmMakePods
    Friend fProgress As frmProgress
    Friend fTieOptions As frmTieOptions
    Friend fBackUp As frmBackup
    Friend fJudges As frmJudges
    Friend fLocalPlayers2 As frmLocalPlayers2
    Friend fDouble As frmDouble
    Friend fMatchResults As frmMatchResults
    Friend fManual As frmManual
    Friend fProlong As frmProlong
    Friend fMultiFormat As frmMultiFormat
    Friend fQuery As frmQuery
    Friend fDrop As frmDrop
    Friend fFixedRanges As frmFixedRanges
    Friend fStartingTable As frmStartingTable
    Friend fPenalties As frmPenalties
    Friend fSeatAll As frmSeatAll
    Friend fFixedSeating As frmFixedSeating
    Friend fSlips As frmSlips
    Friend fGProunds As frmGProunds
    Friend fSelect As frmSelect
    Friend fPlayoff As frmPlayoff
    Friend fPlayoff1 As frmPlayoff1
    Friend fDraftSeating As frmDraftSeating
    Friend fDraftSeating2 As frmDraftSeating2
    Friend fDCImatches As frmDCImatches
    Friend fOrdPair As frmOrdPairing
    Friend fOrdPairT As frmOrdPairingT
    Friend fOrdPodPair As frmOrdPodPair
    Friend fOrdTable As frmOrderedTable
    Friend fKlokke As frmKlokke
    Friend fPINdb As frmPINdb
    Friend fPINdbUpdate As frmPINdbUpdate
    Friend fTeam As frmTeam
    Friend fTeamN As frmTeamN
    Friend fTeamMaster As frmTeamMaster
    Friend fLookUpName As frmLookUpName  '*****updating for the 2210 event
    Friend fCollPrint As frmCollPrint  '*****collected printing
    Friend fCertification As frmCertification  '*****certification testing
    Friend fDCIupload As frmDCIupload
    Friend fSwissSkinPrizes As frmSwissSkinPrizes
    Friend fSpecialEditor As frmSpecialEditor
    Friend fNM As frmNetworkManager 'contains nearly everything related to networking
    Friend fLabelSetup As frmLabelSetup '*****setup labels/columns
    Friend fRating As frmRating 'replaces Call to frmImportRatings
    Friend fRating2 As frmRating2 '*****replaces frmRatings which is historic
    Friend fRating3 As frmRating3 '*****new rating procedure for WORLDS
    Friend fCertificate As frmCertificate
    Friend fTsummary As frmTsummary   '*****new 10/29/02 cirv49
    Friend fImportRatings As frmImportRatings
    Friend fRisk2210 As frmRisk2210
    Friend fRiskStandings As frmRiskStandings
    Friend fComposite As frmComposite  '***new Composite 10/29/02 cirv49
    Friend fLH2 As frmSideLH2
    Friend fCreateL As frmSideCreate
    Friend fRunEv As frmSideRunEv
    Friend fOpenEv As frmSideOpenEv
    Friend fAllEv As frmSideAllEv
    Friend fBtxt As frmSideBtxt
    Friend fSideMain2 As frmSideMain2
    Friend fSideComposite As frmSideComposite
    Friend fEventMaster As frmSideEventMaster
    Friend fPlayerMaster As frmSidePlayerMaster
    Friend fsideDCImatches As frmSideDCImatches
    Friend fsidePrizes As frmSidePrizes
    Friend fJudgeLoad As frmSideJudgeLoad
    Friend fSideSummary As frmSideSummary
    Friend fCorrPin As frmSideCorrPin
    Friend fSideDCIreport As frmSideDCIreporting
    Friend fXwinners As frmSideXwinners
    Friend fReadMe As frmReadMeW
    Friend fPrizeT As frmPrizeT
    Friend fPrizes As frmPrizes
    Friend fCleanup As frmCleanup
    Friend fThisEvent As frmThisEvent
    Friend fNewTB As frmNewTB
    Friend fCellPhone As frmCellPhone
    Friend fCellPhone2 As frmCellPhone2
    Friend fCellPhone3 As frmCellPhone3
    Friend fCellPhoneDisclaimer As frmCellPhoneDisclaimer
End Module
