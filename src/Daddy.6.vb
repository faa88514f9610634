' Uploads a local file to an FTP server through WinINet, then reports failures and can tear down
' the connection. UploadCellPhone opens an internet handle and then a connection handle, then
' calls FtpPutFile. On any failed call it routes the DLL error code to ErrorOut, which may call
' msdClosehOpen to release both handles. The handles, bActiveSession and swUploadError are
' form-level state shared by these methods. A single-instance check, a raw socket writer and a
' writer for a default user file sit alongside.
Imports System.IO
Imports System.Drawing.Printing

Partial Public Class Daddy
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that its print events can be bound with Handles clauses.
    ''' </summary>
    Private WithEvents TestDocument As PrintDocument

    ''' <summary>
    ''' Shows the error, offers to drop the session and always leaves swUploadError True, whether or
    ''' not the user closes it.
    ''' </summary>
    Public Sub ErrorOut(ByVal dError As Long, ByVal szCallFunction As String)
        Dim i As Long
        Dim j As Long
        ' Resume Next keeps a failure in the reporting path itself from raising a new error inside
        ' the handler.
        On Error Resume Next
        If dError = 12003 Then
            Dim szBuffer As String
            Dim szError As String
            Dim szDesc As String = ""
            'these apis are not well documented, so i don't know
            'if szBuffer needs to be pre-filled with anything...
            'i only know that on the second call, you *must* know
            'the length of the error text! shame on the vb folks
            'for making this so much more difficult than it must be!
            InternetGetLastResponseInfo(i, szDesc, j)
            ' The first call reports the text length in j. The buffer gets one extra slot, so a
            ' reported length of 20 gives a 21-character buffer for the second call.
            szBuffer = StrDup(CInt(j + 1), "0")
            InternetGetLastResponseInfo(i, szBuffer, j)
            szError = szCallFunction & " Extd Err: " & i & " " & szBuffer
            MsgBox(szError)
        End If

        ' The connection is closed only on a Yes answer. On No the handles stay in the shared
        ' fields.
        If MsgBox(szCallFunction & " Err: " & dError & vbCrLf & "Close Connection and Session?", _
         MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            msdClosehOpen()
        End If
        swUploadError = True
    End Sub
    Public Sub msdClosehOpen()
        On Error Resume Next
        ' The connection handle is closed before the open handle it was made from.
        If hConnection Then
            Call InternetCloseHandle(hConnection)
        End If
        If hOpen Then
            Call InternetCloseHandle(hOpen)
        End If
        ' Zeroing both handles lets later nonzero checks see that no session exists, even if a
        ' close call failed under Resume Next.
        hConnection = 0
        hOpen = 0
        bActiveSession = False
        ' Lets the form process pending messages before control returns.
        Application.DoEvents()
    End Sub

    Public Sub UploadCellPhone(ByVal fLocal As String, ByVal fRemote As String)
        Dim X As Boolean
        Dim dwFlags As Long
        ' Every flag and handle is reset first, so a previous upload's state cannot leak into this
        ' one.
        swUploadError = False
        bActiveSession = False
        hOpen = 0
        hConnection = 0
        dwType = 2  'FTP_TRANSFER_TYPE_BINARY

        hOpen = InternetOpen("vb wininet", 0, vbNullString, vbNullString, 0)
        If hOpen = 0 Then
            ' Err.LastDllError is read straight away as the argument, before any other call can
            ' overwrite it.
            ErrorOut(Err.LastDllError, "InternetOpen")
        End If

        ' When InternetOpen failed, hOpen is still 0, so this test skips the connect and the
        ' transfer.
        If bActiveSession = 0 And hOpen <> 0 Then
            dwFlags = 134217728
            ' The server, user name and password come from the form's fields txtServer,
            ' txtUserName and txtPassword.
            hConnection = InternetConnect(hOpen, txtServer, 0, txtUserName, txtPassword, 1, dwFlags, 0)
            If hConnection = 0 Then
                bActiveSession = 0
                Me.Cursor = Cursors.Default
                ErrorOut(Err.LastDllError, "InternetConnect")
                swUploadError = True
                ' Leaving here skips the transfer; the open handle remains in hOpen.
                Exit Sub
            Else
                bActiveSession = 1
            End If
            If bActiveSession Then
                Dim strRemoteFile As String = fRemote
                Dim strLocalFile As String = fLocal
                'Copy file to FTP (upload)
                X = FtpPutFile(hConnection, strLocalFile, strRemoteFile, dwType, 0)
                If Not X Then
                    Me.Cursor = Cursors.Default
                    ErrorOut(Err.LastDllError, "FtpPutFile")
                    swUploadError = True
                End If
            End If
        End If
    End Sub
    Private Sub Send(ByVal Data As String)
        Dim objWriter As StreamWriter
        objWriter = New StreamWriter(mobjClientD.GetStream())
        ' Each message ends with a carriage return only. Flush pushes the text onto the client
        ' stream at once.
        objWriter.Write(Data & vbCr)
        objWriter.Flush()
    End Sub

    Public Function PrevInstance() As Boolean
        ' Under Mono this process bears the program's name, but another copy the runtime's
        ' (mono-sgen), with the program's exe on its command line. A host that loads the program
        ' (a test runner) is no copy of it and looks for none.
        If Reflection.Assembly.GetEntryAssembly Is Reflection.Assembly.GetExecutingAssembly AndAlso System.Diagnostics.Process.GetProcessesByName("mono-sgen").Any(Function(p) File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(Path.GetFileName(Application.ExecutablePath))) Then Return True
        ' The current process counts toward its own name, so more than one match means another
        ' copy is running.
        If System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Writes a fixed default user file. Each tag line is followed by its value line, and then come
    ''' tab-separated game rows of eight fields each.
    ''' </summary>
    Private Sub CreateDefaultUser()
        Dim lf As String
        Dim FileNumber As Integer
        Dim ErrStr As Exception
        lf = vbCrLf
        Try
            FileNumber = FreeFile()
            FileOpen(FileNumber, "C:\DCIReporterUser\ReporterUser.txt", OpenMode.Output)
            ' Print adds no line end of its own, so each tag and value carries an explicit CrLf.
            ' PrintLine below supplies its own.
            Print(FileNumber, "<Version>" & lf)
            Print(FileNumber, "59199181292" & lf)
            Print(FileNumber, "<DCInumber>" & lf)
            Print(FileNumber, "All" & lf)
            Print(FileNumber, "<Options>" & lf)
            Print(FileNumber, "93" & lf)
            Print(FileNumber, "<Games>" & lf)
            PrintLine(FileNumber, "16" & vbTab & "MG" & vbTab & "1" & vbTab & "Magic - Standard" & vbTab & "Magic: the Gathering" & vbTab & "331003131330" & vbTab & "1101010100" & vbTab & "121113")
            PrintLine(FileNumber, "5" & vbTab & "MG" & vbTab & "1" & vbTab & "Magic - Booster Draft" & vbTab & "Magic: the Gathering" & vbTab & "331003131330" & vbTab & "1101011000" & vbTab & "121113")
            PrintLine(FileNumber, "19" & vbTab & "MG" & vbTab & "1" & vbTab & "Magic - Sealed Deck" & vbTab & "Magic: the Gathering" & vbTab & "331003131330" & vbTab & "1101010100" & vbTab & "121113")
            PrintLine(FileNumber, "8" & vbTab & "MG" & vbTab & "1" & vbTab & "Magic - Extended" & vbTab & "Magic: the Gathering" & vbTab & "331003131330" & vbTab & "1101010100" & vbTab & "121113")
            PrintLine(FileNumber, "15" & vbTab & "MG" & vbTab & "1" & vbTab & "Magic - Vintage" & vbTab & "Magic: the Gathering" & vbTab & "331003131330" & vbTab & "1101010010" & vbTab & "121113")
            PrintLine(FileNumber, "6" & vbTab & "MG" & vbTab & "1" & vbTab & "Magic - Legacy" & vbTab & "Magic: the Gathering" & vbTab & "331003131330" & vbTab & "1101010100" & vbTab & "121113")
            PrintLine(FileNumber, "116" & vbTab & "MP" & vbTab & "1" & vbTab & "Magic Multiplayer - 2 Headed Giant Standard" & vbTab & "Magic Multiplayer - 2" & vbTab & "330003030112" & vbTab & "1110010100" & vbTab & "1210")
            PrintLine(FileNumber, "115" & vbTab & "MP" & vbTab & "1" & vbTab & "Magic Multiplayer - 2 Headed Giant Sealed" & vbTab & "Magic Multiplayer - 2" & vbTab & "330003030112" & vbTab & "1110010100" & vbTab & "1210")
            PrintLine(FileNumber, "117" & vbTab & "MP" & vbTab & "1" & vbTab & "Magic Multiplayer - 2 Headed Giant Extended" & vbTab & "Magic Multiplayer - 2" & vbTab & "330003030112" & vbTab & "1110010100" & vbTab & "1210")
            PrintLine(FileNumber, "118" & vbTab & "MP" & vbTab & "1" & vbTab & "Magic Multiplayer - 2 Headed Giant Block" & vbTab & "Magic Multiplayer - 2" & vbTab & "330003030112" & vbTab & "1110010100" & vbTab & "1210")
            PrintLine(FileNumber, "119" & vbTab & "MP" & vbTab & "1" & vbTab & "Magic Multiplayer - 2 Headed Giant Vintage" & vbTab & "Magic Multiplayer - 2" & vbTab & "330003030112" & vbTab & "1110010100" & vbTab & "1210")
            PrintLine(FileNumber, "120" & vbTab & "MP" & vbTab & "1" & vbTab & "Magic Multiplayer - 2 Headed Giant Legacy" & vbTab & "Magic Multiplayer - 2" & vbTab & "330003030112" & vbTab & "1110010100" & vbTab & "1210")
            PrintLine(FileNumber, "100" & vbTab & "MN" & vbTab & "2" & vbTab & "D&D Miniatures - Constructed" & vbTab & "D&D Miniature" & vbTab & "330003030110" & vbTab & "1101010100" & vbTab & "12")
            PrintLine(FileNumber, "101" & vbTab & "MN" & vbTab & "2" & vbTab & "D&D Miniatures - Limited" & vbTab & "D&D Miniature" & vbTab & "330003030110" & vbTab & "1101010100" & vbTab & "12")
            FileClose(FileNumber)
        Catch ErrStr
            MsgBox(ErrStr.Message, MsgBoxStyle.Exclamation)
            ' abort tells callers that the default file could not be written.
            abort = True
        End Try

    End Sub
End Class
