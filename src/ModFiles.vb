Option Strict Off
Option Explicit On

''' <summary>
''' The event's files on disk (FO, players, teams, matches, opponents, pods, prizes) and the counters kept from them.
''' Every file of event slot nx is swissdir & strTourns(nx) & a number (first). 301 holds the FO record on
''' its first line, its fields in the order of EventData joined by tabs (frmTournaments lists events from
''' that line), then one line each of dciFormat, sTable and TimeStampPair for rounds 0 to MaxRounds.
''' 302 (players), 307 (teams) and 317 (penalties) hold one record a line, its fields in the order of
''' its structure joined by tabs, as frmPlayerEntry and frmProlong write them. 303 and 304 hold, for
''' each match slot and each stored round, "round, match, a, b, score a, score b, draws"; 305 and 306
''' for each player or team and each stored round "round, opponent, points" (frmMatchResults reads
''' them); 308 a line of PodSize + 1 values a pod; 319 one prize a line.
''' </summary>
Module ModFiles

    Public Sub first()
        Dim b As String = swissdir & strTourns(nx)
        filefast(nx) = b & "301.dat" : filedelt(nx) = b & "302.dat" : filekamp(nx) = b & "303.dat"
        filetkamp(nx) = b & "304.dat" : fileskem(nx) = b & "305.dat" : filetskem(nx) = b & "306.dat"
        fileteam(nx) = b & "307.dat" : filepod(nx) = b & "308.dat" : fileselim(nx) = b & "309.dat"
        filejudge(nx) = b & "310.dat" : filealert(nx) = b & "311.dat" : FileFinish(nx) = b & "312.dat"
        FileRisk(nx) = b & "313.dat" : FileRisk2(nx) = b & "314.dat" : filelog(nx) = b & "315.txt"
        fileFNR(nx) = b & "316.dat" : filewarn(nx) = b & "317.dat" : fileseat(nx) = b & "318.txt"
        fileEvPrizes(nx) = b & "319.dat" : fileNotePad(nx) = b & "323.txt" : fileRatings(nx) = b & "327.dat"
    End Sub

    ''' <summary>
    ''' Empties slot nx and the current event's players, teams, penalties and prizes, as before a
    ''' close.
    ''' </summary>
    Public Sub ResetEverything()
        Dim r As Integer
        FO(nx) = New EventData
        asp(nx) = 0 : Aktive(nx) = 0 : Taktive(nx) = 0 : Enrolled(nx) = 0
        PreRegistered(nx) = 0 : Pteams(nx) = 0 : selimasp(nx) = 0
        For r = 0 To MaxRounds
            dciFormat(nx, r) = 0 : sTable(nx, r) = 0 : TimeStampPair(nx, r) = Nothing
        Next
        ClearSlot(Matches) : ClearSlot(TMatches) : ClearSlot(Oppon) : ClearSlot(Toppon)
        ClearSlot(Pod) : ClearSlot(selim) : ClearSlot(SMA)
        Array.Clear(Players, 0, Players.Length) : Array.Clear(Team, 0, Team.Length)
        ReDim Warning(0)
        ReDim EvPrizes(2)
    End Sub

    Public Sub LoadFO()
        Dim f As Integer = FreeFile()
        Dim k, r As Integer
        Dim s As String
        Dim v() As String
        FileOpen(f, filefast(nx), OpenMode.Input)
        FO(nx) = ReadRecord(Of EventData)(LineInput(f))
        ' Lines 2 to 4: dciFormat, sTable and TimeStampPair.
        For k = 1 To 3
            If EOF(f) Then v = New String() {} Else v = LineInput(f).Split(vbTab)
            For r = 0 To MaxRounds
                If r <= UBound(v) Then s = v(r) Else s = ""
                Select Case k
                    Case 1 : dciFormat(nx, r) = CInt(Val(s))
                    Case 2 : sTable(nx, r) = CInt(Val(s))
                    Case 3 : TimeStampPair(nx, r) = s
                End Select
            Next
        Next
        FileClose(f)
    End Sub

    Public Sub SaveFO()
        Dim f As Integer = FreeFile()
        Dim r As Integer
        Dim a(MaxRounds), b(MaxRounds), c(MaxRounds) As String
        For r = 0 To MaxRounds
            a(r) = CStr(dciFormat(nx, r)) : b(r) = CStr(sTable(nx, r)) : c(r) = TimeStampPair(nx, r)
        Next
        FileOpen(f, filefast(nx), OpenMode.Output)
        PrintLine(f, RecordLine(FO(nx)))
        PrintLine(f, String.Join(vbTab, a))
        PrintLine(f, String.Join(vbTab, b))
        PrintLine(f, String.Join(vbTab, c))
        FileClose(f)
    End Sub

    ''' <summary>
    ''' Reads the players (302) into Players(1 to asp(nx)) and their penalties (317) into Warning(1
    ''' to n) with one empty slot after them, the ratings file (327) into Ratings and the alert list
    ''' (311) into AP, then counts the players.
    ''' </summary>
    Public Sub LoadPlayers()
        Dim n As Integer
        Array.Clear(Players, 0, Players.Length)
        For Each s As String In ReadLines(filedelt(nx))
            If n = UBound(Players) Then Exit For
            n += 1
            Players(n) = ReadRecord(Of person)(s)
        Next
        asp(nx) = n
        n = 0
        ReDim Warning(0)
        For Each s As String In ReadLines(filewarn(nx))
            n += 1
            ReDim Preserve Warning(n + 1)
            Warning(n) = ReadRecord(Of penalty)(s)
        Next
        ReDim Ratings(2)
        If IO.File.Exists(fileRatings(nx)) Then frmNetworkManager.PopulateRatings2()
        frmCellPhone.LoadAP()
        Count_Players()
    End Sub

    Public Sub SavePlayers()
        Dim f As Integer = FreeFile()
        FileOpen(f, filedelt(nx), OpenMode.Output)
        For i As Integer = 1 To asp(nx)
            PrintLine(f, RecordLine(Players(i)))
        Next
        FileClose(f)
    End Sub

    ''' <summary>
    ''' Reads the teams (307) into Team(1 to FO(nx).teams); the count is the number of records.
    ''' </summary>
    Public Sub LoadTeams()
        Dim n As Integer
        Array.Clear(Team, 0, Team.Length)
        For Each s As String In ReadLines(fileteam(nx))
            If n = UBound(Team) Then Exit For
            n += 1
            Team(n) = ReadRecord(Of TeamData)(s)
        Next
        FO(nx).teams = n
        count_teams()
    End Sub

    Public Sub SaveTeams()
        Dim f As Integer = FreeFile()
        FileOpen(f, fileteam(nx), OpenMode.Output)
        For i As Integer = 1 To FO(nx).teams
            PrintLine(f, RecordLine(Team(i)))
        Next
        FileClose(f)
    End Sub

    Public Sub LoadMatches()
        ClearSlot(Matches)
        For Each v As Integer() In ReadBlocks(filekamp(nx), 7, UBound(Matches, 2))
            With Matches(nx, v(7), v(0))
                .match = v(1) : .a = v(2) : .b = v(3) : .da = v(4) : .db = v(5) : .dd = v(6)
            End With
        Next
        If Not FO(nx).Team Then Exit Sub
        ClearSlot(TMatches)
        For Each v As Integer() In ReadBlocks(filetkamp(nx), 7, UBound(TMatches, 2))
            With TMatches(nx, v(7), v(0))
                .match = v(1) : .a = v(2) : .b = v(3) : .ma = v(4) : .mb = v(5) : .md = v(6)
            End With
        Next
    End Sub

    ''' <summary>
    ''' Writes the match slots 1 to (entrants + 1) \ 2 of every round up to the last one that holds
    ''' a match.
    ''' </summary>
    Public Sub SaveMatches()
        Dim f, m, r, nm, nr As Integer
        nm = Math.Min((asp(nx) + 1) \ 2, UBound(Matches, 2))
        For r = 1 To MaxRounds
            For m = 1 To nm
                If Matches(nx, m, r).match <> 0 OrElse Matches(nx, m, r).a <> 0 OrElse Matches(nx, m, r).b <> 0 Then nr = r
            Next
        Next
        f = FreeFile()
        FileOpen(f, filekamp(nx), OpenMode.Output)
        For m = 1 To nm
            For r = 1 To nr
                With Matches(nx, m, r)
                    WriteLine(f, r, .match, .a, .b, .da, .db, .dd)
                End With
            Next
        Next
        FileClose(f)
        If Not FO(nx).Team Then Exit Sub
        nm = Math.Min((FO(nx).teams + 1) \ 2, UBound(TMatches, 2)) : nr = 0
        For r = 1 To MaxRounds
            For m = 1 To nm
                If TMatches(nx, m, r).match <> 0 OrElse TMatches(nx, m, r).a <> 0 OrElse TMatches(nx, m, r).b <> 0 Then nr = r
            Next
        Next
        f = FreeFile()
        FileOpen(f, filetkamp(nx), OpenMode.Output)
        For m = 1 To nm
            For r = 1 To nr
                With TMatches(nx, m, r)
                    WriteLine(f, r, .match, .a, .b, .ma, .mb, .md)
                End With
            Next
        Next
        FileClose(f)
    End Sub

    Public Sub LoadOpponents()
        ClearSlot(Oppon)
        For Each v As Integer() In ReadBlocks(fileskem(nx), 3, UBound(Oppon, 2))
            Oppon(nx, v(3), v(0)).opponent = v(1) : Oppon(nx, v(3), v(0)).points = v(2)
        Next
        If Not FO(nx).Team Then Exit Sub
        ClearSlot(Toppon)
        For Each v As Integer() In ReadBlocks(filetskem(nx), 3, UBound(Toppon, 2))
            Toppon(nx, v(3), v(0)).opponent = v(1) : Toppon(nx, v(3), v(0)).points = v(2)
        Next
    End Sub

    ''' <summary>
    ''' Writes for every player (and team) the rounds up to the last one in which any of them has an
    ''' opponent or points.
    ''' </summary>
    Public Sub SaveOpponents()
        Dim f, p, r, np, nr As Integer
        np = Math.Min(asp(nx), UBound(Oppon, 2))
        For r = 1 To MaxRounds
            For p = 1 To np
                If Oppon(nx, p, r).opponent <> 0 OrElse Oppon(nx, p, r).points <> 0 Then nr = r
            Next
        Next
        f = FreeFile()
        FileOpen(f, fileskem(nx), OpenMode.Output)
        For p = 1 To np
            For r = 1 To nr
                WriteLine(f, r, Oppon(nx, p, r).opponent, Oppon(nx, p, r).points)
            Next
        Next
        FileClose(f)
        If Not FO(nx).Team Then Exit Sub
        np = Math.Min(FO(nx).teams, UBound(Toppon, 2)) : nr = 0
        For r = 1 To MaxRounds
            For p = 1 To np
                If Toppon(nx, p, r).opponent <> 0 OrElse Toppon(nx, p, r).points <> 0 Then nr = r
            Next
        Next
        f = FreeFile()
        FileOpen(f, filetskem(nx), OpenMode.Output)
        For p = 1 To np
            For r = 1 To nr
                WriteLine(f, r, Toppon(nx, p, r).opponent, Toppon(nx, p, r).points)
            Next
        Next
        FileClose(f)
    End Sub

    ''' <summary>
    ''' Reads pods 1 to FO(nx).pods from the pod file; pods the file lacks stay empty.
    ''' </summary>
    Public Sub LoadPods()
        Dim f, p, j As Integer
        ClearSlot(Pod)
        If Not IO.File.Exists(filepod(nx)) Then Exit Sub
        f = FreeFile()
        FileOpen(f, filepod(nx), OpenMode.Input)
        Do While Not EOF(f) AndAlso p < Math.Min(FO(nx).pods, UBound(Pod, 2))
            p += 1
            For j = 1 To PodSize + 1
                Input(f, Pod(nx, p, j))
            Next
        Loop
        FileClose(f)
    End Sub

    Public Sub SavePods()
        Dim f As Integer = FreeFile()
        Dim v(PodSize) As Object
        FileOpen(f, filepod(nx), OpenMode.Output)
        For p As Integer = 1 To Math.Min(FO(nx).pods, UBound(Pod, 2))
            For j As Integer = 1 To PodSize + 1
                v(j - 1) = Pod(nx, p, j)
            Next
            WriteLine(f, v)
        Next
        FileClose(f)
    End Sub

    ''' <summary>
    ''' Reads the event's prizes into EvPrizes(1 to n), with one empty slot after them; without
    ''' prizes EvPrizes gets the empty size 2 (frmPrizes.MakeEVprizes).
    ''' </summary>
    Public Sub LoadEventPrizes()
        Dim f, n As Integer
        ReDim EvPrizes(2)
        If Not IO.File.Exists(fileEvPrizes(nx)) Then Exit Sub
        f = FreeFile()
        FileOpen(f, fileEvPrizes(nx), OpenMode.Input)
        Do While Not EOF(f)
            n += 1
            If n + 1 > UBound(EvPrizes) Then ReDim Preserve EvPrizes(n + 1)
            With EvPrizes(n)
                Input(f, .pin) : Input(f, .code) : Input(f, .PrizeName) : Input(f, .pnr) : Input(f, .RankingValue) : Input(f, .Round)
            End With
        Loop
        FileClose(f)
    End Sub

    ''' <summary>
    ''' Aktive: enrolled players still playing (Status 0); Enrolled: enrolled players not deleted;
    ''' PreRegistered: players registered but not yet enrolled.
    ''' </summary>
    Public Sub Count_Players()
        Dim a, e, p As Integer
        For i As Integer = 1 To asp(nx)
            With Players(i)
                If .Enrolled = 1 AndAlso .Status = 0 Then a += 1
                If .Enrolled = 1 AndAlso .Status < 99 Then e += 1
                If .Enrolled = 0 AndAlso .Status = 0 Then p += 1
            End With
        Next
        Aktive(nx) = a : Enrolled(nx) = e : PreRegistered(nx) = p
    End Sub

    ''' <summary>
    ''' Taktive: enrolled teams still playing; Pteams: teams registered but not yet enrolled.
    ''' </summary>
    Public Sub count_teams()
        Dim a, p As Integer
        For i As Integer = 1 To FO(nx).teams
            If Team(i).enrolled = 1 AndAlso Team(i).Status = 0 Then a += 1
            If Team(i).enrolled = 0 AndAlso Team(i).Status = 0 Then p += 1
        Next
        Taktive(nx) = a : Pteams(nx) = p
    End Sub

    ''' <summary>
    ''' Shows the status window (fStatus) with the current event's rounds and counts.
    ''' </summary>
    Public Sub OpdatStatus()
        If nx = 0 OrElse Goodbye Then Exit Sub
        Count_Players()
        If FO(nx).Team Then count_teams()
        If fStatus Is Nothing Then fStatus = New frmStatus : fStatus.MdiParent = H1
        Dim s As String = FO(nx).ident & "  " & FO(nx).event_name & vbCrLf & format_name2(FO(nx).format) & vbCrLf & vbCrLf
        s &= langL(2110, 1) & " " & FO(nx).kampf & " / " & FO(nx).ar & "   (" & langL(2111, 1) & " " & FO(nx).program & ")" & vbCrLf
        s &= langL(2112, 1) & " " & Aktive(nx) & "   " & langL(2113, 1) & " " & Enrolled(nx) & "   " & langL(2114, 1) & " " & PreRegistered(nx)
        If FO(nx).Team Then s &= vbCrLf & langL(2115, 1) & " " & Taktive(nx) & " / " & FO(nx).teams
        fStatus.Label1.Text = s
        fStatus.Text = FO(nx).ident
        fStatus.Show()
    End Sub

    ''' <summary>
    ''' Fills Lkoder(1 to LkoderN, 1 to 4) with the countries: 1 the two-letter code, 2 the
    ''' three-letter code, 3 the region tag (none here, so FindCountryValue gives 1), 4 the name, from
    ''' ISO 3166-1 as Debian's iso-codes has it. CountryList holds the two-letter codes.
    ''' </summary>
    Public Sub SetCountryCodes()
        LkoderN = CountryTable.Length
        ReDim Lkoder(LkoderN + 1, 4)
        CountryList = ""
        For i As Integer = 1 To LkoderN
            Lkoder(i, 1) = Mid(CountryTable(i - 1), 1, 2)
            Lkoder(i, 2) = Mid(CountryTable(i - 1), 4, 3)
            Lkoder(i, 3) = "0"
            Lkoder(i, 4) = Mid(CountryTable(i - 1), 8)
            CountryList &= Lkoder(i, 1) & " "
        Next
    End Sub

    Private ReadOnly CountryTable() As String = { _
        "AD AND Andorra", "AE ARE United Arab Emirates", "AF AFG Afghanistan", _
        "AG ATG Antigua and Barbuda", "AI AIA Anguilla", "AL ALB Albania", "AM ARM Armenia", _
        "AO AGO Angola", "AQ ATA Antarctica", "AR ARG Argentina", "AS ASM American Samoa", _
        "AT AUT Austria", "AU AUS Australia", "AW ABW Aruba", "AX ALA Åland Islands", _
        "AZ AZE Azerbaijan", "BA BIH Bosnia and Herzegovina", "BB BRB Barbados", "BD BGD Bangladesh", _
        "BE BEL Belgium", "BF BFA Burkina Faso", "BG BGR Bulgaria", "BH BHR Bahrain", "BI BDI Burundi", _
        "BJ BEN Benin", "BL BLM Saint Barthélemy", "BM BMU Bermuda", "BN BRN Brunei Darussalam", _
        "BO BOL Bolivia", "BQ BES Bonaire, Sint Eustatius and Saba", "BR BRA Brazil", "BS BHS Bahamas", _
        "BT BTN Bhutan", "BV BVT Bouvet Island", "BW BWA Botswana", "BY BLR Belarus", "BZ BLZ Belize", _
        "CA CAN Canada", "CC CCK Cocos (Keeling) Islands", _
        "CD COD Congo, The Democratic Republic of the", "CF CAF Central African Republic", _
        "CG COG Congo", "CH CHE Switzerland", "CI CIV Côte d'Ivoire", "CK COK Cook Islands", _
        "CL CHL Chile", "CM CMR Cameroon", "CN CHN China", "CO COL Colombia", "CR CRI Costa Rica", _
        "CU CUB Cuba", "CV CPV Cabo Verde", "CW CUW Curaçao", "CX CXR Christmas Island", _
        "CY CYP Cyprus", "CZ CZE Czechia", "DE DEU Germany", "DJ DJI Djibouti", "DK DNK Denmark", _
        "DM DMA Dominica", "DO DOM Dominican Republic", "DZ DZA Algeria", "EC ECU Ecuador", _
        "EE EST Estonia", "EG EGY Egypt", "EH ESH Western Sahara", "ER ERI Eritrea", "ES ESP Spain", _
        "ET ETH Ethiopia", "FI FIN Finland", "FJ FJI Fiji", "FK FLK Falkland Islands (Malvinas)", _
        "FM FSM Micronesia, Federated States of", "FO FRO Faroe Islands", "FR FRA France", _
        "GA GAB Gabon", "GB GBR United Kingdom", "GD GRD Grenada", "GE GEO Georgia", _
        "GF GUF French Guiana", "GG GGY Guernsey", "GH GHA Ghana", "GI GIB Gibraltar", _
        "GL GRL Greenland", "GM GMB Gambia", "GN GIN Guinea", "GP GLP Guadeloupe", _
        "GQ GNQ Equatorial Guinea", "GR GRC Greece", _
        "GS SGS South Georgia and the South Sandwich Islands", "GT GTM Guatemala", "GU GUM Guam", _
        "GW GNB Guinea-Bissau", "GY GUY Guyana", "HK HKG Hong Kong", _
        "HM HMD Heard Island and McDonald Islands", "HN HND Honduras", "HR HRV Croatia", _
        "HT HTI Haiti", "HU HUN Hungary", "ID IDN Indonesia", "IE IRL Ireland", "IL ISR Israel", _
        "IM IMN Isle of Man", "IN IND India", "IO IOT British Indian Ocean Territory", "IQ IRQ Iraq", _
        "IR IRN Iran", "IS ISL Iceland", "IT ITA Italy", "JE JEY Jersey", "JM JAM Jamaica", _
        "JO JOR Jordan", "JP JPN Japan", "KE KEN Kenya", "KG KGZ Kyrgyzstan", "KH KHM Cambodia", _
        "KI KIR Kiribati", "KM COM Comoros", "KN KNA Saint Kitts and Nevis", "KP PRK North Korea", _
        "KR KOR South Korea", "KW KWT Kuwait", "KY CYM Cayman Islands", "KZ KAZ Kazakhstan", _
        "LA LAO Laos", "LB LBN Lebanon", "LC LCA Saint Lucia", "LI LIE Liechtenstein", _
        "LK LKA Sri Lanka", "LR LBR Liberia", "LS LSO Lesotho", "LT LTU Lithuania", _
        "LU LUX Luxembourg", "LV LVA Latvia", "LY LBY Libya", "MA MAR Morocco", "MC MCO Monaco", _
        "MD MDA Moldova", "ME MNE Montenegro", "MF MAF Saint Martin (French part)", _
        "MG MDG Madagascar", "MH MHL Marshall Islands", "MK MKD North Macedonia", "ML MLI Mali", _
        "MM MMR Myanmar", "MN MNG Mongolia", "MO MAC Macao", "MP MNP Northern Mariana Islands", _
        "MQ MTQ Martinique", "MR MRT Mauritania", "MS MSR Montserrat", "MT MLT Malta", _
        "MU MUS Mauritius", "MV MDV Maldives", "MW MWI Malawi", "MX MEX Mexico", "MY MYS Malaysia", _
        "MZ MOZ Mozambique", "NA NAM Namibia", "NC NCL New Caledonia", "NE NER Niger", _
        "NF NFK Norfolk Island", "NG NGA Nigeria", "NI NIC Nicaragua", "NL NLD Netherlands", _
        "NO NOR Norway", "NP NPL Nepal", "NR NRU Nauru", "NU NIU Niue", "NZ NZL New Zealand", _
        "OM OMN Oman", "PA PAN Panama", "PE PER Peru", "PF PYF French Polynesia", _
        "PG PNG Papua New Guinea", "PH PHL Philippines", "PK PAK Pakistan", "PL POL Poland", _
        "PM SPM Saint Pierre and Miquelon", "PN PCN Pitcairn", "PR PRI Puerto Rico", _
        "PS PSE Palestine, State of", "PT PRT Portugal", "PW PLW Palau", "PY PRY Paraguay", _
        "QA QAT Qatar", "RE REU Réunion", "RO ROU Romania", "RS SRB Serbia", _
        "RU RUS Russian Federation", "RW RWA Rwanda", "SA SAU Saudi Arabia", "SB SLB Solomon Islands", _
        "SC SYC Seychelles", "SD SDN Sudan", "SE SWE Sweden", "SG SGP Singapore", _
        "SH SHN Saint Helena, Ascension and Tristan da Cunha", "SI SVN Slovenia", _
        "SJ SJM Svalbard and Jan Mayen", "SK SVK Slovakia", "SL SLE Sierra Leone", "SM SMR San Marino", _
        "SN SEN Senegal", "SO SOM Somalia", "SR SUR Suriname", "SS SSD South Sudan", _
        "ST STP Sao Tome and Principe", "SV SLV El Salvador", "SX SXM Sint Maarten (Dutch part)", _
        "SY SYR Syria", "SZ SWZ Eswatini", "TC TCA Turks and Caicos Islands", "TD TCD Chad", _
        "TF ATF French Southern Territories", "TG TGO Togo", "TH THA Thailand", "TJ TJK Tajikistan", _
        "TK TKL Tokelau", "TL TLS Timor-Leste", "TM TKM Turkmenistan", "TN TUN Tunisia", _
        "TO TON Tonga", "TR TUR Türkiye", "TT TTO Trinidad and Tobago", "TV TUV Tuvalu", _
        "TW TWN Taiwan", "TZ TZA Tanzania", "UA UKR Ukraine", "UG UGA Uganda", _
        "UM UMI United States Minor Outlying Islands", "US USA United States", "UY URY Uruguay", _
        "UZ UZB Uzbekistan", "VA VAT Holy See (Vatican City State)", _
        "VC VCT Saint Vincent and the Grenadines", "VE VEN Venezuela", _
        "VG VGB Virgin Islands, British", "VI VIR Virgin Islands, U.S.", "VN VNM Vietnam", _
        "VU VUT Vanuatu", "WF WLF Wallis and Futuna", "WS WSM Samoa", "YE YEM Yemen", "YT MYT Mayotte", _
        "ZA ZAF South Africa", "ZM ZMB Zambia", "ZW ZWE Zimbabwe" _
    }

    ''' <summary>
    ''' The fields of a record structure in the order they are declared, which is their order in the
    ''' files.
    ''' </summary>
    Private Function RecordFields(ByVal t As Type) As Reflection.FieldInfo()
        Dim fs() As Reflection.FieldInfo = t.GetFields()
        Array.Sort(fs, Function(x, y) x.MetadataToken.CompareTo(y.MetadataToken))
        Return fs
    End Function

    ''' <summary>
    ''' A record's fields joined by tabs, in their declared order (SavePenalties uses it too).
    ''' </summary>
    Friend Function RecordLine(ByVal rec As Object) As String
        Dim fs() As Reflection.FieldInfo = RecordFields(rec.GetType())
        Dim v(UBound(fs)) As String
        For i As Integer = 0 To UBound(fs)
            v(i) = CStr(fs(i).GetValue(rec))
        Next
        Return String.Join(vbTab, v)
    End Function

    Private Function ReadRecord(Of T As Structure)(ByVal line As String) As T
        ' Typed ValueType, not Object: Visual Basic copies a boxed structure held in an Object
        ' whenever it passes it on, so SetValue would fill a copy.
        Dim rec As ValueType = New T
        Dim fs() As Reflection.FieldInfo = RecordFields(GetType(T))
        Dim v() As String = line.Split(vbTab)
        For i As Integer = 0 To Math.Min(UBound(v), UBound(fs))
            Select Case Type.GetTypeCode(fs(i).FieldType)
                Case TypeCode.String : fs(i).SetValue(rec, v(i))
                Case TypeCode.Boolean : fs(i).SetValue(rec, String.Compare(v(i), "True", True) = 0 OrElse Val(v(i)) <> 0)
                Case TypeCode.Int32 : fs(i).SetValue(rec, CInt(Val(v(i))))
                Case TypeCode.Int64 : fs(i).SetValue(rec, CLng(Val(v(i))))
            End Select
        Next
        Return DirectCast(rec, T)
    End Function

    ''' <summary>
    ''' The non-empty lines of a file; none when it does not exist.
    ''' </summary>
    Private Function ReadLines(ByVal fnavn As String) As List(Of String)
        Dim l As New List(Of String)
        If Not IO.File.Exists(fnavn) Then Return l
        Dim f As Integer = FreeFile()
        FileOpen(f, fnavn, OpenMode.Input)
        Do While Not EOF(f)
            Dim s As String = LineInput(f)
            If Len(s) > 0 Then l.Add(s)
        Loop
        FileClose(f)
        Return l
    End Function

    ''' <summary>
    ''' Reads records of n numbers whose first is the round, one block of rounds for each match
    ''' slot, player or team in turn: a round not above the one before starts the next block. Each
    ''' record gets its block number as element n; blocks past maxBlock and rounds past MaxRounds are
    ''' left out.
    ''' </summary>
    Private Function ReadBlocks(ByVal fnavn As String, ByVal n As Integer, ByVal maxBlock As Integer) As List(Of Integer())
        Dim l As New List(Of Integer())
        Dim f, b, last As Integer
        If Not IO.File.Exists(fnavn) Then Return l
        f = FreeFile()
        FileOpen(f, fnavn, OpenMode.Input)
        Do While Not EOF(f)
            Dim v(n) As Integer
            For i As Integer = 0 To n - 1
                Input(f, v(i))
            Next
            If b = 0 OrElse v(0) <= last Then b += 1
            last = v(0) : v(n) = b
            If b > maxBlock Then Exit Do
            If v(0) >= 1 AndAlso v(0) <= MaxRounds Then l.Add(v)
        Loop
        FileClose(f)
        Return l
    End Function

    ''' <summary>
    ''' Sets every element of slot nx (the first index) of a per-event array to its empty value.
    ''' </summary>
    Private Sub ClearSlot(ByVal a As Array)
        Dim n As Integer = a.Length \ a.GetLength(0)
        Array.Clear(a, nx * n, n)
    End Sub
End Module
