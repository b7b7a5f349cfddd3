Imports System.Data.OleDb
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinToolbars
Imports AgentAlertDll2009

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' What the program leaves for the alert library: a main database made from stubs/maindb, the Agent
' database (password and AGSTable as the program makes them, named in the registry) with mail
' settings into a pickup folder, the shipped AlertDB.mdb beside it, and clsBQAlert set up as
' 001's fp_Alerts and fp_SendAlterts set it.
Friend Class AlertRun
    Implements IDisposable

    ' Where the program records its Agent database, which the library reads.
    Friend Const AgentKey As String = ".DEFAULT\Software\BRINOMEX\AG100"
    Friend ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "agentalert-" & Guid.NewGuid().ToString("N"))
    Friend ReadOnly MainDb As String = Path.Combine(Folder, "Company.mdb")
    Friend ReadOnly AgentDb As String = Path.Combine(Folder, "Agent.mdb")
    Friend ReadOnly AlertDb As String = Path.Combine(Folder, "AlertDB.mdb")
    Friend ReadOnly Pickup As String = Path.Combine(Folder, "pickup")
    Friend ReadOnly Dialogs As New ModalAnswers()
    Private Shared ReadOnly Bin As String = AppDomain.CurrentDomain.BaseDirectory
    ' The last load of the alert types, put back afterwards so a later start of the program loads them.
    Private ReadOnly m_TypesLoaded As String = gf_GetRegSetting("AL100", "GENERAL", "XMLLastUpdated", "01/01/2009")

    Friend Sub New()
        Directory.CreateDirectory(Pickup)
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & MainDb)
            c.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(File.ReadAllText(Path.Combine(Bin, "schema.sql")), c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        File.Copy(Path.Combine(Bin, "AlertDB.mdb"), AlertDb)
        Call New ADOX.Catalog().Create(AgentConnect())
        Exec(AgentConnect(), "CREATE TABLE AGSTable (ParamName VARCHAR(50), ParamValue VARCHAR(255))")
        For Each kv As String() In {New String() {"EmailFrom", "agent@example.com"}, New String() {"Authenticate", "True"},
                                   New String() {"DeliveryMethod", "Specified Pickup Directory"}, New String() {"PickupDirectory", Pickup},
                                   New String() {"Authentication", "Anonymous"}, New String() {"UseSSL", "False"}}
            Exec(AgentConnect(), "INSERT INTO AGSTable (ParamName, ParamValue) VALUES (?, ?)", kv(0), kv(1))
        Next
        Registry.Users.CreateSubKey(AgentKey).SetValue("AgentDatabase", AgentDb)
        Environment.SetEnvironmentVariable("AGENT_MAPI_PICKUP", Pickup)
        clsBQAlert.pDataProvider = "JET"
        clsBQAlert.pConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MainDb & ";Jet OLEDB:Database Password="
        clsBQAlert.pUseForEmail = "SMTP"
        clsBQAlert.pSMTPFromEmailAddress = "agent@example.com"
        clsBQAlert.pConnectStringAG = AlertConnect() & ";Jet OLEDB:Database Password='YOUR_DB_PASSWORD'"
    End Sub

    Friend Function AgentConnect() As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AgentDb & ";Jet OLEDB:Database Password=admin"
    End Function

    Friend Function AlertConnect() As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AlertDb
    End Function

    Friend Function MainConnect() As String
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & MainDb
    End Function

    ' The alert types of the shipped AlertBaseTable.xml, as the set-up window loads them.
    Friend Sub LoadTypes()
        Dim types As New DataSet
        types.ReadXml(Path.Combine(Bin, "AlertBaseTable.xml"))
        For Each r As DataRow In types.Tables("AlertBaseTable").Rows
            Dim cols = types.Tables("AlertBaseTable").Columns.Cast(Of DataColumn)().Where(Function(c) c.ColumnName <> "dataroot_Id" AndAlso Not r.IsNull(c)).ToArray()
            Exec(AlertConnect(), "INSERT INTO AlertBaseTable (" & String.Join(", ", cols.Select(Function(c) c.ColumnName)) & ") VALUES (" &
                 String.Join(", ", cols.Select(Function(c) "?")) & ")", cols.Select(Function(c) r(c)).ToArray())
        Next
    End Sub

    ' An alert of the given type, set up as the window's defaults make it (active, on screen, no
    ' mail, filters off); name/value pairs change those. Returns its AlertDetailsID.
    Friend Function AddAlert(ByVal alertType As Integer, ByVal ParamArray settings() As Object) As Integer
        Dim cols As New Dictionary(Of String, Object) From {{"AlertName", "Alert " & Guid.NewGuid().ToString("N")}, {"AlertID", alertType},
            {"Active", 1}, {"HasOnScreenAlert", 1}, {"HasEmailAddressAlert", 0}, {"HasCGAlert", 0}, {"HasEGAlert", 0}, {"HasVGAlert", 0},
            {"HasOtherEmailAlert", 0}, {"IgnoreLastScanDate", 1}, {"MaxMessages", 5}, {"DateOn", 0}, {"DateAnd", 1},
            {"FilterOn1", 0}, {"FilterOn2", 0}, {"FilterOn3", 0}, {"FilterOn4", 0},
            {"FilterAnd1", 1}, {"FilterAnd2", 1}, {"FilterAnd3", 1}, {"FilterAnd4", 1}}
        For i As Integer = 0 To settings.Length - 1 Step 2
            cols(CStr(settings(i))) = settings(i + 1)
        Next
        Exec(AlertConnect(), "INSERT INTO AlertDetails (" & String.Join(", ", cols.Keys) & ") VALUES (" &
             String.Join(", ", cols.Keys.Select(Function(k) "?")) & ")", cols.Values.ToArray())
        Return CInt(Scalar(AlertConnect(), "SELECT MAX(AlertDetailsID) FROM AlertDetails"))
    End Function

    Friend Function Alert(ByVal id As Integer) As DataRow
        Dim t As New DataTable
        Using da As New OleDbDataAdapter("SELECT * FROM AlertDetails WHERE AlertDetailsID = " & id, AlertConnect())
            da.Fill(t)
        End Using
        Return If(t.Rows.Count = 0, Nothing, t.Rows(0))
    End Function

    Friend Function Mails() As String()
        Return Directory.GetFiles(Pickup, "*.eml").Select(Function(f) File.ReadAllText(f)).ToArray()
    End Function

    ' The on-screen alerts now open.
    Friend Function AlertWindows() As frmAlertMsg()
        Return Application.OpenForms.OfType(Of frmAlertMsg)().ToArray()
    End Function

    ' Opens the set-up window as 001 does (clsBQAlert.ShowUI, modal), runs the steps once it shows,
    ' then closes it; a failing step fails the test.
    Friend Sub ShowUI(ByVal steps As Action(Of frmAgentAlert))
        Dim failure As Exception = Nothing
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick,
            Sub()
                Dim f As frmAgentAlert = Application.OpenForms.OfType(Of frmAgentAlert)().FirstOrDefault()
                If f Is Nothing OrElse Not f.Visible Then Return
                t.Stop()
                Try
                    steps(f)
                Catch ex As Exception
                    failure = ex
                End Try
                f.Close()
            End Sub
        t.Start()
        clsBQAlert.ShowUI()
        t.Dispose()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' Clicks the toolbar button of a tool, as a person does.
    Friend Shared Sub Click(ByVal f As Form, ByVal key As String)
        Dim item As ToolStripItem = Items(f.Controls).First(Function(i) TypeOf i.Tag Is ToolBase AndAlso CType(i.Tag, ToolBase).Key = key)
        item.PerformClick()
        Application.DoEvents()
    End Sub

    ' Raises a control's own event as the mouse, a key or a click does.
    Friend Shared Sub Raise(ByVal c As Control, ByVal handler As String, ByVal e As EventArgs)
        c.GetType().GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Private Shared Iterator Function Items(ByVal controls As Control.ControlCollection) As IEnumerable(Of ToolStripItem)
        For Each c As Control In controls
            If TypeOf c Is ToolStrip Then
                For Each i As ToolStripItem In CType(c, ToolStrip).Items
                    Yield i
                Next
            End If
            For Each i As ToolStripItem In Items(c.Controls)
                Yield i
            Next
        Next
    End Function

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
        If cnGlobal.State <> ConnectionState.Closed Then cnGlobal.Close()
        If cnAGGlobal.State <> ConnectionState.Closed Then cnAGGlobal.Close()
        Environment.SetEnvironmentVariable("AGENT_MAPI_PICKUP", Nothing)
        gf_SaveRegSetting("AL100", "GENERAL", "XMLLastUpdated", m_TypesLoaded)
    End Sub
End Class
