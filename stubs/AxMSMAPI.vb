' Stands in for AxMSMAPI (the ActiveX wrappers AxMAPISession and AxMAPIMessages of the MAPI
' controls, msmapi32.ocx), which need COM and a Windows mail system that this machine does not
' have. The main form's designer makes them, hidden, and the e-mail alerts (frmCellPhone.SMessage)
' send through them: Send hands the message by SMTP to the mail system that the program's
' configuration names (system.net/mailSettings in TALNOZO.exe.config; here the stand-in of
' stubs/AlertHosts on 127.0.0.1).
Namespace Global.AxMSMAPI

    Public Class AxMAPISession
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private m_OcxState As AxHost.State

        ' The saved ActiveX state from the form's resources; kept, not used.
        Public Property OcxState() As AxHost.State
            Get
                Return m_OcxState
            End Get
            Set(ByVal value As AxHost.State)
                m_OcxState = value
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>Nonzero while signed on to the mail system.</summary>
        Public Property SessionID() As Integer

        Public Sub SignOn()
            SessionID = 1
        End Sub

        Public Sub SignOff()
            SessionID = 0
        End Sub
    End Class

    Public Class AxMAPIMessages
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private m_OcxState As AxHost.State

        ' The saved ActiveX state from the form's resources; kept, not used.
        Public Property OcxState() As AxHost.State
            Get
                Return m_OcxState
            End Get
            Set(ByVal value As AxHost.State)
                m_OcxState = value
            End Set
        End Property

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Property SessionID() As Integer
        Public Property RecipAddress() As String
        Public Property MsgSubject() As String
        Public Property MsgNoteText() As String

        ''' <summary>Starts a new message in the compose buffer.</summary>
        Public Sub Compose()
            RecipAddress = ""
            MsgSubject = ""
            MsgNoteText = ""
        End Sub

        ''' <summary>Sends the composed message (no dialog here); throws when there is no session
        ''' or the mail system refuses it.</summary>
        Public Sub Send(Optional ByVal vDialog As Object = Nothing)
            If SessionID = 0 Then Throw New InvalidOperationException("Not signed on to the mail system.")
            Using client As New System.Net.Mail.SmtpClient(), message As New System.Net.Mail.MailMessage()
                message.To.Add(RecipAddress)
                message.Subject = MsgSubject
                message.Body = MsgNoteText
                client.Send(message)
            End Using
        End Sub
    End Class

End Namespace
