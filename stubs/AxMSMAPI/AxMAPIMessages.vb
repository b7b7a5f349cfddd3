' Stand-in for the MAPI messages ActiveX control (AxMSMAPI.AxMAPIMessages): Compose starts a
' message, RecipIndex selects the recipient that RecipType/RecipAddress/RecipDisplayName edit,
' and Send hands the message to MapiMail (SmtpClient into the pickup folder).
Namespace AxMSMAPI
    Public Class AxMAPIMessages
        Inherits System.ComponentModel.Component

        Private Class Recipient
            Public RecipType As Short = 1 ' 1 = To, 2 = CC
            Public Address As String = ""
            Public DisplayName As String = ""
        End Class

        Private ReadOnly m_Recips As New List(Of Recipient)
        Private m_RecipIndex As Integer

        Public Property SessionID As Integer
        Public Property MsgSubject As String = ""
        Public Property MsgNoteText As String = ""
        ''' <summary>
        ''' Stored but never read. ResolveName below never shows a dialog, whereas the MAPI control
        ''' shows one for ambiguous names when this is True.
        ''' </summary>
        Public Property AddressResolveUI As Boolean

        ''' <summary>
        ''' Does nothing here, whereas on the ActiveX wrapper this creates the underlying control
        ''' before its properties can be used.
        ''' </summary>
        Public Sub CreateControl()
        End Sub

        Public Sub Compose()
            m_Recips.Clear()
            m_RecipIndex = 0
            MsgSubject = ""
            MsgNoteText = ""
        End Sub

        Public Property RecipIndex As Integer
            Get
                Return m_RecipIndex
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value > m_Recips.Count Then Throw New ArgumentOutOfRangeException("RecipIndex")
                m_RecipIndex = value
            End Set
        End Property

        Private Function Current() As Recipient
            While m_Recips.Count <= m_RecipIndex
                m_Recips.Add(New Recipient())
            End While
            Return m_Recips(m_RecipIndex)
        End Function

        Public Property RecipType As Short
            Get
                Return Current().RecipType
            End Get
            Set(ByVal value As Short)
                Current().RecipType = value
            End Set
        End Property

        Public Property RecipAddress As String
            Get
                Return Current().Address
            End Get
            Set(ByVal value As String)
                Current().Address = If(value, "")
            End Set
        End Property

        Public Property RecipDisplayName As String
            Get
                Return Current().DisplayName
            End Get
            Set(ByVal value As String)
                Current().DisplayName = If(value, "")
            End Set
        End Property

        ' Without an address book, a recipient resolves to its address, or to a display name that is one.
        Public Sub ResolveName()
            Dim r As Recipient = Current()
            If r.Address = "" Then
                If Not r.DisplayName.Contains("@") Then Throw New InvalidOperationException("Unknown recipient: " & r.DisplayName)
                r.Address = r.DisplayName
            End If
        End Sub

        Public Sub Send()
            Dim session As AxMAPISession = AxMAPISession.Find(SessionID)
            If session Is Nothing Then Throw New InvalidOperationException("Not logged on to a MAPI session")
            Dim toList As New List(Of String), ccList As New List(Of String)
            For Each r As Recipient In m_Recips
                Dim address As String = If(r.Address <> "", r.Address, r.DisplayName)
                If address = "" Then Continue For
                If r.RecipType = 2 Then ccList.Add(address) Else toList.Add(address)
            Next
            MapiMail.Deliver(MapiMail.SenderAddress(session.UserName), String.Join(";", toList),
                             String.Join(";", ccList), MsgSubject, MsgNoteText, Nothing)
        End Sub
    End Class
End Namespace
