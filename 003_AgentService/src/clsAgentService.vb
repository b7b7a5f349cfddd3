' Runs as a Windows service whose one-second timer drives periodic time-card monitoring, scheduled
' reports and alerts. On each tick where the notify interval in minutes has passed, fp_RunTCQuery
' compares each enabled agent's logged hours with the hours expected for the last working day or
' week, and queues short or missing cases in the shared Daily_AgentMsg and Weekly_AgentMsg tables.
' fp_EmailClick then mails those cases through the SMTP function, under a per-day call limit. The
' tick then runs fp_AutoReport, which handles due report schedules through gp_PrintFromTimer and
' the address lookups, and finally fp_SendAlterts. The connections (conAG for the agent and report
' settings tables, cnGlobal for time entries and employees), the timing values and flags such as
' gi_TimerinProgress and fi_InProcess are not declared in this class; setValues must report a
' usable database in OnStart before the timer is wired.
Option Strict Off
Option Explicit On

Imports System.Data
Imports System.Data.OleDb
Imports System.Diagnostics
Imports System.IO
Imports System.Timers

''' <summary>
''' Service class hosted by Main. Everything it does runs from OnStart, OnStop and the timer
''' handler. Most of the state it reads or changes (connections, message tables, registry-backed
''' settings) is not declared in this class and is shared with the rest of the program.
''' </summary>
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class clsAgentService
    Inherits System.ServiceProcess.ServiceBase

    ''' <summary>
    ''' InitializeComponent never assigns this container, so Dispose tests it for Nothing before
    ''' disposing it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Private myService As ServiceProcess.ServiceController

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed parts are released only when called through Dispose (disposing True); the base
        ' class is disposed in both cases.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' The main entry point for the process
    <System.Diagnostics.DebuggerNonUserCode()> _
    <MTAThread()> _
    Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ' Main builds a one-element array holding a new instance, whose constructor sets
        ' ServiceName. Run then blocks while the service control manager calls OnStart and OnStop
        ' on it.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {New clsAgentService}

        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub

    ' Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        '
        'clsAgentService
        '
        Me.ServiceName = "Agent2009"

    End Sub

    Private ptsql As String

    ''' <summary>
    ''' Tested in gp_PrintFromTimer right after gp_FillCustomLabelsArrays; when True, the report
    ''' step returns before it opens any connection or prints.
    ''' </summary>
    Dim lb_RptErr As Boolean = False
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread every 1000 ms and keeps firing
    ''' while a handler is still running. For that reason tmrTC_Tick guards itself with
    ''' gi_TimerinProgress, and fp_AutoReport also disables the timer during its run.
    ''' </summary>
    Private TmrTC As New System.Timers.Timer(1000)

    Public Sub New()
        MyBase.New()

        ' Any exception from InitializeComponent is caught and dropped, so construction always
        ' completes.
        Try
            'This call is required by the Windows Form Designer.
            InitializeComponent()


        Catch ex As Exception

        Finally

        End Try

    End Sub

    ' Executed when the service is started.
    Protected Overrides Sub OnStart(ByVal args() As String)

        Dim lb_NoDataBase As Boolean

        ' Load values from the Registry.
        lb_NoDataBase = setValues()
        ' lb_NoDataBase is the result of setValues. True stops the service at once without wiring
        ' the timer, so no tick ever runs.
        If lb_NoDataBase Then
            Me.Stop()
        Else
            ' The handler is attached only here and detached in OnStop, so a stop-start cycle does
            ' not add a second subscription. Enabling the timer starts the one-second ticks.
            AddHandler TmrTC.Elapsed, AddressOf tmrTC_Tick
            TmrTC.Enabled = True
        End If

    End Sub

    ' Executed when the service is stopped.
    Protected Overrides Sub OnStop()
        ' All teardown depends on the timer being enabled: if OnStart stopped the service before
        ' enabling it, neither connection is touched here.
        If TmrTC.Enabled = True Then
            TmrTC.Enabled = False
            RemoveHandler TmrTC.Elapsed, AddressOf tmrTC_Tick
            ' Each shared connection is closed only when it is not already closed, since readers
            ' opened with CloseConnection may already have closed it.
            If cnGlobal.State <> ConnectionState.Closed Then
                cnGlobal.Close()
            End If
            If conAG.State <> ConnectionState.Closed Then
                conAG.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Timer callback. It runs the check, report and alert cycle only once every gs_NotifyMinutes
    ''' minutes, measured from fv_lastQueryTime; on other ticks it just refreshes the gs_Monitor
    ''' countdown.
    ''' </summary>
    Sub tmrTC_Tick(ByVal pSender As Object, ByVal pArgs As ElapsedEventArgs)

        ' A tick that arrives while an earlier one is still working returns here. The flag is
        ' raised before the query and cleared by the outer Finally.
        If gi_TimerinProgress Then Exit Sub

        Try
            Dim li_Dif As Object
            Dim li_Monitor As Object
            Dim lsNotifyMin As Object

            Try

                ' A non-numeric interval is reloaded from the NotifyMinutes registry value and
                ' this tick ends. The next tick retries with the reloaded value, so a bad setting
                ' only delays checking.
                If Not IsNumeric(gs_NotifyMinutes) Then
                    gs_NotifyMinutes = gf_GetRegSetting("NotifyMinutes", "")
                    Exit Sub
                End If
                'Calculate the logic for the timer control.
                lsNotifyMin = Trim(gs_NotifyMinutes)
                ' A blank or zero interval switches the whole check, report and alert cycle off
                ' for this tick.
                If lsNotifyMin = "" Or lsNotifyMin = "0" Then Exit Sub
                ' DateDiff with minutes counts minute boundaries crossed, not full 60-second
                ' spans: from 10:00:50 to 10:01:10 it gives 1.
                li_Dif = DateDiff(DateInterval.Minute, CDate(fv_lastQueryTime), Now)

                'Monitor the time card timer.
                Dim li_DifMon As Object
                li_DifMon = DateDiff(DateInterval.Second, CDate(fv_lastQueryTime), Now)

                ' Seconds left until the next run: with a 5-minute interval and 130 seconds
                ' elapsed, this is 300 - 130 = 170.
                li_Monitor = ((lsNotifyMin * 60) - li_DifMon)

                If li_Monitor < 0 Then
                    gs_Monitor = "00:00"
                Else
                    ' Splits the countdown into minutes and seconds: 170 \ 60 = 2 and 170 Mod 60 =
                    ' 50, shown as 2:50. An overdue run shows 00:00.
                    gs_Monitor = (li_Monitor \ 60) & ":" & (li_Monitor Mod 60)
                End If

                ' Once the elapsed whole minutes reach the interval, the agent query runs.
                ' fv_lastQueryTime is stamped before and again after fp_RunTCQuery, so the next
                ' interval is measured from the end of the query.
                If li_Dif >= CInt(lsNotifyMin) Then
                    gb_AfterLoad = True
                    fv_lastQueryTime = Now
                    ' Raised before the query so that ticks arriving during it return at once.
                    gi_TimerinProgress = True
                    Call fp_RunTCQuery()
                    fv_lastQueryTime = Now

                    ' When a run-at time is configured, reports and alerts wait until that time of
                    ' day. The time-card query above has already run by then, and the outer
                    ' Finally clears the in-progress flag.
                    If gb_RunAt And CDate(gs_RunAtTime).TimeOfDay > Now.TimeOfDay Then Exit Sub

                    ' fp_AutoReport runs in three cases: the stored last report run (a decimal
                    ' date) is earlier than today's midnight converted to UTC, gi_IsCurrentReport
                    ' is -1, or gb_AfterLoad is True.
                    If (gs_LastTmrProcCall < gf_GetDecimalDate(TimeZone.CurrentTimeZone.ToUniversalTime(Now.Date)) Or gi_IsCurrentReport = -1) Or gb_AfterLoad = True Then
                        gi_TimerinProgress = True
                        fp_AutoReport()
                        ' Cleared after the report run, so a -1 request is acted on only once.
                        gi_IsCurrentReport = 0
                    End If

                    ' The flag is raised again before alerts, so overlapping ticks keep returning
                    ' early while fp_SendAlterts runs.
                    gi_TimerinProgress = True
                    fp_SendAlterts()

                End If 'END OF TIMER CONTROL.

                ' The early exits above, including the run-at check and the error path, skip this
                ' reset.
                gb_AfterLoad = False
            Catch ex As Exception
                ' Any exception in the cycle is written through WriteToEventLog as an error entry,
                ' and the tick ends; the outer Finally still clears the in-progress flag.
                WriteToEventLog(ex.Message, "", EventLogEntryType.Error, "VelroVio")
                Exit Sub
            End Try

        Finally
            ' Runs on every way out of the handler past the in-progress check, the other early
            ' returns included.
            gi_TimerinProgress = False
        End Try
    End Sub

    ''' <summary>
    ''' Builds the time-card exception lists. For every enabled Agent row it works out the period to
    ''' check: the previous working day for codes 1 and 3, the previous complete week for codes 2
    ''' and 3. It sums that employee's TimeEntry hours for the period. When the sum is absent or
    ''' below the expected hours, it adds a row for the matching active employee to Daily_AgentMsg
    ''' or Weekly_AgentMsg. If automatic email is on and any row exists, fp_EmailClick sends them.
    ''' </summary>
    Private Sub fp_RunTCQuery()

        Dim myReader2 As OleDbDataReader
        Dim sSQL, Status, Freq, StatusMsg As String
        Dim rowNew As DataRow = Nothing
        Dim empID As String
        Dim iLCV As Short
        Dim FirstDayOfWeek As Short
        Dim TotalTEHours As Double
        Dim li_DayofWeek As Short

        Dim bCondn As Boolean = False

        Dim lv_EndDate As Date
        Dim lv_startDate As Date

        Dim cmdEmployee As OleDbCommand = New OleDbCommand
        Dim danEmployee As OleDbDataAdapter = New OleDbDataAdapter
        Dim dstEmployee As DataSet = New DataSet
        Dim daTCEntry As OleDbDataAdapter = New OleDbDataAdapter
        Dim dtsTCEntry As DataSet = New DataSet
        Dim lCmd As OleDbCommand
        Dim lCmdSum As OleDbCommand
        Dim lrs As OleDbDataReader

        ' Called before any work. The TimeEntry and Employee queries below all run on cnGlobal,
        ' while the agent list comes from conAG.
        gp_cnGlobal(True, "")

        Try
            Dim taStartDate As String
            Dim taEndDate As String
            Dim liRowCounter As Integer
            Dim liLoopCounter As Integer
            ' Both tables start empty on each run, so rows left from an earlier run that were
            ' never mailed are discarded here.
            Weekly_AgentMsg.Rows.Clear()
            Daily_AgentMsg.Rows.Clear()

            ' Maps the configured first day of the week to Weekday numbering, where Sunday is 1
            ' and Saturday 7. A blank or "0" setting means Monday, and any other text leaves
            ' FirstDayOfWeek at 0.
            Select Case UCase(gs_WeekDay)
                Case "SUNDAY"
                    FirstDayOfWeek = 1
                Case "MONDAY"
                    FirstDayOfWeek = 2
                Case "TUESDAY"
                    FirstDayOfWeek = 3
                Case "WEDNESDAY"
                    FirstDayOfWeek = 4
                Case "THURSDAY"
                    FirstDayOfWeek = 5
                Case "FRIDAY"
                    FirstDayOfWeek = 6
                Case "SATURDAY"
                    FirstDayOfWeek = 7
                Case "0", ""
                    FirstDayOfWeek = 2
            End Select

            ' Reads every agent setting row. Because of CloseConnection, closing lrs after the
            ' loop also closes conAG.
            lCmd = New OleDbCommand("SELECT * FROM Agent", conAG)
            If conAG.State <> ConnectionState.Open Then
                conAG.Open()
            End If
            lrs = lCmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' One pass per agent row. bCondn records whether this agent needs a message, and it is
            ' reset so that a previous agent's result is not carried over.
            Do While lrs.Read
                bCondn = False
                ' A blank employee ID jumps straight to ExitTimer with bCondn False, so no message
                ' is built for the row.
                If Trim(lrs("EmployeeID")) = "" Then GoTo ExitTimer
                ' The cleaned ID is kept for the Employee lookup at ExitTimer.
                empID = gf_CleanString(Trim(lrs("EmployeeID")))

                ' chkEmployee acts as the enable switch: a null or 0 value skips the agent.
                If IsDBNull(lrs("chkEmployee")) Then
                    iLCV = 0
                Else
                    iLCV = lrs("chkEmployee") & ""
                End If

                If iLCV = 0 Then GoTo ExitTimer

                ' Frequency codes handled below: 1 and 3 take the daily branch and 2 the weekly
                ' branch, and code 3 later re-enters the weekly branch as well. Any other value
                ' adds nothing.
                Freq = UCase(lrs("frequency"))
                Select Case Freq

                    Case "1", "3" 'Daily or Every Business Day

                        ' DailyGrace is a number of hours after midnight today: a value of 8 gives
                        ' today at 08:00, and before that moment the daily check is skipped for
                        ' this agent.
                        Dim dtmNew As Object = Date.FromOADate(Today.ToOADate + (Double.Parse(lrs("DailyGrace")) / 24))

                        If Not Now > dtmNew Then GoTo ExitTimer
                        lv_EndDate = Today()
                        ' Checking starts from yesterday. ShortDate formatting drops the time, so
                        ' the value converted back to Date is midnight.
                        lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate - 1), DateFormat.ShortDate)
                        li_DayofWeek = Weekday(lv_EndDate)

                        ' Walks back to the most recent working day. fp_CheckDailyDay moves one
                        ' day earlier when the current day's wd flag is 0, and the loop exits at
                        ' the first day whose flag is 1, taking that day's HrsOn value as the
                        ' expected hours. Example: today is Monday, wdsunday 0, wdsaturday 0,
                        ' wdfriday 1. Sunday becomes Saturday, then Friday, and TotalTEHours comes
                        ' from HrsOnFri. At most seven steps are taken.
                        For LRDCounter As Integer = 1 To 7

                            lv_EndDate = fp_CheckDailyDay(li_DayofWeek, lrs, lv_EndDate)
                            li_DayofWeek = Weekday(lv_EndDate)

                            If li_DayofWeek = 1 And lrs("wdsunday") = 1 Then
                                lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate), DateFormat.ShortDate)
                                TotalTEHours = 0
                                TotalTEHours = Double.Parse(lrs("HrsOnSun"))
                                Exit For
                            ElseIf li_DayofWeek = 2 And lrs("wdmonday") = 1 Then
                                lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate), DateFormat.ShortDate)
                                TotalTEHours = 0
                                TotalTEHours = Double.Parse(lrs("HrsOnMon"))
                                Exit For
                            ElseIf li_DayofWeek = 3 And lrs("wdtuesday") = 1 Then
                                lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate), DateFormat.ShortDate)
                                TotalTEHours = 0
                                TotalTEHours = Double.Parse(lrs("HrsOnTue"))
                                Exit For
                            ElseIf li_DayofWeek = 4 And lrs("wdwednesday") = 1 Then
                                lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate), DateFormat.ShortDate)
                                TotalTEHours = 0
                                TotalTEHours = Double.Parse(lrs("HrsOnWed"))
                                Exit For
                            ElseIf li_DayofWeek = 5 And lrs("wdthursday") = 1 Then
                                lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate), DateFormat.ShortDate)
                                TotalTEHours = 0
                                TotalTEHours = Double.Parse(lrs("HrsOnThu"))
                                Exit For
                            ElseIf li_DayofWeek = 6 And lrs("wdfriday") = 1 Then
                                lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate), DateFormat.ShortDate)
                                TotalTEHours = 0
                                TotalTEHours = Double.Parse(lrs("HrsOnFri"))
                                Exit For
                            ElseIf li_DayofWeek = 7 And lrs("wdsaturday") = 1 Then
                                lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate), DateFormat.ShortDate)
                                TotalTEHours = 0
                                TotalTEHours = Double.Parse(lrs("HrsOnSat"))
                                Exit For

                            End If
                        Next

                        lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate), DateFormat.ShortDate)
                        ' MakeUSDATE produces the date text that is placed inside the SQL literal
                        ' below.
                        taEndDate = MakeUSDATE(lv_EndDate)

                        sSQL = "SELECT SUM(aHours) AS SumofHours FROM TimeEntry WHERE "
                        sSQL = sSQL & "(EmployeeID = '" & gf_CleanString(Trim(lrs("EmployeeID"))) & "') AND "
                        ' The SQL Server provider takes the date as a quoted string literal; any
                        ' other provider gets the #date# form. The sum covers that one day only.
                        If UCase(gs_DataProvider) = "SQL" Then
                            sSQL = sSQL & "(TEDate = '" & taEndDate & "');"
                        Else
                            sSQL = sSQL & "(TEDate = #" & taEndDate & "#);"
                        End If

                        ' Fill opens cnGlobal if it is closed and closes it again afterwards, so
                        ' no explicit Open is needed here.
                        daTCEntry = New OleDbDataAdapter(sSQL, cnGlobal)
                        ' The TE table is cleared before refilling, so the sum of a previous agent
                        ' is not read again.
                        If dtsTCEntry.Tables("TE") IsNot Nothing Then
                            dtsTCEntry.Tables("TE").Clear()
                        End If
                        daTCEntry.Fill(dtsTCEntry, "TE")
                        daTCEntry.Dispose()

                        With dtsTCEntry.Tables("TE")

                            ' SUM without GROUP BY returns one row: a number when entries exist,
                            ' or null when none do. Null means Missing. A total below TotalTEHours
                            ' means Incomplete: 6.5 of 8 expected gives Incomplete - (6.5/8) for
                            ' that date. When TotalTEHours is 0, nothing is flagged.
                            For liLoopCounter = 0 To .Rows.Count - 1
                                If TotalTEHours > 0 Then
                                    If Not IsDBNull(.Rows(liLoopCounter).Item("SumofHours")) Then
                                        If .Rows(liLoopCounter).Item("SumofHours") < TotalTEHours Then
                                            Status = "Daily"
                                            StatusMsg = "Incomplete  - (" & .Rows(liLoopCounter).Item("SumofHours") & "/" & TotalTEHours & ") for " & lv_EndDate
                                            bCondn = True
                                        End If
                                    Else
                                        Status = "Daily"
                                        StatusMsg = "Missing for " & lv_EndDate
                                        bCondn = True
                                    End If
                                End If
                            Next
                        End With

                        dtsTCEntry.Dispose()

                        ' Codes 1 and 3 leave here for ExitTimer. Code 3 reaches the weekly branch
                        ' only through the jump back to DailyLoop after its daily message is
                        ' handled.
                        GoTo ExitTimer
                    Case "2" 'Weekly
' Target of the code 3 jump; Freq is already 2 when control arrives from there.
DailyLoop:

                        li_DayofWeek = Weekday(Now.Date)
                        ' Finds the last day of the most recent complete week. With Monday as the
                        ' first day (2) and today Wednesday (4): Today - (4 - 2) - 1 = Today - 3,
                        ' the Sunday before. With today Sunday (1): Today - 1 - (7 - 2) - 1 =
                        ' Today - 7, because the current week began six days ago.
                        If li_DayofWeek >= FirstDayOfWeek Then
                            lv_EndDate = FormatDateTime(Date.FromOADate(Today.ToOADate - (li_DayofWeek - FirstDayOfWeek) - 1), DateFormat.ShortDate)
                        Else
                            lv_EndDate = FormatDateTime(Date.FromOADate(Today.ToOADate - li_DayofWeek - (7 - FirstDayOfWeek) - 1), DateFormat.ShortDate)
                        End If

                        ' The week checked is the seven days ending on that date, Monday through
                        ' Sunday in the example above.
                        lv_startDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate - 6), DateFormat.ShortDate)
                        ' WeeklyGrace hours are added, and ShortDate formatting then drops any
                        ' remaining time, so only whole days count: 36 hours moves the date by one
                        ' day, and 12 hours leaves it unchanged.
                        lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate + (Double.Parse(lrs("WeeklyGrace")) / 24)), DateFormat.ShortDate)


                        ' The weekly check waits until today is after that date; before then the
                        ' agent gets no weekly message on this run.
                        If Now.Date > (lv_EndDate) Then
                            ' If that end day is not a working day, it is moved back one day.
                            ' Every test uses the weekday taken here, so at most one day is
                            ' removed.
                            li_DayofWeek = Weekday(lv_EndDate)

                            If li_DayofWeek = 1 And lrs("wdsunday") = 0 Then
                                lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate - 1), DateFormat.ShortDate)
                            End If

                            If li_DayofWeek = 2 And lrs("wdmonday") = 0 Then
                                lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate - 1), DateFormat.ShortDate)
                            End If

                            If li_DayofWeek = 3 And lrs("wdtuesday") = 0 Then
                                lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate - 1), DateFormat.ShortDate)
                            End If

                            If li_DayofWeek = 4 And lrs("wdwednesday") = 0 Then
                                lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate - 1), DateFormat.ShortDate)
                            End If

                            If li_DayofWeek = 5 And lrs("wdthursday") = 0 Then
                                lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate - 1), DateFormat.ShortDate)
                            End If


                            If li_DayofWeek = 6 And lrs("wdfriday") = 0 Then
                                lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate - 1), DateFormat.ShortDate)
                            End If

                            If li_DayofWeek = 7 And lrs("wdsaturday") = 0 Then
                                lv_EndDate = FormatDateTime(Date.FromOADate(lv_EndDate.ToOADate - 1), DateFormat.ShortDate)
                            End If

                            lv_EndDate = CDate(lv_EndDate)
                            lv_startDate = CDate(lv_startDate)


                            '*** Set the SQL Query for the time entry database
                            taStartDate = MakeUSDATE(lv_startDate)
                            taEndDate = MakeUSDATE(lv_EndDate)

                            sSQL = "SELECT SUM(aHours) as SumofHours FROM TimeEntry WHERE "
                            sSQL = sSQL & "(EmployeeID = '" & gf_CleanString(Trim(lrs("EmployeeID"))) & "') AND "

                            ' Uses the same date literal forms as the daily query, now with an
                            ' inclusive range from the start date to the end date.
                            If UCase(gs_DataProvider) = "SQL" Then
                                sSQL = sSQL & "(TEDate >= '" & taStartDate & "'  AND TEDate <= '" & taEndDate & "');"
                            Else
                                sSQL = sSQL & "(TEDate >= #" & taStartDate & "#  AND TEDate <= #" & taEndDate & "#);"

                            End If

                            ' cnGlobal is opened if needed, and CloseConnection makes
                            ' myReader2.Close below close it again.
                            lCmdSum = New OleDbCommand(sSQL, cnGlobal)
                            If cnGlobal.State <> ConnectionState.Open Then
                                cnGlobal.Open()
                            End If

                            myReader2 = lCmdSum.ExecuteReader(CommandBehavior.CloseConnection)
                            Do While myReader2.Read

                                ' Expected weekly hours are the sum of all seven HrsOn fields,
                                ' regardless of the wd flags: 8 hours Monday to Friday and 0 at
                                ' weekends gives 40.
                                TotalTEHours = Double.Parse(lrs("HrsOnSun")) + Double.Parse(lrs("HrsOnMon")) + Double.Parse(lrs("HrsOnTue")) + _
                                  Double.Parse(lrs("HrsOnWed")) + Double.Parse(lrs("HrsOnThu")) + Double.Parse(lrs("HrsOnFri")) + Double.Parse(lrs("HrsOnSat"))

                                If TotalTEHours > 0 Then
                                    ' A null sum means no entries in the range (Missing). A
                                    ' smaller sum, such as 32 of 40, means Incomplete, and the
                                    ' message text carries the date range.
                                    If Not IsDBNull(myReader2("SumofHours")) Then
                                        If myReader2("SumofHours") < TotalTEHours Then
                                            Status = "Weekly"
                                            StatusMsg = "Incomplete  - (" & myReader2("SumofHours") & "/" & TotalTEHours & ") for " & lv_startDate & " to " & lv_EndDate
                                            bCondn = True
                                        End If
                                    Else
                                        Status = "Weekly"
                                        StatusMsg = "Missing for " & lv_startDate & " to " & lv_EndDate
                                        bCondn = True

                                    End If
                                End If

                            Loop
                            myReader2.Close()
                            myReader2 = Nothing
                        End If

                End Select
ExitTimer:

                ' Only flagged agents cause an Employee lookup; cmdEmployee, danEmployee and
                ' dstEmployee are reused for every agent.
                If bCondn = True Then
                    With cmdEmployee
                        .CommandType = CommandType.Text
                        .Connection = cnGlobal
                    End With


                    ' The self-join fetches the manager's email as MgrEmail, and the LEFT JOIN
                    ' keeps employees who have no manager. The Active filter means an inactive
                    ' employee returns no row, so no message is queued.
                    sSQL = "SELECT  Employee.EmployeeID As EmployeeID, Employee.EmpLName As EmpLName, Employee.EmpFName As EmpFName, Employee.EmpMI As EmpMI, Employee.EmpTitle As EmpTitle, Employee.EmpEmail As EmpEmail, Employee.IsSub As IsSub, Employee.EmpManager As EmpManager, Employee_1.EmpEmail As MgrEmail " & _
                    "FROM Employee LEFT JOIN Employee AS Employee_1 ON Employee.EmpManager = Employee_1.EmployeeID " & _
                    "WHERE Employee.Status='Active' AND Employee.EmployeeID='" & gf_CleanString(empID) & "'"

                    cmdEmployee.CommandText = sSQL
                    danEmployee.SelectCommand = cmdEmployee
                    If dstEmployee.Tables("Employee") IsNot Nothing Then
                        dstEmployee.Tables("Employee").Clear()
                    End If
                    danEmployee.Fill(dstEmployee, "Employee")
                    ' Daily results go to Daily_AgentMsg and weekly ones to Weekly_AgentMsg.
                    ' During the first pass of a code 3 agent Freq is still 3, so its daily result
                    ' lands in the daily table.
                    If Freq = "1" Or Freq = "3" Then
                        rowNew = Daily_AgentMsg.NewRow()
                    ElseIf Freq = "2" Then
                        rowNew = Weekly_AgentMsg.NewRow()
                    End If
                    With dstEmployee.Tables("Employee")
                        For liRowCounter = 0 To .Rows.Count - 1
                            rowNew.Item("EmpLName") = dstEmployee.Tables("Employee").Rows(liRowCounter).Item("EmpLName") & ""
                            rowNew.Item("EmpFName") = dstEmployee.Tables("Employee").Rows(liRowCounter).Item("EmpFName") & ""
                            rowNew.Item("Status") = StatusMsg & ""
                            rowNew.Item("EmployeeID") = dstEmployee.Tables("Employee").Rows(liRowCounter).Item("EmployeeID") & ""
                            rowNew.Item("Frequency") = Status & ""
                            rowNew.Item("EmpEmail") = dstEmployee.Tables("Employee").Rows(liRowCounter).Item("EmpEmail") & ""
                            rowNew.Item("MgrEmail") = dstEmployee.Tables("Employee").Rows(liRowCounter).Item("MgrEmail") & ""

                            ' An IsSub value of -1 becomes True, and anything else becomes False.
                            If (dstEmployee.Tables("Employee").Rows(liRowCounter).Item("IsSub") & "") = -1 Then
                                rowNew.Item("IsSub") = True
                            Else
                                rowNew.Item("IsSub") = False
                            End If

                            If Freq = "1" Or Freq = "3" Then
                                Daily_AgentMsg.Rows.Add(rowNew)
                                ' CC is filled from gs_CCMgr after the row is added. fp_EmailClick
                                ' reads it as a Boolean to decide whether the manager is copied.
                                Daily_AgentMsg.Rows(Daily_AgentMsg.Rows.Count - 1).Item("CC") = gs_CCMgr
                            ElseIf Freq = "2" Then
                                Weekly_AgentMsg.Rows.Add(rowNew)
                                Weekly_AgentMsg.Rows(Weekly_AgentMsg.Rows.Count - 1).Item("CC") = gs_CCMgr
                            End If
                            rowNew = Nothing
                        Next
                    End With
                End If

                ' A code 3 row goes through the daily branch, then switches to 2 and jumps back
                ' into the weekly branch. It is checked both ways and can add a row to each table.
                ' bCondn is reset before that jump.
                If Freq = "3" Then
                    Freq = "2"
                    bCondn = False
                    GoTo DailyLoop
                End If
            Loop
            ' Closing lrs also closes conAG, since the reader was opened with CloseConnection.
            lrs.Close()
            lrs = Nothing

            ' Mail goes out only when automatic email is switched on and at least one table has
            ' rows. Otherwise the rows stay in the tables until the next run clears them.
            If gb_SendAutoEmail Then
                If Weekly_AgentMsg.Rows.Count > 0 Or Daily_AgentMsg.Rows.Count > 0 Then
                    fp_EmailClick()
                End If
            End If
        Catch ex As Exception
            ' An error ends the whole agent loop. Rows already added stay in the tables but are
            ' not mailed by this run.
            WriteToEventLog(ex.Message, "", EventLogEntryType.Error, "VelroVio")
        Finally
            ' Cleanup runs on every exit. Closing lrs here also closes conAG through
            ' CloseConnection when the loop ended early.
            If Not (daTCEntry Is Nothing) Then
                daTCEntry.Dispose()
            End If
            If Not (danEmployee Is Nothing) Then
                danEmployee.Dispose()
            End If
            If Not (dtsTCEntry Is Nothing) Then
                dtsTCEntry.Dispose()
            End If
            If Not (dstEmployee Is Nothing) Then
                dstEmployee.Dispose()
            End If
            If Not (myReader2 Is Nothing) Then
                myReader2.Close()
            End If
            If Not (lrs Is Nothing) Then
                lrs.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs every report schedule that is due. It loads the report groups and the AutoRunSettings
    ''' rows whose report is automated, and decides from EndDate, ProcessOn and Frequency whether
    ''' each row is due. For each due row it calls gp_PrintFromTimer, gathers recipients from the
    ''' direct list and the group and title lookups, and emails the report. It then stamps ProcessOn
    ''' with today. fi_InProcess and the disabled timer keep a second run from starting meanwhile.
    ''' </summary>
    Private Sub fp_AutoReport()

        Dim cmd As OleDbCommand
        Dim cmdAutoReport As OleDbCommand
        Dim danAutoRpt As OleDbDataAdapter
        Dim FindRec() As DataRow
        Dim dsAutoID As DataSet
        Dim lsFrqncy, sSQL, lsEmails As String
        Dim liQID As Integer
        Dim lsEmailGps, lsEmailBody, lsTmp As String
        Dim lvEndDate As Date
        Dim liLoopCount, diffD, diffM, diffY As Integer
        Dim lvResult As Object


        Try


            danAutoRpt = New OleDbDataAdapter
            dsAutoID = New DataSet

            cmdAutoReport = New OleDbCommand

            ' fi_InProcess is 0 when idle and -1 while this method works. The timer is stopped so
            ' that no tick starts during the run, and the Finally block resets the flag and
            ' restarts the timer on every exit, errors included.
            If fi_InProcess = 0 Then
                TmrTC.Enabled = False
                fi_InProcess = -1

                '*** Get Query Report info for this QueryID  

                sSQL = "SELECT GroupID FROM Report;"

                ' The GroupID list is used below to confirm that each schedule's QueryID names an
                ' existing report group.
                danAutoRpt = New OleDbDataAdapter(sSQL, conAG)

                If dsAutoID.Tables("QueryID") IsNot Nothing Then
                    dsAutoID.Tables("QueryID").Clear()
                End If
                ' Fill opens conAG on demand and closes it again afterwards.
                danAutoRpt.Fill(dsAutoID, "QueryID")
                danAutoRpt.Dispose()


                ' Each returned row is one schedule: all AutoRunSettings columns plus the report
                ' name, limited to reports marked QueryAutomate.
                sSQL = "SELECT AutoRunSettings.*, QueryReportName "
                sSQL = sSQL & "FROM Report INNER JOIN AutoRunSettings ON Report.GroupID = AutoRunSettings.QueryID "
                sSQL = sSQL & "WHERE Report.QueryAutomate=True;  "

                danAutoRpt = New OleDbDataAdapter(sSQL, conAG)

                If dsAutoID.Tables("AutoSetng") IsNot Nothing Then
                    dsAutoID.Tables("AutoSetng").Clear()
                End If
                danAutoRpt.Fill(dsAutoID, "AutoSetng")
                danAutoRpt.Dispose()

                With dsAutoID.Tables("AutoSetng")
                    For liLoopCount = 0 To .Rows.Count - 1
                        '****************************************************
                        'Verify that QueryID in AutoRunSettings table has 
                        '   query that can be edited in Report table.
                        FindRec = dsAutoID.Tables("QueryID").Select("GroupID=" & "'" & .Rows(liLoopCount).Item("QueryID") & "'")
                        If FindRec.Length <= 0 Then
                            GoTo ExitReports
                        End If
                        FindRec = Nothing
                        'End of Verify.
                        '*****************************************************

                        '***************************************************
                        'Check whether the report is due or not.
                        If Not IsDBNull(.Rows(liLoopCount).Item("EndDate")) Then
                            ' EndDate bounds the schedule; the check below skips the row once
                            ' today is past it.
                            lvEndDate = .Rows(liLoopCount).Item("EndDate")
                        Else
                            ' A missing EndDate means the schedule has no end.
                            lvEndDate = Date.MaxValue
                        End If
                        'Check whether the schedule date range has expired or not.

                        If DateDiff(DateInterval.Day, DateValue(Now), lvEndDate) >= 0 Then
                            'Continue the checking if end date is not passed.

                            If Not IsDBNull(.Rows(liLoopCount).Item("ProcessOn")) Then
                                ' ProcessOn holds the date of the last run. A schedule that has
                                ' never run counts as run yesterday, so a daily one is due at
                                ' once.
                                lvEndDate = .Rows(liLoopCount).Item("ProcessOn")
                            Else
                                lvEndDate = DateAdd(DateInterval.Day, -1, Now.Date)
                            End If

                            'Check the Frequency of next report.
                            If Not IsDBNull(.Rows(liLoopCount).Item("Frequency")) Then
                                ' A missing frequency is treated as daily.
                                lsFrqncy = .Rows(liLoopCount).Item("Frequency")
                            Else
                                lsFrqncy = "DAILY"
                            End If

                            'Get the difference to decide when to run the report.
                            If Not IsDBNull(lvEndDate) Then
                                ' DateDiff counts calendar boundaries, so from the 31st of one
                                ' month to the 1st of the next both diffD and diffM are 1.
                                diffD = DateDiff(DateInterval.Day, lvEndDate, Now)
                                diffM = DateDiff(DateInterval.Month, lvEndDate, Now)
                                diffY = DateDiff(DateInterval.Year, lvEndDate, Now)
                            End If
                            ' Each frequency, by name or numeric code, skips the row until enough
                            ' time has passed since ProcessOn: 1, 7, 14 or 15 days, or 1, 2, 3, 6
                            ' or 12 months. SEMI-ANNUALLY has no numeric code here, and NEVER, 9
                            ' and unknown values always skip.
                            Select Case UCase(lsFrqncy)
                                Case "DAILY", "1"
                                    If diffD < 1 Then GoTo EndOFLoop

                                Case "WEEKLY", "2"
                                    If diffD < 7 Then GoTo EndOFLoop
                                    If diffD > 7 Then
                                    End If
                                Case "BI-WEEKLY", "3"
                                    If diffD < 14 Then GoTo EndOFLoop
                                    If diffD > 14 Then

                                    End If
                                Case "HALF-MONTH", "4"
                                    If diffD < 15 Then GoTo EndOFLoop
                                    If diffM < 15 Then
                                    End If
                                Case "MONTHLY", "5"
                                    If diffM < 1 Then GoTo EndOFLoop
                                    If diffM > 1 Then
                                    End If
                                Case "BI-MONTHLY", "6"
                                    If diffM < 2 Then GoTo EndOFLoop
                                    If diffM > 2 Then
                                    End If
                                Case "QUARTERLY", "7"
                                    If diffM < 3 Then GoTo EndOFLoop
                                    If diffM > 3 Then
                                    End If
                                Case "SEMI-ANNUALLY"

                                    If diffM < 6 Then GoTo EndOFLoop
                                    If diffM > 6 Then
                                    End If
                                Case "YEARLY", "8"
                                    If diffM < 12 Then GoTo EndOFLoop
                                    If diffM > 12 Then
                                    End If
                                Case "NEVER", "9"
                                    GoTo EndOFLoop
                                Case Else
                                    GoTo EndOFLoop
                            End Select

                            ' Continue to produce Reports.
                            If .Rows(liLoopCount).Item("ActionPrint") = TriState.True Then
                                liQID = .Rows(liLoopCount).Item("QueryID")
                                lvResult = "PR"
                            End If
                            ' liQID is taken from the row whether or not printing is requested. It
                            ' keys both the email attachment step and the ProcessOn update below.
                            liQID = .Rows(liLoopCount).Item("QueryID")

                            If lvResult = "" Then lvResult = "NOTHING SET TABLES"
                            ' The action text is never empty here, so gp_PrintFromTimer is always
                            ' called. That call also leaves dAdapter_Report and l_dtSet_Report set
                            ' up for this report, which the email step below depends on.
                            If lvResult <> "" Then

                                'PRINT now
                                gp_PrintFromTimer(liQID, lvResult, .Rows(liLoopCount).Item("QueryReportName"))
                                lvResult = ""
                            End If
                            ' Recipients build up in lsEmails: the direct Emailto list first, then
                            ' each enabled group or title lookup appended after a comma. With
                            ' Emailto A and one employee group giving B,C, the result is A,B,C.
                            If .Rows(liLoopCount).Item("ActionEmail") = -1 And .Rows(liLoopCount).Item("Emailto") <> "" Then
                                lsEmails = Trim(.Rows(liLoopCount).Item("Emailto"))
                                liQID = .Rows(liLoopCount).Item("QueryID")
                            End If
                            If .Rows(liLoopCount).Item("ActionEmpGps") = -1 And .Rows(liLoopCount).Item("EmailEmpGps") <> "" Then
                                lsEmailGps = Trim(.Rows(liLoopCount).Item("EmailEmpGps"))
                                ' ff_groupEmailAddresses returns Nothing for a blank list, and
                                ' concatenation treats Nothing as an empty string.
                                lsTmp = ff_groupEmailAddresses(lsEmailGps)
                                liQID = .Rows(liLoopCount).Item("QueryID")
                                If Trim(lsEmails) = "" Then
                                    lsEmails = lsTmp
                                Else
                                    lsEmails = lsEmails & "," & lsTmp
                                End If
                            End If
                            If .Rows(liLoopCount).Item("ActionclientGps") = -1 And .Rows(liLoopCount).Item("EmailclientGps") <> "" Then
                                lsEmailGps = Trim(.Rows(liLoopCount).Item("EmailclientGps"))
                                lsTmp = ff_groupClientAddresses(lsEmailGps)
                                liQID = .Rows(liLoopCount).Item("QueryID")
                                If Trim(lsEmails) = "" Then
                                    lsEmails = lsTmp
                                Else
                                    lsEmails = lsEmails & "," & lsTmp
                                End If
                            End If
                            If .Rows(liLoopCount).Item("ActionEmailEmplTitle") = -1 And .Rows(liLoopCount).Item("EmailEmplTitles") <> "" Then
                                lsEmailGps = Trim(.Rows(liLoopCount).Item("EmailEmplTitles"))
                                lsTmp = ff_titleEmpAddresses(lsEmailGps)
                                'Return comma seperated emails *OR* null string.
                                liQID = .Rows(liLoopCount).Item("QueryID")
                                If Trim(lsEmails) = "" Then
                                    lsEmails = lsTmp
                                Else
                                    lsEmails = lsEmails & "," & lsTmp
                                End If
                            End If

                            ' Mail is sent only when some address was gathered. lsEmails is
                            ' cleared after sending, so the next schedule starts empty.
                            If Trim(lsEmails) <> "" Then
                                lsEmailBody = .Rows(liLoopCount).Item("Emailbody") & ""

                                If l_dtSet_Report.Tables("Tab_Report") IsNot Nothing Then l_dtSet_Report.Tables("Tab_Report").Clear()

                                'Attach reports based on query ID.
                                Dim lsStr2 As String
                                lsStr2 = "SELECT * FROM Report WHERE QueryID=" & liQID
                                ' dAdapter_Report still carries the Report query that
                                ' gp_PrintFromTimer built for this group and report name. This
                                ' call refills l_dtSet_Report with those rows for
                                ' gp_EmailInvoices.
                                dAdapter_Report.Fill(l_dtSet_Report, "Tab_Report")

                                gp_EmailInvoices(l_dtSet_Report, lsEmails, True, lsEmailBody)
                                lsEmails = ""
                            End If 'Email Condition
                            Dim lsTaStmt As String
                            ' ProcessOn is stamped with today for every schedule that reaches this
                            ' point, whether or not anything was printed or mailed, so the next
                            ' due date counts from today.
                            lsTaStmt = "UPDATE AutoRunSettings SET ProcessOn ='" & Now().Date & _
                            "' WHERE QueryID = " & liQID & "" 'D/T

                            ' conAG may be closed here, because the adapters above open it only
                            ' for the length of each Fill.
                            If conAG.State <> ConnectionState.Open Then conAG.Open()
                            cmd = New OleDbCommand(lsTaStmt, conAG)
                            With cmd
                                .CommandText = lsTaStmt
                                .ExecuteNonQuery()
                            End With
                        End If 'Date difference between the end date and today date is not negative. i.e not the end date.

