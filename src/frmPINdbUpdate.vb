Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' PIN Database Update: adds the players of a text file to the PIN database, or changes the ones
''' it already holds. Each line is a number and the database's other columns, tab delimited.
''' </summary>
Public Class frmPINdbUpdate

    Private Sub frmPINdbUpdate_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fPINdbUpdate = Nothing
    End Sub

    Private Sub frmPINdbUpdate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim FileName, pin, tabel As String
        Dim f() As String
        Dim added, changed, refused, i As Integer
        Dim cmd As OleDbCommand
        ' Without a database the connection screen opens, as for the lookups.
        If Len(koord.pin_dbname) < 2 OrElse Not File.Exists(koord.pin_dbname) Then
            MsgBox(langL(1970, 1), MsgBoxStyle.Information)
            If fPINdb Is Nothing Then fPINdb = New frmPINdb : fPINdb.MdiParent = H1
            fPINdb.Show()
            Exit Sub
        End If
        With OpenFileDialog1
            If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            FileName = .FileName
        End With
        Me.Cursor = Cursors.WaitCursor
        Label2.Text = ""
        Application.DoEvents()
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & koord.pin_dbname)
        Try
            cn.Open()
            For Each line As String In File.ReadAllLines(FileName)
                If Len(line.Trim) = 0 Then Continue For
                f = (line & New String(CChar(vbTab), 6)).Split(CChar(vbTab))
                pin = f(0).Trim
                ' Only a 10-digit number with its right check digit is taken. It is kept as the
                ' lookups read it: in the table of its first digit, under the nine digits after it.
                If Len(pin) <> 10 OrElse Not IsNumeric(pin) OrElse Not ValidPin(Val(pin)) Then refused += 1 : Continue For
                tabel = "PIN" & Mid(pin, 1, 1)
                cmd = New OleDbCommand("update " & tabel & " set FirstName = ?, MiddleName = ?, LastName = ?, Zip = ?, City = ?, Country = ? where PIN = ?", cn)
                For i = 1 To 6 : cmd.Parameters.AddWithValue("@f" & i, f(i).Trim) : Next
                cmd.Parameters.AddWithValue("@pin", CLng(Mid(pin, 2)))
                If cmd.ExecuteNonQuery() > 0 Then changed += 1 : Continue For
                cmd = New OleDbCommand("insert into " & tabel & " (FirstName, MiddleName, LastName, Zip, City, Country, PIN) values (?, ?, ?, ?, ?, ?, ?)", cn)
                For i = 1 To 6 : cmd.Parameters.AddWithValue("@f" & i, f(i).Trim) : Next
                cmd.Parameters.AddWithValue("@pin", CLng(Mid(pin, 2)))
                cmd.ExecuteNonQuery()
                added += 1
            Next
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        Finally
            cn.Close()
        End Try
        Me.Cursor = Cursors.Default
        Label2.Text = added & " added, " & changed & " changed, " & refused & " refused."
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
