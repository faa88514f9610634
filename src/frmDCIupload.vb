' Builds an XML report of one event from the FO(nx) entry and the shared player, team, match,
' warning and log data, then either posts it to a configured web address or keeps it at a path the
' user picks. Button1_Click drives the work. It checks the PIN in Text8, the password and any
' format change typed into TextBox1, then calls CreateFile to write the document to the path held
' in fnavn. Unless MakeFile is set, it then calls UploadFile, which reloads that file and posts it
' to the primary URL, or to the backup URL if sending fails. Button4_Click only sets MakeFile and
' reuses the same handler. The form fields Abort, Ufejl, antal and antal2 carry results between
' these steps, so CreateFile must run before UploadFile within one click.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Net
Imports System.IO
Imports System.Xml
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
'
Partial Public Class frmDCIupload : Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Counts match elements written by CreateFile. Button1_Click zeroes it before each run and
    ''' shows it in the confirmation after a local save.
    ''' </summary>
    Private antal As Integer
    ''' <summary>
    ''' Counts bye entries, those written with outcome 3, in CreateFile. It is zeroed together with
    ''' antal at the start of Button1_Click.
    ''' </summary>
    Private antal2 As Integer
    ''' <summary>
    ''' True when the run started from Button4. CreateFile then asks for a save path and
    ''' Button1_Click skips the upload. Button1_Click resets it at the end of a run and on several
    ''' early exits.
    ''' </summary>
    Private MakeFile As Boolean
    ''' <summary>
    ''' Set only by UploadFile, when the request to the backup URL cannot be sent. Button1_Click
    ''' then shows the failure message and does not stamp MadeUpload.
    ''' </summary>
    Private Ufejl As Boolean
    ''' <summary>
    ''' Set by the proxy checks, a cancelled save dialog or a failed CreateFile. Button1_Click
    ''' clears it before building and checks it after CreateFile and after UploadFile to stop the
    ''' run.
    ''' </summary>
    Dim Abort As Boolean
    ''' <summary>
    ''' When it holds text, the Activated handler copies it into the password box Text9.
    ''' </summary>
    Dim pwrd As String
    ''' <summary>
    ''' Full path of the generated XML. CreateFile sets it, UploadFile reads it back with
    ''' XmlDocument.Load, and Button1_Click deletes it after an upload.
    ''' </summary>
    Dim fnavn As String
    ''' <summary>
    ''' Event start date as yyyy-MM-dd, derived from FO(nx).event_date. It is also the day part of
    ''' the fallback timestamps in rounds and log entries.
    ''' </summary>
    Dim dateX As String
    Dim Turl1 As String
    Dim Turl2 As String
    Dim sResultX As String

    ''' <summary>
    ''' Applied by CreateFile to free-text values such as names, team names, warning comments,
    ''' version strings and log or notepad lines, but not to numeric attributes.
    ''' </summary>
    Private Function ScrubString(ByVal s As String) As String
        ' The ampersand is replaced first so the entities made by the later replacements keep
        ' their ampersands. For example, A<B&C becomes A&lt;B&amp;C. Character code 153 becomes a
        ' space.
        Dim s1 As String = Replace(Replace(Replace(Replace(Replace(Replace(s, "&", "&amp;"), "'", "&apos;"), ">", "&gt;"), "<", "&lt;"), """", "&quot;"), Chr(153), " ")
        Return s1
    End Function

    ' Upload
    Private Sub UploadFile()
        ' The primary URL is tried first. The backup is used only when opening or writing the
        ' request to the primary throws. Both are settings of the program's config file.
        Dim url1 As String = System.Configuration.ConfigurationManager.AppSettings("UploadUrl1")
        Dim url2 As String = System.Configuration.ConfigurationManager.AppSettings("UploadUrl2")
        '
        Dim req As System.Net.WebRequest
        Dim req2 As System.Net.WebRequest
        '
        Dim resp As System.Net.WebResponse
        Dim XMLresponse1 As XmlDocument
        Dim XMLresponse2 As XmlDocument
        Dim di, b As Integer
        Dim x As String
        '
        Dim uriInstance As New System.Uri(url1)
        ' The primary request is created first so the proxy block below can attach to it. The
        ' backup request is only created after the jump to next1.
        req = System.Net.WebRequest.Create(url1)
        '
        If (Check2.CheckState = CheckState.Checked) Then
            Dim proxyObject As New System.Net.WebProxy
            Dim tmp1, tmp2 As String
            Dim uriInstance2 As System.Uri
            '
            ' Check for proxy values
            Try
                Dim bypassList As ArrayList
                ' Starts from the proxy object already on the request, then overrides its address
                ' and credentials.
                proxyObject = req.Proxy
                ' The trimmed values are written back into the boxes, so the later save to
                ' koord.ProxyServ and the backup block both see the same trimmed text.
                Text5.Text = Text5.Text.Trim
                Text6.Text = Text6.Text.Trim
                Text7.Text = Text7.Text.Trim
                Text10.Text = Text10.Text.Trim
                ' Minimum lengths are 3 characters for the server and 4 for the port, so a port
                ' typed as 80 is rejected while 8080 passes. The short field gets focus and Abort
                ' stops the whole run.
                If Len(Text5.Text) < 3 Then Text5.Focus() : Abort = True : Exit Sub
                If Len(Text6.Text) < 4 Then Text6.Focus() : Abort = True : Exit Sub
                '
                tmp1 = Text5.Text & ":" & Text6.Text
                uriInstance2 = New System.Uri(tmp1)
                proxyObject.Address = uriInstance2
                '
                If Len(tmp1) = 0 Then
                    req.Proxy = proxyObject
                Else
                    ' User name and password each need at least 2 characters before they are
                    ' attached as a NetworkCredential.
                    If Len(Text7.Text) < 2 Then Text7.Focus() : Abort = True : Exit Sub
                    If Len(Text10.Text) < 2 Then Text10.Focus() : Abort = True : Exit Sub
                    ' set proxy information for the WebRequest
                    proxyObject.Credentials = New System.Net.NetworkCredential(Text7.Text, Text10.Text)
                    req.Proxy = proxyObject
                End If
                '
            Catch ex As Exception
                ' Any error while building the proxy ends the run with Abort instead of trying the
                ' backup URL. One example is a server:port string that System.Uri cannot parse.
                Me.Cursor = Cursors.Default
                VB.MsgBox(ex.Message, VB.MsgBoxStyle.Exclamation)
                Text4.Text = "Proxy error." & vbCrLf & ex.Message
                Abort = True
                Exit Sub
            End Try
        End If
        ' Cleared so a flag from an earlier run cannot carry into this one. Only the backup branch
        ' sets it again.
        Ufejl = False
        Try
            ' The body is sent as UTF-8 XML with a 15-second timeout. The PIN from Text8 and the
            ' password from Text9 go in custom request headers rather than in the body.
            req.ContentType = "text/xml; charset=utf-8"
            req.Method = "POST"
            req.Timeout = 15000
            req.Headers.Add("X-ALVIVIK-OP-MELVATIANumber", Text8.Text.Trim)
            req.Headers.Add("X-ALVIVIK-OP-Password", Text9.Text.Trim)
            ' The file written by CreateFile is loaded and saved again into the request stream. If
            ' that file is not well-formed XML, the load throws here and control moves to the
            ' backup URL.
            Dim doc1 As New XmlDocument
            doc1.Load(fnavn)
            ' gron appends the uploading status line and pumps messages, so the user sees it
            ' before the blocking network call.
            gron()
            Application.DoEvents()
            Dim rs As Stream = req.GetRequestStream
            doc1.Save(rs)
            ' Closing the stream completes the request body. The response is requested only after
            ' this.
            rs.Close()
            Application.DoEvents()
        Catch ex As Exception
            ' gul appends a connecting status line before the same upload is tried against the
            ' backup URL.
            gul()
            GoTo next1
        End Try
        Me.Cursor = Cursors.Default
        Try
            ' The response body is parsed as XML and then searched as text, case-insensitively,
            ' for a received attribute of 0, 1, 2 or 3. Any other value leaves Text4 unchanged.
            resp = req.GetResponse
            XMLresponse1 = New XmlDocument
            XMLresponse1.Load(req.GetResponse.GetResponseStream)
            Application.DoEvents()
            x = XMLresponse1.InnerXml
            ' Value 0 shows the text between <message> and </message> between two localized
            ' strings. The opening tag is 9 characters long. With the tag at position 10, the text
            ' starts at 19; if the closing tag sits at 23, the length is 23 - 10 - 9 = 4, covering
            ' positions 19 to 22. Without a message element, the text shown is No message.
            If InStr(1, x, "response received=""0""", CompareMethod.Text) > 0 Then
                Dim start As Integer
                Dim et As String
                et = "No message"
                start = InStr(1, x, "<message>", CompareMethod.Text)
                If start > 0 Then
                    Dim en As Integer
                    en = InStr(start + 8, x, "</message>", CompareMethod.Text)
                    If en > 0 Then
                        et = Mid(x, start + 9, en - start - 9)
                    End If
                End If
                Text4.Text = langL(2067, 1) & vbCrLf & et & vbCrLf & langL(508, 1)
            ElseIf InStr(1, x, "response received=""1""", CompareMethod.Text) > 0 Then
                Text4.Text = langL(1606, 1)
            ElseIf InStr(1, x, "response received=""2""", CompareMethod.Text) > 0 Then
                Text4.Text = "Test URL file upload failure." & vbCrLf & "The server can be down or another problem may have occurred."
            ElseIf InStr(1, x, "response received=""3""", CompareMethod.Text) > 0 Then
                Dim start As Integer
                start = InStr(1, x, "message id=""", CompareMethod.Text)
                If start > 0 Then
                    Dim start1, antal As Integer
                    Dim temp1 As String
                    start1 = start + 12
                    start = InStr(start1, x, """>", CompareMethod.Text)
                    If start > 0 Then
                        antal = Val(Mid(x, start1, start - start1 + 1))
                        start1 = InStr(start + 2, x, "<", CompareMethod.Text)
                        If start1 > 0 Then
                            temp1 = Mid(x, start + 2, start1 - start + 1)
                            x = "Message id = " & antal & vbCrLf & "File uploaded to test URL." & vbCrLf & "You may or may not receive a confirmation message."
                            If Len(temp1) > 4 Then
                                x = x & vbCrLf & vbCrLf & Mid(temp1, 1, Len(temp1) - 3)
                                Text4.Text = x
                            End If
                        End If
                    End If
                End If
            End If

            ' remember proxy server
            If (Check2.CheckState = CheckState.Checked) Then
                koord.ProxyServ = Text5.Text & ":" & Text6.Text
                koord.ProxyUser = Text7.Text
                SaveCoord()
            End If
        Catch ex As Exception
            ' A failure while reading or parsing the primary response is reported. It does not
            ' switch to the backup URL and does not set Ufejl.
            Me.Cursor = Cursors.Default
            VB.MsgBox("Primary URL" & vbCrLf & ex.Message, VB.MsgBoxStyle.Information)
            Text4.Text = "Primary URL, parsing response." & vbCrLf & ex.Message
        End Try
        req.GetResponse.Close()
        req = Nothing
        ' Leaving here keeps the primary path from running into the backup code after the next1
        ' label.
        Exit Sub

        ' see if we're using the secondary, backup url
next1:
        ' Reached only through the GoTo in the primary send block. The backup request is built
        ' from UploadUrl2 the same way. The length checks are not repeated: with Check2 checked,
        ' reaching this point means the primary checks already passed on the same trimmed boxes.
        Dim tmp4, tmp5, tmp7, tmp8 As String
        Dim uriInstance3 As New System.Uri(url2)
        Dim req3 As System.Net.WebRequest = System.Net.WebRequest.Create(url2)
        If (Check2.CheckState = CheckState.Checked) Then
            Dim proxyObject2 As New System.Net.WebProxy
            ' Check for proxy values
            Try
                proxyObject2 = req3.Proxy
                tmp7 = Text5.Text.Trim
                tmp8 = Text6.Text.Trim
                tmp5 = tmp7 & ":" & tmp8
                Dim uriInstance4 As System.Uri = New System.Uri(tmp5)
                proxyObject2.Address = uriInstance4
                '
                If Len(tmp5) = 0 Then
                    req3.Proxy = proxyObject2
                Else
                    ' set proxy information for the WebRequest
                    proxyObject2.Credentials = New System.Net.NetworkCredential(Text7.Text.Trim, Text10.Text.Trim)
                    req3.Proxy = proxyObject2
                End If
            Catch ex As Exception
                ' A proxy error at this stage also ends the run with Abort, as for the primary.
                Me.Cursor = Cursors.Default
                VB.MsgBox(ex.Message, VB.MsgBoxStyle.Exclamation)
                Text4.Text = "Proxy error." & vbCrLf & ex.Message
                Abort = True
                Exit Sub
            End Try
        End If
        ' Same request shape, headers and body as the primary. There is no third address, so a
        ' failure while sending here is final.
        Try
            req3.ContentType = "text/xml; charset=utf-8"
            req3.Method = "POST"
            req3.Timeout = 15000
            req3.Headers.Add("X-ALVIVIK-OP-MELVATIANumber", Text8.Text.Trim)
            req3.Headers.Add("X-ALVIVIK-OP-Password", Text9.Text.Trim)
            Dim doc2 As New XmlDocument
            doc2.Load(fnavn)
            gron()
            Application.DoEvents()
            Dim rs As Stream = req3.GetRequestStream
            doc2.Save(rs)
            rs.Close()
            Application.DoEvents()
        Catch ex As Exception
            ' This is the only place Ufejl becomes True. Button1_Click then skips the MadeUpload
            ' stamp and shows its failure message.
            Me.Cursor = Cursors.Default
            VB.MsgBox(langL(509, 1), VB.MsgBoxStyle.Critical)
            Text4.Text = langL(509, 1)
            Ufejl = True
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
        ' Response handling mirrors the primary block line for line, so any change to the parsing
        ' has to be made in both places.
        Try
            resp = req3.GetResponse
            XMLresponse2 = New XmlDocument
            XMLresponse2.Load(req3.GetResponse.GetResponseStream)
            Application.DoEvents()
            x = XMLresponse2.InnerXml
            If InStr(1, x, "response received=""0""", CompareMethod.Text) > 0 Then
                Dim start As Integer
                Dim et As String
                et = "No message"
                start = InStr(1, x, "<message>", CompareMethod.Text)
                If start > 0 Then
                    Dim en As Integer
                    en = InStr(start + 8, x, "</message>", CompareMethod.Text)
                    If en > 0 Then
                        et = Mid(x, start + 9, en - start - 9)
                    End If
                End If
                Text4.Text = langL(2067, 1) & vbCrLf & et & vbCrLf & langL(508, 1)
            ElseIf InStr(1, x, "response received=""1""", CompareMethod.Text) > 0 Then
                Text4.Text = langL(1606, 1)
            ElseIf InStr(1, x, "response received=""2""", CompareMethod.Text) > 0 Then
                Text4.Text = "Test URL file upload failure." & vbCrLf & "The server can be down or another problem may have occurred."
            ElseIf InStr(1, x, "response received=""3""", CompareMethod.Text) > 0 Then
                Dim start As Integer
                start = InStr(1, x, "message id=""", CompareMethod.Text)
                If start > 0 Then
                    Dim start1, antal As Integer
                    Dim temp1 As String
                    start1 = start + 12
                    start = InStr(start1, x, """>", CompareMethod.Text)
                    If start > 0 Then
                        antal = Val(Mid(x, start1, start - start1 + 1))
                        start1 = InStr(start + 2, x, "<", CompareMethod.Text)
                        If start1 > 0 Then
                            temp1 = Mid(x, start + 2, start1 - start + 1)
                            x = "Message id = " & antal & vbCrLf & "File uploaded to test URL." & vbCrLf & "You may or may not receive a confirmation message."
                            If Len(temp1) > 4 Then
                                x = x & vbCrLf & vbCrLf & Mid(temp1, 1, Len(temp1) - 3)
                                Text4.Text = x
                            End If
                        End If
                    End If
                End If
            End If
            ' remember proxy server
            If (Check2.CheckState = CheckState.Checked) Then
                koord.ProxyServ = Text5.Text & ":" & Text6.Text
                koord.ProxyUser = Text7.Text
                SaveCoord()
            End If
        Catch ex As Exception
            ' A parse failure on the backup beeps and reports but, as for the primary, leaves
            ' Ufejl False.
            System.Media.SystemSounds.Beep.Play()
            VB.MsgBox("Backup URL" & vbCrLf & ex.Message, VB.MsgBoxStyle.Exclamation)
            Text4.Text = "Backup URL, parsing response." & vbCrLf & ex.Message
        End Try
        req3.GetResponse.Close()
        req3 = Nothing
        '
last:
        If req Is Nothing = False Then
            req = Nothing
        End If
        If req3 Is Nothing = False Then
            req3 = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Writes the whole event report to fnavn with an XmlTextWriter. Nesting runs eventupload,
    ''' event, statures, participation (persons, teams, roles), matches (one element per round),
    ''' optional warnings, then log. Participation and matches are closed at different points
    ''' depending on the event kind, so each WriteEndElement must stay paired with the branch that
    ''' opened its element. Errors inside the main Try show a message and set Abort, and the Finally
    ''' closes the writer on every way out of that Try.
    ''' </summary>
    Private Sub CreateFile()
        Dim ent, ent2 As Integer
        Dim writer As XmlTextWriter
        ' The two hidden ListBoxes act as string sorters. Items are built as fixed-width text and
        ' sorted by the ListBox. The player index attached with VB6.SetItemData is read back with
        ' GetItemData in list order.
        Dim testlb, testlb2 As ListBox
        testlb = New ListBox
        testlb2 = New ListBox
        Dim dx, b As Integer
        Dim statusnr As Boolean
        Dim temp1, pin, pin2, vej, kammer As Long
        Dim remember As Integer
        Dim filen1 As Integer
        Dim parray(,) As Integer
        Dim rounds As Integer
        Dim temp2, sName, x As String
        Dim cnt1 As Integer
        Dim cnt2 As Integer
        ' Holds up to 100 rows read from the judge file, starting at index 1. Column 1 is the PIN
        ' as text and column 2 is the name.
        Dim checkjudge(101, 3) As String

        ' The name starts as REP- plus the trimmed sanction number. Backslashes, periods, colons
        ' and any character the platform rejects in file names are then removed, so a sanction of
        ' AB.1:2 gives REP-AB12.
        fnavn = "REP-" & FO(nx).event_sanct.Trim
        sName = Replace(Replace(Replace(fnavn, "\", ""), ".", ""), ":", "") : fnavn = sName
        For Each c As Char In IO.Path.GetInvalidFileNameChars
            If InStr(fnavn, c) > 0 Then fnavn = Replace(fnavn, c, "")
        Next c
        '
        Try
            ' A local save asks for a path starting in swissdir. An upload writes straight into
            ' swissdir, and Button1_Click deletes that file once the upload is done.
            If MakeFile = True Then
                With SaveFileDialog1
                    .InitialDirectory = swissdir
                    .FileName = fnavn & ".xml"
                    If .ShowDialog = Windows.Forms.DialogResult.Cancel Then
                        ' user clicked cancel, do nothing
                        Me.Cursor = Cursors.Default
                        Abort = True
                        Exit Sub
                    End If
                    fnavn = .FileName
                End With
            Else
                fnavn = swissdir & fnavn & ".xml"
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            VB.MsgBox(ex.Message, VB.MsgBoxStyle.Exclamation)
            Abort = True
            Exit Sub
        End Try
        Me.Cursor = Cursors.WaitCursor
        ' event_date is expected as eight characters with slashes at positions 3 and 6, such as
        ' ab/cd/ef with two digits in each field. The last field gets a 20 prefix and the first
        ' two follow, so ab/cd/ef becomes 20ef-ab-cd.
        dateX = "20" & VB6.Format(Val(Microsoft.VisualBasic.Right(FO(nx).event_date, 2)), "00") & "-" & Mid(FO(nx).event_date, 1, 2) & "-" & Mid(FO(nx).event_date, 4, 2)
        ' ComputePT runs with mpswitch 1 for events that are not double elimination, board game or
        ' zero-round. FinalStandings also runs when POar and POKampf are both above zero. Both run
        ' before the writer is opened.
        If FO(nx).DoubleElim = False And FO(nx).BoardGame = False And FO(nx).ZeroRoundEvent = False Then mpswitch = 1 : ComputePT()
        If FO(nx).Manual = False And FO(nx).BoardGame = False And FO(nx).ZeroRoundEvent = False Then
            If FO(nx).POar > 0 And FO(nx).POKampf > 0 Then FinalStandings()
        End If
        ' prepare for main part
        Try
            ' UTF-8 here matches the charset that UploadFile declares in its content type.
            writer = New XmlTextWriter(fnavn, System.Text.Encoding.UTF8)
            writer.WriteStartDocument()
            writer.WriteStartElement("eventupload")
            writer.WriteStartElement("event")
            ' The sanction number is the only event attribute passed through ScrubString. The
            ' numeric attributes are written with ToString.
            writer.WriteAttributeString("sanctionnumber", ScrubString(FO(nx).event_sanct))
            writer.WriteAttributeString("gamecd", FO(nx).format.ToString)
            writer.WriteAttributeString("coordinator", FO(nx).OrganizerPin.ToString)
            ' Zero-round events omit the headjudge attribute.
            If FO(nx).ZeroRoundEvent = False Then writer.WriteAttributeString("headjudge", FO(nx).HeadJudgePin.ToString)
            writer.WriteAttributeString("startdate", dateX)
            If FO(nx).MultiFormat = True Then
                writer.WriteAttributeString("multiformat", "true")
            Else
                writer.WriteAttributeString("multiformat", "false")
            End If
            writer.WriteStartElement("statures")
            ' With UserConfig.ParaFileSta set, statures carry codes 1, 6, 7 and 8, plus code 5
            ' when Statures(5) has a name longer than one character and a positive MaxValue.
            ' Without it, only code 6 is written.
            If UserConfig.ParaFileSta = True Then
                writer.WriteStartElement("stature")
                writer.WriteAttributeString("code", "1")        ' Deck check used
                If FO(nx).DeckCheckUsed = True Then writer.WriteString("1") Else writer.WriteString("0")
                writer.WriteEndElement()
                If Len(Statures(5).Name) > 1 Then
                    If Statures(5).MaxValue > 0 Then
                        writer.WriteStartElement("stature")
                        writer.WriteAttributeString("code", "5")        ' Prize support
                        writer.WriteString(FO(nx).PrizeMoneyPaid.ToString)
                        writer.WriteEndElement()
                    End If
                End If
                writer.WriteStartElement("stature")
                writer.WriteAttributeString("code", "6")        ' Rule enforcement level
                ' Code 6 carries FO(nx).rulesenforce only when UserConfig.ParaFilePen is set.
                ' Otherwise it is the fixed value 1.
                If UserConfig.ParaFilePen = True Then
                    writer.WriteString(FO(nx).rulesenforce.ToString) ' 3 = 'C'
                Else
                    writer.WriteString("1") ' 1 = 'R'
                End If
                writer.WriteEndElement()
                writer.WriteStartElement("stature")
                writer.WriteAttributeString("code", "7")
                If FO(nx).Deckswap Then
                    writer.WriteString("1")   ' Deck Swap=1, No swap = 0
                Else
                    writer.WriteString("0")
                End If
                writer.WriteEndElement()
                writer.WriteStartElement("stature")
                writer.WriteAttributeString("code", "8")
                If FO(nx).DeckVerification Then
                    writer.WriteString("1")   ' Deck Verification=1, none = 0
                Else
                    writer.WriteString("0")
                End If
                writer.WriteEndElement()
            Else
                writer.WriteStartElement("stature")
                writer.WriteAttributeString("code", "6")        ' Rule enforcement level
                If UserConfig.ParaFilePen = True Then
                    writer.WriteString(FO(nx).rulesenforce.ToString)    ' 3 = 'C'
                Else
                    writer.WriteString("1") ' 1 = 'R'
                End If
                writer.WriteEndElement()
            End If
            writer.WriteEndElement()

            ' Participation stays open through persons, teams and roles. It is closed later at a
            ' point that depends on the event kind.
            writer.WriteStartElement("participation")
            ' Names are split at the first space: Xx Yy Zz gives first Xx and last Yy Zz. A name
            ' with no space gets first Unavailable and the whole name as last.
            dx = InStr(FO(nx).OrganizerName, " ", CompareMethod.Text)
            writer.WriteStartElement("person")
            writer.WriteAttributeString("id", FO(nx).OrganizerPin.ToString)
            If dx = 0 Then
                writer.WriteAttributeString("first", "Unavailable")
                writer.WriteAttributeString("last", ScrubString(FO(nx).OrganizerName.Trim))
            Else
                writer.WriteAttributeString("first", ScrubString(Mid(FO(nx).OrganizerName, 1, dx - 1).Trim))
                writer.WriteAttributeString("last", ScrubString(Mid(FO(nx).OrganizerName, dx + 1).Trim))
            End If
            writer.WriteEndElement()
            ' For events that are not zero-round, the head judge is added only when OrganizerPin
            ' is above 1 and differs from HeadJudgePin, so one PIN is not written twice as a
            ' person.
            If FO(nx).ZeroRoundEvent = False Then
                If FO(nx).OrganizerPin > 1 Then
                    If FO(nx).OrganizerPin <> FO(nx).HeadJudgePin Then
                        dx = InStr(FO(nx).HeadJudgeName, " ", CompareMethod.Text)
                        writer.WriteStartElement("person")
                        writer.WriteAttributeString("id", FO(nx).HeadJudgePin.ToString)
                        If dx = 0 Then
                            writer.WriteAttributeString("first", "Unavailable")
                            writer.WriteAttributeString("last", ScrubString(FO(nx).HeadJudgeName.Trim))
                        Else
                            writer.WriteAttributeString("first", ScrubString(Mid(FO(nx).HeadJudgeName, 1, dx - 1).Trim))
                            writer.WriteAttributeString("last", ScrubString(Mid(FO(nx).HeadJudgeName, dx + 1).Trim))
                        End If
                        writer.WriteEndElement()
                    End If
                End If
                ' The SKpin person is written only when it is above 1, passes ValidPin, gets 0
                ' from LonelyPin, and matches neither the organizer nor the head judge.
                If FO(nx).SKpin > 1 And FO(nx).ZeroRoundEvent = False Then
                    If LonelyPin(FO(nx).SKpin) = 0 Then
                        If ValidPin(FO(nx).SKpin) Then
                            If FO(nx).SKpin <> FO(nx).OrganizerPin Then
                                If FO(nx).SKpin <> FO(nx).HeadJudgePin Then
                                    writer.WriteStartElement("person")
                                    writer.WriteAttributeString("id", FO(nx).SKpin.ToString)
                                    dx = InStr(FO(nx).SKname, " ", CompareMethod.Text)
                                    If dx = 0 Then
                                        writer.WriteAttributeString("first", "Unavailable")
                                        writer.WriteAttributeString("last", ScrubString(FO(nx).SKname.Trim))
                                    Else
                                        writer.WriteAttributeString("first", ScrubString(Mid(FO(nx).SKname, 1, dx - 1).Trim))
                                        writer.WriteAttributeString("last", ScrubString(Mid(FO(nx).SKname, dx + 1).Trim))
                                    End If
                                    writer.WriteEndElement()
                                End If
                            End If
                        End If
                    End If
                End If
                ' The judge file holds PIN and name pairs read with Input, one row per pair.
                ' XMtest is True while the rows are read and filtered, and is set back to False at
                ' the end of this block.
                If File.Exists(filejudge(nx)) Then
                    XMtest = True
                    filen1 = FreeFile()
                    FileOpen(filen1, filejudge(nx), OpenMode.Input)
                    cnt1 = 1
                    Do Until EOF(filen1)
                        Input(filen1, pin2)
                        Input(filen1, sName)
                        checkjudge(cnt1, 1) = pin2.ToString     ' used for XMtest
                        checkjudge(cnt1, 2) = sName             ' used for XMtest
                        cnt1 = cnt1 + 1
                    Loop
                    FileClose(filen1)
                    ' Duplicate PINs are removed, keeping the first occurrence. With PINs 5, 7, 5
                    ' in rows 1 to 3, the pass for row 1 clears row 3; when row 3's turn comes it
                    ' is already empty and is skipped.
                    For cnt1 = 1 To 100
                        If Val(checkjudge(cnt1, 1)) > 0 Then
                            For cnt2 = 1 To 100
                                If Val(checkjudge(cnt2, 1)) = Val(checkjudge(cnt1, 1)) Then
                                    If cnt1 <> cnt2 Then
                                        checkjudge(cnt2, 1) = ""      ' get rid of pins encountered later in the file
                                        checkjudge(cnt2, 2) = ""
                                    End If
                                End If
                            Next
                        End If
                    Next
                    remember = 0
                    statusnr = False
                    ' statusnr becomes True when at least one remaining row has a PIN above 999
                    ' that is neither organizer nor head judge, passes ValidPin and gets 0 from
                    ' LonelyPin. It later decides whether the JG role is written.
                    For cnt1 = 1 To 100
                        If Val(checkjudge(cnt1, 1)) > 999 Then
                            If Val(checkjudge(cnt1, 1)) <> FO(nx).OrganizerPin Then
                                If Val(checkjudge(cnt1, 1)) <> FO(nx).HeadJudgePin Then
                                    If ValidPin(Val(checkjudge(cnt1, 1))) Then
                                        If LonelyPin(Val(checkjudge(cnt1, 1))) = 0 Then
                                            statusnr = True
                                            Exit For
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                    ' A judge row becomes a person only with a PIN accepted by ValidPin, a
                    ' non-empty name and LonelyPin 0. The SKpin and organizer rows are skipped,
                    ' because those persons were written above.
                    For cnt1 = 1 To 100
                        If Val(checkjudge(cnt1, 1)) > 0 Then
                            If ValidPin(Val(checkjudge(cnt1, 1))) Then
                                If Len(checkjudge(cnt1, 2)) > 0 Then
                                    If LonelyPin(Val(checkjudge(cnt1, 1))) = 0 Then
                                        If Val(checkjudge(cnt1, 1)) <> FO(nx).SKpin Then
                                            If Val(checkjudge(cnt1, 1)) <> FO(nx).OrganizerPin Then
                                                writer.WriteStartElement("person")
                                                writer.WriteAttributeString("id", Val(checkjudge(cnt1, 1)).ToString)
                                                remember = InStr(checkjudge(cnt1, 2), " ", CompareMethod.Text)
                                                If remember = 0 Then
                                                    writer.WriteAttributeString("first", "Unavailable")
                                                    writer.WriteAttributeString("last", ScrubString(checkjudge(cnt1, 2).Trim))
                                                Else
                                                    writer.WriteAttributeString("first", ScrubString(Mid(checkjudge(cnt1, 2), 1, remember - 1).Trim))
                                                    writer.WriteAttributeString("last", ScrubString(Mid(checkjudge(cnt1, 2), remember + 1).Trim))
                                                End If
                                                writer.WriteEndElement()
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                    XMtest = False
                End If
            End If
            ' The rest of participation depends on the event kind. Board games write their persons
            ' later, in score order. Team events write persons, teams and a team role. All other
            ' events, including zero-round ones even when Team is set, write persons and roles
            ' here.
            If FO(nx).BoardGame = False Then  'false = a tournament
                If FO(nx).Team = False Or FO(nx).ZeroRoundEvent Then
                    For cnt1 = 1 To asp(nx) 'cnt1 = bord.. rejse spillere
                        ' Every player with Status other than 99 and Enrolled 1 becomes a person.
                        ' A player with Status 101 therefore appears here and in the DQ role, but
                        ' not in the PA role, which needs Status below 99.
                        If Players(cnt1).Status <> 99 And Players(cnt1).Enrolled = 1 Then
                            writer.WriteStartElement("person")
                            writer.WriteAttributeString("id", Players(cnt1).Sanct.ToString)
                            writer.WriteAttributeString("first", ScrubString(Players(cnt1).FirstName))
                            writer.WriteAttributeString("last", ScrubString(Players(cnt1).LastName))
                            writer.WriteEndElement()
                        End If
                    Next cnt1
                    ' Double elimination and manual events skip both the DQ and PA roles here.
                    ' They get their PA role from the finish file or the bracket lists further
                    ' down.
                    If FO(nx).DoubleElim = False And FO(nx).Manual = False Then
                        ' The outer loop only looks for the first player with Status 101. Once one
                        ' is found, the inner loop lists every such player with seq 1, 2, 3 in
                        ' index order, and GoTo apro leaves the scan so the DQ role is written
                        ' once.
                        For cnt1 = 1 To asp(nx) 'cnt1 = bord
                            If Players(cnt1).Status = 101 And Players(cnt1).Enrolled = 1 Then
                                ent = 1
                                writer.WriteStartElement("role")
                                writer.WriteAttributeString("cd", "PL")
                                writer.WriteAttributeString("type", "DQ")
                                '
                                For cnt2 = 1 To asp(nx)
                                    If Players(cnt2).Status = 101 And Players(cnt2).Enrolled = 1 Then
                                        writer.WriteStartElement("ref")
                                        writer.WriteAttributeString("person", Players(cnt2).Sanct.ToString)
                                        writer.WriteAttributeString("seq", ent.ToString)
                                        writer.WriteEndElement()
                                        ent = ent + 1
                                    End If
                                Next cnt2
                                writer.WriteEndElement()
                                GoTo apro
                            End If
                        Next cnt1
' PA order follows SMA(nx, cnt1, 3), which supplies a player index for each position cnt1. Entries
' of 0 are skipped, and seq counts only the players actually written. Zero-round events list
' players in index order, each with seq 0.
apro:                   writer.WriteStartElement("role")
                        writer.WriteAttributeString("cd", "PL")
                        writer.WriteAttributeString("type", "PA")
                        ent = 1
                        If FO(nx).ZeroRoundEvent = False Then
                            For cnt1 = 1 To asp(nx)
                                If SMA(nx, cnt1, 3) > 0 Then
                                    pin = SMA(nx, cnt1, 3)
                                    If Players(pin).Status < 99 And Players(pin).Enrolled = 1 Then
                                        writer.WriteStartElement("ref")
                                        writer.WriteAttributeString("person", Players(pin).Sanct.ToString)
                                        writer.WriteAttributeString("seq", ent.ToString)
                                        writer.WriteEndElement()
                                        ent = ent + 1
                                    End If
                                End If
                            Next cnt1
                        Else
                            For cnt1 = 1 To asp(nx)
                                pin = cnt1
                                If Players(pin).Status < 99 And Players(pin).Enrolled = 1 Then
                                    writer.WriteStartElement("ref")
                                    writer.WriteAttributeString("person", Players(pin).Sanct.ToString)
                                    writer.WriteAttributeString("seq", "0")
                                    writer.WriteEndElement()
                                End If
                            Next cnt1
                        End If
                        writer.WriteEndElement()
                    End If
                Else 'If FO(nx).Team = False Or FO(nx).ZeroRoundEvent Then
                    ' Team events list members p1, p2 and, for team size 3, p3 as persons, for
                    ' each team with Status other than 99 and Enrolled 1.
                    For cnt1 = 1 To FO(nx).teams
                        If Team(cnt1).Status <> 99 And Team(cnt1).enrolled = 1 Then
                            If Team(cnt1).p1 > 0 Then
                                writer.WriteStartElement("person")
                                writer.WriteAttributeString("id", Players(Team(cnt1).p1).Sanct.ToString)
                                writer.WriteAttributeString("first", ScrubString(Players(Team(cnt1).p1).FirstName))
                                writer.WriteAttributeString("last", ScrubString(Players(Team(cnt1).p1).LastName))
                                writer.WriteEndElement()
                            End If
                            If Team(cnt1).p2 > 0 Then
                                writer.WriteStartElement("person")
                                writer.WriteAttributeString("id", Players(Team(cnt1).p2).Sanct.ToString)
                                writer.WriteAttributeString("first", ScrubString(Players(Team(cnt1).p2).FirstName))
                                writer.WriteAttributeString("last", ScrubString(Players(Team(cnt1).p2).LastName))
                                writer.WriteEndElement()
                            End If
                            If FO(nx).team_size = 3 Then
                                If Team(cnt1).p3 > 0 Then
                                    writer.WriteStartElement("person")
                                    writer.WriteAttributeString("id", Players(Team(cnt1).p3).Sanct.ToString)
                                    writer.WriteAttributeString("first", ScrubString(Players(Team(cnt1).p3).FirstName))
                                    writer.WriteAttributeString("last", ScrubString(Players(Team(cnt1).p3).LastName))
                                    writer.WriteEndElement()
                                End If
                            End If
                        End If
                    Next cnt1
                    For cnt1 = 1 To FO(nx).teams
                        If Team(cnt1).Status <> 99 And Team(cnt1).enrolled = 1 Then
                            ' The team id is its index cnt1, the same number TMatches stores in a
                            ' and b, so the teammatch entries later refer to these ids. Address,
                            ' city, region and postal are fixed values; only the country is looked
                            ' up with FindCountryValue.
                            writer.WriteStartElement("team")
                            writer.WriteAttributeString("id", cnt1.ToString)
                            writer.WriteAttributeString("name", ScrubString(Team(cnt1).TeamName.Trim))
                            writer.WriteAttributeString("address", "Unavailable")
                            writer.WriteAttributeString("city", "Unavailable")
                            writer.WriteAttributeString("region", "1")
                            writer.WriteAttributeString("postal", "0")
                            writer.WriteAttributeString("country", FindCountryValue(Team(cnt1).Country).ToString)
                            If Team(cnt1).p1 > 0 Then
                                writer.WriteStartElement("member")
                                writer.WriteAttributeString("position", "A")
                                writer.WriteAttributeString("person", Players(Team(cnt1).p1).Sanct.ToString)
                                writer.WriteEndElement()
                            End If
                            If Team(cnt1).p2 > 0 Then
                                writer.WriteStartElement("member")
                                writer.WriteAttributeString("position", "B")
                                writer.WriteAttributeString("person", Players(Team(cnt1).p2).Sanct.ToString)
                                writer.WriteEndElement()
                            End If
                            If FO(nx).team_size = 3 Then
                                If Team(cnt1).p3 > 0 Then
                                    writer.WriteStartElement("member")
                                    writer.WriteAttributeString("position", "C")
                                    writer.WriteAttributeString("person", Players(Team(cnt1).p3).Sanct.ToString)
                                    writer.WriteEndElement()
                                End If
                            End If
                            writer.WriteEndElement()
                        End If
                    Next cnt1
                    '
                    writer.WriteStartElement("role") ' start team role section
                    writer.WriteAttributeString("cd", "PL")
                    writer.WriteAttributeString("type", "PA")
                    '
                    ent = 1
                    ent2 = 1
                    For cnt1 = 1 To FO(nx).teams
                        If SMA(nx, cnt1, 3) > 0 And SMA(nx, cnt1, 3) <= FO(nx).teams Then
                            remember = SMA(nx, cnt1, 3)
                            b = remember
                            If Team(b).Status < 99 And Team(b).enrolled = 1 Then
                                If Team(b).p1 > 0 Then
                                    writer.WriteStartElement("ref")
                                    writer.WriteAttributeString("person", Players(Team(b).p1).Sanct.ToString)
                                    writer.WriteAttributeString("seq", ent.ToString)
                                    writer.WriteEndElement()
                                End If
                                If Team(b).p2 > 0 Then
                                    writer.WriteStartElement("ref")
                                    writer.WriteAttributeString("person", Players(Team(b).p2).Sanct.ToString)
                                    writer.WriteAttributeString("seq", ent.ToString)
                                    writer.WriteEndElement()
                                End If
                                If FO(nx).team_size = 3 Then
                                    If Team(b).p3 > 0 Then
                                        writer.WriteStartElement("ref")
                                        writer.WriteAttributeString("person", Players(Team(b).p3).Sanct.ToString)
                                        writer.WriteAttributeString("seq", ent.ToString)
                                        writer.WriteEndElement()
                                    End If
                                End If
                                ent = ent + 1
                            End If
                        End If
                    Next cnt1
                    writer.WriteEndElement() 'end team role section
                End If
            End If
            ' The JG role lists every non-empty judge row left after duplicate removal, in file
            ' order. It is written only when statusnr was set and the event is not zero-round. The
            ' role element is opened with its first ref, so it is closed only when ent has moved
            ' past 1.
            If File.Exists(filejudge(nx)) = True Then
                If statusnr = True And FO(nx).ZeroRoundEvent = False Then
                    ent = 1
                    For cnt1 = 1 To 100
                        If Val(checkjudge(cnt1, 1)) > 0 Then
                            If ent = 1 Then
                                writer.WriteStartElement("role")
                                writer.WriteAttributeString("cd", "JG")
                                writer.WriteAttributeString("type", "PA")
                            End If
                            writer.WriteStartElement("ref")
                            writer.WriteAttributeString("person", Val(checkjudge(cnt1, 1)).ToString)
                            writer.WriteAttributeString("seq", ent.ToString)
                            writer.WriteEndElement()
                            ent = ent + 1
                        End If
                    Next cnt1
                    If ent > 1 Then writer.WriteEndElement()
                End If
            End If
            ' The SK role holds a single ref to SKpin with seq 1. It is written for events that
            ' are not zero-round when SKpin is above 1.
            If FO(nx).SKpin > 1 Then
                If FO(nx).ZeroRoundEvent = False Then
                    writer.WriteStartElement("role")
                    writer.WriteAttributeString("cd", "SK")
                    writer.WriteAttributeString("type", "PA")
                    writer.WriteStartElement("ref")
                    writer.WriteAttributeString("person", FO(nx).SKpin.ToString)
                    writer.WriteAttributeString("seq", "1")
                    writer.WriteEndElement()
                    writer.WriteEndElement()
                End If
            End If
            ' add EP (prize parts) if required, not for board games
            If FO(nx).BoardGame = False Then
                remember = 0 ' used as counter for prizes
                If FO(nx).PrizeSupportRequired = True Then
                    LoadEventPrizes()
                    If UBound(EvPrizes) > 0 Then
                        If EvPrizes(1).pin > 0 Then
                            writer.WriteStartElement("role")
                            writer.WriteAttributeString("cd", "PL")
                            writer.WriteAttributeString("type", "EP")
                            For cnt1 = 1 To UBound(EvPrizes)
                                writer.WriteStartElement("ref")
                                writer.WriteAttributeString("person", EvPrizes(cnt1).pin.ToString)
                                writer.WriteAttributeString("seq", "1")
                                writer.WriteStartElement("award")
                                writer.WriteAttributeString("type", EvPrizes(cnt1).code)
                                writer.WriteEndElement()
                                writer.WriteEndElement()
                            Next cnt1
                            writer.WriteEndElement()
                        End If
                    End If
                End If
            End If
            ' add finalists if required
            If FO(nx).Manual = True And File.Exists(FileFinish(nx)) Then
                writer.WriteStartElement("role")
                writer.WriteAttributeString("cd", "PL")
                writer.WriteAttributeString("type", "PA")
                ent = 1
                filen1 = FreeFile()
                FileOpen(filen1, FileFinish(nx), OpenMode.Input)
                Do Until EOF(filen1)
                    Input(filen1, vej)
                    Input(filen1, sName)
                    writer.WriteStartElement("ref")
                    writer.WriteAttributeString("person", vej.ToString)
                    writer.WriteAttributeString("seq", ent.ToString)
                    writer.WriteEndElement()
                    ent = ent + 1
                Loop
                FileClose(filen1)
                writer.WriteEndElement()
            Else
                ' Double elimination builds its PA order from two sorted lists. testlb takes
                ' enrolled players in bracket 1 with Drop 0. Its key is the bracket digit followed
                ' by the seed right-aligned in 4 columns, so seed 7 sorts ahead of seed 12.
                If FO(nx).DoubleElim Then
                    ent = 1
                    remember = 0
                    testlb.Items.Clear()
                    testlb2.Items.Clear()
                    With testlb
                        .Sorted = False
                        .BeginUpdate()
                        For cnt1 = 1 To asp(nx)
                            If Players(cnt1).Drop = 0 And Players(cnt1).Enrolled = 1 And Players(cnt1).DoubleBracket = 1 Then
                                .Items.Add(VB6.Format(Players(cnt1).DoubleBracket, "0") & String.Format("{0,4}", Players(cnt1).DoubleSeed.ToString))
                                VB6.SetItemData(testlb, remember, cnt1)
                                remember = remember + 1
                            End If
                        Next cnt1
                        .Sorted = True
                        .EndUpdate()
                    End With
                    remember = 0
                    With testlb2
                        .Sorted = False
                        .BeginUpdate()
                        For cnt1 = 1 To asp(nx)
                            If Players(cnt1).Status < 99 And Players(cnt1).Enrolled = 1 And Players(cnt1).DoubleBracket > 1 Then
                                ' The key for later brackets is the bracket digit, then 100 minus
                                ' Drop in 3 columns, then the seed in 4 columns. Within a bracket
                                ' a larger Drop sorts first: Drop 5 gives 95 and sorts ahead of
                                ' Drop 3 at 97. Equal values fall back to the seed.
                                .Items.Add(VB6.Format(Players(cnt1).DoubleBracket, "0") & String.Format("{0,3}", (100 - Players(cnt1).Drop).ToString) & String.Format("{0,4}", Players(cnt1).DoubleSeed.ToString))
                                VB6.SetItemData(testlb2, remember, cnt1)
                                remember = remember + 1
                            End If
                        Next cnt1
                        .Sorted = True
                        .EndUpdate()
                    End With
                    writer.WriteStartElement("role")
                    writer.WriteAttributeString("cd", "PL")
                    writer.WriteAttributeString("type", "PA")
                    ' Bracket 1 players come first, then the later-bracket players, with one seq
                    ' counting through both lists.
                    If testlb.Items.Count > 0 Then
                        With testlb
                            For cnt1 = 0 To .Items.Count - 1
                                writer.WriteStartElement("ref")
                                writer.WriteAttributeString("person", Players(VB6.GetItemData(testlb, cnt1)).Sanct.ToString)
                                writer.WriteAttributeString("seq", ent.ToString)
                                writer.WriteEndElement()
                                ent = ent + 1
                            Next cnt1
                        End With
                    End If
                    If testlb2.Items.Count > 0 Then
                        With testlb2
                            For cnt1 = 0 To .Items.Count - 1
                                writer.WriteStartElement("ref")
                                writer.WriteAttributeString("person", Players(VB6.GetItemData(testlb2, cnt1)).Sanct.ToString)
                                writer.WriteAttributeString("seq", ent.ToString)
                                writer.WriteEndElement()
                                ent = ent + 1
                            Next cnt1
                        End With
                    End If
                    ' The first end closes the PA role and the second closes participation. This
                    ' is why the close before the matches section is skipped for double
                    ' elimination.
                    writer.WriteEndElement()
                    writer.WriteEndElement()
                    testlb.Items.Clear()
                    testlb2.Items.Clear()
                End If
            End If
            If FO(nx).Manual = False And FO(nx).BoardGame = False And FO(nx).ZeroRoundEvent = False Then
                ' ComputePT runs again for the same event kinds as before the writer opened, and
                ' CalcSwitch is then reset to False.
                mpswitch = 1 : ComputePT() : CalcSwitch = False
            End If
            ' make boardgame scores if required
            If FO(nx).BoardGame = True And FO(nx).ZeroRoundEvent = False Then
                If File.Exists(FileRisk2(nx)) Then
                    ' Redimensioning to asp(nx)+1 rows also resets every sum to zero for this run.
                    ReDim parray(asp(nx) + 1, 3)
                    For cnt1 = 1 To asp(nx)
                        If Players(cnt1).Status >= 99 Then GoTo nextcnt1
                        If Players(cnt1).Enrolled <> 1 Then GoTo nextcnt1
                        For ent = 1 To FO(nx).kampf
                            parray(cnt1, 1) = parray(cnt1, 1) + Oppon(nx, cnt1, ent).opponent
                            parray(cnt1, 2) = parray(cnt1, 2) + Oppon(nx, cnt1, ent).points
                        Next
nextcnt1:           Next
                    '
                    With testlb
                        .Items.Clear()
                        .Sorted = False
                        .BeginUpdate()
                        remember = 0
                        For cnt1 = 1 To asp(nx)
                            If Players(cnt1).Status = 99 Then GoTo next1
                            If Players(cnt1).Enrolled <> 1 Then GoTo next1
                            ' The key is the opponent sum in 3 columns, then the points sum in 6.
                            ' Reading the sorted list from last to first gives descending opponent
                            ' sum, then descending points: a key with sum 12 sorts after one with
                            ' sum 5, so it is written first.
                            .Items.Add(String.Format("{0,3}", parray(cnt1, 1).ToString) & String.Format("{0,6}", parray(cnt1, 2).ToString))
                            VB6.SetItemData(testlb, remember, cnt1)
                            remember = remember + 1
next1:                  Next cnt1
                        .Sorted = True
                        .EndUpdate()
                    End With
                    '
                    ent = 1
                    ' Persons and the PA role below use the same reversed order, so seq 1 goes to
                    ' the last item of the sorted list.
                    For cnt1 = testlb.Items.Count - 1 To 0 Step -1
                        pin = VB6.GetItemData(testlb, cnt1)
                        writer.WriteStartElement("person")
                        writer.WriteAttributeString("id", Players(pin).Sanct.ToString)
                        writer.WriteAttributeString("first", ScrubString(Players(pin).FirstName))
                        writer.WriteAttributeString("last", ScrubString(Players(pin).LastName))
                        writer.WriteEndElement()
                        ent = ent + 1
                    Next
                    '
                    writer.WriteStartElement("role")
                    writer.WriteAttributeString("cd", "PL")
                    writer.WriteAttributeString("type", "PA")
                    ent = 1
                    For cnt1 = testlb.Items.Count - 1 To 0 Step -1
                        pin = VB6.GetItemData(testlb, cnt1)
                        writer.WriteStartElement("ref")
                        writer.WriteAttributeString("person", Players(pin).Sanct.ToString)
                        writer.WriteAttributeString("seq", ent.ToString)
                        writer.WriteEndElement()
                        ent = ent + 1
                    Next
                    writer.WriteEndElement()
                    '
                    ' add finalists if required
                    pin = 0
                    If FO(nx).PrizeSupportRequired = True Then
                        LoadEventPrizes()
                        ' check if this is a winner event (1st/2nd place). for other
                        ' events, these prizes are in Special Event Prizes.
                        If UBound(EvPrizes) > 1 Then
                            ' Here the EP role needs more than one prize slot, whereas the block
                            ' for other events accepts one.
                            If EvPrizes(1).pin > 0 Then
                                writer.WriteStartElement("role")
                                writer.WriteAttributeString("cd", "PL")
                                writer.WriteAttributeString("type", "EP")
                                For cnt1 = 1 To UBound(EvPrizes)
                                    writer.WriteStartElement("ref")
                                    writer.WriteAttributeString("person", EvPrizes(cnt1).pin.ToString)
                                    writer.WriteAttributeString("seq", "1")
                                    writer.WriteStartElement("award")
                                    writer.WriteAttributeString("type", EvPrizes(cnt1).code)
                                    writer.WriteEndElement()
                                    writer.WriteEndElement()
                                Next cnt1
                                writer.WriteEndElement()
                            End If
                        End If
                    End If
                    ' Closes participation for board games. Matches open straight after, so the
                    ' general close of matches further down is skipped for board games.
                    writer.WriteEndElement()
                    testlb = Nothing
                    ' FileRisk2 holds pairs of PINs. Each pair with two PINs accepted by ValidPin
                    ' becomes its own round with one match, where the first PIN is the person with
                    ' win 1 and loss 0. Rejected pairs do not use up a round number.
                    filen1 = FreeFile()
                    FileOpen(filen1, FileRisk2(nx), OpenMode.Input)
                    writer.WriteStartElement("matches")
                    remember = 1
                    Do Until EOF(filen1)
                        Input(filen1, pin2)
                        Input(filen1, pin)
                        If ValidPin(pin2) And ValidPin(pin) Then
                            writer.WriteStartElement("round")
                            writer.WriteAttributeString("number", remember.ToString)
                            writer.WriteAttributeString("gamecd", FO(nx).format.ToString)
                            ' Round times are made distinct by the counter. Rounds 1 to 59 get
                            ' T15:00:01 to T15:00:59. From 60 to 119 the minute is 01 and the
                            ' seconds are the counter minus 59, so round 75 gives T15:01:16. From
                            ' 120 the minute is 02 and the seconds are the counter minus 119, so
                            ' round 130 gives T15:02:11.
                            If remember < 60 Then
                                writer.WriteAttributeString("date", dateX & "T15:00:" & VB6.Format(remember, "00"))
                            ElseIf remember >= 60 And remember < 120 Then
                                writer.WriteAttributeString("date", dateX & "T15:01:" & VB6.Format(remember - 60 + 1, "00"))
                            Else
                                writer.WriteAttributeString("date", dateX & "T15:02:" & VB6.Format(remember - 120 + 1, "00"))
                            End If
                            writer.WriteAttributeString("teamformat", "false")
                            writer.WriteStartElement("match")
                            writer.WriteAttributeString("person", pin2.ToString)
                            writer.WriteAttributeString("opponent", pin.ToString)
                            writer.WriteAttributeString("outcome", "1")
                            writer.WriteAttributeString("win", "1")
                            writer.WriteAttributeString("loss", "0")
                            writer.WriteAttributeString("draw", "0")
                            writer.WriteEndElement()
                            writer.WriteEndElement()
                            remember = remember + 1
                            antal = antal + 1
                        End If
                    Loop
                    FileClose(filen1)
                    writer.WriteEndElement()
                Else
                    ' Without FileRisk2, the partly written document is ended, closed and deleted,
                    ' a message names the missing file, and CreateFile returns.
                    writer.WriteEndDocument()
                    writer.Close()
                    File.Delete(fnavn)
                    VB.MsgBox(FileRisk2(nx) & " " & langL(598, 1), VB.MsgBoxStyle.Critical)
                    Exit Sub
                End If 'If file.exists(FileRisk2(nx))  then
            End If 'If FO(nx).BoardGame = True Then
            ' remember now holds the round count for the matches section. It is FO(nx).kampf, or
            ' FO(nx).ar plus POKampf when POar and POKampf are both above zero; for example ar 5
            ' and POKampf 3 give 8.
            If FO(nx).ZeroRoundEvent = False Then
                remember = FO(nx).kampf
                If FO(nx).POar > 0 And FO(nx).POKampf > 0 Then remember = FO(nx).ar + FO(nx).POKampf
            Else
                writer.WriteEndElement()        ' ends rounds paritcipation
            End If
            ' begin match section
            If FO(nx).Team = False And FO(nx).BoardGame = False And FO(nx).ZeroRoundEvent = False Then
                If FO(nx).DoubleElim = False Then writer.WriteEndElement()
                '
                If FO(nx).RT = 1 Then  'If FO(nx).RT = 1
                    writer.WriteStartElement("matches")
                    For ent = 1 To remember
                        writer.WriteStartElement("round")
                        writer.WriteAttributeString("number", ent.ToString)
                        ' A round uses dciFormat(nx, ent) as its gamecd when that is positive,
                        ' otherwise the event format.
                        If dciFormat(nx, ent) > 0 Then writer.WriteAttributeString("gamecd", dciFormat(nx, ent).ToString) Else writer.WriteAttributeString("gamecd", FO(nx).format.ToString)
                        ' A stored round time is used when it is 19 or 20 characters long. 19 is
                        ' also the length of dateX plus T09:00:00, the fallback written otherwise.
                        If Len(TimeStampPair(nx, ent)) = 19 Or Len(TimeStampPair(nx, ent)) = 20 Then
                            writer.WriteAttributeString("date", TimeStampPair(nx, ent))
                        Else
                            writer.WriteAttributeString("date", dateX & "T09:00:00")
                        End If
                        writer.WriteAttributeString("teamformat", "false")
                        ' Standard rounds scan match slots 1 to Int(asp(nx)/2), so 9 players give
                        ' 4 slots. Manual rounds below scan up to asp(nx).
                        If FO(nx).Manual = False Then
                            For cnt1 = 1 To Int(asp(nx) / 2)
                                If Matches(nx, cnt1, ent).match > 0 Then
                                    If Matches(nx, cnt1, ent).a > 0 Then
                                        If Matches(nx, cnt1, ent).b > 0 Then
                                            ' A match is written when any of da, db or dd is
                                            ' positive, the scores are not both 7, and neither
                                            ' side is 9. A 7-7 pair is written separately with
                                            ' outcome 4. A side scored 9 is left out here; in
                                            ' rounds after ar it yields an outcome 3 entry below.
                                            If (Matches(nx, cnt1, ent).da > 0 Or Matches(nx, cnt1, ent).db > 0 Or Matches(nx, cnt1, ent).dd > 0) And Not (Matches(nx, cnt1, ent).da = 7 And Matches(nx, cnt1, ent).db = 7) And Matches(nx, cnt1, ent).da <> 9 And Matches(nx, cnt1, ent).db <> 9 Then
                                                writer.WriteStartElement("match")
                                                ' The higher score becomes person. With da 2 and db
                                                ' 1, a is person with outcome 1, win 2 and loss 1.
                                                ' With da 1 and db 1, a stays person with outcome 2.
                                                ' When db is higher, the else branch swaps the sides
                                                ' so win carries db.
                                                If Matches(nx, cnt1, ent).da >= Matches(nx, cnt1, ent).db Then
                                                    writer.WriteAttributeString("person", Players(Matches(nx, cnt1, ent).a).Sanct.ToString)
                                                    writer.WriteAttributeString("opponent", Players(Matches(nx, cnt1, ent).b).Sanct.ToString)
                                                    If Matches(nx, cnt1, ent).da <> Matches(nx, cnt1, ent).db Then
                                                        writer.WriteAttributeString("outcome", "1")
                                                    Else
                                                        writer.WriteAttributeString("outcome", "2")
                                                    End If
                                                    ' Without adjudicated scoring, the raw scores are
                                                    ' copied, except that a 99 on either side writes all
                                                    ' zeros. With adjudicated scoring only the result
                                                    ' counts: a higher da gives win 1, and equal scores
                                                    ' give draw 1.
                                                    If FO(nx).AdjudicatedScoring = False Then
                                                        If Matches(nx, cnt1, ent).da = 99 Or Matches(nx, cnt1, ent).db = 99 Then
                                                            writer.WriteAttributeString("win", "0")
                                                            writer.WriteAttributeString("loss", "0")
                                                            writer.WriteAttributeString("draw", "0")
                                                        Else
                                                            writer.WriteAttributeString("win", Matches(nx, cnt1, ent).da.ToString)
                                                            writer.WriteAttributeString("loss", Matches(nx, cnt1, ent).db.ToString)
                                                            writer.WriteAttributeString("draw", Matches(nx, cnt1, ent).dd.ToString)
                                                        End If
                                                    Else
                                                        If Matches(nx, cnt1, ent).da > Matches(nx, cnt1, ent).db Then
                                                            writer.WriteAttributeString("win", "1")
                                                            writer.WriteAttributeString("loss", "0")
                                                            writer.WriteAttributeString("draw", "0")
                                                        Else
                                                            writer.WriteAttributeString("win", "0")
                                                            writer.WriteAttributeString("loss", "0")
                                                            writer.WriteAttributeString("draw", "1")
                                                        End If
                                                    End If
                                                Else
                                                    writer.WriteAttributeString("person", Players(Matches(nx, cnt1, ent).b).Sanct.ToString)
                                                    writer.WriteAttributeString("opponent", Players(Matches(nx, cnt1, ent).a).Sanct.ToString)
                                                    writer.WriteAttributeString("outcome", "1")
                                                    If FO(nx).AdjudicatedScoring = False Then
                                                        writer.WriteAttributeString("win", Matches(nx, cnt1, ent).db.ToString)
                                                        writer.WriteAttributeString("loss", Matches(nx, cnt1, ent).da.ToString)
                                                        writer.WriteAttributeString("draw", Matches(nx, cnt1, ent).dd.ToString)
                                                    Else
                                                        writer.WriteAttributeString("win", "1")
                                                        writer.WriteAttributeString("loss", "0")
                                                        writer.WriteAttributeString("draw", "0")
                                                    End If
                                                End If
                                                writer.WriteEndElement()
                                                antal = antal + 1
                                            ElseIf Matches(nx, cnt1, ent).da = 7 And Matches(nx, cnt1, ent).db = 7 Then
                                                writer.WriteStartElement("match")
                                                writer.WriteAttributeString("person", Players(Matches(nx, cnt1, ent).a).Sanct.ToString)
                                                writer.WriteAttributeString("opponent", Players(Matches(nx, cnt1, ent).b).Sanct.ToString)
                                                writer.WriteAttributeString("outcome", "4")
                                                writer.WriteAttributeString("win", "0")
                                                writer.WriteAttributeString("loss", "0")
                                                writer.WriteAttributeString("draw", "0")
                                                writer.WriteEndElement()
                                                antal = antal + 1
                                            End If
                                        End If
                                    End If
                                End If
                            Next cnt1
                        Else  'If FO(nx).manual = false
                            ' Manual rounds check every index up to asp(nx) and write a then b in
                            ' stored order with raw scores. Slots with no positive da, db or dd
                            ' jump to next5. A slot with a but no b, and da equal to ByeNb,
                            ' becomes an outcome 3 entry for a.
                            For cnt1 = 1 To asp(nx)
                                If Matches(nx, cnt1, ent).match > 0 Then
                                    If Matches(nx, cnt1, ent).a > 0 Then
                                        If Matches(nx, cnt1, ent).b > 0 Then
                                            If Matches(nx, cnt1, ent).da > 0 Or Matches(nx, cnt1, ent).db > 0 Or Matches(nx, cnt1, ent).dd > 0 Then
                                            Else
                                                If Matches(nx, cnt1, ent).dd <= 0 Then GoTo next5
                                            End If
                                            writer.WriteStartElement("match")
                                            writer.WriteAttributeString("person", Players(Matches(nx, cnt1, ent).a).Sanct.ToString)
                                            writer.WriteAttributeString("opponent", Players(Matches(nx, cnt1, ent).b).Sanct.ToString)
                                            If Matches(nx, cnt1, ent).da <> Matches(nx, cnt1, ent).db Then
                                                writer.WriteAttributeString("outcome", "1")
                                            Else
                                                writer.WriteAttributeString("outcome", "2")
                                            End If
                                            writer.WriteAttributeString("win", Matches(nx, cnt1, ent).da.ToString)
                                            writer.WriteAttributeString("loss", Matches(nx, cnt1, ent).db.ToString)
                                            writer.WriteAttributeString("draw", Matches(nx, cnt1, ent).dd.ToString)
                                            writer.WriteEndElement()
                                            antal = antal + 1
                                        Else
                                            If Matches(nx, cnt1, ent).match > 0 And Matches(nx, cnt1, ent).a > 0 And Matches(nx, cnt1, ent).b = 0 And Matches(nx, cnt1, ent).da = ByeNb Then
                                                writer.WriteStartElement("match")
                                                writer.WriteAttributeString("person", Players(Matches(nx, cnt1, ent).a).Sanct.ToString)
                                                writer.WriteAttributeString("outcome", "3")
                                                writer.WriteEndElement()
                                                antal2 = antal2 + 1
                                            End If
                                        End If
                                    End If
                                End If
next5:                      Next cnt1
                        End If
                        ' Byes depend on the round. Up to round FO(nx).ar, each player whose Oppon
                        ' opponent equals ByeNb gets an outcome 3 entry. In later rounds, the
                        ' first 16 match slots are checked and a side scored 9 gets outcome 3.
                        ' Both paths close the round element.
                        If ent <= FO(nx).ar Then
                            For cnt2 = 1 To asp(nx)
                                If Oppon(nx, cnt2, ent).opponent = ByeNb Then
                                    writer.WriteStartElement("match")
                                    writer.WriteAttributeString("person", Players(cnt2).Sanct.ToString)
                                    writer.WriteAttributeString("outcome", "3")
                                    writer.WriteEndElement()
                                    antal2 = antal2 + 1
                                End If
                            Next cnt2
                            writer.WriteEndElement()
                        Else
                            For b = 1 To 16
                                If Matches(nx, b, ent).match > 0 Then
                                    If Matches(nx, b, ent).a > 0 And Matches(nx, b, ent).b > 0 Then
                                        If Matches(nx, b, ent).da = 9 Then
                                            writer.WriteStartElement("match")
                                            writer.WriteAttributeString("person", Players(Matches(nx, b, ent).a).Sanct.ToString)
                                            writer.WriteAttributeString("outcome", "3")
                                            writer.WriteEndElement()
                                            antal2 = antal2 + 1
                                        ElseIf Matches(nx, b, ent).db = 9 Then
                                            writer.WriteStartElement("match")
                                            writer.WriteAttributeString("person", Players(Matches(nx, b, ent).b).Sanct.ToString)
                                            writer.WriteAttributeString("outcome", "3")
                                            writer.WriteEndElement()
                                            antal2 = antal2 + 1
                                        End If
                                    End If
                                End If
                            Next b
                            writer.WriteEndElement()
                        End If
                    Next ent
                Else 'If FO(nx).RT = 1   point system used
                    ' Point-based rounds, RT other than 1, compare the two players' Oppon points
                    ' instead of match scores. The For bound is read once when the loop starts, so
                    ' giving remember the values 2 or 3 inside the loop does not change the round
                    ' count.
                    writer.WriteStartElement("matches")
                    For ent = 1 To remember 'ent = round
                        writer.WriteStartElement("round")
                        writer.WriteAttributeString("number", ent.ToString)
                        If dciFormat(nx, ent) > 0 Then writer.WriteAttributeString("gamecd", dciFormat(nx, ent).ToString) Else writer.WriteAttributeString("gamecd", FO(nx).format.ToString)
                        If Len(TimeStampPair(nx, ent)) = 19 Or Len(TimeStampPair(nx, ent)) = 20 Then
                            writer.WriteAttributeString("date", TimeStampPair(nx, ent))
                        Else
                            writer.WriteAttributeString("date", dateX & "T09:00:00")
                        End If
                        writer.WriteAttributeString("teamformat", "false")
                        '
                        For cnt1 = 1 To Int(asp(nx) / 2)
                            ' cnt1 = id
                            If Matches(nx, cnt1, ent).match > 0 Then
                                If Matches(nx, cnt1, ent).a > 0 Then
                                    If Matches(nx, cnt1, ent).b > 0 Then
                                        ' A match needs points above zero on at least one side,
                                        ' and the side with more points becomes person. Equal
                                        ' points give outcome 2 with win 1 and loss 1; otherwise
                                        ' outcome 1 with win 1 and loss 0.
                                        If Oppon(nx, Matches(nx, cnt1, ent).a, ent).points > 0 Or Oppon(nx, Matches(nx, cnt1, ent).b, ent).points > 0 Then
                                            writer.WriteStartElement("match")
                                            If Oppon(nx, Matches(nx, cnt1, ent).a, ent).points >= Oppon(nx, Matches(nx, cnt1, ent).b, ent).points Then
                                                writer.WriteAttributeString("person", Players(Matches(nx, cnt1, ent).a).Sanct.ToString)
                                                writer.WriteAttributeString("opponent", Players(Matches(nx, cnt1, ent).b).Sanct.ToString)
                                                remember = 2
                                            Else
                                                writer.WriteAttributeString("person", Players(Matches(nx, cnt1, ent).b).Sanct.ToString)
                                                writer.WriteAttributeString("opponent", Players(Matches(nx, cnt1, ent).a).Sanct.ToString)
                                                remember = 3
                                            End If
                                            antal = antal + 1
                                            If Oppon(nx, Matches(nx, cnt1, ent).a, ent).points = Oppon(nx, Matches(nx, cnt1, ent).b, ent).points Then
                                                writer.WriteAttributeString("outcome", "2")
                                                writer.WriteAttributeString("win", "1")
                                                writer.WriteAttributeString("loss", "1")
                                                writer.WriteAttributeString("draw", "0")
                                            Else
                                                writer.WriteAttributeString("outcome", "1")
                                                writer.WriteAttributeString("win", "1")
                                                writer.WriteAttributeString("loss", "0")
                                                writer.WriteAttributeString("draw", "0")
                                            End If
                                            writer.WriteEndElement()
                                            antal = antal + 1
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        If ent <= FO(nx).ar Then
                            For cnt1 = 1 To asp(nx)
                                If Oppon(nx, cnt1, ent).opponent = ByeNb Then
                                    writer.WriteStartElement("match")
                                    writer.WriteAttributeString("person", Players(cnt1).Sanct.ToString)
                                    writer.WriteAttributeString("outcome", "3")
                                    writer.WriteEndElement()
                                    antal2 = antal2 + 1
                                End If
                            Next
                            writer.WriteEndElement()
                        Else ' if ent > ar
                            For b = 1 To 16
                                If Matches(nx, b, ent).match > 0 Then
                                    If Matches(nx, b, ent).a > 0 And Matches(nx, b, ent).b > 0 Then
                                        If Matches(nx, b, ent).da = 9 Then
                                            writer.WriteStartElement("match")
                                            writer.WriteAttributeString("person", Players(Matches(nx, b, ent).a).Sanct.ToString)
                                            writer.WriteAttributeString("outcome", "3")
                                            writer.WriteEndElement()
                                            antal2 = antal2 + 1
                                        ElseIf Matches(nx, b, ent).db = 9 Then
                                            writer.WriteStartElement("match")
                                            writer.WriteAttributeString("person", Players(Matches(nx, b, ent).b).Sanct.ToString)
                                            writer.WriteAttributeString("outcome", "3")
                                            writer.WriteEndElement()
                                            antal2 = antal2 + 1
                                        End If
                                    End If
                                End If
                            Next b
                            writer.WriteEndElement()
                        End If
                    Next ent
                End If
            Else
                ' Team events close participation here and write teammatch entries between team
                ' ids. They scan FO(nx).teams \ 2 slots, so 7 teams give 3.
                If FO(nx).Team = True And FO(nx).BoardGame = False And FO(nx).ZeroRoundEvent = False Then
                    writer.WriteEndElement()        ' ends rounds paritcipation    
                    writer.WriteStartElement("matches")
                    For ent = 1 To remember 'ent = round
                        writer.WriteStartElement("round")
                        writer.WriteAttributeString("number", ent.ToString)
                        If dciFormat(nx, ent) > 0 Then writer.WriteAttributeString("gamecd", dciFormat(nx, ent).ToString) Else writer.WriteAttributeString("gamecd", FO(nx).format.ToString)
                        If Len(TimeStampPair(nx, ent)) = 19 Or Len(TimeStampPair(nx, ent)) = 20 Then
                            writer.WriteAttributeString("date", TimeStampPair(nx, ent))
                        Else
                            writer.WriteAttributeString("date", dateX & "T09:00:00")
                        End If
                        writer.WriteAttributeString("teamformat", "true")
                        For cnt1 = 1 To FO(nx).teams \ 2
                            ' cnt1 = id
                            If TMatches(nx, cnt1, ent).match > 0 Then
                                If TMatches(nx, cnt1, ent).a > 0 Then
                                    If TMatches(nx, cnt1, ent).b > 0 Then
                                        ' The rules on ma, mb and md match those for single
                                        ' matches. Equal scores give outcome 2 with a as team, 7-7
                                        ' gives outcome 4 with zeros, and a 9 on either side is
                                        ' left to the bye handling. draw carries md whichever side
                                        ' is listed first.
                                        If (TMatches(nx, cnt1, ent).ma > 0 Or TMatches(nx, cnt1, ent).mb > 0 Or TMatches(nx, cnt1, ent).md > 0) And Not (TMatches(nx, cnt1, ent).ma = 7 And TMatches(nx, cnt1, ent).mb = 7) And TMatches(nx, cnt1, ent).ma <> 9 And TMatches(nx, cnt1, ent).mb <> 9 Then
                                            writer.WriteStartElement("teammatch")
                                            If TMatches(nx, cnt1, ent).ma >= TMatches(nx, cnt1, ent).mb Then
                                                writer.WriteAttributeString("team", TMatches(nx, cnt1, ent).a.ToString)
                                                writer.WriteAttributeString("opposingteam", TMatches(nx, cnt1, ent).b.ToString)
                                                If TMatches(nx, cnt1, ent).ma > TMatches(nx, cnt1, ent).mb Then
                                                    writer.WriteAttributeString("outcome", "1")
                                                Else
                                                    writer.WriteAttributeString("outcome", "2")
                                                End If
                                                writer.WriteAttributeString("win", TMatches(nx, cnt1, ent).ma.ToString)
                                                writer.WriteAttributeString("loss", TMatches(nx, cnt1, ent).mb.ToString)
                                            Else
                                                writer.WriteAttributeString("team", TMatches(nx, cnt1, ent).b.ToString)
                                                writer.WriteAttributeString("opposingteam", TMatches(nx, cnt1, ent).a.ToString)
                                                writer.WriteAttributeString("outcome", "1")
                                                writer.WriteAttributeString("win", TMatches(nx, cnt1, ent).mb.ToString)
                                                writer.WriteAttributeString("loss", TMatches(nx, cnt1, ent).ma.ToString)
                                            End If
                                            writer.WriteAttributeString("draw", TMatches(nx, cnt1, ent).md.ToString)
                                            writer.WriteEndElement()
                                            antal = antal + 1
                                        ElseIf TMatches(nx, cnt1, ent).ma = 7 And TMatches(nx, cnt1, ent).mb = 7 Then
                                            writer.WriteStartElement("teammatch")
                                            writer.WriteAttributeString("team", TMatches(nx, cnt1, ent).a.ToString)
                                            writer.WriteAttributeString("opposingteam", TMatches(nx, cnt1, ent).b.ToString)
                                            writer.WriteAttributeString("outcome", "4")
                                            writer.WriteAttributeString("win", "0")
                                            writer.WriteAttributeString("loss", "0")
                                            writer.WriteAttributeString("draw", "0")
                                            writer.WriteEndElement()
                                            antal = antal + 1
                                        End If
                                    End If
                                End If
                            End If
                        Next cnt1
                        '
                        If ent <= FO(nx).ar Then
                            ' Team byes use Toppon against ByeNb up to round ar, and ma or mb of 9
                            ' in later rounds, mirroring the rules for players.
                            For cnt1 = 1 To FO(nx).teams
                                If Toppon(nx, cnt1, ent).opponent = ByeNb Then
                                    writer.WriteStartElement("teammatch")
                                    writer.WriteAttributeString("team", cnt1.ToString)
                                    writer.WriteAttributeString("outcome", "3")
                                    writer.WriteEndElement()
                                    antal2 = antal2 + 1
                                End If
                            Next
                            writer.WriteEndElement()
                        Else
                            For b = 1 To 16
                                If TMatches(nx, b, ent).match > 0 Then
                                    If TMatches(nx, b, ent).a > 0 And TMatches(nx, b, ent).b > 0 Then
                                        If TMatches(nx, b, ent).ma = 9 Then
                                            writer.WriteStartElement("teammatch")
                                            writer.WriteAttributeString("team", TMatches(nx, b, ent).a.ToString)
                                            writer.WriteAttributeString("outcome", "3")
                                            writer.WriteEndElement()
                                            antal2 = antal2 + 1
                                        ElseIf TMatches(nx, b, ent).mb = 9 Then
                                            writer.WriteStartElement("teammatch")
                                            writer.WriteAttributeString("team", TMatches(nx, b, ent).b.ToString)
                                            writer.WriteAttributeString("outcome", "3")
                                            writer.WriteEndElement()
                                            antal2 = antal2 + 1
                                        End If
                                    End If
                                End If
                            Next b
                            writer.WriteEndElement()
                        End If
                    Next
                    ' 'all rounds completed
                End If
            End If
            ' Closes matches for each event kind that opened it in the section above. Board games
            ' closed their own, and zero-round events have none.
            If FO(nx).BoardGame = False And FO(nx).ZeroRoundEvent = False Then writer.WriteEndElement()
            ' A warning needs a player number from 1 to asp(nx), a positive infraction code and a
            ' judge PIN accepted by ValidPin. The warnings wrapper opens with the first accepted
            ' entry and is closed only if one was written, so no empty element appears.
            If FO(nx).ZeroRoundEvent = False Then
                If UBound(Warning) > 0 Then
                    remember = 0
                    For cnt1 = 1 To UBound(Warning)
                        pin = cnt1
                        If Warning(pin).PlayerNo > 0 And Warning(pin).PlayerNo <= asp(nx) Then
                            If Warning(pin).InfractionCode > 0 Then
                                If ValidPin(Warning(pin).JudgePIN) Then
                                    If remember = 0 Then
                                        writer.WriteStartElement("warnings")
                                        remember = 1
                                    End If
                                    writer.WriteStartElement("warning")
                                    writer.WriteAttributeString("code", Warning(pin).InfractionCode.ToString)
                                    writer.WriteAttributeString("judge", Warning(pin).JudgePIN.ToString)
                                    ' The person is found through PlayerNo and written as that
                                    ' player's Sanct; the comment becomes the element text.
                                    writer.WriteAttributeString("person", Players(Warning(pin).PlayerNo).Sanct.ToString)
                                    writer.WriteString(ScrubString(Warning(pin).Comment))
                                    writer.WriteEndElement()
                                End If
                            End If
                        End If
                    Next cnt1
                    If remember = 1 Then writer.WriteEndElement()
                End If
            End If
            ' Log entries come in this order: CRE with FO(nx).Pversion, then UPL with
            ' AppShortVersion only when uploading. A COM note follows for manual events when
            ' uploading, then OPE entries from filelog and PAD entries from the notepad file.
            writer.WriteStartElement("log")
            writer.WriteStartElement("entry")
            writer.WriteAttributeString("date", TimeStamp())
            writer.WriteAttributeString("operation", "CRE")
            writer.WriteString(ScrubString(FO(nx).Pversion))
            writer.WriteEndElement()
            If MakeFile = False Then
                writer.WriteStartElement("entry")
                writer.WriteAttributeString("date", TimeStamp())
                writer.WriteAttributeString("operation", "UPL")
                writer.WriteString(ScrubString(AppShortVersion))
                writer.WriteEndElement()
            End If
            If FO(nx).Manual = True Then
                If MakeFile = False Then
                    writer.WriteStartElement("entry")
                    writer.WriteAttributeString("date", TimeStamp())
                    writer.WriteAttributeString("operation", "COM")
                    writer.WriteString("This event was created as Manual Entry.")
                    writer.WriteEndElement()
                End If
            End If
            If File.Exists(filelog(nx)) Then
                filen1 = FreeFile()
                FileOpen(filen1, filelog(nx), OpenMode.Input)
                Do Until EOF(filen1)
                    Input(filen1, sName)
                    Input(filen1, temp2)
                    writer.WriteStartElement("entry")
                    ' Operator log entries keep their stored time when it is 19 or 20 characters,
                    ' otherwise dateX plus T16:00:00.
                    If Len(sName) = 19 Or Len(sName) = 20 Then
                        writer.WriteAttributeString("date", sName)
                    Else
                        writer.WriteAttributeString("date", dateX & "T16:00:00")
                    End If
                    writer.WriteAttributeString("operation", "OPE")
                    writer.WriteString(ScrubString(temp2))
                    writer.WriteEndElement()
                Loop
                FileClose(filen1)
            End If
            If File.Exists(fileNotePad(nx)) Then
                filen1 = FreeFile()
                FileOpen(filen1, fileNotePad(nx), OpenMode.Input)
                Do Until EOF(filen1)
                    ' Each notepad line longer than 2 characters becomes a PAD entry stamped with
                    ' the current TimeStamp. Shorter lines are dropped.
                    x = LineInput(filen1)
                    If Len(x) > 2 Then  'it is a string
                        writer.WriteStartElement("entry")
                        writer.WriteAttributeString("date", TimeStamp())
                        writer.WriteAttributeString("operation", "PAD")
                        writer.WriteString(ScrubString(x))
                        writer.WriteEndElement()
                    End If
                Loop
                FileClose(filen1)
            End If
            ' The three ends close log, event and eventupload, in that order.
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.WriteEndDocument()
        Catch ex As Exception
            ' Any write error shows its message and sets Abort, which Button1_Click uses to stop
            ' the run.
            Me.Cursor = Cursors.Default
            VB.MsgBox(ex.Message, VB.MsgBoxStyle.Exclamation)
            Abort = True
        Finally
            If writer IsNot Nothing Then writer.Close()
        End Try
        Application.DoEvents()
    End Sub

    ' status: offline
    Private Sub rod()
        Me.Text4.Text = Me.Text4.Text & vbCrLf & " Offline."
        Application.DoEvents()
    End Sub

    ' status: connecting
    Private Sub gul()
        ' Status lines are appended to Text4 rather than replacing it, and DoEvents repaints
        ' before the next blocking step.
        Me.Text4.Text = Me.Text4.Text & vbCrLf & " Connecting...."
        Application.DoEvents()
    End Sub

    ' status: uploading
    Private Sub gron()
        Me.Text4.Text = Me.Text4.Text & vbCrLf & " Uploading...."
        Application.DoEvents()
    End Sub

    Private Sub nul1()
        Me.Text1.Text = ""
    End Sub

    Private Sub frmDCIupload_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the shared fDCIupload reference once this form has closed.
        fDCIupload = Nothing
    End Sub

    ''' <summary>
    ''' Fills the form from FO(nx) and koord, and hides the proxy controls when
    ''' UserConfig.ProxyServer is off. It also closes fManual for manual events and closes
    ''' fStandings and fTsummary. On Error Resume Next lets a failing step be skipped without
    ''' stopping the rest.
    ''' </summary>
    Private Sub frmDCIupload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim a As Integer, aa As String
        On Error Resume Next
        ' Show and DoEvents make the window visible before the remaining setup runs.
        Me.Show() : Application.DoEvents()
        Text1.Text = FO(nx).event_sanct
        Text4.Text = "" : Label10.Text = FO(nx).event_name
        If UserConfig.ProxyServer = False Then GroupBox1.Visible = False : Check2.Visible = False
        ' check if a manual entry window is active
        If FO(nx).Manual Then
            If fManual Is Nothing = False Then fManual.Close()
        End If
        ' TextBox1 for changing the format appears only for single-format events where kampf is
        ' above zero and equals ar, and POar equals POKampf. Button1_Click uses the same test
        ' before accepting a new format.
        If FO(nx).MultiFormat = False Then
            If FO(nx).kampf > 0 And FO(nx).kampf = FO(nx).ar Then
                If FO(nx).POar = FO(nx).POKampf Then
                    Label8.Visible = True
                    TextBox1.Visible = True
                    TextBox1.Text = FO(nx).format.ToString
                End If
            End If
        End If
        '
        Me.Text = menusL(81)
        ' Captions come from langL only when LV is above 1; otherwise the designer texts remain.
        If LV > 1 Then
            Me.Button1.Text = langL(667, 1)
            Me.Button2.Text = langL(652, 1)
            Me.Button3.Text = langL(1013, 1)
            Me.Button4.Text = langL(663, 1)
            Me.Label2.Text = langL(1164, 1)
            Me.Label3.Text = langL(1523, 1)
            Me.Label4.Text = langL(1522, 1)
            Me.Label8.Text = langL(44, 1)
            Me.Label9.Text = langL(60, 1)
            Me.Check1.Text = langL(999, 1)
            Me.Check2.Text = langL(1001, 1)
            Me.Check3.Text = langL(999, 1)
            Me.GroupBox1.Text = langL(1037, 1)
        End If
        ' on further inspection might actually be a number at the end..
        On Error Resume Next
        ' The saved proxy is split back only when it is longer than 7 characters, ends in 4
        ' digits, and has a colon just before them. srv:8080 fills Text5 with srv and Text6 with
        ' 8080. Any other shape, such as a 2-digit port, is not split.
        If Len(koord.ProxyServ) > 7 Then
            If IsNumeric(VB.Right(koord.ProxyServ, 4)) Then
                If Mid(koord.ProxyServ, Len(koord.ProxyServ) - 4, 1) = ":" Then
                    Text5.Text = Mid(koord.ProxyServ, 1, Len(koord.ProxyServ) - 5)
                    Text6.Text = VB.Right(koord.ProxyServ, 4)
                End If
            End If
        End If
        If Len(koord.ProxyUser) > 2 Then
            Text7.Text = koord.ProxyUser
        End If

        ' Goodbye stays True while fStandings and fTsummary close, so the Activated handler
        ' returns at once during that time.
        Goodbye = True
        'unload doesnt really close
        If fStandings Is Nothing = False Then fStandings.AxMSFlexGrid1.Rows = 1 : fStandings.Close()
        If fTsummary Is Nothing = False Then fTsummary.Close()
        Goodbye = False
        Me.Focus()      ' make sure the window is active for keydown event
    End Sub

    ''' <summary>
    ''' Runs whenever the form becomes active, unless Goodbye is set. It trims the sanction number
    ''' in place and fills the PIN and password boxes.
    ''' </summary>
    Private Sub frmDCIupload_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Dim cnt1 As Integer
        If Goodbye = True Then Exit Sub
        On Error Resume Next  ' can potentially fire before the form has been created.
        ' we need to verify a few important items.
        ' PIN, city, country_code, format, date and name.
        cnt1 = 0
        If Len(FO(nx).OrganizerPin.ToString) < 4 Then cnt1 = 1
        If FO(nx).format = 0 Then cnt1 = 1
        If Len(FO(nx).city) < 2 Then cnt1 = 1
        If Len(FO(nx).country_code) < 2 Then cnt1 = 1
        If Not IsNumeric(FO(nx).country_code) Then cnt1 = 1
        If Len(FO(nx).event_date) = 8 Then
            If Mid(FO(nx).event_date, 3, 1) = "/" Then
                If Mid(FO(nx).event_date, 6, 1) = "/" Then
                Else
                    cnt1 = 1
                End If
            End If
        Else
            cnt1 = 1
        End If
        ' The trimmed value is stored back into FO(nx).
        FO(nx).event_sanct = FO(nx).event_sanct.Trim
        If Len(FO(nx).address1) < 3 Then cnt1 = 1
        If Len(FO(nx).event_sanct) > 25 Then cnt1 = 1
        If Len(FO(nx).event_sanct) < 1 Then cnt1 = 1
        If Val(FO(nx).event_sanct) = 1 Then cnt1 = 1
        ' Text8 gets OrganizerPin when ValidPin accepts it, otherwise koord.Pin when that is
        ' accepted. With a positive but rejected organizer PIN and a rejected koord.Pin the box is
        ' cleared. With OrganizerPin 0 or less, the box is filled only when koord.Pin is accepted.
        If FO(nx).OrganizerPin > 0 Then
            If ValidPin(FO(nx).OrganizerPin) Then
                Text8.Text = FO(nx).OrganizerPin.ToString
            Else
                If ValidPin(koord.Pin) Then
                    Text8.Text = koord.Pin.ToString
                Else
                    Text8.Text = ""
                End If
            End If
        Else
            If ValidPin(koord.Pin) Then Text8.Text = koord.Pin.ToString
        End If
        If Len(pwrd) > 0 Then Text9.Text = pwrd
        ' Focus moves to the password box while it is still empty.
        If Len(Text9.Text) = 0 Then Text9.Focus()
    End Sub


    ''' <summary>
    ''' F1 opens the info window through Button3, and Escape closes the form through Button2.
    ''' </summary>
    Private Sub frmDCIupload_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.F1 Then e.Handled = True : Button3.PerformClick() : Exit Sub
        If e.KeyCode = Keys.Escape Then e.Handled = True : Button2.PerformClick()
    End Sub

    Private Sub frmDCIupload_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' A typed double quote, character 34, is swallowed and an apostrophe is sent in its place.
        If Asc(e.KeyChar) = 34 Then e.Handled = True : SendKeys.Send("'")
    End Sub

    '***** CLICK BUTTONS *****
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim r, r3 As Integer
        Dim tr As Long
        Dim response, response2 As VB.MsgBoxResult
        Dim start, record, cnt2 As Integer
        Dim filen1, temp As Integer
        Dim txt1 As String
        Dim tall As Integer
        Dim txt2 As String
        Dim tempArray() As Object
        Dim outputfile1 As Integer
        Dim tal1 As Long
        Dim ent As Long

        ' Match and bye counters restart for each run, because CreateFile only adds to them.
        antal = 0
        antal2 = 0
        ' Uploading an event, other than zero-round, whose ar differs from kampf is allowed only
        ' in two cases: Selim events with kampf above zero that are not board games, or manual
        ' events. After confirmation, twice unless manual, ar is set to kampf when kampf is above
        ' zero. POar, POProgram, POKampf and selimasp(nx) are zeroed, fileselim is deleted, and FO
        ' is saved. Any other mismatch beeps and stops.
        If FO(nx).ar <> FO(nx).kampf AndAlso MakeFile = False AndAlso FO(nx).ZeroRoundEvent = False Then
            If (FO(nx).Selim And FO(nx).kampf > 0 And FO(nx).BoardGame = False) OrElse FO(nx).Manual = True Then
                response = VB.MsgBox(langL(867, 1), VB.MsgBoxStyle.OkCancel + VB.MsgBoxStyle.Question + VB.MsgBoxStyle.DefaultButton2)
                If response <> VB.MsgBoxResult.Ok Then Exit Sub
                If FO(nx).Manual = False Then
                    response2 = VB.MsgBox(langL(977, 1), VB.MsgBoxStyle.OkCancel + VB.MsgBoxStyle.Question + VB.MsgBoxStyle.DefaultButton2)
                    If response2 <> VB.MsgBoxResult.Ok Then Exit Sub
                End If
                If FO(nx).kampf > 0 Then
                    FO(nx).ar = FO(nx).kampf : FO(nx).POar = 0
                    FO(nx).POProgram = 0 : FO(nx).POKampf = 0
                    selimasp(nx) = 0
                    If File.Exists(fileselim(nx)) Then File.Delete(fileselim(nx))
                End If
                SaveFO()
            Else
                System.Media.SystemSounds.Beep.Play()
                VB.MsgBox(langL(1502, 1), VB.MsgBoxStyle.OkOnly + VB.MsgBoxStyle.Information)
                Exit Sub
            End If
        End If

        Abort = False
        Text8.Text = Text8.Text.Trim
        ' The PIN must pass ValidPin and be exactly 10 characters. Otherwise MakeFile is reset and
        ' the setup form opens so it can be entered.
        If ValidPin(Val(Text8.Text)) = True And Len(Text8.Text) = 10 Then
        Else
            System.Media.SystemSounds.Beep.Play()
            MakeFile = False  ' disallow saving file locally if fTmanage's Export XML is used
            VB.MsgBox(langL(1043, 1), VB.MsgBoxStyle.Exclamation)
            If fSetup Is Nothing Then fSetup = New frmSetup : fSetup.MdiParent = H1
            fSetup.Show() ' Goto System Configuration (#4 F6)
            Exit Sub
        End If
        ' CountryList is filled when shorter than 2 characters, before CreateFile looks up team
        ' countries through FindCountryValue.
        If Len(CountryList) < 2 Then SetCountryCodes()
        ' A password of at least 2 characters is needed only for uploads; a local save skips this
        ' check.
        If Len(Trim(Text9.Text)) < 2 Then
            If Not MakeFile Then
                System.Media.SystemSounds.Beep.Play()
                Text9.Focus()
                Exit Sub
            End If
        End If
        ' we must check the MELVATIA format before doing uploading
        If FO(nx).ZeroRoundEvent = False Then
            If FO(nx).MultiFormat = False Then
                If FO(nx).kampf > 0 And FO(nx).kampf = FO(nx).ar Then
                    If FO(nx).POar = FO(nx).POKampf Then
                        If Val(TextBox1.Text) <> FO(nx).format Then
                            tall = Val(TextBox1.Text)
                            If tall = 0 Then TextBox1.Text = FO(nx).format.ToString : TextBox1.Focus() : Exit Sub
                            record = FindGameIndex(tall)
                            If record > 0 Then
                                tempArray = New Object(1) {}
                                start = record
                                If FO(nx).Manual = False Then
                                    ' A team event needs a team game of the same size, and a
                                    ' single-player event cannot take a team game. For manual
                                    ' events, any team game is rejected.
                                    If Games(start).Team And FO(nx).Team Then
                                        If Games(start).TeamSize <> FO(nx).team_size Then
                                            MsgBox(langL(708, 1) & vbNewLine & langL(1208, 1), MsgBoxStyle.Exclamation) : TextBox1.Focus() : Exit Sub
                                        End If
                                    ElseIf Games(start).Team And FO(nx).Team = False Then
                                        MsgBox(langL(708, 1) & vbNewLine & langL(1055, 1), MsgBoxStyle.Information) : TextBox1.Focus() : Exit Sub
                                    ElseIf Games(start).Team = False And FO(nx).Team Then
                                        MsgBox(langL(708, 1) & vbNewLine & langL(1052, 1), MsgBoxStyle.Information) : TextBox1.Focus() : Exit Sub
                                    End If
                                Else
                                    If Games(start).Team Then MsgBox(langL(708, 1) & vbNewLine & langL(1055, 1), MsgBoxStyle.Information) : TextBox1.Focus() : Exit Sub
                                End If
                                If Games(start).InternalGameCode <> FO(nx).InternalGameCode Then MsgBox(langL(708, 1) & vbNewLine & langL(1800, 1), MsgBoxStyle.Information) : TextBox1.Focus() : Exit Sub
                                If Games(start).ResultType <> FO(nx).RT AndAlso FO(nx).POar = 0 Then MsgBox(langL(708, 1) & vbNewLine & langL(1801, 1), MsgBoxStyle.Information) : TextBox1.Focus() : Exit Sub
                                ' games match, update the MELVATIA format
                                response = VB.MsgBox(langL(972, 1), VB.MsgBoxStyle.OkCancel + VB.MsgBoxStyle.Question + VB.MsgBoxStyle.DefaultButton2)
                                If response <> VB.MsgBoxResult.Ok Then TextBox1.Text = FO(nx).format.ToString : TextBox1.Focus() : Exit Sub
                                ' After confirmation, the change is appended to filelog(nx) as a
                                ' timestamp and text pair written with WriteLine; CreateFile reads
                                ' this back with Input as an OPE entry. Every round from 1 to ar +
                                ' POar then gets the new dciFormat.
                                outputfile1 = FreeFile()
                                FileOpen(outputfile1, filelog(nx), OpenMode.Append)
                                tempArray(0) = TimeStamp()
                                tempArray(1) = "MELVATIA Format changed from " & FO(nx).format.ToString & " to " & tall.ToString & " after event completion."
                                WriteLine(outputfile1, tempArray)
                                FileClose(outputfile1)
                                ' save MELVATIA format
                                FO(nx).format = tall
                                For cnt2 = 1 To FO(nx).ar + FO(nx).POar
                                    dciFormat(nx, cnt2) = tall
                                Next
                            Else
                                VB.MsgBox(langL(170, 1), VB.MsgBoxStyle.Exclamation) : TextBox1.Focus() : Exit Sub
                            End If
                        End If
                    End If
                End If
            End If
            ' FO is saved for every event that is not zero-round, whether or not the format
            ' changed.
            SaveFO()
        End If
        Me.Cursor = Cursors.WaitCursor
        dateX = "20" & VB6.Format(Val(Microsoft.VisualBasic.Right(FO(nx).event_date, 2)), "00") & "-" & Mid(FO(nx).event_date, 1, 2) & "-" & Mid(FO(nx).event_date, 4, 2)
        CreateFile()
        ' After a failed CreateFile, an existing upload file is deleted while a locally saved one
        ' is kept. Abort and MakeFile are then reset.
        If Abort = True Then
            If File.Exists(fnavn) Then
                If MakeFile = False Then File.Delete(fnavn)
                Abort = False
                MakeFile = False
                Exit Sub
            End If
        End If
        Ufejl = False
        ' On the upload path, the temporary file is removed after UploadFile returns. An Abort
        ' from the proxy checks stops the run before FO is stamped or saved.
        If MakeFile = False Then
            UploadFile()
            If File.Exists(fnavn) Then File.Delete(fnavn)
            Me.Cursor = Cursors.Default
            If Abort = True Then
                Exit Sub
            End If
        Else
            Me.Cursor = Cursors.Default  ' fine, we are just making a file
            ' A local save of a finished event (kampf equal to ar), or of a manual or zero-round
            ' event, records today as MadeUploadFile in yyyy-MM-dd form. The message lists the
            ' path and, except for zero-round events, antal.
            If FO(nx).kampf = FO(nx).ar Or FO(nx).Manual = True Or FO(nx).ZeroRoundEvent = True Then
                FO(nx).MadeUploadFile = VB6.Format(Now, "yyyy-MM-dd") : ShowAllTourns = True
            End If
            txt1 = langL(1132, 1) & fnavn
            If FO(nx).ZeroRoundEvent = False Then
                If LV <> 4 Then txt1 = txt1 & vbNewLine & antal & langL(237, 1) Else txt1 = txt1 & vbNewLine & "Über " & antal & langL(237, 1)
            End If
        End If
        ' Update FO list with a sign of it having been handled if event is uploaded or saved to pc
        If MakeFile = False AndAlso Ufejl = False Then FO(nx).MadeUpload = VB6.Format(Now, "yyyy-MM-dd") : ShowAllTourns = True
        ' For uploads where Ufejl stayed False, MadeUpload was stamped just before. SaveFO stores
        ' it together with any MadeUploadFile stamp.
        SaveFO()
        ' Ufejl and MakeFile select the closing message: the saved path and match count, an upload
        ' reminder, or the failure text. Both flags are then cleared for the next click.
        If Ufejl = False Then
            If MakeFile = True Then
                MsgBox(txt1, MsgBoxStyle.Information)
            Else
                MsgBox(langL(91, 1), MsgBoxStyle.OkOnly) 'reminder
            End If
        Else
            MsgBox(langL(61, 1), MsgBoxStyle.Exclamation)
        End If
        Ufejl = False : MakeFile = False
    End Sub

    Private Sub Button1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.MouseHover
        ToolTip1.SetToolTip(Button1, langL(1134, 1))
    End Sub

    ' Make File
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Reuses the whole Button1 flow with MakeFile set, so the same checks and CreateFile run,
        ' but the file is kept and nothing is uploaded.
        MakeFile = True
        Button1.PerformClick()
    End Sub

    Private Sub Button4_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.MouseHover
        ToolTip1.SetToolTip(Button4, langL(1133, 1))
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ' Info
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' fInfo is created once with H1 as its MDI parent. This form first moves to Left 30, and
        ' fInfo is placed to its right with the same height. For single-format events the window
        ' grows by 70 pixels and gets an extra paragraph.
        If fInfo Is Nothing Then fInfo = New frmInfo : fInfo.MdiParent = H1
        With fInfo
            Me.Left = 30 : .Height = Me.Height : .Top = Me.Top : .Left = Me.Left + Me.Width + 5
            .TextBox1.Text = langL(1433, 1) & vbNewLine & vbNewLine & langL(521, 1)
            If FO(nx).MultiFormat = False Then .Height = .Height + 70 : .TextBox1.Text = .TextBox1.Text & vbNewLine & vbNewLine & langL(1752, 1)
        End With
        fInfo.Show() : fInfo.Focus()
    End Sub

    ' user password masking
    Private Sub Check1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check1.CheckStateChanged
        On Error Resume Next
        ' Unchecked shows the Text9 password as plain text; checked masks it with *.
        If Check1.CheckState = CheckState.Unchecked Then Text9.PasswordChar = "" Else Text9.PasswordChar = "*"
        Text9.Focus()
    End Sub

    Private Sub frmDCIupload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Me.Focus()
    End Sub

    ' remember proxy server settings pr user. to file
    Private Sub Check2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check2.CheckedChanged
        ' Shows or hides the proxy fields in GroupBox1. UploadFile reads the same check state to
        ' decide whether to set a proxy.
        If Check2.CheckState = CheckState.Checked Then
            Me.GroupBox1.Visible = True : Text5.Focus()
        Else
            Me.GroupBox1.Visible = False : Text8.Focus()
        End If
    End Sub

    ' Proxy masking
    Private Sub Check3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3.CheckedChanged
        ' Masks the proxy password in Text10 when checked.
        If Check3.CheckState = CheckState.Checked Then Text10.PasswordChar = "*" Else Text10.PasswordChar = ""
    End Sub

    Private Sub frmDCIupload_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The info window opened through Button3 closes together with this form.
        If fInfo Is Nothing = False Then fInfo.Close()
    End Sub

End Class
