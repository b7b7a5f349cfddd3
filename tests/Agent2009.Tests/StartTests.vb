Imports Agent2009

Public Class StartTests
    ' First start: no Agent database yet; the start creates it beside the program and stores the
    ' first time-card rule for the main database's agent user (gp_SaveData), or under no employee
    ' when the main database has no agent user.
    <Theory>
    <InlineData("JDOE")>
    <InlineData("")>
    Public Sub FirstStartCreatesTheAgentDatabaseWithTheFirstRule(ByVal agentUser As String)
        Using run As New ProgramRun()
            If agentUser <> "" Then ProgramRun.Exec(run.MainConnect(), "INSERT INTO WebUsers (EmployeeID, Misc1) VALUES (?, 'AG09E')", agentUser)
            ' No Agent database is known yet, so the Agent connection has no connection string.
            ConAG.ConnectionString = ""
            AppPath = Path.Combine(run.Folder, "new")
            Directory.CreateDirectory(AppPath)
            Assert.True(gf_CreateNewFile())
            gp_SaveData()
            Assert.Equal(AppPath & "\Agent.mdb", gs_AgentDir)
            Assert.True(CheckAgentDB(gs_ConnectAgent))
            Assert.Equal(24.0, CDbl(ProgramRun.Scalar(gs_ConnectAgent, "SELECT WeeklyGrace FROM Agent WHERE EmployeeID = ?", agentUser)))
            Assert.Equal({"New database was created successfully."}, run.Dialogs.Messages)
        End Using
    End Sub

    ' An Agent database already in the program's folder: Yes deletes it and makes a new one.
    <Fact>
    Public Sub CreatingOverAnExistingDatabaseReplacesIt()
        Using run As New ProgramRun()
            ProgramRun.Exec(gs_ConnectAgent, "INSERT INTO Agent (EmployeeID, Frequency) VALUES ('OLD', 1)")
            run.Dialogs.Answer = DialogResult.Yes
            Assert.True(gf_CreateNewFile())
            Assert.Contains("Database already exists. Would you like to delete it?", run.Dialogs.Messages)
            Assert.Equal(0, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT COUNT(*) FROM Agent")))
        End Using
    End Sub

    ' The start upgrades the Agent database of the previous version (AG90 settings): a copy in the
    ' new program's folder gets report groups, its reports, schedules, rules and settings kept.
    <Fact>
    Public Sub OlderAgentDatabaseIsConverted()
        Using run As New ProgramRun()
            Dim older As String = run.OlderAgentDb()
            Dim oldConnect As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & older & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
            ProgramRun.Exec(oldConnect, "INSERT INTO Agent (EmployeeID, Frequency) VALUES ('JDOE', 2)")
            ProgramRun.Exec(oldConnect, "INSERT INTO Report (QueryID, QueryName, QueryReportName, DBName, Q1RangeOn, Q2RangeOn) VALUES (7, 'Ann''s hours', 'Hours.rpt', '', '0', '0')")
            ProgramRun.Exec(oldConnect, "INSERT INTO AutoRunSettings (QueryID, Frequency, EmailTo, ActionClientGps, ActionEmaiLEmplTitle, ProcessOn) VALUES (7, 1, 'a@example.com', False, False, #1/5/2009#)")
            gp_WritetoReg(ProgramRun.MakerKey & "AG90", "NotifyMinutes", "45")
            AppPath = Path.Combine(run.Folder, "new")
            Directory.CreateDirectory(AppPath)
            Dim agentDir As String = older
            Assert.True(ConvertAgentDBTo2009(agentDir))
            Assert.Equal(AppPath & "\Agent.mdb", agentDir)
            Dim connect As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & agentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
            Assert.True(CheckAgentDB(connect))
            Assert.Equal("Ann's hours", ProgramRun.Scalar(connect, "SELECT GroupName FROM ReportGroup WHERE GroupID = 7"))
            Assert.Equal("Hours.rpt", ProgramRun.Scalar(connect, "SELECT QueryReportName FROM Report WHERE GroupID = 7"))
            Assert.Equal("a@example.com", ProgramRun.Scalar(connect, "SELECT EmailTo FROM AutoRunSettings WHERE QueryID = 7"))
            Assert.Equal(2, CInt(ProgramRun.Scalar(connect, "SELECT Frequency FROM Agent WHERE EmployeeID = 'JDOE'")))
            Assert.Equal("45", ProgramRun.Scalar(connect, "SELECT ParamValue FROM AGSTable WHERE ParamName = 'NotifyMinutes'"))
            Assert.DoesNotContain(run.Dialogs.Messages, Function(m) m.Contains("detected an error"))
        End Using
    End Sub

    ' What CheckAgentDB tells apart: a missing file, a file that is no Agent database, and one
    ' of the older layout (no report groups: quietly False, so the start converts it).
    <Fact>
    Public Sub CheckAgentDBRefusesWhatIsNoCurrentAgentDatabase()
        Using run As New ProgramRun()
            gs_AgentDir = run.Folder & "\Missing.mdb"
            Assert.False(CheckAgentDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd))
            Assert.Contains(" could not locate '" & gs_AgentDir & "'.", run.Dialogs.Messages.Last())
            gs_AgentDir = run.MainDb
            Assert.False(CheckAgentDB(run.MainConnect()))
            Assert.StartsWith("Incorrect Database selected!", run.Dialogs.Messages.Last())
            gs_AgentDir = run.OlderAgentDb()
            Assert.False(CheckAgentDB("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd))
            Assert.Equal(2, run.Dialogs.Messages.Count)
        End Using
    End Sub
End Class
