' Handles the report-database and notification settings on the reports form. The three
' AfterCloseUp handlers each append a picked drop-down value to a comma-separated e-mail recipient
' box, and fp_fillfrequency binds a fixed list of schedule frequencies. In the database section
' the user points a saved query's report at a SQL Server or Access database: fp_populateDBNames
' lists the catalogs on the server named in txtDBSQLServerName, ff_ValidateConnectivity test-opens
' the chosen database, and cmdApplySQLDB_Click or ApplyAccess_Click write the choice into the
' Report table through ConAG and then refill dSet's "Qry" table. IsDirty is set whenever the
' server name changes and decides whether a click on cmbSQLDB queries the server again. Both apply
' handlers also set the form-level ls_ConnectStringForReports, which isValidDB opens.
#Region "Imports"
Option Strict Off
Option Explicit On
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports CrystalDecisions.ReportSource
Imports System.data.SqlClient
Imports Infragistics.Win.UltraWinTabControl
#End Region

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form


#Region "Query Parameter ComboBox Event Procedures"
    ''''''''''''''''''''''''''''''''
    'Combobox ClientGPs Event Procedures
    Private Sub cmbClientGps_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClientGps.AfterCloseUp
        Dim X As Short
        Dim sVal As String
        Dim fOk As Short
        Dim actTxt As String
        Dim TheArr() As String

        ' Adds the picked group to txtEmailClientGps unless it is already listed. Entries are
        ' split on commas and compared after trimming, but the untrimmed combo text is what gets
        ' appended. Example: text "A, B" and pick "C" gives "A, B, C"; text "A," and pick "C"
        ' gives "A,C"; picking "B" leaves the text unchanged.
        sVal = Trim(cmbClientGps.Text)

        ' An empty box takes the value directly, and the search below then finds it, so the value
        ' is not appended a second time.
        If txtEmailClientGps.Text = "" Then
            txtEmailClientGps.Text = sVal
        End If
        TheArr = Split(txtEmailClientGps.Text, ",")
        For X = 0 To UBound(TheArr)
            If Trim(TheArr(X)) = sVal Then
                fOk = True
                Exit For
            End If
        Next
        ' fOk is a Short, and True converts to -1, so an fOk still at 0 means the value was not
        ' found.
        If fOk <> True Then
            actTxt = Trim(txtEmailClientGps.Text)
            ' A trailing comma already separates entries, so only the value is appended; otherwise
            ' a comma and a space go in front of it.
            If Trim(Microsoft.VisualBasic.Right(actTxt, 1)) <> "," Then
                txtEmailClientGps.Text = txtEmailClientGps.Text + ", " + cmbClientGps.Text
            Else
                txtEmailClientGps.Text = txtEmailClientGps.Text + cmbClientGps.Text
            End If
        End If
    End Sub

    Private Sub cmbEmpTitles_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbEmpTitles.AfterCloseUp
        Dim X As Short
        Dim sVal As String
        Dim fOk As Short
        Dim actTxt As String
        Dim TheArr() As String
        ' Same append-if-absent rule as the client group handler, applied to txtEmailTitles with
        ' the title picked in cmbEmpTitles.
        sVal = Trim(cmbEmpTitles.Text)

        If txtEmailTitles.Text = "" Then
            txtEmailTitles.Text = sVal
        End If
        TheArr = Split(txtEmailTitles.Text, ",")
        For X = 0 To UBound(TheArr)
            If Trim(TheArr(X)) = sVal Then
                fOk = True
                Exit For
            End If
        Next
        If fOk <> True Then
            actTxt = Trim(txtEmailTitles.Text)
            If Trim(Microsoft.VisualBasic.Right(actTxt, 1)) <> "," Then
                txtEmailTitles.Text = txtEmailTitles.Text + ", " + cmbEmpTitles.Text
            Else
                txtEmailTitles.Text = txtEmailTitles.Text + cmbEmpTitles.Text
            End If
        End If
    End Sub

    Private Sub cmbEmpGps_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbEmpGps.AfterCloseUp
        Dim X As Short
        Dim sVal As String
        Dim fOk As Short
        Dim actTxt As String
        Dim TheArr() As String
        ' Same append-if-absent rule, applied to txtEmailEmpGps with the group picked in
        ' cmbEmpGps.
        sVal = Trim(cmbEmpGps.Text)

        If txtEmailEmpGps.Text = "" Then
            txtEmailEmpGps.Text = sVal
        End If
        TheArr = Split(txtEmailEmpGps.Text, ",")
        For X = 0 To UBound(TheArr)
            If Trim(TheArr(X)) = sVal Then
                fOk = True
                Exit For
            End If
        Next
        If fOk <> True Then
            actTxt = Trim(txtEmailEmpGps.Text)
            If Trim(Microsoft.VisualBasic.Right(actTxt, 1)) <> "," Then
                txtEmailEmpGps.Text = txtEmailEmpGps.Text + ", " + cmbEmpGps.Text
            Else
                txtEmailEmpGps.Text = txtEmailEmpGps.Text + cmbEmpGps.Text
            End If
        End If
    End Sub


    'The combobox has a hard-coded set of values in it
    '   Fill in the combobox with that hardcoded set of choices
    '   This is only done once, the first time it is called.
    Private Sub fp_fillfrequency()
        ' Builds a one-column table with nine rows in a fixed order, from Daily to Never, and
        ' binds it to cmbFreq. Each call creates a new table and replaces whatever DataSource the
        ' combo had before.
        Dim dr As DataRow
        Dim d As New DataTable
        d.Columns.Add("Frequency")
        dr = d.NewRow()
        dr(0) = "Daily"
        d.Rows.Add(dr)
        dr = d.NewRow()
        dr(0) = "Weekly"
        d.Rows.Add(dr)
        dr = d.NewRow()
        dr(0) = "Bi-Weekly"
        d.Rows.Add(dr)
        dr = d.NewRow()
        dr(0) = "Half-Month"
        d.Rows.Add(dr)
        dr = d.NewRow()
        dr(0) = "Monthly"
        d.Rows.Add(dr)
        dr = d.NewRow()
        dr(0) = "Bi-Monthly"
        d.Rows.Add(dr)
        dr = d.NewRow()
        dr(0) = "Quarterly"
        d.Rows.Add(dr)
        dr = d.NewRow()
        dr(0) = "Yearly"
        d.Rows.Add(dr)
        dr = d.NewRow()
        dr(0) = "Never"
        d.Rows.Add(dr)

        cmbFreq.DataSource = d


    End Sub

    Private Sub cmbFreq_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFreq.InitializeLayout
        ' The shared layout and colour calls run first, so the width set below comes last and
        ' overrides any width they give column 0.
        fp_SetGridlayout(e)

        gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        'Setting for the only column in the FrequencyDropdown
        e.Layout.Bands(0).Columns(0).Width = 160

    End Sub

    Private Sub cmbFreq_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbFreq.KeyUp
        gp_ddkeyup(e, cmbFreq)
    End Sub

    Private Sub cmbEmpGps_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbEmpGps.KeyUp
        gp_ddkeyup(e, sender)
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'cmdHelp Click
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' A failure while showing help is passed to gp_ExceptionHandler instead of escaping
            ' the handler.
            gp_ShowHelp(10, Me)
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Shows the scheduling and auto run settings tab when the Query Automate check box is clicked
    ''' </summary>
    Private Sub chkQueryAutomate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkQueryAutomate.Click
        ' Returns at once while fb_FromCombo is set. Otherwise either check state brings up the
        ' scheduling tab, which is looked up by its key text, so that text must match the tab's
        ' key exactly.
        If fb_FromCombo Then Exit Sub
        If chkQueryAutomate.CheckState = CheckState.Checked Then
            ssTab.SelectedTab = ssTab.Tabs("Report Scheduling and Auto Run Settings")
        Else
            ssTab.SelectedTab = ssTab.Tabs("Report Scheduling and Auto Run Settings")
        End If
    End Sub

    Private Sub lblClearAutoRunSetting_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblClearAutoRunSetting.Click
        ' Overwrites the registry value LastTmrProcCall with a fixed date string. As the message
        ' tells the user, the memorized reports run again only after the program is restarted.
        Call gp_WritetoReg("LastTmrProcCall", "01/01/1900")
        MessageBox.Show("Auto run report setting is cleared. You need to exit BillQuick Agent to re-run the memorized reports.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Enables or Disables the selection of Database Names as it depends on whether BQ or SQL DB is chosen
    ''' If Database Type is Access , the Database Name needs to be defined
    ''' </summary>
    Private Sub rbUseBQAccessDB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbUseBQAccessDB.CheckedChanged, rbUseSQLDB.CheckedChanged, _
            rbUseAccessDB.CheckedChanged, rbUseBQSQLDB.CheckedChanged
        ' One handler serves all four radio buttons, so exactly one frame is enabled at a time:
        ' the Access frame for either Access choice, and the SQL frame for either SQL choice.
        If rbUseAccessDB.Checked Or rbUseBQAccessDB.Checked Then
            FrameSelectSQLDB.Enabled = False
            FrameSelectACCDB.Enabled = True
        Else
            FrameSelectSQLDB.Enabled = True
            FrameSelectACCDB.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Populates the DB Names in the Combo box depending on what DB radio button selected
    ''' </summary>
    Private Sub cmbSQLDB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSQLDB.Click
        ' IsDirty is set by txtDBSQLServerName_TextChanged, so the server is queried again only
        ' after the server name has changed. The flag is cleared even when fp_populateDBNames
        ' leaves early, so a failed lookup is not retried until the name is edited again.
        If IsDirty Then
            fp_populateDBNames()
            IsDirty = False
        End If
    End Sub


    Private Sub fp_populateDBNames()

        Dim J As Short
        Dim K As String
        Dim DbName As String
        Dim oCn As OleDbConnection
        Dim objDBTable As DataTable
        Dim objTbl As DataTable
        Dim dbPath As String
        Dim objDBRow As DataRow
        Dim FileName As String

        'Below If should never happen as we check for BQData on Login, but what we need is to make sure that 
        'if for some reason this Form is opened by a path that got by-passed (Login) then we need this check
        If txtDBSQLServerName.Text.Trim = "" Or txtSQLUserID.Text.Trim = "" Then
            ' The server name and the user ID must both be non-blank here, even with chkUseWinAuth
            ' checked. Otherwise the drop-down is closed and nothing is listed.
            cmbSQLDB.DroppedDown = False
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        oCn = New OleDbConnection
        ' From here on, errors do not throw. Each failing statement is skipped and recorded in
        ' Err, which is checked once after Open. This stays in force for the rest of the method,
        ' including the schema loop.
        On Error Resume Next

        With oCn
            If chkUseWinAuth.CheckState = System.Windows.Forms.CheckState.Checked Then
                ' Initial Catalog is left empty, so the connection is made at server level, which
                ' is all that is needed to list the catalogs.
                .ConnectionString = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text.Trim & ";Initial Catalog=" & ";Integrated Security = SSPI;"
            Else
                .ConnectionString = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text.Trim & ";Initial Catalog=" & ";User ID=" & txtSQLUserID.Text.Trim() & ";Password=" & txtSQLUserPwd.Text.Trim() & ";"
            End If
            .Open()
        End With
        If Err.Number <> 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Error Occurred:" & Err.Number & vbNewLine & Err.Description, vbInformation, "Message")
            oCn.Close()
            oCn = Nothing
            Exit Sub
        End If

        ' ServerVersion is text of the form ##.##.####. Under Option Strict Off both sides are
        ' compared as strings, so a version whose leading characters sort below "07" is refused.
        If oCn.ServerVersion < "07" Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MessageBox.Show("BillQuick requires server version 7.0 or better", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            oCn.Close()
            oCn = Nothing
            Exit Sub
        End If

        ' The Catalogs schema rowset lists the server's databases. The single Nothing restriction
        ' leaves the catalog name unfiltered.
        objDBTable = oCn.GetOleDbSchemaTable(OleDbSchemaGuid.Catalogs, New Object() {Nothing})
        cmbSQLDB.Items.Clear()
        For J = 0 To objDBTable.Rows.Count - 1


            DbName = objDBTable.Rows(J).Item("CATALOG_NAME").ToString()
            DbName = DbName.ToUpper
            ' With rbUseBQSQLDB checked, a catalog is listed only if it holds a table named
            ' BQSTable. The restrictions are catalog, schema, table name and table type, filtered
            ' here by catalog and table name. The uppercased name is used only for this lookup;
            ' the combo receives the name in its original case.
            If rbUseBQSQLDB.Checked = True Then
                objTbl = oCn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {DbName, Nothing, "BQSTable", Nothing})
                If objTbl.Rows.Count > 0 Then
                    cmbSQLDB.Items.Add(objDBTable.Rows(J).Item("CATALOG_NAME").ToString())
                End If
                objTbl = Nothing
            Else
                cmbSQLDB.Items.Add(objDBTable.Rows(J).Item("CATALOG_NAME").ToString())
            End If
        Next J

        objDBTable = Nothing
        oCn.Close()
        oCn = Nothing
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub
    Private Sub txtDBSQLServerName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDBSQLServerName.TextChanged
        IsDirty = True
    End Sub
    Private Sub cmdApplySQLDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplySQLDB.Click
        Dim cmdSQLDB As OleDbCommand
        Dim sDBName As String
        Dim sDBPwd As String
        Dim fs_ReportWanted As String
        Dim sDBSQLServerName As String
        Dim sDBUserID As String
        Dim sWinAuth As String

        Try
            ' The guards run in order: a query must be loaded, a saved report must be selected in
            ' lstRepName, and the server, the database and (without Windows authentication) the
            ' user ID must be filled in. Each failure shows a message and changes nothing.
            If Trim(cmbQueryName.Text) = "" Then
                MessageBox.Show("Please Select an item from the Load dropdown before applying any databases", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If lstRepName.SelectedItem = "" Then
                MessageBox.Show("Please Select a saved report before applying any databases", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            'it is a must to provide Server Name, UserID and Database Name
            'And it is also a must if UseWinAuth is not checked that user gives password at time of creating 
            'database definition
            If txtDBSQLServerName.Text = "" Or cmbSQLDB.Text = "" Or (chkUseWinAuth.Checked = False And txtSQLUserID.Text = "") Then
                MessageBox.Show("One or more of the required fields are blank. Please make sure that " & vbCrLf & "you have specified the Server Name, UserID & Database Name!", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If cmbQueryName.Text = "" Then
                MessageBox.Show("Please Select a Query Name from the Load drop down for which you want to change the database", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The timer tmrTC on the main agent form is switched off before the change and is not
            ' switched back on in this method.
            frmAgent.DefInstance.tmrTC.Enabled = False
            ' The settings are written only if a test connection with the entered values opens.
            ' Otherwise the fields are reset below to the program's current database.
            If ff_ValidateConnectivity() = True Then
                Call gp_FillCustomLabelsArrays("ALL", "REPORTS", False)

                sDBSQLServerName = txtDBSQLServerName.Text.Trim
                sDBName = MyTrim(cmbSQLDB.Text)
                sDBUserID = MyTrim(txtSQLUserID.Text)
                ' Assigning the CheckState enum to a String stores its numeric value as text: "1"
                ' when checked and "0" when not.
                sWinAuth = chkUseWinAuth.CheckState
                cmdSQLDB = New OleDbCommand
                fs_ReportWanted = gridFileList.ActiveRow.Cells(1).Text.Trim & "\" & gridFileList.ActiveRow.Cells(0).Text.Trim
                ' Only the encrypted password goes into the Report table, while the connection
                ' string below is built from the plain text.
                If MyTrim(txtSQLUserPwd.Text) <> "" Then
                    sDBPwd = DoEncrypt(MyTrim(txtSQLUserPwd.Text))
                Else
                    sDBPwd = ""
                End If

                ' ls_ConnectStringForReports is form-level and is the string isValidDB opens.
                ' Example: server SRV and database ACC with Windows authentication give
                ' Provider=SQLOLEDB;Data Source=SRV;Initial Catalog=ACC;Integrated Security =
                ' SSPI;
                If chkUseWinAuth.CheckState = CheckState.Checked Then
                    ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text.Trim & ";Initial Catalog=" & cmbSQLDB.Text & ";Integrated Security = SSPI;"
                Else
                    ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text.Trim & ";Initial Catalog=" & cmbSQLDB.Text & ";User ID=" & txtSQLUserID.Text & ";Password=" & txtSQLUserPwd.Text
                End If

                ' OleDb binds "?" placeholders by position, not by parameter name, so the
                ' AddWithValue calls must stay in the same order as the placeholders. IsBQDB is
                ' written as "2" when rbUseBQSQLDB is checked and "3" otherwise, and only this
                ' first branch also stores UsesWinAuth.
                If rbUseBQSQLDB.Checked Then
                    'Update BQSQLDBName, BQPSQLwd,IsBQDB but only for specfied query name & report
                    cmdSQLDB = New OleDbCommand("Update Report SET DBName=?, DBPwd=?, IsBQDB=?, DBSQLServerName=?, DBSQLUserID=?, UsesWinAuth=? Where QueryName=? AND QueryReportName=?", ConAG)
                    cmdSQLDB.Parameters.AddWithValue("DBName", sDBName)
                    cmdSQLDB.Parameters.AddWithValue("DBPwd", sDBPwd)
                    cmdSQLDB.Parameters.AddWithValue("IsBQDB", CStr(2))
                    ' The server name is stored with a single leading space in front of it.
                    cmdSQLDB.Parameters.AddWithValue("DBSQLServerName", " " & sDBSQLServerName)
                    cmdSQLDB.Parameters.AddWithValue("DBSQLUserID", sDBUserID)
                    cmdSQLDB.Parameters.AddWithValue("UsesWinAuth", sWinAuth)
                    cmdSQLDB.Parameters.AddWithValue("QueryName", cmbQueryName.Text)
                    ' The row to update is matched on the loaded query name and on the report
                    ' selected in lstRepName.
                    cmdSQLDB.Parameters.AddWithValue("QueryReportName", CStr(lstRepName.SelectedItem))
                Else
                    cmdSQLDB = New OleDbCommand("Update Report SET DBName=?, DBPwd=?, IsBQDB=?, DBSQLServerName=?, DBSQLUserID=? Where QueryName=? AND QueryReportName=?", ConAG)
                    cmdSQLDB.Parameters.AddWithValue("DBName", sDBName)
                    cmdSQLDB.Parameters.AddWithValue("DBPwd", sDBPwd)
                    cmdSQLDB.Parameters.AddWithValue("IsBQDB", CStr(3))
                    cmdSQLDB.Parameters.AddWithValue("DBSQLServerName", " " & sDBSQLServerName)
                    cmdSQLDB.Parameters.AddWithValue("DBSQLUserID", sDBUserID)
                    cmdSQLDB.Parameters.AddWithValue("QueryName", cmbQueryName.Text)
                    cmdSQLDB.Parameters.AddWithValue("QueryReportName", CStr(lstRepName.SelectedItem))
                End If

                ' ConAG is opened only if it is closed, and on this path it is left open
                ' afterwards.
                If ConAG.State = ConnectionState.Closed Then ConAG.Open()
                cmdSQLDB.ExecuteNonQuery()

                'clear database name and password text field if needed
                txtDBName.Text = ""
                txtPwd.Text = ""
                'update Query Name combobox
                dSet.Tables("Qry").Clear()
                ' Clearing the "Qry" table and refilling it reloads the query list, so the list
                ' shows the updated row.
                Me.OleDbDataAdapter1.Fill(dSet, "Qry")
            Else
                MessageBox.Show("The database change could not be applied!", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' gs_DataProvider decides which of the program's current settings are put back:
                ' the global SQL server, catalog and credentials, or the Access file and its
                ' password.
                If UCase(gs_DataProvider) = "SQL" Then 'Database is SQL Or BQData
                    'restore the fields and report connection to the current SQL server database
                    rbUseBQSQLDB.Checked = True
                    txtDBSQLServerName.Text = gs_ServerName
                    cmbSQLDB.Text = gs_InitialCatalog
                    txtSQLUserID.Text = gs_DBUserid
                    txtSQLUserPwd.Text = gs_DBPassword
                    ' The registry value UseWinAuth picks the authentication mode of the restored
                    ' connection string; any value other than "0" selects integrated security.
                    If gf_GetRegSetting("UseWinAuth", "") <> "0" Then
                        ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text & ";Initial Catalog=" & cmbSQLDB.Text & ";Integrated Security = SSPI;"
                    Else
                        ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text & ";Initial Catalog=" & cmbSQLDB.Text & ";User ID='" & txtSQLUserID.Text & "';Password=" & txtSQLUserPwd.Text
                    End If
                Else 'Database is Access data
                    'restore the fields and report connection to the current Access database
                    rbUseBQAccessDB.Checked = True
                    txtDBName.Text = gs_DBDir
                    txtPwd.Text = gs_DBpwd
                    ls_ConnectStringForReports = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_DBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd
                End If

            End If
            ' Runs on both the success and the failure path, and pushes any pending row changes in
            ' dSet's "Qry" table back through the adapter.
            Me.OleDbDataAdapter1.Update(dSet, "Qry")

        Catch ex As Exception
            ' Any exception is reported first, and only then is fp_Close called.
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
            fp_Close()
        End Try
    End Sub

    ''' <summary>
    ''' Applies or chnages the settings to Access DB
    ''' </summary>
    Private Sub ApplyAccess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyAccess.Click
        Dim cmdDB As OleDbCommand
        Dim sDBName As String
        Dim sDBPwd As String
        Try
            If Trim(cmbQueryName.Text) = "" Then
                MessageBox.Show("Please Select an item from the Load dropdown before applying any databases", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' As in the SQL handler, tmrTC is switched off here and left off. This happens before
            ' the database name check, which can still exit.
            frmAgent.DefInstance.tmrTC.Enabled = False

            sDBName = MyTrim(txtDBName.Text)

            If sDBName = "" Then
                MessageBox.Show("Database Name is a required fields!", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The password is encrypted for storage, while the test connection below uses the
            ' plain text.
            If MyTrim(txtPwd.Text) <> "" Then
                sDBPwd = DoEncrypt(MyTrim(txtPwd.Text))
            Else
                sDBPwd = ""
            End If


            Call gp_FillCustomLabelsArrays("ALL", "REPORTS", False)

            ' Example: file C:\a.mdb with password p gives Provider=Microsoft.Jet.OLEDB.4.0;Data
            ' Source=C:\a.mdb;Jet OLEDB:Database Password=p
            ls_ConnectStringForReports = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDBName & ";Jet OLEDB:Database Password=" & txtPwd.Text.Trim

            'Check DB Validity
            Try
                ' Opening the file is the validity test. Only OleDbException is caught here: it
                ' shows its message and leaves without writing anything. Other exceptions reach
                ' the outer handler.
                Dim ObjCn As New OleDbConnection(ls_ConnectStringForReports)
                ObjCn.Open()
                ObjCn.Dispose()
            Catch ex As OleDbException
                MessageBox.Show(ex.Message, "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End Try

            ' IsBQDB is "1" when rbUseBQAccessDB is checked and "0" otherwise, and DBSQLServerName
            ' is blanked in the SQL text. The report row is matched through the form-level
            ' fs_ReportWanted, not through lstRepName.
            If rbUseBQAccessDB.Checked = True Then
                cmdDB = New OleDbCommand("Update Report SET DBName=?, DBPwd=?, IsBQDB=?, DBSQLServerName='' Where QueryName=? AND QueryReportName=?", ConAG)
                cmdDB.Parameters.AddWithValue("DBName", sDBName)
                cmdDB.Parameters.AddWithValue("DBPwd", sDBPwd)
                cmdDB.Parameters.AddWithValue("IsBQDB", CStr(1))
                cmdDB.Parameters.AddWithValue("QueryName", cmbQueryName.Text)
                cmdDB.Parameters.AddWithValue("QueryReportName", fs_ReportWanted)
            Else
                cmdDB = New OleDbCommand("Update Report SET DBName=?, DBPwd=?, IsBQDB=?, DBSQLServerName='' Where QueryName=? AND QueryReportName=?", ConAG)
                cmdDB.Parameters.AddWithValue("DBName", sDBName)
                cmdDB.Parameters.AddWithValue("DBPwd", sDBPwd)
                cmdDB.Parameters.AddWithValue("IsBQDB", CStr(0))
                cmdDB.Parameters.AddWithValue("QueryName", cmbQueryName.Text)
                cmdDB.Parameters.AddWithValue("QueryReportName", fs_ReportWanted)
            End If

            If ConAG.State = ConnectionState.Closed Then ConAG.Open()
            cmdDB.ExecuteNonQuery()

            ' After the update the SQL fields are cleared and ConAG is closed, whereas the SQL
            ' handler leaves ConAG open.
            txtDBSQLServerName.Text = ""
            txtSQLUserID.Text = ""
            txtSQLUserPwd.Text = ""
            cmbSQLDB.Text = ""
            chkUseWinAuth.Checked = False
            If ConAG.State = ConnectionState.Open Then ConAG.Close()

            dSet.Tables("Qry").Clear()
            Me.OleDbDataAdapter1.Fill(dSet, "Qry")
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
            fp_Close()
        End Try

    End Sub

    ''' <summary>
    ''' Validate Sever Connectivity
    ''' </summary>
    Private Function ff_ValidateConnectivity() As Boolean
        Dim cn As New OleDbConnection
        ' Returns True only if a connection built from the current form fields opens. On Error
        ' Resume Next turns an Open failure into an Err number, which is checked below.
        On Error Resume Next

        With cn
            ' Either SQL radio button gives a SQLOLEDB string; any other choice uses the Jet
            ' provider on the file named in txtDBName.
            If rbUseBQSQLDB.Checked Or rbUseSQLDB.Checked Then
                If chkUseWinAuth.Checked = True Then
                    .ConnectionString = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text & ";Initial Catalog=" & cmbSQLDB.Text.Trim & ";Integrated Security = SSPI;"
                Else
                    .ConnectionString = "Provider=SQLOLEDB;Data Source=" & txtDBSQLServerName.Text.Trim() & ";Initial Catalog=" & cmbSQLDB.Text.Trim() & ";User ID=" & txtSQLUserID.Text.Trim() & ";Password=" & txtSQLUserPwd.Text.Trim() & ";"
                End If
            Else
                .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txtDBName.Text.Trim & ";Jet OLEDB:Database Password=" & txtPwd.Text.Trim
            End If

            If .State <> ConnectionState.Open Then
                .Open()
            End If
        End With
        ' The failure message is shown here, so callers only need to act on the returned False.
        If Err.Number <> 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MessageBox.Show("The connection to the report database could not be established, Please make sure you have provided correct credentials.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            cn.Close()
            cn = Nothing
            ff_ValidateConnectivity = False
            Exit Function
        End If

        cn.Close()
        cn = Nothing
        ff_ValidateConnectivity = True

    End Function

    Private Function isValidDB() As Boolean

        Dim ObjCn As OleDbConnection
        Try

            ' Opens ls_ConnectStringForReports, so one of the apply handlers or the restore path
            ' must have set it first. The database counts as valid only when
            ' Miscellaneous.VersionNum equals the exact text "10.00"; any other value shows a
            ' message with the version found.
            ObjCn = New OleDbConnection(ls_ConnectStringForReports)
            ObjCn.Open()

            Dim ls_version As String, ObjCom As OleDbCommand
            ObjCom = New OleDbCommand("SELECT Miscellaneous.VersionNum From Miscellaneous", ObjCn)
            ls_version = ObjCom.ExecuteScalar

            ObjCom.Dispose()
            ObjCn.Close()
            ObjCn = Nothing

            If ls_version = "10.00" Then
                Return True
            Else
                MessageBox.Show("Database indicates version number: " & ls_version.Trim & vbCrLf & " You need to convert your Database file to Ver 10.0. Please contact your Software vendor", "Unknown Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If

        Catch ex As Exception
            ' Any exception, such as a failed Open or a missing table, returns False without a
            ' message.
            If ObjCn IsNot Nothing AndAlso ObjCn.State = ConnectionState.Open Then
                ObjCn.Close()
                ObjCn = Nothing
            End If
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Enables or Disables the User ID & PWD fields on basis of whether Use Win Authentication is checked or not
    ''' </summary>
    Private Sub chkUseWinAuth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseWinAuth.CheckedChanged

        ' With Windows authentication the user ID and password boxes are disabled but keep their
        ' text, and cmdApplySQLDB_Click then does not require a user ID.
        If chkUseWinAuth.Checked Then
            txtSQLUserID.Enabled = False
            txtSQLUserPwd.Enabled = False
        Else
            txtSQLUserID.Enabled = True
            txtSQLUserPwd.Enabled = True
        End If

    End Sub

End Class
