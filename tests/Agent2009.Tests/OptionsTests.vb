Imports Agent2009

''' <summary>
''' Sets Application Info options on the main window and checks what the load reads back. Click
''' flips a check box and then calls its named handler, because setting Checked in code does not
''' raise Click. Handlers that react to Click therefore run only through Click or CallHandler. The
''' first test saves through kExit and reloads. The second shows the service and startup options
''' excluding each other, and shows the service choice surviving a load without an exit.
''' ResetOptions in each Finally keeps stored options from reaching other tests.
''' </summary>
Public Class OptionsTests
    Private Shared Sub Click(ByVal w As frmAgent, ByVal box As CheckBox, ByVal handler As String)
        box.Checked = Not box.Checked
        ProgramRun.CallHandler(w, handler, box, EventArgs.Empty)
    End Sub

    ' The Application Info options, saved as the code saves them (on change and on exit), come
    ' back on the next load.
    <Fact>
    Public Sub OptionsAreSavedAndReadBackOnTheNextLoad()
        Using run As New ProgramRun()
            Try
                Dim w As frmAgent = run.LoadMainWindow()
                w.txtNotifyMinutes.Text = "15"
                w.txtTCMaxEmail.Text = "7"
                w.chkCC.Checked = True
                Click(w, w.chkRun, "chkRun_Click")
                ' 7.5 hours after midnight is 7:30, the time of day checked after reload.
                w.dtpRunAt.Value = Today.AddHours(7.5)
                w.chkStartup.Checked = True
                w.chkAutoUpdate.Checked = True
                w.chkAutoUpdateLoc.Checked = True
                w.txtAutoUpdatefolder.Text = run.Folder
                w.optUseMAPI.Checked = True
                ProgramRun.CallHandler(w, "optUseMAPI_Click", w.optUseMAPI, EventArgs.Empty)
                ' Skip Warning lets kExit close without asking, and that exit is where the options
                ' are saved.
                w.chkSkipWarning.Checked = True
                ProgramRun.Press(w, "kExit")
                Assert.True(w.IsDisposed)
                ProgramRun.RenewConnections()

                ' gb_RunAt is cleared so the later assert proves the load itself set it again.
                gb_RunAt = False
                w = run.LoadMainWindow()
                Assert.Equal("15", w.txtNotifyMinutes.Text)
                Assert.Equal("7", w.txtTCMaxEmail.Text)
                Assert.True(w.chkSendAutoEmail.Checked AndAlso w.chkCC.Checked AndAlso w.chkRun.Checked AndAlso gb_RunAt)
                Assert.Equal(New TimeSpan(7, 30, 0), w.dtpRunAt.Value.TimeOfDay)
                Assert.True(w.chkStartup.Checked AndAlso w.chkSkipWarning.Checked AndAlso w.chkAutoUpdate.Checked AndAlso w.chkAutoUpdateLoc.Checked)
                Assert.Equal(run.Folder, w.txtAutoUpdatefolder.Text)
                Assert.True(w.optUseMAPI.Checked)
                Assert.Equal("MAPI", gs_EmailUsing)
                Assert.False(w.chkService.Checked)
            Finally
                ProgramRun.ResetOptions()
            End Try
        End Using
    End Sub

    ' Running as a service and starting with the system exclude each other; the service choice is
    ' saved at once and read back; CC manager needs automatic sending.
    <Fact>
    Public Sub ServiceAndStartupExcludeEachOther()
        Using run As New ProgramRun()
            Try
                Dim w As frmAgent = run.LoadMainWindow()
                w.chkStartup.Checked = True
                Click(w, w.chkService, "chkService_Click")
                Assert.Contains(run.Dialogs.Messages, Function(m) m.StartsWith("You opted to run Agent as a service."))
                Assert.False(w.chkStartup.Checked)
                ' Setting Checked alone triggers this refusal, so the startup rule runs on a
                ' change of state rather than on a click.
                w.chkStartup.Checked = True
                Assert.Contains(run.Dialogs.Messages, Function(m) m.Contains(" service simultaneously."))
                Assert.False(w.chkStartup.Checked)
                w.chkCC.Checked = True
                ' Turning automatic sending off is expected to clear CC as well.
                w.chkSendAutoEmail.Checked = False
                Assert.False(w.chkCC.Checked)
                ' The window is disposed rather than exited, so anything read back on the next
                ' load was saved when the box was clicked.
                w.Dispose()

                w = run.LoadMainWindow()
                Assert.True(w.chkService.Checked)
                Assert.False(w.chkStartup.Checked)
                Click(w, w.chkService, "chkService_Click")
                ' Clicking the service box again turns it off, and "0" is written to RunAsService.
                Assert.Equal("0", gf_GetRegSetting("RunAsService"))
            Finally
                ProgramRun.ResetOptions()
            End Try
        End Using
    End Sub
End Class
