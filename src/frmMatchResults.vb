' Imports match results for the current round from two data files on drive A into the shared match
' and opponent tables. Load sets the captions, and Button1 does the import. The import checks that
' both files exist, closes the R1 window if it is open, and reads each file into an array. It then
' copies a pairing's results only when both files agree with the in-memory tables. Afterwards it
' saves and reports counts, and closing the form clears the shared fMatchResults reference.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Public Class frmMatchResults
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub
    Private Sub frmMatchResults_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clearing the shared reference lets other code see that this form is gone.
        fMatchResults = Nothing
    End Sub
    Private Sub frmMatchResults_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Show()
        ' Button and title captions are replaced only when LV exceeds 1, otherwise the designer
        ' text stays.
        If LV > 1 Then
            Me.Text = langL(587, 1)
            Button1.Text = langL(1631, 1) '"Update"
            Button2.Text = langL(652, 1) '"Close"
        End If
        TextBox1.Text = langL(588, 1)
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim I, J, nb, RN, nbg, fg, ng As Integer

        On Error GoTo err_
        ' Both files must be present before any state is touched, and a missing file exits with no
        ' change.
        If Not System.IO.File.Exists("A:\" & FO(nx).ident & "305.dat") Then
            MsgBox(FO(nx).ident & "305.dat " & langL(598, 1), MsgBoxStyle.Information) '"must be on floppy A:"
            Exit Sub
        End If
        If Not System.IO.File.Exists("A:\" & FO(nx).ident & "303.dat") Then
            MsgBox(FO(nx).ident & "303.dat " & langL(598, 1), MsgBoxStyle.Information) '"must be on floppy A:"
            Exit Sub
        End If

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        If R1 Is Nothing = False Then
            ' Goodbye is raised only around the simulated click, then reset.
            Goodbye = True : R1.Button2.PerformClick() : Goodbye = False
        End If
        ' Bounds are one past the counts so 1-based indexes fit, and the 303 array has about half
        ' as many rows, one per pairing.
        Dim rmt305(asp(nx) + 1, 3, MaxRounds + 1) As Integer
        Dim rmt303((asp(nx) + 1) \ 2, 7, MaxRounds + 1) As Integer
        fg = FreeFile()
        FileOpen(fg, "A:\" & FO(nx).ident & "305.dat", OpenMode.Input)
        For RN = 1 To asp(nx)
            For nb = 1 To FO(nx).program
                ' Each record's first value is a round index that chooses where the next values
                ' go, so an out-of-range index raises an error that jumps to err_.
                Input(fg, I)
                Input(fg, rmt305(RN, 1, I))
                Input(fg, rmt305(RN, 2, I))
            Next
        Next
        FileClose(fg)
        fg = FreeFile()
        FileOpen(fg, "A:\" & FO(nx).ident & "303.dat", OpenMode.Input)
        For RN = 1 To asp(nx) \ 2
            For nb = 1 To FO(nx).program
                Input(fg, I)
                For J = 1 To 6
                    Input(fg, rmt303(RN, J, I))
                Next
            Next
        Next
        FileClose(fg)
        ' Once both files are loaded, errors are ignored so one bad pairing cannot abort the rest.
        On Error Resume Next
        ng = 0 : nbg = 0
        For RN = 1 To asp(nx) \ 2
            With Matches(nx, RN, FO(nx).program)
                ' Pairings missing a match or a side, or already holding any result, are skipped,
                ' so existing results are never overwritten.
                If .match <= 0 OrElse .a <= 0 OrElse .b <= 0 Then Continue For
                If .da <> 0 OrElse .db <> 0 OrElse .dd <> 0 Then Continue For
                ' The file row must have a positive first field and the same a and b as the
                ' pairing.
                If rmt303(RN, 1, FO(nx).program) <= 0 OrElse rmt303(RN, 2, FO(nx).program) <> .a OrElse rmt303(RN, 3, FO(nx).program) <> .b Then Continue For
                If rmt303(RN, 4, FO(nx).program) <= 0 AndAlso rmt303(RN, 5, FO(nx).program) <= 0 AndAlso rmt303(RN, 6, FO(nx).program) <= 0 Then Continue For
                .da = rmt303(RN, 4, FO(nx).program) : .db = rmt303(RN, 5, FO(nx).program) : .dd = rmt303(RN, 6, FO(nx).program)
                ' reconcile points on 305
                If rmt305(.a, 1, FO(nx).program) <> Oppon(nx, .a, FO(nx).program).opponent Then .da = 0 : .db = 0 : .dd = 0 : Continue For
                If rmt305(.b, 1, FO(nx).program) <> Oppon(nx, .b, FO(nx).program).opponent Then .da = 0 : .db = 0 : .dd = 0 : Continue For
                ' Pairings against ByeNb are counted in nbg and reverted rather than imported.
                If Oppon(nx, .a, FO(nx).program).opponent = ByeNb OrElse Oppon(nx, .b, FO(nx).program).opponent = ByeNb Then
                    nbg = nbg + 1 : .da = 0 : .db = 0 : .dd = 0 : Continue For
                End If
                Oppon(nx, .a, FO(nx).program).points = rmt305(.a, 2, FO(nx).program)
                Oppon(nx, .b, FO(nx).program).points = rmt305(.b, 2, FO(nx).program)
                ng = ng + 1
            End With
        Next
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Dim mm As String
        ' Saving happens only if at least one pairing was imported, while the nbg note is added in
        ' both cases.
        If ng > 0 Then
            SaveMatches()
            SaveOpponents()
            Afslut_resultater()
            mm = langL(595, 1) & ng & langL(596, 1) '"Results correctly imported for lines " & ng & " points exchanged ok"
            If nbg > 0 Then mm = mm & vbCrLf & vbCrLf & nbg & langL(593, 1)
        Else
            mm = langL(597, 1) '"No results could be imported"
            If nbg > 0 Then mm = mm & vbCrLf & vbCrLf & nbg & langL(593, 1)
        End If
        MsgBox(mm, MsgBoxStyle.Information)
        Exit Sub
' fg stays 0 until the first FreeFile, so an early failure skips FileClose.
err_:   If fg > 0 Then FileClose(fg)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        MsgBox(Err().Number & " " & Err().Description)
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
    Private Sub frmMatchResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
        Me.Focus()
    End Sub
    Private Sub frmMatchResults_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes the form and is marked handled.
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
