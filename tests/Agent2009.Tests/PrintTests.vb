Imports Agent2009

' Job 11: print and preview a report now from the report screen (kPrint / kPreview → fp_Print2 →
' gp_PrintReportNET), with the selection formula the screen's filters build (ff_FilterStringNET).
Public Class PrintTests
    ' Filter 1 as a date range, filter 3 as a single value joined by And or Or.
    Private Shared Function Filtered(ByVal run As ProgramRun, ByVal main As frmAgent, ByVal useAnd As Boolean) As frmReports
        ' The report screen is opened on a report over TimeEntry's TEDate and EmployeeID.
        Dim f As frmReports = ReportTests.OpenReports(run, main, "table TimeEntry: TEDate, EmployeeID")
        f.chk1.Checked = True
        f.cmbField1.Text = "Time Entry Date"
        ' Filter 1 covers 2 to 31 January 2024, which appears in the formula as two Date(...)
        ' bounds.
        f.dateFrom1.Value = New Date(2024, 1, 2)
        f.dateTo1.Value = New Date(2024, 1, 31)
        f.chk3.Checked = True
        f.cmbField3.Text = "Employee ID"
        f.cmbFrom3.Text = "E1"
        ' Filter 3 with the same from and to value still produces a range, >= 'E1' AND <= 'E1'.
        f.cmbTo3.Text = "E1"
        f.opt3a.Checked = useAnd
        ' Exactly one of the two options is set, and it decides the word that joins the two filter
        ' groups.
        f.opt3o.Checked = Not useAnd
        Return f
    End Function

    <Theory>
    <InlineData(True, " AND ")>
    <InlineData(False, " OR ")>
    Public Sub PreviewShowsTheReportWithTheFilters(ByVal useAnd As Boolean, ByVal joiner As String)
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            Dim f As frmReports = Filtered(run, main, useAnd)
            ProgramRun.ClickTool(f, "TB", "kPreview")
            ' The preview opens exactly one Child viewer, and its first control's text holds the
            ' selection formula.
            Dim viewer As Child = Application.OpenForms.OfType(Of Child)().Single()
            Dim text As String = viewer.CrystalReportViewer1.Controls(0).Text
            Assert.Equal("Hours.rpt", viewer.Text)
            Assert.Contains("Selection formula: ({TimeEntry.TEDate} >= Date(2024, 1, 2) AND {TimeEntry.TEDate} <= Date(2024, 1, 31)) " &
                            joiner & "({Employee.EmployeeID} >= 'E1' AND {Employee.EmployeeID} <= 'E1')", text)
        End Using
    End Sub

    <Fact>
    Public Sub PrintSendsTheReportToThePrinter()
        Using run As New ProgramRun(), main As frmAgent = run.MainWindow()
            Dim f As frmReports = Filtered(run, main, True)
            ' The print dialog is modal, so a timer answers the first modal form that is not a
            ' message box with OK. The timer then stops, and message boxes are left to
            ' run.Dialogs.
            Dim answer As New Timer With {.Interval = 50, .Enabled = True}
            AddHandler answer.Tick, Sub()
                                        For Each d As Form In Application.OpenForms
                                            If d.Modal AndAlso d.GetType().Name <> "MessageBoxForm" Then answer.Stop() : d.DialogResult = DialogResult.OK : Exit For
                                        Next
                                    End Sub
            ProgramRun.ClickTool(f, "TB", "kPrint")
            answer.Dispose()
            ' run.Printed() returns what reached the printer, which is expected to name the report
            ' and carry the same formula as the preview.
            Dim printed As String = run.Printed()
            Assert.Contains("Report: Hours.rpt", printed)
            Assert.Contains("Selection formula: ({TimeEntry.TEDate} >= Date(2024, 1, 2)", printed)
        End Using
    End Sub
End Class
