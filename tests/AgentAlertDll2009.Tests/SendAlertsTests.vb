Imports System.Reflection
Imports AgentAlertDll2009

' Job 23: clsBQAlert.SendAlerts as 001's fp_SendAlterts and the window's Run call it.
Public Class SendAlertsTests

    ' Raises a control's own event as the mouse or a click does.
    Private Shared Sub Raise(ByVal c As Control, ByVal handler As String, ByVal e As EventArgs)
        c.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    <Fact>
    Public Sub ActiveAlertsAreMailedShownAndCounted()
        Using run As New AlertRun()
            run.LoadTypes()
            AlertRun.Exec(run.MainConnect(), "INSERT INTO Employee (EmployeeID, EmpFName, EmpLName, Status) VALUES ('E1', 'Ann', 'Lee', 'Active')")
            Dim mailed As Integer = run.AddAlert(4, "AlertName", "No e-mail", "HasEmailAddressAlert", 1, "HasOtherEmailAlert", 1,
                                                 "OtherEmailAddresses", "office@example.com", "EmailSubject", "Missing addresses")
            Dim idle As Integer = run.AddAlert(4, "Active", 0)

            clsBQAlert.SendAlerts()
            Assert.Empty(run.Dialogs.Messages)

            Dim mail As String = Assert.Single(run.Mails())
            Assert.Contains("office@example.com", mail)
            Assert.Contains("Missing addresses", mail)
            Assert.Equal(1, CInt(run.Alert(mailed)("SendCount")))
            Assert.Equal(Date.Today, CDate(run.Alert(mailed)("LastAlertSentOn")).Date)
            Assert.True(IsDBNull(run.Alert(idle)("SendCount")))

            ' The pop-up: its name, More Info opens the matching rows, a drag on the title moves it, the close box ends it.
            Dim popup As frmAlertMsg = Assert.Single(run.AlertWindows())
            Assert.Equal("No e-mail", popup.lblAlertMessage.Text)
            Assert.Equal("E1", popup.UltraGrid1.Rows(0).Cells("Employee_ID").Value)
            Raise(popup.MoreInforLinkLabel, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(popup.MoreInforLinkLabel.Links(0)))
            Assert.Equal(368, popup.Height)
            Dim left As Integer = popup.Left
            Cursor.Position = New Drawing.Point(100, 100)
            Raise(popup.UltraLabel1, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Cursor.Position = New Drawing.Point(130, 110)
            Raise(popup.UltraLabel1, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 35, 15, 0))
            Assert.Equal(left + 30, popup.Left)
            Raise(popup.lblClose, "OnClick", EventArgs.Empty)
            Assert.Empty(run.AlertWindows())
        End Using
    End Sub
End Class
