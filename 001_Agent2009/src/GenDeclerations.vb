' Holds the program's shared state as public module fields, and supplies helper routines that
' forms call. The state covers connection settings, folder paths, company details, product and
' licence values, message-box style constants and shared data tables. gf_CreateNewFile builds a
' new password-protected Jet database beside the executable. It does this by running the
' table-creation routines in a fixed order over one ADOX catalog connection, then records the
' file's path in the registry. The other helpers run scalar queries on a passed or global OLE DB
' connection, find report files in subfolders, and turn report filter captions into Crystal
' Reports field references while rewriting the user's range values. They also point a report's
' connections at a SQL Server database and format dates as strings.
Imports System.Data.OleDb
Imports ADOX
Imports ADODB
Imports System.Windows.Forms
Imports System.IO

Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports AxMSMAPI
Imports Microsoft.VisualBasic
Imports System.Windows.Forms.ToolBarButton
Imports System.ServiceProcess
Imports BQTimeLock100Net.ClsTimeLock

''' <summary>
''' Every field below is shared by the whole program, so a value set by one form or routine is the
''' value every other caller reads until it is assigned again.
''' </summary>
Module GenDeclerations
    Public gi_BQUserCount As Short
    Public gb_AgentLoad As Boolean
    Public gb_AgentMsgLoad As Boolean
    Public gb_FrmReports As Boolean
    Public gl_ConnectTimeout As Integer
    Public gl_ConnectMode As Integer
    Public gl_CursorLocation As Integer
    Public gs_TempDBDir As String
    Public gs_Provider As String
    Public gi_askforDatafile As Short
    Public gb_fileOK As Boolean
    Public gb_restart As Boolean
    Public gb_settings As Boolean
    Public ls_TempDBDir As String
    Public gs_ReportDir As String
    Public gs_Password As String
    Public gs_ConnectString As String
    Public gs_ProgfilesCommonPath As String
    Public gs_DBDir As String
    Public gs_SettingsPath As String
    Public gs_DBpwd As String
    Public gs_DBAPpwd As String
    Public gs_LastTmrProcCall As String
    Public gi_IsCurrentReport As Short
    Public gs_DBName As String
    Public gs_Directory As String
    Public gs_WeekDay As String
    Public gi_chkKey As Short
    Public gi_EvalCopy As Boolean
    Public fs_dbdir As String
    Public gs_ExpDate As String
    Public gs_RegKey As String
    Public gs_TempPassword As String
    Public gb_AllowAP As Boolean
    Public gs_UserID As String
    Public gsHelpFilePath As String
    Public gs_SecurityOn As String
    Public gi_PassedSecurity As Short
    Public gbSQLConnectStatusDispalyed As Boolean
    Public hCRPEMod As Integer
    Public hCRWRAPMod As Integer
    Public gi_ReturnStatus As Short
    Public iCounter As Integer
    Public gs_CoName As String
    Public gs_Address As String
    Public gs_CoCity As String
    Public gs_CoState As String
    Public gs_CoZip As String
    Public gs_CoPhone As String
    Public gs_CoFax As String
    Public gl_NumofEmp As Short
    Public gs_TempUserID As String
    Public Num_of_open_ConBQ As Short
    Public gi_EndApp As Short
    Public gs_DataProvider As String
    Public gs_ServerName As String
    Public gs_InitialCatalog As String
    Public gs_DBUserid As String
    Public gs_DBPassword As String
    ''' <summary>
    ''' Equals MsgBoxStyle.Information (64) with the OK button, whose value is 0.
    ''' </summary>
    Public Const msgInfoOK As Short = 64
    ''' <summary>
    ''' Built as the question icon (32) plus the Yes/No buttons (4).
    ''' </summary>
    Public Const msgQYN As Short = 36 ' ? Yes/No
    ''' <summary>
    ''' Equals MsgBoxStyle.Critical (16) with the OK button (0).
    ''' </summary>
    Public Const msgCOK As Short = 16
    ''' <summary>
    ''' Built as the critical icon (16) plus the Yes/No buttons (4).
    ''' </summary>
    Public Const msgCYN As Short = 20 ' ? Yes/No
    ''' <summary>
    ''' These match the Win32 values: GW_CHILD for GetWindow, and HWND_TOPMOST as the insert-after
    ''' handle for SetWindowPos.
    ''' </summary>
    Public Const GW_CHILD As Short = 5
    Public Const HWND_TOPMOST As Short = -1
    Public gs_AgentDir As String
    Public gs_ConnectAgent As String
    ''' <summary>
    ''' Matches the Win32 PlaySound flag that makes the call return while the sound is still
    ''' playing.
    ''' </summary>
    Public Const SND_ASYNC As Short = 1
    Public strFirstBit As String
    Public Daily_AgentMsg As System.Data.DataTable
    Public Weekly_AgentMsg As System.Data.DataTable
    Public gs_EmailUsing As String
    Public gtb_AgentUser As System.Data.DataTable
    Public fs_ReportWanted As String
    Public dSet As System.Data.DataSet
    Public fa_Autorunstng As System.Data.OleDb.OleDbDataAdapter
    Public objBQInstrumentGlobal As BQInstrument100.clsInstrument
    ''' <summary>
    ''' Registry subkey path; it ends in a backslash so that further key or value names can be
    ''' appended straight onto it.
    ''' </summary>
    Public Const REGFOLDERFULL As String = "SOFTWARE\BRINOMEX\AG100\"
    Public tmpService As System.ServiceProcess.ServiceController
    ''' <summary>
    ''' Created with New as a field initializer, so the splash form object exists as soon as the
    ''' module is first used, before any caller shows it.
    ''' </summary>
    Public objSplash As New frmsplash
    Public gi_TimerinProgress As Boolean = False
    ''' <summary>
    ''' Declared with an upper bound of 45, so it has 46 slots, indexed 0 through 45.
    ''' </summary>
    Public gs_UserLevel(45) As String
    ''' <summary>
    ''' The connection object is created at start-up but not opened; whoever uses it must set a
    ''' connection string and open it first.
    ''' </summary>
    Public ConAG As New System.Data.OleDb.OleDbConnection
    Public DailyView As Boolean = False
    Public WeeklyView As Boolean = False
    ''' <summary>
    ''' Initial values of four default code strings; as public fields they can be reassigned at run
    ''' time.
    ''' </summary>
    Public gs_DefaultGENVAC As String = "GEN:VAC"
    Public gs_DefaultGENSICK As String = "GEN:SICK"
    Public gs_DefaultGENHOL As String = "GEN:HOL"
    Public gs_DefaultGENCOMP As String = "GEN:COMP"
    Public lb_RptErr As Boolean = False
    Public ptSQL As String = ""
    Public ls_ForceAction As Short = -1
    ' The product this copy is (the set-up wizard and the login set them again).
    Public gs_ProdCode As String = "AG09E"
    Public gs_ProdName As String
    Public gs_ProdFlavor As String
    ''' <summary>
    ''' Initial value only; being public, it can be reassigned at run time.
    ''' </summary>
    Public gs_ProdAppendChars As String = "2009V100"
    Public gs_Lickey As String = ""
    Public gvi_NumOfPaidUsers As Integer
    Public DecimalPlaces As Byte
    ' gf_OpenFile's choice 2: Agent database files, titled with the caller's caption.
    Public Const msgOpen As Short = 2
    ''' <summary>
    ''' MDB has the same value (2) as msgOpen, so either can be passed where that file choice is
    ''' expected.
    ''' </summary>
    Public Enum FileFilterEnum As Short
        MDB = 2
    End Enum

    ''' <summary>
    ''' Returns True only when every step succeeds; error paths leave the default False, except
    ''' where the handler retries through Resume CreateFile or calls this function again.
    ''' </summary>
    Public Function gf_CreateNewFile() As Boolean
        '* Creates new BQAgent database
        On Error GoTo Err_gf_CreateNewFile

        Dim ADOXDatabase As New ADOX.Catalog, IAnswer As DialogResult
        Dim s_AgentDB As String, s_error As String, s_TempDatabase As String

        ' The cursor is reset both on the success path and at the top of the error handler, so it
        ' never stays as the wait cursor.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' The shared password field is set before the connection strings are built, so the value
        ' used to create and open the file is also the one later code reads from gs_DBAPpwd.
        gs_DBAPpwd = "admin"
        ' The file name is fixed and sits in the application folder, so each run of this function
        ' targets the same file.
        s_AgentDB = regDeclarations.AppPath & "\Agent.mdb"

        '* Creates new BQAgent database (Agent.MDB)
