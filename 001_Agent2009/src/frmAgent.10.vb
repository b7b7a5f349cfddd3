' Runs the scheduled automatic reports in one timer pass. It loads the report group IDs and the
' automation settings joined to reports flagged QueryAutomate. For each settings row it decides
' whether the report is due from the row's end date, last run date and frequency. A due report is
' passed to gp_PrintFromTimer with an action code and may then be emailed to addresses gathered
' from several recipient lists. After that the row's ProcessOn is stamped with today's date. The
' shared fi_InProcess flag and the timer tmrTC keep passes from overlapping.
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic
Imports System
Imports System.IO.File
Imports System.IO.Directory
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Data
Imports System.Data.OleDb
Imports System.Threading
Imports System.ServiceProcess
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Infragistics.Win.UltraWinToolbars
Imports BQUserMngmt100
Imports Infragistics.Win.UltraWinGrid
Imports BQTimeLock100Net
Imports Microsoft.Win32
Imports BQInstrument100

Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form


#Region "Form Variables"
#End Region

    ''' <summary>
    ''' Takes no arguments. Everything it reads comes from the ConAG connection and from form-level
    ''' state such as fi_InProcess, lb_RptErr, l_dtSet_Report and dAdapter_Report, so it relies on
    ''' those being set up before the timer fires.
    ''' </summary>
    Private Sub fp_AutoReport()
        Dim rpt As OleDbDataAdapter
        Dim ls_SQL As String
        Dim ls_str As String
        Dim lcmd As OleDbCommand
        Dim dSet As DataSet
        Dim lf_LastExecDate As Date
        Dim li_LastExecDay As Integer
        Dim li_LastExecMonth As Integer
        Dim li_LastExecYear As Integer
        Dim li_ScheduledReportId As Integer
        Dim li_QueryID As Integer
        Dim ls_var As Object
        Dim ls_Email As String
        Dim ls_GroupEmail As String
        Dim ls_EmailBody As String
        Dim lr_dRow() As DataRow
        Dim ls_Frequency As String

        Try
            rpt = New OleDbDataAdapter()
            dSet = New DataSet
            lcmd = New OleDbCommand
            ' Acts as a re-entrancy guard. A pass starts only when no other pass is running, and
            ' the timer is switched off for the duration. The Finally block always sets the flag
            ' back to 0, so an exception cannot leave it stuck at -1.
            If fi_InProcess = 0 Then
                tmrTC.Enabled = False
                fi_InProcess = -1

                ' Loads every report GroupID. This table is used only to confirm that each
                ' settings row below still has a matching report.
                ls_str = "SELECT GroupID FROM Report;"
                rpt = New OleDbDataAdapter(ls_str, ConAG)
                If dSet.Tables("QueryID") IsNot Nothing Then
                    dSet.Tables("QueryID").Clear()
                End If
                rpt.Fill(dSet, "QueryID")
                rpt.Dispose()

                ' AutoRunSettings.QueryID joins to Report.GroupID rather than to a column named
                ' QueryID. Only reports with QueryAutomate set contribute rows.
                ls_SQL = "SELECT AutoRunSettings.*, QueryReportName "
                ls_SQL += "FROM Report INNER JOIN AutoRunSettings ON Report.GroupID = AutoRunSettings.QueryID "
                ls_SQL += "WHERE Report.QueryAutomate=True;  "

                rpt = New OleDbDataAdapter(ls_SQL, ConAG)
                If dSet.Tables("AutoSetng") IsNot Nothing Then
                    dSet.Tables("AutoSetng").Clear()
                End If
                rpt.Fill(dSet, "AutoSetng")
                rpt.Dispose()

                With dSet.Tables("AutoSetng")
                    For li_ScheduledReportId = 0 To .Rows.Count - 1
                        ' The filter compares GroupID as quoted text. If a settings row has no
                        ' match, the GoTo leaves the loop straight away, so no later rows are
                        ' visited in this pass.
                        lr_dRow = dSet.Tables("QueryID").Select("GroupID='" & .Rows(li_ScheduledReportId).Item("QueryID") & "'")
                        If lr_dRow.Length <= 0 Then GoTo NextInv
                        lr_dRow = Nothing
                        If Not IsDBNull(.Rows(li_ScheduledReportId).Item("EndDate")) Then
                            lf_LastExecDate = .Rows(li_ScheduledReportId).Item("EndDate")
                        Else
                            lf_LastExecDate = Now.Date
                        End If
                        ' Only rows whose end date is today or later are processed. A null end
                        ' date counts as today, so an open-ended row is always processed.
                        If DateDiff(DateInterval.Day, DateValue(CStr(Now)), lf_LastExecDate) >= 0 Then
                            ' A null ProcessOn is treated as yesterday. That gives a day
                            ' difference of 1, so a row that has never run is due at once when
                            ' DAILY but not when WEEKLY (1 < 7).
                            If Not IsDBNull(.Rows(li_ScheduledReportId).Item("ProcessOn")) Then
                                lf_LastExecDate = .Rows(li_ScheduledReportId).Item("ProcessOn")
                            Else
                                lf_LastExecDate = DateAdd(DateInterval.Day, -1, Now.Date)
                            End If

                            If Not IsDBNull(.Rows(li_ScheduledReportId).Item("Frequency")) Then
                                ls_Frequency = CStr(.Rows(li_ScheduledReportId).Item("Frequency"))
                            Else
                                ' A missing Frequency defaults to DAILY.
                                ls_Frequency = "DAILY"
                            End If
                            If Not IsDBNull(lf_LastExecDate) Then
                                ' DateDiff counts calendar boundaries crossed, not elapsed spans.
                                ' For example, a ProcessOn on the last day of one month with Now
                                ' on the first day of the next gives a month difference of 1, so
                                ' MONTHLY runs even though only a day has passed.
                                li_LastExecDay = DateDiff(DateInterval.Day, lf_LastExecDate, Now)
                                li_LastExecMonth = DateDiff(DateInterval.Month, lf_LastExecDate, Now)
                                li_LastExecYear = DateDiff(DateInterval.Year, lf_LastExecDate, Now)
                            End If

                            ' Frequency matches either its name or a numeric code, ignoring case.
                            ' NEVER and any unrecognised value skip the row, and SEMI-ANNUALLY has
                            ' no numeric code. The day-based cases (weekly, bi-weekly, half-month)
                            ' use the day count, while the others use the month count.
                            Select Case UCase(ls_Frequency)
                                Case "DAILY", "1"
                                    If li_LastExecDay < 1 Then Continue For
                                Case "WEEKLY", "2"
                                    If li_LastExecDay < 7 Then Continue For
                                    If li_LastExecDay > 7 Then
                                    End If
                                Case "BI-WEEKLY", "3"
                                    If li_LastExecDay < 14 Then Continue For
                                    If li_LastExecDay > 14 Then
                                    End If
                                Case "HALF-MONTH", "4"     ' actually semi-monthly
                                    If li_LastExecDay < 15 Then Continue For
                                    If li_LastExecMonth >= 15 Then
                                    End If
                                Case "MONTHLY", "5"
                                    If li_LastExecMonth < 1 Then Continue For
                                    If li_LastExecMonth > 1 Then
                                    End If
                                Case "BI-MONTHLY", "6"
                                    If li_LastExecMonth < 2 Then Continue For
                                    If li_LastExecMonth > 2 Then
                                    End If
                                Case "QUARTERLY", "7"
                                    If li_LastExecMonth < 3 Then Continue For
                                    If li_LastExecMonth > 3 Then
                                    End If
                                Case "SEMI-ANNUALLY"
                                    If li_LastExecMonth < 6 Then Continue For
                                    If li_LastExecMonth > 6 Then
                                    End If
                                Case "YEARLY", "8"
                                    If li_LastExecMonth < 12 Then Continue For
                                    If li_LastExecMonth > 12 Then
                                    End If
                                Case "NEVER", "9"
                                    Continue For
                                Case Else
                                    Continue For
                            End Select
                            ' Builds the action code. "PR" means print, "PV" means preview, and
                            ' both together give "PRPV". ActionPrint and ActionPreview are both
                            ' compared with -1, the value of TriState.True.
                            If .Rows(li_ScheduledReportId).Item("ActionPrint") = TriState.True Then
                                li_QueryID = .Rows(li_ScheduledReportId).Item("QueryID")
                                ls_var = "PR"
                            End If
                            If .Rows(li_ScheduledReportId).Item("ActionPreview") = -1 Then
                                li_QueryID = .Rows(li_ScheduledReportId).Item("QueryID")
                                ls_var = ls_var & "PV"
                            End If
                            ' When neither print nor preview is set, the code "None" still sends
                            ' the report through gp_PrintFromTimer, as long as QueryID is present.
                            If ls_var = Nothing Then
                                If Not IsDBNull(.Rows(li_ScheduledReportId).Item("QueryID")) Then
                                    li_QueryID = .Rows(li_ScheduledReportId).Item("QueryID")
                                    ls_var = "None"
                                End If
                            End If
                            If ls_var <> "" Then
                                gp_PrintFromTimer(li_QueryID, ls_var, .Rows(li_ScheduledReportId).Item("QueryReportName"))
                                ' Cleared so the next row builds its action code from scratch.
                                ls_var = ""
                            End If
                            ' When the report error flag is set, it is cleared and control moves
                            ' to the next row. ProcessOn is not updated for this row, and the
                            ' remaining rows are still visited in this pass.
                            If lb_RptErr Then
                                lb_RptErr = False
                                Continue For
                            End If

                            ' The recipient list starts with the row's direct Emailto value. Each
                            ' enabled list below (employee groups, client groups, employee titles)
                            ' is resolved to addresses by its lookup function and appended with a
                            ' comma separator. If ls_Email is still empty at that point, the
                            ' resolved addresses simply replace it.
                            If .Rows(li_ScheduledReportId).Item("ActionEmail") = -1 _
                                    AndAlso .Rows(li_ScheduledReportId).Item("Emailto") & "" <> "" Then
                                ls_Email = Trim(.Rows(li_ScheduledReportId).Item("Emailto"))
                                li_QueryID = .Rows(li_ScheduledReportId).Item("QueryID")
                            End If
                            If .Rows(li_ScheduledReportId).Item("ActionEmpGps") = -1 _
                                    And .Rows(li_ScheduledReportId).Item("EmailEmpGps") <> "" Then
                                ls_str = Trim(.Rows(li_ScheduledReportId).Item("EmailEmpGps"))
                                ls_GroupEmail = ff_groupEmailAddresses(ls_str)
                                li_QueryID = .Rows(li_ScheduledReportId).Item("QueryID")
                                If Trim(ls_Email) = "" Then
                                    ls_Email = ls_GroupEmail
                                Else
                                    ls_Email = ls_Email & "," & ls_GroupEmail
                                End If
                            End If
                            If .Rows(li_ScheduledReportId).Item("ActionclientGps") = -1 _
                                    And .Rows(li_ScheduledReportId).Item("EmailclientGps") <> "" Then
                                ls_str = Trim(.Rows(li_ScheduledReportId).Item("EmailclientGps"))
                                ls_GroupEmail = ff_groupClientAddresses(ls_str)
                                li_QueryID = .Rows(li_ScheduledReportId).Item("QueryID")
                                If Trim(ls_Email) = "" Then
                                    ls_Email = ls_GroupEmail
                                Else
                                    ls_Email = ls_Email & "," & ls_GroupEmail
                                End If
                            End If
                            If .Rows(li_ScheduledReportId).Item("ActionEmailEmplTitle") = -1 _
                                    And .Rows(li_ScheduledReportId).Item("EmailEmplTitles") <> "" Then
                                ls_str = Trim(.Rows(li_ScheduledReportId).Item("EmailEmplTitles"))
                                ls_GroupEmail = ff_titleEmpAddresses(ls_str)
                                li_QueryID = .Rows(li_ScheduledReportId).Item("QueryID")
                                If Trim(ls_Email) = "" Then
                                    ls_Email = ls_GroupEmail
                                Else
                                    ls_Email = ls_Email & "," & ls_GroupEmail
                                End If
                            End If

                            ' Mail goes out only when at least one source produced addresses. The
                            ' body is coerced to an empty string when null.
                            If Trim(ls_Email) <> "" Then

                                ls_EmailBody = .Rows(li_ScheduledReportId).Item("Emailbody") & ""
                                If l_dtSet_Report.Tables("Tab_Report") IsNot Nothing Then
                                    ' The report dataset is cleared before dAdapter_Report refills
                                    ' it, so gp_EmailInvoices receives only freshly loaded rows
                                    ' rather than data left over from an earlier row.
                                    l_dtSet_Report.Tables("Tab_Report").Clear()
                                End If
                                ls_SQL = "SELECT * FROM Report WHERE QueryID=" & CStr(li_QueryID)
                                dAdapter_Report.Fill(l_dtSet_Report, "Tab_Report")

                                gp_EmailInvoices(l_dtSet_Report, ls_Email, True, ls_EmailBody)
                                ' Reset after sending, so addresses do not carry over to the next
                                ' row.
                                ls_Email = ""
                            End If

                            ' Stamps every AutoRunSettings row with this QueryID with today's
                            ' date, written as text through CStr. The next pass measures elapsed
                            ' days and months from this date. This runs even when no email was
                            ' sent.
                            ls_SQL = "UPDATE AutoRunSettings SET ProcessOn ='" _
                                & CStr(Now.Date) & _
                                "' WHERE QueryID = " & li_QueryID & ""
                            lcmd = New OleDbCommand(ls_SQL, ConAG)
                            lcmd.CommandText = ls_SQL
                            lcmd.ExecuteNonQuery()
                            lcmd = Nothing
                        End If
                    Next
                End With

            End If
' Reached either after the loop ends or from the GoTo above. The cleanup that follows runs for
' both paths when no exception is thrown.
NextInv:
            dSet.Dispose()
            fi_InProcess = 0
            ' Records the pass time as universal time. It is stored in the registry under
            ' LastTmrProcCall in the decimal form that gf_GetDecimalDate produces.
            gs_LastTmrProcCall = CStr(TimeZone.CurrentTimeZone.ToUniversalTime(Now))
            gp_WritetoReg("LastTmrProcCall", gf_GetDecimalDate(CDate(gs_LastTmrProcCall)))

            ' The timer is re-armed only once form loading has finished (-1). During loading, a
            ' pass does not restart the timer itself.
            If fi_formLoadCompleted = -1 Then
                tmrTC.Enabled = True
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent AutoReport", True)
            dsGeneral.Dispose()
        Finally
            ' Repeats the reset and timer re-enable so that they also happen after an exception.
            ' The cursor is restored to the default here as well.
            fi_InProcess = 0
            If fi_formLoadCompleted = -1 Then
                tmrTC.Enabled = True
            End If
            Cursor.Current = Cursors.Default
        End Try
    End Sub
#Region " Data Objects "

#End Region
End Class
