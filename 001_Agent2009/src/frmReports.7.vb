' Loads the From and To range combos on the report Filtering tab with the values available for
' whichever field the user picked in one of the field combos. The routine first maps the picked
' field's text, which is built at runtime from the custom label arrays, to one data source: a
' query against the report database, a small Yes/No or Billed/UnBilled table built in memory, or a
' fixed payment method table. Along with the source it picks the column captions and a layout
' mode. It then reopens the shared cnGlobal connection with the report connection string and picks
' the From/To pair by the field combo's name. It binds both combos to one DataTable and shapes
' their dropdown columns. If the connection fails to open, the user is sent to the Database
' Options tab and the range combos are not touched.
Imports System.Data.OleDb

Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form


    '*****************************************************************
    '  ROUTINE:   FP_FillCombos()
    '
    '  Loads fields into the Filtering tab of the window.
    '
    '*****************************************************************
    Private Sub fp_FillCombos(ByRef comboname As UltraCombo)
        'If no field is selected in the combo box, do not load fields into the filter combos.
        If comboname.Text.Trim() = "" Then Exit Sub

        ' Holds the two-row table built by the yes/no and billed/unbilled branches; a non-zero row
        ' count later means no query is run for this field.
        Dim dtFilterData As New DataTable
        Dim drNewRow As DataRow
        ' Filled only by the Payment Method branch, and checked before dtFilterData when the
        ' binding source is chosen.
        Dim dtEnumeratedData As New DataTable
        ' Set only by the employee ID branch, whose query returns an extra Sub column that is
        ' later shown as a checkbox.
        Dim bIsEmployeeField As Boolean
        ' Column bound as ValueMember; for query-backed fields it also serves as the
        ' DisplayMember.
        Dim sValueField As String
        ' Read only when an in-memory table is bound; for query results the value column is
        ' displayed instead.
        Dim sDisplayField As String
        ' -1 selects the two-column lookup layout (value plus a visible description column); 0
        ' selects a single visible column sized to the combo.
        Dim iAllowType As Short
        ' Left unassigned by the in-memory branches; VB treats an unassigned String as equal to
        ' "", which the check at the end of the routine relies on.
        Dim sSQL As String
        ' Despite its name, this only becomes the header caption of the first dropdown column.
        Dim sSortOrder As String
        ' Caption for the second dropdown column, assigned only by branches that use the -1
        ' layout.
        Dim sIndex As String
        Dim iEnumerated As Short

        ' The range pair that receives the data, chosen from the field combo's name once the
        ' connection is open.
        Dim cmbMemberFrom As UltraCombo
        Dim cmbMemberTo As UltraCombo

        ' Case values are built from the current gs_*_CusLabels(0) labels, so they follow renamed
        ' entities. VB tests the Case lists in order and the first match wins, so a text that
        ' appears in two lists takes the earlier branch. The untrimmed Text is compared.
        Select Case comboname.Text
            Case gs_ActivityCode_CusLabels(0) & " ID", gs_TimeEntry_CusLabels(0) & " " & gs_ActivityCode_CusLabels(0) & " ID"
                ' Only active activities are offered (isInActive=0); an inactive ID cannot be
                ' picked from this list.
                sSQL = "SELECT ActivityID, ActivityDescription FROM Activity WHERE isInActive=0 ORDER BY ActivityID;"
                sValueField = "ActivityID"
                sDisplayField = "ActivityDescription"
                sSortOrder = "ID"
                sIndex = "Description"
                iAllowType = -1
            Case gs_ActivityCode_CusLabels(0) & " Billable"
                ' The table has two columns: BoolText comes first and becomes column 0 with the
                ' header caption, and BoolDBvalue is column 1, which is hidden because iAllowType
                ' is 0. The stored values are the strings "-1" and "0".
                dtFilterData.Columns.Add("BoolText")
                dtFilterData.Columns.Add("BoolDBvalue")
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "Yes"
                drNewRow("BoolDBvalue") = "-1"
                dtFilterData.Rows.Add(drNewRow)
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "No"
                drNewRow("BoolDBvalue") = "0"
                dtFilterData.Rows.Add(drNewRow)
                sValueField = "BoolDBvalue"
                sDisplayField = "BoolText"
                sSortOrder = "Billable"
                iAllowType = 0
                iEnumerated = 0
            Case gs_ActivityCode_CusLabels(0) & " Group"
                sSQL = "SELECT AGID, AGDesc FROM ActivityGroup ORDER BY AGID;"
                sValueField = "AGID"
                sDisplayField = "AGDesc"
                sSortOrder = "ID"
                sIndex = "Name"
                iAllowType = -1
            Case gs_Budget_Cuslabels(0) & " ID", gs_Project_CusLabels(0) & " " & gs_Budget_Cuslabels(0) & " ID"
                sSQL = "SELECT BudgetID, BudgetGroupDesc FROM Budget ORDER BY BudgetID;"
                sValueField = "BudgetID"
                sDisplayField = "BudgetGroupDesc"
                sSortOrder = "ID"
                sIndex = "Desc"
                iAllowType = -1
            ' Three different field texts share the same client ID list.
            Case gs_Client_CusLabels(0) & " ID", "Payment " & gs_Client_CusLabels(0) & " ID", gs_Project_CusLabels(0) & " " & gs_Client_CusLabels(0) & " ID"
                sSQL = "SELECT ClientID, ClientCompany FROM Client ORDER BY ClientID;"
                sValueField = "ClientID"
                sDisplayField = "ClientCompany"
                sSortOrder = "ID"
                sIndex = "Company"
                iAllowType = -1
            Case gs_Client_CusLabels(0) & " Zip Code"
                ' DISTINCT single-column lists have no description column, so these branches use
                ' layout 0 and set no sIndex.
                sSQL = "SELECT DISTINCT ClientZip FROM Client WHERE ClientZip IS NOT NULL ORDER BY ClientZip;"
                sValueField = "ClientZip"
                sSortOrder = "Zip Code"
                iAllowType = 0
                iEnumerated = 0
            Case gs_Client_CusLabels(0) & " Group"
                sSQL = "SELECT CGID, CGName FROM ClientGroup ORDER BY CGID;"
                sValueField = "CGID"
                sDisplayField = "CGName"
                sSortOrder = "ID"
                sIndex = "Name"
                iAllowType = -1
            Case gs_Employee_CusLabels(0) & " ID", gs_ExpenseLog_CusLabels(0) & " " & gs_Employee_CusLabels(0) & " ID", gs_Project_CusLabels(0) & " Manager", gs_TimeEntry_CusLabels(0) & " " & gs_Employee_CusLabels(0) & " ID", "Time Expense " & gs_Employee_CusLabels(0) & " ID"
                ' Besides ID and last name, the query returns IsSub under the alias Sub as a third
                ' column; the checkbox styling near the end of the routine looks for that alias.
                sSQL = "SELECT EmployeeID, EmpLName, IsSub As Sub FROM Employee ORDER BY EmployeeID;"
                sValueField = "EmployeeID"
                sDisplayField = "EmpLName"
                sSortOrder = "ID"
                sIndex = "Last Name"
                iAllowType = -1
                bIsEmployeeField = True
            Case gs_Employee_CusLabels(0) & " Department"
                sSQL = "SELECT DISTINCT EmpDepartment FROM Employee WHERE EmpDepartment IS NOT NULL ORDER BY EmpDepartment;"
                sValueField = "EmpDepartment"
                sSortOrder = "Department"
                iAllowType = 0
                iEnumerated = 0
            Case gs_Employee_CusLabels(0) & " Title"
                sSQL = "SELECT DISTINCT EmpTitle FROM Employee EmpTitle WHERE EmpTitle IS NOT NULL ORDER BY EmpTitle"
                sValueField = "EmpTitle"
                sSortOrder = "Title"
                iAllowType = 0
                iEnumerated = 0
            Case gs_Employee_CusLabels(0) & " Group"
                sSQL = "SELECT EGID, EGName FROM EmployeeGroup ORDER BY EGID;"
                sValueField = "EGID"
                sDisplayField = "EGName"
                sSortOrder = "ID"
                sIndex = "Name"
                iAllowType = -1
            Case gs_ExpenseCode_CusLabels(0) & " ID"
                sSQL = "SELECT ExpID, ExpDescription FROM Expense ORDER BY ExpID;"
                sValueField = "ExpID"
                sDisplayField = "ExpDescription"
                sSortOrder = "ID"
                sIndex = "Description"
                iAllowType = -1
            Case gs_ExpenseCode_CusLabels(0) & " Group"
                sSQL = "SELECT XGID, XGName FROM ExpenseGroup ORDER BY XGID;"
                sValueField = "XGID"
                sDisplayField = "XGName"

                sSortOrder = "ID"
                sIndex = "Name"
                iAllowType = -1
            Case gs_ExpenseLog_CusLabels(0) & " Billable"
                sSQL = "SELECT DISTINCT ELBillable FROM ExpenseLog WHERE ELBillable IS NOT NULL;"
                sValueField = "ELBillable"
                sSortOrder = "Billable"
                iAllowType = 0
                iEnumerated = 2
            Case gs_ExpenseLog_CusLabels(0) & " Billed"
                dtFilterData.Columns.Add("BoolText")
                dtFilterData.Columns.Add("BoolDBvalue")
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "Yes"
                ' Unlike the -1/0 flags, this field's stored values are the letters "P" (Yes) and
                ' "N" (No).
                drNewRow("BoolDBvalue") = "P"
                dtFilterData.Rows.Add(drNewRow)
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "No"
                drNewRow("BoolDBvalue") = "N"
                dtFilterData.Rows.Add(drNewRow)
                sValueField = "BoolDBvalue"
                sDisplayField = "BoolText"
                sSortOrder = "Billed"
                iAllowType = 0
                iEnumerated = 0
            Case gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseCode_CusLabels(0) & " ID"
                sSQL = "SELECT ExpID, ExpDescription FROM Expense ORDER BY ExpID;"
                sValueField = "ExpID"
                sDisplayField = "ExpDescription"
                sSortOrder = "ID"
                sIndex = "Description"
                iAllowType = -1
            Case gs_ExpenseLog_CusLabels(0) & " Flag 1"
                sSQL = "SELECT DISTINCT ELFlag1 FROM ExpenseLog WHERE ELFlag1 IS NOT NULL;"
                sValueField = "ELFlag1"
                sSortOrder = "Flag 1"
                iAllowType = 0
                iEnumerated = 2
            Case gs_ExpenseLog_CusLabels(0) & " Flag 2"
                sSQL = "SELECT DISTINCT ELFlag2 FROM ExpenseLog WHERE ELFlag2 IS NOT NULL;"
                sValueField = "ELFlag2"
                sSortOrder = "Flag 2"
                iAllowType = 0
                iEnumerated = 2
            Case gs_ExpenseLog_CusLabels(0) & " Flag 3"
                sSQL = "SELECT DISTINCT ELFlag3 FROM ExpenseLog WHERE ELFlag3 IS NOT NULL;"
                sValueField = "ELFlag3"
                sSortOrder = "Flag 3"
                iAllowType = 0
                iEnumerated = 2
            Case gs_ExpenseLog_CusLabels(0) & " Posted"
                dtFilterData.Columns.Add("BoolText")
                dtFilterData.Columns.Add("BoolDBvalue")
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "Yes"
                drNewRow("BoolDBvalue") = "-1"
                dtFilterData.Rows.Add(drNewRow)
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "No"
                drNewRow("BoolDBvalue") = "0"
                dtFilterData.Rows.Add(drNewRow)
                sValueField = "BoolDBvalue"
                sDisplayField = "BoolText"
                sSortOrder = "Posted"
                iAllowType = 0
                iEnumerated = 0
            ' Seven field texts, including the "(PC)" and Parent variants, all load the same
            ' project list.
            Case "Time Expense " & gs_Project_CusLabels(0) & " ID", gs_ExpenseLog_CusLabels(0) & " " & gs_Project_CusLabels(0) & " ID", gs_Project_CusLabels(0) & " ID", gs_TimeEntry_CusLabels(0) & " " & gs_Project_CusLabels(0) & " ID", "Transaction " & gs_Project_CusLabels(0) & " ID", "Parent " & gs_Project_CusLabels(0) & " ID", gs_Project_CusLabels(0) & " ID (PC)"
                sSQL = "SELECT ProjectID, ProjectName FROM Project ORDER BY ProjectID;"
                sValueField = "ProjectID"
                sDisplayField = "ProjectName"
                sSortOrder = "ID"
                sIndex = "Name"
                iAllowType = -1
            Case "Fee Schedule ID", gs_Project_CusLabels(0) & " Fee Schedule"
                ' Fee schedules whose status is NULL count as active along with those marked
                ' 'Active'.
                sSQL = "SELECT FSID, FSName FROM FeeSchedule  WHERE (status IS NULL OR status = 'Active') ORDER BY FSID;"
                sValueField = "FSID"
                sDisplayField = "FSName"
                sSortOrder = "ID"
                sIndex = "Name"
                iAllowType = -1
            Case "Payment ID"
                ' The second column shows each payment's client ID rather than a description, and
                ' its caption is "Client ID".
                sSQL = "SELECT PayID, ClientID FROM Payment ORDER BY PayID;"
                sValueField = "PayID"
                sDisplayField = "ClientID"
                sSortOrder = "ID"
                sIndex = "Client ID"
                iAllowType = -1
            Case "Payment Retainer"
                sSQL = "SELECT DISTINCT PayRetainer FROM Payment WHERE PayRetainer IS NOT NULL ORDER BY PayRetainer;"
                sValueField = "PayRetainer"
                sSortOrder = "Retainer"
                iAllowType = 0
                iEnumerated = 2
            Case gs_Project_CusLabels(0) & " Contract Type"
                sSQL = "SELECT DISTINCT ProjectConType FROM Project WHERE ProjectConType IS NOT NULL ORDER BY ProjectConType;"
                sValueField = "ProjectConType"
                sSortOrder = "Contract Type"
                iAllowType = 0
                iEnumerated = 0
            Case gs_Project_CusLabels(0) & " Status"
                sSQL = "SELECT DISTINCT ProjectStatus FROM Project WHERE ProjectStatus IS NOT NULL ORDER BY ProjectStatus;"
                sValueField = "ProjectStatus"
                sSortOrder = "Status"
                iAllowType = 0
                iEnumerated = 0
            Case gs_Project_CusLabels(0) & " Group"
                sSQL = "SELECT PGID, PGName FROM ProjectGroup ORDER BY PGID;"
                sValueField = "PGID"
                sDisplayField = "PGName"
                sSortOrder = "ID"
                sIndex = "Name"
                iAllowType = -1
            Case "Time Expense Reimbursable"
                dtFilterData.Columns.Add("BoolText")
                dtFilterData.Columns.Add("BoolDBvalue")
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "Yes"
                drNewRow("BoolDBvalue") = "-1"
                dtFilterData.Rows.Add(drNewRow)
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "No"
                drNewRow("BoolDBvalue") = "0"
                dtFilterData.Rows.Add(drNewRow)
                sValueField = "BoolDBvalue"
                sDisplayField = "BoolText"
                sSortOrder = "Reimbursable"
                iAllowType = 0
                iEnumerated = 0
            Case gs_TimeEntry_CusLabels(0) & " Bill", "Time Expense Billable", gs_ExpenseCode_CusLabels(0) & " Paid to Employee", gs_ExpenseCode_CusLabels(0) & " Is Product", gs_ExpenseCode_CusLabels(0) & " Billable"
                dtFilterData.Columns.Add("BoolText")
                dtFilterData.Columns.Add("BoolDBvalue")
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "Yes"
                drNewRow("BoolDBvalue") = "-1"
                dtFilterData.Rows.Add(drNewRow)
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "No"
                drNewRow("BoolDBvalue") = "0"
                dtFilterData.Rows.Add(drNewRow)
                sValueField = "BoolDBvalue"
                sDisplayField = "BoolText"
                sSortOrder = "Billable"
                iAllowType = 0
                iEnumerated = 0
            Case gs_TimeEntry_CusLabels(0) & " Bill Status", "Time Expense Bill Status"
                ' The user sees Billed/UnBilled, while the combos store "P"/"N" as values.
                dtFilterData.Columns.Add("BoolText")
                dtFilterData.Columns.Add("BoolDBvalue")
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "Billed"
                drNewRow("BoolDBvalue") = "P"
                dtFilterData.Rows.Add(drNewRow)
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "UnBilled"
                drNewRow("BoolDBvalue") = "N"
                dtFilterData.Rows.Add(drNewRow)
                sValueField = "BoolDBvalue"
                sDisplayField = "BoolText"
                sSortOrder = "Status"
                iAllowType = 0
                iEnumerated = 0
            Case gs_TimeEntry_CusLabels(0) & " Extra Work", "Time Expense is Vendor", "Time Expense Extra", "Time Expense Memo Exists", gs_ActivityCode_CusLabels(0) & " Is Inactive", gs_ExpenseCode_CusLabels(0) & " Is Inactive", gs_ExpenseCode_CusLabels(0) & " Billable"
                dtFilterData.Columns.Add("BoolText")
                dtFilterData.Columns.Add("BoolDBvalue")
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "Yes"
                drNewRow("BoolDBvalue") = "-1"
                dtFilterData.Rows.Add(drNewRow)
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "No"
                drNewRow("BoolDBvalue") = "0"
                dtFilterData.Rows.Add(drNewRow)
                sValueField = "BoolDBvalue"
                sDisplayField = "BoolText"
                ' This branch serves several fields, so the picked field's own text becomes the
                ' header caption.
                sSortOrder = comboname.Text
                iAllowType = 0
                iEnumerated = 0
            Case gs_TimeEntry_CusLabels(0) & " Flag 1", "Time Expense Flag 1"
                sSQL = "SELECT DISTINCT TEFlag1 FROM TimeEntry WHERE TEFlag1 IS NOT NULL;"
                sValueField = "TEFlag1"
                sSortOrder = "Flag 1"
                iAllowType = 0
                iEnumerated = 2
            Case gs_TimeEntry_CusLabels(0) & " Flag 2", "Time Expense Flag 2"
                sSQL = "SELECT DISTINCT TEFlag2 FROM TimeEntry WHERE TEFlag2 IS NOT NULL;"
                sValueField = "TEFlag2"
                sSortOrder = "Flag 2"
                iAllowType = 0
                iEnumerated = 2
            Case gs_TimeEntry_CusLabels(0) & " Flag 3", "Time Expense Flag 3"
                sSQL = "SELECT DISTINCT TEFlag3 FROM TimeEntry WHERE TEFlag3 IS NOT NULL;"
                sValueField = "TEFlag3"
                sSortOrder = "Flag 3"
                iAllowType = 0
                iEnumerated = 2
            Case "Time Expense Approval Status"
                sSQL = "SELECT DISTINCT TimeExpense.ApprovalStatus FROM TimeExpense WHERE TimeExpense.ApprovalStatus IS NOT NULL;"
                sValueField = "ApprovalStatus"
                sSortOrder = "Approval Status"
                iAllowType = 0
                iEnumerated = 2
            Case gs_TimeEntry_CusLabels(0) & " OT", "Time Expense Overtime"
                dtFilterData.Columns.Add("BoolText")
                dtFilterData.Columns.Add("BoolDBvalue")
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "Yes"
                drNewRow("BoolDBvalue") = "-1"
                dtFilterData.Rows.Add(drNewRow)
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "No"
                drNewRow("BoolDBvalue") = "0"
                dtFilterData.Rows.Add(drNewRow)
                sValueField = "BoolDBvalue"
                sDisplayField = "BoolText"
                sSortOrder = "Over Time"
                iAllowType = 0
                iEnumerated = 0
            Case gs_TimeEntry_CusLabels(0) & " Posted", "Time Expense Approved"
                dtFilterData.Columns.Add("BoolText")
                dtFilterData.Columns.Add("BoolDBvalue")
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "Yes"
                drNewRow("BoolDBvalue") = "-1"
                dtFilterData.Rows.Add(drNewRow)
                drNewRow = dtFilterData.NewRow()
                drNewRow("BoolText") = "No"
                drNewRow("BoolDBvalue") = "0"
                dtFilterData.Rows.Add(drNewRow)
                sValueField = "BoolDBvalue"
                sDisplayField = "BoolText"
                sSortOrder = "Posted"
                iAllowType = 0
                iEnumerated = 0
            Case "Transaction Inv Num"
                sSQL = "SELECT DISTINCT TransactionInvNum FROM TransactionTable WHERE TransactionInvNum IS NOT NULL ORDER BY TransactionInvNum;"
                sValueField = "TransactionInvNum"
                sSortOrder = "Inv #"
                iAllowType = 0
                iEnumerated = 0
            Case "Transaction Pay ID"
                sSQL = "SELECT DISTINCT PayID FROM TransactionTable WHERE PayID IS NOT NULL ORDER BY PayID;"
                sValueField = "PayID"
                sSortOrder = "ID"
                iAllowType = 0
                iEnumerated = 0
            Case gs_Employee_CusLabels(0) & " Custom1", gs_Employee_CusLabels(0) & " Custom2", gs_Employee_CusLabels(0) & " Custom3", gs_Employee_CusLabels(0) & " Custom4", gs_Employee_CusLabels(0) & " Custom5"
                ' The column name comes from the last character of the text. For example, with an
                ' employee label of "Employee", "Employee Custom4" gives EmpOther4, and the query
                ' becomes SELECT DISTINCT EmpOther4 FROM Employee WHERE (EmpOther4 IS NOT NULL)
                ' AND (EmpOther4 <> '');
                sValueField = "EmpOther" & comboname.Text.Substring(comboname.Text.Length - 1, 1) ' Grab the number from the end of the combo box's text
                sSQL = "SELECT DISTINCT " & sValueField & " FROM Employee "
                sSQL &= "WHERE (" & sValueField & " IS NOT NULL) "
                ' Empty strings are filtered out as well as NULLs, so only real entered values
                ' appear.
                sSQL &= "AND (" & sValueField & " <> '');"
                sSortOrder = "Value"
                iAllowType = 0
                iEnumerated = 0
            Case gs_Client_CusLabels(0) & " Custom1", gs_Client_CusLabels(0) & " Custom2", gs_Client_CusLabels(0) & " Custom3", gs_Client_CusLabels(0) & " Custom4", gs_Client_CusLabels(0) & " Custom5"
                sValueField = "ClientOther" & comboname.Text.Substring(comboname.Text.Length - 1, 1) ' Grab the number from the end of the combo box's text
                sSQL = "SELECT DISTINCT " & sValueField & " FROM Client "
                sSQL &= "WHERE (" & sValueField & " IS NOT NULL) "
                sSQL &= "AND (" & sValueField & " <> '');"
                sSortOrder = "Value"
                iAllowType = 0
                iEnumerated = 0
            Case gs_Project_CusLabels(0) & " Custom1", gs_Project_CusLabels(0) & " Custom2", gs_Project_CusLabels(0) & " Custom3", gs_Project_CusLabels(0) & " Custom4", gs_Project_CusLabels(0) & " Custom5", gs_Project_CusLabels(0) & " Custom6", gs_Project_CusLabels(0) & " Custom7"
                ' Taking one character works because the project custom numbers run only from 1 to
                ' 7. For example, "<Project label> Custom7" maps to ProjectOther7.
                sValueField = "ProjectOther" & comboname.Text.Substring(comboname.Text.Length - 1, 1) ' Grab the number from the end of the combo box's text
                sSQL = "SELECT DISTINCT " & sValueField & " FROM Project "
                sSQL &= "WHERE (" & sValueField & " IS NOT NULL) "
                sSQL &= "AND (" & sValueField & " <> '');"
                sSortOrder = "Value"
                iAllowType = 0
                iEnumerated = 0
            Case "Payment Method"
                ' Ten fixed methods are coded "1" through "9" and then "A", all held as strings.
                ' The table goes into dtEnumeratedData, which takes precedence over dtFilterData
                ' when binding.
                dtEnumeratedData.Columns.Add("PayMethodText")
                dtEnumeratedData.Columns.Add("PayMethodValue")
                drNewRow = dtEnumeratedData.NewRow
                drNewRow("PayMethodText") = "Check"
                drNewRow("PayMethodValue") = "1"
                dtEnumeratedData.Rows.Add(drNewRow)
                drNewRow = dtEnumeratedData.NewRow
                drNewRow("PayMethodText") = "Cash"
                drNewRow("PayMethodValue") = "2"
                dtEnumeratedData.Rows.Add(drNewRow)
                drNewRow = dtEnumeratedData.NewRow
                drNewRow("PayMethodText") = "Credit"
                drNewRow("PayMethodValue") = "3"
                dtEnumeratedData.Rows.Add(drNewRow)
                drNewRow = dtEnumeratedData.NewRow
                drNewRow("PayMethodText") = "Write Off"
                drNewRow("PayMethodValue") = "4"
                dtEnumeratedData.Rows.Add(drNewRow)
                drNewRow = dtEnumeratedData.NewRow
                drNewRow("PayMethodText") = "Other"
                drNewRow("PayMethodValue") = "5"
                dtEnumeratedData.Rows.Add(drNewRow)
                drNewRow = dtEnumeratedData.NewRow
                drNewRow("PayMethodText") = "Debit"
                drNewRow("PayMethodValue") = "6"
                dtEnumeratedData.Rows.Add(drNewRow)
                drNewRow = dtEnumeratedData.NewRow
                drNewRow("PayMethodText") = "Credit Card"
                drNewRow("PayMethodValue") = "7"
                dtEnumeratedData.Rows.Add(drNewRow)
                drNewRow = dtEnumeratedData.NewRow
                drNewRow("PayMethodText") = "EFT"
                drNewRow("PayMethodValue") = "8"
                dtEnumeratedData.Rows.Add(drNewRow)
                drNewRow = dtEnumeratedData.NewRow
                drNewRow("PayMethodText") = "Money Order"
                drNewRow("PayMethodValue") = "9"
                dtEnumeratedData.Rows.Add(drNewRow)
                drNewRow = dtEnumeratedData.NewRow
                drNewRow("PayMethodText") = "User Retainer"
                drNewRow("PayMethodValue") = "A"
                dtEnumeratedData.Rows.Add(drNewRow)
                sValueField = "PayMethodValue"
                sDisplayField = "PayMethodText"
                sSortOrder = "Payment Method"
                iAllowType = 0
                iEnumerated = 0
            Case "Time Expense Bill Rate"
                ' Lists each distinct rate found in time expense records, in ascending order.
                sSQL = "SELECT DISTINCT TEBillRate FROM TimeExpense WHERE TEBillRate IS NOT NULL ORDER BY TEBillRate;"
                sValueField = "TEBillRate"
                sSortOrder = "TimeExpenseBillRate"
                iAllowType = 0
                iEnumerated = 0
            Case "Time Expense Cost Rate"
                sSQL = "SELECT DISTINCT TECostRate FROM TimeExpense WHERE TECostRate IS NOT NULL ORDER BY TECostRate;"
                sValueField = "TECostRate"
                sSortOrder = "TimeExpenseCostRate"
                iAllowType = 0
                iEnumerated = 0
            Case "Time Expense Item"
                ' UNION merges active activity codes and active expense codes into one
                ' ID/Description list. It drops duplicate rows, and ORDER BY ID sorts the combined
                ' result.
                sSQL = "SELECT ActivityID as ID, ActivityDescription as Description FROM Activity WHERE isInActive=0 "
                sSQL &= "UNION "
                sSQL &= "SELECT ExpID AS ID, ExpDescription as Description FROM Expense WHERE isInActive=0 ORDER BY ID;"
                sValueField = "ID"
                sDisplayField = "Description"
                sSortOrder = "ID"
                sIndex = "Description"
                iAllowType = -1
            Case Else
                ' Any other field text returns here, before the connection is touched, so the
                ' range combos keep their previous state.
                Exit Sub
        End Select

        'Fill the value list to be used for the combos.
        If cnGlobal.State = ConnectionState.Open Then cnGlobal.Close()
        ' An OleDbConnection's ConnectionString can only be changed while the connection is
        ' closed, which is why it is closed first.
        cnGlobal.ConnectionString = ls_ConnectStringForReports
        Try
            ' An OleDbException is handled below; other exception types are not caught here.
            cnGlobal.Open()
        Catch ex As OleDbException
            ' The message text is the only thing used to tell a wrong password apart from other
            ' bad credentials.
            If ex.Message.Contains("Not a valid password") Then
                MessageBox.Show("The password entered in the database options for the current report is invalid.", "Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("The database credentials entered in the database options for the current report are invalid.", "Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' Switching to the Database Options tab points the user at the settings to correct;
            ' the Exit Sub runs before the range combos are enabled or rebound.
            ssTab.SelectedTab = ssTab.Tabs("Database Options")
            Exit Sub
        End Try

        ' Names are compared in upper case, so designer casing does not matter. Only the field
        ' combos numbered 3 to 6 have From/To pairs mapped here.
        Select Case comboname.Name.ToUpper
            Case "CMBFIELD3"
                cmbMemberFrom = cmbFrom3
                cmbMemberTo = cmbTo3
            Case "CMBFIELD4"
                cmbMemberFrom = cmbFrom4
                cmbMemberTo = cmbTo4
            Case "CMBFIELD5"
                cmbMemberFrom = cmbFrom5
                cmbMemberTo = cmbTo5
            Case "CMBFIELD6"
                cmbMemberFrom = cmbFrom6
                cmbMemberTo = cmbTo6
        End Select

        ' Both range combos are enabled before their data is loaded; they stay enabled even if the
        ' final check below shows its message.
        cmbMemberFrom.Enabled = True
        cmbMemberTo.Enabled = True

        'Populate the controls for filtering.
        Dim dt As New DataTable

        ' Precedence is payment methods first, then the yes/no tables, then the database query.
        If dtEnumeratedData.Rows.Count > 0 Then
            'If this is enumerated data, use a data table we made above.
            dt = dtEnumeratedData
        Else
            If dtFilterData.Rows.Count > 0 Then
                'If this is boolean data, use a data table we made above.
                dt = dtFilterData
            Else
                'For all other fields, use a data adapter to pull from the db.
                dAdapter = New OleDbDataAdapter(sSQL, cnGlobal)
                ' Fill runs on the already-open cnGlobal; Fill leaves an open connection open, so
                ' cnGlobal remains open after this routine.
                dAdapter.Fill(dt)

                dAdapter.Dispose()
            End If
        End If

        'Set the controls we're filling.
        'If no display field is provided, use the value field as display field.
        cmbMemberFrom.DataSource = Nothing
        ' Clearing the binding and text first discards the previous field's list and selection
        ' before the member names are switched to the new table's columns.
        cmbMemberTo.DataSource = Nothing
        cmbMemberFrom.Text = ""
        cmbMemberTo.Text = ""

        ' In-memory tables show their text column and store the code (for example, "Yes" shows and
        ' "-1" is stored). Query results use the value column for both, so the edit area shows the
        ' ID even when a description column appears in the dropdown.
        If dtEnumeratedData.Rows.Count > 0 Or dtFilterData.Rows.Count > 0 Then
            cmbMemberFrom.DisplayMember = sDisplayField
            cmbMemberFrom.ValueMember = sValueField
            cmbMemberTo.DisplayMember = sDisplayField
            cmbMemberTo.ValueMember = sValueField
        Else
            cmbMemberFrom.DisplayMember = sValueField
            cmbMemberFrom.ValueMember = sValueField
            cmbMemberTo.DisplayMember = sValueField
            cmbMemberTo.ValueMember = sValueField
        End If

        cmbMemberFrom.DataSource = dt
        ' Both combos are bound to the same DataTable instance.
        cmbMemberTo.DataSource = dt

        If bIsEmployeeField = True Then
            ' The Sub column exists only in the employee query's result, which is why this runs
            ' only when bIsEmployeeField was set.
            cmbMemberFrom.DisplayLayout.Bands(0).Columns("Sub").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
            cmbMemberTo.DisplayLayout.Bands(0).Columns("Sub").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
        End If

        With cmbMemberFrom.DisplayLayout.Bands(0)
            ' Column 0 is the first column of the bound table: the value field for query results,
            ' and BoolText or PayMethodText for in-memory tables because those columns were added
            ' first.
            .Columns(0).Header.Caption = sSortOrder

            If iAllowType = -1 Then
                ' Every branch that sets iAllowType to -1 selects at least two columns, so
                ' Columns(1) exists here without a count check.
                .Columns(1).Hidden = False
                .Columns(1).Header.Caption = sIndex

                ' A fixed 220-pixel dropdown leaves room for both the ID and the description
                ' columns.
                cmbMemberFrom.DropDownWidth = 220
            Else
                ' DISTINCT queries return a single column, so only the in-memory tables have a
                ' second (code) column to hide.
                If .Columns.Count > 1 Then
                    .Columns(1).Hidden = True
                End If
                ' Single-list fields use a dropdown as wide as the combo, and the visible columns
                ' are stretched to fill it.
                cmbMemberFrom.DropDownWidth = cmbMemberFrom.Width
                cmbMemberFrom.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            End If
        End With

        ' The To combo gets the same captions, visibility and sizing as the From combo, so the two
        ' range ends match.
        With cmbMemberTo.DisplayLayout.Bands(0)
            .Columns(0).Header.Caption = sSortOrder

            If iAllowType = -1 Then
                If .Columns.Count > 1 Then
                    .Columns(1).Hidden = False
                    .Columns(1).Header.Caption = sIndex
                End If
                cmbMemberTo.DropDownWidth = 220
            Else
                If .Columns.Count > 1 Then
                    .Columns(1).Hidden = True
                End If
                cmbMemberTo.DropDownWidth = cmbMemberTo.Width
                cmbMemberTo.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            End If
        End With

        ' The message appears only when a branch set neither a query nor one of the two in-memory
        ' value columns; by then the combos have already been enabled and rebound.
        If sSQL = "" And sValueField <> "BoolDBvalue" And sValueField <> "PayMethodValue" Then
            MessageBox.Show("Invalid Filter!", "Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub
End Class
