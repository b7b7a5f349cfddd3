' Builds Crystal Reports record-selection formula clauses from the six filter rows on the reports
' form, and deletes, clears and saves stored report queries. ff_CheckFilterStringNET reads one
' row's field and range and resolves the report field name through gf_GetReportFieldName. It
' returns a bracketed range clause, prefixed with AND or OR when an earlier clause exists, or ""
' when the row is unusable. Deleting reloads the Report table into the "Qry" data table, removes
' one row from "Grp" or "Qry" and writes it back through an adapter. A group delete then resets
' every control through fp_Clear. Saving checks the report name and repeat type before calling
' fp_SaveQuery.
Imports System.io
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Imports BQTimeLock100Net

Imports ADODB

Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabsCommon
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinGrid

Imports CrystalDecisions.ReportAppServer.DataDefModel
Imports CrystalDecisions.ReportAppServer
Imports CrystalDecisions.ReportAppServer.Controllers
Imports CrystalDecisions.ReportAppServer.ClientDoc

Imports System.Globalization.CultureInfo
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class frmReports


    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' FilterNum picks filter row 1 to 6. Rows 1 and 2 use date pickers and build Date()
    ''' comparisons, while rows 3 to 6 jump to gotdatatype and compare text, numbers or Booleans.
    ''' firstfilled = True means a clause already exists, so an AND or OR connector is prepended.
    ''' The result is "" for any other FilterNum, for an incomplete row or when
    ''' ff_CheckFilterCrystalNET rejects the field.
    ''' </summary>
    Private Function ff_CheckFilterStringNET(ByRef FilterNum As Short, ByRef firstfilled As Short, ByRef ReportFile As String) As String

        Dim fs_Filterstring As String
        Dim fi_FilterDataType As Short
        Dim lastfield As Short
        ' Booleans stored in Short become -1 for True and 0 for False, so comparing this value
        ' (and the other Short flags here) with True means testing for -1.
        Dim fi_TestFilterVal As Short

        ' fi_FilterDataType and lastfield are flags, set to True (-1) in gotdatatype for Boolean
        ' and Integer fields. A value of 0 on both means the field is compared as text.
        fi_FilterDataType = 0
        fs_Filterstring = ""
        lastfield = 0

        Dim fs_FilterCriteria1 As String
        Dim txtCritFromDate As String
        Dim txtCritToDate As String
        Dim cmbCritField As String
        Dim fi_filterOption As Short
        Dim fs_CriteriaFieldName As String
        Dim txtFilterDateFromYear As String
        Dim txtFilterDateFromMonth As String
        Dim txtFilterDateFromDay As String
        Dim txtFilterDateToYear As String
        Dim txtFilterDateToMonth As String
        Dim txtFilterDateToDay As String
        Dim FieldsArray() As String
        Dim fs_DataType As String

        Dim fs_fromupdate As String
        Dim fs_toupdate As String

        fs_FilterCriteria1 = ""
        ' List of fields that are strings but contain numerical data
        ReDim FieldsArray(39)
        FieldsArray(0) = "Payment Method"
        FieldsArray(1) = "Activity Billable"
        FieldsArray(2) = "Exp Log Billable"
        FieldsArray(3) = "Exp Log Billed"
        FieldsArray(4) = "Time Entry Bill Status"
        FieldsArray(5) = "Time Entry Extra Work"
        FieldsArray(6) = "Time Entry Bill"
        FieldsArray(7) = "Time Entry OT"
        FieldsArray(8) = "Time Entry Posted"
        FieldsArray(9) = "Time Expense Overtime"
        FieldsArray(10) = "Time Expense Billable"
        FieldsArray(11) = "Time Expense is Vendor"
        FieldsArray(12) = "Time Expense Extra"
        FieldsArray(13) = "Time Expense Flag 1"
        FieldsArray(14) = "Time Expense Flag 2"
        FieldsArray(15) = "Time Expense Flag 3"
        FieldsArray(16) = "Time Expense Memo Exists"
        FieldsArray(17) = "Time Expense Reimbursable"
        FieldsArray(18) = "Expense Paid to Employee"
        FieldsArray(19) = "Expense is Product"
        FieldsArray(20) = "Time Expense Approved"
        FieldsArray(21) = "Time Expense Billable"
        FieldsArray(22) = "Time Expense Bill Status"
        FieldsArray(23) = "Time Expense Approved"
        FieldsArray(24) = "Time Expense Overtime"
        FieldsArray(25) = "Time Expense is Vendor"
        FieldsArray(26) = "Time Expense Extra"
        FieldsArray(27) = "Time Expense Flag 1"
        FieldsArray(28) = "Time Expense Flag 2"
        FieldsArray(29) = "Time Expense Flag 3"
        FieldsArray(30) = "Time Expense Approval Status"
        FieldsArray(31) = "Time Expense Memo Exists"
        FieldsArray(32) = "Time Expense Reimbursable"
        FieldsArray(33) = "Expense Paid to Employee"
        FieldsArray(34) = "Expense is Product"
        FieldsArray(35) = "Activity Is Inactive"
        FieldsArray(36) = "Expense Billable"
        FieldsArray(37) = "Expense Is Inactive"
        FieldsArray(38) = "Time Expense Item"
        FieldsArray(39) = "Exp Log Posted"
        ' Array.BinarySearch needs a sorted array, so without this sort the lookups below could
        ' miss names in the list. A name listed twice does not change a presence test.
        Array.Sort(FieldsArray)

        Select Case FilterNum

            Case 1
                cmbCritField = Trim(cmbField1.Text) & ""
                ' The picker values are stored as strings and parsed back into dates later by
                ' Year, Month and Day.
                txtCritFromDate = dateFrom1.Value
                txtCritToDate = dateTo1.Value
                ' The AND option's Checked state becomes -1 or 0 here, and Select Case later maps
                ' -1 to " AND " and 0 to " OR ".
                fi_filterOption = opt1a.Checked
            Case 2
                cmbCritField = Trim(cmbField2.Text) & ""
                txtCritFromDate = dateFrom2.Value
                txtCritToDate = dateTo2.Value
                fi_filterOption = opt2a.Checked

                ' If the field or either bound is blank, control goes to get_out with
                ' fs_Filterstring still "".
                If Not (cmbCritField <> "" And txtCritFromDate <> "" And txtCritToDate <> "") Then GoTo get_out
            Case 3
                cmbCritField = Trim(cmbField3.Text) & ""

                ' Fields in the numeric-coded list read the combo's Value; all other fields read
                ' the displayed Text.
                If Array.BinarySearch(FieldsArray, cmbCritField) < 0 Then

                    txtCritFromDate = Trim(cmbFrom3.Text) & ""
                    txtCritToDate = Trim(cmbTo3.Text) & ""
                Else
                    txtCritFromDate = Trim(cmbFrom3.Value) & ""
                    txtCritToDate = Trim(cmbTo3.Value) & ""
                End If

                fi_filterOption = opt3a.Checked
                If Not (cmbCritField <> "" And txtCritFromDate <> "" And txtCritToDate <> "") Then GoTo get_out
                ' Skips the date-formula code below, so rows 3 to 6 are always built by the typed
                ' branches under gotdatatype.
                GoTo gotdatatype

            Case 4
                cmbCritField = Trim(cmbField4.Text) & ""

                If Array.BinarySearch(FieldsArray, cmbCritField) < 0 Then

                    txtCritFromDate = Trim(cmbFrom4.Text) & ""
                    txtCritToDate = Trim(cmbTo4.Text) & ""
                Else
                    txtCritFromDate = Trim(cmbFrom4.Value) & ""
                    txtCritToDate = Trim(cmbTo4.Value) & ""
                End If

                fi_filterOption = opt4a.Checked
                If Not (cmbCritField <> "" And txtCritFromDate <> "" And txtCritToDate <> "") Then GoTo get_out
                GoTo gotdatatype


            Case 5
                cmbCritField = Trim(cmbField5.Text) & ""

                If Array.BinarySearch(FieldsArray, cmbCritField) < 0 Then

                    txtCritFromDate = Trim(cmbFrom5.Text) & ""
                    txtCritToDate = Trim(cmbTo5.Text) & ""
                Else
                    txtCritFromDate = Trim(cmbFrom5.Value) & ""
                    txtCritToDate = Trim(cmbTo5.Value) & ""
                End If

                fi_filterOption = opt5a.Checked
                If Not (cmbCritField <> "" And txtCritFromDate <> "" And txtCritToDate <> "") Then GoTo get_out
                GoTo gotdatatype
            Case 6
                cmbCritField = Trim(cmbField6.Text) & ""

                If Array.BinarySearch(FieldsArray, cmbCritField) < 0 Then

                    txtCritFromDate = Trim(cmbFrom6.Text) & ""
                    txtCritToDate = Trim(cmbTo6.Text) & ""
                Else
                    txtCritFromDate = Trim(cmbFrom6.Value) & ""
                    txtCritToDate = Trim(cmbTo6.Value) & ""
                End If


                fi_filterOption = opt6a.Checked

                If Not (cmbCritField <> "" And txtCritFromDate <> "" And txtCritToDate <> "") Then GoTo get_out
                GoTo gotdatatype
            ' Any FilterNum outside 1 to 6 returns the initial empty string.
            Case Else : GoTo get_out
        End Select

        '-------- get long filed name here **
        Dim flTmp As String = cmbCritField

        ' Turns the combo's field caption into the field name written into the formula.
        fs_CriteriaFieldName = gf_GetReportFieldName(flTmp, fs_DataType, "", "")

        ' For example, a field F with a range from 5 March 2009 to 31 March 2009 produces "(F >=
        ' Date(2009, 3, 5) AND F <= Date(2009, 3, 31))".
        txtFilterDateFromYear = Year(txtCritFromDate)
        txtFilterDateFromMonth = Month(txtCritFromDate)
        txtFilterDateFromDay = Microsoft.VisualBasic.DateAndTime.Day(txtCritFromDate)
        txtFilterDateToYear = Year(txtCritToDate)
        txtFilterDateToMonth = Month(txtCritToDate)
        txtFilterDateToDay = Microsoft.VisualBasic.DateAndTime.Day(txtCritToDate)


        fs_FilterCriteria1 = "("
        fs_FilterCriteria1 = fs_FilterCriteria1 & fs_CriteriaFieldName & " >= " & "Date(" & txtFilterDateFromYear & ", " & txtFilterDateFromMonth & ", " & txtFilterDateFromDay & ") "

        fs_FilterCriteria1 = fs_FilterCriteria1 & "AND " & fs_CriteriaFieldName & " <= " & "Date(" & txtFilterDateToYear & ", " & txtFilterDateToMonth & ", " & txtFilterDateToDay & ")"


        fs_FilterCriteria1 = fs_FilterCriteria1 & ")"

        ' When the check fails, the clause is discarded and this row adds nothing to the formula.
        fi_TestFilterVal = ff_CheckFilterCrystalNET(ReportFile, fs_CriteriaFieldName, cmbCritField)
        If fi_TestFilterVal = True Then
            'If keeping first filter then don't and else
            If firstfilled = True And fs_FilterCriteria1 <> "" Then
                ' The connector is only added when firstfilled is set, so the first clause never
                ' starts with a dangling AND or OR.
                Select Case fi_filterOption
                    Case True
                        fs_FilterCriteria1 = " AND " & fs_FilterCriteria1
                    Case False
                        fs_FilterCriteria1 = " OR " & fs_FilterCriteria1
                End Select
            End If
        Else
            fs_FilterCriteria1 = ""
        End If

        fs_Filterstring = fs_FilterCriteria1
        GoTo get_out

gotdatatype:

        ' Cleared before the lookup so the type tests below never see a stale value.
        fs_DataType = ""
        Dim flFieldTmp As String = cmbCritField
        fs_CriteriaFieldName = gf_GetReportFieldName(flFieldTmp, fs_DataType, "", "")

        ' At most one flag can be set. Boolean wins over Integer in the branch order below, and
        ' neither flag means a text comparison.
        If fs_DataType = "Boolean" Then fi_FilterDataType = True
        If fs_DataType = "Integer" Then lastfield = True

        If fi_FilterDataType = 0 Then
            If lastfield = 0 Then
                ' When both bounds are "N", rows where the field is null also match, for example
                ' "((ISNULL(F)) OR (F >= 'N' AND F <= 'N'))".
                If txtCritFromDate = "N" And txtCritToDate = "N" Then
                    fs_FilterCriteria1 = "("
                    fs_FilterCriteria1 = fs_FilterCriteria1 & "(ISNULL(" & fs_CriteriaFieldName & ")) OR (" & fs_CriteriaFieldName & " >= '" & txtCritFromDate & "' "
                    fs_FilterCriteria1 = fs_FilterCriteria1 & "AND " & fs_CriteriaFieldName & " <= '" & txtCritToDate & "'"
                    fs_FilterCriteria1 = fs_FilterCriteria1 & "))"
                Else
                    fs_FilterCriteria1 = "("
                    ' Text bounds are quoted, and embedded single quotes are doubled so they stay
                    ' inside the literal. For example, bounds A and M give "(F >= 'A' AND F <=
                    ' 'M')".
                    fs_FilterCriteria1 = fs_FilterCriteria1 & fs_CriteriaFieldName & " >= '" & Replace(txtCritFromDate, "'", "''") & "' "
                    fs_FilterCriteria1 = fs_FilterCriteria1 & "AND " & fs_CriteriaFieldName & " <= '" & Replace(txtCritToDate, "'", "''") & "'"
                    fs_FilterCriteria1 = fs_FilterCriteria1 & ")"
                End If
            Else
                ' fs_FilterCriteria1 is still "" on this path, so the opening bracket is always
                ' added. Integer bounds go in unquoted, so 10 and 20 give "(F >= 10 AND F <= 20)".
                If fs_FilterCriteria1 = "" Then fs_FilterCriteria1 = fs_FilterCriteria1 & "("
                fs_FilterCriteria1 = fs_FilterCriteria1 & fs_CriteriaFieldName & " >= " & txtCritFromDate & " "
                fs_FilterCriteria1 = fs_FilterCriteria1 & "AND " & fs_CriteriaFieldName & " <= " & txtCritToDate & ""
                fs_FilterCriteria1 = fs_FilterCriteria1 & ")"
            End If
        Else
            ' Boolean bounds go through CInt, which throws on non-numeric text, and are swapped
            ' when reversed. A range from 1 to 0 therefore becomes "(F >= 0 AND F <= 1)".
            If CInt(txtCritFromDate) <= CInt(txtCritToDate) Then
                fs_fromupdate = txtCritFromDate
                fs_toupdate = txtCritToDate
            Else
                fs_fromupdate = txtCritToDate
                fs_toupdate = txtCritFromDate
            End If
            fs_FilterCriteria1 = "("
            fs_FilterCriteria1 = fs_FilterCriteria1 & fs_CriteriaFieldName & " >= " & CInt(fs_fromupdate) & " AND " & fs_CriteriaFieldName & " <= " & CInt(fs_toupdate) & ")"
        End If

        ' This is the same acceptance check and connector logic as the date path, applied to the
        ' typed clause.
        fi_TestFilterVal = ff_CheckFilterCrystalNET(ReportFile, fs_CriteriaFieldName, cmbCritField)
        If fi_TestFilterVal = True Then
            'If keeping first filter then don't and else
            If firstfilled = True And fs_FilterCriteria1 <> "" Then
                Select Case fi_filterOption
                    Case True
                        fs_FilterCriteria1 = " AND " & fs_FilterCriteria1
                    Case False
                        fs_FilterCriteria1 = " OR " & fs_FilterCriteria1
                End Select
            End If
        Else
            fs_FilterCriteria1 = ""
        End If

        fs_Filterstring = fs_FilterCriteria1

' Every exit path ends here and returns whatever clause was built, or "".
get_out:

        ff_CheckFilterStringNET = fs_Filterstring

    End Function

    ''' <summary>
    ''' Requires a selected saved query and a Yes confirmation before deleting its group.
    ''' fs_ReportWanted is reselected afterwards because fp_Clear blanks the report list selection.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If cmbQueryName.SelectedRow Is Nothing Then
                MessageBox.Show("You must select a saved report to delete.", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                If MessageBox.Show("Are you sure you want to Delete?", "Message", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Cursor.Current = Cursors.WaitCursor
                    Call fp_DeleteQuery("Group")
                    lstRepName.SelectedItem = GenDeclerations.fs_ReportWanted
                End If
            End If
        Catch ex As Exception
            ' Errors are reported through gp_ExceptionHandler, and the Finally block restores the
            ' cursor even when the delete fails.
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' deleteType "Group" removes the matching row from "Grp" and clears the form. "Report" removes
    ''' the "Qry" row matching both the query name and the selected report. Any other value only
    ''' reloads "Qry".
    ''' </summary>
    Private Sub fp_DeleteQuery(ByVal deleteType As String)

        Try
            Dim fs_QryName As String = cmbQueryName.Text.Trim
            Dim fs_Sql As String

            Dim DepletedRows() As DataRow

            fs_Sql = "SELECT * FROM [Report] " & "ORDER BY [QueryName];"
            ' Clearing the old rows first means the fill starts from an empty table instead of
            ' adding to earlier rows. FillSchema loads the source schema before the data.
            If dSet.Tables("Qry") IsNot Nothing Then dSet.Tables("Qry").Clear()
            OleDbDataAdapter1.FillSchema(dSet, SchemaType.Source, "Qry")
            OleDbDataAdapter1.Fill(dSet, "Qry")

            If fs_QryName <> "" Then

                Select Case deleteType

                    Case "Group"

                        'Delete all reports belonging to group
                        DepletedRows = dSet.Tables("Grp").Select("GroupName='" & fs_QryName.Replace("'", "''") & "'")

                        If DepletedRows.Length > 0 Then
                            ' Only the first matching row is deleted, even when several rows share
                            ' the name.
                            DepletedRows(0).Delete()
                            ' The adapter is only called when a deletion is actually pending, and
                            ' Update then sends it to the database.
                            If dSet.HasChanges(DataRowState.Deleted) Then
                                daQryName.Update(dSet.Tables("Grp"))
                            End If

                            ' The form is reset only after a group delete, not a report delete.
                            fp_Clear()
                        End If
                        DepletedRows = Nothing

                    Case "Report"

                        ' A row must match both the query name and the report currently selected
                        ' in lstRepName.
                        DepletedRows = dSet.Tables("Qry").Select("QueryName='" & fs_QryName.Replace("'", "''") & "' AND QueryReportName='" & Replace(CStr(lstRepName.SelectedItem), "'", "''") & "'")

                        If DepletedRows.Length > 0 Then
                            DepletedRows(0).Delete()
                            If dSet.HasChanges(DataRowState.Deleted) Then
                                OleDbDataAdapter1.Update(dSet.Tables("Qry"))
                            End If

                        End If
                        DepletedRows = Nothing

                End Select

            Else
                ' A blank query name deletes nothing and only shows a warning, although "Qry" has
                ' already been reloaded.
                MessageBox.Show("You must select a saved report to delete.", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Exit Sub
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)

        End Try
    End Sub



    ''' <summary>
    ''' Resets every filter row, scheduling option and email field to its default, leaving the form
    ''' ready for a new query.
    ''' </summary>
    Private Sub fp_Clear()
        Cursor.Current = Cursors.WaitCursor

        lstRepName.SelectedItem = ""

        ' When fb_FromCombo is set, the query name just chosen in the combo keeps its text.
        If Not fb_FromCombo Then
            cmbQueryName.Text = ""
        End If

        txtQuery.Text = ""
        chk1.CheckState = CheckState.Unchecked
        ' Each row defaults to its AND option, which ff_CheckFilterStringNET reads to choose " AND
        ' " over " OR ".
        opt1a.Checked = True
        opt1o.Checked = False
        cmbField1.Text = ""
        ' The date rows restart at today rather than at an empty value.
        dateFrom1.Value = Now
        dateTo1.Value = Now
        chk2.CheckState = CheckState.Unchecked
        opt2a.Checked = True
        opt2o.Checked = False
        cmbField2.Text = ""
        dateFrom2.Value = Now
        dateTo2.Value = Now
        chk3.CheckState = CheckState.Unchecked
        opt3a.Checked = True
        opt3o.Checked = False
        cmbField3.Text = ""
        cmbFrom3.Text = ""
        cmbTo3.Text = ""
        chk4.CheckState = CheckState.Unchecked
        opt4a.Checked = True
        opt4o.Checked = False
        cmbField4.Text = ""
        cmbFrom4.Text = ""
        cmbTo4.Text = ""
        chk5.CheckState = CheckState.Unchecked
        opt5a.Checked = True
        opt5o.Checked = False
        cmbField5.Text = ""
        cmbFrom5.Text = ""
        cmbTo5.Text = ""
        chk6.CheckState = CheckState.Unchecked
        opt6a.Checked = True
        opt6o.Checked = False
        cmbField6.Text = ""
        cmbFrom6.Text = ""
        cmbTo6.Text = ""
        optQSa.Checked = False
        optQSo.Checked = True
        txtQuery.Text = ""
        cmbFreq.Text = ""
        chkprint.CheckState = CheckState.Unchecked
        chkClientGps.CheckState = CheckState.Unchecked
        cmbPrinterName.Text = ""
        chktitle.CheckState = CheckState.Unchecked
        txtEmailTitles.Text = ""
        chkEmail.CheckState = CheckState.Unchecked
        txtEmailAddresses.Text = ""
        chkEmpGps.CheckState = CheckState.Unchecked
        txtEmailEmpGps.Text = ""
        chkClientGps.CheckState = CheckState.Unchecked
        txtEmailClientGps.Text = ""
        chktitle.CheckState = CheckState.Unchecked
        txtEmailTitles.Text = ""

        ' The process date is today's date in the current culture's short date format.
        cmbProcessOn.Value = FormatDateTime(Now, DateFormat.ShortDate)
        cmbEmpGps.Text = ""
        cmbClientGps.Text = ""
        cmbEmpTitles.Text = ""
        cmbDate1.Text = ""
        cmbDate2.Text = ""
        chkQueryAutomate.CheckState = CheckState.Unchecked
        ' The default email body is rebuilt on every clear.
        txtEmailbody.Text = "This report was generated automatically by BillQuick Agent." & vbCrLf & vbCrLf
        txtEmailbody.Text = txtEmailbody.Text & "To view the report, please click on the attached file." & vbCrLf & vbCrLf
        txtEmailbody.Text = txtEmailbody.Text & "Thank You. "

        Cursor.Current = Cursors.Default

    End Sub


    ''' <summary>
    ''' Hides every column and then shows only GroupName, so the dropdown lists saved groups by
    ''' name.
    ''' </summary>
    Private Sub cmbQueryName_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbQueryName.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        For Q As Short = 0 To cmbQueryName.DisplayLayout.Bands(0).Columns.Count - 1
            cmbQueryName.DisplayLayout.Bands(0).Columns(Q).Hidden = True
        Next
        cmbQueryName.DisplayLayout.Bands(0).Columns.Item("GroupName").Hidden = False
    End Sub

    ''' <summary>
    ''' Validates the selected report and the repeat type, then saves through fp_SaveQuery with
    ''' fs_SaveType set to "SAVE" just before the call.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            ' A blank report name or blank repeat type stops the save before the cursor changes or
            ' any data is written.
            If fs_ReportWanted = "" Then
                MessageBox.Show("Report name cannot be left blank." & vbNewLine & "Please select it from the list.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf cmbFreq.Text.Trim.Length = 0 Then
                MessageBox.Show("Repeat type cannot be left blank." & vbNewLine & "Please select it from the list.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Cursor.Current = Cursors.WaitCursor

            fs_SaveType = "SAVE"
            Call fp_SaveQuery("")
            ' The query combo is enabled once it holds at least one row. It is never disabled
            ' here.
            If cmbQueryName.Rows.Count > 0 Then
                cmbQueryName.Enabled = True
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

End Class
