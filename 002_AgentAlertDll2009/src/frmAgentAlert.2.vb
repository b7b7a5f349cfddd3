' Drives an alert editor form. fp_BindControls binds the detail controls once to the AlertDetails
' table and keeps its currency manager in AlertCrcyMgr, which New, Save, Cancel and Delete then
' use to add, commit or discard the current row. Choosing an alert type reads its AlertBaseTable
' row to enable and relabel the date and filter groups, show or hide the comparison-value
' controls, and reload the lists for the fourth filter. The toolbar switches between browse mode
' (grid enabled; New, Delete, Run and Close on) and edit mode (grid disabled, Cancel on). When the
' form closes, its placement is written under section AL100, keyed by the form name.
Option Strict Off
Option Explicit On

Partial Public Class frmAgentAlert
    Inherits System.Windows.Forms.Form

    Private Sub fp_BindControls()
        Dim iCtr As Integer
        Dim sMsg As String
        Dim bCntrlBinded As Boolean

        Try
            ' The bindings are added only while txtAlertName has none, so a second call does
            ' nothing. Windows Forms throws if a second binding is added for the same control
            ' property.
            If txtAlertName.DataBindings.Count < 1 Then

                ' These defaults fill the new row that AlertCrcyMgr.AddNew creates. A new alert
                ' starts active, with the on-screen alert and every And option checked, and with
                ' the email, date and filter switches off.
                With dsAlertDetail.Tables("AlertDetails")
                    .Columns("Active").DefaultValue = 1
                    .Columns("IgnoreLastScanDate").DefaultValue = 0
                    .Columns("HasEmailAddressAlert").DefaultValue = 0
                    .Columns("HasCGAlert").DefaultValue = 0
                    .Columns("HasEGAlert").DefaultValue = 0
                    .Columns("HasVGAlert").DefaultValue = 0
                    .Columns("HasOtherEmailAlert").DefaultValue = 0
                    .Columns("HasOnScreenAlert").DefaultValue = 1
                    .Columns("DateAnd").DefaultValue = 1
                    .Columns("DateOn").DefaultValue = 0
                    .Columns("FilterAnd1").DefaultValue = 1
                    .Columns("FilterOn1").DefaultValue = 0
                    .Columns("FilterAnd2").DefaultValue = 1
                    .Columns("FilterOn2").DefaultValue = 0
                    .Columns("FilterAnd3").DefaultValue = 1
                    .Columns("FilterOn3").DefaultValue = 0
                    .Columns("FilterAnd4").DefaultValue = 1
                    .Columns("FilterOn4").DefaultValue = 0
                End With

                ' The form's BindingContext returns the same manager for this table that every
                ' binding below uses, so AddNew, EndCurrentEdit and CancelCurrentEdit on
                ' AlertCrcyMgr act on the row the controls show.
                AlertCrcyMgr = Me.BindingContext.Item(dsAlertDetail.Tables("AlertDetails"))

                txtAlertName.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "AlertName")
                cmbAlertType.DataBindings.Add("Value", dsAlertDetail.Tables("AlertDetails"), "AlertID")
                cmbOperator.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "CompFieldOperator")
                txtValue.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "CompValue")
                txtMaxNoAlerts.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "MaxMessages")

                chkActive.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "Active")
                chkIgnoreLastScanDate.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "IgnoreLastScanDate")

                chkAlertEmail.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "HasEmailAddressAlert")
                chkCG.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "HasCGAlert")
                cmbCG.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "CGID")
                chkEG.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "HasEGAlert")
                cmbEG.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "EGID")
                chkVG.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "HasVGAlert")
                cmbVG.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "VGID")
                chkOtherEmails.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "HasOtherEmailAlert")
                txtOtherEmails.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "OtherEmailAddresses")
                txtSubject.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "EmailSubject")
                txtMessage.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "EmailMessageBody")
                chkAlertScreen.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "HasOnScreenAlert")

                optDateAnd.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "DateAnd")
                chkDateOn.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "DateOn")
                cmbDateFrom.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "DateFrom")
                cmbDateTo.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "DateTo")

                optFilterAnd1.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterAnd1")
                chkFilter1.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterOn1")
                cmbFilterFrom1.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter1a")
                cmbFilterTo1.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter1b")

                optFilterAnd2.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterAnd2")
                chkFilter2.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterOn2")
                cmbFilterFrom2.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter2a")
                cmbFilterTo2.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter2b")

                optFilterAnd3.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterAnd3")
                chkFilter3.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterOn3")
                cmbFilterFrom3.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter3a")
                cmbFilterTo3.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter3b")

                optFilterAnd4.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterAnd4")
                chkFilter4.DataBindings.Add("Checked", dsAlertDetail.Tables("AlertDetails"), "FilterOn4")
                cmbFilterFrom4.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter4a")
                cmbFilterTo4.DataBindings.Add("Text", dsAlertDetail.Tables("AlertDetails"), "Filter4b")

            End If

        Catch excep As Exception
            ' On failure the message, source and stack trace are shown and the method returns. Any
            ' bindings added before the error stay in place.
            sMsg = "An Error Occurred in  " & "fp_BindControls" & "  : " & excep.Message & vbNewLine
            sMsg = sMsg & excep.Source & vbNewLine & excep.StackTrace
            sMsg = sMsg & vbNewLine
            MessageBox.Show(sMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
    End Sub

    Private Sub frmAgentAlert_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        Try
            Dim lpSubKey As String
            Dim lpValueName As String
            Dim lpValue As String
            Dim sSection As String

            ' Placement is saved only in two cases. A normal window saves Top, Height, Width, Left
            ' and State 0, and a maximized window saves only State 2. A minimized window saves
            ' nothing, so its earlier values stay.
            If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
                sSection = "AL100"
                lpSubKey = Me.Name
                lpValueName = "Top"
                ' lpValue is a String. Option Strict Off lets the integer position convert to text
                ' here and back to an integer when it is assigned to Me.Top below.
                lpValue = Me.Top
                Call gf_SaveRegSetting(sSection, lpSubKey, lpValueName, lpValue)
                Me.Top = lpValue
                Me.Name = lpSubKey

                sSection = "AL100"
                lpSubKey = Me.Name
                lpValueName = "Height"
                lpValue = Me.Height
                Call gf_SaveRegSetting(sSection, lpSubKey, lpValueName, lpValue)
                Me.Height = lpValue
                Me.Name = lpSubKey

                sSection = "AL100"
                lpSubKey = Me.Name
                lpValueName = "Width"
                lpValue = Me.Width
                Call gf_SaveRegSetting(sSection, lpSubKey, lpValueName, lpValue)
                Me.Width = lpValue
                Me.Name = lpSubKey

                sSection = "AL100"
                lpSubKey = Me.Name
                lpValueName = "Left"
                lpValue = Me.Left
                Call gf_SaveRegSetting(sSection, lpSubKey, lpValueName, lpValue)
                Me.Left = lpValue
                Me.Name = lpSubKey

                sSection = "AL100"
                lpSubKey = Me.Name
                lpValueName = "State"
                lpValue = 0
                Call gf_SaveRegSetting(sSection, lpSubKey, lpValueName, lpValue)
                Me.Name = lpSubKey

            ElseIf Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then
                sSection = "AL100"
                lpSubKey = Me.Name
                lpValueName = "State"
                lpValue = 2
                Call gf_SaveRegSetting(sSection, lpSubKey, lpValueName, lpValue)
                Me.Name = lpSubKey
            End If

            ' Both calls take False and sit inside the Try, so an error while saving placement
            ' skips them, and all errors here are swallowed.
            Call gp_cnAGGlobal(False)
            Call gp_cnGlobal(False)

        Catch excep As Exception
        End Try

        ' This is outside the Try, so usage tracking ends even when saving placement or the calls
        ' above fail.
        If Not objBQInstrumentGlobal Is Nothing Then
            objBQInstrumentGlobal.EndUsageTrack(Me.Name)
        End If

    End Sub


    Private Sub cmbAlertType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAlertType.ValueChanged
        Dim sSql As String
        Dim dsRecs As DataTable
        Dim sCurentId As String
        Dim oRow As DataRow

        ' Appending "" turns a Nothing or DBNull value into an empty string, so a cleared combo
        ' leaves the method without querying.
        sCurentId = cmbAlertType.Value & ""

        If sCurentId = "" Then Exit Sub

        sSql = "SELECT AlertBaseTable.UsesCompField,AlertBaseTable.CompFieldType,AlertBaseTable.DateFieldName, AlertBaseTable.DateFieldLabel,"
        sSql = sSql & "AlertBaseTable.Filter1FieldName,AlertBaseTable.Filter2FieldName,"
        sSql = sSql & "AlertBaseTable.Filter3FieldName,AlertBaseTable.Filter4FieldName, "
        sSql = sSql & "AlertBaseTable.Filter1FieldLabel,AlertBaseTable.Filter2FieldLabel,"
        sSql = sSql & "AlertBaseTable.Filter3FieldLabel,AlertBaseTable.Filter4FieldLabel "
        sSql = sSql & "FROM AlertBaseTable "
        ' Val keeps only the leading number of the ID, so only a numeric value reaches the SQL
        ' text.
        sSql = sSql & "WHERE AlertID = " & Val(sCurentId) & ";"
        dsRecs = gf_GetDataTable(sSql, cnAGGlobal)

        If Not dsRecs Is Nothing AndAlso dsRecs.Rows.Count > 0 Then

            ' A blank field name in the base row disables that group. A filled one enables it and
            ' shows the base row's label on its checkbox. The fourth filter also has the words
            ' Employee, Project and Client in its label replaced by the custom labels from
            ' clsBQAlert.
            If dsRecs.Rows(0).Item("DateFieldName") & "" <> "" Then
                grpFilterDate.Enabled = True
                chkDateOn.Text = dsRecs.Rows(0).Item("DateFieldLabel")
            Else
                grpFilterDate.Enabled = False
            End If

            If dsRecs.Rows(0).Item("Filter1FieldName") & "" <> "" Then
                grpFilter1.Enabled = True
                chkFilter1.Text = dsRecs.Rows(0).Item("Filter1FieldLabel")
            Else
                grpFilter1.Enabled = False
            End If

            If dsRecs.Rows(0).Item("Filter2FieldName") & "" <> "" Then
                grpFilter2.Enabled = True
                chkFilter2.Text = dsRecs.Rows(0).Item("Filter2FieldLabel")
            Else
                grpFilter2.Enabled = False
            End If

            If dsRecs.Rows(0).Item("Filter3FieldName") & "" <> "" Then
                grpFilter3.Enabled = True
                chkFilter3.Text = dsRecs.Rows(0).Item("Filter3FieldLabel")
            Else
                grpFilter3.Enabled = False
            End If

            If dsRecs.Rows(0).Item("Filter4FieldName") & "" <> "" Then
                grpFilter4.Enabled = True
                chkFilter4.Text = dsRecs.Rows(0).Item("Filter4FieldLabel")
                chkFilter4.Text = chkFilter4.Text.Replace("Employee", clsBQAlert.EmployeeCustomLabel)
                chkFilter4.Text = chkFilter4.Text.Replace("Project", clsBQAlert.ProjectCustomLabel)
                chkFilter4.Text = chkFilter4.Text.Replace("Client", clsBQAlert.ClientCustomLabel)
            Else
                grpFilter4.Enabled = False
            End If

            ' An empty or "0" UsesCompField hides the operator, value and their labels. Otherwise
            ' they are shown. cmbOf and lblOf are hidden in both branches.
            If dsRecs.Rows(0).Item("UsesCompField") & "" = "" Or dsRecs.Rows(0).Item("UsesCompField") & "" = "0" Then
                txtValue.Enabled = False
                cmbOperator.Visible = False
                txtValue.Visible = False
                lblValue.Visible = False
                lblOf.Visible = False
                cmbOf.Visible = False
                lblWhere.Visible = False
            Else
                txtValue.Enabled = True
                cmbOperator.Visible = True
                txtValue.Visible = True
                lblValue.Visible = True
                lblOf.Visible = False
                cmbOf.Visible = False
                lblWhere.Visible = True
            End If

        End If

        ' The alert type picks the list for the fourth filter. For types 4, 6 and 7 it lists the
        ' distinct managers of active employees. For any other type it lists active employees who
        ' have a project. Both queries return ID, First_Name and Last_Name.
        If sCurentId <> "4" And sCurentId <> "6" And sCurentId <> "7" Then
            sSql = "SELECT DISTINCT (Employee.EmployeeID) as ID, Employee.EmpFName as First_Name, EmpLName as Last_Name" & _
            " FROM Employee INNER JOIN Project ON Employee.EmployeeID = Project.EmployeeID WHERE Employee.Status='Active';"
        Else
            sSql = "SELECT DISTINCT (Employee.EmpManager) as ID, Employee1.EmpFName as First_Name, Employee1.EmpLName as Last_Name" & _
            " FROM Employee INNER JOIN Employee As Employee1 ON Employee.EmpManager = Employee1.EmployeeID WHERE Employee.Status='Active';"
        End If

        Dim dTable As DataTable = gf_GetDataTable(sSql, cnGlobal)

        ' For types 14 and 16, a row whose ID is "Supervisor" and whose name columns are empty is
        ' added to the list. The row is added only to the in-memory table and is never written
        ' back.
        If sCurentId = "14" Or sCurentId = "16" Then
            Dim dRow As DataRow = dTable.NewRow
            dRow.Item(0) = "Supervisor"
            dTable.Rows.Add(dRow)
        End If

        ' Both combos are cleared before they are bound to the new table, so they drop the
        ' previous type's rows. Afterwards they share one DataTable.
        cmbFilterFrom4.DataSource = Nothing
        cmbFilterTo4.DataSource = Nothing
        cmbFilterFrom4.DataSource = dTable
        cmbFilterTo4.DataSource = dTable

    End Sub

    Private Sub cmbOperator_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbOperator.InitializeLayout

        ' The drop-down list is as wide as the combo, and the operator combo shows its values
        ' without a column header.
        cmbOperator.DropDownWidth = cmbOperator.Width
        Call gp_SetColorScheme(sender, True, False, True, True, 10, 0)
        cmbOperator.DisplayLayout.Bands(0).ColHeadersVisible = False

    End Sub
    Private Sub cmdNew_Click()
        Dim lCurRowCount As Long
        Dim OtlBar As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager

        ' The screen moves to edit mode. The grid is disabled so the current row cannot change
        ' while the new row is unsaved, and the only toolbar command left on here is Cancel.
        UTabMain.Tabs("SetanAlert").Selected = True
        gdViewAlerts.Enabled = False
        cmbAlertType.Enabled = True
        txtAlertName.Enabled = True
        cmbOperator.Enabled = True
        txtValue.Enabled = True
        cmbOf.Enabled = False
        lblOf.Enabled = False

        OtlBar = UTBManagerAgentAlert
        OtlBar.Tools("kDelete").SharedProps.Enabled = False
        OtlBar.Tools("kClose").SharedProps.Enabled = False
        OtlBar.Tools("kRun").SharedProps.Enabled = False
        OtlBar.Tools("kCancel").SharedProps.Enabled = True
        OtlBar.Tools("kNew").SharedProps.Enabled = False

        ' AddNew makes the new row current, filled with the column defaults set in
        ' fp_BindControls. The placeholder texts and first combo rows are then written into the
        ' bound controls, so they become the row's values until the user types over them.
        AlertCrcyMgr.AddNew()
        txtMaxNoAlerts.Text = 5
        txtAlertName.Text = "Type in the Alert Description / Name here..."
        txtValue.Text = ""

        cmbOperator.Rows(0).Selected = True
        cmbAlertType.Rows(0).Selected = True

        txtSubject.Text = "Type in the email subject / title..."
        txtMessage.Text = "Type in the email body..."
        txtOtherEmails.Text = "Type in other email address(es) ..."

        txtAlertName.Focus()
    End Sub

    Private Sub cmdSave_Click()
        Dim bInError As Boolean
        bInError = False
        Try
            Dim Row() As System.Data.DataRow

            ' bInError is True during the checks that follow. When the name check exits early,
            ' Finally skips the browse-mode restore and the form stays in edit mode.
            bInError = True
            If txtAlertName.Text.Trim = String.Empty Then
                MessageBox.Show("Alert Name cannot be left blank, please enter the alert name.", "VelroVio Agent 2009", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtAlertName.SelectAll()
                Exit Sub
            End If

            ' Focus moves to chkFilter1 so the control being edited gives up its value. chkFilter1
            ' is bound, so the test below finds a binding and ends the edit on its manager.
            Me.ActiveControl = chkFilter1
            ' Mono's EndCurrentEdit does not pull the controls' values.
            For Each b As Binding In AlertCrcyMgr.Bindings
                b.WriteValue()
            Next
            If Me.ActiveControl.DataBindings.Count > 0 Then
                Me.ActiveControl.DataBindings.Item(0).BindingManagerBase.EndCurrentEdit()
            End If
            bInError = False
            UTabMain.Focus()
            ' Single quotes are doubled for the filter expression. For example, O'Brien becomes
            ' TRIM(AlertName) ='O''Brien'.
            Row = dsAlertDetail.Tables("AlertDetails").Select("TRIM(AlertName) ='" & txtAlertName.Text.Trim.Replace("'", "''") & "'")
            ' The row being saved matches its own name, so only more than one match means another
            ' alert has the same name.
            If Row.Length > 1 Then
                bInError = True
                MessageBox.Show("The Alert Name you entered already exists, Please enter a different and unique Alert Name.", "VelroVio Agent 2009", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtAlertName.SelectAll()
                txtAlertName.Focus()
                Exit Sub

            End If
            ' A comparison value is required only when the alert type shows the value box
            ' (UsesCompField set).
            If txtValue.Enabled = True And txtValue.Visible = True Then
                If IsDBNull(txtValue.Text) = True Or txtValue.Text.Trim.Length = 0 Then
                    MessageBox.Show("Invalid input in value field...", "Message", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtValue.Focus()
                    bInError = True
                    Exit Sub

                End If
            End If
            If ValidateData() = False Then
                Exit Sub
            End If
            AlertCrcyMgr.EndCurrentEdit()
            ' Any pending change stamps LastModified with the current time and LastAlertSentOn
            ' with today's date. The stamps go on the first row that matched the name.
            If dsAlertDetail.HasChanges = True Then
                Row(0).BeginEdit()
                Row(0).Item("LastModified") = Now()
                Row(0).Item("LastAlertSentOn") = Now.Date
                Row(0).EndEdit()
            End If

            ' When there are added rows, the update sends every pending change in the table,
            ' including modified and deleted rows. The table is then cleared and refilled from the
            ' database. When there are only modifications, the table is updated in place without
            ' reloading.
            If dsAlertDetail.HasChanges(DataRowState.Added) Then
                OleDbDataAdapter1.Update(dsAlertDetail, "AlertDetails")
                dsAlertDetail.Tables("AlertDetails").Clear()
                OleDbDataAdapter1.Fill(dsAlertDetail, "AlertDetails")

            ElseIf dsAlertDetail.HasChanges(DataRowState.Modified) Then
                OleDbDataAdapter1.Update(dsAlertDetail.Tables("AlertDetails"))

            End If

            MessageBox.Show("Data Saved Successfully!", "Agent Alert 2009", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Beep()

        Catch excep As Exception
            ' On any error the message is shown and the unsaved changes are kept. bInError is set
            ' here, so Finally leaves the screen in edit mode, where Cancel discards the changes.
            bInError = True
            MessageBox.Show("An Error Occurred in  cmdSave_Click  : " & excep.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Only a save that ends with bInError False gets here. This restores browse mode: the
            ' grid is re-enabled, and New, Delete, Run and Close are turned back on while Cancel
            ' is turned off.
            If bInError = False Then
                bInError = False
                gdViewAlerts.Enabled = True
                cmbAlertType.Enabled = True
                txtAlertName.Enabled = True
                cmbOperator.Enabled = True
                cmbOf.Enabled = False
                lblOf.Enabled = False
                Dim OtlBar As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
                OtlBar = UTBManagerAgentAlert
                OtlBar.Tools("kDelete").SharedProps.Enabled = True
                OtlBar.Tools("kClose").SharedProps.Enabled = True
                OtlBar.Tools("kRun").SharedProps.Enabled = True
                OtlBar.Tools("kCancel").SharedProps.Enabled = False
                OtlBar.Tools("kNew").SharedProps.Enabled = True

            End If

        End Try

    End Sub

    Private Sub cmdCancel_Click()
        Dim OtlBar As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
        ' RejectChanges drops a row added by New and restores edited rows to their loaded values.
        ' CancelCurrentEdit then drops any edit the bound controls still hold.
        dsAlertDetail.Tables("AlertDetails").RejectChanges()
        AlertCrcyMgr.CancelCurrentEdit()
        ' With no alerts left to show, the controls are refilled with the same placeholders New
        ' uses. The alert type selection is cleared.
        If gdViewAlerts.Rows.Count = 0 Then
            txtMaxNoAlerts.Text = 5
            txtAlertName.Text = "Type in the Alert Description / Name here..."
            txtValue.Text = ""
            cmbOperator.Rows(0).Selected = True
            cmbAlertType.Rows(0).Selected = False
            txtSubject.Text = "Type in the email subject / title..."
            txtMessage.Text = "Type in the email body..."
            txtOtherEmails.Text = "Type in other email address(es) ..."
        End If
        txtAlertName.Focus()
        ' After Cancel the alert type combo stays disabled, while the other fields stay editable
        ' and the form returns to browse mode.
        cmbAlertType.Enabled = False
        txtAlertName.Enabled = True
        cmbOperator.Enabled = True
        txtValue.Enabled = True
        cmbOf.Enabled = False
        lblOf.Enabled = False
        gdViewAlerts.Enabled = True
        gdViewAlerts.Refresh()
        OtlBar = UTBManagerAgentAlert
        OtlBar.Tools("kDelete").SharedProps.Enabled = True
        OtlBar.Tools("kClose").SharedProps.Enabled = True
        OtlBar.Tools("kRun").SharedProps.Enabled = True
        OtlBar.Tools("kCancel").SharedProps.Enabled = False
        OtlBar.Tools("kNew").SharedProps.Enabled = True

    End Sub

    Private Sub cmdRun_Click()

        Dim sSelectedId As String
        If gdViewAlerts.ActiveRow Is Nothing Then Exit Sub
        ' The ID of the grid's active row is passed to clsBQAlert.SendAlerts. No active row or an
        ' empty ID does nothing.
        sSelectedId = gdViewAlerts.ActiveRow.Cells("AlertDetailsID").Value

        If sSelectedId = "" Then
            Exit Sub
        End If
        Call clsBQAlert.SendAlerts(sSelectedId)
    End Sub

    Private Sub cmdDelete_Click()
        Dim lActivePos As Short
        Dim lRowsCount As Long
        Dim lNewPos As Short

        Try
            lActivePos = -1
            ' BeginUpdate stops the grid repainting during the delete. The matching EndUpdate is
            ' in Finally, so painting resumes even after an error.
            gdViewAlerts.BeginUpdate()
            If gdViewAlerts.ActiveRow Is Nothing Then
            Else
                ' The visible position is saved before the delete so a neighbouring row can be
                ' selected afterwards.
                lActivePos = gdViewAlerts.ActiveRow.VisibleIndex
                If MessageBox.Show("Are you sure you want to delete the selected Alert?", "VelroVio Agent", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' False skips the grid's own delete prompt, since the MessageBox above has
                    ' already asked.
                    gdViewAlerts.DeleteSelectedRows(False)

                    If dsAlertDetail.HasChanges(DataRowState.Deleted) Then
                        ' Pending edits on the current row are dropped first, so the adapter sends
                        ' only the delete. AcceptChanges then clears the deleted rows from the
                        ' table.
                        AlertCrcyMgr.CancelCurrentEdit()
                        OleDbDataAdapter1.Update(dsAlertDetail, "AlertDetails")
                        dsAlertDetail.Tables("AlertDetails").AcceptChanges()
                        gdViewAlerts.Refresh()

                        If dsAlertDetail.Tables("AlertDetails").Rows.Count > 0 Then

                            ' When the deleted row was the last one, selection moves back one row.
                            ' For example, deleting position 2 of 3 rows leaves 2 rows, 2 >= 2, so
                            ' row 1 is selected. Deleting position 0 keeps position 0, which is
                            ' now the next row.
                            If lActivePos >= dsAlertDetail.Tables("AlertDetails").Rows.Count Then
                                lActivePos = lActivePos - 1
                            End If
                            gdViewAlerts.Rows(lActivePos).Selected = True
                            gdViewAlerts.Rows(lActivePos).Activated = True

                        End If
                    End If
                End If
            End If

        Catch excep As Exception
            ' On any error the delete is rolled back in memory and the rows reappear. The database
            ' is left as the failed update left it.
            dsAlertDetail.Tables("AlertDetails").RejectChanges()
            MessageBox.Show("An Error Occurred in  cmdDelete_Click  : " & excep.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            gdViewAlerts.EndUpdate()
        End Try
    End Sub

End Class
