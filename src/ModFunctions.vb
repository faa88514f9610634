''' <summary>
''' Shared helper functions that read and interpret the program's global event state: the current
''' event's options in FO(nx), its player count asp(nx), and the Players, Team, Accum1, Games,
''' Tiebreakers, Lkoder and Region tables. Player ID numbers are checked and built with one
''' check-digit rule: CheckDigit and ValidPin verify it, and MakeDigit and MakeDigit2 prepend it.
''' Country lookups first call SetCountryCodes when CountryList is still shorter than two
''' characters, so Lkoder is loaded before any of them scans it. Tiebreaker codes 10 to 24 select
''' fields of Accum1, Players or Team, either as numbers or as fixed-width strings. Other functions
''' build display and transfer text: masked IDs, dates, timestamps, XML character references and
''' accent-free text for phone messages.
''' </summary>
Module ModFunctions

    ''' <summary>
    ''' Returns a display form of an ID number that is 13 characters wide for the masked cases. Ten
    ''' digits give " 0000-000-000", for example 1234567890 becomes " 1234-567-890". Eight digits
    ''' give "   00-000-000", for example 12345678 becomes "   12-345-678". Any other length comes
    ''' back as plain digits. Errors are skipped by On Error Resume Next.
    ''' </summary>
    Public Function PINmask(ByVal pin As Int64, ByVal pix As Integer) As String
        'Ontag nul gebruik - 26/sep/2012
        On Error Resume Next
        Dim s As String = pin.ToString().Trim()
        If Len(s) = 10 Then
            If IsNumeric(s) Then
                Return Format$(pin, " 0000-000-000")
            Else
                Return pin.ToString()
            End If
        ElseIf Len(s) = 8 Then
            If IsNumeric(s) Then
                Return Format$(pin, "   00-000-000")
            Else
                Return pin.ToString()
            End If
        Else
            ' ID 1 marks an anonymous entry. When a player index is given, that player's JOEnumber
            ' is shown instead, right-aligned in 13 characters to line up with the masked IDs.
            If pin = 1 Then
                If pix > 0 Then
                    Return String.Format("{0,13}", Players(pix).JOEnumber)
                Else
                    Return pin.ToString()
                End If
            Else
                Return pin.ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' Maps a trimmed code to an age-group number: JS1 gives 3, JS2 gives 2, JS3 gives 1 and JS4
    ''' gives 0. Codes of the wrong length and unknown codes give 3. The match is on the exact text.
    ''' </summary>
    Public Function FindJSSagegroup(ByVal pcc As String) As Integer
        Dim fjsg As Integer
        'Nul tolerance - 26/sep/2012
        On Error Resume Next

        ' When the current event has no JSS option, fjsg is still at its default, so the result is
        ' 0 whatever the code is.
        If Not FO(nx).JSS Then Return fjsg

        pcc = pcc.Trim
        If Len(pcc) <> 3 Then
            fjsg = 3
            Return fjsg
        End If

        Select Case pcc
            Case "JS1" : fjsg = 3
            Case "JS2" : fjsg = 2
            Case "JS3" : fjsg = 1
            Case "JS4" : fjsg = 0
            Case Else
                fjsg = 3
        End Select
        Return fjsg
    End Function

    ''' <summary>
    ''' Turns "MM/DD/YY" into "Mon D, 20YY" by reading fixed character positions. For example
    ''' "03/07/12" becomes "Mar 7, 2012". The day is not zero-padded because it goes through an
    ''' Integer.
    ''' </summary>
    Public Function ConvertDCIdate(ByVal melvatiaDate As String) As String
        Dim rval As String
        Dim d As Integer, m As Integer, y As Integer
        Dim s As String

        s = melvatiaDate  'standard format is MM/DD/YY
        m = Val(Mid$(s, 1, 2))
        d = Val(Mid$(s, 4, 2))
        ' Two-digit years are always placed in the 2000s.
        y = 2000 + Val(Mid$(s, 7, 2))

        Select Case m
            Case 1 : rval = "Jan"
            Case 2 : rval = "Feb"
            Case 3 : rval = "Mar"
            Case 4 : rval = "Apr"
            Case 5 : rval = "May"
            Case 6 : rval = "Jun"
            Case 7 : rval = "Jul"
            Case 8 : rval = "Aug"
            Case 9 : rval = "Sep"
            Case 10 : rval = "Oct"
            Case 11 : rval = "Nov"
            Case 12 : rval = "Dec"
            ' Any month value outside 1 to 12, including text that Val reads as 0, also yields
            ' "Dec".
            Case Else : rval = "Dec"
        End Select
        rval += " " + d.ToString + ", " + y.ToString
        Return rval
    End Function

    ''' <summary>
    ''' Checks an "MM/DD/YY" event date without short-circuiting, so every test runs and any failure
    ''' clears bvalid. Required: 8 characters after trimming, slashes at positions 3 and 6, month 1
    ''' to 12, year 03 to 50 and day at least 1. The day must also be within the month's length.
    ''' </summary>
    Public Function ValidEventDate(ByVal ed As String) As Boolean
        Dim bvalid As Boolean = True
        Dim s As String = ed.Trim

        If Len(s) <> 8 Then bvalid = False
        If Not (Mid$(s, 3, 1) = "/" AndAlso Mid$(s, 6, 1) = "/") Then bvalid = False
        If (Val(Mid$(s, 1, 2)) < 1 OrElse Val(Mid$(s, 1, 2)) > 12) Then bvalid = False
        ' Only two-digit years from 03 to 50 are accepted. For example "01/15/02" fails here even
        ' though its month and day are valid.
        If Val(Mid$(s, 7, 2)) < 3 OrElse Val(Mid$(s, 7, 2)) > 50 Then bvalid = False
        If Val(Mid$(s, 4, 2)) < 1 Then bvalid = False

        'test days
        Select Case Val(Mid$(s, 1, 2))
            ' February allows 29 days in every year, so "02/29/13" passes. "02/30/13" and
            ' "04/31/10" fail. When the month is out of range, no case applies, but bvalid is
            ' already False.
            Case 1, 3, 5, 7, 8, 10, 12
                If Val(Mid$(s, 4, 2)) > 31 Then bvalid = False
            Case 2
                If Val(Mid$(s, 4, 2)) > 29 Then bvalid = False
            Case 4, 6, 9, 11
                If Val(Mid$(s, 4, 2)) > 30 Then bvalid = False
        End Select

        If bvalid = False Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Looks up a region code in the region array of the given country. Each entry's first three
    ''' characters, with trailing spaces trimmed, are compared to rg without regard to case.
    ''' Countries without a region array are accepted whatever rg is.
    ''' </summary>
    Public Function ValidRegion(ByVal ctr As String, ByVal rg As String) As Boolean
        Dim n As Integer
        Dim bRGOK As Boolean = False

        'Check allowable values for 3 digits across array in choosen country
        Select Case ctr
            Case "AU"
                For n = 0 To UBound(RegionAU)
                    If String.Compare(Mid(RegionAU(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        bRGOK = True
                        Exit For
                    End If
                Next
            Case "CA"
                For n = 0 To UBound(RegionCA)
                    If String.Compare(Mid(RegionCA(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        bRGOK = True
                        Exit For
                    End If
                Next
            Case "CN"
                For n = 0 To UBound(RegionCN)
                    If String.Compare(Mid(RegionCN(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        bRGOK = True
                        Exit For
                    End If
                Next
            Case "FR"
                For n = 0 To UBound(RegionFR)
                    If String.Compare(Mid(RegionFR(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        bRGOK = True
                        Exit For
                    End If
                Next
            Case "DE"
                For n = 0 To UBound(RegionDE)
                    If String.Compare(Mid(RegionDE(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        bRGOK = True
                        Exit For
                    End If
                Next
            Case "IT"
                For n = 0 To UBound(RegionIT)
                    If String.Compare(Mid(RegionIT(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        bRGOK = True
                        Exit For
                    End If
                Next
                'Original array might be a separate group of valid entries
                If Not bRGOK Then
                    ' Italy has a second array, which is searched only when the first one has no
                    ' match.
                    For n = 0 To UBound(RegionIT2)
                        If String.Compare(Mid(RegionIT2(n), 1, 3).TrimEnd, rg, True) = 0 Then
                            bRGOK = True
                            Exit For
                        End If
                    Next
                End If
            Case "JP"
                For n = 0 To UBound(RegionJP)
                    If String.Compare(Mid(RegionJP(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        bRGOK = True
                        Exit For
                    End If
                Next
            Case "MX"
                For n = 0 To UBound(RegionMX)
                    If String.Compare(Mid(RegionMX(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        bRGOK = True
                        Exit For
                    End If
                Next
            Case "US"
                For n = 0 To UBound(RegionUS)
                    If String.Compare(Mid(RegionUS(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        bRGOK = True
                        Exit For
                    End If
                Next
            ' Unlisted country codes skip the region check entirely and count as valid.
            Case Else
                bRGOK = True
        End Select
        If bRGOK Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the number in column 3 of the Lkoder row whose column 1 matches the country code,
    ''' ignoring case. The country list is loaded on demand first.
    ''' </summary>
    Public Function FindCountryValue(ByVal ctr As String) As Integer
        Dim n As Integer
        Dim bCTOK As Boolean = False
        Dim rGid As Integer


        If Len(CountryList) < 2 Then SetCountryCodes()

        ' Rows run from 1 to UBound - 1, so row 0 and the last row are never compared. The same
        ' range is used by every Lkoder scan below.
        For n = 1 To UBound(Lkoder) - 1
            If String.Compare(Lkoder(n, 1), ctr, True) = 0 Then
                rGid = Val(Lkoder(n, 3))
                bCTOK = True
                Exit For
            End If
        Next


        ' An unknown country, or a row whose column 3 reads as 0, falls back to 1, so callers
        ' always get a value of at least 1.
        If bCTOK = False OrElse rGid = 0 Then
            rGid = 1
        End If

        Return rGid
    End Function

    ''' <summary>
    ''' Same lookup as ValidRegion, but it returns the number held in the last three characters of
    ''' the matching entry. For example, a trailing "045" gives 45.
    ''' </summary>
    Public Function FindRegionValue(ByVal ctr As String, ByVal rg As String) As Integer
        Dim n As Integer
        Dim rGid As Integer

        Select Case ctr
            Case "AU"
                For n = 0 To UBound(RegionAU)
                    If String.Compare(Mid(RegionAU(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        rGid = Val(Microsoft.VisualBasic.Right$(RegionAU(n), 3))
                        Exit For
                    End If
                Next
            Case "CA"
                For n = 0 To UBound(RegionCA)
                    If String.Compare(Mid(RegionCA(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        rGid = Val(Right$(RegionCA(n), 3))
                        Exit For
                    End If
                Next
            Case "CN"
                For n = 0 To UBound(RegionCN)
                    If String.Compare(Mid(RegionCN(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        rGid = Val(Right$(RegionCN(n), 3))
                        Exit For
                    End If
                Next
            Case "FR"
                For n = 0 To UBound(RegionFR)
                    If String.Compare(Mid(RegionFR(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        rGid = Val(Right$(RegionFR(n), 3))
                        Exit For
                    End If
                Next
            Case "DE"
                For n = 0 To UBound(RegionDE)
                    If String.Compare(Mid(RegionDE(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        rGid = Val(Right$(RegionDE(n), 3))
                        Exit For
                    End If
                Next
            Case "IT"
                For n = 0 To UBound(RegionIT)
                    If String.Compare(Mid(RegionIT(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        rGid = Val(Right$(RegionIT(n), 3))
                        Exit For
                    End If
                Next
                'Original array might be a separate group of valid entries
                If rGid = 0 Then
                    ' RegionIT2 is also consulted when an entry in RegionIT matched but its
                    ' trailing number was 0, because rGid = 0 is the only test here.
                    For n = 0 To UBound(RegionIT2)
                        If String.Compare(Mid(RegionIT2(n), 1, 3).TrimEnd, rg, True) = 0 Then
                            rGid = Val(Right$(RegionIT2(n), 3))
                            Exit For
                        End If
                    Next
                End If
            Case "JP"
                For n = 0 To UBound(RegionJP)
                    If String.Compare(Mid(RegionJP(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        rGid = Val(Right$(RegionJP(n), 3))
                        Exit For
                    End If
                Next
            Case "MX"
                For n = 0 To UBound(RegionMX)
                    If String.Compare(Mid(RegionMX(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        rGid = Val(Right$(RegionMX(n), 3))
                        Exit For
                    End If
                Next
            Case "US"
                For n = 0 To UBound(RegionUS)
                    If String.Compare(Mid(RegionUS(n), 1, 3).TrimEnd, rg, True) = 0 Then
                        rGid = Val(Right$(RegionUS(n), 3))
                        Exit For
                    End If
                Next
            Case Else
                rGid = 0
        End Select

        ' An unknown country, an unmatched region or a zero value all become 1, so the result is
        ' never 0.
        If rGid = 0 Then
            rGid = 1
        End If
        Return rGid
    End Function

    ''' <summary>
    ''' True when the code matches column 1 of a scanned Lkoder row, ignoring case. The list is
    ''' loaded on first use.
    ''' </summary>
    Public Function ValidCountry(ByVal ctr As String) As Boolean
        Dim n As Integer

        If Len(CountryList) < 2 Then SetCountryCodes()

        For n = 1 To UBound(Lkoder) - 1
            If String.Compare(ctr, Lkoder(n, 1), True) = 0 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns column 2 of the matching row. An unknown code is returned unchanged, so callers
    ''' cannot tell a miss from a match by the result alone.
    ''' </summary>
    Public Function FindCountry(ByVal ctr As String) As String
        Dim n As Integer
        'lkoder array 1)CountryCode 2)EntryText 3)RegionTag 4)DowloadFileString
        If Len(CountryList) < 2 Then SetCountryCodes()
        For n = 1 To UBound(Lkoder) - 1
            If String.Compare(ctr, Lkoder(n, 1), True) = 0 Then Return Lkoder(n, 2)
        Next
        Return ctr
    End Function

    ''' <summary>
    ''' Reverse lookup: it matches on column 2 and returns column 4, or the input unchanged when
    ''' nothing matches.
    ''' </summary>
    Public Function FindWorldsCountry(ByVal ctr As String) As String
        Dim n As Integer

        If Len(CountryList) < 2 Then SetCountryCodes()
        For n = 1 To UBound(Lkoder) - 1
            If String.Compare(ctr, Lkoder(n, 2), True) = 0 Then Return Lkoder(n, 4)
        Next
        Return ctr
    End Function

    ''' <summary>
    ''' Reverse lookup from column 2 back to the column 1 code. An unmatched input is returned as
    ''' given.
    ''' </summary>
    Public Function FindWorldsCountryShort(ByVal ctr As String) As String
        Dim n As Integer

        If Len(CountryList) < 2 Then SetCountryCodes()
        For n = 1 To UBound(Lkoder) - 1
            If String.Compare(ctr, Lkoder(n, 2), True) = 0 Then Return Lkoder(n, 1)
        Next
        Return ctr
    End Function

    ''' <summary>
    ''' Returns the Type of the first Games entry, from index 1 up, whose format equals gt. Returns
    ''' 0 when none does.
    ''' </summary>
    Public Function FindGameType(ByVal gt As Integer) As Integer
        Dim n As Integer
        For n = 1 To UBound(Games)
            If Games(n).format = gt Then Return Games(n).Type
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Returns the ShortName of the first Tiebreakers entry with this id, or a single space when
    ''' none matches.
    ''' </summary>
    Public Function FindTiebreakerShort(ByVal tb As Integer) As String
        'map code to structure
        Dim n As Integer
        For n = 1 To UBound(Tiebreakers)
            If Tiebreakers(n).id = tb Then
                Return Tiebreakers(n).ShortName
            End If
        Next
        Return " "
    End Function

    ''' <summary>
    ''' Same search as FindTiebreakerShort, returning LongName, with a single space for an unknown
    ''' id.
    ''' </summary>
    Public Function FindTiebreakerLong(ByVal tb As Integer) As String
        'map code to structure
        Dim n As Integer
        For n = 1 To UBound(Tiebreakers)
            If Tiebreakers(n).id = tb Then
                Return Tiebreakers(n).LongName
            End If
        Next
        Return " "
    End Function

    ''' <summary>
    ''' Returns the floating-point tiebreaker for codes 10 to 17 from the player's Accum1 entry.
    ''' Every other code gives 0, including the integer codes 18 to 24 handled by
    ''' FindTiebreakerValueI.
    ''' </summary>
    Public Function FindTiebreakerValueD(ByVal ix As Integer, ByVal tbk As Integer) As Double
        Dim v As Double
        Select Case tbk
            Case 10 : v = Accum1(ix).CMWP               'default CMWP ix= player item
            Case 11 : v = Accum1(ix).CGWP               'CGWP 
            Case 12 : v = Accum1(ix).OMWP               'OMWP
            Case 13 : v = Accum1(ix).OGWP               'OGWP
            Case 14 : v = Accum1(ix).OOMWP              'OOMWP 
            Case 15 : v = Accum1(ix).OOGWP              'OOGWP
            Case 16 : v = Accum1(ix).DOMWP              'DOMWP
            Case 17 : v = Accum1(ix).DCMWP              'DCMWP
            Case Else
                v = 0
        End Select
        Return v
    End Function

    ''' <summary>
    ''' Returns the integer tiebreaker for codes 18 to 24. Any other code gives 0.
    ''' </summary>
    Public Function FindTiebreakerValueI(ByVal ix As Integer, ByVal tbk As Integer) As Integer
        Dim v As Integer
        Select Case tbk
            Case 18 : v = Accum1(ix).DCS          'DCS ix = player item
            Case 19 : v = Accum1(ix).VictoryPoints 'REd pts
            Case 20 : v = Accum1(ix).VictoryPointsSummary 'Ed pts
            ' Codes 21 and 22 read ratings from Players, so ix must be a valid index into Players
            ' as well as Accum1.
            Case 21 : v = Players(ix).Rating1  'RtgT
            Case 22 : v = Players(ix).Rating2  'RtgN
            Case 23 : v = Accum1(ix).RoundScoreDifferential   'RSDF
            Case 24 : v = Accum1(ix).SummaryScoreDifferential 'TSDF
            Case Else
                v = 0
        End Select
        Return v
    End Function

    ''' <summary>
    ''' Builds a fixed-width text key for one tiebreaker, so that comparing keys as strings matches
    ''' comparing the values. Unknown codes give a single space.
    ''' </summary>
    Public Function FindTiebreakerValueString(ByVal n As Integer, ByVal tbk As Integer) As String
        'tbk = tiebreaker code
        'n = player pairsheet item
        Dim sValue As String = " "
        Select Case tbk
            Case 10 : sValue = Format(Accum1(n).CMWP, "000.0000")
            Case 11 : sValue = Format(Accum1(n).CGWP, "000.0000")
            Case 12 : sValue = Format(Accum1(n).OMWP, "000.0000")
            Case 13 : sValue = Format(Accum1(n).OGWP, "000.0000")
            Case 14 : sValue = Format(Accum1(n).OOMWP, "000.0000")
            Case 15 : sValue = Format(Accum1(n).OOGWP, "000.0000")
            Case 16 : sValue = Format(Accum1(n).DOMWP, "000.0000")
            Case 17 : sValue = Format(Accum1(n).DCMWP, "000.0000")
            Case 18 : sValue = Format(Accum1(n).DCS, "0")
            Case 19 : sValue = Format(Accum1(n).VictoryPoints, "00000")
            Case 20 : sValue = Format(Accum1(n).VictoryPointsSummary, "00000")
            Case 21
                ' Ratings are stored as 10000 minus the rating, so a higher rating gives a smaller
                ' string. For example 1650 becomes "08350" and 1800 becomes "08200". In team
                ' events the team's rating is used, with n taken as a team index.
                If Not FO(nx).Team Then sValue = Format(10000 - Players(n).Rating1, "00000") Else sValue = Format(10000 - Team(n).Rating1, "00000")
            Case 22
                If Not FO(nx).Team Then sValue = Format(10000 - Players(n).Rating2, "00000") Else sValue = Format(10000 - Team(n).Rating2, "00000")
            ' Adding 10000 moves negative differentials into positive five-digit text so that
            ' string order follows numeric order. For example -25 becomes "09975" and 40 becomes
            ' "10040".
            Case 23 : sValue = Format(10000 + Accum1(n).RoundScoreDifferential, "00000")
            Case 24 : sValue = Format(10000 + Accum1(n).SummaryScoreDifferential, "00000")
        End Select
        Return sValue
    End Function

    ''' <summary>
    ''' True when the first game record with this format uses rating code 21 or 22 in any of its
    ''' three tiebreaker slots. Returns False for a non-positive format or an unknown one.
    ''' </summary>
    Public Function RatingsActive(ByVal fmt As Integer) As Boolean
        Dim n, g As Integer
        If fmt > 0 Then
            For n = 1 To UBound(Games)
                If Games(n).format = fmt Then
                    'Game record found
                    g = n
                    ' The first matching record decides the result; later records with the same
                    ' format are never examined.
                    If Games(g).Tiebreaker1 = 21 OrElse _
                       Games(g).Tiebreaker1 = 22 Then Return True
                    If Games(g).Tiebreaker2 = 21 OrElse _
                       Games(g).Tiebreaker2 = 22 Then Return True
                    If Games(g).Tiebreaker3 = 21 OrElse _
                       Games(g).Tiebreaker3 = 22 Then Return True
                    Return False  'found game but no ratings active
                End If
            Next
            Return False
        Else
            'round fmt not found by caller -- shouldn't occur
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the index of the first player, from 1 to asp(nx), whose ID equals pin and whose
    ''' Enrolled value equals en. Returns 0 otherwise.
    ''' </summary>
    Public Function FindPlayerNumber(ByVal pin As Long, ByVal en As Integer) As Integer
        Dim n, limit As Integer
        ' Exit Function returns the Integer default 0 when the event has no players or the ID
        ' fails its check digit.
        If asp(nx) = 0 OrElse Not ValidPin(pin) Then Exit Function

        'the only way two players have the same pin is if only one is enrolled
        'To reduce search time, leave loop by limit
        limit = asp(nx)
        For n = 1 To limit
            If Players(n).Sanct = pin AndAlso _
               Players(n).Enrolled = en Then
                Return n
            End If
        Next
        Return 0  'should ONLY occur during early stages
    End Function

    ''' <summary>
    ''' Returns the first index in Games whose format equals fmt. Returns 0 for fmt 0 or when there
    ''' is no match, and Games(0) is never returned.
    ''' </summary>
    Public Function FindGameIndex(ByVal fmt As Integer) As Integer
        Dim n As Integer
        If fmt = 0 Then Return 0
        For n = 1 To UBound(Games)
            If Games(n).format = fmt Then Return n
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Replaces every double quote with a single quote. For example ab"c becomes ab'c.
    ''' </summary>
    Public Function tjek34(ByVal tekst34 As String) As String
        Dim tekst As String = tekst34
        tekst = Replace(tekst, """", "'")
        Return tekst
    End Function

    ''' <summary>
    ''' Computes one check character from a digit string. Each digit at 1-based position n is
    ''' weighted by aPrims12(n - 1). Characters that Val reads as 0 add nothing.
    ''' </summary>
    Public Function CheckDigit(ByVal sdigits As String) As String
        Dim n, sum As Integer

        For n = 1 To Len(sdigits)
            sum += Val(Mid$(sdigits, n, 1)) * aPrims12(n - 1)
        Next
        ' The weighted sum is mapped onto "1" to "9", so the check character is never "0". For
        ' example, a sum of 137 gives 137 \ 10 = 13, 13 Mod 9 = 4, and 4 + 49 = 53, which is "5".
        Return Chr((sum \ 10) Mod 9 + 49)
    End Function

    ''' <summary>
    ''' Accepts only IDs of 8 or 10 digits whose first digit equals the check digit computed from
    ''' the remaining digits.
    ''' </summary>
    Public Function ValidPin(ByVal pin As Long) As Boolean
        Dim s As String = pin.ToString.Trim
        Dim ckdig As String

        If Len(s) <> 10 AndAlso Len(s) <> 8 Then Return False

        ' Mid$ from position 2 drops the leading check digit, so the check covers 7 digits for an
        ' 8-digit ID and 9 digits for a 10-digit ID.
        ckdig = CheckDigit(Mid$(s, 2))
        If Mid$(s, 1, 1) = ckdig Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Pads the number to at least 7 digits and prepends a check digit weighted with aPrims8. For
    ''' example 42 becomes "0000042" before the digit is added.
    ''' </summary>
    Public Function MakeDigit(ByVal pin As Long) As Long
        Dim nxt As Integer, n As Integer
        Dim rpin As String = pin.ToString.Trim()

        rpin = Format(Val(rpin), "0000000")  '7 digits

        For n = 1 To Len(rpin)
            nxt += Val(Mid$(rpin, n, 1)) * aPrims8(n - 1)
        Next
        ' The check digit is at least "1", so the leading zeros of the padded part survive. A
        ' 7-digit body yields an 8-digit number.
        Return Val(Chr((nxt \ 10) Mod 9 + 49) & rpin)

    End Function

    ''' <summary>
    ''' Same as MakeDigit but pads to 9 digits and weights with aPrims12, giving a 10-digit number.
    ''' It uses the same weights and mapping that CheckDigit and ValidPin use.
    ''' </summary>
    Public Function MakeDigit2(ByVal pin As Long) As Long
        Dim nxt As Integer, n As Integer
        Dim rpin As String = pin.ToString.Trim()

        rpin = Format(Val(rpin), "000000000") '9 digits

        For n = 1 To Len(rpin)
            nxt += Val(Mid$(rpin, n, 1)) * aPrims12(n - 1)
        Next
        Return Val(Chr((nxt \ 10) Mod 9 + 49) & rpin)
    End Function


    ''' <summary>
    ''' Rejects a player ID that equals the event's organizer or head judge ID, showing a message.
    ''' Anonymous ID 1 is always accepted.
    ''' </summary>
    Public Function TjekOrganizers(ByVal pin As Long) As Boolean
        '//Used for control of players pin and organizers pin
        '////////////////////////////
        ' an Anon user has an ID of 1
        '////////////////////////////
        If pin = 1 Then Return True

        If pin = FO(nx).OrganizerPin OrElse _
           pin = FO(nx).HeadJudgePin Then
            MsgBox(langL(2061, 1), MsgBoxStyle.Information)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' True only when every active, enrolled player (status not 99, Enrolled = 1) has a 10-digit ID
    ''' that passes ValidPin.
    ''' </summary>
    Public Function AllPinsValid() As Boolean
        'Used to begin reporting for multiround event
        Dim n As Integer
        Dim ix As Integer = 0

        For n = 1 To asp(nx)   'find maxLevel of players in pairsheet
            If Players(n).Status <> 99 AndAlso Players(n).Enrolled = 1 Then
                If Not IsNumeric(Players(n).Sanct) Then
                    ix = 1
                ElseIf Len(Players(n).Sanct.ToString.Trim) <> 10 Then  ' need to account for extended ID's
                    ix = 1
                End If
                If ix = 0 Then  'Numeric and 10 chars
                    If Not ValidPin(Players(n).Sanct) Then ix = 1
                End If
            End If
            ' ix is never reset, so the first failing player ends the scan and decides the result.
            If ix > 0 Then Exit For
        Next
        If ix = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Looks for an active, enrolled player who already holds this ID. When one is found it beeps,
    ''' shows who has it, and returns that player's index. Returns 0 when no one holds it, and also
    ''' for ID 0 or 1, for an empty event, or when sanctioning is off.
    ''' </summary>
    Public Function LonelyPin(ByVal pin As Long) As Integer
        '//Used to locate single occurrence of department pin in pairsheet
        Dim n, dex As Integer
        Dim outstr As String

        'Nul tolerance - 26/sep/2012
        On Error Resume Next

        ' an Anon user has an ID of 1
        ' We do allow multiple instances of ID 1
        If pin = 1 OrElse pin = 0 Then
            'Item 1 = anon player, item 0 = none selected
            dex = 0
            Return dex
        End If

        ' The scan runs only for sanctioned events with at least one player. Otherwise 0 is
        ' returned below.
        If asp(nx) > 0 AndAlso FO(nx).sanct = True Then
            '// asp() count starts with 1
            For n = 1 To asp(nx)
                If Players(n).Sanct = pin Then
                    If Players(n).Status <> 99 AndAlso Players(n).Enrolled = 1 Then
                        System.Media.SystemSounds.Beep.Play()
                        ' With LV = 4 a language-specific word is appended after the ID; other
                        ' values of LV use the message text alone.
                        If LV <> 4 Then
                            outstr = langL(1002, 1) + vbCrLf & n & " " & Players(n).FullName & " (" & pin & ")"
                        Else
                            outstr = langL(1002, 1) + vbCrLf & n & " " & Players(n).FullName & " (" & pin & ") registriert."
                        End If
                        If FO(nx).Team Then
                            'Give indication of who passed this pin - they may not be in a team
                            If Players(n).Team > 0 AndAlso Players(n).Team <= FO(nx).teams Then
                                ' Team details are added only when the player's team number lies
                                ' from 1 to the event's team count, so Team() is never indexed
                                ' with 0 or a number beyond that count.
                                outstr += vbCrLf & langL(780, 1) + " " & Players(n).Team & " " & Team(Players(n).Team).TeamName
                            End If
                        End If
                        ' The message box is skipped while XMtest is set, but the beep still plays
                        ' and the index is still returned.
                        If Not XMtest Then MsgBox(outstr, MsgBoxStyle.Information)
                        dex = n
                        Return dex
                    End If
                End If
            Next
            dex = 0
            Return dex
        End If
        dex = 0
        Return dex
    End Function

    ''' <summary>
    ''' Same duplicate search as LonelyPin, but player pix itself is skipped, so a player being
    ''' edited is not reported against their own ID. A pix of 0 returns 0 at once, and the message
    ''' starts with the ID.
    ''' </summary>
    Public Function LonelyPinExcl(ByVal pin As Long, ByVal pix As Integer) As Integer
        '//Used to locate single occurrence of department pin in pairsheet
        'ignore tests as to the value of the PIN - previously validated by caller
        'Item 1 = anon player, item 0 = none selected
        Dim n, dex As Integer
        Dim outstr As String

        'Nul tolerance - 26/sep/2012
        On Error Resume Next

        ' an Anon user has an ID of 1
        ' We do allow multiple instances of ID 1
        If pin = 1 OrElse pin = 0 OrElse pix = 0 Then
            dex = 0
            Return dex
        End If

        If asp(nx) > 0 AndAlso FO(nx).sanct = True Then
            For n = 1 To asp(nx)
                If Players(n).Sanct = pin Then
                    ' The n <> pix test is what separates this search from LonelyPin; the status
                    ' and enrollment rules are the same.
                    If Players(n).Status <> 99 AndAlso Players(n).Enrolled = 1 AndAlso n <> pix Then
                        System.Media.SystemSounds.Beep.Play()
                        If LV <> 4 Then
                            outstr = pin & ": " + langL(1002, 1) + vbCrLf & n & " " & Players(n).FullName
                        Else
                            outstr = pin & ": " + langL(1002, 1) + vbCrLf & n & " " & Players(n).FullName & " registriert."
                        End If
                        If FO(nx).Team Then
                            'Give indication of who passed this pin - they may not be in a team
                            If Players(n).Team > 0 AndAlso Players(n).Team <= FO(nx).teams Then
                                outstr += vbCrLf & langL(780, 1) + " " & Players(n).Team & " " & Team(Players(n).Team).TeamName
                            End If
                        End If
                        If Not XMtest Then MsgBox(outstr, MsgBoxStyle.Information)
                        dex = n
                        Return dex
                    End If
                End If
            Next
            dex = 0
            Return dex
        End If
        dex = 0
        Return dex
    End Function

    ''' <summary>
    ''' True when an active, enrolled player holds the head judge's ID or the organizer's ID. Head
    ''' judge entries are checked first.
    ''' </summary>
    Public Function TjekOrgJudge() As Boolean
        '// Is there an enrolled judge that holds pin of organizer or hj
        Dim n As Integer

        'Nul tolerance - 26/sep/2012
        On Error Resume Next

        ' Returns False early for unsanctioned or empty events, or when all three stored IDs are
        ' not positive. SKpin appears only in this guard.
        If (FO(nx).sanct = False OrElse asp(nx) <= 0) OrElse _
           (FO(nx).OrganizerPin <= 0 AndAlso FO(nx).HeadJudgePin <= 0 AndAlso FO(nx).SKpin <= 0) Then
            Return False
        End If

        If FO(nx).HeadJudgePin > 0 Then
            For n = 1 To asp(nx)
                If Players(n).Status < 99 AndAlso _
                   FO(nx).HeadJudgePin = Players(n).Sanct AndAlso _
                   Players(n).Enrolled = 1 Then
                    Return True
                End If
            Next
        End If
        If FO(nx).OrganizerPin > 0 Then
            For n = 1 To asp(nx)
                If Players(n).Status < 99 AndAlso _
                   FO(nx).OrganizerPin = Players(n).Sanct AndAlso _
                   Players(n).Enrolled = 1 Then
                    Return True
                End If
            Next
        End If

        Return False  'no sponsor
    End Function

    ''' <summary>
    ''' Returns the FamilyName of the first game with this format code, or "Unsupported Game" when
    ''' none matches.
    ''' </summary>
    Public Function format_name(ByVal formatkode As Integer) As String
        'takes number and returns full gamename.
        Dim n As Integer

        'map code to structure
        For n = 1 To UBound(Games)
            If Games(n).format = formatkode Then
                Return Games(n).FamilyName
            End If
        Next

        Return "Unsupported Game"
    End Function

    ''' <summary>
    ''' Same search as format_name but returns GameName.
    ''' </summary>
    Public Function format_name2(ByVal formatkode As Integer) As String
        'takes number and returns full gamename.
        Dim n As Integer

        'map code to structure
        For n = 1 To UBound(Games)
            If Games(n).format = formatkode Then
                Return Games(n).GameName
            End If
        Next

        Return "Unsupported Game"
    End Function

    ''' <summary>
    ''' Formats a percentage-style value 9 characters wide with four decimals. For example 0.6543
    ''' becomes "   0.6543" and 45.5 becomes "  45.5000". Anything from 100 up is shown as "
    ''' 100.0000".
    ''' </summary>
    Public Function decimal4(ByVal digit As Double) As String
        'Converts to 0.0000
        'Nul tolerance - 26/sep/2012
        On Error Resume Next

        ' Zero gets its own branch; every value below 10 not equal to zero, negatives included,
        ' goes through the next branch.
        If digit = 0 Then
            Return "   0.0000"
        ElseIf digit < 10 Then
            Return "   " & Format(digit, "0.0000")
        ElseIf digit < 100 Then
            Return "  " & Format(digit, "00.0000")
        Else
            Return " 100.0000"
        End If
    End Function

    ''' <summary>
    ''' Returns column 2 of the Lkoder row whose column 1 matches, ignoring case, or "???" when none
    ''' does. Inputs shorter than 2 characters, including empty text, are returned unchanged before
    ''' the list is loaded.
    ''' </summary>
    Public Function Find3Letter(ByVal ctr As String) As String  '7/4/08
        Dim n As Integer
        Dim bCTOK As Boolean = False

        If Len(ctr) < 2 Then Return ctr

        If Len(CountryList) < 2 Then SetCountryCodes()

        For n = 1 To UBound(Lkoder) - 1
            If String.Compare(ctr, Lkoder(n, 1), True) = 0 Then
                ' Assigning to the function name and then using Exit Function is how the match is
                ' returned here.
                Find3Letter = Lkoder(n, 2)
                Exit Function
            End If
        Next
        If Not bCTOK Then
            Find3Letter = "???"
        End If

    End Function

    ''' <summary>
    ''' Replaces each comma with a space and trims both ends. For example "a,b " becomes "a b".
    ''' </summary>
    Public Function tjekComma(ByVal tekst34 As String) As String
        '//Mod player name at entry to remove embedded commas
        'Should no longer be necessary - 7/30/2009
        'Nul tolerance - 26/sep/2012
        Dim s As String
        Try
            s = tekst34
            s = Replace(s, ",", " ")
        Catch ex As Exception
        End Try

        Return s.Trim

    End Function
    'outputs editname.length characters
    Public Function EditPlayerCountryName(ByVal ix As Integer, ByVal eLen As Integer) As String

        ' When the event shows country codes, the name is cut to eLen characters and followed by "
        ' [" plus the Find3Letter result plus "]". Otherwise the full name is returned.
        If Not FO(nx).PlayerCountryCode Then
            Return Players(ix).FullName
        Else
            Return Mid(Players(ix).FullName, 1, eLen) & " [" & Find3Letter(Players(ix).CountryCode) & "]"
        End If

    End Function

    ''' <summary>
    ''' Decides from day counts whether pairing is allowed today. nd is how many days have passed
    ''' since pstart, and ld is how many days have passed since pEnd; either is negative when that
    ''' date lies in the future.
    ''' </summary>
    Public Function ValidPairingDate(ByVal pstart As Date, ByVal pEnd As Date) As Boolean
        Dim nd As Long
        Dim ld As Long
        nd = DateDiff(DateInterval.Day, pstart, Now)
        ld = DateDiff(DateInterval.Day, pEnd, Now)
        'today must start on or after start date
        If nd < 0 AndAlso ld < 0 Then
            ' False when both dates are still ahead, or when the start has passed and the end is
            ' at least one day back. For example, a start 3 days ago and an end tomorrow give nd =
            ' 3 and ld = -1, which returns True. The end day itself, where ld = 0, is still
            ' allowed.
            Return False
        ElseIf nd >= 0 AndAlso ld > 0 Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns the spaces needed to pad t to width L. For example L = 5 and "abc" give two spaces.
    ''' Returns "" when t is already L characters or longer.
    ''' </summary>
    Public Function SpaceSet(ByVal L As Integer, ByVal t As String) As String
        If Len(t) < L Then Return Space(L - Len(t))
        Return ""
    End Function

    ''' <summary>
    ''' Builds the opening of a message element, with attributes for id, carrier, phone, user id,
    ''' full name and a generation time. The element is left unclosed for the caller to finish. Any
    ''' error returns "".
    ''' </summary>
    Public Function CellPhoneString1(ByVal cmid As Int64, ByVal carr As String, ByVal numm As Int64, ByVal csanct As Int64, ByVal cfnavn As String, ByVal clnavn As String) As String
        On Error GoTo ErrorHandler

        Return ("<message id=""" & Format(cmid, "") & """ carrier=""" & carr & """ phone=""" & numm.ToString & """ userid=""" & csanct.ToString & """ username=""" & cfnavn & " " & clnavn & """ generated=""" & Format(Now, "yyyyMMdd") & " " & FormatDateTime(Now, DateFormat.LongTime) & """") 'end of 1st segment

' The Return above leaves the function first, so this label is reached only through On Error GoTo.
ErrorHandler:

        Return ("")

    End Function

    ''' <summary>
    ''' Replaces characters above code 127, and the backtick, with XML numeric character references.
    ''' Each pass of the outer loop restarts the inner scan at c after one replacement.
    ''' </summary>
    Public Function XMLConv(ByVal txt As String) As String
        'used in melvatiaTextStream

        On Error Resume Next

        Dim s As String = txt
        Dim p As Integer, c As Integer
        Dim MyX As String

        c = 1
        Do
            For p = c To Len(s)
                ' A backtick is ASCII, so it is tested separately to reach its own case below.
                If Asc(Mid(s, p, 1)) > 127 OrElse (Mid(s, p, 1)) = "`" Then
                    Select Case Mid(s, p, 1)
                        Case "é"
                            MyX = "&#233;"
                        Case "ë"
                            MyX = "&#235;"
                        Case "í"
                            MyX = "&#237;"

                        Case "À"
                            MyX = "&#192;"
                        Case "Â"
                            MyX = "&#194;"
                        Case "Ä"
                            MyX = "&#196;"
                        Case "Æ"
                            MyX = "&#198;"
                        Case "È"
                            MyX = "&#200;"
                        Case "Ê"
                            MyX = "&#202;"
                        Case "Ì"
                            MyX = "&#204;"
                        Case "Î"
                            MyX = "&#206;"
                        Case "Ð"
                            MyX = "&#208;"
                        Case "Ò"
                            MyX = "&#210;"
                        Case "Ô"
                            MyX = "&#212;"
                        Case "Ö"
                            MyX = "&#214;"
                        Case "Ø"
                            MyX = "&#216;"
                        Case "Ú"
                            MyX = "&#218;"
                        Case "Ü"
                            MyX = "&#220;"
                        Case "Þ"
                            MyX = "&#222;"
                        Case "à"
                            MyX = "&#224;"
                        Case "â"
                            MyX = "&#226;"
                        Case "ä"
                            MyX = "&#228;"
                        Case "æ"
                            MyX = "&#230;"
                        Case "è"
                            MyX = "&#232;"
                        Case "ê"
                            MyX = "&#234;"
                        Case "ì"
                            MyX = "&#236;"
                        Case "î"
                            MyX = "&#238;"
                        Case "ð"
                            MyX = "&#240;"
                        Case "ò"
                            MyX = "&#242;"
                        Case "ô"
                            MyX = "&#244;"
                        Case "ö"
                            MyX = "&#246;"
                        Case "ø"
                            MyX = "&#248;"
                        Case "ú"
                            MyX = "&#250;"
                        Case "ü"
                            MyX = "&#252;"
                        Case "þ"
                            MyX = "&#254;"

                        Case "Á"
                            MyX = "&#193;"
                        Case "Ã"
                            MyX = "&#195;"
                        Case "Å"
                            MyX = "&#197;"
                        Case "Ç"
                            MyX = "&#199;"
                        Case "É"
                            MyX = "&#201;"
                        Case "Ë"
                            MyX = "&#203;"
                        Case "Í"
                            MyX = "&#205;"
                        Case "Ï"
                            MyX = "&#207;"
                        Case "Ñ"
                            MyX = "&#209;"
                        Case "Ó"
                            MyX = "&#211;"
                        Case "Õ"
                            MyX = "&#213;"
                        Case "Ù"
                            MyX = "&#217;"
                        Case "Û"
                            MyX = "&#219;"
                        Case "Ý"
                            MyX = "&#221;"
                        Case "ß"
                            MyX = "&#223;"
                        Case "á"
                            MyX = "&#225;"
                        Case "ã"
                            MyX = "&#227;"
                        Case "å"
                            MyX = "&#229;"
                        Case "ç"
                            MyX = "&#231;"
                        Case "ï"
                            MyX = "&#239;"
                        Case "ñ"
                            MyX = "&#241;"
                        Case "ó"
                            MyX = "&#243;"
                        Case "õ"
                            MyX = "&#245;"
                        Case "ù"
                            MyX = "&#249;"
                        Case "û"
                            MyX = "&#251;"
                        Case "ý"
                            MyX = "&#253;"
                        Case "ÿ"
                            MyX = "&#255;"
                        ' The acute accent, Chr(180), and the backtick both become the apostrophe
                        ' reference.
                        Case Chr(180), "`"
                            MyX = "&#39;"
                        ' Characters above 127 that have no mapping are kept as they are.
                        Case Else
                            MyX = Mid(s, p, 1)
                    End Select

                    ' c moves past the inserted text, so the ASCII-only character reference is
                    ' never scanned again. An unmapped character is kept and c steps just past it.
                    ' Example: "José" becomes "Jos&#233;" with c = 4 + 6 = 10, past the new length
                    ' 9, so the loop ends.
                    c = p + Len(MyX)
                    ' The three branches splice MyX in place of the single character at p,
                    ' handling the first position and the last position on their own.
                    If p = 1 Then
                        s = MyX & Mid(s, 2)
                    ElseIf p = Len(s) Then
                        s = Mid(s, 1, Len(s) - 1) & MyX
                    Else
                        s = Mid(s, 1, p - 1) & MyX & Mid(s, p + 1)
                    End If
                    Exit For
                End If
            Next
        Loop Until p > Len(s)

        Return (s)

    End Function

    ''' <summary>
    ''' Replaces characters above code 122, and the backtick, with plain ASCII letters for phone
    ''' message text. Empty input returns "*".
    ''' </summary>
    Public Function CellPhoneConv(ByVal txt As String) As String
        '// cellphoneString's are NOT XML thus XML accent codes cannot be used
        'Mod 2/17/09
        On Error Resume Next
        Dim s As String = txt
        If Len(s) < 1 Then
            Return "*"
        End If
        Dim MyX As String
        Dim p As Integer, c As Integer

        c = 1
        Do
            For p = c To Len(s)
                ' The threshold of 122 also catches { | } and ~ (codes 123 to 126), which fall to
                ' the "?" case below.
                If Asc(Mid(s, p, 1)) > 122 OrElse (Mid(s, p, 1)) = "`" Then
                    Select Case Mid(s, p, 1)
                        Case "Š"
                            MyX = "S"
                        Case "Ž"
                            MyX = "Z"
                        Case "š"
                            MyX = "s"
                        Case "œ"
                            MyX = "a"
                        Case "ž"
                            MyX = "z"
                        Case "Ÿ"
                            MyX = "Y"

                        Case "À"
                            MyX = "A"
                        Case "Á"
                            MyX = "A"
                        Case "Â"
                            MyX = "A"
                        Case "Ã"
                            MyX = "A"
                        Case "Ä"
                            MyX = "A"
                        Case "Å"
                            MyX = "A"
                        Case "Æ"
                            MyX = "E"
                        Case "Ç"
                            MyX = "C"
                        Case "È"
                            MyX = "E"
                        Case "É"
                            MyX = "E"
                        Case "Ê"
                            MyX = "E"
                        Case "Ë"
                            MyX = "E"
                        Case "Ì"
                            MyX = "I"
                        Case "Í"
                            MyX = "I"
                        Case "Î"
                            MyX = "I"
                        Case "Ï"
                            MyX = "I"

                        Case "Ñ"
                            MyX = "N"
                        Case "Ò"
                            MyX = "O"
                        Case "Ó"
                            MyX = "O"
                        Case "Ô"
                            MyX = "O"
                        Case "Õ"
                            MyX = "O"
                        Case "Ö"
                            MyX = "O"
                        Case "Ø"
                            MyX = "O"
                        Case "Ù"
                            MyX = "U"
                        Case "Ú"
                            MyX = "U"
                        Case "Û"
                            MyX = "U"
                        Case "Ü"
                            MyX = "U"
                        Case "Ý"
                            MyX = "Y"

                        Case "à"
                            MyX = "a"
                        Case "á"
                            MyX = "a"
                        Case "â"
                            MyX = "a"
                        Case "ã"
                            MyX = "a"
                        Case "ä"
                            MyX = "a"
                        Case "å"
                            MyX = "a"
                        Case "æ"
                            MyX = "e"
                        Case "ç"
                            MyX = "c"
                        Case "è"
                            MyX = "e"
                        Case "é"
                            MyX = "e"
                        Case "ê"
                            MyX = "e"
                        Case "ë"
                            MyX = "e"
                        Case "ì"
                            MyX = "i"
                        Case "í"
                            MyX = "i"
                        Case "î"
                            MyX = "i"
                        Case "ï"
                            MyX = "i"

                        Case "ñ"
                            MyX = "n"
                        Case "ò"
                            MyX = "o"
                        Case "ó"
                            MyX = "o"
                        Case "ô"
                            MyX = "o"
                        Case "õ"
                            MyX = "o"
                        Case "ö"
                            MyX = "o"
                        Case "ø"
                            MyX = "o"
                        Case "ù"
                            MyX = "u"
                        Case "ú"
                            MyX = "u"
                        Case "û"
                            MyX = "u"
                        Case "ü"
                            MyX = "u"
                        Case "ý"
                            MyX = "y"
                        Case "ÿ"
                            MyX = "y"
                        ' Every character with no letter mapping becomes "?". Each replacement is
                        ' one character long, so the string length never changes and c moves on by
                        ' one.
                        Case Else
                            MyX = "?"
                    End Select

                    c = p + Len(MyX)
                    If p = 1 Then
                        s = MyX & Mid(s, 2)
                    ElseIf p = Len(s) Then
                        s = Mid(s, 1, Len(s) - 1) & MyX
                    Else
                        s = Mid(s, 1, p - 1) & MyX & Mid(s, p + 1)
                    End If
                    Exit For
                End If
            Next
        Loop Until p > Len(s)
        Return (s)

    End Function

    ''' <summary>
    ''' Returns the current local time as year-month-day, "T", then 24-hour time. The quoted
    ''' separators are written literally and are not replaced by the culture's own separators.
    ''' </summary>
    Public Function TimeStamp() As String
        'Mod 2/17/09
        'Returns a formatted DateTime string
        Try
            ' The timestamp has no time zone or fractional seconds, for example of the form
            ' yyyy-MM-ddTHH:mm:ss.
            Return Now.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss")
        Catch ex As Exception
            'No longer reached - 6/8/09
            Return "20" + Format(Val(Microsoft.VisualBasic.Right$(FO(nx).event_date, 2)), "00") + "-" + Mid(FO(nx).event_date, 1, 2) + "-" + Mid(FO(nx).event_date, 4, 2) & "T09:00:00"
        End Try
    End Function

    ''' <summary>
    ''' Same format as TimeStamp but for the date passed in rather than for now.
    ''' </summary>
    Public Function TimeStampL(ByVal dt As Date) As String
        'Mod 2/17/09
        'Returns a formatted DateTime string using Local parameter
        Try
            Return dt.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss")
        Catch ex As Exception
            'No longer reached - 6/8/09
            Return "20" + Format(Val(Microsoft.VisualBasic.Right$(FO(nx).event_date, 2)), "00") + "-" + Mid(FO(nx).event_date, 1, 2) + "-" + Mid(FO(nx).event_date, 4, 2) & "T09:00:00"
        End Try
    End Function

    ''' <summary>
    ''' Counts the lines of every .vb file in one fixed directory. Any error stops the count and
    ''' returns the lines counted so far.
    ''' </summary>
    Public Function GetLineCount() As Integer
        '// Count all lines in TALNOZO code
        '// to give us some measure of our work
        Dim LineCount As Integer = 0
        Try
            Dim VBfiles As New ArrayList(200)
            Dim filePattern As String() = {"*.vb"}
            Dim directories As String() = { _
                "C:\Documents and Settings\DevUser\My Documents\Visual Studio 2005\Projects\TalnoZo\TalnoZo\"}

            For Each directory As String In directories
                Dim directoryInfo As New System.IO.DirectoryInfo(directory)
                For Each fileType As String In filePattern
                    For Each nFile As System.IO.FileInfo In directoryInfo.GetFiles(fileType)
                        VBfiles.Add(nFile.FullName)
                        ' Each line read adds one. ReadLine returns Nothing only at end of file,
                        ' so empty lines are counted too.
                        Dim rdr As New System.IO.StreamReader(nFile.FullName)
                        While Not rdr.ReadLine() Is Nothing
                            LineCount += 1
                        End While
                        rdr.Close()
                    Next
                Next
            Next
        Catch ex As Exception

        End Try
        Return LineCount
    End Function

End Module
