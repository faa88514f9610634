'20150720
''' <summary>
''' Buttons are laid out by round. C1 to C16 hold the entries, C17 to C24 the winners of round one,
''' C25 to C28 of round two, C29 and C30 of round three, and C31 of round four. The check boxes
''' beside them mark wins by drop and are display only, since AutoCheck is off.
''' </summary>
Public Class frmPlayoff1 'combined button matrix for Single Elimination plus Bracket 2 for Top32
    ''' <summary>
    ''' Row offset that the drop boxes add to selim rows: 0 for bracket 1 and 16 for bracket 2. The
    ''' two radio buttons set it before they call fyld_panel, and it stays 0 when they are hidden.
    ''' </summary>
    Dim bnr As Integer
    ''' <summary>
    ''' GDI block copy, used by GetFormImage to copy the pixels now painted in the client area into
    ''' a bitmap.
    ''' </summary>
    Private Declare Auto Function BitBlt Lib "gdi32.dll" (ByVal hdcDest As IntPtr, ByVal nXDest As Integer, ByVal nYDest As Integer, _
    ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hdcSrc As IntPtr, ByVal nXSrc As Integer, _
    ByVal nYSrc As Integer, ByVal dwRop As Integer) As Boolean
    ''' <summary>
    ''' Raster operation that copies source pixels straight to the destination, with no blending.
    ''' </summary>
    Const SRCCOPY As Integer = &HCC0020
    ''' <summary>
    ''' Snapshot made by Command4_Click and drawn by the PrintPage handler. Each print disposes the
    ''' previous one before capturing a new one.
    ''' </summary>
    Private m_PrintBitmap As Bitmap
    ''' <summary>
    ''' Declared WithEvents so the PrintPage handler below stays bound each time Command4_Click
    ''' replaces the document.
    ''' </summary>
    Private WithEvents m_PrintDocument As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Builds a bitmap the size of the client area that is compatible with the form's graphics. It
    ''' then blits from the form's device context into the bitmap's. Because it copies what is
    ''' currently painted, callers must let the form repaint first, as Command4_Click does with
    ''' DoEvents. Both device contexts are released before their Graphics objects are disposed.
    ''' </summary>
    Private Function GetFormImage() As Bitmap
        Dim g As Graphics = Me.CreateGraphics()
        GetFormImage = New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height, g)
        Dim dest As Graphics = Graphics.FromImage(GetFormImage)
        Dim destDeviceContext As IntPtr = dest.GetHdc
        Dim srcDeviceContext As IntPtr = g.GetHdc
        BitBlt(destDeviceContext, 0, 0, Me.ClientSize.Width, Me.ClientSize.Height, srcDeviceContext, 0, 0, SRCCOPY)
        g.ReleaseHdc(srcDeviceContext)
        dest.ReleaseHdc(destDeviceContext)
        g.Dispose()
        dest.Dispose()
    End Function
    ''' <summary>
    ''' Fills the bracket from selim(nx, row, column). Columns 2, 5, 8 and 11 hold the entry indexes
    ''' for rounds one to four, and columns 3, 6, 9 and 12 hold the values compared to pick each
    ''' winner. For every pair, the winner's index is taken from the same row of the entry column.
    ''' The radio buttons run this again to switch brackets, so it resets its outputs first.
    ''' </summary>
    Private Sub fyld_panel()

        ' Any failing line is skipped rather than aborting, so one bad lookup leaves that button
        ' as it was and the rest of the panel still fills.
        On Error Resume Next
        ' Winner buttons are written only when one side's value is strictly higher. Without this
        ' reset, a refill after switching brackets would keep names from the other bracket.
        C17.Text = ""
        C18.Text = ""
        C19.Text = ""
        C20.Text = ""
        C21.Text = ""
        C22.Text = ""
        C23.Text = ""
        C24.Text = ""
        C25.Text = ""
        C26.Text = ""
        C27.Text = ""
        C28.Text = ""
        C29.Text = ""
        C30.Text = ""
        C31.Text = ""
        ' The drop boxes are cleared for the same reason.
        Check3.Checked = False
        Check4.Checked = False
        Check5.Checked = False
        Check6.Checked = False
        Check7.Checked = False
        Check8.Checked = False
        Check9.Checked = False
        Check10.Checked = False
        Check11.Checked = False
        Check12.Checked = False
        Check13.Checked = False
        Check14.Checked = False
        Check15.Checked = False
        Check16.Checked = False
        Check17.Checked = False
        ' Bracket 1 layout: used for events of up to 16 entries, or for 32 entries while
        ' RadioButton1 is selected. The Else branch shows rows 17 to 32 on the same buttons.
        If selimasp(nx) <= 16 OrElse RadioButton1.Checked = True Then
            ' capi22 returns an empty string for an index of zero or less, so an empty seat shows
            ' a blank button.
            C1.Text = capi22(C1, selim(nx, 1, 2))
            C2.Text = capi22(C2, selim(nx, 2, 2))
            ' With two entries only the first pair plays. The second pair's buttons, its winner
            ' and round-two path, and the print and help buttons are hidden or disabled.
            If selimasp(nx) > 2 Then
                C3.Text = capi22(C3, selim(nx, 3, 2))
                C4.Text = capi22(C4, selim(nx, 4, 2))
            ElseIf selimasp(nx) <= 2 Then
                C3.Visible = False
                C4.Visible = False
                C18.Visible = False
                C25.Visible = False
                Command3.Enabled = False
                Command4.Enabled = False
                Command5.Visible = False
                Check4.Visible = False
                Check11.Visible = False
                Check12.Visible = False
                Check15.Visible = False
            End If
            ' At four entries or fewer, the lower half of round one and its later buttons are
            ' hidden.
            If selimasp(nx) > 4 Then
                C5.Text = capi22(C5, selim(nx, 5, 2))
                C6.Text = capi22(C6, selim(nx, 6, 2))
                C7.Text = capi22(C7, selim(nx, 7, 2))
                C8.Text = capi22(C8, selim(nx, 8, 2))
            Else
                C5.Visible = False
                C6.Visible = False
                C7.Visible = False
                C8.Visible = False
                C19.Visible = False
                C20.Visible = False
                C26.Visible = False
                C29.Visible = False
                Check5.Visible = False
                Check6.Visible = False
            End If
            ' At exactly four entries, the round-three drop box and the draft seating button are
            ' also hidden.
            If selimasp(nx) = 4 Then
                Check5.Visible = False
                Check12.Visible = False
                Check15.Visible = False
                Command5.Visible = False
            End If
            ' Above eight entries, all sixteen entry buttons are filled. Command5 is hidden here,
            ' but Load sets its visibility again at L1 when it writes the seating file.
            If selimasp(nx) > 8 Then
                C9.Text = capi22(C9, selim(nx, 9, 2))
                C10.Text = capi22(C10, selim(nx, 10, 2))
                C11.Text = capi22(C11, selim(nx, 11, 2))
                C12.Text = capi22(C12, selim(nx, 12, 2))
                C13.Text = capi22(C13, selim(nx, 13, 2))
                C14.Text = capi22(C14, selim(nx, 14, 2))
                C15.Text = capi22(C15, selim(nx, 15, 2))
                C16.Text = capi22(C16, selim(nx, 16, 2))
                Command5.Visible = False
            Else
                C9.Visible = False
                C10.Visible = False
                C11.Visible = False
                C12.Visible = False
                C13.Visible = False
                C14.Visible = False
                C15.Visible = False
                C16.Visible = False
                C21.Visible = False
                C22.Visible = False
                C23.Visible = False
                C24.Visible = False
                ' At eight entries or fewer, C27, C28 and C30 are used only for a third-place
                ' match. Without one they are hidden; with one, only the drop box beside C28 is
                ' hidden.
                If FO(nx).POthird = False Then
                    C27.Visible = False
                    C28.Visible = False
                    C30.Visible = False
                Else
                    Check14.Visible = False
                End If
                C31.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False
                Check13.Visible = False
                Check17.Visible = False
            End If
            ' Strict comparison: with values 2 and 1, C17 shows row 1's entry. Equal values, such
            ' as an unplayed 0 and 0, leave the button blank from the reset above.
            If selim(nx, 1, 3) > selim(nx, 2, 3) Then C17.Text = capi22(C17, selim(nx, 1, 2))
            If selim(nx, 2, 3) > selim(nx, 1, 3) Then C17.Text = capi22(C17, selim(nx, 2, 2))
            If selim(nx, 3, 3) > selim(nx, 4, 3) Then C18.Text = capi22(C18, selim(nx, 3, 2))
            If selim(nx, 4, 3) > selim(nx, 3, 3) Then C18.Text = capi22(C18, selim(nx, 4, 2))
            ' Round-two winner of the top half. Rows 1 and 2 of columns 5 and 6 hold the two
            ' entries that reached round two and their results.
            If selim(nx, 1, 6) > selim(nx, 2, 6) Then C25.Text = capi22(C25, selim(nx, 1, 5))
            If selim(nx, 2, 6) > selim(nx, 1, 6) Then C25.Text = capi22(C25, selim(nx, 2, 5))

            ' Above four entries: the remaining round-one winners, the second round-two winner,
            ' and C29 as the winner of the round-three pair in rows 1 and 2 of columns 8 and 9.
            If selimasp(nx) > 4 Then
                If selim(nx, 5, 3) > selim(nx, 6, 3) Then C19.Text = capi22(C19, selim(nx, 5, 2))
                If selim(nx, 6, 3) > selim(nx, 5, 3) Then C19.Text = capi22(C19, selim(nx, 6, 2))
                If selim(nx, 7, 3) > selim(nx, 8, 3) Then C20.Text = capi22(C20, selim(nx, 7, 2))
                If selim(nx, 8, 3) > selim(nx, 7, 3) Then C20.Text = capi22(C20, selim(nx, 8, 2))
                If selim(nx, 3, 6) > selim(nx, 4, 6) Then C26.Text = capi22(C26, selim(nx, 3, 5))
                If selim(nx, 4, 6) > selim(nx, 3, 6) Then C26.Text = capi22(C26, selim(nx, 4, 5))
                If selim(nx, 1, 9) > selim(nx, 2, 9) Then C29.Text = capi22(C29, selim(nx, 1, 8))
                If selim(nx, 2, 9) > selim(nx, 1, 9) Then C29.Text = capi22(C29, selim(nx, 2, 8))
                ' Eight-entry third-place match. Rows 3 and 4 of column 8 hold the two contenders
                ' and are shown only when set, and columns 9 decide C30.
                If ((selimasp(nx) = 8) AndAlso (FO(nx).POthird = True)) Then
                    If selim(nx, 3, 8) > 0 Then
                        C27.Text = capi22(C27, selim(nx, 3, 8))
                    End If
                    If selim(nx, 4, 8) > 0 Then
                        C28.Text = capi22(C28, selim(nx, 4, 8))
                    End If
                    If selim(nx, 3, 9) > selim(nx, 4, 9) Then C30.Text = capi22(C30, selim(nx, 3, 8))
                    If selim(nx, 4, 9) > selim(nx, 3, 9) Then C30.Text = capi22(C30, selim(nx, 4, 8))
                    ' Values 0 and 9 in rows 3 and 4 of column 9 show row 4 in C30 and tick its
                    ' drop box. The drop-box pass further down checks the same cells again.
                    If ((selim(nx, 3, 9) = 0) AndAlso (selim(nx, 4, 9) = 9)) Then
                        Check16.Checked = True
                    End If
                End If
            End If
            ' Sixteen or more: the lower round-one winners, the round-two winners from rows 5 to
            ' 8, C30 from rows 3 and 4 of columns 8 and 9, and C31 from rows 1 and 2 of columns 11
            ' and 12.
            If selimasp(nx) >= 16 Then
                If selim(nx, 9, 3) > selim(nx, 10, 3) Then C21.Text = capi22(C21, selim(nx, 9, 2))
                If selim(nx, 10, 3) > selim(nx, 9, 3) Then C21.Text = capi22(C21, selim(nx, 10, 2))
                If selim(nx, 11, 3) > selim(nx, 12, 3) Then C22.Text = capi22(C22, selim(nx, 11, 2))
                If selim(nx, 12, 3) > selim(nx, 11, 3) Then C22.Text = capi22(C22, selim(nx, 12, 2))
                If selim(nx, 13, 3) > selim(nx, 14, 3) Then C23.Text = capi22(C23, selim(nx, 13, 2))
                If selim(nx, 14, 3) > selim(nx, 13, 3) Then C23.Text = capi22(C23, selim(nx, 14, 2))
                If selim(nx, 15, 3) > selim(nx, 16, 3) Then C24.Text = capi22(C24, selim(nx, 15, 2))
                If selim(nx, 16, 3) > selim(nx, 15, 3) Then C24.Text = capi22(C24, selim(nx, 16, 2))
                If selim(nx, 5, 6) > selim(nx, 6, 6) Then C27.Text = capi22(C27, selim(nx, 5, 5))
                If selim(nx, 6, 6) > selim(nx, 5, 6) Then C27.Text = capi22(C27, selim(nx, 6, 5))
                If selim(nx, 7, 6) > selim(nx, 8, 6) Then C28.Text = capi22(C28, selim(nx, 7, 5))
                If selim(nx, 8, 6) > selim(nx, 7, 6) Then C28.Text = capi22(C28, selim(nx, 8, 5))
                If selim(nx, 3, 9) > selim(nx, 4, 9) Then C30.Text = capi22(C30, selim(nx, 3, 8))
                If selim(nx, 4, 9) > selim(nx, 3, 9) Then C30.Text = capi22(C30, selim(nx, 4, 8))
                If selim(nx, 1, 12) > selim(nx, 2, 12) Then C31.Text = capi22(C31, selim(nx, 1, 11))
                If selim(nx, 2, 12) > selim(nx, 1, 12) Then C31.Text = capi22(C31, selim(nx, 2, 11))
            End If
        Else
            ' Bracket 2 of a 32-entry event uses the same button layout with every row shifted by
            ' 16. Entries come from rows 17 to 32, round two from rows 17 to 24, round three from
            ' rows 17 to 20, and round four from rows 17 and 18.
            Command5.Visible = False
            C1.Text = capi22(C1, selim(nx, 17, 2))
            C2.Text = capi22(C2, selim(nx, 18, 2))
            C3.Text = capi22(C3, selim(nx, 19, 2))
            C4.Text = capi22(C4, selim(nx, 20, 2))
            C5.Text = capi22(C5, selim(nx, 21, 2))
            C6.Text = capi22(C6, selim(nx, 22, 2))
            C7.Text = capi22(C7, selim(nx, 23, 2))
            C8.Text = capi22(C8, selim(nx, 24, 2))
            C9.Text = capi22(C9, selim(nx, 25, 2))
            C10.Text = capi22(C10, selim(nx, 26, 2))
            C11.Text = capi22(C11, selim(nx, 27, 2))
            C12.Text = capi22(C12, selim(nx, 28, 2))
            C13.Text = capi22(C13, selim(nx, 29, 2))
            C14.Text = capi22(C14, selim(nx, 30, 2))
            C15.Text = capi22(C15, selim(nx, 31, 2))
            C16.Text = capi22(C16, selim(nx, 32, 2))
            If selim(nx, 17, 3) > selim(nx, 18, 3) Then C17.Text = capi22(C17, selim(nx, 17, 2))
            If selim(nx, 18, 3) > selim(nx, 17, 3) Then C17.Text = capi22(C17, selim(nx, 18, 2))
            If selim(nx, 19, 3) > selim(nx, 20, 3) Then C18.Text = capi22(C18, selim(nx, 19, 2))
            If selim(nx, 20, 3) > selim(nx, 19, 3) Then C18.Text = capi22(C18, selim(nx, 20, 2))
            If selim(nx, 17, 6) > selim(nx, 18, 6) Then C25.Text = capi22(C25, selim(nx, 17, 5))
            If selim(nx, 18, 6) > selim(nx, 17, 6) Then C25.Text = capi22(C25, selim(nx, 18, 5))
            If selim(nx, 21, 3) > selim(nx, 22, 3) Then C19.Text = capi22(C19, selim(nx, 21, 2))
            If selim(nx, 22, 3) > selim(nx, 21, 3) Then C19.Text = capi22(C19, selim(nx, 22, 2))
            If selim(nx, 23, 3) > selim(nx, 24, 3) Then C20.Text = capi22(C20, selim(nx, 23, 2))
            If selim(nx, 24, 3) > selim(nx, 23, 3) Then C20.Text = capi22(C20, selim(nx, 24, 2))
            If selim(nx, 19, 6) > selim(nx, 20, 6) Then C26.Text = capi22(C26, selim(nx, 19, 5))
            If selim(nx, 20, 6) > selim(nx, 19, 6) Then C26.Text = capi22(C26, selim(nx, 20, 5))
            If selim(nx, 17, 9) > selim(nx, 18, 9) Then C29.Text = capi22(C29, selim(nx, 17, 8))
            If selim(nx, 18, 9) > selim(nx, 17, 9) Then C29.Text = capi22(C29, selim(nx, 18, 8))

            If selim(nx, 25, 3) > selim(nx, 26, 3) Then C21.Text = capi22(C21, selim(nx, 25, 2))
            If selim(nx, 26, 3) > selim(nx, 25, 3) Then C21.Text = capi22(C21, selim(nx, 26, 2))
            If selim(nx, 27, 3) > selim(nx, 28, 3) Then C22.Text = capi22(C22, selim(nx, 27, 2))
            If selim(nx, 28, 3) > selim(nx, 27, 3) Then C22.Text = capi22(C22, selim(nx, 28, 2))
            If selim(nx, 29, 3) > selim(nx, 30, 3) Then C23.Text = capi22(C23, selim(nx, 29, 2))
            If selim(nx, 30, 3) > selim(nx, 29, 3) Then C23.Text = capi22(C23, selim(nx, 30, 2))
            If selim(nx, 31, 3) > selim(nx, 32, 3) Then C24.Text = capi22(C24, selim(nx, 31, 2))
            If selim(nx, 32, 3) > selim(nx, 31, 3) Then C24.Text = capi22(C24, selim(nx, 32, 2))
            If selim(nx, 21, 6) > selim(nx, 22, 6) Then C27.Text = capi22(C27, selim(nx, 21, 5))
            If selim(nx, 22, 6) > selim(nx, 21, 6) Then C27.Text = capi22(C27, selim(nx, 22, 5))
            If selim(nx, 23, 6) > selim(nx, 24, 6) Then C28.Text = capi22(C28, selim(nx, 23, 5))
            If selim(nx, 24, 6) > selim(nx, 23, 6) Then C28.Text = capi22(C28, selim(nx, 24, 5))
            If selim(nx, 19, 9) > selim(nx, 20, 9) Then C30.Text = capi22(C30, selim(nx, 19, 8))
            If selim(nx, 20, 9) > selim(nx, 19, 9) Then C30.Text = capi22(C30, selim(nx, 20, 8))
            If selim(nx, 17, 12) > selim(nx, 18, 12) Then C31.Text = capi22(C31, selim(nx, 17, 11))
            If selim(nx, 18, 12) > selim(nx, 17, 12) Then C31.Text = capi22(C31, selim(nx, 18, 11))
        End If

        ' For 32 entries, Label2 reports the final between the two brackets from rows 1 and 2 of
        ' columns 14 and 15. It stays blank until the viewed bracket's own row in column 14 is
        ' set. It then shows one of two language strings, depending on whether the viewed
        ' bracket's row or the other row has a positive value in column 15.
        If selimasp(nx) = 32 Then
            If RadioButton1.Checked = True Then
                If selim(nx, 1, 14) > 0 Then
                    If selim(nx, 1, 15) > 0 Then
                        Label2.Text = langL(24, 1)
                    ElseIf selim(nx, 2, 15) > 0 Then
                        Label2.Text = langL(369, 1)
                    Else
                        Label2.Text = ""
                    End If
                Else
                    Label2.Text = ""
                End If
            Else
                If selim(nx, 2, 14) > 0 Then
                    If selim(nx, 2, 15) > 0 Then
                        Label2.Text = langL(24, 1)
                    ElseIf selim(nx, 1, 15) > 0 Then
                        Label2.Text = langL(369, 1)
                    Else
                        Label2.Text = ""
                    End If
                Else
                    Label2.Text = ""
                End If
            End If
        End If

        ' The drop boxes add bnr, so bracket 2 reads rows 17 onwards. A box is only updated while
        ' its winner button shows a name; otherwise it stays clear.
        If Len(C17.Text) > 0 Then
            ' A value of 9 in either row of the pair marks the win as a drop. Rows 1 and 2 of
            ' column 3 holding 0 and 9 tick Check3.
            If selim(nx, 1 + bnr, 3) = 9 OrElse selim(nx, 2 + bnr, 3) = 9 Then
                Check3.Checked = True
            Else
                Check3.Checked = False
            End If
        End If
        If Len(C18.Text) > 0 Then
            If selim(nx, 3 + bnr, 3) = 9 OrElse selim(nx, 4 + bnr, 3) = 9 Then
                Check4.Checked = True
            Else
                Check4.Checked = False
            End If
        End If
        If Len(C19.Text) > 0 Then
            If selim(nx, 5 + bnr, 3) = 9 OrElse selim(nx, 6 + bnr, 3) = 9 Then
                Check5.Checked = True
            Else
                Check5.Checked = False
            End If
        End If
        If Len(C20.Text) > 0 Then
            If selim(nx, 7 + bnr, 3) = 9 OrElse selim(nx, 8 + bnr, 3) = 9 Then
                Check6.Checked = True
            Else
                Check6.Checked = False
            End If
        End If
        If Len(C21.Text) > 0 Then
            If selim(nx, 9 + bnr, 3) = 9 OrElse selim(nx, 10 + bnr, 3) = 9 Then
                Check7.Checked = True
            Else
                Check7.Checked = False
            End If
        End If
        If Len(C22.Text) > 0 Then
            If selim(nx, 11 + bnr, 3) = 9 OrElse selim(nx, 12 + bnr, 3) = 9 Then
                Check8.Checked = True
            Else
                Check8.Checked = False
            End If
        End If
        If Len(C23.Text) > 0 Then
            If selim(nx, 13 + bnr, 3) = 9 OrElse selim(nx, 14 + bnr, 3) = 9 Then
                Check9.Checked = True
            Else
                Check9.Checked = False
            End If
        End If
        If Len(C24.Text) > 0 Then
            If selim(nx, 15 + bnr, 3) = 9 OrElse selim(nx, 16 + bnr, 3) = 9 Then
                Check10.Checked = True
            Else
                Check10.Checked = False
            End If
        End If
        If Len(C25.Text) > 0 Then
            If selim(nx, 1 + bnr, 6) = 9 OrElse selim(nx, 2 + bnr, 6) = 9 Then
                Check11.Checked = True
            Else
                Check11.Checked = False
            End If
        End If
        If Len(C26.Text) > 0 Then
            If selim(nx, 3 + bnr, 6) = 9 OrElse selim(nx, 4 + bnr, 6) = 9 Then
                Check12.Checked = True
            Else
                Check12.Checked = False
            End If
        End If
        If Len(C27.Text) > 0 Then
            If selim(nx, 5 + bnr, 6) = 9 OrElse selim(nx, 6 + bnr, 6) = 9 Then
                Check13.Checked = True
            Else
                Check13.Checked = False
            End If
        End If
        If Len(C28.Text) > 0 Then
            If selim(nx, 7 + bnr, 6) = 9 OrElse selim(nx, 8 + bnr, 6) = 9 Then
                Check14.Checked = True
            Else
                Check14.Checked = False
            End If
        End If
        If Len(C29.Text) > 0 Then
            If selim(nx, 1 + bnr, 9) = 9 OrElse selim(nx, 2 + bnr, 9) = 9 Then
                Check15.Checked = True
            Else
                Check15.Checked = False
            End If
        End If
        If Len(C30.Text) > 0 Then
            If selim(nx, 3 + bnr, 9) = 9 OrElse selim(nx, 4 + bnr, 9) = 9 Then
                Check16.Checked = True
            Else
                Check16.Checked = False
            End If
        End If
        If Len(C31.Text) > 0 Then
            If selim(nx, 1 + bnr, 12) = 9 OrElse selim(nx, 2 + bnr, 12) = 9 Then
                Check17.Checked = True
            Else
                Check17.Checked = False
            End If
        End If
        ' Drop box for the final between the brackets. It always reads rows 1 and 2 of column 15,
        ' whatever bracket is shown.
        If selimasp(nx) = 32 Then
            If selim(nx, 1, 15) = 9 OrElse selim(nx, 2, 15) = 9 Then
                Check2.Checked = True
            Else
                Check2.Checked = False
            End If
        End If

        ' Check19 is ticked when both entries of the last round for this size are seated and both
        ' of its result cells equal 1. For eight entries, rows 1 and 2 of column 8 must both be
        ' positive and column 9 must hold 1 and 1. Load hides this box above sixteen entries.
        If selimasp(nx) = 2 Then
            If selim(nx, 1, 2) > 0 AndAlso selim(nx, 2, 2) > 0 Then
                If selim(nx, 1, 3) = 1 AndAlso selim(nx, 2, 3) = 1 Then
                    Check19.Checked = True
                End If
            End If
        ElseIf selimasp(nx) = 4 Then
            If selim(nx, 1, 5) > 0 AndAlso selim(nx, 2, 5) > 0 Then
                If selim(nx, 1, 6) = 1 AndAlso selim(nx, 2, 6) = 1 Then
                    Check19.Checked = True
                End If
            End If
        ElseIf selimasp(nx) = 8 Then
            If selim(nx, 1, 8) > 0 AndAlso selim(nx, 2, 8) > 0 Then
                If selim(nx, 1, 9) = 1 AndAlso selim(nx, 2, 9) = 1 Then
                    Check19.Checked = True
                End If
            End If
        ElseIf selimasp(nx) = 16 Then
            If selim(nx, 1, 11) > 0 AndAlso selim(nx, 2, 11) > 0 Then
                If selim(nx, 1, 12) = 1 AndAlso selim(nx, 2, 12) = 1 Then
                    Check19.Checked = True
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Builds the caption for an entry index: the player name cut to 24 characters, or the team
    ''' name when the event is a team event. With country codes on, the name is cut to 18 characters
    ''' and a space plus the bracketed three-letter code is added, 18 + 1 + 5 = 24 characters. An
    ''' index of zero or less gives an empty string.
    ''' </summary>
    Private Function capi22(ByVal cap As System.Windows.Forms.Button, ByVal idx As Integer) As String
        On Error Resume Next
        Dim s As String
        If idx > 0 Then
            If FO(nx).Team = False Then
                If FO(nx).PlayerCountryCode = False Then
                    s = (Mid(Players(idx).FullName, 1, 24))
                Else
                    s = Mid(Players(idx).FullName, 1, 18) & " " & "[" + Find3Letter(Players(idx).CountryCode) & "]"
                End If
            Else
                s = (Mid(Team(idx).TeamName, 1, 24))
            End If
            capi22 = s
        Else
            capi22 = ""
        End If
    End Function
    ''' <summary>
    ''' Clears the shared reference, so code that checks it for Nothing builds a new form next time
    ''' instead of using a disposed one.
    ''' </summary>
    Private Sub frmPlayoff1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        fPlayoff1 = Nothing
    End Sub
    ''' <summary>
    ''' Goodbye acts as a shared reentry guard. While it is set this handler returns at once, and it
    ''' stays set while the companion windows are closed. The standings grid is cut to one row
    ''' before that window is closed, and only for Swiss-skin events.
    ''' </summary>
    Private Sub frmPlayoff1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If Goodbye = True Then
            Exit Sub
        End If
        Goodbye = True
        If fInfo IsNot Nothing Then
            fInfo.Close()
        End If

        If fDraftSeating IsNot Nothing Then
            fDraftSeating.Close()
        End If
        If FO(nx).SwissSkin = True Then
            If fStandings IsNot Nothing Then
                fStandings.AxMSFlexGrid1.Rows = 1
                fStandings.Close()
            End If
        End If

        Goodbye = False

    End Sub

    ''' <summary>
    ''' Order matters here. An event with no entries returns to the other playoff form. The layout
    ''' is then sized and captions translated before fyld_panel fills the bracket, and the form is
    ''' shown. Last, the seating file is checked: it is written only when it cannot be opened for
    ''' reading.
    ''' </summary>
    Private Sub frmPlayoff1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Left = 50
        Me.Text = Me.Text & " - " & FO(nx).event_name
        WOTCcertification()
        ' selimasp(nx) of 0 means no bracket exists. Execution jumps to nop, which warns and opens
        ' frmPlayoff instead.
        If selimasp(nx) = 0 Then GoTo nop
        ' The radio buttons, Label2 and Check2 exist only for the two-bracket layout above 16
        ' entries. Check19 exists only for 16 entries or fewer.
        If selimasp(nx) <= 16 Then
            RadioButton1.Visible = False
            RadioButton2.Visible = False
            Label2.Visible = False
            Check2.Visible = False
        Else
            Check19.Visible = False
        End If
        On Error Resume Next
        Me.Top = 20
        ' Short layout of 272 pixels for fewer than eight entries, or for eight without a
        ' third-place match. Otherwise 464, to make room for the lower rows. Resize then
        ' repositions the bottom controls from this height.
        If selimasp(nx) <= 8 Then
            If selimasp(nx) < 8 Then
                Me.Height = 272
            Else
                If FO(nx).POthird = False Then
                    Me.Height = 272
                Else
                    Me.Height = 464
                End If
            End If
        Else
            Me.Height = 464
        End If
        ' The empty Then branch keeps Check18 visible only for eight entries when FO(nx).Selim is
        ' False.
        If selimasp(nx) = 8 AndAlso FO(nx).Selim = False Then
        Else
            Check18.Visible = False
        End If
        ' When LV is 1 only Command3 gets a translated caption; in every other case all captions
        ' come from langL.
        If LV = 1 Then
            Command3.Text = "&" & langL(1216, 1)
        Else
            Me.Text = langL(1937, 1)
            Command1.Text = langL(652, 1)
            Command2.Text = langL(1013, 1)
            Command3.Text = langL(1216, 1)
            Command4.Text = langL(721, 1)
            Command5.Text = langL(1902, 1)
            Check2.Text = langL(1753, 1)
            Check3.Text = langL(1754, 1)
            Check4.Text = langL(1754, 1)
            Check5.Text = langL(1754, 1)
            Check6.Text = langL(1754, 1)
            Check7.Text = langL(1754, 1)
            Check8.Text = langL(1754, 1)
            Check9.Text = langL(1754, 1)
            Check10.Text = langL(1754, 1)
            Check11.Text = langL(1754, 1)
            Check12.Text = langL(1754, 1)
            Check13.Text = langL(1754, 1)
            Check14.Text = langL(1754, 1)
            Check15.Text = langL(1754, 1)
            Check16.Text = langL(1754, 1)
            Check17.Text = langL(1754, 1)
            Check19.Text = langL(1984, 1)
        End If
        ' The panel is filled before Show so the first paint already holds names. DoEvents lets
        ' that paint finish before Check18 is set and the file is touched.
        fyld_panel()
        Me.Show()
        System.Windows.Forms.Application.DoEvents()
        If selimasp(nx) = 8 Then
            If FO(nx).Selim = False Then
                ' Check18 is ticked when rows 3 and 4 of column 8 both hold entries, the same
                ' cells fyld_panel uses for the third-place contenders.
                If selim(nx, 3, 8) > 0 AndAlso selim(nx, 4, 8) > 0 Then
                    Check18.Checked = True
                End If
            End If
        End If

        ' Opening the file for Input serves as an existence test. A missing file raises an error,
        ' which jumps to nintendo and then L0 to write it. When the file exists, Exit Sub skips
        ' L1, so Command5 keeps the visibility fyld_panel gave it.
        On Error GoTo nintendo
        Dim fileno As Integer = FreeFile()
        FileOpen(fileno, swissdir + FO(nx).ident + "sepo.dat", OpenMode.Input)
        FileClose(fileno)
        Command1.Focus()
        Exit Sub
L0:
        ' Any failure while writing jumps to nowrite, which closes the file and continues at L1,
        ' so the form still finishes its setup.
        On Error GoTo nowrite
        fileno = FreeFile()
        FileOpen(fileno, swissdir + FO(nx).ident + "sepo.dat", OpenMode.Output)

        Dim pinki(4) As String
        Dim seqi As Integer()
        ' Seed for each slot, paired slot by slot. For eight entries slots 1 and 2 are seeds 1 and
        ' 8, and slots 3 and 4 are seeds 5 and 4, so paired seeds always add up to 9. Sizes other
        ' than 2, 4, 8 and 16 take the 32-entry order, where pairs add up to 33.
        Select Case selimasp(nx)
            Case 2
                seqi = New Integer() {1, 2}
            Case 4
                seqi = New Integer() {1, 4, 3, 2}
            Case 8
                seqi = New Integer() {1, 8, 5, 4, 3, 6, 7, 2}
            Case 16
                seqi = New Integer() {1, 16, 9, 8, 5, 12, 13, 4, 3, 14, 11, 6, 7, 10, 15, 2}
            Case Else
                seqi = New Integer() {1, 32, 17, 16, 8, 25, 24, 9, 5, 28, 21, 12, 13, 20, 29, 4, 3, 30, 19, 14, 11, _
                22, 27, 6, 7, 26, 23, 10, 15, 18, 31, 2}
        End Select

        ' One translated header line, then one line for each seated slot.
        Print(fileno, langL(210, 1) & vbCrLf)
        For i As Integer = 1 To selimasp(nx)
            ' Empty slots are skipped, but the seed still comes from the slot position, so the
            ' written seeds may have gaps.
            If selim(nx, i, 2) <= 0 Then Continue For
            ' seqi is zero-based while slots start at 1, hence i - 1.
            pinki(1) = seqi(i - 1).ToString
            pinki(2) = selim(nx, i, 2).ToString
            If FO(nx).Team = False Then
                If FO(nx).PlayerCountryCode = False Then
                    ' One character shorter than the button captions: 23 characters, or 17 + 1 + 5
                    ' = 23 with the country code. WriteLine writes the three fields as one
                    ' comma-separated line with the strings quoted.
                    pinki(3) = Mid(Players(selim(nx, i, 2)).FullName, 1, 23)
                Else
                    pinki(3) = Mid(Players(selim(nx, i, 2)).FullName, 1, 17) & " " & "[" + Find3Letter(Players(selim(nx, i, 2)).CountryCode) & "]"
                End If
            Else
                pinki(3) = Mid(Team(selim(nx, i, 2)).TeamName, 1, 23)
            End If
            WriteLine(fileno, pinki(1), pinki(2), pinki(3))
        Next i
        FileClose(fileno)
L1:
        ' The draft seating button appears only for an eight-entry individual event where
        ' FO(nx).kampf equals FO(nx).ar and FO(nx).Selim is False.
        If selimasp(nx) = 8 AndAlso FO(nx).kampf = FO(nx).ar AndAlso FO(nx).Team = False AndAlso FO(nx).Selim = False Then
            Command5.Visible = True
        Else
            Command5.Visible = False
        End If
        Command1.Focus()
        Exit Sub
nop:
        ' Reached when the event has no bracket. The user is warned and frmPlayoff is opened,
        ' created once as an MDI child of H1, before this form closes itself.
        System.Media.SystemSounds.Beep.Play()

        Dim msg As String = langL(220, 1) & vbCrLf & vbCrLf
        msg = msg & langL(332, 1)
        MsgBox(msg, MsgBoxStyle.Exclamation)
        If fPlayoff Is Nothing Then
            fPlayoff = New frmPlayoff
            fPlayoff.MdiParent = H1
        End If
        fPlayoff.Show()
        Me.Close()
        Exit Sub
nintendo:
        ' The read test failed. The handle is closed if FreeFile gave one, and Resume L0 goes on
        ' to write the file with error handling reset.
        If fileno > 0 Then
            FileClose(fileno)
        End If
        Resume L0
nowrite:
        ' The write failed. The partly written file is closed, and Resume L1 still sets the draft
        ' seating button and focus.
        If fileno > 0 Then
            FileClose(fileno)
        End If
        Resume L1
    End Sub

    ''' <summary>
    ''' F1 runs the help button and Escape closes the form. Setting Handled stops further processing
    ''' of the key.
    ''' </summary>
    Private Sub frmPlayoff1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            e.Handled = True
            Command2.PerformClick()
        ElseIf e.KeyCode = Keys.Escape Then
            e.Handled = True
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Keeps the bottom controls at fixed distances above the form's lower edge. At a height of 464
    ''' the buttons sit at 400, Check18 at 394, Check2 at 365, and the radio buttons at 304 and 326.
    ''' Skipped while minimized or maximized.
    ''' </summary>
    Private Sub frmPlayoff1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Normal Then
            On Error Resume Next
            Dim tval As Integer = Me.Height - 64
            Command1.Top = tval
            Command2.Top = tval
            Command3.Top = tval
            Command4.Top = tval
            Command5.Top = tval
            Label3.Top = tval
            Check18.Top = Me.Height - 70
            Check2.Top = Me.Height - 99
            RadioButton1.Top = Me.Height - 160
            RadioButton2.Top = Me.Height - 138
        End If
    End Sub
    ''' <summary>
    ''' Raises Goodbye around closing the summary form, the same guard this form's FormClosing
    ''' checks to return at once.
    ''' </summary>
    Private Sub CheckedListBox1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs)
        If fTsummary IsNot Nothing Then
            Goodbye = True
            fTsummary.Close()
            Goodbye = False
        End If
    End Sub

    ''' <summary>
    ''' Shows bracket 1. bnr goes back to 0 so the drop boxes read rows 1 to 16, and the whole panel
    ''' is rebuilt.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        If RadioButton1.Checked = True Then
            bnr = 0
            fyld_panel()
        End If
    End Sub

    ''' <summary>
    ''' Shows bracket 2. bnr of 16 makes the drop boxes read rows 17 to 32, matching the rows the
    ''' Else branch of fyld_panel shows.
    ''' </summary>
    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        If RadioButton2.Checked = True Then
            bnr = 16
            fyld_panel()
        End If
    End Sub
    ''' <summary>
    ''' The bracket buttons only display names. Each click handler here just moves focus back to the
    ''' close button.
    ''' </summary>
    Private Sub C1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C1.Click
        Command1.Focus()
    End Sub

    Private Sub C10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C10.Click
        Command1.Focus()
    End Sub

    Private Sub C11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C11.Click
        Command1.Focus()
    End Sub

    Private Sub C12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C12.Click
        Command1.Focus()
    End Sub

    Private Sub C13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C13.Click
        Command1.Focus()
    End Sub

    Private Sub C14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C14.Click
        Command1.Focus()
    End Sub

    Private Sub C15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C15.Click
        Command1.Focus()
    End Sub

    Private Sub C16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C16.Click
        Command1.Focus()
    End Sub

    Private Sub C17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C17.Click
        Command1.Focus()
    End Sub

    Private Sub C18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C18.Click
        Command1.Focus()
    End Sub

    Private Sub C19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C19.Click
        Command1.Focus()
    End Sub

    Private Sub C2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C2.Click
        Command1.Focus()
    End Sub

    Private Sub C20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C20.Click
        Command1.Focus()
    End Sub

    Private Sub C21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C21.Click
        Command1.Focus()
    End Sub

    Private Sub C22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C22.Click
        Command1.Focus()
    End Sub

    Private Sub C23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C23.Click
        Command1.Focus()
    End Sub

    Private Sub C24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C24.Click
        Command1.Focus()
    End Sub

    Private Sub C25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C25.Click
        Command1.Focus()
    End Sub

    Private Sub C26_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C26.Click
        Command1.Focus()
    End Sub

    Private Sub C27_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C27.Click
        Command1.Focus()
    End Sub

    Private Sub C28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C28.Click
        Command1.Focus()
    End Sub

    Private Sub C29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C29.Click
        Command1.Focus()
    End Sub

    Private Sub C3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C3.Click
        Command1.Focus()
    End Sub

    Private Sub C30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C30.Click
        Command1.Focus()
    End Sub

    Private Sub C31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C31.Click
        Command1.Focus()
    End Sub

    Private Sub C4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C4.Click
        Command1.Focus()
    End Sub

    Private Sub C5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C5.Click
        Command1.Focus()
    End Sub

    Private Sub C6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C6.Click
        Command1.Focus()
    End Sub

    Private Sub C7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C7.Click
        Command1.Focus()
    End Sub

    Private Sub C8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C8.Click
        Command1.Focus()
    End Sub

    Private Sub C9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C9.Click
        Command1.Focus()
    End Sub

    ''' <summary>
    ''' Closing runs FormClosing, which closes the companion windows, and then FormClosed, which
    ''' clears the shared reference.
    ''' </summary>
    Private Sub Command1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the help text in a single shared info window, an MDI child of H1. This form moves to a
    ''' left edge of 20, and the info window is placed 5 pixels to its right with the same top and
    ''' height.
    ''' </summary>
    Private Sub Command2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim cr As String = vbCrLf & vbCrLf
        If fInfo Is Nothing Then
            fInfo = New frmInfo
            fInfo.MdiParent = H1
        End If
        With fInfo
            .Top = Me.Top
            .Height = Me.Height
            Me.Left = 20
            .Left = Me.Left + Me.Width + 5
            .TextBox1.Text = langL(1458, 1)
            .TextBox1.Text &= cr & langL(1714, 1)
            .Show()
            .Focus()
        End With
    End Sub

    ''' <summary>
    ''' Printing through the shared print routine under the "PrintBrackets" job name; Command4
    ''' prints a screen snapshot instead.
    ''' </summary>
    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        PrintJob("PrintBrackets")
    End Sub

    Private Sub m_PrintDocument_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles m_PrintDocument.PrintPage
        ' Center the bitmap in the printable area of the page.
        Dim x As Integer = e.MarginBounds.X + (e.MarginBounds.Width - Me.m_PrintBitmap.Width) \ 2
        ' Vertical placement uses a quarter of the spare height, not half, so the image sits high
        ' on the page. With a margin height of 1000 and a bitmap 600 high, it starts 100 below the
        ' top margin. Integer division drops any remainder.
        Dim y As Integer = e.MarginBounds.Y + (e.MarginBounds.Height - Me.m_PrintBitmap.Height) \ 4

        ' Draw the bitmap into the printing region.
        e.Graphics.DrawImage(m_PrintBitmap, x, y)

        ' Print only one page.
        e.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Prints a snapshot of the form. The user confirms first when no printer is installed. The
    ''' command buttons are then hidden and the certification label shown, the drop boxes enabled,
    ''' and the form repainted before capture. Afterwards everything is put back.
    ''' </summary>
    Private Sub Command4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command4.Click
        If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
            Dim ronnie As MsgBoxResult = MsgBox(langL(1459, 1), vbYesNo Or vbQuestion Or vbDefaultButton2)
            If ronnie <> vbYes Then
                Exit Sub
            End If
        End If
        ' Command5's visibility depends on the event, so it is saved here and restored after
        ' printing instead of being forced on.
        Dim draftShown As Boolean = Command5.Visible
        Command1.Visible = False
        Command2.Visible = False
        Command3.Visible = False
        Command4.Visible = False
        Command5.Visible = False
        Label3.Text = WOTCcert
        Label3.Visible = True
        ' Enabled boxes paint in normal colours rather than disabled grey in the snapshot.
        ' AutoCheck stays off, so clicks still cannot change them.
        Check3.Enabled = True
        Check4.Enabled = True
        Check5.Enabled = True
        Check6.Enabled = True
        Check7.Enabled = True
        Check8.Enabled = True
        Check9.Enabled = True
        Check10.Enabled = True
        Check11.Enabled = True
        Check12.Enabled = True
        Check13.Enabled = True
        Check14.Enabled = True
        Check15.Enabled = True
        Check16.Enabled = True
        Check17.Enabled = True
        Check18.Enabled = True
        Check19.Enabled = True
        ' The snapshot copies screen pixels, so pending repaints must run first or the hidden
        ' buttons would still appear in it.
        System.Windows.Forms.Application.DoEvents()
        Try
            ' The previous snapshot and document are disposed before being replaced. Print raises
            ' PrintPage, which draws m_PrintBitmap on a single page.
            If m_PrintBitmap IsNot Nothing Then m_PrintBitmap.Dispose()
            m_PrintBitmap = GetFormImage()
            If m_PrintDocument IsNot Nothing Then m_PrintDocument.Dispose()
            m_PrintDocument = New System.Drawing.Printing.PrintDocument()
            m_PrintDocument.Print()
        Catch ex As Exception
            ' A print failure is shown as a message, and the form's normal look is still restored
            ' below.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        Label3.Visible = False
        Label3.Text = ""
        Command1.Visible = True
        Command2.Visible = True
        Command3.Visible = True
        Command4.Visible = True
        Command5.Visible = draftShown

        ' The drop boxes go back to disabled, their look on screen outside printing.
        Check3.Enabled = False
        Check4.Enabled = False
        Check5.Enabled = False
        Check6.Enabled = False
        Check7.Enabled = False
        Check8.Enabled = False
        Check9.Enabled = False
        Check10.Enabled = False
        Check11.Enabled = False
        Check12.Enabled = False
        Check13.Enabled = False
        Check14.Enabled = False
        Check15.Enabled = False
        Check16.Enabled = False
        Check17.Enabled = False
        Check18.Enabled = False
        Check19.Enabled = False
        Command1.Focus()
    End Sub

    ''' <summary>
    ''' Opens the draft seating window, created once as an MDI child of H1. It is placed 5 pixels to
    ''' the right of this form at the same top, and focus then returns here.
    ''' </summary>
    Private Sub Command5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        If fDraftSeating Is Nothing Then
            fDraftSeating = New frmDraftSeating
            fDraftSeating.MdiParent = H1
        End If
        fDraftSeating.Top = Me.Top
        fDraftSeating.Left = Me.Left + Me.Width + 5
        fDraftSeating.Show()
        Me.Focus()
    End Sub
End Class
