' Builds the lists of filter fields that a chosen Crystal Reports template can be filtered on, and
' handles several form events. fp_GetFilterListNET works out the template path, using
' fp_GetTemplatepath to search the report subfolders. It loads the template and checks each of its
' tables against the database connection's schema. It then keeps only those candidate fields whose
' table the report uses, putting the date fields into one shared array and all others into a
' second. Those two arrays feed the six cmbField combos, so the combos must be unbound before the
' arrays are rebuilt.
Imports System.Data.OleDb
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports BQTimeLock100Net

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form


#Region "Procedures"
    Private Sub fp_GetFilterListNET()
        Dim lFn As Short
        Dim lStr As String
        Dim lArrayFieldNames() As String
        Dim lArrayFieldValues() As String
        Dim lReport As ReportDocument
        Dim Name1(99) As String
        Dim Value1(99) As String
        Dim j As Short
        Dim Tmp As String
        Dim chkPath As String
        Dim lFurtherPath As String = ""
        Dim lCount3 As Integer
        Dim lCount4 As Integer
        Dim lCount5 As Short
        Dim lCount6 As Short
        Dim lCount7 As Short

        Cursor.Current = Cursors.WaitCursor
#If BQGENSTNG Then
#Else
        ' Both field arrays are rebuilt from scratch below with ReDim Preserve, so they are reset
        ' here. The combos are unbound first so they do not keep showing the old arrays while the
        ' new ones are built.
        lArrayFields2 = Nothing : lArrayFields = Nothing
        cmbField1.DataSource = Nothing : cmbField2.DataSource = Nothing : cmbField3.DataSource = Nothing : cmbField4.DataSource = Nothing : cmbField5.DataSource = Nothing : cmbField6.DataSource = Nothing
