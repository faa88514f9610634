Option Strict Off
Option Explicit On
''' <summary>
''' This module fills the read-me window with the release history and loads the help topics into
''' ReadMeL. All text is built from string literals at run time, and nothing is read from files.
''' </summary>
Module ModReadMe
	
	''' <summary>
	''' V1 is a single line break. It is used where one entry follows another with no blank line
	''' between them.
	''' </summary>
	Const V1 As String = vbCrLf
    ''' <summary>
    ''' V2 is two line breaks, giving one blank line. It separates sections and comes before each
    ''' release heading in the history.
    ''' </summary>
    Const V2 As String = vbCrLf & vbCrLf
	
	
	''' <summary>
	''' Opens the history window inside the MDI parent and fills its RichTextBox with the release
	''' notes. The text is rebuilt in full on every call.
	''' </summary>
	Public Sub HistoryBeta()
		
		
        ' Any window already referenced is closed before the history is shown, so each call
        ' rebuilds the text from scratch. Close does not itself set fReadMe to Nothing, so whether
        ' the New branch below runs after this depends on how the form clears the reference.
        If Not fReadMe Is Nothing Then fReadMe.Close()
		' This test runs after the optional Close above and chooses between building a fresh
		' frmReadMeW and reusing the instance still held in fReadMe. Only a Nothing reference
		' leads to construction. Any reference that is still set after Close is therefore reused
		' as it stands, together with its existing parent and state.
		If fReadMe Is Nothing Then
			' The new form is stored in fReadMe before anything else uses it. Every later line in
			' this routine works through that same reference, and so does the Close at the top of
			' the next call.
			fReadMe = New frmReadMeW
			' The MDI parent is set only when a new instance is created here. An instance kept
			' from earlier keeps the parent it already had.
			fReadMe.MdiParent = H1
		End If
		' The window is shown before its caption and text are set, so it appears briefly with its
		' design-time content. The assignments below still take effect because the control exists
		' once the form is created.
		fReadMe.Show()
		' Assigning the form's own Text sets the window caption, not the RichTextBox content. It
		' runs on every call, so a caption changed elsewhere while the window was open is reset to
		' this fixed title here.
		fReadMe.Text = "History"

        ' Every &= reads the whole Text of the RichTextBox and writes it back, so the cost grows
        ' with each appended entry. Any plain-text formatting applied between these lines would be
        ' lost on the next assignment.
        With fReadMe.RichTextBox1
            ' This is the only plain assignment in the block and must stay first. It replaces
            ' whatever text the control held, so calling the routine twice never duplicates the
            ' history. Every later line uses &= and appends.
            .Text = V2 & Space(25) & "Release 1.0.11 feedback, updates included in 1.0.12"
            ' Each dated entry follows one pattern: two line breaks, a heading line with the date
            ' and a contributor in parentheses, one vbCrLf, and then the items. Traced after the
            ' release heading, which has no line break of its own, the first vbCrLf ends the
            ' heading line and the second leaves exactly one blank line. This entry has a single
            ' item with no leading dash.
            .Text &= vbCrLf & vbCrLf & "2006-09-05 (Pierre)" & vbCrLf & "Upload, XML, Double Elimination: Formal error."
            ' Each item is one long literal with no internal breaks. When the RichTextBox wraps
            ' words, it folds the item at display time. Entries within a release run from the
            ' newest date to the oldest, which is why this entry sits below the one above it.
            .Text &= vbCrLf & vbCrLf & "2006-09-01 (Pierre)" & vbCrLf & "- Playoff Pairing screen, 8 players: Should only offer randomized seating in games with the Draft Pod Pairing switch set. Manually re-ordered brackets were not fully saved."
            ' Two items in one entry are joined by a single vbCrLf, so no blank line appears
            ' between them. This differs from the two breaks that open every entry. To add an item
            ' for the same date, append vbCrLf and the new text inside this same expression,
            ' before the next &= statement begins.
            .Text &= vbCrLf & vbCrLf & "2006-08-31 (Pierre)" & vbCrLf & "- Setup and Install: End User License Agreement added." & vbCrLf & "- On application startup, the MELVATIA Number Database Connection screen is no longer auto activated if a valid path to the database is not registered for the user. The reason is that new users often open MELVATIA Reporter for the first times without having downloaded any pin.mdb"
            ' The backslash in the folder path needs no escaping, because a VB string literal
            ' treats only a doubled quote as special. The text is displayed exactly as written,
            ' and this routine never reads it back or parses it.
            .Text &= vbCrLf & vbCrLf & "2006-08-30 (Pierre)" & vbCrLf & "- The default path for the pin database has been changed to C:\MELVATIAReporterUser, but any folder may still be used according to user preferences. There is no longer any hard coded default pin database name for this version of the software." & vbCrLf & "- Upload XML generation: Type for Tournament Manager changed to PA"
            ' Release headings start with V2 and 25 spaces, which sets them apart from the dated
            ' entries. Entries use vbCrLf & vbCrLf, the same two line breaks as V2, but carry no
            ' indent. Releases are listed newest first, so a new release belongs above the heading
            ' on the first line.
            .Text &= V2 & Space(25) & "Release 1.0.10 feedback, updates included in 1.0.11"
            ' This is the first entry under the second release heading, so it opens with the same
            ' two breaks as the top entry. The heading's missing trailing break and this leading
            ' vbCrLf & vbCrLf together produce one blank line between the indented title and the
            ' date line.
            .Text &= vbCrLf & vbCrLf & "2006-08-29 (Pierre)" & vbCrLf & "- Setup screen: Only statures included in Stature.txt are visibly represented by their corresponding Control." & vbCrLf & "- Setup and Install: The C:\MELVATIAReporterUser folder is created if not present. A shortcut to C:\MELVATIAReporterUser is saved to the application folder."
            ' The "<>" inside the first item is ordinary text. Assigning to Text stores plain
            ' characters and does not interpret markup, so the symbols appear as typed. The same
            ' holds for any angle brackets or tags placed in these literals.
            .Text &= vbCrLf & vbCrLf & "2006-08-28 (Pierre)" & vbCrLf & "- View Players screen: The Refresh button did not work if previous grid sort column <> 0." & vbCrLf & "- Localization: Support for Greek added."
            ' V2 is used here and vbCrLf & vbCrLf in the entries, but both give the same two
            ' breaks. Only the Space(25) indent visually separates a heading from a dated entry.
            ' Changing the indent means editing every heading line individually, because no
            ' constant holds the 25.
            .Text &= V2 & Space(25) & "Release 1.0.9 feedback, updates included in 1.0.10"
            ' This is the last dated expression before the undated group that follows. Any new
            ' item for this date must go inside this expression, before the group is appended.
            ' Otherwise it would appear under "Side Events:" and read as part of that group.
            .Text &= vbCrLf & vbCrLf & "2006-08-24 (Pierre)" & vbCrLf & "- The missing timestamp rescue code has been extended to include the timestamp for round 1." & vbCrLf & "- Setup: Change of the Zip and Region validation. Zip may be any data from 0 to 12 chars. Region may be any code if not one of the select countries. The changes are reflected in other procedures."

            ' This "Side Events:" group has no date heading of its own. It reads as part of the
            ' dated entry above it, so moving either line separates them.
            .Text &= vbCrLf & vbCrLf & "Side Events:" & vbCrLf & "- A new working shortcut for Create New Event." & vbCrLf & "- Player entry fields labelled." & vbCrLf & "- Review for the purpose of always making the cursor return to the MELVATIA Number entry box after some action, if applicable." & vbCrLf & "- Player Master List, reverse name order." & vbCrLf & "- The contents of player entry fields are retained when another tournament is selected." & vbCrLf & "- Open Tournaments: Clicking one did not activate it on the main screen." & vbCrLf & "- Running tournaments: Re-design." & vbCrLf & "- MELVATIA DB Lookup button added." & vbCrLf & "- A new working shortcut for Player Master List" & vbCrLf & "- Prizes screen. Checked ListBox: A single Click is now sufficient. The legend 'Runner-Up' was doubled. Hitting <Update> remembers the All / Outstanding state."
            ' After the undated group, this entry returns to the normal pattern. Its leading two
            ' breaks end the group's last item line and leave a blank line before the date. All
            ' four of its items begin with a dash, joined by single vbCrLf breaks.
            .Text &= vbCrLf & vbCrLf & "2006-08-23 (Pierre)" & vbCrLf & "- If round 1 was paired using Ordered Pairing only, was the round 1 timestamp not set." & vbCrLf & "- Side Events, MELVATIA Reporting screen, Make File: A Sanctioning text file is saved to the output folder containing a line per tournament with sanctioning fields." & vbCrLf & "- Main menu: F12 added as shortcut for Look Up Player Data" & vbCrLf & "- F3, QuickKey checked: Results generated did not correspond with hot keys values."
            ' This entry's only item has no leading dash, so it starts flush at the left margin
            ' under its heading. The dash is purely a display convention. No code in this routine
            ' depends on it or counts items by it.
            .Text &= vbCrLf & vbCrLf & "2006-08-22 (Pierre)" & vbCrLf & "Clean-up screen: Hitting <Delete> might crash the program."
            ' Both items here lack the leading dash and are joined by one vbCrLf. They therefore
            ' show as two plain lines directly beneath the date heading, with no blank line
            ' between them.
            .Text &= vbCrLf & vbCrLf & "2006-08-21 (Pierre)" & vbCrLf & "F3: A confirmation dialog is displayed if a drop check was cleared during current round." & vbCrLf & "Seat All, print by name: The page number was increased by 2 instead of 1."
            ' This entry has the same date as the entry above but a different name in parentheses.
            ' The routine keeps them as two separate blocks, each with its own heading line, and
            ' does not merge them. Between entries on the same date, display order is simply the
            ' order of these statements.
            .Text &= vbCrLf & vbCrLf & "2006-08-21 (Author)" & vbCrLf & "- Tournament Creation: It was not always possible to create and run a double elimination or a single elimination tournament. Had to do with the ZeroRound implementation." & vbCrLf & "- F3 screen: The Drop checkbox shortcuts have been changed to A and B because the previous ones were not always reliable, depending on the current Focus." & vbCrLf & "- Changing active tournament: If the tournament to become the active one is a Manual Entry, the Manual Entry screen is now displayed automatically." & vbCrLf & "- Round Clock: Some smaller adjustments to the design of the basic clock." & vbCrLf & "- Draft Pods: The Pod Pairing Control screen had to be closed in order to activate the F3 screen."
            ' This heading names two releases in one title. It is a single literal, so the code
            ' treats it like any other heading: V2 for the blank line, then the 25-space indent.
            ' Only one dated entry follows before the next heading.
            .Text &= V2 & Space(25) & "Release 1.0.7 and 1.0.8 feedback, updates included in 1.0.9"
            ' This is the only entry under the heading above. It ends without a trailing break.
            ' The next statement begins with V2, whose first break ends this entry's last item
            ' line and whose second inserts the blank line before the next title.
            .Text &= vbCrLf & vbCrLf & "2006-08-17 (Pierre)" & vbCrLf & "- Validation adjusted to allow 1.0.7 and earlier events to be uploaded." & vbCrLf & "- MELVATIA Electronic Reporting screen: If an error is raised during Make File XML generation is the generated file, so far, preserved in order to make it easier to identify problems."
            ' A new release heading follows right after a single entry. The layout works out the
            ' same as between any two groups: one blank line, then the indented title, then the
            ' next entry's own two breaks.
            .Text &= V2 & Space(25) & "Release 1.0.7 feedback, updates included in 1.0.8"
            ' "V3" inside this item is displayed text. It is unrelated to the V1 and V2 constants
            ' of this module, which are concatenated outside the quotes and never appear in the
            ' output as letters.
            .Text &= vbCrLf & vbCrLf & "2006-08-17 (Pierre)" & vbCrLf & "- All time stamps have been changed to local time. Earlier V3 versions are no longer valid. An event must have been fully run with 1.0.8 or later in order to upload." & vbCrLf & "- MELVATIA Electronic Reporting screen: An Array error message would sometimes be generated if the event was not closed and re-opened before hitting MakeFile or Internet Upload."
            ' This entry has one item. Because every statement appends with &=, the entry's place
            ' in the window is fixed solely by where this statement sits in the sequence. Moving
            ' the line moves the entry.
            .Text &= vbCrLf & vbCrLf & "2006-08-16 (Pierre)" & vbCrLf & "- Change of the suggested email address in the error message displayed if a pairing stamp problem prohibits MELVATIA upload."
            ' Four items are joined by single breaks. The long final item is one logical line and
            ' wraps only on screen. Inserting vbCrLf inside it would change the visible layout and
            ' would also split the item into lines that no longer begin with a dash.
            .Text &= vbCrLf & vbCrLf & "2006-08-15 (Pierre)" & vbCrLf & "- Perform Pairing: If provisional standings were the latest standings computed at the moment F7 was hit would those standings be used when pairing." & vbCrLf & "- The default path for the round clock .wav files has been changed to Application.StartupPath" & vbCrLf & "- Printouts: A few reports did not include EventName in the header." & vbCrLf & "- Printing: Error trapping added to catch printer errors, especially exceptions raised by remote printer services. On a SQL Server, a RPC exception may be raised without any cause; when the exception is thrown there is nothing else to do than acting upon it."
            ' The scores written with slashes in the first item are literal characters, not
            ' division or any other operation. Items appear in the order they are concatenated
            ' within this expression.
            .Text &= vbCrLf & vbCrLf & "2006-08-15 (Author)" & vbCrLf & "- F3: Increasing the number of draws was not possible for results 2-1 / 2-0 / 1-2 / 0-2 while having hotkeys enabled." & vbCrLf & "- F3: Hitting TAB while focus is on the Table textbox now moves the cursor to the first results entry textbox." & vbCrLf & "- Penalties screen: A number of updates fixing refresh, loading and saving."
            ' This one expression holds eight items. One item ends with a space just before its
            ' vbCrLf, and that space stays at the end of the displayed line. Each &= here copies
            ' all the text accumulated so far, so long expressions late in the block are the
            ' costliest.
            .Text &= vbCrLf & vbCrLf & "2006-08-14 (Pierre)" & vbCrLf & "- Local Players: Crash if all players were selected and then deleted." & vbCrLf & "- Local Players: A warning message is being displayed if the user tries to select a player while no event is open." & vbCrLf & "- Local Players: Some old files with 12 variable fields are still around. The input validation now accepts this format." & vbCrLf & "- F2, Change Enrolled: A valid 8-digit pin was not auto converted." & vbCrLf & "- Event Creation: Selecting an elimination pairing method would hide the entire Pairing Method groupbox." & vbCrLf & "- Main screen, change to Swiss or Draft Pods: The confirmation message has been changed. Multi Format menu item reference is included in the message only if the corresponding user option is True. " & vbCrLf & "- Print Certificate: The certificate was printed for another player than the selected one." & vbCrLf & "- Print pairings by table and player: Playoff rounds could not be selected."
            ' This is the last entry under the 1.0.7 feedback heading. The heading on the next
            ' statement starts with V2, which supplies the separation, so this entry needs no
            ' trailing break of its own.
            .Text &= vbCrLf & vbCrLf & "2006-08-11 (Pierre)" & vbCrLf & "- Local Players: Loading a new file of players did not refresh the grid properly." & vbCrLf & "- XML upload file, ZeroRound events: seq changed to 0 for all players."
            ' This heading names a range of releases with a hyphen in the literal. Like the
            ' others, it is recognised visually only by the V2 & Space(25) prefix. Nothing marks
            ' it structurally within the text.
            .Text &= V2 & Space(25) & "Release 1.0.2 - 1.0.6 feedback, updates included in 1.0.7"
            ' This is the opening entry of the group, so its two leading breaks follow the heading
            ' title directly. It has two items joined by one vbCrLf.
            .Text &= vbCrLf & vbCrLf & "2006-08-08 (Pierre)" & vbCrLf & "- When creating a new event it is now possible to enter 0 rounds. This ZeroRound event does nothing but registering players and reporting their participation in the event. Prizes may be registered and reported as well." & vbCrLf & "- Create a desktop shortcut when installing the software."
            ' This is another same-date entry with a different name in parentheses. It shows as
            ' its own block after the previous one. Its item includes an example sentence that
            ' belongs to the displayed text.
            .Text &= vbCrLf & vbCrLf & "2006-08-08 (Hans Weber)" & vbCrLf & "- Swiss Pairing algorithm: Could not manage pairing, after the completion of round 1, if all active players had the same number of points. Example: All matches in round 1 ending in a draw and no bye."
            ' Two items appear on consecutive lines beneath this heading. The text carries no
            ' separate field for the name in parentheses, so all it provides is the heading line.
            .Text &= vbCrLf & vbCrLf & "2006-08-05 (Mark)" & vbCrLf & "- Backup screen: The latest backup folder used for this tournament is being remembered." & vbCrLf & "- Side Events: Enrolling and deleting a player now updates free slots on the Open Tournaments screen."
            ' This is a single-item entry. The item is one long line, and the display wraps it
            ' when word wrap is on.
            .Text &= vbCrLf & vbCrLf & "2006-08-05 (Pierre)" & vbCrLf & "- F2, scanner used, entry, Pin database connected: If the MELVATIA number is valid but not found in the pin database is the player recorded with the name Unknown Player."
            ' This is a one-item entry. Entries sharing a date stay in statement order, so this
            ' block appears above the next one with the same date.
            .Text &= vbCrLf & vbCrLf & "2006-08-04 (Tom Miller)" & vbCrLf & "- Draft Pod Pairing: The random seating algorithm has been sophisticated so that players are not seated next to a player from the same pod."
            ' This is another short single-item entry. It keeps the leading dash and the two
            ' opening breaks, which keeps the spacing the same as the entries around it.
            .Text &= vbCrLf & vbCrLf & "2006-08-04 (Paul Carter)" & vbCrLf & "- Fixed Seating screen: Missing Refresh and update."
            ' This is the last entry before the next release heading, whose V2 prefix creates the
            ' blank line after this item.
            .Text &= vbCrLf & vbCrLf & "2006-08-04 (Author)" & vbCrLf & "- The pairing time stamp validation procedure has been extended with the capability to construct a valid time stamp provided the round 1 time stamp is valid, as a minimum."
            ' This heading and the two that follow end with a colon, while the earlier headings do
            ' not. The colon is only text and does not change how the entries below are laid out.
            .Text &= V2 & Space(25) & "More Release 1.0.2 feedback, updates included in 1.0.6:"
            ' This is the largest single append: eight items joined by single breaks. Every &=
            ' reads and rewrites the whole accumulated Text, so this statement also pays for
            ' copying everything appended above it.
            .Text &= vbCrLf & vbCrLf & "2006-08-03 (Pierre)" & vbCrLf & "- Pairing time stamps: Validation added to ensure that time stamps values are always increasing by round. Updates have been made to pairing time stamp registration for double elimination events, Manual Entry events and Risk2210 events." & vbCrLf & "- Setup screen: If a parameter file is not present on the user machine are the corresponding controls not being displayed. If neither the Prizes nor the Stature parameter files are present is the entire GroupBox for these controls not being displayed." & vbCrLf & "- Manual Entry screen: Additional validation ensuring that a finishing order has been registered." & vbCrLf & "- A change of number of awarded byes entered is also being registered as pre registered awarded byes and cannot be updated by any automatic calculation." & vbCrLf & "- Pre registered awarded byes are never changed by any automatic calculation." & vbCrLf & "- The Starting Table Number screen did not support playoff rounds when trying to change the number for these rounds. This would make the F3 screen show wrong table numbers for the playoff rounds." & vbCrLf & "- Status screen: A DQ did not update the right counter." & vbCrLf & "- A pairing TimeStamp was not properly registered for round numbers greater than 10. The effect was an incorrect TimeStamp in the XML file for rounds greater than 10. As the TimeStamps for rounds greater than 10 were not registered it would not be possible to make correct XML files for old tournaments using a version earlier than 1.0.6 running the event."
            ' Three items appear in this entry. The angle-bracketed names that appear in other
            ' entries and the plain wording here are both just characters in the literal.
            .Text &= vbCrLf & vbCrLf & "2006-08-03 (Luis)" & vbCrLf & "- Team screen: Changing player seed for pre registered teams by drag/drop did not work properly." & vbCrLf & "- Judges screen: Right clicking now erases this judge, if not the head judge." & vbCrLf & "- F3 screen: The state of the Outstanding CheckBox is being remembered when the screen closes."
            ' This is a single-item entry. Its two leading breaks keep one blank line between it
            ' and the previous entry's last item.
            .Text &= vbCrLf & vbCrLf & "2006-08-01 (Mark)" & vbCrLf & "- Seat All, printouts: Name of event added to header."
            ' Three items appear in this entry. The asterisk mentioned in the third item is
            ' written as a word, so no special character is placed in the text.
            .Text &= vbCrLf & vbCrLf & "2006-08-01 (Author)" & vbCrLf & "- F2 screen: Additional validation added to prevent incidental registration of any functional change to pre registered players after event start." & vbCrLf & "- Collected Printouts screen: PreView checkbox added to the Slips group box." & vbCrLf & "- Slips with barcode: The player FullName and the EventName must not include any asterisk, so they are being temporarily removed if any."
            ' This entry shares its date with the one above under a different heading name, so it
            ' forms its own separate block. The whole item is one line without a break.
            .Text &= vbCrLf & vbCrLf & "2006-08-01 (Mark and Luis)" & vbCrLf & "- Seat All: If current round = latest completed round, and if the starting table number for the next round was different from the one for current round, would the starting table number for current round still be used."
            ' This is the last entry before the next release heading. Its two items are joined by
            ' one vbCrLf.
            .Text &= vbCrLf & vbCrLf & "2006-07-29 (Pierre)" & vbCrLf & "- Slips: A ProgressBar error would be raised in some cases, preventing slips from being printed." & vbCrLf & "- New About screen with MELVATIA logo."
            ' This is a colon-ending heading like the one above. Because the headings are written
            ' one after another, newest first, this group of entries is older than the group
            ' above.
            .Text &= V2 & Space(25) & "More Release 1.0.2 feedback, updates included in 1.0.5:"
            ' Three items appear in this entry. The acronym at the start of the last item is
            ' displayed text only.
            .Text &= vbCrLf & vbCrLf & "2006-07-28 (Pierre)" & vbCrLf & "- Penalties screen: The list of judges and the list of infractions and penalties are being sorted." & vbCrLf & "- Slips: Single Elimination and double elimination should be properly supported now." & vbCrLf & "- JSS: Internal Age Code update."
            ' This entry has the same date as the one above but a different name in parentheses,
            ' so the routine adds a second block rather than merging them.
            .Text &= vbCrLf & vbCrLf & "2006-07-28 (Author)" & vbCrLf & "- View Standings by age group: Wrong tiebreakers." & vbCrLf & "- Print Standings: Event name added to the header."
            ' This is the final release heading. The history shown by this routine ends with the
            ' entries below it.
            .Text &= V2 & Space(25) & "More Release 1.0.2 feedback, updates included in 1.0.4:"
            ' Two items appear here. The semicolons and colons in the first item are ordinary
            ' punctuation inside the literal.
            .Text &= vbCrLf & vbCrLf & "2006-07-27 (Pierre)" & vbCrLf & "- F2 screen, Use Scanner checkbox clicked and set; change: If either Enroll or Pre Register is active is the next player number set, otherwise is the player number textbox cleared." & vbCrLf & "- JSS: The automatic link between JSS and Use Age Modified Swiss has been removed. JSS may now be run with normal Swiss pairing and with standings by JSS age group."
            ' This is a single-item entry. The digit in the item is displayed text and is not
            ' concatenated as a number.
            .Text &= vbCrLf & vbCrLf & "2006-07-27 (Luis)" & vbCrLf & "- F2 screen: Enrolling and pre registering using 1 as the PIN was not possible."
            ' This final append holds the oldest entry. Nothing follows it inside the With block,
            ' so the control's text ends with this item and has no trailing line break. Any new
            ' oldest entry would need to go after this statement.
            .Text &= vbCrLf & vbCrLf & "2006-07-27 (Author)" & vbCrLf & "- F2 screen: The player number textbox is set ReadOnly while Enroll and Pre Register radiobuttons are checked."
        End With



    End Sub
	
	
	''' <summary>
	''' Loads the help topics into column 1 of ReadMeL. Rows run from 1 for the introduction to 6
	''' for the tiebreakers. Row 0 and columns 0 and 2 are not written here.
	''' </summary>
	public Sub PopulateReadMe()
		
		
        ' ReDim without Preserve discards everything previously stored in ReadMeL. VB upper bounds
        ' are inclusive, so this allocates indices 0 to 13 by 0 to 2. Only slots (1,1) to (6,1)
        ' are filled below, and every other slot keeps its default value.
        ReDim ReadMeL(13, 2)
		
		' Row 1 holds the introduction. Empty strings followed by vbCrLf produce the blank lines
		' between paragraphs.
		ReadMeL(1,1) = "Introduction" & vbCrLf & _
   "" & vbCrLf & _
   "MELVATIA Reporter V3 is PC software for managing and reporting MELVATIA sanctioned events in games marketed and supported by Northwind Games, Inc., Springfield, USA." & vbCrLf & _
   "" & vbCrLf & _
   "MELVATIA Reporter V3 is a Windows Forms 32bit MDI application developed for running on Microsoft .Net Framework 2.0" & vbCrLf & _
   "106 screens. 143,000 code lines." & vbCrLf & _
   "The application is supported by web services provided by Northwind Games, Inc." & vbCrLf & _
   "" & vbCrLf & _
   "MELVATIA Reporter V3 has been designed for supporting any registered organizer, from the occasional organizer running local tournaments with 6 - 15 players to organizers running MELVATIA Premier Events." & vbCrLf & _
   "" & vbCrLf & _
   "In order to make the software run must the following files be present on the user machine:" & vbCrLf & _
    vbCrLf & _
   "1. ReporterUser.txt in C:\MELVATIAReporterUser" & vbCrLf & _
   "2. US English string database named DCIrepLangEn.mdb in C:\MELVATIAReporterUser\Databases" & vbCrLf & _
   "" & vbCrLf & _
   "The following parameter files are optional:" & vbCrLf & _
   "1. Prizes.txt in C:\MELVATIAReporterUser" & vbCrLf & _
   "2. Penalties.txt in C:\MELVATIAReporterUser" & vbCrLf & _
   "3. Stature.txt in C:\MELVATIAReporterUser" & vbCrLf & _
  "If a parameter file is missing is the corresponding service not available." _
   & vbCrLf & _
   "" & vbCrLf & _
   "The MELVATIA Number database released for MELVATIA Reporter V3 should be used. The default location is the C:\MELVATIAReporterUser folder but the database may be copied or moved to any preferred folder. Alternatively may the database be accessed from a CD drive." & vbCrLf & _
   "" & vbCrLf & _
    "Localized string databases are supported for the following languages: Chinese, Japanese, French, German, Spanish, Italian and Greek.Updated string databases will be made available for download from time to time, typically when a new version of the software is being released." & vbCrLf & _
    "" & vbCrLf & _
   "Internet access is required for MELVATIA upload and for options that may vary depending on the actual version of this software. An event may always be created and run offline, but results cannot be uploaded to the MELVATIA unless the event has been successfully certified." & vbCrLf & _
   "" & vbCrLf & _
    "The ReporterUser.txt file unlocks available games and options in this software. The purpose of this file is making those games and menu options available that are relevant to the user. Registered users may request a new ReporterUser file with a different skill and interest profile from support@northwind.example" & vbCrLf & _
    "The optional parameter files are supporting what their file names would suggest."
		
		' Row 2 holds the compatibility note. A bare vbCrLf after the heading's own line break
		' gives one blank line.
		ReadMeL(2,1) = "Compatibility with earlier versions of MELVATIA Reporter." & vbCrLf & _
		 vbCrLf & _
		 "There is no compatibility with any file and database made or used by versions of MELVATIA Reporter prior to V3. However, files of local players using the standard 4-field format should be possible to use."
		
       ' Row 3 holds the client/server topic. Unlike the other topics, this text ends with a
       ' trailing vbCrLf.
       ReadMeL(3, 1) = "Client/Server" & vbCrLf & _
       vbCrLf & _
       "Client/Server is supported for tournaments requiring separate data entry stations. The ReporterUser file must include this option." & vbCrLf & _
       vbCrLf & _
       "The following functions are supported:" & vbCrLf & _
       "1. Player Enrolment, both pre registered and new players" & vbCrLf & _
       "2. Corrections to player data before the pairing of round 1" & vbCrLf & _
       "3. Results Entry including drop registration in current round" & vbCrLf & _
       "4. Change of results including un-dropping a player in current round" & vbCrLf & _
       "5. Recording of infractions and penalties during the entire tournament" & vbCrLf & _
       vbCrLf & _
       "The Client/Server service is functional support for networked data entry on port 11040 (default). The Server and the Clients are running this software and are using a copy of the same basic data files; the only difference being that one machine is acting as Server with the responsibility of keeping tournament files fully updated; the other machines are acting as data entry stations." & vbCrLf & _
       vbCrLf & _
       "Client/Server functionality is based on the following prerequisites:" & vbCrLf & _
       vbCrLf & _
       "1. TCP/IP Network supporting File Sharing and IP Routing." & vbCrLf & _
       vbCrLf & _
       "2. A Shared ReadOnly Network Folder must be in place on the Server." & vbCrLf & _
       vbCrLf & _
       "3. Firewalls must accept traffic between Server and Clients in both directions." & vbCrLf & _
       vbCrLf & _
       "4. The networked tournament must have the same event ident (4-letter) on all machines." & vbCrLf & _
       vbCrLf & _
       "One Server and up to six Clients are supported. The Server is receiving transactions from Clients asynchronously, while Clients are sending timed transactions synchronously. A single network with more than one Server, each with Clients, is possible in case more than one tournament requires Client/Server support." & vbCrLf & _
       vbCrLf & _
       "Transactions are created and stored on Clients and sent to the Server on a FIFO basis managed by a Timer. The Server is storing received transactions while Clients are deleting its transactions upon Server Receipt. The Server processes received transactions on FIFO basis managed by a Timer. The concept is that network traffic should impact entry performance as little as possible. Even if your machines and network adapters are not very fast it would still be possible to run Client/Server services. Using the maximum of six Clients requires a fast Server of course, but with one or two clients a 2 GHz PC Server would be fine. The Server processes one transaction per second as the default. You may increase this number by reducing the Timer Tick Interval if 3,600 transactions per hour is not enough. However, the price may be reduced Server work station processing power, so it's a balance." & vbCrLf & _
       vbCrLf & _
       "The Server processes a received transaction if it passes validation only. If a transaction does not pass validation it is simply bypassed. Clients are indeed creating valid transactions but some precautions must be taken if for example a machine on the network running another tournament is being set up as a Client of this Server by a mistake as an example." & vbCrLf & _
       vbCrLf & _
       "The Shared Network Folder on the server is used for making it possible for Clients to update their tournament files. On start-up, every two minutes and after a pairing are relevant updated files copied by the Server to its shared network folder. Clients do not need updated files from the Server during current round in order to operate. The Client operator must initiate transfer of updated files from the Server after the pairing of a new round, and may if he wishes a full overview during current round." & vbCrLf & _
       vbCrLf & _
       "One reason for this design philosophy is setting modest requirements for network capacity and processing power. The Server itself should be a fast machine, depending on number of Clients. However, networked data entry will solve the critical bottleneck of entering transactions almost no matter the involved hardware. The only variance would be how fast Server files are being fully updated and it does not matter with say a one minute delay because Clients are functionally depending on their own files and entries only." & vbCrLf & _
       vbCrLf & _
       "The following Client transactions are supported:" & vbCrLf & _
       "Enroll New, Enroll PreReg, Change Enrolled, Results including Drops in current round, Infractions and Penalties." & vbCrLf & _
       "Only the Server may accept entry of all other kind of tournament input." & vbCrLf & _
       vbCrLf & _
       "As a work station, the Server should ideally only handle tournament management including pairing, printouts, and special transactions. As the Server operator, you may notice a reduced work station processing power while Clients are busy." & vbCrLf & _
       vbCrLf & _
       "When starting a new tournament with support for Client/Server, these are the steps when the network has been established:" & vbCrLf & _
       vbCrLf & _
       "1. On the Server, hit <Start Server>." & vbCrLf & _
       vbCrLf & _
       "2. On Clients, hit <Start Client>. If no event is running already on the Client, a dialog asks the operator to enter the 4-letter code for the tournament he wants to be a Client for. If the files are available on the shared network folder of the Server, they are transferred and activated." & vbCrLf & _
       "A Client cannot run without a Server running the same tournament, however, once a Client has been started it may run offline for a while if the Server is down for some reason." & vbCrLf
		
       ' Row 4 holds the topic on creating and running events. The feature list at its end has no
       ' trailing line break.
       ReadMeL(4, 1) = "Creating and running a tournament." & vbCrLf & _
       vbCrLf & _
       "File / Create New Event activates two screens:" & vbCrLf & _
       "1. Game Selection" & vbCrLf & _
       "2. Create New Event - Offline" & vbCrLf & _
       vbCrLf & _
       "The Game Selection screen lets you choose the game format among available games according to your User File." & vbCrLf & _
       "The Create screen is used for entering all the event data needed. You may update most of these data later from the Setup screen, but it is recommended that you enter all the data when creating the event. You cannot change the pairing algorythm later. If you are not familiar with running events, please run a few test tournaments. The menu short cuts let you navigate in a simple way: F2 = Player Entry, F3 = Results Entry, F4 and F5 = Display Pairings, F6 = Display Standings, F7 = Pairing." & vbCrLf & _
       vbCrLf & _
       "Please have a look at the menu items to see available functions and features." & vbCrLf & _
       vbCrLf & _
       "To the advanced organizer with MELVATIA Reporter 2.9.x experience there should only be a few surprises. Screens may look a little different but the user interface is basically the same. There are some operational changes though:" & vbCrLf & _
       vbCrLf & _
       "1. Your ReporterUser.txt file unlocks available games, scoring system, tie breakers, functions and features. This file is a prerequisite for making the software run. There is only a single compiled version of this software. Further, the English string database named DCIrepLangEN.mdb is required for making the software run. " & vbCrLf & _
       vbCrLf & _
       "2. A MELVATIA sanctioned event must run on the certified dates. " & vbCrLf & _
       vbCrLf & _
       "3. Pairing and results entry in a playoff is done in the same way as in regular rounds. This means that the playoff is created like earlier, but pairing and results entry are using the F7 and F3 screens. Brackets are available from View / Playoff Brackets." & vbCrLf & _
       vbCrLf & _
       "4. Localized user interface is supported by adding a string database to the C:\MELVATIAReporterUser\Databases folder. You may change the active language while events are running." & vbCrLf & _
       vbCrLf & _
       "5. 10 events may run concurrently. If you need to run more you may open another instance of the software." & vbCrLf & _
       vbCrLf & _
       "6. Support for hosted 8-player side events is integrated in this software. Requires a ReporterUser file with this option." & vbCrLf & _
       vbCrLf & _
       "7. Client/Server services are supported for distributed data entry. Requires a ReporterUser file with this option." & vbCrLf & _
       vbCrLf & _
       "8. The pin.mdb layout has changed. Country, City and ZIP fields have been added making a player look-up more informative. The size of the database is now around 140 MB. The database may run from a CD drive." & vbCrLf & _
       vbCrLf & _
       "9. Infractions and minimum penalties are contained in the parameter file named Penalties.txt located in your C:\MELVATIAReporterUser folder." & vbCrLf & _
       vbCrLf & _
       "10. Registration of all prizes for applicable events is done from a separate set of screens. The Prizes.txt parameter file contains valid prize codes, an no other codes may be used. Prize codes are validated upon upload." & vbCrLf & _
       vbCrLf & _
       "11. Player Entry: The <Convert> button has been removed. If the user hits <Enter> while the PIN is less than 10 digits, it is automatically converted according to rules." & vbCrLf & _
       vbCrLf & _
       "The following functions and features require a separate value in ReporterUser.txt:" & vbCrLf & _
       vbCrLf & _
       "Pre Registration of players and teams" & vbCrLf & _
       "Awarded byes, individual event" & vbCrLf & _
       "Awarded byes, team event" & vbCrLf & _
       "Use Country Code" & vbCrLf & _
       "Use Pro Flag" & vbCrLf & _
       "Use Age Modified Swiss" & vbCrLf & _
       "Playoff" & vbCrLf & _
       "Multi Format" & vbCrLf & _
       "Cut" & vbCrLf & _
       "Swiss Skins" & vbCrLf & _
       "Sideboard Reporting" & vbCrLf & _
       "Proxy Server" & vbCrLf & _
       "Composite Standings" & vbCrLf & _
       "Side Events" & vbCrLf & _
       "Client / Server" & vbCrLf & _
       "MELVATIA Special Editor" & vbCrLf & _
       "MELVATIA Utilities" & vbCrLf & _
       "Email Alerts" & vbCrLf & _
       "Cell Phone Alerts" & vbCrLf & _
       "Multiple Local Player Databases"
		
		' Row 5 holds the practical tips. Each tip is separated by a bare vbCrLf line, which gives
		' one blank line between tips.
		ReadMeL(5,1) = "Some comments and clues." & vbCrLf & _
		 vbCrLf & _
		 "Please don't try editing the ReporterUser.txt file in order to make it support more games or functions because it would mean that the software cannot start. Please go to the MELVATIA Coordinator download page if you wish to download the current standard most current ReporterUser.txt file. It is a good idea to keep a backup of your working ReporterUser.txt file." & vbCrLf & _
		 vbCrLf & _
		 "The software is using a set of .dat and .txt files with data for this event. All files for this event include the same 4-letter code. This is how the software knows which files to load when you open an event. The number of files depends on the features and functions used in this event." & vbCrLf & _
		 vbCrLf & _
		 "Variable text strings used by the software for populating button text, labels and messages etc. are being looked up in the active string database saved in C:\MELVATIAReporterUser\Databases. The English database must be present, otherwise may MELVATIA Reporter not be opened." & vbCrLf & _
		 vbCrLf & _
		 "You may pre register and enroll a player even if you don't know the MELVATIA Number. Please enter a 1 (one) as the MELVATIA number. However, all players must have a valid MELVATIA Number for the MELVATIA reporting." & vbCrLf & _
		 vbCrLf & _
		 "Some events require that prizes are included in the MELVATIA reporting. Please set the Prizes checkbox when creating this type of event, otherwise is the Edit/Prize Registration menu item not available either. You may change the Prizes switch in Setup." & vbCrLf & _
		 vbCrLf & _
		 "Did you create a tournament with a wrong MELVATIA Format? On the Setup screen you may change the format by double clicking another format before you pair round one; provided the game belongs to the same Game Family and Game Type that is." & vbCrLf & _
		 vbCrLf & _
		 "Even worse: You both created and ran this single format tournament with a wrong MELVATIA Format: You may change the MELVATIA Format on the upload screen when the event is completed, provided the new format belongs to the same Game Family and Game Type." & vbCrLf & _
		 vbCrLf & _
		 "Did you regret that you paired a new round? Hit F7 and follow the dialogs." & vbCrLf & _
		 vbCrLf & _
		 "Do you want to use a new folder for your events? Create the new folder, change the path on the Tournaments index screen to your new folder and create the next event. Now is this folder your default event folder." & vbCrLf & _
		 vbCrLf & _
		 "If you want to copy event files, or to move event files to another folder, please use Explorer. The names of event files include the same 4-letter code for each event, so all files with the same 4-letter code must be copied or moved together. Please consider making a back-up when moving files in case something goes wrong." & vbCrLf & _
		 vbCrLf & _
		 "Where are my events? It happens that one forgets. One way of finding event files would be using Explorer Search with '301.dat' as the search string." & vbCrLf & _
		 vbCrLf & _
		 "Print Preview of slips with bar code: If you just want to see what they look like and that paging is ok, you may enter a short interval of a couple of pages, PreView, Close, and then enter the production interval if everything is looking as it should. Pre-viewing bar coded slips takes a long time with say 500 or more players." & vbCrLf & _
		 vbCrLf & _
		 "Running a lot of events ? When a new event is created, a 4-letter code not already present in your current event folder is selected by the software for the event file names. If you are using more than one event folder on your machine this means that a 4-letter code may be in use with another event on your machine even if the risk is low. So please be careful copying event files from one event folder to another. Some would name their event folders by year and month, some by game type, there are may ways. Anyway, you may appreciate being able to find some old event files fast."
		
		' X is used only by the tiebreaker loop below.
		Dim X As Integer
		
		' Row 6 starts as a fixed heading. The loop and the closing paragraph then append to it in
		' that order.
		ReadMeL(6, 1) = "Tiebreakers." & vbCrLf & _
		 vbCrLf & _
		 "The following tiebreakers are supported by the software:" & vbCrLf
		' Codes 10 to 24 inclusive give 15 tiebreaker lines. Both lookups receive the same X, so
		' short and long names stay paired. A code added outside this range is not listed in the
		' help text even if the lookup functions know it.
		For X = 10 To 24
			' Each entry starts with V1, so the separator comes before the entry and no newline
			' trails the last one. The header already ends in vbCrLf, so one blank line appears
			' before the first tiebreaker.
			ReadMeL(6, 1) = ReadMeL(6, 1) & V1 & ModFunctions.FindTiebreakerShort(X) & " - " & ModFunctions.FindTiebreakerLong(X)
		Next X
		
		' V2 leaves one blank line between the last tiebreaker and the explanatory text. This text
		' is appended only after the loop, so it always follows the full list.
		ReadMeL(6, 1) = ReadMeL(6, 1) & V2 & "Tiebreakers are specific for each MELVATIA Format; minimum one, maximum three tiebreakers. The player/team registration order in the software is added as the last tiebreaker." & vbCrLf & "There are two main types of tiebreakers: Percentage and Victory Points/Score. The tiebreakers for a game may be a combination of the two types." & vbCrLf & "The DCS tiebreaker may either be 1 or 0. If a tied player has played and defeated all tied players is DCS = 1, otherwise it is 0. " & vbCrLf & "The two rating tiebreakers are passive tiebreakers that cannot change during an event. A lower rating is better when used as a tiebreaker. Ratings Set 1 is a rating in the normal sense of the word. Ratings Set 2 may be Pro Points as an example but could be anything expressed by a numerical value following the same sorting logic." & vbCrLf & "Player ratings are updated by importing a rating file on this machine with ratings valid for the game format used in the first round of tournament. If this is a Multi Format tournament must these ratings also be valid for the other formats if those formats are using ratings as a tiebreaker." & vbCrLf & vbCrLf & "In a multi format event may tiebreakers change. Tiebreakers are computed on the basis of the active game format for the round by which standings are computed. Tiebreakers are frozen for dropped and cut players. Tiebreakers may be reset after a cut as an option."
		
	End Sub
	
End Module
