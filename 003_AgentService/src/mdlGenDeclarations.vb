Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Holds the process-wide state that the routines below share: connections, paths, provider choice,
''' company details and the report formula arrays. It also holds helpers that read settings, check
''' the database version and encrypt stored passwords.
''' </summary>
Module mdlGenDeclarations
    ''' <summary>
    ''' Shared connection used by gf_ExecuteQueryScalar, gf_checkversion and gf_CheckVersionSQL.
    ''' Open and close it through gp_cnGlobal so nested users keep the reference count in step.
    ''' gf_checkversion may replace this instance after a failure, so don't hold on to the
    ''' reference.
    ''' </summary>
    Public cnGlobal As New OleDbConnection
    Public gs_ConnectString As String
    Public gs_AgentDir As String
    ''' <summary>
    ''' gp_cnGlobal(True) adds one and gp_cnGlobal(False) subtracts one. The connection is closed
    ''' only when the count would drop from 1.
    ''' </summary>
    Public Num_of_open_Cn As Int16 ' To Keep Count # open connections
    Public fv_lastQueryTime
    Public gs_txtNotifyMinutes As String
    Public gs_Monitor As String
    ''' <summary>
    ''' Connection to the database holding AGSTable. gp_WritetoReg and gf_GetRegSetting open it on
    ''' demand and leave it open, so its ConnectionString must be set before either is called.
    ''' </summary>
    Public conAG As New OleDbConnection
    Public gi_TimerinProgress As Boolean = False
    Public gb_FLRunAt As String = "FALSE"
    Public gb_RunAt As Boolean = False
    Public gb_AfterLoad As Boolean = True
    ''' <summary>
    ''' Compared case-insensitively with "SQL" in gf_CheckValidDB; any other value takes the Jet
    ''' file-database branch.
    ''' </summary>
    Public gs_DataProvider As String = "JET"
    Public gs_CCMgr As Boolean = True
    Public daValues As OleDbDataAdapter
    Public dsValues As DataSet
    Public gs_NotifyMinutes As String
    Public gs_RunAtTime As String
    Public gs_LastTmrProcCall As String
    Public gi_IsCurrentReport As Short ' 0 = Current, 1 = Ad-Hoc
    Public gs_WeekDay As String
    Public Weekly_AgentMsg As DataTable
    Public Daily_AgentMsg As DataTable
    Public gb_SendAutoEmail As Boolean
    Public fi_InProcess As Short  ' to eliminate timer_tick when running manually
    Public gs_ReportDir As String
    Public gs_CoPhone As String
    Public gs_CoFax As String
    Public gs_CoName As String
    Public gs_CoCity As String
    Public gs_CoState As String
    Public gs_CoZip As String
    ''' <summary>
    ''' Set as a side effect of gf_getSecuritySettings for module 0, to the decrypted part of the
    ''' settings text before the first "|".
    ''' </summary>
    Public strFirstBit As String

    Public gs_DBDir As String
    Public gs_DBpwd As String
    Public gs_Password As String
    Public gs_TempPassword As String
    Public gs_TempUserID As String
    Public iCounter As Integer
    Public gs_DefaultGENVAC As String = "GEN:VAC"
    Public gs_DefaultGENSICK As String = "GEN:SICK"
    Public gs_DefaultGENHOL As String = "GEN:HOL"
    Public gs_DefaultGENCOMP As String = "GEN:COMP"
    Public gs_CoAddress2 As String = ""
    Public gs_CoAddress As String = ""
    Public gs_InitialCatalog As String    'sql database select
    Public gs_ServerName As String 'sql database server select
    Public gs_DBUserid As String
    Public gs_DbPassword As String
    Public gs_DBAPpwd As String = "admin"
    Public gs_ConnectAgent As String
    Public dAdapter_Report As OleDbDataAdapter = New OleDbDataAdapter
    Public l_dtSet_Report As DataSet = New DataSet
    'Using Report declarations in reports

    'Report Private Declarations
    Public gs_UserID As String = "SUPERVISOR"


    'Printer Dialog
    Public PrtDialog As New PrintDialog    ' Make a PrintDialog control.
    Public fl_RunAt As Boolean = False

    ''' <summary>
    ''' Trimmed database path from the latest gf_CheckValidDB call; ff_CheckPassword also reads it
    ''' when it rebuilds the connection string.
    ''' </summary>
    Public ls_TempDBDir As String
    Public gi_PrintFormulasLoaded As Boolean = False
    Public gi_ReturnStatus As Short
    Public gs_versionNum As String
    ''' <summary>
    ''' Parallel arrays with slots 0 to 100: the name at index i pairs with the value at the same
    ''' index. fp_LoadCustomLabelArrays fills slots 0 to 24 and leaves the rest as Nothing.
    ''' </summary>
    Public gs_FormulaName(100) As String
    Public gs_FormulaValue(100) As String

    ''' <summary>
    ''' Runs a query and returns the first column of the first row as text. With no pCN it borrows
    ''' cnGlobal through gp_cnGlobal and releases it in Finally, so the reference count stays
    ''' balanced even on error. Blank SQL and DBNull give "", while an exception gives Nothing,
    ''' which lets callers tell a failure apart from an empty value.
    ''' </summary>
    Public Function gf_ExecuteQueryScalar(ByVal pString As String, Optional ByRef pCN As OleDbConnection = Nothing) As String

        Dim lb_ReleaseCn As Boolean = False
        Try
            gf_ExecuteQueryScalar = ""
            ' Leaves before touching any connection, so a blank query never opens cnGlobal and
            ' lb_ReleaseCn stays False.
            If pString.Trim = "" Then Exit Function
            If pCN Is Nothing Then
                ' lb_ReleaseCn records that this call took a reference, so Finally releases only
                ' what it acquired and never closes a caller's pCN.
                gp_cnGlobal(True)
                lb_ReleaseCn = True
            End If

            Dim lc_command As New OleDbCommand

            With lc_command
                If pCN Is Nothing Then
                    .Connection = cnGlobal
                Else
                    .Connection = pCN
                End If

                .CommandType = CommandType.Text
                ' Allows 90 seconds before the provider abandons the command.
                .CommandTimeout = 90
                .CommandText = pString
            End With

            ' With no rows ExecuteScalar gives Nothing, and ToString on it throws, so the Catch
            ' returns Nothing rather than "".
            Dim lv_Result = lc_command.ExecuteScalar
            If lv_Result Is DBNull.Value Then
                gf_ExecuteQueryScalar = ""
            Else
                gf_ExecuteQueryScalar = lv_Result.ToString
            End If
            lc_command = Nothing
        Catch ex As Exception
            gf_ExecuteQueryScalar = Nothing
        Finally
            If lb_ReleaseCn Then gp_cnGlobal(False)
        End Try
    End Function

    ''' <summary>
    ''' Loads the company name, address lines, city, state, fax and phone into the gs_Co globals;
    ''' gs_CoZip is not assigned here. All rows of Company are read, so with several rows the last
    ''' one wins. Errors are swallowed, leaving the globals with whatever was set before the
    ''' failure.
    ''' </summary>
    Public Sub gp_GetCompanyInfo(ByRef connRpt As OleDbConnection)
        Dim lcmd_listCompany As New OleDbCommand("SELECT * FROM Company;", connRpt)
        Dim lrd_CompanyInfo As OleDbDataReader = Nothing

        Try
            ' Opens connRpt only if needed. Because the reader uses CloseConnection, closing it in
            ' Finally also closes connRpt, even when the caller had opened it.
            If connRpt.State <> ConnectionState.Open Then connRpt.Open()

            lrd_CompanyInfo = lcmd_listCompany.ExecuteReader(CommandBehavior.CloseConnection)

            Do While lrd_CompanyInfo.Read
                ' Concatenating with "" turns a DBNull column into an empty string instead of
                ' throwing.
                gs_CoName = lrd_CompanyInfo("CoName") & ""
                gs_CoAddress = lrd_CompanyInfo("CoAddress") & ""
                gs_CoAddress2 = lrd_CompanyInfo("CoAddress2") & ""
                gs_CoCity = lrd_CompanyInfo("CoCity") & ""
                gs_CoState = lrd_CompanyInfo("CoState") & ""
                gs_CoFax = lrd_CompanyInfo("CoFax") & ""
                gs_CoPhone = lrd_CompanyInfo("CoPhone") & ""
            Loop

            Return

        Catch ex As Exception
            Return

        Finally
            If lrd_CompanyInfo IsNot Nothing AndAlso Not lrd_CompanyInfo.IsClosed Then
                lrd_CompanyInfo.Close()
                lrd_CompanyInfo = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Formats by length only. Ten characters such as "5551234567" become PrefixText &amp; "(555)
    ''' 123-4567", and seven such as "1234567" become PrefixText &amp; "123-4567". Any other length
    ''' is returned unchanged without the prefix, an empty input returns "", and non-digit
    ''' characters are kept as they are.
    ''' </summary>
    Friend Function FormatPhoneNumber(ByVal ls_PhoneNumber As String, ByVal PrefixText As String) As String
        'When a phone number or fax is entered into the company setup screen the screen automatically formats the input into a legible 10 digit number with this function.
        FormatPhoneNumber = ""

        'Start error checking
        'Added On Error Resume Next to prevent "Object reference not set" Exception - Startup screen crash because of PhoneNumber preference in company setup screen
        On Error Resume Next
        'End error checking

        If ls_PhoneNumber = "" Then
            Exit Function
        End If

        If ls_PhoneNumber.Length = 10 Then ' Reformat the phone number if it has 10 digits.
            ls_PhoneNumber = PrefixText & "(" & Microsoft.VisualBasic.Left(ls_PhoneNumber, 3) & ") " & Mid(ls_PhoneNumber, 4, 3) & "-" & Microsoft.VisualBasic.Right(ls_PhoneNumber, 4)
        ElseIf ls_PhoneNumber.Length = 7 Then 'Reformat the phone number if it has 7 digits.
            ls_PhoneNumber = PrefixText & Microsoft.VisualBasic.Left(ls_PhoneNumber, 3) & "-" & Microsoft.VisualBasic.Right(ls_PhoneNumber, 4)
        End If

        Return ls_PhoneNumber
    End Function

    ''' <summary>
    ''' Fills the report formula arrays with 25 name/value pairs built from the custom label arrays.
    ''' For example, LABEL_PROJECT_BALANCE is the first project label plus " Balance", so "Job"
    ''' gives "Job Balance". Index 0 of each label array is used, except that the two company
    ''' entries use indices 1 and 2. The label arrays must already hold their values, and
    ''' gi_PrintFormulasLoaded marks the formula arrays as filled.
    ''' </summary>
    Friend Sub fp_LoadCustomLabelArrays()

        ' i advances by one after each pair, so adding or moving an entry shifts every later
        ' index. Names and values stay matched because both use the same i.
        Dim i As Short = 0

        gs_FormulaName(i) = "LABEL_ACTIVITY_ID"
        gs_FormulaValue(i) = gs_ActivityCode_CusLabels(0) & " " & "ID"
        i = i + 1

        gs_FormulaName(i) = "LABEL_CLIENT"
        gs_FormulaValue(i) = gs_Client_CusLabels(0)
        i = i + 1

        gs_FormulaName(i) = "LABEL_CLIENT_ID"
        gs_FormulaValue(i) = gs_Client_CusLabels(0) & " " & "ID"
        i = i + 1

        gs_FormulaName(i) = "LABEL_CLIENT_BALANCE"
        gs_FormulaValue(i) = gs_Client_CusLabels(0) & " " & "Balance"
        i = i + 1

        gs_FormulaName(i) = "LABEL_CLIENT_INFORMATION"
        gs_FormulaValue(i) = gs_Client_CusLabels(0) & " " & "Information"
        i = i + 1

        gs_FormulaName(i) = "LABEL_CLIENTID"
        gs_FormulaValue(i) = gs_Client_CusLabels(0) & " " & "ID"
        i = i + 1

        gs_FormulaName(i) = "LABEL_EXPID"
        gs_FormulaValue(i) = gs_ExpenseCode_CusLabels(0) & " " & "ID"
        i = i + 1

        gs_FormulaName(i) = "LABEL_PROJECT"
        gs_FormulaValue(i) = gs_Project_CusLabels(0)
        i = i + 1

        gs_FormulaName(i) = "LABEL_PROJECT_BALANCE"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " " & "Balance"
        i = i + 1

        gs_FormulaName(i) = "LABEL_PROJECT_INFORMATION"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " " & "Information"
        i = i + 1

        gs_FormulaName(i) = "LABEL_PROJECTID"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " " & "ID"
        i = i + 1

        gs_FormulaName(i) = "LABEL_PROJECT_ID_H"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " " & "ID"
        i = i + 1

        gs_FormulaName(i) = "LABEL_PROJECT_MANAGER"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " " & "Manager"
        i = i + 1

        gs_FormulaName(i) = "LABEL_PROJECT_NAME"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " " & "Name"
        i = i + 1

        gs_FormulaName(i) = "LABEL_PROJECT_NAME_AND_ADDRESS"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " " & "Name and Address"
        i = i + 1

        gs_FormulaName(i) = "LABEL_PROJECT_NAME_H"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " " & "Name"
        i = i + 1

        gs_FormulaName(i) = "LABEL_PROJECT_PHASE"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " " & "Phase"
        i = i + 1

        gs_FormulaName(i) = "LABEL_PROJECT_CITY"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " " & "City"
        i = i + 1

        gs_FormulaName(i) = "LABEL_EMPLOYEE"
        gs_FormulaValue(i) = gs_Employee_CusLabels(0)
        i = i + 1


        gs_FormulaName(i) = "LABEL_EMPLOYEE_NAME"
        gs_FormulaValue(i) = gs_Employee_CusLabels(0) & " " & "Name"
        i = i + 1

        gs_FormulaName(i) = "LABEL_EMPLOYEE_NAME_ADDRESS"
        gs_FormulaValue(i) = gs_Employee_CusLabels(0) & " " & "Name and Address"
        i = i + 1

        gs_FormulaName(i) = "LABEL_EMPLOYEE_TITLE"
        gs_FormulaValue(i) = gs_Employee_CusLabels(0) & " " & "Title"
        i = i + 1

        gs_FormulaName(i) = "LABEL_EMPLOYEEID"
        gs_FormulaValue(i) = gs_Employee_CusLabels(0) & " " & "ID"
        i = i + 1

        gs_FormulaName(i) = "LABEL_COMPANY_MST"
        gs_FormulaValue(i) = gs_Company_CusLabels(1)
        i = i + 1

        gs_FormulaName(i) = "LABEL_COMPANY_MET"
        gs_FormulaValue(i) = gs_Company_CusLabels(2)
        i = i + 1

        gi_PrintFormulasLoaded = True

    End Sub
    ''' <summary>
    ''' Upserts a name/value pair into AGSTable over conAG, with a count query choosing between
    ''' UPDATE and INSERT. OleDb binds ? placeholders by position, so parameters must be added in
    ''' the order the ? marks appear; the names passed to AddWithValue don't matter. Any failure is
    ''' swallowed and nothing is reported to the caller.
    ''' </summary>
    Public Sub gp_WritetoReg(ByVal sParamName As String, ByVal sParamValue As String)

        Dim lcmd_WriteCmd As OleDbCommand
        Dim li_count As Byte
        Dim ls_SQL As String


        Try
            lcmd_WriteCmd = New OleDbCommand("", conAG)

            If conAG.State <> ConnectionState.Open Then
                conAG.Open()
            End If
            ls_SQL = "Select Count(*) FROM AGSTable Where [ParamName]=?;"
            lcmd_WriteCmd.CommandText = ls_SQL
            lcmd_WriteCmd.Parameters.AddWithValue("@ParamName", sParamName & "")
            ' The count is converted to a Byte, and a non-zero count is treated as True and
            ' selects the UPDATE.
            li_count = lcmd_WriteCmd.ExecuteScalar

            ' Clears the lookup parameter so the second statement starts with an empty parameter
            ' list.
            lcmd_WriteCmd.Parameters.Clear()
            If li_count Then 'if exists
                ls_SQL = "Update AGSTable Set [ParamValue] = ? "
                ls_SQL = ls_SQL & "Where [ParamName]=?"
                ' gf_CleanString trims the value and doubles each quote, then the Replace
                ' collapses "''" back to "'", so "  a'b " is stored as "a'b". The INSERT branch
                ' stores the raw value instead, untrimmed.
                lcmd_WriteCmd.Parameters.AddWithValue("@ParamValue", gf_CleanString(sParamValue).Replace("''", "'"))
                lcmd_WriteCmd.Parameters.AddWithValue("@ParamName", sParamName & "")
            Else 'if does not exist
                ls_SQL = "Insert into AGSTable (ParamName, ParamValue) Values (?, ?)"
                lcmd_WriteCmd.Parameters.AddWithValue("@ParamName", sParamName & "")
                lcmd_WriteCmd.Parameters.AddWithValue("@ParamValue", sParamValue & "")
            End If

            lcmd_WriteCmd.CommandText = ls_SQL
            lcmd_WriteCmd.ExecuteNonQuery()
        Catch ex As Exception
            Exit Sub
        End Try

        Return

    End Sub
    ''' <summary>
    ''' Prepares text for a quoted SQL literal: it trims the text, doubles each single quote
    ''' ("O'Brien" gives "O''Brien") and maps the literal "_Add New ..." to "". Because strInput is
    ''' ByRef, a caller's variable is rewritten to the cleaned value. Nothing or blank input returns
    ''' "" and leaves the variable as it was.
    ''' </summary>
    Public Function gf_CleanString(ByRef strInput As String) As String
        If strInput Is Nothing Then Return ""
        If strInput.Trim = "" Then Return ""

        Try
            strInput = strInput.Trim
            If strInput = "_Add New ..." Then
                strInput = ""
            Else
                strInput = strInput.Replace("'", "''")
            End If

            Return strInput
        Catch ex As Exception
            gf_CleanString = strInput
        End Try

    End Function
    ''' <summary>
    ''' Reads ParamValue for sParamName from AGSTable over conAG. It falls back to defVal when the
    ''' row is missing, the value is null or empty, or any error occurs. The name is embedded as a
    ''' quoted literal after gf_CleanString doubles its quotes; since sParamName is ByVal, only the
    ''' local copy changes.
    ''' </summary>
    Public Function gf_GetRegSetting(ByVal sParamName As String, Optional ByVal defVal As String = "") As String

        Dim lcmd_ReadCmd As OleDbCommand
        Dim lv_ReadStr As String

        Try

            lcmd_ReadCmd = New OleDbCommand("", conAG)
            Dim ls_SQL As String = "Select ParamValue From AGSTable Where ParamName='" & gf_CleanString(sParamName) & "'"
            lcmd_ReadCmd.CommandText = ls_SQL

            If conAG.State <> ConnectionState.Open Then
                conAG.Open()
            End If

            ' Appending "" turns a missing row (Nothing) or DBNull into "", so the IsDBNull test
            ' never fires and the empty-string test alone selects defVal.
            lv_ReadStr = CStr(lcmd_ReadCmd.ExecuteScalar & "")
            If Not IsDBNull(lv_ReadStr) And lv_ReadStr <> "" Then
                Return lv_ReadStr
            Else
                Return defVal
            End If

        Catch ex As Exception
            Return defVal
        End Try

    End Function

    ''' <summary>
    ''' Reference-counted open and close of cnGlobal; every gp_cnGlobal(True) must be matched by one
    ''' gp_cnGlobal(False). Example: two nested callers open it, so the count is 2. The first
    ''' release drops it to 1 and leaves the connection open, and the second closes it and resets
    ''' the count to 0.
    ''' </summary>
    Public Sub gp_cnGlobal(ByRef OpenCnFlag As Boolean, Optional ByVal ConnectString As String = "")
        Try
            If OpenCnFlag Then
                With cnGlobal
                    ' Only a closed connection gets a new connection string, so changing
                    ' gs_ConnectString has no effect while any holder keeps it open.
                    If .State = ConnectionState.Closed Then
                        .ConnectionString = gs_ConnectString
                        .Open()
                    End If
                End With
                Num_of_open_Cn = Num_of_open_Cn + 1
            Else
                ' If something else already closed the connection, the count is reset to 0 rather
                ' than decremented, so it can't drift below zero.
                If cnGlobal.State = ConnectionState.Closed Then
                    Num_of_open_Cn = 0
                Else
                    If Num_of_open_Cn > 1 Then
                        Num_of_open_Cn = Num_of_open_Cn - 1
                    Else
                        cnGlobal.Close()
                        Num_of_open_Cn = 0
                    End If
                End If
            End If
        Catch ex As Exception
            ' On failure the connection is closed regardless of the count, and the count itself is
            ' left unchanged.
            If cnGlobal.State = ConnectionState.Closed Then
            Else
                cnGlobal.Close()
            End If
        Finally

        End Try
    End Sub
    ' Daily, 16 Nov 98, modified to check specific day flag properly
    ' Daily, 6 Dec 98, modified to process Sunday
    Private Function fp_CheckDailyDay(ByVal li_DayofWeek As String, ByRef lrd_TCQuery As OleDbDataReader, ByVal lv_endDate As Date) As Date
        ' Returns lv_endDate with its time removed, or the day before when the reader's flag
        ' column for li_DayofWeek (1 = Sunday through 7 = Saturday) is 0. For example, a Sunday
        ' end date at 10:30 with wdsunday = 0 returns the preceding Saturday at midnight. It steps
        ' back one day at most, even if that day's flag is also 0. The time is dropped by
        ' formatting to a short date string and parsing it back, both in the current culture.
        fp_CheckDailyDay = CDate(FormatDateTime(System.DateTime.FromOADate(lv_endDate.ToOADate), DateFormat.ShortDate))
        ' The reader must already be positioned on a row, because each check reads a column from
        ' the current record.
        If li_DayofWeek = 1 And lrd_TCQuery.Item("wdsunday") = 0 Then fp_CheckDailyDay = CDate(FormatDateTime(System.DateTime.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate))
        If li_DayofWeek = 2 And lrd_TCQuery.Item("wdmonday") = 0 Then fp_CheckDailyDay = CDate(FormatDateTime(System.DateTime.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate))
        If li_DayofWeek = 3 And lrd_TCQuery.Item("wdtuesday") = 0 Then fp_CheckDailyDay = CDate(FormatDateTime(System.DateTime.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate))
        If li_DayofWeek = 4 And lrd_TCQuery.Item("wdwednesday") = 0 Then fp_CheckDailyDay = CDate(FormatDateTime(System.DateTime.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate))
        If li_DayofWeek = 5 And lrd_TCQuery.Item("wdthursday") = 0 Then fp_CheckDailyDay = CDate(FormatDateTime(System.DateTime.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate))
        If li_DayofWeek = 6 And lrd_TCQuery.Item("wdfriday") = 0 Then fp_CheckDailyDay = CDate(FormatDateTime(System.DateTime.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate))
        If li_DayofWeek = 7 And lrd_TCQuery.Item("wdsaturday") = 0 Then fp_CheckDailyDay = CDate(FormatDateTime(System.DateTime.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate))
    End Function

    ''' <summary>
    ''' Reads the value named KeyValue under the subkey keybuffer of HKEY_USERS. A missing subkey
    ''' returns "", but a missing value makes GetValue return Nothing, which is passed back as
    ''' Nothing. Non-string values are converted to text implicitly under Option Strict Off.
    ''' </summary>
    Public Function gf_GetDBfromReg(ByRef keybuffer As String, ByRef KeyValue As String) As String
        '*******************************************************************<Definition >**********
        'Function Name:   gf_GetDBfromReg()
        'Description:     The function returns the pwd or db directory (KeyValue) from the specified registry keybuffer
        'Parameters :     Input And Output
        '                 sKeyBuffer      String 
        'Returns:         The registry value, or an empty string
        ''*******************************************************************</Definition >**********
        Dim skeybuffer As String
        Dim keybuf As RegistryKey
        Dim regValue As String

        skeybuffer = keybuffer
        keybuf = Registry.Users.OpenSubKey(skeybuffer)
        If keybuf Is Nothing Then
            gf_GetDBfromReg = ""
            Exit Function
        End If
        regValue = keybuf.GetValue(KeyValue)

        If Not keybuf Is Nothing Then
            keybuf.Close()
        End If
        gf_GetDBfromReg = regValue

    End Function
    ''' <summary>
    ''' Builds month/day/year without zero padding, so the fifth of March gives "3/5/" followed by
    ''' the four-digit year, whatever the current culture. The fixed fallback is used only if an
    ''' error is raised.
    ''' </summary>
    Public Function MakeUSDATE(ByVal inDate As Date) As String
        'Make date string m/d/yyyy from a date type variable
        On Error Resume Next
        MakeUSDATE = CStr(inDate.Month) & "/" & CStr(inDate.Day) & "/" & CStr(inDate.Year)
        If Err.Number Then MakeUSDATE = "01/01/1000"
    End Function
    ''' <summary>
    ''' Reads a value from BQSTable on conn and returns it trimmed, or "" when no row matches or
    ''' anything fails, since On Error Resume Next lets each step continue. The lookup name is
    ''' AppName &amp; "_" &amp; KeyName, so "Reports" and "Dir" give "Reports_Dir". KeyName
    ''' BQDBPASSWORD (exact case) or an empty AppName uses KeyName alone.
    ''' </summary>
    Public Function gf_GetSettings(ByVal conn As OleDbConnection, ByRef AppName As String, ByRef KeyName As String) As String
        Dim ls_SqlString As String
        Dim ls_ParamName As String
        Dim lc_GetValue As OleDbCommand

        On Error Resume Next

        Dim lb_CloseCn As Boolean = False
        'open the database if it is not opened
        If conn.State = ConnectionState.Closed Then
            ' When conn is closed, this takes a reference on cnGlobal, opened with
            ' gs_ConnectString rather than conn's string, and the next step opens conn itself.
            ' Both are released at the end only when this call opened them.
            gp_cnGlobal(True, conn.ConnectionString)
            lb_CloseCn = True
        End If


        If KeyName = "BQDBPASSWORD" Or AppName = "" Then
            ls_ParamName = KeyName
        Else
            ls_ParamName = AppName & "_" & KeyName
        End If
        ls_SqlString = "SELECT ParamValue FROM BQSTable WHERE ParamName = ?"

        If conn.State <> ConnectionState.Open Then conn.Open()
        ' create new command
        lc_GetValue = New OleDbCommand(ls_SqlString, conn)
        lc_GetValue.Parameters.AddWithValue("@ParamName", ls_ParamName & "")
        ls_SqlString = CStr(lc_GetValue.ExecuteScalar & "") 'make it empty if nothing

        lc_GetValue.Dispose()

        If lb_CloseCn Then
            gp_cnGlobal(False)
            conn.Close()
        End If

        ' return value
        Return ls_SqlString.Trim

    End Function
    ''' <summary>
    ''' Encrypts with gf_crypt and checks that decrypting gives back the input, trying up to 101
    ''' times. Each attempt starts from a new random seed, so a failed round trip can succeed on a
    ''' later pass. One such failure is Hex writing a byte below 16 as a single digit, which shifts
    ''' the two-digit pairs the decryptor reads. If no attempt matches, the last ciphertext is
    ''' returned anyway.
    ''' </summary>
    Public Function DoEncrypt(ByVal StringPassed As String) As String

        Dim lv_count As Integer
        Dim lv_crypted As String
        Dim lv_uncrypted As String

        If StringPassed Is Nothing Then StringPassed = ""

        lv_crypted = ""
        lv_uncrypted = ""

        For lv_count = 0 To 100
            lv_crypted = CStr(gf_crypt("E", "BRINOMEX", StringPassed))
            ' Chr(0) characters are removed from both the ciphertext and its decryption before
            ' they are compared.
            lv_crypted = lv_crypted.Replace(Chr(0), "")

            lv_uncrypted = CStr(gf_crypt("D", "BRINOMEX", lv_crypted))
            lv_uncrypted = lv_uncrypted.Replace(Chr(0), "")

            If lv_uncrypted = StringPassed Then
                Exit For
            End If
        Next

        Return lv_crypted

    End Function
    ''' <summary>
    ''' Decrypts StringPassed once per pass and returns that text. Decryption has no random element,
    ''' so lv_decrypted is the same on every pass. The loop re-encrypts it and stops once decrypting
    ''' the new ciphertext reproduces it, so the returned value doesn't depend on how many passes
    ''' ran. Nothing input is treated as "".
    ''' </summary>
    Public Function DoDecrypt(ByVal StringPassed As String) As String

        Dim lv_count As Integer
        Dim lv_crypted As String
        Dim lv_decrypted As String

        If StringPassed Is Nothing Then StringPassed = ""

        lv_crypted = ""
        lv_decrypted = ""

        For lv_count = 0 To 100
            lv_decrypted = CStr(gf_crypt("D", "BRINOMEX", StringPassed))
            lv_decrypted = lv_decrypted.Replace(Chr(0), "")

            lv_crypted = CStr(gf_crypt("E", "BRINOMEX", lv_decrypted))
            lv_crypted = lv_crypted.Replace(Chr(0), "")

            If lv_decrypted = gf_crypt("D", "BRINOMEX", lv_crypted) Then
                Exit For
            End If

        Next

        Return lv_decrypted

    End Function

    ''' <summary>
    ''' Reversible character cipher with a key that cycles over the text. Encryption picks a random
    ''' seed LastCh and writes it as hex. For each character it computes (code + LastCh) Mod 255,
    ''' XORs that with the next key character and appends the result as hex; the result becomes
    ''' LastCh for the next character, chaining the string to the seed. Decryption reads the seed
    ''' back and undoes each step in order. The return type is Object, so callers wrap it in CStr.
    ''' </summary>
    Public Function gf_crypt(ByVal Action As String, ByVal Key As String, ByVal Src As String)

        Dim Fi As Short                   ' Dim holders For fcn's
        Dim Ki As Short
        Dim Ksize As Short
        Dim Tmp As String
        Dim EnCh As Short
        Dim DeCh As Short
        Dim LastCh As Short               ' Get the last encrypted character to rotate on the fly!

        Tmp = ""                             ' Blank out temp location
        Ksize = Key.Length                          ' get the length of the key to iterate through it

        If Action = "E" Then
            '// We need to encrypt the text
            '
            '       Start Encryption Algorithm
            '     - Rotate each character of text as defined by the
            '       next offset in the key
            '     - Cycle through key for each character of both
            '       Source text and key.
            '     - Assure that no mathmatical overflows occur
            '     - Assure that the output is ASCII so it can be read
            '       into a VB script.

            Call Randomize()
            ' Seed the character scramble by a random character
            LastCh = Rnd() * 10000 Mod 255 + 1
            ' The seed is written first so decryption can recover it, and the decrypt side reads
            ' it as exactly two hex digits.
            Tmp = Hex(LastCh)
            For Fi = 1 To Len(Src)
                ' Encrypt all the characters in the Src title
                EnCh = (Asc(Mid(Src, Fi, 1)) + LastCh) Mod 255

                ' Ki starts at 0, so the first character uses key character 1, and the index wraps
                ' back to 1 after Ksize.
                If Ki < Ksize Then
                    ' Get the current key character
                    Ki = Ki + 1
                Else
                    Ki = 1
                    ' Go back to the first Key character
                End If
                ' Throw in Key to increae variance
                EnCh = EnCh Xor Asc(Mid(Key, Ki, 1))
                ' Example: with seed 32, source character "A" (65) and a key character of code 3,
                ' (65 + 32) Mod 255 = 97 and 97 Xor 3 = 98. That is appended as "62", and 98
                ' becomes the next LastCh.
                Tmp = Tmp & Hex(EnCh)

                ' Increment to next character for encryption
                LastCh = EnCh
            Next
        ElseIf Action = "D" Then
            '// We need to decrypt the text
            '
            '     Start Decryption Algorithm
            '     - Process text pairs of numbers to make a character
            '     - Assure that correct characters are used in the
            '       key cycle even if the src text length is short.
            '     - Assure that no mathmatical overflows occur
            '     - Re-scramble each decrypted character

            ' Get the previous LastCh used for Scrambling
            LastCh = Val("&H" & Left(Src, 2))

            ' Starts at position 3 to skip the seed and steps over two hex digits per character.
            For Fi = 3 To Len(Src) Step 2
                ' Process text pairs of numbers.
                ' Must step by 2 to skip past same strings
                ' Get the encrypted character (1 pair)
                EnCh = CShort(Val("&H" & Trim(Mid(Src, Fi, 2))))

                If Ki < Ksize Then
                    Ki = Ki + 1

                Else
                    Ki = 1
                End If

                DeCh = EnCh Xor Asc(Mid(Key, Ki, 1))
                ' Undoes the Mod 255: a value not above LastCh must have wrapped, so 255 is added
                ' back. Continuing the example, 98 Xor 3 = 97, which is above 32, so 97 - 32 = 65
                ' gives "A" again.
                If DeCh <= LastCh Then
                    ' Remove the Random number offset
                    DeCh = 255 + DeCh - LastCh
                Else
                    DeCh = DeCh - LastCh
                End If
                Tmp = Tmp & Chr(DeCh)
                ' Chains on the encrypted value, matching the encrypt side, which also carried the
                ' post-XOR value forward.
                LastCh = EnCh
            Next
        End If

        Return Tmp

    End Function
    ''' <summary>
    ''' Looks up the Settings text for a module and employee in SecurityTable on its own connection.
    ''' When nothing is stored, it falls back to gf_getDefaultSecuritySettings with "S" for the
    ''' SUPERVISOR id (trimmed, any case) and "H" for anyone else. The text goes to strResult and
    ''' errors to strErrMsg. The connection is opened before the Try, so a failure to connect
    ''' propagates to the caller instead of returning DBError.
    ''' </summary>
    Public Function gf_getSecuritySettings(ByVal moduleID As Integer, ByVal EmpID As String, ByRef strResult As String, ByRef strErrMsg As String, Optional ByVal ConnectString As String = "") As Integer

        Dim lcmd_SecuritySettings As OleDbCommand = Nothing
        Dim lcn_Agent As OleDbConnection
        Dim ls_sql As String
        Dim strTemp As String

        ls_sql = "SELECT Settings FROM SecurityTable WHERE ModuleID="
        ' moduleID is an Integer and is concatenated directly, while the employee id is passed as
        ' the ? parameter.
        ls_sql += CStr(moduleID)
        ls_sql += " AND EmployeeID=?;"

        If ConnectString = "" Then
            ConnectString = gs_ConnectString
        End If

        lcn_Agent = New OleDbConnection

        With lcn_Agent
            .ConnectionString = ConnectString
            .Open()
        End With

        Try

            lcmd_SecuritySettings = New OleDbCommand(ls_sql, lcn_Agent)
            lcmd_SecuritySettings.Parameters.AddWithValue("@EmployeeID", EmpID & "")

            strResult = lcmd_SecuritySettings.ExecuteScalar()

            If strResult Is Nothing Then strResult = ""

            If strResult <> "" Then ' pwd found
                ' CIAB User - decrypt

                If moduleID = 0 Then

                    ' For module 0, the text before the first "|" is decrypted and the rest,
                    ' including the "|", is kept as it is, so "<cipher>|rest" becomes the
                    ' decrypted text followed by "|rest". A value without "|" makes IndexOf return
                    ' -1, Substring throws, and the call returns DBError.
                    strFirstBit = strResult.Substring(0, strResult.IndexOf("|"))

                    strTemp = strResult.Remove(0, strResult.IndexOf("|"))

                    strFirstBit = DoDecrypt(strFirstBit)
                    strResult = strFirstBit.Trim & strTemp.Trim
                End If

            Else

                ' no pwd found - check if supervisor
                If EmpID.Trim.ToUpper = "SUPERVISOR" Then
                    strResult = gf_getDefaultSecuritySettings(EmpID, "S", moduleID)
                Else
                    strResult = gf_getDefaultSecuritySettings(EmpID, "H", moduleID)
                End If
            End If

            lcmd_SecuritySettings = Nothing

            lcn_Agent.Close()
            lcn_Agent = Nothing

            Return ReturnCodes.Success

        Catch e As Exception
            ' Records both the message and the stack trace for the caller.
            strErrMsg = (e.Message & vbNewLine & "(" & e.StackTrace & ")" & vbNewLine)
            strResult = String.Empty
            Return ReturnCodes.DBError

        Finally
            If lcmd_SecuritySettings IsNot Nothing Then lcmd_SecuritySettings = Nothing
            If lcn_Agent IsNot Nothing AndAlso lcn_Agent.State <> ConnectionState.Closed Then
                lcn_Agent.Close()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Returns the date as its OLE Automation number in text: whole days plus the time as a
    ''' fraction, so 18:00 on day 45000 gives 45000.75. Assigning the Double to a String formats it
    ''' in the current culture, so a decimal comma is replaced with a period to give the same text
    ''' in any culture.
    ''' </summary>
    Public Function gf_GetDecimalDate(ByVal pDate As Date) As String
        'Generic decimal date for charting.
        gf_GetDecimalDate = ""

        'Added On Error Resume Next to prevent "Object reference not set" Exception - Startup screen crash because of company setup screen
        On Error Resume Next

        Dim ls_ConvertDate As String

        ls_ConvertDate = pDate.ToOADate
        ls_ConvertDate = ls_ConvertDate.Replace(",", ".")
        Return ls_ConvertDate
    End Function
    Public Function gf_GetfromReg(ByRef keybuffer As String, ByRef KeyValue As String) As String
        '*******************************************************************<Definition >**********
        'Function Name:   gf_GetfromReg()
        'Description:     The function returns the pwd or db directory (KeyValue) from the specified registry keybuffer
        'Parameters :     Input And Output
        '                 sKeyBuffer      String 
        'Returns:         The registry value, or an empty string
        ''*******************************************************************</Definition >**********
        Dim skeybuffer As String
        Dim keybuf As RegistryKey
        Dim regValue As String

        skeybuffer = keybuffer
        keybuf = Registry.CurrentUser.OpenSubKey(skeybuffer)
        If keybuf Is Nothing Then
            gf_GetfromReg = ""
            Exit Function
        End If
        regValue = keybuf.GetValue(KeyValue)

        If Not keybuf Is Nothing Then
            keybuf.Close()
        End If
        gf_GetfromReg = regValue

    End Function

    ''' <summary>
    ''' Validates a database location and sets up the global connection string for it, returning
    ''' False when ls_DBDir is empty. ForReportOnly builds a Jet string in
    ''' ls_ConnectStringForReports from the given password and only checks the version. Otherwise
    ''' gs_DataProvider chooses a SQL Server string from gs_ServerName and gs_InitialCatalog, or a
    ''' Jet string whose password comes from gf_GetPwd. Either way gs_ConnectString is replaced
    ''' before the version check, and a failed Jet check clears gs_DBDir.
    ''' </summary>
    Public Function gf_CheckValidDB(ByVal ls_DBDir As String, Optional ByVal ForReportOnly As Boolean = False, Optional ByVal ls_DBPwd As String = "") As Boolean
        Dim lb_ReturnVal As Boolean = False

        If ls_DBDir = "" Then
            Exit Function
        Else
            ls_TempDBDir = ls_DBDir.Trim
        End If

        If ForReportOnly Then
            ls_ConnectStringForReports = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_TempDBDir & ";Jet OLEDB:Database Password=" & ls_DBPwd
            ' gf_checkversion returns a Short, so True arrives as -1 and converts back to True.
            lb_ReturnVal = (gf_checkversion(ls_TempDBDir, ls_ConnectStringForReports, ForReportOnly, ls_DBPwd))
            Return lb_ReturnVal
        ElseIf UCase(gs_DataProvider) = "SQL" Then
            ' A stored SQL password is decrypted; when none is stored a fixed default is used. The
            ' result is kept in gs_DbPassword.
            Dim ls_pwd As String = gf_GetRegSetting("SQLsaPwd")
            If ls_pwd = "" Then
                ls_pwd = "admin"
            Else
                ls_pwd = DoDecrypt(ls_pwd)
            End If
            gs_DbPassword = ls_pwd
            ' Integrated Security is chosen for any UseWinAuth value other than "0". That includes
            ' an absent setting, because gf_GetRegSetting then returns "".
            If gf_GetRegSetting("UseWinAuth") <> "0" Then
                gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & gs_InitialCatalog & ";Integrated Security = SSPI;"
            Else
                gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & gs_InitialCatalog & ";User ID=VelroVioSQL;Password=" & ls_pwd
            End If
            Return (gf_CheckVersionSQL(ls_TempDBDir, gs_ConnectString, gs_DBpwd))

        Else

            ' gf_GetPwd may create or rewrite the PWD file next to the database and may store the
            ' password in AGSTable.
            gs_DBpwd = gf_GetPwd(ls_DBDir)

            If gs_DBpwd = "" Then
                WriteToEventLog("VelroVio database password not found")
                Return False
            End If

            gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_TempDBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd

            ' Test-opens the new connection string; this helper may rebuild gs_ConnectString
            ' before the version check uses it.
            ff_CheckPassword(ls_TempDBDir)

            lb_ReturnVal = gf_checkversion(ls_TempDBDir, gs_ConnectString, ForReportOnly, gs_DBpwd)

            If Not lb_ReturnVal Then 'Not a valid 2009 database
                gs_DBDir = ""
                WriteToEventLog("VelroVio database not found", , EventLogEntryType.Error)
                Return False
            Else
                Return True
            End If
        End If

    End Function

    '************************************************* Helper Functions ***************************************************************
    Public Function ff_CheckPassword(ByRef filetocheck As String)  'When in function or sub, these vars accessible only in declared sub/function

        ' Tries to open and close a connection with gs_ConnectString. A successful open falls
        ' through into handler with Err.Number 0, so only the final Close runs there. On one
        ' specific error code, and only when gs_DBDir names an existing file, gs_ConnectString is
        ' rebuilt for ls_TempDBDir. Other errors are absorbed without being reported.
        Dim lcn_AgentConnection As OleDbConnection
        Dim cnString As String
        Dim pwd As String                  'Temp holder For passWord
        Dim tmpFile As String

        lcn_AgentConnection = New OleDbConnection

        On Error GoTo handler

        With lcn_AgentConnection
            .ConnectionString = gs_ConnectString
            .Open()
        End With

        lcn_AgentConnection.Close()

handler:
        If Err.Number = 5 Then
            If Not System.IO.File.Exists(gs_DBDir) Then Exit Function
            tmpFile = Left(filetocheck, Len(filetocheck) - 3) & "PWD"
            pwd = ""
            gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_TempDBDir & ";Jet OLEDB:Database Password=" & cnString

        End If

        lcn_AgentConnection.Close()
    End Function

    ''' <summary>
    ''' Points cnGlobal at the given connection string and reads VersionNum from each row of
    ''' Miscellaneous; the last row wins and is also copied to gs_versionNum. It returns True only
    ''' when that value trims to "10.00". An empty filetocheck returns 0 (False) at once. cnGlobal
    ''' is closed first regardless of gp_cnGlobal's reference count.
    ''' </summary>
    Public Function gf_checkversion(ByVal filetocheck As String, ByVal ls_ConnectStringForReports As String, ByVal ForReportOnly As Boolean, ByVal ls_DBPwd As String) As Short

        Dim lcmd_Versioncheck As OleDbCommand

        Dim lrd_Versioncheck As OleDbDataReader = Nothing
        lcmd_Versioncheck = New OleDbCommand
        'Checks Generally for Velrovio Databases (Agentservice connects to both db 2008 and db 2007

        Dim ls_versionNumber As String = ""
        Dim ls_Message As String
        Try

            If filetocheck = "" Then
                Exit Function
            End If
            If cnGlobal.State = ConnectionState.Open Then
                cnGlobal.Close()
            End If

            With cnGlobal
                .ConnectionString = ls_ConnectStringForReports
                .Open()
            End With


            With lcmd_Versioncheck
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = "SELECT Miscellaneous.VersionNum From Miscellaneous"
                If cnGlobal.State <> ConnectionState.Open Then cnGlobal.Open()
                ' CloseConnection ties cnGlobal's lifetime to the reader, so the reader's Close in
                ' Finally also closes cnGlobal.
                lrd_Versioncheck = .ExecuteReader(CommandBehavior.CloseConnection)
            End With
            Do While lrd_Versioncheck.Read
                ls_versionNumber = lrd_Versioncheck.Item("versionNum")
                gs_versionNum = lrd_Versioncheck.Item("versionNum")
            Loop

            ' The match is on exact text, so "10.0" or "10.01" fails.
            If ls_versionNumber.Trim <> "10.00" Then
                gf_checkversion = False
            Else
                gf_checkversion = True
            End If
        Catch e As Exception
            ls_Message = e.Message
            WriteToEventLog(ls_Message, , , "VelroVio")
            If cnGlobal.State = ConnectionState.Open Then
                cnGlobal.Close()
            End If
            ' After a failure, cnGlobal is disposed and replaced with a new, unconfigured
            ' connection, and gp_cnGlobal gives it gs_ConnectString on its next open.
            ' Num_of_open_Cn is not reset here.
            cnGlobal.Dispose()
            cnGlobal = New OleDbConnection
            gf_checkversion = False
            Exit Function
        Finally
            If lrd_Versioncheck IsNot Nothing Then lrd_Versioncheck.Close()
            lrd_Versioncheck = Nothing
            lcmd_Versioncheck.Dispose()
            lcmd_Versioncheck = Nothing
        End Try

    End Function
    ''' <summary>
    ''' Checks the SQL Server database version through cnGlobal using gs_ConnectString, and returns
    ''' True only when VersionNum trims to "10.00". Errors are handled with labels. Two specific
    ''' error codes trigger a retry that reads and decrypts the stored database password and
    ''' rebuilds gs_ConnectString; other codes are logged and end the call. exitsql and
    ''' NewTmrProcExit share one cleanup block that returns False, while ExitNow returns True.
    ''' </summary>
    Public Function gf_CheckVersionSQL(ByVal filetocheck As String, ByVal ls_ConnectStringForReports As String, ByVal ls_DBPwd As String) As Short


        'Checks Generally for Velrovio Databases (Agentservice connects to both db 2008 and db 2007

        Dim numTries As Short
        Dim ls_Temp As String
        Dim ls_versionNumber As String
        Dim lrd_Versioncheck As OleDbDataReader
        Dim ls_ConBuff As String

        On Error GoTo handleError
        Dim connRpt As OleDbConnection = Nothing
