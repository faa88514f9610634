Imports System.Drawing.Printing
''' <summary>
''' Print > Alert Disclaimer and Slip: the alert service's terms for the players of the open event,
''' and below them a slip that a player fills in and hands back to register for the alerts that the
''' event uses. The text can be edited before it goes to the printer.
''' </summary>
Public Class frmCellPhoneDisclaimer
    ''' <summary>
    ''' Created anew for each print; WithEvents ties its BeginPrint and PrintPage events to the
    ''' handlers below.
    ''' </summary>
    Private WithEvents Rdisclaimer As PrintDocument
    ''' <summary>
    ''' The position in the text where the next page starts printing; BeginPrint sets it to 0 and
    ''' each page moves it on.
    ''' </summary>
    Private checkPrint As Integer

    Private Sub frmCellPhoneDisclaimer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The shared reference is cleared once the form is gone, so it does not point to a closed
        ' form.
        fCellPhoneDisclaimer = Nothing
    End Sub

    Private Sub frmCellPhoneDisclaimer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim how As String = "by text message to your cell phone"
        ' Phone alerts only give "by text message to your cell phone", e-mail only gives "by
        ' e-mail", and both give "by text message to your cell phone and by e-mail".
        If FO(nx).CellEmailAlert Then how = If(FO(nx).CellPhoneAlert, how & " and ", "") & "by e-mail"
        Dim t As String = FO(nx).event_name & vbCrLf & "ALERT SERVICE" & vbCrLf & vbCrLf & _
            "Players who register receive their pairings (table and opponent) and other notices of this event " & how & "." & vbCrLf & _
            If(FO(nx).CellPhoneAlert, "Your cell phone provider's usual charges for text messages apply." & vbCrLf, "") & _
            "The alerts are a service: the pairings posted at the event are the official ones, and the organizer is not responsible for alerts that are late, wrong or not received." & vbCrLf & _
            "Your registration is used for the alerts of this event only." & vbCrLf & vbCrLf & _
            "- - - - - - - - - - - cut here - - - - - - - - - - -" & vbCrLf & vbCrLf & _
            "ALERT REGISTRATION - " & FO(nx).event_name & vbCrLf & vbCrLf & _
            "Name:                 ______________________________" & vbCrLf & vbCrLf & _
            "DCI number:           ______________________________" & vbCrLf & vbCrLf
        ' The slip asks only for the details of the alert kinds the event uses, in step with the
        ' terms above it.
        If FO(nx).CellPhoneAlert Then
            t &= "Cell phone number:    ______________________________" & vbCrLf & vbCrLf & _
                 "Cell phone provider:  ______________________________" & vbCrLf & vbCrLf
        End If
        If FO(nx).CellEmailAlert Then t &= "E-mail address:       ______________________________" & vbCrLf & vbCrLf
        t &= "I have read the terms of the alert service above." & vbCrLf & vbCrLf & _
             "Signature:            ______________________________" & vbCrLf
        TextBox1.Text = t
        ' Puts the caret at the start with no text selected.
        TextBox1.Select(0, 0)
    End Sub

    ''' <summary>Prints the text on the default printer.</summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' The edited text is handed to the main window's print control, which PrintPage draws
            ' from.
            H1.RichTextBoxPrintCtrl1.Text = TextBox1.Text
            Rdisclaimer = New PrintDocument
            Rdisclaimer.DocumentName = Me.Text
            Rdisclaimer.Print()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Rdisclaimer_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles Rdisclaimer.BeginPrint
        ' Each print job starts again from the first character.
        checkPrint = 0
    End Sub

    Private Sub Rdisclaimer_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles Rdisclaimer.PrintPage
        With H1.RichTextBoxPrintCtrl1
            ' The value returned becomes where the next page starts. For example, with 3000
            ' characters of which 1800 fit on page one, checkPrint becomes 1800 and a second page
            ' is asked for; once it reaches TextLength, printing stops.
            checkPrint = .Print(checkPrint, .TextLength, e)
            e.HasMorePages = checkPrint < .TextLength
        End With
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
