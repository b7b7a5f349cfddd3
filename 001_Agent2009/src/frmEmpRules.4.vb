' Saves and removes agent rules for employee groups and checks the numbers typed into the form.
' fp_UpdateGroup writes one settings set to the Agent table for every member of a group: check
' frequency, daily and weekly grace, and a working flag plus hours for each weekday.
' fp_DelEmpGroup removes those settings for a group's members and then rebinds the employee and
' group combos to what remains. Group membership is read from EmployeeGroupDetail over cnGlobal,
' and Agent rows are read and written over ConAG. Both are cached as named tables in the shared
' dsGeneral DataSet, which the combos bind to. Text box handlers filter keystrokes and tidy values
' when focus leaves, and the toolbar routes Help, Apply and Exit.
#Region "Imports Directives"
Imports System.Data.OleDb
Imports Agent2009.GenDeclerations
Imports Agent2009.mdlStandard
#End Region

Partial Public Class frmEmpRules
    Inherits System.Windows.Forms.Form

#Region "Dimensions"
#End Region

#Region "Controls"
#End Region

#Region "Update Method"

    ''' <summary>
    ''' Applies the form's current settings to every employee in the group named in cmbBQEmpGp, in
    ''' two passes. First it runs batched UPDATEs for members that already have an Agent row, then
    ''' it INSERTs a row for each member that still lacks one.
    ''' </summary>
    Private Sub fp_UpdateGroup()

        Dim rd As OleDbDataReader
        Dim Frquency As Short

        Dim Cmd1 As OleDbCommand
        Dim Cmd2 As OleDbCommand
        Dim oValue As String
        Dim i As Short

        Dim EmpGroup As String
        Dim strSQL As String
        Dim strSql1 As String

        Dim NoArrows As Object
        Dim sEmpVal As String
        Dim e As Short

        Try

            Cmd1 = New OleDbCommand
            EmpGroup = Trim(cmbBQEmpGp.Text)

            strSql1 = "SELECT EmployeeID FROM EmployeeGroupDetail WHERE  EGID = ?"
            daGeneral = New OleDbDataAdapter(strSql1, cnGlobal)
            daGeneral.SelectCommand.Parameters.AddWithValue("@EGID", EmpGroup)
            ' Fill adds to an existing table, so the cached table is cleared first. Without this,
            ' members of a previously chosen group would be merged into this one.
            If Not dsGeneral.Tables("EmpGrp_One") Is Nothing Then
                dsGeneral.Tables("EmpGrp_One").Clear()
            End If
            daGeneral.Fill(dsGeneral, "EmpGrp_One")
            daGeneral.Dispose()

            Cmd2 = New OleDbCommand
            If dsGeneral.Tables("EmpGrp_One").Rows.Count > 0 Then
                ' NoArrows holds the last row index and is the inclusive upper bound of both loops
                ' below. For example, three members give 2, so e runs 0, 1, 2.
                NoArrows = dsGeneral.Tables("EmpGrp_One").Rows.Count - 1
            Else

                ' A group with no members writes nothing and ends the method here.
                MessageBox.Show("There are no " & gs_Employee_CusLabels(0) & " in the " & gs_Employee_CusLabels(0) & " Group " & EmpGroup, _
                   "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Try
                With Cmd2
                    .Connection = ConAG
                    .CommandType = CommandType.Text
                    .CommandText = "SELECT * FROM AGENT"
                    rd = .ExecuteReader()
                End With
            Catch ex As Exception
            Finally
                rd.Close()
                rd = Nothing
            End Try

            Cmd1.Connection = ConAG

            ' Both boxes give 3, daily only gives 1 and weekly only gives 2. With neither box
            ' checked, Frquency keeps its default of 0.
            If chkDaily.Checked = True And chkWeekly.Checked = True Then
                Frquency = 3
            ElseIf chkDaily.Checked = True And chkWeekly.Checked = False Then
                Frquency = 1
            ElseIf chkDaily.Checked = False And chkWeekly.Checked = True Then
                Frquency = 2
            End If

            ' The SET clause is built once and reused as the prefix of every batch. Each value is
            ' parsed with the current culture and written with the invariant culture, so "1,5"
            ' under fi-FI becomes 1.5 in the SQL. A parse error throws here, before any write, and
            ' goes to the handler at the end.
            strSQL = "UPDATE Agent SET "
            strSQL = strSQL & "Frequency=" & Frquency
            strSQL = strSQL & ",DailyGrace=" & Double.Parse(txtDailyGrace.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            strSQL = strSQL & ",WeeklyGrace=" & Double.Parse(txtWeeklyGrace.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            ' Each CheckState is concatenated as its numeric value: 0 unchecked, 1 checked, 2
            ' indeterminate.
            strSQL = strSQL & ",wdSunday=" & chkDaySun.CheckState
            strSQL = strSQL & ",HrsOnSun=" & Double.Parse(txtSunHrs.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            strSQL = strSQL & ",wdMonday=" & chkDayMon.CheckState
            strSQL = strSQL & ",HrsOnMon=" & Double.Parse(txtMonHrs.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            strSQL = strSQL & ",wdTuesday=" & chkDayTue.CheckState
            strSQL = strSQL & ",HrsOnTue=" & Double.Parse(txtTueHrs.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            strSQL = strSQL & ",wdWednesday=" & chkDayWed.CheckState
            strSQL = strSQL & ",HrsOnWed=" & Double.Parse(txtWedHrs.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            strSQL = strSQL & ",wdThursday=" & chkDayThur.CheckState
            strSQL = strSQL & ",HrsOnThu=" & Double.Parse(txtThuHrs.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            strSQL = strSQL & ",wdFriday=" & chkDayFri.CheckState
            strSQL = strSQL & ",HrsOnFri=" & Double.Parse(txtFriHrs.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            strSQL = strSQL & ",wdSaturday=" & chkDaySat.CheckState
            strSQL = strSQL & ",HrsOnSat=" & Double.Parse(txtSatHrs.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            strSQL = strSQL & ",chkEmployee=" & chkEmployee.CheckState & ""

            ' The counter i caps each IN list at 50 IDs. With 120 members, the UPDATE runs at e =
            ' 49 and e = 99 for 50 IDs each, then at e = 119 for the last 20.
            i = 1

            For e = 0 To NoArrows

                If sEmpVal <> "" Then
                    sEmpVal = sEmpVal & ","
                End If
                ' Single quotes in an ID are doubled so it stays one SQL literal, for example
                ' O'Neil becomes 'O''Neil'.
                sEmpVal = sEmpVal & "'" & Replace(dsGeneral.Tables("EmpGrp_One").Rows(e).Item("EmployeeID") & "", "'", "''") & "'"

                i = i + 1

                ' The batch is also flushed on the last row, so a final partial batch is never
                ' left unsent.
                If i > 50 Or e = NoArrows Then
                    Cmd1.CommandText = strSQL & " WHERE EmployeeID IN (" & sEmpVal & ");"
                    Cmd1.ExecuteNonQuery()

                    ' The counter and list are reset so the next batch starts empty.
                    i = 1
                    sEmpVal = ""
                End If

            Next

            ' Agent IDs are reloaded on every pass. This lets a row inserted earlier in the loop
            ' be seen, so an EmployeeID listed twice in the group (the query has no DISTINCT) is
            ' inserted only once.
            For e = 0 To NoArrows
                daGeneral = New OleDbDataAdapter("SELECT EmployeeID FROM AGENT", ConAG)
                If Not dsGeneral.Tables("Emp_Agent") Is Nothing Then
                    dsGeneral.Tables("Emp_Agent").Clear()
                End If
                daGeneral.Fill(dsGeneral, "Emp_Agent")
                daGeneral.Dispose()

                Dim drAgent As DataRow()

                Dim sEmp As String
                sEmp = dsGeneral.Tables("EmpGrp_One").Rows(e).Item("EmployeeID")

                ' The ID's quotes are doubled again for the DataTable.Select filter syntax.
                drAgent = dsGeneral.Tables("Emp_Agent").Select("EmployeeID='" & Replace(sEmp, "'", "''") & "'")

                If drAgent.Length <= 0 Then
                    ' The column list must stay in the same order as the VALUES built below. The
                    ' values are the same ones the UPDATE used, plus the EmployeeID.
                    strSQL = "INSERT INTO Agent(DailyGrace,WeeklyGrace,Frequency,"
                    strSQL = strSQL & "wdsunday,HrsOnSun,wdmonday,HrsOnMon,wdtuesday,HrsOnTue,"
                    strSQL = strSQL & "wdwednesday,HrsOnWed,wdthursday,HrsOnThu,wdfriday,HrsOnFri,"
                    strSQL = strSQL & "wdsaturday,HrsOnSat,EmployeeID,chkEmployee) "
                    strSQL = strSQL & "VALUES ("
                    strSQL = strSQL & Double.Parse(txtDailyGrace.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                    strSQL = strSQL & Double.Parse(txtWeeklyGrace.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                    strSQL = strSQL & Frquency & ","
                    strSQL = strSQL & chkDaySun.CheckState & ","
                    strSQL = strSQL & Double.Parse(txtSunHrs.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                    strSQL = strSQL & chkDayMon.CheckState & ","
                    strSQL = strSQL & Double.Parse(txtMonHrs.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                    strSQL = strSQL & chkDayTue.CheckState & ","
                    strSQL = strSQL & Double.Parse(txtTueHrs.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                    strSQL = strSQL & chkDayWed.CheckState & ","
                    strSQL = strSQL & Double.Parse(txtWedHrs.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                    strSQL = strSQL & chkDayThur.CheckState & ","
                    strSQL = strSQL & Double.Parse(txtThuHrs.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                    strSQL = strSQL & chkDayFri.CheckState & ","
                    strSQL = strSQL & Double.Parse(txtFriHrs.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
                    strSQL = strSQL & chkDaySat.CheckState & ","
                    strSQL = strSQL & Double.Parse(txtSatHrs.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & ",'"
                    strSQL = strSQL & Replace(sEmp, "'", "''") & "',"
                    strSQL = strSQL & chkEmployee.CheckState & ""
                    strSQL = strSQL & ");"
                    Cmd1.CommandText = strSQL
                    Cmd1.ExecuteNonQuery()
                End If
                drAgent = Nothing
            Next
        Catch ex As Exception
            ' No transaction is used, so any UPDATE or INSERT that ran before a failure stays in
            ' place.
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the Agent rows of every member of the group in cmbAPEmpDelGp. It then rebinds the
    ''' employee combos to the remaining Agent rows and the group combos to groups that still
    ''' contain at least one such employee.
    ''' </summary>
    Private Sub fp_DelEmpGroup()

        Dim rd1 As OleDbDataReader
        Dim rd2 As OleDbDataReader
        Dim sSQL As String
        Dim sSQL2 As String
        Dim Cmd1 As OleDbCommand
        Dim EmpVal As String
        Dim Cmd2 As OleDbCommand
        Dim EmpVal2 As String

        Dim Cmd As OleDbCommand
        Dim CmdEmp As OleDbCommand
        Dim ContactCount As Integer
        Dim Count As Integer

        Cmd = New OleDbCommand

        Dim EmpGroup As String
        EmpGroup = Trim(cmbAPEmpDelGp.Text)
        ' A blank group name ends the method without touching data or combos.
        If EmpGroup = "" Then Exit Sub
        Dim EmpSql As String
        Dim EmpSql2 As String

        EmpSql = "SELECT DISTINCT EmployeeID FROM EmployeeGroupDetail WHERE  EgID = ?  Order By EmployeeID"

        ' The Agent table is cached first so that only group members who actually have settings
        ' are put into the DELETE.
        daGeneral = New OleDbDataAdapter("SELECT * FROM AGENT Order By EmployeeID", ConAG)
        If Not dsGeneral.Tables("Agent") Is Nothing Then
            dsGeneral.Tables("Agent").Clear()
        End If
        daGeneral.Fill(dsGeneral, "Agent")
        daGeneral.Dispose()

        CmdEmp = New OleDbCommand

        Try
            With CmdEmp
                .Connection = cnGlobal
                .CommandType = CommandType.Text
                .CommandText = EmpSql
                .Parameters.AddWithValue("@EgID", EmpGroup)
                rd1 = .ExecuteReader()
            End With

            ' Each group member is compared against every cached Agent row. For example, members
            ' A, B and C with Agent rows for A and C give "EmployeeID='A' or EmployeeID='C'". If
            ' Agent is empty, EmpVal stays empty.
            If dsGeneral.Tables("Agent").Rows.Count > 0 Then
                With dsGeneral.Tables("Agent")
                    While rd1.Read()
                        For Count = 0 To .Rows.Count - 1
                            If .Rows(Count).Item("EmployeeID") & "" = rd1.Item("EmployeeID") Then
                                If EmpVal <> "" Then
                                    EmpVal = EmpVal & " or "
                                End If
                                EmpVal = EmpVal & "EmployeeID='" & Replace(rd1.Item("EmployeeID") & "", "'", "''") & "'"
                            End If
                        Next
                    End While
                End With
            End If

        Catch ex As Exception
            ' After a failure, execution continues with whatever part of EmpVal was already built.
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            If Not rd1 Is Nothing Then rd1.Close()
            rd1 = Nothing
            CmdEmp.Dispose()
            CmdEmp = Nothing

        End Try

        ' When no member has settings, this jump skips the delete and the Agent reload. EmpVal2 is
        ' then empty too, so control goes on to SkipSecondDelete, which only resets the group
        ' combo selections.
        If EmpVal = "" Then GoTo SkipFirstDelete

        Dim sSQL1 As String
        ' A single DELETE removes all matched employees, using the OR chain built above.
        sSQL1 = " DELETE FROM  Agent WHERE " & EmpVal & ";"

        Cmd.Connection = ConAG
        Cmd.CommandText = sSQL1
        Cmd.ExecuteNonQuery()
        Cmd.Dispose()
        Cmd = Nothing

