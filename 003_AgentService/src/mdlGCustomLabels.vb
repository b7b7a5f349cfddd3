' Loads display captions for business entities from a CustomLabel table into module-level string
' arrays that other code reads, and falls back to fixed English names when no label is found or a
' read fails. gp_FillCustomLabelsArrays is the entry point. It either writes the default names
' directly, or resets the shared connection cnGlobal and calls a chosen set of per-entity loaders.
' Each loader queries the rows for one table name, writes a default first and then overwrites it
' from matching rows. Closing its reader also closes cnGlobal, so every loader must make sure the
' connection is open before it queries. Index 0 of each array holds the entity caption, and the
' Employee array also uses indices 1 and 2.
Imports System.Data.OleDb
Module mdlGCustomLabels
    ''' <summary>
    ''' Arrays declared with upper bound 1 hold two slots, and only slot 0 is written in this
    ''' module.
    ''' </summary>
    Public gs_TimeEntry_CusLabels(1) As String
    Public gs_ExpenseLog_CusLabels(1) As String
    ''' <summary>
    ''' Upper bound 3 gives four slots: slot 0 is the caption, and slots 1 and 2 are the two
    ''' other-hours labels filled by gp_GetEmployeeCustomLabel.
    ''' </summary>
    Public gs_Employee_CusLabels(3) As String
    Public gs_Vendor_CusLabels(1) As String
    Public gs_Client_CusLabels(1) As String
    Public gs_ActivityCode_CusLabels(1) As String
    Public gs_ExpenseCode_CusLabels(1) As String
    Public gs_Project_CusLabels(1) As String
    Public gs_Budget_Cuslabels(1) As String
    ''' <summary>
    ''' Four slots like the Employee array, but only slot 0 is written in this module.
    ''' </summary>
    Public gs_Company_CusLabels(3) As String

    '**************************************************************************************************
    '** Function    : Set the Custom labels name to Respective Arrays.
    '**************************************************************************************************
    Public Sub gp_FillCustomLabelsArrays(ByVal value As String, ByVal context As String, ByVal IsBQDataFile As String)

        ' value selects which loaders run ("ALL" for all ten, "WIZARD" for three). context selects
        ' how cnGlobal is reopened, and IsBQDataFile decides whether the database is consulted at
        ' all. Any other value string loads nothing and leaves the arrays as they were.
        Try
            ' IsBQDataFile is a String compared with a Boolean, so it is converted at run time:
            ' "True" or "False" work, while text that cannot convert throws inside the Try and
            ' ends in the Catch. On False only slot 0 of each array is set, so Employee slots 1
            ' and 2 keep whatever they held before.
            If IsBQDataFile = False Then
                gs_Employee_CusLabels(0) = "Employee"
                gs_Client_CusLabels(0) = "Client"
                gs_TimeEntry_CusLabels(0) = "Time Entry"
                gs_Budget_Cuslabels(0) = "Budget"
                gs_ExpenseLog_CusLabels(0) = "Expense Log"
                gs_Vendor_CusLabels(0) = "Vendor"
                gs_ActivityCode_CusLabels(0) = "Activity"
                gs_ExpenseCode_CusLabels(0) = "Expense"
                gs_Project_CusLabels(0) = "Project"
                gs_Company_CusLabels(0) = "Company"
            Else
                ' The connection is closed first so the reopen below starts from a known state,
                ' whatever a previous caller left it in.
                If cnGlobal.State = ConnectionState.Open Then
                    cnGlobal.Close()
                End If

                '' open connection
                If context = "MAIN" Then
                    gp_cnGlobal(True, "")
                ElseIf context = "REPORTS" Then
                    cnGlobal.Open()
                End If

                If IsBQDataFile = True Then
                    ' The loaders run one after another. Each one closes cnGlobal when its reader
                    ' closes, and the next one reopens it.
                    If value = "ALL" Then
                        gp_GetEmployeeCustomLabel()
                        gp_GetVendorCustomLabel()
                        gp_GetClientCustomLabel()
                        gp_GetProjectCustomLabel()
                        gp_GetActivityCodeCustomLabel()
                        gp_GetExpenseCodeCustomLabel()
                        gp_GetTimeEntryCustomLabel()
                        gp_GetExpenseLogCustomLabel()
                        gp_GetBudgetCustomLabel()
                        gp_GetCompanyCustomLabel()
                    ElseIf value = "WIZARD" Then
                        gp_GetEmployeeCustomLabel()
                        gp_GetVendorCustomLabel()
                        gp_GetCompanyCustomLabel()
                    End If
                End If
            End If
        Catch excpError As Exception
            ' A failure whose message mentions a failed login, a missing file or an invalid
            ' password leaves the arrays untouched. Any other failure resets slot 0 of every array
            ' to its default name. Employee slots 1 and 2 are not reset here.
            If excpError.Message.IndexOf("Login failed") <> -1 Or _
            excpError.Message.IndexOf("Could not find file") <> -1 Or _
            excpError.Message.IndexOf("Not a valid password") <> -1 Then
            Else
                gs_Employee_CusLabels(0) = "Employee"
                gs_Client_CusLabels(0) = "Client"
                gs_TimeEntry_CusLabels(0) = "Time Entry"
                gs_Budget_Cuslabels(0) = "Budget"
                gs_ExpenseLog_CusLabels(0) = "Expense Log"
                gs_Vendor_CusLabels(0) = "Vendor"
                gs_ActivityCode_CusLabels(0) = "Activity"
                gs_ExpenseCode_CusLabels(0) = "Expense"
                gs_Project_CusLabels(0) = "Project"
                gs_Company_CusLabels(0) = "Company"
            End If
            Exit Sub
        Finally
        End Try
    End Sub

    '* Employee Custom Labels
    Public Sub gp_GetEmployeeCustomLabel()
        ' Reads the Employee rows of CustomLabel and maps cFieldName CAPTION, OTHERHRS1 and
        ' OTHERHRS2 to slots 0, 1 and 2. Example: rows ("caption", "Staff") and ("OTHERHRS1",
        ' NULL) give "Staff", "Other Hours 1", "Other Hours 2". The name match is case-insensitive
        ' through UCase, and a null or empty caption keeps the default.
        Dim cmdCustomLabel As New OleDbCommand
        Dim drCustomLabel As OleDbDataReader

        Try
            With cmdCustomLabel
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Employee';"
                ' This check comes before ExecuteReader, which needs an open connection, because a
                ' previous loader's reader may have closed cnGlobal.
                If cnGlobal.State <> ConnectionState.Open Then
                    cnGlobal.Open()
                End If

                ' CloseConnection ties cnGlobal to this reader: closing the reader in Finally also
                ' closes the shared connection, which is why every loader checks the state and
                ' reopens it.
                drCustomLabel = .ExecuteReader(CommandBehavior.CloseConnection)
            End With

            ' Defaults go in before reading, so a field with no row, or an empty result, still
            ' ends with its built-in name.
            gs_Employee_CusLabels(0) = "Employee"
            gs_Employee_CusLabels(1) = "Other Hours 1"
            gs_Employee_CusLabels(2) = "Other Hours 2"
            While drCustomLabel.Read
                Select Case UCase(drCustomLabel.Item("cFieldName"))
                    Case "CAPTION"
                        ' And does not short-circuit, so both conditions are evaluated. A null or
                        ' blank caption restores the default. If several rows share a field name,
                        ' the last one read wins.
                        If Not IsDBNull(drCustomLabel.Item("cFieldCaption")) And (drCustomLabel.Item("cFieldCaption") & "" <> "") Then
                            gs_Employee_CusLabels(0) = drCustomLabel.Item("cFieldCaption")
                        Else
                            gs_Employee_CusLabels(0) = "Employee"
                        End If
                    Case "OTHERHRS1"
                        If Not IsDBNull(drCustomLabel.Item("cFieldCaption")) And (drCustomLabel.Item("cFieldCaption") & "" <> "") Then
                            gs_Employee_CusLabels(1) = drCustomLabel.Item("cFieldCaption")
                        Else
                            gs_Employee_CusLabels(1) = "Other Hours 1"
                        End If
                    Case "OTHERHRS2"
                        If Not IsDBNull(drCustomLabel.Item("cFieldCaption")) And (drCustomLabel.Item("cFieldCaption") & "" <> "") Then
                            gs_Employee_CusLabels(2) = drCustomLabel.Item("cFieldCaption")
                        Else
                            gs_Employee_CusLabels(2) = "Other Hours 2"
                        End If
                End Select
            End While
        Catch excpError As Exception
            ' Any failure while querying or reading restores all three defaults, even ones already
            ' overwritten from earlier rows. The exception is swallowed here, so
            ' gp_FillCustomLabelsArrays goes on to its next loader.
            gs_Employee_CusLabels(0) = "Employee"
            gs_Employee_CusLabels(1) = "Other Hours 1"
            gs_Employee_CusLabels(2) = "Other Hours 2"
            Exit Sub
        Finally
            ' drCustomLabel stays Nothing if the failure came before ExecuteReader returned, so
            ' the reader is closed only when it exists. Finally also runs after the Exit Sub in
            ' the Catch.
            If Not drCustomLabel Is Nothing Then drCustomLabel.Close()
            cmdCustomLabel.Dispose()
        End Try
    End Sub

    '* Client Custom Labels
    Public Sub gp_GetClientCustomLabel()
        ' Same steps as the Employee loader, but for the Client table, with only the CAPTION field
        ' mapped to slot 0.
        Dim cmdCustomLabel As New OleDbCommand
        Dim drCustomLabel As OleDbDataReader
        ' This open runs outside the Try, so a failure to open reaches the caller instead of
        ' setting the default, and gp_FillCustomLabelsArrays catches it. The check inside the With
        ' block then finds the connection already open.
        If cnGlobal.State <> ConnectionState.Open Then
            cnGlobal.Open()
        End If
        Try
            With cmdCustomLabel
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Client';"
                If cnGlobal.State <> ConnectionState.Open Then
                    cnGlobal.Open()
                End If

                drCustomLabel = .ExecuteReader(CommandBehavior.CloseConnection)
            End With

            gs_Client_CusLabels(0) = "Client"
            While drCustomLabel.Read
                Select Case UCase(drCustomLabel.Item("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(drCustomLabel.Item("cFieldCaption")) And (drCustomLabel.Item("cFieldCaption") & "" <> "") Then
                            gs_Client_CusLabels(0) = drCustomLabel.Item("cFieldCaption")
                        Else
                            gs_Client_CusLabels(0) = "Client"
                        End If
                End Select
            End While
        Catch excpError As Exception
            gs_Client_CusLabels(0) = "Client"
            Exit Sub
        Finally
            If Not drCustomLabel Is Nothing Then drCustomLabel.Close()
            cmdCustomLabel.Dispose()
        End Try
    End Sub

    '* Time Entry Custom Labels
    Public Sub gp_GetTimeEntryCustomLabel()
        ' Loads the Time Entry caption. The query filters on the table name 'Time Entry', with a
        ' space, and rows are matched only when the stored cTableName compares equal to it.
        Dim cmdCustomLabel As New OleDbCommand
        Dim drCustomLabel As OleDbDataReader
        ' As in the Client loader, the open sits outside the Try, so its failure does not fall
        ' back to the default label.
        If cnGlobal.State <> ConnectionState.Open Then
            cnGlobal.Open()
        End If
        Try
            With cmdCustomLabel
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Time Entry';"
                If cnGlobal.State <> ConnectionState.Open Then
                    cnGlobal.Open()
                End If

                drCustomLabel = .ExecuteReader(CommandBehavior.CloseConnection)
            End With

            gs_TimeEntry_CusLabels(0) = "Time Entry"
            While drCustomLabel.Read
                Select Case UCase(drCustomLabel.Item("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(drCustomLabel.Item("cFieldCaption")) And (drCustomLabel.Item("cFieldCaption") & "" <> "") Then
                            gs_TimeEntry_CusLabels(0) = drCustomLabel.Item("cFieldCaption")
                        Else
                            gs_TimeEntry_CusLabels(0) = "Time Entry"
                        End If
                End Select
            End While
        Catch excpError As Exception
            gs_TimeEntry_CusLabels(0) = "Time Entry"
            Exit Sub
        Finally
            If Not drCustomLabel Is Nothing Then drCustomLabel.Close()
            cmdCustomLabel.Dispose()
        End Try
    End Sub
    '* Budget Custom Labels
    Public Sub gp_GetBudgetCustomLabel()
        ' Loads the Budget caption into slot 0. Like the Client and Time Entry loaders, it opens
        ' cnGlobal before the Try.
        Dim cmdCustomLabel As New OleDbCommand
        Dim drCustomLabel As OleDbDataReader
        If cnGlobal.State <> ConnectionState.Open Then
            cnGlobal.Open()
        End If
        Try
            With cmdCustomLabel
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Budget';"
                If cnGlobal.State <> ConnectionState.Open Then
                    cnGlobal.Open()
                End If

                drCustomLabel = .ExecuteReader(CommandBehavior.CloseConnection)
            End With

            gs_Budget_Cuslabels(0) = "Budget"
            While drCustomLabel.Read
                Select Case UCase(drCustomLabel.Item("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(drCustomLabel.Item("cFieldCaption")) And (drCustomLabel.Item("cFieldCaption") & "" <> "") Then
                            gs_Budget_Cuslabels(0) = drCustomLabel.Item("cFieldCaption")
                        Else
                            gs_Budget_Cuslabels(0) = "Budget"
                        End If
                End Select
            End While
        Catch excpError As Exception
            gs_Budget_Cuslabels(0) = "Budget"
            Exit Sub
        Finally
            If Not drCustomLabel Is Nothing Then drCustomLabel.Close()
            cmdCustomLabel.Dispose()
        End Try
    End Sub

    '* Expense Log Custom Labels
    Public Sub gp_GetExpenseLogCustomLabel()
        ' Loads the Expense Log caption. This loader opens the connection only inside the Try, so
        ' an open failure falls back to "Expense Log".
        Dim cmdCustomLabel As New OleDbCommand
        Dim drCustomLabel As OleDbDataReader
        Try
            With cmdCustomLabel
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Expense Log';"
                If cnGlobal.State <> ConnectionState.Open Then
                    cnGlobal.Open()
                End If

                drCustomLabel = .ExecuteReader(CommandBehavior.CloseConnection)
            End With

            gs_ExpenseLog_CusLabels(0) = "Expense Log"
            While drCustomLabel.Read
                Select Case UCase(drCustomLabel.Item("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(drCustomLabel.Item("cFieldCaption")) And (drCustomLabel.Item("cFieldCaption") & "" <> "") Then
                            gs_ExpenseLog_CusLabels(0) = drCustomLabel.Item("cFieldCaption")
                        Else
                            gs_ExpenseLog_CusLabels(0) = "Expense Log"
                        End If
                End Select
            End While
        Catch excpError As Exception
            gs_ExpenseLog_CusLabels(0) = "Expense Log"
            Exit Sub
        Finally
            If Not drCustomLabel Is Nothing Then drCustomLabel.Close()
            cmdCustomLabel.Dispose()
        End Try
    End Sub


    '* Vendor Custom Labels
    Public Sub gp_GetVendorCustomLabel()
        ' Loads the Vendor caption with the same default-then-override steps.
        Dim cmdCustomLabel As New OleDbCommand
        Dim drCustomLabel As OleDbDataReader

        ' gp_cnGlobal is called before the Try, so anything it throws reaches the caller rather
        ' than this method's Catch. In the "ALL" and "WIZARD" paths, the Catch in
        ' gp_FillCustomLabelsArrays handles it.
        gp_cnGlobal(True, "")
        Try
            With cmdCustomLabel
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Vendor';"
                If cnGlobal.State <> ConnectionState.Open Then
                    cnGlobal.Open()
                End If

                drCustomLabel = .ExecuteReader(CommandBehavior.CloseConnection)
            End With

            gs_Vendor_CusLabels(0) = "Vendor"
            While drCustomLabel.Read
                Select Case UCase(drCustomLabel.Item("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(drCustomLabel.Item("cFieldCaption")) And (drCustomLabel.Item("cFieldCaption") & "" <> "") Then
                            gs_Vendor_CusLabels(0) = drCustomLabel.Item("cFieldCaption")
                        Else
                            gs_Vendor_CusLabels(0) = "Vendor"
                        End If
                End Select
            End While
        Catch excpError As Exception
            gs_Vendor_CusLabels(0) = "Vendor"
            Exit Sub
        Finally
            If Not drCustomLabel Is Nothing Then drCustomLabel.Close()
            cmdCustomLabel.Dispose()
        End Try
    End Sub

    '* Activity Code Custom Labels
    Public Sub gp_GetActivityCodeCustomLabel()
        ' The query filters on 'Activity Code', while the default caption is the shorter
        ' "Activity". The stored table name and the shown name differ.
        Dim cmdCustomLabel As New OleDbCommand
        Dim drCustomLabel As OleDbDataReader
        Try
            With cmdCustomLabel
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Activity Code';"
                If cnGlobal.State <> ConnectionState.Open Then
                    cnGlobal.Open()
                End If

                drCustomLabel = .ExecuteReader(CommandBehavior.CloseConnection)
            End With

            gs_ActivityCode_CusLabels(0) = "Activity"
            While drCustomLabel.Read
                Select Case UCase(drCustomLabel.Item("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(drCustomLabel.Item("cFieldCaption")) And (drCustomLabel.Item("cFieldCaption") & "" <> "") Then
                            gs_ActivityCode_CusLabels(0) = drCustomLabel.Item("cFieldCaption")
                        Else
                            gs_ActivityCode_CusLabels(0) = "Activity"
                        End If
                End Select
            End While
        Catch excpError As Exception
            gs_ActivityCode_CusLabels(0) = "Activity"
            Exit Sub
        Finally
            If Not drCustomLabel Is Nothing Then drCustomLabel.Close()
            cmdCustomLabel.Dispose()
        End Try
    End Sub

    '* Expense Code Custom Labels
    Public Sub gp_GetExpenseCodeCustomLabel()
        ' Likewise, this query filters on 'Expense Code' but defaults to "Expense".
        Dim cmdCustomLabel As New OleDbCommand
        Dim drCustomLabel As OleDbDataReader
        Try
            With cmdCustomLabel
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Expense Code';"
                If cnGlobal.State <> ConnectionState.Open Then
                    cnGlobal.Open()
                End If

                drCustomLabel = .ExecuteReader(CommandBehavior.CloseConnection)
            End With

            gs_ExpenseCode_CusLabels(0) = "Expense"
            While drCustomLabel.Read
                Select Case UCase(drCustomLabel.Item("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(drCustomLabel.Item("cFieldCaption")) And (drCustomLabel.Item("cFieldCaption") & "" <> "") Then
                            gs_ExpenseCode_CusLabels(0) = drCustomLabel.Item("cFieldCaption")
                        Else
                            gs_ExpenseCode_CusLabels(0) = "Expense"
                        End If
                End Select
            End While
        Catch excpError As Exception
            gs_ExpenseCode_CusLabels(0) = "Expense"
            Exit Sub
        Finally
            If Not drCustomLabel Is Nothing Then drCustomLabel.Close()
            cmdCustomLabel.Dispose()
        End Try
    End Sub

    '* Project Custom Labels
    Public Sub gp_GetProjectCustomLabel()
        ' Loads the Project caption. cnGlobal is opened inside the Try only, so any failure leaves
        ' "Project" in slot 0.
        Dim cmdCustomLabel As New OleDbCommand
        Dim drCustomLabel As OleDbDataReader
        Try
            With cmdCustomLabel
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Project';"
                If cnGlobal.State <> ConnectionState.Open Then
                    cnGlobal.Open()
                End If

                drCustomLabel = .ExecuteReader(CommandBehavior.CloseConnection)
            End With

            gs_Project_CusLabels(0) = "Project"
            While drCustomLabel.Read
                Select Case UCase(drCustomLabel.Item("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(drCustomLabel.Item("cFieldCaption")) And (drCustomLabel.Item("cFieldCaption") & "" <> "") Then
                            gs_Project_CusLabels(0) = drCustomLabel.Item("cFieldCaption")
                        Else
                            gs_Project_CusLabels(0) = "Project"
                        End If
                End Select
            End While
        Catch excpError As Exception
            gs_Project_CusLabels(0) = "Project"
            Exit Sub
        Finally
            If Not drCustomLabel Is Nothing Then drCustomLabel.Close()
            cmdCustomLabel.Dispose()
        End Try
    End Sub

    '* Company Custom Labels
    Public Sub gp_GetCompanyCustomLabel()
        ' Loads the Company caption into slot 0 only. Slots 1 to 3 of the Company array are not
        ' touched by this loader.
        Dim cmdCustomLabel As New OleDbCommand
        Dim drCustomLabel As OleDbDataReader

        Try
            With cmdCustomLabel
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Company';"
                If cnGlobal.State <> ConnectionState.Open Then
                    cnGlobal.Open()
                End If

                drCustomLabel = .ExecuteReader(CommandBehavior.CloseConnection)
            End With

            gs_Company_CusLabels(0) = "Company"
            While drCustomLabel.Read
                Select Case UCase(drCustomLabel.Item("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(drCustomLabel.Item("cFieldCaption")) And (drCustomLabel.Item("cFieldCaption") & "" <> "") Then
                            gs_Company_CusLabels(0) = drCustomLabel.Item("cFieldCaption")
                        Else
                            gs_Company_CusLabels(0) = "Company"
                        End If
                End Select
            End While
        Catch excpError As Exception
            ' On failure the Company caption falls back to "Company". Because this Catch swallows
            ' the exception, the caller's Catch does not run for it.
            gs_Company_CusLabels(0) = "Company"
            Exit Sub
        Finally
            If Not drCustomLabel Is Nothing Then drCustomLabel.Close()
            cmdCustomLabel.Dispose()
        End Try
    End Sub
End Module
