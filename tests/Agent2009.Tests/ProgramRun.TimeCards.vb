Imports System.Reflection
Imports Agent2009

' The main window behind the licence check, for the time-card jobs: employees and rules, and the
' window's own menu, toolbar and explorer bar to click.
Partial Friend Class ProgramRun

    ' frmAgent_Load returns before the login while no main-database path is known; the window is
    ' shown that way, then the steps the Load takes after that point are taken here.
    Friend Function TimeCardWindow() As frmAgent
        frmAgentMsg.DefInstance = Nothing
        gb_AgentMsgLoad = False
        Dim dbDir As String = gs_DBDir
        gs_DBDir = ""
        Dim f As frmAgent = frmAgent.DefInstance
        f.Show()
        gs_DBDir = dbDir
        gs_DBName = Path.GetFileName(gs_DBDir)
        gs_WeekDay = gf_GetSettings(cnGlobal, "WEEK", "WEEKBEGINDAY")
        gs_EmailUsing = If(gf_GetRegSetting("EmailUsing", "") = "MAPI", "MAPI", "SMTP")
        Daily_AgentMsg = MessageTable()
        Weekly_AgentMsg = MessageTable()
        gtb_AgentUser = New DataTable("f_AgentUser")
        For Each c As String In {"EmployeeID", "AgentUser", "EmpLName", "EmpFName", "IsSub"}
            gtb_AgentUser.Columns.Add(c, GetType(String))
        Next
        GetType(frmAgent).GetMethod("fs_populatecombo", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
        f.fp_AgentDisplay(f.cmbEmp.Text.Trim)
        Return f
    End Function

    Private Shared Function MessageTable() As DataTable
        Dim t As New DataTable("f_AgentMsg")
        For Each c As String In {"EmpLName", "EmpFName", "Status", "EmployeeID", "Frequency", "EmpEmail", "IsSub", "MgrEmail"}
            t.Columns.Add(c, GetType(String))
        Next
        Return t
    End Function

    ' An active employee (with a manager when given) whose card is watched by the given rule:
    ' frequency 1 daily, 2 weekly, 3 both; the same hours on each working day.
    Friend Sub AddEmployee(ByVal id As String, ByVal email As String, Optional ByVal manager As String = "")
        Exec(MainConnect(), "INSERT INTO Employee (EmployeeID, EmpFName, EmpLName, EmpEmail, Status, EmpManager, IsSub) VALUES (?, 'Ann', ?, ?, 'Active', ?, 0)", id, id & "-name", email, manager)
    End Sub

    Friend Sub AddRule(ByVal id As String, ByVal frequency As Integer, ByVal grace As Double, ByVal hours As Double, ParamArray offDays() As DayOfWeek)
        Dim wd(6) As Integer
        For d As Integer = 0 To 6
            wd(d) = If(Array.IndexOf(offDays, CType(d, DayOfWeek)) >= 0, 0, 1)
        Next
        Exec(gs_ConnectAgent, "INSERT INTO Agent (EmployeeID, Frequency, DailyGrace, WeeklyGrace, wdSunday, HrsOnSun, wdMonday, HrsOnMon, wdTuesday, HrsOnTue, wdWednesday, HrsOnWed, wdThursday, HrsOnThu, wdFriday, HrsOnFri, wdSaturday, HrsOnSat, chkEmployee) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 1)",
             id, frequency, grace, grace, wd(0), hours * wd(0), wd(1), hours * wd(1), wd(2), hours * wd(2), wd(3), hours * wd(3), wd(4), hours * wd(4), wd(5), hours * wd(5), wd(6), hours * wd(6))
    End Sub

    Friend Sub AddHours(ByVal id As String, ByVal day As Date, ByVal hours As Double, Optional ByVal activity As String = "WORK", Optional ByVal billable As Boolean = True)
        Exec(MainConnect(), "INSERT INTO TimeEntry (EmployeeID, ActivityID, TEDate, TEHours, AHours, TEBill) VALUES (?, ?, ?, ?, ?, ?)", id, activity, day.Date, hours, hours, If(billable, -1, 0))
    End Sub

    ' Picks a row of a drop-down by its value, as opening the list and choosing does.
    Friend Shared Sub Pick(ByVal combo As Infragistics.Win.UltraWinGrid.UltraCombo, ByVal value As Object)
        combo.Value = value
        combo.PerformAction(Infragistics.Win.UltraWinGrid.UltraComboAction.Dropdown)
        combo.PerformAction(Infragistics.Win.UltraWinGrid.UltraComboAction.CloseDropdown)
    End Sub

    ' Clicks the explorer bar entry of this key.
    Friend Shared Sub ClickExplorer(ByVal bar As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar, ByVal key As String)
        For Each g As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup In bar.Groups
            For Each i As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem In g.Items
                If i.Key = key Then
                    Dim b As Button = CType(i.GetType().GetField("Button", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(i), Button)
                    GetType(Button).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(b, {EventArgs.Empty})
                    Return
                End If
            Next
        Next
        Assert.True(False, "no explorer bar item " & key)
    End Sub

    ' Clicks the menu or toolbar entry of this key on the form, as a person would.
    Friend Shared Sub ClickTool(ByVal form As Form, ByVal key As String)
        Dim item As ToolStripItem = FindTool(form.Controls, key)
        Assert.True(item IsNot Nothing, "no tool " & key)
        item.PerformClick()
    End Sub

    Private Shared Function FindTool(ByVal controls As Control.ControlCollection, ByVal key As String) As ToolStripItem
        For Each c As Control In controls
            Dim found As ToolStripItem = Nothing
            If TypeOf c Is ToolStrip Then found = FindItem(CType(c, ToolStrip).Items, key)
            If found Is Nothing Then found = FindTool(c.Controls, key)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Private Shared Function FindItem(ByVal items As ToolStripItemCollection, ByVal key As String) As ToolStripItem
        For Each i As ToolStripItem In items
            Dim tool = TryCast(i.Tag, Infragistics.Win.UltraWinToolbars.ToolBase)
            If tool IsNot Nothing AndAlso tool.Key = key AndAlso Not TypeOf tool Is Infragistics.Win.UltraWinToolbars.PopupMenuTool Then Return i
            If TypeOf i Is ToolStripDropDownItem Then
                Dim found As ToolStripItem = FindItem(CType(i, ToolStripDropDownItem).DropDownItems, key)
                If found IsNot Nothing Then Return found
            End If
        Next
        Return Nothing
    End Function
End Class

' Acts once on the first shown window that matches, as a person using it would (e.g. a modal
' dialog a job opens), and keeps whether it came.
Friend Class FormAnswer
    Implements IDisposable

    Friend Shown As Boolean
    Private ReadOnly m_Match As Func(Of Form, Boolean)
    Private ReadOnly m_Act As Action(Of Form)
    Private WithEvents m_Timer As New Timer With {.Interval = 50, .Enabled = True}

    Friend Sub New(ByVal match As Func(Of Form, Boolean), ByVal act As Action(Of Form))
        m_Match = match
        m_Act = act
    End Sub

    Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        If Shown Then Return
        ' A Load handler that calls DoEvents runs this timer before it has loaded its data: the form
        ' is answered once Mono's Form.IsLoaded says that its Load has returned.
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If f.Visible AndAlso m_Match(f) AndAlso CBool(GetType(Form).GetProperty("IsLoaded", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)) Then
                Shown = True
                m_Timer.Stop()
                m_Act(f)
                Return
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Dispose()
    End Sub
End Class
