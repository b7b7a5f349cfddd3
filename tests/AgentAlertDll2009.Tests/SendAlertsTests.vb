Imports AgentAlertDll2009

' Job 23: clsBQAlert.SendAlerts as 001's fp_SendAlterts and the window's Run call it.
Public Class SendAlertsTests

    <Fact>
    Public Sub ActiveAlertsAreMailedShownAndCounted()
        Using run As New AlertRun()
            run.LoadTypes()
            AlertRun.Exec(run.MainConnect(), "INSERT INTO Employee (EmployeeID, EmpFName, EmpLName, Status) VALUES ('E1', 'Ann', 'Lee', 'Active')")
            ' The mail goes only to the other address, because E1 has no address of its own. With
            ' the defaults this alert also pops up on screen.
            Dim mailed As Integer = run.AddAlert(4, "AlertName", "No e-mail", "HasEmailAddressAlert", 1, "HasOtherEmailAlert", 1,
                                                 "OtherEmailAddresses", "office@example.com", "EmailSubject", "Missing addresses")
            ' An inactive alert is never run, so its SendCount stays null.
            Dim idle As Integer = run.AddAlert(4, "Active", 0)

            ' Runs every active alert once. Mail goes as .eml files into the pickup folder that
            ' AlertRun set in AGSTable.
            clsBQAlert.SendAlerts()
            Assert.Empty(run.Dialogs.Messages)

            Dim mail As String = Assert.Single(run.Mails())
            Assert.Contains("office@example.com", mail)
            Assert.Contains("Missing addresses", mail)
            ' A sent alert has its count raised from null to 1 and its last-sent date stamped
            ' today.
            Assert.Equal(1, CInt(run.Alert(mailed)("SendCount")))
            Assert.Equal(Date.Today, CDate(run.Alert(mailed)("LastAlertSentOn")).Date)
            Assert.True(IsDBNull(run.Alert(idle)("SendCount")))

            ' The pop-up: its name, More Info opens the matching rows, a drag on the title moves it, the close box ends it.
            Dim popup As frmAlertMsg = Assert.Single(run.AlertWindows())
            Assert.Equal("No e-mail", popup.lblAlertMessage.Text)
            Assert.Equal("E1", popup.UltraGrid1.Rows(0).Cells("Employee_ID").Value)
            ' More Info expands the pop-up to 368 pixels high to show the matching rows.
            AlertRun.Raise(popup.MoreInforLinkLabel, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(popup.MoreInforLinkLabel.Links(0)))
            Assert.Equal(368, popup.Height)
            Dim left As Integer = popup.Left
            ' Between the mouse-down and the mouse-move, both the screen cursor and the event's
            ' coordinates move 30 pixels right and 10 down. The pop-up's Left has to follow by the
            ' same 30.
            Cursor.Position = New Drawing.Point(100, 100)
            AlertRun.Raise(popup.UltraLabel1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Cursor.Position = New Drawing.Point(130, 110)
            AlertRun.Raise(popup.UltraLabel1, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 35, 15, 0))
            Assert.Equal(left + 30, popup.Left)
            ' The close label ends the pop-up, so no alert window stays open.
            AlertRun.Raise(popup.lblClose, "OnClick", EventArgs.Empty)
            Assert.Empty(run.AlertWindows())
        End Using
    End Sub

    ''' <summary>
    ''' Returns one grid column of the only pop-up as text. Assert.Single fails when no pop-up is
    ''' open or more than one is.
    ''' </summary>
    Private Shared Function Shown(ByVal run As AlertRun, ByVal column As String) As String()
        Dim popup As frmAlertMsg = Assert.Single(run.AlertWindows())
        Return popup.UltraGrid1.Rows.Cast(Of Infragistics.Win.UltraWinGrid.UltraGridRow)().Select(Function(r) CStr(r.Cells(column).Value)).ToArray()
    End Function

    ''' <summary>
    ''' The OleDb "?" parameters bind by position: id, email, vacation. Passing DBNull.Value gives
    ''' an employee with no address.
    ''' </summary>
    Private Shared Sub AddEmployee(ByVal run As AlertRun, ByVal id As String, ByVal email As Object, Optional ByVal vacation As Double = 0)
        AlertRun.Exec(run.MainConnect(), "INSERT INTO Employee (EmployeeID, EmpFName, EmpLName, EmpEmail, Status, EmpVac) VALUES (?, 'Ann', 'Lee', ?, 'Active', ?)", id, email, vacation)
    End Sub

    ' The comparison value (a decimal comma read as a point) picks the rows; an alert matching none
    ' raises nothing and keeps its count.
    <Fact>
    Public Sub ComparisonValueSelectsTheRows()
        Using run As New AlertRun()
            run.LoadTypes()
            AddEmployee(run, "E1", "e1@example.com", 12)
            AddEmployee(run, "E2", "e2@example.com", 4)
            ' "5,5" is taken as 5.5. E2's 4 days pass "< 5.5" and E1's 12 do not.
            run.AddAlert(6, "CompFieldOperator", "<", "CompValue", "5,5")
            ' "> 100" matches no one, so this alert opens no second pop-up and its count stays
            ' null.
            Dim none As Integer = run.AddAlert(6, "CompFieldOperator", ">", "CompValue", "100")
            clsBQAlert.SendAlerts()
            Assert.Equal({"E2"}, Shown(run, "Employee_ID"))
            Assert.True(IsDBNull(run.Alert(none)("SendCount")))
        End Using
    End Sub

    ' A date range goes into WHERE, a filter marked as a HAVING filter into HAVING.
    <Fact>
    Public Sub DateAndHavingFiltersNarrowTheRows()
        Using run As New AlertRun()
            run.LoadTypes()
            ' Two P1 entries fall in January 2026 and June 2025, and one P2 entry in January 2026,
            ' giving 12 hours in all.
            For Each e As Object() In {New Object() {"P1", #1/10/2026#, 3}, New Object() {"P1", #6/1/2025#, 5}, New Object() {"P2", #1/12/2026#, 4}}
                AlertRun.Exec(run.MainConnect(), "INSERT INTO TimeEntry (EmployeeID, ProjectID, TEDate, TEHours) VALUES ('E1', ?, ?, ?)", e(0), e(1), e(2))
            Next
            ' The January 2026 range drops the June 2025 entry. The P1-to-P1 filter drops P2,
            ' leaving P1 with 3 hours instead of 8 or 12.
            run.AddAlert(2, "CompFieldOperator", ">", "CompValue", "0", "DateOn", 1, "DateFrom", #1/1/2026#, "DateTo", #1/31/2026#,
                         "FilterOn2", 1, "Filter2a", "P1", "Filter2b", "P1")
            clsBQAlert.SendAlerts()
            Assert.Equal({"P1"}, Shown(run, "Project_ID"))
            Assert.Equal(3.0, CDbl(Assert.Single(run.AlertWindows()).UltraGrid1.Rows(0).Cells("Total_Hours").Value))
        End Using
    End Sub

    ' An alert already sent MaxMessages times today waits; one sent fewer times, or last sent on an
    ' earlier day, goes out and its count goes on (or starts again).
    <Fact>
    Public Sub DailyLimitHoldsBackAlertsSentEnoughToday()
        Using run As New AlertRun()
            run.LoadTypes()
            AddEmployee(run, "E1", DBNull.Value)
            ' Already sent 2 of 2 times today, so it is held back and its count stays 2.
            Dim full As Integer = run.AddAlert(4, "IgnoreLastScanDate", 0, "LastAlertSentOn", Date.Today, "SendCount", 2, "MaxMessages", 2)
            ' Sent 1 of 2 times today, so it goes out: its count becomes 2 and it makes the only
            ' mail, with no pop-up.
            Dim more As Integer = run.AddAlert(4, "IgnoreLastScanDate", 0, "LastAlertSentOn", Date.Today, "SendCount", 1, "MaxMessages", 2, "HasOnScreenAlert", 0,
                                               "HasEmailAddressAlert", 1, "HasOtherEmailAlert", 1, "OtherEmailAddresses", "a@example.com")
            ' Last sent yesterday, so its count of 5 starts again at 1. This alert makes the only
            ' pop-up.
            Dim newDay As Integer = run.AddAlert(4, "IgnoreLastScanDate", 0, "LastAlertSentOn", Date.Today.AddDays(-1), "SendCount", 5, "MaxMessages", 2)
            clsBQAlert.SendAlerts()
            Assert.Equal({2, 2, 1}, {full, more, newDay}.Select(Function(id) CInt(run.Alert(id)("SendCount"))).ToArray())
            Assert.Single(run.Mails())
            Assert.Single(run.AlertWindows())
        End Using
    End Sub

    ' One mail goes to the client group's clients, the employee and vendor groups' employees and the
    ' other addresses; with no on-screen alert nothing pops up.
    <Fact>
    Public Sub RecipientsComeFromGroupsAndOtherAddresses()
        Using run As New AlertRun()
            run.LoadTypes()
            ' E1, with no address, gives type 4 a row to report, as E1 was listed in the first
            ' test.
            AddEmployee(run, "E1", DBNull.Value)
            AddEmployee(run, "E2", "staff@example.com")
            AddEmployee(run, "V1", "vendor@example.com")
            ' The client group reaches C1's address. Both the employee group and the vendor group
            ' are read from EmployeeGroupDetail.
            AlertRun.Exec(run.MainConnect(), "INSERT INTO Client (ClientID, ClientEmail, Status) VALUES ('C1', 'client@example.com', 'Active')")
            AlertRun.Exec(run.MainConnect(), "INSERT INTO ClientGroupDetail (CGID, ClientID) VALUES ('CG1', 'C1')")
            AlertRun.Exec(run.MainConnect(), "INSERT INTO EmployeeGroupDetail (EGID, EmployeeID) VALUES ('EG1', 'E2')")
            AlertRun.Exec(run.MainConnect(), "INSERT INTO EmployeeGroupDetail (EGID, EmployeeID) VALUES ('VG1', 'V1')")
            run.AddAlert(4, "HasOnScreenAlert", 0, "HasEmailAddressAlert", 1, "HasCGAlert", 1, "CGID", "CG1", "HasEGAlert", 1, "EGID", "EG1",
                         "HasVGAlert", 1, "VGID", "VG1", "HasOtherEmailAlert", 1, "OtherEmailAddresses", "office@example.com")
            clsBQAlert.SendAlerts()
            ' All four recipients share one mail.
            Dim mail As String = Assert.Single(run.Mails())
            For Each address As String In {"client@example.com", "staff@example.com", "vendor@example.com", "office@example.com"}
                Assert.Contains(address, mail)
            Next
            Assert.Empty(run.AlertWindows())
        End Using
    End Sub

    ' By MAPI each recipient gets a message of its own.
    <Fact>
    Public Sub MapiSendsOneMessagePerRecipient()
        Using run As New AlertRun()
            run.LoadTypes()
            AddEmployee(run, "E1", DBNull.Value)
            ' Overrides AlertRun's SMTP choice. The MAPI path writes into the pickup folder named
            ' by AGENT_MAPI_PICKUP.
            clsBQAlert.pUseForEmail = "MAPI"
            ' The comma-separated list gives two recipients, and so two messages that both carry
            ' the subject.
            run.AddAlert(4, "HasOnScreenAlert", 0, "HasEmailAddressAlert", 1, "HasOtherEmailAlert", 1, "OtherEmailAddresses", "a@example.com,b@example.com",
                         "EmailSubject", "Check")
            clsBQAlert.SendAlerts()
            Assert.Equal(2, run.Mails().Count(Function(m) m.Contains("Check")))
        End Using
    End Sub

    ' An on-screen-only alert pops up and mails nothing; an alert with neither is passed over.
    <Fact>
    Public Sub OnScreenOnlyShowsWithoutMail()
        Using run As New AlertRun()
            run.LoadTypes()
            AddEmployee(run, "E1", DBNull.Value)
            ' On-screen is on by default and HasEmailAddressAlert is off, so the other address
            ' alone mails nothing.
            run.AddAlert(4, "AlertName", "Screen", "HasOtherEmailAlert", 1, "OtherEmailAddresses", "a@example.com")
            ' With both on-screen and mail off, the alert is not counted.
            Dim neither As Integer = run.AddAlert(4, "HasOnScreenAlert", 0)
            clsBQAlert.SendAlerts()
            Assert.Equal("Screen", Assert.Single(run.AlertWindows()).lblAlertMessage.Text)
            Assert.Empty(run.Mails())
            Assert.True(IsDBNull(run.Alert(neither)("SendCount")))
        End Using
    End Sub

    ' An alert whose formula the database refuses raises nothing; the alerts after it still run.
    <Fact>
    Public Sub FailingFormulaDoesNotStopTheOthers()
        Using run As New AlertRun()
            run.LoadTypes()
            AddEmployee(run, "E1", DBNull.Value)
            ' A made-up type 99 whose formula names a table that does not exist, so the database
            ' refuses it.
            AlertRun.Exec(run.AlertConnect(), "INSERT INTO AlertBaseTable (AlertID, AlertDescription, SELECTFormula, UsesCompField) VALUES (99, 'Broken', 'SELECT Nothing FROM Nowhere', 0)")
            Dim broken As Integer = run.AddAlert(99)
            run.AddAlert(4, "AlertName", "Works")
            ' The broken alert comes first by ID, yet the one after it still pops up, and the
            ' broken one keeps a null count.
            clsBQAlert.SendAlerts()
            Assert.Equal("Works", Assert.Single(run.AlertWindows()).lblAlertMessage.Text)
            Assert.True(IsDBNull(run.Alert(broken)("SendCount")))
        End Using
    End Sub
End Class
