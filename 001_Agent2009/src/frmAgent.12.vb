' Builds Crystal Reports selection formulas from scheduled-report filter settings and sends
' scheduled reports out by email. gf_CheckFilterStringTimer reads one numbered filter, from the Q1
' to Q6 columns of the Tab_Report rows, and returns a formula fragment. The fragment is either a
' date range or a text, numeric or Boolean range, prefixed with AND or OR when an earlier fragment
' already exists. gp_EmailInvoices walks the same table, resolves each report's database
' connection, adds the row's stored query string to the filter from ff_FilterString, and calls
' gp_PrintReportNET once per recipient. The form-level flag lb_ShwMsg persists between calls, so a
' missing report file is announced once until a report file is found again.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.Win32
Imports System.Security

Partial Public Class frmAgent
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Returns "" when FilterNum is outside 1 to 6, when no row has a complete filter, when a
    ''' report file is missing, or on any runtime error. FirstFilled is compared with True, which VB
    ''' converts to -1. Callers therefore pass -1 to say that an earlier fragment already exists and
    ''' this one needs a joining operator.
    ''' </summary>
    Function gf_CheckFilterStringTimer(ByVal l_dtSet_Report As DataSet, ByVal FilterNum As Short, ByVal FirstFilled As Short) As String
        'Checks which filters are filled and creates a selection criteria
        'which is sent to crystal
        On Error GoTo PROC_ERR

        ' Field names looked up by the value-range cases 3 to 6.
        Dim ArrString As String() = {"Payment Method", _
                            "Activity Billable", _
                            "Exp Log Billable", _
                            "Exp Log Billed", _
                            "Time Entry Bill Status", _
                            "Time Entry Extra Work", _
                            "Time Entry Bill", _
                            "Time Entry OT", _
                            "Time Entry Posted", _
                            "Time Expense Overtime", _
                            "Time Expense Billable", _
                            "Time Expense is Vendor", _
                            "Time Expense Extra", _
                            "Time Expense Flag 1", _
                            "Time Expense Flag 2", _
                            "Time Expense Flag 3", _
                            "Time Expense Memo Exists", _
                            "Time Expense Reimbursable", _
                            "Expense Paid to Employee", _
                            "Expense is Product", _
                            "Time Expense Approved", _
                            "Time Expense Billable", _
                            "Time Expense Bill Status", _
                            "Time Expense Approved", _
                            "Time Expense Overtime", _
                            "Time Expense is Vendor", _
                            "Time Expense Extra", _
                             "Time Expense Flag 1", _
                            "Time Expense Flag 2", _
                            "Time Expense Flag 3", _
                            "Time Expense Approval Status", _
                            "Time Expense Memo Exists", _
                            "Time Expense Reimbursable", _
                            "Expense Paid to Employee", _
                            "Expense is Product", _
                            "Activity Is Inactive", _
                            "Expense Billable", _
                            "Expense Is Inactive", _
                            "Time Expense Item", _
                            "Exp Log Posted"}

        ' BinarySearch needs a sorted array to give correct results, so the sort must stay ahead
        ' of every search. A negative search result means the name is not in the list.
        Array.Sort(ArrString)

        Dim ls_Selection, ls_SelectionOut, ls_Table As String
        Dim FirstNo As Integer
        Dim AndOn As Boolean
        Dim FieldNo As Short
        Dim ls_Field As String
        Dim TypeOut As String
        ' BoolVal and IntegerVal are Shorts, so assigning True stores -1. BoolVal is later reused
        ' to hold the result of ff_CheckFilterCrystalNET.
        Dim BoolVal As Short
        Dim IntegerVal As Short
        Dim Fvalue As Boolean

        Dim ls_F As String
        Dim ls_From, ls_To As String
        Dim ReportFullFileName, ls_TD, ls_TM, ls_FD, ls_FM, ls_FY As String
        Dim ls_TY As String
        Dim fs As FileInfo
        Dim l_daTE_HoLDER As Date
        Dim l_Str_Date() As String

        Dim MinDate As Date
        Dim MaxDate As Date

        Dim l_Str_MinDate() As String
        Dim l_Str_MaxDate() As String

        Dim ls_LowValue, ls_HighValue As String

        gf_CheckFilterStringTimer = ""
        BoolVal = 0
        IntegerVal = 0
        With l_dtSet_Report.Tables("Tab_Report")
            ' Each row is one scheduled report. The first row whose chosen filter has field, From
            ' and To all filled jumps to a builder label, and later rows are not examined. A row
            ' with an incomplete filter falls through to the next row.
            For FirstNo = 0 To (.Rows.Count - 1)
                ReportFullFileName = CStr(.Rows(FirstNo).Item("QueryReportpath")) & CStr(.Rows(FirstNo).Item("QueryReportName"))
                fs = New FileInfo(ReportFullFileName)
                ' A missing report file ends the whole function with an empty result, not just
                ' this row. Clearing lb_ShwMsg stops the message repeating on later timer calls
                ' until a call finds an existing report file and sets the flag back to True.
                If Not fs.Exists Then
                    If lb_ShwMsg Then
                        MessageBox.Show("The scheduled report [" & ReportFullFileName & "] path could not be found." & vbCrLf _
                            & "Please make sure settings for this report are correct. You can check them by going to ""Reports Scheduler"". ", _
                             "VelroVio Agent 2009", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    lb_ShwMsg = False
                    Exit Function
                End If
                lb_ShwMsg = True

                gf_CheckFilterStringTimer = ""
                ls_SelectionOut = ""

                ' FilterNum selects the column set. Cases 1 and 2 are date filters and go to
                ' write_s. Cases 3 to 6 are value ranges and go to write_i.
                Select Case FilterNum
                    Case 1                                                          'Filter1Field
                        ls_Table = Trim(CStr(.Rows(FirstNo).Item("Q1RangeType"))) & ""
                        ls_Selection = Trim(CStr(.Rows(FirstNo).Item("Q1Field"))) & ""
                        ls_From = CStr(.Rows(FirstNo).Item("Q1From"))
                        ls_To = Trim(CStr(.Rows(FirstNo).Item("Q1To"))) & ""
                        ' This one flag decides two things: whether the stored dates are kept
                        ' (True) or widened to 1900-2099, and whether the fragment is joined with
                        ' AND or OR.
                        AndOn = .Rows(FirstNo).Item("Q1And")
                        Fvalue = .Rows(FirstNo).Item("Q1RAngeOn")
                        ' Select... means custom dates typed in by the user. Any other range type
                        ' passes From and To to gp_selStaticDate to be filled with the preset
                        ' period before the completeness check.
                        If ls_Table <> "Select..." Then
                            Call gp_selStaticDate(ls_Table, ls_From, ls_To)
                        End If

                        If ls_Selection <> "" And ls_From <> "" And ls_To <> "" Then
                            GoTo write_s
                        End If
                    Case 2                                                          'Filter2Field
                        ls_Table = Trim(CStr(.Rows(FirstNo).Item("Q2RangeType"))) & ""
                        ls_Selection = Trim(CStr(.Rows(FirstNo).Item("Q2Field"))) & ""
                        ls_From = Trim(CStr(.Rows(FirstNo).Item("Q2From")))
                        ls_To = Trim(CStr(.Rows(FirstNo).Item("Q2To")))
                        AndOn = .Rows(FirstNo).Item("Q2And")
                        Fvalue = .Rows(FirstNo).Item("Q2RAngeOn")
                        If ls_Table <> "Select..." Then
                            Call gp_selStaticDate(ls_Table, ls_From, ls_To)
                        End If

                        'Condition for the report selection since range values could be numeric
                        If ls_Selection <> "" And ls_From <> "" And ls_To <> "" Then
                            GoTo write_s
                        End If
                    Case 3                                                          'Filter3Field
                        ls_Selection = Trim(CStr(.Rows(FirstNo).Item("Q3Field"))) & ""
                        ls_From = Trim(CStr(.Rows(FirstNo).Item("Q3From")))
                        ls_To = Trim(CStr(.Rows(FirstNo).Item("Q3To")))
                        ' The text is converted to Boolean under Option Strict Off, so the column
                        ' must hold text such as True, False or a number. Anything else raises,
                        ' and the function returns "" through PROC_ERR.
                        AndOn = Trim(CStr(.Rows(FirstNo).Item("Q3And")))

                        If (Array.BinarySearch(ArrString, ls_Selection)) < 0 Then
                            ls_From = Trim(ls_From) & ""
                            ls_To = Trim(ls_To) & ""
                        Else
                            ls_From = Trim(ls_From) & ""
                            ls_To = Trim(ls_To) & ""
                        End If

                        'Condition for the report selection since range values could be numeric
                        If ls_Selection <> "" And ls_From <> "" And ls_To <> "" Then
                            GoTo write_i
                        End If
                    Case 4                                                          'Filter4Field
                        ls_Selection = Trim(CStr(.Rows(FirstNo).Item("Q4Field"))) & ""
                        ls_From = Trim(CStr(.Rows(FirstNo).Item("Q4From")))
                        ls_To = Trim(CStr(.Rows(FirstNo).Item("Q4To")))
                        AndOn = Trim(CStr(.Rows(FirstNo).Item("Q4And")))

                        If (Array.BinarySearch(ArrString, ls_Selection)) < 0 Then
                            ls_From = Trim(ls_From) & ""
                            ls_To = Trim(ls_To) & ""
                        Else
                            ls_From = Trim(ls_From) & ""
                            ls_To = Trim(ls_To) & ""
                        End If

                        'Condition for the report selection since range values could be numeric
                        If ls_Selection <> "" And ls_From <> "" And ls_To <> "" Then
                            GoTo write_i
                        End If
                    Case 5                                                          'Filter5Field
                        ls_Selection = Trim(CStr(.Rows(FirstNo).Item("Q5Field"))) & ""
                        ls_From = Trim(CStr(.Rows(FirstNo).Item("Q5From")))
                        ls_To = Trim(CStr(.Rows(FirstNo).Item("Q5To")))
                        AndOn = Trim(CStr(.Rows(FirstNo).Item("Q5And")))

                        If (Array.BinarySearch(ArrString, ls_Selection)) < 0 Then
                            ls_From = Trim(ls_From) & ""
                            ls_To = Trim(ls_To) & ""
                        Else
                            ls_From = Trim(ls_From) & ""
                            ls_To = Trim(ls_To) & ""
                        End If

                        'Condition for the report selection since range values could be numeric
                        If ls_Selection <> "" And ls_From <> "" And ls_To <> "" Then
                            GoTo write_i
                        End If
                    Case 6                                                          'Filter6Field
                        ls_Selection = Trim(CStr(.Rows(FirstNo).Item("Q6Field"))) & ""
                        ls_From = Trim(CStr(.Rows(FirstNo).Item("Q6From")))
                        ls_To = Trim(CStr(.Rows(FirstNo).Item("Q6To")))
                        AndOn = Trim(CStr(.Rows(FirstNo).Item("Q6And")))             'Q6And is an empty column but if I put Q7And it fails??
                        '                As it seems that Q6 (ie 5rth in array above) reports (many) fields but they are
                        '                all using Field 6 and the filter on any report is stored only in Field6

                        If (Array.BinarySearch(ArrString, ls_Selection)) < 0 Then
                            ls_From = Trim(ls_From) & ""
                            ls_To = Trim(ls_To) & ""
                        Else
                            ls_From = Trim(ls_From) & ""
                            ls_To = Trim(ls_To) & ""
                        End If

                        'Condition for the report selection since range values could be numeric
                        If ls_Selection <> "" And ls_From <> "" And ls_To <> "" Then
                            GoTo write_i
                        End If
                End Select
            Next
            ' Reached only when no row produced a filter, because every builder jump leaves the
            ' With block first.
            .Dispose()
        End With
        GoTo exit_line

' Date filter builder. The dates become Crystal Date(year, month, day) calls, so the formula
' itself does not depend on how the date text is ordered. For example, From 3/5/2024 read as March
' 5 under en-US gives F >= Date(2024, 3, 5).
write_s:                                                    'Tittle for the report
        TypeOut = ""

        ' gf_GetReportFieldName returns the field text that is placed into the formula. TypeOut is
        ' cleared first, and only write_i reads it afterwards.
        ls_Field = gf_GetReportFieldName(ls_Selection, TypeOut, ls_From, ls_To)

        'Date Range Filters
        '--------------------------------------------------------------------
        'If Crystal value for the relative date range selected is "Between"
        '--------------------------------------------------------------------
        If AndOn = True Then
            'Do nothing

            '--------------------------------------------------------------------
            'And it is other than "Between"....set ls_From and ls_To
            'accordingly, in order to select a very high date range
            'range (i.e from 1/1/1900 to 12/31/2099
            '--------------------------------------------------------------------
        Else
            ' The wide range keeps every dated record, so leaving the range flag off acts as no
            ' date restriction. Day and month are both 01, so these strings read the same whether
            ' they are parsed month-first or day-first.
            ls_From = "01/01/1900"
            ls_To = "01/01/2099"
        End If

        ' Stored dates are M/d/yyyy. Under en-AU the parts are reordered so that CDate, which
        ' parses in the current culture, reads the right day: "11/15/2004" becomes
        ' DateSerial(2004, 11, 15), shown as "15/11/2004". Under other cultures the string goes to
        ' CDate unchanged and must already parse there. A preset period from gp_selStaticDate is
        ' already in the culture's form and is not reordered. Text without three "/"-separated
        ' numbers raises, and the function returns "" through PROC_ERR.
        If System.Globalization.CultureInfo.CurrentCulture.Name = "en-AU" AndAlso ls_Table = "Select..." Then
            l_Str_Date = ls_From.Split("/")
            l_daTE_HoLDER = DateSerial(CInt(l_Str_Date(2)), CInt(l_Str_Date(0)), CInt(l_Str_Date(1)))
            ls_From = l_daTE_HoLDER.ToShortDateString
            l_Str_Date = Nothing
            l_daTE_HoLDER = Nothing
        End If

        'Set the report date values to send to crystal
        ls_FY = CDate(ls_From).Year
        ls_FM = CDate(ls_From).Month
        ls_FD = CDate(ls_From).Day

        'If custom dates have been entered
        'Glogal declaration date format must be M/d/yyyy
        'Because date is ambiguous for inst. 15/11/2004
        'will give an error for Crystal
        If System.Globalization.CultureInfo.CurrentCulture.Name = "en-AU" AndAlso ls_Table = "Select..." Then
            l_Str_Date = ls_To.Split("/")
            l_daTE_HoLDER = DateSerial(CInt(l_Str_Date(2)), CInt(l_Str_Date(0)), CInt(l_Str_Date(1)))
            ls_To = l_daTE_HoLDER.ToShortDateString
            l_Str_Date = Nothing
            l_daTE_HoLDER = Nothing
        End If

        'Set the report date values to send to crystal
        ls_TY = CDate(ls_To).Year
        ls_TM = CDate(ls_To).Month
        ls_TD = CDate(ls_To).Day
        ' In the widened case the result is (F >= Date(1900, 1, 1) AND F <= Date(2099, 1, 1)).
        ls_SelectionOut = "("

        ls_SelectionOut = ls_SelectionOut & ls_Field & _
                " >= Date(" & ls_FY & ", " & ls_FM & ", " & ls_FD & ") "

        ls_SelectionOut = ls_SelectionOut & "AND " & _
                ls_Field & " <= Date(" & ls_TY & ", " & ls_TM & ", " & ls_TD & ")"

        ls_SelectionOut = ls_SelectionOut & ")"

        'Set to Crystal
        BoolVal = ff_CheckFilterCrystalNET(ReportFullFileName, ls_Field, ls_Selection)

        If BoolVal = True Then
            ' When FirstFilled marks an earlier fragment, AndOn picks the joining operator: False
            ' prefixes " OR " and True prefixes " AND ". When FirstFilled is not True, the
            ' fragment is returned without an operator.
            If FirstFilled = True And ls_SelectionOut <> "" Then
                If AndOn = False Then
                    ls_SelectionOut = " OR " & ls_SelectionOut
                ElseIf AndOn = True Then
                    ls_SelectionOut = " AND " & ls_SelectionOut
                Else
                    GoTo Last_Line
                End If
            Else

            End If
        Else
            ls_SelectionOut = ""
        End If

        gf_CheckFilterStringTimer = ls_SelectionOut
        GoTo exit_line


' Value range builder for cases 3 to 6. TypeOut, filled by gf_GetReportFieldName, picks one of
' three shapes: quoted text, bare numbers, or an ordered Boolean range.
write_i:
        TypeOut = ""
        ls_Field = gf_GetReportFieldName(ls_Selection, TypeOut, ls_From, ls_To)

        ' Both flags start at 0 and are only ever set to True here. Because the Boolean test comes
        ' first, a field typed as Boolean takes precedence over Integer.
        If TypeOut = "Boolean" Then
            BoolVal = True
        End If
        If TypeOut = "Integer" Then
            IntegerVal = True
        End If
        If BoolVal = False Then
            If IntegerVal = False Then
                ' When From and To are both N, an ISNULL test is added so that records with no
                ' value also match, giving ((ISNULL(F)) OR (F >= 'N' AND F <= 'N')). Otherwise,
                ' text From A and To M gives (F >= 'A' AND F <= 'M'), compared as strings.
                If ls_From = "N" And ls_To = "N" Then
                    ls_SelectionOut = "("
                    ls_SelectionOut = ls_SelectionOut & "(ISNULL(" & _
                            ls_Field & ")) OR (" & _
                            ls_Field & " >= '" & ls_From & "' "

                    ls_SelectionOut = ls_SelectionOut & "AND " & _
                            ls_Field & " <= '" & ls_To & "'"

                    ls_SelectionOut = ls_SelectionOut & "))"
                Else
                    ls_SelectionOut = "("
                    ls_SelectionOut = ls_SelectionOut & _
                            ls_Field & " >= '" & ls_From & "' "

                    ls_SelectionOut = ls_SelectionOut & "AND " & _
                            ls_Field & " <= '" & ls_To & "'"

                    ls_SelectionOut = ls_SelectionOut & ")"
                End If
            Else
                ' ls_SelectionOut was reset at the top of the row loop, so the opening parenthesis
                ' is always added here. From 5 and To 10 give (F >= 5 AND F <= 10). The values go
                ' in unquoted, so they must be numeric text for Crystal to accept the formula.
                If ls_SelectionOut = "" Then
                    ls_SelectionOut = ls_SelectionOut & "("
                End If

                ls_SelectionOut = ls_SelectionOut & _
                                    ls_Field & " >= " & ls_From & " "

                ls_SelectionOut = ls_SelectionOut & "AND " & _
                        ls_Field & " <= " & ls_To & ""

                ls_SelectionOut = ls_SelectionOut & ")"
            End If
        Else
            ' CInt needs numeric text; anything else raises, and PROC_ERR returns "". The ends are
            ' swapped when needed so the range is never inverted. From 0 and To -1 give low -1 and
            ' high 0, that is (F >= -1 AND F <= 0), which covers both 0 and VB's True value of -1.
            If CInt(ls_From) <= CInt(ls_To) Then
                ls_LowValue = ls_From
                ls_HighValue = ls_To
            Else
                ls_LowValue = ls_To
                ls_HighValue = ls_From
            End If

            ls_SelectionOut = "("
            ls_SelectionOut = ls_SelectionOut & _
                ls_Field & " >= " & CStr(CInt(ls_LowValue)) & _
                " AND " & ls_Field & " <= " & CStr(CInt(ls_HighValue)) & _
                ")"
        End If

        ' Same Crystal check and joining rule as in write_s. BoolVal is overwritten here, since
        ' the Boolean type flag has already been used.
        BoolVal = ff_CheckFilterCrystalNET(ReportFullFileName, ls_Field, ls_Selection)

        If BoolVal = True Then
            If FirstFilled = True And ls_SelectionOut <> "" Then
                If AndOn = False Then
                    ls_SelectionOut = " OR " & ls_SelectionOut
                ElseIf AndOn = True Then
                    ls_SelectionOut = " AND " & ls_SelectionOut
                Else
                    GoTo Last_Line
                End If
            Else

            End If
        Else
            ls_SelectionOut = ""
        End If

        gf_CheckFilterStringTimer = ls_SelectionOut

        GoTo exit_line

Last_Line:
exit_line:
        Exit Function

' Any runtime error is reported to gp_ExceptionHandler, and control resumes at exit_line. The
' return value is whatever was last assigned, which is "" in every builder path until the finished
' fragment is stored.
PROC_ERR:
        gp_ExceptionHandler(Err.GetException(), False, "VelroVio Agent 2009", True)
        Resume exit_line

    End Function


    ''' <summary>
    ''' Prepares every report row once for each address in the comma-separated ls_EmailAddresses,
    ''' passing each job to gp_PrintReportNET in Email mode with a header text block. A single Try
    ''' wraps the whole loop, so an error on any report or address stops all later ones and is
    ''' passed to gp_ExceptionHandler.
    ''' </summary>
    Sub gp_EmailInvoices(ByVal l_dtSet_Report As DataSet, ByVal ls_EmailAddresses As String, ByVal skipEmailFlagCheck As Boolean, ByVal Emailbody As String)
        'Cycle through all the crystal reports scheduled for emailing and
        'check if  have to be emailed. If yes then prepare output for each email address.

        Dim li_loop As Integer
        Dim lb_Append As Boolean
        Dim Index As Short
        Dim ReportType As String
        Dim TemplStrS As String
        Dim TemplStr As String
        Dim ls_EmailList As String
        Dim TempsSelect2 As String
        Dim tran_bagl As Boolean

        'Arrays to hold report names and file names
        'For the email procedure
        Dim ReportNameArray() As String
        Dim ReportFileArray() As String

        Dim StrNames() As String
        Dim i As Integer
        Dim ReportFullFileName As String
        Dim ReportFileName As String
        Dim ldb_Path As Object
        Dim ldb_Conn_String As Object
        Dim ls_DBName As String
        Dim DBPassWord As String
        Dim ls_DBType As String
        Dim lo_UseWinAuth As Object
        Dim DecriptedpassWord As String
        Dim ld_UserID As Object
        Dim lb_IsBQDB As Boolean

        Try

            ' Both arrays start with one empty element and are handed to every gp_PrintReportNET
            ' call in this run.
            ReDim ReportNameArray(0)
            ReDim ReportFileArray(0)

            ' An empty entry, such as the one after a trailing comma, is skipped in the address
            ' loop.
            StrNames = Split(ls_EmailAddresses, ",")
            Dim ls_SQLString As String

            tran_bagl = False

            With l_dtSet_Report.Tables("Tab_Report")
                For i = 0 To .Rows.Count - 1

                    ReportFileName = Trim(CStr(.Rows(i).Item("QueryReportName"))) & ""
                    ReportFullFileName = (Trim(CStr(.Rows(i).Item("QueryReportPath")))) & ReportFileName
                    ls_DBName = .Rows(i).Item("DBName") & ""
                    ' A row without its own DBName falls back to the global database path and
                    ' password. Otherwise the stored password is decrypted, and a null password
                    ' becomes empty.
                    If ls_DBName <> "" Then
                        If Not IsDBNull(.Rows(i).Item("DBPwd")) Then
                            DBPassWord = .Rows(i).Item("DBPwd") & ""
                            DecriptedpassWord = mdlStandard.DoDecrypt(DBPassWord)
                        Else
                            DecriptedpassWord = ""
                        End If
                    Else
                        ls_DBName = gs_DBDir
                        DecriptedpassWord = gs_DBpwd
                    End If
                    If Not IsDBNull(.Rows(i).Item("DBSQLServerName")) Then
                        ldb_Path = .Rows(i).Item("DBSQLServerName") & ""
                    Else
                        ldb_Path = ""
                    End If

                    ' A blank SQL Server name means the report runs against a JET database; any
                    ' name selects SQL.
                    If ldb_Path = "" Then
                        ldb_Conn_String = "JET"
                    Else
                        ldb_Conn_String = "SQL"
                    End If

                    If Not IsDBNull(.Rows(i).Item("UsesWinAuth")) Then
                        lo_UseWinAuth = .Rows(i).Item("UsesWinAuth")
                    Else
                        lo_UseWinAuth = "1"
                    End If

                    'check SQL UserID
                    If Not IsDBNull(.Rows(i).Item("DBSQLUserID")) Then
                        ld_UserID = .Rows(i).Item("DBSQLUserID") & ""
                    Else
                        ld_UserID = ""
                    End If

                    'Set report type for Crystal version 10
                    If Not IsDBNull(.Rows(i).Item("IsBQDB")) Then
                        lb_IsBQDB = CBool(.Rows(i).Item("IsBQDB"))
                    Else
                        lb_IsBQDB = False
                    End If

                    lb_Append = False
                    ' QueryAppend uses -1 for true, so only that exact value turns appending on.
                    If .Rows(i).Item("QueryAppend") = -1 Then
                        lb_Append = True
                    End If


                    ' ff_FilterString builds the filter for this report file. The row's
                    ' QueryString, with doubled single quotes collapsed to one, is then added.
                    ' QSand True joins with AND and False joins with OR, so filter (A) and query B
                    ' = 'x' give (A) AND (B = 'x'). With no filter, the query alone is wrapped in
                    ' parentheses, and an empty query leaves the filter unchanged.
                    TempsSelect2 = ff_FilterString(l_dtSet_Report, ReportFullFileName)

                    ls_SQLString = CStr(.Rows(i).Item("QueryString") & "")
                    ls_SQLString = ls_SQLString.Replace("''", "'")

                    If ls_SQLString <> "" Then
                        If Len(Trim(TempsSelect2)) > 0 Then
                            Select Case .Rows(i).Item("QSand")
                                Case True 'And
                                    TempsSelect2 = TempsSelect2 & " AND (" & ls_SQLString & ")"
                                Case False 'Or
                                    TempsSelect2 = TempsSelect2 & " OR (" & ls_SQLString & ")"
                                Case Else
                            End Select
                        Else
                            TempsSelect2 = "(" & ls_SQLString & ")"
                        End If

                    End If

                    For Index = 0 To UBound(StrNames)

                        TemplStr = ""
                        'Get the e-mail address
                        TemplStr = StrNames(Index)

                        If TemplStr = "" Then Continue For
                        'Set the first line
                        TemplStrS = TemplStr & vbTab & vbTab

                        'Set the report name
                        TemplStrS = TemplStrS & ReportFileName & vbTab

                        TemplStrS = TemplStrS & Emailbody & vbNewLine


                        TemplStrS = TemplStrS & "******************************************" & vbNewLine & vbNewLine
                        TemplStrS = TemplStrS & "Report Name:" & ReportFileName & vbNewLine
                        TemplStrS = TemplStrS & "Date and Time:" & Now & vbNewLine & vbNewLine
                        TemplStrS = TemplStrS & "Selection Formula:" & vbNewLine & TempsSelect2 & vbNewLine & vbNewLine
                        TemplStrS = TemplStrS & "******************************************" & vbNewLine & vbNewLine
                        'Print report to the emailing printer

                        Cursor.Current = Cursors.WaitCursor

                        'Call Crystal to Prepare data
                        gp_PrintReportNET(ld_UserID, ldb_Path, lo_UseWinAuth, ls_DBName, ldb_Conn_String, DecriptedpassWord, _
                        "Email", ReportFullFileName, TempsSelect2, 0, ReportNameArray, ReportFileArray, TemplStrS, _
                        lb_Append, "", False, lb_IsBQDB)
                        Cursor.Current = Cursors.Default
                    Next Index

                Next
            End With

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent 2009", True)
        End Try

    End Sub
End Class
