' Handles the form's menu and button actions: switching databases, opening the licensing and user
' screens, checking the supervisor login, configuring alerts, forcing notifications, showing
' reports, validating schedule input and closing. Most actions share module-level flags:
' gb_restart decides whether main() reruns to reload the program under a new database, with
' gb_settings True only during that rerun and gb_DBChanged set afterwards. The shared connection
' cnGlobal is opened with gp_cnGlobal(True, "") before it is queried and closed with
' gp_cnGlobal(False, "") when done. Errors are passed to gp_ExceptionHandler instead of being
' rethrown.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb

Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

#Region "Code for Shutdown event"


    ''' <summary>
    ''' Watches for the Windows query-end-session message so the rest of the form can tell a system
    ''' shutdown from a user close.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The flag is set before the message is passed on, so it is already True while the base
        ' form handles the query.
        If m.Msg = WM_QUERYENDSESSION Then  'call shutdown event
            systemShutdown = True
        End If
        MyBase.WndProc(m)
    End Sub


#End Region

    ''' <summary>
    ''' Opens the user-management dialog modally, passing it the current connection string plus
    ''' fixed product and help settings, and disposes it once the dialog returns.
    ''' </summary>
    Private Sub ShowLicensingConsole()
        Try
            Dim licenseconsole As New BQUserManagment100.frmUserManagment()
            licenseconsole.connectionString = gs_ConnectString
            licenseconsole.gs_prodVersion = "09"
            licenseconsole.gs_ProdCode = "AG"
            licenseconsole.gs_GroupHelpMapID = 6
            licenseconsole.gsHelpFilePath = "\Agent10.chm"
            licenseconsole.gsDwData = 5

            licenseconsole.ShowDialog()
            licenseconsole.Dispose()
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user pick a SQL database through frmOpenDataBase and, if the dialog requested a
    ''' restart, reloads the program through main().
    ''' </summary>
    Private Function fp_OpenSQL()
        Try


            Dim objOpenDataBase As New frmOpenDataBase
            objOpenDataBase.ShowDialog()
            ' gb_restart is set by the dialog's OK. When it is set, it is cleared and main() reruns
            ' with gb_settings True, and DoEvents lets the dialog finish closing first.
            If gb_restart Then
                gb_restart = False
                gb_settings = True
                Application.DoEvents()
                main()
            End If
            ' Both flags are reset on every path, whether or not main() ran.
            gb_settings = False
            gb_DBChanged = True

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            ' The Finally block reopens the shared connection even when the dialog or main()
            ' threw, so later code finds it open.
            gp_cnGlobal(True, "")

        End Try
    End Function


    ''' <summary>
    ''' Switches to an Access (Jet) database file chosen by the user. The current directory and
    ''' provider are saved first so they can be put back if the chosen file fails validation.
    ''' </summary>
    Private Function fp_OpenAccessFile()

        Try
            ' The last query time is kept here and restored near the end, so rerunning main() does
            ' not change when the next notification query runs.
            Dim tmpLastQueryTime As Object = fv_lastQueryTime

            Dim tempgs_DBDir As String = gs_DBDir
            Dim tempgs_DataProvider As String = gs_DataProvider
            Dim msDecision As String


            fs_dbdir = Trim(gf_OpenFile(1, msDecision, "Open BillQuick Agent Database"))
            ' A cancelled or empty file dialog leaves every setting unchanged.
            If fs_dbdir = "" Then Exit Function

            ' The provider is switched before validation; the Else branch restores the saved value
            ' if the file is rejected.
            gs_DataProvider = "JET"

            ' The paths are compared trimmed and case-insensitively, so choosing the database
            ' already in use skips both the switch and the restart.
            If fs_dbdir.Trim.ToUpper <> gs_DBDir.Trim.ToUpper Then

                ' The restart is requested before validation, so main() reruns below whether or
                ' not the new file is accepted.
                gb_restart = True
                ' The shared connection is closed before the new file is checked.
                gp_cnGlobal(False, "")
                If gf_CheckValidDB(fs_dbdir, False, "") Then
                    gs_DBDir = fs_dbdir
                    gs_SecurityOn = isSecurityOn()
                    frmLogin.chkremember.CheckState = CheckState.Unchecked
                    ' The accepted path is written to the registry along with Jet and
                    ' non-SQL-server settings.
                    gp_WritetoReg("DataBase", gs_DBDir)
                    gp_WritetoReg("DataProvider", "JET")
                    gp_WritetoReg("CHKSQLSERVER", "0")
                    gp_WritetoReg("SERVERTYPE", "Standard")

                    Me.Close()

                Else

                    ' On rejection the previous database's password is checked again and the saved
                    ' directory and provider are restored.
                    ff_CheckPassword(gs_DBDir)

                    gs_DataProvider = tempgs_DataProvider
                    gs_DBDir = tempgs_DBDir
                    cnGlobal.Close()
                    System.Windows.Forms.Application.DoEvents()
                End If

            End If

            If gb_restart Then
                gb_restart = False
                gb_settings = True
                main()

            End If
            gb_settings = False
            gb_DBChanged = True
            fv_lastQueryTime = tmpLastQueryTime

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Function

    ''' <summary>
    ''' Reuses the splash form as an information window: the progress bar and progress label are
    ''' hidden and the version label and close button are shown.
    ''' </summary>
    Private Sub fp_ShowInfo()
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Dim objSplash As frmsplash = frmsplash.DefInstance
            If objSplash IsNot Nothing Then
                With objSplash


                    .pbar.Visible = False
                    .lblProgress.Visible = False
                    .lblVersion.Visible = True
                    .cmdClose.Visible = True
                    .Visible = True
                    .Show()
                    .BringToFront()

                End With

            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default


        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the rule-copy dialog only when the AGENT table on ConAG holds at least one row; with
    ''' zero rows the user is told to save an employee first. There is no Try here, so a failed
    ''' count query propagates to the caller.
    ''' </summary>
    Private Sub fp_SaveSettings()

        Dim msMsg As String
        Dim nooffld As Integer

        Dim cmdCountAG As OleDbCommand
        Dim sCount As Object
        cmdCountAG = New OleDbCommand("SELECT Count(*) FROM AGENT", ConAG)
        sCount = cmdCountAG.ExecuteScalar
        nooffld = CInt(sCount)
        If nooffld <= 0 Then
            msMsg = "Please save the setting of atleast one employee"
            msMsg = msMsg + vbCrLf _
            & "so that you can copy the employee rules."
            MessageBox.Show(msMsg, "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Exit Sub
        End If

        Dim objCopyRules As New frmEmpRules
        objCopyRules.ShowDialog()

    End Sub

    ''' <summary>
    ''' Reloads the date-filtered data and then the vacation, sick and billing data, in that order.
    ''' </summary>
    Private Sub fp_Refresh()
        Try
            Call fp_FiltersDate()
            Call fp_GetVacSicBill()
        Catch ex As Exception
            ' These two exact message texts get a different caption from the handler, to mark them
            ' as connection problems during a refresh.
            If (ex.Message = "Connection failure") Or (ex.Message = _
            "ExecuteReader requires an open and available Connection. The connection's current state is Closed.") Then
                gp_ExceptionHandler(ex, False, "Refresh Error...", True)

            Else
                gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
            End If


        Finally
            'Reenable the mouse pointer to its normal state
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs the exit prompt, saves the time-card email limit to the registry and closes the form.
    ''' </summary>
    Private Sub fp_Close()
        Try
            Call fp_Exit()

            'Exit immediately if cancel pressed
            If gi_EndApp = 0 Then Exit Sub

            ' Set before the field check below, so it stays True even if the user is sent back to
            ' fix the field.
            fb_OKtoClose = True

            With txtTCMaxEmail
                ' A blank field becomes 100, which is then saved by the check that follows; a
                ' non-numeric entry is cleared and focused and the form stays open.
                If .Text.Trim <> "" Then
                    If IsNumeric(.Text) Then
                        Call gp_WritetoReg("MAXTCEMAILS", .Text)
                    Else
                        MessageBox.Show("Please enter a valid number in the maximum email limit field.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        .Text = ""
                        .Focus()
                        Exit Sub
                    End If
                Else
                    .Text = CStr(100)
                End If
            End With


            ' Example: a field holding " 250 " is saved as "250", and a blank field reaches here
            ' as "100" and is saved as "100".
            If IsNumeric(txtTCMaxEmail.Text.Trim) Then
                gp_WritetoReg("MAXTCEMAILS", txtTCMaxEmail.Text.Trim)
            Else
                gp_WritetoReg("MAXTCEMAILS", "5")
            End If

            Call Me.Close()


        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)

            End

        End Try
    End Sub


    ''' <summary>
    ''' Shows the reports form and, when showDD is True, opens its query-name list. This form is
    ''' then disabled so only the reports form takes input.
    ''' </summary>
    Private Sub fp_Reports(Optional ByVal showDD As Boolean = False)
        Try
            Me.Cursor = Cursors.WaitCursor
            frmReports.DefInstance.Show()
            If showDD Then frmReports.DefInstance.cmbQueryName.ToggleDropdown()
            Me.Cursor = Cursors.Default
            Me.Enabled = False
        Catch ex As Exception
            gp_ExceptionHandler(ex, True, "BillQuick Agent 2009", True)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the alert database exists in the application folder and then opens the alert
    ''' settings UI, passing it the connection, SMTP settings and custom labels.
    ''' </summary>
    Private Sub fp_Alerts()
        Dim AlertDBPath As String = AppPath & "\AlertDB.mdb"
        Dim objBQAlert As AgentAlertDll2009.clsBQAlert
        Dim sPath As String

        Try
            If Not System.IO.File.Exists(AlertDBPath) Then
                ' Cancelling the prompt, or choosing no file, leaves without opening the alert UI.
                If MessageBox.Show("The Alert Database could not be located." & vbCrLf & "Please select the AlertDB for Agent Alert to function.", "BillQuick Agent Alert", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.OK Then

                    sPath = Trim(gf_OpenFile(2, "", "Open the BillQuick Agent Alert Database"))
                    If sPath <> "" Then
                        ' The chosen file is moved, not copied, into the application folder under
                        ' the expected name, so it is gone from its old location.
                        System.IO.File.Move(sPath, AppPath & "\AlertDB.mdb")
                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If

            objBQAlert = New AgentAlertDll2009.clsBQAlert()
            ' Every setting is assigned through the class name, as a shared member of clsBQAlert,
            ' and not through the instance created above.
            AgentAlertDll2009.clsBQAlert.pDataProvider = gs_DataProvider
            AgentAlertDll2009.clsBQAlert.pConnectString = gs_ConnectString
            ' The SMTP fields are cleared first and then port, user name, password and sender
            ' address are reloaded from the registry, so a missing registry entry leaves an empty
            ' string.
            AgentAlertDll2009.clsBQAlert.pSMTPServer = ""
            AgentAlertDll2009.clsBQAlert.pSMTPNeedsLogin = False
            AgentAlertDll2009.clsBQAlert.pSMTPUserID = ""
            AgentAlertDll2009.clsBQAlert.pSMTPPassword = ""
            AgentAlertDll2009.clsBQAlert.pSMTPPort = ""

            ' Only element 0 of each custom-label array is passed on.
            AgentAlertDll2009.clsBQAlert.ProjectCustomLabel = gs_Project_CusLabels(0)
            AgentAlertDll2009.clsBQAlert.EmployeeCustomLabel = gs_Employee_CusLabels(0)
            AgentAlertDll2009.clsBQAlert.ClientCustomLabel = gs_Client_CusLabels(0)
            AgentAlertDll2009.clsBQAlert.VendorCustomLabel = gs_Vendor_CusLabels(0)

            AgentAlertDll2009.clsBQAlert.pSMTPPort = gf_GetRegSetting("SMTPPort", "")
            AgentAlertDll2009.clsBQAlert.pSMTPUserID = gf_GetRegSetting("UserName", "")
            AgentAlertDll2009.clsBQAlert.pSMTPPassword = gf_GetRegSetting("UserPassword", "")
            AgentAlertDll2009.clsBQAlert.pSMTPFromEmailAddress = gf_GetRegSetting("EmailFrom", "")
            AgentAlertDll2009.clsBQAlert.pHelpFilePath = gsHelpFilePath
            ' A Jet connection string for the alert database is built from the same path that was
            ' checked above.
            AgentAlertDll2009.clsBQAlert.pConnectStringAG = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & AlertDBPath & ";Jet OLEDB:Database Password='YOUR_DB_PASSWORD'"

            AgentAlertDll2009.clsBQAlert.ShowUI()
            objBQAlert = Nothing

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    ''' <summary>
    ''' Only sets state: no query runs here. The notification run itself reads these values later.
    ''' </summary>
    Private Sub fp_RunAlerts()
        Try
            fb_TimeNotificationOnly = False
            gb_AfterLoad = False 'gb_AfterLoad is used in TimerReminder to check whether Notification is running from timer or not
            ' OLE Automation dates count days as whole units, so subtracting 10 gives ten days
            ' before now; for example 45000.5 becomes 44990.5.
            fv_lastQueryTime = DateTime.FromOADate(Now.ToOADate - 10)
            ls_ForceAction = 1

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    ''' <summary>
    ''' Forces a time-card-only notification at once by calling the timer's tick handler directly,
    ''' with the last query time moved back ten days.
    ''' </summary>
    Private Sub fp_TimeCardNotify()
        Try
            fb_TimeNotificationOnly = True
            fv_lastQueryTime = DateTime.FromOADate(Now.ToOADate - 10)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ls_ForceAction = 0
            tmrTC_Tick(tmrTC, New System.EventArgs())
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' Cleared after the synchronous tick, so later timer ticks run the full notification
            ' again.
            fb_TimeNotificationOnly = False

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub


    ''' <summary>
    ''' Runs the startup wizard modally and, if it requested a restart, reruns main(). The DoEvents
    ''' calls let the dialog finish closing before and after the reload.
    ''' </summary>
    Private Sub fp_WizardClick()

        Try
            Dim objwiz As FrmStartUp
            objwiz = New FrmStartUp
            objwiz.ShowDialog()
            If gb_restart Then
                gb_settings = True
                Application.DoEvents()
                main()
                Application.DoEvents()
            End If
            gb_settings = False

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            txtNotifyMinutes.Text = txtNotifyMinutes.Text
            ' Reopens the shared connection whether or not the wizard or main() threw.
            gp_cnGlobal(True, "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the licensing console only for the supervisor account. When SecurityTable has no
    ''' module-0 row for SUPERVISOR, the console opens without any password check.
    ''' </summary>
    Private Sub fp_CheckIsValidSupervisor()

        Dim drUserInfo As OleDbDataReader
        Dim ls_Password As String
        Dim ls_Settings As String
        Dim ls_TempPassword As String

        Dim cmdCount As OleDbCommand
        Dim sCmd As String
        Dim nooffld As Integer

        gs_TempUserID = "SUPERVISOR"
        sCmd = "SELECT Settings FROM SecurityTable WHERE ModuleID=0"
        sCmd = sCmd & " AND EmployeeID=?"

        gp_cnGlobal(True, "")

        Try
            cmdCount = New OleDbCommand("SELECT Count(*) FROM SecurityTable WHERE ModuleID=0 AND EmployeeID=?", cnGlobal)
            cmdCount.Parameters.AddWithValue("@EmployeeID", gs_TempUserID)
            nooffld = CInt(cmdCount.ExecuteScalar)
            cmdCount.Dispose()

            Dim cmdCheckUsr As New OleDbCommand(sCmd + ";", cnGlobal)
            cmdCheckUsr.Parameters.AddWithValue("@EmployeeID", gs_TempUserID)

            If nooffld > 0 Then
                Try


                    drUserInfo = cmdCheckUsr.ExecuteReader


                    While drUserInfo.Read
                        ls_Settings = drUserInfo.Item("Settings") & ""
                        ' Settings holds an encoded password, then "|", then further text. For
                        ' "abc|xyz", the password part is "abc" and ls_TempPassword is "|xyz",
                        ' including the bar.
                        ls_Password = VB.Left(ls_Settings, InStr(1, ls_Settings, "|", VB.CompareMethod.Binary) - 1)
                        ls_TempPassword = VB.Mid(ls_Settings, InStr(1, ls_Settings, "|", VB.CompareMethod.Binary))

                        ' If Settings has no "|", InStr returns 0 and Left is called with length
                        ' -1, which throws; the empty inner Catch then ends the loop without a
                        ' message.
                        ls_Password = DoDecrypt(ls_Password)
                        ls_Settings = Trim(ls_Password) & Trim(ls_TempPassword)
                        gs_Password = Trim(ls_Password)

                        If UCase(gs_TempPassword) = UCase(gs_Password) Then
                            gs_UserID = gs_TempUserID
                        Else
                            gs_UserID = "#Incorrect#Password#"
                        End If

                        ' The decoded password is compared case-insensitively with the password
                        ' entered earlier in gs_TempPassword.
                        If UCase(gs_Password) = UCase(gs_TempPassword) Then

                            gs_UserID = gs_TempUserID
                            gs_Password = gs_TempPassword
                            ShowLicensingConsole()

                        Else
                            MessageBox.Show("Please login as Supervisor!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If


                    End While
                Catch exRead As Exception
                Finally
                    drUserInfo.Close()
                    drUserInfo = Nothing
                    cmdCheckUsr.Dispose()
                End Try
            Else
                ' No security row means no password to check, so the supervisor identity is taken
                ' as given.
                gs_UserID = gs_TempUserID
                gs_Password = gs_TempPassword
                ShowLicensingConsole()

            End If

            gp_cnGlobal(False, "")

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "Login Failed!", True)
            gp_cnGlobal(False, "")

        End Try
    End Sub


    Private Sub cmdLogin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        fp_CheckIsValidSupervisor()
    End Sub

    Private Sub cmdReports_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        frmReports.DefInstance.Show()

        Me.Cursor = Cursors.Default
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns True only when an employee is named, at least one frequency is checked and at least
    ''' one weekday is checked, tested in that order. The first failure shows a message and focuses
    ''' the offending control.
    ''' </summary>
    Private Function ff_CheckData() As Boolean

        Dim s_Employee As String
        Try
            ' The result is set to True first, so an exception caught below still returns True.
            ff_CheckData = True

            s_Employee = Trim(cmbEmp.Text)
            If Len(Trim(s_Employee)) = 0 Then
                MessageBox.Show("EmployeeID cannot be left blank.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                cmbEmp.Focus()
                ff_CheckData = False
                Exit Function
            End If


            If chkDaily.Checked = False And chkWeekly.Checked = False Then
                MessageBox.Show("You have not selected a frequency for Time Card Check!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                chkWeekly.Focus()
                ff_CheckData = False
                Exit Function
            End If

            If chkDaySun.CheckState = CheckState.Unchecked And chkDayMon.CheckState = CheckState.Unchecked And _
            chkDayTue.CheckState = CheckState.Unchecked And chkDayWed.CheckState = CheckState.Unchecked And _
            chkDayThur.CheckState = CheckState.Unchecked And chkDayFri.CheckState = CheckState.Unchecked And _
            chkDaySat.CheckState = CheckState.Unchecked Then
                MessageBox.Show("Please select days for Time Card Check!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                chkDaySun.Focus()
                ff_CheckData = False
                Exit Function
            End If

            Exit Function
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
            Exit Function
        End Try
    End Function


    Private Sub cmdusers_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUsers.Click
        Try
            ' Shows the active-users form only when the user count is nonzero.
            If gi_BQUserCount = 0 Then
                MessageBox.Show("No user is currently working on BillQuick.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            bqusers.DefInstance.Show()
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    ''' <summary>
    ''' Choosing a date in either picker switches the date filter on, so the picked date takes
    ''' effect without a separate click.
    ''' </summary>
    Private Sub datefrom_CloseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles datefrom.CloseUp
        chkDateFilter.CheckState = CheckState.Checked
    End Sub

    Private Sub dateto_CloseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dateto.CloseUp
        chkDateFilter.CheckState = CheckState.Checked
    End Sub

    Private Sub frmAgent_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' The time-card timer is started only after loading has finished or when the form was
            ' opened from the login menu.
            If fi_formLoadCompleted = True Or gb_ClickedFromLoginMenu Then
                tmrTC.Enabled = True
            End If
            If gb_Logindialogshown Then
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
