Imports System.Reflection
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinToolbars
Imports AgentAlertDll2009

' Job 22: the alert set-up window as 001's fp_Alerts opens it (clsBQAlert.ShowUI).
Public Class AlertWindowTests
    Private Const General As String = "SOFTWARE\BRINOMEX\AL100\GENERAL"

    Private Shared Sub SetTypesLoadedOn(ByVal day As String)
        Registry.CurrentUser.CreateSubKey(General).SetValue("XMLLastUpdated", day)
    End Sub

    ' The window's own loading of the alert types (its Load runs it from Application.StartupPath,
    ' here the test host's folder; the file ships in the tests' folder).
    Private Shared Sub LoadTypes()
        clsBQAlert.InitializeVariables()
        regDeclarations.AppPath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)
        Using f As New frmAgentAlert
            f.fp_UpdateAlertBaseTable()
        End Using
    End Sub

    Private Shared Function TypeCount(ByVal run As AlertRun) As Integer
        Return CInt(AlertRun.Scalar(run.AlertConnect(), "SELECT COUNT(*) FROM AlertBaseTable"))
    End Function

    ' AlertBaseTable.xml replaces the types only when it was made on a later day than the last load.
    <Fact>
    Public Sub TypesLoadOnlyFromANewerFile()
        Using run As New AlertRun()
            SetTypesLoadedOn(Date.Today.ToString("d"))
            LoadTypes()
            Assert.Equal(0, TypeCount(run))
            SetTypesLoadedOn("01/01/2009")
            LoadTypes()
            Assert.Equal(8, TypeCount(run))
            Assert.Equal(Date.Today, CDate(Registry.CurrentUser.OpenSubKey(General).GetValue("XMLLastUpdated")))
            Assert.Empty(run.Dialogs.Messages)
        End Using
    End Sub

    Private Shared Sub SelectType(ByVal f As frmAgentAlert, ByVal alertType As Integer)
        f.cmbAlertType.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)().First(Function(r) CInt(r.Cells("AlertID").Value) = alertType).Selected = True
    End Sub

    Private Shared Sub Search(ByVal f As frmAgentAlert, ByVal text As String)
        CType(f.UTBManagerAgentAlert.Tools("kSearch"), TextBoxTool).Text = text
        AlertRun.Click(f, "kGo")
    End Sub

    <Fact>
    Public Sub NewAlertIsSavedWithItsTypeValueAndRecipients()
        Using run As New AlertRun()
            SetTypesLoadedOn("01/01/2009")
            LoadTypes()
            run.ShowUI(
                Sub(f)
                    Assert.Equal(8, f.cmbAlertType.Rows.Count)
                    AlertRun.Click(f, "kNew")
                    f.txtAlertName.Text = "Vacation low"
                    SelectType(f, 6)
                    Assert.True(f.txtValue.Visible AndAlso f.cmbOperator.Visible)
                    Assert.False(f.grpFilterDate.Enabled)
                    f.cmbOperator.Rows(2).Selected = True
                    f.txtValue.Text = "10"
                    f.UTabMain.Tabs("SendanAlert").Selected = True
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
            Assert.Equal(1, Math.Abs(CInt(saved("HasOtherEmailAlert"))))
            Assert.Equal(1, Math.Abs(CInt(saved("HasEmailAddressAlert"))))
        End Using
    End Sub
End Class
