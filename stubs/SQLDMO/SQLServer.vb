' Stand-in for SQL-DMO's server object (SQLDMO.SQLServer). The SQL servers here are the folders of
' the database stand-in (OleDbSupport.SqlServers): Connect succeeds when the server's folder
' exists and fails as a connect to a missing server does. The stand-in server reports major
' version 8; before a connect, and after Close, VersionMajor is 0.
Imports System.Runtime.InteropServices

Namespace SQLDMO
    Public Class SQLServer
        Private Const ServerNotFound As Integer = &H80040000 ' the error a missing server gives
        Private Const StandInVersion As Integer = 8
        Private m_Connected As Boolean

        Public Property LoginSecure As Boolean

        Public Sub Connect(Optional ByVal serverName As String = "", Optional ByVal login As String = "", Optional ByVal password As String = "")
            m_Connected = False
            If String.IsNullOrEmpty(serverName) OrElse Not IO.Directory.Exists(OleDbSupport.SqlServers.ServerFolder(serverName)) Then
                Throw New COMException("[SQL-DMO]SQL Server does not exist or access denied: " & serverName, ServerNotFound)
            End If
            m_Connected = True
        End Sub

        Public ReadOnly Property VersionMajor As Integer
            Get
                Return If(m_Connected, StandInVersion, 0)
            End Get
        End Property

        Public Sub Close()
            m_Connected = False
        End Sub
    End Class
End Namespace
