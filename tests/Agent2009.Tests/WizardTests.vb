Imports Agent2009

Public Class WizardTests
    ' A run whose main database has an agent user and whose Agent database the start has made.
    Private Shared Function Run() As ProgramRun
        Dim r As New ProgramRun()
        ProgramRun.Exec(r.MainConnect(), "INSERT INTO WebUsers (EmployeeID, Misc1) VALUES ('JDOE', 'AG09E')")
        ProgramRun.Exec(r.MainConnect(), "INSERT INTO Company (CoName) VALUES ('Test Co')")
        ' The main product's own setting, which "Automatically detect" reads.
        gp_WritetoReg(ProgramRun.MakerKey & "BQ100", "Database", r.MainDb)
        gp_SetDBtoRegistry(gs_AgentDir)
        Return r
    End Function

    Private Shared Function NextPage(ByVal w As FrmStartUp) As String
        w.btnNext.PerformClick()
        Return w.UltraTabControl1.SelectedTab.Key
    End Function

    ' Every page by Next (Company name runs the Agent database page and lands on the user's), one
    ' step back and on again, then Finish saves the settings and the user's time-card rule.
    <Fact>
    Public Sub WalkingEveryPageAndFinishSavesSettingsAndTheFirstRule()
        Using r As ProgramRun = Run()
            Dim w As New FrmStartUp
            w.Show()
            Dim pages As New List(Of String)
            Do While w.btnNext.Enabled
                pages.Add(NextPage(w))
                Select Case pages.Last()
                    Case "CoName" : Assert.Equal("Test Co", w.txtCoName.Text)
                    Case "UsrLogin" : Assert.Equal("JDOE", w.cmbAPUsers.Text)
                    Case "TCRule" : w.chkDaily.Checked = True
                    Case "Notify" : w.txtNotifyMinutes.Text = "30"
                End Select
            Loop
            Assert.Equal({"DBType", "BQDF", "CoName", "UsrLogin", "TCRule", "WorkingDays", "Notify", "Settings", "AutoUpdates", "Finish"}, pages)
            w.btnPrevious.PerformClick()
            Assert.Equal("AutoUpdates", w.UltraTabControl1.SelectedTab.Key)
            Assert.Equal("Finish", NextPage(w))
            w.btnFinish.PerformClick()
            Assert.True(w.IsDisposed)
            For Each kv As String() In {New String() {"Load_Wizard", "1"}, New String() {"Database", r.MainDb}, New String() {"DataProvider", "JET"},
                                       New String() {"UserID", "JDOE"}, New String() {"NotifyMinutes", "30"}}
                Assert.Equal(kv(1), gf_GetRegSetting(kv(0), ""))
            Next
            Assert.Equal(3, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT Frequency FROM Agent WHERE EmployeeID = 'JDOE'")))
            Assert.Equal(8.0, CDbl(ProgramRun.Scalar(gs_ConnectAgent, "SELECT HrsOnMon FROM Agent WHERE EmployeeID = 'JDOE'")))
            Assert.Empty(r.Dialogs.Messages)
        End Using
    End Sub

    ' The pages that hold the user back: no working day, and Previous back past the skipped pages.
    <Fact>
    Public Sub WorkingDaysNeedsADayAndPreviousGoesBackPastTheAgentPages()
        Using r As ProgramRun = Run()
            Dim w As New FrmStartUp
            w.Show()
            Do Until NextPage(w) = "WorkingDays"
            Loop
            For Each c As CheckBox In {w.chkDaySun, w.chkDayMon, w.chkDayTue, w.chkDayWed, w.chkDayThur, w.chkDayFri, w.chkDaySat}
                c.Checked = False
            Next
            Assert.Equal("WorkingDays", NextPage(w))
            Assert.Equal({"Please select days."}, r.Dialogs.Messages)
            w.btnPrevious.PerformClick()
            w.btnPrevious.PerformClick()
            w.btnPrevious.PerformClick()
            Assert.Equal("CoName", w.UltraTabControl1.SelectedTab.Key)
        End Using
    End Sub

    ' The first Agent rule the wizard saves is the chosen user's; an existing rule is updated.
    <Fact>
    Public Sub SaveDataUpdatesTheUsersExistingRule()
        Using r As ProgramRun = Run()
            ProgramRun.Exec(gs_ConnectAgent, "INSERT INTO Agent (EmployeeID, Frequency, WeeklyGrace, wdSunday, wdMonday, wdTuesday, wdWednesday, wdThursday, wdFriday, wdSaturday) VALUES ('JDOE', 1, 5, 0, 1, 1, 1, 1, 1, 0)")
            Dim w As New FrmStartUp
            w.Show()
            Do Until NextPage(w) = "TCRule"
            Loop
            Assert.Equal("5", w.txtWeeklyGrace.Text)
            w.txtWeeklyGrace.Text = "12"
            w.fp_SaveData()
            Assert.Equal(12.0, CDbl(ProgramRun.Scalar(gs_ConnectAgent, "SELECT WeeklyGrace FROM Agent WHERE EmployeeID = 'JDOE'")))
            Assert.Equal(1, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT COUNT(*) FROM Agent")))
        End Using
    End Sub
End Class
