' Part of a form that lets a user pick a Crystal report file, point it at an Access or SQL Server
' database, add field filters and then print or preview it. fp_FormLoad opens the connections,
' restores the window, fills a DataSet with report, group and auto-run tables, and sets
' gs_ReportDir and IsSubDir_Reports, which decide how the report grid is filled. cmdPrint_Click
' calls fp_Print2, which resolves the chosen file against gs_ReportDir. fp_Print2 then builds a
' record filter through ff_FilterStringNET, optionally joins the free-text query, and passes
' everything to gp_PrintReportNET. The load step must run first, because the printing path depends
' on the folder and connection globals it sets.
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.IO
Imports System.Type
Imports System.Deployment.Application
#If Not Bit64 Then
Imports ADODB
#End If
Imports System.Windows.Forms
Imports System.Drawing.Printing

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Returns one shared form instance, creating a new one when none exists or the last one was
    ''' disposed. m_InitializingDefInstance is True only while the constructor runs. When
    ''' fbAllowRead is False, the cached instance is dropped and Nothing is returned, so callers
    ''' must check for Nothing.
    ''' </summary>
    Public Shared Property DefInstance() As frmReports
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmReports()
                m_InitializingDefInstance = False
            End If
            If Not fbAllowRead Then
                m_vb6FormDefInstance = Nothing
                DefInstance = m_vb6FormDefInstance
            Else
                DefInstance = m_vb6FormDefInstance
            End If
        End Get
        Set(ByVal Value As frmReports)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Prepares the form on first display: connection fields, window placement, data tables bound
    ''' to the group combo, the report folder and file list, date-range choices and the default
    ''' email text.
    ''' </summary>
    Private Sub fp_FormLoad()
        Try
            Dim sHoldFileName As String
            Dim ls_ReportFilePath As String
            Dim openFileName As String
            Dim ls_TableinSQL As String
            Dim sTemp, sTemp2, ls_Name, ls_SQL, ls_Table As String
            Dim sSQL As String
            Dim FileArray() As String
            Dim fldDef, tdField As ADODB.Field
            Dim X, x2 As Short
            Dim cmd As SqlClient.SqlCommand
            Dim pos As Integer
            Dim fName, ext As String


            Try
                ' Closes the global connection before reopening it, so each load starts from a
                ' fresh open. If the first open fails, it retries once with gs_ConnectString. A
                ' second failure goes to the outer Catch.
                If cnGlobal.State = ConnectionState.Open Then cnGlobal.Close()
                Try
                    cnGlobal.Open()
                Catch ex As Exception
                    cnGlobal.ConnectionString = gs_ConnectString
                    cnGlobal.Open()
                End Try

                ' The data provider decides which set of connection boxes is filled: server,
                ' catalog, user and password for SQL, or file path and password for Access.
                If UCase(gs_DataProvider) = "SQL" Then
                    txtDBSQLServerName.Text = gs_ServerName
                    cmbSQLDB.Text = gs_InitialCatalog
                    If gf_GetRegSetting("UseWinAuth", "") = "1" Then
                        gs_DBUserid = "BillQuickSQL"
                        gs_DBPassword = "admin"
                    Else
                        ' The stored SQL password is decrypted before it is shown. The "& """
                        ' turns a missing setting into an empty string before DoDecrypt is called.
                        gs_DBPassword = DoDecrypt(gf_GetRegSetting("SQLsaPwd", "") & "")
                        If gs_DBPassword = "" AndAlso chkUseWinAuth.CheckState = System.Windows.Forms.CheckState.Checked Then gs_DBPassword = "admin" 'set password back to default if empty
                    End If
                    txtSQLUserID.Text = gs_DBUserid
                    txtSQLUserPwd.Text = gs_DBPassword
                Else
                    txtDBName.Text = gs_DBDir
                    txtPwd.Text = gs_DBpwd
                End If

                ' A saved State of "2" reopens the window maximized. Any other value restores the
                ' saved bounds, defaulting to 0,0 with a size of 732 by 440 when nothing is
                ' stored.
                If gf_GetRegSetting("AG100", Me.Name, "State", "0") <> "2" Then
                    Me.SetBounds(CInt(gf_GetRegSetting("AG100", Me.Name, "Left", "0")), CInt(gf_GetRegSetting("AG100", Me.Name, "Top", "0")), CInt(gf_GetRegSetting("AG100", Me.Name, "Width", "732")), CInt(gf_GetRegSetting("AG100", Me.Name, "height", "440")))
                Else
                    Me.WindowState = FormWindowState.Maximized
                End If
                ls_ReportFilePath = gf_GetRegSetting("ReportsStructured", "")

                If ls_ReportFilePath <> "" Then
                    ' This saved flag only matters when no report folder is found, because the
                    ' folder check below sets IsSubDir_Reports again whenever gs_ReportDir is not
                    ' empty.
                    IsSubDir_Reports = CType(ls_ReportFilePath, Boolean)
                End If

                fp_SelEmailGroups()

                Cursor.Current = Cursors.WaitCursor
                ' All four designer commands share ConAG, so the adapter's fill and any later
                ' update use the same Access connection.
                OleDbSelectCommand1.Connection = ConAG
                OleDbInsertCommand1.Connection = ConAG
                OleDbUpdateCommand1.Connection = ConAG
                OleDbDeleteCommand1.Connection = ConAG
                dSet = New DataSet
                sSQL = "SELECT * FROM [Report] ORDER BY [QueryName];"
                ' FillSchema runs before Fill so that the "Qry" table gets its key and column
                ' constraints before the rows arrive.
                OleDbDataAdapter1.FillSchema(dSet, SchemaType.Source, "Qry")
                OleDbDataAdapter1.Fill(dSet, "Qry")

                sSQL = "SELECT * FROM [ReportGroup] Order By [GroupName];"
                daQryName = New OleDbDataAdapter(sSQL, ConAG)
                daQryName.Fill(dSet, "Grp")
                ' Linking the command builder to the group adapter lets it generate insert, update
                ' and delete commands when "Grp" changes are saved.
                cmdBdr.DataAdapter = daQryName

                cmbQueryName.DataSource = Nothing
                ' The data source is cleared first so that rebinding on a repeat load does not
                ' keep the old binding. Group names act as both the display text and the value.
                cmbQueryName.DataSource = dSet.Tables("Grp")
                cmbQueryName.DisplayMember = "GroupName"
                cmbQueryName.ValueMember = "GroupName"
                sSQL = "SELECT * FROM [AutoRunSettings] ORDER BY [QueryID];"
                fa_Autorunstng = New OleDbDataAdapter(sSQL, ConAG)
                ' With ContinueUpdateOnError, rows that fail during Update get a row error and the
                ' update moves on, instead of throwing.
                fa_Autorunstng.ContinueUpdateOnError = True
                fc_Autorunstng = New OleDbCommandBuilder(fa_Autorunstng)
                fa_Autorunstng.Fill(dSet, "Autorunstng")
                fa_Autorunstng.FillSchema(dSet, SchemaType.Source, "Autorunstng")
                ' AddWithKey here affects later fills, so refreshed auto-run rows merge on the
                ' primary key instead of being added as duplicates.
                fa_Autorunstng.MissingSchemaAction = MissingSchemaAction.AddWithKey

                ReDim FileArray(200)
                ' The report folder is looked up in order: the value already held, the "Reports"
                ' setting, a second registry key, and finally a fixed install folder. The fixed
                ' folder is kept only if it exists on disk.
                If gs_ReportDir = "" Then
                    gs_ReportDir = Trim(gf_GetRegSetting("Reports", ""))
                End If

                'MultiCR start
                If gs_ReportDir = "" Then
                    gs_ReportDir = gf_GetfromReg("SOFTWARE\BRINOMEX\BQ100\", "Reports")
                    If gs_ReportDir = "" Then
                        gs_ReportDir = "C:\Program Files\BillQuick2009\Reports\"
                        If Directory.Exists(gs_ReportDir) = False Then gs_ReportDir = ""
                    End If
                End If
                'MultiCR end

                If gs_ReportDir <> "" Then
                    ' Checks only the last character. For example, "C:\Rpt" becomes "C:\Rpt\", so
                    ' file names can be appended directly.
                    If gs_ReportDir.IndexOf("\", gs_ReportDir.Length - 1, 1) < 0 Then
                        gs_ReportDir = gs_ReportDir & "\"
                    End If

                    IsSubDir_Reports = False

                    If Directory.Exists(gs_ReportDir) = True Then
                        ' GetDirectories returns an empty array when there are no subfolders, and
                        ' UBound of an empty array is -1. So the grid shows a flat file list
                        ' unless the folder has at least one subfolder, in which case reports are
                        ' listed by group.
                        If UBound(Directory.GetDirectories(gs_ReportDir)) < 0 Then
                            IsSubDir_Reports = False
                        Else
                            IsSubDir_Reports = True
                        End If
                    End If
                End If

                fs_QueryReportPath = gs_ReportDir
                If Directory.Exists(gs_ReportDir) = True Then
                    If IsSubDir_Reports = True Then
                        f_subFillReportGrps(gs_ReportDir)
                    Else
                        fp_FillReportList(gs_ReportDir)
                    End If
                    openFileName = Trim(gs_ReportDir) & "*.rpt"
                    ' Dir returns the first .rpt file name in the folder, or an empty string when
                    ' there is none.
                    FileArray(1) = Dir(openFileName, FileAttribute.Normal)
                    sHoldFileName = FileArray(1)
                    X = 2
                End If

                If gridFileList.Rows Is Nothing = False Then
                    If gridFileList.Rows.Count > 0 Then
                        ' Selecting the first row gives fp_Print2 a report to use when the user
                        ' prints without picking one.
                        gridFileList.ActiveRow = gridFileList.Rows(0)
                    End If
                End If

                ' Both date combos offer the same relative ranges. Index 0 is the "Select..."
                ' placeholder, so no range is applied by default.
                With cmbDate1
                    .Items.Add("Select...")
                    .Items.Add("Today's Date")
                    .Items.Add("This Week to Date")
                    .Items.Add("This Month to Date")
                    .Items.Add("This Quarter to Date")
                    .Items.Add("This Year to Date")
                    .Items.Add("Last Week")
                    .Items.Add("Last Month")
                    .Items.Add("Last Quarter")
                    .Items.Add("Last Year")
                    .SelectedIndex = 0
                End With
                With cmbDate2
                    .Items.Add("Select...")
                    .Items.Add("Today's Date")
                    .Items.Add("This Week to Date")
                    .Items.Add("This Month to Date")
                    .Items.Add("This Quarter to Date")
                    .Items.Add("This Year to Date")
                    .Items.Add("Last Week")
                    .Items.Add("Last Month")
                    .Items.Add("Last Quarter")
                    .Items.Add("Last Year")
                    .SelectedIndex = 0
                End With

                txtEmailbody.Text = "This report was generated automatically by BillQuick Agent." & vbNewLine & vbNewLine
                txtEmailbody.Text = txtEmailbody.Text & "To view the report, please click on the attached file." & vbNewLine & vbNewLine
                txtEmailbody.Text = txtEmailbody.Text & "Thank You. "

            Catch ex As Exception
                ' Login failures, a missing database file and a wrong password are ignored without
                ' a message. All other load errors are reported.
                If ex.Message.IndexOf("Login failed") <> -1 Or ex.Message.IndexOf("Could not find file") <> -1 Or ex.Message.IndexOf("Not a valid password") <> -1 Then
                Else
                    gp_ExceptionHandler(ex, False, "Load Error!", True)
                End If
            End Try


        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Filters 1 and 2 choose from lArrayFields, and filters 3 to 6 choose from lArrayFields2.
    ''' </summary>
    Private Sub fp_FillFilterByCombos()
        Try
            cmbField1.DataSource = lArrayFields
            cmbField2.DataSource = lArrayFields
            cmbField3.DataSource = lArrayFields2
            cmbField4.DataSource = lArrayFields2
            cmbField5.DataSource = lArrayFields2
            cmbField6.DataSource = lArrayFields2
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the shared print dialog with page-range, selection and print-to-file options, then
    ''' prints the selected report in "PR" mode.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim sPrinter As String

            Dim ols_printers2 As PrinterSettings.StringCollection

            With frmAgent.DefInstance.PrtDialog
                .AllowPrintToFile = True
                .AllowSelection = True
                .AllowSomePages = True
                .PrinterSettings = New System.Drawing.Printing.PrinterSettings
                ' Records the default printer name before the dialog opens, so the code can later
                ' tell whether the user chose a different printer.
                sPrinter = .PrinterSettings.PrinterName
                With .PrinterSettings
                    .PrintRange = PrintRange.SomePages
                End With

                If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            End With

            Application.DoEvents()
            ' gb_UserPrinter is set only when the user changed the printer or asked for more than
            ' one copy. Otherwise the default printer settings stay in effect.
            If frmAgent.DefInstance.PrtDialog.PrinterSettings.Copies = 1 And frmAgent.DefInstance.PrtDialog.PrinterSettings.PrinterName = sPrinter Then 'no change in the default printer
            Else
                gb_UserPrinter = True
                frmAgent.DefInstance.PrtDialog.PrinterSettings = frmAgent.DefInstance.PrtDialog.PrinterSettings
                frmAgent.DefInstance.PrtDialog.PrinterSettings.Copies = frmAgent.DefInstance.PrtDialog.PrinterSettings.Copies
            End If

            Cursor.Current = Cursors.WaitCursor
            fp_Print2("PR")

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            Cursor.Current = Cursors.Default

        End Try

    End Sub


    ''' <summary>
    ''' Resolves which report to run, gathers database details and the combined filter, and passes
    ''' them to gp_PrintReportNET. PRorPV is forwarded unchanged as the print or preview mode.
    ''' </summary>
    Private Sub fp_Print2(ByRef PRorPV As String)

        Try
            Dim sNewQuery As String
            Dim sNewQueryEM As String
            Dim bJetFlag, bAddEmGroupFlag As Boolean
            Dim ls_TableInCrystal() As String
            Dim ls_ReportNameinDB As String
            Dim ls_WhereClause As String
            Dim sDBpath, sDBPwd As String
            Dim sTemp() As String
            Dim sNull() As String
            Dim sDBtype As String

            Dim sDBName, sServerName, sUserID, sUserPwd As String

            bAddEmGroupFlag = False
            ' A report name in fs_ReportWanted takes priority over the grid selection.
            sNewQuery = Trim(fs_ReportWanted) & ""
            If sNewQuery = "" Then
                If gridFileList.ActiveRow Is Nothing = False Then
                    If IsSubDir_Reports = True Then
                        ' In grouped mode, the group cell and the file cell are joined. For
                        ' example, group "Billing" and file "Invoice.rpt" give
                        ' "Billing\Invoice.rpt", which is later appended to gs_ReportDir.
                        sNewQuery = gridFileList.ActiveRow.Cells(1).Text.Trim & "\" & gridFileList.ActiveRow.Cells(0).Text.Trim
                    Else
                        sNewQuery = Trim(gridFileList.ActiveRow.Cells(0).Text) & ""
                    End If
                    gridFileList.ActiveRow.Cells(0).Selected = True
                    lstRepName.SelectedItem = sNewQuery
                Else
                    sNewQuery = ""
                End If
            End If
            ' Without a report name, the user gets a message and nothing is printed.
            If sNewQuery = "" Then
                Dim message As String = "Select the report to be previewed."
                Dim caption As String = "Message"
                Dim buttons As MessageBoxButtons = MessageBoxButtons.OK
                Dim result As DialogResult
                result = MessageBox.Show(message, caption, buttons, MessageBoxIcon.Asterisk)
                Exit Sub
            End If

            ls_ReportNameinDB = gs_ReportDir & sNewQuery
            bJetFlag = True

            ' When the database box or SQL catalog box is empty, the global database path and
            ' password are used instead.
            If rbUseAccessDB.Checked = True Or rbUseBQAccessDB.Checked = True Then

                sDBName = txtDBName.Text
                If sDBName <> "" Then
                    If txtPwd.Text.Trim <> "" Then
                        sUserPwd = txtPwd.Text.Trim
                    Else
                        sUserPwd = ""
                    End If
                Else
                    sDBName = gs_DBDir
                    sUserPwd = gs_DBpwd
                End If
            Else
                sDBName = cmbSQLDB.Text
                If sDBName <> "" Then
                    If txtSQLUserPwd.Text.Trim <> "" Then
                        sUserPwd = DoDecrypt(txtSQLUserPwd.Text)
                    Else
                        sUserPwd = ""
                    End If
                Else
                    sDBName = gs_DBDir
                    sUserPwd = gs_DBpwd
                End If
            End If
            ls_WhereClause = ff_FilterStringNET(ls_ReportNameinDB)
            ' The free-text query from txtQuery is used only when chkAppend is checked. Otherwise
            ' sNewQueryEM stays Nothing, which VB compares as equal to "", so the next block is
            ' skipped.
            If chkAppend.Checked = True Then
                bAddEmGroupFlag = True
                sNewQueryEM = (txtQuery.Text & "").Trim
            End If


            If sNewQueryEM <> "" Then
                If Len(Trim(ls_WhereClause)) > 0 Then
                    ' optQSa picks how the free-text query joins the field filters. For example,
                    ' "{A} = 1" with "X > 2" becomes "{A} = 1 AND (X > 2)" when optQSa is checked,
                    ' and uses OR when it is not.
                    Select Case optQSa.Checked
                        Case False
                            ls_WhereClause = ls_WhereClause & " or (" & sNewQueryEM & ")"
                        Case True
                            ls_WhereClause = ls_WhereClause & " AND (" & sNewQueryEM & ")"
                    End Select

                Else
                    ls_WhereClause = "(" & sNewQueryEM & ")"
                End If
            End If

            ReDim sTemp(0)
            ReDim sNull(0)

            Cursor.Current = Cursors.WaitCursor

            ' The report connection is opened with ls_ConnectStringForReports only if no
            ' connection string has been set yet. An existing connection is reused as it is.
            If conn.ConnectionString = "" Then
                If conn.State <> ConnectionState.Closed Then conn.Close()
                conn.ConnectionString = ls_ConnectStringForReports
                If conn.State <> ConnectionState.Open Then conn.Open()
            End If
            ' For the two rbUseBQ options, connectivity is checked and company and activity
            ' defaults are loaded from conn. A failed check stops printing without a message here.
            If rbUseBQAccessDB.Checked = True Or rbUseBQSQLDB.Checked = True Then
                If ff_ValidateConnectivity() = True Then
                    gp_GetCompanyInfo(conn)
                    gp_GetActivityDefaults(conn)
                Else
                    Exit Sub
                End If
            End If

            ' The database type, path and password passed to the report come from the boxes for
            ' the selected option: file path for JET, catalog name for SQL.
            If rbUseBQAccessDB.Checked = True Or rbUseAccessDB.Checked = True Then
                sDBtype = "JET"
                sDBpath = txtDBName.Text.Trim
                sDBPwd = txtPwd.Text.Trim
            Else
                sDBtype = "SQL"
                sDBpath = cmbSQLDB.Text.Trim
                sDBPwd = txtSQLUserPwd.Text.Trim
            End If

            ' bJetFlag stays True only for the rbUseBQ options. It is False when an external
            ' Access or SQL database is chosen.
            If rbUseAccessDB.Checked = True Or rbUseSQLDB.Checked = True Then
                bJetFlag = False
            End If

            ' The Windows-authentication check state is passed as its numeric text, for example
            ' "1" when checked.
            gp_PrintReportNET(txtSQLUserID.Text.Trim, txtDBSQLServerName.Text.Trim, CStr(chkUseWinAuth.CheckState), sDBpath, sDBtype _
                            , sDBPwd, PRorPV, ls_ReportNameinDB, ls_WhereClause, 0, sTemp, sNull, "", bAddEmGroupFlag, "", False, bJetFlag)

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub


    ''' <summary>
    ''' Builds the record filter from filters 1 to 6 in order. Only checked filters that return text
    ''' are used, and their pieces are joined with single spaces.
    ''' </summary>
    Private Function ff_FilterStringNET(ByRef ls_ReportFile As String) As String
        Dim ls_WhereClause As String = ""
        Dim lstr_NewClause As String = ""
        Dim ls_WhereTemp As String
        Dim i As Short
        ls_WhereTemp = ""

        ' i starts at 0 and is set to -1 once any filter has returned text, so each later call
        ' knows an earlier clause exists and can add its own joining keyword.
        i = 0
        If chk1.CheckState = CheckState.Checked Then
            lstr_NewClause = ff_CheckFilterStringNET(1, i, ls_ReportFile)
            If lstr_NewClause <> "" Then
                If ls_WhereTemp <> "" Then
                    ls_WhereTemp = ls_WhereTemp & " " & lstr_NewClause
                Else
                    ls_WhereTemp = lstr_NewClause
                End If
                i = -1 'first filed is filled
            End If
        End If

        If chk2.CheckState = CheckState.Checked Then
            lstr_NewClause = ff_CheckFilterStringNET(2, i, ls_ReportFile)
            If lstr_NewClause <> "" Then
                If ls_WhereTemp <> "" Then
                    ls_WhereTemp = ls_WhereTemp & " " & lstr_NewClause
                Else
                    ls_WhereTemp = lstr_NewClause
                End If
                i = -1 'first filed is filled
            End If
        End If

        If chk3.CheckState = CheckState.Checked Then
            lstr_NewClause = Me.ff_CheckFilterStringNET(3, i, ls_ReportFile)
            If lstr_NewClause <> "" Then
                If ls_WhereTemp <> "" Then
                    ls_WhereTemp = ls_WhereTemp & " " & lstr_NewClause
                Else
                    ls_WhereTemp = lstr_NewClause
                End If
                i = -1 'first filed is filled
            End If
        End If

        If chk4.CheckState = CheckState.Checked Then
            lstr_NewClause = Me.ff_CheckFilterStringNET(4, i, ls_ReportFile)
            If lstr_NewClause <> "" Then
                If ls_WhereTemp <> "" Then
                    ls_WhereTemp = ls_WhereTemp & " " & lstr_NewClause
                Else
                    ls_WhereTemp = lstr_NewClause
                End If
                i = -1 'first filed is filled
            End If
        End If

        If chk5.CheckState = CheckState.Checked Then
            lstr_NewClause = Me.ff_CheckFilterStringNET(5, i, ls_ReportFile)
            If lstr_NewClause <> "" Then
                If ls_WhereTemp <> "" Then
                    ls_WhereTemp = ls_WhereTemp & " " & lstr_NewClause
                Else
                    ls_WhereTemp = lstr_NewClause
                End If
                i = -1 'first filed is filled
            End If
        End If

        If chk6.CheckState = CheckState.Checked Then
            lstr_NewClause = Me.ff_CheckFilterStringNET(6, i, ls_ReportFile)
            If lstr_NewClause <> "" Then
                If ls_WhereTemp <> "" Then
                    ls_WhereTemp = ls_WhereTemp & " " & lstr_NewClause
                Else
                    ls_WhereTemp = lstr_NewClause
                End If
                i = -1 'first filed is filled
            End If
        End If

        ls_WhereClause = ls_WhereTemp
        ff_FilterStringNET = ls_WhereClause
    End Function

    ''' <summary>
    ''' Builds a parameter-based filter piece for filters 3 to 6, such as "({field} IN {?PARAM3})".
    ''' Any other filter number, an empty field choice, or any exception returns the empty string
    ''' set at the start.
    ''' </summary>
    Private Function ff_CheckFilterStringParam(ByRef FilterNum As Short, ByRef firstfilled As Short, ByRef ReportFile As String) As String

        Try
            Dim tFieldNameInCrystal As String
            Dim tFieldNameInDB As String
            Dim sTemp, ls_WhereClause, ls_WhereTemp As String
            Dim sTemp2, ParamIND, ls_FiledType, ls_Operator As String
            Dim iVar, iFound As Short
            Dim BoolFlag, NumberFlag As Short
            Dim sTemp_ar() As String

            BoolFlag = 0
            NumberFlag = 0
            ff_CheckFilterStringParam = ""
            ls_WhereClause = ""

            Dim conditionscoll(39) As String
            conditionscoll(0) = "Payment Method"
            conditionscoll(1) = "Activity Billable"
            conditionscoll(2) = "Exp Log Billable"
            conditionscoll(3) = "Exp Log Billed"
            conditionscoll(4) = "Time Entry Bill Status"
            conditionscoll(5) = "Time Entry Extra Work"
            conditionscoll(6) = "Time Entry Bill"
            conditionscoll(7) = "Time Entry OT"
            conditionscoll(8) = "Time Entry Posted"
            conditionscoll(9) = "Time Expense Overtime"
            conditionscoll(10) = "Time Expense Billable"
            conditionscoll(11) = "Time Expense is Vendor"
            conditionscoll(12) = "Time Expense Extra"
            conditionscoll(13) = "Time Expense Flag 1"
            conditionscoll(14) = "Time Expense Flag 2"
            conditionscoll(15) = "Time Expense Flag 3"
            conditionscoll(16) = "Time Expense Memo Exists"
            conditionscoll(17) = "Time Expense Reimbursable"
            conditionscoll(18) = "Expense Paid to Employee"
            conditionscoll(19) = "Expense is Product"
            conditionscoll(20) = "Time Expense Approved"
            conditionscoll(21) = "Time Expense Billable"
            conditionscoll(22) = "Time Expense Bill Status"
            conditionscoll(23) = "Time Expense Approved"
            conditionscoll(24) = "Time Expense Overtime"
            conditionscoll(25) = "Time Expense is Vendor"
            conditionscoll(26) = "Time Expense Extra"
            conditionscoll(27) = "Time Expense Flag 1"
            conditionscoll(28) = "Time Expense Flag 2"
            conditionscoll(29) = "Time Expense Flag 3"
            conditionscoll(30) = "Time Expense Approval Status"
            conditionscoll(31) = "Time Expense Memo Exists"
            conditionscoll(32) = "Time Expense Reimbursable"
            conditionscoll(33) = "Expense Paid to Employee"
            conditionscoll(34) = "Expense is Product"
            conditionscoll(35) = "Activity Is Inactive"
            conditionscoll(36) = "Expense Billable"
            conditionscoll(37) = "Expense Is Inactive"
            conditionscoll(38) = "Time Expense Item"
            conditionscoll(39) = "Exp Log Posted"

            sTemp_ar = conditionscoll
            Array.Sort(sTemp_ar)

            Select Case FilterNum

                Case 3
                    sTemp = Trim(cmbField3.Text) & ""
                    ' CShort of a Boolean gives -1 for True and 0 for False, which is why the
                    ' Select Case below can compare it with True and False.
                    iVar = CShort(opt3a.Checked)
                    If sTemp = "" Then Exit Function
                Case 4
                    sTemp = Trim(cmbField4.Text) & ""
                    iVar = CShort(opt4a.Checked)
                    If sTemp = "" Then Exit Function
                Case 5
                    sTemp = Trim(cmbField5.Text) & ""
                    iVar = CShort(opt5a.Checked)
                    If sTemp = "" Then Exit Function
                Case 6
                    sTemp = Trim(cmbField6.Text) & ""
                    iVar = CShort(opt6a.Checked)
                    If sTemp = "" Then Exit Function
                Case Else
                    Exit Function
            End Select

            sTemp2 = ""

            ' gf_GetReportFieldName maps the chosen caption to its report field name and returns
            ' the field type in sTemp2, because that argument is passed by reference.
            tFieldNameInCrystal = CStr(gf_GetReportFieldName(sTemp, sTemp2, "", ""))
            ParamIND = "{?PARAM" & FilterNum.ToString & "}"

            If sTemp2 = "Boolean" Then BoolFlag = -1
            If sTemp2 = "Integer" Then NumberFlag = -1

            ls_WhereClause = "(" & tFieldNameInCrystal & " IN " & ParamIND & ")"

            ' The piece is kept only if the field is found in the report file. Otherwise the empty
            ' string is returned, so the filter adds nothing.
            iFound = CShort(ff_CheckFilterCrystalNET(ReportFile, tFieldNameInCrystal, sTemp))
            If iFound = True Then
                ' firstfilled is -1 once an earlier filter has produced text. In that case the
                ' piece gets " AND " when the filter's "a" option is checked and " OR " when it is
                ' not. The first piece gets no prefix.
                If firstfilled = True And ls_WhereClause <> "" Then
                    Select Case iVar
                        Case True
                            ls_WhereClause = " AND " & ls_WhereClause
                        Case False
                            ls_WhereClause = " OR " & ls_WhereClause
                    End Select
                End If
            Else
                ls_WhereClause = ""
            End If

            ff_CheckFilterStringParam = ls_WhereClause
        Catch
        End Try

    End Function

End Class
