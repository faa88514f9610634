Option Strict Off
Option Explicit On

''' <summary>
''' The data of a side event (FOL): File > Create New Event makes a new event with its own ident
''' from the boxes, File > Update Current Event stores them for the open one. The boxes start from
''' the open event, or else from the coordinator's settings (koord).
''' </summary>
Public Class frmSideCreate

    Private Sub frmSideCreate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Left = 60 : Me.Top = 60
        If ActiveSideEvent Then
            Text1.Text = FOL.tnavn : Text2.Text = FOL.hostevent
            Text3.Text = FOL.Address1 : Text4.Text = FOL.Address2 : Text5.Text = FOL.City
            Text6.Text = FOL.Region : Text7.Text = FOL.Zip : Text8.Text = FOL.event_date
            Text9.Text = FOL.country_code : Text10.Text = FOL.organization
            If FOL.OrganizerPin > 0 Then Text11.Text = FOL.OrganizerPin.ToString
            Text12.Text = FOL.organizer
            CheckBox1.Checked = FOL.prize2 : CheckBox2.Checked = FOL.prize34
            CheckBox3.Checked = (FOL.nsekvens <> 0)
        Else
            Text3.Text = koord.Address1 : Text4.Text = koord.Address2 : Text5.Text = koord.City
            Text6.Text = koord.Region : Text7.Text = koord.Zip : Text9.Text = koord.CountryCode
            Text8.Text = Format(Now, "MM/dd/yy")
            If koord.Pin > 0 Then Text11.Text = koord.Pin.ToString
            Text12.Text = koord.Name
        End If
        Button3.Enabled = ActiveSideEvent
    End Sub

    Private Sub frmSideCreate_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fCreateL = Nothing
    End Sub

    ''' <summary>
    ''' Checks the boxes and puts them in FOL. An empty name or an organizer PIN that ValidPin
    ''' refuses stops with a message and False.
    ''' </summary>
    Private Function TakeBoxes() As Boolean
        Text1.Text = Text1.Text.Trim : Text11.Text = Text11.Text.Trim
        If Len(Text1.Text) = 0 Then
            MsgBox("Please enter the name of the event.", MsgBoxStyle.Exclamation)
            Text1.Focus()
            Return False
        End If
        If Len(Text11.Text) > 0 AndAlso Not (IsNumeric(Text11.Text) AndAlso ValidPin(Val(Text11.Text))) Then
            MsgBox(langL(1043, 1), MsgBoxStyle.Exclamation)
            Text11.Focus()
            Return False
        End If
        ' Tabs would split the data line that gem_Lfaste writes.
        FOL.tnavn = tjek34(Text1.Text).Replace(vbTab, " ")
        FOL.hostevent = Text2.Text.Trim.Replace(vbTab, " ")
        FOL.Address1 = Text3.Text.Trim.Replace(vbTab, " ")
        FOL.Address2 = Text4.Text.Trim.Replace(vbTab, " ")
        FOL.City = Text5.Text.Trim.Replace(vbTab, " ")
        FOL.Region = Text6.Text.Trim.Replace(vbTab, " ")
        FOL.Zip = Text7.Text.Trim.Replace(vbTab, " ")
        FOL.event_date = Text8.Text.Trim.Replace(vbTab, " ")
        FOL.country_code = Text9.Text.Trim.Replace(vbTab, " ")
        FOL.organization = Text10.Text.Trim.Replace(vbTab, " ")
        FOL.OrganizerPin = Val(Text11.Text)
        FOL.organizer = Text12.Text.Trim.Replace(vbTab, " ")
        FOL.prize2 = CheckBox1.Checked
        FOL.prize34 = CheckBox2.Checked
        FOL.nsekvens = If(CheckBox3.Checked, 1, 0)
        Return True
    End Function

    ''' <summary>
    ''' A new event gets four letters that no data file in SEdir has yet, and is opened at once in
    ''' place of the open one.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim keep As SideEventData = FOL
        Dim made As SideEventData
        Dim id As String
        FOL = New SideEventData
        If Not TakeBoxes() Then FOL = keep : Exit Sub
        made = FOL
        FOL = keep
        ' Closing the open event closes this window too.
        If ActiveSideEvent Then H1.mnuSEClose.PerformClick()
        If Not IsDisposed Then Me.Close()
        Randomize()
        Do
            id = ""
            For i As Integer = 1 To 4
                id &= Chr(65 + Int(26 * Rnd()))
            Next
        Loop While IO.File.Exists(SEdir & id & "351.dat")
        FOL = made
        FOL.ident = id
        FirstSE()
        Try
            gem_Lfaste()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try
        If fLH2 Is Nothing Then fLH2 = New frmSideLH2 : fLH2.MdiParent = H1
        fLH2.OpenEvent(id)
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Not ActiveSideEvent Then Exit Sub
        If Not TakeBoxes() Then Exit Sub
        gem_Lfaste()
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmSideCreate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then e.Handled = True : Me.Close()
    End Sub
End Class