try_again:
        Dim lcmd_pwdCmd As OleDbCommand = New OleDbCommand
        Dim lcmd_Versioncheck As OleDbCommand = New OleDbCommand

        ' Retries jump back to try_again, so cnGlobal is closed and reopened with the current
        ' gs_ConnectString on each attempt.
        If cnGlobal.State = ConnectionState.Open Then
            cnGlobal.Close()
        End If
        cnGlobal.ConnectionString = gs_ConnectString ' ls_ConnectStringForReports Read pwd from reg because filetocheck is the dir of mdf and gs_ConnectString is not reset
        cnGlobal.Open()

        With lcmd_Versioncheck
            .Connection = cnGlobal
            .CommandType = CommandType.Text
            .CommandText = "SELECT Miscellaneous.VersionNum From Miscellaneous"
            If cnGlobal.State <> ConnectionState.Open Then
                cnGlobal.Open()
            End If
            lrd_Versioncheck = .ExecuteReader(CommandBehavior.CloseConnection)
        End With

        Do While lrd_Versioncheck.Read
            ls_versionNumber = lrd_Versioncheck.Item("versionNum")
            gs_versionNum = lrd_Versioncheck.Item("versionNum")
        Loop
        lrd_Versioncheck.Close()
        lrd_Versioncheck = Nothing

        lcmd_Versioncheck.Dispose()
        lcmd_Versioncheck = Nothing

        ' An empty version becomes "Unknown", which also fails the "10.00" test.
        If Trim(ls_versionNumber) = "" Then ls_versionNumber = "Unknown"

        If Trim(ls_versionNumber) <> "10.00" Then

            'Error Message to be written in the EventLog 

            WriteToEventLog("VelroVio 2009 database not found")
            GoTo NewTmrProcExit
        Else
            GoTo ExitNow
        End If

