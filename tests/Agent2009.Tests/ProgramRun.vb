Imports System.Data.OleDb
Imports Agent2009

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' What a start of the program leaves behind the licence check, without passing it: a main database
' made from stubs/maindb, the Agent database made by the program's own DDL, and the globals set as
' mdlMain.main sets them. Nothing here passes the licence check; tests begin behind it.
Partial Friend Class ProgramRun
    Implements IDisposable

    ' The registry key of the maker's products, under which the older version and the main product keep settings.
    Friend Const MakerKey As String = "Software\BRINOMEX\"
    Friend ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "agent-" & Guid.NewGuid().ToString("N"))
    Friend ReadOnly MainDb As String = Path.Combine(Folder, "Company.mdb")
    Friend ReadOnly Pickup As String = Path.Combine(Folder, "pickup")
    Friend ReadOnly Dialogs As New ModalAnswers()

    Friend Sub New()
        Directory.CreateDirectory(Pickup)
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & MainDb)
            c.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")), c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        ' gf_CreateNewFile's steps: the file in the application folder, then the program's tables.
        AppPath = Folder
        gs_DBAPpwd = "admin"
        gs_AgentDir = Path.Combine(Folder, "Agent.mdb")
        gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
        Dim catalog As New ADOX.Catalog
        catalog.Create(gs_ConnectAgent)
        catalog.let_ActiveConnection(gs_ConnectAgent)
        gp_NTAgentEmployeeSQL(catalog)
        gp_NTReportGroupSQL(catalog)
        gp_NTQuerySQL(catalog)
        gp_NTAutoRunSQL(catalog)
        gp_NDRelationships(catalog)
        gp_NTAGSTableSQL(catalog)
        If ConAG.State <> ConnectionState.Closed Then ConAG.Close()
        ConAG.ConnectionString = gs_ConnectAgent
        ' The company database as mdlMain.main opens a Jet one.
        gs_DataProvider = "JET"
        gs_DBDir = MainDb
        gs_DBpwd = ""
        gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_DBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd
        ls_ConnectStringForReports = gs_ConnectString
        If cnGlobal.State <> ConnectionState.Closed Then cnGlobal.Close()
        cnGlobal.ConnectionString = gs_ConnectString
    End Sub

    ' Mail by SMTP into the pickup folder, through the program's own settings; SMTP is chosen as the
    ' Options' SMTP button chooses it (an earlier test may have left MAPI).
    Friend Sub MailIntoPickup()
        gs_EmailUsing = "SMTP"
        For Each kv As String() In {New String() {"EmailUsing", "SMTP"}, New String() {"EmailFrom", "agent@example.com"}, New String() {"Authenticate", "True"},
                                   New String() {"DeliveryMethod", "Specified Pickup Directory"}, New String() {"PickupDirectory", Pickup},
                                   New String() {"Authentication", "Anonymous"}, New String() {"UseSSL", "False"}}
            gp_WritetoReg(kv(0), kv(1))
        Next
    End Sub

    Friend Function Mails() As String()
        Return Directory.GetFiles(Pickup, "*.eml")
    End Function

    Friend Function MainConnect() As String
        Return gs_ConnectString
    End Function

    ' Runs one statement on a database through this test's own OLE DB stand-in copy.
    Friend Shared Sub Exec(ByVal connect As String, ByVal sql As String, ByVal ParamArray values() As Object)
        Using cn As New OleDbConnection(connect)
            cn.Open()
            Using cmd As New OleDbCommand(sql, cn)
                For Each v As Object In values
                    cmd.Parameters.AddWithValue("?", v)
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Friend Shared Function Scalar(ByVal connect As String, ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Using cn As New OleDbConnection(connect)
            cn.Open()
            Using cmd As New OleDbCommand(sql, cn)
                For Each v As Object In values
                    cmd.Parameters.AddWithValue("?", v)
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Dialogs.Dispose()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            f.Dispose()
        Next
        If ConAG.State <> ConnectionState.Closed Then ConAG.Close()
        If cnGlobal.State <> ConnectionState.Closed Then cnGlobal.Close()
    End Sub
End Class
