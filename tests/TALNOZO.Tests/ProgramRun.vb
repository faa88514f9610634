Imports System.Reflection

''' <summary>
''' Runs the program's own start (Daddy and its Load handler) in a fresh working folder, where the
''' program keeps its C:\DCIReporterUser\... files under Mono. Every message box that it shows is
''' closed (which answers Cancel where it has one), and its text is kept in Dialogs.
''' </summary>
Friend NotInheritable Class ProgramRun
    Implements IDisposable

    Public Const UserFile As String = "C:\DCIReporterUser\ReporterUser.txt"
    Public ReadOnly Dialogs As New List(Of String)
    Private ReadOnly folder As String
    Private ReadOnly previous As String
    Private WithEvents answer As New Timer With {.Interval = 100}

    Public Sub New()
        previous = Environment.CurrentDirectory
        folder = Path.Combine(Path.GetTempPath(), "talnozo-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
        ' The English database, as an installed copy has it in the user folder: the start looks for
        ' it beside the program too, which here is the test runner.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DCIrepLangEN.mdb"), "C:\DCIreporterUser\databases\DCIrepLangEN.mdb")
        answer.Start()
    End Sub

    ''' <summary>
    ''' Opens the main window as the program's start does. A start that ends the program
    ''' (Application.Exit) leaves it closed and disposed.
    ''' </summary>
    Public Function Start() As Daddy
        ' As in a new process: no window of an earlier start held in Module1, no event open.
        For Each fi As FieldInfo In GetType(Daddy).Assembly.GetType("TALNOZO.Module1").GetFields(BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public)
            If GetType(Form).IsAssignableFrom(fi.FieldType) Then fi.SetValue(Nothing, Nothing)
        Next
        nx = 0 : nTourns = 0 : Goodbye = False : SEActive = False : ActiveSideEvent = False
        Dim main As New Daddy
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    Private Sub answer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles answer.Tick
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            Dim text As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If text IsNot Nothing Then
                Dialogs.Add(CStr(text.GetValue(f)))
                f.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form)())
            f.Dispose()
        Next
        answer.Dispose()
        Environment.CurrentDirectory = previous
        Directory.Delete(folder, True)
    End Sub
End Class
