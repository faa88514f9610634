Option Strict Off
Option Explicit On
''' <summary>
''' Perform > Ordered Team Pairing: the ordered pairing of frmOrdPairing for the teams of a team
''' event, whose players then meet seat against seat.
''' </summary>
Public Class frmOrdPairingT
    Inherits frmOrdPairing
End Class