EndOFLoop:
                    Next
                End With
            End If
ExitReports:
            dsAutoID.Dispose()

            ' Records a completed report cycle: the UTC time goes to gs_LastTmrProcCall and, as a
            ' decimal date, to the LastTmrProcCall registry value. tmrTC_Tick compares that value
            ' with today's UTC midnight to decide the next run.
            fi_InProcess = 0
            gs_LastTmrProcCall = TimeZone.CurrentTimeZone.ToUniversalTime(Now) 'Date and time gotta be converted to UTC!
            gp_WritetoReg("LastTmrProcCall", gf_GetDecimalDate(gs_LastTmrProcCall))
            Exit Sub

        Catch ex As Exception
            ' Errors are logged and the cycle ends without updating the last-run time; the Finally
            ' block still resets the flag and the timer.
            WriteToEventLog(ex.Message, "", EventLogEntryType.Error, "VelroVio")
            Exit Sub
        Finally
            fi_InProcess = 0
            TmrTC.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Sends alerts from a separate database file whose path is gs_AgentDir with its file name
    ''' swapped; nothing happens if that file does not exist. The alert class is set to SMTP
    ''' delivery and given an OLE DB connection string before SendAlerts runs, and any exception is
    ''' dropped.
    ''' </summary>
    Private Sub fp_SendAlterts()
        Try
            Dim lsAlertFilePath As String = gs_AgentDir.Replace("Agent.mdb", "AlertDB.mdb")

            If System.IO.File.Exists(lsAlertFilePath) Then

                clsBQAlert.pUseForEmail = "SMTP"
                clsBQAlert.pConnectStringAG = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & lsAlertFilePath & _
                                              ";Jet OLEDB:Database Password='<alert-db-password>'"
                clsBQAlert.SendAlerts("")

            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Mails the queued time-card reminders, daily table first and weekly second, as one SMTP batch
    ''' per table. A daily limit is kept in the registry: LASTTCEMAILDATE holds the day, and
    ''' NOOFTCEMAILSSENT holds a counter that rises by one per completed call. Example: MAXTCEMAILS
    ''' 5 and a counter of 5 leave 0 possible sends, so the method logs the limit and returns
    ''' without sending.
    ''' </summary>
    Public Sub fp_EmailClick()
        Dim li_SingleEmail As Short
        Dim arrSingleEmail() As String
        Dim arrSingleEmailBody() As String
        Dim arrSingleName() As String
        Dim arrSingleCC() As String
        Dim lvLastEmailDate As String
        Dim li_MaxEmails As Integer
        Dim li_NoOfSentEmails As Integer
        Dim li_PossibleEmailsNo As Integer

        Dim bstatus As Boolean 'returns True if there are daily processed records else returns False
        Dim wstatus As Boolean '--- returns True if there are weekly processed records else returns False
        Dim iLCVLstV As Short
        Dim iCounter As Short
        Dim lvEmailText As String
        Dim lstatus As Short 'returns the status of sendBRINOMEXMessagesViaSMTP function.

        Try

            iCounter = 0
            ' LASTTCEMAILDATE holds a decimal date from gf_GetDecimalDate and is compared with
            ' today's value below.
            lvLastEmailDate = gf_GetRegSetting("LASTTCEMAILDATE", "")

            ' With no stored date, yesterday is used. That never equals today, so the first call
            ' resets the counter.
            If lvLastEmailDate = "" Then
                lvLastEmailDate = DateAdd(DateInterval.Day, -1, Now())
                lvLastEmailDate = gf_GetDecimalDate(CDate(lvLastEmailDate))
            End If

            ' A new day stores today's decimal date and resets the counter to 0.
            If lvLastEmailDate <> gf_GetDecimalDate(Now().Date) Then
                gp_WritetoReg("LASTTCEMAILDATE", gf_GetDecimalDate(Now.Date))
                gp_WritetoReg("NOOFTCEMAILSSENT", "0")
            End If

            ' MAXTCEMAILS defaults to 5, and the counter defaults to 0.
            li_MaxEmails = CInt(gf_GetRegSetting("MAXTCEMAILS", "5"))
            li_NoOfSentEmails = CInt(gf_GetRegSetting("NOOFTCEMAILSSENT", "0"))
            If Not IsNumeric(li_MaxEmails) And Not IsNumeric(li_NoOfSentEmails) Then li_MaxEmails = 100
            If Not IsNumeric(li_NoOfSentEmails) Then li_NoOfSentEmails = 0
            li_PossibleEmailsNo = li_MaxEmails - li_NoOfSentEmails
            If li_PossibleEmailsNo < 1 Then
                WriteToEventLog("Maximum email limit reached", "Agent Service 2009", EventLogEntryType.Information, "VelroVio")
                Exit Sub
            End If

            bstatus = True
            wstatus = True

            ' bstatus and wstatus mark which tables still need a pass. Each loop pass sends one
            ' table and clears its flag, daily before weekly.
            If Daily_AgentMsg.Rows.Count > 0 And Weekly_AgentMsg.Rows.Count > 0 Then
                li_SingleEmail = Daily_AgentMsg.Rows.Count
                If li_SingleEmail <> 0 Then
                    li_SingleEmail = Weekly_AgentMsg.Rows.Count
                End If
                bstatus = True
                wstatus = True

            ElseIf Daily_AgentMsg.Rows.Count > 0 Then
                li_SingleEmail = Daily_AgentMsg.Rows.Count
                wstatus = False
            ElseIf Weekly_AgentMsg.Rows.Count > 0 Then
                li_SingleEmail = Weekly_AgentMsg.Rows.Count
                bstatus = False
            End If

            ' Nothing is queued, so the method returns without touching the counter.
            If li_SingleEmail = 0 Then Exit Sub
            Do While bstatus = True Or wstatus = True
                If bstatus = True Then
                    li_SingleEmail = Daily_AgentMsg.Rows.Count
                ElseIf wstatus = True Then
                    li_SingleEmail = Weekly_AgentMsg.Rows.Count
                End If

                ' ReDim takes an upper bound, so each array has one slot more than the row count;
                ' slots not filled stay Nothing.
                ReDim arrSingleEmail(li_SingleEmail)
                ReDim arrSingleName(li_SingleEmail)
                ReDim arrSingleEmailBody(li_SingleEmail)
                ReDim arrSingleCC(li_SingleEmail)

                Dim tempstr As String = ".Default\Software\BRINOMEX\AG100\"

                ' The message body comes from the MessageBody registry value under the key in
                ' tempstr. A blank or missing value falls back to the built-in text.
                lvEmailText = gf_GetDBfromReg(tempstr, "MessageBody")
                If lvEmailText Is Nothing Then
                    lvEmailText = ""
                End If

                ' The built-in text ends with a status heading, so each row's Status text reads as
                ' its value.
                If lvEmailText Is Nothing Or lvEmailText.Trim = "" Then
                    lvEmailText = "Hello:" & vbCrLf & vbCrLf
                    lvEmailText &= "This email is sent to you by VelroVio Agent Time Card Monitoring. Your time card is past due. Please complete it as soon as possible." & vbCrLf & vbCrLf
                    lvEmailText &= "Thank You." & vbCrLf
                    lvEmailText &= "-----------------------------------------------------------------" & vbCrLf
                    lvEmailText &= "STATUS OF YOUR TIME CARD: "
                End If

                If bstatus = True Then
                    bstatus = False
                    For iLCVLstV = 0 To Daily_AgentMsg.Rows.Count - 1
                        ' Rows without an employee email are skipped. iCounter counts the filled
                        ' slots and becomes the send count.
                        If Trim(Daily_AgentMsg.Rows(iLCVLstV)("EmpEmail").ToString) <> "" Then
                            arrSingleEmail(iCounter) = Daily_AgentMsg.Rows(iLCVLstV)("EmpEmail").ToString
                            ' Each body is the shared text followed by this row's Status, for
                            ' example a Missing or Incomplete line with its dates.
                            arrSingleEmailBody(iCounter) = lvEmailText & Daily_AgentMsg.Rows(iLCVLstV)("Status").ToString
                            arrSingleName(iCounter) = arrSingleEmail(iCounter)
                            ' The manager is copied only when a manager email exists and the row's
                            ' CC value converts to True.
                            If Trim(Daily_AgentMsg.Rows(iLCVLstV)("MgrEmail").ToString) <> "" And Daily_AgentMsg.Rows(iLCVLstV)("CC").ToString Then
                                arrSingleCC(iCounter) = Daily_AgentMsg.Rows(iLCVLstV)("MgrEmail").ToString
                            Else
                                arrSingleCC(iCounter) = ""
                            End If
                            iCounter += 1
                        End If
                    Next

                ElseIf wstatus = True Then
                    wstatus = False
                    ' The weekly slots restart from 0; the daily pass relies on iCounter having
                    ' been set to 0 at the top.
                    iCounter = 0
                    For iLCVLstV = 0 To Weekly_AgentMsg.Rows.Count - 1
                        If Trim(Weekly_AgentMsg.Rows(iLCVLstV)("EmpEmail").ToString) <> "" Then
                            arrSingleEmail(iCounter) = Weekly_AgentMsg.Rows(iLCVLstV)("EmpEmail").ToString
                            arrSingleEmailBody(iCounter) = lvEmailText & Weekly_AgentMsg.Rows(iLCVLstV)("Status").ToString
                            arrSingleName(iCounter) = arrSingleEmail(iCounter)
                            If Trim(Weekly_AgentMsg.Rows(iLCVLstV)("MgrEmail")).ToString <> "" And Weekly_AgentMsg.Rows(iLCVLstV)("CC").ToString Then
                                arrSingleCC(iCounter) = Weekly_AgentMsg.Rows(iLCVLstV)("MgrEmail").ToString
                            Else
                                arrSingleCC(iCounter) = ""
                            End If
                            iCounter += 1
                        End If
                    Next
                End If

                ' arrSingleName holds the same address as arrSingleEmail, so the callee's
                ' recipient array has the employee's address whichever of the two it reads. Only
                ' the first iCounter slots are sent.
                lstatus = sendBRINOMEXMessagesViaSMTP(arrSingleEmail, arrSingleName, iCounter, "Reminder - Your VelroVio Time Card", arrSingleEmailBody, arrSingleCC)
            Loop

            ' Both tables are cleared, and the counter rises by one for the whole call, however
            ' many messages went out.
            Daily_AgentMsg.Rows.Clear()
            Weekly_AgentMsg.Rows.Clear()
            li_NoOfSentEmails += 1
            gp_WritetoReg("NOOFTCEMAILSSENT", li_NoOfSentEmails)
        Catch ex As Exception
            WriteToEventLog(ex.Message, "Agent Service 2009", EventLogEntryType.Error, "VelroVio")
        End Try
    End Sub

    ''' <summary>
    ''' Sends recCount messages; message i goes to recAddress(i) with Body(i) and, when not empty, a
    ''' copy to cc(i). Server, port, delivery method, authentication and SSL come from the registry
    ''' and are read again for every message. Returns 1 once all are sent and 0 if any step throws;
    ''' an empty EmailFrom returns 0 before anything is sent.
    ''' </summary>
    Private Function sendBRINOMEXMessagesViaSMTP(ByRef recName() As String, ByRef recAddress() As String, ByVal recCount As Short, ByVal Subject As String, ByRef Body() As String, ByVal cc() As String) As Short
        Dim lsFrom As String
        Dim lssmtp As String
        Dim smtp As String
        Dim port As String
        Dim liLoopCtr As Short

        Dim myMessage As System.Net.Mail.MailMessage
        Dim myNetworkCred As System.Net.NetworkCredential
        Dim myMail As System.Net.Mail.SmtpClient = New System.Net.Mail.SmtpClient()

        Try
            lsFrom = gf_GetRegSetting("EmailFrom", "")
            If lsFrom.Trim = "" Then Exit Function
            lssmtp = gf_GetRegSetting("SMTPServer", "")
            ' The server name is applied once here. When Authenticate is set, it is read and
            ' applied again for each message along with the other settings.
            If lssmtp.Trim <> "" Then
                myMail.Host = lssmtp
                smtp = lssmtp
            End If
            ' Only indexes 0 to recCount - 1 are used; with recCount 0 and a sender set, nothing
            ' is sent and 1 is returned.
            For liLoopCtr = 0 To recCount - 1
                myMessage = New System.Net.Mail.MailMessage(lsFrom, recAddress(liLoopCtr), Subject, Body(liLoopCtr))
                If cc(liLoopCtr) <> "" Then
                    myMessage.CC.Add(cc(liLoopCtr))
                End If
                ' Default credentials stay off unless the NTLM case below turns them on.
                myMail.UseDefaultCredentials = False
                lssmtp = gf_GetRegSetting("Authenticate", "")
                ' A non-empty Authenticate value enables reading the port, delivery method and
                ' credentials. Without it, only the host, SSL and the defaults of SmtpClient
                ' apply.
                If lssmtp <> "" Then
                    lssmtp = gf_GetRegSetting("SMTPServer", "")
                    If lssmtp <> "" Then
                        myMail.Host = lssmtp
                    End If

                    lssmtp = gf_GetRegSetting("SMTPPort", "")

                    If lssmtp <> "" Then
                        ' CInt throws on a non-numeric port, which ends the whole batch through
                        ' the Catch.
                        myMail.Port = CInt(lssmtp)
                        port = lssmtp
                    End If

                    lssmtp = gf_GetRegSetting("DeliveryMethod", "")
                    If lssmtp <> "" Then
                        ' NETWORK sends through the SMTP server, SPECIFIED PICKUP DIRECTORY writes
                        ' message files to the PickupDirectory folder, and PICK FROM IIS uses the
                        ' IIS pickup folder. Other values keep the client's current setting.
                        Select Case UCase(lssmtp)
                            Case "NETWORK"
                                myMail.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.Network
                            Case "SPECIFIED PICKUP DIRECTORY"
                                myMail.PickupDirectoryLocation = gf_GetRegSetting("PickupDirectory", "")
                                myMail.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.SpecifiedPickupDirectory
                            Case "PICK FROM IIS"
                                myMail.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.PickupDirectoryFromIis
                        End Select
                    End If

                    lssmtp = gf_GetRegSetting("Authentication", "")
                    If lssmtp <> "" Then
                        myNetworkCred = New Net.NetworkCredential
                        ' BASIC sends UserName and the decrypted UserPassword. NTLM first enables
                        ' default credentials, then replaces them with the stored ones when a user
                        ' name is set. ANONYMOUS sends none.
                        Select Case UCase(lssmtp)
                            Case "ANONYMOUS"
                                myMail.UseDefaultCredentials = False

                            Case "BASIC"
                                myMail.UseDefaultCredentials = False
                                lssmtp = gf_GetRegSetting("UserName", "")
                                If lssmtp <> "" Then myNetworkCred.UserName = lssmtp
                                lssmtp = gf_GetRegSetting("UserPassword", "")
                                ' The stored UserPassword is passed through DoDecrypt before it
                                ' goes into the credential.
                                If lssmtp <> "" Then myNetworkCred.Password = DoDecrypt(lssmtp)
                                myMail.Credentials = myNetworkCred

                            Case "NTLM"
                                myMail.UseDefaultCredentials = True
                                lssmtp = gf_GetRegSetting("UserName", "")
                                If lssmtp <> "" Then myNetworkCred.UserName = lssmtp
                                lssmtp = gf_GetRegSetting("UserPassword", "")
                                If lssmtp <> "" Then myNetworkCred.Password = DoDecrypt(lssmtp)
                                If myNetworkCred.UserName <> "" Then myMail.Credentials = myNetworkCred
                                myMail.Credentials.GetCredential(smtp, CInt(port), "NTLM")

                        End Select
                    End If
                End If 'Check for SMTP Authentication.

                lssmtp = gf_GetRegSetting("UseSSL", "")
                ' An empty value leaves SSL off. Otherwise CBool needs "True", "False" or a number;
                ' other text throws here, and the Catch below then logs the error and returns 0.
                myMail.EnableSsl = (lssmtp.Trim <> "" AndAlso CBool(lssmtp))

                ' Send is synchronous. An exception from any message jumps to the Catch, so the
                ' later messages in the batch are not sent and 0 is returned.
                myMail.Send(myMessage)
            Next liLoopCtr
            sendBRINOMEXMessagesViaSMTP = 1
        Catch ex As Exception
            sendBRINOMEXMessagesViaSMTP = 0
            WriteToEventLog(ex.Message, "Agent Service 2009", EventLogEntryType.Information, "VelroVio")
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Turns a comma-separated list of employee group IDs into a comma-separated list of member
    ''' emails. Each ID is trimmed and its quotes doubled, so G1, G2 becomes ('G1','G2') in the IN
    ''' clause. Null and empty emails are left out, and a blank list returns Nothing.
    ''' </summary>
    Function ff_groupEmailAddresses(ByVal ls_EmailGroups As String) As String
        Dim ls_SQL As String
        Dim ls_retEmails As String
        Dim lrdEmails As OleDbDataReader
        Dim cmCommand As OleDbCommand
        Dim lstrEmailGps As String
        Dim arrEmailGps() As String
        Dim liLoopCtr As Short


        Try
            ' A blank list skips everything, and the function returns Nothing.
            If ls_EmailGroups.Trim <> "" Then 'Check for Empty groups.
                '1)Check if there are no groups or 1 group  or Two or more groups without comma or with comma (,)
                'Structure the SQL WHERE clause.
                lstrEmailGps = "("
                arrEmailGps = Split(ls_EmailGroups, ",")
                ' Both branches give the same shape. The loop leaves a trailing comma after the
                ' last quoted ID, which Substring removes before the closing parenthesis is added.
                If arrEmailGps.Length > 1 Then 'More than one group
                    For liLoopCtr = 0 To arrEmailGps.Length - 1
                        lstrEmailGps = lstrEmailGps & "'" & arrEmailGps(liLoopCtr).Trim.Replace("'", "''") & "',"
                    Next
                    lstrEmailGps = lstrEmailGps.Substring(0, lstrEmailGps.Length - 1)
                Else 'Only 1 group
                    lstrEmailGps = lstrEmailGps & "'" & arrEmailGps(0).Trim.Replace("'", "''") & "'"
                End If
                lstrEmailGps = lstrEmailGps & ")"


                '2)Check for those groups in EmployeeGroupDetail
                ls_SQL = "SELECT Employee.EmpEmail FROM Employee INNER JOIN "
                ls_SQL = ls_SQL & "EmployeeGroupDetail ON Employee.EmployeeID = EmployeeGroupDetail.EmployeeID "
                ls_SQL = ls_SQL & "WHERE EmployeeGroupDetail.EGID IN " & lstrEmailGps & ";"

                cmCommand = New OleDbCommand(ls_SQL, cnGlobal)
                If cnGlobal.State <> ConnectionState.Open Then
                    cnGlobal.Open()
                End If
                ' CloseConnection makes closing the reader close cnGlobal as well.
                lrdEmails = cmCommand.ExecuteReader(CommandBehavior.CloseConnection)

                While lrdEmails.Read
                    ' The first non-empty email starts the list and later ones follow a comma, so
                    ' no leading or doubled commas appear.
                    If ls_retEmails = "" Then
                        If Not IsDBNull(lrdEmails("EmpEmail")) Then
                            If lrdEmails("EmpEmail") <> "" Then
                                ls_retEmails = lrdEmails("EmpEmail") & ""
                            End If
                        End If
                    Else
                        If Not IsDBNull(lrdEmails("EmpEmail")) Then
                            If lrdEmails("EmpEmail") <> "" Then
                                ls_retEmails = ls_retEmails & "," & lrdEmails("EmpEmail") & ""
                            End If
                        End If
                    End If
                End While


                ' Assigned only after the reader finishes, so an exception earlier leaves the
                ' result Nothing.
                ff_groupEmailAddresses = ls_retEmails
                cmCommand.Dispose()
                cmCommand = Nothing
            End If 'Empty group Check ends
        Catch ex As Exception
        Finally
            ' Closes the reader on any exit where it is still open, which also closes cnGlobal.
            If lrdEmails IsNot Nothing AndAlso Not lrdEmails.IsClosed Then
                lrdEmails.Close()
            End If
            If lrdEmails IsNot Nothing AndAlso Not lrdEmails.IsClosed Then
                lrdEmails = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Works like ff_groupEmailAddresses, but for client groups: the IDs are matched against
    ''' ClientGroupDetail.CGID, and the joined Client emails are returned comma-separated, or
    ''' Nothing for a blank list.
    ''' </summary>
    Function ff_groupClientAddresses(ByVal ls_EmailGroups As String) As String
        Dim ls_SQL As String
        Dim ls_retEmails As String
        Dim lrdEmails As OleDbDataReader
        Dim cmCommand As OleDbCommand
        Dim lstrEmailGps As String
        Dim arrEmailGps() As String
        Dim liLoopCtr As Short


        Try
            If ls_EmailGroups.Trim <> "" Then 'Check for Empty groups.
                '1)Check if there are no groups or 1 group  or Two or more groups without comma or with comma (,)
                'Structure the SQL WHERE clause.
                lstrEmailGps = "("
                arrEmailGps = Split(ls_EmailGroups, ",")
                If arrEmailGps.Length > 1 Then 'More than one group
                    For liLoopCtr = 0 To arrEmailGps.Length - 1
                        lstrEmailGps = lstrEmailGps & "'" & arrEmailGps(liLoopCtr).Trim.Replace("'", "''") & "',"
                    Next
                    lstrEmailGps = lstrEmailGps.Substring(0, lstrEmailGps.Length - 1)
                Else 'Only 1 group
                    lstrEmailGps = lstrEmailGps & "'" & arrEmailGps(0).Trim.Replace("'", "''") & "'"
                End If
                lstrEmailGps = lstrEmailGps & ")"


                '2)Check for those groups in ClientGroupDetail
                ls_SQL = "SELECT Client.ClientEmail FROM Client INNER JOIN "
                ls_SQL = ls_SQL & "ClientGroupDetail ON Client.ClientID = ClientGroupDetail.ClientID "
                ls_SQL = ls_SQL & "WHERE ClientGroupDetail.CGID IN " & lstrEmailGps & ";"

                cmCommand = New OleDbCommand(ls_SQL, cnGlobal)
                If cnGlobal.State <> ConnectionState.Open Then
                    cnGlobal.Open()
                End If
                lrdEmails = cmCommand.ExecuteReader(CommandBehavior.CloseConnection)

                While lrdEmails.Read
                    ' An empty first email leaves the list empty, so the next row is still treated
                    ' as the first.
                    If ls_retEmails = "" Then
                        If Not IsDBNull(lrdEmails("ClientEmail")) Then
                            ls_retEmails = lrdEmails("ClientEmail") & ""
                        End If
                    Else
                        If Not IsDBNull(lrdEmails("ClientEmail")) Then
                            If lrdEmails("ClientEmail") <> "" Then
                                ls_retEmails = ls_retEmails & "," & lrdEmails("ClientEmail") & ""
                            End If
                        End If
                    End If
                End While


                ff_groupClientAddresses = ls_retEmails
                cmCommand.Dispose()
                cmCommand = Nothing
            End If 'Empty group Check ends
        Catch ex As Exception
        Finally
            If lrdEmails IsNot Nothing AndAlso Not lrdEmails.IsClosed Then
                lrdEmails.Close()
            End If
            If lrdEmails IsNot Nothing AndAlso Not lrdEmails.IsClosed Then
                lrdEmails = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Collects employee emails for a comma-separated list of job titles. It runs one query per
    ''' title and appends all results into a single comma-separated string; a blank list returns
    ''' Nothing.
    ''' </summary>
    Function ff_titleEmpAddresses(ByVal ls_EmailGroups As String) As String
        Dim ls_retEmails As String
        Dim lrdEmails As OleDbDataReader
        Dim cmCommand As OleDbCommand
        Dim liLoopCtr As Short
        Dim arrEmpTitles() As String

        Try
            If ls_EmailGroups.Trim = "" Then Exit Function

            arrEmpTitles = Split(ls_EmailGroups, ",")
            cmCommand = New OleDbCommand("", cnGlobal)

            For liLoopCtr = 0 To arrEmpTitles.Length - 1

                ' Each trimmed title, with its quotes doubled, is matched exactly through a
                ' one-item IN list.
                cmCommand.CommandText = "SELECT  Employee.EmpEmail FROM Employee where EmpTitle in ('" & Trim(arrEmpTitles(liLoopCtr)).Replace("'", "''") & "');"


                ' Closing the reader at the end of each pass closes cnGlobal through
                ' CloseConnection, so this check reopens it for the next title.
                If cnGlobal.State <> ConnectionState.Open Then
                    cnGlobal.Open()
                End If
                lrdEmails = cmCommand.ExecuteReader(CommandBehavior.CloseConnection)

                While lrdEmails.Read
                    If ls_retEmails = "" Then
                        If Not IsDBNull(lrdEmails("EmpEmail")) Then
                            If lrdEmails("EmpEmail") <> "" Then
                                ls_retEmails = lrdEmails("EmpEmail") & ""
                            End If
                        End If
                    Else
                        If Not IsDBNull(lrdEmails("EmpEmail")) Then
                            If lrdEmails("EmpEmail") <> "" Then
                                ls_retEmails = ls_retEmails & "," & lrdEmails("EmpEmail") & ""
                            End If
                        End If
                    End If
                End While
                lrdEmails.Close()

            Next

            cmCommand.Dispose()
            cmCommand = Nothing

            ff_titleEmpAddresses = ls_retEmails

        Catch ex As Exception
        Finally
            ' Close on a reader already closed at the end of the loop has no further effect.
            If lrdEmails IsNot Nothing Then
                lrdEmails.Close()
            End If
            lrdEmails = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns lv_endDate unchanged when its weekday is a working day, or the day before when that
    ''' weekday's wd flag is 0. It never steps back more than one day per call, which is why
    ''' fp_RunTCQuery calls it in a loop. Example: a Sunday with wdsunday 0 returns the Saturday
    ''' before.
    ''' </summary>
    Private Function fp_CheckDailyDay(ByVal li_DayofWeek As String, ByRef lrd_TCQuery As OleDbDataReader, ByVal lv_endDate As Date) As Date


        ' ShortDate formatting drops the time, and the string is converted back to Date on return,
        ' so the result is at midnight.
        fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate), DateFormat.ShortDate)

        If li_DayofWeek = 1 And lrd_TCQuery("wdsunday") = 0 Then
            fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If li_DayofWeek = 2 And lrd_TCQuery("wdmonday") = 0 Then
            fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If

        If li_DayofWeek = 3 And lrd_TCQuery("wdtuesday") = 0 Then
            fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If

        If li_DayofWeek = 4 And lrd_TCQuery("wdwednesday") = 0 Then
            fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If

        If li_DayofWeek = 5 And lrd_TCQuery("wdthursday") = 0 Then
            fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If

        If li_DayofWeek = 6 And lrd_TCQuery("wdfriday") = 0 Then
            fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If

        If li_DayofWeek = 7 And lrd_TCQuery("wdsaturday") = 0 Then
            fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If

    End Function

    ''' <summary>
    ''' Loads the Report rows for one group and report name into the shared dAdapter_Report and
    ''' l_dtSet_Report. For each row it works out the database connection, the filter SQL and the
    ''' database settings passed to gp_PrintReportNET. ls_PRorPV picks the action: PR prints, PV
    ''' previews, and any other value leaves the loaded data in place but prints nothing. The
    ''' settings from the last row processed are the ones used.
    ''' </summary>
    Sub gp_PrintFromTimer(ByVal li_QueryID As String, ByVal ls_PRorPV As String, ByVal repName As String)
        Dim liContIter As Integer
        Dim larSelTables(5) As String
        Dim lbIsBQDB As Boolean = False
        Dim ls_FilterString, lsDBPasswd, lsSQLString, lsSQLSelect, ls_DBDir As String
        Dim li_Continue As Short
        Dim lb_DontPrint As Boolean
        Dim lstrFileName As String
        Dim lsTmp As String
        Dim ls_RptName As String

        Try
            ls_FilterString = ""
            lsSQLSelect = ""
            lb_DontPrint = False

            Dim lsStr As String

            ' GroupID goes into the SQL unquoted, as a number, and the report name has its quotes
            ' doubled.
            lsStr = "SELECT * FROM Report WHERE GroupID=" & li_QueryID & " AND QueryReportName='" & Replace(repName, "'", "''") & "'"
            dAdapter_Report = New OleDbDataAdapter(lsStr, conAG)
            ' The shared dataset is cleared so that rows from the previous schedule do not mix in;
            ' fp_AutoReport reads it again for mailing.
            If l_dtSet_Report IsNot Nothing Then
                l_dtSet_Report.Clear()
            End If
            dAdapter_Report.Fill(l_dtSet_Report, "Tab_Report")


            'Check what type of database it is using  and need to open the database name according to that...

            With l_dtSet_Report.Tables("Tab_Report")
                For liContIter = 0 To .Rows.Count - 1
                    ls_RptName = Trim(.Rows(liContIter).Item("QueryReportName")) & ""

                    If ls_RptName = "" Then
                        GoTo EndOfLoop
                    End If
                    ' The report file path is the folder in QueryReportpath followed by the report
                    ' name.
                    lstrFileName = .Rows(liContIter).Item("QueryReportpath") & ls_RptName

                    '****************************************************************

                    Select Case .Rows(liContIter).Item("IsBQDB")
                        Case 0
                            lsTmp = .Rows(liContIter).Item("DBPwd") & ""
                            If lsTmp <> "" Then
                                lsDBPasswd = DoDecrypt(lsTmp)
                            Else
                                lsDBPasswd = ""
                            End If
                            lbIsBQDB = False
                            'Access 2007, 2002 DB backup

                        Case 1  'BRINOMEX Classic  Backup.
                            lsTmp = .Rows(liContIter).Item("DBPwd") & ""
                            If lsTmp <> "" Then
                                lsDBPasswd = DoDecrypt(lsTmp)
                            Else
                                lsDBPasswd = ""
                            End If
                            lbIsBQDB = True
                            '--- SQL 2000, Database
                        Case 2 'BRINOMEX Enterprise Backup.
                            lbIsBQDB = True
                            '--- SQL 2005,2008 Database
                        Case 3
                            lsTmp = .Rows(liContIter).Item("DBPwd") & ""
                            If lsTmp <> "" Then
                                lsDBPasswd = DoDecrypt(lsTmp)
                            Else
                                lsDBPasswd = ""
                            End If
                            lbIsBQDB = False

                    End Select
                    '***********************

                    lsTmp = .Rows(liContIter).Item("DBPwd") & ""
                    If lsTmp <> "" Then
                        lsDBPasswd = DoDecrypt(lsTmp)
                    Else
                        lsDBPasswd = ""
                    End If

                    lsTmp = .Rows(liContIter).Item("DBName") & ""

                    ' An empty DBName means the report uses the program's own database directory
                    ' and connection string.
                    If lsTmp = "" Then

                        ls_DBDir = gs_DBDir
                        ls_ConnectStringForReports = gs_ConnectString

                    Else
                        Select Case .Rows(liContIter).Item("IsBQDB")
                            Case 0, 1
                                ' Kinds 0 and 1 open DBName as a Jet database file with the
                                ' decrypted password.
                                ls_ConnectStringForReports = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & .Rows(liContIter).Item("DBName") & "" & ";Jet OLEDB:Database Password=" & lsDBPasswd

                            Case 2, 3
                                lsTmp = .Rows(liContIter).Item("UsesWinAuth") & ""
                                ' Any UsesWinAuth value other than empty or 0 selects integrated
                                ' Windows security. Otherwise the stored SQL user ID and decrypted
                                ' password go into the string.
                                If lsTmp <> "" And lsTmp <> "0" Then
                                    'Windows Authentication selected.
                                    ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & .Rows(liContIter).Item("DBSQLServerName") & ";Initial Catalog=" & .Rows(liContIter).Item("DBName") & ";Integrated Security = SSPI;"
                                Else
                                    ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & .Rows(liContIter).Item("DBSQLServerName") & "" & ";Initial Catalog=" & .Rows(liContIter).Item("DBName") & "" & ";User ID=" & .Rows(liContIter).Item("DBSQLUserID") & "" & ";Password=" & lsDBPasswd
                                End If
                        End Select 'END OF selection of Database.
                    End If

                    'Database name check is made so that we can know where the database file is 
                    'what file extension does it have.

                    If File.Exists(.Rows(liContIter).Item("DBName")) = False And _
                    (.Rows(liContIter).Item("IsBQDB") = 0 Or .Rows(liContIter).Item("IsBQDB") = 1) Then
                        ' For the file-based kinds 0 and 1, a DBName that is not an existing file
                        ' ends the whole method, so nothing is printed for this schedule. For SQL
                        ' Server kinds, DBName is a catalog name and is not checked.
                        Exit Sub
                    End If


                    ' Kinds 1 and 2 load the custom report labels. When the connection string
                    ' differs from the one last loaded (lsTempConnectionString), they also open
                    ' that database once to read company information and activity defaults, so the
                    ' same database is not reloaded for later schedules.
                    If lbIsBQDB Then
                        gp_FillCustomLabelsArrays("ALL", "REPORTS", True)
                        If lb_RptErr Then
                            Exit Sub
                        End If


                        If ls_ConnectStringForReports <> lsTempConnectionString Then
                            Dim lcnLocal1 As OleDbConnection
                            lcnLocal1 = New OleDbConnection
                            Try
                                lcnLocal1.ConnectionString = ls_ConnectStringForReports
                                lsTempConnectionString = ls_ConnectStringForReports

                                If lcnLocal1.State <> ConnectionState.Open Then
                                    lcnLocal1.Open()
                                End If
                                gp_GetCompanyInfo(lcnLocal1)
                                gp_GetActivityDefaults(lcnLocal1)
                            Catch ex As Exception
                                ' Only a missing-server failure is logged, naming the report and
                                ' the database; other connection errors are dropped, and the
                                ' report continues.
                                If ex.Message.Contains("Server does not exist") Then
                                    WriteToEventLog("The scheduled report [" & ls_RptName & "] is not able to connect to the [ " & .Rows(liContIter).Item("DBName") & " ] database.", "Agent Service 2009", EventLogEntryType.Information, "VelroVio")
                                End If
                            Finally
                                ' The connection is disposed in every case; it serves only to read
                                ' those settings.
                                If lcnLocal1 IsNot Nothing Then lcnLocal1.Dispose()
                                lcnLocal1 = Nothing
                            End Try
                        End If
                    Else
                        gp_FillCustomLabelsArrays("ALL", "REPORTS", False)
                    End If


                    '----------------------------------------------------------
                    'Report should print raw data and no filter options applied!!!!
                    If .Rows(liContIter).Item("Q1On") = True Then
                        ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 1, li_Continue)
                        If ls_FilterString <> "" Then
                            If lsSQLSelect <> "" Then
                                lsSQLSelect = lsSQLSelect & " " & ls_FilterString
                            Else
                                lsSQLSelect = ls_FilterString
                            End If
                            li_Continue = -1
                        End If
                    End If
                    If .Rows(liContIter).Item("Q2On") = -1 Then
                        ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 2, li_Continue)
                        If ls_FilterString <> "" Then
                            If lsSQLSelect <> "" Then
                                lsSQLSelect = lsSQLSelect & " " & ls_FilterString
                            Else
                                lsSQLSelect = ls_FilterString
                            End If
                            li_Continue = -1
                        End If
                    End If
                    If .Rows(liContIter).Item("Q3On") = -1 Then
                        ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 3, li_Continue)
                        If ls_FilterString <> "" Then
                            If lsSQLSelect <> "" Then
                                lsSQLSelect = lsSQLSelect & " " & ls_FilterString
                            Else
                                lsSQLSelect = ls_FilterString
                            End If
                            li_Continue = -1
                        End If
                    End If
                    If .Rows(liContIter).Item("Q4On") = -1 Then
                        ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 4, li_Continue)
                        If ls_FilterString <> "" Then
                            If lsSQLSelect <> "" Then
                                lsSQLSelect = lsSQLSelect & " " & ls_FilterString
                            Else
                                lsSQLSelect = ls_FilterString
                            End If
                            li_Continue = -1
                        End If
                    End If
                    If .Rows(liContIter).Item("Q5On") = -1 Then
                        ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 5, li_Continue)
                        If ls_FilterString <> "" Then
                            If lsSQLSelect <> "" Then
                                lsSQLSelect = lsSQLSelect & " " & ls_FilterString
                            Else
                                lsSQLSelect = ls_FilterString
                            End If
                            li_Continue = -1
                        End If
                    End If
                    If .Rows(liContIter).Item("Q6On") = -1 Then
                        ls_FilterString = gf_CheckFilterStringTimer(l_dtSet_Report, 6, li_Continue)
                        If ls_FilterString <> "" Then
                            If lsSQLSelect <> "" Then
                                lsSQLSelect = lsSQLSelect & " " & ls_FilterString
                            Else
                                lsSQLSelect = ls_FilterString
                            End If
                            li_Continue = -1
                        End If
                    End If
                    ' When QueryAppend is True, the saved QueryString is added, with doubled
                    ' quotes turned back into single ones. It joins the filters with AND when
                    ' QSAnd is True and with OR when False, or stands alone in parentheses when
                    ' there are no filters: filters X with QueryString Y and QSAnd True give X AND
                    ' (Y).
                    If .Rows(liContIter).Item("QueryAppend") = TriState.True Then
                        If IsDBNull(.Rows(liContIter).Item("QueryString")) = False Then
                            lsSQLString = Trim(.Rows(liContIter).Item("QueryString")) & ""
                            lsSQLString = lsSQLString.Replace("''", "'")
                        Else
                            lsSQLString = ""
                        End If
                    Else
                        lsSQLString = ""
                    End If
                    If lsSQLString <> "" Then
                        If Len(Trim(lsSQLSelect)) > 0 Then
                            Select Case .Rows(liContIter).Item("QSAnd")
                                Case True
                                    lsSQLSelect = lsSQLSelect & " AND (" & lsSQLString & ")"
                                Case False
                                    lsSQLSelect = lsSQLSelect & " OR (" & lsSQLString & ")"
                            End Select
                        Else
                            lsSQLSelect = "(" & lsSQLString & ")"
                        End If
                    End If

                    '----------------------------------------------------------
                    'Fill "larSelTables" with the database settings of the report.
                    '----------------------------------------------------------
                    If IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(liContIter)("DBSQLUserID")) = False Then
                        larSelTables(0) = l_dtSet_Report.Tables("Tab_Report").Rows(liContIter)("DBSQLUserID")
                    Else
                        larSelTables(0) = ""
                    End If
                    If IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(liContIter)("DBSQLServerName")) = False Then
                        larSelTables(1) = l_dtSet_Report.Tables("Tab_Report").Rows(liContIter)("DBSQLServerName")
                    Else
                        larSelTables(1) = ""
                    End If
                    If IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(liContIter)("UsesWinAuth")) = False Then
                        larSelTables(2) = l_dtSet_Report.Tables("Tab_Report").Rows(liContIter)("UsesWinAuth")
                    Else
                        larSelTables(2) = ""
                    End If
                    If IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(liContIter)("DBName")) = False Then
                        larSelTables(3) = l_dtSet_Report.Tables("Tab_Report").Rows(liContIter)("DBName")
                    Else
                        larSelTables(3) = ""
                    End If


                    ' An empty server name marks a file database (JET); any server name marks SQL.
                    If IsDBNull(larSelTables(1)) Or larSelTables(1) = "" Then
                        larSelTables(4) = "JET"
                    Else
                        larSelTables(4) = "SQL"
                    End If


                    If IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(liContIter)("DBPwd")) = False Then
                        ' DoDecrypt is applied to the same stored DBPwd that went into the
                        ' connection string above.
                        larSelTables(5) = DoDecrypt(l_dtSet_Report.Tables("Tab_Report").Rows(liContIter)("DBPwd"))
                    Else
                        larSelTables(5) = ""
                    End If

                Next
            End With
EndOfLoop:


            Dim larTables(0), larUIDS(0) As String

            ' PR prints and PV previews through gp_PrintReportNET, with the combined filter as the
            ' selection. EM and any other value do nothing here.
            Select Case ls_PRorPV

                Case "PR"
                    If Err.Number <> 48 Then
                        gp_PrintReportNET(larSelTables(0), larSelTables(1), larSelTables(2), larSelTables(3), larSelTables(4), larSelTables(5), "PR", lstrFileName, lsSQLSelect, 0, larTables, larUIDS, "", lb_DontPrint, "", False, lbIsBQDB)
                    End If

                Case "PV"
                    gp_PrintReportNET(larSelTables(0), larSelTables(1), larSelTables(2), larSelTables(3), larSelTables(4), larSelTables(5), "PV", lstrFileName, lsSQLSelect, 0, larTables, larUIDS, "", lb_DontPrint, "", False, lbIsBQDB)
                Case "EM"
                    '--- Send Email
            End Select


            Exit Sub

        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Reads the four default activity codes from the ACTIVITY settings of the given report
    ''' database into globals. An empty setting falls back to its GEN: default, and any exception
    ''' resets all four to the defaults. It is called with the report connection right after
    ''' gp_GetCompanyInfo.
    ''' </summary>
    Public Sub gp_GetActivityDefaults(ByVal connRpt As OleDbConnection)
        Dim str_temp As String

        Try
            ' Each lookup is independent: an empty VAC value does not stop SICK, HOL or COMP from
            ' being read.
            str_temp = gf_GetSettings(connRpt, "ACTIVITY", "VAC")
            If str_temp <> "" Then
                gs_DefaultGENVAC = str_temp
            Else
                gs_DefaultGENVAC = ("GEN:VAC")
            End If
            str_temp = gf_GetSettings(connRpt, "ACTIVITY", "SICK")
            If str_temp <> "" Then
                gs_DefaultGENSICK = str_temp
            Else
                gs_DefaultGENSICK = ("GEN:SICK")
            End If
            str_temp = gf_GetSettings(connRpt, "ACTIVITY", "HOL")
            If str_temp <> "" Then
                gs_DefaultGENHOL = str_temp
            Else
                gs_DefaultGENHOL = ("GEN:HOL")
            End If
            str_temp = gf_GetSettings(connRpt, "ACTIVITY", "COMP")
            If str_temp <> "" Then
                gs_DefaultGENCOMP = str_temp
            Else
                gs_DefaultGENCOMP = ("GEN:COMP")
            End If
        Catch ex As Exception
            ' An error in any lookup overwrites all four values with the defaults, including
            ' values already read.
            gs_DefaultGENVAC = ("GEN:VAC")
            gs_DefaultGENSICK = ("GEN:SICK")
            gs_DefaultGENHOL = ("GEN:HOL")
            gs_DefaultGENCOMP = ("GEN:COMP")
        End Try
    End Sub

End Class
