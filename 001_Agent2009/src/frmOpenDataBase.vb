' Points the application at a SQL Server database by filling the server, database and login fields
' from saved settings and globals, then listing the server's catalogs that contain a BQSTable
' table when the database dropdown opens. OK builds an OLE DB connection string, checks the chosen
' database, and saves the choices to settings. State is shared through module-level globals such
' as gs_DataProvider, gs_ServerName, gs_InitialCatalog and gs_ConnectString. OK snapshots their
' earlier values and restores them when validation fails, and Cancel restores the connection
' string that OK saved. A separate handler switches to a file database chosen through a file
' dialog and reopens the login form.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars


Public Class frmOpenDataBase
    Private fi_formLoadCompleted As Short
    ''' <summary>
    ''' Holds the connection string that was in effect before OK rewrote gs_ConnectString. It stays
    ''' empty until OK runs, so Cancel leaves gs_ConnectString untouched in that case.
    ''' </summary>
    Private ls_TempString As String = ""
    Private Shared m_vb6FormDefInstance As frmOpenDataBase
    Private Shared m_InitializingDefInstance As Boolean

    ''' <summary>
    ''' Lazily creates one shared form and rebuilds it once the previous instance is disposed, for
    ''' example after Close on a form shown modelessly. m_InitializingDefInstance is True only while
    ''' the constructor runs.
    ''' </summary>
    Public Shared Property DefInstance() As frmOpenDataBase
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmOpenDataBase()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmOpenDataBase)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub frmOpenDataBase_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Dim ls_password As String
            gb_AgentLoad = True
            fi_formLoadCompleted = 0
            Me.txtServerName.Text = regDeclarations.gf_GetRegSetting("ServerName", "")
            If UCase(gs_DataProvider) = "SQL" Then
                Me.cmbDatabase.Text = regDeclarations.gf_GetRegSetting("Database", "")
            End If

            ' A saved State of "2" matches FormWindowState.Maximized. Saved geometry is restored
            ' in every other case, so a maximized form reopens maximized instead of at its old
            ' bounds.
            If regDeclarations.gf_GetRegSetting("AG100", Me.Name, "State", "0") <> "2" Then
                Me.Top = regDeclarations.gf_GetRegSetting("AG100", Me.Name, "Top", Me.Top)
                Me.Left = regDeclarations.gf_GetRegSetting("AG100", Me.Name, "Left", Me.Left)
                Me.Width = regDeclarations.gf_GetRegSetting("AG100", Me.Name, "Width", Me.Width)
                Me.Height = regDeclarations.gf_GetRegSetting("AG100", Me.Name, "Height", Me.Height)
                System.Windows.Forms.Application.DoEvents()
            Else
                Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
            End If
            If UCase(gs_DataProvider) = "SQL" Then
                ls_password = regDeclarations.gf_GetRegSetting("SQLsaPwd", "")
                ' The stored password is encrypted by DoEncrypt in cmdOk_Click. Appending "" turns
                ' a Nothing result into an empty string.
                ls_password = DoDecrypt(ls_password) & ""
                Me.txtSQLUserPwd.Text = ls_password
                Me.txtSQLUserID.Text = regDeclarations.gf_GetRegSetting("SQLsaID", "")
                Me.txtServerName.Text = gs_ServerName
                Me.cmbDatabase.Text = gs_InitialCatalog
                ' Adding the current catalog as an item lets the combo show it before the dropdown
                ' has ever been opened and filled.
                Me.cmbDatabase.Items.Add(gs_InitialCatalog)
                ' Globals win, and the registry key is only a fallback. With gs_InitialCatalog =
                ' "" and the key holding "ACCT", the combo shows "ACCT".
                If Me.cmbDatabase.Text = "" Then
                    Me.cmbDatabase.Text = regDeclarations.gf_GetfromReg("software\BRINOMEX\BQ100", "InitialCatalog")
                End If
                If Me.txtServerName.Text = "" Then
                    Me.txtServerName.Text = regDeclarations.gf_GetfromReg("software\BRINOMEX\BQ100", "DataSource")
                End If
                ' The setting stores a CheckState integer, written back by cmdOk_Click. The
                ' default "1" means Checked, so Windows authentication is on until saved
                ' otherwise.
                Me.chkUseWinAuth.CheckState = regDeclarations.gf_GetRegSetting("UseWinAuth", "1")
            End If

        Catch ex As Exception
            ' Both branches report the error the same way through gp_ExceptionHandler.
            If ex.Message = "Could not find file '" & gs_AgentDir & "'." Then
                gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)

            Else
                gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)

            End If
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Swaps in the JET provider before the file dialog and restores the previous provider and path
    ''' whenever the dialog returns nothing or the file fails gf_CheckValidDB. On success it logs
    ''' the current user off, saves the JET settings, closes this form and shows the login modally.
    ''' </summary>
    Private Sub cmdBQDatafile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim gs_currentdb As String
            Dim gs_currentdbtype As String
            Dim windir As String
            gs_currentdb = gs_DBDir
            gs_currentdbtype = gs_DataProvider
            windir = regDeclarations.AppPath

            gs_DataProvider = "JET"
            gs_DBDir = Trim(gf_OpenFile(1, windir, "Open BillQuick Agent Database"))
            If gs_DBDir = "" Then
                gs_DataProvider = gs_currentdbtype
                gs_DBDir = gs_currentdb
                Exit Sub
            End If
            If gf_CheckValidDB(gs_DBDir, False, "") Then

                ' The result is ignored, and the call is made for its side effect.
                If gf_UserLog(gs_TempUserID, "LOGOFF") Then
                End If
                frmLogin.chkremember.CheckState = CheckState.Unchecked
                regDeclarations.gp_WritetoReg("DataBase", gs_DBDir)
                regDeclarations.gp_WritetoReg("DataProvider", "JET")
                regDeclarations.gp_WritetoReg("CHKSQLSERVER", "0")
                regDeclarations.gp_WritetoReg("SERVERTYPE", "Standard")
                Me.Close()
                frmLogin.ShowDialog()

            Else
                gs_DataProvider = gs_currentdbtype
                gs_DBDir = gs_currentdb

                System.Windows.Forms.Application.DoEvents()
            End If
            ' This is reached after both the valid and invalid paths, but not after an empty
            ' dialog result, which exits early.
            gb_settings = True
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try

    End Sub

    ''' <summary>
    ''' Under On Error Resume Next a failed call falls through to the next line, so failure is
    ''' detected by checking VersionMajor rather than by catching an exception.
    ''' </summary>
    Private Sub cmbDatabase_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatabase.DropDown
        On Error Resume Next

        Dim ObjSQLServer As SQLDMO.SQLServer
        Dim i As Short
        Dim servername As String
        Dim ls_password As String
        Dim lr_Rs As DataTable
        Dim lr_RsCheck As DataTable
        Dim lo_Connection As OleDb.OleDbConnection
        Dim s As Integer
        Dim Tname As String
        Dim ServerDB As String

        servername = MyTrim(txtServerName.Text)
        'Reset it upon change
        gs_ServerName = servername
        ls_password = regDeclarations.gf_GetRegSetting("SQLsaPwd", "")
        If ls_password = "" Then
            If Me.chkUseWinAuth.CheckState = CheckState.Unchecked Then ls_password = "admin"
        Else
            ls_password = DoDecrypt(ls_password)
        End If

        If servername = "" Then
            MessageBox.Show("Server Name cannot be blank.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.txtServerName.Select()
            Exit Sub
        End If

        Cursor.Current = Cursors.WaitCursor
        ObjSQLServer = New SQLDMO.SQLServer

        ' SQL-DMO connects here only to learn the server version. The catalog list comes from the
        ' OLE DB connection further down.
        If chkUseWinAuth.Checked Then
            ObjSQLServer.LoginSecure = True
            ObjSQLServer.Connect(servername)

        Else

            ObjSQLServer.Connect(servername, "BillQuickSQL", ls_password)
        End If

        ' A VersionMajor of 0 is treated as no connection, so the guest login is tried once before
        ' giving up.
        s = ObjSQLServer.VersionMajor
        If s = 0 Then
            ObjSQLServer.Connect(servername, "BillQuickGuest", "Guest")
            s = ObjSQLServer.VersionMajor
        End If
        If s = 0 Then 'better try it with the default password
            MessageBox.Show("Unable to access SQL Server.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Cursor.Current = Cursors.Default
            ObjSQLServer.Close()
            ObjSQLServer = Nothing
            If cmbDatabase.Items.Count > 0 Then
                cmbDatabase.Items.Clear()
                cmbDatabase.Text = ""
            End If
            Exit Sub
        End If

        ' Version 7 or newer is required. A major version of 6 is rejected, while 8 passes.
        If s < 7 Then
            Cursor.Current = Cursors.Default
            ObjSQLServer.Close()
            ObjSQLServer = Nothing
            MessageBox.Show("You need SQL version 7.0 or better.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If cmbDatabase.Items.Count > 0 Then
                cmbDatabase.Items.Clear()
                cmbDatabase.Text = ""
            End If
            Exit Sub
        End If

        lo_Connection = New OleDb.OleDbConnection

        On Error Resume Next
        With lo_Connection
            If chkUseWinAuth.Checked Then
                ' The empty Initial Catalog keeps the connection at server level. It uses the user
                ' ID and password boxes, not ls_password.
                .ConnectionString = "Provider=SQLOLEDB;Data Source=" & txtServerName.Text.Trim & ";Initial Catalog=;Integrated Security = SSPI;"
            Else
                .ConnectionString = "Provider=SQLOLEDB;Data Source=" & txtServerName.Text.Trim & ";Initial Catalog=;User ID=" & txtSQLUserID.Text.Trim & ";Password=" & txtSQLUserPwd.Text.Trim & ";"
            End If
            .Open()
        End With

        ' A Nothing restriction returns every catalog on the server.
        lr_Rs = lo_Connection.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Catalogs, New Object() {Nothing})
        cmbDatabase.Items.Clear()
        For i = 0 To lr_Rs.Rows.Count - 1
            ServerDB = lr_Rs.Rows(i).Item("CATALOG_NAME").ToString
            ServerDB = ServerDB.ToUpper
            ' Mid from Length-2 yields the last three characters. For example, "CLIENTARK" (length
            ' 9) gives Mid(s, 7) = "ARK" and is skipped, and named system and sample databases are
            ' skipped too.
            If Mid(ServerDB, ServerDB.Length - 2) <> "ARK" And ServerDB <> "MASTER" And ServerDB <> "MSDB" And ServerDB <> "MODEL" And ServerDB <> "PUBS" And ServerDB <> "NORTHWIND" Then
                ' Restricting to catalog ServerDB and table name BQSTable means a catalog is
                ' listed only when it contains that table. The name is added in its original
                ' casing.
                lr_RsCheck = lo_Connection.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {ServerDB, Nothing, "BQSTable", Nothing})
                If lr_RsCheck.Rows.Count > 0 Then
                    cmbDatabase.Items.Add(lr_Rs.Rows(i).Item("CATALOG_NAME").ToString)
                End If
                lr_RsCheck = Nothing
            End If
        Next
        lr_Rs = Nothing
        lo_Connection.Close()
        lo_Connection = Nothing

        Cursor.Current = Cursors.Default

        Exit Sub
' Maps specific error numbers to the messages shown.
MyErr:
        If Err.Number = -2147165949 Then
            MessageBox.Show("You must upgrade your SQL Enterprise Manager and SQL-DMO (SQLOLE)." & vbCrLf & " to SQL Server 2000 (SQLDMO) to connect to this server.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        If Err.Number = -2147221504 Then
            MessageBox.Show("BillQuick Agent can not find the specified SQL server!" & vbCrLf & "Please enter a valid server name and try again.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        If Err.Number = -2147203048 Then
            MessageBox.Show("SQL Server Login failed for user '" & Tname & "'. Incorrect UserID or Password.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        If Err.Number = -2147220588 Then
            Resume Next
        End If
    End Sub

    ''' <summary>
    ''' With Windows authentication the user ID and password are not used in the connection string,
    ''' so the boxes are locked.
    ''' </summary>
    Private Sub chkUseWinAuth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseWinAuth.CheckedChanged

        If chkUseWinAuth.Checked Then
            Me.txtSQLUserID.ReadOnly = True
            Me.txtSQLUserPwd.ReadOnly = True
        Else
            Me.txtSQLUserID.ReadOnly = False
            Me.txtSQLUserPwd.ReadOnly = False
        End If

    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim OpenData As Boolean
        Dim oldProvider, OldServerName, OldInitalCatlog, OldUser As String
        Dim ls_DefaultDatabase As String

        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Snapshot for rollback. A JET setup keeps gs_DBName as the old catalog and also saves
            ' the user ID.
            oldProvider = gs_DataProvider
            OldServerName = gs_ServerName

            If gs_DataProvider <> "JET" Then
                OldInitalCatlog = gs_InitialCatalog
            Else
                OldInitalCatlog = gs_DBName
                OldUser = gs_DBUserid
            End If

            ' The globals are switched to the new SQL values before validation, since
            ' gf_CheckVersion4SQL works from them.
            gs_DataProvider = "SQL"
            gs_ServerName = Trim(Me.txtServerName.Text)
            gs_InitialCatalog = Trim(Me.cmbDatabase.Text)
            gs_DBUserid = Me.txtSQLUserID.Text.Trim
            ' Saved so Cancel can put back the previous connection string.
            ls_TempString = gs_ConnectString

            ' For example, server "SRV1" and database "ACCT" give "Provider=SQLOLEDB;Data
            ' Source=SRV1;Initial Catalog=ACCT;Integrated Security = SSPI;".
            If chkUseWinAuth.Checked Then
                gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & gs_InitialCatalog & ";Integrated Security = SSPI;"
            Else
                gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & gs_InitialCatalog & ";User ID=" & txtSQLUserID.Text.Trim & ";Password=" & txtSQLUserPwd.Text.Trim
            End If

            ls_DefaultDatabase = MyTrim(Me.cmbDatabase.Text)
            ' An empty database name rolls back all four snapshotted globals, while
            ' gs_ConnectString keeps the new value.
            If ls_DefaultDatabase = "" Then
                MessageBox.Show("Select the BillQuick Database File.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information) 'Select Database
                Me.Cursor = Cursors.Default
                gs_DataProvider = oldProvider
                gs_ServerName = OldServerName
                gs_InitialCatalog = OldInitalCatlog
                gs_DBUserid = OldUser
                Exit Sub
            End If

            gs_DBpwd = txtSQLUserPwd.Text.Trim
            ' "admin" is substituted only when the box is empty and Windows authentication is
            ' checked.
            If gs_DBpwd = "" Then
                If Me.chkUseWinAuth.CheckState = CheckState.Checked Then
                    gs_DBpwd = "admin"
                End If
            Else
                gs_DBpwd = gs_DBpwd
            End If

            OpenData = gf_CheckVersion4SQL(ls_DefaultDatabase, gs_ConnectString, gs_DBpwd)

            ' On failure from a JET setup only the provider is reverted, so gs_ServerName and
            ' gs_InitialCatalog keep the new values.
            If OpenData = False Then
                MessageBox.Show("The BillQuick Database file could not be loaded!" & vbCrLf & "If the SQL Server is running, then the database file" & vbCrLf & "may be of incorrect version or corrupted.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Cursor = Cursors.Default

                If oldProvider <> "JET" Then
                    gs_DataProvider = oldProvider
                    gs_ServerName = OldServerName
                    gs_InitialCatalog = OldInitalCatlog
                Else
                    gs_DataProvider = oldProvider
                End If

                gb_restart = False
                Exit Sub
            End If

            ' Settings are written only after validation succeeds. The password is stored through
            ' DoEncrypt, which the Load handler reverses with DoDecrypt.
            Call regDeclarations.gp_WritetoReg("SERVERNAME", Me.txtServerName.Text.Trim)
            Call regDeclarations.gp_WritetoReg("CHKSQLSERVER", "1")
            Call regDeclarations.gp_WritetoReg("DataProvider", "SQL")
            Call regDeclarations.gp_WritetoReg("UseWinAuth", Me.chkUseWinAuth.CheckState)
            Call regDeclarations.gp_WritetoReg("Database", Me.cmbDatabase.Text.Trim)
            Call regDeclarations.gp_WritetoReg("SQLsaID", Me.txtSQLUserID.Text.Trim)
            Call regDeclarations.gp_WritetoReg("SQLsaPwd", DoEncrypt(Me.txtSQLUserPwd.Text.Trim))
            Me.Cursor = Cursors.Default

            ' Reports reuse the validated string, and gb_restart and gi_ReturnStatus signal
            ' success to the caller after Close.
            ls_ConnectStringForReports = gs_ConnectString
            gbSQLConnectStatusDispalyed = False
            Me.Cursor = Cursors.Default
            gb_restart = True
            gi_ReturnStatus = True
            Me.Close()

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the connection string saved by OK and then clears the saved value, so a second
    ''' Cancel changes nothing.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object,
                                ByVal e As System.EventArgs) Handles cmdCancel.Click

        If ls_TempString <> "" Then gs_ConnectString = ls_TempString
        ls_TempString = Nothing
        Me.Close()
    End Sub
End Class
