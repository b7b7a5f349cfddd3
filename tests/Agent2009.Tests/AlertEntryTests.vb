Imports Agent2009
Imports Infragistics.Win.UltraWinExplorerBar

''' <summary>
''' Tests that need AlertDB.mdb copy it in before loading the main window; the test of the missing
''' database relies on leaving that copy out.
''' </summary>
Public Class AlertEntryTests
    Private Shared Sub ShipAlertDatabase()
        ' Overwrite is True, so a copy already in AppPath is replaced rather than raising an
        ' IOException.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AlertDB.mdb"), Path.Combine(AppPath, "AlertDB.mdb"), True)
    End Sub

    ' The menu, toolbar, explorer bar and tray entries each open the alert set-up window of 002.
    <Fact>
    Public Sub EveryEntryOpensTheAlertSetUpWindow()
        ' The test uses four entries and expects four closed windows, so any entry that fails to
        ' open the alert set-up window makes the count fall short.
        Using run As New ProgramRun(), closer As New ModalCloser("frmAgentAlert")
            ShipAlertDatabase()
            Dim w As frmAgent = run.LoadMainWindow()
            ProgramRun.Press(w, "mnuAlert")
            ProgramRun.Press(w, "kAlerts")
            ' The explorer bar item is not pressed like a tool, so its handler is called directly
            ' with an ItemEventArgs for the Set Alerts item of the Main group.
            ProgramRun.CallHandler(w, "epbMain_ItemClick", w.epbMain, New ItemEventArgs(w.epbMain.Groups("Main").Items("Set Alerts")))
            w.mnuViewAlertUI.PerformClick()
            Assert.Equal(4, closer.Closed.Count)
            Assert.DoesNotContain(run.Dialogs.Messages, Function(m) m.Contains("detected an error"))
        End Using
    End Sub

    ' Without AlertDB.mdb beside the program it is asked for; declining opens nothing.
    <Fact>
    Public Sub MissingAlertDatabaseIsAskedFor()
        Using run As New ProgramRun(), closer As New ModalCloser("frmAgentAlert")
            Dim w As frmAgent = run.LoadMainWindow()
            ' Cancel is the answer to the message asking for the missing database; after
            ' declining, no alert window may be closed by the closer.
            run.Dialogs.Answer = DialogResult.Cancel
            ProgramRun.Press(w, "kAlerts")
            Assert.Contains(run.Dialogs.Messages, Function(m) m.StartsWith("The Alert Database could not be located."))
            Assert.Empty(closer.Closed)
        End Using
    End Sub

    ' Run Alerts arms the timer; its next tick sends the active alerts through 002 SendAlerts with
    ' the main window's settings: shown on screen, mailed by SMTP, counted in AlertDetails.
    <Fact>
    Public Sub RunAlertsSendsThemOnTheNextTick()
        Using run As New ProgramRun()
            ShipAlertDatabase()
            Dim alertDb As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(AppPath, "AlertDB.mdb")
            ' The formula is passed as a parameter, so its quotes need no doubling, and
            ' {WhereFilter} is stored exactly as written.
            ProgramRun.Exec(alertDb, "INSERT INTO AlertBaseTable (AlertID, AlertDescription, SELECTFormula, UsesCompField) VALUES (50, 'Active employees', ?, 0)",
                            "SELECT EmployeeID FROM Employee WHERE Status = 'Active' {WhereFilter}")
            ProgramRun.Exec(alertDb, "INSERT INTO AlertDetails (AlertName, AlertID, Active, HasOnScreenAlert, HasEmailAddressAlert, HasCGAlert, HasEGAlert, HasVGAlert, HasOtherEmailAlert, OtherEmailAddresses, EmailSubject, EmailMessageBody, IgnoreLastScanDate, MaxMessages, FilterOn1, FilterOn2, FilterOn3, FilterOn4) VALUES ('Staff', 50, 1, 1, 1, 0, 0, 0, 1, 'boss@example.com', 'Staff alert', 'See the list', 1, 5, 0, 0, 0, 0)")
            run.MailIntoPickup()
            gp_SetDBtoRegistry(gs_AgentDir)
            Dim w As frmAgent = run.LoadMainWindow()
            For Each entry As Action In {Sub() ProgramRun.Press(w, "mnuRunAlerts"), Sub() w.mnuRunAlerts.PerformClick(),
                                         Sub() ProgramRun.CallHandler(w, "epbMain_ItemClick", w.epbMain, New ItemEventArgs(w.epbMain.Groups("Main").Items("View Alerts")))}
                ' Resetting to -1 before each entry shows that this entry set the value to 1, not
                ' one that ran earlier.
                ls_ForceAction = -1
                entry()
                Assert.Equal(1S, ls_ForceAction)
            Next
            ProgramRun.Press(w, "kRunAlerts")
            ' The tick is invoked directly instead of waiting for the timer, so sending is
            ' finished before the checks that follow.
            ProgramRun.CallHandler(w, "tmrTC_Tick", w.tmrTC, EventArgs.Empty)
            Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(f) f.GetType().Name = "frmAlertMsg")
            Assert.Contains("boss@example.com", File.ReadAllText(Assert.Single(run.Mails())))
            ' One tick means one send, so SendCount must read exactly 1 afterwards.
            Assert.Equal(1L, CLng(ProgramRun.Scalar(alertDb, "SELECT SendCount FROM AlertDetails")))
        End Using
    End Sub
End Class
