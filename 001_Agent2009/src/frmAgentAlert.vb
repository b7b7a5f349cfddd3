' Checks each employee enabled in the Agent table for missing or short time entries and lists the
' shortfalls in the daily and weekly grids of frmAgentMsg, optionally emailing them. For each
' Agent row, the daily, weekly or combined frequency decides which date or seven-day range is
' checked. The TimeEntry hours for that date or range are summed and compared with the agent's
' expected hours. When the sum falls short, the employee's and manager's details are read from
' Employee and a row is appended to the shared Daily_AgentMsg or Weekly_AgentMsg table. After the
' loop the message form is loaded, shown and normalised, and when auto-email is checked every grid
' row is selected before fp_EmailClick is called.
#Region " Imports "

Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Agent2009.GenDeclerations
Imports Agent2009.regDeclarations
Imports Infragistics.Win.UltraWinGrid

#End Region

Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form


#Region " TimeCardNotify "

    ''' <summary>
    ''' Runs one notification pass over all agents; the loop and display sit inside one Try, so the
    ''' first exception ends the pass and goes to gp_ExceptionHandler.
    ''' </summary>
    Private Sub fp_RunTCQuery()

        Dim i As Short
        Dim iCounter, iCnt As Integer
        Dim dDueDate As Object
        Dim TimeRS As OleDb.OleDbDataReader
        Dim TERs As OleDb.OleDbDataReader
        Dim sSQL, sEmpPer, sMsg, sMsgStatus, sFrequency As String
        Dim sTEDate, sTEDateTo As String
        Dim bShowMsg As Boolean

        'empty strings
        If gs_DataProvider = "" Then gs_DataProvider = gf_GetRegSetting("DataProvider", "")

        ' Reused for each daily sum query and disposed after each fill; the Finally block disposes
        ' whatever instance is current.
        Dim dbTCCellCol As New OleDbDataAdapter

        ' Holds the date being checked; values pass through FormatDateTime ShortDate and back into
        ' this Date, which drops any time part.
        Dim sngTCVal As Date
        Dim dsTC As New DataSet, dsEmp As New DataSet
        Dim iDay As Short, iWeekStartDay As Short, dMinTEdate As Date
        Dim cmdTC As New OleDbCommand, dbAgentCellCol As New OleDbDataAdapter
        Dim rAgentMsg As DataRow

        ' Both message tables are emptied first, so the grids bound to them show only this pass's
        ' findings.
        Daily_AgentMsg.Clear()
        Weekly_AgentMsg.Clear()

        bShowMsg = False

        ' Prepares the global connection cnGlobal before the TimeEntry and Employee queries that
        ' run on it.
        gp_cnGlobal(True, "")

        gp_FillCustomLabelsArrays("ALL", "MAIN", True)

        Try
            ' Turns the configured week start into a Weekday number (Sunday = 1 … Saturday = 7,
            ' the same scale Weekday returns below) and marks the matching day checkbox. An empty
            ' setting falls back to Monday.
            Select Case UCase(gs_WeekDay)
                Case "SUNDAY"
                    iWeekStartDay = 1
                    chkDaySun.FlatStyle = FlatStyle.Popup
                Case "MONDAY"
                    iWeekStartDay = 2
                    chkDayMon.FlatStyle = FlatStyle.Popup
                Case "TUESDAY"
                    iWeekStartDay = 3
                    chkDayTue.FlatStyle = FlatStyle.Popup
                Case "WEDNESDAY"
                    iWeekStartDay = 4
                    chkDayWed.FlatStyle = FlatStyle.Popup
                Case "THURSDAY"
                    iWeekStartDay = 5
                    chkDayThur.FlatStyle = FlatStyle.Popup
                Case "FRIDAY"
                    iWeekStartDay = 6
                    chkDayFri.FlatStyle = FlatStyle.Popup
                Case "SATURDAY"
                    iWeekStartDay = 7
                    chkDaySat.FlatStyle = FlatStyle.Popup
                Case 0, ""
                    iWeekStartDay = 2
                    chkDayMon.FlatStyle = FlatStyle.Popup
            End Select

            ' 5/27/2005 add'l mods PVCS #533
            Dim cmdAgnt As New OleDb.OleDbCommand("SELECT * FROM Agent", ConAG)

            ' Agent rows are read through ConAG while the per-agent queries run on cnGlobal, so
            ' the open TimeRS reader does not share a connection with them.
            If ConAG.State <> ConnectionState.Open Then
                ConAG.Open()
            End If
            TimeRS = cmdAgnt.ExecuteReader
            Dim iHours As Double
            While TimeRS.Read
                ' Reset for every agent so a shortfall found for one employee is never reported
                ' for the next.
                bShowMsg = False
                'check each agent item 
                If Trim(CStr(TimeRS.Item("EmployeeID"))) = "" Then GoTo NextID
                sEmpPer = Trim(CStr(TimeRS.Item("EmployeeID")))
                ' A null or zero chkEmployee jumps straight to NextID, so that agent gets no check
                ' and no message.
                If IsDBNull(TimeRS.Item("chkEmployee")) Then
                    i = 0
                Else
                    i = CShort(TimeRS.Item("chkEmployee") & "")
                End If
                If i = 0 Then GoTo NextID
                ' Frequency "1" is checked daily and "2" weekly; "3" takes the daily branch first
                ' and then re-enters the weekly branch further down.
                sFrequency = UCase(TimeRS.Item("frequency"))
                Select Case sFrequency
                    'DAILY/Weekday
                    Case "1", "3"
                        ' The due time is today's midnight plus DailyGrace hours. For example, a
                        ' grace of 10 gives 10:00 today, and before then this agent's daily check
                        ' is skipped for the pass.
                        dDueDate = System.DateTime.FromOADate(Today.ToOADate + Double.Parse(CStr(TimeRS.Item("DailyGrace"))) / 24)
                        If Now > dDueDate Then
                            ' The search for the day to check starts at yesterday.
                            sngTCVal = FormatDateTime(System.DateTime.FromOADate(Today.ToOADate - 1), DateFormat.ShortDate)
                            ' first find last active day                               
                            iDay = Weekday(sngTCVal)
                            ' At most seven candidates are tried. The loop stops at the first one
                            ' whose weekday flag (wdsunday … wdsaturday) is 1 and takes that day's
                            ' expected hours.
                            For iCounter = 1 To 7
                                ' The candidate date is handed to fp_CheckDailyDay with its
                                ' weekday and the agent row. The date it returns becomes the new
                                ' candidate, and its weekday is recomputed for the flag tests.
                                sngTCVal = fp_CheckDailyDay(CStr(iDay), TimeRS, sngTCVal)
                                iDay = Weekday(sngTCVal)
                                If iDay = 1 And TimeRS.Item("wdsunday") = 1 Then
                                    sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate), DateFormat.ShortDate)
                                    iHours = 0
                                    iHours = Double.Parse(CStr(TimeRS.Item("HrsOnSun")))
                                    Exit For
                                ElseIf iDay = 2 And TimeRS.Item("wdmonday") = 1 Then
                                    sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate), DateFormat.ShortDate)
                                    iHours = 0
                                    iHours = Double.Parse(CStr(TimeRS.Item("HrsOnMon")))
                                    Exit For
                                ElseIf iDay = 3 And TimeRS.Item("wdtuesday") = 1 Then
                                    sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate), DateFormat.ShortDate)
                                    iHours = 0
                                    iHours = Double.Parse(CStr(TimeRS.Item("HrsOnTue")))
                                    Exit For
                                ElseIf iDay = 4 And TimeRS.Item("wdwednesday") = 1 Then
                                    sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate), DateFormat.ShortDate)
                                    iHours = 0
                                    iHours = Double.Parse(CStr(TimeRS.Item("HrsOnWed")))
                                    Exit For
                                ElseIf iDay = 5 And TimeRS.Item("wdthursday") = 1 Then
                                    sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate), DateFormat.ShortDate)
                                    iHours = 0
                                    iHours = Double.Parse(CStr(TimeRS.Item("HrsOnThu")))
                                    Exit For
                                ElseIf iDay = 6 And TimeRS.Item("wdfriday") = 1 Then
                                    sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate), DateFormat.ShortDate)
                                    iHours = 0
                                    iHours = Double.Parse(CStr(TimeRS.Item("HrsOnFri")))
                                    Exit For
                                ElseIf iDay = 7 And TimeRS.Item("wdsaturday") = 1 Then
                                    sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate), DateFormat.ShortDate)
                                    iHours = 0
                                    iHours = Double.Parse(CStr(TimeRS.Item("HrsOnSat")))
                                    Exit For
                                End If
                            Next
                            sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate), DateFormat.ShortDate)
                            ' The date is written into the SQL as MakeUSDATE text, while the
                            ' employee ID goes in through the ? parameter added below.
                            sTEDate = MakeUSDATE(CDate(sngTCVal))
                            sSQL = "SELECT SUM(aHours) AS SumofHours FROM TimeEntry WHERE "
                            sSQL = sSQL & "(EmployeeID = ?) AND "
                            ' The SQL provider gets a quoted date literal; any other provider gets
                            ' the #date# form used by Access/Jet SQL.
                            If UCase(gs_DataProvider) = "SQL" Then
                                sSQL = sSQL & "(TEDate = '" & sTEDate & "');"
                            Else
                                sSQL = sSQL & "(TEDate = #" & sTEDate & "#);"
                            End If
                            dbTCCellCol = New OleDbDataAdapter(sSQL, cnGlobal)
                            dbTCCellCol.SelectCommand.Parameters.AddWithValue("@EmployeeID", Trim(CStr(TimeRS.Item("EmployeeID"))))
                            ' Fill appends rows, so the previous agent's TE result is cleared
                            ' first; otherwise an older sum would be compared too.
                            If Not dsTC.Tables("TE") Is Nothing Then dsTC.Tables("TE").Clear()
                            dbTCCellCol.Fill(dsTC, "TE") 'oleDBDataAdapter to DataSet
                            dbTCCellCol.Dispose()
                            With dsTC.Tables.Item("TE")
                                For iCnt = 0 To .Rows.Count - 1
                                    ' A day with zero expected hours never produces a message. A
                                    ' null SUM means no entries at all, which is reported as
                                    ' Missing.
                                    If iHours > 0 Then
                                        If Not IsDBNull(.Rows(iCnt).Item("SumofHours")) Then
                                            ' Example: 6 hours logged against 8 expected gives
                                            ' "Incomplete  - (6/8) for" followed by the date.
                                            If .Rows(iCnt).Item("SumofHours") < iHours Then
                                                sMsgStatus = "Daily"
                                                sMsg = "Incomplete  - (" & CStr(.Rows(iCnt).Item("SumofHours")) & "/" & iHours & ") for " & sngTCVal
                                                bShowMsg = True
                                            End If
                                        Else
                                            sMsgStatus = "Daily"
                                            sMsg = "Missing for " & sngTCVal
                                            bShowMsg = True

                                        End If
                                    End If
                                Next
                            End With
                            dsTC.Dispose()
                        End If
                    Case "2" 'WEEKLY
                        ' grrr. Hack!!!
