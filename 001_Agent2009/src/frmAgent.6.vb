' A form timer counts down to the next check, then runs the time-card query and, depending on
' shared flags and the schedule settings, the scheduled reports and alerts. gi_TimerinProgress
' guards against re-entry while that work runs. fv_lastQueryTime drives both the countdown label
' and the due test. fp_FiltersDate sums the chosen employee's TimeEntry hours three ways, with an
' optional date range, and fills the totals and percentage boxes.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Threading
Imports CrystalDecisions.CrystalReports.Engine


Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form


    '----------------------------------------

    Private Sub tmrTC_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrTC.Tick
        ' A tick that arrives while earlier work is still running (for example during
        ' Application.DoEvents) leaves at once; the Finally block clears the flag.
        If gi_TimerinProgress Then Exit Sub
        Try
            Dim lv_DiffMinutes As Object
            Dim lv_TrimedvalueFromText As Object
            Dim lv_PassedMinutes As Object
            Dim lv_DiffSeconds As Object

            ' A non-numeric interval stops all checking.
            If Not IsNumeric(txtNotifyMinutes.Text) Then
                Exit Sub
            End If

            lv_TrimedvalueFromText = Trim(txtNotifyMinutes.Text)

            ' A blank or "0" interval also disables checking.
            If lv_TrimedvalueFromText = "" Or lv_TrimedvalueFromText = "0" Then Exit Sub
            '--get difference in minutes
            lv_DiffMinutes = DateDiff(DateInterval.Minute, fv_lastQueryTime, Now)
            lv_DiffSeconds = DateDiff(DateInterval.Second, fv_lastQueryTime, Now)
            ' Seconds left before the next check; e.g. an interval of 5 with 130 seconds elapsed
            ' gives 300 - 130 = 170, shown as "2:50".
            lv_PassedMinutes = (lv_TrimedvalueFromText * 60) - lv_DiffSeconds

            'if negative set timer to 0
            If lv_PassedMinutes < 0 Then
                ' Once the interval is overdue, the label stays at 00:00 and gb_DBChanged is
                ' cleared.
                gb_DBChanged = False
                Lblmonitor.Text = "00:00"
            Else
                '--timer update
                gb_AfterLoad = True
                Lblmonitor.Text = (lv_PassedMinutes \ 60) & ":" & Format(lv_PassedMinutes Mod 60, "00")
            End If

            ' Due when whole minutes since the last query reach the interval.
            If lv_DiffMinutes >= CInt(lv_TrimedvalueFromText) Then
                ' When ls_ForceAction is 1, gb_AfterLoad is left as it is here.
                If ls_ForceAction <> 1 Then
                    gb_AfterLoad = True
                End If
                ' The clock restarts before the work begins, so the countdown resets even if the
                ' work fails.
                fv_lastQueryTime = Now()

                DefInstance.Text = "BillQuick Agent is checking for " & gs_Employee_CusLabels(0) & " time card(busy)"
                NotifyIcon1.Text = "BillQuick Agent is checking for " & gs_Employee_CusLabels(0) & " time card(busy)"
                gi_TimerinProgress = True
                Cursor.Current = Cursors.WaitCursor

                ' The time-card query runs in notification-only mode or whenever gb_AfterLoad is
                ' set.
                If fb_TimeNotificationOnly = True Or gb_AfterLoad = True Then
                    fp_RunTCQuery()
                    Cursor.Current = Cursors.Default

                    ' Reset again so the next interval is counted from the end of the query.
                    fv_lastQueryTime = Now()

                    ' A ls_ForceAction of 0 allows only the query: the flag becomes -1 and the
                    ' tick ends, with Finally restoring the title and cursor.
                    If ls_ForceAction = 0 Then
                        ls_ForceAction = -1
                        Exit Sub
                    End If
                End If

                ' With a run-at time set for later today, reports and alerts wait, unless
                ' ls_ForceAction is 1.
                If chkRun.CheckState = CheckState.Checked And dtpRunAt.Value.TimeOfDay > Now.TimeOfDay And ls_ForceAction <> 1 Then
                    Exit Sub
                Else
                    '--simply check the timer flag (if task already done then don't want to perform)
                    If Not fb_TimeNotificationOnly Then
                        ' Reports run when the last run is older than today's date (converted by
                        ' gf_GetDecimalDate from the UTC form of midnight), when
                        ' gi_IsCurrentReport is -1, or after load.
                        If (gs_LastTmrProcCall < gf_GetDecimalDate(TimeZone.CurrentTimeZone.ToUniversalTime(Now.Date))) Or gi_IsCurrentReport = -1 Or gb_AfterLoad = True Then
                            DefInstance.Text = "BillQuick Agent is checking for scheduled reports(busy)"
                            NotifyIcon1.Text = "BillQuick Agent is checking for scheduled reports(busy)"
                            gi_TimerinProgress = True
                            Cursor.Current = Cursors.WaitCursor
                            fp_AutoReport()
                            Cursor.Current = Cursors.Default

                            ' Cleared so a -1 request triggers only one report run.
                            gi_IsCurrentReport = 0
                        End If


                        If ls_ForceAction = 1 Then
                            ls_ForceAction = -1
                        End If
                        ' The busy flag is set again before alerts are sent.
                        gi_TimerinProgress = True
                        fp_SendAlterts()
                    End If
                End If
            End If
            ' Reached only when no early Exit Sub occurred; the exits above leave gb_AfterLoad set
            ' for the next tick.
            gb_AfterLoad = False
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            ' Finally runs on every path, including Exit Sub, so the cursor, busy flag, window
            ' title and tray text always return to idle.
            Cursor.Current = Cursors.Default
            gi_TimerinProgress = False
            DefInstance.Text = "BillQuick Agent"
            NotifyIcon1.Text = "BillQuick Agent"
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Runs three SUM queries on TimeEntry for the employee in cmbEmp: TEBill = 0, TEBill = -1, and
    ''' TEBill = -1 with no status or status 'N'. It writes the results to txtNBTime, txtBillHrs and
    ''' lblUnBilledHrs, then splits the first two into percentages.
    ''' </summary>
    Private Sub fp_FiltersDate()

        Dim lrs_BillHours As OleDbDataReader
        Dim lrs_NBHours As OleDbDataReader
        Dim lrs_UBHours As OleDbDataReader
        Dim li_pBillHrs As Short
        Dim li_TotalHours As Double
        Dim ls_NBHours As String
        Dim ls_BillHours As String
        Dim ls_UBHours As String
        Dim ls_EmployeeName As String
        Dim lv_TrimmedStartDate As Object
        Dim lv_TrimmedEndDate As Object
        ' The picker dates pass through MakeUSDATE and are concatenated into the SQL text, so
        ' their format must match what the provider parses.
        lv_TrimmedStartDate = Trim(datefrom.Value.Date)
        lv_TrimmedEndDate = Trim(dateto.Value.Date)
        ls_EmployeeName = Trim(cmbEmp.Text)
        lv_TrimmedStartDate = MakeUSDATE(lv_TrimmedStartDate)
        lv_TrimmedEndDate = MakeUSDATE(lv_TrimmedEndDate)

        ' Both branches build the same queries and differ only in date delimiters: quotes for SQL,
        ' # for any other provider.
        If UCase(gs_DataProvider) = "SQL" Then


            '--unBilledHours
            If chkDateFilter.CheckState = False Then
                ls_NBHours = "SELECT SUM(TEHours) AS UnBilledHours FROM TimeEntry WHERE EmployeeID= ? AND TEBIll = 0;"
                ls_BillHours = "SELECT SUM(TEHours) AS BillableHours FROM TimeEntry WHERE EmployeeID=? AND TEBill = -1;"
                ls_UBHours = "SELECT SUM(TEHours) AS UnBilledHrs FROM TimeEntry WHERE EmployeeID=? AND TEBill = -1 AND (TEBillStatus IS NULL OR TEBillStatus='N');"
            Else
                ls_NBHours = "SELECT SUM(TEHours) AS UnBilledHours FROM TimeEntry WHERE EmployeeID= ? AND " & " TEBill = 0 AND TEDate >= '" & lv_TrimmedStartDate & "' AND TEDate <='" & lv_TrimmedEndDate & "';"
                ls_BillHours = "SELECT SUM(TEHours) AS BillableHours FROM TimeEntry WHERE EmployeeID=? AND " & " TEBill = -1 AND TEDate >= '" & lv_TrimmedStartDate & "' AND TEDate <='" & lv_TrimmedEndDate & "';"
                ls_UBHours = "SELECT SUM(TEHours) AS UnBilledHrs FROM TimeEntry WHERE EmployeeID=? AND TEBill = -1 AND (TEBillStatus IS NULL OR TEBillStatus='N') AND TEDate >= '" & lv_TrimmedStartDate & "' AND TEDate <='" & lv_TrimmedEndDate & "';"

            End If

        Else
            '--unBilledHours
            If chkDateFilter.CheckState = False Then
                ls_NBHours = "SELECT SUM(TEHours) AS UnBilledHours FROM TimeEntry WHERE EmployeeID= ? AND TEBIll = 0;"
                ls_BillHours = "SELECT SUM(TEHours) AS BillableHours FROM TimeEntry WHERE EmployeeID=? AND TEBill = -1;"
                ls_UBHours = "SELECT SUM(TEHours) AS UnBilledHrs FROM TimeEntry WHERE EmployeeID=? AND TEBill = -1 AND (TEBillStatus IS NULL OR TEBillStatus='N');"
            Else
                ls_NBHours = "SELECT SUM(TEHours) AS UnBilledHours FROM TimeEntry WHERE EmployeeID= ? AND " & " TEBill = 0 AND TEDate >= #" & lv_TrimmedStartDate & "# AND tedate <=#" & lv_TrimmedEndDate & "#;"
                ls_BillHours = "SELECT SUM(TEHours) AS BillableHours FROM TimeEntry WHERE EmployeeID=? AND " & " TEBill = -1 AND TEDate >= #" & lv_TrimmedStartDate & "# AND tedate <=#" & lv_TrimmedEndDate & "#;"
                ls_UBHours = "SELECT SUM(TEHours) AS UnBilledHrs FROM TimeEntry WHERE EmployeeID=? AND TEBill = -1 AND (TEBillStatus IS NULL OR TEBillStatus='N') AND TEDate >= #" & lv_TrimmedStartDate & "# AND TEDate <=#" & lv_TrimmedEndDate & "#;"

            End If
        End If


        ' gp_cnGlobal is called before the three commands, all of which run on cnGlobal.
        Call gp_cnGlobal(True, "")
        Try
            Dim cmd1 As New OleDbCommand(ls_NBHours, cnGlobal)
            ' OleDb binds ? placeholders by position, so the name "@EmployeeID" does not matter;
            ' the value is the combo box text.
            cmd1.Parameters.AddWithValue("@EmployeeID", ls_EmployeeName)
            lrs_NBHours = cmd1.ExecuteReader()
            While lrs_NBHours.Read
                ' SUM returns one row, which is NULL when no rows match, so that case is shown as
                ' "0".
                If IsDBNull(lrs_NBHours("UnBilledHours")) = True Then
                    txtNBTime.Text = "0"
                Else
                    txtNBTime.Text = lrs_NBHours("UnBilledHours") & ""
                End If
            End While

            cmd1.Dispose()
            cmd1 = Nothing

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            ' The reader is closed on every path so the next command can open its own reader on
            ' the same connection.
            If lrs_NBHours IsNot Nothing Then lrs_NBHours.Close()
            lrs_NBHours = Nothing

        End Try

        '------------------------------------------------------------------------------------------------------------------------------------------------

        Try

            Dim cmd2 As New OleDbCommand(ls_BillHours, cnGlobal)
            cmd2.Parameters.AddWithValue("@EmployeeID", ls_EmployeeName)
            lrs_BillHours = cmd2.ExecuteReader()

            While lrs_BillHours.Read
                If (IsDBNull(lrs_BillHours("BillableHours")) = True) Then
                    txtBillHrs.Text = "0"
                Else
                    txtBillHrs.Text = lrs_BillHours("BillableHours") & ""
                End If
            End While

            cmd2.Dispose()
            cmd2 = Nothing

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            If lrs_BillHours IsNot Nothing Then lrs_BillHours.Close()
            lrs_BillHours = Nothing

        End Try

        '------------------------------------------------------------------------------------------------------------------------------------------------

        Try
            Dim cmd3 As New OleDbCommand(ls_UBHours, cnGlobal)
            cmd3.Parameters.AddWithValue("@EmployeeID", ls_EmployeeName)
            lrs_UBHours = cmd3.ExecuteReader()

            While lrs_UBHours.Read
                If IsDBNull(lrs_UBHours("UnBilledHrs")) = True Then
                    lblUnBilledHrs.Text = "0"
                Else
                    lblUnBilledHrs.Text = lrs_UBHours("UnBilledHrs") & ""
                End If
            End While
            If (IsNumeric(lblUnBilledHrs.Text)) Then
                ' Rounded to two places, with halves going away from zero; e.g. 3.125 becomes
                ' 3.13.
                lblUnBilledHrs.Text = Decimal.Round(CDec(lblUnBilledHrs.Text.Trim), 2, MidpointRounding.AwayFromZero)

            End If

            cmd3.Dispose()
            cmd3 = Nothing

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            If lrs_UBHours IsNot Nothing Then lrs_UBHours.Close()
            lrs_UBHours = Nothing
        End Try

        ' Both zero would divide by zero, so both percentages are set to 0 directly.
        If CDbl(txtBillHrs.Text) = 0 And CDbl(txtNBTime.Text) = 0 Then
            txtpBillHrs.Text = "0"
            txtpNBTime.Text = "0"
        Else
            li_TotalHours = CDbl(txtBillHrs.Text) + CDbl(txtNBTime.Text)
            ' li_pBillHrs is a Short, so the percentage is rounded to a whole number; e.g. 6
            ' billable and 2 non-billable give 75 and 25, and 2 and 1 give 67 and 33.
            li_pBillHrs = 100 * txtBillHrs.Text / li_TotalHours

            txtpBillHrs.Text = li_pBillHrs
            txtpNBTime.Text = 100 - li_pBillHrs
        End If


    End Sub

End Class
