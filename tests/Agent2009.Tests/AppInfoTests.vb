Imports Agent2009
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' Each test drives the Application Info tab and the help and About entries of a freshly loaded
''' main window.
''' </summary>
Public Class AppInfoTests
    ''' <summary>
    ''' Selecting General first makes the tab actually change on every call, even when Application
    ''' Info is already showing, so the page is refreshed again after users are inserted.
    ''' </summary>
    Private Shared Sub ShowAppInfo(ByVal w As frmAgent)
        w.ssTabAP1.SelectedTab = w.ssTabAP1.Tabs("General")
        w.ssTabAP1.SelectedTab = w.ssTabAP1.Tabs("Application Info")
    End Sub

    ' Users lists who is logged in to the main product (BQUsers with the employees' names); with
    ' nobody logged in it says so.
    <Fact>
    Public Sub UsersListsWhoIsLoggedIn()
        Using run As New ProgramRun()
            Dim w As frmAgent = run.LoadMainWindow()
            ShowAppInfo(w)
            ' BQUsers is still empty here, so the message that nobody is working is expected.
            ProgramRun.CallHandler(w, "cmdusers_Click", w.cmdUsers, EventArgs.Empty)
            Assert.Contains(run.Dialogs.Messages, Function(m) m.StartsWith("No user is currently working on "))

            ' Two sessions are added for E1, but the count and the grid must show only the one
            ' whose Misc1 is 'BQ09E'; the 'OTHER' row must be left out of both.
            ProgramRun.Exec(run.MainConnect(), "INSERT INTO BQUsers (UserID, EmployeeID, LoginTime, Misc1) VALUES (?, 'E1', ?, 'BQ09E')", Guid.NewGuid().ToString("B"), Now)
            ProgramRun.Exec(run.MainConnect(), "INSERT INTO BQUsers (UserID, EmployeeID, LoginTime, Misc1) VALUES (?, 'E1', ?, 'OTHER')", Guid.NewGuid().ToString("B"), Now)
            ShowAppInfo(w)
            Assert.Equal("1", w.txtUsers.Text)
            ProgramRun.CallHandler(w, "cmdusers_Click", w.cmdUsers, EventArgs.Empty)
            ' The grid of the users window is the one that cmdusers_Click fills.
            Dim grid = bqusers.DefInstance.BQUserGrid
            Assert.Equal(1, grid.Rows.Count)
            Assert.Equal({"E1", "Ann", "Lee"}, {"EmployeeID", "EmpFName", "EmpLName"}.Select(Function(c) CStr(grid.Rows(0).Cells(c).Value)).ToArray())
        End Using
    End Sub

    ' Help (toolbar, menu, the How-Do-I items) works where no help viewer exists; About (menu,
    ' tray, and the toolbar key, which the designer keeps off the toolbars) shows the version in
    ' the splash form.
    <Fact>
    Public Sub HelpDoesNotFailAndAboutShowsTheVersion()
        Using run As New ProgramRun()
            ' The help path names a file under AppPath. The empty message list checked after all
            ' eight help entries shows that none of them reported an error.
            gsHelpFilePath = AppPath & "\Agent10.chm"
            Dim w As frmAgent = run.LoadMainWindow()
            ProgramRun.Press(w, "kHelp")
            ProgramRun.Press(w, "mnuHelpIndex")
            For i As Integer = 1 To 6
                ProgramRun.CallHandler(w, "epbMain_ItemClick", w.epbMain, New ItemEventArgs(w.epbMain.Groups("How Do I").Items("HDI" & i)))
            Next
            Assert.Empty(run.Dialogs.Messages)

            ShowAppInfo(w)
            For Each entry As Action In {Sub() ProgramRun.CallHandler(w, "TB1_ToolClick", w.TB1, New ToolClickEventArgs(w.TB1.Tools("kAbout"))), Sub() ProgramRun.Press(w, "mnuAbout"), Sub() w.MnuAbout.PerformClick()}
                ' Closing the splash form before each entry makes the Visible check prove that
                ' this entry showed it, not an earlier one.
                frmsplash.DefInstance.Close()
                entry()
                Dim about As frmsplash = frmsplash.DefInstance
                Assert.True(about.Visible AndAlso about.lblVersion.Visible AndAlso about.cmdClose.Visible)
                ' In this About view the progress bar stays hidden while the version label and
                ' Close button show.
                Assert.False(about.pbar.Visible)
                ' The expected text is built from the file version of the assembly holding
                ' frmAgent, so the check follows whatever version the build stamps.
                Assert.Equal("Version " & FileVersionInfo.GetVersionInfo(GetType(frmAgent).Assembly.Location).FileVersion, about.lblVersion.Text)
            Next
            ' The label must start with "Version " followed by at least three dot-separated
            ' numbers.
            Assert.Matches("^Version \d+\.\d+\.\d+", frmsplash.DefInstance.lblVersion.Text)
        End Using
    End Sub
End Class
