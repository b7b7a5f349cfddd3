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

        ' Database names are not case-sensitive on a server: finds the file of an existing database
        ' whatever the case it is asked in; Nothing when the server has no such database.
        Public Function ExistingDatabaseFile(ByVal server As String, ByVal database As String) As String
            For Each name As String In Databases(server)
                If String.Equals(name, database.Trim(), StringComparison.OrdinalIgnoreCase) Then Return DatabaseFile(server, name)
            Next
            Return Nothing
        End Function

        ' The names of the databases of a server, sorted.
        Public Function Databases(ByVal server As String) As List(Of String)
            Dim names As New List(Of String)
            Dim folder As String = ServerFolder(server)
            If IO.Directory.Exists(folder) Then
                For Each f As String In IO.Directory.GetFiles(folder, "*.db")
                    names.Add(IO.Path.GetFileNameWithoutExtension(f))
                Next
            End If
            names.Sort(StringComparer.OrdinalIgnoreCase)
            Return names
        End Function
    End Module
End Namespace
