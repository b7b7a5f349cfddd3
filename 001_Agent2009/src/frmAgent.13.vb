' Event handlers and helpers for the agent's main window. Tray-icon and menu commands first
' restore the window through mpoprestore, then switch tabs or call the form's other routines. Hour
' and grace text boxes share one key filter and fill or clamp their values when focus leaves.
' Option checkboxes and email-method buttons write each change to the registry at once, mostly
' under the AG100 settings key. The alert button finds or imports AlertDB.mdb, loads the global
' connection and label settings into clsBQAlert, and opens its UI.
Option Strict Off
Option Explicit On

Imports System.Globalization
Imports Microsoft.Win32
Imports System.Threading
Imports AgentAlertDll2009
Imports System.IO


Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one space-separated filter string from up to six query slots. The flag columns Q1On
    ''' to Q6On are read per row of Tab_Report, but each gf_CheckFilterStringTimer call receives the
    ''' whole dataset and the slot number only. ll_ReportCount starts at 0 and becomes -1 once any
    ''' non-empty piece has been added, and it is passed to every later call. An empty table returns
    ''' "". Because the function's value is set at the end of each row, an exception mid-row returns
    ''' the string built through the previous row.
    ''' </summary>
    Public Function ff_FilterString(ByVal l_dtSet_Report As DataSet, ByVal ls_ReportFiles As String) As String
        Dim ll_reportCount As Short
        Dim ls_returnString As String
        Dim ls_ConjoinString As String
        Try
            ff_FilterString = ""
            ls_ReturnString = ""
            ls_ConjoinString = ""
            ll_ReportCount = 0
            Dim ltab_Report As DataTable = l_dtSet_Report.Tables("Tab_Report")
            For iCounter = 0 To ltab_Report.Rows.Count - 1
                ' Q1On is compared with True while the other slots are compared with -1; with
                ' Option Strict Off both are late-bound comparisons on the column value.
                If ltab_Report.Rows(iCounter)("Q1On") = True Then
                    ls_ReturnString = gf_CheckFilterStringTimer(l_dtSet_Report, 1, ll_ReportCount)
                    If ls_ReturnString <> "" Then
                        If ls_ConjoinString <> "" Then
                            ' Pieces are joined with a single space, so slots 1 and 3 giving "A"
                            ' and "B" yield "A B"; empty pieces add nothing.
                            ls_ConjoinString = ls_ConjoinString & " " & ls_ReturnString
                        Else
                            ls_ConjoinString = ls_ReturnString
                        End If
                        ll_ReportCount = -1
                    End If
                End If

                If ltab_Report.Rows(iCounter)("Q2On") = -1 Then
                    ls_ReturnString = gf_CheckFilterStringTimer(l_dtSet_Report, 2, ll_ReportCount)
                    If ls_ReturnString <> "" Then
                        If ls_ConjoinString <> "" Then
                            ls_ConjoinString = ls_ConjoinString & " " & ls_ReturnString
                        Else
                            ls_ConjoinString = ls_ReturnString
                        End If
                        ll_ReportCount = -1
                    End If
                End If


                If ltab_Report.Rows(iCounter)("Q3On") = -1 Then
                    ls_ReturnString = gf_CheckFilterStringTimer(l_dtSet_Report, 3, ll_ReportCount)
                    If ls_ReturnString <> "" Then
                        If ls_ConjoinString <> "" Then
                            ls_ConjoinString = ls_ConjoinString & " " & ls_ReturnString
                        Else
                            ls_ConjoinString = ls_ReturnString
                        End If
                        ll_ReportCount = -1
                    End If
                End If


                If ltab_Report.Rows(iCounter)("Q4On") = -1 Then
                    ls_ReturnString = gf_CheckFilterStringTimer(l_dtSet_Report, 4, ll_ReportCount)
                    If ls_ReturnString <> "" Then
                        If ls_ConjoinString <> "" Then
                            ls_ConjoinString = ls_ConjoinString & " " & ls_ReturnString
                        Else
                            ls_ConjoinString = ls_ReturnString
                        End If
                        ll_ReportCount = -1
                    End If
                End If

                If ltab_Report.Rows(iCounter)("Q5On") = -1 Then
                    ls_ReturnString = gf_CheckFilterStringTimer(l_dtSet_Report, 5, ll_ReportCount)
                    If ls_ReturnString <> "" Then
                        If ls_ConjoinString <> "" Then
                            ls_ConjoinString = ls_ConjoinString & " " & ls_ReturnString
                        Else
                            ls_ConjoinString = ls_ReturnString
                        End If
                        ll_ReportCount = -1
                    End If
                End If


                If ltab_Report.Rows(iCounter)("Q6On") = -1 Then
                    ls_ReturnString = gf_CheckFilterStringTimer(l_dtSet_Report, 6, ll_ReportCount)
                    If ls_ReturnString <> "" Then
                        If ls_ConjoinString <> "" Then
                            ls_ConjoinString = ls_ConjoinString & " " & ls_ReturnString
                        Else
                            ls_ConjoinString = ls_ReturnString
                        End If
                        ll_ReportCount = -1
                    End If
                End If


                ' Assigned every row, so the result is the text gathered up to the last row
                ' processed.
                ff_FilterString = ls_ConjoinString
            Next iCounter

        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally

            ' Resets the cursor even after an exception, in case a caller set the wait cursor
            ' before calling.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Function
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            gp_ShowHelp(1, Me)
        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    Private Sub lblUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUpdate.Click
        gp_GetUpdates(False)
    End Sub

    ''' <summary>
    ''' Shows the startup wizard modally while gi_TimerinProgress is True. If the wizard sets
    ''' gb_restart, the form is hidden and main() reruns with gb_settings True, and gb_settings is
    ''' cleared afterwards. gp_cnGlobal(True, "") runs in Finally, so it runs whether or not the
    ''' restart path or an exception was taken.
    ''' </summary>
    Private Sub CmdWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try


            gi_TimerinProgress = True
            Dim obj As New FrmStartUp
            obj.ShowDialog()
            If gb_restart = True Then
                gb_settings = True
                ' DoEvents lets pending window messages be handled before the form is hidden and
                ' main() runs again.
                Application.DoEvents()
                Me.Visible = False
                main()
                Application.DoEvents()
            End If
            gb_settings = False
        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            gp_cnGlobal(True, "")
        End Try
    End Sub

    Private Sub CmdAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' Reuses the splash form's DefInstance as an About box: the progress bar and its label
            ' are hidden and the version label and Close button are shown.
            Dim l_frmSplash As frmsplash = frmsplash.DefInstance
            If Not l_frmSplash Is Nothing Then
                With l_frmSplash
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
        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub
    ''' <summary>
    ''' Each tray-menu handler first clicks mpoprestore so that the window is brought back before
    ''' its own action runs.
    ''' </summary>
    Private Sub MnuLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuLicense.Click
        mpoprestore.PerformClick()
        fp_CheckIsValidSupervisor()
    End Sub

    Private Sub MnuMonitor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuMonitor.Click
        mpoprestore.PerformClick()
        ' Tabs are looked up by their caption key, so renaming a tab caption breaks this lookup.
        ssTabAP1.SelectedTab = ssTabAP1.Tabs("Time Card Monitoring")

    End Sub

    Private Sub MnuTimeCard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MnuTimeCard.Click
        mpoprestore.PerformClick()
        fp_TimeCardNotify()
    End Sub

    Private Sub MNuEmployee_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MNuEmployee.Click
        mpoprestore.PerformClick()
        ssTabAP1.SelectedTab = ssTabAP1.Tabs("Employee Hours")

    End Sub

    Private Sub MnuSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuSchedule.Click
        mpoprestore.PerformClick()
        fp_Reports(False)
    End Sub

    Private Sub MnuUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuUpdate.Click
        Dim ps_Exe As ProcessStartInfo
        mpoprestore.PerformClick()
        Try
            ' The update program's path is read from lblUpdate.Tag; an empty or invalid Tag makes
            ' Process.Start throw, and the shared exception handler reports it.
            ps_Exe = New ProcessStartInfo(CStr(lblUpdate.Tag))
            Process.Start(ps_Exe)
        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub
    Private Sub MnuRunSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuRunSet.Click
        mpoprestore.PerformClick()
        fp_WizardClick()


    End Sub
    Private Sub MnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuAbout.Click
        mpoprestore.PerformClick()
        ssTabAP1.SelectedTab = ssTabAP1.Tabs("Application Info")
        fp_ShowInfo()

    End Sub
    Private Sub mnuApplicationInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuApplicationInfo.Click
        mpoprestore.PerformClick()
        ssTabAP1.SelectedTab = ssTabAP1.Tabs("Application Info")
    End Sub
    Private Sub mnuRunAlerts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRunAlerts.Click
        mpoprestore.PerformClick()
        fp_RunAlerts()
    End Sub
    Private Sub mnuViewAlertUI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewAlertUI.Click
        mpoprestore.PerformClick()
        fp_Alerts()
    End Sub
    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        mpoprestore.PerformClick()
        ssTabAP1.SelectedTab = ssTabAP1.Tabs("General")
    End Sub
    ''' <summary>
    ''' The tooltip is rebuilt on every mouse move. It reports "running" while tmrTC is enabled and
    ''' "idle" otherwise. NotifyIcon.Text takes at most 63 characters in the .NET Framework. The
    ''' fixed text is 40 characters in the running case, which leaves 23 for the file version
    ''' string.
    ''' </summary>
    Private Sub NotifyIcon1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseMove
        Dim l_version As String

        l_version = FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion
        If tmrTC.Enabled Then
            NotifyIcon1.Text = "BillQuick Agent 2009 version " & l_version & " is running"
        ElseIf Not tmrTC.Enabled Then
            NotifyIcon1.Text = "BillQuick Agent 2009 version " & l_version & " is idle"
        End If
    End Sub
    ''' <summary>
    ''' Returns lv_endDate as a date with no time. If the weekday number passed in marks a
    ''' non-working day in the reader's current row, it returns the day before. 1 maps to wdsunday
    ''' through 7 to wdsaturday. The string argument is compared with numbers through Option Strict
    ''' Off conversion.
    ''' </summary>
    Private Function fp_CheckDailyDay(ByVal li_DayofWeek As String, ByRef lrd_TCQuery As OleDb.OleDbDataReader, ByVal lv_endDate As Date) As Date
        ' FormatDateTime gives a short-date string in the current culture, and assigning it to the
        ' Date result parses it back. The round trip drops the time of day.
        fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate), DateFormat.ShortDate)

        ' "And" does not short-circuit, so all seven wd* columns are read on every call and must
        ' exist in the reader. The conditions are exclusive, so at most one day is subtracted. For
        ' example, a Sunday end date with wdsunday = 0 returns the Saturday before, and that
        ' Saturday's own flag is not checked.
        If li_DayofWeek = 1 And lrd_TCQuery("wdsunday") = 0 Then
            fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)

        End If
        If li_DayofWeek = 2 And lrd_TCQuery("wdmonday") = 0 Then
            fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If li_DayofWeek = 3 And lrd_TCQuery("wdtuesday") = 0 Then
            fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If li_DayofWeek = 4 And lrd_TCQuery("wdwednesday") = 0 Then
            fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If li_DayofWeek = 5 And lrd_TCQuery("wdthursday") = 0 Then
            fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If li_DayofWeek = 6 And lrd_TCQuery("wdfriday") = 0 Then
            fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
        If li_DayofWeek = 7 And lrd_TCQuery("wdsaturday") = 0 Then
            fp_CheckDailyDay = FormatDateTime(Date.FromOADate(lv_endDate.ToOADate - 1), DateFormat.ShortDate)
        End If
    End Function
    ''' <summary>
    ''' The restore item is enabled only when the window is minimized or maximized, since restoring
    ''' a Normal window would do nothing.
    ''' </summary>
    Private Sub MainMenu1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainMenu1.Popup
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            mpoprestore.Enabled = False
        Else
            mpoprestore.Enabled = True
        End If
    End Sub
    Private Sub txtWeeklyGrace_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWeeklyGrace.Enter
        ' Sets only SelectionLength, so the selection runs from the current SelectionStart to the
        ' end of the text.
        txtWeeklyGrace.SelectionLength = txtWeeklyGrace.Text.Length
    End Sub

    Private Sub txtWeeklyGrace_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWeeklyGrace.Leave
        If txtWeeklyGrace.Text = "" Then
            ' An emptied grace field becomes "0" (Option Strict Off turns the integer into text),
            ' so later numeric reads always find a number.
            txtWeeklyGrace.Text = 0
        End If

    End Sub

    Private Sub txtDailyGrace_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDailyGrace.Enter
        txtDailyGrace.SelectionLength = txtDailyGrace.Text.Length

    End Sub

    ''' <summary>
    ''' One key filter for the grace and daily-hours boxes. Backspace (8) always passes. Digits
    ''' pass, plus '.' (46) outside fi-FI or ',' (44) under fi-FI. Any other key beeps and is
    ''' swallowed through Handled. For example, typing ',' under en-US is blocked. Only typed
    ''' characters are filtered, so pasted text can still hold other characters.
    ''' </summary>
    Private Sub txtDailyGrace_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDailyGrace.KeyPress, txtSunHrs.KeyPress, txtSatHrs.KeyPress, txtFriHrs.KeyPress, txtThuHrs.KeyPress, txtWedHrs.KeyPress, txtTueHrs.KeyPress, txtMonHrs.KeyPress, txtWeeklyGrace.KeyPress
        Dim iAsc As Short

        iAsc = Asc(eventArgs.KeyChar)

        If iAsc <> 8 Then
            ' IsNumeric on a one-character string is True only for a digit here, so letters, signs
            ' and spaces fall into the reject branch.
            If Not IsNumeric(Chr(iAsc)) And iAsc <> 46 And CultureInfo.CurrentCulture.Name <> "fi-FI" Then
                iAsc = 0
                Beep()
            ElseIf Not IsNumeric(Chr(iAsc)) And iAsc <> 44 And CultureInfo.CurrentCulture.Name = "fi-FI" Then
                iAsc = 0
                Beep()
            End If
        End If
        ' iAsc is zeroed only for rejected keys, so setting Handled here is what actually stops
        ' the character.
        If iAsc = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtDailyGrace_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDailyGrace.Leave
        If txtDailyGrace.Text = "" Then
            txtDailyGrace.Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Shared Leave handler for the seven daily-hours boxes: empty becomes 0, values above 24 are
    ''' clamped to 24, and text that cannot be parsed becomes 0.
    ''' </summary>
    Private Sub txtSunHrs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSunHrs.Leave, txtSatHrs.Leave, txtFriHrs.Leave, txtThuHrs.Leave, txtWedHrs.Leave, txtTueHrs.Leave, txtMonHrs.Leave
        Dim l_TxtTmp As TextBox

        l_TxtTmp = CType(sender, TextBox)

        If l_TxtTmp.Text = "" Then
            l_TxtTmp.Text = 0
        End If
        Try
            ' Double.Parse uses a culture in step with the separator allowed in KeyPress:
            ' the current culture under fi-FI, otherwise the invariant culture. For example,
            ' "25.5" is clamped to 24 after a warning.
            Dim l_Culture As CultureInfo = CultureInfo.InvariantCulture
            If CultureInfo.CurrentCulture.Name = "fi-FI" Then l_Culture = CultureInfo.CurrentCulture
            If Double.Parse(l_TxtTmp.Text, l_Culture) > 24 Then
                MessageBox.Show("Daily Hours cannot exceed 24!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                l_TxtTmp.Text = 24
            End If
        Catch ex As System.Exception
            ' Any parse failure, such as "1.2.3" or a pasted letter, silently resets the box to 0
            ' without a message.
            l_TxtTmp.Text = 0
        End Try
    End Sub

    Private Sub txtSunHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSunHrs.Enter, txtSatHrs.Enter, txtFriHrs.Enter, txtThuHrs.Enter, txtWedHrs.Enter, txtTueHrs.Enter, txtMonHrs.Enter
        Dim l_TxtTmp As TextBox

        l_TxtTmp = CType(sender, TextBox)
        l_TxtTmp.SelectionLength = l_TxtTmp.Text.Length
    End Sub
    ''' <summary>
    ''' Lets the user pick the folder used for automatic updates and stores the trimmed path as
    ''' UPDATE_FOLDER under AG100\GENERAL.
    ''' </summary>
    Private Sub cmdAutoUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAutoUpdate.Click
        Dim l_FolderDialog1 As FolderBrowserDialog
        Try
            l_FolderDialog1 = New FolderBrowserDialog
            ' SelectedPath is saved only when the dialog closes with OK. Errors here are ignored
            ' without a message.
            If l_FolderDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtAutoUpdatefolder.Text = l_FolderDialog1.SelectedPath
                gf_SaveRegSetting("AG100", "GENERAL", "UPDATE_FOLDER", txtAutoUpdatefolder.Text.Trim)
            End If
        Catch ex As System.Exception
        End Try

    End Sub

    ''' <summary>
    ''' The startup option and the service option cannot both be on. Unchecking chkStartup here
    ''' raises CheckedChanged again, and that second pass takes the Else branch and writes an empty
    ''' value to the Run entry.
    ''' </summary>
    Private Sub chkStartup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStartup.CheckedChanged
        If chkService.CheckState = System.Windows.Forms.CheckState.Checked And chkStartup.CheckState = System.Windows.Forms.CheckState.Checked Then
            MessageBox.Show("You cannot run BillQuick Agent and BillQuick Agent service simultaneously." & vbNewLine & "In order to run BillQuick Agent on startup, uncheck the ""Run Agent as Service"" option first.", "BillQuick Agent 2009", MessageBoxButtons.OK, MessageBoxIcon.Information)
            chkStartup.CheckState = System.Windows.Forms.CheckState.Unchecked
            Exit Sub
        End If
        If chkStartup.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' The per-user Run entry AG100 points at AppPath\Agent2009, so Windows starts the
            ' agent at logon; unchecking writes an empty string to the same entry.
            gp_WritetoReg_Local("Software\Microsoft\Windows\CurrentVersion\Run", "AG100", regDeclarations.AppPath & "\" & "Agent2009")
        Else
            gp_WritetoReg_Local("Software\Microsoft\Windows\CurrentVersion\Run", "AG100", "")
        End If
    End Sub
    Private Sub chkSkipWarning_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSkipWarning.CheckedChanged
        ' CStr of the CheckState enum gives its number: "0" unchecked, "1" checked, "2"
        ' indeterminate.
        gf_SaveRegSetting("AG100", "GENERAL", "SkipWarning", CStr(chkSkipWarning.CheckState))
    End Sub
    ''' <summary>
    ''' Stored as "1" or "0" text, following the same convention as chkAutoUpdateLoc below.
    ''' </summary>
    Private Sub chkAutoUpdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoUpdate.CheckedChanged
        If chkAutoUpdate.Checked = True Then
            gf_SaveRegSetting("AG100", "GENERAL", "Auto_Update", "1")
        Else
            gf_SaveRegSetting("AG100", "GENERAL", "Auto_Update", "0")
        End If
    End Sub
    Private Sub chkAutoUpdateLoc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoUpdateLoc.CheckedChanged
        If chkAutoUpdateLoc.Checked = True Then
            gf_SaveRegSetting("AG100", "GENERAL", "chkAutoUpdateLoc", "1")
        Else
            gf_SaveRegSetting("AG100", "GENERAL", "chkAutoUpdateLoc", "0")
        End If
    End Sub
    ''' <summary>
    ''' Opens the support page in the default browser through the shell; failures, such as no
    ''' registered browser, are ignored.
    ''' </summary>
    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        Dim ps_Exe As ProcessStartInfo

        Try
            ps_Exe = New ProcessStartInfo("http://www.vendor.example/Support.asp")
            Process.Start(ps_Exe)
        Catch ex As System.Exception
        End Try
    End Sub
    ''' <summary>
    ''' Shows the SMTP settings dialog modally. Errors are swallowed, and the form is always closed
    ''' and disposed in Finally.
    ''' </summary>
    Private Sub cmdSMTPSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSMTPSettings.Click
        Dim l_frmEmailSettings As frmEmailSettings

        l_frmEmailSettings = New frmEmailSettings

        Try
            l_frmEmailSettings.ShowDialog()
        Catch

        Finally
            l_frmEmailSettings.Close()
            l_frmEmailSettings.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Acts only when the option is checked. It saves "SMTP" to the registry, mirrors it in
    ''' gs_EmailUsing for code that sends mail, and enables the SMTP settings button.
    ''' </summary>
    Private Sub optUseSMTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUseSMTP.Click
        If optUseSMTP.Checked = True Then
            gp_WritetoReg("EmailUsing", "SMTP")
            gs_EmailUsing = "SMTP"
            cmdSMTPSettings.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same as the SMTP case but saves "MAPI" and disables the SMTP settings button, since those
    ''' settings do not apply to MAPI.
    ''' </summary>
    Private Sub optUseMAPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUseMAPI.Click
        If optUseMAPI.Checked = True Then

            gp_WritetoReg("EmailUsing", "MAPI")
            gs_EmailUsing = "MAPI"
            cmdSMTPSettings.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Opens the alert UI. AlertDB.mdb must exist in AppPath. If it is missing, the user may pick
    ''' one, which is moved into place. Cancel or an empty selection exits without opening anything.
    ''' </summary>
    Private Sub cmdAlertUI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim l_AlertBQ As clsBQAlert
        Dim ls_AlertDBPath As String
        Dim ls_EmailFrom As String
        Dim ls_file As String
        Try
            ls_AlertDBPath = regDeclarations.AppPath & "\AlertDB.mdb"
            If Not File.Exists(ls_AlertDBPath) Then
                If MessageBox.Show("The Alert Database could not be located." & vbNewLine & _
                                         "Please select the AlertDB for Agent Alert to function.", _
                                                                                            "BillQuick Agent Alert", _
                                                                                            MessageBoxButtons.OKCancel, _
                                                                                            MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then
                    ls_file = Trim(gf_OpenFile(FileFilterEnum.MDB, String.Empty, "Open the BillQuick Agent Alert Database"))
                    If ls_file <> "" Then
                        ' File.Move relocates the chosen file rather than copying it, so it no
                        ' longer exists at the path the user picked. The target cannot already
                        ' exist because the check above found no file there.
                        File.Move(ls_file, regDeclarations.AppPath & "\AlertDB.mdb")

                    Else
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If

            l_AlertBQ = New clsBQAlert

            ' These members are set through the class name, so they are shared settings that
            ' ShowUI reads, and they are set before it is called.
            clsBQAlert.pDataProvider = gs_DataProvider
            clsBQAlert.pConnectString = gs_ConnectString
            ' The SMTP server and login are blanked here; only the sender address below is taken
            ' from the saved email settings.
            clsBQAlert.pSMTPServer = ""
            clsBQAlert.pSMTPNeedsLogin = False
            clsBQAlert.pSMTPUserID = ""
            clsBQAlert.pSMTPPassword = ""
            ' Element 0 of each custom-label array is the label passed to the alert UI for that
            ' entity.
            clsBQAlert.ProjectCustomLabel = gs_Project_CusLabels(0)
            clsBQAlert.EmployeeCustomLabel = gs_Employee_CusLabels(0)
            clsBQAlert.ClientCustomLabel = gs_Client_CusLabels(0)
            clsBQAlert.ActivityCustomLabel = gs_ActivityCode_CusLabels(0)
            clsBQAlert.ExpenseCustomLabel = gs_ExpenseCode_CusLabels(0)


            ' The sender address comes from the frmEmailSettings section of the AG100 key and
            ' defaults to "" if it was never saved.
            ls_EmailFrom = regDeclarations.gf_GetRegSetting("AG100", "frmEmailSettings", "EmailFrom", "")
            clsBQAlert.pSMTPFromEmailAddress = ls_EmailFrom
            clsBQAlert.pHelpFilePath = gsHelpFilePath

            ' A Jet 4.0 OLE DB connection string aimed at the AlertDB.mdb path checked above,
            ' including the database password.
            clsBQAlert.pConnectStringAG = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_AlertDBPath & ";Jet OLEDB:Database Password='YOUR_DB_PASSWORD'"
            clsBQAlert.ShowUI()
            l_AlertBQ = Nothing
        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub


End Class
