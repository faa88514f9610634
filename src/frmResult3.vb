Option Strict Off
Option Explicit On
''' <summary>
''' Results entry for the events whose result type (FO(nx).RT) is not games: each side's score.
''' Everything else is the results entry of frmResult1; the scores give the points (ModRounds
''' StoreResult).
''' </summary>
Public Class frmResult3
    Inherits frmResult1
End Class
