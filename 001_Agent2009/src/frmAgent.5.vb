' Loads and saves one employee's agent settings: a daily/weekly frequency code, grace amounts, an
' ignore-empty-employee flag and a working-day flag with hours for each weekday. These values move
' between the form's controls and the Agent table on ConAG. fp_UpdateData writes frequency as 1
' (daily only), 2 (weekly only) or 3 (both), and fp_AgentDisplay decodes the same codes, so the
' two must change together. Three helpers turn a comma-separated list of employee titles, employee
' group IDs or client group IDs into a comma-separated e-mail list read through cnGlobal. The
' tab-change handler first disables the toolbar tools, then enables and refreshes only what the
' selected tab needs.
Option Strict Off
Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the Time Card Monitoring controls from the Agent row for the given employee, or loads
    ''' defaults through fp_SetDefaultSettings when no row exists; a blank ID leaves the controls
    ''' untouched.
    ''' </summary>
    Public Sub fp_AgentDisplay(ByVal ls_EmpIDAP As String)
        Dim dbCommandAP As OleDb.OleDbCommand
        Dim dbReaderAP As OleDb.OleDbDataReader
        Dim ls_EmpIDExistsAP As String
        Dim dbResultsCmdAP As OleDb.OleDbCommand
        Try

            If ls_EmpIDAP = "" Then Exit Sub

            dbCommandAP = New OleDb.OleDbCommand("SELECT * FROM Agent WHERE EmployeeID = '" & gf_CleanString(Trim(ls_EmpIDAP)) & "'", ConAG)
            ' The first column of the first row serves only as an existence test: with no matching
            ' row ExecuteScalar gives Nothing, which VB compares equal to "", so the Else branch
            ' loads defaults.
            ls_EmpIDExistsAP = dbCommandAP.ExecuteScalar
            dbCommandAP = Nothing
            If ls_EmpIDExistsAP <> "" Then
                dbResultsCmdAP = New OleDb.OleDbCommand
                Try
                    With dbResultsCmdAP
                        .Connection = ConAG
                        .CommandType = CommandType.Text

                        .CommandText = "SELECT * FROM Agent WHERE EmployeeID = '" & gf_CleanString(Trim(ls_EmpIDAP)) & "'"

                        dbReaderAP = .ExecuteReader

                    End With

                    'Write results
                    While dbReaderAP.Read

                        ' Appending "" turns a DBNull frequency into "", which like any code other
                        ' than 1, 2 or 3 leaves both check boxes as they were.
                        Select Case UCase(dbReaderAP("Frequency") & "")
                            Case "1"
                                chkDaily.Checked = True
                                chkWeekly.Checked = False
                            Case "2"
                                chkWeekly.Checked = True
                                chkDaily.Checked = False
                            Case "3"
                                chkDaily.Checked = True
                                chkWeekly.Checked = True
                        End Select

                        ' A null grace amount is shown as "0", the same value fp_UpdateData saves
                        ' for a blank box.
                        If IsDBNull(dbReaderAP("DailyGrace")) Then
                            txtDailyGrace.Text = "0"
                        Else
                            txtDailyGrace.Text = dbReaderAP("DailyGrace")
                        End If

                        If IsDBNull(dbReaderAP("WeeklyGrace")) Then
                            txtWeeklyGrace.Text = "0"
                        Else
                            txtWeeklyGrace.Text = dbReaderAP("WeeklyGrace")
                        End If

                        'If Ignore Empty Employee then toggle. 
                        If dbReaderAP("chkEmployee") = 1 Then
                            chkEmpID.CheckState = CheckState.Checked
                        Else
                            chkEmpID.CheckState = CheckState.Unchecked
                        End If

                        ' The stored integer converts to CheckState (0 unchecked, 1 checked, 2
                        ' indeterminate); fp_UpdateData stores CheckState back as that integer, so
                        ' the flag round-trips.
                        chkDaySun.CheckState = dbReaderAP("wdSunday")
                        txtSunHrs.Text = dbReaderAP("HrsOnSun")
                        chkDayMon.CheckState = dbReaderAP("wdMonday")
                        txtMonHrs.Text = dbReaderAP("HrsOnMon")
                        chkDayTue.CheckState = dbReaderAP("wdTuesday")
                        txtTueHrs.Text = dbReaderAP("HrsOnTue")
                        chkDayWed.CheckState = dbReaderAP("wdWednesday")
                        txtWedHrs.Text = dbReaderAP("HrsOnWed")
                        chkDayThur.CheckState = dbReaderAP("wdThursday")
                        txtThuHrs.Text = dbReaderAP("HrsOnThu")
                        chkDayFri.CheckState = dbReaderAP("wdFriday")
                        txtFriHrs.Text = dbReaderAP("HrsOnFri")
                        chkDaySat.CheckState = dbReaderAP("wdSaturday")
                        txtSatHrs.Text = dbReaderAP("HrsOnSat")

                    End While

                Catch ex As Exception
                    gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
                Finally
                    ' A read error is reported by the Catch above, but controls set before the
                    ' error keep their new values and the rest keep their old ones.
                    dbReaderAP.Close()
                    dbReaderAP = Nothing
                    dbResultsCmdAP.Dispose()
                    dbResultsCmdAP = Nothing
                End Try
            Else
                ' No Agent row yet for this employee; the first save through fp_UpdateData then
                ' takes the insert path.
                fp_SetDefaultSettings()
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
            ' The cursor is reset here because this method can be reached while a wait cursor is
            ' showing, as the tab handler also resets it.
            Me.Cursor = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' Saves the controls to the Agent row of the employee in cmbEmp, editing the row if it exists
    ''' and adding one if not; nothing reaches the database until the single Update call near the
    ''' end, so any failure before it writes nothing.
    ''' </summary>
    Public Sub fp_UpdateData()
        Dim dbDADS As New DataSet
        Dim ls_EmployeeID As String
        Dim dbComBld As OleDb.OleDbCommandBuilder
        Dim dbDARS As OleDb.OleDbDataAdapter
        Dim dbNewRow As DataRow
        Dim ls_SQL As String
        Dim dbFilteredRows() As DataRow
        ' Declared ahead so the first Catch clause can reuse it as its exception variable,
        ' catching ArithmeticException and its subclasses.
        Dim ae As System.ArithmeticException

        Try
            ls_EmployeeID = Trim(cmbEmp.Text)
            If ls_EmployeeID = "" Then Exit Sub

            ls_SQL = "SELECT * FROM Agent WHERE EmployeeID = '" & gf_CleanString(ls_EmployeeID) & "'"
            dbDARS = New OleDb.OleDbDataAdapter(ls_SQL, ConAG)
            ' The builder derives the INSERT and UPDATE commands from this SELECT when Update
            ' runs, so the columns it returns decide what can be written back.
            dbComBld = New OleDb.OleDbCommandBuilder(dbDARS)

            dbDARS.Fill(dbDADS, "Agent")

            ' The fill has already limited the table to this employee, so at most the rows just
            ' loaded can match; an empty result means the employee has no settings yet.
            dbFilteredRows = dbDADS.Tables("Agent").Select("EmployeeID='" & gf_CleanString(ls_EmployeeID) & "'")
            If dbFilteredRows.Length > 0 Then
                dbFilteredRows(0).BeginEdit()
                If txtDailyGrace.Text.Trim <> "" Then
                    ' Double.Parse raises FormatException for text such as "abc", which falls to
                    ' the general Catch, while OverflowException, being an ArithmeticException,
                    ' goes to the "Invalid Values!" handler; either way Update is never reached.
                    dbFilteredRows(0)("DailyGrace") = Double.Parse(txtDailyGrace.Text)
                Else
                    dbFilteredRows(0)("DailyGrace") = 0
                End If

                If txtWeeklyGrace.Text.Trim <> "" Then
                    dbFilteredRows(0)("WeeklyGrace") = Double.Parse(txtWeeklyGrace.Text)
                Else
                    dbFilteredRows(0)("WeeklyGrace") = 0
                End If
                'trap for errors when dealing with total Time later.

                'Each Condition having a different number
                If chkDaily.Checked = True And chkWeekly.Checked = True Then
                    ' Same encoding fp_AgentDisplay decodes: both boxes give 3, daily alone 1,
                    ' weekly alone 2. With neither box checked no branch runs, so an existing row
                    ' keeps its old frequency.
                    dbFilteredRows(0)("frequency") = 3
                ElseIf chkDaily.Checked = True And chkWeekly.Checked = False Then
                    dbFilteredRows(0)("frequency") = 1
                ElseIf chkDaily.Checked = False And chkWeekly.Checked = True Then
                    dbFilteredRows(0)("frequency") = 2
                End If

                ' Stored as the CheckState integer; since fp_AgentDisplay only tests for 1, a
                ' stored 2 (indeterminate) reads back as unchecked.
                dbFilteredRows(0)("chkEmployee") = chkEmpID.CheckState

                ' Each weekday saves its flag as a CheckState integer and its hours as a Double,
                ' with a blank hours box stored as 0, for example an empty Sunday box gives
                ' HrsOnSun = 0.
                dbFilteredRows(0)("wdSunday") = chkDaySun.CheckState
                If txtSunHrs.Text.Trim <> "" Then
                    dbFilteredRows(0)("HrsOnSun") = Double.Parse(txtSunHrs.Text)
                Else
                    dbFilteredRows(0)("HrsOnSun") = 0
                End If

                dbFilteredRows(0)("wdMonday") = chkDayMon.CheckState
                If txtMonHrs.Text.Trim <> "" Then
                    dbFilteredRows(0)("HrsOnMon") = Double.Parse(txtMonHrs.Text)
                Else
                    dbFilteredRows(0)("HrsOnMon") = 0
                End If

                dbFilteredRows(0)("wdTuesday") = chkDayTue.CheckState
                If txtTueHrs.Text.Trim <> "" Then
                    dbFilteredRows(0)("HrsOnTue") = Double.Parse(txtTueHrs.Text)
                Else
                    dbFilteredRows(0)("HrsOnTue") = 0
                End If

                dbFilteredRows(0)("wdWednesday") = chkDayWed.CheckState
                If txtWedHrs.Text.Trim <> "" Then
                    dbFilteredRows(0)("HrsOnWed") = Double.Parse(txtWedHrs.Text)
                Else
                    dbFilteredRows(0)("HrsOnWed") = 0
                End If

                dbFilteredRows(0)("wdThursday") = chkDayThur.CheckState
                If txtThuHrs.Text.Trim <> "" Then
                    dbFilteredRows(0)("HrsOnThu") = Double.Parse(txtThuHrs.Text)
                Else
                    dbFilteredRows(0)("HrsOnThu") = 0
                End If

                dbFilteredRows(0)("wdFriday") = chkDayFri.CheckState
                If txtFriHrs.Text.Trim <> "" Then
                    dbFilteredRows(0)("HrsOnFri") = Double.Parse(txtFriHrs.Text)
                Else
                    dbFilteredRows(0)("HrsOnFri") = 0
                End If

                dbFilteredRows(0)("wdSaturday") = chkDaySat.CheckState
                If txtSatHrs.Text.Trim <> "" Then
                    dbFilteredRows(0)("HrsOnSat") = Double.Parse(txtSatHrs.Text)
                Else
                    dbFilteredRows(0)("HrsOnSat") = 0
                End If

                ' EndEdit commits the pending changes and leaves the row Modified for the adapter;
                ' clearing the array slot afterwards does not touch the table row.
                dbFilteredRows(0).EndEdit()
                dbFilteredRows(0) = Nothing
            Else
                ' New row for an employee with no settings yet; the ID is stored trimmed, matching
                ' the trimmed ID that fp_AgentDisplay looks up.
                dbNewRow = dbDADS.Tables("Agent").NewRow
                dbNewRow("EmployeeID") = ls_EmployeeID
                ' A blank grace box saves 0, as in the edit path above.
                If txtDailyGrace.Text.Trim <> "" Then
                    dbNewRow("DailyGrace") = Double.Parse(txtDailyGrace.Text)
                Else
                    dbNewRow("DailyGrace") = 0
                End If
                If txtWeeklyGrace.Text.Trim <> "" Then
                    dbNewRow("WeeklyGrace") = Double.Parse(txtWeeklyGrace.Text)
                Else
                    dbNewRow("WeeklyGrace") = 0
                End If

                ' With neither box checked the frequency column is left unset on the new row.
                If chkDaily.Checked = True And chkWeekly.Checked = True Then
                    dbNewRow("frequency") = 3
                ElseIf chkDaily.Checked = True And chkWeekly.Checked = False Then
                    dbNewRow("frequency") = 1
                ElseIf chkDaily.Checked = False And chkWeekly.Checked = True Then
                    dbNewRow("frequency") = 2
                End If

                ' The remaining columns follow the same rules as the edit path: CheckState
                ' integers for flags, Double hours, 0 for a blank box.
                dbNewRow("chkEmployee") = chkEmpID.CheckState

                dbNewRow("wdSunday") = chkDaySun.CheckState
                If txtSunHrs.Text.Trim <> "" Then
                    dbNewRow("HrsOnSun") = Double.Parse(txtSunHrs.Text)
                Else
                    dbNewRow("HrsOnSun") = 0
                End If

                dbNewRow("wdMonday") = chkDayMon.CheckState
                If txtMonHrs.Text.Trim <> "" Then
                    dbNewRow("HrsOnMon") = Double.Parse(txtMonHrs.Text)
                Else
                    dbNewRow("HrsOnMon") = 0
                End If

                dbNewRow("wdTuesday") = chkDayTue.CheckState
                If txtTueHrs.Text.Trim <> "" Then
                    dbNewRow("HrsOnTue") = Double.Parse(txtTueHrs.Text)
                Else
                    dbNewRow("HrsOnTue") = 0
                End If

                dbNewRow("wdWednesday") = chkDayWed.CheckState
                If txtWedHrs.Text.Trim <> "" Then
                    dbNewRow("HrsOnWed") = Double.Parse(txtWedHrs.Text)
                Else
                    dbNewRow("HrsOnWed") = 0
                End If

                dbNewRow("wdThursday") = chkDayThur.CheckState
                If txtThuHrs.Text.Trim <> "" Then
                    dbNewRow("HrsOnThu") = Double.Parse(txtThuHrs.Text)
                Else
                    dbNewRow("HrsOnThu") = 0
                End If

                dbNewRow("wdFriday") = chkDayFri.CheckState
                If txtFriHrs.Text.Trim <> "" Then
                    dbNewRow("HrsOnFri") = Double.Parse(txtFriHrs.Text)
                Else
                    dbNewRow("HrsOnFri") = 0
                End If

                dbNewRow("wdSaturday") = chkDaySat.CheckState
                If txtSatHrs.Text.Trim <> "" Then
                    dbNewRow("HrsOnSat") = Double.Parse(txtSatHrs.Text)
                Else
                    dbNewRow("HrsOnSat") = 0
                End If

                ' Adding the row marks it Added, which the change test below relies on to send an
                ' INSERT.
                dbDADS.Tables("Agent").Rows.Add(dbNewRow)
                dbNewRow = Nothing
            End If

            ' The success message appears only when there was a modified or added row to send and
            ' Update returned without raising an error.
            If dbDADS.HasChanges(DataRowState.Modified) Or _
                                dbDADS.HasChanges(DataRowState.Added) Then

                dbDARS.Update(dbDADS.Tables("Agent"))
                MessageBox.Show("Data Update was successful.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
        Catch ae
            gp_ExceptionHandler(ae, False, "Invalid Values!", True)
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "frmAgent_Save_Click", False)
        Finally
            ' The data set is created at declaration so it always exists here, while the adapter
            ' and builder are still Nothing when the blank-employee Exit Sub runs, hence the
            ' checks.
            dbDADS.Dispose()
            dbDADS = Nothing
            If dbComBld IsNot Nothing Then dbComBld.Dispose()
            dbComBld = Nothing
            If dbDARS IsNot Nothing Then dbDARS.Dispose()
            dbDARS = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns a comma-separated list of non-empty e-mail addresses for employees whose title
    ''' matches any entry in a comma-separated title list; blank input or an error returns Nothing.
    ''' </summary>
    Public Function ff_titleEmpAddresses(ByVal ls_EmailGroups As String) As String
        Dim dbEmpReader As OleDb.OleDbDataReader
        Dim ls_EMailAddr As String
        Dim i As Short
        Dim ls_Array() As String
        Dim dbCmd As OleDb.OleDbCommand
        Try
            If MyTrim(ls_EmailGroups) = "" Then Exit Function

            ' Each title gets its own query, so "Manager, Clerk" runs one lookup for "Manager" and
            ' one for "Clerk", and a title listed twice adds its addresses twice.
            ls_Array = Split(ls_EmailGroups, ",")
            dbCmd = New OleDb.OleDbCommand("", cnGlobal)

            For i = 0 To ls_Array.Length - 1
                dbCmd.CommandText = "SELECT  Employee.EmpEmail FROM Employee where EmpTitle in (?);"
                ' Clearing first keeps exactly one value for the single placeholder; OleDb matches
                ' "?" placeholders by position, so the parameter name plays no part.
                dbCmd.Parameters.Clear()
                dbCmd.Parameters.AddWithValue("@EmpTitle", Trim(ls_Array(i)))
                dbEmpReader = dbCmd.ExecuteReader

                While dbEmpReader.Read()
                    ' The first address starts the list and later ones are prefixed with a comma,
                    ' so the result has no leading or trailing comma; null and empty e-mails are
                    ' skipped.
                    If ls_EMailAddr = "" Then
                        If Not IsDBNull(dbEmpReader("EmpEmail")) Then
                            If dbEmpReader("EmpEmail") <> "" Then
                                ls_EMailAddr = dbEmpReader("EmpEmail") & ""
                            End If
                        End If
                    Else
                        If Not IsDBNull(dbEmpReader("EmpEmail")) Then
                            If dbEmpReader("EmpEmail") <> "" Then
                                ls_EMailAddr = ls_EMailAddr & "," & dbEmpReader("EmpEmail") & ""
                            End If
                        End If
                    End If
                End While

                ' The reader is closed before the next title's ExecuteReader on the same command
                ' and connection, which allow one open reader at a time.
                dbEmpReader.Close()
            Next

            dbCmd.Dispose()
            dbCmd = Nothing

            ' Reached only when every query succeeds; after an exception the handler runs and the
            ' function returns Nothing.
            Return ls_EMailAddr

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            If dbEmpReader IsNot Nothing Then dbEmpReader.Close()
            dbEmpReader = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns a comma-separated list of non-empty employee e-mails for members of any employee
    ''' group in the comma-separated ID list, using one query with one placeholder per ID.
    ''' </summary>
    Public Function ff_groupEmailAddresses(ByVal ls_EmailGroups As String) As String
        Dim dbEmpReader As OleDb.OleDbDataReader
        Dim ls_EMailAddr As String
        Dim ls_SQL As String
        Dim dbEmpCmd As OleDb.OleDbCommand
        Dim ls_Array() As String
        Dim ls_GroupString As String
        Dim i As Short

        Try
            If MyTrim(ls_EmailGroups) = "" Then Exit Function

            'Build Query IN portion
            ls_GroupString = "("
            ' Trace for "4, 7": two items give "(?,?," after the loop, the last comma is cut to
            ' "(?,?" and the closing bracket yields "(?,?)"; a single ID gives "(?)".
            ls_Array = Split(ls_EmailGroups, ",")
            If ls_Array.Length > 1 Then
                For i = 0 To ls_Array.Length - 1
                    ls_GroupString = ls_GroupString + "?,"
                Next
                ls_GroupString = ls_GroupString.Substring(0, ls_GroupString.Length - 1)
            Else
                ls_GroupString = ls_GroupString + "?"
            End If
            ls_GroupString = ls_GroupString + ")"

            ls_SQL = "SELECT Employee.EmpEmail FROM Employee INNER JOIN "
            ' The join yields one row per matching group membership, so an employee in two listed
            ' groups contributes the same address twice.
            ls_SQL = ls_SQL + "EmployeeGroupDetail ON Employee.EmployeeID = EmployeeGroupDetail.EmployeeID "
            ls_SQL = ls_SQL + "WHERE EmployeeGroupDetail.EGID IN " + ls_GroupString + ";"

            dbEmpCmd = New OleDb.OleDbCommand(ls_SQL, cnGlobal)
            For i = 0 To ls_Array.Length - 1
                ' Parameters are added in list order and trimmed, matching the placeholders by
                ' position.
                dbEmpCmd.Parameters.AddWithValue("@EGID" & i, ls_Array(i).Trim())
            Next
            dbEmpReader = dbEmpCmd.ExecuteReader

            While dbEmpReader.Read()
                If ls_EMailAddr = "" Then
                    If Not IsDBNull(dbEmpReader("EmpEmail")) Then
                        If dbEmpReader("EmpEmail") <> "" Then
                            ls_EMailAddr = dbEmpReader("EmpEmail") & ""
                        End If
                    End If
                Else
                    If Not IsDBNull(dbEmpReader("EmpEmail")) Then
                        If dbEmpReader("EmpEmail") <> "" Then
                            ls_EMailAddr = ls_EMailAddr & "," & dbEmpReader("EmpEmail") & ""
                        End If
                    End If
                End If

            End While

            ' Set only after all rows are read; an exception before this leaves the function
            ' returning Nothing.
            ff_groupEmailAddresses = ls_EMailAddr

            dbEmpCmd.Dispose()
            dbEmpCmd = Nothing
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            ' Closes the reader on every path, including when ExecuteReader or Read raised an
            ' error.
            If dbEmpReader IsNot Nothing AndAlso Not dbEmpReader.IsClosed Then dbEmpReader.Close()
            If dbEmpReader IsNot Nothing AndAlso Not dbEmpReader.IsClosed Then dbEmpReader = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns a comma-separated list of client e-mails for members of any client group in the
    ''' comma-separated ID list, built the same way as the employee group version but over Client
    ''' and ClientGroupDetail.
    ''' </summary>
    Public Function ff_groupClientAddresses(ByVal ls_EmailGroups As String) As String
        Dim dbEmpReader As OleDb.OleDbDataReader
        Dim ls_EMailAddr As String
        Dim ls_SQL As String
        Dim dbEmpCmd As OleDb.OleDbCommand
        Dim ls_Array() As String
        Dim ls_GroupString As String
        Dim i As Short

        Try
            If MyTrim(ls_EmailGroups) = "" Then Exit Function

            'Build Query IN portion
            ls_GroupString = "("
            ' Placeholders are built as in ff_groupEmailAddresses: one "?" per comma-separated ID,
            ' so "2,5,9" gives "(?,?,?)".
            ls_Array = Split(ls_EmailGroups, ",")
            If ls_Array.Length > 1 Then
                For i = 0 To ls_Array.Length - 1
                    ls_GroupString = ls_GroupString + "?,"
                Next
                ls_GroupString = ls_GroupString.Substring(0, ls_GroupString.Length - 1)
            Else
                ls_GroupString = ls_GroupString + "?"
            End If
            ls_GroupString = ls_GroupString + ")"

            ls_SQL = "SELECT Client.ClientEmail FROM Client INNER JOIN "
            ls_SQL = ls_SQL + "ClientGroupDetail ON Client.ClientID = ClientGroupDetail.ClientID "
            ls_SQL = ls_SQL + "WHERE ClientGroupDetail.CGID IN " + ls_GroupString + ";"
            dbEmpCmd = New OleDb.OleDbCommand(ls_SQL, cnGlobal)
            For i = 0 To ls_Array.Length - 1
                ' Each trimmed ID is bound in order to its positional placeholder.
                dbEmpCmd.Parameters.AddWithValue("@CGID" & i, ls_Array(i).Trim())
            Next
            dbEmpReader = dbEmpCmd.ExecuteReader

            While dbEmpReader.Read()
                If ls_EMailAddr = "" Then
                    ' An empty first ClientEmail keeps the result "", so the next row is again
                    ' treated as the first and no leading comma appears.
                    If Not IsDBNull(dbEmpReader("ClientEmail")) Then
                        ls_EMailAddr = dbEmpReader("ClientEmail") & ""
                    End If
                Else
                    If Not IsDBNull(dbEmpReader("ClientEmail")) Then
                        If dbEmpReader("ClientEmail") <> "" Then
                            ls_EMailAddr = ls_EMailAddr & "," & dbEmpReader("ClientEmail") & ""
                        End If
                    End If
                End If

            End While

            ' Returned only when the query and every read succeed; on an error the handler runs
            ' and Nothing is returned.
            ff_groupClientAddresses = ls_EMailAddr

            dbEmpCmd.Dispose()
            dbEmpCmd = Nothing
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            If dbEmpReader IsNot Nothing AndAlso Not dbEmpReader.IsClosed Then dbEmpReader.Close()
            If dbEmpReader IsNot Nothing AndAlso Not dbEmpReader.IsClosed Then dbEmpReader = Nothing
        End Try
    End Function
    ''' <summary>
    ''' On each tab switch all toolbar tools are disabled first, then only those for the newly
    ''' selected tab are enabled and its content is reloaded; the Case strings must match the tab
    ''' keys exactly.
    ''' </summary>
    Private Sub ssTabAP1_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles ssTabAP1.SelectedTabChanged

        Dim ls_FocusTab As String
        Dim dbCmd2 As OleDb.OleDbCommand
        Dim ln As Integer

        fp_DisableButtons()
        ls_FocusTab = ssTabAP1.SelectedTab.Key

        Select Case ls_FocusTab
            Case "Time Card Monitoring"
                TB1.Tools("kSaveAs").SharedProps.Enabled = True
                TB1.Tools("kSave").SharedProps.Enabled = True
                ' Returning to this tab reloads the stored settings for the employee in cmbEmp,
                ' replacing any unsaved edits in the controls.
                fp_AgentDisplay(cmbEmp.Text)
            Case "Employee Hours"

                TB1.Tools("kRefresh").SharedProps.Enabled = True
                ' The Employee Hours tab only exposes Refresh, and its data is reloaded on every
                ' visit.
                fp_Refresh()

            Case "Application Info"
                TB1.Tools("kAbout").SharedProps.Enabled = True
                dbCmd2 = New OleDb.OleDbCommand()
                Try

                    With dbCmd2
                        .Connection = cnGlobal
                        .CommandType = CommandType.Text

                        ' Counts BQUsers rows whose Misc1 value is one of the four fixed codes;
                        ' the count is kept in gi_BQUserCount as well as shown.
                        .CommandText = "SELECT Count(*) FROM BQUsers WHERE Misc1 IN ('BQ09E','BQ09B','BQ09L','BQ09P');"

                        ln = .ExecuteScalar

                    End With
                    ' A count of zero, or a result that converts to zero, stores 0 in both the
                    ' global and the text box.
                    If ln > 0 Then
                        gi_BQUserCount = ln
                        txtUsers.Text = gi_BQUserCount
                    Else
                        gi_BQUserCount = 0
                        txtUsers.Text = 0
                    End If

                Catch ex As Exception
                Finally
                    dbCmd2.Dispose()
                    dbCmd2 = Nothing
                    ' An error in the query is caught without calling the handler, so txtUsers
                    ' keeps its previous text, while the Finally block still disposes the command
                    ' and restores the default cursor.
                    Me.Cursor = Cursors.Default
                End Try
        End Select

    End Sub

End Class
