Imports Agent2009

' The login (frmLogin) against the main database's agent users and SecurityTable passwords. A
' login that passes goes on to the licence check, which refuses and Ends the program: the tests
' stop the job at that exit (ProgramRun.StopAtExit) and look at what the login did before it.
Public Class LoginTests
    Private Const Refusal As String = "The License Key / Company Name could not be validated!"

    ' A main database with security on: SUPERVISOR and the agent user JDOE have passwords.
    Private Shared Function Run() As ProgramRun
        Dim r As New ProgramRun()
        ProgramRun.Exec(r.MainConnect(), "INSERT INTO WebUsers (EmployeeID, Misc1) VALUES ('JDOE', 'AG09E')")
        ProgramRun.Exec(r.MainConnect(), "INSERT INTO Company (CoName) VALUES ('Test Co')")
        ProgramRun.Exec(r.MainConnect(), "INSERT INTO SecurityTable (ModuleID, EmployeeID, Settings) VALUES (0, 'SUPERVISOR', ?)", DoEncrypt("boss") & "|1|1|1|")
        ProgramRun.Exec(r.MainConnect(), "INSERT INTO SecurityTable (ModuleID, EmployeeID, Settings) VALUES (0, 'JDOE', ?)", DoEncrypt("pw") & "|1|1|1|")
        gs_ProdCode = "AG09E"
        Return r
    End Function

    Private Shared Function LogIn(ByVal user As String, ByVal password As String, Optional ByVal remember As Boolean = False) As frmLogin
        Dim f As New frmLogin
        f.Show()
        f.txtUserID.Text = user
        f.txtPwd.Text = password
        f.chkremember.Checked = remember
        f.cmdok.PerformClick()
        Return f
    End Function

    Private Shared Function LoggedOn(ByVal r As ProgramRun, ByVal user As String) As Integer
        Return CInt(ProgramRun.Scalar(r.MainConnect(), "SELECT COUNT(*) FROM BQUsers WHERE EmployeeID = ? AND Misc1 = 'AG09E'", user))
    End Function

    ' The agent user logs in at the start with "remember password": the session is logged in
    ' BQUsers, the password kept, and the licence check refuses. The next start logs in by itself.
    <Fact>
    Public Sub AgentUserLogsOnIsRememberedAndTheLicenceRefuses()
        Using r As ProgramRun = Run()
            Using r.StopAtExit()
                Assert.True(LogIn("JDOE", "pw", remember:=True).gb_success)
                Assert.Equal(1, LoggedOn(r, "JDOE"))
                Assert.Equal("JDOE", gf_GetRegSetting("UserID", ""))
                Assert.Equal("1", gf_GetRegSetting("CHKPWD", ""))
                Assert.Equal("pw", DoDecrypt(gf_GetRegSetting("UserPWD", "")))
                Assert.Contains(r.Dialogs.Messages, Function(m) m.StartsWith(Refusal))
            End Using
            Using r.StopAtExit()
                Dim again As New frmLogin
                again.Show()
                Assert.True(again.gb_success)
                Assert.Equal(2, r.Dialogs.Messages.Where(Function(m) m.StartsWith(Refusal)).Count())
            End Using
        End Using
    End Sub

    ' SUPERVISOR needs no agent-user row, only his SecurityTable password.
    <Fact>
    Public Sub SupervisorLogsOnWithHisPassword()
        Using r As ProgramRun = Run()
            Using r.StopAtExit()
                Assert.True(LogIn("SUPERVISOR", "boss").gb_success)
                Assert.Equal(1, LoggedOn(r, "SUPERVISOR"))
                Assert.Equal("", gf_GetRegSetting("UserPWD", ""))
            End Using
        End Using
    End Sub

    ' What the login refuses, each with its message and no session: no user, a user who is no
    ' agent user, and a wrong password.
    <Fact>
    Public Sub LoginRefusesEmptyUnknownUserAndWrongPassword()
        Using r As ProgramRun = Run()
            gb_ClickedFromLoginMenu = True
            Try
                Assert.False(LogIn("", "").gb_success)
                Assert.Equal("Please provide UserID!", r.Dialogs.Messages.Last())
                Assert.False(LogIn("NOBODY", "pw").gb_success)
                Assert.StartsWith("Login is denied to this user.", r.Dialogs.Messages.Last())
                Assert.False(LogIn("JDOE", "wrong").gb_success)
                Assert.Equal("The password does not match the User ID.", r.Dialogs.Messages.Last())
                Assert.False(LogIn("SUPERVISOR", "pw").gb_success)
                Assert.Equal("The password does not match the User ID.", r.Dialogs.Messages.Last())
                Assert.Equal(0, CInt(ProgramRun.Scalar(r.MainConnect(), "SELECT COUNT(*) FROM BQUsers")))
            Finally
                gb_ClickedFromLoginMenu = False
            End Try
        End Using
    End Sub
End Class
