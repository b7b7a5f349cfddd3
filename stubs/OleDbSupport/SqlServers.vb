' Stand-in for SQL Server: each server is a folder, each of its databases an SQLite file in it.
' The root folder is the AGENT_SQLSERVER_DIR environment variable (default: <temp>/sqlservers).
Namespace OleDbSupport
    Public Module SqlServers
        Public Function RootFolder() As String
            Dim root As String = Environment.GetEnvironmentVariable("AGENT_SQLSERVER_DIR")
            If String.IsNullOrEmpty(root) Then root = IO.Path.Combine(IO.Path.GetTempPath(), "sqlservers")
            Return root
        End Function

        ' The folder that stands for a server; a named instance (SERVER\INSTANCE) is one folder.
        Public Function ServerFolder(ByVal server As String) As String
            Return IO.Path.Combine(RootFolder(), server.Trim().Replace("\", "_").Replace("/", "_"))
        End Function

        Public Function DatabaseFile(ByVal server As String, ByVal database As String) As String
            Return IO.Path.Combine(ServerFolder(server), database.Trim() & ".db")
        End Function
    End Module
End Namespace
