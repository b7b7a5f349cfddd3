' Saves the report settings on the form to the stored query that matches the chosen name and
' report, then creates or updates that query group's schedule row. fp_SaveQuery checks that a
' report is chosen and that the report database opens. It then loads the "Qry" table through
' OleDbDataAdapter1 and copies the filter, range and database fields into the matching row. Next
' it copies the automate flag to every query with the same GroupID. Last, it reloads "Autorunstng"
' and writes one schedule row keyed by that GroupID. The shared GenDeclerations.dSet holds both
' tables between these steps, and each adapter Update writes them back.
Imports Microsoft.VisualBasic.Strings
Imports System.Data.OleDb

Imports System.drawing.Printing
Imports Microsoft.Win32
Imports System.DBNull
Imports System.Data.SqlClient
Imports System.Math
Imports System.Security.Cryptography
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ls_RepToSave names the report row to update when it is not the report selected in
    ''' lstRepName. When it is empty, the selected item is used both to find the row and to set
    ''' QueryReportName.
    ''' </summary>
    Private Sub fp_SaveQuery(Optional ByVal ls_RepToSave As String = "")
        Dim ls_MsgString As String
        Dim ls_SQLString As String
        Dim ls_SaveName As String
        Dim conData As OleDb.OleDbConnection
        Dim ldrXQuers() As DataRow
        Dim from1 As String
        Dim to1 As String
        Dim ls_GroupID As String
        Dim li_rqrow As Integer
        Dim ldrNewScheduleEmpRpt As DataRow
        Try

            ' Saving only updates an existing memorised query and never inserts one, so both the
            ' query list and the report list must already hold entries.
            If cmbQueryName.Rows.Count <= 0 Or lstRepName.Items.Count <= 0 Then
                MessageBox.Show("Create a Memorised Report prior to saving the current report settings!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' A Nothing SelectedItem also compares equal to "" in Visual Basic, so this catches
            ' the case where no report is selected as well as a blank one.
            If lstRepName.SelectedItem = "" Then
                MessageBox.Show("Please select a report for which you want to save the settings!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ls_SaveName = Trim(cmbQueryName.Text) & ""

            ' The connection is opened only to test the credentials. The Finally disposes it
            ' whether Open succeeds or fails, so the rest of the save never uses it.
            conData = New OleDb.OleDbConnection
            'checks if it can open the database given in the schedule
            Try
                conData.ConnectionString = ls_ConnectStringForReports
                conData.Open()
            Catch oEx As OleDb.OleDbException
                ' Only OleDbException is handled here. Any other failure falls through to the
                ' outer Catch and gp_ExceptionHandler.
                If oEx.Message.Contains("Not a valid password") = True Then
                    MessageBox.Show("The password entered in the database options for the current report is not valid." & vbCrLf & _
                                "Please correct it before saving the record.", "Agent ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("Database credentials for the current report are incorrect." & vbCrLf & _
                                    "Please correct them before saving the record.", "Agent ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                ' Switches to the Database Options tab so the user lands on the fields that need
                ' correcting. Exit Sub still runs both Finally blocks.
                ssTab.SelectedTab = ssTab.Tabs("Database Options")
                Exit Sub
            Finally
                conData.Dispose()
            End Try


            ' With no query name there is nothing to update, so the work passes to fp_NewQ and
            ' this save ends.
            If ls_SaveName = "" Then
                Call fp_NewQ()
                Exit Sub
            End If

            ls_SQLString = "SELECT * FROM [Report] ORDER BY [QueryID];"


            ' FillSchema gives the "Qry" table its key information before Fill. With a key,
            ' repeated fills refresh existing rows instead of appending duplicates, and Update can
            ' match rows when writing back.
            OleDbDataAdapter1.FillSchema(GenDeclerations.dSet, SchemaType.Source, "Qry")
            OleDbDataAdapter1.Fill(GenDeclerations.dSet, "Qry")
            Application.DoEvents()

            If ls_SaveName <> "" Then

                '------------------------------------------------------------------------------------
                'Set the elements to save
                '------------------------------------------------------------------------------------

                If ls_RepToSave = "" Then
                    ' DataTable.Select takes single-quoted string literals, so each apostrophe is
                    ' doubled. For example, Client's Hours becomes 'Client''s Hours' and does not
                    ' end the literal early.
                    ldrXQuers = GenDeclerations.dSet.Tables("Qry").Select("QueryName='" & ls_SaveName.Replace("'", "''") & "' AND QueryReportName='" & Replace(CStr(lstRepName.SelectedItem), "'", "''") & "'")
                Else
                    ldrXQuers = GenDeclerations.dSet.Tables("Qry").Select("QueryName='" & ls_SaveName.Replace("'", "''") & "' AND QueryReportName='" & Replace(ls_RepToSave, "'", "''") & "'")
                End If

                If ldrXQuers.Length > 0 Then
                    ' GroupID links sibling queries and their one schedule row in Autorunstng.
                    ' With no matching query there is no GroupID to link, so the save stops here.
                    ls_GroupID = ldrXQuers(0).Item("GroupID")
                Else
                    MessageBox.Show("Create a Memorised Report prior to saving the current report settings!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' BeginEdit and EndEdit group all the field changes so the row commits them
                ' together as a single modification.
                If ldrXQuers.Length > 0 Then
                    '1 row returned
                    ldrXQuers(0).BeginEdit()

                    ldrXQuers(0).Item("QueryName") = cmbQueryName.Text
                    ldrXQuers(0).Item("QueryString") = gf_CleanString(txtQuery.Text & "".Trim())

                    ' CInt of a Boolean gives -1 for True and 0 for False. The stored On, And,
                    ' Automate and Append flags are therefore -1 or 0, not 1 or 0.
                    ldrXQuers(0).Item("QueryAutomate") = CInt(chkQueryAutomate.Checked)
                    ldrXQuers(0).Item("QueryAppend") = CInt(chkAppend.Checked)


                    ldrXQuers(0).Item("Q1On") = CInt(chk1.Checked)
                    ldrXQuers(0).Item("Q1And") = CInt(opt1a.Checked)

                    ldrXQuers(0).Item("QueryReportPath") = gs_ReportDir
                    ldrXQuers(0).Item("Q1RangeType") = cmbDate1.Text
                    ' Q1Rangeon follows the option button but is turned off when that option is
                    ' chosen without a range type, so no range is recorded without a type.
                    ldrXQuers(0).Item("Q1Rangeon") = opt1a.Checked
                    If opt1a.Checked = True And Trim(cmbDate1.Text) = "" Then
                        ldrXQuers(0).Item("Q1Rangeon") = False
                    End If
                    ldrXQuers(0).Item("Q1Field") = Trim(cmbField1.Text) & ""

                    ' Dates are stored as month/day/year text without zero padding. The fifth of
                    ' March becomes "3/5/" followed by the four-digit year, whatever the machine's
                    ' regional format is.
                    from1 = dateFrom1.Value.Month.ToString() & "/" & _
                            dateFrom1.Value.Day.ToString() & "/" & _
                            dateFrom1.Value.Year.ToString()

                    to1 = dateTo1.Value.Month.ToString() & "/" & _
                        dateTo1.Value.Day.ToString() & "/" & _
                        dateTo1.Value.Year.ToString()

                    ldrXQuers(0).Item("Q1From") = from1
                    ldrXQuers(0).Item("Q1To") = to1

                    ldrXQuers(0).Item("Q2On") = CInt(chk2.Checked)
                    ldrXQuers(0).Item("Q2And") = CInt(opt2a.Checked)

                    ldrXQuers(0).Item("Q2Field") = Trim(cmbField2.Text) & ""


                    from1 = dateFrom2.Value.Month.ToString() & "/" & _
                            dateFrom2.Value.Day.ToString() & "/" & _
                            dateFrom2.Value.Year.ToString()


                    to1 = dateTo2.Value.Month.ToString() & "/" & _
                    dateTo2.Value.Day.ToString() & "/" & _
                    dateTo2.Value.Year.ToString()

                    ldrXQuers(0).Item("Q2From") = from1
                    ldrXQuers(0).Item("Q2To") = to1

                    ldrXQuers(0).Item("Q2RangeType") = cmbDate2.Text
                    ldrXQuers(0).Item("Q2Rangeon") = opt2a.Checked
                    If opt2a.Checked = True And Trim(cmbDate2.Text) = "" Then
                        ldrXQuers(0).Item("Q2Rangeon") = False
                    End If

                    ' Criteria 3 to 6 store only their on and and flags, field, and from/to text.
                    ' They have no range type or date pickers.
                    ldrXQuers(0).Item("Q3On") = CInt(chk3.Checked)
                    ldrXQuers(0).Item("Q4On") = CInt(chk4.Checked)
                    ldrXQuers(0).Item("Q5On") = CInt(chk5.Checked)
                    ldrXQuers(0).Item("Q6On") = CInt(chk6.Checked)

                    ldrXQuers(0).Item("Q3And") = CInt(opt3a.Checked)
                    ldrXQuers(0).Item("Q4And") = CInt(opt4a.Checked)
                    ldrXQuers(0).Item("Q5And") = CInt(opt5a.Checked)
                    ldrXQuers(0).Item("Q6And") = CInt(opt6a.Checked)

                    ldrXQuers(0).Item("Q3Field") = Trim(cmbField3.Text) & ""
                    ldrXQuers(0).Item("Q4Field") = Trim(cmbField4.Text) & ""
                    ldrXQuers(0).Item("Q5Field") = Trim(cmbField5.Text) & ""
                    ldrXQuers(0).Item("Q6Field") = Trim(cmbField6.Text) & ""

                    ' The from and to bounds for criteria 3 to 6 come from the combo text,
                    ' trimmed, not from date pickers.
                    ldrXQuers(0).Item("Q3From") = Trim(cmbFrom3.Text) & ""
                    ldrXQuers(0).Item("Q4From") = Trim(cmbFrom4.Text) & ""
                    ldrXQuers(0).Item("Q5From") = Trim(cmbFrom5.Text) & ""
                    ldrXQuers(0).Item("Q6From") = Trim(cmbFrom6.Text) & ""

                    ldrXQuers(0).Item("Q3To") = Trim(cmbTo3.Text) & ""
                    ldrXQuers(0).Item("Q4To") = Trim(cmbTo4.Text) & ""
                    ldrXQuers(0).Item("Q5To") = Trim(cmbTo5.Text) & ""
                    ldrXQuers(0).Item("Q6To") = Trim(cmbTo6.Text) & ""

                    ' The report name is written back so the row keeps the name it was looked up
                    ' by. With an override, it keeps ls_RepToSave as given.
                    If ls_RepToSave = "" Then
                        ldrXQuers(0).Item("QueryReportName") = Trim(lstRepName.SelectedItem)
                    Else
                        ldrXQuers(0).Item("QueryReportName") = ls_RepToSave
                    End If

                    ldrXQuers(0).Item("QSand") = CInt(optQSa.Checked)
                    ldrXQuers(0).Item("QSOn") = CInt(optQSo.Checked)

                    ' Each database option is checked on its own and sets an IsBQDB code.
                    ' rbUseBQAccessDB gives 1, rbUseAccessDB gives 0, rbUseBQSQLDB gives 2 and
                    ' rbUseSQLDB gives 3. If none is checked, the stored database fields stay as
                    ' they were.
                    If rbUseBQAccessDB.Checked = True Then
                        If txtDBName.Text <> "" Then
                            ldrXQuers(0).Item("DBName") = (Trim(txtDBName.Text)) & ""
                            ldrXQuers(0).Item("IsBQDB") = 1
                            If txtPwd.Text <> "" Then
                                ' A typed password goes through DoEncrypt before storage. A blank
                                ' one is stored as an empty string, not encrypted.
                                ldrXQuers(0).Item("DBPwd") = DoEncrypt(txtPwd.Text)
                            Else
                                ldrXQuers(0).Item("DBPwd") = ""
                            End If
                        Else 'default database for the report
                            ' With no database name, this option falls back to gs_DBDir. The plain
                            ' Access option below stores an empty name instead.
                            ldrXQuers(0).Item("DBName") = gs_DBDir
                            ldrXQuers(0).Item("IsBQDB") = 1
                        End If

                    End If

                    ' The Access options never touch UsesWinAuth, DBSQLServerName or DBSQLUserID,
                    ' so values saved earlier under a SQL option stay in the row.
                    If rbUseAccessDB.Checked = True Then
                        If txtDBName.Text <> "" Then
                            ldrXQuers(0).Item("DBName") = (Trim(txtDBName.Text)) & ""
                            ldrXQuers(0).Item("IsBQDB") = 0
                            If txtPwd.Text <> "" Then
                                ldrXQuers(0).Item("DBPwd") = DoEncrypt(txtPwd.Text)
                            Else
                                ldrXQuers(0).Item("DBPwd") = ""
                            End If
                        Else 'default database for the report
                            ldrXQuers(0).Item("DBName") = ""
                            ldrXQuers(0).Item("IsBQDB") = 0
                        End If

                    End If

                    If rbUseBQSQLDB.Checked = True Then
                        ' UsesWinAuth is stored as the text "1" or "0", unlike the numeric -1/0
                        ' flags above.
                        If chkUseWinAuth.CheckState = CheckState.Checked Then
                            ldrXQuers(0).Item("UsesWinAuth") = "1"
                        Else
                            ldrXQuers(0).Item("UsesWinAuth") = "0"
                        End If
                        If cmbSQLDB.Text.Trim <> "" Then
                            ldrXQuers(0).Item("DBName") = (Trim(cmbSQLDB.Text)) & ""
                            ldrXQuers(0).Item("IsBQDB") = 2
                            ldrXQuers(0).Item("DBSQLServerName") = txtDBSQLServerName.Text.Trim
                            ldrXQuers(0).Item("DBSQLUserID") = txtSQLUserID.Text
                            If txtSQLUserPwd.Text <> "" Then
                                ldrXQuers(0).Item("DBPwd") = DoEncrypt(txtSQLUserPwd.Text)
                            Else
                                ldrXQuers(0).Item("DBPwd") = ""
                            End If
                        Else 'default database for the report
                            ' When no SQL database is named, the server, user and password are
                            ' cleared together, so a blank database name never keeps old
                            ' credentials.
                            ldrXQuers(0).Item("DBName") = ""
                            ldrXQuers(0).Item("IsBQDB") = 2
                            ldrXQuers(0).Item("DBSQLServerName") = ""
                            ldrXQuers(0).Item("DBSQLUserID") = ""
                            ldrXQuers(0).Item("DBPwd") = ""
                        End If

                    End If

                    If rbUseSQLDB.Checked = True Then
                        If chkUseWinAuth.CheckState = CheckState.Checked Then
                            ldrXQuers(0).Item("UsesWinAuth") = "1"
                        Else
                            ldrXQuers(0).Item("UsesWinAuth") = "0"
                        End If
                        If cmbSQLDB.Text.Trim <> "" Then
                            ldrXQuers(0).Item("DBName") = (Trim(cmbSQLDB.Text)) & ""
                            ldrXQuers(0).Item("IsBQDB") = 3
                            ldrXQuers(0).Item("DBSQLServerName") = txtDBSQLServerName.Text.Trim
                            ldrXQuers(0).Item("DBSQLUserID") = txtSQLUserID.Text
                            If txtSQLUserPwd.Text <> "" Then
                                ldrXQuers(0).Item("DBPwd") = DoEncrypt(txtSQLUserPwd.Text)
                            Else
                                ldrXQuers(0).Item("DBPwd") = ""
                            End If
                        Else 'default database for the report
                            ldrXQuers(0).Item("DBName") = ""
                            ldrXQuers(0).Item("IsBQDB") = 3
                            ldrXQuers(0).Item("DBSQLServerName") = ""
                            ldrXQuers(0).Item("DBSQLUserID") = ""
                            ldrXQuers(0).Item("DBPwd") = ""
                        End If

                    End If

                    ldrXQuers(0).EndEdit()

                    ' HasChanges looks at the whole dataset, but Update only sends the changed
                    ' rows of "Qry" through the adapter's commands.
                    If GenDeclerations.dSet.HasChanges(DataRowState.Modified) Then
                        OleDbDataAdapter1.Update(GenDeclerations.dSet.Tables("Qry"))
                    End If


                End If
                ' Every query sharing the GroupID gets the same QueryAutomate value, so automation
                ' is on or off for the whole group. Each row is written back as soon as it
                ' changes.
                ldrXQuers = GenDeclerations.dSet.Tables("Qry").Select("GroupID='" + ls_GroupID + "'")
                If ldrXQuers.Length > 0 Then
                    For li_rqrow = 0 To ldrXQuers.Length - 1

                        ldrXQuers(li_rqrow).BeginEdit()
                        ldrXQuers(li_rqrow).Item("QueryAutomate") = CInt(chkQueryAutomate.Checked)
                        ldrXQuers(li_rqrow).EndEdit()

                        If GenDeclerations.dSet.HasChanges(DataRowState.Modified) Then
                            OleDbDataAdapter1.Update(GenDeclerations.dSet.Tables("Qry"))
                        End If
                    Next li_rqrow
                End If

                ' The schedule table is cleared before refilling so rows changed elsewhere are
                ' reloaded, not merged with stale copies.
                If GenDeclerations.dSet.Tables("Autorunstng") IsNot Nothing Then
                    GenDeclerations.dSet.Tables("Autorunstng").Clear()
                    GenDeclerations.fa_Autorunstng.Fill(GenDeclerations.dSet, "Autorunstng")
                End If

                ' The schedule row is keyed by QueryID equal to the group's GroupID, so the whole
                ' group shares one schedule. No match means a new schedule row is added below.
                ldrXQuers = GenDeclerations.dSet.Tables("Autorunstng").Select("QueryID='" & ls_GroupID & "'")
                If ldrXQuers.Length > 0 Then
                    cmbQueryName.Focus()
                    ldrXQuers(0).BeginEdit()
                    ' Frequency is stored as a code from 1 to 9. ProcessOn is stored one period
                    ' before the chosen date. For example, Daily with the 10th stores the 9th, and
                    ' Weekly stores the 3rd. An unmatched non-empty text here leaves both fields
                    ' as stored.
                    Select Case UCase(cmbFreq.Text)
                        Case "DAILY"
                            ldrXQuers(0).Item("Frequency") = 1
                            ' ToOADate counts days, so subtracting 1 and converting back moves the
                            ' date back one calendar day. DateValue first drops any time of day.
                            ldrXQuers(0).Item("ProcessOn") = Date.FromOADate(DateValue(cmbProcessOn.Value).ToOADate - 1)
                        Case "WEEKLY"
                            ldrXQuers(0).Item("Frequency") = 2
                            ldrXQuers(0).Item("ProcessOn") = Date.FromOADate(DateValue(cmbProcessOn.Value).ToOADate - 7)
                        Case "BI-WEEKLY"
                            ldrXQuers(0).Item("Frequency") = 3
                            ldrXQuers(0).Item("ProcessOn") = Date.FromOADate(DateValue(cmbProcessOn.Value).ToOADate - 14)
                        Case "HALF-MONTH"
                            ldrXQuers(0).Item("Frequency") = 4
                            ldrXQuers(0).Item("ProcessOn") = Date.FromOADate(DateValue(cmbProcessOn.Value).ToOADate - 15)
                        Case "MONTHLY"
                            ldrXQuers(0).Item("Frequency") = 5
                            ' DateAdd by months clamps to the end of the month. Monthly with the
                            ' 31st of March gives the last day of February.
                            ldrXQuers(0).Item("ProcessOn") = DateAdd(DateInterval.Month, -1, DateValue(cmbProcessOn.Value))
                        Case "BI-MONTHLY"
                            ldrXQuers(0).Item("Frequency") = 6
                            ldrXQuers(0).Item("ProcessOn") = DateAdd(DateInterval.Month, -2, DateValue(cmbProcessOn.Value))
                        Case "QUARTERLY"
                            ldrXQuers(0).Item("Frequency") = 7
                            ldrXQuers(0).Item("ProcessOn") = DateAdd(DateInterval.Month, -3, DateValue(cmbProcessOn.Value))
                        Case "YEARLY"
                            ldrXQuers(0).Item("Frequency") = 8
                            ldrXQuers(0).Item("ProcessOn") = DateAdd(DateInterval.Month, -12, DateValue(cmbProcessOn.Value))
                        Case "NEVER"
                            ldrXQuers(0).Item("Frequency") = 9
                            ldrXQuers(0).Item("ProcessOn") = DateValue(cmbProcessOn.Value)
                        ' An empty frequency is treated as code 9 like Never, but ProcessOn goes
                        ' back 365 days instead of keeping the chosen date.
                        Case ""
                            ldrXQuers(0).Item("Frequency") = 9
                            ldrXQuers(0).Item("ProcessOn") = Date.FromOADate(DateValue(cmbProcessOn.Value).ToOADate - 365)
                    End Select

                    ' CheckState values are stored as they are: 0 for unchecked, 1 for checked and
                    ' 2 for indeterminate. These differ from the -1/0 flags written to the query
                    ' rows.
                    ldrXQuers(0).Item("ActionPrint") = chkprint.CheckState
                    ldrXQuers(0).Item("ActionClientGps") = chkClientGps.CheckState
                    ' An empty printer is filled from the default printer in frmAgent's print
                    ' dialog. The combo itself is updated too, so the form shows the printer that
                    ' was saved.
                    If cmbPrinterName.Text = "" Then
                        cmbPrinterName.Text = frmAgent.DefInstance.PrtDialog.PrinterSettings.PrinterName
                    End If
                    ldrXQuers(0).Item("PrinterName") = Trim(cmbPrinterName.Text) & ""
                    ldrXQuers(0).Item("ActionEmaiLEmplTitle") = chktitle.CheckState
                    ldrXQuers(0).Item("EmailEmplTitles") = Trim(txtEmailTitles.Text) & ""
                    ldrXQuers(0).Item("ActionEmail") = chkEmail.CheckState
                    ldrXQuers(0).Item("EmailTo") = Trim(txtEmailAddresses.Text)
                    ldrXQuers(0).Item("ActionPreview") = chkPreview.CheckState

                    ldrXQuers(0).Item("ActionEmpGps") = chkEmpGps.CheckState
                    ldrXQuers(0).Item("EmailEmpGps") = Trim(txtEmailEmpGps.Text)
                    ldrXQuers(0).Item("ActionClientGps") = chkClientGps.CheckState
                    ldrXQuers(0).Item("EmailClientGps") = Trim(txtEmailClientGps.Text)
                    ldrXQuers(0).Item("ActionEmaiLEmplTitle") = chktitle.CheckState
                    ldrXQuers(0).Item("EmailEmplTitles") = Trim(txtEmailTitles.Text)
                    ldrXQuers(0).Item("Emailbody") = txtEmailbody.Text
                    ' DateValue keeps only the date part of the picker values, so StartDate and
                    ' EndDate carry no time of day.
                    ldrXQuers(0).Item("StartDate") = DateValue(cmbStartby.Value)
                    ldrXQuers(0).Item("EndDate") = DateValue(cmbEndby.Value)
                    ldrXQuers(0).EndEdit()

                    If GenDeclerations.dSet.HasChanges(DataRowState.Modified) Then
                        GenDeclerations.fa_Autorunstng.Update(GenDeclerations.dSet.Tables("Autorunstng"))
                    End If

                Else
                    'New schedule being saved
                    ldrNewScheduleEmpRpt = GenDeclerations.dSet.Tables("Autorunstng").NewRow()
                    ' Case Else here also covers an empty or unknown frequency, so every new row
                    ' gets a Frequency and a ProcessOn.
                    Select Case UCase(cmbFreq.Text)
                        Case "DAILY"
                            ldrNewScheduleEmpRpt("Frequency") = 1
                            ldrNewScheduleEmpRpt("ProcessOn") = Date.FromOADate(DateValue(cmbProcessOn.Value).ToOADate - 1)
                        Case "WEEKLY"
                            ldrNewScheduleEmpRpt("Frequency") = 2
                            ldrNewScheduleEmpRpt("ProcessOn") = Date.FromOADate(DateValue(cmbProcessOn.Value).ToOADate - 7)
                        Case "BI-WEEKLY"
                            ldrNewScheduleEmpRpt("Frequency") = 3
                            ldrNewScheduleEmpRpt("ProcessOn") = Date.FromOADate(DateValue(cmbProcessOn.Value).ToOADate - 14)
                        Case "HALF-MONTH"
                            ldrNewScheduleEmpRpt("Frequency") = 4
                            ldrNewScheduleEmpRpt("ProcessOn") = Date.FromOADate(DateValue(cmbProcessOn.Value).ToOADate - 15)
                        Case "MONTHLY"
                            ldrNewScheduleEmpRpt("Frequency") = 5
                            ldrNewScheduleEmpRpt("ProcessOn") = DateAdd(DateInterval.Month, -1, DateValue(cmbProcessOn.Value))
                        Case "BI-MONTHLY"
                            ldrNewScheduleEmpRpt("Frequency") = 6
                            ldrNewScheduleEmpRpt("ProcessOn") = DateAdd(DateInterval.Month, -2, DateValue(cmbProcessOn.Value))
                        Case "QUARTERLY"
                            ldrNewScheduleEmpRpt("Frequency") = 7
                            ldrNewScheduleEmpRpt("ProcessOn") = DateAdd(DateInterval.Month, -3, DateValue(cmbProcessOn.Value))
                        Case "YEARLY"
                            ldrNewScheduleEmpRpt("Frequency") = 8
                            ldrNewScheduleEmpRpt("ProcessOn") = DateAdd(DateInterval.Month, -12, DateValue(cmbProcessOn.Value))
                        Case "NEVER"
                            ldrNewScheduleEmpRpt("Frequency") = 9
                            ldrNewScheduleEmpRpt("ProcessOn") = DateValue(cmbProcessOn.Value)
                        Case Else
                            ldrNewScheduleEmpRpt("Frequency") = 9
                            ldrNewScheduleEmpRpt("ProcessOn") = Date.FromOADate(DateValue(cmbProcessOn.Value).ToOADate - 365)
                    End Select

                    ' Links the new schedule to the query group, and is the key the lookup above
                    ' searches on the next save.
                    ldrNewScheduleEmpRpt("QueryID") = ls_GroupID

                    ldrNewScheduleEmpRpt("ActionPrint") = chkprint.CheckState
                    ldrNewScheduleEmpRpt("ActionClientGps") = chkClientGps.CheckState
                    If cmbPrinterName.Text = "" Then
                        cmbPrinterName.Text = frmAgent.DefInstance.PrtDialog.PrinterSettings.PrinterName
                    End If
                    ldrNewScheduleEmpRpt("PrinterName") = Trim(cmbPrinterName.Text) & ""
                    ldrNewScheduleEmpRpt("ActionEmaiLEmplTitle") = chktitle.CheckState
                    ldrNewScheduleEmpRpt("EmailEmplTitles") = Trim(txtEmailTitles.Text) & ""
                    ldrNewScheduleEmpRpt("ActionEmail") = chkEmail.CheckState
                    ldrNewScheduleEmpRpt("EmailTo") = Trim(txtEmailAddresses.Text)
                    ldrNewScheduleEmpRpt("ActionPreview") = chkPreview.CheckState

                    ldrNewScheduleEmpRpt("ActionEmpGps") = chkEmpGps.CheckState
                    ldrNewScheduleEmpRpt("EmailEmpGps") = Trim(txtEmailEmpGps.Text)
                    ldrNewScheduleEmpRpt("ActionClientGps") = chkClientGps.CheckState
                    ldrNewScheduleEmpRpt("EmailClientGps") = Trim(txtEmailClientGps.Text)
                    ldrNewScheduleEmpRpt("ActionEmaiLEmplTitle") = chktitle.CheckState
                    ldrNewScheduleEmpRpt("EmailEmplTitles") = Trim(txtEmailTitles.Text)
                    ldrNewScheduleEmpRpt("Emailbody") = txtEmailbody.Text
                    ldrNewScheduleEmpRpt("StartDate") = DateValue(cmbStartby.Value)
                    ldrNewScheduleEmpRpt("EndDate") = DateValue(cmbEndby.Value)
                    ldrNewScheduleEmpRpt.EndEdit()
                    ' The row is Added after being filled, so Update sends it as an insert through
                    ' fa_Autorunstng.
                    GenDeclerations.dSet.Tables("Autorunstng").Rows.Add(ldrNewScheduleEmpRpt)
                    If GenDeclerations.dSet.HasChanges(DataRowState.Added) Or _
                        GenDeclerations.dSet.HasChanges(DataRowState.Modified) Then
                        GenDeclerations.fa_Autorunstng.Update(GenDeclerations.dSet.Tables("Autorunstng"))
                    End If
                End If


                ' When no report is selected the message names the query. Otherwise it uses
                ' fs_ReportWanted.
                If lstRepName.SelectedItem = "" Then
                    ls_MsgString = "Report scheduling settings for " & cmbQueryName.Text & " were saved successfully."
                Else
                    ls_MsgString = "Report scheduling settings for " & Trim(GenDeclerations.fs_ReportWanted) & " were saved successfully."
                End If
                ' gs_NewRptSch is set only after both the query and the schedule saves finish
                ' without an exception.
                gs_NewRptSch = True
                MessageBox.Show(ls_MsgString, "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Exit Sub
        Catch excError As Exception
            ' Any failure not handled earlier, including adapter update errors, is passed to
            ' gp_ExceptionHandler, and the save ends.
            gp_ExceptionHandler(excError, False, "frmReports_fpSaveQuery", False)

            Exit Sub
        Finally
            ' Runs on every path, including the early Exit Sub returns inside the Try, so the
            ' cursor is always reset to the default.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    
End Class
