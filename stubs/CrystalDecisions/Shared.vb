' Stand-in for CrystalDecisions.Shared: logon, export and report-object kinds as the code sets them.
Namespace CrystalDecisions.Shared
    ''' <summary>
    ''' Only server name and password are modelled; the library's ConnectionInfo also carries
    ''' database name, user ID and integrated-security settings.
    ''' </summary>
    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property Password As String = ""
    End Class

    Public Class TableLogOnInfo
        Public Property ConnectionInfo As New ConnectionInfo
    End Class

    Public Class TableLogOnInfos
        Inherits Collection(Of TableLogOnInfo)
    End Class

    Public Enum ExportFormatType
        NoFormat = 0
        PortableDocFormat = 5
    End Enum

    Public Enum ExportDestinationType
        NoDestination = 0
        DiskFile = 1
        MicrosoftMail = 2
    End Enum

    Public Class ExportOptions
        Public Property DestinationOptions As Object
        Public Property ExportFormatType As ExportFormatType
        Public Property ExportDestinationType As ExportDestinationType
    End Class

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String = ""
    End Class

    Public Class MicrosoftMailDestinationOptions
        Public Property MailToList As String = ""
        Public Property MailCCList As String = ""
        Public Property MailSubject As String = ""
        Public Property MailMessage As String = ""
    End Class

    Public Enum ReportObjectKind
        SubreportObject = 5
    End Enum
End Namespace
