Imports Agent2009

''' <summary>
''' Seeds one employee with balances and four hour rows. It then reads the Employee Hours totals
''' twice: once with the date filter off, and once with a seven-day window that holds only the two
''' recent rows.
''' </summary>
Public Class HoursTests
    ' Job 9: the Employee Hours tab totals the picked employee's hours from the main database; with
    ' the date filter on, Refresh totals only the chosen dates.
    <Fact>
    Public Sub RefreshTotalsHoursForChosenDates()
        Using run As New ProgramRun()
            run.AddEmployee("E1", "e1@example.com")
            ' The vacation and sick balances are 80 and 40. The vacation balance shown is 80 minus
            ' the non-billable "GEN:VAC" hours counted.
            ProgramRun.Exec(run.MainConnect(), "UPDATE Employee SET EmpVac = 80, EmpSick = 40 WHERE EmployeeID = 'E1'")
            run.AddHours("E1", Today.AddDays(-3), 6)
            run.AddHours("E1", Today.AddDays(-2), 2, "GEN:VAC", False)
            run.AddHours("E1", Today.AddDays(-20), 5)
            run.AddHours("E1", Today.AddDays(-20), 8, "GEN:VAC", False)
            Dim f As frmAgent = run.TimeCardWindow()
            ProgramRun.ClickExplorer(f.epbMain, "View Employee Hours")
            f.chkDateFilter.Checked = False
            ProgramRun.Pick(f.cmbEmp, "E1")
            ' Unfiltered: billable 6+5=11, non-billable 2+8=10, so 11/21 is 52 % and 10/21 is 48
            ' %. Available vacation is 80-10=70.
            Assert.Equal({"11", "10", "52", "48", "70"}, {f.txtBillHrs.Text, f.txtNBTime.Text, f.txtpBillHrs.Text, f.txtpNBTime.Text, f.txtAVac.Text})
            f.datefrom.Value = Today.AddDays(-7)
            f.dateto.Value = Today.AddDays(-1)
            f.chkDateFilter.Checked = True
            ProgramRun.ClickTool(f, "kRefresh")
            ' Filtered: only 6 billable and 2 non-billable remain, giving 75 % and 25 %. Vacation
            ' is 80-2=78 and sick stays at 40.
            Assert.Equal({"6", "2", "75", "25", "78", "40"}, {f.txtBillHrs.Text, f.txtNBTime.Text, f.txtpBillHrs.Text, f.txtpNBTime.Text, f.txtAVac.Text, f.txtASic.Text})
            Assert.Equal("6", f.lblUnBilledHrs.Text)
            Assert.Empty(run.Dialogs.Messages)
        End Using
    End Sub
End Class
