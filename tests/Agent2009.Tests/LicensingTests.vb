Imports Agent2009

Public Class LicensingTests
    ' Users and Licensing (menu, tray) opens the user-management console for the supervisor:
    ' at once while no supervisor password is set, then only with that password (any case).
    <Fact>
    Public Sub UserConsoleNeedsTheSupervisorPassword()
        Using run As New ProgramRun(), closer As New ModalCloser("frmUserManagment")
            Dim w As frmAgent = run.LoadMainWindow()
            gs_TempPassword = ""
            ProgramRun.Press(w, "mnuLicUsr")
            Assert.Single(closer.Closed)

            ProgramRun.Exec(run.MainConnect(), "INSERT INTO SecurityTable (ModuleID, EmployeeID, Settings) VALUES (0, 'SUPERVISOR', ?)", DoEncrypt("boss") & "|1")
            gs_TempPassword = "BOSS"
            ProgramRun.Press(w, "mnuLicUsr")
            Assert.Equal(2, closer.Closed.Count)
            gs_TempPassword = "wrong"
            w.MnuLicense.PerformClick()
            Assert.Equal(2, closer.Closed.Count)
            Assert.Contains("Please login as Supervisor!", run.Dialogs.Messages)
        End Using
    End Sub

    ' Registration (menu, label) needs a company name, then a licence, which the maker's check
    ' refuses here.
    <Fact>
    Public Sub RegistrationIsRefusedWithoutALicence()
        Using run As New ProgramRun()
            Dim w As frmAgent = run.LoadMainWindow()
            gs_CoName = ""
            ProgramRun.Press(w, "mnuRegistration")
            Assert.Contains(run.Dialogs.Messages, Function(m) m.StartsWith("You must first enter a company name info in your "))
            gs_CoName = "Acme"
            ProgramRun.CallHandler(w, "lblRegister_Click", w.lblRegister, EventArgs.Empty)
            Assert.Contains("Licensing cannot be validated! To Register product needs to be licensed first.", run.Dialogs.Messages)
        End Using
    End Sub
End Class
