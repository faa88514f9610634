Imports System.Data.OleDb

''' <summary>
''' The PIN database connection screen: shows the PIN database in use (koord.pin_dbname) and lets
''' the user choose another, which is kept by SaveCoord once it reads as a PIN database.
''' </summary>
Public Class frmPINdb

    Private Sub frmPINdb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Len(koord.pin_dbname) > 1 Then TextBox1.Text = koord.pin_dbname
    End Sub

    Private Sub frmPINdb_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Callers make a new window only when the shared reference is Nothing.
        fPINdb = Nothing
    End Sub

    Private Sub frmPINdb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Filename As String
        With OpenFileDialog1
            .InitialDirectory = "C:\DCIReporterUser"
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            Filename = .FileName
        End With
        ' Reading PIN9 with the three name columns tests the chosen file, as player entry does; a
        ' file that fails leaves the stored name as it was.
        Dim cnPIN As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Filename)
        Try
            Dim sql_Command As New OleDbCommand("select FirstName, MiddleName, LastName from PIN9 where PIN = 999999999", cnPIN)
            cnPIN.Open()
            sql_Command.ExecuteReader(CommandBehavior.Default).Close()
        Catch ex As Exception
            Media.SystemSounds.Beep.Play()
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        Finally
            cnPIN.Close()
        End Try
        koord.pin_dbname = Filename
        SaveCoord()
        TextBox1.Text = Filename
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