#End If

        '- if user is under development mode and while creating batch and send report to mail server
        '- in that case Report name is empty string
        If Trim(fs_ReportWanted & "") = "" And lstRepName.Items.Count > 0 Then
            ' When no report name has been set (the batch-creation case described above), the last
            ' entry in lstRepName is used as the report.
            fs_ReportWanted = lstRepName.Items(lstRepName.Items.Count - 1)
        End If

        ' Tmp holds the report name used for the rest of the method, and is also compared with a
        ' fixed subfolder-and-file name further down.
        Tmp = Trim(fs_ReportWanted & "")

        If Tmp = "" Then
            ' Still no name, so it is taken from the active row of gridFileList: cell 0 holds the
            ' file name and cell 1 the subfolder.
            If IsSubDir_Reports = True Then
                '-- When batch is created in Main Report Tab then at time Report Name, Subfolder name are saved seperated by
                '-- backslash( \ ) and Extension name is not saved
                Tmp = gridFileList.ActiveRow.Cells(1).Text.Trim & "\" & gridFileList.ActiveRow.Cells(0).Text.Trim
            Else
                ' Without subfolders, the file name in cell 0 is used alone.
                Tmp = Trim(gridFileList.ActiveRow.Cells(0).Text & "")
            End If
        End If

        '- This code is used in case of New report is saved from Main report where File name is saved without
        '- the Subfolder name.
        '- e.g. Sample.rpt -> Billing\Sample.rpt

        IsSubDir_Reports = True

        ' With no report name from any source there is nothing to load, so the combos stay unbound
        ' from the reset above.
        If Tmp = "" Then Exit Sub

        If IsSubDir_Reports = False Then
            ' Without subfolders the template sits directly in gs_ReportDir.
            chkPath = gs_ReportDir & Tmp
        Else
            ' Drops everything up to and including the first backslash, e.g. "Billing\Sample.rpt"
            ' becomes "Sample.rpt". With no backslash IndexOf gives -1, Remove(0, 0) removes
            ' nothing, and the name is kept whole.
            lFurtherPath = Tmp.Remove(0, Tmp.IndexOf("\") + 1)
            ' Searches the standard report subfolders for that bare file name and returns the full
            ' path, or Nothing when no folder holds it.
            chkPath = fp_GetTemplatepath(lFurtherPath, IsSubDir_Reports)
        End If

        ' In VB, Nothing = vbNullString is True, so a failed search lands here. The path is then
        ' built from gs_ReportDir plus the grid's subfolder and file name.
        If IsSubDir_Reports = True And chkPath = vbNullString Then
            chkPath = gs_ReportDir & gridFileList.ActiveRow.Cells(1).Text.Trim & "\" & gridFileList.ActiveRow.Cells(0).Text.Trim
        End If

        'Have to add something to NameArray in order to make it as big as needed
        lFn = UBound(Name1) : ReDim lArrayFieldNames(lFn) : ReDim lArrayFieldValues(lFn)

        ' Name1 holds the label shown in the combos and Value1 the matching Crystal field
        ' reference in the form {Table.Field}. Index 0 is left unused and the loop below reads
        ' indexes 1 to 99. Labels start with the user's custom entity captions from the
        ' gs_*_CusLabels arrays.
        Name1(1) = gs_ActivityCode_CusLabels(0) & " ID" : Value1(1) = "{Activity.ActivityID}"
        Name1(2) = gs_ActivityCode_CusLabels(0) & " Billable" : Value1(2) = "{Activity.ActivityBillable} "
        Name1(3) = gs_ActivityCode_CusLabels(0) & " Group" : Value1(3) = "{ActivityGroup.AGID}"

        Name1(4) = gs_Budget_Cuslabels(0) & " ID" : Value1(4) = "{Budget.BudgetID}"

        Name1(5) = gs_Client_CusLabels(0) & " ID" : Value1(5) = "{Client.ClientID}"
        Name1(6) = gs_Client_CusLabels(0) & " Zip Code" : Value1(6) = "{Client.ClientZip}"
        Name1(7) = gs_Client_CusLabels(0) & " Group" : Value1(7) = "{ClientGroup.CGID}"

        Name1(8) = gs_Employee_CusLabels(0) & " ID" : Value1(8) = "{Employee.EmployeeID}"
        Name1(9) = gs_Employee_CusLabels(0) & " Department" : Value1(9) = "{Employee.EmpDepartment}"
        Name1(10) = gs_Employee_CusLabels(0) & " Title" : Value1(10) = "{Employee.EmpTitle}"
        Name1(11) = gs_Employee_CusLabels(0) & " Group" : Value1(11) = "{EmployeeGroup.EGID}"

        Name1(12) = gs_ExpenseCode_CusLabels(0) & " ID" : Value1(12) = "{Expense.ExpID}"
        Name1(13) = gs_ExpenseCode_CusLabels(0) & " Group" : Value1(13) = "{ExpenseGroup.XGID}"

        Name1(14) = gs_ExpenseLog_CusLabels(0) & " Billable" : Value1(14) = "{ExpenseLog.ELBillable}"
        Name1(15) = gs_ExpenseLog_CusLabels(0) & " Billed" : Value1(15) = "{ExpenseLog.ELBilled}"
        Name1(16) = gs_ExpenseLog_CusLabels(0) & " " & gs_Employee_CusLabels(0) & " ID" : Value1(16) = "{ExpenseLog.EmployeeID}"
        Name1(17) = gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseCode_CusLabels(0) & " ID" : Value1(17) = "{ExpenseLog.ExpID}"

        Name1(18) = gs_ExpenseLog_CusLabels(0) & " Flag 1" : Value1(18) = "{ExpenseLog.ELFlag1}"
        Name1(19) = gs_ExpenseLog_CusLabels(0) & " Flag 2" : Value1(19) = "{ExpenseLog.ELFlag2}"
        Name1(20) = gs_ExpenseLog_CusLabels(0) & " Flag 3" : Value1(20) = "{ExpenseLog.ELFlag3}"

        Name1(21) = gs_ExpenseLog_CusLabels(0) & " Posted" : Value1(21) = "{ExpenseLog.ELPosted}"
        Name1(22) = gs_ExpenseLog_CusLabels(0) & " " & gs_Project_CusLabels(0) & " ID" : Value1(22) = "{ExpenseLog.ProjectID}"

        Name1(23) = "Fee Schedule ID" : Value1(23) = "{FeeSchedule.FSID}"

        ' The wrapping "xx" makes the text taken from the second character up to the dot equal
        ' "x{Payment". That never equals a report table name, so the filter loop skips this entry.
        Name1(24) = "Payment ID" : Value1(24) = "xx{Payment.PayID}xx"
        Name1(25) = "Payment " & gs_Client_CusLabels(0) & " ID" : Value1(25) = "{Payment.ClientID}"
        Name1(26) = "Payment Retainer" : Value1(26) = "{Payment.PayRetainer}"

        Name1(27) = gs_Project_CusLabels(0) & " ID" : Value1(27) = "{Project.ProjectID}"
        Name1(28) = "Parent " & gs_Project_CusLabels(0) & " ID" : Value1(28) = "{Project.ParentProjectID}"
        Name1(29) = gs_Project_CusLabels(0) & " " & gs_Budget_Cuslabels(0) & " ID" : Value1(29) = "{Project.BudgetID}"
        Name1(30) = gs_Project_CusLabels(0) & " " & gs_Client_CusLabels(0) & " ID" : Value1(30) = "{Project.ClientID}"
        Name1(31) = gs_Project_CusLabels(0) & " Contract Type" : Value1(31) = "{Project.ProjectConType}"
        Name1(32) = gs_Project_CusLabels(0) & " Fee Schedule" : Value1(32) = "{Project.FSID}"
        Name1(33) = gs_Project_CusLabels(0) & " Manager" : Value1(33) = "{Project.EmployeeID}"
        Name1(34) = gs_Project_CusLabels(0) & " Status" : Value1(34) = "{Project.ProjectStatus}"
        Name1(35) = gs_Project_CusLabels(0) & " Group" : Value1(35) = "{ProjectGroup.PGID}"

        Name1(36) = gs_TimeEntry_CusLabels(0) & " " & gs_ActivityCode_CusLabels(0) & " ID" : Value1(36) = "{TimeEntry.ActivityID}"
        Name1(37) = gs_TimeEntry_CusLabels(0) & " Bill" : Value1(37) = "{TimeEntry.TEBill}"
        Name1(38) = gs_TimeEntry_CusLabels(0) & " Bill Status" : Value1(38) = "{TimeEntry.TEBillStatus}"
        Name1(39) = gs_TimeEntry_CusLabels(0) & " " & gs_Employee_CusLabels(0) & " ID" : Value1(39) = "{TimeEntry.EmployeeID}"
        Name1(40) = gs_TimeEntry_CusLabels(0) & " Extra Work" : Value1(40) = "{TimeEntry.TEXtraWork}"
        Name1(41) = gs_TimeEntry_CusLabels(0) & " Posted" : Value1(41) = "{TimeEntry.TEPosted}"
        Name1(42) = gs_TimeEntry_CusLabels(0) & " Flag 1" : Value1(42) = "{TimeEntry.TEFlag1}"
        Name1(43) = gs_TimeEntry_CusLabels(0) & " Flag 2" : Value1(43) = "{TimeEntry.TEFlag2}"
        Name1(44) = gs_TimeEntry_CusLabels(0) & " Flag 3" : Value1(44) = "{TimeEntry.TEFlag3}"
        Name1(45) = gs_TimeEntry_CusLabels(0) & " OT" : Value1(45) = "{TimeEntry.TEOT}"
        Name1(46) = gs_TimeEntry_CusLabels(0) & " " & gs_Project_CusLabels(0) & " ID" : Value1(46) = "{TimeEntry.ProjectID}"
        Name1(47) = gs_TimeEntry_CusLabels(0) & " Posted" : Value1(47) = "{TimeEntry.TEPosted}"

        Name1(48) = "Transaction Inv Num" : Value1(48) = "{TransactionTable.TransactionInvNum}"
        ' Same xx wrapping as entry 24, so this entry is skipped in the same way.
        Name1(49) = "Transaction Pay ID" : Value1(49) = "xx{TransactionTable.PayID}xx"
        Name1(50) = "Transaction " & gs_Project_CusLabels(0) & " ID" : Value1(50) = "{TransactionTable.ProjectID}"

        Name1(51) = gs_Project_CusLabels(0) & " ID (PC)" : Value1(51) = "{ProjectControl.ProjectID} "
        Name1(52) = "Time Expense " & gs_Project_CusLabels(0) & " ID" : Value1(52) = "{TimeExpense.ProjectID} "
        Name1(53) = "Time Expense " & gs_Employee_CusLabels(0) & " ID" : Value1(53) = "{TimeExpense.EmployeeID} "

        ' Entries 54 to 61 are the date fields. The loop below routes exactly this index range
        ' into lArrayFields, which feeds cmbField1 and cmbField2.
        Name1(54) = gs_Employee_CusLabels(0) & " Date Hired" : Value1(54) = "{Employee.EmpDateHired}"

        Name1(55) = gs_ExpenseLog_CusLabels(0) & " Date" : Value1(55) = "{ExpenseLog.ELDate}"
        Name1(56) = "Payment Date" : Value1(56) = "{Payment.PayDate}"
        Name1(57) = gs_Project_CusLabels(0) & " Start Date" : Value1(57) = "{Project.ProjectStartDate}"
        Name1(58) = gs_TimeEntry_CusLabels(0) & " Date" : Value1(58) = "{TimeEntry.TEDate}"
        Name1(59) = "Transaction Date" : Value1(59) = "{TransactionTable.TransactionDate}"
        Name1(60) = "Invoice Date" : Value1(60) = "{TransactionTable.InvoiceDate}"
        Name1(61) = "Time Expense Date" : Value1(61) = "{TimeExpense.TEDate}"

        Name1(62) = gs_Employee_CusLabels(0) & " Custom1" : Value1(62) = "{Employee.EmpOther1}"
        Name1(63) = gs_Employee_CusLabels(0) & " Custom2" : Value1(63) = "{Employee.EmpOther2}"
        Name1(64) = gs_Employee_CusLabels(0) & " Custom3" : Value1(64) = "{Employee.EmpOther3}"
        Name1(65) = gs_Employee_CusLabels(0) & " Custom4" : Value1(65) = "{Employee.EmpOther4}"
        Name1(66) = gs_Employee_CusLabels(0) & " Custom5" : Value1(66) = "{Employee.EmpOther5}"

        Name1(67) = gs_Client_CusLabels(0) & " Custom1" : Value1(67) = "{Client.ClientOther1}"
        Name1(68) = gs_Client_CusLabels(0) & " Custom2" : Value1(68) = "{Client.ClientOther2}"
        Name1(69) = gs_Client_CusLabels(0) & " Custom3" : Value1(69) = "{Client.ClientOther3}"
        Name1(70) = gs_Client_CusLabels(0) & " Custom4" : Value1(70) = "{Client.ClientOther4}"
        Name1(71) = gs_Client_CusLabels(0) & " Custom5" : Value1(71) = "{Client.ClientOther5}"

        Name1(72) = gs_Project_CusLabels(0) & " Custom1" : Value1(72) = "{Project.ProjectOther1}"
        Name1(73) = gs_Project_CusLabels(0) & " Custom2" : Value1(73) = "{Project.ProjectOther2}"
        Name1(74) = gs_Project_CusLabels(0) & " Custom3" : Value1(74) = "{Project.ProjectOther3}"
        Name1(75) = gs_Project_CusLabels(0) & " Custom4" : Value1(75) = "{Project.ProjectOther4}"
        Name1(76) = gs_Project_CusLabels(0) & " Custom5" : Value1(76) = "{Project.ProjectOther5}"
        Name1(77) = gs_Project_CusLabels(0) & " Custom6" : Value1(77) = "{Project.ProjectOther6}"
        Name1(78) = gs_Project_CusLabels(0) & " Custom7" : Value1(78) = "{Project.ProjectOther7}"

        Name1(79) = "Payment Method" : Value1(79) = "{Payment.PayMethod}"

        Name1(80) = "Time Expense Billable" : Value1(80) = "{TimeExpense.TEBill}"
        Name1(81) = "Time Expense Bill Status" : Value1(81) = "{TimeExpense.TEBillStatus}"
        Name1(82) = "Time Expense Approved" : Value1(82) = "{TimeExpense.TEPosted}"
        Name1(83) = "Time Expense Overtime" : Value1(83) = "{TimeExpense.TEOT}"
        Name1(84) = "Time Expense is Vendor" : Value1(84) = "{TimeExpense.IsSub}"
        Name1(85) = "Time Expense Extra" : Value1(85) = "{TimeExpense.TEXtraWork}"
        Name1(86) = "Time Expense Flag 1" : Value1(86) = "{TimeExpense.TEFlag1}"
        Name1(87) = "Time Expense Flag 2" : Value1(87) = "{TimeExpense.TEFlag2}"
        Name1(88) = "Time Expense Flag 3" : Value1(88) = "{TimeExpense.TEFlag3}"

        Name1(89) = "Time Expense Approval Status" : Value1(89) = "{TimeExpense.ApprovalStatus}"
        Name1(90) = "Time Expense Memo Exists" : Value1(90) = "{TimeExpense.TEMemoExists}"
        Name1(91) = "Time Expense Bill Rate" : Value1(91) = "{TimeExpense.TEBillRate}"
        Name1(92) = "Time Expense Cost Rate" : Value1(92) = "{TimeExpense.TECostRate}"

        Name1(93) = "Time Expense Reimbursable" : Value1(93) = "{ExpenseLog.Reimbursable}"
        Name1(94) = gs_ExpenseCode_CusLabels(0) & " Paid to " & gs_Employee_CusLabels(0) : Value1(94) = "{ExpenseLog.ELPaid}"

        Name1(95) = gs_ExpenseCode_CusLabels(0) & " Is Product" : Value1(95) = "{ExpenseLog.IsProduct}"

        Name1(96) = gs_ActivityCode_CusLabels(0) & " Is Inactive" : Value1(96) = "{Activity.IsInActive}"
        Name1(97) = gs_ExpenseCode_CusLabels(0) & " Billable" : Value1(97) = "{Expense.ExpBillable}"
        Name1(98) = gs_ExpenseCode_CusLabels(0) & " Is Inactive" : Value1(98) = "{Expense.IsInActive}"

        Name1(99) = "Time Expense Item" : Value1(99) = "{TimeExpense.ActivityID}"

        ' lCount5 = 504 marks the load step. If ReportDocument.Load raises an error, the handler
        ' sees 504 and reports a missing file. lCount6 and lCount7 are loop counters; assigning
        ' Nothing to them gives 0.
        lCount3 = 0 : lCount4 = 0 : lCount5 = 504 : lCount6 = Nothing : lCount7 = Nothing
        '**************  Check we don't have a syntax error
        On Error GoTo lErrorHandle

        ' Any runtime error from here on jumps to lErrorHandle through the On Error statement
        ' above.
        lReport = New ReportDocument
        lReport.Load(chkPath)

        ' Load succeeded, so lCount5 is cleared to 0. A later error therefore shows as a general
        ' error number, not as a missing file.
        lCount5 = Nothing

        ' GetSchema("Tables") returns one row per table in the open connection. Item(2) of each
        ' row is the TABLE_NAME column.
        Dim lDTSchma As DataTable = cnGlobal.GetSchema("Tables")
        Dim lIsTableOk As Boolean
        ' Each table the report uses must exist in the connected database. The first one missing
        ' sets code 99 and jumps to the error message, so no combos are filled.
        For lCount6 = 0 To lReport.Database.Tables.Count - 1
            lIsTableOk = False
            For lCount7 = 0 To lDTSchma.Rows.Count - 1
                If lReport.Database.Tables(lCount6).Name = lDTSchma.Rows(lCount7).Item(2) Then
                    lIsTableOk = True
                    Exit For
                End If
            Next
            ' The inner loop found no schema row with this table's name.
            If lIsTableOk = False Then
                lCount5 = 99
                GoTo lErrorHandle
            End If
        Next
        '***********************

        For j = 1 To 99
            ' Each candidate field is kept only if its table is one of the report's tables. The
            ' table name is the text between the opening brace and the dot, e.g.
            ' "{Activity.ActivityID}" has its dot at index 9, so Substring(1, 8) gives "Activity".
            lStr = Value1(j)
            lCount6 = Nothing : lCount7 = Nothing
            lIsTableOk = False
            For lCount6 = 0 To lReport.Database.Tables.Count - 1
                If lReport.Database.Tables(lCount6).Name = lStr.Substring(1, lStr.IndexOf(".") - 1) Then
                    lIsTableOk = True : Exit For
                End If
            Next
            If lIsTableOk = False Then
                Continue For
            End If
            ' For this one report the Payment client ID and Payment date entries are left out even
            ' though their table is present.
            If Tmp = "Billing\Account Transaction.rpt" And (Name1(j) = "Payment " & gs_Client_CusLabels(0) & " ID" Or Name1(j) = "Payment Date") Then
                Continue For
            End If
            ' Indexes 54 to 61 (the dates) go to lArrayFields and all others to lArrayFields2.
            ' Each ReDim Preserve grows its array by one slot, so lCount3 and lCount4 end up equal
            ' to the number of entries stored.
            If j > 53 And j < 62 Then
                ReDim Preserve lArrayFields(lCount3)
                lArrayFields(lCount3) = Name1(j)
                lCount3 = lCount3 + 1
            Else
                ReDim Preserve lArrayFields2(lCount4)
                lArrayFields2(lCount4) = Name1(j)
                lCount4 = lCount4 + 1
            End If
        Next

        ' The typed text is cleared before rebinding so no combo keeps a field name from the
        ' previous report.
        cmbField1.Text = "" : cmbField2.Text = "" : cmbField3.Text = "" : cmbField4.Text = "" : cmbField5.Text = "" : cmbField6.Text = ""

        ' The first two combos share the date list, and the other four share the non-date list.
        cmbField1.DataSource = lArrayFields : cmbField2.DataSource = lArrayFields
        cmbField3.DataSource = lArrayFields2 : cmbField4.DataSource = lArrayFields2
        cmbField5.DataSource = lArrayFields2 : cmbField6.DataSource = lArrayFields2
        ' The report is closed once the field lists are built, since only its table list was
        ' needed.
        lReport.Close()
        lReport = Nothing
        Cursor.Current = Cursors.Default
        Exit Sub
' Reached through On Error for any runtime error after the handler was set, or by the explicit
' GoTo on a missing table. lCount5 tells the cases apart: 504 means load failed, 99 means a table
' is missing, and 0 means some later step failed.
lErrorHandle:
        Cursor.Current = Cursors.Default
        ' lReport is Nothing if the error came before the New ReportDocument line, so Close is
        ' only called on a created document.
        If Not lReport Is Nothing Then lReport.Close()
        Dim lMsgText As String
        If lCount5 = 504 Then
            lMsgText = " BillQuick Agent could not locate the following file" & ControlChars.Lf & ControlChars.Lf
            lMsgText = lMsgText & chkPath & ControlChars.Lf & ControlChars.Lf
            lMsgText = lMsgText & " Please make sure the settings are pointing to the correct file."
        Else
            lMsgText = "Error #:" & lCount5 & " - "
            Dim lName As String
            lName = New String("Not a BillQuick compatible Report file")
            lMsgText = lMsgText & lName & ".Please ask your system administrator to contact technical support immediately."
        End If

        MessageBox.Show(lMsgText, "BillQuick", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns the full path of a report template. The base folder is read from the registry, with
    ''' gs_ReportDir used when that read gives an empty value. For system reports, only the
    ''' subfolders named in BillQuick_StandardFolders are searched and names are matched
    ''' case-insensitively. Otherwise, a name that already contains a backslash is returned as is,
    ''' and only the other subfolders are searched, with exact case. If nothing matches, lPath stays
    ''' unassigned and Nothing is returned.
    ''' </summary>
    Private Function fp_GetTemplatepath(ByVal pReportFileName As String, ByVal pIsSystemReport As Boolean) As String
        Dim lPath As String
        Dim lFilePath As String
        Dim lRegPath As String = ""
        Dim lSection As String = "Reports"
        Dim lDirectory() As String
        Dim lFilePath1 As String

        lFilePath = gf_GetfromReg(lRegPath, lSection)

        'To avoid crash on opening Reports list if registry key does not have path
        If lFilePath = vbNullString Then
            lFilePath = gs_ReportDir
        End If

        ' Only the direct subfolders of the base folder are searched, and a template lying in the
        ' base folder itself is not found. GetDirectories throws if the folder does not exist.
        lDirectory = Directory.GetDirectories(lFilePath)

        If pIsSystemReport Then
            For Each lstr In lDirectory
                ' Array.BinarySearch finds a folder name only if BillQuick_StandardFolders is
                ' sorted with the default comparer. The name tested is the text after the last
                ' backslash, e.g. "C:\Reports\Billing" gives "Billing".
                If Array.BinarySearch(BillQuick_StandardFolders, lstr.Substring(lstr.LastIndexOf("\") + 1)) >= 0 Then
                    If Directory.Exists(lstr) Then
                        For Each lFilePath1 In Directory.GetFiles(lstr + "\", "*.rpt")
                            ' Only the file-name part is compared, upper-cased on both sides. The
                            ' returned path is built from the requested name, so it keeps the
                            ' caller's casing.
                            If lFilePath1.Substring(lFilePath1.LastIndexOf("\") + 1).ToUpper = pReportFileName.ToUpper Then
                                lPath = lstr + "\" + pReportFileName
                                Return lPath
                            End If
                        Next
                    End If
                End If
            Next
        Else
            ' A name that already holds a folder part is returned unchanged, with no check that
            ' the file exists.
            If pReportFileName.Contains("\") Then
                lPath = pReportFileName
            Else
                For Each lstr In lDirectory
                    ' The mirror of the system-report case: only folders not listed in
                    ' BillQuick_StandardFolders are searched.
                    If Array.BinarySearch(BillQuick_StandardFolders, lstr.Substring(lstr.LastIndexOf("\") + 1)) < 0 Then
                        If Directory.Exists(lstr) Then
                            For Each lFilePath1 In Directory.GetFiles(lstr + "\", "*.rpt")
                                If lFilePath1.Substring(lFilePath1.LastIndexOf("\") + 1) = pReportFileName Then
                                    lPath = lstr + "\" + pReportFileName
                                    Return lPath
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        End If

        Return lPath
    End Function
#End Region

#Region "Events"

    ''' <summary>
    ''' When the sixth filter's field was changed since it got focus (fs_GotFocusText),
    ''' fp_FillCombos refills the value combos for it. A From value with an empty To is copied into
    ''' To, so a single value acts as a one-item range. chk6 is checked whenever either bound has
    ''' text. Application.DoEvents lets pending UI messages run before and after these updates.
    ''' </summary>
    Private Sub cmbFrom6_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Application.DoEvents()
        If fs_GotFocusText <> cmbField6.Text And cmbField6.Text <> "" Then fp_FillCombos(cmbField6)
        If cmbFrom6.Text <> "" And cmbTo6.Text = "" Then cmbTo6.Text = Trim(cmbFrom6.Text)
        If Trim(cmbFrom6.Text) <> "" Or Trim(cmbTo6.Text) <> "" Then chk6.CheckState = CheckState.Checked Else chk6.CheckState = CheckState.Unchecked
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Each KeyDown handler passes the key event to gp_ddkeyup along with its own combo. Only the
    ''' From and To combos of filters 3 to 6 are handled here.
    ''' </summary>
    Private Sub cmbFrom3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        gp_ddkeyup(e, cmbFrom3)
    End Sub

    Private Sub cmbFrom4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        gp_ddkeyup(e, cmbFrom4)
    End Sub

    Private Sub cmbFrom5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        gp_ddkeyup(e, cmbFrom5)
    End Sub

    Private Sub cmbFrom6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        gp_ddkeyup(e, cmbFrom6)
    End Sub

    Private Sub cmbTo3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        gp_ddkeyup(e, cmbTo3)
    End Sub

    Private Sub cmbTo5_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        gp_ddkeyup(e, cmbTo5)
    End Sub

    Private Sub cmbTo6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        gp_ddkeyup(e, cmbTo6)
    End Sub

    Private Sub cmbTo4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        gp_ddkeyup(e, cmbTo4)
    End Sub


    ''' <summary>
    ''' The three datasets are refilled only when gs_NewRptSch has been raised, which avoids a
    ''' database round trip on every activation. The flag is then lowered.
    ''' </summary>
    Private Sub frmReports_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Try

            If gs_NewRptSch Then
                ' Each table is cleared before Fill so the reload replaces the old rows instead of
                ' adding to them.
                dSet.Tables("Qry").Clear()
                OleDbDataAdapter1.Fill(dSet, "Qry")
                dSet.Tables("Autorunstng").Clear()
                fa_Autorunstng.Fill(dSet, "Autorunstng")
                dSet.Tables("Grp").Clear()
                daQryName.Fill(dSet, "Grp")
                gs_NewRptSch = False
            End If

        Catch ex As Exception
            ' Any error during the reload goes to gp_ExceptionHandler. gs_NewRptSch is only
            ' lowered after all three fills succeed, so a failed reload is tried again on the next
            ' activation.
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub



    ''' <summary>
    ''' Ends the usage tracking for this form by its Name when the global tracking object exists.
    ''' This is compiled only when BQGENSTNG is not defined.
    ''' </summary>
    Private Sub frmReports_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
#If Not BQGENSTNG Then
        '- Track Usage.
        If Not objBQInstrumentGlobal Is Nothing Then objBQInstrumentGlobal.EndUsageTrack(Me.Name)
#End If
    End Sub


    ''' <summary>
    ''' If fp_DetectChanges reports unsaved edits, the user is asked whether to save them. A Yes
    ''' answer saves through fp_SaveClick. The close is not cancelled whichever answer is given, so
    ''' answering No discards the edits.
    ''' </summary>
    Private Sub frmReports_FormClosing(ByVal lSender1 As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If fp_DetectChanges() = True Then
            If MessageBox.Show("Do you  want to save changes to " & fs_ReportWanted & "?", "BillQuick Agent", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                fp_SaveClick("")
            End If
        End If
    End Sub

#End Region
End Class
