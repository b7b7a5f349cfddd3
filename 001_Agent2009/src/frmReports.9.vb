' Loads a memorized report query chosen in cmbQueryName back into the reports form.
' fp_RetrieveQuery clears the form, re-reads the Qry table through OleDbDataAdapter1, and takes
' the row that matches both the query name and the report selected in lstRepName. From that row it
' checks the report folder, rebuilds the report list or group grid, restores the database choice
' and ls_ConnectStringForReports, reconnects conn, and fills the six filter rows. A second lookup
' in the Autorunstng table then restores the schedule, output actions and e-mail settings.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmReports
	Inherits System.Windows.Forms.Form
	
	'After a query is selected from the Combo box all
	'applicable values are loaded from the query string
	'retrieved from the Querys table
    Private Sub fp_RetrieveQuery()
        ' On Error Resume Next covers the whole routine, so any statement that fails, such as a
        ' missing column or a bad date part, is skipped and execution goes on with the next
        ' statement.
        On Error Resume Next
        Dim lb_UseSQLDB As Boolean
        Dim ls_Value As String
        Dim li_Temp As Short
        Dim ls_LocalCombo As String
        Dim ls_LocalDB As String
        Dim ls_FieldValue As String = ""
        ' lb_UseSQLDB decides further down whether connectivity is validated and company and
        ' activity defaults are loaded; the IsBQDB cases below set it.
        lb_UseSQLDB = False
        ' The combo text is captured before fp_Clear runs, so the lookup uses the selection as it
        ' stood on entry.
        ls_LocalCombo = Trim(cmbQueryName.Text) & ""
        ' fb_FromCombo is True only while fp_Clear runs and is reset right after it.
        fb_FromCombo = True
        fp_Clear()
        fb_FromCombo = False
        If ls_LocalCombo <> "" Then
            ' The table is emptied before Fill so the Select below sees one fresh copy of each
            ' stored query and not rows appended to an earlier load.
            dSet.Tables("Qry").Clear()
            OleDbDataAdapter1.Fill(dSet.Tables("Qry"))
            ' Single quotes are doubled so names containing an apostrophe still form a valid
            ' filter literal; for example, a name like Joe's Report becomes Joe''s Report inside
            ' the expression.
            Dim drowTemp() As DataRow = dSet.Tables("Qry").Select("QueryName='" & Replace(ls_LocalCombo, "'", "''") & "' AND QueryReportName='" & Replace(CStr(lstRepName.SelectedItem), "'", "''") & "'")

            'The field QueryID has been renamed(was spelled incorrectly) 
            'so ignore the error about this field
            ls_Value = drowTemp(0).Item("QueryID") & ""
            Dim ls_ReportPath As String
            Dim ls_QueryString As String
            If drowTemp.Length > 0 Then
                ' ls_Value is overwritten here with GroupID, and that value is what the
                ' Autorunstng lookup near the end compares against QueryID.
                ls_Value = drowTemp(0).Item("GroupID") & ""

                ls_ReportPath = drowTemp(0).Item("QueryReportpath") & ""
                ' When the stored folder exists it becomes gs_ReportDir, and the report list is
                ' rebuilt only if it differs from fs_QueryReportPath, the folder loaded last.
                If IO.Directory.Exists(ls_ReportPath) Then
                    gs_ReportDir = ls_ReportPath
                    If fs_QueryReportPath = ls_ReportPath Then
                    Else
                        ' GetDirectories returns an empty array when there are no subfolders, and
                        ' UBound of an empty array is -1, so this branch shows a flat file list
                        ' and the other branch a grouped grid.
                        If UBound(IO.Directory.GetDirectories(ls_ReportPath)) < 0 Then
                            IsSubDir_Reports = False
                            fp_FillReportList(ls_ReportPath)
                        Else
                            IsSubDir_Reports = True
                            ' AfterRowExpanded handling is switched off while the group grid is
                            ' filled and switched back on afterwards, so expanding rows during the
                            ' fill does not run that event's code.
                            gridFileList.EventManager.SetEnabled(Infragistics.Win.UltraWinGrid.GridEventIds.AfterRowExpanded, False)
                            f_subFillReportGrps(ls_ReportPath)
                            gridFileList.EventManager.SetEnabled(Infragistics.Win.UltraWinGrid.GridEventIds.AfterRowExpanded, True)
                        End If
                        ' The folder is remembered so that picking another query in the same
                        ' folder skips the reload.
                        fs_QueryReportPath = ls_ReportPath
                    End If
                ElseIf fs_QueryReportPath <> ls_ReportPath Then
                    ' The stored folder is missing and differs from the current one, so the user
                    ' may move the memorized location onto the current folder, either for the
                    ' whole group or for this report only.
                    If MessageBox.Show("The location for the memorized report [ " & ls_LocalCombo & " ] is not correct. " & vbCrLf & "The location of the memorized report is also different to that of currently set report folder. " & vbCrLf & "Would you like to update the location to that of report folder selected" _
                                        , "BillQuick Agent", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        If MessageBox.Show("Would you like to do it for the current report or the whole group." & vbCrLf & "Press yes for the whole group, no to current report." _
                                          , "BillQuick Agent", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            ' An empty report name updates the whole group; passing the selected
                            ' report limits the update to that report.
                            fp_UpdateLocation("")
                        Else
                            fp_UpdateLocation(lstRepName.SelectedItem)
                        End If
                        ' After the update the current folder is used as the report path; if the
                        ' user declines, the routine stops before any connection or filter is
                        ' restored.
                        ls_ReportPath = fs_QueryReportPath
                    Else
                        Exit Sub
                    End If
                Else
                    ' This branch covers a missing folder that equals the current one, so no
                    ' update is offered and loading stops.
                    MessageBox.Show("The location for the memorized report [ " & ls_LocalCombo & " ] is not correct. Please make sure the report is present in correct location.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' IsBQDB selects the source: 0 and 1 are Access files using txtDBName and txtPwd,
                ' and 2 and 3 are SQL Server using cmbSQLDB, the server, user and txtSQLUserPwd.
                ' lb_UseSQLDB is True only for 1 and 2.
                Select Case drowTemp(0).Item("IsBQDB")
                    Case 0
                        rbUseAccessDB.Checked = True
                        txtDBName.Text = drowTemp(0).Item("DBName") & ""
                        txtDBSQLServerName.Text = ""
                        txtSQLUserID.Text = ""
                        txtSQLUserPwd.Text = ""
                        ls_FieldValue = drowTemp(0).Item("DBPwd") & ""
                        If ls_FieldValue <> "" Then
                            ' The stored password goes through DoDecrypt before it is shown; an
                            ' empty field leaves the password box blank.
                            txtPwd.Text = DoDecrypt(ls_FieldValue)
                            System.Windows.Forms.Application.DoEvents()
                        Else
                            txtPwd.Text = ""

                            System.Windows.Forms.Application.DoEvents()
                        End If
                        lb_UseSQLDB = False
                    Case 1
                        rbUseBQAccessDB.Checked = True
                        txtDBName.Text = drowTemp(0).Item("DBName") & ""
                        txtDBSQLServerName.Text = ""
                        txtSQLUserID.Text = ""
                        txtSQLUserPwd.Text = ""
                        ls_FieldValue = drowTemp(0).Item("DBPwd") & ""
                        If ls_FieldValue <> "" Then
                            txtPwd.Text = DoDecrypt(ls_FieldValue)
                            System.Windows.Forms.Application.DoEvents()
                        Else
                            txtPwd.Text = ""

                            System.Windows.Forms.Application.DoEvents()
                        End If
                        lb_UseSQLDB = True
                    Case 2
                        rbUseBQSQLDB.Checked = True
                        cmbSQLDB.Text = drowTemp(0).Item("DBName") & ""
                        txtDBSQLServerName.Text = drowTemp(0).Item("DBSQLServerName") & ""
                        txtSQLUserID.Text = drowTemp(0).Item("DBSQLUserID") & ""
                        txtPwd.Text = ""
                        'If the rowTemp(0).Item("UsesWinAuth") is Nothing or not 0 the check the checkbox
                        If IsDBNull(drowTemp(0).Item("UsesWinAuth")) Or drowTemp(0).Item("UsesWinAuth") = "" Or drowTemp(0).Item("UsesWinAuth") = "0" Then
                            chkUseWinAuth.CheckState = System.Windows.Forms.CheckState.Unchecked
                        Else
                            chkUseWinAuth.CheckState = System.Windows.Forms.CheckState.Checked
                        End If
                        ls_FieldValue = drowTemp(0).Item("DBPwd") & ""
                        If ls_FieldValue <> "" Then
                            txtSQLUserPwd.Text = DoDecrypt(ls_FieldValue)
                            System.Windows.Forms.Application.DoEvents()
                        Else
                            txtSQLUserPwd.Text = ""

                            System.Windows.Forms.Application.DoEvents()
                        End If
                        lb_UseSQLDB = True
                    Case 3
                        rbUseSQLDB.Checked = True
                        cmbSQLDB.Text = drowTemp(0).Item("DBName") & ""
                        txtDBSQLServerName.Text = drowTemp(0).Item("DBSQLServerName") & ""
                        txtSQLUserID.Text = drowTemp(0).Item("DBSQLUserID") & ""
                        txtPwd.Text = ""
                        'If the rowTemp(0).Item("UsesWinAuth") is Nothing or not 0 the check the checkbox
                        If IsDBNull(drowTemp(0).Item("UsesWinAuth")) Or drowTemp(0).Item("UsesWinAuth") = "" Or drowTemp(0).Item("UsesWinAuth") = "0" Then
                            chkUseWinAuth.CheckState = System.Windows.Forms.CheckState.Unchecked
                        Else
                            chkUseWinAuth.CheckState = System.Windows.Forms.CheckState.Checked
                        End If
                        ls_FieldValue = drowTemp(0).Item("DBPwd") & ""
                        If ls_FieldValue <> "" Then
                            txtSQLUserPwd.Text = DoDecrypt(ls_FieldValue)
                            System.Windows.Forms.Application.DoEvents()
                        Else
                            txtSQLUserPwd.Text = ""

                            System.Windows.Forms.Application.DoEvents()
                        End If
                        lb_UseSQLDB = False
                End Select
                ' With no stored database name the form falls back to gs_DBDir and the global
                ' gs_ConnectString; lb_UseSQLDB keeps the value the case above set.
                ls_LocalDB = drowTemp(0).Item("DBName") & ""
                If ls_LocalDB = "" Then
                    txtDBName.Text = gs_DBDir
                    rbUseBQAccessDB.Checked = True
                    ls_ConnectStringForReports = gs_ConnectString
                Else
                    Select Case drowTemp(0).Item("IsBQDB")
                        Case 0, 1
                            FrameSelectACCDB.Enabled = True
                            FrameSelectSQLDB.Enabled = False
                            ' Jet connection string built from the restored Access path and
                            ' password; the Access frame is enabled and the SQL frame disabled so
                            ' only the matching inputs can be edited.
                            ls_ConnectStringForReports = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txtDBName.Text & ";Jet OLEDB:Database Password=" & txtPwd.Text
                        Case 2, 3
                            FrameSelectSQLDB.Enabled = True
                            FrameSelectACCDB.Enabled = False
                            ' With Windows authentication the string uses SSPI and leaves out user
                            ' and password; otherwise the restored SQL login is embedded.
                            If chkUseWinAuth.CheckState = System.Windows.Forms.CheckState.Checked Then
                                ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text & ";Initial Catalog=" & cmbSQLDB.Text & ";Integrated Security = SSPI;"
                            Else
                                ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text & ";Initial Catalog=" & cmbSQLDB.Text & ";User ID=" & txtSQLUserID.Text & ";Password=" & txtSQLUserPwd.Text
                            End If
                    End Select
                End If

            End If
            ' ADO.NET connections reject a new connection string while open, so conn is closed
            ' before ls_ConnectStringForReports is assigned.
            If conn.State <> ConnectionState.Closed Then
                conn.Close()
            End If
            conn.ConnectionString = ls_ConnectStringForReports
            If lb_UseSQLDB = True Then
                ' For sources 1 and 2 a failed connectivity check ends loading, so the filters and
                ' schedule below are not restored.
                If Not ff_ValidateConnectivity() Then
                    Exit Sub
                End If
                gp_FillCustomLabelsArrays("ALL", "REPORTS", True)
                ' lb_RptErr is checked and reset here after the label fill; when it is set, the
                ' user is told which report's credentials to fix and loading stops.
                If lb_RptErr = True Then
                    lb_RptErr = False
                    MessageBox.Show("Agent was unable to connect to the database selected for the Report: (" & drowTemp(0).Item("QueryReportName") & "" & ")" & vbCrLf & "Please make sure all database credentials are correct in Reports Scheduler database options section for this report" _
                                     , "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                gp_GetCompanyInfo(conn)
                ' The extra parentheses pass conn as an expression, so even a ByRef parameter
                ' cannot replace this field.
                gp_GetActivityDefaults((conn))
            Else
                gp_FillCustomLabelsArrays("ALL", "REPORTS", False)
            End If

            ' The stored query name is written back into the combo after the clear.
            cmbQueryName.Text = drowTemp(0).Item("QueryName") & ""
            ls_QueryString = drowTemp(0).Item("QueryString") & ""
            ' Query text is stored with doubled quotes and collapsed here, so a stored Name=''X''
            ' is shown as Name='X'.
            ls_QueryString = ls_QueryString.Replace("''", "'")
            txtQuery.Text = ls_QueryString
            ' Stored flags are Access-style booleans where True is -1, so multiplying by -1 maps
            ' True to 1 (Checked) and False to 0 (Unchecked).
            li_Temp = CShort(drowTemp(0).Item("QueryAutomate")) * -1
            chkQueryAutomate.CheckState = li_Temp
            li_Temp = CShort(drowTemp(0).Item("QueryAppend")) * -1
            chkAppend.CheckState = li_Temp

            li_Temp = CShort(drowTemp(0).Item("Q1On")) * -1
            chk1.CheckState = li_Temp
            ' Each filter row has an And/Or radio pair; the And option takes the stored flag, and
            ' when it is False the Or option is checked explicitly.
            opt1a.Checked = drowTemp(0).Item("Q1And")
            If Not opt1a.Checked Then
                opt1o.Checked = True
            End If
            cmbDate1.Text = drowTemp(0).Item("Q1RangeType") & ""
            cmbDate2.Text = drowTemp(0).Item("Q2RangeType") & ""
            cmbField1.Text = drowTemp(0).Item("Q1Field") & ""
            ls_FieldValue = drowTemp(0).Item("Q1From") & ""

            ' Date filters are stored as slash-separated month/day/year text; the parts are
            ' reordered into DateSerial(year, month, day) and sent through the short date format
            ' so the picker gets the day with no time part.
            If ls_FieldValue.Trim <> "" Then
                Dim stArray() As String = ls_FieldValue.Split("/")
                Dim dtTemp As Date = DateSerial(Integer.Parse(stArray(2)), Integer.Parse(stArray(0)), Integer.Parse(stArray(1)))
                Dim dt As Date = CDate(dtTemp.ToShortDateString)
                dateFrom1.Text = dt
            End If
            ls_FieldValue = drowTemp(0).Item("Q1To") & ""

            If ls_FieldValue.Trim <> "" Then
                Dim stArray() As String = ls_FieldValue.Split("/")
                Dim dtTemp As Date = DateSerial(Integer.Parse(stArray(2)), Integer.Parse(stArray(0)), Integer.Parse(stArray(1)))
                Dim dt As Date = CDate(dtTemp.ToShortDateString)
                dateTo1.Text = dt
            End If
            li_Temp = CShort(drowTemp(0).Item("Q2On")) * -1
            chk2.CheckState = li_Temp


            opt2a.Checked = drowTemp(0).Item("Q2And")
            If Not opt2a.Checked Then
                opt2o.Checked = True
            End If
            cmbField2.Text = drowTemp(0).Item("Q2Field") & ""
            ls_FieldValue = drowTemp(0).Item("Q2From") & ""

            If ls_FieldValue.Trim <> "" Then
                Dim stArray() As String = ls_FieldValue.Split("/")
                Dim dtTemp As Date = DateSerial(Integer.Parse(stArray(2)), Integer.Parse(stArray(0)), Integer.Parse(stArray(1)))
                Dim dt As Date = CDate(dtTemp.ToShortDateString)
                dateFrom2.Text = dt
            End If
            ls_FieldValue = drowTemp(0).Item("Q2To") & ""

            If ls_FieldValue.Trim <> "" Then
                Dim stArray() As String = ls_FieldValue.Split("/")
                Dim dtTemp As Date = DateSerial(Integer.Parse(stArray(2)), Integer.Parse(stArray(0)), Integer.Parse(stArray(1)))
                Dim dt As Date = CDate(dtTemp.ToShortDateString)
                dateTo2.Text = dt
            End If
            li_Temp = CShort(drowTemp(0).Item("Q3On")) * -1
            chk3.CheckState = li_Temp
            li_Temp = CShort(drowTemp(0).Item("Q4On")) * -1
            chk4.CheckState = li_Temp
            li_Temp = CShort(drowTemp(0).Item("Q5On")) * -1
            chk5.CheckState = li_Temp
            li_Temp = CShort(drowTemp(0).Item("Q6On")) * -1
            chk6.CheckState = li_Temp

            opt3a.Checked = drowTemp(0).Item("Q3And")
            If Not opt3a.Checked Then
                opt3o.Checked = True
            End If
            opt4a.Checked = drowTemp(0).Item("Q4And")
            If Not opt4a.Checked Then
                opt4o.Checked = True
            End If
            opt5a.Checked = drowTemp(0).Item("Q5And")
            If Not opt5a.Checked Then
                opt5o.Checked = True
            End If
            opt6a.Checked = drowTemp(0).Item("Q6And")
            If Not opt6a.Checked Then
                opt6o.Checked = True
            End If
            cmbField3.Text = drowTemp(0).Item("Q3Field") & ""
            ' The value lists for filter rows 3 to 6 are filled only when a field name was stored,
            ' and before the From and To texts are set below.
            If cmbField3.Text.Trim <> "" Then
                fp_FillCombos(cmbField3)
            End If
            cmbField4.Text = drowTemp(0).Item("Q4Field") & ""
            If cmbField4.Text.Trim <> "" Then
                fp_FillCombos(cmbField4)
            End If
            cmbField5.Text = drowTemp(0).Item("Q5Field") & ""
            If cmbField5.Text.Trim <> "" Then
                fp_FillCombos(cmbField5)
            End If
            cmbField6.Text = drowTemp(0).Item("Q6Field") & ""
            If cmbField6.Text.Trim <> "" Then
                fp_FillCombos(cmbField6)
            End If

            cmbFrom3.Text = drowTemp(0).Item("Q3From") & ""
            cmbFrom4.Text = drowTemp(0).Item("Q4From") & ""
            cmbFrom5.Text = drowTemp(0).Item("Q5From") & ""
            cmbFrom6.Text = drowTemp(0).Item("Q6From") & ""
            cmbTo3.Text = drowTemp(0).Item("Q3To") & ""
            cmbTo4.Text = drowTemp(0).Item("Q4To") & ""
            cmbTo5.Text = drowTemp(0).Item("Q5To") & ""
            cmbTo6.Text = drowTemp(0).Item("Q6To") & ""

            ' fs_ReportWanted records which report this query belongs to.
            fs_ReportWanted = drowTemp(0).Item("QueryReportName") & ""

            ' optQSa takes the QSand flag and optQSo the QSOn flag, each set directly from its own
            ' column.
            optQSa.Checked = drowTemp(0).Item("QSand")
            optQSo.Checked = drowTemp(0).Item("QSOn")

            ' The field names are assigned again after the combos were filled and the From and To
            ' values set, so the field combos end with the stored names.
            cmbField3.Text = drowTemp(0).Item("Q3Field") & ""
            cmbField4.Text = drowTemp(0).Item("Q4Field") & ""
            cmbField5.Text = drowTemp(0).Item("Q5Field") & ""
            cmbField6.Text = drowTemp(0).Item("Q6Field") & ""

            ' DoEvents lets pending UI messages run before the schedule settings are loaded.
            System.Windows.Forms.Application.DoEvents()

            '------------------------------------------------------------------
            Dim rowTemp() As DataRow = dSet.Tables("Autorunstng").Select("QueryID='" & ls_Value & "'")

            If rowTemp IsNot Nothing Then
                If rowTemp.Length > 0 Then
                    ' Frequency codes "1" to "9" map to the schedule names; any other value leaves
                    ' cmbFreq as it was.
                    Select Case UCase(rowTemp(0).Item("Frequency"))
                        Case "1" : cmbFreq.Text = "Daily"
                        Case "2" : cmbFreq.Text = "Weekly"
                        Case "3" : cmbFreq.Text = "Bi-Weekly"
                        Case "4" : cmbFreq.Text = "Half-Month"
                        Case "5" : cmbFreq.Text = "Monthly"
                        Case "6" : cmbFreq.Text = "Bi-Monthly"
                        Case "7" : cmbFreq.Text = "Quarterly"
                        Case "8" : cmbFreq.Text = "Yearly"
                        Case "9" : cmbFreq.Text = "Never"
                    End Select
                    ' Action flags count as on only when they equal -1; every other value unchecks
                    ' the box.
                    If rowTemp(0).Item("ActionPreview") = -1 Then
                        chkPreview.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkPreview.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                    If rowTemp(0).Item("ActionPrint") = -1 Then
                        chkprint.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkprint.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                    If rowTemp(0).Item("ActionEmail") = -1 Then
                        chkEmail.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkEmail.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If

                    If rowTemp(0).Item("ActionEmpGps") = -1 Then
                        chkEmpGps.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkEmpGps.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                    If rowTemp(0).Item("ActionClientGps") = -1 Then
                        chkClientGps.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chkClientGps.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                    If rowTemp(0).Item("ActionEmailEmplTitle") = -1 Then
                        chktitle.CheckState = System.Windows.Forms.CheckState.Checked
                    Else
                        chktitle.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                    txtEmailAddresses.Text = rowTemp(0).Item("EmailTo") & ""
                    txtEmailEmpGps.Text = rowTemp(0).Item("EmailEmpGps") & ""
                    ' Group and title settings fill both the free-text box and the matching combo
                    ' from the same column.
                    cmbEmpGps.Text = rowTemp(0).Item("EmailEmpGps") & ""
                    txtEmailClientGps.Text = rowTemp(0).Item("EmailClientGps") & ""
                    cmbClientGps.Text = rowTemp(0).Item("EmailClientGps") & ""
                    txtEmailTitles.Text = rowTemp(0).Item("EmailEmplTitles")
                    cmbEmpTitles.Text = rowTemp(0).Item("EmailEmplTitles") & ""
                    cmbPrinterName.Text = rowTemp(0).Item("PrinterName")
                    ' Each schedule date goes through CDate, FormatDateTime ShortDate and CDate
                    ' again, which drops the time, so a stored value at 14:30 becomes midnight of
                    ' the same day.
                    cmbProcessOn.Value = CDate(FormatDateTime(CDate(rowTemp(0).Item("ProcessOn")), DateFormat.ShortDate))
                    cmbStartby.Value = CDate(FormatDateTime(CDate(rowTemp(0).Item("StartDate")), DateFormat.ShortDate))
                    cmbEndby.Value = CDate(FormatDateTime(CDate(rowTemp(0).Item("EndDate")), DateFormat.ShortDate))
                    ' A null body is replaced by a default three-part message; a stored body, even
                    ' an empty one, is used as it is.
                    If IsDBNull(rowTemp(0).Item("Emailbody")) Then
                        txtEmailbody.Text = "This report was generated automatically by BillQuick Agent." & Microsoft.VisualBasic.vbCrLf & VB.vbCrLf
                        txtEmailbody.Text = txtEmailbody.Text & "To view the report, please click on the attached file." & Microsoft.VisualBasic.vbCrLf & VB.vbCrLf
                        txtEmailbody.Text = txtEmailbody.Text & "Thank You. "
                    Else
                        txtEmailbody.Text = rowTemp(0).Item("Emailbody") & ""
                    End If
                End If
            End If
        End If

    End Sub


End Class