handleError:
        ' numTries starts at 0 and is checked before it is raised, so the handler retries four
        ' times. The fifth qualifying error logs its description and returns False.
        If Err.Number = -2147217843 Or Err.Number = 5 Then

            If numTries > 3 Then
                'Error Message to be written in the EventLog
                WriteToEventLog(Err.Description, , , "VelroVio")
                GoTo exitsql
            Else
                numTries = numTries + 1
                ' Resume leaves error-handling mode before the retry code runs. Without it, a new
                ' error in the retry block would not be caught by handleError again.
                Resume NetRetry
NetRetry:
222:
                ' First connects with integrated security or a guest login to read the encrypted
                ' database password from BQSTable.
                If gf_GetRegSetting("UseWinAuth") <> "0" Then
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & gs_InitialCatalog & ";Integrated Security = SSPI;"
                Else
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & gs_InitialCatalog & ";User ID=VelroVioGuest;Password=Guest"
                End If
                connRpt = New OleDbConnection(gs_ConnectString)
                connRpt.Open()
                With lcmd_pwdCmd
                    .Connection = connRpt
                    .CommandType = CommandType.Text
                    .CommandText = "Select ParamValue from BQSTable where ParamName = 'BQDBPassword';"
                    ls_Temp = .ExecuteScalar
                End With
                lcmd_pwdCmd.Dispose()
                lcmd_pwdCmd = Nothing

                If ls_Temp <> "" Then
                    gs_DbPassword = Trim(ls_Temp)
                    ' The stored value is decrypted into gs_DbPassword, which becomes the password
                    ' in the rebuilt connection string unless integrated security is selected.
                    gs_DbPassword = DoDecrypt(gs_DbPassword)
                    ls_ConBuff = DoEncrypt(gs_DbPassword)
                    Err.Clear()  'Need to clear Err - if line below creates err) 
                    If gf_GetRegSetting("UseWinAuth") <> "0" Then
                        gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & gs_InitialCatalog & ";Integrated Security = SSPI;"
                    Else
                        gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & gs_InitialCatalog & ";User ID=VelroVioSQL;Password=" & gs_DbPassword
                    End If
                    ' Jumps back to retry the version read with the new connection string.
                    ' numTries is kept, so retries still end after four.
                    GoTo try_again

                Else
                    WriteToEventLog("VelroVio database password not found")
                    GoTo NewTmrProcExit

                End If
            End If

        ElseIf Err.Number = 3356 Then
            WriteToEventLog(Err.Description, , EventLogEntryType.Error, "VelroVio")

            GoTo exitsql

            'SQL Permission is denied. Access could not be granted by security code
        ElseIf Err.Number = -2147467259 Then
            WriteToEventLog(Err.Description, , EventLogEntryType.Error, "VelroVio")

            GoTo exitsql

            'SQL Object open, Operation not allowed when object is open
        ElseIf Err.Number = -2147217865 Then
            WriteToEventLog(Err.Description, , EventLogEntryType.Error, "VelroVio")
            GoTo exitsql
            'Does not exist in the system catalog
        ElseIf Err.Number <> 3356 And Err.Number <> 3024 Then
            WriteToEventLog(Err.Description, , EventLogEntryType.Error, "VelroVio")
            GoTo exitsql
        End If
