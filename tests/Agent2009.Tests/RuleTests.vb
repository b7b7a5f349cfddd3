Imports Agent2009

Public Class RuleTests
    Private Shared Function Rule(ByVal id As String, ByVal column As String) As Object
        ' Reads one column of the employee's row in the Agent table; the column name is pasted
        ' into the SQL text, while the employee ID is passed as a query parameter.
        Return ProgramRun.Scalar(gs_ConnectAgent, "SELECT " & column & " FROM Agent WHERE EmployeeID = ?", id)
    End Function

    ' Job 5: on the Time Card tab an employee is picked, the rule edited and saved into the
    ' employee's Agent row (a new row first, the same row after).
    <Fact>
    Public Sub SaveWritesThePickedEmployeesRule()
        Using run As New ProgramRun()
            run.AddEmployee("E1", "e1@example.com")
            run.AddEmployee("E2", "e2@example.com")
            ' The Time Card window is opened first, and the "Monitor Time Card" explorer entry is
            ' clicked before the employee is picked, so the rule fields belong to that page.
            Dim f As frmAgent = run.TimeCardWindow()
            ProgramRun.ClickExplorer(f.epbMain, "Monitor Time Card")
            ProgramRun.Pick(f.cmbEmp, "E2")
            f.chkEmpID.Checked = True
            ' Weekly is never ticked here but is unticked later, so it starts checked; with daily
            ' added, the saved Frequency is 3.
            f.chkDaily.Checked = True
            f.txtDailyGrace.Text = "4"
            f.chkDaySat.Checked = True
            f.txtSatHrs.Text = "2"
            ProgramRun.ClickTool(f, "kSave")
            ' Frequency codes as the asserts show them: daily and weekly together save 3, and
            ' daily alone (after weekly is cleared) saves 1.
            Assert.Equal(3, CInt(Rule("E2", "Frequency")))
            Assert.Equal(2.0, CDbl(Rule("E2", "HrsOnSat")))
            ' The checked employee-ID box is stored as 1 in chkEmployee.
            Assert.Equal(1, CInt(Rule("E2", "chkEmployee")))
            f.chkWeekly.Checked = False
            f.txtDailyGrace.Text = "6"
            ProgramRun.ClickTool(f, "kSave")
            ' One row after the second save shows that saving the same employee updates the row
            ' instead of inserting another.
            Assert.Equal(1, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT Count(*) FROM Agent")))
            Assert.Equal(1, CInt(Rule("E2", "Frequency")))
            Assert.Equal(6.0, CDbl(Rule("E2", "DailyGrace")))
            ' Switching to E1 and back to E2 reloads the form from the database, so the text box
            ' and check box below show what was stored, not what was typed.
            ProgramRun.Pick(f.cmbEmp, "E1")
            ProgramRun.Pick(f.cmbEmp, "E2")
            Assert.Equal("6", f.txtDailyGrace.Text)
            Assert.False(f.chkWeekly.Checked)
            ' One success message per save, so exactly two.
            Assert.Equal(2, run.Dialogs.Messages.Where(Function(m) m = "Data Update was successful.").Count())
        End Using
    End Sub

    ' A rule without a frequency or without a working day is refused and not saved.
    <Fact>
    Public Sub SaveRefusesRuleWithoutFrequencyOrDays()
        Using run As New ProgramRun()
            run.AddEmployee("E1", "e1@example.com")
            Dim f As frmAgent = run.TimeCardWindow()
            ProgramRun.ClickExplorer(f.epbMain, "Monitor Time Card")
            ProgramRun.Pick(f.cmbEmp, "E1")
            ' Daily was never ticked in this test, so clearing weekly leaves no frequency at all.
            f.chkWeekly.Checked = False
            ProgramRun.ClickTool(f, "kSave")
            f.chkWeekly.Checked = True
            ' With a frequency restored, all seven working days are cleared to hit the second
            ' refusal.
            For Each day As CheckBox In {f.chkDaySun, f.chkDayMon, f.chkDayTue, f.chkDayWed, f.chkDayThur, f.chkDayFri, f.chkDaySat}
                day.Checked = False
            Next
            ProgramRun.ClickTool(f, "kSave")
            ' Exactly these two messages, in this order, one per refused save; the zero count then
            ' shows neither save wrote a row.
            Assert.Equal({"You have not selected a frequency for Time Card Check!", "Please select days for Time Card Check!"}, run.Dialogs.Messages)
            Assert.Equal(0, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT Count(*) FROM Agent")))
        End Using
    End Sub

    ' Opens the bulk rules window from the toolbar (Save As) and works in it.
    Private Shared Sub InRulesWindow(ByVal run As ProgramRun, ByVal work As Action(Of frmEmpRules))
        ' The rules window is reached through the Time Card window's Save As tool.
        Dim f As frmAgent = run.TimeCardWindow()
        ' FormAnswer acts on the first window that is a frmEmpRules, runs the test's work in it
        ' and closes it so the click returns.
        Using answer As New FormAnswer(Function(w) TypeOf w Is frmEmpRules,
                                       Sub(w)
                                           work(CType(w, frmEmpRules))
                                           w.Close()
                                       End Sub)
            ProgramRun.ClickTool(f, "kSaveAs")
            ' Without this, a window that never opened would skip the work without any error.
            Assert.True(answer.Shown)
        End Using
    End Sub

    ' Job 6: one employee's rule is copied to another employee, and to every member of a group.
    <Fact>
    Public Sub SaveAsCopiesRuleToEmployeeAndGroup()
        Using run As New ProgramRun()
            For Each id As String In {"E1", "E2", "E3", "E4"}
                run.AddEmployee(id, id & "@example.com")
            Next
            ' Source rule: frequency 3, daily grace 5, 7 hours a day, and Sunday off, which the
            ' asserts read back as wdSunday 0 and HrsOnMon 7.
            run.AddRule("E1", 3, 5, 7, DayOfWeek.Sunday)
            ' E3 already has a different rule, so the group copy must overwrite it.
            run.AddRule("E3", 2, 0, 8)
            ' Group G1 holds E3 and E4, added to the main database rather than the Agent database.
            ProgramRun.Exec(run.MainConnect(), "INSERT INTO EmployeeGroupDetail (EGID, EmployeeID) VALUES ('G1', 'E3'), ('G1', 'E4')")
            InRulesWindow(run, Sub(w)
                                   w.optBQEmp.Checked = True
                                   w.ApplyEmp.Checked = True
                                   ProgramRun.Pick(w.cmbAPEmp, "E1")
                                   ProgramRun.Pick(w.cmbBQEmp, "E2")
                                   ProgramRun.ClickTool(w, "kApply")
                                   ' The source stays E1 and ApplyEmp stays checked; only the
                                   ' target switches to the group.
                                   w.optBQGroup.Checked = True
                                   ProgramRun.Pick(w.cmbBQEmpGp, "G1")
                                   ProgramRun.ClickTool(w, "kApply")
                               End Sub)
            For Each id As String In {"E2", "E3", "E4"}
                Assert.Equal(3, CInt(Rule(id, "Frequency")))
                Assert.Equal(5.0, CDbl(Rule(id, "DailyGrace")))
                Assert.Equal(0, CInt(Rule(id, "wdSunday")))
                Assert.Equal(7.0, CDbl(Rule(id, "HrsOnMon")))
            Next
            ' Four rows (E1 to E4) show that E3's rule was replaced, not duplicated, and that E4
            ' got a new row.
            Assert.Equal(4, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT Count(*) FROM Agent")))
        End Using
    End Sub

    ' Job 6: rules are deleted for one employee and for every member of a group, once confirmed.
    <Fact>
    Public Sub SaveAsDeletesRulesOfEmployeeAndGroup()
        Using run As New ProgramRun()
            For Each id As String In {"E1", "E2", "E3", "E4"}
                run.AddEmployee(id, id & "@example.com")
                ' Every employee starts with a rule, so any row left over is one the deletes did
                ' not touch.
                run.AddRule(id, 1, 0, 8)
            Next
            ProgramRun.Exec(run.MainConnect(), "INSERT INTO EmployeeGroupDetail (EGID, EmployeeID) VALUES ('G1', 'E3'), ('G1', 'E4')")
            ' Yes answers each deletion prompt, and the delete goes ahead only once it is
            ' confirmed.
            run.Dialogs.Answer = DialogResult.Yes
            InRulesWindow(run, Sub(w)
                                   w.optDelEmp.Checked = True
                                   ProgramRun.Pick(w.cmbAPEmpDel, "E1")
                                   ProgramRun.ClickTool(w, "kApply")
                                   w.optDelGroup.Checked = True
                                   ProgramRun.Pick(w.cmbAPEmpDelGp, "G1")
                                   ProgramRun.ClickTool(w, "kApply")
                               End Sub)
            ' E1 was deleted by itself and E3 and E4 through G1, so only E2 remains.
            Assert.Equal("E2", ProgramRun.Scalar(gs_ConnectAgent, "SELECT EmployeeID FROM Agent"))
            Assert.Equal(1, CInt(ProgramRun.Scalar(gs_ConnectAgent, "SELECT Count(*) FROM Agent")))
        End Using
    End Sub
End Class