SkipDeleteFromAgent:

        Cmd1 = New OleDbCommand
        Dim oCmd As New OleDbCommand("SELECT Count(*) FROM Agent", ConAG)

        Try
            ' If Agent is now empty, the employee combos are not rebound and EmpVal2 stays empty,
            ' which later skips the group refresh.
            ContactCount = oCmd.ExecuteScalar()
            If ContactCount > 0 Then

                daGeneral = New OleDbDataAdapter("SELECT * FROM AGENT", ConAG)
                If Not dsGeneral.Tables("Agent") Is Nothing Then
                    dsGeneral.Tables("Agent").Clear()
                End If
                daGeneral.Fill(dsGeneral, "Agent")
                daGeneral.Dispose()

                With Cmd1
                    .Connection = ConAG
                    .CommandType = CommandType.Text
                    .CommandText = "SELECT * FROM AGENT"
                    rd2 = .ExecuteReader()
                End With

                ' Builds an OR chain of every EmployeeID still in Agent. The group query below
                ' uses it as its filter.
                While rd2.Read()
                    If EmpVal2 <> "" Then
                        EmpVal2 = EmpVal2 & " or "
                    End If
                    EmpVal2 = EmpVal2 & "EmployeeID='" & Replace(rd2.Item("EmployeeID") & "", "'", "''") & "'"
                End While
                ' Clearing DataSource first makes the assignment a real change, even though the
                ' same DataTable object is bound again.
                cmbAPEmpDel.DataSource = Nothing
                cmbAPEmpDel.DataSource = dsGeneral.Tables("Agent")
                cmbAPEmp.DataSource = Nothing
                cmbAPEmp.DataSource = dsGeneral.Tables("Agent")
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            If Not rd2 Is Nothing Then rd2.Close()
            rd2 = Nothing
            Cmd1.Dispose()

        End Try

