' Part of the stand-in for the Jet and SQL Server OLE DB providers: a database named by an OLE DB
' connection string, kept as an SQLite file (Mono.Data.Sqlite). Jet: the file in Data Source, its
' database password kept inside it. SQL Server: the file of Initial Catalog in the server's folder
' (SqlServers). Runs the program's SQL through JetSql, Jet's DDL included.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace OleDbSupport
    ' An error of the database engine, with the OLE DB error number the provider reports.
    Public Class DbFailure
        Inherits Exception
        Public Const TableMissing As Integer = -2147217865
        Public Const BadPassword As Integer = -2147217843
        Public Const Failed As Integer = -2147467259
        Public Const DatabaseExists As Integer = -2147217897
        Public Const SyntaxError As Integer = -2147217900
        Public Const NoValue As Integer = -2147217904
        Public ReadOnly Code As Integer

        Public Sub New(ByVal code As Integer, ByVal message As String)
            MyBase.New(message)
            Me.Code = code
        End Sub
    End Class

    Public Class Database
        Private Const PasswordTable As String = "AG_DatabasePassword"
        Private m_Sqlite As SqliteConnection
        Public ReadOnly IsJet As Boolean
        Public ReadOnly Server As String
        Public ReadOnly CatalogName As String
        Public ReadOnly FilePath As String

        ' Key/value pairs of a connection string; keys in upper case.
        Public Shared Function ParseConnectionString(ByVal cs As String) As Dictionary(Of String, String)
            Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each part As String In Regex.Split(If(cs, ""), ";(?=(?:[^""]*""[^""]*"")*[^""]*$)")
                Dim eq As Integer = part.IndexOf("="c)
                If eq <= 0 Then Continue For
                Dim v As String = part.Substring(eq + 1).Trim()
                If v.Length >= 2 AndAlso (v.StartsWith("""") AndAlso v.EndsWith("""") OrElse v.StartsWith("'") AndAlso v.EndsWith("'")) Then v = v.Substring(1, v.Length - 2)
                d(Regex.Replace(part.Substring(0, eq).Trim(), "\s+", " ")) = v
            Next
            Return d
        End Function

        Private Shared Function Value(ByVal d As Dictionary(Of String, String), ByVal key As String) As String
            Dim v As String = Nothing
            If d.TryGetValue(key, v) Then Return v
            Return ""
        End Function

        ' A Windows path as the program writes it, for this machine.
        Public Shared Function LocalPath(ByVal path As String) As String
            If IO.Path.DirectorySeparatorChar = "/"c Then path = path.Replace("\", "/")
            Return path
        End Function

        Public Shared Function IsJetConnectionString(ByVal cs As String) As Boolean
            Return Value(ParseConnectionString(cs), "Provider").StartsWith("Microsoft.Jet", StringComparison.OrdinalIgnoreCase)
        End Function

        Public Sub New(ByVal connectionString As String)
            JetSql.RegisterFunctions()
            Dim d As Dictionary(Of String, String) = ParseConnectionString(connectionString)
            Dim provider As String = Value(d, "Provider")
            If provider.StartsWith("Microsoft.Jet", StringComparison.OrdinalIgnoreCase) Then
                IsJet = True
                FilePath = LocalPath(Value(d, "Data Source"))
                If FilePath = "" OrElse Not IO.File.Exists(FilePath) Then Throw New DbFailure(DbFailure.Failed, "Could not find file '" & Value(d, "Data Source") & "'.")
                OpenFile(FilePath)
                Dim stored As String = Nothing
                Try
                    stored = StoredPassword()
                Catch ex As SqliteException
                    Close()
                    Throw New DbFailure(DbFailure.Failed, "Unrecognized database format '" & FilePath & "'.")
                End Try
                ' Jet keeps the database password in the file's header, while this stub reads it
                ' from a table inside the file. A file whose stored password is empty or missing
                ' opens with whatever password the connection string gives.
                If Not String.IsNullOrEmpty(stored) AndAlso stored <> Value(d, "Jet OLEDB:Database Password") Then
                    Close()
                    Throw New DbFailure(DbFailure.BadPassword, "Not a valid password.")
                End If
            ElseIf provider.StartsWith("SQLOLEDB", StringComparison.OrdinalIgnoreCase) Then
                Server = Value(d, "Data Source")
                CatalogName = Value(d, "Initial Catalog")
                If Server = "" OrElse Not IO.Directory.Exists(SqlServers.ServerFolder(Server)) Then
                    Throw New DbFailure(DbFailure.Failed, "[DBNETLIB][ConnectionOpen (Connect()).]SQL Server does not exist or access denied.")
                End If
                If CatalogName = "" OrElse CatalogName.Equals("master", StringComparison.OrdinalIgnoreCase) Then
                    CatalogName = "master"
                    ' Master opens as an empty in-memory database, unlike SQL Server's master with
                    ' its system tables. The only system object it offers is the sysdatabases list
                    ' that MakeCommand builds.
                    OpenFile(":memory:")
                Else
                    FilePath = SqlServers.ExistingDatabaseFile(Server, CatalogName)
                    If FilePath Is Nothing Then Throw New DbFailure(DbFailure.Failed, "Cannot open database """ & CatalogName & """ requested by the login. The login failed.")
                    OpenFile(FilePath)
                End If
            Else
                Throw New DbFailure(DbFailure.Failed, "The '" & provider & "' provider is not registered on the local machine.")
            End If
        End Sub

        ' WAL: a reader left open on one connection does not lock out the writers on another.
        Private Shared Function SqliteFile(ByVal path As String) As SqliteConnection
            Return New SqliteConnection("Data Source=" & path & ";Version=3" & If(path = ":memory:", "", ";Journal Mode=Wal"))
        End Function

        Private Sub OpenFile(ByVal path As String)
            m_Sqlite = SqliteFile(path)
            m_Sqlite.Open()
            Run("PRAGMA foreign_keys=ON")
        End Sub

        Public Sub Close()
            If m_Sqlite IsNot Nothing Then m_Sqlite.Close() : m_Sqlite.Dispose()
            m_Sqlite = Nothing
        End Sub

        Private Function StoredPassword() As String
            If Not TableExists(PasswordTable) Then Return Nothing
            Using cmd As New SqliteCommand("SELECT Pwd FROM " & PasswordTable, m_Sqlite)
                Return Convert.ToString(cmd.ExecuteScalar())
            End Using
        End Function

        ' ADOX Catalog.Create: a new Jet database file, keeping its database password.
        Public Shared Sub CreateJetFile(ByVal connectionString As String)
            Dim d As Dictionary(Of String, String) = ParseConnectionString(connectionString)
            Dim path As String = LocalPath(Value(d, "Data Source"))
            If IO.File.Exists(path) Then Throw New DbFailure(DbFailure.DatabaseExists, "Database already exists.")
            Dim folder As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(path))
            If Not IO.Directory.Exists(folder) Then Throw New DbFailure(DbFailure.Failed, "Could not find file '" & path & "'.")
            Using c As SqliteConnection = SqliteFile(path)
                c.Open()
                Using cmd As New SqliteCommand("CREATE TABLE " & PasswordTable & " (Pwd TEXT)", c)
                    cmd.ExecuteNonQuery()
                    cmd.CommandText = "INSERT INTO " & PasswordTable & " (Pwd) VALUES (?)"
                    cmd.Parameters.Add(New SqliteParameter With {.Value = Value(d, "Jet OLEDB:Database Password")})
                    cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        Private Sub Run(ByVal sql As String)
            Using cmd As New SqliteCommand(sql, m_Sqlite)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        ' Writes what the log holds into the file itself, so that a copy of the file is whole.
        Public Sub Checkpoint()
            If m_Sqlite Is Nothing OrElse FilePath Is Nothing Then Return
            Try
                Run("PRAGMA wal_checkpoint(PASSIVE)")
            Catch ex As SqliteException
            End Try
        End Sub

        Public Function TableExists(ByVal name As String) As Boolean
            Using cmd As New SqliteCommand("SELECT COUNT(*) FROM sqlite_master WHERE type='table' AND name=? COLLATE NOCASE", m_Sqlite)
                cmd.Parameters.Add(New SqliteParameter With {.Value = name})
                Return Convert.ToInt64(cmd.ExecuteScalar()) > 0
            End Using
        End Function

        ' A parameter value as the provider passes it on: Yes/No as -1/0 under Jet (1/0 on SQL
        ' Server), dates as dates.
        Private Function StoredValue(ByVal v As Object) As Object
            If v Is Nothing Then Return DBNull.Value
            If TypeOf v Is Boolean Then Return If(CBool(v), If(IsJet, -1, 1), 0)
            Return v
        End Function

        Private Function MakeCommand(ByVal sql As String, ByVal values As IList(Of Object)) As SqliteCommand
            Dim text As String = JetSql.Translate(sql, IsJet)
            ' Only MASTER.DBO.SYSDATABASES is emulated, and only with its name column, unlike SQL
            ' Server's many columns. It is refilled from the server folder on each command that
            ' names it.
            If Not IsJet AndAlso Regex.IsMatch(text, "\bMASTER\.DBO\.SYSDATABASES\b", RegexOptions.IgnoreCase) Then
                ' the server's list of databases
                Run("CREATE TEMP TABLE IF NOT EXISTS AG_SysDatabases (name TEXT)")
                Run("DELETE FROM temp.AG_SysDatabases")
                For Each db As String In SqlServers.Databases(Server)
                    Using ins As New SqliteCommand("INSERT INTO temp.AG_SysDatabases (name) VALUES (?)", m_Sqlite)
                        ins.Parameters.Add(New SqliteParameter With {.Value = db})
                        ins.ExecuteNonQuery()
                    End Using
                Next
                text = Regex.Replace(text, "\bMASTER\.DBO\.SYSDATABASES\b", "temp.AG_SysDatabases", RegexOptions.IgnoreCase)
            End If
            Dim cmd As New SqliteCommand(text, m_Sqlite)
            If values IsNot Nothing Then
                For Each v As Object In values
                    cmd.Parameters.Add(New SqliteParameter With {.Value = StoredValue(v)})
                Next
            End If
            Return cmd
        End Function

        Public Function Query(ByVal sql As String, ByVal values As IList(Of Object), ByVal behavior As CommandBehavior) As Common.DbDataReader
            Try
                Return MakeCommand(sql, values).ExecuteReader(behavior And Not CommandBehavior.CloseConnection)
            Catch ex As SqliteException
                Throw Failure(ex)
            End Try
        End Function

        ' Runs a statement that returns no rows; gives the number of rows changed.
        Public Function Execute(ByVal sql As String, ByVal values As IList(Of Object)) As Integer
            Try
                Dim n As Integer
                If RunDdl(sql, n) Then Checkpoint() : Return n
                Using cmd As SqliteCommand = MakeCommand(sql, values)
                    n = cmd.ExecuteNonQuery()
                End Using
                Checkpoint()
                Return n
            Catch ex As SqliteException
                Throw Failure(ex)
            End Try
        End Function

        Public Shared Function Failure(ByVal ex As SqliteException) As DbFailure
            Dim msg As String = ex.Message
            Dim m As Match = Regex.Match(msg, "no such table: (\S+)")
            If m.Success Then Return New DbFailure(DbFailure.TableMissing, "The Microsoft Jet database engine cannot find the input table or query '" & m.Groups(1).Value & "'.  Make sure it exists and that its name is spelled correctly.")
            If msg.Contains("no such column") Then Return New DbFailure(DbFailure.NoValue, "No value given for one or more required parameters. (" & msg & ")")
            If msg.Contains("already exists") OrElse msg.Contains("syntax error") Then Return New DbFailure(DbFailure.SyntaxError, msg)
            Return New DbFailure(DbFailure.Failed, msg)
        End Function

        ' Jet DDL that SQLite words differently. True when sql was one of them and has run.
        Private Function RunDdl(ByVal sql As String, ByRef rows As Integer) As Boolean
            rows = 0
            Dim s As String = sql.Trim().TrimEnd(";"c).Trim()
            Dim m As Match = Regex.Match(s, "^CREATE\s+TABLE\s+(\[[^\]]+\]|\w+)\s*\((.*)\)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If m.Success Then
                Dim defs As New List(Of String)
                For Each def As String In JetSql.SplitTopLevel(m.Groups(2).Value)
                    If def.Trim() <> "" Then defs.Add(JetSql.ColumnDefinition(def))
                Next
                Run("CREATE TABLE " & m.Groups(1).Value & " (" & String.Join(", ", defs) & ")")
                Return True
            End If
            m = Regex.Match(s, "^CREATE\s+(UNIQUE\s+)?INDEX\s+(\[[^\]]+\]|\w+)\s+ON\s+(\[[^\]]+\]|\w+)\s*\(([^)]*)\)\s*(WITH\s+(PRIMARY|DISALLOW\s+NULL|IGNORE\s+NULL))?$", RegexOptions.IgnoreCase)
            If m.Success Then
                Dim table As String = m.Groups(3).Value.Trim("["c, "]"c)
                Dim cols As String = m.Groups(4).Value
                ' WITH DISALLOW NULL and WITH IGNORE NULL are matched but dropped, so the index
                ' neither refuses nor skips nulls as Jet's would. WITH PRIMARY on a table that
                ' already has a key does nothing here, whereas Jet reports that the primary key
                ' already exists.
                If m.Groups(6).Value.Equals("PRIMARY", StringComparison.OrdinalIgnoreCase) Then
                    If Not HasPrimaryKey(table) Then Rebuild(table, "PRIMARY KEY (" & cols & ")")
                Else
                    ' index names belong to their table in Jet, to the whole database in SQLite
                    Run("CREATE " & m.Groups(1).Value & "INDEX [" & table & "_" & m.Groups(2).Value.Trim("["c, "]"c) & "] ON [" & table & "] (" & cols & ")")
                End If
                Return True
            End If
            m = Regex.Match(s, "^ALTER\s+TABLE\s+(\[[^\]]+\]|\w+)\s+ADD\s+CONSTRAINT\s+(\[[^\]]+\]|\w+)\s+(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If m.Success Then
                Rebuild(m.Groups(1).Value.Trim("["c, "]"c), "CONSTRAINT " & m.Groups(2).Value & " " & m.Groups(3).Value)
                Return True
            End If
            m = Regex.Match(s, "^ALTER\s+TABLE\s+(\[[^\]]+\]|\w+)\s+ADD\s+(COLUMN\s+)?(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If m.Success Then
                Run("ALTER TABLE " & m.Groups(1).Value & " ADD COLUMN " & JetSql.ColumnDefinition(m.Groups(3).Value))
                Return True
            End If
            Return False
        End Function

        Private Function HasPrimaryKey(ByVal table As String) As Boolean
            Using cmd As New SqliteCommand("PRAGMA table_info([" & table & "])", m_Sqlite)
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        If Convert.ToInt64(r("pk")) > 0 Then Return True
                    End While
                End Using
            End Using
            Return False
        End Function

        ' SQLite adds keys only when a table is made: the table is made again with the key added,
        ' its rows and indexes kept.
        Private Sub Rebuild(ByVal table As String, ByVal constraint As String)
            Dim createSql As String
            Dim indexes As New List(Of String)
            Using cmd As New SqliteCommand("SELECT sql FROM sqlite_master WHERE type='table' AND name=? COLLATE NOCASE", m_Sqlite)
                cmd.Parameters.Add(New SqliteParameter With {.Value = table})
                createSql = Convert.ToString(cmd.ExecuteScalar())
                If createSql = "" Then Throw New DbFailure(DbFailure.TableMissing, "The database engine cannot find the input table or query '" & table & "'.")
                cmd.CommandText = "SELECT sql FROM sqlite_master WHERE type='index' AND sql IS NOT NULL AND tbl_name=? COLLATE NOCASE"
                Using r As SqliteDataReader = cmd.ExecuteReader()
                    While r.Read()
                        indexes.Add(r.GetString(0))
                    End While
                End Using
            End Using
            Dim body As String = createSql.Substring(createSql.IndexOf("("c))
            body = body.Substring(0, body.LastIndexOf(")"c)) & ", " & constraint & ")"
            Run("PRAGMA foreign_keys=OFF")
            Try
                Run("BEGIN")
                Try
                    Run("CREATE TABLE AG_Rebuild " & body)
                    Run("INSERT INTO AG_Rebuild SELECT * FROM [" & table & "]")
                    Run("DROP TABLE [" & table & "]")
                    Run("ALTER TABLE AG_Rebuild RENAME TO [" & table & "]")
                    For Each ix As String In indexes
                        Run(ix)
                    Next
                    Run("COMMIT")
                Catch
                    Run("ROLLBACK")
                    Throw
                End Try
            Finally
                Run("PRAGMA foreign_keys=ON")
            End Try
        End Sub

        ' OLE DB schema rowset TABLES: TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, TABLE_TYPE,
        ' restricted by catalog (SQL Server: another database of the server), name and type.
        Public Function Tables(ByVal restrictions() As Object) As DataTable
            ' The OLE DB TABLES rowset also carries TABLE_GUID, TABLE_PROPID, DATE_CREATED and
            ' DATE_MODIFIED. This stub builds only these five columns and always leaves
            ' DESCRIPTION empty.
            Dim t As New DataTable("Tables")
            For Each c As String In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE", "DESCRIPTION"}
                t.Columns.Add(c, GetType(String))
            Next
            Dim r As Func(Of Integer, String) = Function(i) If(restrictions IsNot Nothing AndAlso restrictions.Length > i AndAlso restrictions(i) IsNot Nothing AndAlso Not TypeOf restrictions(i) Is DBNull, CStr(restrictions(i)), Nothing)
            Dim catalog As String = r(0)
            Dim source As SqliteConnection = m_Sqlite
            Dim other As SqliteConnection = Nothing
            If Not IsJet AndAlso catalog IsNot Nothing AndAlso Not catalog.Equals(CatalogName, StringComparison.OrdinalIgnoreCase) Then
                Dim f As String = SqlServers.ExistingDatabaseFile(Server, catalog)
                If f Is Nothing Then Return t
                other = SqliteFile(f)
                other.Open()
                source = other
            End If
            Try
                ' Jet's TABLES rowset also lists its system tables, typed SYSTEM TABLE and ACCESS
                ' TABLE. Here only user tables and views appear, with the sqlite_ and AG_ tables
                ' (the password table among them) left out. The TABLE_SCHEMA restriction,
                ' restrictions(1), is never applied.
                Using cmd As New SqliteCommand("SELECT name, type FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite\_%' ESCAPE '\' AND name NOT LIKE 'AG\_%' ESCAPE '\' ORDER BY name", source)
                    Using rd As SqliteDataReader = cmd.ExecuteReader()
                        While rd.Read()
                            Dim name As String = rd.GetString(0)
                            Dim type As String = If(rd.GetString(1) = "view", "VIEW", "TABLE")
                            If r(2) IsNot Nothing AndAlso Not name.Equals(r(2), StringComparison.OrdinalIgnoreCase) Then Continue While
                            If r(3) IsNot Nothing AndAlso Not type.Equals(r(3), StringComparison.OrdinalIgnoreCase) Then Continue While
                            t.Rows.Add(If(IsJet, Nothing, If(catalog, CatalogName)), If(IsJet, Nothing, "dbo"), name, type, Nothing)
                        End While
                    End Using
                End Using
            Finally
                If other IsNot Nothing Then other.Close()
            End Try
            Return t
        End Function

        ' OLE DB schema rowset CATALOGS: the databases of the server (CATALOG_NAME, DESCRIPTION).
        Public Function Catalogs(ByVal restrictions() As Object) As DataTable
            Dim t As New DataTable("Catalogs")
            t.Columns.Add("CATALOG_NAME", GetType(String))
            t.Columns.Add("DESCRIPTION", GetType(String))
            If IsJet Then Return t
            Dim only As String = If(restrictions IsNot Nothing AndAlso restrictions.Length > 0 AndAlso restrictions(0) IsNot Nothing, CStr(restrictions(0)), Nothing)
            For Each db As String In SqlServers.Databases(Server)
                If only Is Nothing OrElse db.Equals(only, StringComparison.OrdinalIgnoreCase) Then t.Rows.Add(db, Nothing)
            Next
            Return t
        End Function
    End Class
End Namespace
