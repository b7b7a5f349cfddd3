' Lets the user view, apply and delete per-employee monitoring rules kept in the Agent table on
' ConAG, matched against employees and groups read from cnGlobal. Load restores the window
' geometry, relabels captions, and fills the employee and group combos from cnGlobal. It then
' fills the Agent-employee combos from ConAG and the combos for groups that contain Agent
' employees, and shows the rules of the first Agent employee. Closing a combo's dropdown copies
' one Agent row into the check boxes and hour fields. fp_ApplyEmpSettings routes to an update or
' delete routine by radio button, then refreshes frmAgent. Usage tracking starts at the end of
' Load and ends on FormClosed.
Partial Public Class frmEmpRules
    Inherits System.Windows.Forms.Form

#Region " Form Events "

#Region "cmbAPEmp_AfterCloseUp"

    ''' <summary>
    ''' fp_DisplayEmpRules reads the combo's Text, so the rule controls follow whatever ID the combo
    ''' shows once the dropdown closes.
    ''' </summary>
    Private Sub cmbAPEmp_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAPEmp.AfterCloseUp
        Me.fp_DisplayEmpRules()
    End Sub

#End Region

#Region "fp_ApplyEmpSettings"

    ''' <summary>
    ''' Picks an action from the radio buttons optBQEmp, optBQGroup, optDelEmp and optDelGroup,
    ''' tested in that order, so the first checked one wins. If none is checked, the user is
    ''' prompted. Every early Exit Try still runs the Finally, so the main form is refreshed even
    ''' when nothing was written.
    ''' </summary>
    Private Sub fp_ApplyEmpSettings()

        Try


            ' Both apply modes need a source: ApplyEmp or ApplyGroup must be checked, or the user
            ' is told to pick one and nothing is saved.
            If (Me.optBQEmp.Checked = True) Or (Me.optBQGroup.Checked = True) Then
                'Bill Quick Employee radio button checked
                If (Me.ApplyEmp.Checked = False) And (Me.ApplyGroup.Checked = False) Then
                    'Please inform User to Select A Employee/Group
                    MessageBox.Show("Please select a Group or " + gs_Employee_CusLabels(0) + " to apply settings from.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Try
                End If
            End If

            'The Apply Option has been selected
            If Me.optBQEmp.Checked = True Then
                ' ff_CheckEmpRule acts as a gate; a False result ends here with no fp_UpdateAgent
                ' call and no success message.
                If Me.ff_CheckEmpRule() = False Then
                    Exit Try
                End If
                'User chooses an Employee from the Bill Quick Employee list
                Me.fp_UpdateAgent()

                'Inform User updation has been completed sucessfully
                MessageBox.Show("Data was saved successfully.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ElseIf Me.optBQGroup.Checked = True Then
                'User chooses an Employee Group from the Bill Quick Employee Group list

                Me.cmbAPEmpGp.Enabled = True

                ' A wait cursor shows while fp_UpdateGroup runs and is put back to default after
                ' the success message.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Me.fp_UpdateGroup()

                'Inform User updation has been completed sucessfully
                MessageBox.Show("Data was saved succesfully.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ElseIf Me.optDelEmp.Checked = True Then
                'User chooses an Employee ID from the Employee ID combo

                If Me.cmbAPEmpDel.Rows.Count = 0 Then
                    ' An empty delete combo means there are no Agent rows to choose from, so it
                    ' leaves without asking.
                    Exit Try
                End If

                ' Load leaves this combo disabled; it becomes usable once the delete-employee
                ' action is taken.
                Me.cmbAPEmpDel.Enabled = True

                ' fp_DelEmp runs only on Yes; the prompt names the ID currently shown in the
                ' delete combo.
                If MessageBox.Show("Do you want to delete " & gs_Employee_CusLabels(0) & " '" & Me.cmbAPEmpDel.Text & "' ?", "BillQuick Agent", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Me.fp_DelEmp()
                End If

            ElseIf Me.optDelGroup.Checked = True Then
                ' Trim makes a blank or whitespace-only group count as no group.
                If Trim(Me.cmbAPEmpDelGp.Text) = "" Then
                    'Inform user that there is no Setting to delete
                    MessageBox.Show("There is no group to delete.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    Exit Try
                End If

                ' On Yes, fp_DelEmpGroup runs under a wait cursor; the prompt describes the
                ' employees of the shown group as the target.
                If MessageBox.Show("Do you want to delete " & gs_Employee_CusLabels(0) & "(s) of group '" & Me.cmbAPEmpDelGp.Text & "'?", "BillQuick Agent", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    Me.fp_DelEmpGroup()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                End If

            Else
                'Inform user to select a Aciton first
                MessageBox.Show("Please select an action, you want to Apply or Delete?", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If


        Catch ex As Exception
            ' Errors are reported under the apply-click tag; the Finally below still refreshes the
            ' main form.
            gp_ExceptionHandler(ex, False, "frmEmpRules_tbApply_Click", False)

        Finally
            ' Re-displays frmAgent for the employee in its own cmbEmp, so it reflects any save or
            ' delete, and also runs after a cancelled or rejected action.
            frmAgent.DefInstance.fp_AgentDisplay(frmAgent.DefInstance.cmbEmp.Text)
        End Try
    End Sub

#End Region

#Region " Procedures & Functions "

#Region "fp_DisplayEmpRules()"
    ''' <summary>
    ''' Copies the Agent row whose EmployeeID matches cmbAPEmp into the rule controls. If several
    ''' rows match, the last one read wins. Errors while reading are caught by the inner Catch and
    ''' ignored, so controls may be partly filled, but the employee apply controls are still enabled
    ''' afterwards.
    ''' </summary>
    Private Sub fp_DisplayEmpRules()

        Dim lrsEmployee As OleDb.OleDbDataReader
        Dim lcmdCommand As OleDb.OleDbCommand
        Dim lstrEmployeeID As String
        Try

            lstrEmployeeID = Trim(Me.cmbAPEmp.Text)

            ' With no ID, the user is prompted and both the query and the re-enabling of the apply
            ' controls are skipped.
            If lstrEmployeeID = "" Then
                MessageBox.Show("Please select an Employee ID.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Try
            End If

            lcmdCommand = New OleDb.OleDbCommand
            Try
                With lcmdCommand
                    .Connection = ConAG
                    .CommandType = CommandType.Text
                    ' OleDb binds ? placeholders by position, so only the order of added
                    ' parameters matters, not the name given.
                    .CommandText = "SELECT * FROM Agent WHERE EmployeeID=?"
                    .Parameters.AddWithValue("@EmployeeID", lstrEmployeeID)
                End With

                lrsEmployee = lcmdCommand.ExecuteReader

                ' Integer columns are assigned straight to CheckState (0 unchecked, 1 checked, 2
                ' indeterminate); a null column fails the conversion and ends the read in the
                ' inner Catch.
                Do While lrsEmployee.Read()
                    'employee monitor?
                    chkEmployee.CheckState = lrsEmployee.Item("chkEmployee")

                    ' Frequency codes: "1" daily only, "2" weekly only, "3" both. Any other value
                    ' leaves both boxes as they were; for example "2" checks weekly and clears
                    ' daily.
                    Select Case UCase(lrsEmployee.Item("Frequency"))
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

                    txtDailyGrace.Text = lrsEmployee.Item("DailyGrace")
                    txtWeeklyGrace.Text = lrsEmployee.Item("WeeklyGrace")

                    'week days
                    chkDaySun.CheckState = lrsEmployee.Item("wdSunday")
                    ' Each weekday pairs its check box from a wd column with its hours text from
                    ' the matching HrsOn column.
                    txtSunHrs.Text = lrsEmployee.Item("HrsOnSun")

                    chkDayMon.CheckState = lrsEmployee.Item("wdMonday")
                    txtMonHrs.Text = lrsEmployee.Item("HrsOnMon")

                    chkDayTue.CheckState = lrsEmployee.Item("wdTuesday")
                    txtTueHrs.Text = lrsEmployee.Item("HrsOnTue")


                    chkDayWed.CheckState = lrsEmployee.Item("wdWednesday")
                    txtWedHrs.Text = lrsEmployee.Item("HrsOnWed")

                    chkDayThur.CheckState = lrsEmployee.Item("wdThursday")
                    txtThuHrs.Text = lrsEmployee.Item("HrsOnThu")

                    chkDayFri.CheckState = lrsEmployee.Item("wdFriday")
                    txtFriHrs.Text = lrsEmployee.Item("HrsOnFri")


                    chkDaySat.CheckState = lrsEmployee.Item("wdSaturday")
                    txtSatHrs.Text = lrsEmployee.Item("HrsOnSat")

                Loop
            Catch ex As Exception
            Finally
                ' Closes the reader only if ExecuteReader got as far as returning one; the command
                ' is disposed either way.
                If lrsEmployee IsNot Nothing Then
                    lrsEmployee.Close()
                End If
                lrsEmployee = Nothing
                lcmdCommand.Dispose()
                lcmdCommand = Nothing
            End Try
            'Enable BillQuick Employee Group
            Me.optBQEmp.Enabled = True
            ' Load calls this method and then disables cmbBQEmp again, so this enabling lasts only
            ' for later selections from the combo.
            Me.cmbBQEmp.Enabled = True

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)

        End Try
    End Sub

#End Region
#End Region

#Region "cmbAPEmpGp_AfterCloseUp"

    ''' <summary>
    ''' Shows rules for the chosen group. Its members come from EmployeeGroupDetail on cnGlobal and
    ''' are matched in memory against Agent rows from ConAG, since the two live on different
    ''' connections. The matches become an OR filter, and each Agent row it returns is written over
    ''' the previous one in turn. Errors before the second query go to gp_ExceptionHandler; errors
    ''' while reading the matched rows are ignored.
    ''' </summary>
    Private Sub cmbAPEmpGp_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAPEmpGp.AfterCloseUp
        Dim lstrEmpGp As String
        Dim lrsEmployee As OleDb.OleDbDataReader
        Dim lrsEmpAll As OleDb.OleDbDataReader
        Dim lcmdCommand As OleDb.OleDbCommand
        Dim lcmdCommand2 As OleDb.OleDbCommand
        Dim lstrSQL As String
        Dim lstrSQL2 As String
        Dim ii As Integer
        Dim lstrWhere As String
        Dim lstrverify As Object
        Dim lstrverifyap As Object
        Dim lintAgentCount As Integer
        Try

            lstrEmpGp = Trim(Me.cmbAPEmpGp.Text)

            If lstrEmpGp = "" Then
                Exit Try
            End If


            lstrSQL = "SELECT DISTINCT EmployeeID FROM EmployeeGroupDetail WHERE EgID = ?"

            lstrSQL2 = "SELECT * from AGENT"

            lcmdCommand = New OleDb.OleDbCommand

            Try

                ' Reloads the whole Agent table into the shared dsGeneral table "Agent", clearing
                ' it first so repeated selections do not pile up rows.
                daGeneral = New OleDb.OleDbDataAdapter(lstrSQL2, ConAG)
                If Not (dsGeneral.Tables("Agent") Is Nothing) Then
                    dsGeneral.Tables("Agent").Clear()
                End If
                daGeneral.Fill(dsGeneral, "Agent")
                daGeneral.Dispose()

                With dsGeneral.Tables("Agent")
                    lintAgentCount = .Rows.Count
                End With
                With lcmdCommand
                    .Connection = cnGlobal
                    .CommandType = CommandType.Text
                    .CommandText = lstrSQL
                    .Parameters.AddWithValue("@EgID", lstrEmpGp)
                End With

                lrsEmployee = lcmdCommand.ExecuteReader

                With dsGeneral.Tables("Agent")
                    ' For each group member, every Agent row is scanned; appending "" turns a null
                    ' Agent ID into an empty string before the compare. With members A and B both
                    ' in Agent, the filter becomes "EmployeeID='A' or EmployeeID='B'". A duplicate
                    ' Agent row for an ID repeats its clause, which leaves the OR result
                    ' unchanged.
                    Do While lrsEmployee.Read
                        For ii = 0 To .Rows.Count - 1
                            lstrverifyap = lrsEmployee.Item("EmployeeID")
                            lstrverify = .Rows(ii).Item("EmployeeID") & ""
                            If lstrverify = lstrverifyap Then
                                If lstrWhere <> "" Then
                                    lstrWhere = lstrWhere & " or "
                                End If
                                ' Doubling apostrophes keeps an ID such as O'Neil inside its SQL
                                ' literal as 'O''Neil'.
                                lstrWhere = lstrWhere & "EmployeeID='" & (lrsEmployee.Item("EmployeeID") & "").Replace("'", "''") & "'"
                            End If
                        Next ii
                    Loop
                End With

            Catch ex As Exception
                ' Rethrows to the outer handler; the Finally still closes the reader and disposes
                ' the command first.
                Throw
            Finally
                If lrsEmployee IsNot Nothing Then
                    lrsEmployee.Close()
                End If
                lrsEmployee = Nothing
                lcmdCommand.Dispose()
                lcmdCommand = Nothing
            End Try

            ' No member has an Agent row, so nothing is loaded and the controls keep their
            ' previous values.
            If lstrWhere = "" Then
                Exit Try
            End If


            lcmdCommand2 = New OleDb.OleDbCommand

            Try
                With lcmdCommand2
                    .Connection = ConAG
                    .CommandType = CommandType.Text
                    ' The filter is joined in as text; every ID in it was quoted and
                    ' apostrophe-escaped when the filter was built.
                    .CommandText = "SELECT * FROM Agent WHERE " & lstrWhere
                End With

                lrsEmpAll = lcmdCommand2.ExecuteReader


                Do While lrsEmpAll.Read()
                    chkEmployee.CheckState = lrsEmpAll.Item("chkEmployee")

                    ' These cases only ever set the frequency boxes, never clear them. After a row
                    ' with "1" and then one with "2", both end up checked, and a box checked
                    ' before the selection stays checked.
                    Select Case UCase(lrsEmpAll.Item("Frequency"))
                        Case "1"
                            chkDaily.Checked = True

                        Case "2"
                            chkWeekly.Checked = True

                        Case "3"
                            chkDaily.Checked = True
                            chkWeekly.Checked = True
                    End Select

                    txtDailyGrace.Text = lrsEmpAll.Item("DailyGrace")
                    txtWeeklyGrace.Text = lrsEmpAll.Item("WeeklyGrace")

                    'week days
                    chkDaySun.CheckState = lrsEmpAll.Item("wdSunday")
                    txtSunHrs.Text = lrsEmpAll.Item("HrsOnSun")

                    chkDayMon.CheckState = lrsEmpAll.Item("wdMonday")
                    txtMonHrs.Text = lrsEmpAll.Item("HrsOnMon")

                    chkDayTue.CheckState = lrsEmpAll.Item("wdTuesday")
                    txtTueHrs.Text = lrsEmpAll.Item("HrsOnTue")


                    chkDayWed.CheckState = lrsEmpAll.Item("wdWednesday")
                    txtWedHrs.Text = lrsEmpAll.Item("HrsOnWed")

                    chkDayThur.CheckState = lrsEmpAll.Item("wdThursday")
                    txtThuHrs.Text = lrsEmpAll.Item("HrsOnThu")

                    chkDayFri.CheckState = lrsEmpAll.Item("wdFriday")
                    txtFriHrs.Text = lrsEmpAll.Item("HrsOnFri")


                    chkDaySat.CheckState = lrsEmpAll.Item("wdSaturday")
                    txtSatHrs.Text = lrsEmpAll.Item("HrsOnSat")


                Loop
            Catch ex As Exception
            Finally
                If lrsEmpAll IsNot Nothing Then
                    lrsEmpAll.Close()
                End If
                lrsEmpAll = Nothing
                lcmdCommand2.Dispose()
                lcmdCommand2 = Nothing
            End Try

        Catch ex As Exception
            ' Reports any rethrown error from the member lookup or from building the filter.
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)

        End Try
    End Sub

#End Region

#Region "frmEmpRules_FormClosed"
    ''' <summary>
    ''' Ends usage tracking under the form's Name, pairing with StartUsageTrack at the end of Load,
    ''' and does nothing when the global tracker is Nothing.
    ''' </summary>
    Private Sub frmEmpRules_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If objBQInstrumentGlobal IsNot Nothing Then
            objBQInstrumentGlobal.EndUsageTrack(Me.Name)
        End If
    End Sub
#End Region

#Region " frmEmpRules_Load "

    ''' <summary>
    ''' The same cmdCommand is reused for several queries, and its Connection is switched between
    ''' cnGlobal and ConAG, so the order of steps matters. The combos are bound to tables in the
    ''' local dsData. The secondary combos are disabled only after the first rule display.
    ''' </summary>
    Private Sub frmEmpRules_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmdCommand As OleDb.OleDbCommand
        Dim cmdData As OleDb.OleDbDataAdapter
        Dim cmdCommand2 As OleDb.OleDbCommand
        Dim dsData As DataSet
        Dim lstrCommand2 As String
        Dim lstrExtract As String
        Dim lstrEmployeeID As String
        Dim lstrWhere As String
        Dim cmdCommand_AP As OleDb.OleDbCommand
        Dim cmdCommand_Grp As OleDb.OleDbCommand
        Dim lrsDataAP As OleDb.OleDbDataReader
        Dim lrsData As OleDb.OleDbDataReader
        Dim lintAgentCount As Integer
        Dim lintGroupCount As Integer

        Try

            cmdCommand = New OleDb.OleDbCommand
            dsData = New DataSet
            cmdData = New OleDb.OleDbDataAdapter
            cmdCommand2 = New OleDb.OleDbCommand

            ' The caption is built from gs_TimeEntry_CusLabels(0) rather than fixed text.
            Me.Text = gs_TimeEntry_CusLabels(0) & " Monitoring Settings"


            ' A saved State of "2" (FormWindowState.Maximized) maximizes the window; any other
            ' value restores the saved position and size, each defaulting to the current value. A
            ' non-numeric stored value makes CInt throw, and the outer Catch then skips the rest
            ' of loading.
            If regDeclarations.gf_GetRegSetting("AG100", Me.Name, "State", "0") <> "2" Then
                Me.Top = CInt(regDeclarations.gf_GetRegSetting("AG100", Me.Name, "Top", CStr(Me.Top)))
                Me.Left = CInt(regDeclarations.gf_GetRegSetting("AG100", Me.Name, "Left", CStr(Me.Left)))
                Me.Width = CInt(regDeclarations.gf_GetRegSetting("AG100", Me.Name, "Width", CStr(Me.Width)))
                Me.Height = CInt(regDeclarations.gf_GetRegSetting("AG100", Me.Name, "Height", CStr(Me.Height)))
                System.Windows.Forms.Application.DoEvents()
            Else
                Me.WindowState = FormWindowState.Maximized
            End If

            ' Captions use the custom employee label; the Replace changes the check box text only
            ' if it contains exactly "Employee's".
            Me.ApplyEmp.Text = gs_Employee_CusLabels(0)
            Me.chkEmployee.Text = Me.chkEmployee.Text.Replace("Employee's", gs_Employee_CusLabels(0))
            Me.Label1.Text = gs_Employee_CusLabels(0)
            Me.Label6.Text = gs_Employee_CusLabels(0) & " Group"
            Me.Label7.Text = gs_Employee_CusLabels(0)
            Me.Label8.Text = gs_Employee_CusLabels(0) & " Group"

            'get Regional Settings
            Dim ogcinfo As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture

            ' Only an exact fi-FI culture replaces the weekday captions with that language's
            ' names; all other cultures keep the designer text.
            If ogcinfo.Name = "fi-FI" Then

                Me.chkDaySun.Text = "Sunnuntai"
                Me.chkDayMon.Text = "Maanantai"
                Me.chkDayTue.Text = "Tiistai"
                Me.chkDayWed.Text = "Keskiviikko"
                Me.chkDayThur.Text = "Torstai"
                Me.chkDayFri.Text = "Perjantai"
                Me.chkDaySat.Text = "Lauantai"

            End If

            With cmdCommand
                .CommandType = CommandType.Text
                .Connection = cnGlobal
            End With

            ' Only active employees are listed. Under SQL's NOT IN rules, rows with a null Status
            ' are left out too.
            lstrExtract = "SELECT EmployeeID, EmpLName, EmpFName, EmpTitle, IsSub FROM Employee WHERE Status NOT IN('Inactive','Terminated') ORDER BY EmployeeID;"
            cmdCommand.CommandText = lstrExtract

            cmdData.SelectCommand = cmdCommand

            If Not (dsData.Tables("Employee") Is Nothing) Then
                dsData.Tables("Employee").Clear()
            End If
            cmdData.Fill(dsData, "Employee")

            cmbBQEmp.DataSource = Nothing
            cmbBQEmp.DataSource = dsData.Tables("Employee")

            System.Windows.Forms.Application.DoEvents()


            ' Preselects the first row when the query returned any.
            If cmbBQEmp.Rows.Count > 0 Then
                cmbBQEmp.Rows(0).Selected = True
                cmbBQEmp.Rows(0).Activated = True
            End If

            ' Lists every group that has at least one detail row, whatever its members are.
            lstrExtract = "SELECT DISTINCT EGID FROM EmployeeGroupDetail ORDER BY EGID"
            cmdCommand.CommandText = lstrExtract
            cmdData.SelectCommand = cmdCommand

            If Not (dsData.Tables("EGRP") Is Nothing) Then
                dsData.Tables("EGRP").Clear()
            End If
            cmdData.Fill(dsData, "EGRP")

            cmbBQEmpGp.DataSource = Nothing
            cmbBQEmpGp.DataSource = dsData.Tables("EGRP")

            System.Windows.Forms.Application.DoEvents()

            If cmbBQEmpGp.Rows.Count > 0 Then
                cmbBQEmpGp.Rows(0).Selected = True
                cmbBQEmpGp.Rows(0).Activated = True
            End If

            With cmdCommand
                .CommandType = CommandType.Text
                .Connection = ConAG
            End With

            ' lstrExtract keeps this Agent query so cmdCommand2 can run it again as a reader
            ' below.
            lstrExtract = "SELECT * FROM Agent ORDER BY EmployeeID"
            cmdCommand.CommandText = lstrExtract

            cmdData.SelectCommand = cmdCommand

            If Not (dsData.Tables("EmpAP") Is Nothing) Then
                dsData.Tables("EmpAP").Clear()
            End If
            cmdData.Fill(dsData, "EmpAP")

            cmdCommand_AP = New OleDb.OleDbCommand("SELECT Count(*) FROM Agent", ConAG)
            cmdCommand_AP.ExecuteScalar()
            ' With a zero count the Agent combos stay unbound and the filter stays empty, so the
            ' group step below is skipped.
            lintAgentCount = cmdCommand_AP.ExecuteScalar
            If lintAgentCount > 0 Then

                With cmdCommand2
                    .Connection = ConAG
                    .CommandType = CommandType.Text
                    .CommandText = lstrExtract
                End With

                lrsDataAP = cmdCommand2.ExecuteReader

                Do While lrsDataAP.Read()
                    If lstrWhere <> "" Then
                        lstrWhere = lstrWhere & " or "
                    End If
                    ' An ID that is empty after MyTrim causes a delete of the Agent rows whose
                    ' EmployeeID is exactly the empty string.
                    lstrEmployeeID = MyTrim(lrsDataAP.Item("EmployeeID"))
                    If lstrEmployeeID = "" Then
                        Dim cmdComand As New OleDb.OleDbCommand
                        lstrExtract = "DELETE FROM Agent where EmployeeID='';"
                        cmdComand.Connection = ConAG
                        cmdComand.CommandText = lstrExtract
                        cmdComand.ExecuteNonQuery()
                        cmdComand.Dispose()
                    Else

                        ' EmpAP was filled before the delete above, so a blank-ID row can still
                        ' appear in these combos until the form is reopened. Rebinding on each row
                        ' ends in the same state as binding once.
                        cmbAPEmp.DataSource = Nothing
                        cmbAPEmp.DataSource = dsData.Tables("EmpAP")

                        cmbAPEmpDel.DataSource = Nothing
                        cmbAPEmpDel.DataSource = dsData.Tables("EmpAP")

                        lstrWhere = lstrWhere & "EmployeeID='" & (lrsDataAP.Item("EmployeeID") & "").Replace("'", "''") & "'"
                    End If
                Loop
                lrsDataAP.Close()
                lrsDataAP = Nothing


                ' Preselects the first Agent employee in both the apply and the delete combos,
                ' giving fp_DisplayEmpRules an ID to show.
                Me.cmbAPEmp.Rows(0).Selected = True
                Me.cmbAPEmp.Rows(0).Activated = True
                Me.cmbAPEmpDel.Rows(0).Selected = True
                Me.cmbAPEmpDel.Rows(0).Activated = True

            End If


            If lstrWhere <> "" Then
                ' The same Agent-ID filter selects groups that contain at least one Agent
                ' employee; with IDs A and B the condition reads WHERE ( EmployeeID='A' or
                ' EmployeeID='B').
                lstrCommand2 = "SELECT DISTINCT EGID from EmployeeGroupDetail WHERE ( "
                lstrCommand2 = lstrCommand2 & lstrWhere & ")"


                cmdCommand.Connection = cnGlobal
                cmdCommand.CommandText = lstrCommand2

                cmdData.SelectCommand = cmdCommand
                If Not (dsData.Tables("EmpGrp") Is Nothing) Then
                    dsData.Tables("EmpGrp").Clear()
                End If
                cmdData.Fill(dsData, "EmpGrp")

                ' Fill opens and closes a closed connection by itself, but ExecuteScalar needs it
                ' open, so cnGlobal is opened here.
                If cnGlobal.State = ConnectionState.Closed Then
                    cnGlobal.Open()
                End If

                cmdCommand_Grp = New OleDb.OleDbCommand("SELECT Count(*) FROM EmployeeGroupDetail", cnGlobal)
                cmdCommand_Grp.ExecuteScalar()
                lintGroupCount = cmdCommand_Grp.ExecuteScalar

                ' This count covers the whole EmployeeGroupDetail table, not the filtered group
                ' list.
                If lintGroupCount > 0 Then

                    With cmdCommand2
                        .Connection = cnGlobal
                        .CommandType = CommandType.Text
                        .CommandText = lstrCommand2
                    End With

                    lrsData = cmdCommand2.ExecuteReader

                    ' Binding happens only when the filtered query returns a row, so Rows(0)
                    ' exists whenever it runs; repeating it per row changes nothing.
                    Do While lrsData.Read()

                        Me.cmbAPEmpGp.DataSource = Nothing
                        Me.cmbAPEmpGp.DataSource = dsData.Tables("EmpGrp")

                        Me.cmbAPEmpDelGp.DataSource = Nothing
                        Me.cmbAPEmpDelGp.DataSource = dsData.Tables("EmpGrp")


                        Me.cmbAPEmpGp.Rows(0).Selected = True
                        Me.cmbAPEmpGp.Rows(0).Activated = True

                        Me.cmbAPEmpDelGp.Rows(0).Selected = True
                        Me.cmbAPEmpDelGp.Rows(0).Activated = True

                    Loop
                    lrsData.Close()
                    lrsData = Nothing

                End If

            End If
            ' Shows the preselected Agent employee's rules; with no Agent rows the combo is empty
            ' and the user is prompted for an ID.
            Me.fp_DisplayEmpRules()

            ' Done after the display so it overrides the enabling in fp_DisplayEmpRules;
            ' fp_ApplyEmpSettings enables these combos again by action.
            Me.cmbBQEmp.Enabled = False
            Me.cmbBQEmpGp.Enabled = False
            Me.cmbAPEmpDel.Enabled = False
            Me.cmbAPEmpDelGp.Enabled = False
            cmdData.Dispose()
            dsData.Dispose()

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)

        Finally
            ' On the normal path both readers were already closed and set to Nothing; this handles
            ' an exception thrown while one was open.
            If lrsDataAP IsNot Nothing Then
                lrsDataAP.Close()
            End If

            If lrsData IsNot Nothing Then
                lrsData.Close()
            End If
            If cmdCommand IsNot Nothing Then
                cmdCommand.Dispose()
            End If
            If cmdCommand2 IsNot Nothing Then
                cmdCommand2.Dispose()
            End If
            If cmdCommand_AP IsNot Nothing Then
                cmdCommand_AP.Dispose()
            End If
            If cmdCommand_Grp IsNot Nothing Then
                cmdCommand_Grp.Dispose()
            End If
            Me.BringToFront()
            System.Windows.Forms.Application.DoEvents()
        End Try

        ' Sits outside the Try, so tracking starts even when loading reported an error.
        If objBQInstrumentGlobal IsNot Nothing Then
            objBQInstrumentGlobal.StartUsageTrack(Me.Name)
        End If
    End Sub

#End Region

#End Region

End Class