SkipFirstDelete:

        If EmpVal2 = "" Then GoTo SkipSecondDelete

        ' Selects the distinct groups that contain at least one employee who still has Agent
        ' settings.
        sSQL2 = "SELECT DISTINCT EGID from EmployeeGroupDetail WHERE ( "
        sSQL2 = sSQL2 & EmpVal2 & ")"
        Dim GrpCount As Integer

        Dim oCmd2 As New OleDbCommand("SELECT Count(*) FROM EmployeeGroupDetail", cnGlobal)
        ' The count is executed twice, and only the second result is kept.
        oCmd2.ExecuteScalar()

        GrpCount = oCmd2.ExecuteScalar()
        ' When EmployeeGroupDetail is empty, the group combos keep their previous bindings.
        If GrpCount > 0 Then

            daGeneral = New OleDbDataAdapter(sSQL2, cnGlobal)
            If Not dsGeneral.Tables("EmpGrp") Is Nothing Then
                dsGeneral.Tables("EmpGrp").Clear()
            End If
            daGeneral.Fill(dsGeneral, "EmpGrp")
            daGeneral.Dispose()

            cmbAPEmpGp.DataSource = Nothing
            cmbAPEmpGp.DataSource = dsGeneral.Tables("EmpGrp")
            cmbAPEmpDelGp.DataSource = Nothing
            cmbAPEmpDelGp.DataSource = dsGeneral.Tables("EmpGrp")

        End If

        ' An empty combo also has its leftover text cleared, so a deleted group name is not shown.
        If cmbAPEmpDelGp.Rows.Count = 0 Then

            cmbAPEmpDelGp.Text = ""

        End If

        If cmbAPEmpGp.Rows.Count = 0 Then

            cmbAPEmpGp.Text = ""

        End If



        oCmd.Dispose()
        oCmd2.Dispose()