7819:                   iDay = Weekday(Now.Date)
                        ' Finds the day before the current week's start. Example: with a Monday
                        ' start (2) on a Wednesday (4), Today − (4 − 2) − 1 = Today − 3, the
                        ' Sunday just passed.
                        If iDay >= iWeekStartDay Then
                            sngTCVal = FormatDateTime(System.DateTime.FromOADate(Today.ToOADate - ((iDay - iWeekStartDay)) - 1), DateFormat.ShortDate)
                        Else
                            ' Today is earlier in the week number than the start day. Example:
                            ' with a Wednesday start (4) on a Monday (2), Today − 2 − (7 − 4) − 1
                            ' = Today − 6, the Tuesday before last Wednesday's week start.
                            sngTCVal = FormatDateTime(System.DateTime.FromOADate(Today.ToOADate - iDay - (7 - iWeekStartDay) - 1), DateFormat.ShortDate)
                        End If
                        ' Six days earlier gives the first day of that seven-day period, so the
                        ' later range covers seven dates inclusive.
                        dMinTEdate = FormatDateTime(System.DateTime.FromOADate((sngTCVal.ToOADate - 6)), DateFormat.ShortDate)

                        ' WeeklyGrace is in hours, but ShortDate keeps only the date. A grace of
                        ' 12 leaves the date unchanged, while 48 moves it two days later.
                        sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate + Double.Parse(CStr(TimeRS.Item("WeeklyGrace"))) / 24), DateFormat.ShortDate)

                        ' Only dates are compared here; when the test fails, no weekly check or
                        ' message happens for this agent.
                        If Now.Date > sngTCVal Then 'check if missing Mon to Fri
                            ' iDay is computed once, so at most one of the following tests fires.
                            ' That moves the end date back by only one day when it falls on a day
                            ' flagged 0.
                            iDay = Weekday(sngTCVal)
                            If iDay = 1 And TimeRS.Item("wdsunday") = 0 Then
                                sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate - 1), DateFormat.ShortDate)
                            End If
                            If iDay = 2 And TimeRS.Item("wdmonday") = 0 Then
                                sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate - 1), DateFormat.ShortDate)
                            End If
                            If iDay = 3 And TimeRS.Item("wdtuesday") = 0 Then
                                sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate - 1), DateFormat.ShortDate)
                            End If
                            If iDay = 4 And TimeRS.Item("wdwednesday") = 0 Then
                                sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate - 1), DateFormat.ShortDate)
                            End If
                            If iDay = 5 And TimeRS.Item("wdthursday") = 0 Then
                                sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate - 1), DateFormat.ShortDate)
                            End If
                            If iDay = 6 And TimeRS.Item("wdfriday") = 0 Then
                                sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate - 1), DateFormat.ShortDate)
                            End If
                            If iDay = 7 And TimeRS.Item("wdsaturday") = 0 Then
                                sngTCVal = FormatDateTime(System.DateTime.FromOADate(sngTCVal.ToOADate - 1), DateFormat.ShortDate)
                            End If

                            sngTCVal = sngTCVal
                            dMinTEdate = dMinTEdate

                            ' The query range runs from the period start to the possibly
                            ' grace-shifted and stepped-back end date.
                            sTEDate = MakeUSDATE(dMinTEdate)
                            sTEDateTo = MakeUSDATE(CDate(sngTCVal))

                            sSQL = "SELECT SUM(aHours) as SumofHours FROM TimeEntry WHERE "
                            ' Unlike the daily query, the employee ID is inlined into the text
                            ' after passing through gf_CleanString.
                            sSQL = sSQL & "(EmployeeID = '" & gf_CleanString(Trim(CStr(TimeRS.Item("EmployeeID")))) & "') AND "
                            If UCase(gs_DataProvider) = "SQL" Then
                                sSQL = sSQL & "(TEDate >= '" & sTEDate & "'  AND " & "TEDate <= '" & sTEDateTo & "');"
                            Else
                                sSQL = sSQL & "(TEDate >= #" & sTEDate & "#  AND " & "TEDate <= #" & sTEDateTo & "#);"
                            End If
                            Dim cmdTE As New OleDb.OleDbCommand(sSQL, cnGlobal)

                            'fill the row with TE values due
                            TERs = cmdTE.ExecuteReader
                            While TERs.Read
                                ' The weekly target is the sum of all seven HrsOn columns,
                                ' whatever the wd flags say. For example, 8 hours Monday to Friday
                                ' and 0 at weekends gives 40.
                                iHours = Double.Parse(CStr(TimeRS.Item("HrsOnSun"))) + Double.Parse(CStr(TimeRS.Item("HrsOnMon"))) + Double.Parse(CStr(TimeRS.Item("HrsOnTue"))) + Double.Parse(CStr(TimeRS.Item("HrsOnWed"))) + Double.Parse(CStr(TimeRS.Item("HrsOnThu"))) + Double.Parse(CStr(TimeRS.Item("HrsOnFri"))) + Double.Parse(CStr(TimeRS.Item("HrsOnSat")))
                                If iHours > 0 Then
                                    If Not IsDBNull(TERs.Item("SumofHours")) Then
                                        ' Example: 32 logged against 40 gives "Incomplete  -
                                        ' (32/40) for" with the start and end dates.
                                        If TERs.Item("SumofHours") < iHours Then
                                            sMsgStatus = "Weekly"
                                            sMsg = "Incomplete  - (" & CStr(TERs("SumofHours")) & "/" & iHours & ") for " & dMinTEdate & " to " & sngTCVal
                                            bShowMsg = True
                                        End If
                                    Else
                                        sMsgStatus = "Weekly"
                                        sMsg = "Missing for " & dMinTEdate & " to " & sngTCVal
                                        bShowMsg = True

                                    End If
                                End If
                            End While
                            ' Closed and cleared here so the Finally block does not handle it
                            ' again on the normal path.
                            TERs.Close()
                            TERs = Nothing
                        End If
                End Select
