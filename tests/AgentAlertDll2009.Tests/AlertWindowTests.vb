Imports Infragistics.Win.UltraWinToolbars
Imports AgentAlertDll2009

' Job 22: the alert set-up window as 001's fp_Alerts opens it (clsBQAlert.ShowUI).
Public Class AlertWindowTests
    ''' <summary>
    ''' Writes the last-load date that the window compares with AlertBaseTable.xml's date. AlertRun
    ''' reads the real value when it is built and writes it back in Dispose, so a test may set any
    ''' day here.
    ''' </summary>
    Private Shared Sub SetTypesLoadedOn(ByVal day As String)
        gf_SaveRegSetting("AL100", "GENERAL", "XMLLastUpdated", day)
    End Sub

    ' The window's own loading of the alert types (its Load runs it from Application.StartupPath,
    ' here the test host's folder; the file ships in the tests' folder).
    Private Shared Sub LoadTypes()
        clsBQAlert.InitializeVariables()
        ' Application.StartupPath would be the test host's folder, so AppPath is pointed at the
        ' tests' folder, where AlertBaseTable.xml ships, with any trailing '/' trimmed off.
        regDeclarations.AppPath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
        ' The window is only constructed and disposed, never shown, so its Load does not run;
        ' fp_UpdateAlertBaseTable is called directly instead.
        Using f As New frmAgentAlert
            f.fp_UpdateAlertBaseTable()
        End Using
    End Sub

    ''' <summary>
    ''' Counts straight from AlertDB.mdb, so it sees exactly what the window wrote. A fresh AlertRun
    ''' starts with no types.
    ''' </summary>
    Private Shared Function TypeCount(ByVal run As AlertRun) As Integer
        Return CInt(AlertRun.Scalar(run.AlertConnect(), "SELECT COUNT(*) FROM AlertBaseTable"))
    End Function

    ' AlertBaseTable.xml replaces the types only when it was made on a later day than the last load.
    <Fact>
    Public Sub TypesLoadOnlyFromANewerFile()
        Using run As New AlertRun()
            ' With today recorded as the last load, the file is not newer, so nothing is loaded
            ' and the count stays 0. The "d" short-date format is the same culture's form that
            ' CDate reads back.
            SetTypesLoadedOn(Date.Today.ToString("d"))
            LoadTypes()
            Assert.Equal(0, TypeCount(run))
            ' Moving the last load back to 2009 makes the file newer. The second load then inserts
            ' the 8 types and records today as the new last load.
            SetTypesLoadedOn("01/01/2009")
            LoadTypes()
            Assert.Equal(8, TypeCount(run))
            Assert.Equal(Date.Today, CDate(gf_GetRegSetting("AL100", "GENERAL", "XMLLastUpdated", "")))
            Assert.Empty(run.Dialogs.Messages)
        End Using
    End Sub

    ''' <summary>
    ''' Selects the dropdown row whose AlertID cell equals the type. First throws when no row
    ''' matches, and ShowUI rethrows that as the test's failure.
    ''' </summary>
    Private Shared Sub SelectType(ByVal f As frmAgentAlert, ByVal alertType As Integer)
        f.cmbAlertType.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)().First(Function(r) CInt(r.Cells("AlertID").Value) = alertType).Selected = True
    End Sub

    ''' <summary>
    ''' Types into the kSearch toolbar text box, then clicks kGo. AlertRun.Click finds the button by
    ''' the tool key kept in each item's Tag.
    ''' </summary>
    Private Shared Sub Search(ByVal f As frmAgentAlert, ByVal text As String)
        CType(f.UTBManagerAgentAlert.Tools("kSearch"), TextBoxTool).Text = text
        AlertRun.Click(f, "kGo")
    End Sub

    <Fact>
    Public Sub NewAlertIsSavedWithItsTypeValueAndRecipients()
        Using run As New AlertRun()
            SetTypesLoadedOn("01/01/2009")
            ' Types are loaded through the window's own path so its type dropdown holds all 8.
            LoadTypes()
            run.ShowUI(
                Sub(f)
                    Assert.Equal(8, f.cmbAlertType.Rows.Count)
                    AlertRun.Click(f, "kNew")
                    f.txtAlertName.Text = "Vacation low"
                    ' Type 4 hides the value and operator fields. Type 6 shows them and disables
                    ' the date filter group.
                    SelectType(f, 4)
                    Assert.False(f.txtValue.Visible OrElse f.cmbOperator.Visible)
                    SelectType(f, 6)
                    Assert.True(f.txtValue.Visible AndAlso f.cmbOperator.Visible)
                    Assert.False(f.grpFilterDate.Enabled)
                    ' The operator row at index 2 is the one saved as "<", as asserted after the
                    ' window closes.
                    f.cmbOperator.Rows(2).Selected = True
                    f.txtValue.Text = "10"
                    f.UTabMain.Tabs("RefineanAlert").Selected = True
                    Assert.True(f.grpFilter3.Enabled AndAlso Not f.grpFilter1.Enabled)
                    f.chkFilter3.CheckState = CheckState.Checked
                    f.cmbFilterFrom3.Text = "E1"
                    ' Raising OnLeave runs the leave handler, which copies the From value into the
                    ' To value: both Filter3a and Filter3b are saved as E1.
                    AlertRun.Raise(f.cmbFilterFrom3, "OnLeave", EventArgs.Empty)
                    f.UTabMain.Tabs("SendanAlert").Selected = True
                    ' Checking "other emails" also turns on chkAlertEmail, which is saved as
                    ' HasEmailAddressAlert.
                    f.chkOtherEmails.CheckState = CheckState.Checked
                    Assert.True(f.chkAlertEmail.Checked)
                    f.txtOtherEmails.Text = "hr@example.com"
                    AlertRun.Click(f, "kSave")
                End Sub)
            Assert.Equal({"Data Saved Successfully!"}, run.Dialogs.Messages)
            Dim saved As DataRow = run.Alert(CInt(AlertRun.Scalar(run.AlertConnect(), "SELECT AlertDetailsID FROM AlertDetails WHERE AlertName = 'Vacation low'")))
            Assert.Equal(6, CInt(saved("AlertID")))
            Assert.Equal("<", saved("CompFieldOperator"))
            Assert.Equal("10", saved("CompValue"))
            Assert.Equal("hr@example.com", saved("OtherEmailAddresses"))
            ' Math.Abs because Jet can return a true yes/no field as -1.
            Assert.Equal({"1", "E1", "E1"}, {CStr(Math.Abs(CInt(saved("FilterOn3")))), saved("Filter3a"), saved("Filter3b")})
            Assert.Equal(1, Math.Abs(CInt(saved("HasOtherEmailAlert"))))
            Assert.Equal(1, Math.Abs(CInt(saved("HasEmailAddressAlert"))))
        End Using
    End Sub

    <Fact>
    Public Sub ListedAlertIsFoundRunAndDeletedByTheDelKey()
        Using run As New AlertRun()
            run.LoadTypes()
            AlertRun.Exec(run.MainConnect(), "INSERT INTO Employee (EmployeeID, EmpFName, EmpLName, Status) VALUES ('E1', 'Ann', 'Lee', 'Active')")
            run.AddAlert(4, "AlertName", "Alpha")
            ' Even the inactive alert is listed, so the grid starts with 2 rows.
            run.AddAlert(4, "AlertName", "Vacation low", "Active", 0)
            ' Answers Yes to the delete confirmation, which is the first of the two messages
            ' expected below.
            run.Dialogs.Answer = DialogResult.Yes
            run.ShowUI(
                Sub(f)
                    Assert.Equal(2, f.gdViewAlerts.Rows.Count)
                    ' The partial text "vac" is enough to make "Vacation low" the active row.
                    Search(f, "vac")
                    Assert.Equal("Vacation low", f.gdViewAlerts.ActiveRow.Cells("AlertName").Value)
                    ' kRun shows the active alert on screen even though that alert is inactive.
                    AlertRun.Click(f, "kRun")
                    Assert.Equal("Vacation low", Assert.Single(run.AlertWindows()).lblAlertMessage.Text)
                    f.gdViewAlerts.Focus()
                    ' Delete only works with the grid focused. After the confirmation one row
                    ' remains, and the database check below shows that only "Alpha" is left.
                    AlertRun.Raise(f.gdViewAlerts, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                    Assert.Equal(1, f.gdViewAlerts.Rows.Count)
                    ' A search that matches nothing gives the second expected message.
                    Search(f, "zzz")
                    AlertRun.Click(f, "kClose")
                    Assert.False(f.Visible)
                End Sub)
            Assert.Equal({"Are you sure you want to delete the selected Alert?", "No matching Alert exists by this Name."}, run.Dialogs.Messages)
            Assert.Equal("Alpha", AlertRun.Scalar(run.AlertConnect(), "SELECT AlertName FROM AlertDetails"))
            Assert.Equal(1, CInt(AlertRun.Scalar(run.AlertConnect(), "SELECT COUNT(*) FROM AlertDetails")))
        End Using
    End Sub

    ' Save refuses a blank name, a name already used and a missing comparison value, keeping the
    ' edit open for Cancel, which drops the new alert; and a recipient group with no group picked.
    <Fact>
    Public Sub SaveRefusesIncompleteAlertsAndCancelDropsThem()
        Using run As New AlertRun()
            run.LoadTypes()
            run.AddAlert(4, "AlertName", "Alpha")
            run.ShowUI(
                Sub(f)
                    AlertRun.Click(f, "kNew")
                    f.txtAlertName.Text = ""
                    AlertRun.Click(f, "kSave")
                    f.txtAlertName.Text = "Alpha"
                    AlertRun.Click(f, "kSave")
                    f.txtAlertName.Text = "Beta"
                    SelectType(f, 6)
                    AlertRun.Click(f, "kSave")
                    ' Cancel drops the new alert that was never saved. Only the existing "Alpha"
                    ' stays listed.
                    AlertRun.Click(f, "kCancel")
                    Assert.Equal(1, f.gdViewAlerts.Rows.Count)
                    AlertRun.Click(f, "kNew")
                    f.txtAlertName.Text = "Beta"
                    f.UTabMain.Tabs("SendanAlert").Selected = True
                    ' An employee-group recipient with no group chosen is refused with the fourth
                    ' message.
                    f.chkEG.CheckState = CheckState.Checked
                    AlertRun.Click(f, "kSave")
                End Sub)
            Assert.Equal({"Alert Name cannot be left blank, please enter the alert name.",
                          "The Alert Name you entered already exists, Please enter a different and unique Alert Name.",
                          "Invalid input in value field...",
                          "You have selected an Employee Group Alert." & vbCrLf & "Please Select an Employee Group Value From the dropdown."}, run.Dialogs.Messages)
            ' None of the refused saves wrote a row.
            Assert.Equal(1, CInt(AlertRun.Scalar(run.AlertConnect(), "SELECT COUNT(*) FROM AlertDetails")))
        End Using
    End Sub
End Class
