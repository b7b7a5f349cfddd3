Imports System.Reflection
Imports Agent2009

Public Class CompanyDatabaseTests
    ' A company database made from the main-database schema.
    Private Shared Sub MakeCompany(ByVal file As String)
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file)
            c.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")), c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' An SQL server (stand-in folder SRV) with a company database and another database.
    Private Shared Sub MakeServer(ByVal run As ProgramRun)
        Dim root As String = Path.Combine(run.Folder, "servers")
        Directory.CreateDirectory(Path.Combine(root, "SRV"))
        Environment.SetEnvironmentVariable("AGENT_SQLSERVER_DIR", root)
        MakeCompany(Path.Combine(root, "SRV", "Acme.db"))
        Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(root, "SRV", "Other.db"))
            c.Open()
            Call New Mono.Data.Sqlite.SqliteCommand("CREATE TABLE Notes (Text VARCHAR(50))", c).ExecuteNonQuery()
        End Using
    End Sub

    ' Lists the server's company databases as opening the drop-down does.
    Private Shared Function ListDatabases(ByVal w As frmOpenDataBase) As String()
        w.txtServerName.Text = "SRV"
        w.chkUseWinAuth.Checked = True
        GetType(ComboBox).GetMethod("OnDropDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(w.cmbDatabase, {EventArgs.Empty})
        Return w.cmbDatabase.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray()
    End Function

    ' Job 4: the SQL menu entry opens the database window, which lists the server's company
    ' databases; cancelled, nothing changes and no restart follows.
    <Fact>
    Public Sub SqlMenuListsServerDatabasesAndCancelKeepsCurrent()
        Using run As New ProgramRun()
            run.AddEmployee("E1", "e1@example.com")
            MakeServer(run)
            Try
                Dim listed() As String = Nothing
                gb_restart = False
                Dim f As frmAgent = run.TimeCardWindow()
                Using answer As New FormAnswer(Function(w) TypeOf w Is frmOpenDataBase,
                                               Sub(w)
                                                   listed = ListDatabases(CType(w, frmOpenDataBase))
                                                   CType(w, frmOpenDataBase).cmdCancel.PerformClick()
                                               End Sub)
                    ProgramRun.ClickTool(f, "mnuBQSQL")
                End Using
                Assert.Equal({"Acme"}, listed)
                Assert.False(gb_restart)
                Assert.Equal(run.MainConnect(), cnGlobal.ConnectionString)
                Assert.Equal("", gf_GetRegSetting("CHKSQLSERVER", ""))
            Finally
                Environment.SetEnvironmentVariable("AGENT_SQLSERVER_DIR", Nothing)
            End Try
        End Using
    End Sub

    ' Job 4: OK on a listed company database stores the server and database as the settings the
    ' start reads, and asks for the restart (which fp_OpenSQL then makes through main()).
    <Fact>
    Public Sub SqlDatabaseWindowOkStoresChoiceAndAsksRestart()
        Using run As New ProgramRun()
            MakeServer(run)
            Try
                gb_restart = False
                Using w As New frmOpenDataBase()
                    w.Show()
                    w.cmbDatabase.Text = ListDatabases(w)(0)
                    w.cmdOk.PerformClick()
                End Using
                Assert.True(gb_restart)
                Assert.Equal({"SRV", "1", "SQL", "Acme"}, {"SERVERNAME", "CHKSQLSERVER", "DataProvider", "Database"}.Select(Function(k) gf_GetRegSetting(k, "")).ToArray())
                Assert.Contains("Initial Catalog=Acme", gs_ConnectString)
                Assert.Empty(run.Dialogs.Messages)
            Finally
                gb_restart = False
                Environment.SetEnvironmentVariable("AGENT_SQLSERVER_DIR", Nothing)
            End Try
        End Using
    End Sub

    ' Job 4: OK in the SQL database window restarts the program on the chosen database: the main
    ' window loads again and its login (closed unanswered) names the new company.
    <Fact>
    Public Sub SqlDatabaseOkRestartsIntoTheLoginOfTheNewCompany()
        Using run As New ProgramRun()
            run.AddEmployee("E1", "e1@example.com")
            MakeServer(run)
            Using c As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & Path.Combine(run.Folder, "servers", "SRV", "Acme.db"))
                c.Open()
                Call New Mono.Data.Sqlite.SqliteCommand("INSERT INTO Company (CoName) VALUES ('Acme Co')", c).ExecuteNonQuery()
                Call New Mono.Data.Sqlite.SqliteCommand("INSERT INTO Employee (EmployeeID, Status, IsSub) VALUES ('E1', 'Active', 0)", c).ExecuteNonQuery()
            End Using
            gp_SetDBtoRegistry(gs_AgentDir)
            gp_WritetoReg("Load_Wizard", "1")
            Try
                Dim login As String = Nothing
                Dim f As frmAgent = run.TimeCardWindow()
                gb_ClickedFromLoginMenu = True
                Using pick As New FormAnswer(Function(w) TypeOf w Is frmOpenDataBase,
                                             Sub(w)
                                                 Dim d As frmOpenDataBase = CType(w, frmOpenDataBase)
                                                 d.cmbDatabase.Text = ListDatabases(d)(0)
                                                 d.cmdOk.PerformClick()
                                             End Sub),
                      answer As New FormAnswer(Function(w) TypeOf w Is frmLogin,
                                               Sub(w)
                                                   login = CType(w, frmLogin).LblLogin.Text
                                                   w.DialogResult = DialogResult.Cancel
                                               End Sub)
                    ProgramRun.ClickTool(f, "mnuBQSQL")
                End Using
                Assert.Equal("Company: Acme Co", login)
                Assert.Contains("Initial Catalog=Acme", cnGlobal.ConnectionString)
                ' After the switch, Cancel in the same window changes nothing and shows no login.
                Using cancel As New FormAnswer(Function(w) TypeOf w Is frmOpenDataBase,
                                               Sub(w) CType(w, frmOpenDataBase).cmdCancel.PerformClick()),
                      again As New FormAnswer(Function(w) TypeOf w Is frmLogin,
                                              Sub(w) w.DialogResult = DialogResult.Cancel)
                    ProgramRun.ClickTool(f, "mnuBQSQL")
                    Assert.True(cancel.Shown)
                    Assert.False(again.Shown)
                End Using
                Assert.Contains("Initial Catalog=Acme", cnGlobal.ConnectionString)
            Finally
                gb_ClickedFromLoginMenu = False
                Environment.SetEnvironmentVariable("AGENT_SQLSERVER_DIR", Nothing)
            End Try
        End Using
    End Sub

    ' What decides a switch to another company file: a main database of this version passes.
    <Fact>
    Public Sub CompanyFileCheckAcceptsMainDatabase()
        Using run As New ProgramRun()
            Dim other As String = Path.Combine(run.Folder, "Other.mdb")
            MakeCompany(other)
            Assert.True(gf_CheckValidDB(other, False, ""))
        End Using
    End Sub
End Class
