' Manages alert definitions in a toolbar-driven Windows form. Toolbar clicks go to one handler
' that dispatches by tool key to the new, save, delete, run, cancel, search and help actions. On
' load, the form restores its window placement from settings stored under "AL100" and this form's
' name, and points the alert data adapter at the alert connection. It then fills the alert grid,
' the alert-type list, and the filter, group and operator lists from two connections. On close it
' writes the placement back and ends the usage tracking that load started.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports System.Data.OleDb

Partial Public Class frmAgentAlert
    Inherits System.Windows.Forms.Form


#Region "General Toolbar Click Event"

    Private Sub UTBManagerAgentAlert_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UTBManagerAgentAlert.ToolClick
        Dim ctlFrm As System.Windows.Forms.Form
        Dim ErrString As String
        ' Dispatch is by the tool's Key string, so a tool whose key matches no Case does nothing.
        ' "kClose" runs the cancel action before closing the form, and "kSearch" and "kGo" share
        ' the search action.
        Select Case e.Tool.Key
            Case "kNew" : cmdNew_Click()
            Case "kSave" : cmdSave_Click()
            Case "kDelete" : cmdDelete_Click()
            Case "kClose" : cmdCancel_Click() : Close()
            Case "kHelp"
                Try
                    ctlFrm = Me
                    ' Help topic 9 belongs to this form. Any exception is shown as a message box
                    ' instead of being passed on to the toolbar.
                    Call gp_ShowHelp(9, ctlFrm)
                Catch ex As System.Exception
                    ErrString = ex.Message
                    MessageBox.Show(ErrString, "Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            Case "kRun" : cmdRun_Click()
            Case "kCancel" : cmdCancel_Click()
            Case "kSearch", "kGo" : cmdSearch_Click()

        End Select
    End Sub
#End Region

#Region "Help index for HTML help"
    Private Sub gp_ShowHelp(ByVal HelpIndex As Short, ByRef pForm As System.Windows.Forms.Form)
        Dim ErrString As String
        Try
            ' The topic number is passed as a string with HelpNavigator.TopicId, so HelpIndex 9
            ' opens topic "9" in the file named by gs_HelpFile. A failure is reported in a message
            ' box and the form stays open.
            Help.ShowHelp(pForm, gs_HelpFile, HelpNavigator.TopicId, CStr(HelpIndex))
        Catch ex As Exception
            ErrString = ex.Message
            MessageBox.Show(ErrString, "Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region


#Region "Getting form_closed position"
    Private Sub frmAgentAlert_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim KeyName, ValueName, Setting, SettingValue As String
        Dim rBounds As System.Drawing.Rectangle = Me.Bounds
        ' A minimized form saves only State "0" and leaves the stored bounds as they were, so it
        ' reopens at its last normal placement rather than at the minimized bounds.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
            KeyName = "AL100" : ValueName = Me.Name : Setting = "State" : Call gf_SaveRegSetting(KeyName, ValueName, Setting, "0")
            Me.Name = ValueName
        Else
            ' When maximized, Bounds covers the whole screen, so RestoreBounds is saved instead.
            ' For example, a form whose normal size is 800x600 at 100,50 saves Top 50, Height 600,
            ' Width 800 and Left 100, then State "2".
            If Me.WindowState = System.Windows.Forms.FormWindowState.Maximized Then rBounds = Me.RestoreBounds
            KeyName = "AL100" : ValueName = Me.Name : Setting = "Top" : SettingValue = CStr(rBounds.Top) : Call gf_SaveRegSetting(KeyName, ValueName, Setting, SettingValue)
            Me.Top = CInt(SettingValue)
            Me.Name = ValueName
            KeyName = "AL100" : ValueName = Me.Name : Setting = "Height" : SettingValue = CStr(rBounds.Height) : Call gf_SaveRegSetting(KeyName, ValueName, Setting, SettingValue)
            Me.Height = CInt(SettingValue)
            Me.Name = ValueName
            KeyName = "AL100" : ValueName = Me.Name : Setting = "Width" : SettingValue = CStr(rBounds.Width) : Call gf_SaveRegSetting(KeyName, ValueName, Setting, SettingValue)
            Me.Width = CInt(SettingValue)
            Me.Name = ValueName
            KeyName = "AL100" : ValueName = Me.Name : Setting = "Left" : SettingValue = CStr(rBounds.Left) : Call gf_SaveRegSetting(KeyName, ValueName, Setting, SettingValue)
            Me.Left = CInt(SettingValue)
            Me.Name = ValueName
            ' A maximized window gets State "2" with its normal bounds, so it reopens maximized and
            ' restores to those bounds.
            KeyName = "AL100" : ValueName = Me.Name : Setting = "State" : Call gf_SaveRegSetting(KeyName, ValueName, Setting, IIf(Me.WindowState = System.Windows.Forms.FormWindowState.Maximized, "2", "0"))
            Me.Name = ValueName
        End If
        ' Usage tracking is ended only if the global tracking object exists, which pairs with the
        ' StartUsageTrack call at the end of load.
        If Not objBQInstrumentGlobal Is Nothing Then
            objBQInstrumentGlobal.EndUsageTrack(Me.Name)
        End If
    End Sub
#End Region


    Private Sub frmAgentAlert_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ToolBarMgr As UltraToolbarsManager
        Dim strArrOperator() As String
        Dim sSQLString As String
        Dim adtSource As DataTable
        Dim strDefaultText As String
        Dim ErrString As String

        Try


            ' A stored State of "2" means the window was maximized when it closed, so it reopens
            ' maximized and the saved bounds are not used. With no saved settings it opens at 0,0
            ' at its minimum size.
            If gf_GetRegSetting("AL100", Me.Name, "State", "0") <> "2" Then
                ' Each stored value is converted with CInt, so a setting that is not numeric
                ' throws. That exception is caught below and the form keeps its designer bounds.
                Me.SetBounds(CInt(gf_GetRegSetting("AL100", Me.Name, "Left", "0")), CInt(gf_GetRegSetting("AL100", Me.Name, "Top", "0")), CInt(gf_GetRegSetting("AL100", Me.Name, "Width", CStr(Me.MinimumSize.Width))), CInt(gf_GetRegSetting("AL100", Me.Name, "Height", CStr(Me.MinimumSize.Height))))
            Else
                Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
            End If
            gp_SetTabs(UTabMain)

            AppPath = Application.StartupPath
            ' The four adapter commands all use cnAGGlobal. Selects and later saves, inserts and
            ' deletes therefore go through the same alert connection.
            gp_cnAGGlobal(True)
            OleDbDataAdapter1.SelectCommand.Connection = cnAGGlobal
            OleDbDataAdapter1.UpdateCommand.Connection = cnAGGlobal
            OleDbDataAdapter1.InsertCommand.Connection = cnAGGlobal
            OleDbDataAdapter1.DeleteCommand.Connection = cnAGGlobal

            ' The base table is updated before the grid is filled and before the alert-type query
            ' below reads AlertBaseTable, so both see the updated rows.
            fp_UpdateAlertBaseTable()
            fp_FloodGridViewAlert()

            ' Sorting by AlertPosition sets the order of the alert-type list. The ID and position
            ' columns are hidden in that combo's layout, so only descriptions show.
            sSQLString = "SELECT AlertID, AlertDescription , AlertPosition FROM AlertBaseTable Order by AlertPosition ASC;"
            adtSource = gf_GetDataTable(sSQLString, cnAGGlobal)
            cmbAlertType.DataSource = adtSource

            ' Client, project, employee and group lookups come from cnGlobal, a different
            ' connection from the alert tables.
            gp_cnGlobal(True)

            'Populating Filter Combos
            sSQLString = "SELECT ClientID as ID, ClientCompany as Company FROM Client WHERE Status='Active' Order BY ClientID;"
            adtSource = gf_GetDataTable(sSQLString, cnGlobal)
            ' Each From/To pair is bound to the same DataTable with ID as its value. The bounds of
            ' a filter range are therefore picked from identical lists.
            cmbFilterFrom1.ValueMember = "ID"
            cmbFilterTo1.ValueMember = "ID"
            cmbFilterFrom1.DataSource = adtSource
            cmbFilterTo1.DataSource = adtSource

            sSQLString = "SELECT ProjectID as ID, ProjectName as Name FROM Project WHERE ProjectStatus IN ('Active','Main') Order BY ProjectID;"
            adtSource = gf_GetDataTable(sSQLString, cnGlobal)
            cmbFilterFrom2.ValueMember = "ID"
            cmbFilterTo2.ValueMember = "ID"
            cmbFilterFrom2.DataSource = adtSource
            cmbFilterTo2.DataSource = adtSource

            sSQLString = "SELECT EmployeeID as ID, EmpFName as First_Name, EmpLName as Last_Name FROM Employee WHERE Status='Active' Order BY EmployeeID;"
            adtSource = gf_GetDataTable(sSQLString, cnGlobal)
            cmbFilterFrom3.ValueMember = "ID"
            cmbFilterTo3.ValueMember = "ID"
            cmbFilterFrom3.DataSource = adtSource
            cmbFilterTo3.DataSource = adtSource

            ' DISTINCT keeps one row per employee, even when that employee is on several projects.
            ' Only active employees linked to at least one project are listed.
            sSQLString = "SELECT DISTINCT (Employee.EmployeeID) as ID, Employee.EmpFName as First_Name, EmpLName as Last_Name"
            sSQLString = sSQLString & " FROM Employee INNER JOIN Project ON Employee.EmployeeID = Project.EmployeeID WHERE Employee.Status='Active';"
            adtSource = gf_GetDataTable(sSQLString, cnGlobal)
            cmbFilterFrom4.ValueMember = "ID"
            cmbFilterTo4.ValueMember = "ID"
            cmbFilterFrom4.DataSource = adtSource
            cmbFilterTo4.DataSource = adtSource


            'Populating Selection for Group Box
            sSQLString = "SELECT CGID as Group_ID,CGName as Group_Name FROM ClientGroup ORDER BY CGID;"
            adtSource = gf_GetDataTable(sSQLString, cnGlobal)
            cmbCG.ValueMember = "Group_ID"
            cmbCG.DataSource = adtSource

            ' This query and the vendor-group query split EmployeeGroup on IsVendorGroup, so a
            ' group with -1 appears only under vendor groups. A NULL value matches neither
            ' condition, so such a group appears in neither list.
            sSQLString = "SELECT EGID as Group_ID,EGName as Group_Name FROM EmployeeGroup WHERE IsVendorGroup<>-1 ORDER BY EGID;"
            adtSource = gf_GetDataTable(sSQLString, cnGlobal)
            cmbEG.ValueMember = "Group_ID"
            cmbEG.DataSource = adtSource

            sSQLString = "SELECT EGID as Group_ID,EGName as Group_Name FROM EmployeeGroup WHERE IsVendorGroup=-1 ORDER BY EGID;"
            adtSource = gf_GetDataTable(sSQLString, cnGlobal)
            cmbVG.ValueMember = "Group_ID"
            cmbVG.DataSource = adtSource

            ' The six comparison operators are bound as plain strings, so the operator combo's
            ' value is the operator text itself.
            strArrOperator = New String() {"=", ">", "<", ">=", "<=", "<>"}

            cmbOperator.DataSource = strArrOperator

            'disable toolbar cancel when user just enters any page to prevent the accidental lost of current data
            ToolBarMgr = UTBManagerAgentAlert
            ToolBarMgr.Tools("kCancel").SharedProps.Enabled = False
            ToolBarMgr = Nothing

            ' The first grid row is selected and activated only when the AlertDetails table exists
            ' and has rows. This avoids indexing Rows(0) on an empty grid.
            If dsAlertDetail.Tables("AlertDetails") IsNot Nothing Then
                If dsAlertDetail.Tables("AlertDetails").Rows.Count > 0 Then
                    gdViewAlerts.Rows(0).Selected = True
                    gdViewAlerts.Rows(0).Activated = True
                End If
            End If

            ' The form is shown before the alert-type text is reset, so any work triggered by that
            ' reset happens on a visible form.
            Me.Show()

            strDefaultText = Me.cmbAlertType.Text
            ' Blanking the text and then restoring the same value makes the combo see two text
            ' changes. Whatever reacts to those changes runs again for the current alert type.
            Me.cmbAlertType.Text = ""
            Me.cmbAlertType.Text = strDefaultText

            'Setting Custom Labels
            chkFilter1.Text = clsBQAlert.ClientCustomLabel
            chkFilter2.Text = clsBQAlert.ProjectCustomLabel
            chkFilter3.Text = clsBQAlert.EmployeeCustomLabel
            ' The group check boxes reuse the client, employee and vendor labels with " Group"
            ' appended.
            chkCG.Text = clsBQAlert.ClientCustomLabel & " Group"
            chkEG.Text = clsBQAlert.EmployeeCustomLabel & " Group"
            chkVG.Text = clsBQAlert.VendorCustomLabel & " Group"

        Catch ex As System.Exception

            ' The message includes the source and stack trace, along with the exception text.
            ErrString = "An Error Occurred in  frmAgentAlert_Load  : " & _
                                ex.Message & vbCrLf & ex.Source & vbCrLf & _
                                ex.StackTrace & vbCrLf
            MessageBox.Show(ErrString, "Error", _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The refresh runs whether or not load failed.
            Me.Refresh()
        End Try
        ' Usage tracking starts even after a load error, so the close handler always has a
        ' matching call to end.
        If Not objBQInstrumentGlobal Is Nothing Then
            objBQInstrumentGlobal.StartUsageTrack(Me.Name)
        End If

    End Sub

#Region "Grid Formatting Section"

    Private Sub gdViewAlerts_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles gdViewAlerts.InitializeLayout
        ' Only the Active check box, Alert Name, Date Modified and any columns not named here stay
        ' visible. Every other field is kept in the row but hidden.
        With gdViewAlerts.DisplayLayout.Bands(0)
            .Columns("Active").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.CheckBox 'hides the default True False of Active field.
            .Columns("AlertID").Hidden = True
            .Columns("AlertDetailsID").Hidden = True
            .Columns("AlertName").Header.Caption = "Alert Name"
            .Columns("LastModified").Header.Caption = "Date Modified"
            .Columns("CompValue").Hidden = True
            .Columns("CompFieldOperator").Hidden = True
            .Columns("EmailAddresses").Hidden = True
            .Columns("HasEmailAddressAlert").Hidden = True
            .Columns("HasCGAlert").Hidden = True
            .Columns("HasEGAlert").Hidden = True
            .Columns("HasVGAlert").Hidden = True
            .Columns("CGID").Hidden = True
            .Columns("EGID").Hidden = True
            .Columns("VGID").Hidden = True
            .Columns("HasOtherEmailAlert").Hidden = True
            .Columns("OtherEmailAddresses").Hidden = True
            .Columns("EmailSubject").Hidden = True
            .Columns("EmailMessageBody").Hidden = True
            .Columns("HasOnScreenAlert").Hidden = True
            .Columns("DateOn").Hidden = True
            .Columns("DateAnd").Hidden = True
            .Columns("DateFrom").Hidden = True
            .Columns("DateTo").Hidden = True
            .Columns("FilterOn1").Hidden = True
            .Columns("FilterAnd1").Hidden = True
            .Columns("Filter1a").Hidden = True
            .Columns("Filter1b").Hidden = True
            .Columns("FilterOn2").Hidden = True
            .Columns("FilterAnd2").Hidden = True
            .Columns("Filter2a").Hidden = True
            .Columns("Filter2b").Hidden = True
            .Columns("FilterOn3").Hidden = True
            .Columns("FilterAnd3").Hidden = True
            .Columns("Filter3a").Hidden = True
            .Columns("Filter3b").Hidden = True
            .Columns("FilterOn4").Hidden = True
            .Columns("FilterAnd4").Hidden = True
            .Columns("Filter4a").Hidden = True
            .Columns("Filter4b").Hidden = True
            .Columns("LastAlertSentOn").Hidden = True
            .Columns("SendCount").Hidden = True
            .Columns("IgnoreLastScanDate").Hidden = True
            .Columns("MaxMessages").Hidden = True
        End With
        gp_SetColorScheme(sender, True, True, True, False, 10, 0)
        ' These widths are set after gp_SetColorScheme, so they are the last width values applied
        ' to these two columns.
        gdViewAlerts.DisplayLayout.Bands(0).Columns("Active").Width = CInt("17")
        gdViewAlerts.DisplayLayout.Bands(0).Columns("LastModified").Width = CInt("25")
    End Sub

    Private Sub cmbAlertType_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbAlertType.InitializeLayout
        With cmbAlertType.DisplayLayout.Bands(0)
            .Columns("AlertID").Hidden = True
            ' The description column is sized to the combo's own width, and the band header is
            ' hidden. The dropdown therefore shows a single headerless list of alert types.
            .Columns("AlertDescription").Width = cmbAlertType.Width
            .Columns("AlertDescription").Header.Caption = "Alert Type"
            .Columns("AlertPosition").Hidden = True
            .HeaderVisible = False
        End With
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
    End Sub


#End Region

End Class
