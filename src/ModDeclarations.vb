' Holds the program-wide state as Public fields and structure types in one module, so every form
' and routine reads and writes the same coordinator, event, player, team, match, prize, penalty
' and file-name data without passing it around. Module members are shared, so a change made in one
' place is seen everywhere at once, and nothing in this module resets it between events. Most
' arrays are declared without bounds and stay Nothing until some routine sizes them with ReDim, so
' they must be allocated before use. The remaining members are format masks, message-box styles,
' Win32-style numeric constants and fixed region lists per country.
Option Explicit On
''' <summary>
''' Module members are implicitly Shared, so each field here exists exactly once for the life of the
''' application; initializers such as the Boolean defaults and the region arrays run once, before
''' the module is first used.
''' </summary>
Module ModDeclarations
    '******Coordinator credentials
    Public Structure Coordinator
        ''' <summary>
        ''' Fields declared with Dim inside a Structure are Public, so any code can read and set
        ''' them directly; a Structure is a value type, so assigning koord to a local variable
        ''' copies every field, and later edits to that copy do not reach koord.
        ''' </summary>
        Dim lv As Integer
        Dim lpColumns As Integer
        Dim lpFileName As String
        ''' <summary>
        ''' Pin is a Long, which is 64-bit in VB.NET; storing it in an Integer overflows for values
        ''' above 2147483647.
        ''' </summary>
        Dim Pin As Long
        Dim Name As String
        Dim CountryCode As String
        Dim Region As String
        Dim Address1 As String
        Dim Address2 As String
        Dim City As String
        Dim Zip As String
        Dim TurnOrder As Integer
        Dim ConnectPriority As Integer
        Dim pin_dbname As String
        Dim BarCodeFont As String
        Dim ProxyServ As String
        Dim ProxyUser As String
    End Structure
    ''' <summary>
    ''' The only Coordinator instance; its String fields start as Nothing and its numeric fields at
    ''' zero until something assigns them.
    ''' </summary>
    Public koord As Coordinator
    '******Page Setup defauts
    Public OPcertification As Boolean = False
    Public CalcSwitch As Boolean = False
    Public XMtest As Boolean = False
    Public teamIP As Boolean = False
    Public FixNameRange As Boolean = False
    Public MBCS As Boolean = False
    Public PrinterPageSetupDefault As Boolean = False

    ''' <summary>
    ''' PaperSize is a System.Drawing.Printing.PaperSize, which is a class, so copying a DefPageSet
    ''' copies the margins and flags but both copies point to the same PaperSize object, and it is
    ''' Nothing until assigned.
    ''' </summary>
    Public Structure DefPageSet
        Dim BrugerColor As Boolean
        Dim Landscape As Boolean
        Dim MarginsLeft As Integer
        Dim MarginsRight As Integer
        Dim MarginsTop As Integer
        Dim MarginsBottom As Integer
        Dim PaperSize As Printing.PaperSize
    End Structure
    Public DefaultPrinterSettings As DefPageSet
    Public BrugerFont As String
    Public BrugerFS As Single
    ''' <summary>
    ''' Like every array declared here with empty parentheses, these are Nothing until ReDim or an
    ''' assignment gives them storage; indexing one earlier throws NullReferenceException.
    ''' </summary>
    Public aPrims8() As Integer
    Public aPrims12() As Integer
    Public CPwrd As String

    ''' <summary>
    ''' UserC is declared further down; declaration order inside a module does not matter in VB, so
    ''' fields may use types declared after them.
    ''' </summary>
    Public UserConfig As UserC
    Public Games() As GameSpecs
    Public Tiebreakers() As TBcodes
    Public Statures() As StatureRecord
    ''' <summary>
    ''' These limits and counts are plain Integers starting at zero; nothing in this module ties
    ''' them to the bounds of the arrays above, so code that sizes or loops over those arrays has to
    ''' keep the two in step.
    ''' </summary>
    Public MaxTourns As Integer
    Public MaxRounds As Integer
    Public MaxPlayers As Integer
    Public MaxTeams As Integer
    Public MaxPods As Integer
    Public Gfmtix As Integer
    Public nTourns As Integer
    Public nx As Integer
    Public strTourns() As String
    ''' <summary>
    ''' A (,) declaration fixes the rank at two but allocates nothing; ReDim Preserve can later
    ''' change only the last dimension, so the first dimension must be right when the array is first
    ''' sized.
    ''' </summary>
    Public sTable(,) As Integer
    Public dciFormat(,) As Integer
    Public WOTCcert As String
    Public TimeStampPair(,) As String

    '*****prizes as of 03/05/2002
    Public Structure Eprizes
        ''' <summary>
        ''' Eprizes and Pprizes have Code, PrizeName and RankingValue in common, but only Pprizes
        ''' carries a pin and a Round, so only EvPrizes entries tie a prize to one person and round.
        ''' </summary>
        Dim Type As Integer
        Dim FamilyName As String
        Dim Code As String
        Dim PrizeName As String
        Dim RankingValue As Integer
    End Structure
    Public FTprizes() As Eprizes

    '*****prizes
    Public EvPrizes() As Pprizes
    Public Structure Pprizes
        Dim pin As Long
        Dim code As String
        Dim PrizeName As String
        Dim pnr As Integer
        Dim RankingValue As Integer
        Dim Round As Integer
    End Structure
    ''' <summary>
    ''' LabelText, UseLabelText and UseLabelBarCode are three separate arrays; nothing here keeps
    ''' their lengths equal, so code that treats them as matching by index has to ReDim all three
    ''' together.
    ''' </summary>
    Public LabelText() As String
    Public UseLabelText() As Boolean
    Public UseLabelBarCode() As Boolean
    Public txtServer As String
    Public txtUserName As String
    Public txtPassword As String
    Public LangDB As String
    Public JPdir As String
    '*****to warn a player
    Public Structure penalty
        ''' <summary>
        ''' JudgePIN is a Long like the other pins in this module, while the infraction and penalty
        ''' each appear both as an Integer code and as text.
        ''' </summary>
        Dim PlayerNo As Integer
        Dim Round As Integer
        Dim InfractionCode As Integer
        Dim Infraction As String
        Dim PenaltyCode As Integer
        Dim Penalty As String
        Dim PointLoss As Integer
        Dim JudgePIN As Long
        Dim JudgeName As String
        Dim Comment As String
    End Structure
    Public Warning() As penalty
    Public DefaultPenalty() As pendef
    Public Structure pendef

        ''' <summary>
        ''' An array field inside a Structure cannot be given bounds in its declaration, so
        ''' PenalCode is Nothing in every new pendef until ReDim; arrays are reference types, so
        ''' copying a pendef makes both copies share one PenalCode array.
        ''' </summary>
        Dim InfractionCode As Integer
        Dim InfractionText As String
        Dim PenalCode() As Integer
    End Structure
    ''' <summary>
    ''' Three-dimensional, and like the other (,,) arrays only its last dimension can be resized
    ''' with ReDim Preserve.
    ''' </summary>
    Public TMatches(,,) As tmatchesLayout

    Public Structure tmatchesLayout
        ''' <summary>
        ''' Same shape as matchesLayout but with ma, mb and md where that type has da, db and dd;
        ''' the two are distinct types, so an element of TMatches cannot be assigned to Matches
        ''' directly.
        ''' </summary>
        Dim match As Integer
        Dim a As Integer
        Dim b As Integer
        Dim ma As Integer
        Dim mb As Integer
        Dim md As Integer
    End Structure

    Public Structure StatureRecord
        ''' <summary>
        ''' MinValue is an Integer but MaxValue is a Long, so a value checked against both ends
        ''' needs to be held as Long to cover the upper range.
        ''' </summary>
        Dim id As Integer
        Dim Name As String
        Dim MinValue As Integer
        Dim MaxValue As Long
    End Structure

    Public Structure TBcodes
        Dim id As Integer
        Dim ShortName As String
        Dim LongName As String
    End Structure

    Public Structure kskLayout
        ''' <summary>
        ''' Has the same two fields as tkskLayout, yet the types are distinct, so an Oppon element
        ''' cannot be assigned to a Toppon element without copying field by field.
        ''' </summary>
        Dim opponent As Integer
        Dim points As Integer
    End Structure
    Public Oppon(,,) As kskLayout
    Public Structure person
        ''' <summary>
        ''' Reading Players(k) into a local gives a copy of the whole record, so changes must be
        ''' written through the array element itself, for example Players(k).Points += 3, or they
        ''' are lost.
        ''' </summary>
        Dim id As Integer
        Dim Enrolled As Integer
        Dim Status As Integer
        Dim Drop As Integer
        Dim FirstName As String
        Dim LastName As String
        Dim FullName As String
        Dim CountryCode As String
        ''' <summary>
        ''' Sanct is a Long while JOEnumber is a String, so the two identifiers are compared and
        ''' stored differently.
        ''' </summary>
        Dim Sanct As Long
        Dim JOEnumber As String
        Dim FixedSeat As Integer
        Dim Points As Integer
        Dim Carried As Integer
        Dim Byes As Integer
        Dim ProFlag As Integer
        Dim Team As Integer
        Dim TeamSeed As Integer
        Dim DraftSeat As Integer
        Dim Pod As Integer
        Dim AgeGroup As Integer
        Dim ScCode As String
        Dim PointLoss As Integer
        Dim Rating2 As Integer
        Dim DoubleSeed As Integer
        Dim DoubleBracket As Integer
        Dim Risk2210Units As Integer
        Dim Rating1 As Integer
        Dim Prizes As Integer
        Dim PreRegByes As Integer
        Dim SkinLoss As Integer
        Dim Clan As String
        Dim Field3 As String
        Dim Field4 As String
    End Structure
    Public Players() As person


    Public Toppon(,,) As tkskLayout
    Public Structure tkskLayout
        Dim opponent As Integer
        Dim points As Integer
    End Structure

    Public Structure matchesLayout
        Dim match As Integer
        Dim a As Integer
        Dim b As Integer
        Dim da As Integer
        Dim db As Integer
        Dim dd As Integer
    End Structure
    Public Matches(,,) As matchesLayout


    ''' <summary>
    ''' p1 to p5 are five separate Integer fields rather than an array, so a team record has room
    ''' for five values and code handling them must address each field by name.
    ''' </summary>
    Public Structure TeamData
        Dim id As Integer
        Dim enrolled As Integer
        Dim Status As Integer
        Dim Drop As Integer
        Dim TeamName As String
        Dim City As String
        Dim Address As String
        Dim State As String
        Dim Country As String
        Dim ProFlag As Integer
        Dim Byes As Integer
        Dim FixedSeat As Integer
        Dim Points As Integer
        Dim Carried As Integer
        Dim p1 As Integer
        Dim p2 As Integer
        Dim p3 As Integer
        Dim p4 As Integer
        Dim p5 As Integer
        Dim PointLoss As Integer
        Dim Rating1 As Integer
        Dim Rating2 As Integer
        Dim PreRegByes As Integer
    End Structure
    Public Team() As TeamData
    Public WorldsTeamCount As Integer

    ''' <summary>
    ''' FO is an array of EventData, so several event records can be held at once; each record has
    ''' nearly a hundred fields, which makes editing FO(k) fields in place cheaper as well as
    ''' necessary, since a local copy does not write back.
    ''' </summary>
    Public Structure EventData
        Dim ident As String
        Dim Pversion As String
        Dim certification As String
        Dim event_name As String
        ''' <summary>
        ''' event_date and EventEndDate are Strings rather than Dates, so comparing them is a text
        ''' comparison unless they are converted first.
        ''' </summary>
        Dim event_date As String
        Dim event_sanct As String
        Dim sanct As Boolean
        Dim address1 As String
        Dim address2 As String
        Dim city As String
        Dim region As String
        Dim Zip As String
        Dim format As Integer
        Dim InternalGameCode As String
        Dim program As Integer
        Dim kampf As Integer
        Dim country_code As String
        Dim DefCountryCode As String
        Dim OrganizerName As String
        Dim OrganizerPin As Long
        Dim HeadJudgeName As String
        Dim HeadJudgePin As Long
        Dim tmax As Integer
        Dim res As Integer
        Dim Draft As Boolean
        Dim pods As Integer
        Dim podseat As Integer
        Dim Team As Boolean
        Dim team_size As Integer
        Dim teams As Integer
        Dim Prolong As Boolean
        Dim PrizeSupportRequired As Boolean
        Dim Selim As Boolean
        Dim POProgram As Integer
        Dim POKampf As Integer
        Dim DoubleElim As Boolean
        Dim DoubleSwiss As Boolean
        Dim BoardGame As Boolean
        Dim ZeroRoundEvent As Boolean
        Dim MultiPlayerMagic As Boolean
        Dim Manual As Boolean
        Dim POthird As Boolean
        Dim Reserve1 As Boolean
        Dim tWorld As Boolean
        Dim POar As Integer
        Dim ar As Integer
        Dim pc As Boolean
        Dim RT As Integer
        Dim RTAC As Boolean
        Dim DeckCheckUsed As Boolean
        Dim pmwon As Integer
        Dim pmdrawn As Integer
        Dim pmlost As Integer
        Dim pdwon As Integer
        Dim pddrawn As Integer
        Dim pdlost As Integer
        Dim pover As Integer
        Dim JOE As Integer
        Dim canceled As Integer
        Dim dropouts As Integer
        Dim language As Integer
        Dim lastcut As Integer
        Dim cut As Integer
        Dim tbdw As Integer
        Dim tbdd As Integer
        Dim tbmw As Integer
        Dim tbmd As Integer
        Dim podmod As Boolean
        Dim nSekvens As Boolean
        Dim DeckVerification As Boolean
        Dim MultiFormat As Boolean
        Dim Deckswap As Boolean
        Dim rulesenforce As Integer
        Dim PrizeMoneyPaid As Long
        Dim Swiss_Repair As Boolean
        Dim Play_Num As Boolean
        Dim SwissSpreadCode As Boolean
        Dim AgeGroup As Boolean
        Dim JSS As Boolean
        Dim AutoSBfiles As Boolean
        Dim ProFlag As Boolean
        Dim AdjudicatedScoring As Boolean
        Dim Clan As Boolean
        Dim PlayerCountryCode As Boolean
        Dim HidePlayNum As Boolean
        Dim FixedSeats As Boolean
        Dim CellPhoneAlert As Boolean
        Dim CellEmailAlert As Boolean
        Dim MadeUploadFile As String
        Dim MadeUpload As String
        Dim SwissSkin As Boolean
        Dim SKpin As Long
        Dim SKname As String
        Dim ReqKValue As Integer
        Dim EventEndDate As String
        Dim Miniature As Boolean
        Dim MultiHeadedTables As Boolean
        Dim BackupFolder As String 'in MyDocs
    End Structure
    Public FO() As EventData

    ''' <summary>
    ''' UserC has its own MaxPlayers and MaxRounds; these are separate storage from the module-level
    ''' MaxPlayers and MaxRounds, so setting UserConfig.MaxPlayers does not change MaxPlayers, or
    ''' the reverse.
    ''' </summary>
    Public Structure UserC
        Dim Version As Integer
        Dim MaxPlayers As Integer
        Dim MaxRounds As Integer
        Dim AwardedByes As Boolean
        Dim TeamAwardedByes As Boolean
        Dim PreRegistration As Boolean
        Dim SwissSkin As Boolean
        Dim Cut As Boolean
        Dim Playoff As Boolean
        Dim Multiformat As Boolean
        Dim SideBoard As Boolean
        Dim DCIutilities As Boolean
        Dim SpecialEditor As Boolean
        Dim SideEvents As Boolean
        Dim EmailAlerts As Boolean
        Dim PhoneAlerts As Boolean
        Dim LocalPlayersMul As Boolean
        Dim UseRatings As Boolean
        Dim UseCountryCode As Boolean
        Dim UseProFlag As Boolean
        Dim UseAgeModifiedSwiss As Boolean
        Dim ClientServer As Boolean
        Dim Composite As Boolean
        Dim Tester As Boolean
        Dim ProxyServer As Boolean
        Dim ParaFilePen As Boolean
        Dim ParaFileSta As Boolean
        Dim ParaFilePrz As Boolean
    End Structure

    Public Structure GameSpecs
        ''' <summary>
        ''' GameSpecs carries format and InternalGameCode with the same types as the fields of those
        ''' names in EventData.
        ''' </summary>
        Dim format As Integer
        Dim InternalGameCode As String
        Dim Type As Integer
        Dim GameName As String
        Dim FamilyName As String
        Dim PointsConversion As Boolean
        Dim ResultType As Integer
        Dim Tiebreaker1 As Integer
        Dim Tiebreaker2 As Integer
        Dim Tiebreaker3 As Integer
        Dim ByePoints As Integer
        Dim MatchWinPoints As Integer
        Dim MatchDrawPoints As Integer
        Dim MatchLossPoints As Integer
        Dim GameWinPoints As Integer
        Dim GameDrawPoints As Integer
        Dim GameLossPoints As Integer
        Dim TBMatchWinPoints As Integer
        Dim TBMatchDrawPoints As Integer
        Dim TBGameWinPoints As Integer
        Dim TBGameDrawPoints As Integer
        Dim WinnerMaxGames As Integer
        Dim MatchDraw As Boolean
        Dim PlayoffWinnerMaxGames As Integer
        Dim AdjudicatedScoring As Boolean
        Dim Team As Boolean
        Dim TeamSize As Integer
        Dim Swiss As Boolean
        Dim Draft As Boolean
        Dim SingleElim As Boolean
        Dim DoubleElim As Boolean
        Dim Clan As Boolean
    End Structure

    Public Structure LocalPlayer
        Dim pin As Long
        Dim FirstName As String
        Dim LastName As String
        Dim f1 As String
    End Structure
    Public LP() As LocalPlayer


    ''' <summary>
    ''' phone is a Long, so a number kept here holds no leading zeros or separators, and an unset
    ''' entry reads as 0.
    ''' </summary>
    Public Structure alert_person
        Dim id As Integer
        Dim carrier As String
        Dim phone As Long
        Dim email As String
    End Structure
    Public AP() As alert_person

    Public Structure PtTb
        ''' <summary>
        ''' Counts are Integers and the percentage-style fields are Doubles; in VB the / operator
        ''' returns a Double even for two Integers, so 2 / 3 gives 0.666…, while \ truncates and 2 \
        ''' 3 gives 0.
        ''' </summary>
        Dim Points As Integer
        Dim MatchesPlayed As Integer
        Dim MatchesWon As Integer
        Dim MatchesDrawn As Integer
        Dim GamesPlayed As Integer
        Dim GamesWon As Integer
        Dim GamesDrawn As Integer
        Dim Byes As Integer
        Dim VictoryPoints As Integer
        Dim VictoryPointsSummary As Integer
        Dim RoundScoreDifferential As Integer
        Dim SummaryScoreDifferential As Integer
        Dim CMWP As Double
        Dim CGWP As Double
        Dim OMWP As Double
        Dim OGWP As Double
        Dim OOMWP As Double
        Dim OOGWP As Double
        Dim DOMWP As Double
        Dim DCMWP As Double
        Dim DCS As Integer
    End Structure
    ''' <summary>
    ''' Accum1 and Accum2 share the PtTb layout but are separate arrays, so filling one leaves the
    ''' other unchanged.
    ''' </summary>
    Public Accum1() As PtTb
    Public Accum2() As PtTb


    Public Structure SideEventTournamentData
        Dim number As Integer
        Dim type As String
        Dim format As Integer
        ''' <summary>
        ''' fee is a Single, which holds only about seven significant digits; StartingTime is a Date
        ''' and reads as Date.MinValue until set, unlike the String dates in EventData and
        ''' SideEventData.
        ''' </summary>
        Dim fee As Single
        Dim players As Integer
        Dim status As Integer
        Dim FormatName As String
        Dim Judge As String
        Dim StartingTime As Date
    End Structure

    Public Structure SideEventData
        Dim tnavn As String
        Dim ident As String
        Dim hostevent As String
        Dim Address1 As String
        Dim Address2 As String
        Dim City As String
        Dim Region As String
        Dim Zip As String
        Dim event_date As String
        Dim country_code As String
        Dim organization As String
        Dim OrganizerPin As Long
        Dim organizer As String
        Dim HeadJudgePin As Long
        Dim HeadJudgeName As String
        Dim nsekvens As Integer
        Dim prize2 As Boolean
        Dim prize34 As Boolean
        Dim MadeUpload As String
    End Structure

    Public Structure RatingFile
        Dim pin As Long
        Dim Rating1 As Integer
        Dim Rating2 As Integer
    End Structure
    Public Ratings() As RatingFile

    ''' <summary>
    ''' fileParameter and the other single-String file fields are Nothing until assigned, and the
    ''' String arrays are Nothing until sized.
    ''' </summary>
    Public fileParameter As String
    Public filefast() As String '***adjustments
    Public filedelt() As String
    Public fileteam() As String
    Public filewarn() As String
    Public filealert() As String
    Public filelog() As String
    Public filejudge() As String
    Public fileseat() As String
    Public filekamp() As String
    Public filetkamp() As String
    Public fileskem() As String
    Public filetskem() As String
    Public filepod() As String
    Public fileselim() As String
    Public FileFinish() As String
    Public FileRisk() As String  '*****files from Risk and 22/10 events
    Public FileRisk2() As String
    Public fileFNR() As String
    Public fileNotePad() As String
    Public fileSpeech As String
    Public fileServerTrans As String
    Public fileClientTrans As String
    Public fileEvPrizes() As String
    Public fileRatings() As String

    Public SEActive As Boolean
    Public SEdir As String
    Public ActiveSideEvent As Boolean
    Public fileSElog As String
    Public fileSEdata As String
    Public fileSEdelt As String
    Public fileSEjudge As String
    Public fileSEbtxt As String
    Public fileSEturn As String
    Public fileSENotePad As String

    Public SEturn() As SideEventTournamentData
    Public SEtdata(,,) As String
    ''' <summary>
    ''' The only SideEventData instance, kept apart from the FO array of EventData.
    ''' </summary>
    Public FOL As SideEventData

    Public ast As Integer
    Public BracketText As String
    Public BracketText2 As String
    Public firma As String
    Public firma2 As String
    Public firma3 As String

    Public AppPath As String
    Public AppShortName As String
    Public AppLongName As String
    Public AppShortVersion As String
    Public CountryList As String
    ''' <summary>
    ''' LkoderN is a separate counter and is not updated when Lkoder is resized, so code changing
    ''' one has to change the other.
    ''' </summary>
    Public Lkoder(,) As String
    Public LkoderN As Integer
    Public SkinPrize(,) As Integer
    Public MaxGames As Integer
    Public mpswitch As Integer
    Public Goodbye As Boolean
    Public SelRange As Boolean
    Public SeatRandomly() As Boolean
    Public FromLclPlayers As Boolean
    Public ProlongedInclude() As Boolean
    Public asp() As Integer
    Public lasp As Integer
    Public Aktive() As Integer
    Public Taktive() As Integer
    Public Enrolled() As Integer
    Public PreRegistered() As Integer
    Public Pteams() As Integer
    Public selimasp() As Integer
    Public selim(,,) As Integer
    Public PodSize As Integer
    Public SMA(,,) As Double
    Public Pod(,,) As Integer
    Public JUD(,) As String
    Public WorldsMatrix(,) As String

    Public LclFile As String
    Public kunde As Integer
    Public LV As Integer
    Public ByeNb As Integer
    Public PreRegSwitch As Integer
    Public SB_switch As Boolean
    Public autoSB As Boolean
    Public Amateur As Boolean
    Public CollectedPrint As Boolean
    Public swMAPIerror As Boolean
    Public ShowAllTourns As Boolean
    Public Provi As Boolean
    Public swGroupStand As Boolean
    Public ResultHotKeys As Boolean
    Public ResultOutstanding As Boolean
    Public TeamNewLUN As Boolean
    Public TeamLUN As Boolean
    Public teamSPD As Integer
    Public ReadMeChapter As Integer
    Public swissdir As String  '*****swiss language directory dcirx.mdb
    Public menusL() As String  '*****language dependent menus
    Public langL(,) As String  '*****language for ReadMe
    Public Pairing1Koords(,) As Integer
    Public StandingsKoords(,) As Integer
    Private i As Integer
    ''' <summary>
    ''' Unlike the other arrays this one is allocated at module start: VB bounds are inclusive upper
    ''' bounds from 0, so it has 14 by 18, that is 252, elements, each Nothing at first.
    ''' </summary>
    Public ReadMeL(13, 17) As String
    Public nrange1() As String
    Public nrange2() As String
    Public nrange3() As String
    Public nrange4() As String
    Public nrange5() As String
    Public nrange6() As String
    Public nRanges As Integer
    Public fnr() As Integer

    Public lang(,) As String
    ''' <summary>
    ''' Or adds the MsgBoxStyle bit values: OkCancel (1) plus Question (32) gives 33 for OCQ, and
    ''' adding DefaultButton2 (256) gives 289 for OCQd2, so Cancel is preselected there.
    ''' </summary>
    Public Const OCQ As MsgBoxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.Question
    Public Const OCQd2 As MsgBoxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2
    Public Const YNQ As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Question
    Public Const YNQd2 As MsgBoxStyle = MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2
    ''' <summary>
    ''' OkCancel (1) Or AbortRetryIgnore (2) equals 3, the same value as MsgBoxStyle.YesNoCancel, so
    ''' this style shows Yes, No and Cancel, and DefaultButton2 preselects No; the total is 291.
    ''' </summary>
    Public Const YNCQd2 As MsgBoxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2
    Public Const HWND_DESKTOP As Long = 0
    ''' <summary>
    ''' These carry the names and values of the Win32 GetDeviceCaps indexes for pixels per logical
    ''' inch; they are declared Long, which is 64-bit in VB.NET, so a call taking a 32-bit value
    ''' needs them narrowed.
    ''' </summary>
    Public Const LOGPIXELSX As Long = 88
    Public Const LOGPIXELSY As Long = 90
    Public Const INTERNET_SERVICE_FTP As Integer = 1
    Public Const FTP_TRANSFER_TYPE_BINARY As Integer = 2
    Public Const scUserAgent As String = "vb wininet"
    Public Const INTERNET_OPEN_TYPE_PRECONFIG As Integer = 0
    ''' <summary>
    ''' &amp;H8000000 is a single bit, 134217728, so it can be combined with other flags by Or
    ''' without disturbing them.
    ''' </summary>
    Public Const INTERNET_FLAG_PASSIVE As Long = &H8000000
    Public Const INTERNET_INVALID_PORT_NUMBER As Integer = 0
    ''' <summary>
    ''' The &amp; suffix makes 12003 a Long literal, matching the declared type.
    ''' </summary>
    Public Const ERROR_INTERNET_EXTENDED_ERROR As Long = 12003&
    ''' <summary>
    ''' Composite format items: {0,n} right-aligns argument 0 in a field at least n characters wide,
    ''' so String.Format(ma4, 7) gives three spaces and then 7; a longer value is not cut, so 12345
    ''' stays five characters.
    ''' </summary>
    Public Const ma2 As String = "{0,2}"
    Public Const ma3 As String = "{0,3}"
    Public Const ma4 As String = "{0,4}"
    Public Const ma5 As String = "{0,5}"
    Public Const ma6 As String = "{0,6}"
    Public Const ma7 As String = "{0,7}"
    Public Const ma8 As String = "{0,8}"
    Public Const ma9 As String = "{0,9}"
    Public Const ma10 As String = "{0,10}"
    Public Const ma11 As String = "{0,11}"
    Public Const ma12 As String = "{0,12}"
    Public Const ma13 As String = "{0,13}"
    ''' <summary>
    ''' A negative width left-aligns and pads on the right, so String.Format(masknavn, "abc") gives
    ''' abc and 25 spaces, 28 characters in all; text longer than 28 characters is written whole and
    ''' pushes any later columns right.
    ''' </summary>
    Public Const masknavn As String = "{0,-28}"
    Public Const masknavn19 As String = "{0,-19}"
    Public Const masknavn22 As String = "{0,-22}"
    Public Const masknavn23 As String = "{0,-23}"
    Public Const masknavn25 As String = "{0,-25}"
    Public Const masknavn26 As String = "{0,-26}"
    ''' <summary>
    ''' VB's / divides in floating point, so third is 33.333… and third2 is 0.333…, not 0; as
    ''' constants both are computed at compile time and cannot change at run time.
    ''' </summary>
    Public Const third As Double = 100 / 3
    Public Const third2 As Double = 1 / 3

    '*****Client Server
    Public fileCSFolder As String
    Public swClientServer As Boolean '*****this is not a constant
    Public swClient As Boolean
    Public swServer As Boolean
    Public ClientOfflineMode As Boolean
    ''' <summary>
    ''' csPort is an Integer that reads as 0 until assigned, and csServerMachineName is Nothing
    ''' until then.
    ''' </summary>
    Public csPort As Integer
    Public csServerMachineName As String

    '*****regions per country
    Public RegionAU() As String = {"ACT Australian Capital Territory   2", "NSW New South Wales   3", "NT  Northern Territory   4", "QLD Queensland   5", "SA  South Australia   6", "TAS Tasmania   7", "VIC Victoria   8", "WA  Western Australia   9"}
    ''' <summary>
    ''' Region entries are single strings with a short code at the start, the name after it and, in
    ''' most entries, a number at the end; the spaces between these vary from array to array and
    ''' names contain spaces themselves, as in "NB New Brunswick  13", so the parts can be taken
    ''' reliably only from the two ends, not by a fixed column or by splitting on every space.
    ''' </summary>
    Public RegionCA() As String = {"AB Alberta  10", "BC British Columbia  11", "MB Manitoba  12", "NB New Brunswick  13", "NL Newfoundland and Labrador  14", "NT Northwest Territories  16", "NS Nova Scotia  15", "ON Ontario  17", "PE Prince Edward Island  18", "QC Quebec  19", "SK Saskatchewan  20", "YT Yukon  21"}
    Public RegionCN() As String = {"AH Anhui  22", "BJ Beijing  23", "CQ Chongqing  24", "FJ Fujian  25", "GS Gansu  27", "GD Guangdong  26", "GX Guangxi  28", "GZ Guizhou  29", "HI Hainan  33", "HE Hebei  32", "HL Heilongjiang  35", "HA Henan  30", "HK Hong Kong  34", "HB Hubei  31", "HN Hunan  36", "JS Jiangsu  38", "JX Jiangxi  39", "JL Jilin  37", "LN Liaoning  40", "MA Macao  41", "NM Neimenggu  42", "NX Ningxia  43", "QH Qinghai  44", "SN Shaanxi  48", "SD Shandong  46", "SH Shanghai  47", "SX Shanxi  49", "SC Sichuan  45", "TA Taiwan  51", "TJ Tianjin  50", "XJ Xinjiang  52", "XZ Xizang  53", "YN Yunnan  54", "ZJ Zhejiang  55"}
    Public RegionFR() As String = {"DO DOM TOM  56", "ES EST  57", "NO Nord  58", "OU Ouest  59", "PA Paris  60", "SU Sud  61"}
    ''' <summary>
    ''' Codes in this list are two or three letters long, for example BW and NWF, so the code width
    ''' cannot be assumed fixed.
    ''' </summary>
    Public RegionDE() As String = {"BW  Baden - Württemberg  65", "BY  Bayern  66", "BR  Berlin  64", "BG  Brandenburg  62", "BM  Bremen  63", "HG  Hamburg  67", "HS  Hessen  68", "MV  Mecklenburg - Vorpommern  69", "NI  Niedersachsen  70", "NWF Nordrhein - Westfalen  71", "RP  Rheinland - Pfalz  72", "SR  Saarland  76", "SAC Sachsen  73", "SCA Sachsen - Anhalt  74", "SH  Schleswig - Holstein  75", "TH  Thüringen  77"}
    ''' <summary>
    ''' Italy's list continues in RegionIT2 from Roma onward, so a lookup for an Italian region has
    ''' to search both arrays.
    ''' </summary>
    Public RegionIT() As String = {"AG Agrigento  78", "AS Alessandria AL  80", "AN Ancona  81", "AO Aosta  82", "AQ Aquila  84", "AR Arezzo  86", "AP Ascoli Piceno  83", "AT Asti  87", "AV Avellino  88", "BA Bari  89", "BL Belluno  93", "BN Benevento  94", "BG Bergamo  91", "BI Biella  92", "BO Bologna  95", "BZ Bolzano  99", "BS Brescia  98", "BR Brindisi  97", "CA Cagliari 101", "CS Caltanisseta 105", "CB Campobasso 102", "CE Caserta 103", "CT Catania 112", "CZ Catanzaro 113", "CH Chieti 104", "CO Como 106", "CS Cosenza 110", "CR Cremona 109", "KR Crotone 126", "CN Cuneo 107", "EN Enna 114", "FE Ferrara 116", "FI Firenze 118", "FG Foggia 117", "FC Forli-Cesena 115", "FO Forli 119", "FR Frosinone 120", "GE Genova 121", "GO Gorizia 122", "GR Grosseto 123", "IM Imperia 124", "IS Isernia 125", "SP La Spezia 181", "LT Latina 131", "LE Lecce 128", "LC Lecco 127", "LI Livorno 129", "LO Lodi 130", "LU Lucca 132", "MC Macerata 133", "MN Mantova 139", "MS Massa 143", "MT Matera 145", "ME Messina 142", "MI Milano 137", "MO Modena 134", "NA Napoli 146", "NO Novara 147", "NU Nuoro 148", "OR Oristano 150", "PD Padova 153", "PA Palermo 157", "PR Parma 161", "PV Pavia 166", "PG Perugia 155", "PS Pesaro 162", "PU Pesaro E Urbino 165", "PE Pescara 163", "PC Piacenza 152", "PI Pisa 156", "PT Pistoia 164", "PN Pordenone 158", "PZ Potenza 167", "PO Prato 159", "RG Ragusa 171", "RA Ravenna 168", "RC Reggio Calabria 169", "RE Reggio Emilia 170", "RN Rimini 174"}
    Public RegionIT2() As String = {"RM Roma 173", "RO Rovigo 175", "SA Salemo 177", "SM San Marino 179", "SS Sassari 184", "SV Savona 185", "SI Siena 178", "SR Siracusa 183", "SO Sondrio 180", "TA Taranto 186", "TE Teramo 187", "TR Terni 191", "TO Torino 189", "TP Trapani 190", "TN Trento 192", "TV Treviso 194", "TS Trieste 193", "UD Udine 195", "VA Varese 202", "VE Venezia 199", "VB Verbania 197", "VC Vercelli 198", "VR Verona 201", "VV Vibo Valentia 205", "VI Vicenza 200", "VT Viterbo 204"}
    Public RegionJP() As String = {"AI Aichi - ken 206", "AK Akita - ken 207", "AM Aomori - ken 208", "CB Chiba - ken 209", "EH Ehime - ken 210", "FU Fukui - ken 213", "FA Fukuoka - ken 211", "FK Fukushima - ken 212", "GF Gifu - ken 214", "GN Gunma - ken 215", "HR Hiroshima - ken 218", "HK Hokkaido 217", "HG Hyogo - ken 216", "IB Ibaraki - ken 219", "IS Ishikawa - ken 220", "IW Iwate - ken 221", "KW Kagawa - ken 228", "KS Kagoshima - ken 226", "KG Kanagawa - ken 223", "KC Kochi - ken", "KM Kumamoto - ken 224", "KT Kyoto - fu 227", "ME Mie - ken 229", "MI Miyagi - ken 230", "MZ Miyazaki - ken 231", "NA Nagano - ken 232", "NK Nagasaki - ken 234", "NR Nara - ken 235", "NG Niigata - ken 233", "OT Oita - ken 238", "OK Okayama - ken 236", "KN Okinawa - ken 225", "OS Osaka - fu 237", "SA Saga - ken 239", "ST Saitama - ken 242", "SG Shiga - ken 240", "SM Shimane - ken 241", "SZ Shizuoka - ken 243", "TC Tochigi - ken 244", "TS Tokushima - ken 247", "TK Tokyo - to 245", "TO Tottori - ken 246", "TY Toyama - ken 248", "WK Wakayama - ken 249", "YG Yamagata - ken 251", "YC Yamaguchi - ken 250", "YM Yamanashi - ken 252"}
    Public RegionMX() As String = {"BN Baja California Norte 254", "BS Baja California Sur 255", "CA Campeche 256", "CU Culiacan 257", "DF Mexico, D.F. 258", "JA Jalisco 259", "MO Morelos 260", "NL Nuevo Leon 261", "PU Puebla 262", "TA Tabasco 263", "VC Veracruz 264", "YU Yucatan 265"}
    ''' <summary>
    ''' Entries are ordered by name, not by their trailing numbers, for example AL Alabama 268 comes
    ''' before AK Alaska 267, so finding an entry by number means scanning the whole array.
    ''' </summary>
    Public RegionUS() As String = {"AE AE 266", "AL Alabama 268", "AK Alaska 267", "AP AP 269", "AZ Arizona 271", "AR Arkansas 270", "CA California 272", "CO Colorado 273", "CT Connecticut 274", "DE Delaware 276", "DC District of Columbia 275", "FL Florida 277", "GA Georgia 278", "GU Guam 279", "HI Hawaii 280", "ID Idaho 282", "IL Illinois 283", "IN Indiana 284", "IA Iowa 281", "KS Kansas 285", "KY Kentucky 286", "LA Louisiana 287", "ME Maine 290", "MD Maryland 289", "MA Massachusetts 288", "MI Michigan 291", "MN Minnesota 292", "MS Mississippi 294", "MO Missouri 293", "MT Montana 295", "NE Nebraska 298", "NV Nevada 302", "NH New Hampshire 299", "NJ New Jersey 300", "NM New Mexico 301", "NY New York 303", "NC North Carolina 296", "ND North Dakota 297", "OH Ohio 304", "OK Oklahoma 305", "OR Oregon 306", "PA Pennsylvania 307", "PR Puerto Rico 308", "RI Rhode Island 309", "SC South Carolina 310", "SD South Dakota 311", "TN Tennessee 312", "TX Texas 313", "UT Utah 314", "VT Vermont 316", "VA Virginia 315", "WA Washington 317", "WV West Virginia 319", "WI Wisconsin 318", "WY Wyoming 320"}
End Module