SkipSecondDelete:

        ' Each group combo gets its first row selected and activated, or its text cleared when it
        ' has no rows.
        If cmbAPEmpGp.Rows.Count > 0 Then

            cmbAPEmpGp.Rows(0).Selected = True
            cmbAPEmpGp.Rows(0).Activated = True

        Else

            cmbAPEmpGp.Text = ""

        End If

        If cmbAPEmpDelGp.Rows.Count > 0 Then

            cmbAPEmpDelGp.Rows(0).Selected = True
            cmbAPEmpDelGp.Rows(0).Activated = True

        Else

            cmbAPEmpDelGp.Text = ""

        End If

    End Sub

#End Region

#Region "Help Code"
    ''' <summary>
    ''' Passes this form to gp_ShowHelp, and any error goes to the shared exception handler.
    ''' </summary>
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try
            gp_ShowHelp(9, Me)

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try

    End Sub
#End Region

#Region "Event Handlers"

#Region "Combo Drop Down"
    ''' <summary>
    ''' One handler serves all six UltraCombos and passes each key-up to gp_ddkeyup. Any error is
    ''' ignored by On Error Resume Next.
    ''' </summary>
    Private Sub cmbAPEmp_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbBQEmp.KeyUp, cmbBQEmpGp.KeyUp, cmbAPEmp.KeyUp, cmbAPEmpGp.KeyUp, cmbAPEmpDelGp.KeyUp, cmbAPEmpDel.KeyUp
        On Error Resume Next

        Dim oCombo As Infragistics.Win.UltraWinGrid.UltraCombo

        oCombo = sender
        gp_ddkeyup(e, oCombo)
        sender = oCombo
    End Sub
#End Region

#Region "Applies button"
    ''' <summary>
    ''' ApplyEmp and ApplyGroup switch between a single-employee target and a group target. Each
    ''' acts only when its own box becomes checked, so the unchecking event of the other box changes
    ''' nothing.
    ''' </summary>
    Private Sub ApplyEmp_CheckedChanged(ByVal eventsender As System.Object, ByVal e As System.EventArgs) Handles ApplyEmp.CheckedChanged

        If eventsender.Checked Then
            cmbAPEmp.Enabled = True
            cmbAPEmpGp.Enabled = False
        End If

    End Sub

    Private Sub ApplyGroup_CheckedChanged(ByVal eventsender As System.Object, ByVal e As System.EventArgs) Handles ApplyGroup.CheckedChanged

        If eventsender.Checked Then

            cmbAPEmp.Enabled = False
            cmbAPEmpGp.Enabled = True

        End If
    End Sub
