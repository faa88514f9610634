Option Strict Off
Option Explicit On

Partial Public Class frmTeam
    ''' <summary>True when the team on screen may be enrolled.</summary>
    Private EnrollOK As Boolean
End Class