exitsql:

NewTmrProcExit:
        ' Errors are ignored during cleanup, since lrd_Versioncheck may be Nothing or already
        ' closed depending on where the failure happened.
        On Error Resume Next
        If Not lrd_Versioncheck.IsClosed Then
            lrd_Versioncheck.Close()
        End If
        If cnGlobal.State <> ConnectionState.Closed Then
            cnGlobal.Close()
        End If

        If connRpt IsNot Nothing Then
            If connRpt.State <> ConnectionState.Closed Then
                connRpt.Close()
            End If
        End If

        gf_CheckVersionSQL = False
        Exit Function

        'ERROR SECTION END

ExitNow:

        If lrd_Versioncheck IsNot Nothing Then
            If Not lrd_Versioncheck.IsClosed Then
                lrd_Versioncheck.Close()
            End If
        End If
        If cnGlobal.State <> ConnectionState.Closed Then
            cnGlobal.Close()
        End If
        If connRpt IsNot Nothing Then
            If connRpt.State <> ConnectionState.Closed Then
                connRpt.Close()
            End If
        End If
        gf_CheckVersionSQL = True
        Exit Function

    End Function
    Public Function gf_GetPwd(ByRef filename As String) As String
        ' Finds the database password through a file next to the database, named by replacing the
        ' last three characters with PWD, so "C:\data\x.mdb" gives "C:\data\x.PWD". If the file
        ' can't be read or is blank, the PWD setting from AGSTable is decrypted and written
        ' encrypted to the file. If the file's text decrypts to blank, a fixed default is written
        ' encrypted instead. Otherwise the file's encrypted text is stored as the PWD setting.
        ' filename is ByRef, so the caller's variable is trimmed.
        filename = filename.Trim

        On Error Resume Next

        Dim tmpFile As String = Left(filename, Len(filename) - 3) & "PWD"
        Dim sr As StreamReader
        Dim TempString As String
        Dim lv_pwd As String
        Dim writer As StreamWriter

        On Error Resume Next

        'BQ 2009 - PWD file may not exist, allow registry value
        sr = New StreamReader(tmpFile, System.Text.Encoding.Default)
        TempString = sr.ReadToEnd
        sr.Close()


        ' Under On Error Resume Next, a failed open or read leaves TempString unset and sets
        ' Err.Number, which this test checks.
        If Err.Number = 91 Or Err.Number = 53 Or TempString.Trim = "" Then
            lv_pwd = gf_GetRegSetting("PWD", "ENCRYPTED_DEFAULT_PASSWORD")
            If lv_pwd = "" Then
                gf_GetPwd = ""
                Exit Function
            End If

            gf_GetPwd = DoDecrypt(lv_pwd)

            ' file not found so write default to file
            writer = New StreamWriter(tmpFile, False, System.Text.Encoding.Default)

            writer.WriteLine(lv_pwd)
            writer.Close()
            Exit Function
        End If

        lv_pwd = TempString.Trim

        'check for blank password
        gf_GetPwd = DoDecrypt(lv_pwd)

        If gf_GetPwd.Trim = "" Then
            gf_GetPwd = "admin"
            lv_pwd = DoEncrypt(gf_GetPwd)

            writer = New StreamWriter(tmpFile, False, System.Text.Encoding.Default)

            writer.WriteLine(lv_pwd)
            writer.Close()
            Exit Function
        End If

        ' Only this path copies the file's password into AGSTable; the other two paths go the
        ' other way and write to the file.
        gp_WritetoReg("PWD", lv_pwd)

    End Function
    ' This function will be fired when the monitor service has detected an exception and 
    'will write the error ,its exeption type and the log name to the EventLog
    Public Function WriteToEventLog(ByVal Entry As String, Optional ByVal AppName As String = "Agent Service 2009", Optional ByVal EventType As EventLogEntryType = EventLogEntryType.Information, Optional ByVal LogName As String = "VelroVio") As Boolean

        'Create a new Event Log object
        Dim myAgentEventLog As New EventLog

        ' This function will be fired when the monitor service  has detected an exception exists and will write the error
        ' exeption type and the log name to the EventLog 

        Try
            ' Register the application as an event source on the server
            If Not EventLog.SourceExists(AppName) Then
                ' Creating an event source needs administrative rights. If that or the write
                ' fails, the method returns False without rethrowing, so logging never interrupts
                ' the caller.
                EventLog.CreateEventSource(AppName, LogName)
            End If

            ' Set the source name for writing log entries
            myAgentEventLog.Source = AppName

            ' Write a log entry
            myAgentEventLog.WriteEntry(Entry, EventType)
            myAgentEventLog.Dispose()
            Return True
        Catch e As Exception
            Return False
        End Try

    End Function
End Module
