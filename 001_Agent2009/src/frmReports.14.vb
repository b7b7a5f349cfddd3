' Drives the report-setup form: toolbar commands, picking a database file or SQL Server database,
' adding reports to a report group, and switching between reports in a group. The toolbar handler
' passes most commands to form-level routines, and the add-report command reuses the grid
' double-click handler. Reports are identified by fs_ReportWanted. The list's selection handler
' uses it to decide whether to offer a save before it loads the newly chosen report's parameters.
' Listing SQL databases first checks the server version through SQL-DMO and then reads catalogs
' over OLE DB.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinGrid
Imports Microsoft.Win32
Imports System.Security.Principal
Imports Infragistics.Win
Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the table's rows with a fixed list when Query exactly matches one of two known
    ''' DISTINCT queries. Any other text, even with different spacing or without the trailing
    ''' semicolon, returns MyData untouched. Only column 0 is filled, and the same table instance is
    ''' cleared and returned, so the caller's reference sees the new rows.
    ''' </summary>
    Private Function lf_GetValuesIfnotPresentinCombo(ByVal MyData As DataTable, ByVal Query As String) As DataTable
        Dim MyRow As System.Data.DataRow
        Dim astr1() As String
        Dim iLng1 As Int16

        'ACTIVE, ARCHIVED, COMPLETED, HOLD, INACTIVE, MAIN, Canceled
        Dim aP_list() As String
        Dim iLng7 As Int16
        Dim MyRow3 As System.Data.DataRow

        ' Example: the status query clears the table and adds 7 rows in array order, so "Canceled"
        ' comes last rather than in alphabetical position.
        If Query = "SELECT DISTINCT ProjectStatus FROM Project WHERE ProjectStatus IS NOT NULL ORDER BY ProjectStatus;" Then
            aP_list = New String() {"Active", "Archived", "Completed", "Hold", "Inactive", "Main", "Canceled"}
            astr1 = aP_list
            MyData.Clear()
            ' GetUpperBound gives the last index, so the loop runs 0 to 6 for the seven statuses.
            For iLng1 = CShort(0) To CShort(astr1.GetUpperBound(0))
                MyRow = MyData.NewRow
                MyRow.Item(0) = astr1(iLng1)
                MyData.Rows.Add(MyRow)
            Next
        End If

        ' Checked separately from the status branch; since the two query strings differ, at most
        ' one branch fills the table, here with the 9 contract types.
        If Query = "SELECT DISTINCT ProjectConType FROM Project WHERE ProjectConType IS NOT NULL ORDER BY ProjectConType;" Then
            'Fixed, Hourly, Hourly Not to Exceed, Marketing, Overhead, Percentage, Recurring, Recurring With Cap, Recurring + Expense
            aP_list = New String() {"Fixed", "Hourly", "Hourly Not to Exceed", "Marketing", "Overhead", "Percentage", "Recurring", "Recurring With Cap", "Recurring + Expense"}
            astr1 = aP_list
            MyData.Clear()
            For iLng7 = CShort(0) To CShort(astr1.GetUpperBound(0))
                MyRow3 = MyData.NewRow
                MyRow3.Item(0) = astr1(iLng7)
                MyData.Rows.Add(MyRow3)
            Next iLng7
        End If


        Return MyData
    End Function
    Private Sub TB_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles TB.ToolClick
        ' Keys not listed below fall through and do nothing.
        Select Case e.Tool.Key
            Case "kNew"
                'this means always bring a new blank page to the screen. 
                fp_NewClick()
            Case "kSave"
                'save the current report query
                fp_SaveClick("")

            Case "kSaveAs"
                'it might be required in future that someone wants to save a 
                'report as another name, and edit its parameters only. So lets 
                'create an option.
                fp_SaveAsClick()
            Case "kDelete"
                ' The same delete routine serves both group deletion here and report removal
                ' below, chosen by the scope string.
                fp_DeleteClick("Group")
            Case "kHelp"
                Try
                    gp_ShowHelp(10, Me)
                Catch ex As Exception
                    gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
                End Try
            Case "kPrint"
                fp_PrintClick()
            Case "kPreview"
                chk2.Focus()
                fp_PreviewClick()
            Case "kClear"
                Try
                    '** Clearing is different from New, because 
                    '** here we just keep the same ActiveForm, and 
                    '** just revert back the non saved changes.
                    '** Revert back to the saved settings since, clear screen
                    fp_Clear()
                    ' Reselects the last chosen report after reverting. If the selected index
                    ' changes, lstRepName_SelectedIndexChanged runs and reloads that report's
                    ' parameters.
                    lstRepName.SelectedItem = fs_ReportWanted
                Catch ex As Exception
                    gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
                Finally
                    ' Runs even when clearing throws, so the wait cursor never sticks.
                    Cursor.Current = Cursors.Default
                End Try

            Case "kClose"
                ' The main form and its timer are re-enabled before closing, the same steps as
                ' fp_Close.
                frmAgent.DefInstance.Enabled = True
                frmAgent.DefInstance.tmrTC.Enabled = True
                Me.Close()
            Case "kAddReport"
                ' Reuses the double-click handler; it reads neither sender nor e, so passing
                ' Nothing is harmless.
                gridFileList_DoubleClick(Nothing, Nothing)
            Case "kRemoveReport"
                Try
                    ' Removal rules: an empty list does nothing, a lone report is refused so every
                    ' group keeps at least one, and a group must be chosen.
                    If lstRepName.Items.Count = 0 Then
                        Exit Sub
                    End If
                    If lstRepName.Items.Count = 1 Then
                        MessageBox.Show("You need to keep atleast one report in each report group", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If cmbQueryName.Text.Trim = "" Then
                        MessageBox.Show("Please select a group first from the dropdown", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    fp_DeleteClick("Report")
                Catch MyException As Exception
                    MessageBox.Show(MyException.Message, "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
        End Select
    End Sub
    Private Sub cmdDBPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDBPath.Click
        Dim sPath As String
        Dim sTemp As String
        ' Builds the folder the file dialog starts in. Dir returns just the file name when the
        ' file exists, and cutting that many characters off the end leaves the folder. Example:
        ' "C:\Data\a.mdb" gives "a.mdb" (5 chars), leaving "C:\Data\". If the file is missing, Dir
        ' returns "" and the whole text is used.
        If txtDBName.Text <> "" Then
            sPath = txtDBName.Text
            sTemp = MyTrim(Dir(sPath))
            sPath = Strings.Left(sPath, Len(sPath) - Len(sTemp))
        Else
            ' With no text entered, the start folder comes from the "Database" registry setting
            ' instead.
            sPath = Trim(gf_GetRegSetting("Database", "")) & ""
            If sPath <> "" Then
                sTemp = MyTrim(Dir(sPath))
                sPath = Strings.Left(sPath, Len(sPath) - Len(sTemp))
            End If
        End If
        sTemp = Trim(gf_OpenFile(4, sPath, "Open BillQuick Agent Database"))
        If sTemp <> "" Then
            txtDBName.Text = sTemp
        Else
            ' Cancelling the dialog resets the box to gs_DBDir rather than keeping the previous
            ' entry.
            txtDBName.Text = gs_DBDir
        End If
    End Sub
    Private Sub fp_Close()
        frmAgent.DefInstance.Enabled = True
        frmAgent.DefInstance.tmrTC.Enabled = True
        Me.Close()
    End Sub
    Private Sub cmbSQLDB_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        ' With Resume Next, a failing call is skipped and the routine carries on, so the checks
        ' below rely on returned values such as VersionMajor rather than on exceptions.
        On Error Resume Next

        Dim oSQLServer As SQLDMO.SQLServer

        Dim iLng As Int16
        Dim iMajorVersion As Integer
        Dim sSvrName As String
        Dim sUserName As String
        Dim sPassword As String
        ' Also updates the global gs_ServerName as a side effect.
        gs_ServerName = Trim(txtDBSQLServerName.Text)
        gs_DBpwd = gf_GetRegSetting("SQLsaPwd", "")
        ' A stored "SQLsaPwd" registry value is decrypted with DoDecrypt. When none is stored and
        ' Windows authentication is off, a fixed password is used instead.
        If gs_DBpwd = "" Then
            If Me.chkUseWinAuth.CheckState = CheckState.Unchecked Then
                sPassword = "<sql-password>"
            End If
        Else
            sPassword = DoDecrypt(gs_DBpwd)

        End If


        sSvrName = gs_ServerName
        If sSvrName = "" Then
            MessageBox.Show("Server Name cannot be blank.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.txtDBSQLServerName.Select()
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Dim oDBs As DataTable
        Dim oDB As DataTable

        oSQLServer = New SQLDMO.SQLServer

        ' log onto the SQL server
        If chkUseWinAuth.Checked Then
            oSQLServer.LoginSecure = True
            oSQLServer.Connect(sSvrName)
        Else

            oSQLServer.Connect(sSvrName, "BillQuickSQL", sPassword)
        End If

        ' A major version of 0 is treated as "not connected", so a second attempt is made with the
        ' guest login.
        iMajorVersion = oSQLServer.VersionMajor
        If iMajorVersion = 0 Then
            oSQLServer.Connect(sSvrName, "BillQuickGuest", "<guest-password>")
            iMajorVersion = oSQLServer.VersionMajor
        End If
        ' if we couldn't access the server...
        If iMajorVersion = 0 Then
            MessageBox.Show("Unable to access SQL Server.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Cursor.Current = Cursors.Default
            oSQLServer.Close()
            oSQLServer = Nothing
            If cmbSQLDB.Items.Count > 0 Then
                cmbSQLDB.Items.Clear()
                cmbSQLDB.Text = ""
            End If
            Exit Sub
        End If
        ' Example: a server reporting major version 8 passes, while major version 6 is rejected
        ' and the list is emptied.
        If iMajorVersion < 7 Then
            Cursor.Current = Cursors.Default
            oSQLServer.Close()
            oSQLServer = Nothing
            MessageBox.Show("You need SQL version 7.0 or better.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If cmbSQLDB.Items.Count > 0 Then
                cmbSQLDB.Items.Clear()
                cmbSQLDB.Text = ""
            End If
            Exit Sub
        End If

        ' The SQL-DMO connection is only used for these checks; the database list comes from a
        ' separate OLE DB connection.
        oSQLServer.Close()
        oSQLServer = Nothing

        ' retrieve a list of the databases on the server
        Dim cnSQLDatabases As New OleDb.OleDbConnection
        On Error Resume Next
        With cnSQLDatabases
            ' This connection uses the user ID and password typed on the form, not the fixed login
            ' used for the version check above.
            If chkUseWinAuth.Checked Then
                'Windows Authentication
                .ConnectionString = "Provider=SQLOLEDB;Data Source=" & Me.txtDBSQLServerName.Text.Trim & ";Initial Catalog=" _
                & ";Integrated Security = SSPI;"
            Else
                .ConnectionString = "Provider=SQLOLEDB" & _
                ";Data Source=" & Me.txtDBSQLServerName.Text.Trim & ";Initial Catalog=" & _
                 ";User ID=" & Me.txtSQLUserID.Text.Trim & ";Password=" & Me.txtSQLUserPwd.Text.Trim & ";"
            End If
            .Open()
        End With
        ' A Nothing restriction returns every catalog on the server.
        oDBs = cnSQLDatabases.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Catalogs, New Object() {Nothing})

        cmbSQLDB.Items.Clear()
        Dim dblname As String
        For iLng = CShort(0) To CShort(oDBs.Rows.Count - 1)

            dblname = oDBs.Rows(iLng)("CATALOG_NAME").ToString
            'if the database name includes 'ARK' it's a special key, so don't add it
            'to the list of databases
            dblname = dblname.ToUpper
            If dblname.EndsWith("ARK", StringComparison.Ordinal) Or dblname = "MASTER" Or _
            dblname = "MSDB" Or dblname = "MODEL" Or _
                dblname = "PUBS" Or dblname = "NORTHWIND" Then
            Else
                'only get those tables which have name like BQSTable
                oDB = cnSQLDatabases.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {dblname, Nothing, "BQSTable", Nothing})
                If oDB.Rows.Count > 0 Then
                    ' Adds the catalog name in its original case, not the upper-cased copy.
                    cmbSQLDB.Items.Add(oDBs.Rows(iLng)("CATALOG_NAME").ToString)
                End If
                oDB = Nothing
            End If

        Next
        oDBs = Nothing
        cnSQLDatabases.Close()
        cnSQLDatabases = Nothing
        Cursor.Current = Cursors.Default
        Exit Sub
L11:
        ' Maps specific Err.Number values to messages; other numbers show nothing.
        If Err.Number = -2147165949 Then 'the sql-dmo is not upgraded
            MessageBox.Show("You must upgrade your SQL Enterprise Manager and SQL-DMO (SQLOLE)." & vbCrLf & " to SQL Server 2000 (SQLDMO) to connect to this server.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        If Err.Number = -2147221504 Then
            MessageBox.Show("BillQuick Agent can not find the specified SQL server!" & vbCrLf & _
            "Please enter a valid server name and try again.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        If Err.Number = -2147203048 Then
            'SQL Server Login failed for user 'BillQuickSQL'. Incorrect UserID or Password.
            MessageBox.Show("SQL Server Login failed for user '" & sUserName & "'. Incorrect UserID or Password.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' For this error number the routine leaves silently.
        If Err.Number = -2147220588 Then
            Resume Resume1
Resume1:
            Exit Sub
        End If
    End Sub
    Private Sub gridFileList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim MyForm As frmReportPanel
        Try
            ' Only the "ENT" product flavour may add reports; a group and an active grid row are
            ' also required.
            If gs_ProdFlavor <> "ENT" Then
                MessageBox.Show("This feature is available in BillQuick Agent Enterprise only", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If cmbQueryName.Text.Trim = "" Then
                MessageBox.Show("Please select a group prior to adding a report.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If gridFileList.ActiveRow Is Nothing Then
                MessageBox.Show("Please select a report prior to adding it.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Only child rows (reports under a folder node) are added; top-level rows fall through
            ' with no action.
            If gridFileList.ActiveRow.HasParent() Then
                If cmbQueryName.Text.Trim <> "" Then
                    If IsSubDir_Reports Then
                        ' The row count acts as a Boolean, and a top-level first selection stops
                        ' the add.
                        If Me.gridFileList.Selected.Rows.Count Then
                            If Me.gridFileList.Selected.Rows(0).HasParent = False Then
                                Exit Sub
                            End If
                        End If
                        ' In subfolder mode the key is "folder\name". Example: cell 1 "Billing"
                        ' and cell 0 "Invoice.rpt" give "Billing\Invoice.rpt".
                        fs_ReportWanted = Me.gridFileList.ActiveRow.Cells(1).Text.Trim() & "\" & Me.gridFileList.ActiveRow.Cells(0).Text.Trim
                    Else

                        fs_ReportWanted = Trim(gridFileList.ActiveRow.Cells(0).Text)
                    End If
                    '' otherwise, insert the query into the query table
                    '' Insert Case
                    With dSet.Tables("Qry")
                        ' Single quotes are doubled so names like "O'Neil" do not break the
                        ' DataTable filter. A report already in the group is silently ignored.
                        If .Select("QueryName='" & cmbQueryName.Text.Trim.Replace("'", "''") & "' AND QueryReportName='" & fs_ReportWanted.Replace("'", "''") & "'").Length > 0 Then
                            Exit Sub
                        End If
                    End With
                    ' The panel is shown, hidden and disposed immediately, so whatever it does
                    ' with its Text and query name must happen during Show.
                    MyForm = New frmReportPanel

                    MyForm.Text = "gridFileList"
                    MyForm.txtNewQueryName.Text = cmbQueryName.Text.Trim
                    MyForm.Show()
                    MyForm.Visible = False
                    MyForm.Dispose()
                End If
            End If
        Catch myException As Exception
            MessageBox.Show(myException.Message, "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub
    Private Sub lstRepName_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstRepName.SelectedIndexChanged
        Try
            Cursor.Current = Cursors.WaitCursor
            ' With an empty file grid the user is sent to browse and the selection is not
            ' processed.
            If gridFileList.Rows.Count <= 0 Then
                MessageBox.Show("Please browse to the location of reports folder.", "BillQuick Agent", MessageBoxButtons.OK)
                cmdBrowse.PerformClick()
                Exit Sub
            End If
            ' fs_ReportWanted still holds the previous report here, so pending edits are saved
            ' under the old name before the new one loads. Because And does not short-circuit,
            ' fp_DetectChanges runs even when the same item is reselected.
            If lstRepName.SelectedItem <> fs_ReportWanted And fp_DetectChanges() Then
                If MessageBox.Show("Save changes to previous report?", "BillQuick Agent", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    fp_SaveQuery(fs_ReportWanted)
                End If
            End If

            ' Syncs the grid to the chosen list item first, so fp_RetrieveQuery reads parameters
            ' for the right report.
            gp_SearchFilterDropDown(lstRepName, gridFileList)
            Me.gridFileList.DisplayLayout.Override.ActiveRowAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            fp_RetrieveQuery() '' retrieves the parameters for the current query
            ' Lets the form repaint before the Finally block restores the cursor.
            Application.DoEvents()
        Catch MyException As Exception
            gp_ExceptionHandler(MyException, False, "BillQuick Agent 2009", True)

        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub
End Class
