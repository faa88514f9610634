' Stands in for AxMSMAPI (the ActiveX wrappers AxMAPISession and AxMAPIMessages of the MAPI
' controls, msmapi32.ocx), which need COM and a Windows mail system that this machine does not
' have. Only the main form's designer makes them, hidden; nothing else in the program uses
' them, so they are plain invisible controls that keep the designer's settings.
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
    End Class

End Namespace