' Skipped agents land here with bShowMsg False, so they add no row.
NextID:
                If bShowMsg = True Then
                    With cmdTC

                        .CommandType = CommandType.Text
                        .Connection = cnGlobal
                    End With
                    sSQL = "SELECT  Employee.EmployeeID As EmployeeID, Employee.EmpLName As EmpLName, "
                    sSQL = sSQL & " Employee.EmpFName As EmpFName, Employee.EmpMI As EmpMI, Employee.EmpTitle As EmpTitle, "
                    sSQL = sSQL & " Employee.EmpEmail As EmpEmail, Employee.IsSub As IsSub, Employee.EmpManager As EmpManager, "
                    ' The self LEFT JOIN supplies the manager's email as MgrEmail, which is null
                    ' when the employee has no matching manager.
                    sSQL = sSQL & " Employee_1.EmpEmail As MgrEmail FROM Employee LEFT JOIN Employee AS Employee_1 "
                    ' Only Active employees are returned; for an inactive one the fill yields no
                    ' rows and no message row is added, even though a shortfall was found.
                    sSQL = sSQL & " ON Employee.EmpManager = Employee_1.EmployeeID WHERE Employee.Status='Active' "
                    sSQL = sSQL & " AND Employee.EmployeeID='" & gf_CleanString(sEmpPer) & "'"
                    cmdTC.CommandText = sSQL

                    dbAgentCellCol.SelectCommand = cmdTC

                    ' Cleared before Fill for the same reason as the TE table: Fill would
                    ' otherwise append to the last employee's row.
                    If Not dsEmp.Tables("Employee") Is Nothing Then dsEmp.Tables("Employee").Clear()
                    dbAgentCellCol.Fill(dsEmp, "Employee") 'oleDBDataAdapter to DataSet

                    If sFrequency = "1" Or sFrequency = "3" Then
                        ' The grid is bound to the message table before NewRow, which only builds
                        ' a detached row with the table's columns; it joins the table at Rows.Add
                        ' below.
                        frmAgentMsg.DefInstance.DailymsgGrid.DataSource = Daily_AgentMsg
                        frmAgentMsg.DefInstance.DailymsgGrid.Refresh()
                        rAgentMsg = Daily_AgentMsg.NewRow


                        ' 2/17/2009 mods to include CC Manager option in UI PVCS #925
                        If Not frmAgentMsg.DefInstance.DailymsgGrid.DisplayLayout.Bands(0).Columns.Exists("CC") Then
                            ' The CC column is added to the grid band once and then reused on
                            ' later passes; the Exists test prevents a duplicate add.
                            frmAgentMsg.DefInstance.DailymsgGrid.DisplayLayout.Bands(0).Columns.Add("CC", "CC Manager")
                            frmAgentMsg.DefInstance.DailymsgGrid.DisplayLayout.Bands(0).Columns("CC").DataType = GetType(System.Boolean)
                            frmAgentMsg.DefInstance.DailymsgGrid.DisplayLayout.Bands(0).Columns("CC").Style = ColumnStyle.CheckBox
                        End If

                        ' Set on every pass so the CC checkbox stays editable in the grid.
                        frmAgentMsg.DefInstance.DailymsgGrid.DisplayLayout.Bands(0).Columns("CC").CellClickAction = CellClickAction.Edit

                    ElseIf sFrequency = "2" Then
                        frmAgentMsg.DefInstance.WeeklymsgGrid.DataSource = Weekly_AgentMsg
                        frmAgentMsg.DefInstance.WeeklymsgGrid.Refresh()
                        rAgentMsg = Weekly_AgentMsg.NewRow


                        ' 2/17/2009 mods to include CC Manager option in UI PVCS #925
                        If Not frmAgentMsg.DefInstance.WeeklymsgGrid.DisplayLayout.Bands(0).Columns.Exists("CC") Then
                            frmAgentMsg.DefInstance.WeeklymsgGrid.DisplayLayout.Bands(0).Columns.Add("CC", "CC Manager")
                            frmAgentMsg.DefInstance.WeeklymsgGrid.DisplayLayout.Bands(0).Columns("CC").DataType = GetType(System.Boolean)
                            frmAgentMsg.DefInstance.WeeklymsgGrid.DisplayLayout.Bands(0).Columns("CC").Style = ColumnStyle.CheckBox
                        End If

                        frmAgentMsg.DefInstance.WeeklymsgGrid.DisplayLayout.Bands(0).Columns("CC").CellClickAction = CellClickAction.Edit

                    End If

                    With dsEmp.Tables.Item("Employee")

                        For iCnt = 0 To .Rows.Count - 1
                            ' Appending "" turns null employee fields into empty strings before
                            ' they are stored.
                            rAgentMsg.Item("EmpLName") = dsEmp.Tables.Item("Employee").Rows(iCnt).Item("EmpLName") & ""
                            rAgentMsg.Item("EmpFName") = dsEmp.Tables.Item("Employee").Rows(iCnt).Item("EmpFName") & ""
                            rAgentMsg.Item("Status") = sMsg & ""
                            rAgentMsg.Item("EmployeeID") = dsEmp.Tables.Item("Employee").Rows(iCnt).Item("EmployeeID") & ""
                            rAgentMsg.Item("Frequency") = sMsgStatus & ""
                            rAgentMsg.Item("EmpEmail") = dsEmp.Tables.Item("Employee").Rows(iCnt).Item("EmpEmail") & ""
                            rAgentMsg.Item("MgrEmail") = dsEmp.Tables.Item("Employee").Rows(iCnt).Item("MgrEmail") & ""
                            ' The value is compared as text against -1, VB's numeric True. Any
                            ' other value, null included, is stored as 0.
                            If dsEmp.Tables.Item("Employee").Rows(iCnt).Item("IsSub") & "" = -1 Then
                                rAgentMsg.Item("IsSub") = -1
                            Else
                                rAgentMsg.Item("IsSub") = 0
                            End If
                            If sFrequency = "1" Or sFrequency = "3" Then
                                Daily_AgentMsg.Rows.Add(rAgentMsg)

                                ' 2/17/2009 mods to include CC Manager option in UI PVCS #925
                                frmAgentMsg.DefInstance.DailymsgGrid.Rows(frmAgentMsg.DefInstance.DailymsgGrid.Rows.Count - 1).Cells("CC").SetValue(CBool(chkCC.CheckState), False)

                            ElseIf sFrequency = "2" Then
                                Weekly_AgentMsg.Rows.Add(rAgentMsg)


                                ' 2/17/2009 mods to include CC Manager option in UI PVCS #925
                                frmAgentMsg.DefInstance.WeeklymsgGrid.Rows(frmAgentMsg.DefInstance.WeeklymsgGrid.Rows.Count - 1).Cells("CC").SetValue(CBool(chkCC.CheckState), False)

                            End If
                            ' Cleared after use; a new row is made by NewRow on the next flagged
                            ' agent.
                            rAgentMsg = Nothing
                        Next iCnt
                    End With

                End If

                If sFrequency = "3" Then

                    sFrequency = "2"
                    bShowMsg = False
                    ' Frequency "3" runs both checks. After the daily pass, sFrequency becomes "2",
                    ' bShowMsg is cleared and control jumps back to label 7819 in the weekly
                    ' branch, so only the weekly check's own result goes to the weekly grid.
                    GoTo 7819
                End If
            End While

            ' Cleared after closing so the Finally block skips it on the normal path.
            TimeRS.Close()
            TimeRS = Nothing


            If Not Daily_AgentMsg Is Nothing Then
                If Daily_AgentMsg.Rows.Count > 0 Then


                    frmAgentMsg.DefInstance.DailymsgGrid.DataSource = Daily_AgentMsg

                    ' On the first pass the form is shown and hidden at once to load it.
                    ' gb_AgentMsgLoad then stops later passes from repeating this.
                    If gb_AgentMsgLoad = False Then
                        frmAgentMsg.DefInstance.Show()
                        frmAgentMsg.DefInstance.UltraTabControl1.Tabs("Daily").Selected = True
                        frmAgentMsg.DefInstance.Visible = False
                        gb_AgentMsgLoad = True
                        fi_ShowForm = True
                    End If

                    frmAgentMsg.DefInstance.DailymsgGrid.Refresh()

                    ' Pending window messages are processed so the refreshed grid is drawn before
                    ' the form is made visible.
                    Application.DoEvents()
                    fi_IsFormLoaded = True
                    fi_ShowForm = True


                    cmdTC = Nothing


                    Cursor.Current = Cursors.Default
                    If fi_ShowForm = True Then

                        frmAgentMsg.DefInstance.Visible = True
                        frmAgentMsg.DefInstance.Show()
                        ' A minimised message form is restored to normal so the new results can be
                        ' seen.
                        frmAgentMsg.DefInstance.UltraTabControl1.Tabs("Daily").Selected = True

                        ' 2/17/2009 mods to check if Agent Msg search form is minimized then make active
                        ' and normalize before actually showing search form PVCS #925
                        If frmAgentMsg.DefInstance.WindowState = FormWindowState.Minimized Then
                            ' Default to Normal State
                            frmAgentMsg.DefInstance.WindowState = FormWindowState.Normal
                        End If


                    End If
                End If
            End If

            If Not Weekly_AgentMsg Is Nothing Then
                If Weekly_AgentMsg.Rows.Count > 0 Then
                    ' This runs after the daily block, so when both lists have rows the Weekly tab
                    ' is the one left selected.
                    frmAgentMsg.DefInstance.UltraTabControl1.Tabs("Weekly").Selected = True

                    frmAgentMsg.DefInstance.WeeklymsgGrid.DataSource = Weekly_AgentMsg

                    If gb_AgentMsgLoad = False Then
                        frmAgentMsg.DefInstance.Show()
                        frmAgentMsg.DefInstance.Visible = False
                        gb_AgentMsgLoad = True
                        fi_ShowForm = True
                    End If

                    frmAgentMsg.DefInstance.WeeklymsgGrid.Refresh()

                    Application.DoEvents()
                    fi_IsFormLoaded = True
                    fi_ShowForm = True


                    cmdTC = Nothing


                    Cursor.Current = Cursors.Default
                    If fi_ShowForm = True Then

                        ' The same show-and-restore steps as the daily block, used when only
                        ' weekly rows exist or after the daily display.
                        frmAgentMsg.DefInstance.Visible = True
                        frmAgentMsg.DefInstance.Show()

                        ' 2/17/2009 mods to check if Agent Msg search form is minimized then make active
                        ' and normalize before actually showing search form PVCS #925
                        If frmAgentMsg.DefInstance.WindowState = FormWindowState.Minimized Then
                            ' Default to Normal State
                            frmAgentMsg.DefInstance.WindowState = FormWindowState.Normal
                        End If


                    End If
                End If


                'send emails
                If Me.chkSendAutoEmail.Checked Then
                    ' Every row in both grids is selected before fp_EmailClick(False) runs, so the
                    ' whole list is what is selected during that call.
                    If frmAgentMsg.DefInstance.WeeklymsgGrid.Rows.Count > 0 Then
                        ' 12/16/2008 mods to change For Each to Enumerator for .NET 2.0 compliance PVCS #1397
                        Dim RowEnumeratorAgntW As RowEnumerator = frmAgentMsg.DefInstance.WeeklymsgGrid.Rows.GetEnumerator()

                        While RowEnumeratorAgntW.MoveNext()
                            Dim r As UltraGridRow = RowEnumeratorAgntW.Current

                            r.Selected = True

                        End While

                    End If
                    If frmAgentMsg.DefInstance.DailymsgGrid.Rows.Count > 0 Then
                        ' 12/16/2008 mods to change For Each to Enumerator for .NET 2.0 compliance PVCS #1397
                        Dim RowEnumeratorAgntD As RowEnumerator = frmAgentMsg.DefInstance.DailymsgGrid.Rows.GetEnumerator()

                        While RowEnumeratorAgntD.MoveNext()
                            Dim r As UltraGridRow = RowEnumeratorAgntD.Current

                            r.Selected = True

                        End While

                    End If
                    ' The email step is skipped when neither grid has rows.
                    If frmAgentMsg.DefInstance.WeeklymsgGrid.Rows.Count > 0 Or frmAgentMsg.DefInstance.DailymsgGrid.Rows.Count > 0 Then
                        frmAgentMsg.DefInstance.fp_EmailClick(False)
                    End If
                End If

            End If


        Catch ex As Exception

            ' Reported under the "Time Card Notify Error" caption; any agents not yet reached in
            ' this pass are left unchecked.
            gp_ExceptionHandler(ex, False, "Time Card Notify Error", True)
        Finally

            ' Cleanup runs on both paths, releasing adapters and datasets and closing any reader
            ' still set.
            If Not dbTCCellCol Is Nothing Then
                dbTCCellCol.Dispose()
            End If

            If Not dbAgentCellCol Is Nothing Then
                dbAgentCellCol.Dispose()
            End If

            If Not dsTC Is Nothing Then
                dsTC.Dispose()
            End If

            If Not dsEmp Is Nothing Then
                dsEmp.Dispose()
            End If

            If Not TERs Is Nothing Then
                TERs.Close()
            End If

            If Not TimeRS Is Nothing Then
                TimeRS.Close()
            End If

            ' Restores the normal cursor on both the success and the error path.
            Me.Cursor = Cursors.Default

        End Try

    End Sub

#End Region

End Class
