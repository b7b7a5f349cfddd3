Option Strict Off
Option Explicit On
Imports System.IO
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports ADOX
Imports ADODB
Module mdlMain
    Public gb_Logindialogshown As Boolean = False
    Public gb_ClickedFromLoginMenu As Boolean = False
    ''' <summary>
    ''' Folder for network-shared updates. main reads it from the registry only when the folder
    ''' option is on. When it is non-empty, gp_GetUpdates reads Agent2009Updates.txt and
    ''' AgentUpdate.exe from it and gf_GetWebDoc writes the downloaded installer there. An empty
    ''' value sends everything through the web and the program folder.
    ''' </summary>
    Public gs_AutoUpdateFolder As String
    ''' <summary>
    ''' Polled by the download loop in gf_GetWebDoc after every chunk. That loop sets it False
    ''' before starting and again as soon as it sees True, so a cancel left over from an earlier
    ''' download cannot stop the next one.
    ''' </summary>
    Public gb_CancelPressed As Boolean
    Public gb_AfterLoad As Boolean = True
    Public gb_RunAt As Boolean = False
    Public gb_DBChanged As Boolean = False
    Public gb_UserAssigned As Boolean = False
    Public gs_NewRptSch As Boolean = False
    Public fi_formLoadCompleted As Short
    ''' <summary>
    ''' Shared background colour, given its value in main before the start-up form is created.
    ''' </summary>
    Public gc_formColor As System.Drawing.Color
    ''' <summary>
    ''' Returns True when another copy of this program appears to be running. On the Win32Windows
    ''' platform with minor version 0, 10 or 90, only the count of processes sharing this process
    ''' name decides. In a terminal server session the answer is always False, so a copy in another
    ''' session never blocks startup. Otherwise the Mono copies found by gf_MonoInstances are added
    ''' to the name count. Any exception leaves the function with its default False, so startup
    ''' continues.
    ''' </summary>
    Public Function PrevInstance() As Boolean
        Try

            If Environment.OSVersion.Platform = PlatformID.Win32Windows Then
                Select Case Environment.OSVersion.Version.Minor
                    Case 0, 10, 90
                        If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
                            PrevInstance = True
                            Exit Function
                        Else
                            PrevInstance = False
                            Exit Function
                        End If
                End Select
            End If
            If SystemInformation.TerminalServerSession Then
                PrevInstance = False
                Exit Function
            End If
            ' The count includes this process, so the test is for more than one. This process plus
            ' one matching Mono process gives 1 + 1 = 2 and blocks startup, while 1 + 0 = 1 lets
            ' it continue.
            If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length + gf_MonoInstances() > 1 Then
                PrevInstance = True
                Exit Function
            Else
                PrevInstance = False
                Exit Function
            End If

        Catch ex As Exception

        End Try

    End Function
    ' Under Mono another copy shows as a "mono" process: count those whose command line names this program.
    Private Function gf_MonoInstances() As Integer
        ' Every process except this one whose name starts with mono is checked by reading its
        ' /proc command line, and the result accumulates in the function name from 0. A process
        ' whose /proc entry cannot be read, or that exits during the loop, throws inside the Try
        ' and is simply not counted, so where /proc is absent the count stays 0.
        For Each p As Process In Process.GetProcesses()
            Try
                If p.Id <> Process.GetCurrentProcess.Id AndAlso p.ProcessName.StartsWith("mono") AndAlso File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(Path.GetFileName(Application.ExecutablePath)) Then gf_MonoInstances += 1
            Catch ex As Exception
            End Try
        Next
    End Function
    <STAThread()> _
    Public Sub main()
        Application.EnableVisualStyles()
        Try
            Dim ls_criteria As String
            Dim ls_dummy As String
            Dim ls_ReturnVal As String
            Dim objfrmstartUp As FrmStartUp
            Dim li_MaxLength As Short
            Dim lb_RetStatus As Boolean
            Dim SQL As String
            Dim DsTemp As DataSet
            Dim Cmd As OleDbCommand
            Dim DaTemp As OleDbDataAdapter
            Dim Cb As OleDbCommandBuilder

            Cursor.Current = Cursors.WaitCursor
            ' Checked before the styles, registry or databases are touched, so a second copy exits
            ' after the warning without side effects.
            If PrevInstance Then
                MessageBox.Show("Instance of BillQuick Agent is already running", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            AppPath = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
            ' Loads the application style file from the program folder; AppPath has to be set on
            ' the line above for this path to resolve.
            Infragistics.Win.AppStyling.StyleManager.Load(AppPath + "\BQPear.isl")
            gc_formColor = System.Drawing.Color.Ivory

            ' The registry copy of this executable's path is rewritten whenever it differs from
            ' the running location, so moving the program folder updates it on the next start.
            ls_dummy = gf_GetDBfromReg(".Default\Software\BRINOMEX\AG100", "AgentPath")
            If ls_dummy <> AppPath + "\Agent2009.exe" Then
                gp_SetDBtoRegistry(AppPath & "\Agent2009.exe", "AgentPath")
            End If

            ' Right and Bottom of the primary screen act as its width and height here. A 1024 x
            ' 768 screen passes, and 800 x 600 also passes because each test is strictly
            ' less-than. A smaller screen ends startup before any database work.
            If Screen.PrimaryScreen.Bounds.Right < 800 Or Screen.PrimaryScreen.Bounds.Bottom < 600 Then
                MessageBox.Show("Agent 2009 needs minimum 800 x 600 resolution to run.")
                Exit Sub
            End If

            AppPath = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
            gsHelpFilePath = AppPath + "\Agent10.chm"

            'Setting up for the start of the application then status will be settings
            gs_ProgfilesCommonPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)
            ' Start-up defaults: security off, empty connection strings and the Jet provider. The
            ' registry reads below replace gs_DataProvider when a SQL Server database is
            ' configured. gs_DBAPpwd stays the agent database password throughout.
            gs_SecurityOn = "False"
            gs_ConnectString = ""
            ls_ConnectStringForReports = ""
            gs_DataProvider = "JET"
            gs_DBpwd = "YOUR_DB_PASSWORD"
            gs_DBAPpwd = "admin"
            ' When the agent database path is already registered, ConAG gets its connection string
            ' ahead of the optional start-up wizard. ADO.NET refuses to change the connection
            ' string of an open connection, hence the Close first.
            gs_AgentDir = Trim(gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG100\", "AgentDatabase"))
            If gs_AgentDir <> "" Then
                If ConAG.State <> ConnectionState.Closed Then
                    ConAG.Close()
                End If
                ConAG.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
            End If
            ' The start-up wizard runs only while Load_Wizard is 0, which is also the default when
            ' the value is missing. Application.Run blocks until that form closes, so everything
            ' below waits for it.
            If gf_GetRegSetting("Load_Wizard", "0") = "0" Then
                objfrmstartUp = New FrmStartUp
                Application.Run(objfrmstartUp)
                objfrmstartUp.Close()
            End If
            If gb_AgentLoad = True Then
                frmAgent.DefInstance.Close()
            End If
            ' Only the normal start (gb_settings = 0) shows the topmost splash. The later Refresh
            ' and progress calls on objSplash still run in the other mode.
            If gb_settings = 0 Then
                objSplash.TopMost = True
                objSplash.Show()
                objSplash.Refresh()
                objSplash.pbar.Value = 10
            End If
            ls_ReturnVal = ""
            ' Checking for sql server
            ls_ReturnVal = gf_GetRegSetting("CHKSQLSERVER", "")
            ' CHKSQLSERVER = 1 means the main database is on SQL Server. In that case the Database
            ' value is a catalog name, so it also becomes gs_InitialCatalog, and the server and
            ' user come from the same settings. Any other value treats Database as a Jet file
            ' path.
            If ls_ReturnVal = "1" Then
                gs_DBDir = gf_GetRegSetting("Database", "")
                gs_InitialCatalog = gs_DBDir
                gs_ServerName = gf_GetRegSetting("SERVERNAME", "")
                gs_DBUserid = gf_GetRegSetting("SQLsaID", "")
                gs_DataProvider = "SQL"
            Else
                gs_DBDir = gf_GetRegSetting("Database", "")
                gs_DataProvider = "JET"
            End If
            objSplash.Refresh()
            objSplash.pbar.Value = 20

            ' With no Database setting, the values are read from a second registry location
            ' through gf_GetfromReg. A DataProvider of SQL, compared case-insensitively, reads the
            ' server, catalog and user, plus a stored password that DoDecrypt turns back into
            ' plain text. Anything else, including an empty value, builds a Jet string with
            ' gs_DBpwd.
            If gs_DBDir = "" Then
                gs_DBDir = Trim(gf_GetfromReg("Software\BRINOMEX\BQ100\", "Database"))
                gs_DataProvider = Trim(gf_GetfromReg("software\BRINOMEX\BQ100", "DataProvider"))
                Select Case UCase(gs_DataProvider)
                    Case "SQL"
                        gs_ServerName = gf_GetfromReg("software\BRINOMEX\BQ100", "DataSource")
                        gs_InitialCatalog = gf_GetfromReg("software\BRINOMEX\BQ100", "InitialCatalog")
                        gs_DBDir = gs_InitialCatalog
                        gs_DBUserid = gf_GetfromReg("Software\BRINOMEX\BQ100", "SQLsaID")
                        gs_DBPassword = gf_GetfromReg("software\BRINOMEX\BQ100", "SQLsaPwd")
                        gs_DBPassword = DoDecrypt(gs_DBPassword)
                        ' UseWinAuth selects the SQL login only when it is exactly 0. A missing
                        ' value comes back as an empty string, which is not 0, so integrated
                        ' security is the default.
                        If gf_GetRegSetting("UseWinAuth", "") <> "0" Then
                            gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & _
                            gs_InitialCatalog + ";Integrated Security = SSPI;"
                        Else
                            gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & _
                            gs_InitialCatalog + ";User ID=" & gs_DBUserid & ";Password=" & _
                            gs_DBPassword
                        End If
                    Case Else
                        gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                                       gs_DBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd
                End Select
            End If

            objSplash.Refresh()
            objSplash.pbar.Value = 30

            ' Still no database: Yes lets the user pick one, and No ends the program. For SQL, the
            ' dialog leaves its result in gi_ReturnStatus and gs_InitialCatalog. For Jet,
            ' gf_OpenFile returns a path, and an empty path means the user cancelled. The choice
            ' is written to the registry only after gf_CheckValidDB accepts it, so a rejected pick
            ' is never remembered.
            If gs_DBDir = "" Then
                ls_dummy = "BillQuick database not found. Click Yes to" & vbNewLine & _
                            "locate the database or No to exit BillQuick Agent."
                If MessageBox.Show(ls_dummy, "Locate Existing BillQuick Database?", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    Select Case UCase(gs_DataProvider)
                        Case "SQL"
                            frmOpenDataBase.DefInstance.ShowDialog()
                            If gi_ReturnStatus = True Then
                                gs_DBDir = gs_InitialCatalog
                                If gf_CheckValidDB(gs_DBDir) = False Then
                                    End
                                Else
                                    gp_WritetoReg("DataBase", gs_DBDir)
                                    gp_WritetoReg("DataProvider", gs_DataProvider)
                                End If
                            Else
                                End
                            End If
                        Case Else
                            Dim li_Criteria As Integer
                            li_Criteria = 1
                            gs_DBDir = Trim(gf_OpenFile(li_Criteria, _
                                                        , "Open BillQuick Agent Database"))
                            If gs_DBDir = "" Then
                                End
                            End If
                            If gf_CheckValidDB(gs_DBDir) = False Then
                                End
                            Else
                                gp_WritetoReg("DataBase", gs_DBDir)
                                gp_WritetoReg("DataProvider", gs_DataProvider)
                            End If
                    End Select
                Else
                    End
                End If
            ElseIf gf_CheckValidDB(gs_DBDir) = False Then
                ' A stored database that fails validation is cleared from the registry before
                ' ending. The next start then goes down the locate-or-exit path above instead of
                ' failing the same way.
                MessageBox.Show("The database could not be loaded. " _
                        & "BillQuick Agent will be terminated!", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
                gp_WritetoReg("DataBase", "")
                End
            End If

            objSplash.Refresh()
            objSplash.pbar.Value = 70
            ' Agent database lookup order: first the registered path. Next, a path from the older
            ' AG90 settings, converted by ConvertAgentDBTo2009; it receives gs_AgentDir ByRef and
            ' either points it at the converted copy or leaves it empty on failure. Last, an
            ' Agent.mdb beside the executable. Whichever is found is written back to the registry.
            gs_AgentDir = Trim(gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG100\", "AgentDatabase"))
            If gs_AgentDir = "" Then
                gs_AgentDir = Trim(gf_GetfromReg("Software\BRINOMEX\AG90\", "AgentDatabase"))
                If gs_AgentDir <> "" Then
                    If ConvertAgentDBTo2009(gs_AgentDir) = False Then gs_AgentDir = ""
                End If
                If gs_AgentDir <> "" Then
                    gp_WritetoReg("AgentDatabase", gs_AgentDir)
                ElseIf File.Exists(AppPath & "\Agent.mdb") Then
                    gs_AgentDir = AppPath & "\Agent.mdb"
                    gp_WritetoReg("AgentDatabase", gs_AgentDir)
                End If
            End If
            ' No agent database anywhere: Yes creates one and seeds it through gp_SaveData with a
            ' default Agent row, and No lets the user browse with criteria 2. Cancelling either
            ' path ends the program.
            If gs_AgentDir = "" Then
                ls_criteria = "BillQuick Agent database not found. " _
                                        & "Click Yes to create a new " & vbCrLf & _
                                        "database or click No to locate an existing database." & vbCrLf
                If MessageBox.Show(ls_criteria, "Locate BillQuick Agent database?", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    If gf_CreateNewFile() = False Then
                        End
                    Else
                        gp_SaveData()
                    End If
                Else
                    Dim li_Criteria As Integer
                    li_Criteria = 2
                    gs_AgentDir = Trim(gf_OpenFile(li_Criteria, _
                                                , "Open BillQuick Agent Database"))
                    If gs_AgentDir <> "" Then
                        gp_WritetoReg("AgentDatabase", gs_AgentDir)
                    Else
                        End
                    End If
                End If
            End If

            objSplash.Refresh()
            objSplash.pbar.Value = 80

            ' The main connection string is rebuilt here now that the provider is settled. The
            ' SQL-login branch writes a fixed account into the string rather than the user ID read
            ' from the registry. ls_ConnectStringForReports starts as a copy of the result.
            If UCase(gs_DataProvider) = "SQL" Then
                If gf_GetRegSetting("UseWinAuth", "") <> "0" Then
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & _
                    gs_InitialCatalog + ";Integrated Security = SSPI;"
                Else
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & _
                    gs_InitialCatalog + ";User ID=" & "BillQuickSQL" & ";Password=" & _
                    "YOUR_DB_PASSWORD"
                End If
            Else
                gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                                    gs_DBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd
            End If
            ls_ConnectStringForReports = gs_ConnectString

            ' The agent database always uses Jet with gs_DBAPpwd, whatever provider the main
            ' database uses.
            gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                                              gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd

            ' CheckAgentDB reports most failures itself, so startup just stops here without a
            ' further prompt. It also always leaves ConAG closed.
            lb_RetStatus = CheckAgentDB(gs_ConnectAgent)
            If lb_RetStatus = False Then
                Exit Sub
            End If

            objSplash.Refresh()
            objSplash.pbar.Value = 90

            ' One-time schema step for the agent Report table, gated on the registry Version
            ' value. Version is written as 5.1 only after the ALTERs succeed. A failure in between
            ' reaches the outer Catch and ends the program, so the step runs again on the next
            ' start.
            If Trim(gf_GetRegSetting("Version", "")) <> "5.1" Then
                Cmd = New OleDbCommand
                If ConAG.State = ConnectionState.Open Then
                    ConAG.Close()
                End If
                With ConAG
                    .ConnectionString = gs_ConnectAgent
                    .Open()
                End With
                DsTemp = New DataSet
                SQL = "SELECT DBName FROM Report;"
                DaTemp = New OleDbDataAdapter(SQL, ConAG)
                Cb = New OleDbCommandBuilder(DaTemp)
                Try
                    ' Fill plus FillSchema load the column metadata so DBName's MaxLength can be
                    ' read. If the SELECT itself fails, the Catch below marks the table as needing
                    ' the new columns.
                    DaTemp.Fill(DsTemp, "Report")
                    DaTemp.FillSchema(DsTemp, SchemaType.Source, "Report")
                    DaTemp.MissingSchemaAction = MissingSchemaAction.AddWithKey
                    li_MaxLength = DsTemp.Tables("Report").Columns("DBName").MaxLength
                Catch ex As OleDbException
                    ' A Report table older than DBName: the ALTERs below add the columns.
                    li_MaxLength = -1
                End Try
                DaTemp.Dispose()
                DaTemp = Nothing
                DsTemp.Dispose()
                DsTemp = Nothing
                ' The three columns are added together and only in the -1 case; when DBName
                ' already exists, none of them is added.
                If li_MaxLength = -1 Then
                    With Cmd
                        .Connection = ConAG
                        .CommandType = CommandType.Text
                        .CommandText = "ALTER TABLE Report ADD DBName VARCHAR(195) NULL;"
                        .ExecuteNonQuery()
                    End With
                    With Cmd
                        .Connection = ConAG
                        .CommandType = CommandType.Text
                        .CommandText = "ALTER TABLE Report ADD ISBQDB SMALLINT NULL;"
                        .ExecuteNonQuery()
                    End With
                    With Cmd
                        .Connection = ConAG
                        .CommandType = CommandType.Text
                        .CommandText = "ALTER TABLE Report ADD DBPwd VARCHAR(95) NULL;"
                        .ExecuteNonQuery()
                    End With
                End If
                Cmd.Dispose()
                Cmd = Nothing
                ConAG.Close()
                gp_WritetoReg("Version", "5.1")
            End If
            objSplash.Refresh()
            objSplash.pbar.Value = 95

            objSplash.pbar.Value = 100
            objSplash.Close()

            'Code added: Dev Task # 59418, Version # V9.0
            'Description: To check for updates automatically at the beginning.

            If gf_GetRegSetting("AG100", "GENERAL", "Auto_Update", "0") = "1" Then
                ' chkAutoUpdateLoc is compared with the number 1, and with Option Strict Off the
                ' stored text 1 converts and matches. Only then does UPDATE_FOLDER become
                ' gs_AutoUpdateFolder; otherwise the empty folder makes gp_GetUpdates use the web.
                If gf_GetRegSetting("AG100", "GENERAL", "chkAutoUpdateLoc", "0") = 1 Then
                    gs_AutoUpdateFolder = gf_GetRegSetting("AG100", "GENERAL", "UPDATE_FOLDER", "")
                Else
                    gs_AutoUpdateFolder = ""
                End If
                ' With MessageOnly = True, gp_GetUpdates at most shows the update form. It never
                ' downloads and never reports that the version is current.
                gp_GetUpdates(True)
            End If
            'End of code insert #59418

            If gb_settings = 0 Then
                ' In the normal start, Application.Run blocks until the main form closes. In the
                ' other mode the form is closed and its Load handler is called directly, with no
                ' message loop.
                Application.Run(frmAgent.DefInstance)
            Else
                frmAgent.DefInstance.Close()
                frmAgent.DefInstance.frmAgent_Load(frmAgent.DefInstance, New System.EventArgs())
            End If
            ' Checked after the main form has closed. RunUpdate = 1 is set after a completed
            ' download. Yes starts AgentUpdate.exe from the program folder and resets the flag,
            ' while No leaves it at 1 so the question comes back at the next exit.
            If gf_GetRegSetting("AG100", "GENERAL", "RunUpdate", "0") = "1" Then
                If MessageBox.Show("Would you like to install the recently downloaded update?", "Agent Update", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Call Shell(AppPath & "\AgentUpdate.exe", AppWinStyle.MinimizedFocus)
                    gf_SaveRegSetting("AG100", "GENERAL", "RunUpdate", "0")
                End If
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "Application Error!", True)
            End
        End Try

    End Sub
    ''' <summary>
    ''' Validates a main database and leaves the matching connection string in a global:
    ''' ls_ConnectStringForReports when ForReportOnly, gs_ConnectString otherwise. An empty path
    ''' returns False at once; other paths are trimmed into the shared ls_TempDBDir. The version
    ''' checks return Short, and CBool maps their -1 (True stored in a Short) to True and 0 to
    ''' False.
    ''' </summary>
    Function gf_CheckValidDB(ByVal ls_DBDir As String, Optional ByVal ForReportOnly As Boolean = False, Optional ByVal ls_DBPwd As String = "") As Boolean
        Dim ls_PWD As String
        Dim li_msgout As Short
        objSplash.Refresh()
        objSplash.pbar.Value = 42
        gf_CheckValidDB = False
        If ls_DBDir = "" Then
            Exit Function
        End If
        ls_TempDBDir = MyTrim(ls_DBDir)
        ' Report-only checks connect with the password the caller passes and make gf_checkversion4
        ' suppress its warning boxes. No registry value is written on this branch.
        If ForReportOnly Then

            ls_ConnectStringForReports = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_TempDBDir & _
                                ";Jet OLEDB:Database Password=" & ls_DBPwd
            gf_CheckValidDB = CBool(gf_checkversion4(ls_TempDBDir, ls_ConnectStringForReports, ForReportOnly, ls_DBPwd))
        Else
            If UCase(gs_DataProvider) = "SQL" Then
                ' The stored SQL password is decrypted when present; otherwise a fixed fallback is
                ' used. gs_DBPassword receives it, while the SQL-login connection string below
                ' carries a fixed account instead.
                ls_PWD = gf_GetRegSetting("SQLsaPwd", "")
                If ls_PWD = "" Then
                    ls_PWD = "YOUR_DB_PASSWORD"
                Else
                    ls_PWD = DoDecrypt(ls_PWD)
                End If
                gs_DBPassword = ls_PWD
                ' Check Version of the file
                If gf_GetRegSetting("UseWinAuth", "") <> "0" Then
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & _
                       gs_InitialCatalog + ";Integrated Security = SSPI;"
                Else
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & _
                       gs_InitialCatalog + ";User ID=" & "BillQuickSQL" & ";Password=" & _
                         "YOUR_DB_PASSWORD"
                End If
                ' The splash was made topmost in main, so it is hidden while gf_CheckVersion4SQL
                ' may show its status form, message boxes and password prompts. It is shown again
                ' afterwards.
                If gb_settings = 0 Then
                    objSplash.Visible = False
                End If
                gf_CheckValidDB = CBool(gf_CheckVersion4SQL(ls_TempDBDir, gs_ConnectString, gs_DBpwd))
                If gb_settings = 0 Then
                    objSplash.Visible = True
                End If
                If gf_CheckValidDB = False Then
                    MessageBox.Show("The BillQuick Database file could not be loaded!" & vbNewLine & _
                                            "If the SQL Server is running, then the database file" & vbNewLine & _
                                            "may be of incorrect version or corrupted.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' gi_ReturnStatus, left by the SQL database dialog, decides the recovery. True
                    ' retries once with gs_InitialCatalog and stores it. Otherwise CHKSQLSERVER is
                    ' written as 0 through both the three-argument and two-argument calls, so the
                    ' next start reads the main database as Jet.
                    If gi_ReturnStatus = True Then
                        gs_DBDir = gs_InitialCatalog
                        gp_WritetoReg("DataBase", gs_DBDir)
                        gf_CheckValidDB = CBool(gf_CheckVersion4SQL(gs_DBDir, gs_ConnectString, gs_DBpwd))
                    Else
                        gf_CheckValidDB = False
                        Dim ls_SQLKey, ls_chksqlval, ls_chkuseWin As String
                        ls_chksqlval = "software\BRINOMEX\AG100"
                        ls_chkuseWin = "CHKSQLSERVER"
                        ls_SQLKey = "0"
                        gp_WritetoReg(ls_chksqlval, ls_chkuseWin, ls_SQLKey)
                        gp_WritetoReg("CHKSQLSERVER", "0")
                    End If
                End If


                objSplash.Refresh()
                objSplash.pbar.Value = 45
            Else
                objSplash.Refresh()
                objSplash.pbar.Value = 50

                ' Jet path: gf_GetPwd supplies the password for this file. ff_CheckPassword may
                ' then ask the user and replace both the password and gs_ConnectString, and only
                ' after that is the version read.
                gs_DBpwd = gf_GetPwd(ls_DBDir)
                gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                            ls_TempDBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd
                ff_CheckPassword(ls_TempDBDir)

                gf_CheckValidDB = CBool(gf_checkversion4(ls_TempDBDir, gs_ConnectString, ForReportOnly, gs_DBpwd))
                ' A file that fails the check gets one chance to pick another file (criteria 1).
                ' Its password is fetched the same way, and the new path is saved to the registry
                ' before it is validated. An empty pick returns False.
                If gf_CheckValidDB = False Then
                    li_msgout = 1
                    ls_PWD = ""
                    gs_DBDir = Trim(gf_OpenFile(li_msgout, ls_PWD, "Open BillQuick Agent Database"))
                    If gs_DBDir = "" Then
                        gf_CheckValidDB = False
                    Else
                        gs_DBpwd = gf_GetPwd(gs_DBDir)
                        ff_CheckPassword(ls_TempDBDir)

                        gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                             gs_DBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd
                        gp_WritetoReg("Database", gs_DBDir & "")
                        gf_CheckValidDB = CBool(gf_checkversion4(gs_DBDir, gs_ConnectString, ForReportOnly, gs_DBpwd))
                    End If
                    objSplash.Refresh()
                    objSplash.pbar.Value = 55
                End If
            End If
            objSplash.Refresh()
            objSplash.pbar.Value = 60

        End If

    End Function
    ''' <summary>
    ''' Test-opens gs_ConnectString and, when that fails with error 5, asks for the database
    ''' password again. The success path also falls through the BadPassWord label, where Err.Number
    ''' is 0 and only the close runs. The new password is stored encrypted in a .PWD file next to
    ''' the database, in the registry under two names, and in a rebuilt gs_ConnectString.
    ''' filetocheck is only read, although it is passed ByRef.
    ''' </summary>
    Function ff_CheckPassword(ByRef filetocheck As String)
        Dim ls_PWD As String
        Dim ConDummy As New OleDbConnection

        On Error GoTo BadPassWord
        With ConDummy
            .ConnectionString = gs_ConnectString
            .Open()
        End With
        ConDummy.Close()
BadPassWord:
        If ConDummy.State <> ConnectionState.Closed Then
            ConDummy.Close()
        End If
        If Err.Number = 5 Then
            'Ask for the database password again and store it in the .pwd file and the registry
            If Not File.Exists(gs_DBDir) Then
                Exit Function
            End If
            ' The .PWD path replaces the last three characters of the name, so D:\data\Co.mdb
            ' becomes D:\data\Co.PWD. The global gs_DBDir must exist as a file before anything is
            ' prompted or written.
            Dim ls_pwdFile As String = Left(filetocheck, Len(filetocheck) - 3) & "PWD"
            Dim objfrmpwd As New frmPrompt()

            objfrmpwd.TopMost = True
            objfrmpwd.Text = "Invalid Password!"
            objfrmpwd.Label1.Text = "Please retype your database password:"
            objfrmpwd.ShowDialog()

            gs_DBpwd = objfrmpwd.TextBox1.Text.Trim()
            objfrmpwd.Dispose()
            ' An empty result from DoEncrypt stops here with nothing written. Otherwise the .PWD
            ' file is overwritten with the encrypted text, in the system default encoding.
            ls_PWD = DoEncrypt(gs_DBpwd)
            If ls_PWD = "" Then
                Exit Function
            End If
            Dim ofile As New StreamWriter(ls_pwdFile, False, System.Text.Encoding.Default)
            ofile.WriteLine(ls_PWD)
            ofile.Close()

            gf_SaveRegSetting("AG100", "GENERAL", "PWD", ls_PWD)

            gp_WritetoReg("PWD", ls_PWD)
            gs_ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
               ls_TempDBDir & ";Jet OLEDB:Database Password=" & gs_DBpwd
        End If
        ConDummy.Close()
    End Function
    ''' <summary>
    ''' Opens the shared cnGlobal with the given connection string and accepts the database only
    ''' when Miscellaneous.VersionNum trims to 10.00. The result is a Short: -1 when accepted, 0
    ''' otherwise, and 0 for an empty path, which never connects. The version is also stored in
    ''' Repdeclarations.gs_versionNum, with the last row winning. Errors jump to ErrorInConenction,
    ''' which can ask for a new password and call this function again. ForReportOnly suppresses the
    ''' warning boxes but not that prompt.
    ''' </summary>
    Function gf_checkversion4(ByVal filetocheck As String, ByVal ls_ConnectStringForReports As String, ByVal ForReportOnly As Boolean, ByVal ls_DBPwd As String) As Short
        Dim rsDummy As OleDbDataReader
        Dim cmDummy As New OleDbCommand
        Dim msgout As String
        Dim ls_UserPWD, ls_EncryptedPWD, ls_EncryptedToDecrypt As String
        Dim cnt1 As Short
        Dim li_Tries As Short
        Const ADOErrNotKnown = -2147467259

        On Error GoTo ErrorInConenction

        If filetocheck = "" Then
            Exit Function
        End If
        Dim ls_versionNum As String
        'Check version
        If cnGlobal.State = ConnectionState.Open Then
            cnGlobal.Close()
        End If
        ' cnGlobal is shared with other code, so an open connection is closed first; its
        ' connection string can only be replaced while it is closed.
        With cnGlobal
            .ConnectionString = ls_ConnectStringForReports
            .Open()
        End With
        With cmDummy
            .Connection = cnGlobal
            .CommandType = CommandType.Text
            .CommandText = "SELECT Miscellaneous.VersionNum From Miscellaneous"
            rsDummy = .ExecuteReader
        End With

        While rsDummy.Read
            ls_versionNum = rsDummy("versionNum")
            Repdeclarations.gs_versionNum = rsDummy("versionNum")
        End While
        rsDummy.Close()
        rsDummy = Nothing
        cmDummy.Dispose()
        cmDummy = Nothing
        ' Only the exact trimmed text 10.00 is accepted; 10.0 or 10.01 both lead to the refusal
        ' below.
        If Trim(ls_versionNum) = "10.00" Then
            GoTo NoConvertion
        End If
        If ForReportOnly = False Then
            MessageBox.Show("BillQuick Agent found your BillQuick database has version number: " & ls_versionNum.Trim & "" & vbNewLine & _
                                        "BillQuick Agent cannot work with this version of BillQuick database." & vbNewLine & _
                                        "Make sure you are using BillQuick 2009 database.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        gf_checkversion4 = False
        Exit Function
NoConvertion:
        gf_checkversion4 = True
        Exit Function
ErrorInConenction:

        ' This error code leads to the password prompt, where MsgBox returns 6 for Yes. The typed
        ' password is checked by encrypting and decrypting it, repeating while the round trip does
        ' not give the same text. After more than 100 mismatches a warning is shown, and the flow
        ' still continues to the save step. Report-only checks skip the round trip and go to
        ' CondForFirtRun.
        If Err.Number = -2147217843 Then
            msgout = "BillQuick Agent can not open your database " & vbLf
            msgout = msgout & filetocheck & vbLf
            msgout = msgout & "because the memorized password is not valid" & vbLf & vbLf
            msgout = msgout & "Would you like to provide the correct Password?" & vbLf & vbLf
            cnt1 = MsgBox(msgout, MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "BillQuick Agent")
            If cnt1 = 6 Then
                ls_UserPWD = InputBox("Please enter your database password", "Database Password")
TryNewPassword:
                If ForReportOnly = False Then
                    ls_EncryptedPWD = DoEncrypt(ls_UserPWD)
                    ls_EncryptedToDecrypt = DoDecrypt(ls_EncryptedPWD)
                    If ls_EncryptedToDecrypt <> ls_UserPWD Then
                        li_Tries = li_Tries + 1
                        If li_Tries > 100 Then
                            MessageBox.Show("Error encrypting the password", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            GoTo TryNewPassword
                        End If
                    Else
                        GoTo Continue00
                    End If
                Else
                    GoTo CondForFirtRun
                End If
Continue00:
                ' Only full checks save the encrypted password under the BQ100 section.
                ' Report-only checks instead put the plain password into frmReports' password box
                ' and encrypt it for the file.
                gf_SaveRegSetting("BQ100", "GENERAL", "PWD", ls_EncryptedPWD)
                GoTo CombinedRoutin
CondForFirtRun:
                frmReports.DefInstance.txtPwd.Text = ls_UserPWD
                ls_EncryptedPWD = DoEncrypt(ls_UserPWD)
CombinedRoutin:
                ' Both branches meet here. The .PWD file beside the database is overwritten with
                ' the encrypted password, and errors from here on in this call are ignored. The
                ' connection string then gets the new password, and the check runs again
                ' recursively. A still-wrong password loops back to the prompt, and answering No
                ' there makes both calls return 0.
                Dim ls_pwd As String = filetocheck
                Dim ls_pwdFile As String = Left(ls_pwd, Len(ls_pwd) - 3) & "PWD"

                On Error Resume Next

                ' The reader is opened and closed only as a probe. Under On Error Resume Next a
                ' missing file just skips it, and the writer below creates the file.
                Dim cInFile As New StreamReader(ls_pwdFile, System.Text.Encoding.Default)
                cInFile.Close()

                ' Write the new password to the file
                Dim cOutFile As New StreamWriter(ls_pwdFile, False, System.Text.Encoding.Default)
                cOutFile.WriteLine(ls_EncryptedPWD)
                cOutFile.Close()
                'Change connect string to use new database password
                ls_ConnectStringForReports = Replace(ls_ConnectStringForReports, "Password=" & ls_DBPwd, "Password=" & ls_UserPWD)
                ls_DBPwd = ls_UserPWD
                gs_ConnectString = ls_ConnectStringForReports
                If ForReportOnly = False Then
                    gs_DBpwd = ls_UserPWD
                    gs_ConnectString = ls_ConnectStringForReports
                End If
                'Check the database again with the new password
                gf_checkversion4 = gf_checkversion4(filetocheck, ls_ConnectStringForReports, ForReportOnly, ls_DBPwd)
                Exit Function

            Else
                Resume OutOfFunction
            End If


        End If

        ' Every remaining error ends with 0. 3356 and the other listed codes each show a message
        ' unless ForReportOnly, and 3024 matches no branch and reaches OutOfFunction directly.
        ' Resume OutOfFunction clears the error state before the cleanup runs.
        gf_checkversion4 = False

        If Err.Number = 3356 Then
            If ForReportOnly = False Then
                msgout = " An error was detected while trying to open the database." & vbLf
                msgout = msgout & " Seems like the database is open Exclusively by another user" & vbLf
                msgout = msgout & " Error reported by Data Engine is:" & vbLf
                msgout = msgout & ErrorToString(Err.Number)
                MessageBox.Show(msgout, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Resume OutOfFunction

        End If
        If Err.Number = ADOErrNotKnown Then '-2147467259
            If ForReportOnly = False Then
                msgout = "BillQuick Agent can not locate your database.." & vbLf
                msgout = msgout & "File Name: " & filetocheck & vbLf

                MessageBox.Show(msgout, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Resume OutOfFunction

        End If
        If Err.Number = -2147217865 Then
            If ForReportOnly = False Then
                msgout = "BillQuick Agent found your BillQuick database has missing table."
                msgout = msgout & vbNewLine & "It seems you have selected incorrect BillQuick "
                msgout = msgout & vbNewLine & "database or it is corrupted." & vbLf
                msgout = msgout & "File Name: " & filetocheck & vbLf & "Application terminated."
                MessageBox.Show(msgout, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Resume OutOfFunction

        End If
        If Err.Number <> 3356 And Err.Number <> 3024 Then
            If ForReportOnly = False Then
                msgout = "BillQuick Agent can not open your BillQuick database.." & vbLf
                msgout = msgout & " File Name: " & filetocheck & vbLf
                msgout = msgout & " Error reported by Data Engine is:" & vbLf
                msgout = msgout & ErrorToString(Err.Number) & vbLf
                MessageBox.Show(msgout, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Resume OutOfFunction

        End If

OutOfFunction:
        ' On Error Resume Next keeps the cleanup from failing when rsDummy was never assigned, as
        ' when the connection itself failed.
        On Error Resume Next
        If Not rsDummy.IsClosed Then rsDummy.Close()
        Exit Function

    End Function
    ''' <summary>
    ''' SQL Server counterpart of gf_checkversion4. It connects cnGlobal with the global
    ''' gs_ConnectString rather than its connection-string argument, so every recovery step changes
    ''' that global and jumps back to REConnect. Only a VersionNum of 10.00 returns -1; any other
    ''' value shows a conversion notice and returns 0. A status form is shown while connecting, only
    ''' once per process through gbSQLConnectStatusDispalyed, and is closed again on the exit paths.
    ''' </summary>
    Function gf_CheckVersion4SQL(ByVal filetocheck As String, ByVal ls_ConnectStringForReports As String, ByVal ls_DBPwd As String) As Short
        Dim rsDummy As OleDbDataReader
        Dim cmDummy As OleDbCommand
        Dim cnDummy As OleDbCommand
        Dim cnAdox As OleDbConnection
        Dim msgout As String
        Const ADOErrNotKnown = -2147467259
        Dim ls_EncryptedPWD, ls_PWD As String
        Dim cnt As Integer
        On Error GoTo ErrorInConenction
        If Not gbSQLConnectStatusDispalyed Then
            frmSQLConnStatus.DefInstance.Show()
            frmSQLConnStatus.DefInstance.lblStatus.Text = "Connecting to SQL Server please wait..."
            frmSQLConnStatus.DefInstance.lblStatus.Refresh()
            frmSQLConnStatus.DefInstance.Refresh()
            gbSQLConnectStatusDispalyed = True
        End If
REConnect:
        cmDummy = New OleDbCommand
        cnDummy = New OleDbCommand
        If cnGlobal.State = ConnectionState.Open Then
            cnGlobal.Close()
        End If
        cnGlobal.ConnectionString = gs_ConnectString
        cnGlobal.Open()
        frmSQLConnStatus.DefInstance.Close()
        With cnDummy
            .Connection = cnGlobal
            .CommandType = CommandType.Text
            .CommandText = "SELECT Miscellaneous.VersionNum From Miscellaneous"
            rsDummy = .ExecuteReader
        End With
        Dim ls_versionNum As String
        While rsDummy.Read
            ls_versionNum = rsDummy("versionNum")
            Repdeclarations.gs_versionNum = rsDummy("versionNum")
        End While
        rsDummy.Close()
        rsDummy = Nothing
        cnDummy.Dispose()
        cnDummy = Nothing
        msgout = "BillQuick Agent has detected that the database: " & vbLf & vbLf
        msgout = msgout & filetocheck & vbLf & vbLf
        msgout = msgout & "needs to be updated to the current version. BillQuick Agent " & vbLf
        msgout = msgout & "can not open this file unless the file is updated. " & vbLf
        msgout = msgout & vbLf
        msgout = msgout & "CAUTION: Archived data will NOT be updated unless it is  " & vbLf
        msgout = msgout & "restored prior to conversion." & vbLf & vbLf
        msgout = msgout & "Would you like to update your database? " & vbLf
        msgout = msgout & vbLf & vbLf
        ' An empty version is shown as Unknown in the notice below.
        If Trim(ls_versionNum) = "" Then
            ls_versionNum = "Unknown"
        End If
        If Trim(ls_versionNum) = "10.00" Then
            GoTo NoConvertion
        End If
        gf_CheckVersion4SQL = False
        MessageBox.Show("Database indicates version number: " & ls_versionNum.Trim & "" & vbNewLine & _
                                   "You need to convert your Database file to Ver 10.0. Please contact your Software vendor", "Unknown Version", MessageBoxButtons.OK, MessageBoxIcon.Information)
        GoTo OutOfFunction
NoConvertion:
        gf_CheckVersion4SQL = True
        Exit Function
ErrorInConenction:
        ' also check for the numer related to no passwords for different passwords
        If Err.Number = -2147217843 Or Err.Number = 5 Then
            frmSQLConnStatus.DefInstance.Close()
            ' cnt counts recovery attempts. It starts at 0 and is raised before each one, so four
            ' failures are retried, and the fifth, with cnt already 4, leaves the function
            ' returning 0. The Resume to the label just below clears the error state, which lets a
            ' failure during the recovery itself be trapped by this handler again.
            If cnt > 3 Then Exit Function
            cnt = cnt + 1
            Resume 222
222:
            ' chk the User Id and pwd here
            If gf_GetRegSetting("UseWinAuth", "") <> "0" Then
                ' Recovery first connects through a guest login, or integrated security, and reads
                ' the stored database password from BQSTable. It decrypts that password, asking
                ' the user when it decrypts to nothing, and saves the encrypted form as SQLsaPwd.
                ' It then rebuilds gs_ConnectString with the fixed SQL login and that password, or
                ' with integrated security, and reconnects.
                gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & _
                gs_InitialCatalog + ";Integrated Security = SSPI;"
            Else
                gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & _
                gs_InitialCatalog + ";User ID=" & "BillQuickGuest" & ";Password=" & _
                  "YOUR_GUEST_PASSWORD"
            End If
            cnAdox = New OleDbConnection(gs_ConnectString)
            cnAdox.Open()
            With cmDummy
                .Connection = cnAdox
                .CommandType = CommandType.Text
                .CommandText = "Select ParamValue from BQSTable where ParamName = 'BQDBPassword';"
                ls_PWD = .ExecuteScalar
            End With
            cmDummy.Dispose()
            cmDummy = Nothing


            If ls_PWD <> "" Then
                gs_DBPassword = Trim(ls_PWD)
                gs_DBPassword = DoDecrypt(gs_DBPassword)
                ls_EncryptedPWD = DoEncrypt(gs_DBPassword)
                If gs_DBPassword = "" Then
                    gs_DBPassword = InputBox("Please enter password for BillQuickSQL User", "User Password")
                    ls_EncryptedPWD = DoEncrypt(gs_DBPassword)
                    gs_DBPassword = DoDecrypt(ls_EncryptedPWD)
                End If
                Err.Clear()

                gp_WritetoReg("SQLsaPwd", ls_EncryptedPWD)
                If gf_GetRegSetting("UseWinAuth", "") <> "0" Then
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & _
                    gs_InitialCatalog + ";Integrated Security = SSPI;"
                    GoTo REConnect
                Else
                    gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & _
                   gs_InitialCatalog + ";User ID=" & "BillQuickSQL" & ";Password=" & _
                  gs_DBPassword
                    GoTo REConnect
                End If
            End If
            ' When BQSTable holds no password, the user types one. It is encrypted, decrypted back
            ' into gs_DBPassword, saved as SQLsaPwd, and the connection is retried from REConnect.
            gs_DBPassword = InputBox("Please enter password for BillQuickSQL User", "User Password")
            ls_EncryptedPWD = DoEncrypt(gs_DBPassword)

            gs_DBPassword = DoDecrypt(ls_EncryptedPWD)

            gp_WritetoReg("SQLsaPwd", ls_EncryptedPWD)
            If gf_GetRegSetting("UseWinAuth", "") <> "0" Then
                gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & _
                gs_InitialCatalog + ";Integrated Security = SSPI;"
            Else
                gs_ConnectString = "Provider=SQLOLEDB;Data Source=" & gs_ServerName & ";Initial Catalog=" & _
                gs_InitialCatalog + ";User ID=" & "BillQuickSQL" & ";Password=" & _
                 gs_DBPassword
            End If
            Err.Clear()
            If cnAdox.State = ConnectionState.Open Then
                cnAdox.Close()
            End If
            frmSQLConnStatus.DefInstance.Close()
            GoTo REConnect
        End If
        gf_CheckVersion4SQL = False

        ' Past the password codes the result is 0. 3356, the generic error and any other code
        ' except 3024 each close the status form and show a message. -2147217865 closes it without
        ' a message, and 3024 falls through to OutOfFunction.
        If Err.Number = 3356 Then
            frmSQLConnStatus.DefInstance.Close()
            msgout = "An error was detected while trying to open the database." & vbLf
            msgout = msgout & " Seems like the database is open Exclusively by another user" & vbLf
            msgout = msgout & " Error reported by Data Engine is:" & vbLf
            msgout = msgout & ErrorToString(Err.Number)
            MessageBox.Show(msgout, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume OutOfFunction
        End If
        If Err.Number = ADOErrNotKnown Then '-2147467259
            frmSQLConnStatus.DefInstance.Close()
            msgout = "BillQuick Agent can not locate your database on [" & gs_ServerName & "] SQL Server.." & vbLf
            msgout = msgout & "Database Name : " & filetocheck & vbLf
            MessageBox.Show(msgout, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume OutOfFunction
        End If
        If Err.Number = -2147217865 Then
            frmSQLConnStatus.DefInstance.Close()
            Resume OutOfFunction
        End If
        If Err.Number <> 3356 And Err.Number <> 3024 Then
            frmSQLConnStatus.DefInstance.Close()
            msgout = "BillQuick Agent can not open your database.." & vbLf
            msgout = msgout & " Database Name: " & filetocheck & vbLf
            msgout = msgout & " Error reported by Data Engine is:" & vbLf
            msgout = msgout & ErrorToString(Err.Number) & vbLf
            MessageBox.Show(msgout, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Resume OutOfFunction
        End If

OutOfFunction:
        On Error Resume Next
        frmSQLConnStatus.DefInstance.Close()
        If Not rsDummy.IsClosed Then rsDummy.Close()
        Exit Function
    End Function
    ''' <summary>
    ''' KeyPress filter for numeric boxes. Control characters such as backspace and the digits 0 to
    ''' 9 pass; any other key is swallowed by setting Handled. For example, 7 (55) is kept, while
    ''' '.' (46) or '-' (45) is dropped.
    ''' </summary>
    Sub gp_DoNumKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Determine whether the keystroke is a number from the top of the keyboard.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))

        ' Chr(8)=BackSpace
        If KeyAscii < 32 Then Exit Sub

        ' Chr(48)=0 and Chr(57)=9
        If KeyAscii >= 48 And KeyAscii <= 57 Then
        Else
            ' Cancel the key you just pressed.
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Seeds the agent database with one default Agent row for the web user tied to this product.
    ''' The employee ID comes from WebUsers where the first four characters of Misc1 equal the first
    ''' four of gs_ProdCode; no match gives an empty ID. The row is added through a DataSet filled
    ''' from Agent and saved with the command builder's generated INSERT. Any failure goes to
    ''' gp_ExceptionHandler, and the Finally disposes whatever was created.
    ''' </summary>
    Sub gp_SaveData()
        Dim drCurrent As DataRow
        Dim ds As DataSet = New DataSet
        Dim cb As OleDbCommandBuilder
        Dim da As OleDbDataAdapter
        Dim ls_StoreSQL, ls_NewString As String

        Try
            ls_StoreSQL = " SELECT EmployeeID From WebUsers WHERE Left(Misc1,4)= ?;"
            gp_cnGlobal(True, "")
            Dim cmdTemp As New OleDbCommand(ls_StoreSQL, cnGlobal)
            ' Substring(0, 4) throws when gs_ProdCode is shorter than four characters, which lands
            ' in the Catch before anything is written.
            cmdTemp.Parameters.AddWithValue("@ProdCode", gs_ProdCode.Substring(0, 4))
            Dim objTemp As Object = cmdTemp.ExecuteScalar()
            ' ExecuteScalar gives Nothing when no row matches, and appending an empty string turns
            ' that, or a DBNull, into an empty ID.
            ls_NewString = objTemp & ""
            If cmdTemp IsNot Nothing Then
                cmdTemp.Dispose()
                cmdTemp = Nothing
            End If
            If objTemp IsNot Nothing Then
                objTemp = Nothing
            End If
            If gs_AgentDir <> "" Then
                gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                                           gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
                ' ConAG is opened only when closed, so an agent connection that is already open is
                ' reused as it is.
                If ConAG.State = ConnectionState.Closed Then
                    With ConAG
                        .ConnectionString = gs_ConnectAgent
                        .Open()
                    End With
                End If
            End If
            ls_StoreSQL = "SELECT * FROM Agent WHERE EmployeeID = '" & gf_CleanString(ls_NewString) & "'"
            da = New OleDbDataAdapter(ls_StoreSQL, ConAG)
            cb = New OleDbCommandBuilder(da)
            ' Filling first gives the table the Agent columns that NewRow needs; the name APUser
            ' exists only inside this DataSet.
            da.Fill(ds, "APUser")
            'Store default values 
            drCurrent = ds.Tables("APUser").NewRow()
            ' Defaults written: daily grace 0 and weekly grace 24, and frequency 2. Monday to
            ' Friday are checked at 8 hours each, Sunday is unchecked at 0, and Saturday is
            ' unchecked with 8 hours stored.
            drCurrent("EmployeeID") = ls_NewString
            drCurrent("DailyGrace") = "0"
            drCurrent("WeeklyGrace") = "24"
            drCurrent("Frequency") = 2
            drCurrent("chkEmployee") = CheckState.Checked

            drCurrent("wdSunday") = CheckState.Unchecked
            drCurrent("HrsOnSun") = "0"

            drCurrent("wdMonday") = CheckState.Checked
            drCurrent("HrsOnMon") = "8"

            drCurrent("wdTuesday") = CheckState.Checked
            drCurrent("HrsOnTue") = "8"

            drCurrent("wdWednesday") = CheckState.Checked
            drCurrent("HrsOnWed") = "8"

            drCurrent("wdThursday") = CheckState.Checked
            drCurrent("HrsOnThu") = "8"

            drCurrent("wdFriday") = CheckState.Checked
            drCurrent("HrsOnFri") = "8"


            drCurrent("wdSaturday") = CheckState.Unchecked
            drCurrent("HrsOnSat") = "8"

            ds.Tables("APUser").Rows.Add(drCurrent)
            drCurrent = Nothing
            ' Update sends only the added row, as an INSERT generated by the OleDbCommandBuilder
            ' from the SELECT above.
            da.Update(ds.Tables("APUser"))

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            ds.Dispose()
            ds = Nothing
            ' cb and da can still be Nothing when the failure came before they were created, hence
            ' the checks.
            If cb IsNot Nothing Then
                cb.Dispose()
            End If
            cb = Nothing
            If da IsNot Nothing Then
                da.Dispose()
            End If
            da = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Probes an agent database: opens ConAG with the given string and runs two counts. The first
    ''' needs the Agent table and its DailyGrace column, the second the ReportGroup table. A missing
    ''' ReportGroup returns False with no message, which lets ConvertAgentDBTo2009 go on to convert
    ''' such a copy quietly. Wizard only drops the termination line from the messages. ConAG is
    ''' closed in Finally on every path, so callers reopen it when they need it.
    ''' </summary>
    Function CheckAgentDB(ByVal ls_ConnectAgent As String, Optional ByVal Wizard As Boolean = False) As Boolean
        Dim cmDummy As New OleDbCommand
        Dim ls_Msg As String
        Try

            If ConAG.State = ConnectionState.Open Then
                ConAG.Close()
            End If
            With ConAG
                .ConnectionString = ls_ConnectAgent
                .Open()
            End With
            With cmDummy
                .Connection = ConAG
                .CommandType = CommandType.Text
                .CommandText = "SELECT COUNT(DailyGrace) FROM Agent"
                .ExecuteScalar()
            End With
            With cmDummy
                .CommandText = "SELECT COUNT(*) FROM ReportGroup"
                .ExecuteScalar()
            End With
            Return True

        Catch Ex As System.Exception
            ls_Msg = "Application will be terminated!"
            If Wizard = True Then
                ls_Msg = ""
            End If
            ' Failures are told apart by their message text. A missing file, an invalid path or a
            ' missing Agent table mean the wrong file, and anything else goes to
            ' gp_ExceptionHandler. These comparisons depend on the exact wording of the engine's
            ' English messages.
            If Ex.Message = "Could not find file '" & gs_AgentDir & "'." Then
                MessageBox.Show("BillQuick Agent could not locate '" & gs_AgentDir & "'." & vbNewLine & ls_Msg, _
                   "Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            ElseIf InStr(Ex.Message, "is not a valid path") Or InStr(Ex.Message, "The Microsoft Jet database engine cannot find the input table or query 'Agent'.") Then
                MessageBox.Show("Incorrect Database selected!" & vbNewLine & gs_AgentDir & vbNewLine & ls_Msg, _
                            "Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            ElseIf InStr(Ex.Message, "The Microsoft Jet database engine cannot find the input table or query 'ReportGroup'.") Then
                Return False
            Else
                gp_ExceptionHandler(Ex, True, "BillQuick Agent 2009", True)
                Return False
            End If

        Finally
            If ConAG.State = ConnectionState.Open Then
                ConAG.Close()
            End If
            cmDummy.Dispose()
            cmDummy = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Fills two list boxes for assigning web users. pobjList1 gets the employees already in
    ''' WebUsers for this product (Misc1 starting with the first four characters of gs_ProdCode),
    ''' and pobjList2 gets the active employees not in pobjList1. WebUsers is created when probing
    ''' fails with the code that gf_checkversion4 reports as a missing table. Returns -1 when
    ''' pobjList1 ends with entries, -2 when it is empty, and 0 when the final block fails.
    ''' </summary>
    Function gf_CheckWebUserTable(ByRef pobjList1 As ListBox, ByRef pobjList2 As ListBox) As Short
        Dim liDummy, liPtr As Short
        Dim li_Count As Integer
        Dim cmTemplate As OleDbCommand
        Dim dtrecordset As OleDbDataReader
        Dim lsSqlstring, ls_NewString As String
        Dim lbcreate As Boolean
        Dim aobjException As OleDbException
        gf_CheckWebUserTable = 0


        lsSqlstring = "SELECT * FROM WebUsers WHERE Left(Misc1,4)  = ?;"
        If cnGlobal.State = ConnectionState.Closed Then
            cnGlobal.Open()
        End If
        cmTemplate = New OleDbCommand(lsSqlstring, cnGlobal)
        cmTemplate.Parameters.AddWithValue("@ProdCode", gs_ProdCode.Substring(0, 4))
        lbcreate = False
        Try
            ' ExecuteNonQuery on the SELECT only proves the table exists; the rows are read by the
            ' separate ExecuteReader below. A newly created table is empty, so pobjList1 is not
            ' filled in that case.
            cmTemplate.ExecuteNonQuery()

        Catch Ex As OleDbException
            aobjException = Ex
            If aobjException.ErrorCode = -2147217865 Then
                lsSqlstring = "CREATE TABLE WebUsers ("
                lsSqlstring = lsSqlstring & " EmployeeID VARCHAR(15) NOT NULL,"
                lsSqlstring = lsSqlstring & " Misc1 VARCHAR(50) NULL,"
                lsSqlstring = lsSqlstring & " Misc2 VARCHAR(50) NULL"
                lsSqlstring = lsSqlstring & " );"
                cmTemplate.Parameters.Clear()
                cmTemplate.CommandText = lsSqlstring
                cmTemplate.ExecuteNonQuery()
                lbcreate = True
            End If
        End Try
        If lbcreate = False Then
            Try
                pobjList1.Items.Clear()
                dtrecordset = cmTemplate.ExecuteReader(CommandBehavior.Default)
                Do While dtrecordset.Read()
                    pobjList1.Items.Add(dtrecordset("EmployeeID"))
                Loop
                If Not dtrecordset Is Nothing Then
                    If dtrecordset.IsClosed = False Then
                        dtrecordset.Close()
                    End If
                    dtrecordset = Nothing
                End If
            Catch Ex As Exception
                gp_ExceptionHandler(Ex, False, "BillQuick Agent 2009", True)
            End Try
        End If
        Try
            pobjList2.Items.Clear()

            cmTemplate.Parameters.Clear()
            ' Active means a Status of Active or no status at all. ExecuteScalar runs first as a
            ' probe, and the reader is opened only when that probe passes the check.
            cmTemplate.CommandText = "SELECT Employee.EmployeeID FROM Employee WHERE (Status='Active' or Status is null) " & _
                                    " ORDER BY EmployeeID;"

            Dim objTemp As Object = cmTemplate.ExecuteScalar()
            If objTemp IsNot Nothing Or IsDBNull(objTemp) = True Then
                dtrecordset = cmTemplate.ExecuteReader(CommandBehavior.Default)
                Do While dtrecordset.Read()
                    pobjList2.Items.Add(dtrecordset("EmployeeID"))
                Loop
                If pobjList2.Items.Count > 0 Then pobjList2.SetSelected(0, True)



            End If

            If Not dtrecordset Is Nothing Then
                If dtrecordset.IsClosed = False Then
                    dtrecordset.Close()
                End If
                dtrecordset = Nothing
            End If
            cmTemplate.Dispose()


            ' Removes from pobjList2 every ID already in pobjList1. The inner For bound is fixed
            ' when the loop starts, so li_Count is lowered after each removal, and the loop exits
            ' once liPtr reaches it, before indexing past the shrunken list. With three entries
            ' and a match at index 0, li_Count drops to 2 and the pass stops at index 2.
            For liDummy = 0 To pobjList1.Items.Count - 1

                ls_NewString = pobjList1.Items.Item(liDummy)
                li_Count = pobjList2.Items.Count
                For liPtr = 0 To li_Count - 1

                    If liPtr = li_Count Then
                        Exit For
                    End If
                    If CStr(pobjList2.Items.Item(liPtr)) = ls_NewString Then
                        pobjList2.Items.RemoveAt(liPtr)
                        li_Count = li_Count - 1
                    End If
                Next

            Next
            ' Users beyond gvi_NumOfPaidUsers move from the end of pobjList1 to pobjList2. With 2
            ' paid users and A, B, C assigned, C moves and A, B stay.
            While (pobjList1.Items.Count > gvi_NumOfPaidUsers)
                pobjList2.Items.Add(CStr(pobjList1.Items.Item(pobjList1.Items.Count - 1)))
                pobjList1.Items.RemoveAt(pobjList1.Items.Count - 1)
            End While
            gf_CheckWebUserTable = -1
            If pobjList1.Items.Count = 0 Then
                gf_CheckWebUserTable = -2
            End If

        Catch Ex As Exception
            gp_ExceptionHandler(Ex, False, "BillQuick Agent 2009", True)
            Exit Function

        End Try

    End Function

    ''' <summary>
    ''' Validates a typed license key and records it; a blank key is refused. The company name read
    ''' from Company into gs_CoName is passed, with the fixed product arguments, to
    ''' gf_ValidateLicenseKey. On success BQLicense gets an UPDATE when a row for gs_ProdCode
    ''' exists, or an INSERT otherwise, followed by a success message.
    ''' </summary>
    Public Sub gf_ValidateLicKey(ByVal pobjStrLicensekey As String)
        Dim pCmtemplate As OleDbCommand
        Dim pobjSQLDataReader As OleDbDataReader
        Dim ls_OldString, ls_NewString As String
        Dim ls_LicKey As String
        Dim ls_ProdCode As String
        ls_LicKey = Trim(pobjStrLicensekey)
        ' Quit if blank license
        If ls_LicKey = "" Then
            MessageBox.Show("Please Enter a Valid License Key.", "BillQuick Agent Licensing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' Read the name on the license
        ls_OldString = "SELECT CoName FROM Company;"
        pCmtemplate = New OleDbCommand(ls_OldString, cnGlobal)
        Dim objTemp As Object = pCmtemplate.ExecuteScalar
        ' With no Company row, ExecuteScalar returns Nothing and the warning is shown, but
        ' validation below still runs with whatever gs_CoName already holds. With several rows,
        ' the reader loop keeps the last name.
        If objTemp IsNot Nothing Or IsDBNull(objTemp) = True Then

            Try
                pobjSQLDataReader = pCmtemplate.ExecuteReader()
                While pobjSQLDataReader.Read()
                    gs_CoName = pobjSQLDataReader.Item("CoName") & "" & ""
                End While
            Catch Ex As Exception
                gp_ExceptionHandler(Ex, False, "BillQuick Agent 2009", True)
                gs_CoName = ""
            Finally
                If pobjSQLDataReader.IsClosed = False Then
                    pobjSQLDataReader.Close()
                    pobjSQLDataReader = Nothing
                End If
            End Try
        Else
            MessageBox.Show("Company Name is blank! Can not validate license key.", "BillQuick Agent Licensing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If


        ' Validate license key making use of the expire date, 30 day, gs_coname
        If gf_ValidateLicenseKey(cnGlobal, gs_CoName, "AG09", "BillQuick Agent", "2009V100", ls_LicKey) = True Then
            Dim ll_InstCount As Long = 0
            ls_ProdCode = gs_ProdCode
            ls_OldString = "SELECT Count(ProductCode) FROM BQLicense WHERE ProductCode = ?;"
            pCmtemplate = New OleDbCommand(ls_OldString, cnGlobal)
            pCmtemplate.Parameters.AddWithValue("@ProductCode", ls_ProdCode & "")
            ' The row is looked up by the global gs_ProdCode, and the key written below is the
            ' global gs_Lickey, not the trimmed argument.
            ll_InstCount = CLng(pCmtemplate.ExecuteScalar)
            pCmtemplate.Cancel()
            pCmtemplate.Parameters.Clear()
            ' OleDb matches ? markers by position, not by parameter name, so the AddWithValue
            ' order must follow the marker order. The UPDATE takes LicKey then ProductCode, and
            ' the INSERTs take ProductCode then LicKey. NumofUsers and LastUpdated are written
            ' into the text directly.
            If ll_InstCount > 0 Then
                ls_NewString = "UPDATE BQLicense SET LicKey = ?, NumofUsers='" & gvi_NumOfPaidUsers & _
                            "'  WHERE ProductCode = ?;"
                pCmtemplate.Parameters.AddWithValue("@LicKey", gs_Lickey & "")
                pCmtemplate.Parameters.AddWithValue("@ProductCode", gs_ProdCode & "")
            ElseIf gs_DataProvider = "JET" Then
                ' Jet stores LastUpdated as the number from gf_GetDecimalDate, while the SQL
                ' Server branch writes a quoted ISO date string. Both use the current time
                ' converted to UTC.
                ls_NewString = "INSERT INTO BQlicense(ProductCode,lickey,NumofUsers,LastUpdated) " & _
                                "VALUES(? ,?," & gvi_NumOfPaidUsers & "," & _
                                gf_GetDecimalDate(TimeZone.CurrentTimeZone.ToUniversalTime(Now)) & ");"
                pCmtemplate.Parameters.AddWithValue("@ProductCode", gs_ProdCode & "")
                pCmtemplate.Parameters.AddWithValue("@LicKey", gs_Lickey & "")
            Else
                ls_NewString = "INSERT INTO BQlicense(ProductCode,lickey,NumofUsers,LastUpdated) " & _
                                "VALUES(? ,?," & gvi_NumOfPaidUsers & ",'" & _
                                gf_ConvertDateToISOFormat(TimeZone.CurrentTimeZone.ToUniversalTime(Now)) & "');"
                pCmtemplate.Parameters.AddWithValue("@ProductCode", gs_ProdCode & "")
                pCmtemplate.Parameters.AddWithValue("@LicKey", gs_Lickey & "")
            End If
            pCmtemplate.CommandText = ls_NewString
            pCmtemplate.ExecuteNonQuery()
            pCmtemplate = Nothing

            MessageBox.Show("License Key validated successfully!", "BillQuick Agent Licensing", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            MessageBox.Show("License Key is Invalid!", "BillQuick Agent Licensing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    ''' <summary>
    ''' Compares the version in the update description file with the running assembly's file
    ''' version. When the online version is newer, it either downloads the installer or, with
    ''' MessageOnly, shows the update form. The description comes from gs_AutoUpdateFolder when that
    ''' folder already holds AgentUpdate.exe; otherwise it comes from the web, with a copy saved to
    ''' the folder if one is set. On Error Resume Next covers the whole routine, so a failed
    ''' download or a short file skips the failing statements instead of raising.
    ''' </summary>
    Public Sub gp_GetUpdates(Optional ByVal MessageOnly As Boolean = False)
        On Error Resume Next
        Dim MsgLines(), s_OnlineVersion, s_CurrentVersion, s_CurMajor, s_CurMinor, s_CurBuild, s_OnlineLink As String
        Dim s_ReadyBiz, s_ReadyIns, s_OnlineBuild, s_MajorNumberOnline, s_MinorNumberOnline, s_FileName, s_ReleaseNotesLink As String
        Dim int As Long
        Dim lb_DownloadComplete As Boolean
        Dim s_Vers, s_OWebVers As String
        Dim s_NewVersion, s_OldVersion As String
        Dim s_msg As String = ""
        Dim mtgResponseUpdates As String = ""
        lb_DownloadComplete = False
        If gs_AutoUpdateFolder <> "" Then
            If File.Exists(gs_AutoUpdateFolder & "\AgentUpdate.exe") Then
                Dim srDoc As New System.IO.StreamReader(gs_AutoUpdateFolder & "\Agent2009Updates.txt")
                mtgResponseUpdates = srDoc.ReadToEnd
                srDoc.Close()
                lb_DownloadComplete = True
            Else
                mtgResponseUpdates = gf_GetWebDoc("http://updates.example/UserService/Agent2009Updates.txt", False, "", 0, "", "", "", False)
                Dim sw As New StreamWriter(gs_AutoUpdateFolder & "\Agent2009Updates.txt")
                sw.Write(mtgResponseUpdates)
                sw.Close()
            End If
        Else
            mtgResponseUpdates = gf_GetWebDoc("http://updates.example/UserService/Agent2009Updates.txt", False, "", 0, "", "", "", False)
            lb_DownloadComplete = False
        End If
Again:
        ' Line feeds are dropped and the text is split on carriage returns. Only the odd indexes 1
        ' to 23 are read as values, so the even lines are never used, and at least two lines are
        ' needed before any value is taken.
        mtgResponseUpdates = mtgResponseUpdates.Replace(vbLf, "")
        MsgLines = (mtgResponseUpdates.Split(Chr(13)))
        If UBound(MsgLines) > 0 Then
            s_OnlineVersion = MsgLines(1)       'Major Version Number
            s_MajorNumberOnline = MsgLines(3)   'Minor Version Number
            s_OnlineBuild = MsgLines(5)         'Build Number
            s_FileName = MsgLines(7)            'Downloadable File Link
            s_ReadyIns = MsgLines(9)            '1 - For True value; 0 - for False value
            s_OnlineLink = MsgLines(11)
            s_ReadyBiz = MsgLines(13)
            s_MinorNumberOnline = MsgLines(15)
            s_ReleaseNotesLink = MsgLines(17)   'Release Notes Link
            s_Vers = MsgLines(19)
            s_OWebVers = MsgLines(21)
            s_CurMajor = MsgLines(23)
        End If
        s_CurrentVersion = System.Diagnostics.FileVersionInfo.GetVersionInfo _
                                                        (System.Reflection.Assembly.GetExecutingAssembly.Location).FileMajorPart
        s_CurMinor = System.Diagnostics.FileVersionInfo.GetVersionInfo _
                                                        (System.Reflection.Assembly.GetExecutingAssembly.Location).FileMinorPart
        s_CurBuild = System.Diagnostics.FileVersionInfo.GetVersionInfo _
                                                        (System.Reflection.Assembly.GetExecutingAssembly.Location).FileBuildPart

        ' Major, minor and build are compared as a System.Version. Online 10.0.12 beats a running
        ' 10.0.9 because 12 > 9 in the third part. The offer goes ahead only when the value at
        ' index 9 is not 1.
        If New Version(CInt(s_OnlineVersion), CInt(s_MajorNumberOnline), CInt(s_OnlineBuild)) _
        > New Version(CInt(s_CurrentVersion), CInt(s_CurMinor), CInt(s_CurBuild)) Then
            If s_ReadyIns <> "1" Then
                mtgResponseUpdates = ""
                If MessageOnly = False Then
                    ' With MessageOnly False, a folder-sourced installer is copied into the
                    ' program folder. A nonzero CopyFile result, or the update folder being the
                    ' program folder itself, sets RunUpdate = 1 so main offers installation on
                    ' exit. Without the folder, the installer named at index 7 is downloaded with
                    ' progress by gf_GetWebDoc.
                    If lb_DownloadComplete = True Then
                        int = CopyFile(gs_AutoUpdateFolder & "\AgentUpdate.exe", My.Application.Info.DirectoryPath & "\AgentUpdate.exe", 0)
                        If gs_AutoUpdateFolder.Equals(My.Application.Info.DirectoryPath) Then int = 1
                        If int <> 0 Then
                            Call gf_SaveRegSetting("AG100", "GENERAL", "RunUpdate", "1")
                            MessageBox.Show("Download from Network completed successfully!", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        Exit Sub
                    End If
                    mtgResponseUpdates = gf_GetWebDoc(s_FileName, False, "", 0, "", "", "", True)
                    Exit Sub
                End If
                s_NewVersion = s_OnlineVersion & "." & s_MajorNumberOnline & "." & s_OnlineBuild
                s_OldVersion = s_CurrentVersion & "." & s_CurMinor & "." & s_CurBuild

                ' The versions and the texts at indexes 19, 21 and 23 are placed into an RTF
                ' document, and the release-notes link from index 17 travels in lblLink.Tag. The
                ' form is shown modeless, so this routine returns at once.
                s_msg = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fnil\fcharset0 Microsoft Sans Serif;}{\f1\fnil Microsoft Sans Serif;}}"
                s_msg = s_msg & "\viewkind4\uc1\pard\b\fs24 There is a free BillQuick Agent Update available. \b0\fs20 We recommend "
                s_msg = s_msg & "that you download it now. Updates are provided to you via Internet by BRINOMEX Software Inc., "
                s_msg = s_msg & "based on the most requested features and known problems.\par"
                s_msg = s_msg & "\par"
                s_msg = s_msg & "Your Current Version is\b\fs24  \fs20 " & s_OldVersion & "\par"
                s_msg = s_msg & "\fs24 Upgrade Version available = " & s_NewVersion & "\b0\i\f1\par"
                s_msg = s_msg & "\b\i0\f0\par"
                s_msg = s_msg & "\ul Whats New is this Version?\par"
                s_msg = s_msg & "\ulnone\b0\fs20 " & s_Vers & "\par"
                s_msg = s_msg & "\par"
                s_msg = s_msg & "\ulnone\b0\fs20 " & s_OWebVers & "\par"
                s_msg = s_msg & "\par"
                s_msg = s_msg & "\ulnone\b0\fs20 " & s_CurMajor & "\par"
                s_msg = s_msg & "\par"
                s_msg = s_msg & "\b" & " For detailed list of changes, click on the log file click below.\par"
                s_msg = s_msg & "\par"
                s_msg = s_msg & "}"
                Dim objNewUpdateFrm As New frmUpdate
                objNewUpdateFrm.txtMessage.Rtf = s_msg
                objNewUpdateFrm.lblLink.Tag = s_ReleaseNotesLink
                objNewUpdateFrm.Show()
                objNewUpdateFrm.BringToFront()

            End If
        Else
            ' The update file in the folder is not newer; check the online version instead
            If lb_DownloadComplete = True Then
                ' A folder copy that is not newer is rechecked against the web once; clearing
                ' lb_DownloadComplete before GoTo Again stops a second round.
                mtgResponseUpdates = gf_GetWebDoc("http://updates.example/UserService/Agent2009Updates.txt", False, "", 0, "", "", "", False)
                lb_DownloadComplete = False
                GoTo Again
            End If
            If MessageOnly = False Then
                MessageBox.Show("You are using the latest version of Agent 2009.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fetches a URL with GET and a 5000 ms timeout, optionally through a proxy whose credentials
    ''' include the domain only when one is given. With ShowProgress False it returns the body as a
    ''' string. With True it streams the body into AgentUpdate.exe, shows progress, and returns
    ''' Done, also after a cancel. Any exception is swallowed, leaving the function's default
    ''' Nothing as the result.
    ''' </summary>
    Public Function gf_GetWebDoc(ByVal URL As String, Optional ByVal UseProxy As Boolean = False, Optional ByVal ProxyAddress As String = "", Optional ByVal ProxyPort As Integer = 0, Optional ByVal UserName As String = "", Optional ByVal PassWord As String = "", Optional ByVal Domain As String = "", Optional ByVal ShowProgress As Boolean = False) As String
        Try
            Dim Page As String

            '*** Establish the request
            Dim request As System.Net.WebRequest

            '*** Set properties
            Dim Buffer(999) As Byte
            Dim BytesRead As Integer


            request = System.Net.WebRequest.Create(URL)
            If UseProxy = True Then
                Dim myProxy As New System.Net.WebProxy(ProxyAddress, ProxyPort)
                If Domain <> "" Then
                    myProxy.Credentials = New Net.NetworkCredential(UserName, PassWord, Domain)
                Else
                    myProxy.Credentials = New Net.NetworkCredential(UserName, PassWord)
                End If

                request.Proxy = myProxy
            End If

            request.Method = "GET"
            request.Timeout = 5000
            '*** Retrieve request info headers


            Dim response As System.Net.WebResponse = request.GetResponse()
            If ShowProgress = True Then

                ' RunUpdate is reset to 0 before writing, so an interrupted or cancelled download
                ' never leaves an earlier 1 behind; it is set to 1 again only after the loop
                ' completes.
                gf_SaveRegSetting("AG100", "GENERAL", "RunUpdate", "0")
                Dim objFilestream As System.IO.FileStream
                ' The installer goes to the update folder when that folder exists, and to the
                ' program folder otherwise; FileMode.Create overwrites any earlier file.
                If gs_AutoUpdateFolder <> "" Then
                    If Directory.Exists(gs_AutoUpdateFolder) Then
                        objFilestream = New System.IO.FileStream(gs_AutoUpdateFolder & "\AgentUpdate.exe", System.IO.FileMode.Create)
                    Else
                        objFilestream = New System.IO.FileStream(AppPath & "\AgentUpdate.exe", System.IO.FileMode.Create)
                    End If
                Else
                    objFilestream = New System.IO.FileStream(AppPath & "\AgentUpdate.exe", System.IO.FileMode.Create)
                End If
                Dim stream As System.IO.Stream = response.GetResponseStream

                Dim objMsg As New msgForm
                Dim int As Long
                objMsg.cmdCancel.Visible = True
                objMsg.Text2.Text = "Downloading Update:"
                objMsg.Show()
                objMsg.pbProg.Maximum = response.ContentLength
                gb_CancelPressed = False
                Do
                    ' Buffer(999) holds 1000 bytes, matching the count asked for here. A Read that
                    ' returns 0 writes nothing and ends the loop.
                    BytesRead = stream.Read(Buffer, 0, 1000)
                    objFilestream.Write(Buffer, 0, BytesRead)
                    ' The bar is clamped at Maximum, which is ContentLength. The label divides by
                    ' 1024 and rounds, so 512000 of 1048576 bytes reads 500kb of 1024kb.
                    If ((objMsg.pbProg.Value + BytesRead) <= objMsg.pbProg.Maximum) Then
                        objMsg.pbProg.Value += BytesRead
                    Else
                        objMsg.pbProg.Value = objMsg.pbProg.Maximum
                    End If
                    objMsg.txtProg.Text = ("Downloading " & CInt(objMsg.pbProg.Value / 1024) & "kb of " & CInt(response.ContentLength / 1024) & "kb")
                    ' DoEvents lets queued events, including those of the progress form, run
                    ' before gb_CancelPressed is checked.
                    Application.DoEvents()

                    If gb_CancelPressed = True Then
                        gb_CancelPressed = False
                        GoTo Cancel
                    End If
                Loop While BytesRead <> 0

                objMsg.pbProg.Value = objMsg.pbProg.Maximum
                ' After a full download to the update folder, the file is also copied into the
                ' program folder, and RunUpdate becomes 1 only if that copy reports success. With
                ' no folder, the file already sits in the program folder.
                If gs_AutoUpdateFolder <> "" Then
                    If File.Exists(gs_AutoUpdateFolder & "\AgentUpdate.exe") Then
                        int = CopyFile(gs_AutoUpdateFolder & "\AgentUpdate.exe", (AppPath & "\AgentUpdate.exe"), 0)
                        If int <> 0 Then
                            Call gf_SaveRegSetting("AG100", "GENERAL", "RunUpdate", "1")
                        End If
                    End If
                Else
                    Call gf_SaveRegSetting("AG100", "GENERAL", "RunUpdate", "1")
                End If
                MsgBox("Download completed successfully!", MsgBoxStyle.Information, "Message")
' A cancel joins here, skipping the completion message and the RunUpdate step; the partial file
' stays on disk.
Cancel:
                stream.Close()
                objFilestream.Close()
                objMsg.Close()
                objMsg = Nothing
                Page = "Done"
            Else

                Dim sr As New System.IO.StreamReader(response.GetResponseStream, System.Text.Encoding.UTF7)

                '*** Read the file
                Page = sr.ReadToEnd()
                sr.Close()


            End If

            Return Page
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Migrates an older agent database into Agent.mdb in the program folder. Any existing
    ''' Agent.mdb is renamed aside, the old file is copied over, and a copy that CheckAgentDB
    ''' already accepts is used as it is. Otherwise the copy's tables are dropped and rebuilt, rows
    ''' are reinserted from the old file, relationships are added, the older registry values are
    ''' copied and alert data is imported. gs_AgentDir is ByRef, so on success the caller's variable
    ''' ends as the new path. Each failing step shows a message and returns False.
    ''' </summary>
    Public Function ConvertAgentDBTo2009(ByRef gs_AgentDir As String) As Boolean
        Dim CatAgentNew As Catalog
        Dim cmrCopy As Command
        Dim ls_Agent2008Path, ls_Agent2009Path As String
        ls_Agent2008Path = gs_AgentDir
        ls_Agent2009Path = AppPath & "\Agent.mdb"
        Dim ConAgent2009 As OleDbConnection
        Dim ConAg2009 As String
        Try

            If File.Exists(ls_Agent2009Path) Then
                Dim ls_newfileName As String
                Dim objfileInfo As FileInfo
                objfileInfo = New System.IO.FileInfo(ls_Agent2009Path)
                ' The aside name joins month, day, year, hour and minute without padding or
                ' separators. Month 3, day 5, hour 9 and minute 7 give 35, then the year, then 9
                ' and 7 in a row.
                ls_newfileName = CStr(Now.Date.Month) & CStr(Now.Date.Day) & _
                         CStr(Now.Date.Year) & CStr(Now.TimeOfDay.Hours) & CStr(Now.TimeOfDay.Minutes)

                ls_newfileName = AppPath & "\Agent" & ls_newfileName & ".mdb"
                objfileInfo.MoveTo(ls_newfileName)
                objfileInfo = Nothing
                ls_newfileName = Nothing
            End If
            ' After the rename Agent.mdb is absent, so the older file is always copied here;
            ' File.Copy fails on an existing target.
            If Not File.Exists(ls_Agent2009Path) Then
                File.Copy(ls_Agent2008Path, ls_Agent2009Path)
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "Error Creating Agent 2009 Database!", True)
            Return False
        Finally

        End Try

        ConAg2009 = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_Agent2009Path & _
                              ";Jet OLEDB:Database Password=" & gs_DBAPpwd
        ' A copy that already passes CheckAgentDB, with both Agent and ReportGroup, needs no
        ' conversion. A copy without ReportGroup fails that check silently and continues below.
        If CheckAgentDB(ConAg2009) = True Then
            gs_AgentDir = ls_Agent2009Path
            Return True
        End If
        Try
            ' The drops and creates run through ADOX catalogs on the copy. AutoRunSettings and
            ' Report are each dropped before their new versions are created under the same names.
            CatAgentNew = New CatalogClass
            CatAgentNew.ActiveConnection = ConAg2009
            cmrCopy = New CommandClass
            cmrCopy.ActiveConnection = CatAgentNew.ActiveConnection
            cmrCopy.CommandText = "DROP TABLE AutoRunSettings"
            cmrCopy.Execute()
            cmrCopy.ActiveConnection = Nothing
            cmrCopy = Nothing
            CatAgentNew = Nothing
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "Error Deleting Copied AutoRunSettings Table!", True)

            Return False
        End Try


        Try
            CatAgentNew = New CatalogClass
            CatAgentNew.ActiveConnection = ConAg2009
            gp_NTReportGroupSQL(CatAgentNew)
            CatAgentNew = Nothing
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "Error Creating New ReportGroup Table!", True)
            Return False
        End Try

        Dim con_AgentCopy, ConAgent2009GroupLength As OleDbConnection
        Dim ls_SQLCopy, ls_ConnAgentCopy As String
        Dim drReport As DataTable
        Dim cmdReport As OleDbCommand
        Dim li_Ctr As Integer
        Dim ls_Name As String
        Dim li_ReportNumber As Integer
        Try

            ls_ConnAgentCopy = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_Agent2008Path & _
                              ";Jet OLEDB:Database Password=" & gs_DBAPpwd
            con_AgentCopy = New OleDbConnection
            With con_AgentCopy
                .ConnectionString = ls_ConnAgentCopy
                .Open()
            End With
            ' Old rows are read from the original file, not the copy, so dropping tables in the
            ' copy loses nothing. Each old report becomes a ReportGroup with GroupID = QueryID and
            ' the cleaned QueryName, and a row that fails to insert is skipped silently. If the
            ' table cannot be read, gf_GetDataTable returns Nothing, and the conversion stops
            ' here, returning True with the new path set.
            drReport = gf_GetDataTable("SELECT QueryID, QueryName FROM Report", con_AgentCopy)

            If drReport Is Nothing Then
                gs_AgentDir = ls_Agent2009Path
                Return True
            End If
            ConAgent2009GroupLength = New OleDbConnection
            With ConAgent2009GroupLength
                .ConnectionString = ConAg2009
                .Open()
            End With
            For li_Ctr = 0 To drReport.Rows.Count - 1
                ls_Name = drReport.Rows(li_Ctr).Item("QueryName") & ""
                li_ReportNumber = drReport.Rows(li_Ctr).Item("QueryID") & ""

                ls_SQLCopy = "INSERT INTO ReportGroup(GroupID, GroupName)"
                ls_SQLCopy = ls_SQLCopy & " VALUES(" & li_ReportNumber & ", '"
                ls_SQLCopy = ls_SQLCopy & gf_CleanString(ls_Name) & "')"

                cmdReport = New OleDbCommand
                With cmdReport
                    .Connection = ConAgent2009GroupLength
                    .CommandType = CommandType.Text
                    .CommandText = ls_SQLCopy
                End With
                Try
                    cmdReport.ExecuteNonQuery()
                Catch
                Finally
                    cmdReport = Nothing
                End Try
            Next
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "Error Creating New ReportGroup Table!", True)
            Return False
        Finally
            Application.DoEvents()
            Cursor.Current = Cursors.Default
        End Try
        Try
            CatAgentNew = New CatalogClass
            CatAgentNew.ActiveConnection = ConAg2009
            cmrCopy = New CommandClass
            cmrCopy.ActiveConnection = CatAgentNew.ActiveConnection
            cmrCopy.CommandText = "DROP TABLE Report"
            cmrCopy.Execute()
            cmrCopy.ActiveConnection = Nothing
            cmrCopy = Nothing
            CatAgentNew = Nothing
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "Error Deleting Copied Report Table!", True)
            Return False
        End Try
        Try

            CatAgentNew = New CatalogClass
            CatAgentNew.ActiveConnection = ConAg2009
            gp_NTQuerySQL(CatAgentNew)
            CatAgentNew = Nothing
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "Error Creating New Agent Table!", True)
            Return False
        End Try
        Try
            CatAgentNew = New CatalogClass
            CatAgentNew.ActiveConnection = ConAg2009
            gp_NTAutoRunSQL(CatAgentNew)
            CatAgentNew = Nothing
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "Error Creating New Agent Table!", True)
            Return False
        End Try

        Dim drAutoRun, drQuery As DataTable
        Dim ls_Qno, ls_Freq, lscopyPrint, ls_PrintName As String
        Dim ls_Subject, ls_EmailTo, ls_ChkEmpl, ls_ProcessOn, ls_CHkClientGps As String
        Dim ls_ChkRptGps, ls_CHkEmplTitles, ls_EmailEmplTitles, ls_BodyText, ls_EmailClientGps As String
        Dim ls_ChkPreview As String, li_AutoRunCtr As Integer
        Dim ConAgCopy2 As OleDbConnection
        Dim ls_UpdateID, ls_UnId, ls_SQLOLEDB, ls_ViewPreview As String
        Dim ls_Query, ls_StDate, ls_Enddate As String
        Dim ls_Q1On As String, ls_Q2On As String, ls_Q3On As String
        Dim ls_Q4On As String, ls_Q5On As String, ls_Q6On As String
        Dim ls_Q1And As String, ls_Q2And As String, ls_Q3And As String
        Dim ls_Q4And As String, ls_Q5And As String, ls_Q6And As String
        Dim ls_Q1Field As String, ls_Q2Field As String, ls_Q3Field As String
        Dim ls_Q4Field As String, ls_Q5Field As String, ls_Q6Field As String
        Dim ls_Q1RangeOn As String, ls_Q2RangeOn As String
        Dim ls_Q1RangeType As String, ls_Q2RangeType As String
        Dim ls_Q1From As String, ls_Q2From As String, ls_Q3From As String
        Dim ls_Q4From As String, ls_Q5From As String, ls_Q6From As String
        Dim ls_Q1To As String, ls_Q2To As String, ls_Q3To As String
        Dim ls_Q4To As String, ls_Q5To As String, ls_Q6To As String
        Dim ls_QueryString As String
        Dim ls_QueryAppend As String, ls_Automate As String
        Dim ls_QSAnd As String, ls_QSon As String, ls_IsBQDB As String
        Dim ls_DBPwd As String, ls_LocalDBName As String, ls_DBSqlServerName As String
        Dim ls_DBSQLUserId As String
        Dim ls_SysDbSQL As String
        Dim conSysDb As OleDbConnection
        Dim dtSysDb As DataTable = Nothing
        Dim oRegAgent As RegistryKey
        Dim ls_RegSubKey As String
        Dim ls_keyname As String
        Dim ls_Value As String
        Try

            ls_ConnAgentCopy = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & ls_Agent2008Path & _
                            ";Jet OLEDB:Database Password=" & gs_DBAPpwd

            ConAgCopy2 = New OleDbConnection
            With ConAgCopy2
                .ConnectionString = ls_ConnAgentCopy
                .Open()
            End With
            drAutoRun = gf_GetDataTable("SELECT * FROM AutoRunSettings", ConAgCopy2)
            If drAutoRun Is Nothing Then
                gs_AgentDir = ls_Agent2009Path
                Return True
            End If

            ConAgent2009 = New OleDbConnection
            With ConAgent2009
                .ConnectionString = ConAg2009
                .Open()
            End With
            drQuery = gf_GetDataTable("SELECT GroupID, QueryName FROM Report", ConAgCopy2)
            If drAutoRun Is Nothing Then
                gs_AgentDir = ls_Agent2009Path

                Return True
            End If
            ' Each old AutoRunSettings row is rebuilt as a literal INSERT. Numeric flags go in
            ' bare, text in quotes, and ProcessOn between # signs as a Jet date literal, while the
            ' new StartDate and EndDate get fixed values. Failed inserts are skipped.
            For li_AutoRunCtr = 0 To drAutoRun.Rows.Count - 1
                ls_Automate = drAutoRun.Rows(li_AutoRunCtr).Item("AutoRunNo") & ""
                ls_Qno = CStr(drAutoRun.Rows(li_AutoRunCtr).Item("QueryID"))
                ls_Freq = drAutoRun.Rows(li_AutoRunCtr).Item("Frequency") & ""
                lscopyPrint = drAutoRun.Rows(li_AutoRunCtr).Item("ActionPrint") & ""
                ls_PrintName = drAutoRun.Rows(li_AutoRunCtr).Item("Printername") & ""
                ls_ChkPreview = drAutoRun.Rows(li_AutoRunCtr).Item("ActionPreview") & ""
                ls_Subject = drAutoRun.Rows(li_AutoRunCtr).Item("ActionEmail") & ""
                ls_EmailTo = drAutoRun.Rows(li_AutoRunCtr).Item("EmailTo") & ""
                ls_ChkEmpl = drAutoRun.Rows(li_AutoRunCtr).Item("ActionEmpGps") & ""
                ls_ChkRptGps = drAutoRun.Rows(li_AutoRunCtr).Item("EmailEmpGps") & ""
                ls_CHkClientGps = drAutoRun.Rows(li_AutoRunCtr).Item("ActionClientGps") & ""
                ls_EmailClientGps = drAutoRun.Rows(li_AutoRunCtr).Item("EmailClientGps") & ""
                ls_CHkEmplTitles = drAutoRun.Rows(li_AutoRunCtr).Item("ActionEmaiLEmplTitle") & ""
                ls_EmailEmplTitles = drAutoRun.Rows(li_AutoRunCtr).Item("EmailEmpLTitles") & ""
                ls_BodyText = drAutoRun.Rows(li_AutoRunCtr).Item("Emailbody") & ""
                ls_ProcessOn = drAutoRun.Rows(li_AutoRunCtr).Item("ProcessOn") & ""
                ls_StDate = "1/1/2006"
                ls_Enddate = "1/1/2020"
                ls_Query = "INSERT INTO AutoRunSettings(AutoRunNo, QueryID,Frequency,"
                ls_Query = ls_Query & "ActionPrint,Printername,ActionPreview,ActionEmail,EmailTo,ActionEmpGps,EmailEmpGps,"
                ls_Query = ls_Query & "ActionClientGps,EmailClientGps,ActionEmaiLEmplTitle,EmailEmpLTitles,Emailbody,ProcessOn,StartDate,"
                ls_Query = ls_Query & "EndDate)"
                ls_Query = ls_Query & " VALUES("
                ls_Query = ls_Query & "'" & ls_Automate & "', " & ls_Qno & ","
                ls_Query = ls_Query & ls_Freq & ","
                ls_Query = ls_Query & lscopyPrint & ",'"
                ls_Query = ls_Query & ls_PrintName & "',"
                ls_Query = ls_Query & ls_ChkPreview & ","
                ls_Query = ls_Query & ls_Subject & ",'"
                ls_Query = ls_Query & ls_EmailTo & "', "
                ls_Query = ls_Query & ls_ChkEmpl & ",'"
                ls_Query = ls_Query & ls_ChkRptGps & "',"
                ls_Query = ls_Query & ls_CHkClientGps & ",'"
                ls_Query = ls_Query & ls_EmailClientGps & "',"
                ls_Query = ls_Query & ls_CHkEmplTitles & ",'"
                ls_Query = ls_Query & ls_EmailEmplTitles & "', '"
                ls_Query = ls_Query & ls_BodyText & "', #"
                ls_Query = ls_Query & ls_ProcessOn & "#, #"
                ls_Query = ls_Query & ls_StDate & "#, #"
                ls_Query = ls_Query & ls_Enddate & "#)"

                cmdReport = New OleDbCommand
                With cmdReport
                    .Connection = ConAgent2009
                    .CommandType = CommandType.Text
                    .CommandText = ls_Query
                End With
                Try
                    cmdReport.ExecuteNonQuery()
                Catch
                Finally
                    cmdReport = Nothing
                End Try
            Next

            drAutoRun = gf_GetDataTable("SELECT * FROM Report", ConAgCopy2)
            If drAutoRun Is Nothing Then
                gs_AgentDir = ls_Agent2009Path
                Return True
            End If


            If drAutoRun Is Nothing Then
                gs_AgentDir = ls_Agent2009Path
                Return True
            End If

            ' Each old report is reinserted with GroupID equal to its own QueryID, matching the
            ' ReportGroup row created above, and with QueryAutomate set to 0. The variables
            ' ls_Q1And and ls_Q2And hold each other's columns, but they are also written in each
            ' other's positions, so Q1And and Q2And land where they came from.
            For li_AutoRunCtr = 0 To drAutoRun.Rows.Count - 1
                ls_UpdateID = drAutoRun.Rows(li_AutoRunCtr).Item("QueryID") & ""
                ls_Qno = CStr(drAutoRun.Rows(li_AutoRunCtr).Item("QueryID"))
                ls_Name = drAutoRun.Rows(li_AutoRunCtr).Item("QueryName") & ""
                ls_UnId = drAutoRun.Rows(li_AutoRunCtr).Item("QueryString") & ""
                ls_SQLOLEDB = drAutoRun.Rows(li_AutoRunCtr).Item("QueryAppend") & ""
                ls_ViewPreview = 0
                ls_Q1On = drAutoRun.Rows(li_AutoRunCtr).Item("Q1On") & ""
                ls_Q2And = drAutoRun.Rows(li_AutoRunCtr).Item("Q1And") & ""
                ls_Q1Field = drAutoRun.Rows(li_AutoRunCtr).Item("Q1Field") & ""
                ls_Q1From = drAutoRun.Rows(li_AutoRunCtr).Item("Q1From") & ""
                ls_Q1To = drAutoRun.Rows(li_AutoRunCtr).Item("Q1To") & ""
                ls_Q1RangeOn = drAutoRun.Rows(li_AutoRunCtr).Item("Q1RangeOn") & ""
                ls_Q1RangeType = drAutoRun.Rows(li_AutoRunCtr).Item("Q1RangeType") & ""
                ls_Q2On = drAutoRun.Rows(li_AutoRunCtr).Item("Q2On") & ""
                ls_Q1And = drAutoRun.Rows(li_AutoRunCtr).Item("Q2And") & ""
                ls_Q2Field = drAutoRun.Rows(li_AutoRunCtr).Item("Q2Field") & ""
                ls_Q2From = drAutoRun.Rows(li_AutoRunCtr).Item("Q2From") & ""
                ls_Q2To = drAutoRun.Rows(li_AutoRunCtr).Item("Q2To") & ""
                ls_Q2RangeOn = drAutoRun.Rows(li_AutoRunCtr).Item("Q2RangeOn") & ""
                ls_Q2RangeType = drAutoRun.Rows(li_AutoRunCtr).Item("Q2RangeType") & ""
                ls_Q3On = drAutoRun.Rows(li_AutoRunCtr).Item("Q3On") & ""
                ls_Q4On = drAutoRun.Rows(li_AutoRunCtr).Item("Q4On") & ""
                ls_Q5On = drAutoRun.Rows(li_AutoRunCtr).Item("Q5On") & ""
                ls_Q6On = drAutoRun.Rows(li_AutoRunCtr).Item("Q6On") & ""
                ls_Q3And = drAutoRun.Rows(li_AutoRunCtr).Item("Q3And") & ""
                ls_Q4And = drAutoRun.Rows(li_AutoRunCtr).Item("Q4And") & ""
                ls_Q5And = drAutoRun.Rows(li_AutoRunCtr).Item("Q5And") & ""
                ls_Q6And = drAutoRun.Rows(li_AutoRunCtr).Item("Q6And") & ""
                ls_Q3Field = drAutoRun.Rows(li_AutoRunCtr).Item("Q3Field") & ""
                ls_Q4Field = drAutoRun.Rows(li_AutoRunCtr).Item("Q4Field") & ""
                ls_Q5Field = drAutoRun.Rows(li_AutoRunCtr).Item("Q5Field") & ""
                ls_Q6Field = drAutoRun.Rows(li_AutoRunCtr).Item("Q6Field") & ""
                ls_Q3From = drAutoRun.Rows(li_AutoRunCtr).Item("Q3From") & ""
                ls_Q4From = drAutoRun.Rows(li_AutoRunCtr).Item("Q4From") & ""
                ls_Q5From = drAutoRun.Rows(li_AutoRunCtr).Item("Q5From") & ""
                ls_Q6From = drAutoRun.Rows(li_AutoRunCtr).Item("Q6From") & ""
                ls_Q3To = drAutoRun.Rows(li_AutoRunCtr).Item("Q3To") & ""
                ls_Q4To = drAutoRun.Rows(li_AutoRunCtr).Item("Q4To") & ""
                ls_Q5To = drAutoRun.Rows(li_AutoRunCtr).Item("Q5To") & ""
                ls_Q6To = drAutoRun.Rows(li_AutoRunCtr).Item("Q6To") & ""
                ls_QueryString = drAutoRun.Rows(li_AutoRunCtr).Item("QueryReportName") & ""
                ls_QueryAppend = drAutoRun.Rows(li_AutoRunCtr).Item("QueryReportpath") & ""
                ls_QSAnd = drAutoRun.Rows(li_AutoRunCtr).Item("QSAnd") & ""
                ls_QSon = drAutoRun.Rows(li_AutoRunCtr).Item("QSon") & ""
                ls_IsBQDB = drAutoRun.Rows(li_AutoRunCtr).Item("IsBQDB") & ""
                ls_LocalDBName = drAutoRun.Rows(li_AutoRunCtr).Item("DBName") & ""
                ls_DBPwd = drAutoRun.Rows(li_AutoRunCtr).Item("DBPwd") & ""
                ls_DBSqlServerName = drAutoRun.Rows(li_AutoRunCtr).Item("DBSQLServerName") & ""
                ls_DBSQLUserId = drAutoRun.Rows(li_AutoRunCtr).Item("DBSQLUserID") & ""

                ' Database references are adjusted only when DBName is set. IsBQDB 1 clears the
                ' server name. IsBQDB 2 with a server looks in that server's master catalog, using
                ' Windows authentication, for a database named DBName followed by 2009, and if one
                ' exists the report points to it. Any failure in that lookup keeps the old name.
                If ls_LocalDBName <> "" Then
                    If CDbl(ls_IsBQDB) = 1 Then
                        ls_DBSqlServerName = ""
                    End If
                    If CDbl(ls_IsBQDB) = 2 AndAlso (Not ls_DBSqlServerName = "" And Not ls_LocalDBName = "") Then
                        ' Use the 2009 copy of the SQL Server database when one exists
                        ls_SysDbSQL = "SELECT * FROM MASTER.DBO.SYSDATABASES WHERE NAME = '" & ls_LocalDBName & "2009'"
                        conSysDb = New OleDbConnection
                        conSysDb.ConnectionString = "Provider=SQLOLEDB.1;Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=master;Data Source=" & ls_DBSqlServerName
                        Try
                            If conSysDb.State <> ConnectionState.Open Then
                                conSysDb.Open()
                            End If
                            dtSysDb = gf_GetDataTable(ls_SysDbSQL, conSysDb)
                            If dtSysDb.Rows.Count <> 0 Then
                                ls_LocalDBName = ls_LocalDBName & "2009"
                            End If
                            If conSysDb.State = ConnectionState.Open Then
                            End If
                        Catch
                        Finally
                            If dtSysDb IsNot Nothing Then
                                dtSysDb.Dispose()
                            End If
                            conSysDb.Dispose()
                        End Try
                    End If
                End If

                ls_Query = "INSERT INTO Report(QueryID, GroupID, QueryName,"
                ls_Query = ls_Query & "QueryString,QueryAppend,QueryAutomate,Q1On,Q1And,Q1Field,Q1From,"
                ls_Query = ls_Query & "Q1To,Q1RangeOn,Q1RangeType,Q2On,Q2And,Q2Field,Q2From,"
                ls_Query = ls_Query & "Q2To,Q2RangeOn,Q2RangeType,Q3On,Q4On,Q5On,Q6On,"
                ls_Query = ls_Query & "Q3And,Q4And,Q5And,Q6And,Q3Field,Q4Field,"
                ls_Query = ls_Query & "Q5Field,Q6Field,Q3From,Q4From,Q5From,Q6From,Q3To,"
                ls_Query = ls_Query & "Q4To,Q5To,Q6To,QueryReportName,QueryReportpath,QSAnd,QSon,"
                ls_Query = ls_Query & "DBName,IsBQDB,DBPwd,DBSQLServerName,DBSQLUserID"
                ls_Query = ls_Query & ")"
                ls_Query = ls_Query & " VALUES("
                ls_Query = ls_Query & "" & ls_Qno & ", "
                ls_Query = ls_Query & ls_UpdateID & ", '"
                ls_Query = ls_Query & gf_CleanString(ls_Name) & "', '"
                ls_Query = ls_Query & ls_UnId & "', "
                ls_Query = ls_Query & ls_SQLOLEDB & ", "
                ls_Query = ls_Query & ls_ViewPreview & ", "
                ls_Query = ls_Query & ls_Q1On & ", "
                ls_Query = ls_Query & ls_Q2And & ", '"
                ls_Query = ls_Query & ls_Q1Field & "', '"
                ls_Query = ls_Query & ls_Q1From & "', '"
                ls_Query = ls_Query & ls_Q1To & "', "
                ls_Query = ls_Query & ls_Q1RangeOn & ", '"
                ls_Query = ls_Query & ls_Q1RangeType & "', "
                ls_Query = ls_Query & ls_Q2On & ", "
                ls_Query = ls_Query & ls_Q1And & ", '"
                ls_Query = ls_Query & ls_Q2Field & "', '"
                ls_Query = ls_Query & ls_Q2From & "', '"
                ls_Query = ls_Query & ls_Q2To & "', "
                ls_Query = ls_Query & ls_Q2RangeOn & ", '"
                ls_Query = ls_Query & ls_Q2RangeType & "', "
                ls_Query = ls_Query & ls_Q3On & ", "
                ls_Query = ls_Query & ls_Q4On & ", "
                ls_Query = ls_Query & ls_Q5On & ", "
                ls_Query = ls_Query & ls_Q6On & ", "
                ls_Query = ls_Query & ls_Q3And & ", "
                ls_Query = ls_Query & ls_Q4And & ", "
                ls_Query = ls_Query & ls_Q5And & ", "
                ls_Query = ls_Query & ls_Q6And & ", '"
                ls_Query = ls_Query & ls_Q3Field & "', '"
                ls_Query = ls_Query & ls_Q4Field & "', '"
                ls_Query = ls_Query & ls_Q5Field & "', '"
                ls_Query = ls_Query & ls_Q6Field & "', '"
                ls_Query = ls_Query & ls_Q3From & "', '"
                ls_Query = ls_Query & ls_Q4From & "', '"
                ls_Query = ls_Query & ls_Q5From & "', '"
                ls_Query = ls_Query & ls_Q6From & "', '"
                ls_Query = ls_Query & ls_Q3To & "', '"
                ls_Query = ls_Query & ls_Q4To & "', '"
                ls_Query = ls_Query & ls_Q5To & "', '"
                ls_Query = ls_Query & ls_Q6To & "', '"
                ls_Query = ls_Query & ls_QueryString & "', '"
                ls_Query = ls_Query & ls_QueryAppend & "', "
                ls_Query = ls_Query & ls_QSAnd & ", "
                ls_Query = ls_Query & ls_QSon & ", '"
                ls_Query = ls_Query & ls_LocalDBName & "', '"
                ls_Query = ls_Query & ls_IsBQDB & "', '"
                ls_Query = ls_Query & ls_DBPwd & "', '"
                ls_Query = ls_Query & ls_DBSqlServerName & "', '"
                ls_Query = ls_Query & ls_DBSQLUserId

                ls_Query = ls_Query & "')"

                cmdReport = New OleDbCommand
                With cmdReport
                    .Connection = ConAgent2009
                    .CommandType = CommandType.Text
                    .CommandText = ls_Query
                End With
                Try
                    cmdReport.ExecuteNonQuery()
                Catch
                Finally
                    cmdReport = Nothing
                End Try
            Next

            MessageBox.Show("Whereever applicable, BillQuick Agent has updated the report database reference from BillQuick 2008 to BillQuick 2009." & vbNewLine & _
                                   "However the report location remains unchanged." & vbNewLine & _
                                   "If you want to change the location of the reports, you can do it in Report Scheduler screen", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)

            ' Relationships are added only after all rows have been copied, followed by the table
            ' from gp_NTAGSTableSQL.
            Try
                CatAgentNew = New CatalogClass
                CatAgentNew.ActiveConnection = ConAg2009
                gp_NDRelationships(CatAgentNew)
                CatAgentNew = Nothing
            Catch ex As Exception
                gp_ExceptionHandler(ex, False, "Error Creating New Agent Table!", True)
                Return False
            End Try

            Try
                CatAgentNew = New CatalogClass
                CatAgentNew.ActiveConnection = ConAg2009
                gp_NTAGSTableSQL(CatAgentNew)
                CatAgentNew = Nothing
            Catch ex As Exception
                gp_ExceptionHandler(ex, False, "Error Creating New Agent Table!", True)
                Return False
            End Try
            Try

                ' Every value of the older AG90 key under HKEY_CURRENT_USER is rewritten through
                ' gp_WritetoReg. When that key does not exist, OpenSubKey returns Nothing,
                ' GetValueNames throws, and the conversion returns False.
                oRegAgent = Registry.CurrentUser.OpenSubKey("Software\BRINOMEX\AG90", True)
                For Each ls_RegSubKey In oRegAgent.GetValueNames()
                    ls_keyname = ls_RegSubKey
                    ls_Value = oRegAgent.GetValue(ls_RegSubKey)
                    gp_WritetoReg(ls_keyname, ls_Value)
                Next
            Catch ex As Exception
                gp_ExceptionHandler(ex, False, "Error Creating New Agent Table!", True)
                Return False
            End Try
            gs_AgentDir = ls_Agent2009Path
            ' gs_AgentDir is set before the alerts are imported; the result of gf_ImportAlertData
            ' does not change the True returned here.
            gf_ImportAlertData(ls_Agent2008Path, ls_Agent2009Path)
            Return True
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "Error Creating New Agent Table!", True)
            Return False
        Finally
            Application.DoEvents()
            Cursor.Current = Cursors.Default

        End Try
    End Function
    ''' <summary>
    ''' Copies AlertDetails rows from the older alert database into the new one. Both paths are
    ''' derived by replacing Agent.mdb with AlertDB.mdb, so C:\App\Agent.mdb becomes
    ''' C:\App\AlertDB.mdb. Both files must exist, or False is returned. These connections carry no
    ''' database password.
    ''' </summary>
    Public Function gf_ImportAlertData(ByVal PrevPath As String, ByVal NewPath As String)
        PrevPath = PrevPath.Replace("Agent.mdb", "AlertDB.mdb")
        NewPath = NewPath.Replace("Agent.mdb", "AlertDB.mdb")
        If Not File.Exists(NewPath) Or Not File.Exists(PrevPath) Then
            Return False
        End If
        Dim STRConn, STRConn2 As String
        Dim con As New OleDbConnection
        Try
            Dim conn2 As OleDbConnection, cb As OleDbCommandBuilder
            Dim da As OleDbDataAdapter, dr As DataRow
            Dim ds As DataSet, drPrev As DataTable, i As Int32

            STRConn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & NewPath
            STRConn2 = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PrevPath

            With con
                .ConnectionString = STRConn2
                .Open()
            End With

            drPrev = gf_GetDataTable("SELECT * FROM AlertDetails", con)

            If drPrev Is Nothing Then
                gs_AgentDir = NewPath
                Return False
            End If

            conn2 = New OleDbConnection
            With conn2
                .ConnectionString = STRConn
                .Open()
            End With

            da = New OleDbDataAdapter("SELECT * FROM AlertDetails", conn2)
            ds = New DataSet
            da.Fill(ds, "AlertDetails")
            cb = New OleDbCommandBuilder(da)

            ' Each row copies every column by name and is saved with its own Update. A row the
            ' target rejects, such as a duplicate key, is removed from the DataTable, so it
            ' neither blocks the next row nor gets retried with it.
            For i = 0 To drPrev.Rows.Count - 1
                dr = ds.Tables("AlertDetails").NewRow
                dr.BeginEdit()
                dr("AlertDetailsID") = drPrev.Rows(i).Item("AlertDetailsID")
                dr("AlertName") = drPrev.Rows(i).Item("AlertName")
                dr("AlertID") = drPrev.Rows(i).Item("AlertID")
                dr("CompValue") = drPrev.Rows(i).Item("CompValue")
                dr("CompFieldOperator") = drPrev.Rows(i).Item("CompFieldOperator")
                dr("HasEmailAddressAlert") = drPrev.Rows(i).Item("HasEmailAddressAlert")
                dr("EmailAddresses") = drPrev.Rows(i).Item("EmailAddresses")
                dr("HasCGAlert") = drPrev.Rows(i).Item("HasCGAlert")
                dr("CGID") = drPrev.Rows(i).Item("CGID")
                dr("HasEGAlert") = drPrev.Rows(i).Item("HasEGAlert")
                dr("EGID") = drPrev.Rows(i).Item("EGID")
                dr("HasVGAlert") = drPrev.Rows(i).Item("HasVGAlert")
                dr("VGID") = drPrev.Rows(i).Item("VGID")
                dr("HasOtherEmailAlert") = drPrev.Rows(i).Item("HasOtherEmailAlert")
                dr("OtherEmailAddresses") = drPrev.Rows(i).Item("OtherEmailAddresses")
                dr("EmailSubject") = drPrev.Rows(i).Item("EmailSubject")
                dr("EmailMessageBody") = drPrev.Rows(i).Item("EmailMessageBody")
                dr("HasOnScreenAlert") = drPrev.Rows(i).Item("HasOnScreenAlert")
                dr("DateOn") = drPrev.Rows(i).Item("DateOn")
                dr("DateAnd") = drPrev.Rows(i).Item("DateAnd")
                dr("DateFrom") = drPrev.Rows(i).Item("DateFrom")
                dr("DateTo") = drPrev.Rows(i).Item("DateTo")
                dr("FilterOn1") = drPrev.Rows(i).Item("FilterOn1")
                dr("FilterAnd1") = drPrev.Rows(i).Item("FilterAnd1")
                dr("Filter1a") = drPrev.Rows(i).Item("Filter1a")
                dr("Filter1b") = drPrev.Rows(i).Item("Filter1b")
                dr("FilterOn2") = drPrev.Rows(i).Item("FilterOn2")
                dr("FilterAnd2") = drPrev.Rows(i).Item("FilterAnd2")
                dr("Filter2a") = drPrev.Rows(i).Item("Filter2a")
                dr("Filter2b") = drPrev.Rows(i).Item("Filter2b")
                dr("FilterOn3") = drPrev.Rows(i).Item("FilterOn3")
                dr("FilterAnd3") = drPrev.Rows(i).Item("FilterAnd3")
                dr("Filter3a") = drPrev.Rows(i).Item("Filter3a")
                dr("Filter3b") = drPrev.Rows(i).Item("Filter3b")
                dr("FilterOn4") = drPrev.Rows(i).Item("FilterOn4")
                dr("FilterAnd4") = drPrev.Rows(i).Item("FilterAnd4")
                dr("Filter4a") = drPrev.Rows(i).Item("Filter4a")
                dr("Filter4b") = drPrev.Rows(i).Item("Filter4b")
                dr("MaxMessages") = drPrev.Rows(i).Item("MaxMessages")
                dr("LastModified") = drPrev.Rows(i).Item("LastModified")
                dr("Active") = drPrev.Rows(i).Item("Active")
                dr("LastAlertSentOn") = drPrev.Rows(i).Item("LastAlertSentOn")
                dr("SendCount") = drPrev.Rows(i).Item("SendCount")
                dr("IgnoreLastScanDate") = drPrev.Rows(i).Item("IgnoreLastScanDate")
                dr.EndEdit()
                ds.Tables("AlertDetails").Rows.Add(dr)

                Try
                    da.Update(ds.Tables("AlertDetails"))
                Catch ex As Exception
                    ds.Tables("AlertDetails").Rows.Remove(dr)
                    dr = Nothing
                End Try

            Next
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "Error importing Alert data!", True)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Runs pSQL on pConn and returns the rows in a new DataTable. Fill opens a closed connection
    ''' and closes it again, and leaves an open one open. Any failure is swallowed and Nothing is
    ''' returned, which is why callers such as ConvertAgentDBTo2009 test the result for Nothing. The
    ''' Finally disposes the adapter and command.
    ''' </summary>
    Public Function gf_GetDataTable(ByVal pSQL As String, ByRef pConn As OleDbConnection) As DataTable
        Dim Cmd As OleDbCommand
        Dim DA As OleDbDataAdapter
        Try
            Cmd = New OleDbCommand
            With Cmd
                .CommandType = CommandType.Text
                .Connection = pConn
                .CommandText = pSQL
            End With
            Dim dt As DataTable
            dt = New DataTable
            DA = New OleDbDataAdapter(Cmd)
            DA.Fill(dt)
            Return dt
        Catch
        Finally
            DA.Dispose()
            Cmd.Dispose()
        End Try
    End Function
End Module
