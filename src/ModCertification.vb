Option Strict Off
Option Explicit On

''' <summary>
''' Certification of the event.
''' </summary>
Module ModCertification

    Public Sub WOTCcertification()
    End Sub
End Module
