' Part of the main agent window: it sends scheduled alerts through the shared settings of
' AgentAlertDll2009.clsBQAlert, routes clicks from both toolbars to the form's other procedures,
' and registers the product against the licensing database. fp_SendAlterts copies the form's
' global email, database and label settings into clsBQAlert's shared properties, then calls
' SendAlerts. Closing the form writes window position and user options to the registry. It then
' closes the dependent forms and the open connections, and ends usage tracking. lblRegister_Click
' opens cnGlobal only for the time it takes to check the license and save a key.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports AgentAlertDll2009
Imports BQInstrument100
Imports TimeLockRegLicProc


Partial Public Class frmAgent
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends alerts only when AlertDB.mdb exists in AppPath; otherwise it does nothing except
    ''' update the busy captions. All settings go through shared members of clsBQAlert, so each call
    ''' sets them again before SendAlerts runs.
    ''' </summary>
    Private Sub fp_SendAlterts()
        Try
            DefInstance.Text = "BillQuick Agent is checking for scheduled Alerts(busy)"
            NotifyIcon1.Text = "BillQuick Agent is checking for scheduled Alerts(busy)"
            ' Lets the window and tray icon repaint the busy text before the alert run holds the
            ' UI thread.
            System.Windows.Forms.Application.DoEvents()
            Dim gs_AlertDBPath As String = AppPath & "\AlertDB.mdb"
            If System.IO.File.Exists(gs_AlertDBPath) Then
                Dim oclsBQAlert As New AgentAlertDll2009.clsBQAlert
                ' Any value other than "MAPI" is treated as SMTP, so an empty or unknown setting
                ' still sends by SMTP.
                If gs_EmailUsing = "MAPI" Then
                    AgentAlertDll2009.clsBQAlert.pUseForEmail = "MAPI"
                    AgentAlertDll2009.clsBQAlert.pSMTPServer = ""
                    AgentAlertDll2009.clsBQAlert.pSMTPFromEmailAddress = ""
                Else
                    AgentAlertDll2009.clsBQAlert.pUseForEmail = "SMTP"

                    ' Both branches below end up storing the registry value, with an empty string
                    ' when the setting is missing.
                    Dim sSMTP As String = gf_GetRegSetting("SMTPServer", "")
                    If sSMTP <> "" Then
                        AgentAlertDll2009.clsBQAlert.pSMTPServer = sSMTP
                    Else
                        AgentAlertDll2009.clsBQAlert.pSMTPServer = ""
                    End If
                    Dim sEmailFrom As String = gf_GetRegSetting("EmailFrom", "")

                    If sEmailFrom <> "" Then
                        AgentAlertDll2009.clsBQAlert.pSMTPFromEmailAddress = sEmailFrom
                    Else
                        AgentAlertDll2009.clsBQAlert.pSMTPFromEmailAddress = ""
                    End If
                End If
                ' Login fields are reset on every run, so SMTP authentication is never enabled
                ' from this path.
                AgentAlertDll2009.clsBQAlert.pSMTPNeedsLogin = False
                AgentAlertDll2009.clsBQAlert.pSMTPUserID = ""
                AgentAlertDll2009.clsBQAlert.pSMTPPassword = ""
                AgentAlertDll2009.clsBQAlert.pDataProvider = gs_DataProvider
                AgentAlertDll2009.clsBQAlert.pConnectString = gs_ConnectString


                ' Only element 0 of each custom label array is handed over for use in alert text.
                AgentAlertDll2009.clsBQAlert.ProjectCustomLabel = gs_Project_CusLabels(0)
                AgentAlertDll2009.clsBQAlert.EmployeeCustomLabel = gs_Employee_CusLabels(0)
                AgentAlertDll2009.clsBQAlert.ClientCustomLabel = gs_Client_CusLabels(0)
                AgentAlertDll2009.clsBQAlert.ActivityCustomLabel = gs_ActivityCode_CusLabels(0)
                AgentAlertDll2009.clsBQAlert.ExpenseCustomLabel = gs_ExpenseCode_CusLabels(0)

                ' Separate Jet OLEDB 4.0 connection string for the alert database, built from the
                ' same path tested by File.Exists above.
                AgentAlertDll2009.clsBQAlert.pConnectStringAG = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AlertDBPath & ";Jet OLEDB:Database Password='<alert-db-password>'"

                AgentAlertDll2009.clsBQAlert.SendAlerts("")
                oclsBQAlert = Nothing
            End If
        Catch ex As Exception
            ' Errors are reported through the shared handler and are not rethrown, so a failed run
            ' does not stop the caller.
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    Private Function fp_DisableButtons()
        Me.TB1.Tools("kSave").SharedProps.Enabled = False
        Me.TB1.Tools("kSaveAs").SharedProps.Enabled = False
        Me.TB1.Tools("kAbout").SharedProps.Enabled = False
        Me.TB1.Tools("kRefresh").SharedProps.Enabled = False
    End Function


    ''' <summary>
    ''' Dispatches menu items by tool key. Keys that match no case are ignored. Only the help call
    ''' has its own Try, so exceptions from the other procedures leave this handler.
    ''' </summary>
    Private Sub TB_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles TB.ToolClick
        Dim objfrmLogin As frmLogin

        Select Case e.Tool.Key
            Case "mnuSelectBQStandard"
                fp_OpenAccessFile()
            Case "mnuBQSQL"
                fp_OpenSQL()
            Case "mnuLicUsr"
                fp_CheckIsValidSupervisor()
            Case "mnuLogin"
                objfrmLogin = New frmLogin
                ' The flag is set only while the modal login dialog is open, so code that checks
                ' it can tell the dialog came from this menu item.
                gb_ClickedFromLoginMenu = True
                frmLogin.ShowDialog()
                gb_ClickedFromLoginMenu = False
            Case "mnuStartupWizard"
                fp_WizardClick()
            Case "mnuRegistration"
                ' The menu passes its ToolClickEventArgs as the EventArgs that the registration
                ' handler expects.
                lblRegister_Click(sender, e)
            Case "mnuSendTE"
                gp_SetTabs(ssTabAP1)
                ssTabAP1.SelectedTab = ssTabAP1.Tabs("Time Card Monitoring")
            Case "mnuEmployeeHrs"
                gp_SetTabs(ssTabAP1)
                ssTabAP1.SelectedTab = ssTabAP1.Tabs("Employee Hours")
            Case "mnuAlert"
                fp_Alerts()
            Case "mnuApplicationInfo"
                gp_SetTabs(ssTabAP1)
                ssTabAP1.SelectedTab = ssTabAP1.Tabs("Application Info")
            Case "mnuRunAlerts"
                fp_RunAlerts()
            Case "mnuTENotify"
                fp_TimeCardNotify()
            Case "mnuAbout"
                fp_ShowInfo()
            Case "mnuHelpIndex"
                Try
                    gp_ShowHelp(1, Me)
                Catch ex As Exception
                    gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
                End Try
            Case "mnuExit"
                fp_Close()
            ' Both this key and mnuSetRptScheduling open reports with False; only mnuVShReports
            ' passes True.
            Case "mnuMdfSchRpts"
                fp_Reports(False)
            Case "mnuSetRptScheduling"
                fp_Reports(False)
            Case "mnuVShReports"
                fp_Reports(True)
            Case "mnuCheckUpdates"
                gp_GetUpdates(False)

        End Select
    End Sub
    ''' <summary>
    ''' Second toolbar. Unlike the menu handler, every action here runs inside one Try, so any
    ''' exception goes to the shared handler.
    ''' </summary>
    Private Sub TB1_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles TB1.ToolClick
        Try
            Select Case e.Tool.Key
                Case "kHelp"
                    gp_ShowHelp(1, Me)
                Case "kWizard"
                    fp_WizardClick()
                Case "kTCNotify"
                    fp_TimeCardNotify()
                Case "kRunAlerts"
                    fp_RunAlerts()
                Case "kAlerts"
                    fp_Alerts()
                Case "kReports"
                    fp_Reports(False)
                Case "kExit"
                    fp_Close()
                Case "kSave"
                    ' Save runs only after ff_CheckData returns True; a False result leaves the
                    ' data unsaved.
                    If Not ff_CheckData() Then Exit Sub
                    fp_UpdateData()
                Case "kSaveAs"
                    fp_SaveSettings()
                Case "kRefresh"
                    fp_Refresh()
                Case "kAbout"
                    fp_ShowInfo()

            End Select
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    ''' <summary>
    ''' Persists window state and options under the "AG100" settings key, then releases dependent
    ''' forms and connections.
    ''' </summary>
    Private Sub frmAgent_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Dim strSub As String
            Dim strName As String
            Dim strValue As String

            'save setings for the form position
            If chkhide = True Or Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
                ' Hidden or minimized windows store only State "2", so the position saved from an
                ' earlier normal close is kept.
                gf_SaveRegSetting("AG100", Me.Name, "State", "2")
            Else
                'BillQuick Agent Window position
                strName = Me.Name
                strSub = "Top"
                strValue = CStr(Me.Top)
                gf_SaveRegSetting("AG100", strName, strSub, strValue)
                ' Each value is saved from the current bound and assigned back after the write.
                Me.Top = CInt(strValue)
                Me.Name = strName
                strSub = "Height"
                strValue = CStr(Me.Height)
                gf_SaveRegSetting("AG100", strName, strSub, strValue)
                Me.Height = CInt(strValue)
                Me.Name = strName
                strSub = "Width"
                strValue = CStr(Me.Width)
                gf_SaveRegSetting("AG100", strName, strSub, strValue)
                Me.Width = CInt(strValue)
                Me.Name = strName
                strSub = "Left"
                strValue = Me.Left
                gf_SaveRegSetting("AG100", strName, strSub, strValue)
                Me.Left = CInt(strValue)
                Me.Name = strName
                strSub = "State"
                strValue = "0"
                gf_SaveRegSetting("AG100", strName, strSub, strValue)
                Me.Name = strName
            End If

            ' The Run entry gets the executable path when startup is checked and an empty value
            ' when it is not.
            If Me.chkStartup.CheckState = System.Windows.Forms.CheckState.Checked Then
                gp_WritetoReg_Local("Software\Microsoft\Windows\CurrentVersion\Run", "AG100", AppPath & "\Agent2009")
            Else
                gp_WritetoReg_Local("Software\Microsoft\Windows\CurrentVersion\Run", "AG100", "")
            End If

            'Save Email Settings
            If Me.optUseMAPI.Checked = True Then
                ' MAPI is written only through gp_WritetoReg, while SMTP is also written to the
                ' AG100 GENERAL section.
                gp_WritetoReg("EmailUsing", "MAPI")
            Else
                gf_SaveRegSetting("AG100", "GENERAL", "EmailUsing", "SMTP")
                gp_WritetoReg("EmailUsing", "SMTP")
            End If

            'Save Skip Notify Warning
            gf_SaveRegSetting("AG100", "GENERAL", "SkipWarning", CStr(Me.chkSkipWarning.CheckState))

            'Save Auto Update Settings
            gp_WritetoReg("NotifyMinutes", Me.txtNotifyMinutes.Text)

            ' This CheckState value is replaced by the "1" or "0" written below, so the later
            ' write decides what is stored.
            gf_SaveRegSetting("AG100", "GENERAL", "Auto_Update", CStr(Me.chkAutoUpdate.CheckState))
            gp_WritetoReg("SendAutoEmail", CStr(Me.chkSendAutoEmail.CheckState))

            'sending AutoEmail
            gp_WritetoReg("CCManager", CStr(Me.chkCC.CheckState))
            gp_WritetoReg("RunAt", CStr(Me.chkRun.CheckState))
            gp_WritetoReg("RunAtTime", Me.dtpRunAt.Text)


            If Me.chkAutoUpdate.Checked = True Then
                gf_SaveRegSetting("AG100", "GENERAL", "Auto_Update", "1")
            Else
                gf_SaveRegSetting("AG100", "GENERAL", "Auto_Update", "0")
            End If
            If Me.chkAutoUpdateLoc.Checked = True Then
                gf_SaveRegSetting("AG100", "GENERAL", "chkAutoUpdateLoc", "1")
            Else
                gf_SaveRegSetting("AG100", "GENERAL", "chkAutoUpdateLoc", "0")
            End If
            gf_SaveRegSetting("AG100", "GENERAL", "UPDATE_FOLDER", Me.txtAutoUpdatefolder.Text.Trim)

            ' Dependent forms are closed only when their loaded flags are set, and each default
            ' instance is cleared so a later use gets a new one.
            If gb_AgentMsgLoad = True Then
                frmAgentMsg.DefInstance.Close()
                frmAgentMsg.DefInstance = Nothing
            End If

            If gb_FrmReports = True Then
                frmReports.DefInstance.Close()
                frmReports.DefInstance = Nothing
            End If
            If Not ConAG Is Nothing Then
                ' A connection that is not Open is neither closed nor set to Nothing here.
                If ConAG.State = System.Data.ConnectionState.Open Then
                    ConAG.Close()
                    ConAG = Nothing
                End If
            End If


            If Not cnGlobal Is Nothing Then
                If cnGlobal.State = System.Data.ConnectionState.Open Then
                    cnGlobal.Close()
                    cnGlobal = Nothing
                End If
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try

        ' Reached whether or not the save block finished without error; errors are reported in
        ' the Catch.
        If Not objBQInstrumentGlobal Is Nothing Then
            objBQInstrumentGlobal.EndUsageTrack(Me.Name)
        End If

    End Sub

    ''' <summary>
    ''' Shared by the label click and the mnuRegistration menu item. The company name and a
    ''' licensing check come first, and only then is a key requested.
    ''' </summary>
    Private Sub lblRegister_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblRegister.Click
        Dim gsRegisteredCode As String

        Try
            ' cnGlobal is opened only when closed, but the Finally closes it in every case, even
            ' if it was open before.
            If cnGlobal.State = ConnectionState.Closed Then
                cnGlobal.Open()
            End If

            If gs_CoName <> "" Then
                Dim LP_Status As Long
                LP_Status = gf_CheckLicensing(cnGlobal, gs_CoName, "AG09", "BillQuick Agent", "2009V100")
                ' With Option Strict Off, True compares as -1, so the key prompt appears only when
                ' the licensing check returns -1.
                If LP_Status = True Then
                    Dim msg As String
                    msg = "Company Name: " & gs_CoName & vbLf
                    msg += "Enter registration code:"
                    gsRegisteredCode = InputBox(msg, "Registration Key")
                    gsRegisteredCode = Trim(gsRegisteredCode)
                    ' A Cancel or a blank entry gives an empty string and ends the sub; the
                    ' Finally still closes the connection.
                    If gsRegisteredCode = "" Then
                        Exit Sub
                    Else
                        ' The trimmed code is checked against the company name together with the
                        ' global product code and append characters, and saved only if valid.
                        If gf_ValidateAndSaveRegKey(gsRegisteredCode, gs_CoName, gs_ProdCode, gs_ProdAppendChars) = True Then
                            MessageBox.Show("Registered Successfully!", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("Registration failed!", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                Else
                    MessageBox.Show("Licensing cannot be validated! To Register product needs to be licensed first.", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                MessageBox.Show("You must first enter a company name info in your BillQuick.", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            cnGlobal.Close()
        End Try
    End Sub

End Class
