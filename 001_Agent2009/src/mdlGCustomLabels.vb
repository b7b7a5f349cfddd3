' Keeps module-wide caption arrays for entities such as employees, clients and projects. It fills
' them either with fixed default captions or with captions read from the CustomLabel table over
' the shared connection cnGlobal. gp_FillCustomLabelsArrays is the entry point: it chooses between
' defaults and a database load, closes the connection, and calls a set of per-entity reader
' routines. Each reader runs one query filtered by table name, writes its default first, lets a
' non-empty CAPTION row override it, and falls back to the default on any error. Only slot 0 of
' each array is filled, except the employee array, whose slots 1 and 2 also get captions.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Reflection
Module mdlGCustomLabels
    'Module Name: mdlGCustomLabels

    'Module Type: StandardModule

    '******************************************
    'Custom Label Names
    Public gs_TimeEntry_CusLabels(1) As String
    ''' <summary>
    ''' Each declaration gives the upper bound, so (1) holds two slots and (3) holds four. The code
    ''' here writes slot 0 of every array and slots 1 and 2 of the employee array, and leaves the
    ''' remaining slots unset.
    ''' </summary>
    Public gs_ExpenseLog_CusLabels(1) As String
    ''' <summary>
    ''' Slot 0 holds the employee caption, and slots 1 and 2 hold the two other-hours captions
    ''' filled by gp_GetEmployeeCustomLabel.
    ''' </summary>
    Public gs_Employee_CusLabels(3) As String
    Public gs_Vendor_CusLabels(1) As String
    Public gs_Client_CusLabels(1) As String
    Public gs_ActivityCode_CusLabels(1) As String
    Public gs_ExpenseCode_CusLabels(1) As String
    Public gs_Project_CusLabels(1) As String
    Public gs_Budget_Cuslabels(1) As String
    ''' <summary>
    ''' Of the four company slots, only slot 0 is ever written in this module.
    ''' </summary>
    Public gs_Company_CusLabels(3) As String
    'Global String to hold the Custom labels for the following tables
    'Time Entry
    'Employee
    'Expense Log
    'Vendor
    'Client
    'Activity Code
    'Expense Code
    'Project
    Public Sub gp_FillCustomLabelsArrays(ByVal value As String, ByVal context As String, ByVal IsBQDataFile As String)
        ' value picks which readers run: "ALL" runs all of them, "WIZARD" runs three, and anything
        ' else loads nothing and leaves the arrays as they were. context "MAIN" makes gp_cnGlobal
        ' run after the close. IsBQDataFile is typed String but is converted to Boolean under
        ' Option Strict Off, so it must hold convertible text such as "True" or "False"; other
        ' text raises an exception that lands in the Catch below.
        Try
            ' Without a data file, only slot 0 of each array gets its fixed default. Employee
            ' slots 1 and 2 are not touched here, so they keep whatever an earlier load put there.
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
                ' DoEvents lets pending window messages be processed before control returns to the
                ' caller.
                System.Windows.Forms.Application.DoEvents()
            Else
                ' The connection is closed before loading. For "REPORTS" or any context other than
                ' "MAIN", nothing here reopens it. The readers that do not call gp_cnGlobal
                ' themselves then query cnGlobal in whatever state it is left, and any error
                ' inside a reader is caught there and yields its default.
                If cnGlobal.State = ConnectionState.Open Then
                    cnGlobal.Close()
                End If
                If context = "MAIN" Then
                    gp_cnGlobal(True, "")
                ElseIf context = "REPORTS" Then
                End If

                ' In both lists, the employee reader runs first, and it calls gp_cnGlobal itself;
                ' the readers after it reuse cnGlobal as it is left. "WIZARD" loads only the
                ' employee, vendor and company captions.
                If IsBQDataFile Then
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
        Catch ex As Exception
            ' Login, missing-file and password failures only set lb_RptErr and return. They skip
            ' the handler and leave the arrays as they were. Or evaluates all three searches, and
            ' a match in any one of them takes this path.
            If ex.Message.IndexOf("Login failed") <> -1 Or ex.Message.IndexOf("Could not find file") <> -1 _
            Or ex.Message.IndexOf("Not a valid password") <> -1 Then
                lb_RptErr = True
                Exit Sub
            End If
            ' Any other failure is reported through gp_ExceptionHandler, and then each array's
            ' slot 0 falls back to the same defaults as the no-data-file branch.
            gp_ExceptionHandler(ex, False, "Custom Labels Load Error", True)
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
        End Try
    End Sub
    ''' <summary>
    ''' Loads the employee caption and the two other-hours captions. gp_cnGlobal is called before
    ''' the Try, so a failure there is not caught here; it passes to the caller, whose Catch handles
    ''' it when the call comes from gp_FillCustomLabelsArrays.
    ''' </summary>
    Public Sub gp_GetEmployeeCustomLabel()
        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader = Nothing
        cmd = New OleDbCommand
        gp_cnGlobal(True, "")


        Try
            With cmd
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Employee';"
                rs = .ExecuteReader
            End With
            ' Defaults are written before the loop so that a table with no matching rows still
            ' yields the three standard captions. Example: rows (Caption, "Staff") and (OtherHrs1,
            ' "") give "Staff", "Other Hours 1", "Other Hours 2".
            gs_Employee_CusLabels(0) = "Employee"
            gs_Employee_CusLabels(1) = "Other Hours 1"
            gs_Employee_CusLabels(2) = "Other Hours 2"
            While rs.Read
                ' Field names are compared after UCase, so "OtherHrs1" and "OTHERHRS1" both match.
                ' Names not listed are ignored, and when a field appears in more than one row, the
                ' last row read wins.
                Select Case UCase(rs("cFieldName"))
                    Case "CAPTION"
                        ' And evaluates both sides, and & "" turns a DBNull into an empty string,
                        ' so the test rejects null and empty captions without throwing and the
                        ' default is kept instead.
                        If Not IsDBNull(rs("cFieldCaption")) And (rs("cFieldCaption") & "" <> "") Then
                            gs_Employee_CusLabels(0) = rs("cFieldCaption")
                        Else
                            gs_Employee_CusLabels(0) = "Employee"
                        End If
                    Case "OTHERHRS1"
                        If Not IsDBNull(rs("cFieldCaption")) And (rs("cFieldCaption") & "" <> "") Then
                            gs_Employee_CusLabels(1) = rs("cFieldCaption")
                        Else
                            gs_Employee_CusLabels(1) = "Other Hours 1"
                        End If
                    Case "OTHERHRS2"
                        If Not IsDBNull(rs("cFieldCaption")) And (rs("cFieldCaption") & "" <> "") Then
                            gs_Employee_CusLabels(2) = rs("cFieldCaption")
                        Else
                            gs_Employee_CusLabels(2) = "Other Hours 2"
                        End If

                End Select

            End While

        Catch ex As Exception
            ' Any query or read error puts all three defaults back, so a table that was partly
            ' read before the error never leaves a mix of custom and default captions.
            gs_Employee_CusLabels(0) = "Employee"
            gs_Employee_CusLabels(1) = "Other Hours 1"
            gs_Employee_CusLabels(2) = "Other Hours 2"
        Finally
            ' rs stays Nothing when ExecuteReader fails, hence the check. Only the reader and the
            ' command are released here; cnGlobal is left as it is for the next reader.
            If Not (rs Is Nothing) Then rs.Close()

            cmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Loads the client caption with the same pattern as the employee reader, but without calling
    ''' gp_cnGlobal, so it relies on cnGlobal already being usable; otherwise the Catch leaves
    ''' "Client".
    ''' </summary>
    Public Sub gp_GetClientCustomLabel()
        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader = Nothing
        cmd = New OleDbCommand


        Try
            With cmd
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Client';"
                rs = .ExecuteReader
            End With
            gs_Client_CusLabels(0) = "Client"
            While rs.Read
                Select Case UCase(rs("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(rs("cFieldCaption")) And (rs("cFieldCaption") & "" <> "") Then
                            gs_Client_CusLabels(0) = rs("cFieldCaption")
                        Else
                            gs_Client_CusLabels(0) = "Client"
                        End If

                End Select

            End While

        Catch ex As Exception
            gs_Client_CusLabels(0) = "Client"
        Finally
            If Not (rs Is Nothing) Then rs.Close()

            cmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Same pattern for the time-entry caption; the filter value and the default both contain a
    ''' space, "Time Entry".
    ''' </summary>
    Public Sub gp_GetTimeEntryCustomLabel()
        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader = Nothing
        cmd = New OleDbCommand


        Try
            With cmd
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Time Entry';"
                rs = .ExecuteReader
            End With
            gs_TimeEntry_CusLabels(0) = "Time Entry"
            While rs.Read
                Select Case UCase(rs("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(rs("cFieldCaption")) And (rs("cFieldCaption") & "" <> "") Then
                            gs_TimeEntry_CusLabels(0) = rs("cFieldCaption")
                        Else
                            gs_TimeEntry_CusLabels(0) = "Time Entry"
                        End If

                End Select

            End While

        Catch ex As Exception
            gs_TimeEntry_CusLabels(0) = "Time Entry"
        Finally
            If Not (rs Is Nothing) Then rs.Close()

            cmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Same pattern for the budget caption. The array it writes is spelled gs_Budget_Cuslabels,
    ''' with a lower-case l, unlike the other arrays.
    ''' </summary>
    Public Sub gp_GetBudgetCustomLabel()
        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader = Nothing
        cmd = New OleDbCommand


        Try
            With cmd
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Budget';"
                rs = .ExecuteReader
            End With
            gs_Budget_Cuslabels(0) = "Budget"
            While rs.Read
                Select Case UCase(rs("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(rs("cFieldCaption")) And (rs("cFieldCaption") & "" <> "") Then
                            gs_Budget_Cuslabels(0) = rs("cFieldCaption")
                        Else
                            gs_Budget_Cuslabels(0) = "Budget"
                        End If

                End Select

            End While

        Catch ex As Exception
            gs_Budget_Cuslabels(0) = "Budget"
        Finally
            If Not (rs Is Nothing) Then rs.Close()

            cmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Same pattern for the expense-log caption; with no usable CAPTION row, or on any error, slot
    ''' 0 ends as "Expense Log".
    ''' </summary>
    Public Sub gp_GetExpenseLogCustomLabel()
        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader = Nothing
        cmd = New OleDbCommand


        Try
            With cmd
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Expense Log';"
                rs = .ExecuteReader
            End With
            gs_ExpenseLog_CusLabels(0) = "Expense Log"
            While rs.Read
                Select Case UCase(rs("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(rs("cFieldCaption")) And (rs("cFieldCaption") & "" <> "") Then
                            gs_ExpenseLog_CusLabels(0) = rs("cFieldCaption")
                        Else
                            gs_ExpenseLog_CusLabels(0) = "Expense Log"
                        End If

                End Select

            End While

        Catch ex As Exception
            gs_ExpenseLog_CusLabels(0) = "Expense Log"

        Finally
            If Not (rs Is Nothing) Then rs.Close()

            cmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Loads the vendor caption. Like the employee reader, it calls gp_cnGlobal before the Try, so
    ''' an error there propagates to the caller instead of producing the default.
    ''' </summary>
    Public Sub gp_GetVendorCustomLabel()
        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader = Nothing
        cmd = New OleDbCommand
        gp_cnGlobal(True, "")


        Try
            With cmd
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Vendor';"
                rs = .ExecuteReader
            End With
            gs_Vendor_CusLabels(0) = "Vendor"
            While rs.Read
                Select Case UCase(rs("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(rs("cFieldCaption")) And (rs("cFieldCaption") & "" <> "") Then
                            gs_Vendor_CusLabels(0) = rs("cFieldCaption")
                        Else
                            gs_Vendor_CusLabels(0) = "Vendor"
                        End If
                End Select

            End While

        Catch ex As Exception
            gs_Vendor_CusLabels(0) = "Vendor"

        Finally
            If Not (rs Is Nothing) Then rs.Close()

            cmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Same pattern for activity codes. The rows are filtered by 'Activity Code', while the default
    ''' caption written to slot 0 is the shorter "Activity".
    ''' </summary>
    Public Sub gp_GetActivityCodeCustomLabel()
        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader = Nothing
        cmd = New OleDbCommand


        Try
            With cmd
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Activity Code';"
                rs = .ExecuteReader
            End With
            gs_ActivityCode_CusLabels(0) = "Activity"
            While rs.Read
                Select Case UCase(rs("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(rs("cFieldCaption")) And (rs("cFieldCaption") & "" <> "") Then
                            gs_ActivityCode_CusLabels(0) = rs("cFieldCaption")
                        Else
                            gs_ActivityCode_CusLabels(0) = "Activity"
                        End If

                End Select

            End While

        Catch ex As Exception
            gs_ActivityCode_CusLabels(0) = "Activity"

        Finally
            If Not (rs Is Nothing) Then rs.Close()

            cmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Same pattern for expense codes. Rows are filtered by 'Expense Code', while the default
    ''' caption is just "Expense".
    ''' </summary>
    Public Sub gp_GetExpenseCodeCustomLabel()
        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader = Nothing
        cmd = New OleDbCommand


        Try
            With cmd
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Expense Code';"
                rs = .ExecuteReader
            End With
            gs_ExpenseCode_CusLabels(0) = "Expense"
            While rs.Read
                Select Case UCase(rs("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(rs("cFieldCaption")) And (rs("cFieldCaption") & "" <> "") Then
                            gs_ExpenseCode_CusLabels(0) = rs("cFieldCaption")
                        Else
                            gs_ExpenseCode_CusLabels(0) = "Expense"
                        End If


                End Select

            End While

        Catch ex As Exception
            gs_ExpenseCode_CusLabels(0) = "Expense"

        Finally
            If Not (rs Is Nothing) Then rs.Close()

            cmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Same pattern for the project caption; an empty or null CAPTION value restores "Project"
    ''' rather than clearing the label.
    ''' </summary>
    Public Sub gp_GetProjectCustomLabel()
        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader = Nothing
        cmd = New OleDbCommand


        Try
            With cmd
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Project';"
                rs = .ExecuteReader
            End With
            gs_Project_CusLabels(0) = "Project"
            While rs.Read
                Select Case UCase(rs("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(rs("cFieldCaption")) And (rs("cFieldCaption") & "" <> "") Then
                            gs_Project_CusLabels(0) = rs("cFieldCaption")
                        Else
                            gs_Project_CusLabels(0) = "Project"
                        End If
                End Select

            End While

        Catch ex As Exception
            gs_Project_CusLabels(0) = "Project"

        Finally
            If Not (rs Is Nothing) Then rs.Close()

            cmd.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Loads the company caption into slot 0 of the four-slot company array, defaulting to
    ''' "Company" when no usable row exists or the query fails.
    ''' </summary>
    Public Sub gp_GetCompanyCustomLabel()
        Dim cmd As OleDbCommand
        Dim rs As OleDbDataReader = Nothing
        cmd = New OleDbCommand


        Try
            With cmd
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT cFieldName,cFieldCaption FROM CustomLabel WHERE cTableName = 'Company';"
                rs = .ExecuteReader
            End With
            gs_Company_CusLabels(0) = "Company"
            While rs.Read
                Select Case UCase(rs("cFieldName"))
                    Case "CAPTION"
                        If Not IsDBNull(rs("cFieldCaption")) And (rs("cFieldCaption") & "" <> "") Then
                            gs_Company_CusLabels(0) = rs("cFieldCaption")
                        Else
                            gs_Company_CusLabels(0) = "Company"
                        End If
                End Select

            End While

        Catch ex As Exception
            gs_Company_CusLabels(0) = "Company"

        Finally
            If Not (rs Is Nothing) Then rs.Close()

            cmd.Dispose()
        End Try

    End Sub

End Module
