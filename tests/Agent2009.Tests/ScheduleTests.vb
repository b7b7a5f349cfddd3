Imports Agent2009

' Job 12: scheduled report groups run by the main window's timer (fp_AutoReport → gp_PrintFromTimer,
' e-mail as PDF through gp_EmailInvoices → gp_EmailReportBySMTP).
Public Class ScheduleTests
    ''' <summary>
    ''' A group that is due today and is mailed rather than printed. The checks cover the message,
    ''' the removal of the exported PDF, and both marks of the run: ProcessOn in the Agent database
    ''' and LastTmrProcCall in the registry.
    ''' </summary>
    <Fact>
    Public Sub DueReportIsMailedAsPdfAndMarkedProcessed()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            run.SignedIn()
            run.MailIntoPickup()
            run.AddReportFile("Hours.rpt")
            ' Frequency 1 with a last run one day back makes the group due today. The end date a
            ' year ahead keeps it inside its active window.
            run.AddSchedule("Hours.rpt", 1, Now.Date.AddDays(-1), Now.Date.AddYears(1), emailTo:="boss@example.com")
            ' Clearing LastTmrProcCall first means the final assertion can only pass if
            ' fp_AutoReport wrote the value itself during this run.
            gp_WritetoReg("LastTmrProcCall", "")
            ProgramRun.Run(main, "fp_AutoReport")
            ' Exactly one message is expected, so a single due group with one address yields one
            ' mail.
            Assert.Equal(1, run.Mails().Length)
            Dim mail As String = File.ReadAllText(run.Mails()(0))
            Assert.Contains("boss@example.com", mail)
            Assert.Contains("Hours.pdf", mail)
            ' The report folder path has its backslashes turned into forward slashes before the
            ' check that the exported PDF no longer exists after mailing.
            Assert.False(File.Exists(run.ReportDir.Replace("\", "/") & "Hours.pdf"))
            ' ProcessOn moves to today, and that date is what keeps the group from running again
            ' the same day.
            Assert.Equal(Now.Date, CDate(ProgramRun.Scalar(gs_ConnectAgent, "SELECT ProcessOn FROM AutoRunSettings")))
            Assert.NotEqual("", gf_GetRegSetting("LastTmrProcCall", ""))
        End Using
    End Sub

    ' A group runs when a whole period has passed since it last ran, before its end date, once a day.
    <Theory>
    <InlineData(1, "d", -1, True)>
    <InlineData(1, "d", 0, False)> ' already processed today
    <InlineData(2, "d", -7, True)>
    <InlineData(2, "d", -6, False)>
    <InlineData(3, "d", -14, True)>
    <InlineData(3, "d", -13, False)>
    <InlineData(4, "d", -15, True)>
    <InlineData(4, "d", -14, False)>
    <InlineData(5, "m", -1, True)>
    <InlineData(5, "m", 0, False)>
    <InlineData(6, "m", -2, True)>
    <InlineData(6, "m", -1, False)>
    <InlineData(7, "m", -3, True)>
    <InlineData(7, "m", -2, False)>
    <InlineData(8, "m", -12, True)>
    <InlineData(8, "m", -11, False)>
    <InlineData(9, "m", -24, False)>
    Public Sub FrequencyDecidesWhetherAGroupIsDue(ByVal frequency As Integer, ByVal unit As String, ByVal ago As Integer, ByVal due As Boolean)
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            run.SignedIn()
            run.AddReportFile("Hours.rpt")
            ' Rows marked "d" move the last run back by days and rows marked "m" by months. For
            ' example, frequency 2 with ago -7 puts the last run a week back and must print, while
            ' -6 must not, so frequency 2 acts as a seven-day period.
            Dim lastRun As Date = If(unit = "d", Now.Date.AddDays(ago), Now.Date.AddMonths(ago))
            ' print:=-1 sends the group to the captured printer output instead of mail, so whether
            ' it ran is read from run.Printed().
            run.AddSchedule("Hours.rpt", frequency, lastRun, Now.Date.AddYears(1), print:=-1)
            ProgramRun.Run(main, "fp_AutoReport")
            Assert.Equal(due, run.Printed().Contains("Report: Hours.rpt"))
            ' A group that ran has ProcessOn stamped with today. A group that was not due keeps
            ' the last-run date the test gave it.
            Assert.Equal(If(due, Now.Date, lastRun), CDate(ProgramRun.Scalar(gs_ConnectAgent, "SELECT ProcessOn FROM AutoRunSettings")))
        End Using
    End Sub

    <Fact>
    Public Sub GroupPastItsEndDateDoesNotRun()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            run.SignedIn()
            run.AddReportFile("Hours.rpt")
            ' A last run five days back would make a daily group due, so only the end date of
            ' yesterday can explain the empty output.
            run.AddSchedule("Hours.rpt", 1, Now.Date.AddDays(-5), Now.Date.AddDays(-1), print:=-1)
            ProgramRun.Run(main, "fp_AutoReport")
            Assert.Equal("", run.Printed())
        End Using
    End Sub

    <Fact>
    Public Sub GroupWithNoEndDateRuns()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            run.SignedIn()
            run.AddReportFile("Hours.rpt")
            run.AddSchedule("Hours.rpt", 1, Now.Date.AddDays(-5), Now.Date, print:=-1)
            ' AddSchedule needs an end date, so the test clears EndDate afterwards to check that a
            ' group with no end date still runs.
            ProgramRun.Exec(gs_ConnectAgent, "UPDATE AutoRunSettings SET EndDate = NULL")
            ProgramRun.Run(main, "fp_AutoReport")
            Assert.Contains("Report: Hours.rpt", run.Printed())
        End Using
    End Sub

    ' Recipients by employee group, client group and employee title come from the main database.
    <Theory>
    <InlineData("emp")>
    <InlineData("client")>
    <InlineData("title")>
    Public Sub RecipientsAreResolvedFromTheMainDatabase(ByVal kind As String)
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            run.SignedIn()
            run.MailIntoPickup()
            ' The second employee has no group, client or title in common with the filters, so an
            ' address reaching the mail must come through the one recipient source under test.
            ProgramRun.Exec(run.MainConnect(), "INSERT INTO Employee (EmployeeID, EmpTitle, EmpEmail) VALUES ('E1', 'Partner', 'ann@example.com')")
            ProgramRun.Exec(run.MainConnect(), "INSERT INTO Employee (EmployeeID, EmpTitle, EmpEmail) VALUES ('E2', 'Clerk', 'bob@example.com')")
            ProgramRun.Exec(run.MainConnect(), "INSERT INTO EmployeeGroup (EGID) VALUES ('OWNERS')")
            ProgramRun.Exec(run.MainConnect(), "INSERT INTO EmployeeGroupDetail (EGID, EmployeeID) VALUES ('OWNERS', 'E1')")
            ' The client shares the first employee's address, so the same address is expected
            ' whichever kind is chosen.
            ProgramRun.Exec(run.MainConnect(), "INSERT INTO Client (ClientID, ClientEmail) VALUES ('C1', 'ann@example.com')")
            ProgramRun.Exec(run.MainConnect(), "INSERT INTO ClientGroup (CGID) VALUES ('KEY')")
            ProgramRun.Exec(run.MainConnect(), "INSERT INTO ClientGroupDetail (CGID, ClientID) VALUES ('KEY', 'C1')")
            run.AddReportFile("Hours.rpt")
            ' Only the argument that matches kind is filled and the other two stay empty, so each
            ' row tests one source of recipients on its own.
            run.AddSchedule("Hours.rpt", 1, Now.Date.AddDays(-1), Now.Date.AddYears(1),
                            empGroups:=If(kind = "emp", "OWNERS", ""), clientGroups:=If(kind = "client", "KEY", ""), titles:=If(kind = "title", "Partner", ""))
            ProgramRun.Run(main, "fp_AutoReport")
            Assert.Equal(1, run.Mails().Length)
            Assert.Contains("ann@example.com", run.MailedTo())
        End Using
    End Sub

    ' The saved filters become the report's selection formula: a date range, a single value, and
    ' the And/Or that joins a later filter.
    <Theory>
    <InlineData(-1, " AND ")>
    <InlineData(0, " OR ")>
    Public Sub SavedFiltersBecomeTheSelectionFormula(ByVal andOn As Integer, ByVal joiner As String)
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            run.SignedIn()
            ' The second argument describes table TimeEntry with fields TEDate and EmployeeID, and
            ' these are the names the expected selection formula refers to.
            run.AddReportFile("Hours.rpt", "table TimeEntry: TEDate, EmployeeID")
            run.AddSchedule("Hours.rpt", 1, Now.Date.AddDays(-1), Now.Date.AddYears(1), print:=-1)
            ' Slot 1 uses RangeType 'Select...', so its typed From and To dates apply. Slot 4 has
            ' equal From and To. Q4And receives andOn, where -1 joins with AND and 0 with OR. The
            ' text '1/2/2024' is read month first and becomes Date(2024, 1, 2).
            ProgramRun.Exec(gs_ConnectAgent, "UPDATE Report SET Q1On = -1, Q1And = -1, Q1Field = 'Time Entry Date', Q1From = '1/2/2024', Q1To = '1/31/2024', Q1RangeType = 'Select...', Q1RangeOn = 'False', " &
                            "Q4On = -1, Q4And = ?, Q4Field = 'Employee ID', Q4From = 'E1', Q4To = 'E1'", andOn)
            ProgramRun.Run(main, "fp_AutoReport")
            ' Line feeds are stripped so the formula matches even if it is printed across several
            ' lines. The single value still becomes a two-sided range with equal bounds.
            Assert.Contains("Selection formula: ({TimeEntry.TEDate} >= Date(2024, 1, 2) AND {TimeEntry.TEDate} <= Date(2024, 1, 31)) " &
                            joiner & "({Employee.EmployeeID} >= 'E1' AND {Employee.EmployeeID} <= 'E1')", run.Printed().Replace(vbLf, ""))
        End Using
    End Sub

    ' Under a day/month/year culture (en-AU) a preset period keeps its days and months.
    <Fact>
    Public Sub PresetPeriodUnderDayMonthCultureKeepsItsDates()
        ' The culture is saved before the run and restored in the Finally block even if the run
        ' throws, so later tests do not inherit en-AU.
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            run.SignedIn()
            run.AddReportFile("Hours.rpt", "table TimeEntry: TEDate, EmployeeID")
            run.AddSchedule("Hours.rpt", 1, Now.Date.AddDays(-1), Now.Date.AddYears(1), print:=-1)
            ' Empty From and To with RangeType 'Last Year' leave the program to compute both
            ' bounds itself.
            ProgramRun.Exec(gs_ConnectAgent, "UPDATE Report SET Q1On = -1, Q1And = -1, Q1Field = 'Time Entry Date', Q1From = '', Q1To = '', Q1RangeType = 'Last Year', Q1RangeOn = 'False'")
            ' The culture is switched only after setup, so only the date work inside fp_AutoReport
            ' runs under day/month/year order.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-AU")
            Try
                ProgramRun.Run(main, "fp_AutoReport")
            Finally
                Threading.Thread.CurrentThread.CurrentCulture = culture
            End Try
            ' The expected bounds are January 1 and December 31 of the previous year. Day and
            ' month must come out as 1, 1 and 12, 31 regardless of the culture.
            Dim y As Integer = Now.Year - 1
            Assert.Contains("Selection formula: ({TimeEntry.TEDate} >= Date(" & y & ", 1, 1) AND {TimeEntry.TEDate} <= Date(" & y & ", 12, 31))", run.Printed().Replace(vbLf, ""))
        End Using
    End Sub

    ' A report saved on a database of the SQL-server stand-in prints from that database.
    <Fact>
    Public Sub ReportOnAnSqlDatabasePrintsFromIt()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            run.SignedIn()
            Dim servers As String = Path.Combine(run.Folder, "sql")
            ' AGENT_SQLSERVER_DIR points the program's server lookup at a folder. In it,
            ' MYSERVER\Company.db, copied from the main database, is found as database Company on
            ' server MYSERVER.
            Using New EnvSetting("AGENT_SQLSERVER_DIR", servers)
            Directory.CreateDirectory(Path.Combine(servers, "MYSERVER"))
            File.Copy(run.MainDb, Path.Combine(servers, "MYSERVER", "Company.db"))
            run.AddReportFile("Hours.rpt")
            run.AddSchedule("Hours.rpt", 1, Now.Date.AddDays(-1), Now.Date.AddYears(1), print:=-1)
            ' The report row names the server, database and user, and the password is stored
            ' through DoEncrypt.
            ProgramRun.Exec(gs_ConnectAgent, "UPDATE Report SET IsBQDB = 3, DBName = 'Company', DBSQLServerName = 'MYSERVER', DBSQLUserID = 'sa', DBPwd = ?, UsesWinAuth = '0'", DoEncrypt("pw"))
            ProgramRun.Run(main, "fp_AutoReport")
            ' The printed output names the server, the database and the user, which shows the
            ' report printed from the database saved with it.
            Assert.Contains("Database: MYSERVER / Company (user sa)", run.Printed())
            End Using
        End Using
    End Sub
End Class
