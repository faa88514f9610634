' Click handlers for five language items, a font-reset item and four read-me chapter items. Each
' language handler checks for its .mdb file under LangDB and sets LV and koord.lv to the same
' code. It then switches the thread culture, reloads text through SetMenus and SetDialogs, and
' stores the choice with SaveCoord. When nx is above zero, it relabels two view items from menusL
' according to FO(nx).Team and calls OpdatStatus. The read-me handlers share the fReadMe field, so
' one chapter window replaces the previous one, and they pick text from ReadMeL by chapter and LV.
Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Threading
Imports System.Globalization
Imports VB=Microsoft.VisualBasic
Imports System.Xml.XPath
Imports System.Data.OleDb
Imports System.ComponentModel.Component


Partial Public Class Daddy
	Inherits System.Windows.Forms.Form

#Region "Events"
	
    ''' <summary>
    ''' Sets code 1 and passes EN.mdb as both the first and the second database, while the other
    ''' languages pass EN.mdb first and their own file second; it is also the only handler here that
    ''' makes mnuReadMe visible.
    ''' </summary>
    Private Sub mnuEnglish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEnglish.Click
        ' When the file is missing nothing changes: LV, culture and menus keep their previous
        ' values and only a message appears.
        If System.IO.File.Exists(LangDB + "EN.mdb") = True Then
            LV = 1
            Cursor = Cursors.WaitCursor
            ' Only CurrentCulture changes, so number, date and sort formatting on this thread
            ' follow the new language, while CurrentUICulture is left as it was.
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            Call SetMenus(LV, LangDB + "EN.mdb", LangDB + "EN.mdb")
            Call SetDialogs(LV, LangDB + "EN.mdb", LangDB + "EN.mdb")
            MBCS = False
            koord.lv = 1
            mnuReadMe.Visible = True
            ' SaveCoord runs after koord.lv is updated, so the stored setting matches the new
            ' choice.
            Call SaveCoord()
            ' The two view items are relabelled only when nx is positive; menusL is read after
            ' SetMenus and SetDialogs have run, so entries 51/52 or 141/142 are read after the new
            ' language has loaded.
            If nx > 0 Then
                If FO(nx).Team = False Then
                    mnuViewRBT.Text = menusL(51)
                    mnuViewRBP.Text = menusL(52)
                Else
                    mnuViewRBT.Text = menusL(141)
                    mnuViewRBP.Text = menusL(142)
                End If
                ' OpdatStatus is called only when nx is positive, after the view items have been
                ' relabelled.
                Call OpdatStatus()
            End If
        Else
            Cursor = Cursors.Default
            MsgBox("The English language database was not found.", MsgBoxStyle.Exclamation)
        End If
        ' Reset on the normal exit path as well, so the wait cursor set above does not remain
        ' after a successful switch.
        Cursor = Cursors.Default
    End Sub
	
	
    Private Sub mnuFrench_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFrench.Click
        If System.IO.File.Exists(LangDB + "FR.mdb") = True Then
            LV = 3
            Cursor = Cursors.WaitCursor
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("fr-FR")
            ' Each language keeps a fixed code shared by LV and koord.lv: EN 1, JP 2, FR 3, DE 4,
            ' ES 5, IT 6, so the codes do not follow menu order.
            Call SetMenus(LV, LangDB + "EN.mdb", LangDB + "FR.mdb")
            Call SetDialogs(LV, LangDB + "EN.mdb", LangDB + "FR.mdb")
            MBCS = False
            koord.lv = 3
            Call SaveCoord()
            mnuReadMe.Visible = False
            If nx > 0 Then
                If FO(nx).Team = False Then
                    mnuViewRBT.Text = menusL(51)
                    mnuViewRBP.Text = menusL(52)
                Else
                    mnuViewRBT.Text = menusL(141)
                    mnuViewRBP.Text = menusL(142)
                End If
                Call OpdatStatus()
            End If
        Else
            Cursor = Cursors.Default
            MsgBox("The French language database was not found.", MsgBoxStyle.Exclamation)
        End If
        Cursor = Cursors.Default
    End Sub
	
	
    ''' <summary>
    ''' Unlike the other languages, Japanese first needs the folder
    ''' C:\DCIReporterUser\Databases\MBCSimages and sets MBCS to True, while every other handler
    ''' here sets it to False.
    ''' </summary>
    Private Sub mnuJapanese_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuJapanese.Click
        ' DoEvents lets pending window messages be processed before the folder work starts.
        System.Windows.Forms.Application.DoEvents()
        Try
          ' If the folder cannot be created, the user sees langL(307, 1) and the language stays
          ' unchanged; a failure in the existence check itself exits without any message.
          If Directory.Exists("C:\DCIReporterUser\Databases\MBCSimages") = False Then
            Try
              Directory.CreateDirectory("C:\DCIReporterUser\Databases\MBCSimages")
            Catch ex As Exception
                MsgBox(langL(307, 1), MsgBoxStyle.Exclamation)
              Exit Sub
            End Try
          End If
        Catch ex As Exception
          Exit Sub
        End Try
		
        If System.IO.File.Exists(LangDB + "JP.mdb") = True Then
	    ' Exceptions from loading menus or dialogs are shown with their message; assignments made
	    ' before the failing call, such as LV = 2 and the new culture, remain in effect.
	    Try
                LV = 2
                Cursor = Cursors.WaitCursor
                System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("ja-JP")
                Call SetMenus(LV, LangDB + "EN.mdb", LangDB + "JP.mdb")
                Call SetDialogs(LV, LangDB + "EN.mdb", LangDB + "JP.mdb")
                MBCS = True
                koord.lv = 2
                Call SaveCoord()
                mnuReadMe.Visible = False
                If nx > 0 Then
                    If FO(nx).Team = False Then
                        mnuViewRBT.Text = menusL(51)
                        mnuViewRBP.Text = menusL(52)
                    Else
                        mnuViewRBT.Text = menusL(141)
                        mnuViewRBP.Text = menusL(142)
                    End If
                    Call OpdatStatus()
                End If
            Catch ex As Exception
                Cursor = Cursors.Default
                MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            End Try
        Else
            Cursor = Cursors.Default
            MsgBox("The Japanese language database was not found.", MsgBoxStyle.Exclamation)
        End If
        Cursor = Cursors.Default
    End Sub
	
	
    ''' <summary>
    ''' German, code 4, follows the same steps as Japanese without the folder check, with MBCS set
    ''' to False.
    ''' </summary>
    Private Sub mnuGerman_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGerman.Click
        If System.IO.File.Exists(LangDB + "DE.mdb") = True Then
            Try
                LV = 4
                Cursor = Cursors.WaitCursor
                System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("de-DE")
                Call SetMenus(LV, LangDB + "EN.mdb", LangDB + "DE.mdb")
                Call SetDialogs(LV, LangDB + "EN.mdb", LangDB + "DE.mdb")
                MBCS = False
                koord.lv = 4
                Call SaveCoord()
                mnuReadMe.Visible = False
                If nx > 0 Then
                    If FO(nx).Team = False Then
                        mnuViewRBT.Text = menusL(51)
                        mnuViewRBP.Text = menusL(52)
                    Else
                        mnuViewRBT.Text = menusL(141)
                        mnuViewRBP.Text = menusL(142)
                    End If
                    Call OpdatStatus()
                End If
            Catch VbExceptionErr As Exception
                Cursor = Cursors.Default
                MsgBox(VbExceptionErr.Message, MsgBoxStyle.Exclamation)
            End Try
        Else
            Cursor = Cursors.Default
            MsgBox("The German language database was not found.", MsgBoxStyle.Exclamation)
        End If
        Cursor = Cursors.Default
    End Sub
	
	
    ''' <summary>
    ''' Clears the stored font name and size, first telling the user which of two messages applies.
    ''' </summary>
    Private Sub MenuItem74_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem74.Click
        ' With On Error Resume Next any run-time error in a line is skipped, so the reset at the
        ' end still runs.
        On Error Resume Next
        Dim X As Integer
        ' X is 0 only when BrugerFont is empty and BrugerFS is zero or negative; for example an
        ' empty name with size 12 gives X = 1 and message 13, while an empty name with size 0
        ' gives message 1593.
        If BrugerFont = "" AndAlso Not (BrugerFS > 0) Then
            X = 0
        Else
            X = 1
        End If
        If X <> 0 Then
            MsgBox(langL(13, 1), MsgBoxStyle.Information)
        Else
            MsgBox(langL(1593, 1), MsgBoxStyle.Information)
        End If
        ' Both values are cleared whichever message was shown.
        BrugerFont = ""
        BrugerFS = 0
    End Sub

	
    ''' <summary>
    ''' Spanish, code 5, culture es-ES; same steps and error handling as German.
    ''' </summary>
    Private Sub mnuSpanish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSpanish.Click
        If System.IO.File.Exists(LangDB + "ES.mdb") = True Then
            Try
                LV = 5
                Cursor = Cursors.WaitCursor
                System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("es-ES")
                Call SetMenus(LV, LangDB + "EN.mdb", LangDB + "ES.mdb")
                Call SetDialogs(LV, LangDB + "EN.mdb", LangDB + "ES.mdb")
                MBCS = False
                koord.lv = 5
                Call SaveCoord()
                mnuReadMe.Visible = False
                If nx > 0 Then
                    If FO(nx).Team = False Then
                        mnuViewRBT.Text = menusL(51)
                        mnuViewRBP.Text = menusL(52)
                    Else
                        mnuViewRBT.Text = menusL(141)
                        mnuViewRBP.Text = menusL(142)
                    End If
                    Call OpdatStatus()
                End If
            Catch VbExceptionErr As Exception
                Cursor = Cursors.Default
                MsgBox(VbExceptionErr.Message, MsgBoxStyle.Exclamation)
            End Try
        Else
            Cursor = Cursors.Default
            MsgBox("The Spanish language database was not found.", MsgBoxStyle.Exclamation)
        End If
        Cursor = Cursors.Default
    End Sub
	
	
    ''' <summary>
    ''' Italian, code 6, culture it-IT; same steps and error handling as German and Spanish.
    ''' </summary>
    Private Sub mnuItalian_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItalian.Click
        If System.IO.File.Exists(LangDB + "IT.mdb") = True Then
            Try
                LV = 6
                Cursor = Cursors.WaitCursor
                System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("it-IT")
                Call SetMenus(LV, LangDB + "EN.mdb", LangDB + "IT.mdb")
                Call SetDialogs(LV, LangDB + "EN.mdb", LangDB + "IT.mdb")
                MBCS = False
                koord.lv = 6
                Call SaveCoord()
                mnuReadMe.Visible = False
                If nx > 0 Then
                    If FO(nx).Team = False Then
                        mnuViewRBT.Text = menusL(51)
                        mnuViewRBP.Text = menusL(52)
                    Else
                        mnuViewRBT.Text = menusL(141)
                        mnuViewRBP.Text = menusL(142)
                    End If
                    Call OpdatStatus()
                End If
            Catch VbExceptionErr As Exception
                Cursor = Cursors.Default
                MsgBox(VbExceptionErr.Message, MsgBoxStyle.Exclamation)
            End Try
        Else
            Cursor = Cursors.Default
            MsgBox("The Italian language database was not found.", MsgBoxStyle.Exclamation)
        End If
        Cursor = Cursors.Default
    End Sub
	
	
    ''' <summary>
    ''' The four read-me handlers differ only in the chapter number they store in ReadMeChapter;
    ''' this one uses chapter 1.
    ''' </summary>
    Private Sub mnuRM1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRM1.Click
        ReadMeChapter = 1
        ' Any earlier read-me window is closed before a new one is created, so switching chapters
        ' replaces the window instead of stacking them.
        If fReadMe Is Nothing = False Then fReadMe.Close()
        fReadMe = New frmReadMeW
        fReadMe.MdiParent = H1
        fReadMe.Show()
        ' The caption always comes from langL(645, 1), the same index for every chapter.
        fReadMe.Text = langL(645, 1)
        ' Text for the current LV is used only if it is longer than two characters; otherwise
        ' column 1 is used, the code mnuEnglish sets. For example, an empty entry at LV 3 shows
        ' column 1 text.
        If Len(ReadMeL(ReadMeChapter, LV)) > 2 Then
            fReadMe.RichTextBox1.Text = ReadMeL(ReadMeChapter, LV)
        Else
            fReadMe.RichTextBox1.Text = ReadMeL(ReadMeChapter, 1)
        End If
    End Sub
	
    ''' <summary>
    ''' Chapter 2, with the same window replacement and column 1 fallback as chapter 1.
    ''' </summary>
    Private Sub mnuRM2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRM2.Click
        ReadMeChapter = 2
        If fReadMe Is Nothing = False Then fReadMe.Close()
        fReadMe = New frmReadMeW
        fReadMe.MdiParent = H1
        fReadMe.Show()
        fReadMe.Text = langL(645, 1)
        If Len(ReadMeL(ReadMeChapter, LV)) > 2 Then
            fReadMe.RichTextBox1.Text = ReadMeL(ReadMeChapter, LV)
        Else
            fReadMe.RichTextBox1.Text = ReadMeL(ReadMeChapter, 1)
        End If
    End Sub
	
    ''' <summary>
    ''' Chapter 3, with the same window replacement and column 1 fallback as chapter 1.
    ''' </summary>
    Private Sub mnuRM3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRM3.Click
        ReadMeChapter = 3
        If fReadMe Is Nothing = False Then fReadMe.Close()
        fReadMe = New frmReadMeW
        fReadMe.MdiParent = H1
        fReadMe.Show()
        fReadMe.Text = langL(645, 1)
        If Len(ReadMeL(ReadMeChapter, LV)) > 2 Then
            fReadMe.RichTextBox1.Text = ReadMeL(ReadMeChapter, LV)
        Else
            fReadMe.RichTextBox1.Text = ReadMeL(ReadMeChapter, 1)
        End If
    End Sub
	
    ''' <summary>
    ''' Chapter 4, with the same window replacement and column 1 fallback as chapter 1.
    ''' </summary>
    Private Sub mnuRM4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRM4.Click
        ReadMeChapter = 4
        If fReadMe Is Nothing = False Then fReadMe.Close()
        fReadMe = New frmReadMeW
        fReadMe.MdiParent = H1
        fReadMe.Show()
        fReadMe.Text = langL(645, 1)
        If Len(ReadMeL(ReadMeChapter, LV)) > 2 Then
            fReadMe.RichTextBox1.Text = ReadMeL(ReadMeChapter, LV)
        Else
            fReadMe.RichTextBox1.Text = ReadMeL(ReadMeChapter, 1)
        End If
    End Sub
#End Region

End Class
