Option Strict Off
Option Explicit On

''' <summary>
''' Certification of the event.
''' </summary>
Module ModCertification

    ''' <summary>
    ''' Sets WOTCcert, the line that every printout puts at the foot of its pages: the program's
    ''' name, followed by the current event's certification where the user file turns certification
    ''' on and the event has one (frmCertification).
    ''' </summary>
    Public Sub WOTCcertification()
        WOTCcert = AppLongName
        If OPcertification AndAlso nx > 0 AndAlso Len(FO(nx).certification) > 0 Then WOTCcert &= " - " & FO(nx).certification
    End Sub
End Module
