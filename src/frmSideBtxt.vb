Option Strict Off
Option Explicit On

''' <summary>
''' Edit > Bracket Text: the text printed under each bracket. Saved, it replaces the language's
''' text (BracketText) as BracketText2, and goes to the event's file fileSEbtxt, which
''' mnuSideEvents_Click reads back at the next start of side events.
''' </summary>
Public Class frmSideBtxt

    Private Sub frmSideBtxt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Len(BracketText2) > 0 Then TextBox1.Text = BracketText2 Else TextBox1.Text = BracketText
    End Sub

    Private Sub frmSideBtxt_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fBtxt = Nothing
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim f As Integer
        ' The bracket printout wraps the text itself, so it is kept as one line.
        BracketText2 = tjek34(TextBox1.Text.Replace(vbCrLf, " ").Replace(vbLf, " ")).Trim
        If Len(fileSEbtxt) > 0 Then
            Try
                f = FreeFile()
                FileOpen(f, fileSEbtxt, OpenMode.Output)
                WriteLine(f, BracketText2)
                FileClose(f)
            Catch ex As Exception
                If f > 0 Then FileClose(f)
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
                Exit Sub
            End Try
        End If
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmSideBtxt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
