Imports Agent2009

''' <summary>
''' Checks the e-mail settings form against the agent database. One test fills the form, applies it,
''' then opens a fresh instance to see the values come back. The other feeds the form bad input and
''' checks that nothing was stored. Stored reads a parameter's persisted value straight from
''' AGSTable, so the asserts look at storage rather than at the form's controls. Message box texts
''' are collected in run.Dialogs.
''' </summary>
Public Class EmailSettingsTests
    Private Shared Function Stored(ByVal name As String) As Object
        ' A missing parameter row comes back as Nothing, which the second test relies on for
        ' SMTPServer.
        Return ProgramRun.Scalar(gs_ConnectAgent, "SELECT ParamValue FROM AGSTable WHERE ParamName = ?", name)
    End Function

    ' The main window's SMTP button opens the settings; Apply stores them (the password
    ' encrypted) and the next Load shows them again.
    <Fact>
    Public Sub ApplyStoresTheSettingsAndLoadShowsThemAgain()
        ' ModalCloser records and closes frmEmailSettings when it opens modally, so the button
        ' click returns instead of blocking the test.
        Using run As New ProgramRun(), closer As New ModalCloser("frmEmailSettings")
            Dim w As frmAgent = run.LoadMainWindow()
            w.ssTabAP1.SelectedTab = w.ssTabAP1.Tabs("Application Info")
            w.cmdSMTPSettings.PerformClick()
            Assert.Equal({"frmEmailSettings"}, closer.Closed)

            ' The settings are typed into a new non-modal instance because the modal one was
            ' closed as soon as it opened.
            Dim f As New frmEmailSettings()
            f.Show()
            f.txtSMTPServer.Text = "mail.example.com"
            f.txtSMTPPort.Text = "587"
            f.TxtEmailFrom.Text = "agent@example.com"
            f.chkUseSMTPAuth.Checked = True
            f.txtUserName.Text = "agent"
            f.txtPassword.Text = "S3cret"
            f.cmbAuthentication.Text = "Basic"
            f.cmbDelivery.Text = "Specified Pickup Directory"
            f.txtDirName.Text = run.Pickup
            f.chkUseSSL.Checked = True
            f.cmdApplyEmailSet.PerformClick()
            Assert.Contains("Settings applied successfully!", run.Dialogs.Messages)
            ' The password is checked both ways: the stored value differs from the plain text, yet
            ' DoDecrypt turns it back into "S3cret".
            Assert.NotEqual("S3cret", Stored("UserPassword"))
            Assert.Equal("S3cret", DoDecrypt(Stored("UserPassword")))
            f.Close()

            ' A second new instance proves the values are read back from storage and not kept in
            ' the first form's controls.
            f = New frmEmailSettings()
            f.Show()
            Assert.Equal({"mail.example.com", "587", "agent@example.com", "agent", "S3cret", "Basic", "Specified Pickup Directory", run.Pickup},
                         {f.txtSMTPServer.Text, f.txtSMTPPort.Text, f.TxtEmailFrom.Text, f.txtUserName.Text, f.txtPassword.Text, f.cmbAuthentication.Text, f.cmbDelivery.Text, f.txtDirName.Text})
            Assert.True(f.chkUseSMTPAuth.Checked AndAlso f.chkUseSSL.Checked AndAlso f.txtDirName.Enabled)
        End Using
    End Sub

    ' Apply refuses a malformed sender address and a pickup delivery without a folder, storing
    ' nothing.
    <Fact>
    Public Sub ApplyRefusesABadSenderOrAMissingPickupFolder()
        Using run As New ProgramRun()
            Dim f As New frmEmailSettings()
            f.Show()
            f.txtSMTPServer.Text = "mail.example.com"
            ' "@example.com" has no part before the @, so the first Apply must stop at the address
            ' check.
            f.TxtEmailFrom.Text = "@example.com"
            f.cmdApplyEmailSet.PerformClick()
            Assert.Contains(run.Dialogs.Messages, Function(m) m.StartsWith("E-mail address must be valid e-mail address format."))
            f.TxtEmailFrom.Text = "agent@example.com"
            f.cmbDelivery.Text = "Specified Pickup Directory"
            ' The address is now valid, so the empty folder is the only fault left for the second
            ' Apply.
            f.txtDirName.Text = ""
            f.cmdApplyEmailSet.PerformClick()
            Assert.Contains(run.Dialogs.Messages, Function(m) m.StartsWith("You have Selected Email delivery method as Specified Pickup Directory"))
            ' Both Apply clicks were refused, so no SMTPServer row was ever written.
            Assert.Null(Stored("SMTPServer"))
        End Using
    End Sub
End Class
