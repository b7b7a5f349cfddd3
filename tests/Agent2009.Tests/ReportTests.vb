' Each test builds its own ProgramRun and main window, opens the report screen through
' OpenReports, and then reads the result back from the Agent database with Scalar and RowText,
' comparing it with the screen's controls. OpenReports signs in, writes the report files, opens
' the screen from the main toolbar and picks Hours.rpt. NewGroup waits for the name dialog, fills
' it in, and then clicks a toolbar key. Messages the program shows are collected in run.Dialogs,
' and its Answer decides prompts such as Delete and Remove. One test calls gf_GetReportFieldName
' on its own, with no screen.
Imports Agent2009

' Job 10: report groups and their schedules on the report screen (frmReports, frmReportPanel).
Public Class ReportTests
    ' The report screen as the main window's kReports opens it, with Employee\Hours.rpt picked in the
    ' report folder (one subfolder a kind of report, as the main product ships them).
    Friend Shared Function OpenReports(ByVal run As ProgramRun, ByVal main As frmAgent, ByVal ParamArray lines() As String) As frmReports
        run.SignedIn()
        ' Hours.rpt receives the caller's lines as its content; Staff.rpt puts a second file into
        ' the same Employee folder so tests can add it to a group.
        run.AddReportFile("Employee\Hours.rpt", lines)
        run.AddReportFile("Employee\Staff.rpt")
        ' The screen opened by kReports is the one DefInstance returns on the next line.
        ProgramRun.ClickTool(main, "TB1", "kReports")
        Dim f As frmReports = frmReports.DefInstance
        Pick(f, "Hours.rpt")
        Return f
    End Function

    Friend Shared Sub Pick(ByVal f As frmReports, ByVal name As String)
        ' Folders are the grid's top-level rows, and their files are in the first child band;
        ' SelectMany flattens those so First can match a file by its first cell. First throws when
        ' no file has that name, so a missing file fails the test here.
        Dim file As Infragistics.Win.UltraWinGrid.UltraGridRow = f.gridFileList.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)().SelectMany(Function(folder) folder.ChildBands(0).Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)()).First(Function(r) r.Cells(0).Text = name)
        ' ActiveRow and Selected only change the grid, which is why the selection event is raised
        ' by hand below.
        f.gridFileList.ActiveRow = file
        file.Selected = True
        ' The grid tells the screen of a row the user picks.
        ProgramRun.Run(f, "gridFileList_AfterSelectChange", f.gridFileList, Nothing)
        ' Lets messages queued by the selection handler finish before the caller reads the screen.
        Application.DoEvents()
    End Sub

    Private Shared Sub NewGroup(ByVal run As ProgramRun, ByVal f As frmReports, ByVal name As String, ByVal key As String)
        ' The answer is registered before the click because the click returns only once the panel
        ' has closed.
        run.WhenShown(Of frmReportPanel)(Sub(p)
                                             p.txtNewQueryName.Text = name
                                             p.cmdOK.PerformClick()
                                         End Sub)
        ProgramRun.ClickTool(f, "TB", key)
        ' The screen becomes active again when the dialog closes.
        ProgramRun.Run(f, "frmReports_Activated", f, EventArgs.Empty)
    End Sub

    ' A payment-method filter selects the code the filter list gives each method: Debit is 6, not
    ' Other's 5.
    <Fact>
    Public Sub PaymentMethodFilterMapsDebitToItsOwnCode()
        ' fromValue and toValue are passed by reference and come back as codes; fieldType starts
        ' empty.
        Dim fieldType As String = "", fromValue As String = "Other", toValue As String = "Debit"
        Assert.Equal("{Payment.PayMethod}", gf_GetReportFieldName("Payment Method", fieldType, fromValue, toValue))
        ' "Other" comes back as 5 and "Debit" as 6, so the joined text is "5|6".
        Assert.Equal("5|6", fromValue & "|" & toValue)
    End Sub

    <Fact>
    Public Sub NewGroupKeepsTheReportAndItsAutoRunSettings()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            Dim f As frmReports = OpenReports(run, main)
            ' The pick made in OpenReports left the folder-relative path of the report in this
            ' global.
            Assert.Equal("Employee\Hours.rpt", fs_ReportWanted)
            f.chkQueryAutomate.Checked = True
            ' Weekly is stored as Frequency 2, as the assertion on AutoRunSettings checks.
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
            Assert.Equal("Employee\Hours.rpt", ProgramRun.Scalar(gs_ConnectAgent, "SELECT QueryReportName FROM Report WHERE QueryName = 'Weekly hours' AND QueryAutomate <> 0"))
            ' RowText joins the row's columns with "|", in the order of the SELECT.
            Assert.Equal("2|boss@example.com|OWNERS|KEY|Partner", ProgramRun.RowText(gs_ConnectAgent,
                "SELECT Frequency, EmailTo, EmailEmpGps, EmailClientGps, EmailEmpLTitles FROM AutoRunSettings WHERE ActionPrint <> 0 AND ActionEmail <> 0 AND ActionEmpGps <> 0 AND ActionClientGps <> 0 AND ActionEmaiLEmplTitle <> 0"))
            ' The stored ProcessOn is one week before the date chosen on the screen: for example,
            ' today 10 June is stored as 3 June.
            Assert.Equal(Now.Date.AddDays(-7), CDate(ProgramRun.Scalar(gs_ConnectAgent, "SELECT ProcessOn FROM AutoRunSettings")))
            Assert.Equal("Employee\Hours.rpt", f.lstRepName.SelectedItem)
        End Using
    End Sub

    <Fact>
    Public Sub SaveStoresFiltersAndScheduleOfTheGroup()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            Dim f As frmReports = OpenReports(run, main)
            NewGroup(run, f, "Weekly hours", "kNew")
            f.chkQueryAutomate.Checked = True
            ' Monthly is stored as Frequency 5.
            f.cmbFreq.Text = "Monthly"
            ' The stored date is one month earlier, with the day cut back to that month's last
            ' day: 2030-03-31 is stored as 2030-02-28.
            f.cmbProcessOn.Value = New Date(2030, 3, 31)
            f.chk3.Checked = True
            f.cmbField3.Text = "Employee ID"
            f.cmbFrom3.Text = "E1"
            f.cmbTo3.Text = "E9"
            ' This option makes the third filter an Or, so Q3And reads False.
            f.opt3o.Checked = True
            f.chkEmail.Checked = True
            f.txtEmailAddresses.Text = "boss@example.com"
            ProgramRun.ClickTool(f, "TB", "kSave")
            ' Save confirms with a message that names the report's path.
            Assert.Contains("Report scheduling settings for Employee\Hours.rpt were saved successfully.", run.Dialogs.Messages)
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
            ' Save As under a new name adds one ReportGroup row and copies the report, so
            ' Hours.rpt has two Report rows, one for each group.
            NewGroup(run, f, "Monthly hours", "kSaveAs")
            Assert.Equal(1, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT COUNT(*) FROM ReportGroup WHERE GroupName = 'Monthly hours'")))
            Assert.Equal(2, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT COUNT(*) FROM Report WHERE QueryReportName = 'Employee\Hours.rpt'")))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheGroupWithItsReportsAndSchedule()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            Dim f As frmReports = OpenReports(run, main)
            NewGroup(run, f, "Weekly hours", "kNew")
            ' Yes confirms the prompt that kDelete raises.
            run.Dialogs.Answer = DialogResult.Yes
            ProgramRun.ClickTool(f, "TB", "kDelete")
            Assert.Equal(0, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT COUNT(*) FROM ReportGroup")))
            Assert.Equal(0, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT COUNT(*) FROM Report")))
            Assert.Equal(0, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT COUNT(*) FROM AutoRunSettings")))
            ' The list of the group's reports is emptied along with the tables.
            Assert.Equal(0, f.lstRepName.Items.Count)
        End Using
    End Sub

    ' Reports in subfolders of the report folder are added to and removed from a group.
    <Fact>
    Public Sub AddAndRemoveReportsOfAGroup()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            Dim f As frmReports = OpenReports(run, main)
            gs_ProdFlavor = "ENT"
            NewGroup(run, f, "Employee", "kNew")
            Pick(f, "Staff.rpt")
            ProgramRun.ClickTool(f, "TB", "kAddReport")
            ' The group now holds Hours.rpt, from its creation, and Staff.rpt, just added.
            Assert.Equal(2, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT COUNT(*) FROM Report WHERE QueryName = 'Employee'")))
            Assert.Equal(2, f.lstRepName.Items.Count)
            run.Dialogs.Answer = DialogResult.Yes
            ' The selected list entry is the report that kRemoveReport removes once Yes confirms
            ' it.
            f.lstRepName.SelectedItem = "Employee\Staff.rpt"
            ProgramRun.ClickTool(f, "TB", "kRemoveReport")
            Assert.Equal("Employee\Hours.rpt", ProgramRun.Scalar(gs_ConnectAgent, "SELECT QueryReportName FROM Report"))
            Assert.Equal(1, f.lstRepName.Items.Count)
        End Using
    End Sub

    ' With another database kind chosen, picking a report of the group (or Save As) keeps the group:
    ' the report is removed from it, and the Access file chosen reaches the report and its preview.
    <Fact>
    Public Sub PickedReportKeepsItsGroupForRemoveAndAccessDatabase()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            ' Budget.rpt is written before the screen opens, in a second folder of its own.
            run.AddReportFile("Project\Budget.rpt")
            Dim f As frmReports = OpenReports(run, main)
            gs_ProdFlavor = "ENT"
            NewGroup(run, f, "Weekly hours", "kNew")
            Pick(f, "Budget.rpt")
            ProgramRun.ClickTool(f, "TB", "kAddReport")
            ProgramRun.ClickTool(f, "TB", "kSave")
            Dim other As String = Path.Combine(run.Folder, "Other.mdb")
            ' A copy of the main database serves as the other Access file.
            File.Copy(run.MainDb, other)
            f.rbUseAccessDB.Checked = True
            f.txtDBName.Text = other
            ' Picking a report in the list shows its group in cmbQueryName.
            f.lstRepName.SelectedItem = "Employee\Hours.rpt"
            Assert.Equal("Weekly hours", f.cmbQueryName.Text)
            ' The pick loaded the report's stored database; the Access file is chosen again for it.
            f.rbUseAccessDB.Checked = True
            f.txtDBName.Text = other
            ProgramRun.Run(f, "ApplyAccess_Click", f.ApplyAccess, EventArgs.Empty)
            ' For an Access file, DBName holds its full path and IsBQDB holds 0.
            Assert.Equal(other & "|0", ProgramRun.RowText(gs_ConnectAgent, "SELECT DBName, IsBQDB FROM Report WHERE QueryReportName = 'Employee\Hours.rpt'"))
            ProgramRun.ClickTool(f, "TB", "kPreview")
            ' The preview window's viewer text names the table and the file it read, which shows
            ' that the chosen Access file was used.
            Assert.Contains("Table Employee on " & other, Application.OpenForms.OfType(Of Child)().Single().CrystalReportViewer1.Controls(0).Text)
            run.Dialogs.Answer = DialogResult.Yes
            f.lstRepName.SelectedItem = "Project\Budget.rpt"
            ' Removing Budget.rpt here leaves the group and Hours.rpt in place for the Save As
            ' that follows.
            ProgramRun.ClickTool(f, "TB", "kRemoveReport")
            Assert.Equal(0, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT COUNT(*) FROM Report WHERE QueryReportName = 'Project\Budget.rpt'")))
            NewGroup(run, f, "Monthly hours", "kSaveAs")
            ' Save As moves the screen to the new group's name.
            Assert.Equal("Monthly hours", f.cmbQueryName.Text)
        End Using
    End Sub

    ' The filter fields offered are those of the report's tables; the values come from the main database.
    <Fact>
    Public Sub FilterValuesComeFromTheMainDatabase()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            ProgramRun.Exec(run.MainConnect(), "INSERT INTO Employee (EmployeeID, EmpFName) VALUES ('E1', 'Ann')")
            ' With two employees, the From and To lists each get two rows, and E2 comes second.
            ProgramRun.Exec(run.MainConnect(), "INSERT INTO Employee (EmployeeID, EmpFName) VALUES ('E2', 'Bob')")
            Dim f As frmReports = OpenReports(run, main)
            Assert.Contains("Employee ID", CType(f.cmbField3.DataSource, String()))
            f.cmbField3.Text = "Employee ID"
            ' The close-up checks the third filter and fills its From and To lists with the main
            ' database's values.
            ProgramRun.Run(f, "cmbField3_AfterCloseUp", f.cmbField3, EventArgs.Empty)
            Assert.True(f.chk3.Checked)
            Assert.Equal(2, f.cmbFrom3.Rows.Count)
            Assert.Equal("E2", f.cmbTo3.Rows(1).Cells(0).Text)
        End Using
    End Sub

    ' kClear empties the screen; clearing the auto-run setting lets the timer run the groups again today.
    <Fact>
    Public Sub ClearAndClearAutoRun()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            Dim f As frmReports = OpenReports(run, main)
            f.chk3.Checked = True
            f.txtEmailAddresses.Text = "boss@example.com"
            ProgramRun.ClickTool(f, "TB", "kClear")
            Assert.False(f.chk3.Checked)
            Assert.Equal("", f.txtEmailAddresses.Text)
            ' A stored last-run value, so the test can see that clearing replaces it.
            gp_WritetoReg("LastTmrProcCall", "45000")
            ProgramRun.Run(f, "lblClearAutoRunSetting_Click", f.lblClearAutoRunSetting, EventArgs.Empty)
            ' Clearing writes 01/01/1900, a date earlier than any run.
            Assert.Equal("01/01/1900", gf_GetRegSetting("LastTmrProcCall", ""))
            ' The clear's confirmation is the first message of this run.
            Assert.Contains("Auto run report setting is cleared.", run.Dialogs.Messages(0))
        End Using
    End Sub

    ' A report of a group can run on another Access file or on a database of the SQL-server stand-in.
    <Fact>
    Public Sub ReportDatabaseIsAnAccessFileOrAnSqlDatabase()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            Dim f As frmReports = OpenReports(run, main)
            NewGroup(run, f, "Weekly hours", "kNew")
            Dim other As String = Path.Combine(run.Folder, "Other.mdb")
            File.Copy(run.MainDb, other)
            f.rbUseAccessDB.Checked = True
            f.txtDBName.Text = other
            ProgramRun.Run(f, "ApplyAccess_Click", f.ApplyAccess, EventArgs.Empty)
            ' This is the first report database set, stored before the SQL case overwrites the
            ' same row.
            Assert.Equal(other & "|0", ProgramRun.RowText(gs_ConnectAgent, "SELECT DBName, IsBQDB FROM Report"))

            Dim servers As String = Path.Combine(run.Folder, "sql")
            ' The setting holds only inside this block; under it, folder MYSERVER holding
            ' Company.db is what makes cmbSQLDB offer Company.
            Using New EnvSetting("AGENT_SQLSERVER_DIR", servers)
            Directory.CreateDirectory(Path.Combine(servers, "MYSERVER"))
            File.Copy(run.MainDb, Path.Combine(servers, "MYSERVER", "Company.db"))
            f.rbUseSQLDB.Checked = True
            f.txtDBSQLServerName.Text = "MYSERVER"
            f.txtSQLUserID.Text = "sa"
            f.txtSQLUserPwd.Text = "pw"
            ' Clicking the list loads the databases of the server named in the text box.
            ProgramRun.Run(f, "cmbSQLDB_Click", f.cmbSQLDB, EventArgs.Empty)
            Assert.Contains("Company", f.cmbSQLDB.Items.Cast(Of String)())
            f.cmbSQLDB.Text = "Company"
            ProgramRun.Run(f, "cmdApplySQLDB_Click", f.cmdApplySQLDB, EventArgs.Empty)
            ' For an SQL database, IsBQDB holds 3 (Access uses 0), DBName holds the database name,
            ' and the server and user are stored with it.
            Assert.Equal("Company|3|MYSERVER|sa", ProgramRun.RowText(gs_ConnectAgent, "SELECT DBName, IsBQDB, TRIM(DBSQLServerName), DBSQLUserID FROM Report"))
            End Using
        End Using
    End Sub
End Class
