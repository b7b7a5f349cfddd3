''' <summary>
''' Reads alert definitions from the alert tables, turns each alert's stored SELECT formula into a
''' runnable query, and runs it against the data connection. When the query returns rows, it shows
''' an on-screen message form, sends email, or both, then writes the send date and count back to the
''' alert row. Callers set the public shared fields, and ShowUI or SendAlerts copies them into the
''' gs_ globals through InitializeVariables before any work starts. Inside SendAlerts,
''' fp_BuildFilters supplies the WHERE and HAVING fragments, fp_SendEmailAlert resolves recipients
''' and sends, and lp_MessageText fills the message form's grid. fp_SQLText and fp_SQLNumber turn
''' values into SQL literals wherever user-entered values are spliced into query text.
''' </summary>
Public Class clsBQAlert

    ''' <summary>
    ''' Settings the host sets before calling ShowUI or SendAlerts. InitializeVariables copies them
    ''' into the gs_ globals at the start of each of those calls, so a change made afterwards only
    ''' takes effect on the next call.
    ''' </summary>
    Public Shared pConnectString As String
    ''' <summary>
    ''' Compared with ToUpper against "SQL" everywhere in this class. Any other value, including the
    ''' default "JET", selects # date delimiters and leaves IIF, SWITCH-style, Date() and Now() text
    ''' in formulas as stored.
    ''' </summary>
    Public Shared pDataProvider As String = "JET"
    Public Shared pSMTPServer As String
    Public Shared pConnectStringAG As String
    ''' <summary>
    ''' These login fields are copied into gs_ globals only. The SMTP branch of fp_SendEmailAlert
    ''' takes server, port, user name and password from gf_GetRegSetting, and takes only its sender
    ''' address from gs_SMTPFromEmailAddress.
    ''' </summary>
    Public Shared pSMTPUserID As String
    Public Shared pSMTPPassword As String
    Public Shared pSMTPNeedsLogin As Boolean
    Public Shared pSMTPFromEmailAddress As String
    Public Shared pSMTPPort As String
    ''' <summary>
    ''' fp_SendEmailAlert reads this field directly, not gs_UseForEmail. Only the exact values
    ''' "SMTP" and "MAPI" send anything; any other value builds the recipient list and then returns
    ''' without sending.
    ''' </summary>
    Public Shared pUseForEmail As String = "MAPI"
    Public Shared pHelpFilePath As String
    Public Shared ProjectCustomLabel As String = "Project"
    Public Shared EmployeeCustomLabel As String = "Employee"
    Public Shared ClientCustomLabel As String = "Client"
    Public Shared ActivityCustomLabel As String = "Activity"
    Public Shared ExpenseCustomLabel As String = "Expense"
    Public Shared VendorCustomLabel As String = "Vendor"


    ''' <summary>
    ''' Copies every public setting into its gs_/gb_ global counterpart. ShowUI and SendAlerts both
    ''' call this first, so the globals always reflect the fields as they were at the start of that
    ''' call.
    ''' </summary>
    Friend Shared Sub InitializeVariables()
        gs_ConnectString = pConnectString
        gs_DataProvider = pDataProvider
        gs_SMTPServer = pSMTPServer
        gs_ConnectStringAG = pConnectStringAG

        gs_SMTPUserID = pSMTPUserID
        gs_SMTPPassword = pSMTPPassword
        gb_SMTPNeedsLogin = pSMTPNeedsLogin

        gs_SMTPFromEmailAddress = pSMTPFromEmailAddress
        gs_SMTPPort = pSMTPPort
        gs_UseForEmail = pUseForEmail
        gs_HelpFile = pHelpFilePath
    End Sub


    ''' <summary>
    ''' Refreshes the globals, then opens frmAgentAlert modally. The call returns only when the form
    ''' is closed.
    ''' </summary>
    Public Shared Sub ShowUI()
        InitializeVariables()
        Dim frmAgentAlert As New frmAgentAlert
        frmAgentAlert.ShowDialog()
    End Sub

    ''' <summary>
    ''' With no argument, every alert whose AlertDetails.Active is 1 is evaluated. With an argument,
    ''' only the AlertDetails row with that AlertDetailsID is evaluated, whatever its Active flag.
    ''' The argument goes through CLng, so a non-numeric ID throws inside the Try and ends in the
    ''' error message box.
    ''' </summary>
    Public Shared Sub SendAlerts(Optional ByVal pAlertID As String = "")
        'This subroutine loops through all the alerts againts the 
        'data table and sends the alerts if they meet the necessary criteria

        InitializeVariables()
        Dim sSQL As String
        Dim sAlertName As String
        Dim dtCurrentAlerts As DataTable
        Dim sAlertID As String
        Dim sHasEmailAddressAlert As String
        Dim sHasOnScreenAlert As String
        Dim sDefaultVACCode As String
        Dim sDefaultSICKCode As String
        Dim sDefaultHOLCode As String
        Dim sDefaultCOMPCode As String
        Dim sSetting As String

        Dim sSendCount As String
        Dim sIgnoreLastScanDate As String
        Dim sCompFieldOperator As String
        Dim sCompFieldType As String
        Dim sCompValue As String
        Dim sSELECTFormula As String
        Dim sUsesCompField As String
        Dim sMaxMessages As String

        Dim dtLookupTable As DataTable
        Dim sVBFormula As String
        Dim bIsActionQuery As Boolean
        Dim myMsgForm As frmAlertMsg
        Dim sCGID As String
        Dim sCGAlert As String
        Dim sEGID As String
        Dim sEAlert As String
        Dim sFBody As String
        Dim sSubject As String
        Dim sVGAlert As String
        Dim sVGID As String
        Dim strErrorMessage As String
        Dim sOtherEmailAddresses As String
        Dim sOtherEmailAlert As String

        Dim sAlertCode As String
        Dim sPrevLastAlertSentDate As String
        Dim i As Integer
        Dim sCurrentDate As String

        ' A single Try wraps the whole loop. An exception in any one alert ends processing of all
        ' remaining alerts in this call. Examples are CInt on a non-numeric MaxMessages or
        ' SendCount, or CDate on an unparsable LastAlertSentOn. The Catch then calls both
        ' connection routines with False.
        Try
            'this SQL will GET ALL THE ALERTS
            sSQL = "SELECT AlertBaseTable.*,AlertDetails.* "
            ' SELECT * from both joined tables, so each row carries the alert type definition and
            ' its per-user details, including the formula, the comparison settings, the delivery
            ' flags and the send history.
            sSQL &= "FROM AlertBaseTable INNER JOIN AlertDetails ON AlertBaseTable.AlertID = AlertDetails.AlertID"
            If pAlertID <> "" Then
                sSQL &= " WHERE (((AlertDetails.AlertDetailsID)=" & CLng(pAlertID) & "));"
            Else
                sSQL &= " WHERE (((AlertDetails.Active)=1));"

            End If
            ' The alert list is read from cnAGGlobal, so gp_cnAGGlobal(True) must come first.
            ' gp_cnGlobal(True) runs only once that read returns a table, because every lookup
            ' formula below runs on cnGlobal. If gf_GetDataTable returns Nothing, only
            ' gp_cnAGGlobal(False) is called before leaving. An empty but non-Nothing table skips
            ' the loop and reaches the normal cleanup.
            gp_cnAGGlobal(True)
            dtCurrentAlerts = gf_GetDataTable(sSQL, cnAGGlobal)
            If Not (dtCurrentAlerts Is Nothing) Then
                gp_cnGlobal(True)
            Else
                gp_cnAGGlobal(False)
                Exit Sub
            End If

            ' Each of the four leave codes comes from settings, and falls back to the GEN: token
            ' itself when the setting is empty. In that case the replacement near the end of the
            ' loop leaves the token unchanged in the query.
            sSetting = gf_GetSettings("ACTIVITY", "VAC")
            If sSetting <> "" Then
                sDefaultVACCode = sSetting
            Else
                sDefaultVACCode = "GEN:VAC"
            End If
            sSetting = gf_GetSettings("ACTIVITY", "SICK")
            If sSetting <> "" Then
                sDefaultSICKCode = sSetting
            Else
                sDefaultSICKCode = "GEN:SICK"
            End If

            sSetting = gf_GetSettings("ACTIVITY", "HOL")
            If sSetting <> "" Then
                sDefaultHOLCode = sSetting
            Else
                sDefaultHOLCode = "GEN:HOL"
            End If

            sSetting = gf_GetSettings("ACTIVITY", "COMP")
            If sSetting <> "" Then
                sDefaultCOMPCode = sSetting
            Else
                sDefaultCOMPCode = "GEN:COMP"
            End If

            ' One pass per alert row. All per-alert variables are declared outside the loop and
            ' keep their values between iterations, so each pass must overwrite or reset anything
            ' it reads later.
            For i = 0 To dtCurrentAlerts.Rows.Count - 1
                sSELECTFormula = dtCurrentAlerts.Rows(i).Item("SELECTFormula") & ""
                sUsesCompField = dtCurrentAlerts.Rows(i).Item("UsesCompField") & ""
                sCompFieldType = dtCurrentAlerts.Rows(i).Item("CompFieldType") & ""
                sCompValue = dtCurrentAlerts.Rows(i).Item("CompValue") & ""
                ' Decimal commas are turned into points so that fp_SQLNumber can parse them under
                ' the invariant culture; "12,5" becomes "12.5". Text and date values keep their
                ' commas.
                If sCompFieldType <> "S" AndAlso sCompFieldType <> "D" Then sCompValue = sCompValue.Replace(",", ".")
                sCompFieldOperator = dtCurrentAlerts.Rows(i).Item("CompFieldOperator") & ""
                sAlertName = dtCurrentAlerts.Rows(i).Item("AlertName") & ""
                sAlertID = dtCurrentAlerts.Rows(i).Item("AlertDetailsID") & ""
                sIgnoreLastScanDate = dtCurrentAlerts.Rows(i).Item("IgnoreLastScanDate") & ""
                sMaxMessages = dtCurrentAlerts.Rows(i).Item("MaxMessages") & ""
                ' Reads the alert type code from the column named AlertDetails.AlertID. This code
                ' picks the provider-specific rewrites below and decides in lp_MessageText whether
                ' the More Info grid is shown.
                sAlertCode = dtCurrentAlerts.Rows(i).Item("AlertDetails.AlertID") & ""
                ' An empty MaxMessages means at most 5 sends per day, through the SendCount
                ' comparison below.
                If sMaxMessages = "" Then
                    sMaxMessages = "5"
                End If
                sPrevLastAlertSentDate = dtCurrentAlerts.Rows(i).Item("LastAlertSentOn") & ""

                ' A missing last-sent date, or an IgnoreLastScanDate that is empty or "1", makes
                ' {LastScan} 01/01/1900, so the formula sees all history. That date is never
                ' today. For example, IgnoreLastScanDate "1" with SendCount 7 still sends, because
                ' the today check fails and the count restarts at 0, then is written back as 1.
                If sPrevLastAlertSentDate = "" Or sIgnoreLastScanDate = "" Or sIgnoreLastScanDate = "1" Then
                    sPrevLastAlertSentDate = "01/01/1900"
                End If


                ' Keeps the raw, unformatted date. The formatted copy is about to be wrapped in
                ' delimiters for the SQL text, and the raw value is restored after substitution
                ' for the same-day check.
                sCurrentDate = sPrevLastAlertSentDate
                sPrevLastAlertSentDate = MakeUSDATE(CDate(sPrevLastAlertSentDate))
                ' An empty SendCount counts as 0 sends, so CInt and the +1 in the UPDATE never see
                ' an empty string.
                sSendCount = dtCurrentAlerts.Rows(i).Item("SendCount") & ""
                If sSendCount = "" Then
                    sSendCount = "0"
                End If
                sHasEmailAddressAlert = dtCurrentAlerts.Rows(i).Item("HasEmailAddressAlert") & ""
                sHasOnScreenAlert = dtCurrentAlerts.Rows(i).Item("HasOnScreenAlert") & ""
                ' An alert is skipped only when both flags are exactly "0". An empty flag is not
                ' "0", so it passes here and is treated as enabled by the <> "0" checks further
                ' down.
                If sHasEmailAddressAlert = "0" And sHasOnScreenAlert = "0" Then Continue For

                ' Quoting happens only when UsesCompField is not "0"; otherwise the raw value,
                ' with commas already changed for non-text types, replaces {OperatorValue}.
                ' Examples: type "S" with O'Brien gives 'O''Brien'. Type "D" strips any # and
                ' wraps the value in one pair of # (or single quotes for SQL). Numeric "1000"
                ' stays 1000, and "abc" becomes 'abc'.
                If sUsesCompField <> "0" Then
                    'special case dates!
                    Select Case sCompFieldType
                        Case "S"
                            sCompValue = "'" & fp_SQLText(sCompValue) & "' "
                        Case "D"
                            If gs_DataProvider.ToUpper <> "SQL" Then
                                sCompValue = "#" & sCompValue.Replace("#", "") & "#"
                            Else
                                sCompValue = " '" & fp_SQLText(sCompValue) & "'"
                            End If
                        Case Else
                            'values are entered numerically as being numeric
                            sCompValue = fp_SQLNumber(sCompValue)
                    End Select
                End If

                ' {LastScan} gets the provider's date delimiter, # for Access-style providers and
                ' single quotes for SQL Server. This matches the delimiters used for comparison
                ' dates and date filters.
                If gs_DataProvider.ToUpper <> "SQL" Then
                    sPrevLastAlertSentDate = "#" & sPrevLastAlertSentDate & "#"
                Else
                    sPrevLastAlertSentDate = "'" & sPrevLastAlertSentDate & "'"
                End If
                sVBFormula = sSELECTFormula
                'Format (remove carriage return line feeds) the FROM clause - Must have this for the SELECT query otherwise the SQL fails
                sVBFormula = sVBFormula.Replace(vbLf, " ")
                ' Both LF and CR are replaced separately, so a CRLF pair becomes two spaces. Line
                ' breaks stored in the formula can therefore never join two tokens together.
                sVBFormula = sVBFormula.Replace(vbCr, " ")

                'set operator and operator value for the formula
                sVBFormula = sVBFormula.Replace("{Operator}", sCompFieldOperator)
                ' Placeholder substitution is plain text replacement, and every occurrence is
                ' replaced. For example, "WHERE Amt {Operator} {OperatorValue}" with operator ">"
                ' and numeric value 1000 becomes "WHERE Amt > 1000". Placeholders the formula does
                ' not contain are simply ignored.
                sVBFormula = sVBFormula.Replace("{OperatorValue}", sCompValue)
                sVBFormula = sVBFormula.Replace("{LastScan}", sPrevLastAlertSentDate)
                ' Restores the unquoted date for the same-day test after the query runs, and
                ' clears the temporary copy.
                sPrevLastAlertSentDate = sCurrentDate
                sCurrentDate = Nothing
                Dim sHAVINGFilter As String = ""
                Dim sWHEREFilter As String = ""
                ' Both fragments start empty. fp_BuildFilters fills them only for enabled filters,
                ' and each filled fragment begins with " AND " or " OR ". When no filter is
                ' enabled, both placeholders are replaced with empty text.
                fp_BuildFilters(sAlertID, sWHEREFilter, sHAVINGFilter)
                sVBFormula = sVBFormula.Replace("{WhereFilter}", sWHEREFilter)
                sVBFormula = sVBFormula.Replace("{HavingFilter}", sHAVINGFilter)
                'sql query edits start
                'Replace IIF expression with ISNULL and case statements-used in SQL Server only
                If gs_DataProvider.ToUpper = "SQL" Then
                    'Replace IIF(ISNULL(Project.calc_TotalLaborBillAmtWOExtra), 0, Project.calc_TotalLaborBillAmtWOExtra)
                    'with : ISNULL(Project.calc_TotalLaborBillAmtWOExtra, 0)

                    If sAlertCode = "1" Then
                        ' These rewrites match exact text, spaces included; the second pattern has
                        ' a space after "ISNULL(". A formula whose wording differs by a single
                        ' character is left as stored and reaches SQL Server with its IIF
                        ' expressions intact.
                        sVBFormula = sVBFormula.Replace("IIF(ISNULL(Project.calc_TotalLaborBillAmtWOExtra), 0, Project.calc_TotalLaborBillAmtWOExtra)", " ISNULL(Project.calc_TotalLaborBillAmtWOExtra, 0) ")
                        sVBFormula = sVBFormula.Replace("IIF(ISNULL( Project.calc_TotNonReimbExpCost),0,Project.calc_TotNonReimbExpCost)", "ISNULL(Project.calc_TotNonReimbExpCost, 0) ")
                    End If


                End If
                '*************************************************************************************************
                If gs_DataProvider.ToUpper = "SQL" Then
                    ' Unlike the surrounding blocks, these two SUM rewrites apply to every alert
                    ' type when the provider is SQL, not just to selected alert codes.
                    sVBFormula = sVBFormula.Replace("SUM(IIF(ISNULL(TransactionTable.TransactionInvBillAmt), 0, TransactionTable.TransactionInvBillAmt))", "SUM(ISNULL(TransactionTable.TransactionInvBillAmt, 0))")
                    sVBFormula = sVBFormula.Replace("SUM(IIF(ISNULL(TransactionTable.TransactionPayAmtApplied), 0, TransactionTable.TransactionPayAmtApplied))", "SUM(ISNULL(TransactionTable.TransactionPayAmtApplied, 0))")
                End If
                '**************************************************************************************
                'Time Expense Switch
                'get rid of SWITCH for SQL as it is not valid SQL syntax
                If gs_DataProvider.ToUpper = "SQL" Then
                    ' Only alert codes 28 and 29 get these IIF-to-CASE/ISNULL/COALESCE rewrites,
                    ' again by exact text match against the stored formula.
                    If sAlertCode = "28" OrElse sAlertCode = "29" Then
                        sVBFormula = sVBFormula.Replace("(IIF(Not Null, SUM(TransactionInvBillAmt) , 0) - IIF( InvNum <> '0', SUM(TransactionPayAmtApplied) , 0))", " (ISNULL(SUM(TransactionInvBillAmt),0) - CASE WHEN InvNum <> '0' THEN SUM(TransactionPayAmtApplied) ELSE 0 END)")
                        sVBFormula = sVBFormula.Replace("(IIF(InvNum  = '0', SUM(TransactionPayAmtApplied), 0) -  IIF( InvNum <> '0', SUM(InvRetainerAmtApplied),0))", " (CASE WHEN InvNum  = '0' THEN SUM(TransactionPayAmtApplied) ELSE 0 END - CASE WHEN InvNum <> '0' THEN SUM(InvRetainerAmtApplied)    ELSE 0 END)")

                        'Time Expense Status
                        sVBFormula = sVBFormula.Replace("IIF(Not Null, TEBillStatus, 'N')", " COALESCE(TEBillStatus, 'N')")
                    End If

                End If


                'date diff syntax is totally different and anything returned in the date functions need to be cast to date
                If gs_DataProvider.ToUpper = "SQL" Then
                    ' DATEDIFF('d' becomes DATEDIFF(day. Date() becomes today at midnight, built
                    ' by flooring the float value of GetDate(). Now() becomes GetDate() with its
                    ' time part kept.
                    sVBFormula = sVBFormula.Replace("DATEDIFF('d'", "DATEDIFF(day")
                    sVBFormula = sVBFormula.Replace("Date()", "CAST(FLOOR(CAST(GetDate() AS float)) AS datetime)")
                    sVBFormula = sVBFormula.Replace("Now()", "GetDate()")
                    ' Order matters here. Date() is replaced before Now(), so the GetDate() made
                    ' from Now() keeps its time part. A GetDate() already in the stored formula is
                    ' still matched by the Date() replacement, which leaves "GetCAST(FLOOR(...".
                    ' This line removes the stray "Get".
                    sVBFormula = sVBFormula.Replace("GetCAST", "CAST")

                    'Leave Vacation
                    If sAlertCode = "6" Then
                        ' Per-alert null handling for codes 6, 3 and 7 turns IIF tests into CASE
                        ' WHEN or ISNULL. Any other code gets no rewrite here.
                        sVBFormula = sVBFormula.Replace("IIF(Employee.EmpVac <> null ,Employee.EmpVac,0)", "CASE WHEN (Employee.EmpVac Is not Null) THEN Employee.EmpVac ELSE 0 END")
                    ElseIf sAlertCode = "3" Then
                        'Unassigned expense not bill
                        sVBFormula = sVBFormula.Replace("IIF(ISNULL(TimeExpense.TEBillStatus), 'N', TimeExpense.TEBillStatus)", "ISNULL(TimeExpense.TEBillStatus, 'N')")
                    ElseIf sAlertCode = "7" Then
                        'leave sick
                        sVBFormula = sVBFormula.Replace("IIF(Employee.EmpSick <> null ,Employee.EmpSick,0)", "CASE WHEN (Employee.EmpSick Is not Null) THEN Employee.EmpSick ELSE 0 END")

                    End If

                End If

                'target the regiistered generic codes with actual local current codes
                sVBFormula = sVBFormula.Replace("GEN:VAC", sDefaultVACCode)
                ' The GEN: tokens are swapped for the locally configured leave codes for both
                ' providers. This runs after all rewrites, so it also reaches text that the
                ' rewrites produced.
                sVBFormula = sVBFormula.Replace("GEN:SICK", sDefaultSICKCode)
                sVBFormula = sVBFormula.Replace("GEN:HOL", sDefaultHOLCode)
                sVBFormula = sVBFormula.Replace("GEN:COMP", sDefaultCOMPCode)

                'sql query edits end
                dtLookupTable = gf_GetDataTable(sVBFormula, cnGlobal)
                If Not (dtLookupTable Is Nothing) AndAlso dtLookupTable.Rows.Count > 0 Then
                    'Do we need to back track a bit due to maxmessages?
                    bIsActionQuery = True
                    If sPrevLastAlertSentDate <> "" Then
                        sPrevLastAlertSentDate = sPrevLastAlertSentDate.Replace("'", "")
                        sPrevLastAlertSentDate = sPrevLastAlertSentDate.Replace("#", "")
                        ' DateValue compares only the date parts. Example: if the alert was last
                        ' sent today with SendCount 3 and MaxMessages 5, it sends and SendCount
                        ' becomes 4. At SendCount 5 it is suppressed until a later day, when the
                        ' count restarts at 0.
                        If DateValue(sPrevLastAlertSentDate) = DateValue(Now()) Then
                            'This means we are sending out the same alert sent out before. Do we need to send it out again
                            If CInt(sSendCount) < CInt(sMaxMessages) Then
                                bIsActionQuery = True
                            Else
                                bIsActionQuery = False
                            End If
                        Else
                            ' Assigning 0 to this String stores "0". On a new day the UPDATE
                            ' therefore writes SendCount 1.
                            sSendCount = 0
                            bIsActionQuery = True
                        End If
                    Else
                        bIsActionQuery = True
                    End If
                    'process the alert with the limit on frequency
                    If bIsActionQuery Then
                        ' A new modeless frmAlertMsg opens for each firing alert, so one run can
                        ' leave several message windows open at once.
                        If sHasOnScreenAlert <> "0" Then
                            myMsgForm = New frmAlertMsg
                            ' lp_MessageText sets the More Info link and fills the form's grid by
                            ' running sVBFormula again on cnGlobal, so cnGlobal must still be open
                            ' at this point.
                            lp_MessageText(sAlertCode, myMsgForm, dtLookupTable, sVBFormula)
                            myMsgForm.lblAlertMessage.Text = sAlertName
                            myMsgForm.Show()
                            myMsgForm.BringToFront()
                        End If

                        If sHasEmailAddressAlert <> "0" Then
                            ' These variables outlive the loop iteration. Without the reset, one
                            ' alert's group IDs or extra addresses would carry over to the next
                            ' alert, which may have those options switched off.
                            sCGID = ""
                            sEGID = ""
                            sVGID = ""
                            sOtherEmailAddresses = ""
                            'send client group emails
                            sFBody = dtCurrentAlerts.Rows(i).Item("EmailMessageBody") & ""
                            sSubject = dtCurrentAlerts.Rows(i).Item("EmailSubject") & ""


                            sCGAlert = dtCurrentAlerts.Rows(i).Item("HasCGAlert") & ""
                            If sCGAlert <> "0" Then
                                sCGID = dtCurrentAlerts.Rows(i).Item("CGID") & ""
                            End If
                            sEAlert = dtCurrentAlerts.Rows(i).Item("HasEGAlert") & ""
                            If sEAlert <> "0" Then
                                sEGID = dtCurrentAlerts.Rows(i).Item("EGID") & ""
                            End If
                            sVGAlert = dtCurrentAlerts.Rows(i).Item("HasVGAlert") & ""
                            If sVGAlert <> "0" Then
                                sVGID = dtCurrentAlerts.Rows(i).Item("VGID") & ""
                            End If

                            sOtherEmailAlert = dtCurrentAlerts.Rows(i).Item("HasOtherEmailAlert") & ""
                            If sOtherEmailAlert <> "0" Then
                                sOtherEmailAddresses = dtCurrentAlerts.Rows(i).Item("OtherEmailAddresses") & ""
                            End If

                            ' Vendor group IDs are merged into the employee group list with ";".
                            ' For example, EGID "3" and VGID "7" become "3;7". fp_SendEmailAlert
                            ' looks up the merged list through EmployeeGroupDetail.
                            If (sEGID <> "") And (sVGID <> "") Then
                                sEGID = sEGID & ";" & sVGID
                            ElseIf sVGID <> "" Then
                                sEGID = sVGID
                            End If

                            ' Recipients are resolved and the email sent inside fp_SendEmailAlert.
                            ' That routine catches and shows its own errors, so a failed send does
                            ' not stop the history update below.
                            fp_SendEmailAlert(sSubject, sFBody, sCGID, sEGID, sOtherEmailAddresses)
                        End If

                        ' The send date and count are written whenever at least one delivery flag
                        ' is on, whether or not the email actually went out.
                        If sHasOnScreenAlert <> "0" Or sHasEmailAddressAlert <> "0" Then
                            ' Set the Last Alert send date and last send count 
                            sSQL = "UPDATE AlertDetails SET LastAlertSentON = #" & MakeUSDATE(Date.Today) & _
                            "#,SendCount = " & CInt(sSendCount) + 1 & " "
                            ' The UPDATE always uses # around the date, whatever the provider, and
                            ' runs through gf_ExecuteQueryAG. The count written is SendCount plus
                            ' one; for example, "3" becomes 4.
                            sSQL &= " WHERE AlertDetailsID = " & sAlertID & ";"

                            gf_ExecuteQueryAG(sSQL)
                        End If

                    End If
                End If

                ' Disposes each iteration's lookup table. The variable is not cleared, so an alert
                ' skipped with Continue For reaches this check with the previous table.
                If dtLookupTable Is Nothing = False Then
                    dtLookupTable.Dispose()
                End If
            Next

            ' Normal cleanup disposes the alert list and passes False to both connection routines,
            ' mirroring the True calls made before the loop.
            dtCurrentAlerts.Dispose()
            gp_cnGlobal(False)
            gp_cnAGGlobal(False)
        Catch ee As Exception
            ' The message includes the last query text built, which may be from the alert that
            ' failed or a leftover from the previous one. It is shown to the user and not
            ' rethrown.
            strErrorMessage = "An Error Occurred in  SendAlerts  : " & ee.Message & vbCrLf & _
            ee.Source & vbCrLf & ee.StackTrace & vbCrLf

            strErrorMessage &= vbCrLf & "The SQL String used for this action query is " & vbCrLf & vbCrLf & sVBFormula
            MessageBox.Show(strErrorMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            gp_cnGlobal(False)
            gp_cnAGGlobal(False)


        End Try
    End Sub

    ''' <summary>
    ''' Builds a comma-separated recipient list from client group members, employee group members
    ''' (vendor groups merged in by the caller) and free-form addresses, in that order. It returns
    ''' without sending when the list is empty. Delivery then goes through System.Net.Mail or the
    ''' MAPI controls, chosen by pUseForEmail. Every exception is caught here and shown in a message
    ''' box.
    ''' </summary>
    Private Shared Sub fp_SendEmailAlert(ByVal Subject As String, _
                                        ByVal Body As String, _
                                        ByVal CGID As String, _
                                        ByVal EGID As String, _
                                        ByVal OtherEmailAddresses As String)


        ' ToAddress starts as Nothing, and VB's = treats Nothing as equal to "". The first-address
        ' checks below therefore work without an explicit initialiser.
        Dim ToAddress As String
        Dim sSQL As String
        Dim cmdClientEmail As System.Data.OleDb.OleDbCommand
        Dim rsClientEmail As System.Data.OleDb.OleDbDataReader
        Dim sCGIDs() As String
        Dim sCGIDNums As String
        Dim idx As Int16
        Dim cmdEmpEmail As System.Data.OleDb.OleDbCommand
        Dim rsEmpEmail As System.Data.OleDb.OleDbDataReader
        Dim sEGIDs() As String
        Dim sEGIDNums As String
        Dim idx1 As Int16
        Dim Host, From_, ServerName, ServerPort As String
        'Declare these objects for SMTP
        Dim msg As System.Net.Mail.MailMessage
        Dim mailClient As System.Net.Mail.SmtpClient
        Dim cmd As System.Net.NetworkCredential
        'Declare these objects for MAPI
        Dim mapSession As AxMSMAPI.AxMAPISession
        Dim mapMessages As AxMSMAPI.AxMAPIMessages
        Dim strAddress As String


        Try
            'FOR CLIENT GROUPS EMAIL BODY 
            If CGID <> "" Then
                ' Turns the ";"-separated ID list into an IN list of quoted literals, trimming
                ' each ID and doubling any quote. For example, "4; 9" gives ('4','9') and "4"
                ' gives ('4'). The trailing comma only exists in the multi-ID branch, so only that
                ' branch strips it.
                sCGIDNums = "("
                sCGIDs = Split(CGID, ";")
                If sCGIDs.Length > 1 Then
                    For idx = 0 To sCGIDs.Length - 1
                        sCGIDNums = sCGIDNums & "'" & sCGIDs(idx).Trim.Replace("'", "''") & "',"
                    Next
                    'Remove last comma
                    sCGIDNums = sCGIDNums.Substring(0, sCGIDNums.Length - 1)
                Else
                    sCGIDNums = sCGIDNums & "'" & sCGIDs(0).Trim.Replace("'", "''") & "'"
                End If

                sCGIDNums &= ")"

                sSQL = "SELECT Client.ClientEmail FROM Client INNER JOIN "
                sSQL &= "ClientGroupDetail ON Client.ClientID = ClientGroupDetail.ClientID "
                sSQL &= "WHERE ClientGroupDetail.CGID IN " & sCGIDNums & ";"
                ' Runs on cnGlobal, which SendAlerts opens before calling here. The reader is
                ' closed before the employee query uses the same connection.
                cmdClientEmail = New System.Data.OleDb.OleDbCommand(sSQL, cnGlobal)
                rsClientEmail = cmdClientEmail.ExecuteReader
                While rsClientEmail.Read
                    ' Appending happens only to a non-empty list. An empty or null first email
                    ' leaves ToAddress empty, so the next row takes this branch again, and the
                    ' list never starts with a comma.
                    If ToAddress = "" Then
                        ToAddress = rsClientEmail.Item("ClientEmail") & ""
                    Else
                        If IsDBNull(rsClientEmail.Item("ClientEmail")) = False AndAlso rsClientEmail.Item("ClientEmail") <> "" Then
                            ToAddress = ToAddress & "," & rsClientEmail.Item("ClientEmail") & ""
                        End If
                    End If

                End While
                rsClientEmail.Close()
                rsClientEmail = Nothing
            End If

            'FOR EMPLOYEE/PROFESSIONAL GROUPS EMAIL BODY 

            If EGID <> "" Then
                ' The same IN-list construction as for client groups, applied to the employee IDs.
                ' Those may include vendor group IDs merged in by SendAlerts.
                sEGIDNums = "("
                sEGIDs = Split(EGID, ";")
                If sEGIDs.Length > 1 Then
                    For idx1 = 0 To sEGIDs.Length - 1
                        sEGIDNums = sEGIDNums & "'" & sEGIDs(idx1).Trim.Replace("'", "''") & "',"
                    Next
                    'Remove last comma
                    sEGIDNums = sEGIDNums.Substring(0, sEGIDNums.Length - 1)
                Else
                    sEGIDNums = sEGIDNums & "'" & sEGIDs(0).Trim.Replace("'", "''") & "'"
                End If

                sEGIDNums &= ")"

                sSQL = "SELECT Employee.EmpEmail FROM Employee INNER JOIN "
                sSQL &= "EmployeeGroupDetail ON Employee.EmployeeID = EmployeeGroupDetail.EmployeeID "
                sSQL &= "WHERE EmployeeGroupDetail.EGID IN " & sEGIDNums & ";"

                cmdEmpEmail = New System.Data.OleDb.OleDbCommand(sSQL, cnGlobal)
                rsEmpEmail = cmdEmpEmail.ExecuteReader
                While rsEmpEmail.Read
                    If ToAddress = "" Then
                        ToAddress = rsEmpEmail.Item("EmpEmail") & ""
                    Else
                        If IsDBNull(rsEmpEmail.Item("EmpEmail")) = False AndAlso rsEmpEmail.Item("EmpEmail") <> "" Then
                            ToAddress = ToAddress & "," & rsEmpEmail.Item("EmpEmail") & ""
                        End If

                    End If

                End While
                rsEmpEmail.Close()
                rsEmpEmail = Nothing
            End If

            'FOR OTHER EMAIL/PROFESSIONAL GROUPS EMAIL BODY 
            If OtherEmailAddresses <> "" Then
                ' Free-form addresses are appended exactly as stored. Any separators inside them
                ' are passed through unchanged to the SMTP or MAPI code below.
                If ToAddress = "" Then
                    ToAddress &= OtherEmailAddresses
                Else
                    ToAddress &= "," & OtherEmailAddresses
                End If
            End If

            ' With no recipients at all, nothing is sent and no message is shown.
            If ToAddress = "" Then Exit Sub

            ' SMTP delivery. The message goes out in one send to the whole comma-separated list,
            ' and an empty gs_SMTPFromEmailAddress returns silently before anything is built.
            If pUseForEmail = "SMTP" Then
                If gs_SMTPFromEmailAddress = "" Then Exit Sub
                msg = New Net.Mail.MailMessage(gs_SMTPFromEmailAddress, ToAddress, Subject, Body)
                mailClient = New System.Net.Mail.SmtpClient
                ' EmailFrom is checked only for presence; if it is empty, a warning is shown and
                ' nothing is sent. The sender of msg stays gs_SMTPFromEmailAddress.
                From_ = gf_GetRegSetting("EmailFrom", "")
                If From_.Trim = "" Then
                    MessageBox.Show("Please specify the Outgoing Email Address in the SMTP Settings form!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' The host is set only when SMTPServer is non-empty. Otherwise the SmtpClient
                ' keeps the host it was constructed with.
                ServerName = gf_GetRegSetting("SMTPServer", "")
                If ServerName.Trim = "" Then
                Else
                    mailClient.Host = ServerName
                    Host = ServerName
                End If
                mailClient.UseDefaultCredentials = False 'EnableClearTextAuth

                'SMTP Auth Required
                ServerName = gf_GetRegSetting("Authenticate", "")
                ' Authenticate goes through CBool. Only when it is true are host, port, delivery
                ' method and credentials applied. Text that CBool cannot convert throws and ends
                ' in the "Unable to Send" message.
                If ServerName <> "" Then
                    If CBool(ServerName) = True Then
                        ServerName = gf_GetRegSetting("SMTPServer", "")
                        If ServerName = "" Then
                        Else
                            mailClient.Host = ServerName
                        End If
                        'SMTP Server Port 
                        ServerName = gf_GetRegSetting("SMTPPort", "")
                        If ServerName = "" Then
                        Else
                            ' The port text goes through CInt, so a non-numeric port throws before
                            ' any send.
                            mailClient.Port = CInt(ServerName)
                            ServerPort = ServerName
                        End If
                        'Delivery Method 
                        ServerName = gf_GetRegSetting("DeliveryMethod", "")
                        If ServerName = "" Then
                        Else
                            ' Delivery method names are matched in upper case. An unrecognised
                            ' name leaves the client's default delivery method. "SPECIFIED PICKUP
                            ' DIRECTORY" also needs the PickupDirectory setting.
                            Select Case UCase(ServerName)
                                Case "NETWORK"
                                    mailClient.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.Network
                                Case "SPECIFIED PICKUP DIRECTORY"
                                    'here receive the pickup directory path
                                    mailClient.PickupDirectoryLocation = gf_GetRegSetting("PickupDirectory", "")
                                    mailClient.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.SpecifiedPickupDirectory
                                Case "PICK FROM IIS"
                                    mailClient.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.PickupDirectoryFromIis
                            End Select
                        End If
                        'SMTP Requires Authentication
                        ServerName = gf_GetRegSetting("Authentication", "")
                        If ServerName = "" Then
                        Else
                            cmd = New System.Net.NetworkCredential()
                            ' ANONYMOUS sends no credentials. BASIC sends UserName plus the
                            ' DoDecrypt result of UserPassword. NTLM turns on default credentials,
                            ' then replaces them with the stored ones when a user name exists.
                            Select Case UCase(ServerName)
                                Case "ANONYMOUS"
                                    mailClient.UseDefaultCredentials = False
                                Case "BASIC"
                                    mailClient.UseDefaultCredentials = False

                                    ServerName = gf_GetRegSetting("UserName", "")
                                    If ServerName = "" Then
                                    Else
                                        cmd.UserName = ServerName
                                    End If

                                    ServerName = gf_GetRegSetting("UserPassword", "")
                                    If ServerName = "" Then
                                    Else
                                        cmd.Password = DoDecrypt(ServerName)
                                    End If
                                    mailClient.Credentials = cmd
                                Case "NTLM"
                                    mailClient.UseDefaultCredentials = True

                                    ServerName = gf_GetRegSetting("UserName", "")

                                    If ServerName = "" Then
                                    Else
                                        cmd.UserName = ServerName
                                    End If

                                    ServerName = gf_GetRegSetting("UserPassword", "")
                                    If ServerName = "" Then
                                    Else
                                        cmd.Password = DoDecrypt(ServerName)
                                    End If
                                    If cmd.UserName <> "" Then mailClient.Credentials = cmd
                            End Select
                        End If
                    End If
                End If
                'SMTP Connection Security - use SSL
                ServerName = gf_GetRegSetting("UseSSL", "")

                'SMTP is tighter in terms of email addresses being resolved
                'so we need to handle the exception here
                mailClient.EnableSsl = (ServerName <> "" AndAlso CBool(ServerName))
                ' EnableSsl is true only when UseSSL is non-empty and converts to True. Send
                ' throws for addresses it cannot parse, and the Catch below reports those as a
                ' format problem.
                mailClient.Send(msg)

            ElseIf pUseForEmail = "MAPI" Then

                ' MAPI delivery. Both controls are created with CreateControl before any property
                ' is set, and both are disposed after the loop.
                mapSession = New AxMSMAPI.AxMAPISession()
                mapMessages = New AxMSMAPI.AxMAPIMessages()

                mapSession.CreateControl()
                mapMessages.CreateControl()

                ' Asks the MAPI session not to start a new session and not to show a logon dialog,
                ' so sending runs without user interaction.
                mapSession.NewSession = False
                mapSession.LogonUI = False
                ' A trailing comma lets the loop peel off one recipient at a time. For example,
                ' "a@x,b@y" becomes "a@x,b@y,", then "b@y,", then "", giving two separate
                ' messages.
                strAddress = ToAddress & ","
                While strAddress.Contains(",")
                    Dim sRecipient As String = strAddress.Split(","c)(0)
                    strAddress = strAddress.Substring(sRecipient.Length + 1)

                    ' Each recipient gets its own sign-on, composed message and sign-off. A
                    ' failure for one recipient signs off, is swallowed, and the loop moves on to
                    ' the next.
                    Try
                        mapSession.SignOn()

                        mapMessages.SessionID = mapSession.SessionID
                        mapMessages.Compose()
                        mapMessages.MsgSubject = Subject
                        mapMessages.MsgNoteText = Body
                        mapMessages.RecipAddress = sRecipient
                        mapMessages.ResolveName()
                        mapMessages.AddressResolveUI = False


                        mapMessages.Send()


                        mapSession.SignOff()
                    Catch e As Exception
                        mapSession.SignOff()

                    End Try
                End While
                strAddress = Nothing
                mapSession.Dispose()
                mapMessages.Dispose()
            End If

        Catch ex As Exception
            ' Address-format failures are recognised by this substring of the exception message
            ' and get a specific hint. Any other failure shows the raw message.
            If ex.Message.IndexOf("required for an e-mail address.") <> -1 Then
                MessageBox.Show("E-mail address(es) is/ are not in correct email format, please provide valid email addresses so that alert email can be sent", "BillQuick Agent 2009", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                MessageBox.Show("Unable to Send Email Alert!" & vbCrLf & ex.Message, "BillQuick Agent Alert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Appends the date filter and up to four field filters configured for one AlertDetailsID to
    ''' the caller's WHERE or HAVING fragment, chosen by each filter's IsHavingFilter flag. Each
    ''' fragment takes the form " AND|OR (field BETWEEN low AND high) ". The date filter assigns its
    ''' fragment and the four field filters append to theirs, so the date must come first.
    ''' </summary>
    Private Shared Sub fp_BuildFilters(ByVal pAlertDetailsID As String, _
                                        ByRef sWHEREFilter As String, _
                                        ByRef sHAVINGFilter As String)

        Dim sSQL As String
        Dim dtLookupTable As DataTable

        sSQL = "SELECT AlertBaseTable.DateFieldName, AlertBaseTable.DateFieldLabel, "
        sSQL &= "AlertBaseTable.DateIsHavingFilter, AlertBaseTable.Filter1FieldName, "
        sSQL &= "AlertBaseTable.Filter2FieldName, AlertBaseTable.Filter3FieldName, "
        sSQL &= "AlertBaseTable.Filter4FieldName, AlertBaseTable.Filter1FieldLabel, "
        sSQL &= "AlertBaseTable.Filter2FieldLabel, AlertBaseTable.Filter3FieldLabel, "
        sSQL &= "AlertBaseTable.Filter4FieldLabel, AlertBaseTable.Filter1FieldType, "
        sSQL &= "AlertBaseTable.Filter2FieldType, AlertBaseTable.Filter3FieldType, "
        sSQL &= "AlertBaseTable.Filter4FieldType, AlertBaseTable.Filter1IsHavingFilter, "
        sSQL &= "AlertBaseTable.Filter2IsHavingFilter, AlertBaseTable.Filter3IsHavingFilter, "
        sSQL &= "AlertBaseTable.Filter4IsHavingFilter, "
        sSQL &= "AlertDetails.DateOn, AlertDetails.DateAnd, AlertDetails.DateFrom, AlertDetails.DateTo, "
        sSQL &= "AlertDetails.FilterOn1, AlertDetails.FilterAnd1, "
        sSQL &= "AlertDetails.Filter1a,AlertDetails.Filter1b,"
        sSQL &= "AlertDetails.FilterOn2, AlertDetails.FilterAnd2, "
        sSQL &= "AlertDetails.Filter2a, AlertDetails.Filter2b, AlertDetails.FilterOn3, "
        sSQL &= "AlertDetails.FilterAnd3, AlertDetails.Filter3a, AlertDetails.Filter3b, "
        sSQL &= "AlertDetails.FilterOn4, AlertDetails.FilterAnd4, "
        sSQL &= "AlertDetails.Filter4a, AlertDetails.Filter4b "
        sSQL &= "FROM AlertBaseTable INNER JOIN AlertDetails ON AlertBaseTable.AlertID = AlertDetails.AlertID "
        sSQL &= "WHERE AlertDetailsID = " & pAlertDetailsID & ";"

        ' Read on cnAGGlobal, which SendAlerts has open. When no row comes back, both ByRef
        ' strings keep the values the caller passed in.
        dtLookupTable = gf_GetDataTable(sSQL, cnAGGlobal)
        If dtLookupTable Is Nothing = False AndAlso dtLookupTable.Rows.Count > 0 Then
            Dim myRow As System.Data.DataRow = dtLookupTable.Rows(0)

            'Handle dates first
            Dim sDateFrom, sDateTo As Object
            ' Each filter block has its own Try with an empty Catch. A failure in one filter, such
            ' as a null flag or an unparsable date, silently drops that filter while the others
            ' are still applied.
            Try
                If myRow("DateOn") <> 0 AndAlso (myRow("DateFieldName") & "") <> "" Then
                    sDateFrom = myRow("DateFrom")
                    sDateTo = myRow("DateTo")
                    sDateFrom = MakeUSDATE(CDate(sDateFrom))
                    sDateTo = MakeUSDATE(CDate(sDateTo))

                    'time expense service has been replaced with case statements//HAVING Filter has no meaning in Access queries
                    If myRow("DateIsHavingFilter") <> 0 Then
                        ' DateAnd picks the connector: non-zero gives AND, zero gives OR. The
                        ' dates go through MakeUSDATE above and are delimited per provider below.
                        If myRow("DateAnd") <> 0 Then
                            sHAVINGFilter = " AND "
                        Else
                            sHAVINGFilter = " OR "
                        End If
                        ' Example: DateFieldName "InvDate" with dates 1/1 and 1/31 on a non-SQL
                        ' provider gives " AND (InvDate BETWEEN #from# AND #to#) ". With SQL,
                        ' single quotes replace the #.
                        If gs_DataProvider.ToUpper <> "SQL" Then
                            sHAVINGFilter += "(" & myRow("DateFieldName") & " BETWEEN #" & _
                                                    sDateFrom & "# AND #" & sDateTo & "#) "
                        Else
                            sHAVINGFilter += "(" & myRow("DateFieldName") & " BETWEEN '" & _
                                                    sDateFrom & "' AND '" & sDateTo & "') "
                        End If
                    Else
                        If myRow("DateAnd") <> 0 Then
                            sWHEREFilter = " AND "
                        Else
                            sWHEREFilter = " OR "
                        End If
                        If gs_DataProvider.ToUpper <> "SQL" Then
                            sWHEREFilter += "(" & myRow("DateFieldName") & " BETWEEN #" & _
                                                    sDateFrom & "# AND #" & sDateTo & "#) "
                        Else
                            sWHEREFilter += "(" & myRow("DateFieldName") & " BETWEEN '" & _
                                                    sDateFrom & "' AND '" & sDateTo & "') "
                        End If
                    End If
                End If
            Catch ee As Exception
            End Try
            'Do the other filters
            Try
                ' Example: FilterOn1=1, FilterAnd1=1, field Project.Amt, type "N", bounds 100 and
                ' 500 give " AND (Project.Amt BETWEEN 100 AND 500) " in sWHEREFilter.
                If myRow("FilterOn1") <> 0 AndAlso (myRow("Filter1FieldName") & "") <> "" Then
                    'time expense service has been replaced with case statements//HAVING Filter has no meaning in Access queries
                    If myRow("Filter1IsHavingFilter") <> 0 Then
                        If myRow("FilterAnd1") <> 0 Then
                            sHAVINGFilter &= " AND "
                        Else
                            sHAVINGFilter &= " OR "
                        End If
                        ' Only type "N" bounds go through fp_SQLNumber. Every other type, dates
                        ' included, is quoted as text through fp_SQLText, whatever the provider.
                        Select Case myRow("Filter1FieldType")
                            Case "N"
                                sHAVINGFilter += "(" & myRow("Filter1FieldName") & " BETWEEN " & fp_SQLNumber(myRow("Filter1a")) & _
                                    " AND " & fp_SQLNumber(myRow("Filter1b")) & ") "
                            Case Else
                                sHAVINGFilter += "(" & myRow("Filter1FieldName") & " BETWEEN '" & fp_SQLText(myRow("Filter1a")) & _
                                    "' AND '" & fp_SQLText(myRow("Filter1b")) & "') "
                        End Select

                    Else
                        If myRow("FilterAnd1") <> 0 Then
                            sWHEREFilter &= " AND "
                        Else
                            sWHEREFilter &= " OR "
                        End If
                        Select Case myRow("Filter1FieldType")
                            Case "N"
                                sWHEREFilter += "(" & myRow("Filter1FieldName") & " BETWEEN " & fp_SQLNumber(myRow("Filter1a")) & _
                                    " AND " & fp_SQLNumber(myRow("Filter1b")) & ") "
                            Case Else
                                sWHEREFilter += "(" & myRow("Filter1FieldName") & " BETWEEN '" & fp_SQLText(myRow("Filter1a")) & _
                                    "' AND '" & fp_SQLText(myRow("Filter1b")) & "') "
                        End Select
                    End If
                End If

            Catch ee As Exception
            End Try
            Try
                ' Filter 2 follows the same rules as filter 1 and appends after it, using its own
                ' On, And, type and bound columns.
                If myRow("FilterOn2") <> 0 AndAlso (myRow("Filter2FieldName") & "") <> "" Then
                    'time expense service has been replaced with case statements//HAVING Filter has no meaning in Access queries

                    If myRow("Filter2IsHavingFilter") <> 0 Then
                        If myRow("FilterAnd2") <> 0 Then
                            sHAVINGFilter &= " AND "
                        Else
                            sHAVINGFilter &= " OR "
                        End If
                        Select Case myRow("Filter2FieldType")
                            Case "N"
                                sHAVINGFilter += "(" & myRow("Filter2FieldName") & " BETWEEN " & fp_SQLNumber(myRow("Filter2a")) & _
                                    " AND " & fp_SQLNumber(myRow("Filter2b")) & ") "
                            Case Else
                                sHAVINGFilter += "(" & myRow("Filter2FieldName") & " BETWEEN '" & fp_SQLText(myRow("Filter2a")) & _
                                    "' AND '" & fp_SQLText(myRow("Filter2b")) & "') "
                        End Select

                    Else
                        If myRow("FilterAnd2") <> 0 Then
                            sWHEREFilter &= " AND "
                        Else
                            sWHEREFilter &= " OR "
                        End If
                        Select Case myRow("Filter2FieldType")
                            Case "N"
                                sWHEREFilter += "(" & myRow("Filter2FieldName") & " BETWEEN " & fp_SQLNumber(myRow("Filter2a")) & _
                                    " AND " & fp_SQLNumber(myRow("Filter2b")) & ") "
                            Case Else
                                sWHEREFilter += "(" & myRow("Filter2FieldName") & " BETWEEN '" & fp_SQLText(myRow("Filter2a")) & _
                                    "' AND '" & fp_SQLText(myRow("Filter2b")) & "') "
                        End Select
                    End If
                End If
            Catch ee As Exception

            End Try

            Try
                ' Filter 3 appends after filters 1 and 2, so the order of the conditions in each
                ' fragment is always date, 1, 2, 3, 4.
                If myRow("FilterOn3") <> 0 AndAlso (myRow("Filter3FieldName") & "") <> "" Then
                    'time expense service has been replaced with case statements//HAVING Filter has no meaning in Access queries
                    If myRow("Filter3IsHavingFilter") <> 0 Then
                        If myRow("FilterAnd3") <> 0 Then
                            sHAVINGFilter &= " AND "
                        Else
                            sHAVINGFilter &= " OR "
                        End If
                        Select Case myRow("Filter3FieldType")
                            Case "N"
                                sHAVINGFilter += "(" & myRow("Filter3FieldName") & " BETWEEN " & fp_SQLNumber(myRow("Filter3a")) & _
                                    " AND " & fp_SQLNumber(myRow("Filter3b")) & ") "
                            Case Else
                                sHAVINGFilter += "(" & myRow("Filter3FieldName") & " BETWEEN '" & fp_SQLText(myRow("Filter3a")) & _
                                    "' AND '" & fp_SQLText(myRow("Filter3b")) & "') "
                        End Select

                    Else
                        If myRow("FilterAnd3") <> 0 Then
                            sWHEREFilter &= " AND "
                        Else
                            sWHEREFilter &= " OR "
                        End If
                        Select Case myRow("Filter3FieldType")
                            Case "N"
                                sWHEREFilter += "(" & myRow("Filter3FieldName") & " BETWEEN " & fp_SQLNumber(myRow("Filter3a")) & _
                                    " AND " & fp_SQLNumber(myRow("Filter3b")) & ") "
                            Case Else
                                sWHEREFilter += "(" & myRow("Filter3FieldName") & " BETWEEN '" & fp_SQLText(myRow("Filter3a")) & _
                                    "' AND '" & fp_SQLText(myRow("Filter3b")) & "') "
                        End Select

                    End If
                End If

            Catch ee As Exception
            End Try

            Try
                ' Filter 4 is the last append. Its empty Catch likewise drops only this filter if
                ' one of its columns cannot be compared or converted.
                If myRow("FilterOn4") <> 0 AndAlso (myRow("Filter4FieldName") & "") <> "" Then
                    'time expense service has been replaced with case statements//HAVING Filter has no meaning in Access queries
                    If myRow("Filter4IsHavingFilter") <> 0 Then
                        If myRow("FilterAnd4") <> 0 Then
                            sHAVINGFilter &= " AND "
                        Else
                            sHAVINGFilter &= " OR "
                        End If
                        Select Case myRow("Filter4FieldType")
                            Case "N"
                                sHAVINGFilter += "(" & myRow("Filter4FieldName") & " BETWEEN " & fp_SQLNumber(myRow("Filter4a")) & _
                                    " AND " & fp_SQLNumber(myRow("Filter4b")) & ") "
                            Case Else
                                sHAVINGFilter += "(" & myRow("Filter4FieldName") & " BETWEEN '" & fp_SQLText(myRow("Filter4a")) & _
                                    "' AND '" & fp_SQLText(myRow("Filter4b")) & "') "
                        End Select

                    Else
                        If myRow("FilterAnd4") <> 0 Then
                            sWHEREFilter &= " AND "
                        Else
                            sWHEREFilter &= " OR "
                        End If
                        Select Case myRow("Filter4FieldType")
                            Case "N"
                                sWHEREFilter += "(" & myRow("Filter4FieldName") & " BETWEEN " & fp_SQLNumber(myRow("Filter4a")) & _
                                    " AND " & fp_SQLNumber(myRow("Filter4b")) & ") "
                            Case Else
                                sWHEREFilter += "(" & myRow("Filter4FieldName") & " BETWEEN '" & fp_SQLText(myRow("Filter4a")) & _
                                    "' AND '" & fp_SQLText(myRow("Filter4b")) & "') "
                        End Select

                    End If
                End If
            Catch ee As Exception
            End Try

        End If

    End Sub


    ''' <summary>
    ''' Concatenating with "" turns Nothing or DBNull into an empty string, and each quote is
    ''' doubled. For example, O'Brien becomes O''Brien. The caller adds the surrounding quotes.
    ''' </summary>
    Private Shared Function fp_SQLText(ByVal value As Object) As String
        Return (value & "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Trimmed text that parses as a float under the invariant culture is returned unchanged: "
    ''' 12.5 " gives 12.5 and "1e3" stays 1e3. Anything else becomes a quoted text literal: "12,5"
    ''' gives '12,5' because thousands separators are not allowed here, and an empty value gives ''.
    ''' </summary>
    Private Shared Function fp_SQLNumber(ByVal value As Object) As String
        Dim s As String = (value & "").Trim
        Dim d As Double
        If Double.TryParse(s, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, d) Then
            Return s
        End If
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' The alert codes in the three Case lists all show the More Info link and load the grid. Any
    ''' other code hides the link and leaves the grid alone. The grid's data comes from running sSQL
    ''' again on cnGlobal.
    ''' </summary>
    Private Shared Sub lp_MessageText(ByVal strAlertID As String, ByRef myMsgForm As frmAlertMsg, ByVal dtCurrentAlerts As DataTable, ByVal sSQL As String)
        Dim bMoreInfo As Boolean

        Select Case strAlertID
            Case "1", "2", "3", "8", "11", "12", "18", "19", "20", "13", "23", "25", "26", "27", "28", "31", "33", "34"
                bMoreInfo = True
            Case "14", "15", "16", "17", "4", "6", "7", "5", "21", "22", "32", "35"
                bMoreInfo = True

            Case "24", "29", "30"
                bMoreInfo = True

            Case Else
                myMsgForm.MoreInforLinkLabel.Visible = False
                bMoreInfo = False

        End Select
        ' DataSource is cleared before the new table is assigned, so the grid rebinds to the fresh
        ' result even when the form is reused.
        If bMoreInfo Then
            myMsgForm.MoreInforLinkLabel.Visible = True
            myMsgForm.UltraGrid1.DataSource = Nothing
            myMsgForm.UltraGrid1.DataSource = gf_GetDataTable(sSQL, cnGlobal)

        End If
    End Sub

End Class
