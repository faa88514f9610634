Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Module Module4

    ''' <summary>
    ''' Character position where the next page starts. All four print jobs share this one value, so
    ''' two jobs printing at once would move each other's position.
    ''' </summary>
    Dim checkPrint As Integer


#Region "selectedListPrintProcedures"
    Private Sub SelectedPlayers_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles SelectedPlayers.PrintPage

        Try
            With H1.RichTextBoxPrintCtrl1

                'Print from where we left off on the last call
                checkPrint = .Print(checkPrint, .TextLength, e)

                'Check for more pages
                If checkPrint < .TextLength Then
                    'More pages to print
                    e.HasMorePages = True
                Else
                    'No more pages to print
                    e.HasMorePages = False
                End If

            End With

        Catch ex As Exception

        End Try


    End Sub
#End Region

#Region "PrintBrackets"
    Private Sub PrintBrackets_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintBrackets.BeginPrint

        ' Start at the top of the text. Without this reset, a new job would begin where the
        ' previous job stopped.
        checkPrint = 0

    End Sub

    ''' <summary>
    ''' Called once per page. Pages keep coming while the position is below TextLength. For example,
    ''' if 1200 of 3000 characters are printed, another page is requested.
    ''' </summary>
    Private Sub PrintBrackets_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintBrackets.PrintPage

        ' Any exception is swallowed and HasMorePages stays False, so the job ends after this
        ' page.
        Try
            With H1.RichTextBoxPrintCtrl1

                'Print from where we left off on the last call
                checkPrint = .Print(checkPrint, .TextLength, e)

                'Check for more pages
                If checkPrint < .TextLength Then
                    'More pages to print
                    e.HasMorePages = True
                Else
                    'No more pages to print
                    e.HasMorePages = False
                End If

            End With

        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "TeamMaster"
    Private Sub TeamMaster_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles TeamMaster.BeginPrint

        ' Start at the top of the text for each new job.
        checkPrint = 0

    End Sub

    Private Sub TeamMaster_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles TeamMaster.PrintPage

        Try
            With H1.RichTextBoxPrintCtrl1

                'Print from where we left off on the last call
                checkPrint = .Print(checkPrint, .TextLength, e)

                'Check for more pages
                If checkPrint < .TextLength Then
                    'More pages to print
                    e.HasMorePages = True
                Else
                    'No more pages to print
                    e.HasMorePages = False
                End If

            End With

        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "TeamActive"
    Private Sub TeamActive_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles TeamActive.BeginPrint

        ' Start at the top of the text for each new job.
        checkPrint = 0

    End Sub

    Private Sub TeamActive_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles TeamActive.PrintPage

        Try
            With H1.RichTextBoxPrintCtrl1

                'Print from where we left off on the last call
                checkPrint = .Print(checkPrint, .TextLength, e)

                'Check for more pages
                If checkPrint < .TextLength Then
                    'More pages to print
                    e.HasMorePages = True
                Else
                    'No more pages to print
                    e.HasMorePages = False
                End If

            End With

        Catch ex As Exception

        End Try

    End Sub
#End Region
End Module
