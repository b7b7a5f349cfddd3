Imports AgentService

Public Class ServiceTests
    Implements IDisposable

    Private ReadOnly m_Db As New ServiceDatabases()

    Public Sub Dispose() Implements IDisposable.Dispose
        If conAG.State <> ConnectionState.Closed Then conAG.Close()
        If cnGlobal IsNot Nothing AndAlso cnGlobal.State <> ConnectionState.Closed Then cnGlobal.Close()
    End Sub

    ' Job 24: without the Agent database the service has nothing to watch and stops.
    <Fact>
    Public Sub StartWithoutAgentDatabaseStops()
        File.Delete(m_Db.AgentDb)
        Assert.True(setValues())
    End Sub

    ' Job 24: with both databases present the settings are loaded and the reminder tables made.
    <Fact>
    Public Sub StartLoadsSettingsAndReminderTables()
        m_Db.Setting("CCManager", "1")
        Assert.False(setValues())
        Assert.Equal("1", gs_NotifyMinutes)
        Assert.True(CBool(gs_CCMgr))
        Assert.True(Daily_AgentMsg.Columns.Contains("CC"))
        Assert.True(Weekly_AgentMsg.Columns.Contains("MgrEmail"))
    End Sub

    ' Job 25: one tick finds yesterday's missing card and mails the employee, the manager in CC.
    <Fact>
    Public Sub TickMailsMissingTimeCardWithManagerInCc()
        m_Db.AddWatchedEmployee("E1")
        m_Db.Setting("SendAutoEmail", "1")
        m_Db.Setting("CCManager", "1")
        Assert.False(setValues())
        Call New clsAgentService().tmrTC_Tick(Nothing, Nothing)
        Dim mails() As String = m_Db.Mails()
        Assert.Single(mails)
        Dim text As String = File.ReadAllText(mails(0))
        Assert.Contains("e1@example.com", text)
        Assert.Contains("Cc: boss@example.com", text)
        Assert.Contains("Missing for", text)
    End Sub

    ' Job 25: once the day's limit of reminder batches is used up, nothing more is sent.
    <Fact>
    Public Sub DailyLimitStopsReminders()
        m_Db.AddWatchedEmployee("E1")
        m_Db.Setting("SendAutoEmail", "1")
        m_Db.Setting("MAXTCEMAILS", "1")
        m_Db.Setting("NOOFTCEMAILSSENT", "1")
        m_Db.Setting("LASTTCEMAILDATE", gf_GetDecimalDate(Now.Date))
        Assert.False(setValues())
        Call New clsAgentService().tmrTC_Tick(Nothing, Nothing)
        Assert.Empty(m_Db.Mails())
    End Sub

    ' Job 26: a due daily report is exported as PDF, mailed, its file deleted and ProcessOn set.
    <Fact>
    Public Sub TickMailsDueReportAsPdf()
        m_Db.AddDailyMailedReport("Hours.rpt", "boss@example.com")
        Assert.False(setValues())
        Call New clsAgentService().tmrTC_Tick(Nothing, Nothing)
        Dim mails() As String = m_Db.Mails()
        Assert.Single(mails)
        Dim text As String = File.ReadAllText(mails(0))
        Assert.Contains("boss@example.com", text)
        Assert.Contains("application/pdf", text)
        Assert.Empty(Directory.GetFiles(m_Db.Folder, "*.pdf", SearchOption.AllDirectories))
        Using cn As New System.Data.OleDb.OleDbConnection(m_Db.AgentConnect())
            cn.Open()
            Assert.Equal(Now.Date, CDate(New System.Data.OleDb.OleDbCommand("SELECT ProcessOn FROM AutoRunSettings", cn).ExecuteScalar()))
        End Using
    End Sub

    ' Under a day/month/year culture (en-AU) a preset period keeps its days and months.
    <Fact>
    Public Sub PresetPeriodUnderDayMonthCultureKeepsItsDates()
        m_Db.AddDailyMailedReport("Hours.rpt", "boss@example.com")
        File.WriteAllText(Path.Combine(m_Db.Folder, "Hours.rpt"), "table TimeExpense: TEDate" & vbLf)
        ServiceDatabases.Exec(m_Db.AgentConnect(), "UPDATE Report SET Q1On = -1, Q1And = -1, Q1Field = 'Time Expense Date', Q1From = '', Q1To = '', Q1RangeType = 'Last Year', Q1RangeOn = 'False'")
        Assert.False(setValues())
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-AU")
        Try
            Call New clsAgentService().tmrTC_Tick(Nothing, Nothing)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Dim y As Integer = Now.Year - 1
        Assert.Contains("({TimeExpense.TEDate} >= Date(" & y & ", 1, 1) AND {TimeExpense.TEDate} <= Date(" & y & ", 12, 31))", File.ReadAllText(m_Db.Mails()(0)))
    End Sub

    ' Job 27: an active alert whose query finds rows (an employee without an e-mail address) is
    ' mailed to its addresses.
    <Fact>
    Public Sub TickMailsActiveAlert()
        ServiceDatabases.Exec(m_Db.MainConnect(), "INSERT INTO Employee (EmployeeID, EmpFName, EmpLName, Status) VALUES ('E9', 'No', 'Mail', 'Active')")
        m_Db.AddMailedAlert(4, "office@example.com")
        Assert.False(setValues())
        Call New clsAgentService().tmrTC_Tick(Nothing, Nothing)
        Dim mails() As String = m_Db.Mails()
        Assert.Single(mails)
        Dim text As String = File.ReadAllText(mails(0))
        Assert.Contains("To: office@example.com", text)
        Assert.Contains("Rows found", text)
    End Sub
End Class
