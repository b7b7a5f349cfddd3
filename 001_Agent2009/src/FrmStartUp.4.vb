' Runs a multi-page setup wizard from a single Next-button handler. The handler switches on the
' key of the selected tab, checks that page's input, loads defaults for the next page from
' registry settings, and then selects the following tab. Along the way it records the main
' database provider (Jet file or SQL Server), opens that database and reads the company name,
' finds or creates the agent database, opens the shared ConAG connection and fills the user list.
' State passes between steps through shared fields such as ls_DataProvider, gs_AgentDir,
' gs_ConnectAgent and gb_UserAssigned. The handler calls itself with Nothing arguments to run the
' next page's step at once, so the tab must be switched before each such call. Option Strict Off
' is what lets registry strings be compared with numbers and assigned to CheckState values.
Option Strict Off
Option Explicit On


Imports ADODB
Imports Infragistics.Win.UltraWinGrid
Imports System.IO
Imports System.Data.OleDb
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinExplorerBar
Imports Infragistics.Win.UltraWinMaskedEdit
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32

Partial Public Class FrmStartUp
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Each click runs only the case matching the current tab key. A case either exits early and
    ''' leaves the user on the same page, or ends by selecting the next tab. The recursive calls
    ''' work only because the tab is changed first; otherwise the same case would run again.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        ' Starts as Nothing, so the Finally block can tell whether a reader was ever opened before
        ' closing it.
        Dim dr As OleDb.OleDbDataReader
        Dim addedok As Boolean
        Dim strMsg As String

        ' ddd and addedok both receive the result of the agent database conversion in different
        ' cases. False means the old path is dropped.
        Dim ddd As Boolean = False
        Dim strsql, resstr As String



        ' Page order is Welcome, DBType, BQDF, CoName, AgentDF, UsrLogin, TCRule, WorkingDays,
        ' Notify, Settings, AutoUpdates, Finish. LicReg also leads back to AgentDF.
        Select Case UltraTabControl1.SelectedTab.Key
            Case "Welcome"


                Me.UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("DBType")
                btnPrevious.Enabled = True
                Label3.Visible = True


            Case "DBType"  'Selection of DB Type

                ' Neither provider option chosen means there is nothing to configure, so the page
                ' stays put.
                If optOpenAccess.Checked = False And optOpenSQL.Checked = False Then
                    MessageBox.Show("Please select an option to proceed", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub

                End If


                If optOpenAccess.Checked = True Then
                    UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("BQDF")

                    ' ls_DataProvider is held locally until the Finish case copies it to
                    ' gs_DataProvider.
                    ls_DataProvider = "JET"

                    ' The checkbox chooses where the saved database path comes from: the BQ100
                    ' settings or this program's own registry settings.
                    If Me.ChkBillDatabase.Checked = True Then

                        Me.txtBQFile.Text = gf_GetfromReg("Software\BRINOMEX\BQ100", "Database")

                    Else
                        ' The return value is not used here. The path is read from
                        ' ls_ReturnDatabase afterward, and an empty value leaves whatever
                        ' txtBQFile already holds.
                        gf_GetRegSetting("Database", "")


                        If ls_ReturnDatabase <> "" Then
                            Me.txtBQFile.Text = ls_ReturnDatabase
                        End If


                    End If

                    ' Only one of the two groups is shown. The BQDF case later uses
                    ' GrpAccess/GrpSQL visibility to decide which checks apply.
                    GrpAccess.Visible = True
                    GrpSQL.Visible = False
                ElseIf optOpenSQL.Checked = True Then

                    UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("BQDF")

                    ls_DataProvider = "SQL"

                    If Me.ChkBillDatabase.Checked = True Then


                        ' Appending "" turns a missing value into an empty string, and Val("") is
                        ' 0, so the box ends Unchecked. A stored "1" gives 1, which is
                        ' CheckState.Checked.
                        Me.chkUseWinAuth.CheckState = Val(gf_GetfromReg("Software\BRINOMEX\BQ100", "UseWinAuth") & "")
                        Me.cmbServerName.Text = gf_GetfromReg("Software\BRINOMEX\BQ100", "DataSource") & ""
                        Me.txtUserID.Text = gf_GetfromReg("Software\BRINOMEX\BQ100", "SQLsaID") & ""
                        ' The password is never prefilled from either source; the user must type
                        ' it on the next page.
                        Me.txtpassword.Text = ""
                        Me.cmbDatabaseName.Text = gf_GetfromReg("Software\BRINOMEX\BQ100", "InitialCatalog") & ""
                    Else

                        ' Same loading as above, but from this program's own settings with "" as
                        ' the default.
                        Me.chkUseWinAuth.CheckState = Val(gf_GetRegSetting("UseWinAuth", ""))
                        Me.cmbServerName.Text = gf_GetRegSetting("DataSource", "") & ""
                        Me.txtUserID.Text = gf_GetRegSetting("SQLsaID", "") & ""
                        Me.txtpassword.Text = ""
                        Me.cmbDatabaseName.Text = gf_GetRegSetting("InitialCatalog", "") & ""

                    End If
                    GrpSQL.Visible = True
                    GrpAccess.Visible = False
                End If

                Label4.Visible = True


            Case "BQDF"  'BQ Database File

                ' For a Jet file the path box must be filled before any connection attempt is
                ' made.
                If GrpAccess.Visible = True Then
                    If txtBQFile.Text = "" Then
                        MessageBox.Show("Please select a valid Access database", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("BQDF")

                        Exit Sub
                    End If
                End If
                ' gp_GetDBInfost runs for both providers. Its outcome is read back through
                ' li_askforDatafile and lb_fileOK rather than a return value.
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                gp_GetDBInfost()
                ' The -1 flag is cleared before returning, so a later click does not act on the
                ' stale value unless gp_GetDBInfost sets it again.
                If li_askforDatafile = -1 Then
                    li_askforDatafile = 0
                    MessageBox.Show("BillQuick Agent cannot function until you select a valid database!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If lb_fileOK = False Then
                    Exit Sub
                End If

                ' For SQL Server, any of these conditions exits silently and leaves the user on
                ' this page: a set ls_checkSQL flag, a blank server, a blank user ID without
                ' Windows authentication, or a blank database name.
                If GrpSQL.Visible = True Then
                    If ls_checkSQL = True Then
                        Exit Sub
                    End If
                    If cmbServerName.Text.Trim = "" Then
                        Exit Sub
                    End If
                    ' A blank user ID is accepted only when Windows authentication is checked.
                    If txtUserID.Text.Trim = "" And chkUseWinAuth.CheckState = CheckState.Unchecked Then
                        Exit Sub
                    End If
                    If Trim(cmbDatabaseName.Text) = "" Then
                        Exit Sub
                    End If
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    ' The existing SQL database must open successfully before the company name can
                    ' be read.
                    If fp_openExistingSQLFile() = False Then
                        Exit Sub
                    End If
                    Windows.Forms.Cursor.Current = Cursors.Default
                End If


                ' Both branches read the company into gs_CoName through fp_GetCompanyInfo and show
                ' it. The Jet branch additionally requires a non-blank path.
                If optOpenAccess.Checked Then
                    If Me.txtBQFile.Text.Trim <> "" Then
                        UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("CoName")
                        fp_GetCompanyInfo()
                        Me.txtCoName.Text = gs_CoName
                    Else
                        MessageBox.Show("Please select the database!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Else
                    UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("CoName")
                    fp_GetCompanyInfo()
                    Me.txtCoName.Text = gs_CoName
                End If


                Label5.Visible = True
                Windows.Forms.Cursor.Current = Cursors.Default

            ' The tab is switched to AgentDF and the handler recursed into. The whole AgentDF step
            ' therefore runs first: opening the agent database, loading users and possibly
            ' skipping the login page. The lines after the call then run against the state it left
            ' behind.
            Case "CoName"

                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("AgentDF")

                btnNext_Click(Nothing, Nothing)

                ' The licence key box is filled only when the licensing check returns -1 and
                ' gs_Lickey is non-empty; every other result clears it. VB's And evaluates both
                ' sides, so the check always runs.
                If gf_CheckLicensing(cnGlobal, gs_CoName, "AG09", "BillQuick Agent", "2009V100") = -1 And Not (gs_Lickey = "") Then
                    TxtLicenceKey.Text = gs_Lickey
                Else
                    TxtLicenceKey.Text = ""
                End If

                Label6.Visible = True


                ' Agent database lookup order: the .DEFAULT AG100 setting, then the older AG90
                ' setting (with an offer to convert it), then Agent.mdb in AppPath, then a prompt
                ' to create or locate a file.
                gs_AgentDir = Trim(gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG100\", "AgentDatabase"))
                If gs_AgentDir = "" Then
                    gs_AgentDir = Trim(gf_GetfromReg("Software\BRINOMEX\AG90\", "AgentDatabase"))
                    If gs_AgentDir <> "" Then
                        ' Answering No, or a failed conversion, clears gs_AgentDir so the later
                        ' fallbacks take over.
                        If MessageBox.Show("BillQuick Agent has detected that you are using an older version of Agent database." & Chr(13) & Chr(10) & "Press Yes, if you wish to upgrade your currently used Agent database" & Chr(13) & Chr(10) & "Press No, if you wish to work with a fresh database", "Agent Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            addedok = ConvertAgentDBTo2009(gs_AgentDir)
                            If addedok = False Then
                                gs_AgentDir = ""
                            End If
                        Else
                            gs_AgentDir = ""
                        End If
                    End If

                    If gs_AgentDir <> "" Then
                        ' The chosen path is written through both gp_WritetoReg and
                        ' gp_WritetoReg_Local.
                        gp_WritetoReg("software\BRINOMEX\AG100", "AgentDatabase", gs_AgentDir)
                        gp_WritetoReg_Local("software\BRINOMEX\AG100", "AgentDatabase", gs_AgentDir)
                        txtAgentDb.Text = gs_AgentDir
                        btnNext.Enabled = True
                    Else
                        ' Trace: AG100 empty, AG90 empty, Agent.mdb present. gs_AgentDir becomes
                        ' that file and Next is disabled here, but the Else at the next check then
                        ' re-enables Next because gs_AgentDir is non-empty.
                        If System.IO.File.Exists(AppPath & "\Agent.mdb") = True Then
                            gs_AgentDir = AppPath & "\Agent.mdb"
                            gp_WritetoReg("software\BRINOMEX\AG100", "AgentDatabase", gs_AgentDir)
                            gp_WritetoReg_Local("software\BRINOMEX\AG100", "AgentDatabase", gs_AgentDir)
                            btnNext.Enabled = False
                        End If
                    End If

                    If gs_AgentDir = "" Then
                        ' If the user cancels the open dialog, gs_AgentDir stays empty, Next stays
                        ' disabled and no connection is opened.
                        Dim txtMSg As String = "BillQuick Agent database not found. Click Yes to create a new " & Chr(13) & Chr(10) & "database or Click No to locate an existing database." & Chr(13) & Chr(10)
                        If MessageBox.Show(txtMSg, "Locate BillQuick Agent database?", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                            gf_CreateNewFile()
                            btnNext.Enabled = True
                        Else
                            gs_AgentDir = Trim(gf_OpenFile(2, "", "Open BillQuick Agent Database"))
                            If gs_AgentDir <> "" Then
                                gp_WritetoReg("software\BRINOMEX\AG100", "AgentDatabase", gs_AgentDir)
                                gp_WritetoReg_Local("software\BRINOMEX\AG100", "AgentDatabase", gs_AgentDir)
                                txtAgentDb.Text = gs_AgentDir
                                btnNext.Enabled = True
                            Else
                                MessageBox.Show("Agent DataFile is required to proceed!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                btnNext.Enabled = False
                            End If
                        End If
                        txtAgentDb.Text = gs_AgentDir
                    Else
                        txtAgentDb.Text = gs_AgentDir
                        btnNext.Enabled = True
                    End If

                    If gs_AgentDir <> "" Then
                        ' The connection is opened only if ConAG is closed, so a connection
                        ' already opened by the recursive AgentDF step is left as is.
                        gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                        If ConAG.State = ConnectionState.Closed Then
                            With ConAG
                                .ConnectionString = gs_ConnectAgent
                                .Open()
                            End With
                        End If

                    End If
                End If

                Label6.Visible = True

            ' Repeats the agent database lookup done in the CoName case, then returns the wizard
            ' to the AgentDF page instead of advancing.
            Case "LicReg"


                ' Unlike the CoName case, the create-or-locate prompt below is outside this If, so
                ' it is still reached when AG100 yields a path. In that situation gs_AgentDir is
                ' non-empty and the prompt is skipped.
                gs_AgentDir = Trim(gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG100\", "AgentDatabase"))
                If gs_AgentDir = "" Then
                    gs_AgentDir = Trim(gf_GetfromReg("Software\BRINOMEX\AG90\", "AgentDatabase"))
                    If gs_AgentDir <> "" Then
                        If MessageBox.Show("BillQuick Agent has detected that you are using an older version of Agent database." & Chr(13) & Chr(10) & "Press Yes, if you wish to upgrade your currently used Agent database" & Chr(13) & Chr(10) & "Press No, if you wish to work with a fresh database", "Agent Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            ddd = ConvertAgentDBTo2009(gs_AgentDir)
                            If ddd = False Then
                                gs_AgentDir = ""
                            End If
                        Else
                            gs_AgentDir = ""
                        End If
                    End If

                    If gs_AgentDir <> "" Then
                        gp_WritetoReg("software\BRINOMEX\AG100", "AgentDatabase", gs_AgentDir)
                        gp_WritetoReg_Local("software\BRINOMEX\AG100", "AgentDatabase", gs_AgentDir)
                        txtAgentDb.Text = gs_AgentDir
                        btnNext.Enabled = True
                    Else
                        If System.IO.File.Exists(AppPath & "\Agent.mdb") = True Then
                            gs_AgentDir = AppPath & "\Agent.mdb"
                            gp_WritetoReg("software\BRINOMEX\AG100", "AgentDatabase", gs_AgentDir)
                            gp_WritetoReg_Local("software\BRINOMEX\AG100", "AgentDatabase", gs_AgentDir)
                        End If
                        ' Next is disabled whenever no converted AG90 path was kept. As in the
                        ' trace above, it is re-enabled further down whenever gs_AgentDir ended up
                        ' non-empty.
                        btnNext.Enabled = False
                    End If
                End If

                If gs_AgentDir = "" Then
                    strMsg = "BillQuick Agent database not found. Click Yes to create a new " & Chr(13) & Chr(10) & "database or Click No to locate an existing database." & Chr(13) & Chr(10)
                    If MessageBox.Show(strMsg, "Locate BillQuick Agent database?", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        gf_CreateNewFile()
                        btnNext.Enabled = True
                    Else
                        gs_AgentDir = Trim(gf_OpenFile(2, "", "Open BillQuick Agent Database"))
                        If gs_AgentDir <> "" Then
                            gp_WritetoReg("software\BRINOMEX\AG100", "AgentDatabase", gs_AgentDir)
                            gp_WritetoReg_Local("software\BRINOMEX\AG100", "AgentDatabase", gs_AgentDir)
                            txtAgentDb.Text = gs_AgentDir
                            btnNext.Enabled = True
                        Else
                            MessageBox.Show("Agent DataFile is required to proceed!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            btnNext.Enabled = False
                        End If
                    End If
                    txtAgentDb.Text = gs_AgentDir
                Else
                    txtAgentDb.Text = gs_AgentDir
                    btnNext.Enabled = True
                End If

                If gs_AgentDir <> "" Then
                    gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                    If ConAG.State = ConnectionState.Closed Then
                        With ConAG
                            .ConnectionString = gs_ConnectAgent
                            .Open()
                        End With
                    End If

                End If

                ' Ee is shown before switching back to AgentDF.
                Ee.Visible = True
                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("AgentDF")

            ' Finds and opens the agent database, validates it, fills the user list and moves on
            ' to the login page. It skips straight past that page when no users exist.
            Case "AgentDF"  'Select Agent Data File


                ' A stored AG100 path that fails to open is caught and treated as absent, so
                ' lookup falls through to the AG90 path.
                gs_AgentDir = Trim(gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG100\", "AgentDatabase"))
                Try
                    If gs_AgentDir <> "" Then
                        gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                        If ConAG.State = ConnectionState.Closed Then
                            With ConAG
                                .ConnectionString = gs_ConnectAgent
                                .Open()
                            End With
                        End If
                        ' gp_SetDBtoRegistry receives every path that is opened or chosen in this
                        ' case, and receives "" when a path is dropped.
                        gp_SetDBtoRegistry(gs_AgentDir, "")
                    End If
                Catch ex As Exception
                    gs_AgentDir = ""
                End Try
                If gs_AgentDir = "" Then
                    ' The AG90 path must also exist on disk. Here the connection is opened before
                    ' asking about conversion, and a No answer clears the setting and closes
                    ' ConAG.
                    gs_AgentDir = Trim(gf_GetfromReg("Software\BRINOMEX\AG90\", "AgentDatabase"))
                    If gs_AgentDir <> "" And System.IO.File.Exists(gs_AgentDir) = True Then
                        gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                        If ConAG.State = ConnectionState.Closed Then
                            With ConAG
                                .ConnectionString = gs_ConnectAgent
                                .Open()
                            End With
                        End If
                        gp_SetDBtoRegistry(gs_AgentDir, "")
                    End If


                    ' Conversion is offered only for an existing AG90 file. Success keeps the
                    ' path, and failure clears it.
                    If gs_AgentDir <> "" And System.IO.File.Exists(gs_AgentDir) = True Then
                        If MessageBox.Show("BillQuick Agent has detected that you are using an older version of Agent database." & Chr(13) & Chr(10) & "Press Yes, if you wish to upgrade your currently used Agent database" & Chr(13) & Chr(10) & "Press No, if you wish to work with a fresh database", "Agent Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            ddd = ConvertAgentDBTo2009(gs_AgentDir)
                            If ddd = False Then
                                gs_AgentDir = ""
                            End If
                        Else
                            gs_AgentDir = ""
                            gp_SetDBtoRegistry(gs_AgentDir, "")
                            ConAG.Close()
                        End If
                    End If


                    ' A kept AG90 path is promoted to the AG100 setting so the first lookup finds
                    ' it next time.
                    If gs_AgentDir <> "" And System.IO.File.Exists(gs_AgentDir) = True Then
                        gp_WritetoReg("software\BRINOMEX\AG100", "AgentDatabase", gs_AgentDir)
                        gp_SetDBtoRegistry(gs_AgentDir, "")
                        txtAgentDb.Text = gs_AgentDir
                        btnNext.Enabled = True
                    Else
                        ' Agent.mdb in AppPath is the last automatic fallback. When even that is
                        ' missing, gs_AgentDir is cleared and the prompt below decides.
                        If System.IO.File.Exists(AppPath & "\Agent.mdb") = True Then
                            gs_AgentDir = AppPath & "\Agent.mdb"
                            If gs_AgentDir <> "" Then
                                gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                                If ConAG.State = ConnectionState.Closed Then
                                    With ConAG
                                        .ConnectionString = gs_ConnectAgent
                                        .Open()
                                    End With
                                End If
                            End If
                            gp_SetDBtoRegistry(gs_AgentDir, "")
                            ' Disabled here, but the Else further down sets Next back to enabled
                            ' because gs_AgentDir is non-empty.
                            btnNext.Enabled = False
                        Else
                            gs_AgentDir = ""
                        End If
                    End If
                End If

                If gs_AgentDir = "" Then
                    strMsg = "BillQuick Agent database not found. Click Yes to create a new " & Chr(13) & Chr(10) & "database or Click No to locate an existing database." & Chr(13) & Chr(10)
                    If MessageBox.Show(strMsg, "Locate BillQuick Agent database?", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        ' After this call gs_AgentDir is copied into txtAgentDb. If it is still
                        ' empty, the blank-box check below stops the step.
                        gf_CreateNewFile()
                        btnNext.Enabled = True
                    Else
                        gs_AgentDir = Trim(gf_OpenFile(2, "", "Open BillQuick Agent Database"))
                        If gs_AgentDir <> "" Then
                            gp_SetDBtoRegistry(gs_AgentDir, "")
                            txtAgentDb.Text = gs_AgentDir
                            btnNext.Enabled = True
                        Else
                            MessageBox.Show("Agent DataFile is required to proceed!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            btnNext.Enabled = False
                        End If
                    End If
                    txtAgentDb.Text = gs_AgentDir
                Else
                    txtAgentDb.Text = gs_AgentDir
                    btnNext.Enabled = True
                End If

                ' Ensures ConAG is open on whatever path was settled, including a file chosen in
                ' the dialog above.
                If gs_AgentDir <> "" Then
                    gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                    If ConAG.State = ConnectionState.Closed Then
                        With ConAG
                            .ConnectionString = gs_ConnectAgent
                            .Open()
                        End With
                    End If
                    gp_SetDBtoRegistry(gs_AgentDir, "")
                End If


                ' The text box, not gs_AgentDir, is the final gate for having an agent database.
                If Me.txtAgentDb.Text.Trim.Length = 0 Then
                    MessageBox.Show("Please select the Agent Datafile", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' Rebuilt from gs_AgentDir so CheckAgentDB validates exactly the path that was
                ' settled, with the same password as the ConAG connection.
                gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd

                ' A database that fails validation is fully dropped: setting cleared, box emptied,
                ' connection closed. The user stays on this page.
                If CheckAgentDB(gs_ConnectAgent, True) = False Then
                    gs_AgentDir = ""
                    gp_SetDBtoRegistry(gs_AgentDir, "")
                    txtAgentDb.Text = gs_AgentDir
                    ConAG.Close()
                    Exit Sub
                End If

                ' Requires gs_ProdCode to have at least four characters; Substring throws
                ' otherwise, and this line is outside the Try.
                Dim prodPrefix As String = gs_ProdCode.Substring(0, 4)
                ' Users come from the main database (cnGlobal), not the agent database. A row
                ' matches when the first four characters of Misc1 equal those of the product code.
                strsql = "SELECT * FROM WebUsers WHERE Left(Misc1,4) = ?"
                Try
                    Dim xcmd As New OleDbCommand(strsql, cnGlobal)
                    ' OLE DB matches ? placeholders by position, so the parameter name is ignored
                    ' and only the order counts.
                    xcmd.Parameters.AddWithValue("@ProdCode", prodPrefix)
                    cmbAPUsers.Items.Clear()
                    dr = xcmd.ExecuteReader(CommandBehavior.Default)
                    Do While dr.Read
                        cmbAPUsers.Items.Add(dr.Item("EmployeeID"))
                    Loop
                    xcmd = Nothing
                Catch ex As Exception
                    ' A query failure only shows the message. The list then stays empty and is
                    ' treated as having no users.
                    MessageBox.Show(ex.Message, "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Finally
                    ' dr is still Nothing if the command failed before ExecuteReader returned, so
                    ' the guard avoids a null Close.
                    If dr IsNot Nothing Then
                        dr.Close()
                    End If
                    dr = Nothing
                End Try


                ' gb_UserAssigned records whether any user exists. The UsrLogin case and the skip
                ' below both depend on it, and the login controls are enabled only when it is
                ' True.
                If cmbAPUsers.Items.Count > 0 Then
                    gb_UserAssigned = True
                    cmbAPUsers.SelectedIndex = 0
                    Me.Label30.Visible = False
                    Me.cmbAPUsers.Enabled = True
                    Me.txtPassID.Enabled = True
                Else
                    gb_UserAssigned = False
                    Me.Label30.Visible = True
                    Me.cmbAPUsers.Enabled = False
                    Me.txtPassID.Enabled = False
                End If


                Dim Userid, TallymgrPWD, UsrPwd, CHKPWD As String
                ' A saved user ID overrides the first list entry selected above.
                Userid = gf_GetRegSetting("UserID", "")
                If Userid <> "" Then
                    Me.cmbAPUsers.Text = Userid
                End If


                TallymgrPWD = ""
                UsrPwd = gf_GetRegSetting("UserPWD", "")
                ' The saved password is stored encrypted in the registry settings and decrypted
                ' before filling the box.
                resstr = DoDecrypt(UsrPwd)
                Me.txtPassID.Text = resstr


                CHKPWD = gf_GetRegSetting("CHKPWD", "")
                ' With Option Strict Off, a stored value such as "1" converts directly to
                ' CheckState.Checked.
                If CHKPWD <> "" Then
                    Me.ChkIDPAS.CheckState = CHKPWD
                End If

                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("UsrLogin")

                ' With no users there is nothing to log in as. The recursive call runs the
                ' UsrLogin case at once, which moves on to TCRule, so the login page is never
                ' shown.
                If gb_UserAssigned = False Then
                    Label2.Visible = True
                    btnNext_Click(Nothing, Nothing)

                Else
                    Label1.Visible = True
                End If

            Case "UsrLogin"

                ' An AG100 value under the Windows Run key means the program starts at logon. Any
                ' non-empty value checks the box.
                If gf_GetfromReg1("Software\Microsoft\Windows\CurrentVersion\Run", "AG100") = "" Then
                    ChKLoadApp.CheckState = CheckState.Unchecked
                Else
                    ChKLoadApp.CheckState = CheckState.Checked
                End If

                ' "1" is passed as the default, so the warning box is checked unless the stored
                ' value is something other than 1.
                If gf_GetRegSetting("AG100", "GENERAL", "SkipWarning", "1") = 1 Then
                    ChKWarning.CheckState = CheckState.Checked
                Else
                    ChKWarning.CheckState = CheckState.Unchecked
                End If


                fp_showdata()

                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("TCRule")
                ' When users exist, Label2 is shown here; when none exist, it was already shown
                ' before the login page was skipped.
                If gb_UserAssigned = True Then
                    Label2.Visible = True
                End If

            Case "TCRule"    'Assign Rule



                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("WorkingDays")
                Label08.Visible = True

            Case "WorkingDays"


                ' The notify interval is loaded with "60" as the default before the day check
                ' runs, so it is refreshed even when the page is not left.
                txtNotifyMinutes.Text = gf_GetRegSetting("NotifyMinutes", "60")

                ' At least one of the seven weekday boxes must be checked to move on; otherwise
                ' focus goes to Sunday.
                If chkDaySun.CheckState = CheckState.Unchecked And chkDayMon.CheckState = CheckState.Unchecked And chkDayTue.CheckState = CheckState.Unchecked And chkDayWed.CheckState = CheckState.Unchecked And chkDayThur.CheckState = CheckState.Unchecked And chkDayFri.CheckState = CheckState.Unchecked And chkDaySat.CheckState = CheckState.Unchecked Then
                    MessageBox.Show("Please select days.", "Check Data", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    chkDaySun.Focus()
                    Exit Sub
                End If

                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("Notify")

                Label09.Visible = True

            Case "Notify"

                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("Settings")
                Label11.Visible = True

            Case "Settings"

                ' A stored 0 clears the auto-update option. Any other value, or the "1" default,
                ' sets it.
                If gf_GetRegSetting("AG100", "GENERAL", "Auto_Update", "1") = 0 Then
                    OptupdateYes.Checked = False
                Else
                    OptupdateYes.Checked = True
                End If

                If gf_GetRegSetting("AG100", "GENERAL", "chkAutoUpdateLoc", "1") = 0 Then
                    chkAutoUpdateLoc.CheckState = CheckState.Unchecked
                Else
                    chkAutoUpdateLoc.CheckState = CheckState.Checked
                End If

                Me.txtAutoUpdatefolder.Text = gf_GetRegSetting("AG100", "GENERAL", "UPDATE_FOLDER", "")

                ' An empty update folder falls back to the program's own folder.
                If Me.txtAutoUpdatefolder.Text = "" Then
                    Me.txtAutoUpdatefolder.Text = AppPath
                End If

                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("AutoUpdates")

                Label74.Visible = True

            Case "AutoUpdates"

                UltraTabControl1.SelectedTab = UltraTabControl1.Tabs.Item("Finish")

                ' From the last content page only Finish remains available, so Next is disabled
                ' and focus goes to Finish.
                btnNext.Enabled = False
                btnFinish.Enabled = True
                btnFinish.Focus()


                Label12.Visible = True
            Case "Finish"

                Label12.Visible = True
                ' The provider chosen on the DBType page ("JET" or "SQL") becomes shared state
                ' only at this point.
                gs_DataProvider = ls_DataProvider

        End Select


    End Sub

End Class
