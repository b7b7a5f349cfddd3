Public Class InstallerTests
    ' Job 28: installutil reports failure for a service file that is not there, and the
    ' installer turns that exit code into False.
    <Fact>
    Public Sub InstallOfAMissingServiceFails()
        Dim missing As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"), "AgentService.exe")
        Assert.False(AgentServiceInstaller.mdlMain.InstallService("install", missing))
    End Sub
End Class
