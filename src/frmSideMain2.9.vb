Option Strict Off
Option Explicit On

Partial Public Class frmSideMain2
    ''' <summary>
    ''' Reads the seats of every tournament that in_Lturn counted (ast) from fileSEdelt, as
    ''' gem_Ldelt writes them: 14 rows of seven fields per tournament. A missing or short file leaves
    ''' the rest empty.
    ''' </summary>
    Private Sub in_Ldelt()
        Dim r, c, f, filnr As Integer
        ReDim SEtdata(15, 8, ast)
        If ast = 0 OrElse Not IO.File.Exists(fileSEdelt) Then Exit Sub
        On Error GoTo PROC_ERR
        filnr = FreeFile()
        FileOpen(filnr, fileSEdelt, OpenMode.Input)
        For r = 1 To ast
            For c = 1 To 14
                For f = 1 To 7
                    If EOF(filnr) Then Exit For
                    Input(filnr, SEtdata(c, f, r))
                Next f
            Next c
        Next r
        FileClose(filnr)
        Exit Sub
PROC_ERR:
        If filnr > 0 Then FileClose(filnr)
    End Sub
End Class
