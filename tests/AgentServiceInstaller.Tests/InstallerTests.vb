Public Class InstallerTests
    ' Job 28: installutil installs the service found in the given file, then uninstalls it.
    <Fact>
    Public Sub InstallsAndUninstallsTheService()
        Dim service As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AgentService.exe")
        Assert.True(AgentServiceInstaller.mdlMain.InstallService("install", service))
        Assert.True(AgentServiceInstaller.mdlMain.InstallService("uninstall", service))
    End Sub

End Class
