Imports Agent2009

Public Class ExitTests
    ' Closing the window hides it to the tray; the tray's Restore shows it again.
    <Fact>
    Public Sub CloseHidesToTheTrayAndRestoreShowsIt()
        Using run As New ProgramRun()
            Dim w As frmAgent = run.LoadMainWindow()
            w.Close()
            Assert.False(w.IsDisposed)
            Assert.False(w.Visible)
            w.mpoprestore.PerformClick()
            Assert.True(w.Visible)
            Assert.Equal(FormWindowState.Normal, w.WindowState)
        End Using
    End Sub

    ' Exit asks first unless Skip Warning is set; "No" keeps the program, "Yes" closes it and
    ' saves the window and option settings.
    <Fact>
    Public Sub ExitAsksUnlessSkipWarningAndSavesTheSettings()
        Using run As New ProgramRun()
            Try
                Dim w As frmAgent = run.LoadMainWindow()
                w.chkSkipWarning.Checked = False
                run.Dialogs.Answer = DialogResult.No
                w.mpopexit.PerformClick()
                Assert.Contains(run.Dialogs.Messages, Function(m) m.StartsWith("Are you sure you want to exit "))
                Assert.False(w.IsDisposed)

                run.Dialogs.Answer = DialogResult.Yes
                w.txtNotifyMinutes.Text = "20"
                w.Left = 33
                ProgramRun.Press(w, "mnuExit")
                Assert.True(w.IsDisposed)
                Assert.Equal("20", ProgramRun.Scalar(gs_ConnectAgent, "SELECT ParamValue FROM AGSTable WHERE ParamName = 'NotifyMinutes'"))
                Assert.Equal("33", gf_GetRegSetting("AG100", "frmAgent", "Left", ""))

                ' Skip Warning set, with "run as service": no question; the service is not
                ' installed here, so there is nothing to start and nothing is said.
                ProgramRun.RenewConnections()
                w = run.LoadMainWindow()
                w.chkSkipWarning.Checked = True
                w.chkService.Checked = True
                run.Dialogs.Messages.Clear()
                ProgramRun.Press(w, "kExit")
                Assert.True(w.IsDisposed)
                Assert.Empty(run.Dialogs.Messages)
            Finally
                ProgramRun.ResetOptions()
            End Try
        End Using
    End Sub
End Class
