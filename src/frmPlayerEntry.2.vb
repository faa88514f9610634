' Prepares the form for the event held in FO(nx): it sizes the window, builds the header rows of
' two MSFlexGrid controls, sets control captions from langL entries, and shows, hides or limits
' input fields according to that event's flags and UserConfig. Header cells hold either langL text
' or, when MBCS is set, a picture that MBCSjdraw and LoadHeadingImage supply for the same entry
' number. Only after both grids have headers does setup call Count_Players, FyldAX2 (only under
' its own conditions), FyldAX1, UpdateCounters and spil_farver, in that order. Button2 stays
' disabled and fmstart stays True from the start of setup until those calls finish. Setup also
' writes back to shared state: FO(nx).tmax when it is 0, and koord.pin_dbname when its file is
' missing.
Partial Public Class frmPlayerEntry
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True on entry to Spillere_Load and False as its last step, so it is True only while
    ''' setup is running.
    ''' </summary>
    Private fmstart As Boolean
    ''' <summary>
    ''' Decided once in Spillere_Load. When True, grid column 0 and the form are both made wider to
    ''' make room.
    ''' </summary>
    Private UseRatings As Boolean
    ''' <summary>
    ''' gfc and gbc are set to the system control text and background colours just before the MBCS
    ''' headings are drawn, and are passed to each MBCSjdraw call.
    ''' </summary>
    Dim gfc As Color
    Dim gbc As Color

    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents AxMSFlexGrid1 As AxMSFlexGridLib.AxMSFlexGrid
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button19 As System.Windows.Forms.Button

    ''' <summary>
    ''' Every visibility change below hides, disables or fills controls, apart from Label17,
    ''' CheckBox3 and CheckBox7. Later checks can therefore hide a control that an earlier one left
    ''' alone, but cannot show it again.
    ''' </summary>
    Private Sub Spillere_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pcnt As Integer
        fmstart = True
        Me.Text = Me.Text + " - " + FO(nx).event_name
        Me.Width = 860
        ' Height is 70% of the bounds of the screen the form is on, truncated by Int. For example,
        ' a 1080-pixel screen gives Int(756.0) = 756.
        Me.Height = Int(Screen.GetBounds(Me).Height * 0.7)
        Me.Top = 100 : Me.Left = 50
        ' The form is shown before any grid is set up. Each grid's Redraw is turned off while its
        ' header is built, and DoEvents is called later on, so a visible form can process messages
        ' mid-setup.
        Me.Show()
        ' For example, RatingsActive(format) True on an ordinary event gives UseRatings True. The
        ' same event with tWorld or ZeroRoundEvent set gives False, whatever UserConfig.UseRatings
        ' says.
        If (RatingsActive(FO(nx).format) OrElse UserConfig.UseRatings) AndAlso Not FO(nx).tWorld AndAlso Not FO(nx).ZeroRoundEvent Then
            UseRatings = True
            Me.Width = 940
            ' Label17 is shown only when ratings are used and program is 0. Otherwise it keeps its
            ' earlier visibility, and it is hidden when ratings are off.
            If FO(nx).program = 0 Then Label17.Visible = True
        Else
            UseRatings = False
            Label17.Visible = False
        End If
        With AxMSFlexGrid1
            ' Painting is held off until Redraw is set back to True after the header row is
            ' filled, so the column and caption changes appear at once.
            .Redraw = False
            .ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            .ScrollTrack = True
            .AllowBigSelection = True
            .AllowUserResizing = MSFlexGridLib.AllowUserResizeSettings.flexResizeColumns
            .SelectionMode = MSFlexGridLib.SelectionModeSettings.flexSelectionByRow
            .HighLight = MSFlexGridLib.HighLightSettings.flexHighlightAlways
            ' Row 0 is the single fixed header row, so the grid starts with 24 data rows. There
            ' are no fixed columns, so every column scrolls and can be selected by row.
            .Rows = 25 : .Cols = 7 : .FixedRows = 1 : .FixedCols = 0

            ' MSFlexGrid widths are in twips. Going from 2100 to 3300 adds 1200 twips, which is 80
            ' pixels at 15 twips per pixel (96 DPI). That matches the 860 to 940 form widening
            ' made when ratings are used.
            If Not UseRatings Then
                .ColWidth(0) = 2100
            Else
                .ColWidth(0) = 3300
            End If
            ' Column 6 is 10 twips wide, so it takes almost no screen space.
            .ColWidth(1) = 500 : .ColWidth(2) = 1100 : .ColWidth(3) = 600 : .ColWidth(4) = 600 : .ColWidth(5) = 1200 : .ColWidth(6) = 10
            .FixedAlignment(1) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(2) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(3) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(4) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(5) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(1) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(2) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
            .ColAlignment(3) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(4) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            ' With MBCS set, column 5 data keeps the grid's default alignment in this grid. The
            ' second grid centres it in both modes.
            If Not MBCS Then .ColAlignment(5) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter

            ' Text, CellPicture and CellPictureAlignment act on the current cell. Each later .Col
            ' assignment moves the target along header row 0.
            .Row = 0 : .Col = 0
            If Not MBCS Then
                .Text = langL(34, 1) : .Col = 1 : .Text = "#"
                .Col = 2 : .Text = langL(44, 1)
                ' Team events take 780 in column 3 and 1273 in column 4. Otherwise column 3 is 780
                ' for tWorld, "Clan" for Clan, 501 for ProFlag, else 1327, and column 4 is 832 for
                ' tWorld, 1273 for DoubleElim, else 35.
                If Not FO(nx).Team Then
                    .Col = 3
                    If Not FO(nx).tWorld Then
                        If Not FO(nx).Clan Then
                            If FO(nx).ProFlag Then
                                .Text = langL(501, 1)
                            Else
                                .Text = langL(1327, 1)
                            End If
                        Else
                            .Text = "Clan"
                        End If
                    Else
                        .Text = langL(780, 1)
                    End If
                    .Col = 4
                    If Not FO(nx).tWorld Then
                        If Not FO(nx).DoubleElim Then
                            .Text = langL(35, 1)
                        Else
                            .Text = langL(1273, 1)
                        End If
                    Else
                        .Text = langL(832, 1)
                    End If
                Else
                    .Col = 3
                    .Text = langL(780, 1)
                    .Col = 4
                    .Text = langL(1273, 1)
                End If
                .Col = 5
                .Text = langL(699, 1)
            Else
                ' In the MBCS branch, headers are pictures. Column 1 keeps plain "#" text, and
                ' Clan events get plain "Clan" text in column 3.
                gfc = SystemColors.ControlText
                gbc = SystemColors.Control
                ' MBCSjdraw must run before LoadHeadingImage for the same number, because that loads
                ' JPdir & "<number>.jpg". LoadHeadingImage throws if that file does not exist.
                MBCSjdraw(34, gfc, gbc)
                .CellPicture = LoadHeadingImage(JPdir & "34.jpg")
                .Col = 1 : .Text = "#"
                .Col = 2
                MBCSjdraw(44, gfc, gbc)
                .CellPicture = LoadHeadingImage(JPdir & "44.jpg")
                .Col = 3
                If Not FO(nx).Team Then
                    ' tWorld is not checked on this MBCS path, so a tWorld event gets the
                    ' ProFlag/1327 heading and the 35/1273 heading here instead of 780 and 832.
                    If Not FO(nx).Clan Then
                        If FO(nx).ProFlag Then
                            MBCSjdraw(501, gfc, gbc)
                            .CellPicture = LoadHeadingImage(JPdir & "501.jpg")
                        Else
                            MBCSjdraw(1327, gfc, gbc)
                            .CellPicture = LoadHeadingImage(JPdir & "1327.jpg")
                        End If
                    Else
                        .Text = "Clan"
                    End If
                    .Col = 4
                    If Not FO(nx).DoubleElim Then
                        MBCSjdraw(35, gfc, gbc)
                        ' Only the column 4 picture is given explicit centre alignment. The other
                        ' header pictures use the grid's current picture alignment.
                        .CellPictureAlignment = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                        .CellPicture = LoadHeadingImage(JPdir & "35.jpg")
                    Else
                        MBCSjdraw(1273, gfc, gbc)
                        .CellPictureAlignment = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                        .CellPicture = LoadHeadingImage(JPdir & "1273.jpg")
                    End If
                Else
                    .Col = 3
                    MBCSjdraw(780, gfc, gbc)
                    .CellPicture = LoadHeadingImage(JPdir & "780.jpg")
                    .Col = 4
                    MBCSjdraw(1273, gfc, gbc)
                    .CellPicture = LoadHeadingImage(JPdir & "1273.jpg")
                End If
                .Col = 5
                MBCSjdraw(699, gfc, gbc)
                .CellPicture = LoadHeadingImage(JPdir & "699.jpg")
            End If
            .Redraw = True
        End With

        ' The second grid copies the first grid's settings and widths but starts with 20 rows (19
        ' data rows). Its header has no Team branch.
        With AxMSFlexGrid2
            .Redraw = False
            .ScrollBars = MSFlexGridLib.ScrollBarsSettings.flexScrollBarVertical
            .ScrollTrack = True
            .AllowBigSelection = True
            .AllowUserResizing = MSFlexGridLib.AllowUserResizeSettings.flexResizeColumns
            .SelectionMode = MSFlexGridLib.SelectionModeSettings.flexSelectionByRow
            .HighLight = MSFlexGridLib.HighLightSettings.flexHighlightAlways
            .Rows = 20 : .Cols = 7 : .FixedRows = 1 : .FixedCols = 0
            If Not UseRatings Then
                .ColWidth(0) = 2100
            Else
                .ColWidth(0) = 3300
            End If
            .ColWidth(1) = 500 : .ColWidth(2) = 1100 : .ColWidth(3) = 600 : .ColWidth(4) = 600 : .ColWidth(5) = 1200 : .ColWidth(6) = 10
            .FixedAlignment(1) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(2) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(3) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(4) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .FixedAlignment(5) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(1) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(2) = MSFlexGridLib.AlignmentSettings.flexAlignRightCenter
            .ColAlignment(3) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(4) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .ColAlignment(5) = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
            .Row = 0 : .Col = 0
            If Not MBCS Then
                .Col = 0 : .Text = langL(34, 1) : .Col = 1 : .Text = "#"
                .Col = 2 : .Text = langL(44, 1)
                ' Unlike the first grid, a team event here still gets the individual headings in
                ' columns 3 and 4.
                .Col = 3
                If Not FO(nx).tWorld Then
                    If Not FO(nx).Clan Then
                        If FO(nx).ProFlag Then
                            .Text = langL(501, 1)
                        Else
                            .Text = langL(1327, 1)
                        End If
                    Else
                        .Text = "Clan"
                    End If
                Else
                    .Text = langL(780, 1)
                End If
                .Col = 4
                If Not FO(nx).tWorld Then
                    If Not FO(nx).DoubleElim Then
                        .Text = langL(35, 1)
                    Else
                        .Text = langL(1273, 1)
                    End If
                Else
                    .Text = langL(832, 1)
                End If
                .Col = 5
                .Text = langL(699, 1)
            Else
                gfc = SystemColors.ControlText
                gbc = SystemColors.Control
                MBCSjdraw(34, gfc, gbc)
                .CellPicture = LoadHeadingImage(JPdir & "34.jpg")
                .Col = 1 : .Text = "#"
                .Col = 2
                MBCSjdraw(44, gfc, gbc)
                .CellPicture = LoadHeadingImage(JPdir & "44.jpg")
                .Col = 3
                If Not FO(nx).Clan Then
                    If FO(nx).ProFlag Then
                        MBCSjdraw(501, gfc, gbc)
                        .CellPicture = LoadHeadingImage(JPdir & "501.jpg")
                    Else
                        MBCSjdraw(1327, gfc, gbc)
                        .CellPicture = LoadHeadingImage(JPdir & "1327.jpg")
                    End If
                Else
                    .Text = "Clan"
                End If
                .Col = 4
                If Not FO(nx).DoubleElim Then
                    MBCSjdraw(35, gfc, gbc)
                    .CellPictureAlignment = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                    .CellPicture = LoadHeadingImage(JPdir & "35.jpg")
                Else
                    MBCSjdraw(1273, gfc, gbc)
                    .CellPictureAlignment = MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter
                    .CellPicture = LoadHeadingImage(JPdir & "1273.jpg")
                End If
                .Col = 5
                MBCSjdraw(699, gfc, gbc)
                .CellPicture = LoadHeadingImage(JPdir & "699.jpg")
            End If
            .Redraw = True
        End With

        ' Runs only after both grid headers exist, and before any caption or visibility changes.
        Count_Players()
        ' Button2 stays disabled until both grids are filled and spil_farver has run. DoEvents
        ' calls later in setup can process clicks in the meantime.
        Button2.Enabled = False : Button12.Text = langL(890, 1)
        CheckBox1.Text = langL(1991, 1)
        ' A name of length 0 or 1 counts as no database. Setting it to a single space below
        ' therefore makes later checks, including the one in the LV block, treat it as absent.
        If Len(koord.pin_dbname) > 1 Then
            If System.IO.File.Exists(koord.pin_dbname) Then
                Label1.Text = langL(892, 1) : Label1.Visible = True
                ' Button12 shows caption 890 while kampf is 0 and caption 398 otherwise. This is
                ' only when the database file exists.
                If FO(nx).kampf = 0 Then Button12.Text = langL(890, 1) Else Button12.Text = langL(398, 1)
            Else
                If lasp > 0 Then
                    ' A configured path whose file is missing is reset to " ". Label1 then shows
                    ' 1504 if lasp is above 0, or is hidden if not.
                    koord.pin_dbname = " " : Label1.Text = langL(1504, 1) : Label1.Visible = True
                Else
                    koord.pin_dbname = " " : Label1.Visible = False
                End If
            End If
        Else
            ' With no database name, Label1 depends only on lasp: caption 1504 and visible when
            ' lasp > 0, hidden otherwise.
            If lasp > 0 Then
                Label1.Text = langL(1504, 1) : Label1.Visible = True
            Else
                Label1.Visible = False
            End If
        End If

        If Not FO(nx).JSS Then
            Label4.Text = " " & langL(902, 1)
        Else
            Label4.Text = " " & langL(507, 1)
        End If

        Label9.Text = " " & langL(1663, 1)

        ' When LV is above 1, the title is replaced by caption 684, so the event name appended
        ' earlier no longer appears in it.
        If LV > 1 Then
            Me.Text = langL(684, 1)
            RadioButton1.Text = langL(690, 1)
            RadioButton2.Text = langL(691, 1)
            RadioButton3.Text = langL(692, 1)
            RadioButton4.Text = langL(688, 1)
            RadioButton5.Text = langL(687, 1)
            RadioButton6.Text = langL(689, 1)
            RadioButton7.Text = langL(1276, 1)
            CheckBox2.Text = langL(686, 1)
            CheckBox3.Text = langL(1655, 1)
            CheckBox5.Text = langL(891, 1)
            ' This runs after the database check, so caption 892 is set again only when the
            ' database file is in use. Its visibility is not changed here.
            If Len(koord.pin_dbname) > 1 AndAlso System.IO.File.Exists(koord.pin_dbname) Then Label1.Text = langL(892, 1)
            Label3.Text = langL(695, 1)
            Label5.Text = langL(698, 1)
            Label6.Text = langL(697, 1)
            Label7.Text = langL(1277, 1)
            Label8.Text = langL(685, 1)
            ' Label11 takes caption 1954 for manual events and 1222 otherwise. The manual branch
            ' further down sets 1954 again, whatever LV is.
            If Not FO(nx).Manual Then Label11.Text = langL(1222, 1) Else Label11.Text = langL(1954, 1)
            Label10.Text = " " & langL(980, 1)
            Label13.Text = " " & langL(979, 1)
            Label17.Text = langL(1605, 1)
            Label18.Text = langL(342, 1)
            Button1.Text = langL(655, 1) : Button2.Text = langL(652, 1)
            Button7.Text = langL(1013, 1) : Button11.Text = langL(1541, 1)
            Button14.Text = langL(796, 1) : Button15.Text = langL(887, 1)
            Button19.Text = langL(272, 1)
        End If
        ' Label12 and Label14 get their captions whatever LV is.
        Label12.Text = " " & langL(337, 1)

        ' Without pc, the Button3–Button5 group, Label18 and Button11 are hidden. CheckBox5 and
        ' Button12 are hidden too unless the event is Selim.
        If Not FO(nx).pc Then
            If Not FO(nx).pc Then
                Button11.Visible = False
                If Not FO(nx).Selim Then
                    CheckBox5.Visible = False
                    Button12.Visible = False
                End If
            End If
            Button3.Visible = False
            Button4.Visible = False
            Button5.Visible = False
            Label18.Visible = False
        End If
        ' Button14 is hidden for program above 0 or for team events. The PreRegistration and
        ' client checks further down can also hide it.
        If FO(nx).program > 0 OrElse FO(nx).Team Then
            Button14.Visible = False
        End If

        Label14.Text = " " & langL(44, 1)

        ' With AdjudicatedScoring, CheckBox5 is hidden even when the pc/Selim rule above would
        ' keep it.
        If FO(nx).AdjudicatedScoring Then CheckBox5.Visible = False
        ' A zero-round event hides the entry option buttons, the byes pair (Label16/TextBox9), the
        ' Label15/TextBox4 pair, Button3–Button5, Button14 and the pre-registration check boxes.
        If FO(nx).ZeroRoundEvent Then
            RadioButton3.Visible = False
            RadioButton5.Visible = False
            RadioButton6.Visible = False
            RadioButton7.Visible = False
            RadioButton8.Visible = False
            TextBox4.Visible = False
            Label15.Visible = False
            TextBox9.Visible = False
            Label16.Visible = False
            Button3.Visible = False : Button4.Visible = False
            Button5.Visible = False : Button14.Visible = False
            Label18.Visible = False
            CheckBox1.Visible = False
            CheckBox3.Visible = False
        Else
            ' For Draft events, TextBox9 is forced to "0" before it is hidden, so a hidden field
            ' never holds a stale value.
            If FO(nx).Draft Then
                Label16.Visible = False
                TextBox9.Text = "0"
                TextBox9.Visible = False
            End If
        End If
        ' The chain takes the first match: Team, then BoardGame, then Manual, then AgeGroup, then
        ' Clan, then SwissSpreadCode, then DoubleElim. For example, an event with both AgeGroup
        ' and Clan gets caption 1576 and MaxLength 1.
        If FO(nx).Team Then
            Label15.Text = " " & langL(777, 1)
        Else
            If FO(nx).BoardGame Then
                Label16.Visible = False
                TextBox9.Text = "0"
                TextBox9.Visible = False
            Else
                ' Manual events hide the country, byes, Label15/TextBox4 and Button3–Button5
                ' groups, plus Label1.
                If FO(nx).Manual Then
                    Label4.Visible = False
                    TextBox11.Visible = False
                    Label16.Visible = False
                    TextBox9.Visible = False
                    Label1.Visible = False
                    TextBox4.Visible = False
                    Label15.Visible = False
                    Label18.Visible = False
                    Button3.Visible = False
                    Button4.Visible = False
                    Button5.Visible = False
                    Label11.Text = langL(1954, 1)
                Else
                    If FO(nx).AgeGroup Then
                        Label15.Text = " " & langL(1576, 1)
                        TextBox4.MaxLength = 1
                    Else
                        If FO(nx).Clan Then 'overrides
                            Label15.Text = " Clan"
                            TextBox4.MaxLength = 4
                        Else
                            If FO(nx).SwissSpreadCode Then
                                TextBox4.MaxLength = 4
                                If Not FO(nx).tWorld Then
                                    Label15.Text = " " & langL(1272, 1)
                                    If Not FO(nx).Draft Then TextBox4.MaxLength = 4
                                Else
                                    ' tWorld with SwissSpreadCode shows a fixed " Team Code"
                                    ' caption and leaves TextBox9 visible but disabled.
                                    Label15.Text = " Team Code" : TextBox9.Enabled = False
                                End If
                            Else
                                If FO(nx).DoubleElim Then
                                    TextBox4.MaxLength = 3
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' The Label15/TextBox4 pair stays only when at least one of the six flags is set. For
        ' example, an event with all six False hides it here, whatever the chain above set.
        If Not FO(nx).Team AndAlso Not FO(nx).SwissSpreadCode AndAlso Not FO(nx).Clan AndAlso Not FO(nx).AgeGroup AndAlso Not FO(nx).tWorld AndAlso Not FO(nx).DoubleElim Then
            Label15.Visible = False : TextBox4.Visible = False
        End If

        ' Double elimination relabels Label16 with 1273 and hides the Label15/TextBox4 pair,
        ' overriding the MaxLength 3 branch above. Team events relabel Label16 the same way and
        ' hide the country pair.
        If Not FO(nx).Team Then
            If Not FO(nx).DoubleElim Then
                Label16.Text = " " & langL(389, 1)
            Else
                Label16.Text = " " & langL(1273, 1)
                Label15.Visible = False : TextBox4.Visible = False
            End If
        Else
            Label4.Visible = False
            TextBox11.Visible = False
            Label16.Text = " " & langL(1273, 1)
        End If
        ' CheckBox7 is shown only for program 0, non-team events with UserConfig.DCIutilities set.
        If FO(nx).program = 0 AndAlso UserConfig.DCIutilities AndAlso Not FO(nx).Team Then CheckBox7.Visible = True
        ' Without PlayerCountryCode, the Label4/TextBox11 pair is hidden whatever the JSS caption
        ' choice set earlier.
        If Not FO(nx).PlayerCountryCode Then
            Label4.Visible = False
            TextBox11.Visible = False
        End If
        ' Selim events lose RadioButton7 and RadioButton8, and TextBox9 is locked at "0".
        If FO(nx).Selim Then
            RadioButton7.Visible = False : RadioButton8.Visible = False
            TextBox9.Text = "0" : TextBox9.Enabled = False
        End If
        ' A tmax of 0 means unset. It is replaced in FO(nx) itself with MaxPlayers, and that value
        ' is shown in TextBox7 further down.
        If FO(nx).tmax = 0 Then FO(nx).tmax = MaxPlayers
        TextBox1.Text = "" : TextBox2.Text = "" : TextBox10.Text = "" : TextBox3.Text = ""
        ' TextBox12 stays visible only for non-team ProFlag events, which are also the only ones
        ' where it is given "0".
        If Not FO(nx).ProFlag OrElse FO(nx).Team Then
            Label9.Visible = False : TextBox12.Visible = False
        End If
        If FO(nx).Team Then
            TextBox4.Text = ""
        ElseIf FO(nx).ProFlag AndAlso Not FO(nx).Team Then
            TextBox12.Text = "0"
        End If
        ' TextBox9 starts at "0" for individual events and "1" for team events. pcnt starts at 0
        ' or 1 to match.
        If Not FO(nx).Team Then
            TextBox9.Text = "0" : pcnt = 0
        Else
            TextBox4.MaxLength = 4
            TextBox9.Text = "1" : pcnt = 1
        End If
        ' pcnt ends as 1 for Team, Prolong, Selim or Draft events, or when UserConfig.AwardedByes
        ' is off. For example, an individual event with AwardedByes on and none of those flags
        ' keeps pcnt 0.
        If (FO(nx).Prolong OrElse FO(nx).Selim OrElse FO(nx).Draft) Then pcnt = 1
        ' The empty branch means the byes pair (Label16/TextBox9) is kept only for team events or
        ' when UserConfig.AwardedByes is on.
        If FO(nx).Team OrElse UserConfig.AwardedByes Then
        Else
            Label16.Visible = False
            TextBox9.Visible = False
            pcnt = 1
        End If
        ' Setup never shows Button3–Button5 again, so they keep their visibility only when pcnt is
        ' 0. They must also survive the pc, zero-round, manual and client checks.
        If pcnt = 1 Then
            Button3.Visible = False : Button4.Visible = False
            Button5.Visible = False : Label18.Visible = False
        End If
        ' Lets queued messages run before the optional FyldAX2 fill.
        System.Windows.Forms.Application.DoEvents()
        ' The second grid is filled only for kampf 0 with UserConfig.PreRegistration on and no
        ' zero round. Otherwise it keeps just its header.
        If FO(nx).kampf = 0 AndAlso UserConfig.PreRegistration AndAlso Not FO(nx).ZeroRoundEvent Then
            FyldAX2()
        End If

        If Not FO(nx).ZeroRoundEvent Then
            ' CheckBox3 is shown only for non-team, program 0 events with pre-registration on and
            ' PreRegistered(nx) above 0.
            If UserConfig.PreRegistration AndAlso (PreRegistered(nx) > 0) AndAlso FO(nx).program = 0 AndAlso Not FO(nx).Team Then
                CheckBox3.Visible = True
            Else
                CheckBox3.Visible = False
            End If
        End If
        FyldAX1()
        UpdateCounters()
        ' After FyldAX1 and UpdateCounters, CheckBox3 is set again from PreRegistered(nx) as it
        ' stands at that point.
        If FO(nx).program = 0 AndAlso Not FO(nx).ZeroRoundEvent Then
            If UserConfig.PreRegistration Then
                If PreRegistered(nx) > 0 Then CheckBox3.Visible = True Else CheckBox3.Visible = False
            End If
            System.Windows.Forms.Application.DoEvents()
        Else
            ' For program above 0, CheckBox3, TextBox8 and Label8 are hidden, and Label6 switches
            ' to caption 385.
            If FO(nx).program > 0 AndAlso Not FO(nx).ZeroRoundEvent Then
                CheckBox3.Visible = False : TextBox8.Visible = False
                Label6.Text = langL(385, 1)
                Label8.Visible = False
            End If
        End If

        ' Shows tmax after any 0 has been replaced with MaxPlayers.
        TextBox7.Text = FO(nx).tmax.ToString

        ' Re-enabled only after both fills, UpdateCounters and spil_farver have run.
        Button2.Enabled = True
        spil_farver()

        Me.Cursor = System.Windows.Forms.Cursors.Default
        If Not FO(nx).Team Then
            ' TextBox1 was cleared earlier, so it stays empty unless kampf is 0. For example,
            ' asp(nx) = 12 fills in "13".
            If FO(nx).kampf = 0 Then TextBox1.Text = (asp(nx) + 1).ToString
            If FO(nx).program > 0 Then RadioButton1.Checked = True
        Else
            TextBox1.Text = "" : RadioButton1.Checked = True
        End If
        ' Without pre-registration, its controls are hidden here whatever earlier checks decided,
        ' including CheckBox3 after it was set from PreRegistered.
        If Not UserConfig.PreRegistration Then
            RadioButton5.Visible = False : RadioButton6.Visible = False
            CheckBox1.Visible = False : CheckBox3.Visible = False
            Button14.Visible = False
            TextBox5.Visible = False : Label5.Visible = False
        End If
        ' A client in client-server mode keeps only RadioButton1 and RadioButton4 enabled among
        ' the entry options, and loses Button3–Button5, Button14 and Label18.
        If swClientServer Then
            If swClient Then
                RadioButton2.Enabled = False : RadioButton3.Enabled = False
                RadioButton5.Enabled = False : RadioButton6.Enabled = False
                RadioButton7.Enabled = False : RadioButton8.Enabled = False
                Button14.Visible = False : Button14.Enabled = False
                Button3.Visible = False : Button3.Enabled = False
                Button4.Visible = False : Button4.Enabled = False
                Button5.Visible = False : Button5.Enabled = False
                Label18.Visible = False
            End If
        End If
        ' For manual events, an existing fManual window is focused if it is in the Normal state,
        ' messages are processed, and then it is closed.
        If FO(nx).Manual Then
            If Not fManual Is Nothing Then
                If fManual.WindowState = FormWindowState.Normal Then fManual.Focus()
                System.Windows.Forms.Application.DoEvents()
                fManual.Close()
            End If
        End If

        ' fmstart is cleared only as the last step, once every control is in its final state.
        Me.Focus()
        fmstart = False
    End Sub
End Class
