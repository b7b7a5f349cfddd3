Imports System.Reflection
Imports Agent2009
Imports Infragistics.Win.UltraWinToolbars

' The main window as mdlMain.main leaves it behind the licence check. Its Load shows the login
' window; that is closed unanswered, as one opened from the login menu would be
' (gb_ClickedFromLoginMenu), so the licence check behind the login is never reached. The Load
' ends the program when the main database has no active employee: one is added. The window's
' timer is stopped; tests call its Tick as the timer would.
Partial Friend Class ProgramRun
    Friend Function LoadMainWindow() As frmAgent
        If Scalar(MainConnect(), "SELECT COUNT(*) FROM Employee WHERE EmployeeID = 'E1'") = 0 Then
            Exec(MainConnect(), "INSERT INTO Employee (EmployeeID, EmpFName, EmpLName, Status, IsSub) VALUES ('E1', 'Ann', 'Lee', 'Active', 0)")
        End If
        RenewConnections()
        gi_EndApp = 0
        gb_DBChanged = False
        Dim w As frmAgent = frmAgent.DefInstance
        gb_ClickedFromLoginMenu = True
        Using New ModalCloser("frmLogin")
            w.Show()
        End Using
        gb_ClickedFromLoginMenu = False
        w.tmrTC.Enabled = False
        Return w
    End Function

    ' Calls one of a window's own (private) handlers, as its control, timer or menu does.
    Friend Shared Sub CallHandler(ByVal w As Object, ByVal name As String, ByVal ParamArray args() As Object)
        Try
            w.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(w, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

    ' Clicks the menu-bar or toolbar entry of this key, as a person would.
    Friend Shared Sub Press(ByVal w As Control, ByVal key As String)
        Dim item As ToolStripItem = ToolItems(w).FirstOrDefault(Function(i) TypeOf i.Tag Is ToolBase AndAlso Not TypeOf i.Tag Is PopupMenuTool AndAlso CType(i.Tag, ToolBase).Key = key)
        Assert.True(item IsNot Nothing, "no tool " & key)
        item.PerformClick()
    End Sub

    Private Shared Iterator Function ToolItems(ByVal c As Control) As IEnumerable(Of ToolStripItem)
        If TypeOf c Is ToolStrip Then
            For Each i As ToolStripItem In ToolItems(CType(c, ToolStrip).Items)
                Yield i
            Next
        End If
        For Each child As Control In c.Controls
            For Each i As ToolStripItem In ToolItems(child)
                Yield i
            Next
        Next
    End Function

    Private Shared Iterator Function ToolItems(ByVal items As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
        For Each i As ToolStripItem In items
            Yield i
            If TypeOf i Is ToolStripDropDownItem Then
                For Each d As ToolStripItem In ToolItems(CType(i, ToolStripDropDownItem).DropDownItems)
                    Yield d
                Next
            End If
        Next
    End Function

    ' What the option and exit tests change in the (shared) registry goes back to a first start's.
    Friend Shared Sub ResetOptions()
        gf_SaveRegSetting("AG100", "GENERAL", "SkipWarning", "1")
        gf_SaveRegSetting("AG100", "GENERAL", "Auto_Update", "0")
        gf_SaveRegSetting("AG100", "GENERAL", "chkAutoUpdateLoc", "0")
        gf_SaveRegSetting("AG100", "GENERAL", "UPDATE_FOLDER", "")
        gp_WritetoReg_Local("Software\Microsoft\Windows\CurrentVersion\Run", "AG100", "")
        RenewConnections()
    End Sub

    ' Closing the main window drops the shared connections (its FormClosed handler sets them to
    ' Nothing): the next start gets fresh ones of the program's own type, as mdlMain.main makes them.
    Friend Shared Sub RenewConnections()
        Dim t As Type = GetType(frmAgent).Assembly.GetType("System.Data.OleDb.OleDbConnection")
        If ConAG Is Nothing Then ConAG = Activator.CreateInstance(t, gs_ConnectAgent)
        If cnGlobal Is Nothing Then cnGlobal = Activator.CreateInstance(t, gs_ConnectString)
    End Sub
End Class

' Closes the modal windows of the named types a job opens (as a person closing them would) and
' keeps their names in order.
Friend Class ModalCloser
    Implements IDisposable

    Friend ReadOnly Closed As New List(Of String)
    Private ReadOnly m_Names As String()
    Private WithEvents m_Timer As New Timer With {.Interval = 50, .Enabled = True}

    Friend Sub New(ByVal ParamArray names() As String)
        m_Names = names
    End Sub

    Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso m_Names.Contains(f.GetType().Name) Then
                Closed.Add(f.GetType().Name)
                f.DialogResult = DialogResult.Cancel
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Dispose()
    End Sub
End Class
