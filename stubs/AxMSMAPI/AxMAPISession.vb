' Stand-in for the MAPI session ActiveX control (AxMSMAPI.AxMAPISession): SignOn opens a session
' whose SessionID the messages control uses; the user name becomes the sender address.
Namespace AxMSMAPI
    Public Class AxMAPISession
        Inherits System.ComponentModel.Component

        Private Shared ReadOnly s_Sessions As New Dictionary(Of Integer, AxMAPISession)
        Private Shared s_LastID As Integer
        Private m_SessionID As Integer

        Public Property NewSession As Boolean
        Public Property LogonUI As Boolean
        Public Property UserName As String = ""
        Public Property Password As String = ""

        ' The ActiveX wrapper had to create its control first; there is nothing to create here.
        Public Sub CreateControl()
        End Sub

        Public Sub SignOn()
            SyncLock s_Sessions
                If m_SessionID <> 0 Then s_Sessions.Remove(m_SessionID)
                s_LastID += 1
                m_SessionID = s_LastID
                s_Sessions(m_SessionID) = Me
            End SyncLock
        End Sub

        Public Sub SignOff()
            SyncLock s_Sessions
                s_Sessions.Remove(m_SessionID)
                m_SessionID = 0
            End SyncLock
        End Sub

        Public ReadOnly Property SessionID As Integer
            Get
                Return m_SessionID
            End Get
        End Property

        Friend Shared Function Find(ByVal id As Integer) As AxMAPISession
            SyncLock s_Sessions
                Dim session As AxMAPISession = Nothing
                s_Sessions.TryGetValue(id, session)
                Return session
            End SyncLock
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If m_SessionID <> 0 Then SignOff()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
