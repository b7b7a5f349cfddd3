Imports Agent2009

' Updates from the update folder (the setting main reads into gs_AutoUpdateFolder): a notice
' file Agent2009Updates.txt, its values on every other line, and AgentUpdate.exe. The program is
' version 1.0.0.
Public Class UpdateTests
    Private Shared ReadOnly ProgramDir As String = Path.GetDirectoryName(GetType(frmAgent).Assembly.Location)

    Private Shared Sub Offer(ByVal run As ProgramRun, ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer)
        gs_AutoUpdateFolder = Path.Combine(run.Folder, "updates")
        Directory.CreateDirectory(gs_AutoUpdateFolder)
        Dim values As String() = {major, minor, build, "http://updates.example/AgentUpdate.exe", "0", "", "", "", "http://updates.example/notes.txt", "Faster checks", "", ""}
        File.WriteAllText(Path.Combine(gs_AutoUpdateFolder, "Agent2009Updates.txt"), String.Concat(values.Select(Function(v) "-" & vbCrLf & v & vbCrLf)))
        File.WriteAllText(Path.Combine(gs_AutoUpdateFolder, "AgentUpdate.exe"), "updater " & build)
    End Sub

    ' A newer version found at the start shows the notice, also when only its major number is higher.
    <Theory>
    <InlineData(1, 0, 7)>
    <InlineData(2, 0, 0)>
    Public Sub NewerVersionAtStartShowsTheNotice(ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer)
        Using run As New ProgramRun()
            Offer(run, major, minor, build)
            gp_GetUpdates(True)
            Dim notice As frmUpdate = Application.OpenForms.OfType(Of frmUpdate)().Single()
            Assert.Contains(major & "." & minor & "." & build, notice.txtMessage.Text)
            Assert.Contains("Faster checks", notice.txtMessage.Text)
            Assert.Equal("http://updates.example/notes.txt", notice.lblLink.Tag)
        End Using
    End Sub

    ' Check for Updates copies a newer updater beside the program and sets RunUpdate.
    <Fact>
    Public Sub NewerUpdaterIsCopiedAndRunUpdateSet()
        Using run As New ProgramRun()
            Dim copied As String = Path.Combine(ProgramDir, "AgentUpdate.exe")
            Try
                Offer(run, 1, 0, 7)
                Dim w As frmAgent = run.LoadMainWindow()
                ProgramRun.Press(w, "mnuCheckUpdates")
                Assert.Contains("Download from Network completed successfully!", run.Dialogs.Messages)
                Assert.Equal("updater 7", File.ReadAllText(copied))
                Assert.Equal("1", gf_GetRegSetting("AG100", "GENERAL", "RunUpdate", ""))
            Finally
                File.Delete(copied)
                gf_SaveRegSetting("AG100", "GENERAL", "RunUpdate", "0")
            End Try
        End Using
    End Sub

    ' The same version, or one older in its major number (whatever its build), is not offered:
    ' the program says it is the latest.
    <Theory>
    <InlineData(1, 0, 0)>
    <InlineData(0, 0, 9)>
    Public Sub SameOrOlderVersionIsTheLatest(ByVal major As Integer, ByVal minor As Integer, ByVal build As Integer)
        Using run As New ProgramRun()
            Offer(run, major, minor, build)
            Dim w As frmAgent = run.LoadMainWindow()
            ProgramRun.CallHandler(w, "lblUpdate_Click", w.lblUpdate, EventArgs.Empty)
            Assert.Contains("You are using the latest version of Agent 2009.", run.Dialogs.Messages)
            Assert.Empty(Application.OpenForms.OfType(Of frmUpdate)())
            Assert.False(File.Exists(Path.Combine(ProgramDir, "AgentUpdate.exe")))
        End Using
    End Sub
End Class
