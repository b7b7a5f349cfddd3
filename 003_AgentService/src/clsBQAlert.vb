' Scans the configured alerts, runs each alert's stored query, and for alerts whose query returns
' rows it e-mails client, employee or listed addresses and records the send date and count.
' SendAlerts reads alert definitions through cnAGGlobal. It fills each formula's placeholders with
' the comparison value, the last-scan date and the WHERE/HAVING fragments from fp_BuildFilters,
' and rewrites Access-style expressions when gs_DataProvider is "SQL". The result runs on
' cnGlobal. fp_SendEmailAlert turns group IDs into addresses and sends through an SmtpClient
' configured from gf_GetRegSetting values, and gf_ExecuteQueryAG writes the new send state back.
' pConnectStringAG must be set before SendAlerts runs, because gp_cnAGGlobal copies it into the
' shared connection.
Option Strict Off
Option Explicit On
Imports System.Net.Mail
Public Class clsBQAlert

    ''' <summary>
    ''' Connection string for the alert-definition database. gp_cnAGGlobal copies it into cnAGGlobal
    ''' whenever it finds that connection closed, so it must be assigned before SendAlerts is
    ''' called.
    ''' </summary>
    Public Shared pConnectStringAG As String
    ''' <summary>
    ''' Shared connection for the AlertBaseTable and AlertDetails reads and for the send-state
    ''' update; alert formulas run on cnGlobal instead. It is created with the class and reused
    ''' across calls, so every caller sees the same open or closed state.
    ''' </summary>
    Public Shared cnAGGlobal As New OleDb.OleDbConnection

    ''' <summary>
    ''' fp_SendEmailAlert sends only when this equals "SMTP"; with any other value recipients are
    ''' still looked up but no message goes out.
    ''' </summary>
    Public Shared pUseForEmail As String = "SMTP"
    Public Shared ProjectCustomLabel As String = "Project"
    Public Shared EmployeeCustomLabel As String = "Employee"
    Public Shared ClientCustomLabel As String = "Client"
    Public Shared ActivityCustomLabel As String = "Activity"
    Public Shared ExpenseCustomLabel As String = "Expense"
    Public Shared VendorCustomLabel As String = "Vendor"

    ''' <summary>
    ''' With pAlertID holding an AlertDetailsID only that alert is processed; with it empty every
    ''' row with Active = 1 is. For each row a query is built from SELECTFormula and run, and when
    ''' it returns at least one row and the daily limit allows, the e-mail is sent and SendCount
    ''' goes up. The whole loop sits inside one Try, so an exception on any row ends processing of
    ''' the rows after it, and the Catch logs it.
    ''' </summary>
    Shared Sub SendAlerts(Optional ByVal pAlertID As String = "")

        Try
            Dim lsSQL, lsAlertName, pAlertDetailsID, _
                lsLastScan, lsSendCount, lsHasEmailAddressAlert, lsHasOnScreenAlert, _
                Subject, sWHEREFilter, sHAVINGFilter As String
            Dim lrsParentAlert As DataTable
            Dim lrsData As DataTable
            Dim i As Integer
            Dim lsDateValue As String
            Dim lsUsesCompField, lsCompFieldType, lsReq, lsReq_WH As String
            Dim lvShouldSendAlert As Boolean
            Dim lsBody As String
            Dim lsHasCGAlert As String
            Dim lsCGID As String
            Dim lsHasEGAlert As String
            Dim lsEGID As String
            Dim lsHasOtherEmailAlert As String
            Dim lsOtherEmailAddresses As String
            Dim lsHasVGAlert As String
            Dim lsVGID As String


            lsSQL = "SELECT AlertBaseTable.*,AlertDetails.* "
            lsSQL = lsSQL & "FROM AlertBaseTable INNER JOIN AlertDetails ON AlertBaseTable.AlertID = AlertDetails.AlertID"

            If pAlertID <> "" Then
                ' CLng turns the ID into a number before it goes into the SQL text. Non-numeric
                ' text throws here and the outer Catch logs it, so no alert is processed.
                lsSQL = lsSQL & " WHERE (((AlertDetails.AlertDetailsID)=" & CLng(pAlertID) & "));"
            Else
                'Active = 1 means the alert is in use
                lsSQL = lsSQL & " WHERE (((AlertDetails.Active)=" & 1 & "));"
            End If

            ' This sets the connection string from pConnectStringAG, and its Finally closes the
            ' connection again. The data adapter in gf_GetDataTable then opens and closes the
            ' connection around its fill.
            gp_cnAGGlobal(True)
            lrsParentAlert = gf_GetDataTable(lsSQL, cnAGGlobal)

            ' cnGlobal, which runs the formulas and the recipient lookups, is prepared only when
            ' the alert list came back. If the list query failed, lrsParentAlert is Nothing and
            ' the loop header below throws into the outer Catch.
            If lrsParentAlert IsNot Nothing Then
                mdlGenDeclarations.gp_cnGlobal(True, "")
            End If

            Dim lsCompValue As String
            Dim lsCompFieldOperator As String
            Dim lsIgnoreLastScanDate As String
            Dim lsMaxMessages As String
            Dim liAlertID_Child As String
            For i = 0 To lrsParentAlert.Rows.Count - 1
                ' Each column is read with & "", so DBNull becomes an empty string; this is why
                ' the later tests compare text against "" and "0".
                lsReq = (lrsParentAlert.Rows(i).Item("SELECTFormula") & "")
                lsUsesCompField = (lrsParentAlert.Rows(i).Item("UsesCompField") & "")
                lsCompFieldType = (lrsParentAlert.Rows(i).Item("CompFieldType") & "")
                lsCompValue = (lrsParentAlert.Rows(i).Item("CompValue") & "")
                ' Commas become dots only for types other than S and D. "12,5" turns into 12.5 for
                ' numeric comparisons, while string and date values keep their commas.
                If lsCompFieldType <> "S" AndAlso lsCompFieldType <> "D" Then lsCompValue = lsCompValue.Replace(",", ".")
                lsCompFieldOperator = (lrsParentAlert.Rows(i).Item("CompFieldOperator") & "")
                lsAlertName = (lrsParentAlert.Rows(i).Item("AlertName") & "")
                ' AlertDetailsID keys both the filter lookup in fp_BuildFilters and the final
                ' UPDATE of LastAlertSentON and SendCount.
                pAlertDetailsID = (lrsParentAlert.Rows(i).Item("AlertDetailsID") & "")
                lsIgnoreLastScanDate = (lrsParentAlert.Rows(i).Item("IgnoreLastScanDate") & "")
                lsMaxMessages = (lrsParentAlert.Rows(i).Item("MaxMessages") & "")
                ' Both tables supply an AlertID through the two star selections, and this reads
                ' the AlertDetails copy by its qualified name. The value picks the SQL-provider
                ' rewrites further down: 1, 3, 6, 7, 28 and 29.
                liAlertID_Child = (lrsParentAlert.Rows(i).Item("AlertDetails.AlertID") & "")
                ' An alert with no MaxMessages gets a limit of 5 sends per day.
                If lsMaxMessages = "" Then
                    lsMaxMessages = "5"
                End If
                lsLastScan = (lrsParentAlert.Rows(i).Item("LastAlertSentOn") & "")
                lsDateValue = lsLastScan
                ' An empty IgnoreLastScanDate counts the same as "1". {LastScan} keeps the stored
                ' date only when that date exists and the flag holds some other value. Otherwise a
                ' fixed early date is used, so a condition such as "date > {LastScan}" matches all
                ' past records.
                If lsLastScan = "" Or lsIgnoreLastScanDate = "" Or lsIgnoreLastScanDate = "1" Then
                    lsLastScan = "01/01/1900"
                End If
                lsLastScan = MakeUSDATE(lsLastScan)
                ' A missing SendCount starts at "0", so the first send stores 1.
                lsSendCount = (lrsParentAlert.Rows(i).Item("SendCount") & "")
                If lsSendCount = "" Then
                    lsSendCount = "0"
                End If

                lsHasEmailAddressAlert = (lrsParentAlert.Rows(i).Item("HasEmailAddressAlert") & "")
                lsHasOnScreenAlert = (lrsParentAlert.Rows(i).Item("HasOnScreenAlert") & "")

                ' Skips alerts whose two delivery flags are both exactly "0". An empty flag is not
                ' "0", so an alert with a missing flag still runs.
                If lsHasEmailAddressAlert = "0" And lsHasOnScreenAlert = "0" Then
                    Continue For
                End If

                ' When UsesCompField is not "0", a string comparison value is quoted with its
                ' apostrophes doubled, so O'Neil becomes 'O''Neil'. A date gets # delimiters for
                ' non-SQL providers and quotes for SQL. Any other type is inserted unquoted, with
                ' the dot decimal set above.
                If lsUsesCompField <> "0" Then
                    Select Case lsCompFieldType
                        Case "S"
                            lsCompValue = "'" & fp_SqlText(lsCompValue) & "' "
                        Case "D"
                            If gs_DataProvider.ToUpper() <> "SQL" Then
                                lsCompValue = "#" & lsCompValue & "#"
                            Else
                                lsCompValue = " '" & fp_SqlText(lsCompValue) & "'"
                            End If

                    End Select
                End If

                ' {LastScan} is delimited like a date comparison value: #...# for non-SQL
                ' providers and '...' for SQL.
                If gs_DataProvider.ToUpper() <> "SQL" Then
                    lsLastScan = "#" & lsLastScan & "#"
                Else
                    lsLastScan = "'" & lsLastScan & "'"
                End If

                lsReq_WH = lsReq
                ' Line breaks become spaces, so an expression that spans several lines in the
                ' stored formula is a single line of text for the placeholder and rewrite
                ' replacements below.
                lsReq_WH = lsReq_WH.Replace(vbLf, " ")
                lsReq_WH = lsReq_WH.Replace(vbCr, " ")
                ' {Operator} cannot match inside {OperatorValue} because of its closing brace, so
                ' the order of these two replacements does not matter. Example: "Amt {Operator}
                ' {OperatorValue}" with operator > and value 12.5 gives "Amt > 12.5".
                lsReq_WH = lsReq_WH.Replace("{Operator}", lsCompFieldOperator)
                lsReq_WH = lsReq_WH.Replace("{OperatorValue}", lsCompValue)
                lsReq_WH = lsReq_WH.Replace("{LastScan}", lsLastScan)
                ' After the placeholders are filled, lsLastScan goes back to the stored
                ' LastAlertSentOn text without delimiters, even when {LastScan} ignored it, and the
                ' daily limit below compares that text. When it was never set, it is empty and
                ' the alert sends.
                lsLastScan = lsDateValue
                lsDateValue = Nothing

                sWHEREFilter = ""
                sHAVINGFilter = ""
                ' Both strings are filled from the alert's date filter and its four field filters.
                ' Each fragment starts with AND or OR, so the formula must put {WhereFilter} and
                ' {HavingFilter} right after an existing condition. When no filter is active both
                ' stay empty and the placeholders just disappear.
                fp_BuildFilters(pAlertDetailsID, sWHEREFilter, sHAVINGFilter)
                lsReq_WH = lsReq_WH.Replace("{WhereFilter}", sWHEREFilter)
                lsReq_WH = lsReq_WH.Replace("{HavingFilter}", sHAVINGFilter)

                ' These rewrites match the stored formula text character for character, spacing
                ' included, and apply only for the listed AlertID values. Any other wording
                ' reaches the SQL provider unchanged.
                If gs_DataProvider.ToUpper() = "SQL" Then
                    If liAlertID_Child = "1" Then
                        lsReq_WH = lsReq_WH.Replace("IIF(ISNULL(Project.calc_TotalLaborBillAmtWOExtra), 0, Project.calc_TotalLaborBillAmtWOExtra)", " ISNULL(Project.calc_TotalLaborBillAmtWOExtra, 0) ")
                        lsReq_WH = lsReq_WH.Replace("IIF(ISNULL( Project.calc_TotNonReimbExpCost),0,Project.calc_TotNonReimbExpCost)", "ISNULL(Project.calc_TotNonReimbExpCost, 0) ")
                    End If

                End If
                If gs_DataProvider.ToUpper() = "SQL" Then
                    If liAlertID_Child = "28" OrElse liAlertID_Child = "29" Then
                        lsReq_WH = lsReq_WH.Replace("(IIF(Not Null, SUM(TransactionInvBillAmt) , 0) - IIF( InvNum <> '0', SUM(TransactionPayAmtApplied) , 0))", " (ISNULL(SUM(TransactionInvBillAmt),0) - CASE WHEN InvNum <> '0' THEN SUM(TransactionPayAmtApplied) ELSE 0 END)")
                        lsReq_WH = lsReq_WH.Replace("(IIF( InvNum  = '0', SUM(TransactionPayAmtApplied), 0) -  IIF( InvNum <> '0', SUM(InvRetainerAmtApplied),0))", " (CASE WHEN InvNum  = '0' THEN SUM(TransactionPayAmtApplied) ELSE 0 END - CASE WHEN InvNum <> '0' THEN SUM(InvRetainerAmtApplied)    ELSE 0 END)")
                        lsReq_WH = lsReq_WH.Replace("IIF(Not Null, TEBillStatus, 'N')", " COALESCE(TEBillStatus, 'N')")

                    End If
                End If

                If gs_DataProvider.ToUpper() = "SQL" Then
                    ' The Access date-part 'd' becomes the day keyword that the SQL provider's
                    ' DATEDIFF expects.
                    lsReq_WH = lsReq_WH.Replace("DATEDIFF('d'", "DATEDIFF(day")
                    ' Date() is replaced before Now(), so the GetDate() made from Now() keeps its
                    ' time part. A GetDate() already in the formula is still matched by the Date()
                    ' step, giving "GetCAST(...)"; the GetCAST step strips the "Get" prefix.
                    lsReq_WH = lsReq_WH.Replace("Date()", "CAST(FLOOR(CAST(GetDate() AS float)) AS datetime)")
                    lsReq_WH = lsReq_WH.Replace("Now()", "GetDate()")
                    lsReq_WH = lsReq_WH.Replace("GetCAST", "CAST")

                    ' Per-alert rewrites of IIF null checks into CASE or ISNULL, keyed by the same
                    ' AlertDetails.AlertID as the rewrites above.
                    If liAlertID_Child = "6" Then
                        lsReq_WH = lsReq_WH.Replace("IIF(Employee.EmpVac <> null ,Employee.EmpVac,0)", "CASE WHEN (Employee.EmpVac Is not Null) THEN Employee.EmpVac ELSE 0 END")
                    ElseIf liAlertID_Child = "3" Then
                        lsReq_WH = lsReq_WH.Replace("IIF(ISNULL(TimeExpense.TEBillStatus), 'N', TimeExpense.TEBillStatus)", "ISNULL(TimeExpense.TEBillStatus, 'N')")
                    ElseIf liAlertID_Child = "7" Then
                        lsReq_WH = lsReq_WH.Replace("IIF(Employee.EmpSick <> null ,Employee.EmpSick,0)", "CASE WHEN (Employee.EmpSick Is not Null) THEN Employee.EmpSick ELSE 0 END")
                    End If
                End If

                ' GEN: tokens are replaced for every provider, using the defaults held in
                ' mdlGenDeclarations.
                lsReq_WH = lsReq_WH.Replace("GEN:VAC", mdlGenDeclarations.gs_DefaultGENVAC)
                lsReq_WH = lsReq_WH.Replace("GEN:SICK", mdlGenDeclarations.gs_DefaultGENSICK)
                lsReq_WH = lsReq_WH.Replace("GEN:HOL", mdlGenDeclarations.gs_DefaultGENHOL)
                lsReq_WH = lsReq_WH.Replace("GEN:COMP", mdlGenDeclarations.gs_DefaultGENCOMP)

                ' The finished formula runs on cnGlobal, the data connection, not on the
                ' alert-definition connection.
                lrsData = gf_GetDataTable(lsReq_WH, cnGlobal)

                ' gf_GetDataTable returns Nothing when the query fails, so a failing formula is
                ' skipped like one with no rows after its error is logged.
                If lrsData IsNot Nothing AndAlso lrsData.Rows.Count > 0 Then
                    lvShouldSendAlert = True
                    ' Daily limit: if the stored send date is today, the alert sends only while
                    ' SendCount is below MaxMessages. Example: MaxMessages 5 and SendCount 5 with
                    ' today's date means no send; an earlier date resets the count to 0, sends,
                    ' and stores 1.
                    If lsLastScan <> "" Then
                        lsLastScan = lsLastScan.Replace("'", "")
                        lsLastScan = lsLastScan.Replace("#", "")
                        ' DateValue drops any time part, so only calendar days are compared. Text
                        ' that DateValue cannot parse throws into the outer Catch.
                        If DateValue(lsLastScan) = DateValue(Now) Then
                            If CInt(lsSendCount) < CInt(lsMaxMessages) Then
                                lvShouldSendAlert = True
                            Else
                                lvShouldSendAlert = False
                            End If
                        Else
                            ' Under Option Strict Off, assigning 0 to this String stores "0", so
                            ' CInt below reads it back and the update writes 1.
                            lsSendCount = 0
                            lvShouldSendAlert = True

                        End If

                    Else
                        lvShouldSendAlert = True
                    End If
                    If lvShouldSendAlert Then
                        ' Each recipient ID column is read only when its Has flag is not "0". A
                        ' cleared flag leaves that list empty, and fp_SendEmailAlert skips that
                        ' source.
                        If lsHasEmailAddressAlert <> "0" Then
                            lsCGID = ""
                            lsEGID = ""
                            lsVGID = ""
                            lsOtherEmailAddresses = ""
                            lsBody = (lrsParentAlert.Rows(i).Item("EmailMessageBody") & "")
                            Subject = (lrsParentAlert.Rows(i).Item("EmailSubject") & "")
                            lsHasCGAlert = (lrsParentAlert.Rows(i).Item("HasCGAlert") & "")
                            If lsHasCGAlert <> "0" Then
                                lsCGID = (lrsParentAlert.Rows(i).Item("CGID") & "")
                            End If
                            lsHasEGAlert = (lrsParentAlert.Rows(i).Item("HasEGAlert") & "")
                            If lsHasEGAlert <> "0" Then
                                lsEGID = (lrsParentAlert.Rows(i).Item("EGID") & "")
                            End If
                            lsHasVGAlert = (lrsParentAlert.Rows(i).Item("HasVGAlert") & "")
                            If lsHasVGAlert <> "0" Then
                                lsVGID = (lrsParentAlert.Rows(i).Item("VGID") & "")
                            End If
                            lsHasOtherEmailAlert = (lrsParentAlert.Rows(i).Item("HasOtherEmailAlert") & "")
                            If lsHasOtherEmailAlert <> "0" Then
                                lsOtherEmailAddresses = (lrsParentAlert.Rows(i).Item("OtherEmailAddresses") & "")
                            End If

                            ' Vendor group IDs are joined onto the employee group list with a
                            ' semicolon, so "E1" and "V2" give "E1;V2". fp_SendEmailAlert then
                            ' looks up the combined list through its EmployeeGroupDetail query.
                            If lsEGID <> "" And lsVGID <> "" Then
                                lsEGID &= ";" & lsVGID
                            Else
                                If lsVGID <> "" Then
                                    lsEGID = lsVGID
                                End If
                            End If

                            ' fp_SendEmailAlert logs its own failures and does not throw, so the
                            ' update below still runs and a failed send still counts toward the
                            ' daily limit.
                            fp_SendEmailAlert(Subject, lsBody, lsCGID, lsEGID, lsOtherEmailAddresses)
                        End If
                        ' Rows with both flags "0" were skipped above, so every alert that reaches
                        ' this point records the run. For on-screen alerts this update is the only
                        ' action taken here.
                        If lsHasOnScreenAlert <> "0" Or lsHasEmailAddressAlert <> "0" Then
                            ' Stores today's date and SendCount plus one, keyed by AlertDetailsID
                            ' and sent through the alert-definition connection; a stored count of
                            ' "2" becomes 3.
                            lsSQL = "UPDATE AlertDetails SET LastAlertSentON = #" & MakeUSDATE(Date.Today) & "#,SendCount = " & CInt(lsSendCount) + 1 & " "
                            lsSQL = lsSQL & " WHERE AlertDetailsID = " & pAlertDetailsID & ";"

                            gf_ExecuteQueryAG(lsSQL)
                        End If
                    End If
                End If

                ' lrsData is Nothing when the formula query failed, so it is disposed only when a
                ' table came back.
                If lrsData IsNot Nothing Then lrsData.Dispose()
            Next i

            ' Reached only when the loop completes; an exception jumps straight to the Catch.
            lrsParentAlert.Dispose()

        Catch ex As Exception
            WriteToEventLog(ex.Message, "", EventLogEntryType.Error, "BillQuick")
        End Try

    End Sub


    ''' <summary>
    ''' Runs a statement that returns no rows on cnAGGlobal and returns the affected row count. It
    ''' returns -1 when the text is blank or execution fails: under On Error Resume Next a failed
    ''' ExecuteNonQuery skips the assignment, so the -1 set first stays and the error is logged
    ''' rather than raised.
    ''' </summary>
    Private Shared Function gf_ExecuteQueryAG(ByVal pString As String) As Integer

        Dim cmTemp As OleDb.OleDbCommand
        gf_ExecuteQueryAG = -1

        If pString.Trim = "" Then Exit Function

        On Error Resume Next
        ' This call sets cnAGGlobal's connection string. The connection is then opened explicitly
        ' below, because gp_cnAGGlobal closes it before returning.
        gp_cnAGGlobal(True)

        cmTemp = New OleDb.OleDbCommand
        With (cmTemp)
            .Connection = cnAGGlobal
            .CommandType = CommandType.Text
            .CommandText = pString
        End With

        If cnAGGlobal.State <> ConnectionState.Open Then
            cnAGGlobal.Open()
        End If

        gf_ExecuteQueryAG = cmTemp.ExecuteNonQuery()
        If Err.Number <> 0 Then WriteToEventLog(Err.Description, "Agent Service 2009", EventLogEntryType.Error, "BillQuick")


        ' The shared connection is closed after every statement, so the next user of cnAGGlobal
        ' finds it closed.
        cnAGGlobal.Close()
        cmTemp = Nothing

    End Function

    ''' <summary>
    ''' Builds one comma-separated recipient list from client groups (CGID), employee groups (EGID,
    ''' which may also carry vendor group IDs) and free-text addresses, then sends a single SMTP
    ''' message to all of them. CGID and EGID are semicolon-separated ID lists. It returns without
    ''' sending when no address is found or the sender setting is empty. Exceptions are logged as
    ''' Information entries.
    ''' </summary>
    Private Shared Sub fp_SendEmailAlert(ByVal Subject As String, ByVal Body As String, ByVal CGID As String, ByVal EGID As String, ByVal OtherEmailAddresses As String)
        Dim rsTest As OleDb.OleDbDataReader
        Dim cmTest As OleDb.OleDbCommand
        Dim SQL As String
        Dim ToField As String
        Dim FromField As String
        Dim strCID() As String
        Dim I As Int16
        Dim lcFromAddress As String
        Dim [cstr] As String
        Try
            If CGID <> "" Then
                FromField = "("
                ' Each ID is trimmed, has its apostrophes doubled and is quoted, so "A; B" becomes
                ' ('A','B') and a lone "A" becomes ('A'). The loop's trailing comma is cut off
                ' before the closing parenthesis is added.
                strCID = Split(CGID, ";")
                If strCID.Length > 1 Then
                    For I = 0 To strCID.Length - 1
                        FromField = FromField & "'" & strCID(I).Trim.Replace("'", "''") & "',"
                    Next
                    FromField = FromField.Substring(0, FromField.Length - 1)
                Else
                    FromField = FromField & "'" & strCID(0).Trim.Replace("'", "''") & "'"
                End If
                FromField = FromField & ")"

                SQL = "SELECT Client.ClientEmail FROM Client INNER JOIN "
                SQL = SQL & "ClientGroupDetail ON Client.ClientID = ClientGroupDetail.ClientID "
                SQL = SQL & "WHERE ClientGroupDetail.CGID IN " & FromField & ";"

                cmTest = New OleDb.OleDbCommand(SQL, cnGlobal)

                If cnGlobal.State <> ConnectionState.Open Then
                    ' Open connection.
                    cnGlobal.Open()
                End If

                ' CloseConnection makes rsTest.Close also close cnGlobal, which is why the
                ' employee query below reopens it.
                rsTest = cmTest.ExecuteReader(CommandBehavior.CloseConnection)
                While rsTest.Read
                    ' The first row is taken even when its e-mail is empty; ToField then stays
                    ' empty and the next row is treated as the first again. After that, empty or
                    ' null e-mails are skipped and the rest are joined with commas.
                    If ToField = "" Then
                        ToField = rsTest("ClientEmail") & ""
                    Else
                        If Not IsDBNull(rsTest("ClientEmail")) AndAlso rsTest("ClientEmail") <> "" Then
                            ToField = ToField & "," & rsTest("ClientEmail") & ""
                        End If
                    End If
                End While

                rsTest.Close()
                rsTest = Nothing
            End If

            If EGID <> "" Then
                FromField = "("
                strCID = Split(EGID, ";")
                If strCID.Length > 1 Then
                    For I = 0 To strCID.Length - 1
                        FromField = FromField & "'" & strCID(I).Trim.Replace("'", "''") & "',"
                    Next
                    FromField = FromField.Substring(0, FromField.Length - 1)
                Else
                    FromField = FromField & "'" & strCID(0).Trim.Replace("'", "''") & "'"
                End If
                FromField = FromField & ")"
                SQL = "SELECT Employee.EmpEmail FROM Employee INNER JOIN "
                SQL = SQL & "EmployeeGroupDetail ON Employee.EmployeeID = EmployeeGroupDetail.EmployeeID "
                SQL = SQL & "WHERE EmployeeGroupDetail.EGID IN " & FromField & ";"

                cmTest = New OleDb.OleDbCommand(SQL, cnGlobal)
                If cnGlobal.State <> ConnectionState.Open Then
                    ' Open connection.
                    cnGlobal.Open()
                End If
                rsTest = cmTest.ExecuteReader(CommandBehavior.CloseConnection)
                While rsTest.Read
                    If ToField = "" Then
                        ToField = rsTest("EmpEmail") & ""
                    Else
                        If Not IsDBNull(rsTest("EmpEmail")) AndAlso rsTest("EmpEmail") <> "" Then
                            ToField = ToField & "," & rsTest("EmpEmail") & ""
                        End If
                    End If
                End While
                rsTest.Close()
                rsTest = Nothing
            End If

            ' Other addresses are appended exactly as stored, after a comma; they are not split or
            ' checked at this point.
            If OtherEmailAddresses <> "" Then
                If ToField = "" Then
                    ToField = ToField & OtherEmailAddresses
                Else
                    ToField = ToField & "," & OtherEmailAddresses
                End If
            End If

            If ToField = "" Then Return

            If pUseForEmail = "SMTP" Then

                ' EmailFrom supplies the sender. When the setting is empty the method returns, and
                ' no mail is sent and nothing is logged.
                lcFromAddress = mdlGenDeclarations.gf_GetRegSetting("EmailFrom", "")

                If lcFromAddress = "" Then
                    Return
                End If

                ' MailMessage takes the comma-separated ToField as several recipients. A malformed
                ' address throws here and ends in the Catch below.
                Using message As New MailMessage(lcFromAddress, ToField, Subject, Body)

                Using client As New SmtpClient()
                Dim SMTPSERVERNAME As String

                ' This second sender check also rejects an address made only of spaces. Returning
                ' inside the Using blocks still disposes the message and the client.
                lcFromAddress = mdlGenDeclarations.gf_GetRegSetting("EmailFrom", "")
                If lcFromAddress.Trim = "" Then
                    Return
                End If

                ' A blank SMTPServer leaves the host the client was constructed with.
                [cstr] = mdlGenDeclarations.gf_GetRegSetting("SMTPServer", "")

                If [cstr].Trim() <> "" Then
                    client.Host = [cstr]
                    SMTPSERVERNAME = [cstr]

                End If

                Dim lcPort As String
                client.UseDefaultCredentials = False

                ' Port, delivery method and credentials are read only when Authenticate is
                ' non-empty and converts to True; otherwise only the host and the SSL flag come
                ' from settings. Text that CBool cannot convert throws, and no mail is sent.
                [cstr] = mdlGenDeclarations.gf_GetRegSetting("Authenticate", "")

                If [cstr] <> "" AndAlso CBool([cstr]) Then

                    [cstr] = mdlGenDeclarations.gf_GetRegSetting("SMTPServer", "")
                    If [cstr] <> "" Then
                        client.Host = [cstr]
                    End If

                    [cstr] = mdlGenDeclarations.gf_GetRegSetting("SMTPPort", "")
                    If [cstr] <> "" Then
                        ' Non-numeric port text makes CInt throw, so the message is not sent.
                        ' Without this setting the client keeps the port it was constructed with.
                        client.Port = CInt([cstr])
                        lcPort = [cstr]
                    End If


                    [cstr] = mdlGenDeclarations.gf_GetRegSetting("DeliveryMethod", "")
                    If [cstr] <> "" Then

                        ' Delivery method names are matched regardless of case. An unrecognised
                        ' name leaves the client's delivery method as it was.
                        Select Case UCase([cstr])

                            Case "NETWORK"
                                client.DeliveryMethod = SmtpDeliveryMethod.Network

                            Case "SPECIFIED PICKUP DIRECTORY"
                                ' The pickup directory is read only for this delivery method.
                                client.PickupDirectoryLocation = mdlGenDeclarations.gf_GetRegSetting("PickupDirectory", "")
                                client.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory

                            Case "PICK FROM IIS"
                                client.DeliveryMethod = SmtpDeliveryMethod.PickupDirectoryFromIis

                        End Select

                    End If

                    [cstr] = mdlGenDeclarations.gf_GetRegSetting("Authentication", "")

                    If [cstr] <> "" Then

                        Dim basicAuthenticationInfo As New Net.NetworkCredential


                        ' ANONYMOUS sets no credentials. BASIC and NTLM read UserName and
                        ' UserPassword, and the stored password passes through DoDecrypt before
                        ' use.
                        Select Case UCase([cstr])

                            Case "ANONYMOUS"
                                client.UseDefaultCredentials = False

                            Case "BASIC"

                                client.UseDefaultCredentials = False

                                [cstr] = mdlGenDeclarations.gf_GetRegSetting("UserName", "")
                                If [cstr] <> "" Then
                                    basicAuthenticationInfo.UserName = [cstr]
                                End If

                                [cstr] = mdlGenDeclarations.gf_GetRegSetting("UserPassword", "")
                                If [cstr] <> "" Then
                                    basicAuthenticationInfo.Password = DoDecrypt([cstr])
                                End If

                                ' Credentials is assigned even when both settings were empty,
                                ' which gives an empty user name and password.
                                client.Credentials = basicAuthenticationInfo

                            ' NTLM starts from the process's default credentials. If a user name
                            ' is configured, the explicit credentials replace them on the next
                            ' lines.
                            Case "NTLM"
                                client.UseDefaultCredentials = True

                                [cstr] = mdlGenDeclarations.gf_GetRegSetting("UserName", "")
                                If [cstr] <> "" Then
                                    basicAuthenticationInfo.UserName = [cstr]
                                End If

                                [cstr] = mdlGenDeclarations.gf_GetRegSetting("UserPassword", "")
                                If [cstr] <> "" Then
                                    basicAuthenticationInfo.Password = DoDecrypt([cstr])
                                End If

                                client.Credentials.GetCredential(SMTPSERVERNAME, CInt(lcPort), "NTLM")
                                If basicAuthenticationInfo.UserName <> "" Then client.Credentials = basicAuthenticationInfo

                        End Select

                    End If
                End If
                [cstr] = mdlGenDeclarations.gf_GetRegSetting("UseSSL", "")
                ' An empty UseSSL leaves SSL off. Other text is converted to Boolean, and a
                ' non-Boolean value throws before Send, so no mail goes out.
                client.EnableSsl = ([cstr] <> "" AndAlso CBool([cstr]))
                ' Send runs synchronously, so delivery errors come out as exceptions in the Catch
                ' below.
                client.Send(message)
                End Using
                End Using
            End If
        Catch ex As Exception
            ' Both branches log at Information level. A message that contains the address-format
            ' text gets an extra note appended to it.
            If ex.Message.IndexOf("required for an e-mail address.") <> -1 Then
                WriteToEventLog(ex.Message & "E-mail address(es) is/ are not in correct email format", "Agent Service 2009", EventLogEntryType.Information, "BillQuick")
            Else
                WriteToEventLog(ex.Message, "Agent Service 2009", EventLogEntryType.Information, "BillQuick")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Builds an optional date-range filter and up to four field-range filters for one alert. Plain
    ''' fragments go to sWHEREFilter and those flagged as HAVING filters go to sHAVINGFilter. The
    ''' date filter assigns its string, replacing what the caller passed in, and filters 1 to 4 then
    ''' append in order. Each fragment is AND (And flag non-zero) or OR, followed by a BETWEEN test:
    ''' FilterOn1 set, field Project.Budget, type N, bounds 100 and 500, FilterAnd1 0 gives " OR
    ''' (Project.Budget BETWEEN 100 AND 500) ".
    ''' </summary>
    Private Shared Sub fp_BuildFilters(ByVal pAlertDetailsID As String, ByRef sWHEREFilter As String, ByRef sHAVINGFilter As String)

        Dim rsTEMP As DataTable

        '*
        '* VERIFICAN LOS FILTROS TIPO DATE
        '*

        Dim lsSQL As String

        lsSQL = "SELECT AlertBaseTable.DateFieldName, AlertBaseTable.DateFieldLabel, "
        lsSQL = lsSQL & "AlertBaseTable.DateIsHavingFilter, AlertBaseTable.Filter1FieldName, "
        lsSQL = lsSQL & "AlertBaseTable.Filter2FieldName, AlertBaseTable.Filter3FieldName, "
        lsSQL = lsSQL & "AlertBaseTable.Filter4FieldName, AlertBaseTable.Filter1FieldLabel, "
        lsSQL = lsSQL & "AlertBaseTable.Filter2FieldLabel, AlertBaseTable.Filter3FieldLabel, "
        lsSQL = lsSQL & "AlertBaseTable.Filter4FieldLabel, AlertBaseTable.Filter1FieldType, "
        lsSQL = lsSQL & "AlertBaseTable.Filter2FieldType, AlertBaseTable.Filter3FieldType, "
        lsSQL = lsSQL & "AlertBaseTable.Filter4FieldType, AlertBaseTable.Filter1IsHavingFilter, "
        lsSQL = lsSQL & "AlertBaseTable.Filter2IsHavingFilter, AlertBaseTable.Filter3IsHavingFilter, "
        lsSQL = lsSQL & "AlertBaseTable.Filter4IsHavingFilter, "
        lsSQL = lsSQL & "AlertDetails.DateOn, AlertDetails.DateAnd, AlertDetails.DateFrom, AlertDetails.DateTo, "
        lsSQL = lsSQL & "AlertDetails.FilterOn1, AlertDetails.FilterAnd1, "
        lsSQL = lsSQL & "AlertDetails.Filter1a,AlertDetails.Filter1b,"
        lsSQL = lsSQL & "AlertDetails.FilterOn2, AlertDetails.FilterAnd2, "
        lsSQL = lsSQL & "AlertDetails.Filter2a, AlertDetails.Filter2b, AlertDetails.FilterOn3, "
        lsSQL = lsSQL & "AlertDetails.FilterAnd3, AlertDetails.Filter3a, AlertDetails.Filter3b, "
        lsSQL = lsSQL & "AlertDetails.FilterOn4, AlertDetails.FilterAnd4, "
        lsSQL = lsSQL & "AlertDetails.Filter4a, AlertDetails.Filter4b "
        lsSQL = lsSQL & "FROM AlertBaseTable INNER JOIN AlertDetails ON AlertBaseTable.AlertID = AlertDetails.AlertID "
        ' The row pairs the alert type's field names, labels, types and HAVING flags with this
        ' alert's on/off flags, AND flags and bounds.
        lsSQL = lsSQL & "WHERE AlertDetailsID = " & pAlertDetailsID & ";"

        ' When this query fails or finds no row, both filter strings stay as the caller passed
        ' them.
        rsTEMP = gf_GetDataTable(lsSQL, cnAGGlobal)

        If rsTEMP Is Nothing = False AndAlso rsTEMP.Rows.Count > 0 Then

            Dim rowTemp As DataRow = rsTEMP.Rows(0)
            Dim dtFrom, dtTo As Object

            '*
            '* FILTROS PARA CAMPOS DATE
            '*
            Try
                ' The date filter applies only when DateOn is non-zero and a date field is named.
                ' Its bounds go through MakeUSDATE and get # delimiters for non-SQL providers or
                ' quotes for SQL, the same as {LastScan}.
                If rowTemp.Item("DateOn") <> 0 AndAlso (rowTemp.Item("DateFieldName") & "") <> "" Then

                    dtFrom = rowTemp.Item("DateFrom")
                    dtTo = rowTemp.Item("DateTo")

                    dtFrom = MakeUSDATE(dtFrom)
                    dtTo = MakeUSDATE(dtTo)

                    ' La fecha considerada es la que se uso para calcular el Filtro Relativo
                    If rowTemp.Item("DateIsHavingFilter") <> 0 Then
                        If rowTemp.Item("DateAnd") <> 0 Then
                            sHAVINGFilter = " AND "
                        Else
                            sHAVINGFilter = " OR "
                        End If
                        If gs_DataProvider.ToUpper() <> "SQL" Then
                            sHAVINGFilter = sHAVINGFilter + "(" & rowTemp.Item("DateFieldName") & " BETWEEN #" & dtFrom & "# AND #" & dtTo & "#) "
                        Else
                            sHAVINGFilter = sHAVINGFilter + "(" & rowTemp.Item("DateFieldName") & " BETWEEN '" & dtFrom & "' AND '" & dtTo & "') "

                        End If
                    Else
                        ' La fecha considerada es la fecha de Entrada del Movimiento
                        If rowTemp.Item("DateAnd") <> 0 Then
                            sWHEREFilter = " AND "
                        Else
                            sWHEREFilter = " OR "
                        End If
                        If gs_DataProvider.ToUpper() <> "SQL" Then
                            sWHEREFilter = sWHEREFilter + "(" & rowTemp.Item("DateFieldName") & " BETWEEN #" & dtFrom & "# AND #" & dtTo & "#) "
                        Else
                            sWHEREFilter = sWHEREFilter + "(" & rowTemp.Item("DateFieldName") & " BETWEEN '" & dtFrom & "' AND '" & dtTo & "') "
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try

            '*
            '* FILTRO 1
            '*
            Try
                ' Each filter block has its own Try with an empty Catch, so an exception in one
                ' filter is swallowed and the later filters are still built.
                If rowTemp.Item("FilterOn1") <> 0 AndAlso (rowTemp.Item("Filter1FieldName") & "") <> "" Then
                    ' Both bounds are checked before anything is appended, so a non-numeric bound
                    ' throws here and this filter adds neither its AND/OR nor its BETWEEN. The
                    ' return values are not needed at this point.
                    If rowTemp.Item("Filter1FieldType") = "N" Then fp_SqlNumber(rowTemp.Item("Filter1a")) : fp_SqlNumber(rowTemp.Item("Filter1b"))

                    If rowTemp.Item("Filter1IsHavingFilter") <> 0 Then
                        If rowTemp.Item("FilterAnd1") <> 0 Then
                            sHAVINGFilter = sHAVINGFilter & " AND "
                        Else
                            sHAVINGFilter = sHAVINGFilter & " OR "
                        End If

                        ' Type "N" inserts the bounds unquoted. Every other type, dates included,
                        ' is quoted as text with its apostrophes doubled.
                        Select Case rowTemp.Item("Filter1FieldType")
                            Case "N"
                                sHAVINGFilter = sHAVINGFilter + "(" & rowTemp.Item("Filter1FieldName") & " BETWEEN " & fp_SqlNumber(rowTemp.Item("Filter1a")) & " AND " & fp_SqlNumber(rowTemp.Item("Filter1b")) & ") "
                            Case Else
                                sHAVINGFilter = sHAVINGFilter + "(" & rowTemp.Item("Filter1FieldName") & " BETWEEN '" & fp_SqlText(rowTemp.Item("Filter1a")) & "' AND '" & fp_SqlText(rowTemp.Item("Filter1b")) & "') "
                        End Select

                    Else
                        If rowTemp.Item("FilterAnd1") <> 0 Then
                            sWHEREFilter = sWHEREFilter & " AND "
                        Else
                            sWHEREFilter = sWHEREFilter & " OR "
                        End If

                        Select Case rowTemp.Item("Filter1FieldType")
                            Case "N"
                                sWHEREFilter = sWHEREFilter + "(" & rowTemp.Item("Filter1FieldName") & " BETWEEN " & fp_SqlNumber(rowTemp.Item("Filter1a")) & " AND " & fp_SqlNumber(rowTemp.Item("Filter1b")) & ") "
                            Case Else
                                sWHEREFilter = sWHEREFilter + "(" & rowTemp.Item("Filter1FieldName") & " BETWEEN '" & fp_SqlText(rowTemp.Item("Filter1a")) & "' AND '" & fp_SqlText(rowTemp.Item("Filter1b")) & "') "

                        End Select
                    End If
                End If
            Catch ex As Exception
            End Try

            '*
            '* FILTRO 2
            '*
            Try
                ' Filter 2 follows the same steps as filter 1, using its own numbered columns, and
                ' appends after whatever filter 1 produced.
                If rowTemp.Item("FilterOn2") <> 0 AndAlso (rowTemp.Item("Filter2FieldName") & "") <> "" Then
                    If rowTemp.Item("Filter2FieldType") = "N" Then fp_SqlNumber(rowTemp.Item("Filter2a")) : fp_SqlNumber(rowTemp.Item("Filter2b"))
                    If rowTemp.Item("Filter2IsHavingFilter") <> 0 Then
                        If rowTemp.Item("FilterAnd2") <> 0 Then
                            sHAVINGFilter = sHAVINGFilter & " AND "
                        Else
                            sHAVINGFilter = sHAVINGFilter & " OR "
                        End If

                        Select Case rowTemp.Item("Filter2FieldType")
                            Case "N"
                                sHAVINGFilter = sHAVINGFilter + "(" & rowTemp.Item("Filter2FieldName") & " BETWEEN " & fp_SqlNumber(rowTemp.Item("Filter2a")) & " AND " & fp_SqlNumber(rowTemp.Item("Filter2b")) & ") "
                            Case Else
                                sHAVINGFilter = sHAVINGFilter + "(" & rowTemp.Item("Filter2FieldName") & " BETWEEN '" & fp_SqlText(rowTemp.Item("Filter2a")) & "' AND '" & fp_SqlText(rowTemp.Item("Filter2b")) & "') "

                        End Select
                    Else
                        If rowTemp.Item("FilterAnd2") <> 0 Then
                            sWHEREFilter = sWHEREFilter & " AND "
                        Else
                            sWHEREFilter = sWHEREFilter & " OR "
                        End If

                        Select Case rowTemp.Item("Filter2FieldType")
                            Case "N"
                                sWHEREFilter = sWHEREFilter + "(" & rowTemp.Item("Filter2FieldName") & " BETWEEN " & fp_SqlNumber(rowTemp.Item("Filter2a")) & " AND " & fp_SqlNumber(rowTemp.Item("Filter2b")) & ") "
                            Case Else
                                sWHEREFilter = sWHEREFilter + "(" & rowTemp.Item("Filter2FieldName") & " BETWEEN '" & fp_SqlText(rowTemp.Item("Filter2a")) & "' AND '" & fp_SqlText(rowTemp.Item("Filter2b")) & "') "

                        End Select

                    End If
                End If
            Catch ex As Exception
            End Try

            '*
            '* FILTRO 3
            '*
            Try
                ' Filter 3 repeats the pattern with its own columns; its numeric bounds are
                ' checked on the next line before anything is appended.
                If rowTemp.Item("FilterOn3") <> 0 AndAlso (rowTemp.Item("Filter3FieldName") & "") <> "" Then
                    If rowTemp.Item("Filter3FieldType") = "N" Then fp_SqlNumber(rowTemp.Item("Filter3a")) : fp_SqlNumber(rowTemp.Item("Filter3b"))
                    If rowTemp.Item("Filter3IsHavingFilter") <> 0 Then
                        If rowTemp.Item("FilterAnd3") <> 0 Then
                            sHAVINGFilter = sHAVINGFilter & " AND "
                        Else
                            sHAVINGFilter = sHAVINGFilter & " OR "
                        End If

                        Select Case rowTemp.Item("Filter3FieldType")
                            Case "N"
                                sHAVINGFilter = sHAVINGFilter + "(" & rowTemp.Item("Filter3FieldName") & " BETWEEN " & fp_SqlNumber(rowTemp.Item("Filter3a")) & " AND " & fp_SqlNumber(rowTemp.Item("Filter3b")) & ") "
                            Case Else
                                sHAVINGFilter = sHAVINGFilter + "(" & rowTemp.Item("Filter3FieldName") & " BETWEEN '" & fp_SqlText(rowTemp.Item("Filter3a")) & "' AND '" & fp_SqlText(rowTemp.Item("Filter3b")) & "') "

                        End Select
                    Else
                        If rowTemp.Item("FilterAnd3") <> 0 Then
                            sWHEREFilter = sWHEREFilter & " AND "
                        Else
                            sWHEREFilter = sWHEREFilter & " OR "
                        End If

                        Select Case rowTemp.Item("Filter3FieldType")
                            Case "N"
                                sWHEREFilter = sWHEREFilter + "(" & rowTemp.Item("Filter3FieldName") & " BETWEEN " & fp_SqlNumber(rowTemp.Item("Filter3a")) & " AND " & fp_SqlNumber(rowTemp.Item("Filter3b")) & ") "
                            Case Else
                                sWHEREFilter = sWHEREFilter + "(" & rowTemp.Item("Filter3FieldName") & " BETWEEN '" & fp_SqlText(rowTemp.Item("Filter3a")) & "' AND '" & fp_SqlText(rowTemp.Item("Filter3b")) & "') "

                        End Select


                    End If
                End If
            Catch ex As Exception
            End Try

            '*
            '* FILTRO 4
            '*
            Try
                ' Filter 4 is appended last, so its AND or OR links it to the fragments from the
                ' earlier filters, or to the formula's own condition when none were active.
                If rowTemp.Item("FilterOn4") <> 0 AndAlso (rowTemp.Item("Filter4FieldName") & "") <> "" Then
                    If rowTemp.Item("Filter4FieldType") = "N" Then fp_SqlNumber(rowTemp.Item("Filter4a")) : fp_SqlNumber(rowTemp.Item("Filter4b"))
                    If rowTemp.Item("Filter4IsHavingFilter") <> 0 Then
                        If rowTemp.Item("FilterAnd4") <> 0 Then
                            sHAVINGFilter = sHAVINGFilter & " AND "
                        Else
                            sHAVINGFilter = sHAVINGFilter & " OR "
                        End If

                        Select Case rowTemp.Item("Filter4FieldType")
                            Case "N"
                                sHAVINGFilter = sHAVINGFilter + "(" & rowTemp.Item("Filter4FieldName") & " BETWEEN " & fp_SqlNumber(rowTemp.Item("Filter4a")) & " AND " & fp_SqlNumber(rowTemp.Item("Filter4b")) & ") "
                            Case Else
                                sHAVINGFilter = sHAVINGFilter + "(" & rowTemp.Item("Filter4FieldName") & " BETWEEN '" & fp_SqlText(rowTemp.Item("Filter4a")) & "' AND '" & fp_SqlText(rowTemp.Item("Filter4b")) & "') "

                        End Select
                    Else
                        If rowTemp.Item("FilterAnd4") <> 0 Then
                            sWHEREFilter = sWHEREFilter & " AND "
                        Else
                            sWHEREFilter = sWHEREFilter & " OR "
                        End If

                        Select Case rowTemp.Item("Filter4FieldType")
                            Case "N"
                                sWHEREFilter = sWHEREFilter + "(" & rowTemp.Item("Filter4FieldName") & " BETWEEN " & fp_SqlNumber(rowTemp.Item("Filter4a")) & " AND " & fp_SqlNumber(rowTemp.Item("Filter4b")) & ") "
                            Case Else
                                sWHEREFilter = sWHEREFilter + "(" & rowTemp.Item("Filter4FieldName") & " BETWEEN '" & fp_SqlText(rowTemp.Item("Filter4a")) & "' AND '" & fp_SqlText(rowTemp.Item("Filter4b")) & "') "

                        End Select


                    End If
                End If
            Catch ex As Exception
            End Try


        End If

    End Sub

    ''' <summary>
    ''' Doubles apostrophes so the value can go inside a quoted SQL literal; Nothing and DBNull come
    ''' back as an empty string. Example: O'Neil gives O''Neil.
    ''' </summary>
    Private Shared Function fp_SqlText(ByVal pValue As Object) As String
        Return (pValue & "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Accepts only text that parses as a Double under the invariant culture, and returns the
    ''' trimmed original text rather than a reformatted number. " 12.5 " gives "12.5", while "12,5"
    ''' or an empty value throws FormatException.
    ''' </summary>
    Private Shared Function fp_SqlNumber(ByVal pValue As Object) As String
        Dim lsValue As String = (pValue & "").Trim()
        Dim ldValue As Double
        If Not Double.TryParse(lsValue, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, ldValue) Then
            Throw New FormatException(lsValue)
        End If
        Return lsValue
    End Function

    ''' <summary>
    ''' Returns Nothing when the command or fill fails; the error is logged.
    ''' </summary>
    Friend Shared Function gf_GetDataTable(ByVal pSQL As String, ByRef pConn As OleDb.OleDbConnection) As DataTable

        Dim lcTableAdapter As OleDb.OleDbDataAdapter
        Dim lcTempCommand As OleDb.OleDbCommand

        Try

            lcTempCommand = New OleDb.OleDbCommand
            With lcTempCommand
                .CommandType = CommandType.Text
                ' The command runs on whichever connection the caller passes: cnAGGlobal for alert
                ' definitions and filters, cnGlobal for the alert formulas.
                .Connection = pConn
                .CommandText = pSQL
            End With

            Dim dataTable As New DataTable
            lcTableAdapter = New OleDb.OleDbDataAdapter(lcTempCommand)
            ' Fill opens a closed connection for the duration of the fill and closes it again, so
            ' callers do not have to open it first.
            lcTableAdapter.Fill(dataTable)

            Return dataTable

        Catch ex As Exception
            WriteToEventLog(ex.Message, "Agent Service 2009", EventLogEntryType.Error, "BillQuick")
        Finally
            ' The adapter and command are disposed on every call. The DataTable goes back to the
            ' caller, and SendAlerts disposes the tables it receives.
            lcTableAdapter.Dispose()
            lcTempCommand.Dispose()

        End Try

    End Function

    'Global connection
    Friend Shared Sub gp_cnAGGlobal(ByVal OpenCnFlag As Boolean)
        ' With True, a closed connection gets pConnectStringAG and is opened, so a bad connection
        ' string shows up in the event log; with False, an open connection is closed. In both
        ' cases the Finally closes any connection that is not already Closed, so on return
        ' cnAGGlobal is closed and only its ConnectionString may have changed.
        Try

            If OpenCnFlag = True Then
                If Not cnAGGlobal Is Nothing Then
                    If cnAGGlobal.State = ConnectionState.Closed Then
                        With (cnAGGlobal)
                            .ConnectionString = pConnectStringAG
                            .Open()
                        End With
                    End If
                Else
                    With (cnAGGlobal)
                        .ConnectionString = pConnectStringAG
                        .Open()
                    End With
                End If
            Else
                If Not cnAGGlobal Is Nothing Then
                    If cnAGGlobal.State = ConnectionState.Open Then
                        cnAGGlobal.Close()
                    End If
                End If
            End If

        Catch ex As Exception
            WriteToEventLog(ex.Message, "Agent Service 2009", EventLogEntryType.Error, "BillQuick")
        Finally
            If cnAGGlobal.State <> ConnectionState.Closed Then
                cnAGGlobal.Close()
            End If
        End Try

    End Sub


End Class
