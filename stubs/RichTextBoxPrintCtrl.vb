' Stands in for ClassLibrary1.RichTextBoxPrintCtrl, a RichTextBox with a Print method that puts a
' range of its text on a printed page (on Windows through the control's own page formatting,
' which Mono's RichTextBox lacks). Here the text is laid out with GDI+: each paragraph in the
' font of its first visible character (so a heading or footer given its own SelectionFont keeps
' it), word-wrapped to the page's margins, as many lines as fit on the page or up to a form feed
' (Chr(12)), which ends the page.
Imports System.Drawing.Printing

Namespace Global.ClassLibrary1.RichTextBoxPrintCtrl

    Public Class RichTextBoxPrintCtrl
        Inherits RichTextBox

        ' Draws the text from charFrom up to charTo inside e.MarginBounds and returns the index
        ' of the first character that did not fit: charTo (or past it) once all is printed, so
        ' callers print the next page from the value returned.
        Public Function Print(ByVal charFrom As Integer, ByVal charTo As Integer, ByVal e As PrintPageEventArgs) As Integer
            Dim s As String = Text
            If charTo > s.Length Then charTo = s.Length
            ' Mono's printer places and sizes text in points whatever the page unit, so the page
            ' is laid out in points (the margins' hundredths of an inch times 0.72). It spaces the
            ' characters of a string out wider than it measures them, though, so the lines are
            ' measured on a screen bitmap (in pixels, 96 to the inch: 0.75 points each) and drawn a
            ' character at a time where the bitmap puts it.
            Dim unit As GraphicsUnit = e.Graphics.PageUnit
            e.Graphics.PageUnit = GraphicsUnit.Point
            Dim m As Rectangle = e.MarginBounds
            Dim area As New RectangleF(m.Left * 0.72F, m.Top * 0.72F, m.Width * 0.72F, m.Height * 0.72F)
            Dim y As Single = area.Top
            Dim pos As Integer = charFrom
            Dim selStart As Integer = SelectionStart
            Dim selLength As Integer = SelectionLength
            Using fmt As New StringFormat(), brush As New SolidBrush(ForeColor), bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp), glyph As New StringFormat(StringFormat.GenericTypographic)
                ' Only whole lines, so the characters counted as fitted are the ones drawn.
                fmt.FormatFlags = StringFormatFlags.LineLimit
                glyph.FormatFlags = glyph.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
                Do While pos < charTo
                    Dim paraEnd As Integer = s.IndexOfAny({ControlChars.Lf, ControlChars.FormFeed}, pos)
                    If paraEnd < 0 OrElse paraEnd > charTo Then paraEnd = charTo
                    Dim line As String = s.Substring(pos, paraEnd - pos).TrimEnd(ControlChars.Cr)
                    Dim lineFont As Font = ParagraphFont(s, pos, paraEnd)
                    Dim h As Single = lineFont.GetHeight(e.Graphics)
                    ' A page always takes at least one line, even one taller than the page.
                    If y + h > area.Bottom AndAlso y > area.Top Then Exit Do
                    Dim fitted As Integer = line.Length
                    If line.Length > 0 Then
                        ' One line's height (with room to spare, less than two) takes one line.
                        Dim box As New SizeF(area.Width / 0.75F, h * 1.5F / 0.75F)
                        Dim filled As Integer
                        g.MeasureString(line, lineFont, box, fmt, fitted, filled)
                        If fitted < 1 Then fitted = 1
                        For i As Integer = 0 To fitted - 1
                            If Not Char.IsWhiteSpace(line(i)) Then
                                e.Graphics.DrawString(line(i), lineFont, brush, area.Left + g.MeasureString(line.Substring(0, i), lineFont, PointF.Empty, glyph).Width * 0.75F, y, glyph)
                            End If
                        Next
                    End If
                    y += h
                    If fitted >= line.Length Then
                        pos = paraEnd + 1
                        If paraEnd < charTo AndAlso s(paraEnd) = ControlChars.FormFeed Then Exit Do
                    Else
                        ' A wrapped line goes on after the spaces it broke at.
                        pos += fitted
                        Do While pos < paraEnd AndAlso s(pos) = " "c
                            pos += 1
                        Loop
                    End If
                Loop
            End Using
            e.Graphics.PageUnit = unit
            SelectionStart = selStart
            SelectionLength = selLength
            Return Math.Min(pos, charTo)
        End Function

        ' The font of the paragraph's first character that is not a space, or the control's
        ' font when the paragraph is blank.
        Private Function ParagraphFont(ByVal s As String, ByVal start As Integer, ByVal paraEnd As Integer) As Font
            For i As Integer = start To paraEnd - 1
                If Not Char.IsWhiteSpace(s(i)) Then
                    SelectionStart = i
                    SelectionLength = 1
                    If SelectionFont IsNot Nothing Then Return SelectionFont
                    Exit For
                End If
            Next
            Return Font
        End Function

    End Class

End Namespace
