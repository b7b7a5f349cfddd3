Public Class StartTests
    ' The program's own DDL makes the Agent database the start opens.
    <Fact>
    Public Sub AgentDatabaseHasTheProgramsTables()
        Using run As New ProgramRun()
            Assert.True(CheckAgentDB(gs_ConnectAgent))
        End Using
    End Sub
End Class
