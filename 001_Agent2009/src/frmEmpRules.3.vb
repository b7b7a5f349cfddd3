' Stores per-employee Time Card Check rules in the AGENT table and deletes them from it, and saves
' this window's position when it closes. Four option buttons pick one action: apply to an
' employee, apply to a group, delete an employee, or delete a group. Each option enables only the
' matching combo. cmdApply_Click reads which option is checked, validates the inputs, and calls
' the matching routine. fp_UpdateAgent and fp_DelEmp each reload the whole AGENT table and write
' changes back through a command builder. Both then rebind cmbAPEmp and cmbAPEmpDel to the fresh
' table so the two combos always show the same rows.
Option Strict Off
Option Explicit On
Partial Public Class frmEmpRules
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set False at the start of fp_UpdateAgent and True only after its Update call succeeds;
    ''' cmdApply_Click reads it to decide whether to show the success message, so a parse or
    ''' database error shows no success text.
    ''' </summary>
    Private mb_AgentSaved As Boolean

    ''' <summary>
    ''' Saves the window geometry under the "AG100" key for this form's name. A minimized window is
    ''' first restored to Normal so that its real bounds are written rather than the minimized ones.
    ''' </summary>
    Private Sub frmEmpRules_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        Try
            If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
                Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            End If
            ' State "0" marks a normal window and saves all four bounds; a maximized window writes
            ' only State "2", so the last normal bounds stored earlier are kept for later restore.
            If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
                regDeclarations.gf_SaveRegSetting("AG100", Me.Name, "Top", Me.Top)
                regDeclarations.gf_SaveRegSetting("AG100", Me.Name, "Height", Me.Height)
                regDeclarations.gf_SaveRegSetting("AG100", Me.Name, "Width", Me.Width)
                regDeclarations.gf_SaveRegSetting("AG100", Me.Name, "Left", Me.Left)
                regDeclarations.gf_SaveRegSetting("AG100", Me.Name, "State", "0")
            ElseIf Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                regDeclarations.gf_SaveRegSetting("AG100", Me.Name, "State", "2")
            End If

        Catch ex As System.Exception
        Finally
            Me.Close()
        End Try
    End Sub

#Region "Designer Controls Events"

    ''' <summary>
    ''' The four option handlers act only on the button being checked (Checked = True); the
    ''' CheckedChanged event for the button being cleared falls through. Each leaves exactly one of
    ''' the four combos enabled.
    ''' </summary>
    Private Sub optBQEmp_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optBQEmp.CheckedChanged
        If eventSender.Checked Then
            cmbBQEmp.Enabled = True
            cmbBQEmpGp.Enabled = False
            cmbAPEmpDel.Enabled = False
            cmbAPEmpDelGp.Enabled = False
        End If
    End Sub

    Private Sub optBQGroup_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optBQGroup.CheckedChanged
        If eventSender.Checked Then
            cmbBQEmp.Enabled = False
            cmbBQEmpGp.Enabled = True
            cmbAPEmpDel.Enabled = False
            cmbAPEmpDelGp.Enabled = False

        End If
    End Sub

    Private Sub optDelEmp_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optDelEmp.CheckedChanged
        If eventSender.Checked Then
            cmbBQEmp.Enabled = False
            cmbBQEmpGp.Enabled = False
            cmbAPEmpDel.Enabled = True
            cmbAPEmpDelGp.Enabled = False
            ' cmdApply_Click tests optBQEmp and optBQGroup before optDelEmp, so if either stayed
            ' checked the delete branch could never be reached; clearing them here keeps the
            ' delete path reachable.
            optBQEmp.Checked = False
            optBQGroup.Checked = False

        End If
    End Sub

    Private Sub optDelGroup_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optDelGroup.CheckedChanged
        If eventSender.Checked Then
            cmbBQEmp.Enabled = False
            cmbBQEmpGp.Enabled = False
            cmbAPEmpDel.Enabled = False
            cmbAPEmpDelGp.Enabled = True

        End If
    End Sub
    ''' <summary>
    ''' Lets through only digits and Backspace (code 8); for example "7" passes, while "a" sets
    ''' KeyAscii to 0, beeps, and marks the key Handled so it never reaches the text box.
    ''' </summary>
    Private Sub TxtGraceHrs_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii <> 8 AndAlso Not IsNumeric(Chr(KeyAscii)) Then
            KeyAscii = 0
            Beep()
        End If
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same digit-or-Backspace filter as TxtGraceHrs_KeyPress, applied to the minimum-hours box.
    ''' </summary>
    Private Sub TxtMinHours_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii <> 8 AndAlso Not IsNumeric(Chr(KeyAscii)) Then
            KeyAscii = 0

            Beep()
        End If
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
#End Region

#Region "UltraCombo Events"

    ''' <summary>
    ''' Hides the grace, frequency, per-day hours and workday flag columns so the dropdown lists
    ''' only identifying columns. The column names must match the AGENT table bound in
    ''' fp_UpdateAgent and fp_DelEmp, or the Columns lookup fails.
    ''' </summary>
    Private Sub cmbAPEmp_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbAPEmp.InitializeLayout

        Call gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        With e.Layout.Bands(0)
            .Columns("EmployeeID").Header.Caption = "ID"
            .Columns("EmployeeID").Width = 120
            .Columns("Frequency").Hidden = True
            .Columns("DailyGrace").Hidden = True
            .Columns("WeeklyGrace").Hidden = True
            .Columns("HrsOnSun").Hidden = True
            .Columns("HrsOnMon").Hidden = True
            .Columns("HrsOnTue").Hidden = True
            .Columns("HrsOnWed").Hidden = True
            .Columns("HrsOnThu").Hidden = True
            .Columns("HrsOnFri").Hidden = True
            .Columns("HrsOnSat").Hidden = True
            .Columns("wdSunday").Hidden = True
            .Columns("wdMonday").Hidden = True
            .Columns("wdTuesday").Hidden = True
            .Columns("wdWednesday").Hidden = True
            .Columns("wdThursday").Hidden = True
            .Columns("wdFriday").Hidden = True
            .Columns("wdSaturday").Hidden = True
            .Columns("chkEmployee").Hidden = True
        End With

        Call fp_SetGridlayout(e)
    End Sub

    ''' <summary>
    ''' Captions and sizes the employee picker used by the apply-to-employee action; IsSub is drawn
    ''' as a checkbox. fp_UpdateAgent reads this combo's Text as the EmployeeID to save.
    ''' </summary>
    Private Sub cmbBQEmp_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbBQEmp.InitializeLayout

        Call gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        With e.Layout.Bands(0)
            .Columns("EmployeeID").Header.Caption = "ID"
            .Columns("EmployeeID").Width = 100
            .Columns("EmpFName").Header.Caption = "First Name"
            .Columns("EmpFName").Width = 90
            .Columns("EmpLName").Header.Caption = "Last Name"
            .Columns("EmpLName").Width = 90
            .Columns("EmpTitle").Header.Caption = "Title"
            .Columns("EmpTitle").Width = 90
            .Columns("IsSub").Header.Caption = "Sub"
            .Columns("IsSub").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox
            .Columns("IsSub").Width = 50
        End With

        Call fp_SetGridlayout(e)

    End Sub

    ''' <summary>
    ''' Group picker for the apply-to-group action; only the EGID column is retitled.
    ''' </summary>
    Private Sub cmbBQEmpGp_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbBQEmpGp.InitializeLayout

        Call gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        With e.Layout.Bands(0)
            .Columns("EGID").Header.Caption = "ID"
            .Columns("EGID").Width = 100
        End With

        Call fp_SetGridlayout(e)

    End Sub

    ''' <summary>
    ''' Same column hiding as cmbAPEmp, because fp_UpdateAgent and fp_DelEmp bind both combos to the
    ''' same Agent_Data table.
    ''' </summary>
    Private Sub cmbAPEmpDel_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbAPEmpDel.InitializeLayout

        Call gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        With e.Layout.Bands(0)
            .Columns("EmployeeID").Header.Caption = "ID"
            .Columns("EmployeeID").Width = 100
            .Columns("Frequency").Hidden = True
            .Columns("DailyGrace").Hidden = True
            .Columns("WeeklyGrace").Hidden = True
            .Columns("HrsOnSun").Hidden = True
            .Columns("HrsOnMon").Hidden = True
            .Columns("HrsOnTue").Hidden = True
            .Columns("HrsOnWed").Hidden = True
            .Columns("HrsOnThu").Hidden = True
            .Columns("HrsOnFri").Hidden = True
            .Columns("HrsOnSat").Hidden = True
            .Columns("wdSunday").Hidden = True
            .Columns("wdMonday").Hidden = True
            .Columns("wdTuesday").Hidden = True
            .Columns("wdWednesday").Hidden = True
            .Columns("wdThursday").Hidden = True
            .Columns("wdFriday").Hidden = True
            .Columns("wdSaturday").Hidden = True
            .Columns("chkEmployee").Hidden = True
        End With

        Call fp_SetGridlayout(e)

    End Sub

    ''' <summary>
    ''' Group picker for the delete-group action; cmdApply_Click asks for confirmation using its
    ''' Text.
    ''' </summary>
    Private Sub cmbAPEmpDelGp_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbAPEmpDelGp.InitializeLayout

        Call gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        With e.Layout.Bands(0)
            .Columns("EGID").Header.Caption = "ID"
            .Columns("EGID").Width = 100
        End With

        Call fp_SetGridlayout(e)

    End Sub

    Private Sub cmdclose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Group list for the apply-to-group action; cmdApply_Click enables it before calling
    ''' fp_UpdateGroup.
    ''' </summary>
    Private Sub cmbAPEmpGp_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbAPEmpGp.InitializeLayout

        Call gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        With e.Layout.Bands(0)
            .Columns("EGID").Header.Caption = "ID"
            .Columns("EGID").Width = 120
        End With

        Call fp_SetGridlayout(e)

    End Sub

#End Region

#Region "Form Control Function"

    ''' <summary>
    ''' Returns False after showing a message and moving focus to the control that needs input; it
    ''' checks one condition at a time, in order: copy-from employee, then frequency, then at least
    ''' one workday.
    ''' </summary>
    Private Function ff_CheckEmpRule() As Boolean

        Dim TxtEmpVal As String

        ff_CheckEmpRule = True

        TxtEmpVal = cmbAPEmp.Text

        ' Select Case 0 with Case Len(...) matches only when the trimmed text has length 0. For
        ' example, "  " trims to "", length 0, so the first branch runs; "E01" gives 3 and falls
        ' to Case Else.
        Select Case 0
            Case Len(Trim(TxtEmpVal))
                MessageBox.Show("Please select the " & gs_Employee_CusLabels(0) & " whose setting you want to copy.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                cmbAPEmp.Focus()
                ff_CheckEmpRule = False
            Case Else
                ' Requiring Daily or Weekly here guarantees that fp_UpdateAgent's frequency
                ' If-chain always assigns a value of 1, 2 or 3.
                If chkDaily.Checked = False And chkWeekly.Checked = False Then
                    MessageBox.Show("You have not selected a frequency for Time Card Check!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    chkWeekly.Focus()
                    ff_CheckEmpRule = False
                ElseIf chkDaySun.CheckState = System.Windows.Forms.CheckState.Unchecked And chkDayMon.CheckState = System.Windows.Forms.CheckState.Unchecked And chkDayTue.CheckState = System.Windows.Forms.CheckState.Unchecked And chkDayWed.CheckState = System.Windows.Forms.CheckState.Unchecked And chkDayThur.CheckState = System.Windows.Forms.CheckState.Unchecked And chkDayFri.CheckState = System.Windows.Forms.CheckState.Unchecked And chkDaySat.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                    MessageBox.Show("Please select days for Time Card Check!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    chkDayWed.Focus()
                    ff_CheckEmpRule = False
                End If
        End Select

    End Function

    ''' <summary>
    ''' Routes Apply to exactly one action, testing the options in order: apply-employee,
    ''' apply-group, delete-employee, delete-group. If none is checked, it asks the user to choose
    ''' an action.
    ''' </summary>
    Private Sub cmdApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim answer As Short
        ' An apply option without ApplyEmp or ApplyGroup checked is rejected before any validation
        ' or database work.
        If (optBQEmp.Checked Or optBQGroup.Checked) And (ApplyEmp.Checked = False And ApplyGroup.Checked = False) Then
            MessageBox.Show("Please select a Group or " & gs_Employee_CusLabels(0) & " to apply settings from.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            If optBQEmp.Checked Then
                ' Validation must pass before fp_UpdateAgent runs, so an incomplete rule never
                ' reaches the table.
                If ff_CheckEmpRule() = False Then
                    Exit Sub
                Else
                    Call fp_UpdateAgent()
                    If mb_AgentSaved Then
                        MessageBox.Show("Data was saved successfully.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            ElseIf optBQGroup.Checked Then

                cmbAPEmpGp.Enabled = True
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                Call fp_UpdateGroup()
                ' This message shows whether or not fp_UpdateGroup succeeded, because no saved
                ' flag is checked on this path.
                MessageBox.Show("Data was saved succesfully.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ElseIf optDelEmp.Checked Then
                ' With no rows in the delete combo there is nothing to delete, so it returns
                ' without any message.
                If cmbAPEmpDel.Rows.Count = 0 Then
                    Exit Sub
                Else
                    cmbAPEmpDel.Enabled = True
                    answer = MessageBox.Show("Do you want to delete the " & gs_Employee_CusLabels(0) & " '" & cmbAPEmpDel.Text & "' ?", "BillQuick Agent", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    ' answer is a Short holding the DialogResult; DialogResult.Yes and
                    ' MsgBoxResult.Yes share the value 6, so the comparison holds under Option
                    ' Strict Off.
                    If answer = MsgBoxResult.Yes Then
                        Call fp_DelEmp()
                    End If
                End If
            ElseIf optDelGroup.Checked Then
                If Trim(cmbAPEmpDelGp.Text) = "" Then
                    MessageBox.Show("There is no group to delete.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    answer = MessageBox.Show("Do you want to delete " & gs_Employee_CusLabels(0) & "(s) of group '" & cmbAPEmpDelGp.Text & "'?", "BillQuick Agent", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If answer = MsgBoxResult.Yes Then
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        Call fp_DelEmpGroup()
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    End If
                End If
            Else
                MessageBox.Show("Please select an action, you want to Apply or Delete?", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the whole AGENT table and then either edits the row whose EmployeeID matches cmbBQEmp
    ''' or adds a new row. It writes the form's grace, frequency, workday and hours values into that
    ''' row, and saves the change with one adapter Update.
    ''' </summary>
    Private Sub fp_UpdateAgent()

        Dim DaAgent As New OleDb.OleDbDataAdapter
        Dim DsAgent As New DataSet
        Dim CmdAgent As New OleDb.OleDbCommand
        Dim TmpAgentSel As String

        Try

            mb_AgentSaved = False
            ' The trimmed text is used for the lookup, and the new-row branch stores
            ' cmbBQEmp.Text.
            TmpAgentSel = cmbBQEmp.Text.Trim

            CmdAgent.Connection = ConAG
            CmdAgent.CommandText = "SELECT * FROM AGENT"
            DaAgent.SelectCommand = CmdAgent
            If Not DsAgent.Tables("Agent_Data") Is Nothing Then
                DsAgent.Tables("Agent_Data").Clear()
            End If
            DaAgent.Fill(DsAgent, "Agent_Data")
            ' The command builder generates the UPDATE and INSERT commands from the SELECT, so
            ' Update below can write the edited or added row; generating them depends on the table
            ' having a key the builder can detect.
            Dim CmdSources As New OleDb.OleDbCommandBuilder(DaAgent)
            Dim DrEmployeeData() As DataRow

            ' Single quotes are doubled for the DataTable filter syntax, so O'Neil becomes
            ' EmployeeID='O''Neil'. Only the first match, element 0, is edited.
            DrEmployeeData = DsAgent.Tables("Agent_Data").Select("EmployeeID='" & TmpAgentSel.Replace("'", "''") & "'")
            If DrEmployeeData.Length > 0 Then
                DrEmployeeData(0).BeginEdit()
                ' Double.Parse throws on empty or non-numeric text; the Catch below handles it, so
                ' nothing is written and mb_AgentSaved stays False.
                DrEmployeeData(0).Item("DailyGrace") = Double.Parse(txtDailyGrace.Text)
                DrEmployeeData(0).Item("WeeklyGrace") = Double.Parse(txtWeeklyGrace.Text)
                ' Frequency is a sum of flags: Daily = 1, Weekly = 2, both = 1 + 2 = 3.
                If chkDaily.Checked = True And chkWeekly.Checked = True Then
                    DrEmployeeData(0).Item("frequency") = 3 '3 means both daily(1) and weekly(2)
                ElseIf chkDaily.Checked = True And chkWeekly.Checked = False Then
                    DrEmployeeData(0).Item("frequency") = 1
                ElseIf chkDaily.Checked = False And chkWeekly.Checked = True Then
                    DrEmployeeData(0).Item("frequency") = 2
                End If
                ' CheckState is stored as its enum value: Unchecked 0, Checked 1, Indeterminate 2.
                DrEmployeeData(0).Item("chkEmployee") = chkEmployee.CheckState
                DrEmployeeData(0).Item("wdSunday") = chkDaySun.CheckState
                DrEmployeeData(0).Item("HrsOnSun") = Double.Parse(txtSunHrs.Text)

                DrEmployeeData(0).Item("wdMonday") = chkDayMon.CheckState
                DrEmployeeData(0).Item("HrsOnMon") = Double.Parse(txtMonHrs.Text)

                DrEmployeeData(0).Item("wdTuesday") = chkDayTue.CheckState
                DrEmployeeData(0).Item("HrsOnTue") = Double.Parse(txtTueHrs.Text)

                DrEmployeeData(0).Item("wdWednesday") = chkDayWed.CheckState
                DrEmployeeData(0).Item("HrsOnWed") = Double.Parse(txtWedHrs.Text)

                DrEmployeeData(0).Item("wdThursday") = chkDayThur.CheckState
                DrEmployeeData(0).Item("HrsOnThu") = Double.Parse(txtThuHrs.Text)

                DrEmployeeData(0).Item("wdFriday") = chkDayFri.CheckState
                DrEmployeeData(0).Item("HrsOnFri") = Double.Parse(txtFriHrs.Text)

                DrEmployeeData(0).Item("wdSaturday") = chkDaySat.CheckState
                DrEmployeeData(0).Item("HrsOnSat") = Double.Parse(txtSatHrs.Text)

                DrEmployeeData(0).EndEdit()
                DrEmployeeData(0) = Nothing
            Else
                Dim DrAgent As DataRow

                ' No row matched, so a new AGENT row is built with the same fields as the edit
                ' branch, plus EmployeeID.
                DrAgent = DsAgent.Tables("Agent_Data").NewRow
                DrAgent.Item("EmployeeID") = cmbBQEmp.Text & ""
                DrAgent.Item("DailyGrace") = Double.Parse(txtDailyGrace.Text)
                DrAgent.Item("WeeklyGrace") = Double.Parse(txtWeeklyGrace.Text)
                If chkDaily.Checked = True And chkWeekly.Checked = True Then
                    DrAgent.Item("frequency") = 3
                ElseIf chkDaily.Checked = True And chkWeekly.Checked = False Then
                    DrAgent.Item("frequency") = 1
                ElseIf chkDaily.Checked = False And chkWeekly.Checked = True Then
                    DrAgent.Item("frequency") = 2
                End If
                DrAgent.Item("chkEmployee") = chkEmployee.CheckState
                DrAgent.Item("wdSunday") = chkDaySun.CheckState
                DrAgent.Item("HrsOnSun") = Double.Parse(txtSunHrs.Text)

                DrAgent.Item("wdMonday") = chkDayMon.CheckState
                DrAgent.Item("HrsOnMon") = Double.Parse(txtMonHrs.Text)

                DrAgent.Item("wdTuesday") = chkDayTue.CheckState
                DrAgent.Item("HrsOnTue") = Double.Parse(txtTueHrs.Text)

                DrAgent.Item("wdWednesday") = chkDayWed.CheckState
                DrAgent.Item("HrsOnWed") = Double.Parse(txtWedHrs.Text)

                DrAgent.Item("wdThursday") = chkDayThur.CheckState
                DrAgent.Item("HrsOnThu") = Double.Parse(txtThuHrs.Text)

                DrAgent.Item("wdFriday") = chkDayFri.CheckState
                DrAgent.Item("HrsOnFri") = Double.Parse(txtFriHrs.Text)

                DrAgent.Item("wdSaturday") = chkDaySat.CheckState
                DrAgent.Item("HrsOnSat") = Double.Parse(txtSatHrs.Text)

                DsAgent.Tables("Agent_Data").Rows.Add(DrAgent)
                DrAgent = Nothing
            End If

            ' Update runs only when a row was changed or added.
            If DsAgent.HasChanges(DataRowState.Modified) Or DsAgent.HasChanges(DataRowState.Added) Then
                DaAgent.Update(DsAgent.Tables("Agent_Data"))
            End If
            mb_AgentSaved = True

            ' Both combos are rebound to the freshly saved table so they show the current rows.
            ' Setting DataSource to Nothing first forces the grid to rebuild from the new table.
            System.Windows.Forms.Application.DoEvents()
            cmbAPEmp.DataSource = Nothing
            cmbAPEmp.DataSource = DsAgent.Tables("Agent_Data")
            cmbAPEmpDel.DataSource = Nothing
            cmbAPEmpDel.DataSource = DsAgent.Tables("Agent_Data")
            ' At least one row always exists here, because either a match was edited or a new row
            ' was just added, so Rows(0) is in range.
            cmbAPEmp.Rows(0).Selected = True
            cmbAPEmp.Rows(0).Activated = True
            cmbAPEmpDel.Rows(0).Selected = True
            cmbAPEmpDel.Rows(0).Activated = True

            DaAgent.Dispose()
            DsAgent.Dispose()
        Catch Exc As Exception
            ' All failures from the load, parse or update steps end here, before mb_AgentSaved is
            ' set True.
            Call gp_ExceptionHandler(Exc, False, "BillQuick Agent 2009", True)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the AGENT table, deletes the first row whose EmployeeID equals the text in
    ''' cmbAPEmpDel, writes the deletion back, and rebinds both combos.
    ''' </summary>
    Private Sub fp_DelEmp()

        Dim DaAgent As New OleDb.OleDbDataAdapter
        Dim DsAgent As New DataSet
        Dim CmdAgent As New OleDb.OleDbCommand
        Dim TmpEmpSel As String
        Try

            TmpEmpSel = cmbBQEmp.Text.Trim

            CmdAgent.Connection = ConAG
            CmdAgent.CommandText = "SELECT * FROM AGENT"
            DaAgent.SelectCommand = CmdAgent
            If Not DsAgent.Tables("Agent_Data") Is Nothing Then
                DsAgent.Tables("Agent_Data").Clear()
            End If
            DaAgent.Fill(DsAgent, "Agent_Data")
            Dim CmdSources As New OleDb.OleDbCommandBuilder(DaAgent)
            Dim DrEmployeeData() As DataRow

            ' If nothing matches, no row is deleted, HasChanges below is False, and only the
            ' rebind runs.
            DrEmployeeData = DsAgent.Tables("Agent_Data").Select("EmployeeID='" & cmbAPEmpDel.Text.Replace("'", "''") & "'")

            If DrEmployeeData.Length > 0 Then
                DrEmployeeData(0).Delete()
            End If

            ' The command builder supplies the DELETE command that Update uses for the row marked
            ' Deleted.
            If DsAgent.HasChanges(DataRowState.Deleted) Then
                DaAgent.Update(DsAgent.Tables("Agent_Data"))
            End If

            System.Windows.Forms.Application.DoEvents()
            cmbAPEmp.DataSource = Nothing
            cmbAPEmp.DataSource = DsAgent.Tables("Agent_Data")
            cmbAPEmpDel.DataSource = Nothing
            cmbAPEmpDel.DataSource = DsAgent.Tables("Agent_Data")
            ' Deleting the last row leaves the table empty, so the first row is selected only when
            ' one remains, which avoids an out-of-range Rows(0).
            If cmbAPEmpDel.Rows.Count > 0 Then
                cmbAPEmp.Rows(0).Selected = True
                cmbAPEmp.Rows(0).Activated = True
                cmbAPEmpDel.Rows(0).Selected = True
                cmbAPEmpDel.Rows(0).Activated = True
            End If
            DaAgent.Dispose()
            DsAgent.Dispose()

        Catch Exc As Exception
            Call gp_ExceptionHandler(Exc, False, "BillQuick Agent 2009", True)
        End Try


    End Sub

#End Region


End Class
