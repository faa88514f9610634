Imports AxMSFlexGridLib.AxMSFlexGrid
Imports System.Net.Sockets
Imports System.Threading
Imports System.Net
Imports System.IO
Public Class frmNetworkManager

    Dim NetworkFile As String
    Public nwTest As Boolean = False

    'Create a collection to hold the clients
    Private mcolClients As New Hashtable

    'need to hold the listener outside the thread
    Private mobjListener As TcpListener

    ''' <summary>
    ''' Runs on the thread started by the connect button in server mode. It binds a TcpListener to
    ''' csPort on every local interface and accepts clients one after another. Each accepted client
    ''' is wrapped in a Client, wired to this form's handlers and stored in mcolClients under its
    ''' ID. The loop has no exit of its own. It ends only when AcceptTcpClient throws, for example
    ''' after mobjListener.Stop() is called from the disconnect button, the form closing or a new
    ''' connect, and the empty Catch then absorbs that exception.
    ''' </summary>
    Private Sub DoListen()

        Try

            Dim objClient As Client

            ' The listener is stored in the field, not a local, so that the UI thread can call
            ' Stop on it and break the blocking accept on this thread.
            mobjListener = New TcpListener(IPAddress.Any, csPort)
            mobjListener.Start()

            ' Each pass blocks inside AcceptTcpClient until a peer connects. Control only leaves
            ' the loop through the exception path.
            Do
                'wait for a new client,
                'this blocks until a client arrives
                objClient = New Client(mobjListener.AcceptTcpClient)

                'Add our event handlers
                AddHandler objClient.Connected, AddressOf OnConnected
                ' Disconnected lets OnDisconnected drop the client from mcolClients. LineReceived
                ' passes every received line to the server transaction list.
                AddHandler objClient.Disconnected, AddressOf OnDisconnected
                AddHandler objClient.LineReceived, AddressOf OnLineReceived

                'Add this client to the collection
                mcolClients.Add(objClient.ID, objClient)

            Loop

        Catch
            'the listener will generate an error when calling '.stop
        End Try

    End Sub

    ''' <summary>
    ''' Can be raised on a thread other than the UI thread. Invoke runs UpdateCStrans on the thread
    ''' that owns the form and waits for it to finish, because the H1.CStrans list box may only be
    ''' changed from that thread. The Data string is passed through the CStransUpdater delegate as a
    ''' one-element argument array.
    ''' </summary>
    Public Sub OnLineReceived(ByVal sender As Client, ByVal Data As String)

        Me.Invoke(New CStransUpdater(AddressOf UpdateCStrans), New Object() {Data})

    End Sub
    ''' <summary>
    ''' Appends one received line to H1.CStrans, the server-side queue of transactions whose count
    ''' Load shows in Label15.
    ''' </summary>
    Private Sub UpdateCStrans(ByVal data As String)

        H1.CStrans.Items.Add(data)

    End Sub

    Private Sub OnConnected(ByVal sender As Client)
    End Sub
    ' Called when a client sends the 'BYE' command
    Private Sub OnDisconnected(ByVal sender As Client)

        'Remove the client from the collection
        'When all references are removed, it will get
        'garbage collected which will close close the
        'socket and clean up resources
        mcolClients.Remove(sender.ID)

    End Sub

    ''' <summary>
    ''' Closing goes through frmNetworkManager_FormClosing, so the same confirmation and cleanup run
    ''' here, on Escape and on the window close box.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        Me.Close()

    End Sub
    Private Sub frmNetworkManager_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        fNM = Nothing

    End Sub
    ''' <summary>
    ''' Confirms leaving an active role unless Goodbye is set, then stops the listener, removes the
    ''' server marker file and halts both network timers. Setting e.Cancel keeps the form open with
    ''' every flag and timer unchanged.
    ''' </summary>
    Private Sub frmNetworkManager_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim AnswerByeBye As MsgBoxResult
        ' swServer is captured before the prompt clears it at the server branch. The marker-file
        ' removal further down needs to know whether this machine was serving when the close
        ' began.
        Dim blnWasServer As Boolean = swServer

        If Not fInfo Is Nothing Then
            fInfo.Close()
        End If

        ' Goodbye is raised by code that closes forms in bulk, such as the MDI loops in this file.
        ' In that case the yes/no prompts are skipped and the role flags are left as they are.
        If Goodbye = False Then
            ' Server and client prompts are exclusive. A machine is asked only about the role it
            ' currently holds, and only a Yes answer clears that role's flag.
            If swClientServer = True AndAlso swServer = True Then
                AnswerByeBye = MsgBox(langL(1125, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                If AnswerByeBye <> MsgBoxResult.Yes Then
                    e.Cancel = True
                    Exit Sub
                End If
                swServer = False
            ElseIf swClient = True Then
                AnswerByeBye = MsgBox(langL(1126, 1), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                If AnswerByeBye <> MsgBoxResult.Yes Then
                    e.Cancel = True
                    Exit Sub
                End If
                swClient = False
            End If
            ' The combined connected flag is cleared only once neither role remains, so a close
            ' with Goodbye set keeps swClientServer untouched.
            If swServer = False AndAlso swClient = False Then
                swClientServer = False
            End If
        End If

        ' When no listener was ever started the field is Nothing and Stop throws; the empty Catch
        ' absorbs that. When a listener is running, Stop also makes the blocked AcceptTcpClient in
        ' DoListen throw, which ends that thread.
        Try
            mobjListener.Stop()
        Catch
        End Try

        ' ActiveServer.txt in the shared folder is what clients check before connecting or going
        ' back online. Deleting it when the server leaves makes later client checks fail until a
        ' server starts again.
        If blnWasServer = True AndAlso Directory.Exists(fileCSFolder) = True Then
            File.Delete(fileCSFolder & "\ActiveServer.txt")
        End If

        ' Both timers are disabled even when the user only closed the window after a failed
        ' connect. TextBox11 and TextBox12 become editable again for the next session.
        H1.TimerServerSharedUpdate.Enabled = False
        H1.TimerTransHandle.Enabled = False
        TextBox11.ReadOnly = False
        TextBox12.ReadOnly = False

    End Sub
    ''' <summary>
    ''' Builds the per-event settings path, localizes captions and, if a settings file exists for
    ''' the loaded event, refills the server or client fields from its first line. The role is
    ''' chosen by the record's first field.
    ''' </summary>
    Private Sub frmNetworkManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim FileNo As Integer
        Dim NetP As String = ""
        Dim flen As Integer
        Dim m As Integer

        ' With nx = 0 no event is loaded and NetworkFile stays Nothing, so the Len test below
        ' skips all file reading.
        If nx > 0 Then
            NetworkFile = (swissdir & FO(nx).ident & "cs.dat")
        End If
        ' Both pending-transaction files use fixed paths. The connect button checks them for
        ' transactions left from an earlier session.
        fileServerTrans = "C:\DCIReporterUser\ServerTrans.txt"
        fileClientTrans = "C:\DCIReporterUser\ClientTrans.txt"

        Label9.Text = langL(1127, 1)
        TextBox10.Text = langL(1128, 1)
        Label1.Text = langL(77, 1)
        Label1.BackColor = Color.Red

        ' When no session is running, stale role flags are cleared so the form starts in an
        ' unconnected state.
        If swClientServer = False Then
            swClient = False
            swServer = False
        Else
            Label1.Text = langL(338, 1)
            Label1.BackColor = Color.Green
        End If

        Text = langL(2076, 1)
        Show()

        ' Control captions are replaced through langL only when LV is above 1. Otherwise the
        ' designer captions stay.
        If LV > 1 Then
            RadioButton1.Text = langL(1844, 1)
            RadioButton2.Text = langL(1845, 1)
            Label2.Text = langL(2072, 1)
            Label3.Text = langL(1845, 1) & " 1"
            Label4.Text = langL(1845, 1) & " 2"
            Label5.Text = langL(1845, 1) & " 3"
            Label6.Text = langL(1845, 1) & " 4"
            Label7.Text = langL(1845, 1) & " 5"
            Label8.Text = langL(1845, 1) & " 6"
            Label10.Text = langL(2075, 1)
            Label11.Text = langL(1925, 1)
            Label12.Text = langL(2074, 1)
            Label13.Text = langL(1840, 1)
            Label14.Text = langL(2077, 1)

            GroupBox1.Text = langL(1990, 1)
            GroupBox2.Text = langL(2068, 1)
            GroupBox3.Text = langL(2073, 1)

            Button1.Text = langL(652, 1)
            Button5.Text = langL(1013, 1)
            Button12.Text = langL(2069, 1)
            Button13.Text = langL(2070, 1)
            Button14.Text = langL(2071, 1)

        End If

        ' Lets the just-shown form paint its new captions before the file is read.
        Application.DoEvents()

        If Len(NetworkFile) > 2 Then
            If File.Exists(NetworkFile) = True Then

                FileNo = FreeFile()
                FileOpen(FileNo, NetworkFile, OpenMode.Input)
                NetP = LineInput(FileNo)
                FileClose(FileNo)
                ' The flex grid serves as a tab splitter. After Clear and Rows = 1, AddItem
                ' appends the record as row 1 and puts each tab-separated field in its own column,
                ' starting at column 0. A server record written by the connect button, such as
                ' "1<tab>PC1<tab>PC2<tab><tab><tab><tab><tab>X:\cs<tab>ABCD", puts the role in
                ' column 0, hosts in columns 1 to 6, the folder in column 7 and the event ident in
                ' column 8.
                With H1.AxMSFlexGrid1
                    .Clear()
                    .Rows = 1
                    .Cols = 100

                    .AddItem(NetP)
                    .Redraw = True
                    .Row = 1
                    .Col = 0
                    ' Val of column 0 gives the role. 1 is server and 2 is client; any other value
                    ' fills nothing and falls through to the label.
                    flen = Val(.Text)
                    If flen = 1 Then
                        RadioButton1.Checked = True
                        .Col = 8
                        ' The stored ident must be exactly 4 characters and must match the loaded
                        ' event's ident, ignoring case. Otherwise the saved fields belong to
                        ' another event and the GoTo leaves every box empty.
                        If Len(.Text) = 4 Then
                            If nx > 0 Then
                                If String.Compare(FO(nx).ident, .Text, True) <> 0 Then
                                    GoTo ShowRadioButtons
                                End If
                            End If
                        Else
                            GoTo ShowRadioButtons
                        End If

                        m = 1
                        Do
                            .Col = m
                            ' Fields of 0 or 1 character are skipped, so empty host slots in the
                            ' record leave their text boxes untouched.
                            If Len(.Text) > 1 Then
                                Select Case m
                                    Case 1
                                        TextBox1.Text = .Text
                                    Case 2
                                        TextBox2.Text = .Text
                                    Case 3
                                        TextBox3.Text = .Text
                                    Case 4
                                        TextBox4.Text = .Text
                                    Case 5
                                        TextBox5.Text = .Text
                                    Case 6
                                        TextBox6.Text = .Text
                                End Select
                            End If
                            m = m + 1
                        Loop Until m > 6

                        ' Column 7 is the shared folder. Assigning fileCSFolder as well lets
                        ' FormClosing and the other buttons find ActiveServer.txt even before the
                        ' next connect.
                        .Col = 7
                        If Len(.Text) > 1 Then
                            TextBox7.Text = .Text
                            fileCSFolder = .Text
                        End If
                        ' Label15 shows how many server transactions are waiting in H1.CStrans.
                        Label15.Text = H1.CStrans.Items.Count.ToString

                    ElseIf flen = 2 Then
                        RadioButton2.Checked = True
                        .Col = 4
                        If Len(.Text) = 4 Then
                            If nx > 0 Then
                                If String.Compare(FO(nx).ident, .Text, True) <> 0 Then
                                    GoTo ShowRadioButtons
                                End If
                            End If
                        Else
                            GoTo ShowRadioButtons
                        End If
                        .Col = 1
                        TextBox11.Text = .Text
                        .Col = 2
                        If Len(.Text) > 1 Then
                            TextBox8.Text = .Text
                        End If
                        .Col = 3
                        TextBox7.Text = .Text
                        ' On the client side Label15 counts the items queued in H1.ClientTrans.
                        Label15.Text = H1.ClientTrans.Items.Count.ToString
                    End If
                End With
            End If
        End If

' Reached both at the end of a normal load and through each GoTo on an ident mismatch. Either way
' both role choices stay available.
ShowRadioButtons:
        RadioButton1.Visible = True
        RadioButton2.Visible = True

        Button4.Focus()

    End Sub
    ''' <summary>
    ''' Ends the current session. The transaction timer stops first. When serving, the shared-update
    ''' timer and listener are also stopped before SharedServerLogoff runs. All three role flags are
    ''' then cleared and the form returns to its red, unconnected look.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click


        H1.TimerTransHandle.Enabled = False

        If swServer = True Then
            H1.TimerServerSharedUpdate.Enabled = False
            mobjListener.Stop()
            SharedServerLogoff()
        End If

        swClientServer = False
        swClient = False
        swServer = False

        ' Button13 exists only for a client session. It is hidden and its caption reset so that
        ' the next client session starts in the online state.
        Button13.Visible = False
        Button13.Text = langL(1129, 1)

        menu_management()

        Label1.Text = langL(77, 1)
        Label1.BackColor = Color.Red
        ' The port, server name and interval boxes are locked while connected and are unlocked
        ' here for the next attempt.
        TextBox9.ReadOnly = False
        TextBox11.ReadOnly = False
        TextBox12.ReadOnly = False

        If Not F2 Is Nothing Then F2.Button2.PerformClick()
        If Not R1 Is Nothing Then R1.Button2.PerformClick()
        If Not R3 Is Nothing Then R3.Button2.PerformClick()
        If Not fPenalties Is Nothing Then fPenalties.Button2.PerformClick()

        OpdatStatus()
        If Not fStatus Is Nothing Then
            If fStatus.WindowState = FormWindowState.Normal Then
                fStatus.Focus()
            End If
        End If
        ' Both role choices are shown again; a successful connect hides the one not in use.
        RadioButton1.Visible = True
        RadioButton2.Visible = True

        Me.Focus()


    End Sub
    ''' <summary>
    ''' Validates the chosen role, saves its settings to the event's cs.dat file and starts the
    ''' session. A server begins listening and publishes ActiveServer.txt to the shared folder. A
    ''' client checks that file, fetching the event from the folder if none is loaded. Every failed
    ''' check exits with a message and focus on the offending box.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim fileno As Integer
        Dim s As String
        Dim flack1 As Boolean = False
        Dim aaa As Boolean


        ' The server role needs a loaded event (nx > 0). The client role can start with none,
        ' because it fetches one from the shared folder further down.
        If nx = 0 AndAlso RadioButton1.Checked Then
            aaa = True
        Else
            aaa = False
        End If


        If aaa = True Then
            MsgBox(langL(84, 1), MsgBoxStyle.Exclamation)
        ElseIf nTourns > 1 Then
            MsgBox(langL(1130, 1), MsgBoxStyle.Information)
        Else
            ' Every role flag is cleared before validation, so any Exit Sub below leaves this
            ' machine marked as unconnected until the session setup finishes.
            ClientOfflineMode = False
            swClientServer = False
            swServer = False
            swClient = False

            If RadioButton1.Checked = True Then

                TextBox1.Text = TextBox1.Text.Trim
                TextBox2.Text = TextBox2.Text.Trim
                TextBox3.Text = TextBox3.Text.Trim
                TextBox4.Text = TextBox4.Text.Trim
                TextBox5.Text = TextBox5.Text.Trim
                TextBox6.Text = TextBox6.Text.Trim
                TextBox7.Text = TextBox7.Text.Trim

                ' A server needs at least the first client host of 2 or more characters. Hosts 2
                ' to 6 may be empty.
                If Len(TextBox1.Text) < 2 Then
                    MsgBox(langL(1434, 1), MsgBoxStyle.Information)
                    TextBox1.Focus()
                    Exit Sub
                End If

                ' Folders of 3 characters or fewer, such as "C:\", are rejected. One trailing
                ' backslash is stripped, so "\\SRV\CS\" becomes "\\SRV\CS"; later code appends "\"
                ' itself before file names.
                If Len(TextBox7.Text) > 3 Then
                    If Microsoft.VisualBasic.Right(TextBox7.Text, 1) = "\" Then
                        TextBox7.Text = Mid(TextBox7.Text, 1, Len(TextBox7.Text) - 1)
                    End If
                    If Directory.Exists(TextBox7.Text) = False Then
                        MsgBox(langL(1483, 1), MsgBoxStyle.Information)
                        TextBox7.Focus()
                        Exit Sub
                    End If

                Else
                    MsgBox(langL(1488, 1), MsgBoxStyle.Information)
                    TextBox7.Focus()
                    Exit Sub
                End If

                fileCSFolder = TextBox7.Text

                'Create network data file

                NetworkFile = (swissdir & FO(nx).ident & "cs.dat")
                ' The server record is the role "1" followed by the six hosts, the folder and the
                ' event ident, all tab-separated. That is 9 fields in the column order Load reads
                ' back, with ident in column 8.
                s = "1" & Chr(9) & TextBox1.Text & Chr(9) & TextBox2.Text & Chr(9) & TextBox3.Text & Chr(9) _
                & TextBox4.Text & Chr(9) & TextBox5.Text & Chr(9) & TextBox6.Text & Chr(9) & TextBox7.Text & Chr(9) & FO(nx).ident

                fileno = FreeFile()
                FileOpen(fileno, NetworkFile, OpenMode.Output)
                ' Print writes the text exactly as given, so the appended CR LF makes this a
                ' single complete line for LineInput in Load.
                Print(fileno, s & Chr(13) & Chr(10))
                FileClose(fileno)


                ' A server has no remote server name, so csServerMachineName is cleared.
                csServerMachineName = ""

                'ping 
                If Len(TextBox1.Text) > 0 Then
                    ' Each non-empty host is pinged with a 1000 ms timeout, in order from 1 to 6.
                    ' A PingException stops the connect at that host, with focus on its box, and
                    ' later hosts are not tried. The first entry replaces the log text and later
                    ' ones append to it.
                    Try
                        My.Computer.Network.Ping(TextBox1.Text, 1000)
                        TextBox10.Text = "Client 1: " + TextBox1.Text & langL(1494, 1) & vbCrLf
                    Catch PingException As Net.NetworkInformation.PingException
                        TextBox10.Text = "Client 1: " + TextBox1.Text & langL(1495, 1) & vbCrLf
                        TextBox1.Focus()
                        Exit Sub
                    End Try
                End If

                If Len(TextBox2.Text) > 0 Then
                    Try
                        My.Computer.Network.Ping(TextBox2.Text, 1000)
                        TextBox10.Text &= "Client 2: " + TextBox2.Text & langL(1494, 1) & vbCrLf
                    Catch PingException As Net.NetworkInformation.PingException
                        TextBox10.Text &= "Client 2: " + TextBox2.Text & langL(1495, 1) & vbCrLf
                        TextBox2.Focus()
                        Exit Sub
                    End Try
                End If

                If Len(TextBox3.Text) > 0 Then
                    Try
                        My.Computer.Network.Ping(TextBox3.Text, 1000)
                        TextBox10.Text &= "Client 3: " + TextBox3.Text & langL(1494, 1) & vbCrLf
                    Catch PingException As Net.NetworkInformation.PingException
                        TextBox10.Text &= "Client 3: " + TextBox3.Text & langL(1495, 1) & vbCrLf
                        TextBox3.Focus()
                        Exit Sub
                    End Try
                End If

                If Len(TextBox4.Text) > 0 Then
                    Try
                        My.Computer.Network.Ping(TextBox4.Text, 1000)
                        TextBox10.Text &= "Client 4: " + TextBox4.Text & langL(1494, 1) & vbCrLf
                    Catch PingException As Net.NetworkInformation.PingException
                        TextBox10.Text &= "Client 4: " + TextBox4.Text & langL(1495, 1) & vbCrLf
                        TextBox4.Focus()
                        Exit Sub
                    End Try
                End If

                If Len(TextBox5.Text) > 0 Then
                    Try
                        My.Computer.Network.Ping(TextBox5.Text, 1000)
                        TextBox10.Text &= "Client 5: " + TextBox5.Text & langL(1494, 1) & vbCrLf
                    Catch PingException As Net.NetworkInformation.PingException
                        TextBox10.Text &= "Client 5: " + TextBox5.Text & langL(1495, 1) & vbCrLf
                        TextBox5.Focus()
                        Exit Sub
                    End Try
                End If

                If Len(TextBox6.Text) > 0 Then
                    Try
                        My.Computer.Network.Ping(TextBox6.Text, 1000)
                        TextBox10.Text &= "Client 6: " + TextBox6.Text & langL(1494, 1) & vbCrLf
                    Catch PingException As Net.NetworkInformation.PingException
                        TextBox10.Text &= "Client 6: " + TextBox6.Text & langL(1495, 1) & vbCrLf
                        TextBox6.Focus()
                        Exit Sub
                    End Try
                End If

                ' A leftover server transaction file comes from a session that ended before its
                ' queue was handled. The operator decides whether to reload it into H1.CStrans or
                ' discard it.
                If File.Exists(fileServerTrans) Then
                    Dim Answer As MsgBoxResult

                    ' In MsgBoxStyle, OkCancel (1) plus AbortRetryIgnore (2) add up to 3, the
                    ' Yes/No/Cancel button set. Cancel aborts the connect and leaves the file in
                    ' place.
                    Answer = MsgBox(langL(1624, 1), MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel)

                    If Answer = MsgBoxResult.Cancel Then
                        Exit Sub
                    ElseIf Answer = MsgBoxResult.Yes Then

                        H1.CStrans.Items.Clear()

                        fileno = FreeFile()

                        FileOpen(fileno, fileServerTrans, OpenMode.Input)

                        ' Refills the server queue from the file, one Input field per list item,
                        ' replacing whatever the list held.
                        Do While Not EOF(fileno)
                            Input(fileno, s)
                            H1.CStrans.Items.Add(s)
                        Loop
                        FileClose(fileno)

                    Else
                        fileno = FreeFile()

                        ' Any answer other than Yes or Cancel discards the file, after a
                        ' time-stamped line naming the current round (FO(nx).program) is appended
                        ' to the event log.
                        FileOpen(fileno, filelog(nx), OpenMode.Append)
                        WriteLine(fileno, TimeStamp(), "A file of unhandled Server transactions was deleted by the operator during round " & FO(nx).program.ToString)
                        FileClose(fileno)

                    End If
                    ' Reached for both Yes and discard, so the file never survives into the new
                    ' session. Its contents, if kept, now live only in H1.CStrans.
                    File.Delete(fileServerTrans)
                End If

                ' Val turns non-numeric text into 0, so "abc" or an empty box is refused with a
                ' beep. A value such as "5000" becomes the port DoListen binds to.
                If Val(TextBox9.Text) > 0 Then
                    csPort = Val(TextBox9.Text)
                    TextBox9.ReadOnly = True
                Else
                    swClientServer = False
                    swServer = False
                    swClient = False
                    Media.SystemSounds.Beep.Play()
                    TextBox9.Focus()
                    Exit Sub
                End If


                With H1.CStrans
                    ' Sorted is switched off only on an empty list, so transactions are kept in
                    ' arrival order. A list already filled from the leftover file keeps its
                    ' current setting.
                    If .Items.Count = 0 Then
                        .Items.Clear()
                        .Sorted = False
                    End If
                End With

                ' Intervals of 300 ms or more are used as typed. Lower values fall back to 2000,
                ' so "150" gives 2000 ms and "500" gives 500 ms.
                If Val(TextBox12.Text) >= 300 Then
                    H1.TimerTransHandle.Interval = Val(TextBox12.Text)
                Else
                    TextBox12.Text = "2000"
                    H1.TimerTransHandle.Interval = 2000
                End If

                TextBox12.ReadOnly = True

                Application.DoEvents()

                ' SharedServerUpdate runs once immediately. After that, TimerServerSharedUpdate
                ' repeats the update.
                SharedServerUpdate()

                H1.TimerServerSharedUpdate.Enabled = True

                fileno = FreeFile()

                ' The marker holds the event ident followed by a space and the event name. Clients
                ' compare its first 4 characters with their own ident, which works because idents
                ' are checked to be 4 characters long elsewhere in this file.
                FileOpen(fileno, (swissdir & "ActiveServer.txt"), OpenMode.Output)
                Print(fileno, FO(nx).ident & " " & FO(nx).event_name & vbCrLf)
                FileClose(fileno)

                ' The marker is written locally and then copied with overwrite into the shared
                ' folder, replacing any marker a previous server left. The local copy is removed.
                File.Copy(swissdir & "ActiveServer.txt", fileCSFolder & "\ActiveServer.txt", True)
                File.Delete(swissdir & "ActiveServer.txt")

                ' A listener from an earlier session is stopped first so its DoListen thread ends
                ' and the port is free before the new thread binds it.
                If Not mobjListener Is Nothing Then
                    mobjListener.Stop()
                End If

                ' AcceptTcpClient blocks, so listening runs on a separate thread to keep the form
                ' responsive.
                Dim ServerThread As New Thread(AddressOf DoListen)
                ServerThread.Start()

                ' The server flags are set only after every step above has succeeded.
                swClientServer = True
                swServer = True
                swClient = False

                RadioButton1.Visible = True
                RadioButton2.Visible = False

                Label1.Text = langL(338, 1)
                Label1.BackColor = Color.Green

            ElseIf RadioButton2.Checked = True Then

                TextBox8.Text = TextBox8.Text.Trim
                TextBox11.Text = TextBox11.Text.Trim


                ' TextBox11 names the server machine and is stored in csServerMachineName.
                ' TextBox8 is the server host that gets pinged. Both must have at least 2
                ' characters.
                If Len(TextBox11.Text) < 2 Then
                    MsgBox(langL(1757, 1), MsgBoxStyle.Information)
                    TextBox11.Focus()
                    Exit Sub
                Else
                    csServerMachineName = TextBox11.Text
                End If

                If Len(TextBox8.Text) < 2 Then
                    MsgBox(langL(1758, 1), MsgBoxStyle.Information)
                    TextBox8.Focus()
                    Exit Sub
                End If

                ' Unlike the server branch there is no minimum length here. Only one trailing
                ' backslash is removed before the folder check.
                If Microsoft.VisualBasic.Right(TextBox7.Text, 1) = "\" Then
                    TextBox7.Text = Mid(TextBox7.Text, 1, Len(TextBox7.Text) - 1)
                End If

                ' Any exception from the ping, not only PingException, aborts the client connect
                ' with a message box as well as a log line.
                Try
                    My.Computer.Network.Ping(TextBox8.Text, 1000)
                    TextBox10.Text = "Server " + TextBox8.Text & langL(1494, 1) & vbCrLf
                Catch ex As Exception
                    MsgBox("Server " + TextBox8.Text & langL(1495, 1), MsgBoxStyle.Exclamation)
                    TextBox10.Text = "Server " + TextBox8.Text & langL(1495, 1) & vbCrLf
                    Exit Sub
                End Try

                If Directory.Exists(TextBox7.Text) = False Then
                    MsgBox(langL(1759, 1), MsgBoxStyle.Information)
                    TextBox7.Focus()
                    Exit Sub
                End If

                fileCSFolder = TextBox7.Text

                If Val(TextBox9.Text) > 0 Then
                    csPort = Val(TextBox9.Text)
                    TextBox9.ReadOnly = True
                Else
                    Media.SystemSounds.Beep.Play()
                    TextBox9.Focus()
                    Exit Sub
                End If


                ' A missing marker means no server has published the folder, and the client cannot
                ' connect. With an event loaded, the marker's first 4 characters must name that
                ' event, compared without case; otherwise the whole marker line is shown.
                If File.Exists(fileCSFolder & "\ActiveServer.txt") = False Then
                    MsgBox(langL(2081, 1), MsgBoxStyle.Exclamation)
                    Exit Sub
                Else
                    If nx > 0 Then
                        fileno = FreeFile()
                        FileOpen(fileno, fileCSFolder & "\ActiveServer.txt", OpenMode.Input)
                        Input(fileno, s)
                        FileClose(fileno)
                        If String.Compare(Mid(s, 1, 4), FO(nx).ident, True) <> 0 Then
                            MsgBox(langL(2080, 1) & vbCrLf & vbCrLf & s, MsgBoxStyle.Exclamation)
                            Exit Sub
                        End If
                    End If
                End If

                ' With no event loaded, the client fetches one from the shared folder. Other MDI
                ' children are closed first, except this form and H2, fLocalPlayers2 and fKlokke.
                ' Goodbye is held at True during the loop so this form's own closing handler would
                ' not prompt.
                If nx = 0 Then

                    Goodbye = True

                    For Each oForm As Form In H1.MdiChildren
                        If Not oForm Is Nothing Then
                            If oForm IsNot Me AndAlso oForm IsNot H2 AndAlso oForm IsNot fLocalPlayers2 AndAlso oForm IsNot fKlokke Then
                                If oForm.Visible = False Then
                                    oForm.Visible = True
                                End If
                                oForm.Close()
                            End If
                        End If
                    Next

                    Goodbye = False

                    Dim shS As String = InputBox(langL(2082, 1))

                    ' An ident must be exactly 4 characters, so a cancelled InputBox (empty
                    ' string) or a wrong length ends the connect with nothing copied.
                    If Len(shS) <> 4 Then Exit Sub

                    shS = shS.ToUpper
                    ' Files 301 and 302 are required. The other numbered files are copied only
                    ' when they exist, each overwriting the local copy in swissdir.
                    If File.Exists(fileCSFolder & "\" & shS & "301.dat") = False _
                    OrElse File.Exists(fileCSFolder & "\" & shS & "302.dat") = False Then
                        MsgBox(langL(2083, 1), MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If

                    Me.Cursor = Cursors.WaitCursor

                    Try

                        If File.Exists(fileCSFolder & "\" & shS & "301.dat") = True Then
                            File.Copy(fileCSFolder & "\" & shS & "301.dat", swissdir & shS & "301.dat", True)
                        End If

                        If File.Exists(fileCSFolder & "\" & shS & "302.dat") = True Then
                            File.Copy(fileCSFolder & "\" & shS & "302.dat", swissdir & shS & "302.dat", True)
                        End If

                        If File.Exists(fileCSFolder & "\" & shS & "317.dat") = True Then
                            File.Copy(fileCSFolder & "\" & shS & "317.dat", swissdir & shS & "317.dat", True)
                        End If

                        If File.Exists(fileCSFolder & "\" & shS & "310.dat") = True Then
                            File.Copy(fileCSFolder & "\" & shS & "310.dat", swissdir & shS & "310.dat", True)
                        End If

                        If File.Exists(fileCSFolder & "\" & shS & "307.dat") = True Then
                            File.Copy(fileCSFolder & "\" & shS & "307.dat", swissdir & shS & "307.dat", True)
                        End If

                        If File.Exists(fileCSFolder & "\" & shS & "303.dat") = True Then
                            File.Copy(fileCSFolder & "\" & shS & "303.dat", swissdir & shS & "303.dat", True)
                        End If

                        If File.Exists(fileCSFolder & "\" & shS & "305.dat") = True Then
                            File.Copy(fileCSFolder & "\" & shS & "305.dat", swissdir & shS & "305.dat", True)
                        End If

                        If File.Exists(fileCSFolder & "\" & shS & "308.dat") = True Then
                            File.Copy(fileCSFolder & "\" & shS & "308.dat", swissdir & shS & "308.dat", True)
                        End If

                        If File.Exists(fileCSFolder & "\" & shS & "306.dat") = True Then
                            File.Copy(fileCSFolder & "\" & shS & "306.dat", swissdir & shS & "306.dat", True)
                        End If

                        If File.Exists(fileCSFolder & "\" & shS & "304.dat") = True Then
                            File.Copy(fileCSFolder & "\" & shS & "304.dat", swissdir & shS & "304.dat", True)
                        End If

                        If File.Exists(fileCSFolder & "\" & shS & "327.dat") = True Then
                            File.Copy(fileCSFolder & "\" & shS & "327.dat", swissdir & shS & "327.dat", True)
                        End If

                        ' The fetched event becomes the only open event in slot 1 before the
                        ' marker check. Every failure path below resets nx, strTourns(1) and
                        ' nTourns to the empty state.
                        nx = 1
                        strTourns(1) = shS
                        nTourns = 1

                        If File.Exists(fileCSFolder & "\ActiveServer.txt") = True Then

                            fileno = FreeFile()
                            FileOpen(fileno, fileCSFolder & "\ActiveServer.txt", OpenMode.Input)
                            Input(fileno, s)
                            FileClose(fileno)

                            ' The marker must name the ident just typed. Otherwise the server is
                            ' publishing a different event, and the slot is cleared again.
                            If String.Compare(Mid(s, 1, 4), shS, True) <> 0 Then
                                Me.Cursor = Cursors.Default
                                MsgBox(langL(2080, 1) & vbCrLf & vbCrLf & s, MsgBoxStyle.Exclamation)
                                nx = 0
                                strTourns(1) = ""
                                nTourns = 0
                                Exit Sub
                            End If


                        Else
                            Me.Cursor = Cursors.Default
                            MsgBox(langL(2080, 1), MsgBoxStyle.Exclamation)
                            nx = 0
                            strTourns(1) = ""
                            nTourns = 0
                            Exit Sub
                        End If

                        first()
                        LoadFO()

                        ' Gfmtix comes from dciFormat(nx, FO(nx).kampf) when kampf is above 0 and
                        ' that entry is above 0. Otherwise it comes from FO(nx).format.
                        If FO(nx).kampf > 0 Then
                            If dciFormat(nx, FO(nx).kampf) > 0 Then
                                Gfmtix = FindGameIndex(dciFormat(nx, FO(nx).kampf))
                            Else
                                Gfmtix = FindGameIndex(FO(nx).format)
                            End If
                        Else
                            Gfmtix = FindGameIndex(FO(nx).format)
                        End If
                        H1.Text = FO(nx).ident & " " & FO(nx).event_name & " - " & AppLongName

                        ' The two view-menu captions depend on whether the event is a team event,
                        ' using menusL entries 51/52 or 141/142.
                        If FO(nx).Team = False Then
                            H1.mnuViewRBT.Text = menusL(51)
                            H1.mnuViewRBP.Text = menusL(52)
                        Else
                            H1.mnuViewRBT.Text = menusL(141)
                            H1.mnuViewRBP.Text = menusL(142)
                        End If

                        OpdatStatusBar()
                        LoadPlayers()

                        ' The data loads follow the event's settings. Pods load only for draft
                        ' events, matches and opponents only once FO(nx).program is above 0, and
                        ' teams only for team events.
                        If FO(nx).Draft = True Then LoadPods()

                        If FO(nx).program > 0 Then
                            LoadMatches()
                            LoadOpponents()
                        End If

                        If FO(nx).Team = True Then
                            LoadTeams()

                        End If
                        Me.Cursor = Cursors.Default
                        MsgBox(langL(1761, 1), MsgBoxStyle.Information)
                        ClientOfflineMode = False
                    Catch ex As Exception
                        Me.Cursor = Cursors.Default

                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, langL(1769, 1))
                        strTourns(1) = ""
                        nx = 0
                        nTourns = 0
                        Exit Sub
                    End Try
                    If H2 IsNot Nothing Then H2.Hide()

                    mpswitch = 1
                    CalcSwitch = True
                    Afslut_resultater()
                    OpdatStatus()
                End If


                ' The client transaction file is handled the same way as the server one: Cancel
                ' aborts, Yes reloads into H1.ClientTrans, any other answer logs and discards. The
                ' file is deleted afterwards in both the reload and discard cases.
                If File.Exists(fileClientTrans) Then
                    Dim Answer As MsgBoxResult

                    Answer = MsgBox(langL(1625, 1), MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel)

                    If Answer = MsgBoxResult.Cancel Then
                        Exit Sub
                    ElseIf Answer = MsgBoxResult.Yes Then

                        H1.ClientTrans.Items.Clear()

                        fileno = FreeFile()

                        FileOpen(fileno, fileClientTrans, OpenMode.Input)

                        Do While Not EOF(fileno)
                            Input(fileno, s)
                            H1.ClientTrans.Items.Add(s)
                        Loop
                        FileClose(fileno)

                    Else
                        fileno = FreeFile()

                        FileOpen(fileno, filelog(nx), OpenMode.Append)
                        WriteLine(fileno, TimeStamp(), "A file of unhandled Client transactions was deleted by the operator during round " & FO(nx).program.ToString)
                        FileClose(fileno)

                    End If
                    File.Delete(fileClientTrans)
                End If

                'Create network data file
                NetworkFile = (swissdir & FO(nx).ident & "cs.dat")

                ' The client record is the role "2", server machine name, server host, folder and
                ' event ident. These are the five columns Load reads for role 2.
                s = "2" & Chr(9) & TextBox11.Text & Chr(9) & TextBox8.Text & Chr(9) & TextBox7.Text & Chr(9) & FO(nx).ident

                fileno = FreeFile()
                FileOpen(fileno, NetworkFile, OpenMode.Output)
                PrintLine(fileno, s & Chr(13) & Chr(10))
                FileClose(fileno)

                With H1.ClientTrans
                    If .Items.Count = 0 Then
                        .Items.Clear()
                        .Sorted = False
                    End If
                End With

                ' Here only values above 300 are kept, so "300" on the client becomes 2000, while
                ' the server branch accepts it.
                If Val(TextBox12.Text) > 300 Then
                    H1.TimerTransHandle.Interval = Val(TextBox12.Text)
                Else
                    TextBox12.Text = "2000"
                    H1.TimerTransHandle.Interval = 2000
                End If

                TextBox12.ReadOnly = True
                ' Button13, the online/offline toggle, is shown only in a client session. The
                ' client flags are set last, after all checks have passed.
                fileCSFolder = TextBox7.Text
                Button13.Visible = True
                swClientServer = True
                swServer = False
                swClient = True

                RadioButton1.Visible = False
                RadioButton2.Visible = True

                Label1.Text = langL(338, 1)
                Label1.BackColor = Color.Green

            Else
                ' Neither role is selected, so nothing is started.
                Me.Cursor = Cursors.Default
                MsgBox(langL(209, 1), MsgBoxStyle.Information)
                Exit Sub
            End If

            ' The common tail for both roles starts the transaction timer and refreshes the menus.
            ' It then clicks Button2 on any open F2, R1, R3 or fPenalties form with Goodbye raised
            ' only for those clicks.
            Me.Cursor = Cursors.Default
            H1.TimerTransHandle.Enabled = True
            menu_management()

            Goodbye = True
            If Not F2 Is Nothing Then F2.Button2.PerformClick()
            If Not R1 Is Nothing Then R1.Button2.PerformClick()
            If Not R3 Is Nothing Then R3.Button2.PerformClick()
            If Not fPenalties Is Nothing Then fPenalties.Button2.PerformClick()
            Goodbye = False
            OpdatStatus()
            If Not fStatus Is Nothing Then
                If fStatus.WindowState = FormWindowState.Normal Then
                    fStatus.Focus()
                End If
            End If
            Me.Focus()

        End If

    End Sub
    ''' <summary>
    ''' The info form is created once as an MDI child of H1 and reused. Each time it is placed
    ''' beside this form, 5 pixels to its right, with the same top and height.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click

        If fInfo Is Nothing Then
            fInfo = New frmInfo
            fInfo.MdiParent = H1
        End If

        With fInfo
            .Top = Me.Top
            .Height = Me.Height
            .Left = Me.Left + Me.Width + 5
            .TextBox1.Text = langL(784, 1)
            .Show()
        End With

    End Sub
    ''' <summary>
    ''' F1 opens the info panel and Escape closes the form, both by clicking the matching button so
    ''' its handler logic is reused.
    ''' </summary>
    Private Sub frmNetworkManager_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.F1 Then
            e.Handled = True
            Button5.PerformClick()
        ElseIf e.KeyCode = Keys.Escape Then
            e.Handled = True
            Button1.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Switching to client mode is refused while this machine is serving. Setting RadioButton1 back
    ''' raises its CheckedChanged, which redraws the server layout. Otherwise the client layout is
    ''' shown: TextBox7 and TextBox11 are cleared, the interval defaults to 2000 and Label16 shows
    ''' this machine's name.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            If swClientServer = True AndAlso swServer = True Then
                MsgBox(langL(1124, 1), MsgBoxStyle.Exclamation)
                RadioButton1.Checked = True
                Exit Sub
            End If
            TextBox7.Text = ""
            TextBox10.Text = langL(1128, 1)
            Button4.Visible = True
            Button4.Text = langL(584, 1)
            Button3.Visible = True
            Button3.Text = langL(1814, 1)
            Label16.Text = Environment.MachineName
            TextBox12.Text = "2000"
            TextBox11.Text = ""
            TextBox11.ReadOnly = False
            TextBox12.ReadOnly = False
            Button11.Visible = True
            Label11.Visible = True
            TextBox8.Visible = True
            GroupBox1.Visible = False
            GroupBox2.Visible = True
            TextBox11.Focus()

        End If


    End Sub
    ''' <summary>
    ''' Mirror of the client switch. It is refused while this machine is a connected client, and
    ''' otherwise shows the server layout with a 1000 ms default interval. TextBox11 is locked to
    ''' this machine's name.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            If swClientServer = True AndAlso swClient = True Then
                MsgBox(langL(1708, 1), MsgBoxStyle.Exclamation)
                RadioButton2.Checked = True
                Exit Sub
            End If
            TextBox7.Text = ""
            TextBox10.Text = langL(1128, 1)
            Button4.Visible = True
            Button4.Text = langL(583, 1)
            Button3.Visible = True
            Button3.Text = langL(1813, 1)
            Label16.Text = ""
            TextBox12.Text = "1000"
            TextBox11.Text = Environment.MachineName
            TextBox11.ReadOnly = True
            TextBox12.ReadOnly = False
            Button11.Visible = False
            Label11.Visible = False
            TextBox8.Visible = False
            GroupBox1.Visible = True
            GroupBox2.Visible = False
            TextBox1.Focus()
        End If
    End Sub

    Private Sub frmNetworkManager_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Me.Focus()

    End Sub
    ''' <summary>
    ''' Pings host 1 with a 1000 ms timeout and puts the result at the top of the log, so the newest
    ''' result reads first. When Ping returns False without throwing, nothing is written.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            If Len(TextBox1.Text) <> 0 Then
                If My.Computer.Network.Ping(TextBox1.Text, 1000) = True Then
                    TextBox10.Text = TextBox1.Text & langL(1494, 1) & vbCrLf & TextBox10.Text
                End If
            End If
        Catch PingException As Net.NetworkInformation.PingException
            TextBox10.Text = TextBox1.Text & langL(1495, 1) & vbCrLf & TextBox10.Text
            MsgBox(PingException.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Delete clears the whole host field at once instead of removing one character.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            TextBox1.Text = ""
        End If
    End Sub
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            TextBox2.Text = ""
        End If
    End Sub
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            TextBox3.Text = ""
        End If
    End Sub
    Private Sub TextBox4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox4.KeyDown
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            TextBox4.Text = ""
        End If
    End Sub
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            TextBox5.Text = ""
        End If
    End Sub
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            TextBox6.Text = ""
        End If
    End Sub
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            TextBox7.Text = ""
        End If
    End Sub
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            TextBox8.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Same single-host ping as the client-host buttons, for the server host in TextBox8.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button11.Click
        Try
            If Len(TextBox8.Text) <> 0 Then
                If My.Computer.Network.Ping(TextBox8.Text, 1000) = True Then
                    TextBox10.Text = TextBox8.Text & langL(1494, 1) & vbCrLf & TextBox10.Text
                End If
            End If
        Catch PingException As Net.NetworkInformation.PingException
            TextBox10.Text = TextBox8.Text & langL(1495, 1) & vbCrLf & TextBox10.Text
            MsgBox(PingException.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            If Len(TextBox2.Text) <> 0 Then
                If My.Computer.Network.Ping(TextBox2.Text, 1000) = True Then
                    TextBox10.Text = TextBox2.Text & langL(1494, 1) & vbCrLf & TextBox10.Text
                End If
            End If
        Catch PingException As Net.NetworkInformation.PingException
            TextBox10.Text = TextBox2.Text & langL(1495, 1) & vbCrLf & TextBox10.Text
            MsgBox(PingException.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click
        Try
            If Len(TextBox3.Text) <> 0 Then
                If My.Computer.Network.Ping(TextBox3.Text, 1000) = True Then
                    TextBox10.Text = TextBox3.Text & langL(1494, 1) & vbCrLf & TextBox10.Text
                End If
            End If
        Catch PingException As Net.NetworkInformation.PingException
            TextBox10.Text = TextBox3.Text & langL(1495, 1) & vbCrLf & TextBox10.Text
            MsgBox(PingException.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub Button8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button8.Click
        Try
            If Len(TextBox4.Text) <> 0 Then
                If My.Computer.Network.Ping(TextBox4.Text, 1000) = True Then
                    TextBox10.Text = TextBox4.Text & langL(1494, 1) & vbCrLf & TextBox10.Text
                End If
            End If
        Catch PingException As Net.NetworkInformation.PingException
            TextBox10.Text = TextBox4.Text & langL(1495, 1) & vbCrLf & TextBox10.Text
            MsgBox(PingException.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub Button9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button9.Click
        Try
            If Len(TextBox5.Text) <> 0 Then
                If My.Computer.Network.Ping(TextBox5.Text, 1000) = True Then
                    TextBox10.Text = TextBox5.Text & langL(1494, 1) & vbCrLf & TextBox10.Text
                End If
            End If
        Catch PingException As Net.NetworkInformation.PingException
            TextBox10.Text = TextBox5.Text & langL(1495, 1) & vbCrLf & TextBox10.Text
            MsgBox(PingException.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub Button10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button10.Click
        Try
            If Len(TextBox6.Text) <> 0 Then
                If My.Computer.Network.Ping(TextBox6.Text, 1000) = True Then
                    TextBox10.Text = TextBox6.Text & langL(1494, 1) & vbCrLf & TextBox10.Text
                End If
            End If
        Catch PingException As Net.NetworkInformation.PingException
            TextBox10.Text = TextBox6.Text & langL(1495, 1) & vbCrLf & TextBox10.Text
            MsgBox(PingException.Message, MsgBoxStyle.Information)
        End Try
    End Sub
    Private Sub Button13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button13.Click
        Dim fileno As Integer
        Dim s As String

        ' Only going back online needs the event's server; going offline needs none.
        If ClientOfflineMode = True Then
            If File.Exists(fileCSFolder & "\ActiveServer.txt") Then

                If nx > 0 Then
                    fileno = FreeFile()
                    FileOpen(fileno, fileCSFolder & "\ActiveServer.txt", OpenMode.Input)
                    Input(fileno, s)
                    FileClose(fileno)

                    If String.Compare(Mid(s, 1, 4), FO(nx).ident, True) <> 0 Then
                        MsgBox(langL(2080, 1), MsgBoxStyle.Exclamation)
                        Exit Sub
                    End If
                End If

            Else
                MsgBox(langL(2080, 1), MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If

        ' The toggle acts only in a connected client session. Going offline turns the status label
        ' coral and adds a suffix to its text, and going online restores green. Each switch logs
        ' the new state at the top of TextBox10.
        If swClientServer = True AndAlso swClient = True Then
            If ClientOfflineMode = False Then
                ClientOfflineMode = True
                Button13.Text = langL(1500, 1)
                TextBox10.Text = langL(1129, 1) & vbCrLf & TextBox10.Text
                Label1.Text = langL(338, 1) & langL(1760, 1)
                Label1.BackColor = Color.Coral
            Else
                ClientOfflineMode = False
                Button13.Text = langL(1129, 1)
                TextBox10.Text = langL(1500, 1) & vbCrLf & TextBox10.Text
                Label1.Text = langL(338, 1)
                Label1.BackColor = Color.Green
            End If
        End If

    End Sub

    ''' <summary>
    ''' Refreshes the client's local copy of the loaded event from the shared folder. It requires a
    ''' client session, an existing folder and an empty H1.ClientTrans, so no unsent transaction is
    ''' lost. Other MDI children are closed first, except the four named forms.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button12.Click

        If swClient = True AndAlso Directory.Exists(fileCSFolder) = True AndAlso H1.ClientTrans.Items.Count = 0 Then
            Me.Cursor = Cursors.WaitCursor

            Goodbye = True


            For Each oForm As Form In H1.MdiChildren
                If Not oForm Is Nothing Then
                    If oForm IsNot Me AndAlso oForm IsNot H2 AndAlso oForm IsNot fLocalPlayers2 AndAlso oForm IsNot fKlokke Then
                        oForm.Close()
                    End If
                End If
            Next

            Goodbye = False

            Try
                ' Each File.Copy here passes no overwrite flag and throws if the target already
                ' exists. It relies on the Delete of the matching path entry just above to clear
                ' the target. Any exception stops the remaining copies and goes to the Catch.
                If File.Exists(fileCSFolder & "\" & strTourns(nx) & "301.dat") Then
                    File.Delete(filefast(nx))
                    File.Copy(fileCSFolder & "\" & strTourns(nx) & "301.dat", swissdir & strTourns(nx) & "301.dat")
                End If

                If File.Exists(fileCSFolder & "\" & strTourns(nx) & "302.dat") Then
                    File.Delete(filedelt(nx))
                    File.Copy(fileCSFolder & "\" & strTourns(nx) & "302.dat", swissdir & strTourns(nx) & "302.dat")

                End If

                If File.Exists(fileCSFolder & "\" & strTourns(nx) & "317.dat") Then
                    File.Delete(filewarn(nx))
                    File.Copy(fileCSFolder & "\" & strTourns(nx) & "317.dat", swissdir & strTourns(nx) & "317.dat")
                End If

                If File.Exists(fileCSFolder & "\" & strTourns(nx) & "310.dat") Then
                    File.Delete(filejudge(nx))
                    File.Copy(fileCSFolder & "\" & strTourns(nx) & "310.dat", swissdir & strTourns(nx) & "310.dat")
                End If

                ' Team data (307) is copied only for a team event.
                If FO(nx).Team = True Then
                    If File.Exists(fileCSFolder & "\" & strTourns(nx) & "307.dat") Then
                        File.Delete(fileteam(nx))
                        File.Copy(fileCSFolder & "\" & strTourns(nx) & "307.dat", swissdir & strTourns(nx) & "307.dat")
                    End If

                End If

                ' FO is reloaded from the freshly copied base files, so the round test below uses
                ' the server's current round, not the client's old one.
                LoadFO()
                ' From round 1 on, match, pairing, pod and team-round files are refreshed. Before
                ' round 1 (program = 0), only the ratings file 327 is refreshed.
                If FO(nx).program > 0 Then

                    If File.Exists(fileCSFolder & "\" & strTourns(nx) & "303.dat") = True Then
                        File.Delete(filekamp(nx))
                        File.Copy(fileCSFolder & "\" & strTourns(nx) & "303.dat", swissdir & strTourns(nx) & "303.dat")
                    End If

                    If File.Exists(fileCSFolder & "\" & strTourns(nx) & "305.dat") = True Then
                        File.Delete(fileskem(nx))
                        File.Copy(fileCSFolder & "\" & strTourns(nx) & "305.dat", swissdir & strTourns(nx) & "305.dat")
                    End If

                    If FO(nx).Draft = True Then
                        If File.Exists(fileCSFolder & "\" & strTourns(nx) & "308.dat") Then
                            File.Delete(filepod(nx))
                            File.Copy(fileCSFolder & "\" & strTourns(nx) & "308.dat", swissdir & strTourns(nx) & "308.dat")
                        End If
                    End If

                    If FO(nx).Team = True Then
                        If File.Exists(fileCSFolder & "\" & strTourns(nx) & "306.dat") Then
                            File.Delete(filetskem(nx))
                            File.Copy(fileCSFolder & "\" & strTourns(nx) & "306.dat", swissdir & strTourns(nx) & "306.dat")
                        End If

                        If File.Exists(fileCSFolder & "\" & strTourns(nx) & "304.dat") Then
                            File.Delete(filetkamp(nx))
                            File.Copy(fileCSFolder & "\" & strTourns(nx) & "304.dat", swissdir & strTourns(nx) & "304.dat")
                        End If

                    End If

                Else
                    If File.Exists(fileCSFolder & "\" & strTourns(nx) & "327.dat") Then
                        File.Delete(fileRatings(nx))
                        File.Copy(fileCSFolder & "\" & strTourns(nx) & "327.dat", swissdir & strTourns(nx) & "327.dat")
                        Application.DoEvents()
                    End If
                End If
                ' All in-memory tables are rebuilt under the same conditions the fetch in the
                ' connect button uses.
                LoadPlayers()
                If FO(nx).Draft = True Then LoadPods()
                If FO(nx).program > 0 Then
                    LoadMatches()
                    LoadOpponents()
                End If
                If FO(nx).Team = True Then LoadTeams()

                Me.Cursor = Cursors.Default
                MsgBox(langL(1761, 1), MsgBoxStyle.Information)

            Catch ex As Exception
                Me.Cursor = Cursors.Default

                MsgBox(ex.Message, MsgBoxStyle.Exclamation, langL(1769, 1))

            End Try
            ' Runs after the Try even when a copy failed, so results and status reflect whatever
            ' files are now on disk.
            Afslut_resultater()
            OpdatStatus()
            Me.Cursor = Cursors.Default

            ' For a non-team event, the working form is reopened: player entry before round 1, the
            ' result form from round 1 on.
            If FO(nx).Team = False Then
                If FO(nx).program = 0 Then
                    If F2 Is Nothing Then
                        F2 = New frmPlayerEntry
                        F2.MdiParent = H1
                    End If
                    F2.Show()
                Else
                    If R1 Is Nothing Then
                        R1 = New frmResult1
                        R1.MdiParent = H1
                    End If
                    R1.Show()
                End If
            End If
        Else
            ' Explains why the refresh was refused. Pending client transactions exist while the
            ' folder is reachable, the folder is missing, or no client session is active.
            If swClient = True Then
                If Directory.Exists(fileCSFolder) = True Then
                    MsgBox(langL(1771, 1), MsgBoxStyle.Information)
                Else
                    MsgBox(langL(1807, 1), MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox(langL(209, 1), MsgBoxStyle.Information)
            End If
        End If


    End Sub
    ''' <summary>
    ''' Queues one tab-separated "CPHT" message for the server in H1.ClientTrans. It carries the
    ''' event ident, the fixed field "50", and a localized text followed by this machine's name from
    ''' Label16. The transaction timer handles its sending.
    ''' </summary>
    Private Sub Button14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button14.Click
        If swClient = False Then
            MsgBox(langL(1809, 1), MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim t As String
        t = "CPHT" & vbTab & strTourns(nx) & vbTab & "50" & vbTab _
        & langL(1811, 1) & Label16.Text

        H1.ClientTrans.Items.Add(t)

        TextBox10.Text = langL(1810, 1) & vbCrLf & TextBox10.Text

    End Sub
    ''' <summary>
    ''' Width is fixed at 505 and only the log box stretches. A form 700 high gives TextBox10 a
    ''' height of 260.
    ''' </summary>
    Private Sub frmNetworkManager_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If WindowState = FormWindowState.Normal Then
            Me.Width = 505
            TextBox10.Height = Me.Height - 440
        End If
    End Sub
    ''' <summary>
    ''' Every status color change (red, green, coral) restores a minimized form, so role and
    ''' connection changes become visible to the operator.
    ''' </summary>
    Private Sub Label1_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.BackColorChanged
        Try
            If WindowState = FormWindowState.Minimized Then
                WindowState = FormWindowState.Normal
            End If
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub
    Private Sub TextBox10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox10.Click
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Signature used with Invoke to run UpdateCStrans on the UI thread.
    ''' </summary>
    Delegate Sub CStransUpdater(ByVal t As String)

    ''' <summary>
    ''' Reads the event's rating file (327, one player a line: number, Ratings Set 1 and Set 2 by
    ''' tabs, as frmImportRatings writes it) into Ratings 1 to n, two empty slots after them.
    ''' </summary>
    Friend Shared Sub PopulateRatings2()
        Dim n As Integer
        Dim v() As String
        Dim lines() As String = File.ReadAllLines(fileRatings(nx))
        ' ReDim with Length + 2 creates indices 0 to Length + 2. Index 0 is never filled because n
        ' is raised before each use. Blank lines are skipped and leave extra unused slots at the
        ' end.
        ReDim Ratings(lines.Length + 2)
        For Each s As String In lines
            If Len(s) = 0 Then Continue For
            ' Two tabs are appended so Split always yields at least three parts, even for a line
            ' holding just a number. For example "1045" becomes {"1045","",""} and both ratings
            ' read 0. "1045<tab>1600<tab>1550" gives pin 1045, Rating1 1600 and Rating2 1550. Val
            ' turns any non-numeric part into 0.
            v = (s & vbTab & vbTab).Split(CChar(vbTab))
            n += 1
            Ratings(n).pin = CLng(Val(v(0)))
            Ratings(n).Rating1 = CInt(Val(v(1)))
            Ratings(n).Rating2 = CInt(Val(v(2)))
        Next
    End Sub
End Class