#End Region

#Region "Calculate grace text box"


    ''' <summary>
    ''' SelectionLength counts from the current SelectionStart, so all the text is selected only
    ''' when the caret is at the start.
    ''' </summary>
    Private Sub txtWeeklyGrace_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWeeklyGrace.Enter
        txtWeeklyGrace.SelectionLength = txtWeeklyGrace.Text.Length
    End Sub

    ''' <summary>
    ''' Empty text becomes 0, and a number is written back in canonical form, for example "05"
    ''' becomes "5". Anything CDbl cannot convert also becomes 0.
    ''' </summary>
    Private Sub txtWeeklyGrace_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWeeklyGrace.Leave

        Try

            If txtWeeklyGrace.Text = "" Then
                txtWeeklyGrace.Text = 0
            End If
            txtWeeklyGrace.Text = CDbl(txtWeeklyGrace.Text)
        Catch ex As Exception
            txtWeeklyGrace.Text = 0
        End Try

    End Sub

    Private Sub txtDailyGrace_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDailyGrace.Enter
        txtDailyGrace.SelectionLength = txtDailyGrace.Text.Length

    End Sub

    ''' <summary>
    ''' Filters keystrokes for every grace and hours box. Backspace (8) always passes.
    ''' </summary>
    Private Sub txtDailyGrace_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDailyGrace.KeyPress, txtFriHrs.KeyPress, txtThuHrs.KeyPress, txtTueHrs.KeyPress, txtWedHrs.KeyPress, txtMonHrs.KeyPress, txtSunHrs.KeyPress, txtSatHrs.KeyPress, txtWeeklyGrace.KeyPress

        Dim keyascii As Short = CShort(Asc(e.KeyChar))
        If keyascii = 8 Then
        ElseIf keyascii = 8 Then
        Else

            ' Outside fi-FI, digits pass along with character 46. Keys.Delete has the value 46,
            ' which is also the code of '.', so a period is accepted while ',' beeps.
            If Not (IsNumeric(Chr(keyascii)) Or keyascii = System.Windows.Forms.Keys.Delete) And Not System.Globalization.CultureInfo.CurrentCulture.Name = "fi-FI" Then
                keyascii = 0
                Beep()
            ElseIf Not (IsNumeric(Chr(keyascii)) Or keyascii = 44) And System.Globalization.CultureInfo.CurrentCulture.Name = "fi-FI" Then
                keyascii = 0
                Beep()
            End If

        End If
        ' Setting Handled stops the rejected character from reaching the text box.
        If keyascii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtDailyGrace_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDailyGrace.Leave

        Try

            If txtDailyGrace.Text = "" Then
                txtDailyGrace.Text = 0
            End If
            txtDailyGrace.Text = CDbl(txtDailyGrace.Text)
        Catch ex As Exception
            txtDailyGrace.Text = 0
        End Try

    End Sub

#End Region

#Region "Leave Sub, Enter for Days of week textboxes (24hr check) "


    ''' <summary>
    ''' Empty text becomes 0, a value above 24 is reported and capped (for example, 30 becomes 24),
    ''' and unparseable text becomes 0.
    ''' </summary>
    Private Sub txtSunHrs_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSunHrs.Leave, txtThuHrs.Leave, txtTueHrs.Leave, txtWedHrs.Leave, txtFriHrs.Leave, txtMonHrs.Leave, txtSatHrs.Leave

        Dim TextBox_Renamed As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)

        If TextBox_Renamed.Text = "" Then
            TextBox_Renamed.Text = 0
        End If

        Try
            If Double.Parse(TextBox_Renamed.Text) > 24.0 Then
                MessageBox.Show("Daily Hours cannot exceed 24!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TextBox_Renamed.Text = 24
            End If
        Catch ex As Exception
            TextBox_Renamed.Text = 0
        End Try

    End Sub


    ''' <summary>
    ''' As with the grace boxes, the text is selected from the current SelectionStart onward.
    ''' </summary>
    Private Sub txtSunHrs_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSunHrs.Enter, txtThuHrs.Enter, txtTueHrs.Enter, txtWedHrs.Enter, txtFriHrs.Enter, txtMonHrs.Enter, txtSatHrs.Enter


        Dim TextBox_Renamed As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)

        TextBox_Renamed.SelectionLength = TextBox_Renamed.Text.Length

    End Sub

#End Region

#Region "Toolbar logic"


    ''' <summary>
    ''' Routes toolbar clicks by the tool's Key: help, applying the settings through
    ''' fp_ApplyEmpSettings, or closing the form. Any other key is ignored.
    ''' </summary>
    Private Sub TB_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles TB.ToolClick

        Dim ToolClickedKey As String

        ToolClickedKey = e.Tool.Key

        Select Case ToolClickedKey

            Case "kHelp"
                gp_ShowHelp(7, Me)

            Case "kApply"
                fp_ApplyEmpSettings()

            Case "kExit"
                Me.Close()

        End Select

    End Sub
#End Region

#Region "Staff Generated Calls Logic"

    Private Sub txtSunHrs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSunHrs.TextChanged

    End Sub

#End Region

#End Region

End Class
