' Sets up the agent's main window from stored settings, opens the agent database connection,
' builds message tables, shows a modal login, and only then enables the monitoring timer. Load and
' exit work together through tmpService. Load finds the Windows service whose display name is
' "Agent2009" and stops it if it is running. When exit is confirmed with the run-as-service box
' checked, fp_Exit waits for that service to stop and then starts it. The explorer bar and menus
' are relabeled from custom label arrays, and several checkbox handlers keep related options and
' the gb_RunAt flag in step.
#Region "Imports"
Imports System.IO
Imports System.Reflection
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Agent2009.GenDeclerations
Imports Agent2009.regDeclarations
Imports Agent2009.mdlGCustomLabels
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinExplorerBar
Imports AgentAlertDll2009.AgentSharedClass
Imports System.ServiceProcess
Imports Microsoft.Win32
#End Region

Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form loads. An early Exit Sub or any exception still reaches Finally, so
    ''' the service stop and usage tracking happen even when the timer is never enabled and the
    ''' login dialog is never shown.
    ''' </summary>
    Public Sub frmAgent_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ls_tmp As String
        Dim lo_login As frmLogin
        Try
            GrpQuery.BackColor = gc_formColor
            gb_AgentLoad = True
            gp_SetTabs(ssTabAP1)
            CustomLabels()
            fi_formLoadCompleted = 0  'not used in agent screen. but used on other screens. So it is set so that we dont get Err. on other screens when load is not completed.
            'Application Info tab
            lblUpdate.Tag = "http://updates.example/UserService/Agent2009Updates.txt?" & "version=" & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion
            ' Window placement is restored only when the stored state is not Maximized, and each
            ' of Top, Left, Width and Height falls back to its current value when nothing is
            ' stored. The four-argument gf_GetRegSetting form is keyed by "AG100" and the form
            ' name, while the two-argument form used below takes only a key and a default.
            If gf_GetRegSetting("AG100", Me.Name, "State", CStr(FormWindowState.Normal)) <> CStr(FormWindowState.Maximized) Then
                Me.Top = CInt(gf_GetRegSetting("AG100", Me.Name, "Top", CStr(Me.Top)))
                Me.Left = CInt(gf_GetRegSetting("AG100", Me.Name, "Left", CStr(Me.Left)))
                Me.Width = CInt(gf_GetRegSetting("AG100", Me.Name, "Width", CStr(Me.Width)))
                Me.Height = CInt(gf_GetRegSetting("AG100", Me.Name, "Height", CStr(Me.Height)))
                Application.DoEvents()
            Else
                Me.WindowState = FormWindowState.Maximized
            End If

            txtNotifyMinutes.Text = gf_GetRegSetting("NotifyMinutes", "60")

            ' Only the exact string "1" checks the box, and a missing value uses the default "0".
            If gf_GetRegSetting("SendAutoEmail", "0") = "1" Then
                chkSendAutoEmail.CheckState = CheckState.Checked
            Else
                chkSendAutoEmail.CheckState = CheckState.Unchecked
            End If

            ls_tmp = gf_GetRegSetting("MAXTCEMAILS", "5")
            txtTCMaxEmail.Text = ls_tmp

            ' SendAutoEmail is loaded before CC. If CC is stored as "1" while SendAutoEmail is
            ' "0", checking chkCC fires its CheckedChanged handler and turns SendAutoEmail back
            ' on, so the pair loads consistent. If the two blocks were in the reverse order, both
            ' boxes would end unchecked.
            ls_tmp = gf_GetRegSetting("CCManager", "")
            If ls_tmp = "1" Then
                chkCC.CheckState = CheckState.Checked
            Else
                chkCC.CheckState = CheckState.Unchecked
            End If

            ' gb_RunAt is kept equal to this box here and in chkRun_Click.
            If gf_GetRegSetting("RunAt", "0") = "1" Then
                chkRun.CheckState = CheckState.Checked
                gb_RunAt = True
            Else
                chkRun.CheckState = CheckState.Unchecked
                gb_RunAt = False
            End If

            ' The picker text is set only when a stored run time other than "0" exists. The
            ' culture-specific defaults (24-hour "09:00" for fi-FI, "9:00 AM" otherwise) only
            ' apply if the second read finds nothing.
            If gf_GetRegSetting("RunAtTime", "0") <> "0" Then
                'Agent Timer runs 4 times a day - Modify min input on date picker.
                If System.Globalization.CultureInfo.CurrentCulture.Name = "fi-FI" Then
                    'FI Localization
                    dtpRunAt.Text = gf_GetRegSetting("RunAtTime", "09:00")
                Else
                    'default to 9 instead of 09 leading
                    dtpRunAt.Text = gf_GetRegSetting("RunAtTime", "9:00 AM")
                End If

            End If

            Lblmonitor.Text = "00:00"
            ' Both ends of the date range start at today.
            dateto.Value = Now.Date
            datefrom.Value = Now.Date

            'End Application Info tab

            gp_GetCompanyInfo(cnGlobal)
            'Set The DB connection for Agent
            If ConAG.State = ConnectionState.Open Then
                ConAG.Close()
            End If

            ' Any open ConAG connection is closed first, because an ADO.NET connection string can
            ' only be replaced while the connection is closed.
            With ConAG
                .ConnectionString = gs_ConnectAgent
                .Open()
            End With


            ' This block runs only for the JET provider, compared case-insensitively. An empty
            ' gs_DBDir ends the load here, before the timer is enabled or the login dialog is
            ' shown.
            If UCase(gs_DataProvider) = "JET" Then
                If gs_DBDir = "" Then
                    Exit Sub
                End If
                ' Dir returns the bare file name when the path exists.
                gs_DBName = Trim(Dir(gs_DBDir))
                gs_SecurityOn = True
                gs_DBName = MyTrim(gs_DBName)
                ' The directory is gs_DBDir with the file name's length cut from its end.
                gs_Directory = Strings.Left(gs_DBDir, Len(Trim(gs_DBDir)) - Len(Trim(gs_DBName)))
                ' The last three characters of the name are replaced by "BQS". Example: "Data.mdb"
                ' has length 8, so the first 5 characters, "Data.", are kept and "Data.BQS" is
                ' built in the same directory.
                gs_SettingsPath = gs_Directory & Strings.Left(Trim(gs_DBName), Len(Trim(gs_DBName)) - 3) & "BQS"
            End If

            gs_WeekDay = gf_GetSettings(cnGlobal, "WEEK", "WEEKBEGINDAY")
            System.Windows.Forms.Application.DoEvents()

            ' Any stored value other than "MAPI", including none, selects SMTP.
            If gf_GetRegSetting("EmailUsing", "") = "MAPI" Then
                optUseMAPI.Checked = True
                optUseSMTP.Checked = False
                gs_EmailUsing = "MAPI"
            Else
                optUseSMTP.Checked = True
                optUseMAPI.Checked = False
                gs_EmailUsing = "SMTP"
            End If

            ' "-1" matches what chkService_Click writes when that box is checked.
            If gf_GetRegSetting("RunAsService", "0") = "-1" Then
                chkService.CheckState = Windows.Forms.CheckState.Checked
            Else
                chkService.CheckState = Windows.Forms.CheckState.Unchecked
            End If

            ' An empty result for the "AG100" value under the Windows Run key path leaves the
            ' startup box unchecked, and any non-empty value checks it.
            If gf_GetfromReg1("Software\Microsoft\Windows\CurrentVersion\Run", "AG100") = "" Then
                chkStartup.CheckState = Windows.Forms.CheckState.Unchecked
            Else
                chkStartup.CheckState = Windows.Forms.CheckState.Checked
            End If

            ' The default "1" means that, when nothing is stored, the exit prompt is skipped.
            If CDbl(gf_GetRegSetting("AG100", "GENERAL", "SkipWarning", "1")) = 1 Then ' need to hide... not to disturb user flow..
                chkSkipWarning.CheckState = Windows.Forms.CheckState.Checked
            Else
                chkSkipWarning.CheckState = Windows.Forms.CheckState.Unchecked
            End If

            'for auto update feature
            If CDbl(gf_GetRegSetting("AG100", "GENERAL", "Auto_Update", "0")) = 1 Then
                chkAutoUpdate.CheckState = Windows.Forms.CheckState.Checked
            Else
                chkAutoUpdate.CheckState = Windows.Forms.CheckState.Unchecked
            End If

            If CDbl(gf_GetRegSetting("AG100", "GENERAL", "chkAutoUpdateLoc", "0")) = 1 Then
                chkAutoUpdateLoc.CheckState = Windows.Forms.CheckState.Checked
            Else
                chkAutoUpdateLoc.CheckState = Windows.Forms.CheckState.Unchecked
            End If

            txtAutoUpdatefolder.Text = gf_GetRegSetting("AG100", "GENERAL", "UPDATE_FOLDER", "")

            ssTabAP1.SelectedTab = ssTabAP1.Tabs("General")
            System.Windows.Forms.Application.DoEvents()

            ' The timer stays off through the rest of the load and the login dialog, and is
            ' enabled only after the dialog returns.
            tmrTC.Enabled = False
            ' OADate values count days, so subtracting 10 puts the last query time ten days before
            ' now.
            fv_lastQueryTime = System.DateTime.FromOADate(Now.ToOADate - 10)
            System.Windows.Forms.Application.DoEvents()

            ' A fixed fallback date is used when no last run date is stored.
            gs_LastTmrProcCall = gf_GetRegSetting("LastTmrProcCall", "01/01/1900")

            lblRegister.Enabled = True
            gi_EvalCopy = False

            If gf_CheckLicensing(cnGlobal, gs_CoName, "AG09", "BillQuick Agent", "2009V100") = -1 Then
            End If

            Try
                ' The full dates are compared. A stored date equal to or later than today's
                ' clears the value, and it then falls back to
                ' 01/01/1900 further down.
                If DateValue(gs_LastTmrProcCall) >= DateValue(Now) Then
                    gs_LastTmrProcCall = ""
                End If
            Catch ex As Exception
                ' Reached when DateValue cannot parse the stored text under the current culture.
                ' The text is split on "/" and read as month, day and year (parts 0, 1 and 2),
                ' rebuilt with DateSerial and reformatted as a current-culture short date. Any
                ' failure, such as fewer than three parts, falls back to the fixed date.
                Try
                    'Last Time Card Sent notification date changed to current date
                    'for different regional settings date is stored in different format.
                    Dim ls_splitdate() As String
                    Dim ld_newDate As Date
                    ls_splitdate = gs_LastTmrProcCall.Split("/"c)
                    ld_newDate = CDate(DateSerial(Integer.Parse(ls_splitdate(2)), Integer.Parse(ls_splitdate(0)), Integer.Parse(ls_splitdate(1))).ToShortDateString())
                    gs_LastTmrProcCall = FormatDateTime(ld_newDate, DateFormat.ShortDate)
                Catch ex1 As Exception
                    gs_LastTmrProcCall = "01/01/1900"
                End Try

            End Try

            ' Turns the value cleared above into the fixed fallback date, so gs_LastTmrProcCall is
            ' never left empty.
            If gs_LastTmrProcCall.Trim = "" Then
                gs_LastTmrProcCall = "01/01/1900"
            End If

            Me.Visible = True
            System.Windows.Forms.Application.DoEvents()
            ' The daily and weekly message tables share one schema and one table name, with every
            ' column typed as String. They and gtb_AgentUser are created anew on each load,
            ' replacing any earlier instances.
            Daily_AgentMsg = New DataTable("f_AgentMsg")
            Daily_AgentMsg.Columns.Add("EmpLName", Type.GetType("System.String"))
            Daily_AgentMsg.Columns.Add("EmpFName", Type.GetType("System.String"))
            Daily_AgentMsg.Columns.Add("Status", Type.GetType("System.String"))
            Daily_AgentMsg.Columns.Add("EmployeeID", Type.GetType("System.String"))
            Daily_AgentMsg.Columns.Add("Frequency", Type.GetType("System.String"))
            Daily_AgentMsg.Columns.Add("EmpEmail", Type.GetType("System.String"))
            Daily_AgentMsg.Columns.Add("IsSub", Type.GetType("System.String"))
            Daily_AgentMsg.Columns.Add("MgrEmail", Type.GetType("System.String"))

            Weekly_AgentMsg = New DataTable("f_AgentMsg")
            Weekly_AgentMsg.Columns.Add("EmpLName", Type.GetType("System.String"))
            Weekly_AgentMsg.Columns.Add("EmpFName", Type.GetType("System.String"))
            Weekly_AgentMsg.Columns.Add("Status", Type.GetType("System.String"))
            Weekly_AgentMsg.Columns.Add("EmployeeID", Type.GetType("System.String"))
            Weekly_AgentMsg.Columns.Add("Frequency", Type.GetType("System.String"))
            Weekly_AgentMsg.Columns.Add("EmpEmail", Type.GetType("System.String"))
            Weekly_AgentMsg.Columns.Add("IsSub", Type.GetType("System.String"))
            Weekly_AgentMsg.Columns.Add("MgrEmail", Type.GetType("System.String"))

            gtb_AgentUser = New DataTable("f_AgentUser")
            gtb_AgentUser.Columns.Add("EmployeeID", Type.GetType("System.String"))
            gtb_AgentUser.Columns.Add("AgentUser", Type.GetType("System.String"))
            gtb_AgentUser.Columns.Add("EmpLName", Type.GetType("System.String"))
            gtb_AgentUser.Columns.Add("EmpFName", Type.GetType("System.String"))
            gtb_AgentUser.Columns.Add("IsSub", Type.GetType("System.String"))

            fs_populatecombo()

            ' fp_AgentDisplay is passed cmbEmp's trimmed text as it stands after fs_populatecombo
            ' returns.
            fp_AgentDisplay(cmbEmp.Text.Trim)

            ' The form is shown before the modal login, so the login dialog opens over a visible
            ' main window.
            Me.Refresh()
            Me.Show()
            lo_login = New frmLogin
            frmLogin.ShowDialog()
            ' gb_Logindialogshown is set only after the dialog closes.
            gb_Logindialogshown = True
            'Start Timer 
            tmrTC.Enabled = True
            'FI Localization
            If System.Globalization.CultureInfo.CurrentCulture.Name = "fi-FI" Then
                ' For fi-FI the day checkboxes get short Finnish day names, and other cultures
                ' keep the designer text.
                chkDaySun.Text = "Sun"
                chkDayMon.Text = "Maa"
                chkDayTue.Text = "Tii"
                chkDayWed.Text = "Kes"
                chkDayThur.Text = "Tor"
                chkDayFri.Text = "Per"
                chkDaySat.Text = "Lau"
            End If

            'Display Label for Vendor Customizable Timesheet Notification Email
            'chkShowVendor is visible on Timesheet notification tab hence custom label is assigned there
            ' rather than assigining it somewhere in custom label function.
            chkShowVendor.Text = "Show " & mdlGCustomLabels.gs_Vendor_CusLabels(0)

        Catch ex As Exception
            ' Errors are passed to gp_ExceptionHandler and are not rethrown here.
            If ex.Message = "Could not find file '" + gs_AgentDir + "'." Then
                gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
            Else
                gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
            End If

        Finally
            ' Runs whether the load completes, exits early or fails.
            System.Windows.Forms.Cursor.Current = Cursors.Default

            ' The first service whose display name is exactly "Agent2009" is kept in tmpService
            ' for fp_Exit. Failures while listing services are ignored, and tmpService then keeps
            ' whatever value it had.
            Dim ltmpService As ServiceController
            Try
                For Each ltmpService In System.ServiceProcess.ServiceController.GetServices()
                    If ltmpService.DisplayName = "Agent2009" Then
                        tmpService = New ServiceController()
                        tmpService = ltmpService
                        Exit For
                    End If
                Next
            Catch ex As Exception
            End Try
            ' A running service is stopped while the application is open. ServiceController.Stop
            ' does not wait, and fp_Exit later waits for Stopped before starting it again.
            If Not IsNothing(tmpService) Then
                If tmpService.Status = ServiceControllerStatus.Running Then tmpService.Stop()
            End If
            ' Usage tracking, keyed by the form name, starts only when the global instrumentation
            ' object exists.
            If Not objBQInstrumentGlobal Is Nothing Then
                objBQInstrumentGlobal.StartUsageTrack(Name)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Group 0, keyed "Explorer Bar", acts as a master: collapsing it collapses groups 1 and 2 and
    ''' sets its header to image 2. Collapsing any other group shows image 2 only once groups 1 and
    ''' 2 are both collapsed.
    ''' </summary>
    Private Sub epbMain_GroupCollapsed(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles epbMain.GroupCollapsed
        Dim ls_keyCollapsed As String

        ls_keyCollapsed = e.Group.Key

        If ls_keyCollapsed = "Explorer Bar" Then
            epbMain.Groups.Item(0).Settings.AppearancesSmall.HeaderAppearance.Image = Me.ImageList1.Images.Item(2)
            epbMain.Groups.Item(1).Expanded = False
            epbMain.Groups.Item(2).Expanded = False
        Else
            If epbMain.Groups.Item(1).Expanded = False And epbMain.Groups.Item(2).Expanded = False Then
                epbMain.Groups.Item(0).Settings.AppearancesSmall.HeaderAppearance.Image = Me.ImageList1.Images.Item(2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the collapse handler. Expanding group 0 expands groups 1 and 2 and sets header image
    ''' 1, and expanding any other group shows image 1 only once both are expanded. With one group
    ''' open and one closed, the header keeps its last image.
    ''' </summary>
    Private Sub epbMain_GroupExpanded(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs) Handles epbMain.GroupExpanded
        Dim ls_keyExpanded As String

        ls_keyExpanded = e.Group.Key
        If ls_keyExpanded = "Explorer Bar" Then
            epbMain.Groups.Item(0).Settings.AppearancesSmall.HeaderAppearance.Image = Me.ImageList1.Images.Item(1)
            epbMain.Groups.Item(1).Expanded = True
            epbMain.Groups.Item(2).Expanded = True
        Else
            If epbMain.Groups.Item(1).Expanded = True And epbMain.Groups.Item(2).Expanded = True Then
                epbMain.Groups.Item(0).Settings.AppearancesSmall.HeaderAppearance.Image = Me.ImageList1.Images.Item(1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the custom label arrays, then builds captions from them. Every caption reads element 0
    ''' except the two other-hours labels, which use Employee elements 1 and 2.
    ''' </summary>
    Private Sub CustomLabels()
        gp_FillCustomLabelsArrays("ALL", "MAIN", True)

        lblEmpID.Text = mdlGCustomLabels.gs_Employee_CusLabels(0) & " ID"
        Frame1.Text = mdlGCustomLabels.gs_Employee_CusLabels(0) & " Settings "
        chkEmpID.Text = "Enable " & mdlGCustomLabels.gs_Employee_CusLabels(0) & "'s " & mdlGCustomLabels.gs_TimeEntry_CusLabels(0) & " monitoring"
        Label5.Text = "Monitor my " & mdlGCustomLabels.gs_Company_CusLabels(0) & " file every"

        'explorer bar
        Me.epbMain.Groups("Main").Items("Monitor Time Card").Text = "Monitor " & mdlGCustomLabels.gs_TimeEntry_CusLabels(0)
        ' Items are looked up by key and only their Text changes. epbMain_ItemClick matches on
        ' Key, so it still sees "Monitor Time Card" and "View Employee Hours" whatever the custom
        ' label says.
        Me.epbMain.Groups("Main").Items("View Employee Hours").Text = "View " & mdlGCustomLabels.gs_Employee_CusLabels(0) & " Hours"

        Me.epbMain.Groups("How Do I").Items("HDI4").Text = "Monitor " & mdlGCustomLabels.gs_Company_CusLabels(0) & " File"
        Me.epbMain.Groups("How Do I").Items("HDI5").Text = "Send " & mdlGCustomLabels.gs_TimeEntry_CusLabels(0) & " Notification"

        'menu
        Me.TB.Tools("mnuTimeEntry").SharedProps.Caption = "&" & mdlGCustomLabels.gs_TimeEntry_CusLabels(0)
        ' The "&" marks the next letter of each caption as its keyboard accelerator.
        Me.TB.Tools("mnuEmployeeHrs").SharedProps.Caption = mdlGCustomLabels.gs_Employee_CusLabels(0) & " &Hours"
        Me.TB.Tools("mnuSendTE").SharedProps.Caption = mdlGCustomLabels.gs_TimeEntry_CusLabels(0) & " &Monitoring"
        Me.TB.Tools("mnuTENotify").SharedProps.Caption = mdlGCustomLabels.gs_TimeEntry_CusLabels(0) & " &Notification"
        Me.TB.Tools("mnuSelectCompany").SharedProps.Caption = "&Select " & mdlGCustomLabels.gs_Company_CusLabels(0)

        lblOthHrs1.Text = mdlGCustomLabels.gs_Employee_CusLabels(1)
        lblOthHrs2.Text = mdlGCustomLabels.gs_Employee_CusLabels(2)

    End Sub

    ''' <summary>
    ''' Decides whether exit proceeds by setting gi_EndApp, with -1 meaning yes and 0 meaning no. -1
    ''' is also what True converts to, so the True checks here match it. While a timer pass is in
    ''' progress it returns at once and changes nothing.
    ''' </summary>
    Private Sub fp_Exit()
        Dim response As Integer
        Dim lb_result As Boolean
        Dim ls_MsgText As String

        Try
            If gi_TimerinProgress Then
                Exit Sub
            Else
                ' A checked Skip Warning box confirms exit without a prompt.
                If chkSkipWarning.CheckState = CheckState.Checked Then
                    gi_EndApp = True
                End If
                ' The prompt appears only when exit is not already decided and gb_DBChanged is
                ' False. In every other case exit is confirmed directly.
                If gi_EndApp = 0 And gb_DBChanged = False Then
                    ls_MsgText = "Are you sure you want to exit BillQuick Agent?" & vbCrLf & vbCrLf
                    ls_MsgText = ls_MsgText & "To disable this message in future check the" & vbCrLf
                    ls_MsgText = ls_MsgText & "'Skip Warning on Exit' option located in" & vbCrLf
                    ls_MsgText = ls_MsgText & "the 'Application Info' tab under 'Settings'." & vbCrLf
                    response = MessageBox.Show(ls_MsgText, "BillQuick Agent", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                    If response = MsgBoxResult.No Then
                        gi_EndApp = 0
                    Else
                        gi_EndApp = -1
                    End If
                Else
                    'Error will no longer be thrown when clicking on Exit Agent Menu item.
                    gi_EndApp = -1
                End If

            End If
            If Me.chkService.CheckState = CheckState.Checked And gi_EndApp = True Then
                If Not IsNothing(tmpService) Then
                    ' WaitForStatus is given no timeout, so exit blocks until the service reports
                    ' Stopped. The service is then started in place of the application. Any
                    ' exception here is reported.
                    tmpService.WaitForStatus(System.ServiceProcess.ServiceControllerStatus.Stopped)
                    tmpService.Start()
                End If
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

    End Sub

    ''' <summary>
    ''' Dispatches on the item's Key, not its displayed text. Tab shortcuts select the tab by key
    ''' and then call gp_SetTabs. Viewing and setting scheduled reports call fp_Reports with True
    ''' and False, and HDI1 to HDI6 open help topics 26 to 31. Keys not listed do nothing.
    ''' </summary>
    Private Sub epbMain_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles epbMain.ItemClick
        Dim ls_keyClicked As String
        Dim lForm As System.Windows.Forms.Form

        ls_keyClicked = e.Item.Key

        'If the shortcut clicked is to the time card monitoring then switch tab
        'If the shortcut clicked is to the employee hours tab then switch tab
        'If the shortcut clicked is to the application info then switch tab
        'If the shortcut clicked is to view alerts report then show alerts report
        'If the shortcut clicked is to view scheduled reports then show report scheduling
        'If the shortcut clicked is Set Up Alerts then launch alerts setup
        'In all other instances show the shortcut keys
        If ls_keyClicked = "Monitor Time Card" Then
            ssTabAP1.SelectedTab = ssTabAP1.Tabs("Time Card Monitoring")
            gp_SetTabs(ssTabAP1)
        ElseIf ls_keyClicked = "View Employee Hours" Then
            ssTabAP1.SelectedTab = ssTabAP1.Tabs("Employee Hours")
            gp_SetTabs(ssTabAP1)
        ElseIf ls_keyClicked = "Application Info" Then
            ssTabAP1.SelectedTab = ssTabAP1.Tabs("Application Info")
            gp_SetTabs(ssTabAP1)
        ElseIf ls_keyClicked = "View Alerts" Then
            fp_RunAlerts()
        ElseIf ls_keyClicked = "Set Alerts" Then
            fp_Alerts()
        ElseIf ls_keyClicked = "View Scheduled Reports" Then
            fp_Reports(True)
        ElseIf ls_keyClicked = "Set Report Scheduling" Then
            fp_Reports(False)
        ElseIf ls_keyClicked = "HDI1" Then
            gp_ShowHelp(26, Me)
        ElseIf ls_keyClicked = "HDI2" Then
            gp_ShowHelp(27, Me)
        ElseIf ls_keyClicked = "HDI3" Then
            gp_ShowHelp(28, Me)
        ElseIf ls_keyClicked = "HDI4" Then
            gp_ShowHelp(29, Me)
        ElseIf ls_keyClicked = "HDI5" Then
            gp_ShowHelp(30, Me)
        ElseIf ls_keyClicked = "HDI6" Then
            gp_ShowHelp(31, Me)
        End If
    End Sub

    ''' <summary>
    ''' Checking CC forces automatic email on, and chkSendAutoEmail_CheckedChanged clears CC when
    ''' automatic email is turned off. Through these two handlers, CC is never left checked without
    ''' automatic email.
    ''' </summary>
    Private Sub chkCC_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCC.CheckedChanged
        If chkCC.CheckState = CheckState.Checked Then
            chkSendAutoEmail.CheckState = CheckState.Checked
        End If
    End Sub

    Private Sub chkSendAutoEmail_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSendAutoEmail.CheckedChanged
        If chkSendAutoEmail.CheckState = CheckState.Unchecked Then
            chkCC.CheckState = CheckState.Unchecked
        End If
    End Sub

    Private Sub chkRun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRun.Click
        ' Click is raised after the checkbox has toggled, so gb_RunAt takes the new state.
        If chkRun.CheckState = CheckState.Checked Then
            gb_RunAt = True
        Else
            gb_RunAt = False
        End If
    End Sub

    Private Sub dtpRunAt_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpRunAt.ValueChanged
        ' Changing the time sets gb_RunAt only when Run is checked, and it never clears the flag.
        If chkRun.CheckState = CheckState.Checked Then
            gb_RunAt = True
        End If
    End Sub

    ''' <summary>
    ''' Checking the box stores "-1" and unchecks the startup box, and unchecking it stores "0". The
    ''' load reads "-1" back to restore the box, and fp_Exit uses the box to decide whether to start
    ''' the service.
    ''' </summary>
    Private Sub chkService_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkService.Click
        If chkService.CheckState = CheckState.Checked Then
            MessageBox.Show("You opted to run Agent as a service. In this mode, BillQuick Agent will perform the following tasks:" & vbCrLf & _
                            "1. Email incomplete or missing time card notifications." & vbCrLf & _
                            "2. Email Alerts." & vbCrLf & _
                            "3. Email scheduled Reports." & vbCrLf & vbCrLf & _
                            "BillQuick Agent Service uses SMTP settings to send these emails. Please make sure SMTP settings are set properly." & vbCrLf & _
                            "No screen preview or interaction will be available via Agent Service. However, you can do it by running BillQuick Agent application." & vbCrLf & _
                            "In order to run the service, you are required to exit the application first.", "BillQuick Agent 2009", MessageBoxButtons.OK, MessageBoxIcon.Information)
            gp_WritetoReg("RunAsService", "-1")
            gp_ShowHelp(44, Me)
            'startup service tray icon displays again when windows starts
            chkStartup.CheckState = CheckState.Unchecked
        Else
            gp_WritetoReg("RunAsService", "0")
        End If
    End Sub

    ''' <summary>
    ''' Accepts digits and Backspace (code 8), and any other key beeps and is dropped by setting
    ''' Handled. For example, typing "a" makes IsNumeric("a") False, so l_valid becomes 0 and
    ''' e.Handled is True.
    ''' </summary>
    Private Sub txtTCMaxEmail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTCMaxEmail.KeyPress
        Dim l_valid As Short
        ' Declare variable.

        l_valid = Asc(e.KeyChar)        ' Test for numbers and decimal (8 = BACKSPACE key.)
        If l_valid = 8 Then
            ' BACKSPACE
        Else
            If Not IsNumeric(Chr(l_valid)) Then
                l_valid = 0
                Beep()
            End If

            'Validation is not required with this textbox In Agent
            If txtNotifyMinutes.Text = "" Then
            ElseIf CDbl(Trim(txtNotifyMinutes.Text)) > 34627 Then
                ' On each key other than Backspace, txtNotifyMinutes is cleared when its trimmed
                ' value exceeds 34627. This applies to that box, not to the one being typed in.
                txtNotifyMinutes.Text = ""
            End If
        End If
        If l_valid = 0 Then
            e.Handled = True
        End If

    End Sub

End Class
