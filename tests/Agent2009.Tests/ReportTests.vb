Imports Agent2009

' Job 10: report groups and their schedules on the report screen (frmReports, frmReportPanel).
Public Class ReportTests
    ' The report screen as the main window's kReports opens it, with Hours.rpt picked in the list.
    Private Shared Function OpenReports(ByVal run As ProgramRun, ByVal main As frmAgent) As frmReports
        run.SignedIn()
        run.AddReportFile("Hours.rpt")
        run.AddReportFile("Billing.rpt")
        ProgramRun.ClickTool(main, "TB1", "kReports")
        Dim f As frmReports = frmReports.DefInstance
        Application.DoEvents()
        f.gridFileList.Rows(1).Selected = True
        f.gridFileList.ActiveRow = f.gridFileList.Rows(1)
        Application.DoEvents()
        Return f
    End Function

    Private Shared Sub NewGroup(ByVal run As ProgramRun, ByVal f As frmReports, ByVal name As String, ByVal key As String)
        run.WhenShown(Of frmReportPanel)(Sub(p)
                                             p.txtNewQueryName.Text = name
                                             p.cmdOK.PerformClick()
                                         End Sub)
        ProgramRun.ClickTool(f, "TB", key)
        ' The screen becomes active again when the dialog closes.
        ProgramRun.Run(f, "frmReports_Activated", f, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub NewGroupKeepsTheReportAndItsAutoRunSettings()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            Dim f As frmReports = OpenReports(run, main)
            Assert.Equal("Hours.rpt", fs_ReportWanted)
            f.chkQueryAutomate.Checked = True
            f.cmbFreq.Text = "Weekly"
            f.cmbProcessOn.Value = Now.Date
            f.chkprint.Checked = True
            f.chkEmail.Checked = True
            f.txtEmailAddresses.Text = "boss@example.com"
            f.chkEmpGps.Checked = True
            f.txtEmailEmpGps.Text = "OWNERS"
            f.chkClientGps.Checked = True
            f.txtEmailClientGps.Text = "KEY"
            f.chktitle.Checked = True
            f.txtEmailTitles.Text = "Partner"
            NewGroup(run, f, "Weekly hours", "kNew")
            Assert.Equal("Weekly hours", ProgramRun.Scalar(gs_ConnectAgent, "SELECT GroupName FROM ReportGroup"))
            Assert.Equal("Hours.rpt", ProgramRun.Scalar(gs_ConnectAgent, "SELECT QueryReportName FROM Report WHERE QueryName = 'Weekly hours' AND QueryAutomate <> 0"))
            Assert.Equal("2|boss@example.com|OWNERS|KEY|Partner", ProgramRun.RowText(gs_ConnectAgent,
                "SELECT Frequency, EmailTo, EmailEmpGps, EmailClientGps, EmailEmpLTitles FROM AutoRunSettings WHERE ActionPrint <> 0 AND ActionEmail <> 0 AND ActionEmpGps <> 0 AND ActionClientGps <> 0 AND ActionEmaiLEmplTitle <> 0"))
            Assert.Equal(Now.Date.AddDays(-7), CDate(ProgramRun.Scalar(gs_ConnectAgent, "SELECT ProcessOn FROM AutoRunSettings")))
            Assert.Equal("Hours.rpt", f.lstRepName.SelectedItem)
        End Using
    End Sub

    <Fact>
    Public Sub SaveStoresFiltersAndScheduleOfTheGroup()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            Dim f As frmReports = OpenReports(run, main)
            NewGroup(run, f, "Weekly hours", "kNew")
            f.chkQueryAutomate.Checked = True
            f.cmbFreq.Text = "Monthly"
            f.cmbProcessOn.Value = New Date(2030, 3, 31)
            f.chk3.Checked = True
            f.cmbField3.Text = "Employee ID"
            f.cmbFrom3.Text = "E1"
            f.cmbTo3.Text = "E9"
            f.opt3o.Checked = True
            f.chkEmail.Checked = True
            f.txtEmailAddresses.Text = "boss@example.com"
            ProgramRun.ClickTool(f, "TB", "kSave")
            Assert.Contains("Report scheduling settings for Hours.rpt were saved successfully.", run.Dialogs.Messages)
            Assert.Equal("True|Employee ID|E1|E9|False", ProgramRun.RowText(gs_ConnectAgent, "SELECT QueryAutomate, Q3Field, Q3From, Q3To, Q3And FROM Report WHERE Q3On <> 0"))
            Assert.Equal("5|boss@example.com", ProgramRun.RowText(gs_ConnectAgent, "SELECT Frequency, EmailTo FROM AutoRunSettings WHERE ActionEmail <> 0"))
            Assert.Equal(New Date(2030, 2, 28), CDate(ProgramRun.Scalar(gs_ConnectAgent, "SELECT ProcessOn FROM AutoRunSettings")))
        End Using
    End Sub

    <Fact>
    Public Sub SaveAsCopiesTheReportIntoANewGroup()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            Dim f As frmReports = OpenReports(run, main)
            NewGroup(run, f, "Weekly hours", "kNew")
            NewGroup(run, f, "Monthly hours", "kSaveAs")
            Assert.Equal(1, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT COUNT(*) FROM ReportGroup WHERE GroupName = 'Monthly hours'")))
            Assert.Equal(2, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT COUNT(*) FROM Report WHERE QueryReportName = 'Hours.rpt'")))
        End Using
    End Sub
End Class
