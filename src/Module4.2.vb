' Sets every occurrence of WOTCcert in H1's rich text box to Font8, matching regardless of case
' under Option Compare Text.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Module Module4

    Private Sub f8()

        Dim i As Integer
        Dim WOTCLength As Integer

        i = 1
        WOTCLength = Len(WOTCcert)
        Try
            With H1.RichTextBoxPrintCtrl1
                Do While InStr(i, .Text, WOTCcert) > 0
                    ' InStr is 1-based while SelectionStart is 0-based, hence the minus one.
                    .SelectionStart = InStr(i, .Text, WOTCcert) - 1
                    If .SelectionStart < 10 AndAlso .SelectionStart > 0 Then .SelectionStart = .SelectionStart - 1
                    .SelectionLength = WOTCLength
                    .SelectionFont = Font8
                    ' Resuming one past the match start also finds overlapping matches.
                    i = InStr(i, .Text, WOTCcert) + 1
                Loop
            End With
        Catch ex As Exception
        End Try
    End Sub
End Module
