Imports Agent2009

Public Class TimeCardTests
    Private Shared Function StatusOf(ByVal grid As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal id As String) As String
        For i As Integer = 0 To grid.Rows.Count - 1
            If grid.Rows(i).Cells("EmployeeID").Text = id Then Return grid.Rows(i).Cells("Status").Text
        Next
        Return Nothing
    End Function

    Private Shared ReadOnly Yesterday As String = Today.AddDays(-1).ToShortDateString()

    ' Job 7: the toolbar's time-card check lists yesterday's missing card in the message window.
    <Fact>
    Public Sub ToolbarCheckListsMissingCard()
        Using run As New ProgramRun()
            run.AddEmployee("E1", "e1@example.com")
            run.AddRule("E1", 1, 0, 8)
            Dim f As frmAgent = run.TimeCardWindow()
            ProgramRun.ClickTool(f, "kTCNotify")
            Assert.True(frmAgentMsg.DefInstance.Visible)
            Assert.Equal(1, frmAgentMsg.DefInstance.DailymsgGrid.Rows.Count)
            Assert.Equal("Missing for " & Yesterday, StatusOf(frmAgentMsg.DefInstance.DailymsgGrid, "E1"))
            Assert.Empty(run.Dialogs.Messages)
        End Using
    End Sub

    ' Job 7: the timer runs the same check once NotifyMinutes have passed; so do the menu entry
    ' and the tray menu.
    <Fact>
    Public Sub TimerMenuAndTrayRunTheCheck()
        Using run As New ProgramRun()
            run.AddEmployee("E1", "e1@example.com")
            run.AddRule("E1", 1, 0, 8)
            Dim f As frmAgent = run.TimeCardWindow()
            f.txtNotifyMinutes.Text = "1"
            f.tmrTC.Interval = 100
            f.tmrTC.Enabled = True
            Dim until As Date = Now.AddSeconds(20)
            While Daily_AgentMsg.Rows.Count = 0 AndAlso Now < until
                Application.DoEvents()
            End While
            f.tmrTC.Enabled = False
            Assert.Equal(1, Daily_AgentMsg.Rows.Count)
            Assert.Equal(1, frmAgentMsg.DefInstance.DailymsgGrid.Selected.Rows.Count)
            Daily_AgentMsg.Clear()
            ProgramRun.ClickTool(f, "mnuTENotify")
            Assert.Equal(1, Daily_AgentMsg.Rows.Count)
            Daily_AgentMsg.Clear()
            f.MnuTimeCard.PerformClick()
            Assert.Equal(1, Daily_AgentMsg.Rows.Count)
            Assert.Empty(run.Dialogs.Messages)
        End Using
    End Sub

    ' Daily rules: a short day is incomplete, a day off is passed over for the working day before
    ' it, and grace hours hold back yesterday's check until they have passed today.
    <Fact>
    Public Sub DailyRuleShortDayDayOffAndGrace()
        Using run As New ProgramRun()
            For Each id As String In {"E1", "E2", "E3"}
                run.AddEmployee(id, id & "@example.com")
            Next
            run.AddRule("E1", 1, 0, 8)
            run.AddHours("E1", Today.AddDays(-1), 6)
            run.AddRule("E2", 1, 0, 8, Today.AddDays(-1).DayOfWeek)
            run.AddRule("E3", 1, 24, 8)
            Dim f As frmAgent = run.TimeCardWindow()
            ProgramRun.ClickTool(f, "kTCNotify")
            Dim grid = frmAgentMsg.DefInstance.DailymsgGrid
            Assert.Equal("Incomplete  - (6/8) for " & Yesterday, StatusOf(grid, "E1"))
            Assert.Equal("Missing for " & Today.AddDays(-2).ToShortDateString(), StatusOf(grid, "E2"))
            Assert.Null(StatusOf(grid, "E3"))
        End Using
    End Sub

    ' Weekly rules total the last whole week (Monday start) against the sum of the daily hours; a
    ' rule of both frequencies is checked both ways, each tab listing only its own check's finding.
    <Fact>
    Public Sub WeeklyRuleTotalsLastWeekAndBothFrequencies()
        Using run As New ProgramRun()
            run.AddEmployee("E1", "e1@example.com")
            run.AddEmployee("E2", "e2@example.com")
            Dim monday As Date = Today.AddDays(-((Today.DayOfWeek - DayOfWeek.Monday + 7) Mod 7) - 7)
            run.AddRule("E1", 2, 0, 8, DayOfWeek.Saturday, DayOfWeek.Sunday)
            run.AddHours("E1", monday, 10)
            run.AddRule("E2", 3, 0, 8)
            run.AddEmployee("E3", "e3@example.com")
            run.AddRule("E3", 3, 0, 8)
            run.AddHours("E3", monday, 56)
            Dim f As frmAgent = run.TimeCardWindow()
            ProgramRun.ClickTool(f, "kTCNotify")
            Dim weekly = frmAgentMsg.DefInstance.WeeklymsgGrid
            Assert.Equal("Incomplete  - (10/40) for " & monday.ToShortDateString() & " to " & monday.AddDays(5).ToShortDateString(), StatusOf(weekly, "E1"))
            Assert.Equal("Missing for " & monday.ToShortDateString() & " to " & monday.AddDays(6).ToShortDateString(), StatusOf(weekly, "E2"))
            Assert.Equal("Missing for " & Yesterday, StatusOf(frmAgentMsg.DefInstance.DailymsgGrid, "E2"))
            Assert.Null(StatusOf(frmAgentMsg.DefInstance.DailymsgGrid, "E1"))
            Assert.Equal("Missing for " & Yesterday, StatusOf(frmAgentMsg.DefInstance.DailymsgGrid, "E3"))
            Assert.Null(StatusOf(weekly, "E3"))
        End Using
    End Sub
End Class
