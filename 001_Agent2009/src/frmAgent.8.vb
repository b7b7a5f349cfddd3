' Runs part of the agent's main form. It fills the employee grid combo from the Employee and Agent
' tables, opens the rule-copy dialog, runs an immediate notification check, switches toolbar tools
' on and off, and checks and saves the notify-minutes value to the registry. It also reads and
' writes per-module security settings, stored as pipe-delimited flag strings in SecurityTable, and
' supplies built-in defaults when no row exists. ConAG serves agent data and cnGlobal serves
' employee and security data; ff_getSecuritySettings opens its own connection instead. Shared
' flags such as fb_TimeNotificationOnly, fb_OKtoClose and gi_EndApp steer what the timer and close
' paths do.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.Net.Mail

Imports BQUserManagment100
Imports BQTimeLock100Net
Imports Infragistics.Win.UltraWinGrid
Partial Public Class frmAgent
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Refuses to open the rule-copy dialog until the Agent table holds at least one row, because
	''' there would be no employee to copy rules from.
	''' </summary>
	Private Sub cmdMore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		'Shows the form to allow users to copy the rules of one employee to the others
		'If there is not any employee, show a message box to save the employee settings first
        Dim liEmpCount As Integer
        Dim cmrgetEmp As OleDbCommand
        Dim lrsgetEmp As Object
		Dim lsMessage As String
		'Check if there is any employee available
        cmrgetEmp = New OleDbCommand("SELECT Count(*) FROM AGENT", ConAG)
        ' ConAG must already be open here, since ExecuteScalar throws on a closed connection.
        ' Because Option Strict is Off, the scalar count is converted implicitly to Integer on the
        ' next line.
        lrsgetEmp = cmrgetEmp.ExecuteScalar
        liEmpCount = lrsgetEmp

        If liEmpCount <= 0 Then
            lsMessage = "Please save the setting of atleast one employee"
            lsMessage = lsMessage & vbCrLf & "so that you can copy the employee rules."

            MessageBox.Show(lsMessage, "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

		'Show the form
        Dim objEmpRules As New frmEmpRules
		' The dialog is modal, so this handler does not return until the rule-copy form is closed.
		objEmpRules.ShowDialog()
	End Sub


	''' <summary>
	''' Forces one pass of the timer work at once, limited to notification alerts.
	''' </summary>
	Private Sub cmdCheck_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        'Performs Alert Check Instantly for Notification Alerts
        fb_TimeNotificationOnly = True
        ' Moves the last query time ten days back, because OLE Automation dates count in days, so
        ' the forced pass looks at a wider window than the last timer run did.
        fv_lastQueryTime = System.DateTime.FromOADate(Now.ToOADate - 10)

        Cursor.Current = Cursors.WaitCursor
        ' Calls the tick handler directly and synchronously, so the flag set above is still True
        ' for the whole pass.
        tmrTC_Tick(tmrTC, New System.EventArgs())
        Cursor.Current = Cursors.Default

        ' Resets the flag after the pass, so later ticks raised by the timer itself see it as
        ' False.
        fb_TimeNotificationOnly = False
	End Sub

    Private Sub cmdclose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Try

            ' Sets the flag before Close so that the form's closing code can read it while the
            ' form shuts down.
            fb_OKtoClose = True
            Me.Close()

            ' A nonzero gi_EndApp means the whole program should end, not just this form. The
            ' timer is stopped and the tray icon hidden before the process is ended.
            If gi_EndApp <> 0 Then
                tmrTC.Stop()
                NotifyIcon1.Visible = False
                Application.Exit()
                End
            End If
        Catch excep As Exception
            ' Even after an error the process is ended with End, so a failed close never leaves
            ' the agent running half torn down.
            gp_ExceptionHandler(excep, False, "BillQuick Agent 2009", True)
            End
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds gtb_AgentUser, the table bound to cmbEmp, with one row per active employee. Each
    ''' row carries an Agent-user flag from ConAG and a vendor flag from cnGlobal. If there are no
    ''' active employees at all, it clears the stored database choice and ends the program.
    ''' </summary>
    Private Sub fs_populatecombo()
        'In populatecombo procedure, we check if there is any data in table. If yes, populate combo with
        ' the data else do nothing
        Dim adp As OleDbDataAdapter
        Dim cbd As OleDbCommandBuilder
        Dim ds As DataSet
        Dim indx As Integer
        Dim r As DataRow
        Dim strsql As String
        Dim isUser As Short
        Dim flag As Integer
        Dim ExistingUser As OleDbCommand
        Dim userStatus As OleDbCommand
        Dim strEmpID As String

        Try
            ds = New DataSet
            ' Opens the shared cnGlobal connection. It is closed again near the end of the Try
            ' block by gp_cnGlobal(False, "").
            gp_cnGlobal(True, "")

            'SET OUT THE EmployeeID,EmpFname to COMBO BOX
            If chkShowVendor.CheckState = CheckState.Checked Then
                'show all the empoyees
                strsql = "SELECT EmployeeID, EmpFName, EmpLName FROM Employee WHERE (Status='Active' OR Status IS NULL) ORDER BY EmployeeID;"
            Else
                'Don't show the Vendors
                strsql = "SELECT EmployeeID, EmpFName, EmpLName FROM Employee WHERE (Status='Active' OR Status IS NULL) AND IsSub=0 ORDER BY EmployeeID;"
            End If

            ' Both the employee query and the per-row IsSub lookup below run on cnGlobal, so it
            ' must stay open until the loop finishes.
            adp = New OleDbDataAdapter(strsql, cnGlobal)
            cbd = New OleDbCommandBuilder(adp)

            'CLEAR DATASET
            ds.Clear()

            adp.Fill(ds, "Employee")

            ' Empties the bound table before refilling it, so repeated entries into the combo do
            ' not pile up duplicate rows.
            If Not gtb_AgentUser Is Nothing Then
                gtb_AgentUser.Clear()
            End If

            If ds.Tables("Employee").Rows.Count > 0 Then
                'trace the user id in Agent Table and populate Combo
                With ds.Tables("Employee")
                    For indx = 0 To .Rows.Count - 1
                        strEmpID = ds.Tables("Employee").Rows(indx).Item("EmployeeID") & ""

                        'add strings to tb, so as to display in Grid
                        r = gtb_AgentUser.NewRow

                        r.Item("EmployeeID") = strEmpID & ""


                        ' Two extra queries run for each employee, so loading N employees costs 2N
                        ' additional round trips. The ID passes through gf_CleanString because it
                        ' is concatenated into the SQL text.
                        ExistingUser = New OleDbCommand("SELECT chkEmployee FROM Agent WHERE EmployeeID = '" & gf_CleanString(strEmpID) & "'", ConAG)
                        ' With Option Strict Off, a missing Agent row gives Nothing, which
                        ' converts to 0. Only a positive chkEmployee value marks the row as an
                        ' agent user.
                        flag = ExistingUser.ExecuteScalar

                        'check whether the employee is an agent user
                        If flag > 0 Then 'user exist
                            r.Item("AgentUser") = True
                        Else
                            r.Item("AgentUser") = False
                        End If

                        r.Item("EmpLName") = ds.Tables("Employee").Rows(indx).Item("EmpLName") & ""
                        r.Item("EmpFName") = ds.Tables("Employee").Rows(indx).Item("EmpFName") & ""

                        userStatus = New OleDbCommand("SELECT IsSub FROM Employee WHERE EmployeeID = '" & gf_CleanString(strEmpID) & "'", cnGlobal)
                        isUser = userStatus.ExecuteScalar
                        ' Any IsSub value other than -1 is stored as 0. The grid's value list has
                        ' an entry only for -1, so only those rows show the vendor picture.
                        If isUser = -1 Then
                            r.Item("IsSub") = -1
                        Else
                            r.Item("IsSub") = 0
                        End If

                        gtb_AgentUser.Rows.Add(r)
                        r = Nothing

                    Next
                End With

                ' The binding happens after every row is added, so the combo sees the complete
                ' table in one go.
                cmbEmp.DataSource = gtb_AgentUser

                'if a row is not selected, DoubleClick will cause null value returned.
                cmbEmp.Rows(0).Selected = True
                cmbEmp.Rows(0).Activated = True

            Else
                'There is no employee in the database
                MessageBox.Show("BillQuick database does not have any active " & gs_Employee_CusLabels(0) & "." & vbCrLf & "Please add " & gs_Employee_CusLabels(0) & "(s) to your BillQuick database for BillQuick Agent to work.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' With no employees to monitor, the stored database choice is blanked in the
                ' registry and gi_EndApp is set. This makes the next start ask for a database
                ' again, and the process then ends immediately.
                ds.Dispose()
                adp.Dispose()
                gp_WritetoReg("CHKSQLSERVER", "0")
                gp_WritetoReg("Database", "")
                gi_EndApp = -1
                Me.Close()
                End
            End If


            ' Lets pending UI messages run before the shared connection is closed.
            Application.DoEvents()
            gp_cnGlobal(False, "")

            ds.Dispose()
            adp.Dispose()

        Catch excep As Exception
            ' Connection failures are told apart from other errors only by searching the exception
            ' text, and the match picks a different caption for the error dialog.
            If InStr(excep.Message, "[DBNETLIB][ConnectionOpen (Connect()).]") Then
                gp_ExceptionHandler(excep, False, "Connect Error...", True)
            Else
                gp_ExceptionHandler(excep, False, "BillQuick Agent 2009", True)
            End If
        Finally
            ' Restores the cursor on both the success and the failure path.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sets captions, widths and styles for the columns that fs_populatecombo puts into
    ''' gtb_AgentUser. The column keys here must match the names used there.
    ''' </summary>
    Private Sub cmbEmp_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbEmp.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        Dim vendlist As Infragistics.Win.ValueList
        Dim vallistitems As Infragistics.Win.ValueListItem

        Dim band As UltraGridBand = e.Layout.Bands(0)
        band.Columns("EmployeeID").Header.Caption = "ID"
        ' The ID column is made as wide as the combo control itself.
        band.Columns("EmployeeID").Width = cmbEmp.Width
        band.Columns("AgentUser").Header.Caption = "Notify"
        band.Columns("AgentUser").Style = ColumnStyle.CheckBox
        band.Columns("AgentUser").Width = 65
        band.Columns("EmpFName").Header.Caption = "First Name"
        band.Columns("EmpFName").Width = 120
        band.Columns("EmpLName").Header.Caption = "Last Name"
        band.Columns("EmpLName").Width = 120


        band.Columns("IsSub").Header.Caption = "Type"
        band.Columns("IsSub").Width = 50
        Try
            ' Builds a value list that maps the stored value -1 to the first image in
            ' MsgImageList. In the Type column this shows a picture for vendor rows and leaves the
            ' others blank.
            vendlist = e.Layout.ValueLists.Add("VendorList")
            vendlist.DisplayStyle = Infragistics.Win.ValueListDisplayStyle.DataValueAndPicture
            vallistitems = vendlist.ValueListItems.Add(-1)
            vallistitems.Appearance.Image = MsgImageList.Images(0)
            vallistitems.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center

            band.Columns("IsSub").ValueList = vendlist
            band.Columns("IsSub").Header.ToolTipText = "Image displayed if user is a " & gs_Vendor_CusLabels(0)
        Catch excep As Exception

        End Try
        ' Errors while building the vendor picture list are ignored, so the remaining layout is
        ' still applied by fp_SetGridlayout.
        band = Nothing

        fp_SetGridlayout(e)
    End Sub

    ''' <summary>
    ''' Resets the hours controls to a standard week: Monday to Friday at 8 hours and the weekend at
    ''' 0, which gives 5 × 8 = 40 hours. Weekly checking is on with a grace value of 24, and daily
    ''' checking is off with a grace value of 0.
    ''' </summary>
    Private Sub fp_SetDefaultSettings()
        chkEmpID.CheckState = CheckState.Unchecked
        chkDaily.Checked = False

        chkWeekly.Checked = True

        ' Numbers are assigned to Text properties and converted to strings implicitly, which
        ' Option Strict Off allows.
        txtDailyGrace.Text = 0
        txtWeeklyGrace.Text = 24

        chkDaySun.CheckState = CheckState.Unchecked
        txtSunHrs.Text = 0


        chkDayMon.CheckState = CheckState.Checked
        txtMonHrs.Text = 8

        chkDayTue.CheckState = CheckState.Checked
        txtTueHrs.Text = 8

        chkDayWed.CheckState = CheckState.Checked
        txtWedHrs.Text = 8

        chkDayThur.CheckState = CheckState.Checked
        txtThuHrs.Text = 8

        chkDayFri.CheckState = CheckState.Checked
        txtFriHrs.Text = 8

        chkDaySat.CheckState = CheckState.Unchecked
        txtSatHrs.Text = 0

    End Sub

    ''' <summary>
    ''' The combo is reloaded every time it gets focus, so the Notify and Type columns reflect the
    ''' current Agent and Employee tables.
    ''' </summary>
    Private Sub cmbEmp_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbEmp.Enter
        Me.Cursor = Cursors.WaitCursor
        fs_populatecombo()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmbEmp_AfterCloseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbEmp.AfterCloseUp
        Me.Cursor = Cursors.WaitCursor

        ' Chooses the refresh path from the key of the selected tab. On any other tab, closing the
        ' dropdown does nothing except toggle the cursor.
        Select Case ssTabAP1.SelectedTab.Key
            Case "Employee Hours"
                fp_Refresh()
            Case "Time Card Monitoring"
                fp_AgentDisplay(cmbEmp.Text)
        End Select
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub chkEmpID_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkEmpID.CheckStateChanged
        If chkEmpID.CheckState = CheckState.Checked Then
            ' A checked ID box is drawn in dark red, and an unchecked one in black.
            chkEmpID.ForeColor = System.Drawing.ColorTranslator.FromOle(VB.RGB(180, 0, 0))
        Else
            chkEmpID.ForeColor = System.Drawing.ColorTranslator.FromOle(VB.RGB(0, 0, 0))
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shared by all seven day check boxes. Unchecked days turn dark red, which is the opposite
    ''' colouring to chkEmpID.
    ''' </summary>
    Private Sub chkDays_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDayWed.CheckStateChanged, chkDaySun.CheckStateChanged, chkDayTue.CheckStateChanged, chkDayMon.CheckStateChanged, chkDaySat.CheckStateChanged, chkDayFri.CheckStateChanged, chkDayThur.CheckStateChanged
        ' eventSender is late-bound under Option Strict Off. A CheckState of 1 is
        ' CheckState.Checked.
        If eventSender.CheckState = 1 Then
            eventSender.ForeColor = System.Drawing.ColorTranslator.FromOle(VB.RGB(0, 0, 0))
        Else
            eventSender.ForeColor = System.Drawing.ColorTranslator.FromOle(VB.RGB(180, 0, 0))
        End If
        Application.DoEvents()
    End Sub

    Private Sub txtNotifyMinutes_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtNotifyMinutes.Enter
        ' Selects the whole current entry on entry, so typing replaces it instead of adding to it.
        txtNotifyMinutes.SelectionLength = Len(txtNotifyMinutes.Text)
    End Sub

    Private Sub txtnotifyminutes_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtNotifyMinutes.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Backspace (code 8) always passes, so the user can delete digits even when the text is at
        ' the limit.
        If KeyAscii = 8 Then
            'allows to delete the data from box

        Else
            ' Any key that is not a digit is blocked by setting KeyAscii to 0, which marks the
            ' event as handled below.
            If Not IsNumeric(Chr(KeyAscii)) Then
                KeyAscii = 0
                Beep()
            End If

            'check if the input number exceeds 32767 . If yes clear the box
            If txtNotifyMinutes.Text <> "" Then
                ' Compares the text as it was before this key is added, using an implicit numeric
                ' conversion. For example, text "40000" is above 32767, the Short maximum that
                ' txtnotifyminutes_Leave later converts to, so the box is cleared.
                If Trim(txtNotifyMinutes.Text) > 32767 Then
                    txtNotifyMinutes.Text = ""
                End If
            End If

        End If

        ' Setting Handled stops the rejected character from reaching the text box.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtnotifyminutes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtNotifyMinutes.Leave

        ' Errors are ignored for the whole handler, so a bad value never stops focus from leaving
        ' the box.
        On Error Resume Next

        ' A blank box or a zero value falls back to 60 minutes.
        If txtNotifyMinutes.Text = "" Or txtNotifyMinutes.Text = 0 Then
            'assign a default value 60 if left as blank
            txtNotifyMinutes.Text = "60"
        End If
        ' Clears any error left from the test above, so only the CShort conversion decides whether
        ' the value is saved.
        Err.Clear()
        ' Writing back the converted Short normalises the text, for example "007" becomes "7". A
        ' value out of range raises an error, which leaves Err.Number nonzero.
        txtNotifyMinutes.Text = CShort(txtNotifyMinutes.Text)
        If Err.Number = 0 Then
            ' The registry is written only when the conversion succeeded.
            gp_WritetoReg("NotifyMinutes", txtNotifyMinutes.Text)
        End If
    End Sub


    ''' <summary>
    ''' Locks the reporting, alert, notification and save tools and the employee combo until the
    ''' user is cleared by fp_EnableControls.
    ''' </summary>
    Private Sub fp_DisableControls()
        'disable all the controls untill you go to the settings tab and enter your
        'password
        TB1.Tools("kReports").SharedProps.Enabled = False

        TB1.Tools("kTCNotify").SharedProps.Enabled = False
        TB1.Tools("kSave").SharedProps.Enabled = False
        TB1.Tools("kSaveAs").SharedProps.Enabled = False

        cmbEmp.Enabled = False

        TB1.Tools("kAlerts").SharedProps.Enabled = False

        'make sure no user is logged on
        If frmLogin.txtUserID.Text.Trim.Length = 0 AndAlso gs_SecurityOn = "False" Then
            fp_EnableControls()
        End If
    End Sub

    ''' <summary>
    ''' Unlocks the tools that fp_DisableControls locked, except Save and Save As, which stay
    ''' disabled in both methods.
    ''' </summary>
    Private Sub fp_EnableControls()
        'refer back to fp_DisableControls
        TB1.Tools("kTCNotify").SharedProps.Enabled = True
        TB1.Tools("kReports").SharedProps.Enabled = True

        TB1.Tools("kAlerts").SharedProps.Enabled = True

        TB1.Tools("kHelp").SharedProps.Enabled = True


        TB1.Tools("kSave").SharedProps.Enabled = False
        TB1.Tools("kSaveAs").SharedProps.Enabled = False

        cmbEmp.Enabled = True
    End Sub

    Private Sub txtPassword_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    Private Sub cmbEmp_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbEmp.KeyUp

        ' Errors from the shared key-up helper are ignored, so a keystroke in the combo never
        ' raises an error dialog.
        On Error Resume Next
        gp_ddkeyup(eventArgs, cmbEmp)

    End Sub

    'BQTimeLock code
    Private Function fp_isSecurityOn() As Boolean
        'returns true if security is on
        Dim strResult, strError As String
        ' Reports whether security is enabled by reading the Employee_Setup settings of the
        ' SUPERVISOR row. Passing True as the last argument also loads the password and decides
        ' gs_UserID as a side effect.
        Dim strEmpID As String
        Dim iModuleID As Short
        Dim icomma, lin As Short
        Dim status As String

        Try
            iModuleID = 0 'frmAgent Catagory (EmployeeID, Name, ....)
            strEmpID = "SUPERVISOR"
            ' A return value of 0 means the settings were read, either from SecurityTable or from
            ' the built-in defaults.
            lin = ff_getSecuritySettings(iModuleID, strEmpID, strResult, strError, True)

            If lin = 0 Then
                'Get The Agent_Setup and Customer Tab Settings
                icomma = InStr(strResult, "|")
                If icomma < 0 Then
                    fp_isSecurityOn = False
                End If
                'First check the Setup settings
                status = Mid(strResult, icomma + 1, 1)
                If status = 1 Then
                    fp_isSecurityOn = True
                Else
                    fp_isSecurityOn = False
                End If
            Else
                fp_isSecurityOn = False
            End If


        Catch excep As Exception
            ' Exceptions are reported through the handler, and the function then returns its
            ' default value, which is False.
            gp_ExceptionHandler(excep, False, "BillQuick Agent 2009", True)
        End Try

    End Function


    ''' <summary>
    ''' Returns 0 on success and 1 on failure; on failure strErrMsg is filled and strResult is
    ''' emptied. moduleID is a number and goes straight into the SQL, while EmpID goes through a
    ''' parameter. The connection is opened per call and closed before the function returns.
    ''' </summary>
    Private Function ff_getSecuritySettings(ByVal moduleID As Short, ByVal EmpID As String, ByRef strResult As String, ByRef strErrMsg As String, Optional ByRef GetUpassword As Boolean = False) As Short
        'Note moduleID 0 is always for Employee_Setup
        Dim strsql As String
        ' The command and connection are local, so the Finally block can close the connection
        ' whether the query succeeded or failed.
        Dim cmd As OleDbCommand
        Dim cn As OleDbConnection
        Dim tempResult As String
        Dim strResult1 As String
        Try
            strsql = "SELECT Settings FROM SecurityTable WHERE ModuleID="
            strsql = strsql & moduleID

            ' The employee ID is sent as a positional OLE DB parameter, while the numeric module
            ' ID is written into the SQL text.
            strsql = strsql & " AND EmployeeID=?;"
            cn = New OleDbConnection
            With cn
                .ConnectionString = gs_ConnectString
                .Open()
            End With
            cmd = New OleDbCommand(strsql, cn)
            cmd.Parameters.AddWithValue("@EmployeeID", EmpID & "")
            ' With no matching row, ExecuteScalar returns Nothing, which is turned into "" so that
            ' the defaults branch below is taken.
            strResult = cmd.ExecuteScalar()
            If strResult Is Nothing Then
                strResult = ""
            End If

            If strResult <> "" Then
                If moduleID = 0 Then
                    If moduleID = 0 Then
                        'The Employee_Setup module has an agentuser password as the first run setting
                        ' of the first run of the system.
                        'extract password
                        tempResult = strResult.Substring(0, strResult.IndexOf("|"))
                        ' Remove keeps the pipe itself. So a value of encrypted text followed by
                        ' "|1|0|" becomes the decrypted password followed by "|1|0|", which keeps
                        ' the flags in the positions fp_isSecurityOn expects.
                        strResult1 = strResult.Remove(0, strResult.IndexOf("|"))
                        tempResult = DoDecrypt(tempResult)
                        strResult = tempResult.Trim & strResult1.Trim
                    End If
                    If GetUpassword Then
                        gs_Password = Trim(tempResult)
                        ' The typed password is compared with the stored one without regard to
                        ' case. On a mismatch gs_UserID is set to a marker string instead of being
                        ' left as it was.
                        If UCase(gs_TempPassword) = UCase(gs_Password) Then
                            gs_UserID = gs_TempUserID
                        Else
                            gs_UserID = "#Incorrect#Password#"
                        End If
                    End If
                End If
            Else
                'set defaults if they arent set.
                If EmpID.Trim.ToUpper = "SUPERVISOR" Then
                    ' No stored row yet: SUPERVISOR gets the "S" defaults and any other ID gets
                    ' the "H" defaults. Only the "H" path accepts the typed user ID without
                    ' checking a password.
                    strResult = gf_getDefaultSecuritySettings(EmpID, "S", moduleID)
                Else
                    strResult = gf_getDefaultSecuritySettings(EmpID, "H", moduleID)
                    gs_UserID = gs_TempUserID
                End If
            End If
            cmd = Nothing
            ' After a successful close, cn is set to Nothing, so the Finally block closes the
            ' connection only when an exception interrupted the Try block.
            cn.Close()
            cn = Nothing
            Return 0
        Catch exp As Exception
            strErrMsg = exp.Message & ControlChars.CrLf & "(" & exp.StackTrace & ")" & ControlChars.CrLf
            strResult = String.Empty
            Return 1
        Finally
            If Not cmd Is Nothing Then
                cmd = Nothing
            End If
            If Not cn Is Nothing Then
                cn.Close()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Returns the built-in flag string for a module when SecurityTable has no row: level "S" for
    ''' the supervisor and "H" for others. For modules 0 and 28 the two levels return different
    ''' strings. For module 0 the supervisor string begins with the ID followed by 0, while the
    ''' helper string follows the ID with 1. Levels "M" and "L", any other level, and any module
    ''' number outside 0 to 31 return Nothing.
    ''' </summary>
    Public Function gf_getDefaultSecuritySettings(ByVal empID As String, ByVal level As String, ByVal moduleID As Integer) As String
        'Note: The number of settings for each form must be consistent
        'with gf_createSecurity_ini
        'with gf_BuildIniFile
        'You must also change gs_SecurityList
        Dim tempResult As String
        tempResult = level.Trim.ToUpper
        If tempResult = "S" Then
            'SUPERVISOR
            'user name and and password are always enabled
            Select Case moduleID
                ' Module 0 is the only entry that starts with the employee ID.
                ' ff_getSecuritySettings takes that first field for the password, and
                ' fp_isSecurityOn reads the flag right after it.
                Case 0
                    '(Show All)
                    Return empID & "|0|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                Case 1
                    '(Show All)
                    Return "1|1|1|1|1|1|1|1|1|1|1|"
                Case 2
                    '(Show All)
                    Return "1|1|1|1|1|"
                Case 3
                    '(Show All)
                    Return "1|1|1|"
                Case 4
                    '(Show All)
                    Return "1|1|1|1|1|1|1|1|1|1|1|"
                Case 5
                    '(Show All)
                    Return "1|1|1|1|1|1|1|1|"
                Case 6
                    '(Show All)
                    Return "1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                Case 7
                    '(Show All)
                    Return "1|1|"
                Case 8
                    '(Show All)
                    Return "1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                Case 9
                    '(Show All)
                    Return "1|1|1|1|1|1|1|1|1|1|1|"
                Case 10
                    '(Show All)
                    Return "1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                Case 11
                    '(Show All)
                    Return "1|1|1|1|1|1|"
                Case 12
                    '(Show All)
                    Return "1|1|1|1|1|1|"
                Case 13
                    '(Show All)
                    Return "1|1|1|1|1|1|1|1|1|"
                Case 14
                    '(Show All)
                    Return "1|1|1|1|1|1|1|"
                Case 15
                    '(Show All)
                    Return "1|1|"
                Case 16
                    '(Show All)
                    Return "1|1|1|1|1|1|1|1|1|1|1|1|"
                Case 17
                    '(Show All)
                    Return "1|1|1|1|"
                Case 18
                    '(Show All)
                    Return "1|1|1|1|"
                Case 19
                    '(Show All)
                    Return "1|1|1|1|"
                Case 20
                    '(Show All)
                    Return "1|1|1|1|"
                Case 21
                    '(Show All)
                    Return "1|1|1|1|1|1|1|1|1|1|1|"
                Case 22
                    '(Show All)
                    Return "1|1|1|1|"
                Case 23
                    '(Show All)
                    Return "1|1|1|1|1|1|1|"
                Case 24
                    Return "1|"
                Case 25
                    Return "1|"
                Case 26
                    '(Show All)
                    Return "1|1|"

                Case 27
                    '(Show All) - Footer Copy -- Changed to show all(Required by Supervisor)
                    Return "1|1|1|1|1|1|1|1|1|1|1|1|1|"
                Case 28
                    '(Show All)
                    Return "1|1|1|1|1"
                Case 29
                    '(Show All)
                    Return "1|1|1|1|1|"
                Case 30
                    '(Show All)
                    Return "1|1|"
                Case 31
                    '   Hyperlink
                    Return "1|1|1|1|1|"
            End Select
        ElseIf tempResult = "H" Then
            'HELPER
            Select Case moduleID
                ' For the helper, the flag after the ID is 1, so when security is read for a
                ' helper default, fp_isSecurityOn would report it as on.
                Case 0
                    Return empID & "|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                Case 1
                    '(Hide All)
                    Return "1|1|1|1|1|1|1|1|1|1|1|"
                Case 2
                    '(Show All)
                    Return "1|1|1|1|1|"
                Case 3
                    '(Show All)
                    Return "1|1|1|"
                Case 4
                    '(Hide All)
                    Return "1|1|1|1|1|1|1|1|1|1|1|"
                Case 5
                    '(Hide All)
                    Return "1|1|1|1|1|1|1|1|"
                Case 6
                    '(Hide All)
                    Return "1|1|1|1|1|1|1|1|1|1|1|1|1|1|"

                Case 7
                    '(Show All)
                    Return "1|1|"
                Case 8
                    '(Show All except Security Lock)
                    Return "1|1|1|1|1|1|1|1|1|1|1|1|1|0|1|1|1|"
                Case 9
                    '(Hide All)
                    Return "1|1|1|1|1|1|1|1|1|1|1|"
                Case 10
                    '(Show All except Security Lock)
                    Return "1|1|1|1|1|1|1|1|1|1|1|1|1|1|0|1|1|"
                Case 11
                    '(Hide All)
                    Return "1|1|1|1|1|1|"
                Case 12
                    '(Hide All)
                    Return "1|1|1|1|1|1|"
                Case 13
                    '(Hide All)
                    Return "1|1|1|1|1|1|1|1|1|"
                Case 14
                    '(Hide All)
                    Return "1|1|1|1|1|1|1|"
                Case 15
                    '(Hide All)
                    Return "1|1|"
                Case 16
                    '(Hide All)
                    Return "1|1|1|1|1|1|1|1|1|1|1|1|"
                Case 17
                    '(Hide All)
                    Return "1|1|1|1|"
                Case 18
                    '(Hide All)
                    Return "1|1|1|1|"
                Case 19
                    '(Hide All)
                    Return "1|1|1|1|"
                Case 20
                    '(Hide All)
                    Return "1|1|1|1|"
                Case 21
                    '(Hide All)
                    Return "1|1|1|1|1|1|1|1|1|1|1|"
                Case 22
                    '(Hide All)
                    Return "1|1|1|1|"
                Case 23
                    '(Hide All)
                    Return "1|1|1|1|1|1|1|"
                Case 24
                    Return "1|"
                Case 25
                    Return "1|"
                Case 26
                    '(Hide All)
                    Return "1|1|"

                Case 27
                    '(Hide All) - Footer Copy
                    Return "1|1|1|1|1|1|1|1|1|1|1|1|1|"
                Case 28
                    '(Hide All)
                    Return "0|1|1|1|1"
                Case 29
                    '(Hide All)
                    Return "1|1|1|1|1| "
                Case 30
                    '(Hide All)
                    Return "1|1|"
                Case 31
                    '   Hyperlink
                    Return "1|1|1|1|1|"

            End Select
        ElseIf tempResult = "M" Then

        ElseIf tempResult = "L" Then

        End If


    End Function

    ''' <summary>
    ''' Inserts or updates the SecurityTable row for one module and employee. It returns 0 on
    ''' success and 1 on failure, with strErrMsg filled on failure. It uses cnGlobal, which must
    ''' already be open.
    ''' </summary>
    Public Function gf_setSecuritySettings(ByVal moduleID As Integer, ByVal EmpId As String, ByVal strSettings As String, ByRef strErrMsg As String) As Integer

        Dim cnt As Integer
        Dim cmd As OleDbCommand
        Dim rsSec As OleDbDataReader
        Dim strInsertStmt As String
        Dim strUpdateStmt As String
        Dim strsql As String

        strsql = "Select * from SecurityTable where ModuleID="
        strsql = strsql & moduleID

        strsql = strsql & " and EmployeeId=?"

        strInsertStmt = "Insert into SecurityTable(ModuleID,EmployeeID,Settings) values("
        strInsertStmt = strInsertStmt & moduleID & ","
        strInsertStmt = strInsertStmt & "?,"
        strInsertStmt = strInsertStmt & "?)"

        strUpdateStmt = "Update SecurityTable set Settings="
        strUpdateStmt = strUpdateStmt & "? where EmployeeId="
        strUpdateStmt = strUpdateStmt & "? and ModuleID="
        ' OLE DB parameters are matched by position, not by name. That is why Settings is added
        ' first and EmployeeId second for this update, matching the order of the question marks.
        strUpdateStmt = strUpdateStmt & moduleID & ""

        Try
            cmd = New OleDbCommand(strsql, cnGlobal)
            cmd.Parameters.AddWithValue("@EmployeeId", EmpId & "")
            ' The existence check reads the row instead of counting rows. Any row found for the
            ' module and employee switches the method to an update.
            rsSec = cmd.ExecuteReader

            If rsSec.Read = True Then
                'record exists for that form and user.  update that record.
                rsSec.Close()
                cmd.CommandText = strUpdateStmt
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@Settings", strSettings & "")
                cmd.Parameters.AddWithValue("@EmployeeId", EmpId & "")
                Try
                    cmd.ExecuteNonQuery()
                    cnt = 0
                Catch excep As Exception
                    ' A failure in the update or insert is caught here and reported through cnt.
                    ' The method still returns normally instead of leaving through the outer
                    ' Catch.
                    cnt = 1
                    strErrMsg = excep.Message & ControlChars.CrLf & "(" & excep.StackTrace & ")" & ControlChars.CrLf
                End Try
            Else
                'record doesn't yet exist for that form and user. Create a new one
                rsSec.Close()
                cmd.CommandText = strInsertStmt
                cmd.Parameters.Clear()
                ' In the insert the order is EmployeeID first and then Settings, which is the
                ' reverse of the update, because that is the order of the question marks in
                ' strInsertStmt.
                cmd.Parameters.AddWithValue("@EmployeeId", EmpId & "")
                cmd.Parameters.AddWithValue("@Settings", strSettings & "")
                Try
                    cmd.ExecuteNonQuery()
                    cnt = 0
                Catch excep As Exception
                    cnt = 1
                    strErrMsg = excep.Message & ControlChars.CrLf & "(" & excep.StackTrace & ")" & ControlChars.CrLf
                End Try
            End If
            cmd = Nothing

        Catch excep As Exception
            ' Only a failure in the existence check, or in switching the command between
            ' statements, reaches this handler and returns 1 directly.
            strErrMsg = excep.Message & ControlChars.CrLf & "(" & excep.StackTrace & ")" & ControlChars.CrLf
            Return 1
        Finally
            If Not rsSec Is Nothing Then
                rsSec.Close()
            End If
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

        ' cnt keeps the outcome of the inner Try: 0 after a successful write and 1 after a failed
        ' one.
        Return cnt

    End Function


End Class
