Option Strict Off
Option Explicit On

''' <summary>
''' The coordinator's settings (koord) kept between runs, the main window's menus for the open
''' event, and its status bar.
''' </summary>
Module ModStart
    Private Const KoordFile As String = "C:\DCIReporterUser\Koord.txt"

    Public Sub LoadCoord()
        Dim f As Integer
        If Not System.IO.File.Exists(KoordFile) Then Exit Sub
        f = FreeFile()
        Try
            FileOpen(f, KoordFile, OpenMode.Input)
            With koord
                Input(f, .lv) : Input(f, .lpColumns) : Input(f, .lpFileName) : Input(f, .Pin)
                Input(f, .Name) : Input(f, .CountryCode) : Input(f, .Region) : Input(f, .Address1)
                Input(f, .Address2) : Input(f, .City) : Input(f, .Zip) : Input(f, .TurnOrder)
                Input(f, .ConnectPriority) : Input(f, .pin_dbname) : Input(f, .BarCodeFont)
                Input(f, .ProxyServ) : Input(f, .ProxyUser)
            End With
        Catch
        End Try
        FileClose(f)
        LV = koord.lv
    End Sub

    Public Sub SaveCoord()
        Dim f As Integer = FreeFile()
        FileOpen(f, KoordFile, OpenMode.Output)
        ' A string field never set is Nothing, which WriteLine would write as an error value.
        With koord
            WriteLine(f, .lv, .lpColumns, "" & .lpFileName, .Pin, "" & .Name, "" & .CountryCode, "" & .Region, _
                      "" & .Address1, "" & .Address2, "" & .City, "" & .Zip, .TurnOrder, .ConnectPriority, _
                      "" & .pin_dbname, "" & .BarCodeFont, "" & .ProxyServ, "" & .ProxyUser)
        End With
        FileClose(f)
    End Sub

    ''' <summary>
    ''' Shows the side-event menus while side-event mode is on, else the tournament menus fitted to
    ''' the open event (nx): team, draft and elimination items only where the event has them.
    ''' </summary>
    Public Sub menu_management()
        Dim ev As Boolean = nx > 0
        With H1
            For Each m As MenuItem In New MenuItem() {.mnuFile2, .mnuEdit2, .mnuView2, .mnuPerform2, .mnuPrint2}
                m.Visible = SEActive
            Next
            For Each m As MenuItem In New MenuItem() {.mnuFile, .mnuEdit, .mnuView, .mnuPerform, .mnuPrint}
                m.Visible = Not SEActive
                m.Enabled = Not SEActive
            Next
            .mnuDCIutil.Enabled = Not SEActive
            For Each m As MenuItem In New MenuItem() {.mnuSetup, .mnuTieOptions, .mnuMultiFormat, .mnuProlong, .mnuBackUp, .mnuClose}
                m.Enabled = ev
            Next
            Dim team As Boolean = ev AndAlso FO(nx).Team
            For Each m As MenuItem In New MenuItem() {.mnuTeam, .mnuTeamMaster, .mnuTPBM, .mnuTPBT, .mnuTDSBT, .mnuTDSBP, .mnupTeamMaster, .mnupActTeams, .mnupTPBM, .mnupTPBT, .mnupTDSBT, .mnupTDSBP, .mnuSAT, .mnuOrdTeamPairing}
                m.Visible = team
            Next
            Dim draft As Boolean = ev AndAlso FO(nx).Draft
            For Each m As MenuItem In New MenuItem() {.mnuMakePods, .mnuPPC, .mnuOrdPodPair, .pmnuPlayersPod}
                m.Visible = draft
            Next
            .mnuDouble.Visible = ev AndAlso FO(nx).DoubleElim
        End With
    End Sub

    ''' <summary>
    ''' One status bar panel for each open event (strTourns), the current one first.
    ''' </summary>
    Public Sub OpdatStatusBar()
        Dim p As StatusBarPanel
        With H1.StatusBar1
            .Panels.Clear()
            nTourns = 0
            For i As Integer = 1 To MaxTourns
                If Len(strTourns(i)) = 4 Then
                    nTourns += 1
                    p = New StatusBarPanel()
                    p.AutoSize = StatusBarPanelAutoSize.Contents
                    p.Text = FO(i).event_name & " " & strTourns(i)
                    If i = nx Then .Panels.Insert(0, p) Else .Panels.Add(p)
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Draws langL(id, 1) in the given colours into JPdir & id & ".jpg", the picture that the
    ''' grids show in place of a text the grid cannot draw (Japanese, Chinese).
    ''' </summary>
    Public Sub MBCSjdraw(ByVal id As Integer, ByVal foreColor As Color, ByVal backColor As Color)
        Dim text As String = langL(id, 1)
        Dim font As Font = Control.DefaultFont
        Dim size As Size = TextRenderer.MeasureText(text, font)
        Using bmp As New Bitmap(Math.Max(size.Width, 1), Math.Max(size.Height, 1))
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(backColor)
                TextRenderer.DrawText(g, text, font, New Point(0, 0), foreColor, backColor)
            End Using
            bmp.Save(JPdir & id & ".jpg", Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

    ''' <summary>
    ''' A copy of the picture in the file, which is let go at once, so MBCSjdraw can write the file
    ''' again when a grid is filled the next time.
    ''' </summary>
    Public Function LoadHeadingImage(ByVal path As String) As Image
        Using img As Image = Image.FromFile(path)
            Return New Bitmap(img)
        End Using
    End Function
End Module
