' Backs the start-up form's data-file selection, for either a SQL Server database or a
' password-protected Jet file. fp_populateDBNames fills the database list, and
' fp_openExistingSQLFile checks the server connection and the database version before it saves the
' chosen server, database and credentials in form fields. gp_GetDBInfost builds the shared connect
' string and directory globals, then hands off to gf_checkversion3SQLst or to CheckPassword and
' gf_checkversionst. Each check opens the shared cnGlobal connection and requires VersionNum
' "10.00". The results come back through lb_fileOK, li_askforDatafile and ls_DBDir. The key
' handlers at the end limit what can be typed into the numeric settings boxes and the database
' list.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Globalization
Imports System.ComponentModel
Imports System.Data.SqlClient

Partial Public Class FrmStartUp
    Inherits System.Windows.Forms.Form

#Region "Declerations_btCreateNewFile"
    ''' <summary>
    ''' Lists only databases on the chosen server that contain a BQSTable table, so the dropdown
    ''' offers just usable data files. It gives up quietly when no server is entered, or when SQL
    ''' authentication is chosen without a user ID.
    ''' </summary>
    Private Sub fp_populateDBNames()
        Dim li_Rows As Short
        Dim ls_DBName As String
        Dim rsNames As DataTable
        Dim tableExist As DataTable
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If cmbServerName.Text.Trim() = "" Then Exit Sub
        If txtUserID.Text.Trim() = "" And chkUseWinAuth.CheckState = System.Windows.Forms.CheckState.Unchecked Then Exit Sub

        Dim dbCN As New OleDbConnection
        ' Connection failures are not thrown here; they are read from Err right after Open.
        On Error Resume Next
        With dbCN
            If chkUseWinAuth.CheckState = CheckState.Checked Then
                ' With Windows authentication the catalog is left empty, so the login only needs
                ' server-level access in order to enumerate catalogs.
                .ConnectionString = "Provider=SQLOLEDB;Data Source=" & cmbServerName.Text.Trim() & ";Initial Catalog=;Integrated Security = SSPI;"
            Else
                ' SQL authentication also names the database currently typed in the combo, which
                ' is why a stale entry can make the login fail with the message checked below.
                .ConnectionString = "Provider=SQLOLEDB;Data Source=" & cmbServerName.Text.Trim() & ";Initial Catalog=" & cmbDatabaseName.Text.Trim() & ";User ID=" & txtUserID.Text.Trim() & ";Password=" & txtpassword.Text.Trim() & ";"
            End If
            .Open()
        End With
        If Err.Number <> 0 Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            ' A database that can no longer be opened only clears the combo text, without a
            ' message, so the next dropdown connects with an empty catalog.
            If Err.Description.IndexOf("Cannot open database requested") <> -1 Then
                cmbDatabaseName.Text = ""
            Else
                MsgBox("Error Occurred:" & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Information, "Message")
            End If
            dbCN.Close()
            dbCN = Nothing
            Exit Sub
        End If
        ' ServerVersion is compared as a string, for example "07.00.0623" < "08" is True and is
        ' rejected, while "10.50.1600" sorts after "08" because '1' > '0'.
        If dbCN.ServerVersion < "08" Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MessageBox.Show("BillQuick requires server version 8.0 or better", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            dbCN.Close()
            dbCN = Nothing
            Exit Sub
        End If
        ' A restriction array holding just Nothing returns every catalog on the server.
        rsNames = dbCN.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Catalogs, New Object() {Nothing})
        cmbDatabaseName.Items.Clear()
        For li_Rows = 0 To rsNames.Rows.Count - 1
            Dim tmpStr As String = rsNames.Rows(li_Rows)("CATALOG_NAME").ToString
            ls_DBName = tmpStr.ToUpper
            ' System and sample databases are skipped, as is any name whose last three characters
            ' are ARK, such as "CLIENTARK".
            If ls_DBName.Substring(ls_DBName.Length - 3) <> "ARK" And _
               ls_DBName <> "MASTER" And _
               ls_DBName <> "MSDB" And _
                ls_DBName <> "MODEL" And _
               ls_DBName <> "PUBS" And _
               ls_DBName <> "NORTHWIND" Then
                ' The restrictions are catalog, schema, table name and table type, so a row comes
                ' back only if this catalog holds a table named BQSTable.
                tableExist = dbCN.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {ls_DBName, Nothing, "BQSTable", Nothing})
                If tableExist.Rows.Count > 0 Then
                    ' The name is added in its original casing, not the upper-cased copy used for
                    ' filtering.
                    cmbDatabaseName.Items.Add(rsNames.Rows(li_Rows)("CATALOG_NAME").ToString)
                End If
                tableExist = Nothing
            End If
        Next
        rsNames = Nothing
        dbCN.Close()
        dbCN = Nothing
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Resets the connection globals and closes cnGlobal, then builds ls_ConnectString and ls_DBDir
    ''' for the selected provider and runs the matching version check. Callers read lb_fileOK, and
    ''' li_askforDatafile = -1 asks for the data-file screen again.
    ''' </summary>
    Private Sub gp_GetDBInfost()
        Dim li_err As Short
        Dim ls_dbext As String
        Dim li_pos As Short
        Dim li_sqlft As Short
        Dim lSrv As String
        Dim lDB As String
        Dim ls_sourceFiles As String
        ls_DBName = ""
        ls_DBDir = ""
        ls_ConnectString = ""
        ls_ConnectReports = ""
        gl_ConnectTimeout = 15
        gl_ConnectMode = 3

        ' Either branch leaves Num_of_open_Cn at 0, so the version checks below start from a
        ' closed shared connection.
        If cnGlobal.State = ConnectionState.Closed Then
            Num_of_open_Cn = 0
        Else
            cnGlobal.Close()
            Num_of_open_Cn = 0
        End If

        ' ls_DataProvider decides the path: "SQL" in any casing uses the server and database
        ' combos, and anything else treats txtBQFile as a Jet file path.
        Select Case ls_DataProvider.ToUpper
            Case "SQL"
                lSrv = cmbServerName.Text.Trim()
                If lSrv = "" Then
                    MessageBox.Show("Server name is required.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    li_askforDatafile = -1 'We need to open dataFile screen
                    ls_DBDir = ""
                    Exit Sub
                End If
                lDB = cmbDatabaseName.Text.Trim()
                If lDB = "" Then
                    MessageBox.Show("Database name is required. Application aborted!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    li_askforDatafile = -1 'We need to open dataFile screen
                    ls_DBDir = ""
                    Exit Sub
                End If
                lDB = lDB
                'if using windows security, use that instead of trying to find username/password
                If chkUseWinAuth.Checked Then
                    ' This string is stored globally because gf_checkversion3SQLst opens cnGlobal
                    ' from ls_ConnectString rather than from a parameter.
                    ls_ConnectString = "Provider=SQLOLEDB;Data Source=" & lSrv & ";Initial Catalog=" & lDB & ";Integrated Security = SSPI;"
                Else
                    ls_ConnectString = "Provider=SQLOLEDB;Data Source=" & lSrv & ";Initial Catalog=" & lDB & ";User ID=" & txtUserID.Text.Trim() & ";Password=" & txtpassword.Text.Trim()
                End If


                ' ls_DBDir becomes a display label such as "SRV01 :: Firm[SQL Server]", not a
                ' path.
                ls_DBDir = lSrv & " :: " & lDB & "[SQL Server]"
                ls_Provider = "SQLOLEDB"
            Case Else
                ls_sourceFiles = txtBQFile.Text.Trim
                ls_DBDir = ls_sourceFiles
                If ls_DBDir = "" Then GoTo mp_Exit
                ' Dir returns only the file name when the path exists and an empty string
                ' otherwise, so "C:\Data\Firm.mdb" gives "Firm.mdb".
                ls_DBName = Dir(ls_DBDir).Trim
                If ls_DBName.Trim = "" Then
                    MessageBox.Show("Unable to find the specified database file  " & ls_DBDir & "", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo mp_Exit
                End If
                ' IsDBNull is never true for a String, so the truncation at the first Chr(0)
                ' always runs.
                If Not IsDBNull(ls_DBName) Then
                    li_pos = InStr(1, ls_DBName, Chr(0))
                    If li_pos > 0 Then
                        ls_DBName = Strings.Left(ls_DBName, li_pos - 1)
                    End If
                End If
                ' With "C:\Data\Firm.mdb" and "Firm.mdb" (8 characters), 16 - 8 leaves "C:\Data\",
                ' and the settings path becomes "C:\Data\" & "Firm." & "BQS".
                gs_Directory = Strings.Left(ls_DBDir, ls_DBDir.Trim.Length() - ls_DBName.Trim.Length)
                gs_SettingsPath = gs_Directory & Strings.Left(ls_DBName.Trim, ls_DBName.Trim.Length - 3) & "BQS"
                ls_TempDBDir = ls_sourceFiles
                gs_DBpwd = gf_GetPwd(ls_TempDBDir)
                ' ls_DataProvider now holds the file path, so the second Select takes its Case
                ' Else branch unless the path is literally "SQL".
                ls_DataProvider = ls_sourceFiles.Trim()
                ls_ConnectReports = ""
                gl_CursorLocation = 3 ' clientuse
                gl_ConnectTimeout = 15
                gl_ConnectMode = 3
                ls_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_TempDBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd
                ls_Provider = "Microsoft.Jet.OLEDB.4.0"

        End Select
        ' Lets the form repaint before the version check, which can block on the database and show
        ' messages.
        System.Windows.Forms.Application.DoEvents()
        Select Case ls_DataProvider.ToUpper
            Case "SQL"
                'IF SQL BQFile, pass the NAME Of the BQFile AND CheckIF IT Is 
                li_sqlft = gf_checkversion3SQLst(lDB)

                ' -1 means VersionNum is "10.00". Any other result keeps lb_fileOK False and
                ' switches to the BQDF tab.
                If li_sqlft = -1 Then 'New version database file
                    ls_checkSQL = False
                    lb_fileOK = True
                Else
                    lb_fileOK = False
                    UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("BQDF")
                    ls_checkSQL = True
                End If
                ' The SQL branch leaves here on both outcomes, so a SQL version failure does not
                ' reach mp_Exit and li_askforDatafile is not set.
                Exit Sub
            Case Else
                ' CheckPassword runs first with the same connect string, and then the version
                ' query opens cnGlobal with it.
                CheckPassword(ls_DBDir, ls_ConnectString)
                li_err = gf_checkversionst(ls_DBDir, ls_ConnectString)
                If li_err = -1 Then 'New version database file
                    ' Only a Jet file that passes the check gets its connect string copied for
                    ' reports.
                    ls_ConnectReports = ls_ConnectString
                    lb_fileOK = True
                    Exit Sub
                Else
                    lb_fileOK = False
                End If
        End Select
' Reached on a missing path, a missing file or a failed Jet check, and it flags the data-file
' screen and clears the label.
mp_Exit:
        li_askforDatafile = -1 'We need to open datafile screen
        ls_DBDir = ""
    End Sub
    ''' <summary>
    ''' Opens cnGlobal with ConnectString and reads VersionNum from Miscellaneous. It returns -1
    ''' only for "10.00". Any other version returns the default 0 after a message, and errors return
    ''' 0 through NotCurrentVersion. filetocheck is used only in the messages.
    ''' </summary>
    Function gf_checkversionst(ByRef filetocheck As String, Optional ByRef ConnectString As String = "") As Short
        ' -1 if dbase is  the latest version of Billquick Standard
        '  0 if dbase is not current, else an msgbox with the problem encountered
        On Error GoTo NotCurrentVersion
        Dim cmdStandard As New OleDbCommand
        Dim drStandard As OleDbDataReader
        Dim ls_MsgToUser As String
        Dim ls_version As String
        If ConnectString <> "" Then
            gp_cnGlobal(True, ConnectString)
        Else
            gp_cnGlobal(True, "")
        End If
        With cmdStandard
            .Connection = cnGlobal
            .CommandType = CommandType.Text
            .CommandText = "SELECT Miscellaneous.VersionNum From Miscellaneous"
            drStandard = .ExecuteReader
        End With
        ' When Miscellaneous has several rows, the last VersionNum read wins.
        Do While drStandard.Read
            ls_version = drStandard.Item("versionNum")
        Loop
        drStandard.Close()
        drStandard = Nothing
        cmdStandard.Dispose()
        cmdStandard = Nothing

        ls_MsgToUser = "BillQuick Agent has detected that the database: " & vbLf & vbLf
        ls_MsgToUser = ls_MsgToUser & filetocheck & vbLf & vbLf
        ls_MsgToUser = ls_MsgToUser & "needs to be updated to the current version. BillQuick Agent " & vbLf
        ls_MsgToUser = ls_MsgToUser & "can not open this file unless the file is updated. " & vbLf
        ls_MsgToUser = ls_MsgToUser & vbLf
        ls_MsgToUser = ls_MsgToUser & "Would you like to update this file? " & vbLf
        ls_MsgToUser = ls_MsgToUser & vbLf & vbLf

        ' Only an exact "10.00" after trimming passes; "10.0" or "9.00" show the conversion
        ' message.
        Select Case (ls_version).Trim
            Case "10.00"
            Case Else
                MessageBox.Show("Invalid database version " & vbCrLf & "You need to convert your database file to version 10.00. Please contact your Software vendor", "Unknown Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
                GoTo ExitCheckVersion
        End Select
        gf_checkversionst = -1
        Exit Function
' Each known error code below gets its own message, except -2147217865, which exits without one.
NotCurrentVersion:
        gf_checkversionst = 0
        If Err.Number = 3356 Then
            ls_MsgToUser = " An error was detected while trying to open the database." & vbLf
            ls_MsgToUser = ls_MsgToUser & " Seems like the database is open Exclusively by another user" & vbLf
            ls_MsgToUser = ls_MsgToUser & " Error reported by Data Engine is:" & vbLf
            ls_MsgToUser = ls_MsgToUser & ErrorToString(Err.Number)
            MessageBox.Show(ls_MsgToUser, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume ExitCheckVersion
        End If
        If Err.Number = -2147467259 Then
            ls_MsgToUser = " BillQuick Agent Can not locate your database.." & vbLf
            ls_MsgToUser = ls_MsgToUser & " File Name: " & filetocheck & vbLf

            MessageBox.Show(ls_MsgToUser, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume ExitCheckVersion
        End If
        ' This code is swallowed and leads to a 0 result with no message.
        If Err.Number = -2147217865 Then
            Resume ExitCheckVersion
        End If
        If Err.Number <> 3356 And Err.Number <> 3024 Then
            ls_MsgToUser = " BillQuick Agent Can not open your database.." & vbLf
            ls_MsgToUser = ls_MsgToUser & " File Name: " & filetocheck & vbLf
            ls_MsgToUser = ls_MsgToUser & " Error reported by Data Engine is:" & vbLf
            ls_MsgToUser = ls_MsgToUser & ErrorToString(Err.Number) & vbLf

            MessageBox.Show(ls_MsgToUser, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume ExitCheckVersion
        End If
' On Error Resume Next lets this cleanup run even when the reader was never created or was already
' set to Nothing.
ExitCheckVersion:
        On Error Resume Next
        If Not drStandard.IsClosed Then drStandard.Close()

    End Function
    ''' <summary>
    ''' SQL counterpart of gf_checkversionst. It opens cnGlobal from the global ls_ConnectString, so
    ''' gp_GetDBInfost must build that string first. On the error trapped before NotCurrentVersion's
    ''' shared handling, it rebuilds credentials from BQSTable and retries the same query from
    ''' ExecuteSQL.
    ''' </summary>
    Function gf_checkversion3SQLst(ByRef filetocheck As String) As Integer
        ' -1 if dbase is  the latest version of Billquick Standard SQL
        '  0 if dbase is not current, else an msgbox with the problem encountered

        On Error GoTo NotCurrentVersion


        Dim cmdStandard As New OleDbCommand
        Dim drStandard As OleDbDataReader
        Dim ls_MsgToUser As String
        Dim ls_version As String

        gp_cnGlobal(True, ls_ConnectString)

' Target of the credential retry further down, which reopens cnGlobal before jumping back here.
ExecuteSQL:
        'assign active cnGlobal connection to our local connection
        With cmdStandard
            .Connection = cnGlobal
            .CommandType = CommandType.Text
            .CommandText = "SELECT Miscellaneous.VersionNum From Miscellaneous"
            drStandard = .ExecuteReader
        End With
        Do While drStandard.Read
            ls_version = drStandard.Item("versionNum")
        Loop
        drStandard.Close()
        drStandard = Nothing
        cmdStandard.Dispose()
        cmdStandard = Nothing

        ls_MsgToUser = "BillQuick Agent has detected that the database: " & vbLf & vbLf
        ls_MsgToUser = ls_MsgToUser & filetocheck & vbLf & vbLf
        ls_MsgToUser = ls_MsgToUser & "needs to be updated to the current version. BillQuick Agent " & vbLf
        ls_MsgToUser = ls_MsgToUser & "can not open this file unless the file is updated. " & vbLf
        ls_MsgToUser = ls_MsgToUser & vbLf
        ls_MsgToUser = ls_MsgToUser & "CAUTION: Archived data will NOT be updated unless it is  " & vbLf
        ls_MsgToUser = ls_MsgToUser & "restored prior to conversion." & vbLf & vbLf
        ls_MsgToUser = ls_MsgToUser & "Would you like to update your database? " & vbLf
        ls_MsgToUser = ls_MsgToUser & vbLf & vbLf

        ' An empty version is shown as "Unknown" rather than a blank in the message.
        If Trim(ls_version) = "" Then ls_version = "Unknown"
        Select Case Trim(ls_version)
            Case "10.00"
                GoTo NewVersion
            Case Else
                gf_checkversion3SQLst = 0
                MessageBox.Show("Database indicates version number: " & Trim(ls_version) & vbCrLf & "Make sure you are using BillQuick 2009 database.", "Unknown Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
                GoTo ExitCheckVersion
        End Select
NewVersion:
        gf_checkversion3SQLst = -1
        Exit Function

' The first check retries with rebuilt credentials; every other error, and a retry that finds no
' password row, falls through to the shared messages below.
NotCurrentVersion:
        'In case sa password changed
        If Err.Number = -2147217843 Then
            ' A local Dim without an initializer keeps its value while this procedure runs, so the
            ' counter rises from 0 to 4 across retries and the fifth such error shows the message
            ' and returns 0.
            Dim li_loop As Short
            If li_loop > 3 Then
                MessageBox.Show("Unable to open the database. Incorrect userid or password", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            Else
                li_loop = li_loop + 1
                ' Resume clears the current error so the handler is armed again for the retry that
                ' follows.
                Resume Label2
Label2:
222:
                ' The retry uses the globals gs_ServerName and gs_InitialCatalog, not the form's
                ' combos. Without Windows authentication it logs in with a fixed user ID and
                ' password to read the stored database password.
                If chkUseWinAuth.Checked Then
                    ls_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=;Integrated Security = SSPI;"
                Else
                    ls_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & gs_InitialCatalog & ";User ID= BillQuickGuest ;Password=<GUEST_PASSWORD>"
                End If
                Dim dbCn As New OleDbConnection(ls_ConnectString)
                dbCn.Open()
                'Get the Password stored in the settings file of cafile for the
                'first time installation. It diplay to the user when first time
                'We install the BQ demo database.
                'Then we save this password in the registry for BQ and ODBC
                With cmdStandard
                    .Connection = dbCn
                    .CommandType = CommandType.Text
                    ' BQSTable holds named settings, and only the BQDBPassword row is read here.
                    .CommandText = "Select ParamValue from BQSTable where ParamName = 'BQDBPassword'"
                    drStandard = .ExecuteReader
                End With
                Do While drStandard.Read
                    gs_DBPassword = drStandard.Item("ParamValue") & ""
                    ' The registry receives the value exactly as stored in the table, and only the
                    ' in-memory copy is decrypted for the new connect string.
                    gp_WritetoReg("SQLsaPwd", gs_DBPassword)
                    gp_WritetoReg("PWD", gs_DBPassword)
                    gs_DBPassword = DoDecrypt(gs_DBPassword)
                    If chkUseWinAuth.Checked Then
                        ls_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & gs_InitialCatalog & ";Integrated Security = SSPI;"
                    Else
                        ls_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & gs_InitialCatalog & ";User ID=" & gs_DBUserid & ";Password=" & gs_DBPassword
                    End If
                    ' Only the first row is used. cnGlobal is reopened with the connect string
                    ' rebuilt here before the query at ExecuteSQL runs.
                    drStandard.Close()
                    dbCn.Close()
                    ' cnGlobal is reopened with the rebuilt connect string, so the query at
                    ' ExecuteSQL and later callers use these credentials.
                    gp_cnGlobal(True, ls_ConnectString)
                    GoTo ExecuteSQL

                Loop
                ' Reached only when BQSTable has no BQDBPassword row; the helper connection is
                ' closed and the function goes on to the failure result.
                drStandard.Close()
                drStandard = Nothing
                cmdStandard.Dispose()
                cmdStandard = Nothing
                If dbCn.State = ConnectionState.Open Then dbCn.Close()
            End If
        End If
        ' Every path through the messages below ends with 0.
        gf_checkversion3SQLst = 0

        If Err.Number = 3356 Then 'Already open for exclusive
            ls_MsgToUser = " An error was detected while trying to open the database." & vbLf
            ls_MsgToUser = ls_MsgToUser & " Seems like the database is open Exclusively by another user" & vbLf
            ls_MsgToUser = ls_MsgToUser & " Error reported by Data Engine is:" & vbLf
            ls_MsgToUser = ls_MsgToUser & ErrorToString(Err.Number)
            MessageBox.Show(ls_MsgToUser, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume ExitCheckVersion
        End If
        If Err.Number = -2147467259 Then 'File not found
            ls_MsgToUser = " BillQuick Agent can not locate your database on [" & gs_ServerName & "] SQL Server.." & vbLf
            ls_MsgToUser = ls_MsgToUser & " Database Name : " & filetocheck & vbLf

            MessageBox.Show(ls_MsgToUser, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume ExitCheckVersion
        End If
        If Err.Number = -2147217865 Then
            Resume ExitCheckVersion
        End If
        If Err.Number <> 3356 And Err.Number <> 3024 Then
            ls_MsgToUser = " BillQuick Agent can not open your database.." & vbLf
            ls_MsgToUser = ls_MsgToUser & " Database Name: " & filetocheck & vbLf
            ls_MsgToUser = ls_MsgToUser & " Error reported by Data Engine is:" & vbLf & " "
            ls_MsgToUser = ls_MsgToUser & ErrorToString(Err.Number) & vbLf

            MessageBox.Show(ls_MsgToUser, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume ExitCheckVersion
        End If
ExitCheckVersion:
        ' Errors are suppressed so the reader check cannot raise again inside this cleanup.
        On Error Resume Next
        If Not drStandard.IsClosed Then drStandard.Close()

    End Function

    ''' <summary>
    ''' Checks that the server accepts the entered login at server level (empty catalog) and reports
    ''' version 07 or later, using the same string comparison as fp_populateDBNames but with the
    ''' lower "07" floor. Errors show a message and return False.
    ''' </summary>
    Private Function ff_ValidateConnectivity() As Boolean
        Dim dbCn As New OleDbConnection
        On Error Resume Next
        With dbCn
            If chkUseWinAuth.Checked Then
                .ConnectionString = "Provider=SQLOLEDB;Data Source=" & cmbServerName.Text.Trim() & ";Initial Catalog=;Integrated Security = SSPI;"
            Else
                .ConnectionString = "Provider=SQLOLEDB;Data Source=" & cmbServerName.Text.Trim() & ";Initial Catalog=;User ID=" & txtUserID.Text.Trim() & ";Password=" & txtpassword.Text.Trim() & ";"
            End If
            .Open()
        End With
        If Err.Number <> 0 Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MsgBox("Error Occurred:" & Err.Number & vbCrLf & Err.Description, MsgBoxStyle.Information, "Message")
            dbCn.Close()
            dbCn = Nothing
            Return False
        End If
        If dbCn.ServerVersion < "07" Then
            System.Windows.Forms.Cursor.Current = Cursors.Default
            MessageBox.Show("BillQuick requires SQL Server version 7.0 or better", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            dbCn.Close()
            dbCn = Nothing
            Return False
        End If
        dbCn.Close()
        dbCn = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Opens the selected database directly and accepts it only when Miscellaneous.VersionNum is
    ''' "10.00". A wrong version shows a message, and any exception returns False without one.
    ''' </summary>
    Private Function isValidDB() As Boolean
        Dim dbCN As OleDbConnection
        Dim connectionString As String
        Dim database As String
        If chkUseWinAuth.CheckState <> CheckState.Unchecked Then
            connectionString = "Provider=SQLOLEDB;Data Source=" & cmbServerName.Text.Trim() & ";Initial Catalog=" & cmbDatabaseName.Text.Trim() & ";Integrated Security = SSPI;"
        Else
            connectionString = "Provider=SQLOLEDB;Data Source=" & cmbServerName.Text.Trim() & ";Initial Catalog=" & cmbDatabaseName.Text.Trim() & ";User ID=" & txtUserID.Text.Trim() & ";Password=" & txtpassword.Text.Trim() & ";"
        End If
        Dim version As String
        database = cmbDatabaseName.Text.Trim()
        Try

            dbCN = New OleDbConnection(connectionString)
            dbCN.Open()
            Dim cmd As New OleDbCommand("SELECT Miscellaneous.VersionNum From Miscellaneous", dbCN)
            ' ExecuteScalar returns the first column of the first row, and Option Strict Off
            ' converts it to String implicitly.
            version = cmd.ExecuteScalar()
            cmd.Dispose()
            dbCN.Close()
            dbCN = Nothing
            If version = "10.00" Then
                Return True
            Else
                MessageBox.Show("Database indicates version number: " & version.Trim() & vbCrLf _
                        & "You need to convert your Database file to Ver 10.0. Please contact your Software vendor", "Unknown Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
        Catch ex As Exception
            If dbCN IsNot Nothing AndAlso dbCN.State = ConnectionState.Open Then
                dbCN.Close()
                dbCN = Nothing
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Clearing the flag makes the next dropdown query the server again, so the list follows the
    ''' server name.
    ''' </summary>
    Private Sub cmbServerName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbServerName.TextChanged
        populate = False
    End Sub
    Private Sub cmbDatabaseName_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatabaseName.DropDown
        If Not populate Then fp_populateDBNames()
    End Sub
    ''' <summary>
    ''' Runs the connectivity check and then the version check. Only when both pass does it save the
    ''' server, database and credentials in the form's fields, set _success and return True;
    ''' otherwise it returns the default False.
    ''' </summary>
    Private Function fp_openExistingSQLFile() As Boolean
        If Not ff_ValidateConnectivity() Then Exit Function
        If isValidDB() Then
            _success = True
            _serverName = cmbServerName.Text.Trim()
            _dataFileName = cmbDatabaseName.Text.Trim()
            _userName = txtUserID.Text.Trim()
            _passwd = txtpassword.Text.Trim()
            fp_openExistingSQLFile = True
            Exit Function
        Else
            fp_openExistingSQLFile = False
        End If
    End Function
    ''' <summary>
    ''' Allows backspace (8) and any single character IsNumeric accepts, such as digits; any other
    ''' key is swallowed with a beep.
    ''' </summary>
    Private Sub txtNotifyMinutes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNotifyMinutes.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If (KeyAscii <> 8) Then
            If Not (IsNumeric(Chr(KeyAscii))) Then
                KeyAscii = 0
                Beep()
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Every character except Tab (9) is swallowed, including backspace, so the name can only come
    ''' from the list.
    ''' </summary>
    Private Sub cmbDatabaseName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbDatabaseName.KeyPress
        ' Cancel all characters except Tab
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If (KeyAscii <> 9) Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Delete is not a KeyPress character, so it is marked handled here alongside the KeyPress
    ''' filter.
    ''' </summary>
    Private Sub cmbDatabaseName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbDatabaseName.KeyDown
        If e.KeyCode = Keys.Delete Then e.Handled = True
    End Sub
    ''' <summary>
    ''' An empty or "0" interval becomes 60 when focus leaves.
    ''' </summary>
    Private Sub txtNotifyMinutes_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNotifyMinutes.Leave
        If txtNotifyMinutes.Text = "" Or txtNotifyMinutes.Text = "0" Then
            txtNotifyMinutes.Text = "60"
        End If
    End Sub
    ''' <summary>
    ''' Sets the selection length from the current SelectionStart, which selects the whole text when
    ''' the caret is at 0.
    ''' </summary>
    Private Sub txtWeeklyGrace_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWeeklyGrace.Enter
        txtWeeklyGrace.SelectionLength = txtWeeklyGrace.Text.Length
    End Sub
    Private Sub txtWeeklyGrace_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWeeklyGrace.Leave
        ' With Option Strict Off the integer 0 is converted to the text "0", so the box is never
        ' left empty.
        If txtWeeklyGrace.Text = "" Then txtWeeklyGrace.Text = 0
    End Sub
    Private Sub txtDailyGrace_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDailyGrace.Enter
        txtDailyGrace.SelectionLength = txtDailyGrace.Text.Length
    End Sub
    ''' <summary>
    ''' Shared by the grace-period and daily-hours boxes. It allows digits, backspace and one
    ''' decimal separator character chosen by culture.
    ''' </summary>
    Private Sub txtDailyGrace_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDailyGrace.KeyPress, txtWeeklyGrace.KeyPress, txtSatHrs.KeyPress, txtFriHrs.KeyPress, txtThuHrs.KeyPress, txtWedHrs.KeyPress, txtTueHrs.KeyPress, txtMonHrs.KeyPress, txtSunHrs.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        If KeyAscii <> 8 Then
            If KeyAscii <> 8 Then
                ' Outside the Finnish culture "fi-FI", '.' (46) is the accepted separator and ','
                ' is rejected, even for other comma-decimal cultures.
                If Not (IsNumeric(Chr(KeyAscii)) Or KeyAscii = 46) And System.Globalization.CultureInfo.CurrentCulture.Name <> "fi-FI" Then
                    KeyAscii = 0
                    Beep()
                ElseIf Not (IsNumeric(Chr(KeyAscii)) Or KeyAscii = 44) And System.Globalization.CultureInfo.CurrentCulture.Name = "fi-FI" Then
                    KeyAscii = 0
                    Beep()
                End If
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtDailyGrace_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDailyGrace.Leave
        ' The integer 0 becomes the text "0" here too, matching the weekly grace box.
        If txtDailyGrace.Text = "" Then txtDailyGrace.Text = 0
    End Sub

#End Region

End Class
