' Drives the back-navigation and final save of a multi-tab setup wizard, and loads and stores one
' employee's agent schedule. The Previous button walks the tab keys backwards and hides each tab's
' marker control. Finish copies the wizard's local connection values into the shared globals,
' reopens the global connection with them and writes the chosen database, license, update, startup
' and login settings through regDeclarations. It then calls fp_SaveData to write the selected
' employee's row in the Agent table. fp_showdata does the reverse, filling the schedule controls
' from that row, or with a default Monday-to-Friday schedule when the employee has no row.
#Region "Imports"
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports AgentAlertDll2009.AgentAlertDll.AgentAlertProc
Imports BQTimeLock100Net.TimeLockRegLicProc
Imports Microsoft.VisualBasic.DateAndTime
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
#End Region
Partial Public Class FrmStartUp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Moves the wizard one tab back based on the key of the selected tab. Some steps call this
    ''' handler again, so one click can step back more than one tab.
    ''' </summary>
    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
   Handles btnPrevious.Click
        Dim l_TabSelect As String
        l_TabSelect = UltraTabControl1.SelectedTab.Key

        If l_TabSelect = "DBType" Then
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("Welcome")
            btnPrevious.Enabled = False
            ' Reaching the first tab leaves nothing to go back to, so Previous is disabled.
            B.Visible = False
        ElseIf l_TabSelect = "BQDF" Then
            ' Leaving the BQDF tab backwards turns Next back on, since moving back never blocks
            ' moving forward again.
            btnNext.Enabled = True
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("DBType")
            C.Visible = False
        ElseIf l_TabSelect = "CoName" Then
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("BQDF")
            D.Visible = False
        ElseIf l_TabSelect = "LicReg" Then
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("CoName")
            D.Visible = False
        ElseIf l_TabSelect = "AgentDF" Then
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("CoName")
            D1.Visible = False
        ElseIf l_TabSelect = "UsrLogin" Then
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("AgentDF")
            ' The recursive call reads the key just selected, "AgentDF", and moves on to CoName,
            ' hiding D1. So Back from UsrLogin lands on CoName.
            btnPrevious_Click(Nothing, Nothing)
            F.Visible = False
        ElseIf l_TabSelect = "TCRule" Then
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("UsrLogin")
            ' With no agent users assigned, the chain runs UsrLogin to AgentDF and then AgentDF to
            ' CoName. Back from TCRule therefore ends on CoName, and UsrLogin is shown only when
            ' users exist.
            If gb_UserAssigned = False Then btnPrevious_Click(Nothing, Nothing)
            G.Visible = False
        ElseIf l_TabSelect = "WorkingDays" Then
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("TCRule")
            H.Visible = False
        ElseIf l_TabSelect = "Notify" Then
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("WorkingDays")
            I.Visible = False
        ElseIf l_TabSelect = "Settings" Then
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("Notify")
            J.Visible = False
        ElseIf l_TabSelect = "AutoUpdates" Then
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("Settings")
            K.Visible = False
        ElseIf l_TabSelect = "Finish" Then
            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("AutoUpdates")
            ' Finish is re-enabled only when the Finish tab is reached again, so leaving it hands
            ' control back to Next.
            btnNext.Enabled = True
            btnFinish.Enabled = False
            L.Visible = False

        End If

    End Sub
    ''' <summary>
    ''' Commits the wizard. The globals are updated and the connection is reopened before any
    ''' registry writes, because gp_GetCompanyInfo and fp_SaveData need the new connection.
    ''' </summary>
    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click

        Dim Reg_SaveGroup As String
        Dim frmBqUser As BQUserManagment100.frmUserManagment
        Reg_SaveGroup = "PWD"
        ' Reads the "PWD" value under the GENERAL key and writes it back through gp_WritetoReg
        ' under the same name.
        regDeclarations.gp_WritetoReg(Reg_SaveGroup, regDeclarations.gf_GetfromReg("Software\BRINOMEX\AG100\GENERAL", "PWD"))
        GenDeclerations.gs_ConnectString = ls_ConnectString
        GenDeclerations.gs_Provider = ls_Provider
        GenDeclerations.gs_DataProvider = ls_DataProvider
        GenDeclerations.gi_askforDatafile = li_askforDatafile
        GenDeclerations.gb_fileOK = lb_fileOK
        GenDeclerations.gs_DBDir = ls_DBDir
        GenDeclerations.gs_DBName = ls_DBName
        Repdeclarations.ls_ConnectStringForReports = ls_ConnectReports 'Code Fix for VAL-181
        ' The global connection may still be open on the previous connect string. Closing it lets
        ' gp_cnGlobal reopen it with the string just copied into gs_ConnectString.
        If cnGlobal.State = ConnectionState.Open Then cnGlobal.Close()
        'Close and reopen the global connection
        gp_cnGlobal(True, "")
        ' Runs again after the reopen so company data, including gs_CoName, comes from the
        ' database chosen in the wizard.
        gp_GetCompanyInfo(cnGlobal)
        If optOpenAccess.Checked Then
            regDeclarations.gp_WritetoReg("Database", txtBQFile.Text.Trim)
            regDeclarations.gp_WritetoReg("DataProvider", "JET")
        End If
        If optOpenSQL.Checked Then
            regDeclarations.gp_WritetoReg("SERVERTYPE", "MSSQL")
            ' CStr of a CheckState stores its number, for example "1" for Checked and "0" for
            ' Unchecked.
            regDeclarations.gp_WritetoReg("UseWinAuth", CStr(chkUseWinAuth.CheckState))
            regDeclarations.gp_WritetoReg("CHKSQLSERVER", "1")
            regDeclarations.gp_WritetoReg("Database", cmbDatabaseName.Text.Trim & "")
            regDeclarations.gp_WritetoReg("SERVERNAME", cmbServerName.Text & "")
            regDeclarations.gp_WritetoReg("DataProvider", "SQL")
            ' With Windows authentication, a fixed login and an encrypted fixed password are
            ' stored. Otherwise the typed user ID and the encrypted, trimmed password are stored.
            If chkUseWinAuth.CheckState = CheckState.Checked Then
                regDeclarations.gp_WritetoReg("SQLsaID", "BillQuickSQL")
                regDeclarations.gp_WritetoReg("SQLsaPwd", DoEncrypt("admin"))
            Else
                regDeclarations.gp_WritetoReg("SQLsaID", txtUserID.Text & "")
                regDeclarations.gp_WritetoReg("SQLsaPwd", DoEncrypt(txtpassword.Text.Trim))
            End If
        Else
            regDeclarations.gp_WritetoReg("SERVERTYPE", "Standard")
            regDeclarations.gp_WritetoReg("CHKSQLSERVER", "0")
            regDeclarations.gp_WritetoReg("Database", txtBQFile.Text.Trim & "")
        End If
        regDeclarations.gp_WritetoReg("LicKey", TxtLicenceKey.Text & "")
        If OptupdateYes.Checked Then
            regDeclarations.gf_SaveRegSetting("AG100", "GENERAL", "Auto_Update", "1")
        Else
            regDeclarations.gf_SaveRegSetting("AG100", "GENERAL", "Auto_Update", "0")
        End If
        If chkAutoUpdateLoc.Checked Then
            regDeclarations.gf_SaveRegSetting("AG100", "GENERAL", "chkAutoUpdateLoc", "1")
        Else
            regDeclarations.gf_SaveRegSetting("AG100", "GENERAL", "chkAutoUpdateLoc", "0")
        End If

        regDeclarations.gf_SaveRegSetting("AG100", "GENERAL", "UPDATE_FOLDER", txtAutoUpdatefolder.Text.Trim)
        regDeclarations.gp_WritetoReg("Load_Wizard", "1")
        regDeclarations.gf_SaveRegSetting("AG100", "GENERAL", "SkipWarning", CStr(ChKWarning.CheckState))

        ' Writing the application path under the Windows Run key makes it start at user logon. An
        ' empty value is written when the option is cleared.
        If ChKLoadApp.CheckState = CheckState.Checked Then
            regDeclarations.gp_WritetoReg_Local("Software\Microsoft\Windows\CurrentVersion\Run", "AG100", regDeclarations.AppPath & "\Agent2009")
        Else
            regDeclarations.gp_WritetoReg_Local("Software\Microsoft\Windows\CurrentVersion\Run", "AG100", "")
        End If
        regDeclarations.gp_WritetoReg("CHKPWD", ChkIDPAS.CheckState & "")
        regDeclarations.gp_WritetoReg("UserID", cmbAPUsers.Text & "")
        ' A user password is kept only when the remember option is checked and the box is not
        ' blank. In every other case an empty value replaces any earlier one.
        If ChkIDPAS.CheckState = CheckState.Checked And Trim(txtPassID.Text) <> "" Then
            regDeclarations.gp_WritetoReg("UserPWD", DoEncrypt(txtPassID.Text.Trim))
        Else
            regDeclarations.gp_WritetoReg("UserPWD", "")
        End If

        If optOpenSQL.Checked Then regDeclarations.gp_WritetoReg("CHKSQLSERVER", "1")
        'Filling global arrays for custom labels
        mdlGCustomLabels.gp_FillCustomLabelsArrays("ALL", "MAIN", CStr(True))
        ' Saves the selected employee's schedule to the Agent table. It returns without saving
        ' when no employee is selected.
        fp_SaveData()
        regDeclarations.gp_WritetoReg("NotifyMinutes", txtNotifyMinutes.Text.Trim)
        ' gb_restart is set so other code can tell that the settings have changed.
        gb_restart = True
        btnNext.Enabled = True
        'If no employee is an agent user, offer to assign users now
        If gb_UserAssigned = False Then
            If MessageBox.Show("None of the Employees are assigned as BillQuick Agent users." & vbCrLf & " Would you like to assign users now?", "Agent Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                frmBqUser = New BQUserManagment100.frmUserManagment
                frmBqUser.connectionString = GenDeclerations.gs_ConnectString
                frmBqUser.gs_prodVersion = "09"
                frmBqUser.gs_ProdCode = "AG"
                frmBqUser.gs_GroupHelpMapID = 6
                frmBqUser.gsHelpFilePath = "\Agent10.chm"
                frmBqUser.gsDwData = 5
                frmBqUser.ShowDialog()
                frmBqUser.Dispose()
            End If
        End If

        ' The wizard closes whether or not the user-management dialog was shown.
        Me.Close()


    End Sub

    ''' <summary>
    ''' Inserts or updates the Agent row for the employee in cmbAPUsers. It writes the grace values,
    ''' the frequency and, for each weekday, the check state and hours. Any error, including a
    ''' non-numeric entry in a grace or hours box, goes to gp_ExceptionHandler and nothing is saved.
    ''' </summary>
    Public Sub fp_SaveData()
        Dim MyDS As New DataSet
        Dim MyAGDA As OleDbDataAdapter
        Dim MyDR As DataRow
        Dim ls_sql As String
        Dim drRows() As DataRow
        Dim ls_APUserNumber As String

        Try
            ls_APUserNumber = Trim(cmbAPUsers.Text)
            If ls_APUserNumber = "" Then Exit Sub

            ' ConAG is given the Jet connect string and opened only when an agent database path is
            ' known and the connection is closed. An open connection is reused as it stands.
            If gs_AgentDir <> "" Then
                gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";" & "Jet OLEDB:Database Password=" & gs_DBAPpwd
                If ConAG.State = ConnectionState.Closed Then
                    With ConAG
                        .ConnectionString = gs_ConnectAgent
                        .Open()
                    End With
                End If
            End If

            ' The positional "?" parameter is filled from the parameter collection, so the
            ' employee ID is never spliced into the SQL.
            ls_sql = "SELECT * FROM Agent WHERE EmployeeID = ?"

            MyAGDA = New OleDbDataAdapter(ls_sql, ConAG)
            MyAGDA.SelectCommand.Parameters.AddWithValue("@EmployeeID", ls_APUserNumber)
            ' The command builder makes the INSERT and UPDATE commands that MyAGDA.Update uses.
            ' The single-table SELECT * is what lets it build them.
            Dim cb As OleDbCommandBuilder = New OleDbCommandBuilder(MyAGDA)

            'Fill or update DATASET
            MyAGDA.Fill(MyDS, "APUser")
            ' The filter doubles single quotes so that an ID such as O'Neil, becoming 'O''Neil',
            ' still matches. An empty result means the employee has no row yet.
            drRows = MyDS.Tables("APUser").Select("EmployeeID='" & ls_APUserNumber.Replace("'", "''") & "'")
            If drRows.Length > 0 Then
                drRows(0).BeginEdit()
                drRows(0)("DailyGrace") = Double.Parse(txtDailyGrace.Text)
                drRows(0)("WeeklyGrace") = Double.Parse(txtWeeklyGrace.Text)

                ' Both boxes give 3, daily only gives 1 and weekly only gives 2. With neither
                ' checked the column is not set, so an existing row keeps its old frequency.
                If chkDaily.Checked = True And chkWeekly.Checked = True Then
                    drRows(0)("frequency") = 3
                ElseIf chkDaily.Checked = True And chkWeekly.Checked = False Then
                    drRows(0)("frequency") = 1
                ElseIf chkDaily.Checked = False And chkWeekly.Checked = True Then
                    drRows(0)("frequency") = 2
                End If

                drRows(0)("chkEmployee") = 1

                ' The CheckState enum is stored as its number: 0 unchecked, 1 checked, 2
                ' indeterminate. fp_showdata reads it back the same way.
                drRows(0)("wdSunday") = chkDaySun.CheckState
                drRows(0)("HrsOnSun") = Double.Parse(txtSunHrs.Text)

                drRows(0)("wdMonday") = chkDayMon.CheckState
                drRows(0)("HrsOnMon") = Double.Parse(txtMonHrs.Text)

                drRows(0)("wdTuesday") = chkDayTue.CheckState
                drRows(0)("HrsOnTue") = Double.Parse(txtTueHrs.Text)

                drRows(0)("wdWednesday") = chkDayWed.CheckState
                drRows(0)("HrsOnWed") = Double.Parse(txtWedHrs.Text)

                drRows(0)("wdThursday") = chkDayThur.CheckState
                drRows(0)("HrsOnThu") = Double.Parse(txtThuHrs.Text)

                drRows(0)("wdFriday") = chkDayFri.CheckState
                drRows(0)("HrsOnFri") = Double.Parse(txtFriHrs.Text)

                drRows(0)("wdSaturday") = chkDaySat.CheckState
                drRows(0)("HrsOnSat") = Double.Parse(txtSatHrs.Text)

                drRows(0).EndEdit()
                drRows(0) = Nothing
            Else
                ' New row path: the same columns are set on a fresh row, and the employee ID is
                ' taken from the combo box text as typed.
                MyDR = MyDS.Tables("APUser").NewRow
                MyDR("EmployeeID") = cmbAPUsers.Text
                MyDR("DailyGrace") = Double.Parse(txtDailyGrace.Text)
                MyDR("WeeklyGrace") = Double.Parse(txtWeeklyGrace.Text)

                ' As in the update path, no box checked leaves frequency unset on the new row.
                If chkDaily.Checked = True And chkWeekly.Checked = True Then
                    MyDR("frequency") = 3
                ElseIf chkDaily.Checked = True And chkWeekly.Checked = False Then
                    MyDR("frequency") = 1
                ElseIf chkDaily.Checked = False And chkWeekly.Checked = True Then
                    MyDR("frequency") = 2
                End If

                MyDR("chkEmployee") = 1

                MyDR("wdSunday") = chkDaySun.CheckState
                MyDR("HrsOnSun") = Double.Parse(txtSunHrs.Text)

                MyDR("wdMonday") = chkDayMon.CheckState
                MyDR("HrsOnMon") = Double.Parse(txtMonHrs.Text)

                MyDR("wdTuesday") = chkDayTue.CheckState
                MyDR("HrsOnTue") = Double.Parse(txtTueHrs.Text)

                MyDR("wdWednesday") = chkDayWed.CheckState
                MyDR("HrsOnWed") = Double.Parse(txtWedHrs.Text)

                MyDR("wdThursday") = chkDayThur.CheckState
                MyDR("HrsOnThu") = Double.Parse(txtThuHrs.Text)

                MyDR("wdFriday") = chkDayFri.CheckState
                MyDR("HrsOnFri") = Double.Parse(txtFriHrs.Text)

                MyDR("wdSaturday") = chkDaySat.CheckState
                MyDR("HrsOnSat") = Double.Parse(txtSatHrs.Text)

                MyDS.Tables("APUser").Rows.Add(MyDR)
                MyDR = Nothing
            End If

            'Saving changes to database
            If MyDS.HasChanges(DataRowState.Modified) = True Or MyDS.HasChanges(DataRowState.Added) = True Then
                MyAGDA.Update(MyDS.Tables("APUser"))
            End If


            MyDS.Dispose()
            MyDS = Nothing
            cb.Dispose()
            cb = Nothing
            MyAGDA.Dispose()
            MyAGDA = Nothing
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try


    End Sub
    ''' <summary>
    ''' Refreshes company info from cnGlobal. The license key box is filled only when a key is
    ''' stored, so an empty stored key does not clear what was typed.
    ''' </summary>
    Private Sub fp_GetCompanyInfo()
        gp_GetCompanyInfo(cnGlobal)
        If gs_Lickey <> "" Then TxtLicenceKey.Text = gs_Lickey

    End Sub
    ''' <summary>
    ''' When the box is left with text in it, the typed license key is checked with
    ''' gf_ValidateLicKey.
    ''' </summary>
    Private Sub TxtLicenceKey_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtLicenceKey.Leave
        If TxtLicenceKey.Text <> "" Then gf_ValidateLicKey(TxtLicenceKey.Text)
    End Sub
    ''' <summary>
    ''' Registration has three checks in order: a company name must exist, licensing must pass for
    ''' this product, and then the key is validated and saved. Each failure shows its own warning.
    ''' </summary>
    Private Sub TxtRegistKey_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtRegistKey.Leave
        Try
            If TxtRegistKey.Text = "" Then Exit Sub
            If gs_CoName <> "" Then
                If gf_CheckLicensing(cnGlobal, gs_CoName, "AG09", "BillQuick Agent", "2009V100") = True Then
                    Dim ls_RegKey As String = Trim(TxtRegistKey.Text)
                    If gf_ValidateAndSaveRegKey(ls_RegKey, gs_CoName, gs_ProdCode, gs_ProdAppendChars) = True Then
                        MessageBox.Show("Registered Successfully!", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Registration failed!", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    MessageBox.Show("Licensing cannot be validated! To Register product needs to be licensed.", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                MessageBox.Show("You must first enter a company name info in your BillQuick application.", "BillQuick Agent Registration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try

    End Sub
    ''' <summary>
    ''' Fills the schedule controls for the employee in cmbAPUsers from the Agent table. If the
    ''' employee has no row, defaults are shown instead: weekly only, daily grace 0, weekly grace
    ''' 24, and Monday to Friday checked at 8 hours with the weekend at 0.
    ''' </summary>
    Private Sub fp_showdata()
        Dim MyDR As OleDbDataReader
        Dim MyCmd As New OleDbCommand

        Dim strCurrApuser As String

        Try

            strCurrApuser = cmbAPUsers.Text

            If strCurrApuser = "" Then
                Exit Sub
            End If

            ' Errors from opening ConAG are ignored here. If the connection is still unusable, the
            ' query below fails and the outer handler reports it.
            Try
                If ConAG.State = ConnectionState.Closed Then
                    ConAG.Open()
                End If
            Catch ex As Exception

            End Try

            Dim cmdResult As OleDbCommand = New OleDbCommand("SELECT * FROM Agent WHERE EmployeeID = ?", ConAG)
            cmdResult.Parameters.AddWithValue("@EmployeeID", Trim(strCurrApuser))
            ' ExecuteScalar returns the first column of the first matching row, or Nothing when no
            ' row matches. VB string comparison treats Nothing as equal to "", so no row leads to
            ' the defaults branch.
            Dim lsResult As String = cmdResult.ExecuteScalar
            cmdResult = Nothing

            If lsResult <> "" Then
                Try
                    With MyCmd
                        .Connection = ConAG
                        .CommandType = CommandType.Text
                        .CommandText = "SELECT * FROM Agent WHERE EmployeeID = ?"
                        .Parameters.AddWithValue("@EmployeeID", Trim(strCurrApuser))
                        MyDR = .ExecuteReader
                    End With

                    While MyDR.Read

                        ' Frequency 1, 2 and 3 set the boxes to daily, weekly or both. Any other
                        ' value leaves the boxes as they were.
                        Select Case UCase(MyDR("Frequency"))
                            Case "1"
                                chkDaily.Checked = True
                                chkWeekly.Checked = False
                            Case "2"
                                chkWeekly.Checked = True
                                chkDaily.Checked = False
                            Case "3"
                                chkDaily.Checked = True
                                chkWeekly.Checked = True
                        End Select
                        ' A null grace, day or hours column is read as 0.
                        If IsDBNull(MyDR("DailyGrace")) Then
                            txtDailyGrace.Text = "0"
                        Else
                            txtDailyGrace.Text = CStr(MyDR("DailyGrace"))
                        End If

                        If IsDBNull(MyDR("WeeklyGrace")) Then
                            txtWeeklyGrace.Text = "0"
                        Else
                            txtWeeklyGrace.Text = CStr(MyDR("WeeklyGrace"))
                        End If

                        ' fp_DBValue turns a null into 0, which becomes CheckState.Unchecked for
                        ' the day box and "0" for its hours.
                        chkDaySun.CheckState = CType(fp_DBValue(MyDR("wdSunday")), System.Windows.Forms.CheckState)
                        txtSunHrs.Text = CStr(fp_DBValue(MyDR("HrsOnSun")))

                        chkDayMon.CheckState = CType(fp_DBValue(MyDR("wdMonday")), System.Windows.Forms.CheckState)
                        txtMonHrs.Text = CStr(fp_DBValue(MyDR("HrsOnMon")))

                        chkDayTue.CheckState = CType(fp_DBValue(MyDR("wdTuesday")), System.Windows.Forms.CheckState)
                        txtTueHrs.Text = CStr(fp_DBValue(MyDR("HrsOnTue")))

                        chkDayWed.CheckState = CType(fp_DBValue(MyDR("wdWednesday")), System.Windows.Forms.CheckState)
                        txtWedHrs.Text = CStr(fp_DBValue(MyDR("HrsOnWed")))

                        chkDayThur.CheckState = CType(fp_DBValue(MyDR("wdThursday")), System.Windows.Forms.CheckState)
                        txtThuHrs.Text = CStr(fp_DBValue(MyDR("HrsOnThu")))

                        chkDayFri.CheckState = CType(fp_DBValue(MyDR("wdFriday")), System.Windows.Forms.CheckState)
                        txtFriHrs.Text = CStr(fp_DBValue(MyDR("HrsOnFri")))

                        chkDaySat.CheckState = CType(fp_DBValue(MyDR("wdSaturday")), System.Windows.Forms.CheckState)
                        txtSatHrs.Text = CStr(fp_DBValue(MyDR("HrsOnSat")))

                    End While

                Catch ex As Exception
                    gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
                Finally
                    MyDR.Close()
                    MyDR = Nothing
                End Try

            Else
                chkDaily.Checked = False
                chkWeekly.Checked = True

                txtDailyGrace.Text = "0"
                txtWeeklyGrace.Text = "24"

                chkDaySun.CheckState = System.Windows.Forms.CheckState.Unchecked
                txtSunHrs.Text = "0"

                chkDayMon.CheckState = System.Windows.Forms.CheckState.Checked
                txtMonHrs.Text = "8"

                chkDayTue.CheckState = System.Windows.Forms.CheckState.Checked
                txtTueHrs.Text = "8"

                chkDayWed.CheckState = System.Windows.Forms.CheckState.Checked
                txtWedHrs.Text = "8"

                chkDayThur.CheckState = System.Windows.Forms.CheckState.Checked
                txtThuHrs.Text = "8"

                chkDayFri.CheckState = System.Windows.Forms.CheckState.Checked
                txtFriHrs.Text = "8"

                chkDaySat.CheckState = System.Windows.Forms.CheckState.Unchecked
                txtSatHrs.Text = "0"

            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            MyCmd.Dispose()
            MyCmd = Nothing
        End Try

        ' Resets the cursor whether the load succeeded or failed.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns 0 in place of DBNull and any other value unchanged, so the casts in fp_showdata
    ''' never see a null.
    ''' </summary>
    Private Function fp_DBValue(ByVal value As Object) As Object
        If IsDBNull(value) Then Return 0
        Return value
    End Function

End Class
