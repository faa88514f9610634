''' <summary>
''' Copies the files of the current data set from the working folder (swissdir, or SEdir when
''' SEActive is set) into a folder the user picks, then saves that folder and appends a line to a
''' log file. Load builds ListBox1, the list of files to copy, by filtering the working folder's
''' files by ident. The folder list sets the target b_navn through its Change handler, and Button2
''' reads that target when copying. Button3 can first create a new subfolder under the shown folder
''' and move the list into it, and closing the form clears fBackUp.
''' </summary>
Public Class frmBackup
    ''' <summary>
    ''' Target folder for the copy, taken from DirListBox1.Path; Button2 adds a trailing separator
    ''' before using it.
    ''' </summary>
    Dim b_navn As String

    Private Sub frmBackup_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Drops the shared reference to this form once it is closed.
        fBackUp = Nothing
    End Sub

    Private Sub frmBackup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any failing setup step, such as an invalid path, is skipped and loading goes on.
        On Error Resume Next
        Me.Height = 398 : Me.Width = 446
        Me.Show()
        ' Button and label captions come from langL only when LV is above 1; otherwise the
        ' designer text stays.
        Me.Text = menusL(18) : If LV > 1 Then
            Button1.Text = langL(652, 1) : Button2.Text = langL(1022, 1) : Button3.Text = langL(1263, 1)
            CheckBox1.Text = langL(1260, 1) : Label2.Text = langL(1261, 1) : Label3.Text = langL(1262, 1)
        End If
        Label1.Text = langL(1023, 1) & vbCrLf & vbCrLf & langL(1259, 1)
        ' Starts in the saved BackupFolder if it still exists, else at the root of swissdir's
        ' drive, e.g. "C:\Swiss\" gives "C:\".
        If Len(FO(nx).BackupFolder) > 0 Then
            If System.IO.Directory.Exists(FO(nx).BackupFolder) Then
                DirListBox1.Path = FO(nx).BackupFolder
            Else
                DirListBox1.Path = Mid(swissdir, 1, 1) & ":\"
            End If
        Else
            DirListBox1.Path = Mid(swissdir, 1, 1) & ":\"
        End If
        ' The target is the folder the list shows, also where neither folder above could be set.
        DirListBox1_Change(DirListBox1, EventArgs.Empty)
        ListBox1.Items.Clear() : ListBox1.BeginUpdate()
        Application.DoEvents()
        With Me.FileListBox1
            If Not SEActive Then
                .Path = swissdir
            Else
                .Path = SEdir
            End If
            .Refresh()
            If Not SEActive Then
                If .Items.Count > 0 Then
                    For i = 0 To .Items.Count - 1
                        ' Keeps a name that contains ident, compared without case, and also
                        ' contains ".dat", "315.txt", "318.txt", "322.txt", "323.txt" or
                        ' "327.txt"; every other name jumps to Uden and is left out.
                        If InStr(1, .GetItemText(.Items(i)), FO(nx).ident, 1) > 0 Then
                            If InStr(1, .GetItemText(.Items(i)), ".dat", 1) > 0 OrElse InStr(1, .GetItemText(.Items(i)), "315.txt", 1) > 0 Then GoTo Med
                            If InStr(1, .GetItemText(.Items(i)), "318.txt", 1) > 0 Then GoTo Med
                            If InStr(1, .GetItemText(.Items(i)), "322.txt", 1) > 0 Then GoTo Med
                            If InStr(1, .GetItemText(.Items(i)), "323.txt", 1) > 0 Then GoTo Med
                            If InStr(1, .GetItemText(.Items(i)), "327.txt", 1) <= 0 Then GoTo Uden
' Med adds the file; Uden is the shared skip target.
Med: : Me.ListBox1.Items.Add(.GetItemText(.Items(i)))
Uden: :
                        End If
                    Next i : Me.ListBox1.EndUpdate()
                End If
            Else
                If .Items.Count > 0 Then
                    For i = 0 To .Items.Count - 1
                        ' In SEActive mode every file whose name contains FOL.ident is listed,
                        ' with no extension filter.
                        If InStr(1, .GetItemText(.Items(i)), FOL.ident, 1) > 0 Then
                            Me.ListBox1.Items.Add(.GetItemText(.Items(i)))
                        End If
                    Next i : Me.ListBox1.EndUpdate()
                End If
            End If
        End With
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        On Error Resume Next
        ' CheckState 1 is Checked: shows the new-folder controls and suggests "\Round_n" from
        ' FO(nx).program, or an empty name when that is 0.
        If CheckBox1.CheckState = 1 Then
            TextBox1.Visible = True : TextBox2.Visible = True
            If Not SEActive Then
                If FO(nx).program = 0 Then
                    TextBox1.Text = ""
                Else
                    TextBox1.Text = "\Round_" & FO(nx).program.ToString
                End If
            Else
                TextBox1.Text = ""
            End If
            Button3.Visible = True : Label2.Visible = True : Label3.Visible = True : TextBox1.Focus()
        Else
            TextBox1.Visible = False : TextBox2.Visible = False : Button3.Visible = False
            Label2.Visible = False : Label3.Visible = False
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        ' The trailing separator lets file names be appended directly. The compare below also
        ' relies on swissdir and SEdir ending in a separator, as the copies do.
        If Microsoft.VisualBasic.Right(b_navn, 1) <> IO.Path.DirectorySeparatorChar Then b_navn = b_navn & IO.Path.DirectorySeparatorChar
        If Not SEActive Then
            ' Refuses to back up into the working folder itself, comparing without case, and
            ' resets the folder list to the drive root.
            If String.Compare(b_navn, swissdir, True) = 0 Then
                System.Media.SystemSounds.Beep.Play() : MsgBox(langL(1098, 1), MsgBoxStyle.Exclamation)
                DirListBox1.Path = DriveListBox1.Drive & "\" : Exit Sub
            End If
        Else
            If String.Compare(b_navn, SEdir, True) = 0 Then
                System.Media.SystemSounds.Beep.Play() : MsgBox(langL(1098, 1), MsgBoxStyle.Exclamation)
                DirListBox1.Path = DriveListBox1.Drive & "\" : Exit Sub
            End If
        End If
        ' From here a failed copy jumps to Slut, which shows the error; files copied before it
        ' stay, and the folder is not saved and no log line is written.
        On Error GoTo Slut
        If ListBox1.Items.Count > 0 Then
            If Not SEActive Then
                For i = 0 To ListBox1.Items.Count - 1
                    ' Source and target names are the folder plus the list entry, and an existing
                    ' file in the target is overwritten.
                    System.IO.File.Copy(swissdir & ListBox1.GetItemText(ListBox1.Items(i)), b_navn & ListBox1.GetItemText(ListBox1.Items(i)), True)
                Next i
            Else
                For i = 0 To ListBox1.Items.Count - 1
                    System.IO.File.Copy(SEdir & ListBox1.GetItemText(ListBox1.Items(i)), b_navn & ListBox1.GetItemText(ListBox1.Items(i)), True)
                Next i
            End If
        Else
            ' With nothing to copy the user is warned and nothing is saved or logged.
            System.Media.SystemSounds.Beep.Play() : MsgBox(langL(209, 1), MsgBoxStyle.Exclamation) : Exit Sub
        End If
        On Error Resume Next
        ' Stores the list's path, without the added separator, so the next Load opens here.
        FO(nx).BackupFolder = DirListBox1.Path : SaveFO()
        Dim fnr As Integer = FreeFile()
        If Not SEActive Then
            FileOpen(fnr, filelog(nx), OpenMode.Append)
            ' When FO(nx).POar is 0, program above kampf means a round is drawn but not played:
            ' program 5 and kampf 4 log "after the draw of round 5", 4 and 4 log "after round 4",
            ' and kampf 0 logs the plain line.
            If FO(nx).POar = 0 Then
                If FO(nx).program > FO(nx).kampf Then
                    WriteLine(fnr, TimeStamp(), "Backup saved after the draw of round " & FO(nx).program.ToString)
                Else
                    If FO(nx).kampf > 0 Then
                        WriteLine(fnr, TimeStamp(), "Backup saved after round " & FO(nx).kampf.ToString)
                    Else
                        WriteLine(fnr, TimeStamp(), "Backup saved ")
                    End If
                End If
            Else
                ' Otherwise the round numbers are offset by ar, e.g. ar 7 and POProgram 2 against
                ' POKampf 1 log "after the draw of round 9".
                If FO(nx).POProgram > FO(nx).POKampf Then
                    WriteLine(fnr, TimeStamp(), "Backup saved after the draw of round " & (FO(nx).ar + FO(nx).POProgram).ToString)
                Else
                    If FO(nx).POKampf > 0 Then
                        WriteLine(fnr, TimeStamp(), "Backup saved after round " & (FO(nx).ar + FO(nx).POKampf).ToString)
                    Else
                        WriteLine(fnr, TimeStamp(), "Backup saved ")
                    End If
                End If
            End If
        Else
            FileOpen(fnr, fileSElog, OpenMode.Append)
            WriteLine(fnr, TimeStamp(), "Backup saved ")
        End If
        FileClose(fnr)
        Select Case LV
            ' For LV 2 the message leaves out the leading text langL(1099).
            Case 2 : MsgBox(UCase(b_navn) & langL(1100, 1), MsgBoxStyle.Information)
            Case Else : MsgBox(langL(1099, 1) & UCase(b_navn) & langL(1100, 1), MsgBoxStyle.Information)
        End Select
        ' A successful backup ends by closing the form through Button1.
        Button1.PerformClick() : Exit Sub
Slut:   System.Media.SystemSounds.Beep.Play() : MsgBox(Err.Description, MsgBoxStyle.Exclamation)
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim newfolder As String
        If CheckBox1.Checked = True Then
            If Len(TextBox1.Text) > 0 Then
                On Error GoTo Slut
                ' Forces a leading backslash, so "Backup" becomes "\Backup" and a lone "\" is
                ' rejected as too short.
                If Mid(TextBox1.Text, 1, 1) <> "\" Then TextBox1.Text = "\" & TextBox1.Text
                If Len(TextBox1.Text) < 2 Then
                    System.Media.SystemSounds.Beep.Play() : MsgBox(langL(1854, 1), MsgBoxStyle.Exclamation)
                    On Error Resume Next
                    TextBox1.Focus() : Exit Sub
                End If
                newfolder = DirListBox1.Path & TextBox1.Text
                ' At a drive root the join gives "C:\\Backup"; keeping up to the first backslash
                ' and resuming two characters later yields "C:\Backup".
                If InStr(1, newfolder, "\\", CompareMethod.Text) > 0 Then newfolder = Mid(newfolder, 1, InStr(1, newfolder, "\\", CompareMethod.Text)) & Mid(newfolder, InStr(1, newfolder, "\\", CompareMethod.Text) + 2)
                ' An existing folder is not reused; the user is warned and stays in the current
                ' folder.
                If Not System.IO.Directory.Exists(newfolder) Then
                    System.IO.Directory.CreateDirectory(newfolder)
                Else
                    System.Media.SystemSounds.Beep.Play()
                    MsgBox(langL(296, 1), MsgBoxStyle.Exclamation) : TextBox1.Focus() : Exit Sub
                End If
                System.Windows.Forms.Application.DoEvents()
                ' Moves the list into the new folder, which becomes the target shown in TextBox2
                ' through DirListBox1_Change.
                DirListBox1.Path = newfolder : TextBox1.Text = "" : DirListBox1.Refresh()
            Else
                System.Media.SystemSounds.Beep.Play()
                MsgBox(langL(1854, 1), MsgBoxStyle.Exclamation)
                On Error Resume Next
                TextBox1.Focus()
            End If
        End If
        Exit Sub
Slut:   System.Media.SystemSounds.Beep.Play() : MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        On Error Resume Next
        TextBox1.Focus()
    End Sub

    Private Sub DriveListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DriveListBox1.SelectedIndexChanged
        On Error GoTo Slut
        ' If the drive cannot be opened, for instance when it is not ready, the error is shown and
        ' the drive selection is set back to match the current folder.
        DirListBox1.Path = DriveListBox1.Drive
        Exit Sub
Slut:   System.Media.SystemSounds.Beep.Play() : MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        DriveListBox1.Drive = Me.DirListBox1.Path
    End Sub

    Private Sub DirListBox1_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles DirListBox1.Change
        On Error Resume Next
        ' TextBox2 shows the target without a trailing backslash, so "C:\" is shown as "C:", while
        ' b_navn keeps it.
        b_navn = Me.DirListBox1.Path : TextBox2.Text = b_navn
        If Microsoft.VisualBasic.Right(TextBox2.Text, 1) = "\" Then
            TextBox2.Text = Mid(TextBox2.Text, 1, Len(TextBox2.Text) - 1)
        End If
        Me.DirListBox1.Refresh()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frmBackup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Me.Focus()
    End Sub

    Private Sub frmBackup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form the same way Button1 does.
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
