Option Strict Off
Option Explicit On
''' <summary>
''' Print > Results Entry Slips: one slip for each table of the current round, four to a page, on
''' the default printer. The players fill in the games and sign; the slips are then entered in
''' Edit > Results Entry.
''' </summary>
Public Class frmSlips
    Private WithEvents doc As Printing.PrintDocument
    Private tables As List(Of Integer)
    Private nextSlip As Integer

    Private Sub frmSlips_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Goodbye Then Exit Sub
        Label1.Text = FO(nx).event_name & vbCrLf & langL(41, 1) & FO(nx).program & ":  " & SlipTables().Count
    End Sub

    Private Function SlipTables() As List(Of Integer)
        Dim a, b As Integer
        Return Enumerable.Range(1, TableCount()).Where(Function(t) TableEntries(FO(nx).program, t, a, b)).ToList()
    End Function

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        tables = SlipTables()
        nextSlip = 0
        doc = New Printing.PrintDocument
        doc.DocumentName = FO(nx).ident & " slips " & FO(nx).program
        Me.Cursor = Cursors.WaitCursor
        Try
            doc.Print()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        Me.Cursor = Cursors.Default
        Me.Close()
    End Sub

    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs) Handles doc.PrintPage
        Dim r As Integer = FO(nx).program
        ' Drawn in points (the margins are in hundredths of an inch): Mono's printing places text
        ' in points whatever the page unit, so text and frames share that unit.
        e.Graphics.PageUnit = GraphicsUnit.Point
        Dim box As New RectangleF(e.MarginBounds.Left * 0.72F, e.MarginBounds.Top * 0.72F, e.MarginBounds.Width * 0.72F, e.MarginBounds.Height * 0.72F)
        Dim h As Single = box.Height / 4
        Dim a, b As Integer
        Using f As New Font("Arial", 11), fb As New Font("Arial", 11, FontStyle.Bold)
            Dim lh As Single = (h - 16) / 7.0F
            For k As Integer = 0 To 3
                If nextSlip >= tables.Count Then Exit For
                Dim t As Integer = tables(nextSlip)
                TableEntries(r, t, a, b)
                Dim x As Single = box.Left + 10, y As Single = box.Top + k * h + 10
                e.Graphics.DrawRectangle(Pens.Black, box.Left, box.Top + k * h, box.Width, h - 8)
                e.Graphics.DrawString(FO(nx).event_name, f, Brushes.Black, x, y)
                e.Graphics.DrawString(langL(41, 1) & r & "     " & langL(156, 1) & " " & TableNo(r, t), fb, Brushes.Black, x, y + lh)
                e.Graphics.DrawString("A:  " & a & "  " & EntryName(a), f, Brushes.Black, x, y + 2 * lh)
                e.Graphics.DrawString("B:  " & b & "  " & EntryName(b), f, Brushes.Black, x, y + 3 * lh)
                e.Graphics.DrawString(langL(98, 1) & "   A: ____    B: ____    " & langL(1689, 1) & " ____", f, Brushes.Black, x, y + 4.3F * lh)
                e.Graphics.DrawString(langL(134, 1) & "   A: ____________________    B: ____________________", f, Brushes.Black, x, y + 5.6F * lh)
                nextSlip += 1
            Next
        End Using
        e.HasMorePages = nextSlip < tables.Count
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub frmSlips_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fSlips = Nothing
    End Sub
End Class
