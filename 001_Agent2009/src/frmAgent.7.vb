' Fills the leave and hours boxes of the agent form for the employee typed in cmbEmp. It first
' reads the employee's allotted vacation, sick and holiday hours and hire date. It then runs seven
' SUM(AHours) queries over TimeEntry, each picking rows by an activity ID from the gs_DefaultGEN*
' globals or by a flag column, and limited to the datefrom–dateto range only when chkDateFilter is
' checked. The vacation, sick and holiday sums are subtracted from the allotments already written
' to txtVAC, txtSic and txtHol, so the Employee query must run first. Every query has its own Try
' with an empty Catch, so a failure leaves that box unchanged and the next query still runs.
Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads datefrom, dateto, chkDateFilter and cmbEmp, and writes back to dateto when the filter
    ''' is off; every result is shown as text in a box on the form.
    ''' </summary>
    Private Sub fp_GetVacSicBill()
        Dim mStartDate As Object
        Dim mEndDate As Object
        Dim msSQL As String
        Dim rs1 As OleDb.OleDbDataReader
        Dim rs2 As OleDb.OleDbDataReader
        Dim rs3 As OleDb.OleDbDataReader
        Dim rs4 As OleDb.OleDbDataReader
        Dim rs5 As OleDb.OleDbDataReader
        Dim rs6 As OleDb.OleDbDataReader
        Dim rs7 As OleDb.OleDbDataReader
        Dim rs8 As OleDb.OleDbDataReader
        Dim Currentdate As Date
        ' Kept ahead of all SQL building, because the queries below splice gs_DefaultGENVAC,
        ' gs_DefaultGENSICK, gs_DefaultGENHOL and gs_DefaultGENCOMP into their text.
        gp_GetActivityDefaults(cnGlobal)
        ' CStr writes the date in the current culture, and the later CDate reads it back in the
        ' same culture. The start date is taken only here; only the end date is revisited below.
        mStartDate = Trim(CStr(datefrom.Value.Date))
        ' This value is replaced by the filter check below before any query reads it.
        mEndDate = Trim(CStr(dateto.Value.Date))
        Dim nEmployeeid As String
        ' The trimmed combo text is the employee key. The Employee query puts it inline after
        ' gf_CleanString, while every TimeEntry query binds it as a parameter.
        nEmployeeid = Trim(cmbEmp.Text)


        msSQL = "SELECT EmpSick, EmpVac,EmpHol, EmpDateHired FROM" _
            & " Employee WHERE EmployeeID = '" & gf_CleanString(nEmployeeid) & "'"
        Try
            Dim cmdCOT1 As New OleDb.OleDbCommand(msSQL, cnGlobal)
            rs1 = cmdCOT1.ExecuteReader
            With rs1
                ' If no Employee row matches, the loop body never runs. The six boxes then keep
                ' whatever they showed before, and the later subtractions work from those old
                ' allotments.
                Do While .Read
                    If IsDBNull(rs1.Item("EmpVac")) = True Then
                        txtVAC.Text = "0"
                    Else
                        txtVAC.Text = rs1.Item("EmpVac") & ""
                    End If
                    If IsDBNull(rs1.Item("EmpSick")) = True Then
                        txtSic.Text = "0"
                    Else
                        txtSic.Text = rs1.Item("EmpSick") & ""
                    End If
                    If IsDBNull(rs1.Item("EmpHol")) = True Then
                        txtHol.Text = "0"
                    Else
                        txtHol.Text = rs1.Item("EmpHol") & ""
                    End If
                    ' The hire date is shown only when the column is non-null and parses as a
                    ' date. Any other value shows today's date instead.
                    If Not IsDBNull(rs1.Item("EmpDateHired")) And IsDate(rs1.Item("EmpDateHired")) Then
                        If Not IsDBNull(rs1.Item("EmpDateHired")) Then
                            Currentdate = rs1.Item("EmpDateHired") & ""
                        Else
                            Currentdate = DateAdd(DateInterval.DayOfYear, (DatePart(DateInterval.DayOfYear, Now) - 1) * -1, Now)
                        End If
                        ' ShortDate uses the current culture's short date pattern, so the text
                        ' differs between machines.
                        txtHireDate.Text = FormatDateTime(Currentdate, DateFormat.ShortDate)
                    Else
                        txtHireDate.Text = FormatDateTime(Now, DateFormat.ShortDate)
                    End If
                Loop
            End With
            cmdCOT1.Dispose()
            cmdCOT1 = Nothing

        Catch ex As Exception
        Finally
            ' The reader is closed even when reading failed. This frees cnGlobal for the next
            ' command, since an OleDb connection generally cannot run a new command while a reader
            ' on it is still open.
            If rs1 IsNot Nothing Then rs1.Close()
            rs1 = Nothing
        End Try

        ' With the filter off, the end date becomes today and the dateto picker is moved to match.
        ' The unfiltered queries never use either date, so this only changes what the picker
        ' shows.
        If chkDateFilter.CheckState = CheckState.Checked Then
            mEndDate = Trim(CStr(dateto.Value.Date))
        Else
            mEndDate = Now.Date
            dateto.Value = Now.Date
        End If


        ' UCase makes the provider test case-insensitive. Both branches build the same text except
        ' in the filtered case, where SQL gets quoted date strings and every other provider gets
        ' #-delimited literals.
        If UCase(gs_DataProvider) = "SQL" Then
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                msSQL = "SELECT SUM(AHours) AS VacTime " _
                    & " FROM TimeEntry WHERE ActivityID='" & gs_DefaultGENVAC & "'" _
                    & " AND  EmployeeID=?"
            Else
                msSQL = "SELECT SUM(AHours) AS VacTime " _
                    & " FROM TimeEntry "
                msSQL = msSQL & " WHERE ActivityID='" & gs_DefaultGENVAC & "'" _
                    & " AND  EmployeeID=?"
                ' BETWEEN includes both ends, so entries dated on the start day and on the end day
                ' are both summed.
                msSQL = msSQL & " AND TEDate BETWEEN '" & MakeUSDATE(CDate(mStartDate)) & "' AND '" & MakeUSDATE(CDate(mEndDate)) & "';"
            End If
        Else
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                msSQL = "SELECT SUM(AHours) AS VacTime " _
                    & " FROM TimeEntry WHERE ActivityID='" & gs_DefaultGENVAC & "'" _
                    & " AND  EmployeeID=?"
            Else
                msSQL = "SELECT SUM(AHours) AS VacTime " _
                    & " FROM TimeEntry "
                msSQL = msSQL & " WHERE ActivityID='" & gs_DefaultGENVAC & "'" _
                    & " AND  EmployeeID=?"
                ' The # delimiters are the Access/Jet form of a date literal, used for every
                ' provider other than "SQL".
                msSQL = msSQL & " AND TEDate BETWEEN #" & MakeUSDATE(CDate(mStartDate)) & "# AND #" & MakeUSDATE(CDate(mEndDate)) & "#;"
            End If
        End If


        Try
            Dim cmdCOT2 As New OleDb.OleDbCommand(msSQL, cnGlobal)
            ' OleDb matches "?" markers by position, not by name. Each query here has exactly one
            ' marker, so this single value always lands on EmployeeID.
            cmdCOT2.Parameters.AddWithValue("?", nEmployeeid)
            rs2 = cmdCOT2.ExecuteReader
            With rs2
                ' A SUM without GROUP BY returns exactly one row, which is NULL when no entry
                ' matches. The loop therefore runs once, and the DBNull branch means no matching
                ' hours were booked.
                Do While .Read
                    If IsDBNull(rs2.Item("VacTime")) = True Then
                        ' With nothing booked, the available balance is just the allotment text
                        ' copied across.
                        txtAVac.Text = txtVAC.Text
                    Else
                        ' The label text is read back in the current culture, the same way it was written.
                        ' Example: EmpVac 80 and 24 booked hours give 56. With the filter on, only
                        ' hours inside the range are subtracted.
                        txtAVac.Text = (If(IsNumeric(txtVAC.Text), CDbl(txtVAC.Text), Val(txtVAC.Text)) - rs2.Item("VacTime")) & ""
                    End If

                Loop
            End With
            cmdCOT2.Dispose()
            cmdCOT2 = Nothing


        Catch ex As Exception
        Finally
            If rs2 IsNot Nothing Then rs2.Close()
            rs2 = Nothing
        End Try

        If UCase(gs_DataProvider) = "SQL" Then
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                msSQL = "SELECT SUM(AHours) AS SicTime " _
                    & " FROM TimeEntry WHERE ActivityID='" & gs_DefaultGENSICK & "'" _
                    & " AND  EmployeeID=?"
            Else
                msSQL = "SELECT SUM(AHours) AS SicTime " _
                    & " FROM TimeEntry "
                msSQL = msSQL & " WHERE ActivityID='" & gs_DefaultGENSICK & "'" _
                    & " AND  EmployeeID=?"
                msSQL = msSQL & " AND TEDate BETWEEN '" & MakeUSDATE(CDate(mStartDate)) & "' AND '" & MakeUSDATE(CDate(mEndDate)) & "';"
            End If
        Else
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                msSQL = "SELECT SUM(AHours) AS SicTime " _
                    & " FROM TimeEntry WHERE ActivityID='" & gs_DefaultGENSICK & "'" _
                    & " AND  EmployeeID=?"
            Else
                msSQL = "SELECT SUM(AHours) AS SicTime " _
                    & " FROM TimeEntry "
                msSQL = msSQL & " WHERE ActivityID='" & gs_DefaultGENSICK & "'" _
                    & " AND  EmployeeID=?"
                msSQL = msSQL & " AND TEDate BETWEEN #" & MakeUSDATE(CDate(mStartDate)) & "# AND #" & MakeUSDATE(CDate(mEndDate)) & "#;"

            End If
        End If
        Try
            Dim cmdCOT3 As New OleDb.OleDbCommand(msSQL, cnGlobal)
            cmdCOT3.Parameters.AddWithValue("?", nEmployeeid)
            rs3 = cmdCOT3.ExecuteReader
            With rs3
                Do While .Read
                    If IsDBNull(rs3.Item("SicTime")) = True Then
                        ' No sick hours booked, so the available balance equals the allotment.
                        txtASic.Text = txtSic.Text
                    Else
                        ' Unlike the vacation line, this uses Val, which reads only the leading
                        ' number of the text. For example, allotment "40" with 16 booked hours
                        ' gives 24, and 48 booked gives -8, since nothing stops the balance from
                        ' going negative.
                        txtASic.Text = (Val(txtSic.Text) - rs3.Item("SicTime")) & ""
                    End If
                Loop
            End With
            cmdCOT3.Dispose()
            cmdCOT3 = Nothing

        Catch ex As Exception
        Finally
            If rs3 IsNot Nothing Then rs3.Close()
            rs3 = Nothing
        End Try
        ' The holiday block follows the same shape, keyed on gs_DefaultGENHOL.
        If UCase(gs_DataProvider) = "SQL" Then
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                msSQL = "SELECT SUM(AHours) AS HolTime " _
                    & " FROM TimeEntry WHERE ActivityID='" & gs_DefaultGENHOL & "'" _
                    & " AND  EmployeeID=?"
            Else
                msSQL = "SELECT SUM(AHours) AS HolTime " _
                    & " FROM TimeEntry "
                msSQL = msSQL & " WHERE ActivityID='" & gs_DefaultGENHOL & "'" _
                    & " AND  EmployeeID=?"
                msSQL = msSQL & " AND TEDate BETWEEN '" & MakeUSDATE(CDate(mStartDate)) & "' AND '" & MakeUSDATE(CDate(mEndDate)) & "';"
            End If
        Else
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                msSQL = "SELECT SUM(AHours) AS HolTime " _
                    & " FROM TimeEntry WHERE ActivityID='" & gs_DefaultGENHOL & "'" _
                    & " AND  EmployeeID=?"
            Else
                msSQL = "SELECT SUM(AHours) AS HolTime " _
                    & " FROM TimeEntry "
                msSQL = msSQL & " WHERE ActivityID='" & gs_DefaultGENHOL & "'" _
                    & " AND  EmployeeID=?"
                msSQL = msSQL & " AND TEDate BETWEEN #" & MakeUSDATE(CDate(mStartDate)) & "# AND #" & MakeUSDATE(CDate(mEndDate)) & "#;"
            End If
        End If
        Try
            Dim cmdCOT4 As New OleDb.OleDbCommand(msSQL, cnGlobal)
            cmdCOT4.Parameters.AddWithValue("?", nEmployeeid)
            rs4 = cmdCOT4.ExecuteReader
            With rs4
                Do While .Read
                    If IsDBNull(rs4.Item("HolTime")) = True Then
                        txtAHol.Text = txtHol.Text
                    Else
                        ' Example: allotment "16" and 8 booked holiday hours give 8.
                        txtAHol.Text = (Val(txtHol.Text) - rs4.Item("HolTime")) & ""
                    End If
                Loop
            End With
            cmdCOT4.Dispose()
            cmdCOT4 = Nothing

        Catch ex As Exception
        Finally
            If rs4 IsNot Nothing Then rs4.Close()
            rs4 = Nothing
        End Try

        If UCase(gs_DataProvider) = "SQL" Then
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                ' CInt(True) is -1 in Visual Basic, so the clause reads TECompTime=-1.
                ' Comp-flagged rows are counted whatever their activity.
                msSQL = "SELECT SUM(AHours) AS CompTimeA " _
                    & " FROM TimeEntry WHERE TECompTime=" & CInt(True) _
                    & " AND  EmployeeID=?"
            Else
                msSQL = "SELECT SUM(AHours) AS CompTimeA " _
                    & " FROM TimeEntry WHERE TECompTime=" & CInt(True) _
                    & " AND  EmployeeID=?"
                msSQL = msSQL & " AND TEDate BETWEEN '" & MakeUSDATE(CDate(mStartDate)) & "' AND '" & MakeUSDATE(CDate(mEndDate)) & "';"
            End If
        Else
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                msSQL = "SELECT SUM(AHours) AS CompTimeA " _
                    & " FROM TimeEntry WHERE TECompTime=" & CInt(True) _
                    & " AND  EmployeeID=?"
            Else
                msSQL = "SELECT SUM(AHours) AS CompTimeA " _
                    & " FROM TimeEntry WHERE TECompTime=" & CInt(True) _
                    & " AND  EmployeeID=?"
                msSQL = msSQL & " AND TEDate BETWEEN #" & MakeUSDATE(CDate(mStartDate)) & "# AND #" & MakeUSDATE(CDate(mEndDate)) & "#;"
            End If
        End If

        Try
            Dim cmdCOT5 As New OleDb.OleDbCommand(msSQL, cnGlobal)
            cmdCOT5.Parameters.AddWithValue("?", nEmployeeid)
            rs5 = cmdCOT5.ExecuteReader
            With rs5
                Do While .Read
                    If IsDBNull(rs5.Item("CompTimeA")) = True Then
                        txtComAvail.Text = "0"
                    Else
                        ' The box shows the raw sum of comp-flagged hours. Nothing in this method
                        ' subtracts the used comp time from it.
                        txtComAvail.Text = rs5.Item("CompTimeA")
                    End If
                Loop
            End With
            cmdCOT5.Dispose()
            cmdCOT5 = Nothing

        Catch ex As Exception
        Finally
            If rs5 IsNot Nothing Then rs5.Close()
            rs5 = Nothing
        End Try

        If UCase(gs_DataProvider) = "SQL" Then
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                ' Used comp time is picked by the gs_DefaultGENCOMP activity, not by the flag. An
                ' entry that has both that activity and the comp flag is therefore counted in both
                ' totals.
                msSQL = "SELECT SUM(AHours) AS CompTimeU " _
                    & " FROM TimeEntry "
                msSQL = msSQL & " WHERE ActivityID='" & gs_DefaultGENCOMP & "'" _
                    & " AND  EmployeeID=?"
            Else
                msSQL = "SELECT SUM(AHours) AS CompTimeU " _
                    & " FROM TimeEntry "
                msSQL = msSQL & " WHERE ActivityID='" & gs_DefaultGENCOMP & "'" _
                    & " AND  EmployeeID=?"
                msSQL = msSQL & " AND TEDate BETWEEN '" & MakeUSDATE(CDate(mStartDate)) & "' AND '" & MakeUSDATE(CDate(mEndDate)) & "';"
            End If
        Else
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                msSQL = "SELECT SUM(AHours) AS CompTimeU " _
                    & " FROM TimeEntry "
                msSQL = msSQL & " WHERE ActivityID='" & gs_DefaultGENCOMP & "'" _
                    & " AND  EmployeeID=?"
            Else
                msSQL = "SELECT SUM(AHours) AS CompTimeU " _
                    & " FROM TimeEntry "
                msSQL = msSQL & " WHERE ActivityID='" & gs_DefaultGENCOMP & "'" _
                    & " AND  EmployeeID=?"
                msSQL = msSQL & " AND TEDate BETWEEN #" & MakeUSDATE(CDate(mStartDate)) & "# AND #" & MakeUSDATE(CDate(mEndDate)) & "#;"
            End If
        End If
        Try
            Dim cmdCOT6 As New OleDb.OleDbCommand(msSQL, cnGlobal)
            cmdCOT6.Parameters.AddWithValue("?", nEmployeeid)
            rs6 = cmdCOT6.ExecuteReader
            With rs6
                Do While .Read
                    If IsDBNull(rs6.Item("CompTimeU")) = True Then
                        txtComUsed.Text = "0"
                    Else
                        ' This is the raw sum of hours booked to the comp activity, shown as its
                        ' default text form.
                        txtComUsed.Text = rs6.Item("CompTimeU")
                    End If
                Loop
            End With
            cmdCOT6.Dispose()
            cmdCOT6 = Nothing

        Catch ex As Exception
        Finally
            If rs6 IsNot Nothing Then rs6.Close()
            rs6 = Nothing
        End Try

        If UCase(gs_DataProvider) = "SQL" Then
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                ' Overtime is picked by the TEOT flag compared with -1, in the same way as the
                ' comp flag above.
                msSQL = "SELECT SUM(AHours) AS OverTime " _
                    & " FROM TimeEntry WHERE TEOT=" & CInt(True) _
                    & " AND  EmployeeID=?"
            Else
                msSQL = "SELECT SUM(AHours) AS OverTime " _
                    & " FROM TimeEntry WHERE TEOT=" & CInt(True) _
                    & " AND  EmployeeID=?"
                msSQL = msSQL & " AND TEDate BETWEEN '" & MakeUSDATE(CDate(mStartDate)) & "' AND '" & MakeUSDATE(CDate(mEndDate)) & "';"
            End If
        Else
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                msSQL = "SELECT SUM(AHours) AS OverTime " _
                    & " FROM TimeEntry WHERE TEOT=" & CInt(True) _
                    & " AND  EmployeeID=?"
            Else
                msSQL = "SELECT SUM(AHours) AS OverTime " _
                    & " FROM TimeEntry WHERE TEOT=" & CInt(True) _
                    & " AND  EmployeeID=?"
                msSQL = msSQL & " AND TEDate BETWEEN #" & MakeUSDATE(CDate(mStartDate)) & "# AND #" & MakeUSDATE(CDate(mEndDate)) & "#;"
            End If
        End If
        Try
            Dim cmdCOT7 As New OleDb.OleDbCommand(msSQL, cnGlobal)
            cmdCOT7.Parameters.AddWithValue("?", nEmployeeid)
            rs7 = cmdCOT7.ExecuteReader
            With rs7
                Do While .Read
                    If IsDBNull(rs7.Item("OverTime")) = True Then
                        txtOTime.Text = "0"
                    Else
                        ' The summed value is turned into text implicitly, so its decimal
                        ' separator follows the current culture.
                        txtOTime.Text = rs7.Item("OverTime")
                    End If
                Loop
            End With
            cmdCOT7.Dispose()
            cmdCOT7 = Nothing

        Catch ex As Exception
        Finally
            If rs7 IsNot Nothing Then rs7.Close()
            rs7 = Nothing
        End Try
        If UCase(gs_DataProvider) = "SQL" Then
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                ' Extra work is picked by the TEXtraWork flag, again compared with -1. No later
                ' step depends on this total.
                msSQL = "SELECT SUM(AHours) AS ExtraWork " _
                    & " FROM TimeEntry WHERE TEXtraWork=" & CInt(True) _
                    & " AND  EmployeeID=?"
            Else
                msSQL = "SELECT SUM(AHours) AS ExtraWork " _
                    & " FROM TimeEntry WHERE TEXtraWork=" & CInt(True) _
                    & " AND  EmployeeID=?"
                msSQL = msSQL & " AND TEDate BETWEEN '" & MakeUSDATE(CDate(mStartDate)) & "' AND '" & MakeUSDATE(CDate(mEndDate)) & "';"
            End If
        Else
            If chkDateFilter.CheckState = CheckState.Unchecked Then
                msSQL = "SELECT SUM(AHours) AS ExtraWork " _
                    & " FROM TimeEntry WHERE TEXtraWork=" & CInt(True) _
                    & " AND  EmployeeID=?"
            Else
                msSQL = "SELECT SUM(AHours) AS ExtraWork " _
                    & " FROM TimeEntry WHERE TEXtraWork=" & CInt(True) _
                    & " AND  EmployeeID=?"
                msSQL = msSQL & " AND TEDate BETWEEN #" & MakeUSDATE(CDate(mStartDate)) & "# AND #" & MakeUSDATE(CDate(mEndDate)) & "#;"
            End If
        End If

        Try
            Dim cmdCOT8 As New OleDb.OleDbCommand(msSQL, cnGlobal)
            cmdCOT8.Parameters.AddWithValue("?", nEmployeeid)
            rs8 = cmdCOT8.ExecuteReader
            With rs8
                Do While .Read
                    If IsDBNull(rs8.Item("ExtraWork")) = True Then
                        txtXTime.Text = "0"
                    Else
                        txtXTime.Text = rs8.Item("ExtraWork")
                    End If
                Loop
            End With
            cmdCOT8.Dispose()
            cmdCOT8 = Nothing

        Catch ex As Exception
        Finally
            ' This is the last reader released. The method closes readers and disposes commands,
            ' but it leaves cnGlobal open.
            If rs8 IsNot Nothing Then rs8.Close()
            rs8 = Nothing
        End Try
    End Sub
End Class