CreateFile:
        ' This block is the target of Resume CreateFile, so a retry after the old file is deleted
        ' creates the database again from scratch.
        With ADOXDatabase
            ' Engine Type=5 asks for the Jet 4 file format, and the database password is set while
            ' the file is being created.
            .Create("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" _
             & s_AgentDB & ";" _
             & "Jet OLEDB:Engine Type=5;" & "Jet OLEDB:Database Password=" & gs_DBAPpwd & ";")
            ' Opens the catalog on the new file; each table routine below borrows this same
            ' ActiveConnection instead of opening its own.
            .let_ActiveConnection("Provider=Microsoft.Jet.OLEDB.4.0;" _
             & "Data Source=" & s_AgentDB & ";" _
             & "Jet OLEDB:Database Password=" & gs_DBAPpwd & ";")
        End With

        ' Order matters: all four tables that the relationships refer to must exist before
        ' gp_NDRelationships runs ALTER TABLE on them. Errors raised inside these routines jump to
        ' this function's error handler.
        gp_NTAgentEmployeeSQL(ADOXDatabase)

        gp_NTReportGroupSQL(ADOXDatabase)

        gp_NTQuerySQL(ADOXDatabase)

        gp_NTAutoRunSQL(ADOXDatabase)
        ' gp_NDRelationships traps its own errors and returns normally, so a failed constraint
        ' shows a message box but creation still goes on to AGSTable and ends as a success.
        gp_NDRelationships(ADOXDatabase)
        gp_NTAGSTableSQL(ADOXDatabase)
        ' The catalog's connection is closed before the object is released, so the new file is not
        ' left held open by this routine.
        gp_CloseCatalogConnection(ADOXDatabase)
        ADOXDatabase = Nothing

        MessageBox.Show("New database was created successfully.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Records the new file both in the registry and in gs_AgentDir, so later code can find the
        ' database.
        gp_WritetoReg("AgentDatabase", s_AgentDB)
        gs_AgentDir = s_AgentDB
        gf_CreateNewFile = True
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Exit Function
' Closing the catalog connection first releases the partly built file, which the Yes branch below
' then deletes.
Err_gf_CreateNewFile:
        System.Windows.Forms.Cursor.Current = Cursors.Default
        gp_CloseCatalogConnection(ADOXDatabase)

        ' For this error code the user may delete the existing file and rebuild it through Resume
        ' CreateFile. Otherwise they pick another file, and an empty choice ends the whole process
        ' with End.
        If Err.Number = -2147217897 Then
            IAnswer = MessageBox.Show("Database already exists. Would you like to delete it?", "BillQuick Agent", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            If IAnswer = DialogResult.Yes Then
                System.IO.File.Delete(s_AgentDB)
                Resume CreateFile
            Else
                ' msgOpen selects the Agent-database file choice in gf_OpenFile; the result is
                ' trimmed, so a blank or cancelled choice compares equal to the empty string.
                gs_AgentDir = Trim(gf_OpenFile((msgOpen), "", "Open BillQuick Agent Database"))
                If gs_AgentDir <> "" Then
                    gp_WritetoReg("AgentDatabase", gs_AgentDir)
                Else
                    End
                End If
            End If
        End If
        ' For this code, Yes re-runs the create step and No returns False without touching the
        ' registry.
        If Err.Number = -2147467259 Then
            IAnswer = MessageBox.Show("Database does not exist. Would you like to create it?", "BillQuick Agent", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
            If IAnswer = DialogResult.Yes Then
                Resume CreateFile
            Else
                Exit Function
            End If
        End If

        ' This code produces a plain warning and returns False; nothing is deleted or retried.
        If Err.Number = 3204 Then 'File of same name exists
            gf_CreateNewFile = False
            s_TempDatabase = "The name of the new database file you are" & vbNewLine
            s_TempDatabase = s_TempDatabase & "trying to create already exists!  Please delete" & vbNewLine
            s_TempDatabase = s_TempDatabase & "or rename the existing file, or choose" & vbNewLine
            s_TempDatabase = s_TempDatabase & "a different file name."

            MessageBox.Show(s_TempDatabase, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Function
        Else
            ' Re-arms the handler to the label below; execution then falls straight into that
            ' label with the current Err value unchanged.
            On Error GoTo Err_gf_CreateNewFileErr
        End If

Err_gf_CreateNewFileErr:
        If Err.Number = -2147467259 Then
            s_error = "BillQuick Agent cannot find database." & vbNewLine
            s_error = s_error & "Do you want to locate your database." & vbNewLine
            s_error = s_error & "Click YES else Click NO to create a new database."

            ' Answering No calls this function again from the start, while Yes lets the user
            ' browse for an existing file. An empty selection ends the process.
            If MessageBox.Show(s_error, "BillQuick Agent", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                Call gf_CreateNewFile()
            Else
                Dim s_Database As String
                s_Database = Trim(gf_OpenFile((msgOpen), "", "Open BillQuick Agent Database"))
                If Trim(s_Database) <> "" Then
                    gp_WritetoReg("AgentDatabase", s_Database)
                Else
                    End
                End If

            End If

        End If

        ' Any error code not matched above ends here, with the function's default value of False.
        Exit Function

    End Function
    ''' <summary>
    ''' Does nothing when the catalog is Nothing or its connection was never set, so the error
    ''' handler can call it however far creation got.
    ''' </summary>
    Private Sub gp_CloseCatalogConnection(ByVal Cat As ADOX.Catalog)
        If Cat Is Nothing Then Exit Sub
        If Cat.ActiveConnection IsNot Nothing Then Cat.ActiveConnection.Close()
    End Sub
    ''' <summary>
    ''' Creates the Agent table, one row per EmployeeID, with a flag and an hours column for each
    ''' weekday plus daily and weekly grace values. It has no error handler, so a failure goes to
    ''' the caller's handler.
    ''' </summary>
    Public Sub gp_NTAgentEmployeeSQL(ByRef Cat As ADOX.Catalog)
        Dim cmd As New ADODB.Command

        cmd.let_ActiveConnection(Cat.ActiveConnection)

        Dim strSQL
        strSQL = "CREATE TABLE Agent("
        strSQL = strSQL & " EmployeeID VARCHAR(65) NOT NULL,"
        strSQL = strSQL & " Frequency SMALLINT NOT NULL,"
        strSQL = strSQL & " DailyGrace FLOAT NULL DEFAULT 0,"
        strSQL = strSQL & " WeeklyGrace FLOAT NULL DEFAULT 0,"

        strSQL = strSQL & " wdSunday SMALLINT NULL,"
        strSQL = strSQL & " HrsOnSun FLOAT NULL DEFAULT 0,"
        strSQL = strSQL & " wdMonday SMALLINT NULL,"
        strSQL = strSQL & " HrsOnMon FLOAT NULL DEFAULT 0,"
        strSQL = strSQL & " wdTuesday SMALLINT NULL,"
        strSQL = strSQL & " HrsOnTue FLOAT NULL DEFAULT 0,"
        strSQL = strSQL & " wdWednesday SMALLINT NULL,"
        strSQL = strSQL & " HrsOnWed FLOAT NULL DEFAULT 0,"
        strSQL = strSQL & " wdThursday SMAllINT NULL,"
        strSQL = strSQL & " HrsOnThu FLOAT NULL DEFAULT 0,"
        strSQL = strSQL & " wdFriday SMAllINT NULL,"
        strSQL = strSQL & " HrsOnFri FLOAT NULL DEFAULT 0,"
        strSQL = strSQL & " wdSaturday SMAllINT NULL,"
        strSQL = strSQL & " HrsOnSat FLOAT NULL DEFAULT 0,"
        strSQL = strSQL & " chkEmployee SMAllINT NULL"

        strSQL = strSQL & " );"

        cmd.CommandText = strSQL
        cmd.Execute()

        ' In Jet DDL, WITH PRIMARY makes this unique index the primary key, so a second row with
        ' the same EmployeeID is rejected.
        strSQL = "CREATE UNIQUE INDEX PrimaryKey ON Agent (EmployeeID) WITH PRIMARY;"
        cmd.CommandText = strSQL
        cmd.Execute()
        ' Detaching the command leaves the catalog's connection open for the next routine in
        ' gf_CreateNewFile.
        cmd.ActiveConnection = Nothing
        cmd = Nothing

    End Sub

    ''' <summary>
    ''' GroupID is an IDENTITY column, so Jet assigns it automatically and rows are inserted with
    ''' GroupName only.
    ''' </summary>
    Public Sub gp_NTReportGroupSQL(ByRef Cat As ADOX.Catalog)
        Dim cmd As New ADODB.Command

        cmd.let_ActiveConnection(Cat.ActiveConnection)

        Dim strSQL
        strSQL = "CREATE TABLE ReportGroup ("
        strSQL = strSQL & " GroupID INT IDENTITY,"
        strSQL = strSQL & " GroupName VARCHAR(200) NULL"
        strSQL = strSQL & " );"
        cmd.CommandText = strSQL
        cmd.Execute()

        strSQL = "CREATE UNIQUE INDEX PrimaryKey ON ReportGroup(GroupID) WITH PRIMARY;"
        cmd.CommandText = strSQL
        cmd.Execute()

        cmd.ActiveConnection = Nothing
        cmd = Nothing
    End Sub

    ''' <summary>
    ''' Each saved report row holds its query text, the report file name and path, the source
    ''' database's connection details, and six filter slots. Every slot has On, And, Field, From and
    ''' To columns, and only slots 1 and 2 also have RangeOn and RangeType. Every BIT column is NOT
    ''' NULL, so inserts must supply them all.
    ''' </summary>
    Public Sub gp_NTQuerySQL(ByRef Cat As ADOX.Catalog)
        Dim cmd As New ADODB.Command
        cmd.let_ActiveConnection(Cat.ActiveConnection)

        Dim strSQL
        strSQL = "CREATE TABLE Report ("
        strSQL = strSQL & " QueryID INT IDENTITY,"
        strSQL = strSQL & " GroupID INT NULL,"
        strSQL = strSQL & " QueryName VARCHAR(50) NULL,"
        strSQL = strSQL & " QueryString TEXT NULL,"
        strSQL = strSQL & " QueryAppend BIT NOT NULL,"
        strSQL = strSQL & " QueryAutomate BIT NOT NULL,"
        strSQL = strSQL & " Q1On BIT NOT NULL,"
        strSQL = strSQL & " Q1And BIT NOT NULL,"
        strSQL = strSQL & " Q1Field VARCHAR(50) NULL,"
        strSQL = strSQL & " Q1From VARCHAR(50) NULL,"
        strSQL = strSQL & " Q1To VARCHAR(50) NULL,"
        strSQL = strSQL & " Q1RangeOn VARCHAR(50) NULL,"
        strSQL = strSQL & " Q1RangeType VARCHAR(50) NULL,"
        strSQL = strSQL & " Q2On BIT NOT NULL,"
        strSQL = strSQL & " Q2And BIT NOT NULL,"
        strSQL = strSQL & " Q2Field VARCHAR(50) NULL,"
        strSQL = strSQL & " Q2From VARCHAR(50) NULL,"
        strSQL = strSQL & " Q2To VARCHAR(50) NULL,"
        strSQL = strSQL & " Q2RangeOn VARCHAR(50) NULL,"
        strSQL = strSQL & " Q2RangeType VARCHAR(50) NULL,"
        strSQL = strSQL & " Q3On BIT NOT NULL,"
        strSQL = strSQL & " Q4On BIT NOT NULL,"
        strSQL = strSQL & " Q5On BIT NOT NULL,"
        strSQL = strSQL & " Q6On BIT NOT NULL,"
        strSQL = strSQL & " Q3And BIT NOT NULL,"
        strSQL = strSQL & " Q4And BIT NOT NULL,"
        strSQL = strSQL & " Q5And BIT NOT NULL,"
        strSQL = strSQL & " Q6And BIT NOT NULL,"
        strSQL = strSQL & " Q3Field VARCHAR(50) NULL,"
        strSQL = strSQL & " Q4Field VARCHAR(50) NULL,"
        strSQL = strSQL & " Q5Field VARCHAR(50) NULL,"
        strSQL = strSQL & " Q6Field VARCHAR(50) NULL,"
        strSQL = strSQL & " Q3From VARCHAR(50) NULL,"
        strSQL = strSQL & " Q4From VARCHAR(50) NULL,"
        strSQL = strSQL & " Q5From VARCHAR(50) NULL,"
        strSQL = strSQL & " Q6From VARCHAR(50) NULL,"
        strSQL = strSQL & " Q3To VARCHAR(50) NULL,"
        strSQL = strSQL & " Q4To VARCHAR(50) NULL,"
        strSQL = strSQL & " Q5To VARCHAR(50) NULL,"
        strSQL = strSQL & " Q6To VARCHAR(50) NULL,"
        strSQL = strSQL & " QueryReportName VARCHAR(100) NULL,"
        strSQL = strSQL & " QueryReportpath VARCHAR(100) NULL,"
        strSQL = strSQL & " QSAnd BIT NOT NULL,"
        strSQL = strSQL & " QSon BIT NOT NULL,"
        strSQL = strSQL & " DBName VARCHAR(195) NULL,"
        strSQL = strSQL & " IsBQDB SMALLINT NULL,"
        strSQL = strSQL & " DBPwd VARCHAR(95) NULL,"
        strSQL = strSQL & " DBSQLServerName VARCHAR(50) NULL,"
        strSQL = strSQL & " DBSQLUserID VARCHAR(50) NULL,"
        strSQL = strSQL & " UsesWinAuth VARCHAR(50) NULL"
        strSQL = strSQL & " );"

        cmd.CommandText = strSQL
        cmd.Execute()

        strSQL = "CREATE UNIQUE INDEX PrimaryKey ON Report(QueryID) WITH PRIMARY;"
        cmd.CommandText = strSQL
        cmd.Execute()

        ' A plain, non-unique index: two reports may share a QueryName, and lookups by name can
        ' return several rows.
        strSQL = "CREATE INDEX QueryName ON Report (QueryName);"
        cmd.CommandText = strSQL
        cmd.Execute()

        cmd.ActiveConnection = Nothing
        cmd = Nothing
    End Sub
    ''' <summary>
    ''' One row per automatic run, tied to a report through QueryID. It stores the print, preview
    ''' and e-mail actions with their recipients and body, and the process, start and end dates.
    ''' </summary>
    Public Sub gp_NTAutoRunSQL(ByRef Cat As ADOX.Catalog)
        Dim cmd As New ADODB.Command

        cmd.let_ActiveConnection(Cat.ActiveConnection)

        Dim strSQL
        strSQL = "CREATE TABLE AutoRunSettings ("
        strSQL = strSQL & " AutoRunNo INT IDENTITY,"
        strSQL = strSQL & " QueryID INT  NOT NULL,"
        strSQL = strSQL & " Frequency SMALLINT  NULL,"
        strSQL = strSQL & " ActionPrint BIT  NULL,"
        strSQL = strSQL & " Printername VARCHAR(50) NULL,"
        strSQL = strSQL & " ActionPreview BIT  NULL,"
        strSQL = strSQL & " ActionEmail BIT  NULL,"
        strSQL = strSQL & " EmailTo VArchar(200) NUll,"
        strSQL = strSQL & " ActionEmpGps BIT  NULL,"
        strSQL = strSQL & " EmailEmpGps varchar(200) NULL,"
        strSQL = strSQL & " ActionClientGps BIT NOT NULL,"
        strSQL = strSQL & " EmailClientGps VARCHAR(200) NULL,"
        strSQL = strSQL & " ActionEmaiLEmplTitle BIT NOT NULL,"
        strSQL = strSQL & " EmailEmpLTitles VARCHAR(200) NULL,"
        strSQL = strSQL & " Emailbody TEXT NULL,"
        strSQL = strSQL & " ProcessOn DATE  NULL,"
        strSQL = strSQL & " StartDate DATE  NULL,"
        strSQL = strSQL & " EndDate DATE  NULL"
        strSQL = strSQL & " );"

        cmd.CommandText = strSQL
        cmd.Execute()

        strSQL = "CREATE UNIQUE INDEX PrimaryKey ON AutoRunSettings(AutoRunNo) WITH PRIMARY;"
        cmd.CommandText = strSQL
        cmd.Execute()

        cmd.ActiveConnection = Nothing
        cmd = Nothing
    End Sub

    ''' <summary>
    ''' Adds two foreign-key constraints with cascading delete and update, so child rows follow
    ''' changes to the referenced ReportGroup row. On any error it shows the error number and its
    ''' text, then returns without raising.
    ''' </summary>
    Public Sub gp_NDRelationships(ByRef Cat As ADOX.Catalog)
        On Error GoTo Err_gp_NDRelationships
        Dim cmd As New ADODB.Command
        Dim s_message As String, strSQL As String

        cmd.let_ActiveConnection(Cat.ActiveConnection)

        'Set the FK (AutoRunID)
        strSQL = "ALTER TABLE AutoRunSettings ADD CONSTRAINT AutoAutoRunSetting FOREIGN KEY (QueryID) REFERENCES ReportGroup"
        ' With ON DELETE CASCADE, deleting a referenced row also deletes the rows that point to
        ' it; ON UPDATE CASCADE carries a changed key value into them.
        strSQL = strSQL & " ON DELETE CASCADE "
        strSQL = strSQL & " ON UPDATE CASCADE "
        cmd.CommandText = strSQL
        cmd.Execute()

        'Set the FK (QueryID)
        strSQL = "ALTER TABLE Report ADD CONSTRAINT Report FOREIGN KEY (GroupID) REFERENCES ReportGroup"
        strSQL = strSQL & " ON DELETE CASCADE "
        strSQL = strSQL & " ON UPDATE CASCADE "

        cmd.CommandText = strSQL
        cmd.Execute()

        cmd.ActiveConnection = Nothing
        cmd = Nothing

        Exit Sub

Err_gp_NDRelationships:
        s_message = "An unknown Error occurred in gp_NDRelationships." & vbCrLf
        s_message = s_message & " Please contact software vendor.  Error Num: " & Err.Number & ""
        s_message = s_message & " " & vbNewLine & ErrorToString(Err.Number)

        MsgBox(s_message)
        Exit Sub

    End Sub
    ''' <summary>
    ''' A name/value store: ParamName is the primary key, so each parameter name can appear only
    ''' once and writing a name again needs an UPDATE rather than an INSERT.
    ''' </summary>
    Public Sub gp_NTAGSTableSQL(ByRef Cat As ADOX.Catalog)
        Dim cmd As New ADODB.Command

        cmd.let_ActiveConnection(Cat.ActiveConnection)
        Dim strSQL
        strSQL = "CREATE TABLE AGSTable ("
        strSQL = strSQL & " ParamName VARCHAR(200) NOT NULL,"
        strSQL = strSQL & " ParamValue VARCHAR(200) NULL"
        strSQL = strSQL & " );"

        cmd.CommandText = strSQL
        cmd.Execute()

        strSQL = "CREATE UNIQUE INDEX PrimaryKey ON AGSTable(ParamName) WITH PRIMARY;"
        cmd.CommandText = strSQL
        cmd.Execute()
        cmd.ActiveConnection = Nothing
        cmd = Nothing
    End Sub
    ''' <summary>
    ''' Opens the help file in gsHelpFilePath at the topic whose id is HelpIndex written as text.
    ''' Any exception goes to gp_ExceptionHandler instead of reaching the caller.
    ''' </summary>
    Public Sub gp_ShowHelp(ByVal HelpIndex As Short, ByRef pForm As System.Windows.Forms.Form)
        Try
            Help.ShowHelp(pForm, gsHelpFilePath, HelpNavigator.TopicId, CStr(HelpIndex))
        Catch Excep As Exception
            gp_ExceptionHandler(Excep, False, "BillQuick Agent 2009", True)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the first column of the first row as text, or an empty string when the query is
    ''' blank, returns nothing, returns NULL, or fails for any reason.
    ''' </summary>
    Public Function gf_ExecuteQueryScalar(ByVal pString As String, Optional ByRef pCN As System.Data.OleDb.OleDbConnection = Nothing) As String
        gf_ExecuteQueryScalar = ""
        ' pString must not be Nothing, because Trim runs here before the error handler below is
        ' enabled.
        If pString.Trim() = "" Then Exit Function
        Dim objCmd As System.Data.OleDb.OleDbCommand, val

        ' From here on, a failing statement is skipped. If ExecuteScalar fails, val stays Nothing,
        ' and the ToString line then fails and is skipped too, so the result stays "".
        On Error Resume Next
        ' gp_cnGlobal is called only when no connection was passed, and the command then uses
        ' cnGlobal; a passed connection is used as it stands and must already be open.
        If pCN Is Nothing Then gp_cnGlobal(True, "")
        objCmd = New System.Data.OleDb.OleDbCommand
        With objCmd
            If pCN Is Nothing Then
                .Connection = cnGlobal
            Else
                .Connection = pCN
            End If
            .CommandType = System.Data.CommandType.Text
            ' The command timeout is 90 seconds, longer than the default of 30.
            .CommandTimeout = 90
            .CommandText = pString
        End With
        val = objCmd.ExecuteScalar()
        ' A NULL value in the first cell maps to "". An empty result set instead returns Nothing,
        ' whose ToString fails and is skipped, which gives the same "".
        If val Is DBNull.Value Then
            gf_ExecuteQueryScalar = ""
        Else
            gf_ExecuteQueryScalar = val.ToString()
        End If

        objCmd = Nothing
    End Function
    ''' <summary>
    ''' Searches only the immediate subfolders of RootDir, not the folder itself or deeper levels,
    ''' then repeats the search under gs_ReportDir. It returns the first existing path, or
    ''' String.Empty if none. FileName is joined directly onto each folder path: subfolder C:\R\A
    ''' with FileName \x.rpt gives C:\R\A\x.rpt.
    ''' </summary>
    Public Function gf_GetCorrectPath(ByVal RootDir As String, ByVal FileName As String) As String
        Dim Foldername As String
        Dim BQRootFolder As String = RootDir
        Dim Path As String = ""

        Dim tmp As Boolean = False
        ' Directory.GetDirectories throws if the folder is missing, and with no handler here the
        ' exception reaches the caller.
        For Each Foldername In Directory.GetDirectories(BQRootFolder)
            Path = Foldername & FileName
            tmp = File.Exists(Path)
            If tmp Then
                Exit For
            End If
        Next
        If tmp Then
            Return Path
        Else
            ' RootDir is passed ByVal, so reusing it for the second search does not change the
            ' caller's variable.
            RootDir = gs_ReportDir

            For Each Foldername In Directory.GetDirectories(RootDir)

                Path = Foldername & FileName
                tmp = File.Exists(Path)
                If tmp Then
                    Exit For
                End If
            Next
            If tmp Then
                Return Path
            End If
        End If

        Return String.Empty
    End Function

    ''' <summary>
    ''' Maps a filter caption to a Crystal field reference in {Table.Field} form. It may also set
    ''' pFieldType and rewrite Valfrom and valTo into stored codes. A caption that matches no case
    ''' returns Nothing and leaves all three ByRef arguments as they were.
    ''' </summary>
    Public Function gf_GetReportFieldName(ByVal pName As String, ByRef pFieldType As String, Optional ByRef Valfrom As String = "", Optional ByRef valTo As String = "") As Object
        ' Many captions start with element 0 of a custom label array, so they are built at call
        ' time and follow the user's renamed labels; when two cases produce the same text, the
        ' first one wins.
        Select Case pName
            Case gs_Employee_CusLabels(0) & " Date Hired" : gf_GetReportFieldName = "{Employee.EmpDateHired}"
            Case gs_ExpenseLog_CusLabels(0) & " Date" : gf_GetReportFieldName = "{ExpenseLog.ELDate}"
            Case "Payment Date" : gf_GetReportFieldName = "{Payment.PayDate}"
            Case gs_Project_CusLabels(0) & " Start Date" : gf_GetReportFieldName = "{Project.ProjectStartDate}"
            Case gs_TimeEntry_CusLabels(0) & " Date" : gf_GetReportFieldName = "{TimeEntry.TEDate}"
            Case "Transaction Date" : gf_GetReportFieldName = "{TransactionTable.TransactionDate}"
            Case "Invoice Date" : gf_GetReportFieldName = "{TransactionTable.InvoiceDate}"
            Case "Time Expense Date" : gf_GetReportFieldName = "{TimeExpense.TEDate}"
            Case gs_ActivityCode_CusLabels(0) & " ID" : gf_GetReportFieldName = "{Activity.ActivityID}"
            Case gs_ActivityCode_CusLabels(0) & " Billable"
                ' The conversion is one-sided: from becomes -1 only for YES (any case), and to
                ' becomes 0 only for NO. Blank from and to give "0" and "-1", a range that covers
                ' both stored boolean values.
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0"
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{Activity.ActivityBillable}"
            Case gs_ActivityCode_CusLabels(0) & " Group" : gf_GetReportFieldName = "{ActivityGroup.AGID}"
            Case gs_Budget_Cuslabels(0) & " ID" : gf_GetReportFieldName = "{Budget.BudgetID}"
            Case gs_Client_CusLabels(0) & " ID" : gf_GetReportFieldName = "{Client.ClientID}"
            Case gs_Client_CusLabels(0) & " Zip Code" : gf_GetReportFieldName = "{Client.ClientZip}"
            Case gs_Client_CusLabels(0) & " Group" : gf_GetReportFieldName = "{ClientGroup.CGID}"
            Case gs_Employee_CusLabels(0) & " ID" : gf_GetReportFieldName = "{Employee.EmployeeID}"
            Case gs_Employee_CusLabels(0) & " Department" : gf_GetReportFieldName = "{Employee.EmpDepartment}"
            Case gs_Employee_CusLabels(0) & " Title" : gf_GetReportFieldName = "{Employee.EmpTitle}"
            Case gs_Employee_CusLabels(0) & " Group" : gf_GetReportFieldName = "{EmployeeGroup.EGID}"
            Case gs_ExpenseCode_CusLabels(0) & " ID" : gf_GetReportFieldName = "{Expense.ExpID}"
            Case gs_ExpenseCode_CusLabels(0) & " Group" : gf_GetReportFieldName = "{ExpenseGroup.XGID}"
            Case gs_ExpenseLog_CusLabels(0) & " Billable"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0" 'Added "-" while changing access to SQL
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{ExpenseLog.ELBillable}"
            Case gs_ExpenseLog_CusLabels(0) & " Billed"
                ' Only the text BILLED (any case) becomes P; every other value, including an empty
                ' one, becomes N.
                If Valfrom.ToUpper = "BILLED" Then Valfrom = "P" Else Valfrom = "N"
                If valTo.ToUpper = "BILLED" Then valTo = "P" Else valTo = "N"
                gf_GetReportFieldName = "{ExpenseLog.ELBilled}"
            Case gs_ExpenseLog_CusLabels(0) & " " & gs_Employee_CusLabels(0) & " ID" : gf_GetReportFieldName = "{ExpenseLog.EmployeeID}"
            Case gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseCode_CusLabels(0) & " ID" : gf_GetReportFieldName = "{ExpenseLog.ExpID}"
            Case gs_ExpenseLog_CusLabels(0) & " Flag 1"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{ExpenseLog.ELFlag1}"
            Case gs_ExpenseLog_CusLabels(0) & " Flag 2"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{ExpenseLog.ELFlag2}"
            Case gs_ExpenseLog_CusLabels(0) & " Flag 3"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{ExpenseLog.ELFlag3}"
            Case gs_ExpenseLog_CusLabels(0) & " Posted"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{ExpenseLog.ELPosted}"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0"
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
            Case gs_ExpenseLog_CusLabels(0) & " " & gs_Project_CusLabels(0) & " ID" : gf_GetReportFieldName = "{ExpenseLog.ProjectID}"
            Case "Fee Schedule ID" : gf_GetReportFieldName = "{FeeSchedule.FSID}"
            ' pFieldType is set to Integer here so the caller can treat the range as numbers;
            ' cases that do not set it leave whatever the caller passed in.
            Case "Payment ID" : pFieldType = "Integer" : gf_GetReportFieldName = "{Payment.PayID}"
            Case "Payment " & gs_Client_CusLabels(0) & " ID" : gf_GetReportFieldName = "{Payment.ClientID}"
            Case "Payment Retainer" : pFieldType = "Boolean" : gf_GetReportFieldName = "{Payment.PayRetainer}"
            Case gs_Project_CusLabels(0) & " ID" : gf_GetReportFieldName = "{Project.ProjectID}"
            Case gs_Project_CusLabels(0) & " " & gs_Budget_Cuslabels(0) & " ID" : gf_GetReportFieldName = "{Project.BudgetID}"
            Case gs_Project_CusLabels(0) & " " & gs_Client_CusLabels(0) & " ID" : gf_GetReportFieldName = "{Project.ClientID}"
            Case gs_Project_CusLabels(0) & " Contract Type" : gf_GetReportFieldName = "{Project.ProjectConType}"
            Case gs_Project_CusLabels(0) & " Fee Schedule" : gf_GetReportFieldName = "{Project.FSID}"
            Case gs_Project_CusLabels(0) & " Manager" : gf_GetReportFieldName = "{Project.EmployeeID}"
            Case gs_Project_CusLabels(0) & " Status" : gf_GetReportFieldName = "{Project.ProjectStatus}"
            Case gs_Project_CusLabels(0) & " Group" : gf_GetReportFieldName = "{ProjectGroup.PGID}"
            Case gs_TimeEntry_CusLabels(0) & " " & gs_TimeEntry_CusLabels(0) & "  ID" : gf_GetReportFieldName = "{TimeEntry.ActivityID}"
            Case gs_TimeEntry_CusLabels(0) & " Bill"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0" 'Added "-" while changing access to SQL
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{TimeEntry.TEBill}"
            Case gs_TimeEntry_CusLabels(0) & " Bill Status"
                If Valfrom.ToUpper = "BILLED" Then Valfrom = "P" Else Valfrom = "N"
                If valTo.ToUpper = "BILLED" Then valTo = "P" Else valTo = "N"
                gf_GetReportFieldName = "{TimeEntry.TEBillStatus}"
            Case gs_TimeEntry_CusLabels(0) & " " & gs_Employee_CusLabels(0) & " ID" : gf_GetReportFieldName = "{TimeEntry.EmployeeID}"
            Case gs_TimeEntry_CusLabels(0) & " Extra Work"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0" 'Added "-" while changing access to SQL
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{TimeEntry.TEXtraWork}"
            Case gs_TimeEntry_CusLabels(0) & " Posted"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0"
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{TimeEntry.TEPosted}"
            Case gs_TimeEntry_CusLabels(0) & " Flag 1"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{TimeEntry.TEFlag1}"
            Case gs_TimeEntry_CusLabels(0) & " Flag 2"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{TimeEntry.TEFlag2}"
            Case gs_TimeEntry_CusLabels(0) & " Flag 3"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{TimeEntry.TEFlag3}"
            Case gs_TimeEntry_CusLabels(0) & " OT"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0" 'Added "-" while changing access to SQL
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{TimeEntry.TEOT}"
            Case gs_TimeEntry_CusLabels(0) & " " & gs_Project_CusLabels(0) & " ID" : gf_GetReportFieldName = "{TimeEntry.ProjectID}"
            Case gs_TimeEntry_CusLabels(0) & " Posted"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0"
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                gf_GetReportFieldName = "{TimeEntry.TEPosted}"
            Case "Transaction Inv Num" : gf_GetReportFieldName = "{TransactionTable.TransactionInvNum}"
            Case "Transaction Pay ID" : pFieldType = "Integer" : gf_GetReportFieldName = "{TransactionTable.PayID}"
            Case "Transaction " & gs_Project_CusLabels(0) & " ID" : gf_GetReportFieldName = "{TransactionTable.ProjectID}"
            Case "Parent " & gs_Project_CusLabels(0) & " ID" : gf_GetReportFieldName = "{Project.ParentProjectID}"
            Case "Time Expense " & gs_Project_CusLabels(0) & " ID" : gf_GetReportFieldName = "{TimeExpense.ProjectID}"
            Case "Time Expense " & gs_Employee_CusLabels(0) & " ID" : gf_GetReportFieldName = "{TimeExpense.EmployeeID}"
            ' The last character of the caption picks the column: "<label> Custom3" gives
            ' {Employee.EmpOther3}. The Client and Project cases below work the same way.
            Case gs_Employee_CusLabels(0) & " Custom1", gs_Employee_CusLabels(0) & " Custom2", gs_Employee_CusLabels(0) & " Custom3", gs_Employee_CusLabels(0) & " Custom4", gs_Employee_CusLabels(0) & " Custom5"
                gf_GetReportFieldName = "{Employee.EmpOther" & pName.Substring(pName.Length - 1, 1) & "}"
            Case gs_Client_CusLabels(0) & " Custom1", gs_Client_CusLabels(0) & " Custom2", gs_Client_CusLabels(0) & " Custom3", gs_Client_CusLabels(0) & " Custom4" _
                , gs_Client_CusLabels(0) & " Custom5"
                gf_GetReportFieldName = "{Client.ClientOther" & pName.Substring(pName.Length - 1, 1) & "}"
            Case gs_Project_CusLabels(0) & " Custom1", gs_Project_CusLabels(0) & " Custom2", gs_Project_CusLabels(0) & " Custom3", gs_Project_CusLabels(0) & " Custom4" _
                , gs_Project_CusLabels(0) & " Custom5", gs_Project_CusLabels(0) & " Custom6", gs_Project_CusLabels(0) & " Custom7"
                gf_GetReportFieldName = "{Project.ProjectOther" & pName.Substring(pName.Length - 1, 1) & "}"
            ' Payment method names map to the codes 1 through 9 and A. Unlike the Yes/No cases,
            ' the match is exact and case-sensitive, and a name that is not listed passes through
            ' unchanged.
            Case "Payment Method"
                If Valfrom = "Check" Then
                    Valfrom = "1"
                ElseIf Valfrom = "Cash" Then
                    Valfrom = "2"
                ElseIf Valfrom = "Credit" Then
                    Valfrom = "3"
                ElseIf Valfrom = "Write Off" Then
                    Valfrom = "4"
                ElseIf Valfrom = "Other" Then
                    Valfrom = "5"
                ElseIf Valfrom = "Debit" Then
                    Valfrom = "6"
                ElseIf Valfrom = "Credit Card" Then
                    Valfrom = "7"
                ElseIf Valfrom = "EFT" Then
                    Valfrom = "8"
                ElseIf Valfrom = "Money Order" Then
                    Valfrom = "9"
                ElseIf Valfrom = "User Retainer" Then
                    Valfrom = "A"
                End If

                If valTo = "Check" Then
                    valTo = "1"
                ElseIf valTo = "Cash" Then
                    valTo = "2"
                ElseIf valTo = "Credit" Then
                    valTo = "3"
                ElseIf valTo = "Write Off" Then
                    valTo = "4"
                ElseIf valTo = "Other" Then
                    valTo = "5"
                ElseIf valTo = "Debit" Then
                    valTo = "6"
                ElseIf valTo = "Credit Card" Then
                    valTo = "7"
                ElseIf valTo = "EFT" Then
                    valTo = "8"
                ElseIf valTo = "Money Order" Then
                    valTo = "9"
                ElseIf valTo = "User Retainer" Then
                    valTo = "A"
                End If

                gf_GetReportFieldName = "{Payment.PayMethod}"
            Case "Time Expense Billable"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0" 'Added "-" while changing access to SQL
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                gf_GetReportFieldName = "{TimeExpense.TEBill}"
                pFieldType = "Boolean"
            Case "Time Expense Bill Status"
                If Valfrom.ToUpper = "BILLED" Then Valfrom = "P" Else Valfrom = "N"
                If valTo.ToUpper = "BILLED" Then valTo = "P" Else valTo = "N"
                gf_GetReportFieldName = "{TimeExpense.TEBillStatus}"
            Case "Time Expense Approved"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0"
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                gf_GetReportFieldName = "{TimeExpense.TEPosted}"
                pFieldType = "Boolean"
            Case "Time Expense Overtime"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0" 'Added "-" while changing access to SQL
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                gf_GetReportFieldName = "{TimeExpense.TEOT}"
                pFieldType = "Boolean"
            Case "Time Expense is Vendor"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0"
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                gf_GetReportFieldName = "{TimeExpense.IsSub}"
                pFieldType = "Boolean"
            Case "Time Expense Extra"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0"
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                gf_GetReportFieldName = "{TimeExpense.TEXtraWork}"
                pFieldType = "Boolean"
            Case "Time Expense Flag 1"
                gf_GetReportFieldName = "{TimeExpense.TEFlag1}"
                pFieldType = "Boolean"
            Case "Time Expense Flag 2"
                gf_GetReportFieldName = "{TimeExpense.TEFlag2}"
                pFieldType = "Boolean"
            Case "Time Expense Flag 3"
                gf_GetReportFieldName = "{TimeExpense.TEFlag3}"
                pFieldType = "Boolean"
            Case "Time Expense Approval Status"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0" 'Added "-" while changing access to SQL
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                gf_GetReportFieldName = "{TimeExpense.ApprovalStatus}"
            Case "Time Expense Memo Exists"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0"
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                gf_GetReportFieldName = "{TimeExpense.TEMemoExists}"
                pFieldType = "Boolean"
            Case "Time Expense Bill Rate"
                gf_GetReportFieldName = "{TimeExpense.TEBillRate}"
            Case "Time Expense Cost Rate"
                gf_GetReportFieldName = "{TimeExpense.TECostRate}"
            Case "Time Expense Reimbursable"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0"
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                gf_GetReportFieldName = "{ExpenseLog.Reimbursable}"
                pFieldType = "Boolean"
            Case gs_ExpenseCode_CusLabels(0) & " Paid to " & gs_Employee_CusLabels(0)
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0" 'Added "-" while changing access to SQL
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                gf_GetReportFieldName = "{ExpenseLog.ELPaid}"
                pFieldType = "Boolean"
            Case gs_ExpenseCode_CusLabels(0) & " is Product"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0" 'Added "-" while changing access to SQL
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                gf_GetReportFieldName = "{ExpenseLog.IsProduct}"
                pFieldType = "Boolean"
            Case gs_ActivityCode_CusLabels(0) & " Is Inactive"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0" 'Added "-" while changing access to SQL
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                gf_GetReportFieldName = "{Activity.IsInActive}"
                pFieldType = "Boolean"
            ' The stored column is IsInActive, so the mapping is reversed: from YES becomes 0, and
            ' to NO becomes -1.
            Case gs_ActivityCode_CusLabels(0) & " Active"
                If Valfrom.ToUpper = "YES" Then Valfrom = "0" Else Valfrom = "-1"
                If valTo.ToUpper = "NO" Then valTo = "-1" Else valTo = "0"
                gf_GetReportFieldName = "{Activity.IsInActive}"
                pFieldType = "Boolean"
            Case gs_ExpenseCode_CusLabels(0) & " Billable"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0" 'Added "-" while changing access to SQL
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                gf_GetReportFieldName = "{Expense.ExpBillable}"
                pFieldType = "Boolean"
            Case gs_ExpenseCode_CusLabels(0) & " Is Inactive"
                If Valfrom.ToUpper = "YES" Then Valfrom = "-1" Else Valfrom = "0" 'Added "-" while changing access to SQL
                If valTo.ToUpper = "NO" Then valTo = "0" Else valTo = "-1"
                gf_GetReportFieldName = "{Expense.IsInActive}"
                pFieldType = "Boolean"
            Case "Time Expense Item"
                gf_GetReportFieldName = "{TimeExpense.ActivityID}"
            Case gs_Project_CusLabels(0) & " ID (PC)"
                gf_GetReportFieldName = "{ProjectControl.ProjectID}"
            Case "Time Expense Bill Rate"
                gf_GetReportFieldName = "{TimeExpense.TEBillRate}"
            Case "Time Expense Cost Rate"
                gf_GetReportFieldName = "{TimeExpense.TECostRate}"
        End Select

    End Function

    ''' <summary>
    ''' Points every connection in the report at a SQL Server database through the SQLOLEDB
    ''' provider. Each connection is replaced within the loop, one at a time. A non-empty
    ''' fs_ArchiveConnectString switches the target to the archive database name, and only whether
    ''' it is empty is checked.
    ''' </summary>
    Public Sub Use_in_proc_RAS(ByVal dataSrc As String, ByVal dbName As String, ByVal UseWinAuth As String, ByVal userID As String, ByVal pwd As String, ByRef m_crNetDoc As ReportDocument, ByRef fs_ArchiveConnectString As String) 'Pass the report instance by reference
        'Set the Database logon info in Report, using .NET
        Dim iTable As Short, fs_ParamFields As CrystalDecisions.ReportAppServer.DataDefModel.Fields 'Include the ParamFields
        Dim rptClientDoc As CrystalDecisions.ReportAppServer.ClientDoc.ISCDReportClientDocument
        Dim crConnectionInfos As New CrystalDecisions.ReportAppServer.DataDefModel.ConnectionInfos 'These are the Crystal Report Connection Info's
        Dim crReportConnectionInfos As CrystalDecisions.ReportAppServer.DataDefModel.ConnectionInfos
        Dim crConnectionInfo As New CrystalDecisions.ReportAppServer.DataDefModel.ConnectionInfo 'They are the same as above Declaration
        Dim crSorceConnectionInfo As CrystalDecisions.ReportAppServer.DataDefModel.ConnectionInfo 'They are the same as above Declaration
        Dim CRPropBag As New CrystalDecisions.ReportAppServer.DataDefModel.PropertyBag

        ' ReportClientDocument exposes the report's database and data-definition controllers,
        ' which the loop uses to read and replace connections.
        rptClientDoc = m_crNetDoc.ReportClientDocument
        ' Passing Nothing asks for the connection infos of the whole report, one per connection
        ' the loop then handles.
        crReportConnectionInfos = rptClientDoc.DatabaseController.GetConnectionInfos(Nothing)
        For iTable = 0 To crReportConnectionInfos.Count - 1
            crSorceConnectionInfo = crReportConnectionInfos(iTable)

            ' CopyTo takes a snapshot of the connection before it is edited; that untouched copy
            ' is passed to ReplaceConnection below as the connection to be replaced.
            crReportConnectionInfos.Item(iTable).CopyTo(crConnectionInfo, True)
            ' The bag holds the connection's logon properties, which are edited here and written
            ' back later.
            CRPropBag = crSorceConnectionInfo.Attributes.Item("QE_LogonProperties") ' From the Report Export Source

            ' These keys are added with placeholder values; the With block below then assigns the
            ' real ones.
            CRPropBag.Add("Connect Timeout", "0")
            CRPropBag.Add("General Timeout", "0")
            CRPropBag.Add("Initial Catalog", "0")
            CRPropBag.Add("Integrated Security", "0")
            CRPropBag.Add("Tag with column collation when possible", "0")
            CRPropBag.Add("Use Encryption for Data", "0")

            ' The Database Type entry is removed from the bag before the new logon values are
            ' written.
            CRPropBag.Remove("Database Type") 'This deleting the database type

            With CRPropBag
                .Item("Data Source") = dataSrc
                .Item("Locale Identifier") = "1033"
                ' Locale 1033 and OLE DB Services -5 are passed to the provider as they stand; the
                ' connect timeout is set below to 15 seconds.
                .Item("OLE DB Services") = "-5"
                .Item("Provider") = "SQLOLEDB"
                .Item("Connect Timeout") = "15"
                .Item("General Timeout") = "0"
                ' Archive mode appends ARK to the database name: dbName Sales becomes SalesARK.
                ' The same rule is applied to QE_DatabaseName below.
                If fs_ArchiveConnectString = "" Then
                    .Item("Initial Catalog") = dbName
                Else
                    .Item("Initial Catalog") = dbName & "ARK"
                End If
                ' Only the exact string "0" selects SQL Server logon; any other value, including
                ' an empty string, turns on integrated security.
                If UseWinAuth = "0" Then
                    .Item("Integrated Security") = "0"
                Else
                    .Item("Integrated Security") = "1"
                End If
                .Item("Tag with column collation when possible") = "0"
                .Item("Use Encryption for Data") = "0"
            End With

            With crReportConnectionInfos.Item(iTable).Attributes 'connection being updated in this pass
                If fs_ArchiveConnectString = "" Then
                    .Item("QE_DatabaseName") = dbName
                Else
                    .Item("QE_DatabaseName") = dbName & "ARK"
                End If

                .Item("QE_ServerDescription") = dataSrc
            End With
            ' A user name and password are set only for SQL Server logon, and blank values are
            ' replaced by built-in defaults.
            If UseWinAuth = "0" Then
                If userID = "" Then
                    crReportConnectionInfos(iTable).UserName = "BillQuickSQL"
                Else
                    crReportConnectionInfos(iTable).UserName = userID
                End If
                If pwd = "" Then
                    crReportConnectionInfos(iTable).Password = "admin"
                Else
                    crReportConnectionInfos(iTable).Password = pwd
                End If

            End If
            ' The edited bag is written back onto the connection's attributes so the replacement
            ' carries the new logon values.
            crSorceConnectionInfo.Attributes.Item("QE_LogonProperties") = CRPropBag
            crConnectionInfos.Add(crSorceConnectionInfo)
            crConnectionInfos(iTable) = crSorceConnectionInfo

            crConnectionInfos = crReportConnectionInfos
            crSorceConnectionInfo = crConnectionInfos(iTable)
            fs_ParamFields = rptClientDoc.DataDefController.DataDefinition.ParameterFields 'Include the ParamFields
            ' Passing the report's parameter field definitions along with the old snapshot and the
            ' edited connection lets the swap happen while the report's parameters stay defined.
            rptClientDoc.DatabaseController.ReplaceConnection(crConnectionInfo, crSorceConnectionInfo, fs_ParamFields, 4) 'Include the ParamFields
        Next

    End Sub
    ''' <summary>
    ''' Formats the date as year-month-day, a literal T, then the 24-hour time with seconds, and no
    ''' time-zone suffix. If formatting throws, it returns today's date, whose time part is always
    ''' T00:00:00.
    ''' </summary>
    Public Function gf_ConvertDateToISOFormat(ByVal vDate As Date) As String
        Dim Strdate As String = Nothing
        Try
            ' The capital HH gives a 24-hour clock, so 2:07:09 PM is written as 14:07:09.
            Strdate = Format(vDate, "yyyy-MM-ddTHH:mm:ss")
            Return Strdate
        Catch Excep As Exception
            Return Format(Date.Today, "yyyy-MM-ddTHH:mm:ss")
        End Try
    End Function
    ''' <summary>
    ''' Turns the date into its OLE Automation serial number, days as the whole part and the time of
    ''' day as the fraction, written with a dot as the decimal separator. It returns "" if any step
    ''' fails.
    ''' </summary>
    Public Function gf_GetDecimalDate(ByVal pDate As Date) As String
        gf_GetDecimalDate = ""
        On Error Resume Next

        Dim s As String
        ' The Double is converted to text using the current culture, so in a comma-decimal culture
        ' 2.5 comes out as "2,5". The Replace below turns it into "2.5".
        s = pDate.ToOADate
        s = s.Replace(",", ".")
        gf_GetDecimalDate = s
    End Function
End Module
