' Runs scheduled Crystal Reports for the agent service. It finds a report file and checks
' report-level security against SecurityTable and ReportControl. It then points the report's
' connections at a SQL Server or Jet database, fills well-known formula fields and merges a record
' selection formula. Finally it prints, exports a PDF, or exports and mails the PDF over SMTP.
' gp_EmailInvoices drives the batch path: for each Tab_Report row it builds a filter through
' ff_FilterString, gf_CheckFilterStringTimer, gp_selStaticDate and gf_GetReportFieldName, then
' calls gp_PrintReportNET once per recipient, which hands the exported file to
' gp_EmailReportBySMTP. State is shared through module-level globals such as cnGlobal, gs_UserID,
' the custom label arrays and registry settings read through gf_GetRegSetting.
Imports System.Net
Imports System.Net.Mail
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Module mdlRepDeclarations
    ''' <summary>
    ''' Shared fields act as process-wide settings reached without an instance; of them only
    ''' DecimalPlaces is read in this module, copied into the NUMOFDECPLACES report formula.
    ''' Connection is an instance field, so each copy of the structure carries its own reference.
    ''' </summary>
    Public Structure [Global]
        Friend Shared DecimalPlaces As Byte
        Friend Shared NumberFormat As String
        Friend Shared CurrencyFormat As String
        Friend Shared QBIncomeAccount As String
        Friend Shared QBExpenseAccount As String

        Friend Connection As OleDb.OleDbConnection
    End Structure

    Public ls_ConnectStringForReports As String
    Public lsTempConnectionString As String = ""

    ''' <summary>
    ''' Searches one folder level only: each immediate subfolder of RootDir is joined with FileName
    ''' by plain concatenation, so FileName must begin with a backslash. For RootDir Reports with
    ''' subfolders Reports\A and Reports\B and FileName \inv.rpt, it tests Reports\A\inv.rpt, then
    ''' Reports\B\inv.rpt, and returns the first that exists. Files lying directly in RootDir are
    ''' not tested, and GetDirectories throws if RootDir does not exist.
    ''' </summary>
    Public Function gf_GetCorrectPath(ByVal RootDir As String, _
                           ByVal FileName As String) As String

        'Get the correct path for the Reports Our Path This gets changed
        'when we run the program from the QB Menu Bar
        Dim li_pos As Integer
        Dim strpath As String = ""

        Dim bFound As Boolean = False
        'hit the first folder and then the first sub folder Look for CR file

        Dim pathList() As String = IO.Directory.GetDirectories(RootDir)

        For Each path As String In pathList
            strpath = path & FileName
            bFound = IO.File.Exists(strpath)
            If bFound Then Exit For
        Next

        If bFound Then Return strpath

        ' The second pass repeats the search under gs_ReportDir whatever RootDir was.
        ' gp_PrintReportNET already passes gs_ReportDir, so on that path both passes scan the same
        ' folders. String.Empty comes back when neither pass matches, and callers test for it to
        ' give up.
        RootDir = gs_ReportDir

        'hit the first folder and then the first sub folder Look for CR file
        pathList = IO.Directory.GetDirectories(RootDir)

        For Each path As String In pathList
            strpath = path & FileName
            bFound = IO.File.Exists(strpath)
            If bFound Then Exit For
        Next

        If bFound Then Return strpath
        Return String.Empty
    End Function

    ''' <summary>
    ''' Repoints every connection in a loaded report at the given SQL Server through the in-process
    ''' Report Application Server API. For each ConnectionInfo it keeps an unedited copy in
    ''' pNewConInfo, edits the original's QE_LogonProperties bag, database name, server and
    ''' credentials, then asks the database controller to swap the copy for the edited entry. The
    ''' archive choice depends only on whether fs_ArchiveConnectString is empty; its text is never
    ''' read here.
    ''' </summary>
    Public Sub Use_in_proc_RAS(ByVal dataSrc As String, ByVal dbName As String, ByVal UseWinAuth As String, ByVal userID As String, ByVal pwd As String, ByRef m_crNetDoc As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByRef fs_ArchiveConnectString As String)
        Dim laConInfos, laNewConInfos As CrystalDecisions.ReportAppServer.DataDefModel.ConnectionInfos

        Dim lSub As Short
        Dim lcrController As CrystalDecisions.ReportAppServer.ClientDoc.ISCDReportClientDocument
        Dim pConInfo, pNewConInfo As CrystalDecisions.ReportAppServer.DataDefModel.ConnectionInfo
        Dim params As CrystalDecisions.ReportAppServer.DataDefModel.Fields
        params = New CrystalDecisions.ReportAppServer.DataDefModel.Fields
        laNewConInfos = New CrystalDecisions.ReportAppServer.DataDefModel.ConnectionInfos
        pConInfo = New CrystalDecisions.ReportAppServer.DataDefModel.ConnectionInfo
        pNewConInfo = New CrystalDecisions.ReportAppServer.DataDefModel.ConnectionInfo
        Dim propertyBag As CrystalDecisions.ReportAppServer.DataDefModel.PropertyBag
        propertyBag = New CrystalDecisions.ReportAppServer.DataDefModel.PropertyBag
        lcrController = m_crNetDoc.ReportClientDocument
        ' GetConnectionInfos(Nothing) returns the connections of the whole report. The loop runs
        ' from 0 to Count - 1, so a report with no connections is left unchanged.
        laConInfos = CType(lcrController.DatabaseController, CrystalDecisions.ReportAppServer.Controllers.ISCRDatabaseController).GetConnectionInfos(Nothing)
        'Loop through each connection info in the report

        For lSub = 0 To laConInfos.Count - 1
            pConInfo = laConInfos(lSub)

            'SET NEW PROPS HERE
            laConInfos(lSub).CopyTo(pNewConInfo, True)
            ' pNewConInfo was copied just before any edit, so it still describes the connection as
            ' the report stored it; it later serves as the connection to be replaced.
            propertyBag = CType(pConInfo.Attributes, CrystalDecisions.ReportAppServer.DataDefModel.ISCRPropertyBag).ObjectValue("QE_LogonProperties")

            ' Each key is first added with a placeholder and Database Type is removed; the With
            ' block below then assigns the final value of every key, so the bag always ends with
            ' the same set of logon keys whatever the report carried before.
            propertyBag.Add("Connect Timeout", "0")
            propertyBag.Add("General Timeout", "0")
            propertyBag.Add("Initial Catalog", "0")
            propertyBag.Add("Integrated Security", "0")
            propertyBag.Add("Tag with column collation when possible", "0")
            propertyBag.Add("Use Encryption for Data", "0")

            propertyBag.Remove("Database Type")

            With propertyBag
                .Item("Data Source") = dataSrc
                .Item("Locale Identifier") = "1033"
                .Item("OLE DB Services") = "-5"
                .Item("Provider") = "SQLOLEDB"
                .Item("Connect Timeout") = "15"
                .Item("General Timeout") = "0"
                ' A non-empty fs_ArchiveConnectString switches to the archive database, named
                ' dbName with ARK appended, so Billing becomes BillingARK. The same rule is
                ' applied to QE_DatabaseName below so the two settings stay in step.
                If fs_ArchiveConnectString = "" Then
                    .Item("Initial Catalog") = dbName
                Else
                    .Item("Initial Catalog") = dbName + "ARK"
                End If

                ' Only the exact string 0 selects SQL authentication; any other value, including
                ' an empty one, turns integrated security on.
                If UseWinAuth = "0" Then
                    .Item("Integrated Security") = "0"
                Else
                    .Item("Integrated Security") = "1"
                End If
                .Item("Tag with column collation when possible") = "0"
                .Item("Use Encryption for Data") = "0"
            End With

            With laConInfos(lSub).Attributes
                If fs_ArchiveConnectString = "" Then
                    .Item("QE_DatabaseName") = dbName
                Else
                    .Item("QE_DatabaseName") = dbName + "ARK"
                End If

                .Item("QE_ServerDescription") = dataSrc
            End With

            ' User name and password are written only for SQL authentication; an empty userID or
            ' pwd falls back to fixed built-in values instead of being left blank.
            If UseWinAuth = "0" Then
                If userID = "" Then
                    laConInfos(lSub).UserName = "BillQuickSQL"
                Else
                    laConInfos(lSub).UserName = userID
                End If
                If pwd = "" Then
                    laConInfos(lSub).Password = "<password>"
                Else
                    laConInfos(lSub).Password = pwd
                End If

            End If
            '========SET NEW PROPS================================================


            CType(pConInfo.Attributes, CrystalDecisions.ReportAppServer.DataDefModel.ISCRPropertyBag).ObjectValue("QE_LogonProperties") = propertyBag

            'Replace out the old connection
            laNewConInfos.Add(pConInfo)
            laNewConInfos.Item(lSub) = pConInfo

            'Replace out the main report database tables
            laNewConInfos = laConInfos
            ' laNewConInfos now refers to the report's own collection, so pConInfo is re-read as
            ' the edited entry at the same index.
            pConInfo = laNewConInfos.Item(lSub)

            params = CType(lcrController.DataDefController.DataDefinition, CrystalDecisions.ReportAppServer.DataDefModel.ISCRDataDefinition).ParameterFields
            ' ReplaceConnection gets the unedited copy as the connection to find and the edited
            ' entry as its replacement, together with the parameter fields from the report's data
            ' definition; the final argument is passed through unchanged.
            CType(lcrController.DatabaseController, CrystalDecisions.ReportAppServer.Controllers.ISCRDatabaseController).ReplaceConnection(pNewConInfo, pConInfo, params, 4)

        Next lSub

    End Sub

    ''' <summary>
    ''' Tells whether report-level security is switched on, judged from the SUPERVISOR row for
    ''' module 0. The settings string comes from gf_getSecuritySettings, and the single character
    ''' after the first pipe decides: 1 means True. A failed read, a string without a pipe, or any
    ''' exception gives False.
    ''' </summary>
    Public Function isSecurityOnRepSel(ByRef conStr As String) As Boolean
        Dim retvalue As Boolean
        Dim strSettings As String
        Dim strErrMsg As String
        Dim li_ReturnCode As Integer

        Try

            Dim moduleID As Integer = 0
            Dim Empid As String = "SUPERVISOR"


            li_ReturnCode = gf_getSecuritySettings(moduleID, Empid, strSettings, strErrMsg, conStr)


            If li_ReturnCode = 0 Then

                ' Example: a stored value of SUPERVISOR|1|1|... has its first pipe at index 10, so
                ' the character at index 11 is 1 and the result is True. The default supervisor
                ' string from gf_getDefaultSecuritySettings carries 0 in that place and yields
                ' False.
                li_ReturnCode = strSettings.IndexOf("|")
                If li_ReturnCode < 0 Then Return False

                Dim li_start As Integer = li_ReturnCode + 1
                Dim ls_Item As String

                ls_Item = strSettings.Substring(li_start, 1)

                ' ls_Item is compared with the number 1, so VB converts the character to a number;
                ' a non-numeric character throws and ends in the Catch with False.
                If ls_Item = 1 Then
                    'they can see all reports security
                    retvalue = True
                Else
                    retvalue = False
                End If
            Else
                ' When no settings could be read, the supervisor's default module-0 settings are
                ' written so the next call finds a row. This path returns False whether or not the
                ' write succeeded, which agrees with the 0 that the default carries after the
                ' first pipe.
                strErrMsg = Space(255) 'initialize the buffer
                Dim strDefault As String
                strDefault = gf_getDefaultSecuritySettings("SUPERVISOR", "S", 0)
                li_ReturnCode = gf_setSecuritySettings(moduleID, Empid, strDefault, strErrMsg)

                If li_ReturnCode = 0 Then
                    'we initialized the security setting.Now Exit
                    retvalue = False
                Else
                    retvalue = False
                End If
            End If

        Catch exp As Exception
            retvalue = False
        End Try

        Return retvalue
    End Function
    ''' <summary>
    ''' Upserts one SecurityTable row keyed by ModuleID and EmployeeID on the shared cnGlobal
    ''' connection: a SELECT decides between UPDATE and INSERT. Text values have single quotes
    ''' doubled before being spliced into SQL, so a'b becomes a''b. Returns 0 on success, or 1 with
    ''' strErrMsg holding the message and stack trace. cnGlobal is opened when needed and left open
    ''' for later callers.
    ''' </summary>
    Public Function gf_setSecuritySettings(ByVal moduleID As Integer, ByVal EmpId As String, _
                                ByVal strSettings As String, ByRef strErrMsg As String) As Integer

        Dim lCmd As OleDb.OleDbCommand

        Dim lReader As OleDb.OleDbDataReader

        Dim l_strInsert As String = "Insert into SecurityTable(ModuleID,EmployeeID,Settings) values("
        l_strInsert &= CStr(moduleID) & ",'"
        l_strInsert &= Replace(EmpId, "'", "''") & "','"
        l_strInsert &= Replace(strSettings, "'", "''") & "')"

        Dim l_strUpdate As String = "Update SecurityTable set Settings='"
        l_strUpdate &= Replace(strSettings, "'", "''") & "' where EmployeeId='"
        l_strUpdate &= Replace(EmpId, "'", "''") & "' and ModuleID="
        l_strUpdate &= CStr(moduleID) & ""

        Dim l_strSQl As String = "Select * from SecurityTable where ModuleID="
        l_strSQl &= CStr(moduleID)
        l_strSQl &= " and EmployeeId='" & Replace(EmpId, "'", "''") & "'"

        Dim retvalue As Integer
        Try

            lCmd = New OleDb.OleDbCommand(l_strSQl, cnGlobal)
            If cnGlobal.State <> ConnectionState.Open Then
                cnGlobal.Open()
            End If

            ' Closing the reader leaves cnGlobal open for the update or insert below.
            lReader = lCmd.ExecuteReader()

            ' Only whether any row came back matters. The reader is closed before lCmd is reused
            ' for the write, because an open data reader keeps the connection busy.
            If lReader.Read Then
                lReader.Close()
                'a record was present append string and perform an update.
                lCmd.CommandText = l_strUpdate
                Try
                    lCmd.ExecuteNonQuery()
                    retvalue = 0
                Catch exp As Exception
                    retvalue = 1
                    strErrMsg = exp.Message & vbCrLf & "(" & exp.StackTrace & ")" & vbCrLf
                End Try
            Else
                'a record was not present in the Security table So Insert one.
                lReader.Close()
                lCmd.CommandText = l_strInsert
                Try
                    lCmd.ExecuteNonQuery()
                    retvalue = 0
                Catch exp As Exception
                    retvalue = 1
                    strErrMsg = exp.Message & vbCrLf & "(" & exp.StackTrace & ")" & vbCrLf
                End Try
            End If
            lCmd = Nothing

        Catch exp As Exception
            strErrMsg = exp.Message & vbCrLf & "(" & exp.StackTrace & ")" & vbCrLf
            retvalue = 1

        Finally
            ' Cleanup runs on every path, including an exception thrown by ExecuteReader before
            ' lReader was set, which the IsNot Nothing check guards.
            If lReader IsNot Nothing Then
                lReader.Close()
            End If
            If lCmd IsNot Nothing Then
                lCmd.Dispose()
            End If
        End Try
        Return retvalue
    End Function

    ''' <summary>
    ''' Renders one report file and sends it to a printer, a PDF file, or a PDF mailed over SMTP, as
    ''' chosen by PRorPV. Several ByRef parameters come back changed: ls_ReportFile gains a leading
    ''' backslash or the found path, li_FormulaCount becomes the report's formula count,
    ''' lb_AppendFormula becomes True for a non-empty selection formula, and ls_SelectionFormula may
    ''' gain the report's own formula. Missing inputs, a failed security check or a missing table
    ''' end the call without output.
    ''' </summary>
    Public Sub gp_PrintReportNET(ByVal userID As String, ByVal dataSrc As String, _
                                 ByVal strUsesWinAuth As String, ByVal dbName As String, _
                                 ByVal rptProvider As String, ByVal conPwd As String, _
                                 ByRef PRorPV As String, ByRef ls_ReportFile As String, _
                                 ByRef ls_SelectionFormula As String, ByRef li_FormulaCount As Short, _
                                 ByRef ls_formulaName() As String, ByRef ls_formulaValue() As String, _
                                 ByRef emailString As String, ByRef lb_AppendFormula As Boolean, _
                                 Optional ByVal fs_ArchiveConnectString As String = "",
                                    Optional ByVal pShowGroupTree As Boolean = False,
                                    Optional ByVal isBQRpt As Boolean = True)
        ' A bare file name gets a leading backslash so that LastIndexOf and gf_GetCorrectPath,
        ' which join folder and name by concatenation, find a separator.
        If ls_ReportFile.Contains("\") = False Then
            ls_ReportFile = "\" + ls_ReportFile
        End If
        '---------------------------------------------------------------------------------
        ' Procedure: p_PrintReportNET
        ' Purpose:   Print each of the selected report.
        ' Inputs:    ByVal PRorPV As String, _
        '           ByVal ls_ReportFile As String, _
        '           ByVal ls_SelectionFormula As String
        '           PRorPV = PR for Printing, PV for On Screen Preview
        ' Outputs:
        ' Effects:   None
        '---------------------------------------------------------------------------------
        Dim i As Short
        Dim ActConnect As OleDb.OleDbConnection
        Dim ConnectString As String
        Dim iRetCode As Short
        Dim ls_ReportName As String
        Dim ls_QueryReportName As String
        Dim ErrorCR As Boolean
        Dim li_TableFound As Short
        Dim LABEL_COOTHER4 As String
        Dim rptfileinfo As System.IO.FileInfo

        '---------------------------------------------------------------------------------
        rptfileinfo = New System.IO.FileInfo(ls_ReportFile)
        ' A report file missing at the given path is logged to the application event log and
        ' skipped; this check runs before the gf_GetCorrectPath search further down.
        If Not rptfileinfo.Exists Then
           WriteToEventLog("The report file or path is not correct viz" + ls_ReportFile, "Agent Service 2009", EventLogEntryType.Information, "BillQuick")
            Exit Sub
        End If

        ActConnect = New OleDb.OleDbConnection

        ' The provider is matched case-insensitively here: SQL builds a SQLOLEDB string, and any
        ' other value is treated as a Jet database file named by dbName.
        Select Case UCase(rptProvider)
            Case "SQL"

                ' Any strUsesWinAuth other than 0 uses SSPI and needs only server and database.
                ' SQL authentication also needs a non-empty user ID and password; without them the
                ' call returns with nothing printed.
                If strUsesWinAuth <> "0" Then
                    'Build the connection string

                    If dataSrc = "" Or dbName = "" Then
                        Exit Sub
                    End If

                    ConnectString = "Provider=SQLOLEDB;" & "Data Source=" & dataSrc
                    ConnectString = ConnectString + ";" & "Initial Catalog=" & dbName
                    ConnectString = ConnectString + ";" & "Integrated Security = SSPI;"

                Else

                    If dataSrc = "" Or dbName = "" Or userID = "" Or conPwd = "" Then
                        Exit Sub
                    End If
                    ConnectString = "Provider=SQLOLEDB;" & "Data Source=" & dataSrc
                    ConnectString = ConnectString + ";" & "Initial Catalog=" & dbName
                    ConnectString = ConnectString + ";" & "User ID=" & userID & ";Password=" & conPwd
                End If

            Case Else
                'Build the connection string

                If dbName = "" Then
                    Exit Sub
                End If

                ' For Jet, dbName holds the database file path and conPwd goes into the Jet
                ' database password property; an empty conPwd still writes the property with no
                ' value.
                ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                "Data Source=" & dbName & _
                                ";Jet OLEDB:Database Password=" & conPwd


        End Select

        ActConnect.ConnectionString = ConnectString

        '-----------------------------------------------------------------------------------
      If ls_ReportFile.Contains("\") = False Then
            ls_ReportFile = "\" + ls_ReportFile
        End If

        Dim rptFile As String = ls_ReportFile
        Dim rptfilename As String
        rptfilename = rptFile
        rptfilename = rptfilename.Substring(rptfilename.LastIndexOf("\") + 1)
        ' Report security applies only to reports flagged isBQRpt. When isSecurityOnRepSel is True
        ' and the current user is not SUPERVISOR, the user needs at least one ReportControl row
        ' joined to the ReportList row for this file name; a count of 0 or an empty result ends
        ' the call.
        If isBQRpt = True Then
            ' The Boolean is turned into its text form, True or False, and compared as text below.
            Dim secst As String = CStr(isSecurityOnRepSel(ConnectString))

            If secst = "True" And Not gs_UserID.ToUpper() = "SUPERVISOR" Then

                'check if user has been granted permission to the report.

                Dim strAuth As String
                Dim uid As String
                strAuth = "SELECT Count(ReportControl.EmployeeID) AS CountOfEmployeeID "
                strAuth &= "FROM ReportList INNER JOIN ReportControl ON ReportList.ReportID = ReportControl.ReportID "
                strAuth &= "WHERE (((ReportControl.EmployeeID)='" & Replace(gs_UserID, "'", "''") & "') AND (ReportList.ReportFileName = '" & Replace(rptfilename, "'", "''") & "'));"

                ' User ID and file name both have quotes doubled. The file name is only the part
                ' after the last backslash, so reports in different folders with the same name
                ' share one permission entry.
                uid = gf_ExecuteQueryScalar(strAuth, ActConnect)
                If uid = "0" Or uid = "" Then
                    Exit Sub
                End If
            End If
        End If
        ' The display name is looked up in ReportList by the same bare file name; ActConnect is
        ' closed straight after this lookup.
        Dim strSQL As String = "SELECT ReportName FROM ReportList WHERE ReportFileName = '" & Replace(rptfilename, "'", "''") & "';"
        If ActConnect.State <> ConnectionState.Open Then
            ActConnect.Open()
        End If

        ls_ReportName = gf_ExecuteQueryScalar(strSQL, ActConnect)
        ActConnect.Close()

        ' Reset to False so the Case Else branch of the formula loop calls
        ' fp_LoadCustomLabelArrays before it looks up an unlisted formula name.
        gi_PrintFormulasLoaded = False

        Dim PhysicalTableLogInfos = New TableLogOnInfos
        Dim PhysicalTableLogInfo = New TableLogOnInfo
        Dim PhysicalConnectionInfo = New ConnectionInfo
        Dim crReportDocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        ' From here VB's unstructured error handling is active: any runtime error, including one
        ' raised inside a called method, jumps to PrintReport_Error, which closes the report and
        ' both connections. Later On Error Resume Next sections suspend this for best-effort
        ' steps.
        On Error GoTo PrintReport_Error

        'Code for opening Reports from CR Directory


        If IO.File.Exists(ls_ReportFile) = False Then 'Reports searched in the proper path
            ' The fallback search passes the name with its leading backslash, such as \inv.rpt, as
            ' gf_GetCorrectPath expects; an empty result ends the call without printing.
            Dim pathOfRpt As String = gf_GetCorrectPath(gs_ReportDir, ls_ReportFile.Substring(ls_ReportFile.LastIndexOf("\")))
            If pathOfRpt <> "" Then
                ls_ReportFile = pathOfRpt
            Else
                Exit Sub
            End If
        End If
        crReportDocument.Load(ls_ReportFile)

        If isBQRpt Then
            If cnGlobal.State <> ConnectionState.Open Then
                cnGlobal.Open()
            End If

            ' For reports flagged isBQRpt, every table in the report must exist by name in
            ' cnGlobal's schema, where column 2 of the OleDb Tables schema is TABLE_NAME. One
            ' missing table closes the report and jumps to gt_NextReport, which exits without
            ' printing and without closing cnGlobal.
            Dim Schema As DataTable = cnGlobal.GetSchema("Tables")
            Dim Row, Col As Short
            For Row = 0 To crReportDocument.Database.Tables.Count - 1
                li_TableFound = 0
                For Col = 0 To Schema.Rows.Count - 1
                    ' 99 is only a found marker; any other value after the inner loop means the
                    ' report table was not in the schema.
                    If crReportDocument.Database.Tables(Row).Name = Schema.Rows(Col).Item(2) Then
                        li_TableFound = 99
                        Exit For
                    End If
                Next
                If li_TableFound <> 99 Then
                    crReportDocument.Close()
                    GoTo gt_NextReport
                End If
            Next
        End If
        '-------------------------------
        ' Handle Opening Database
        '------------------------------

        If rptProvider <> "JET" Then
            ' This comparison with JET is case-sensitive, unlike the Select Case above;
            ' gp_EmailInvoices passes exactly JET or SQL. Every non-JET provider goes through
            ' Use_in_proc_RAS with the SQL settings.
            Use_in_proc_RAS(dataSrc, dbName, strUsesWinAuth, userID, conPwd, crReportDocument, fs_ArchiveConnectString)

        Else

            ' For Jet the server name is the database file path, switched from .mdb to .ar8 when
            ' an archive connect string was given; the password is conPwd with a line-feed
            ' character in front.
            With PhysicalConnectionInfo
                'Connect to the ar8 file to print from the report selection screen
                If fs_ArchiveConnectString = "" Then
                    .ServerName = dbName
                    .Password = Chr(10) & conPwd
                Else
                    .ServerName = dbName.Replace(".mdb", ".ar8")
                    .Password = Chr(10) & conPwd
                End If
            End With

            Dim tTable As CrystalDecisions.CrystalReports.Engine.Table


            ' Each main-report table receives PhysicalConnectionInfo through its own LogOnInfo.
            ' PhysicalTableLogInfo is left holding the LogOnInfo read last, which the subreport
            ' loop below applies to every subreport table; with no main tables it stays the fresh
            ' TableLogOnInfo from the declaration.
            For Each tTable In crReportDocument.Database.Tables

                PhysicalTableLogInfo = tTable.LogOnInfo

                PhysicalTableLogInfo.ConnectionInfo = PhysicalConnectionInfo
                tTable.ApplyLogOnInfo(PhysicalTableLogInfo)

            Next


            Dim crReportDocument2 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
            Dim aa As Integer, bb As Integer
            ' Subreports keep their own table connections, so the report objects of every section
            ' are scanned and each SubreportObject is opened to apply the log-on info to its
            ' tables.
            For aa = 0 To crReportDocument.ReportDefinition.Sections.Count - 1
                For bb = 0 To crReportDocument.ReportDefinition.Sections(aa).ReportObjects.Count - 1
                    With crReportDocument.ReportDefinition.Sections(aa)

                        If .ReportObjects.Item(bb).Kind = CrystalDecisions.Shared.ReportObjectKind.SubreportObject Then
                            Dim subRptObjCR As CrystalDecisions.CrystalReports.Engine.SubreportObject = CType(.ReportObjects.Item(bb), CrystalDecisions.CrystalReports.Engine.SubreportObject)
                            'Open the Subreport
                            crReportDocument2 = subRptObjCR.OpenSubreport(subRptObjCR.SubreportName)

                            Dim intI As Integer

                            'loop through each table in the Subreport and apply the connection
                            For intI = 0 To crReportDocument2.Database.Tables.Count - 1
                                crReportDocument2.Database.Tables(intI).ApplyLogOnInfo(PhysicalTableLogInfo)
                            Next intI

                        End If
                    End With
                Next

            Next
        End If

        ' Printer selection is best effort: with Resume Next, a failure here leaves the report's
        ' own printer setting in place.
        On Error Resume Next
        'Check if a Printer is Selected
        If PrtDialog.PrinterSettings.IsValid Then
            Dim PrinterName As String
            PrinterName = PrtDialog.PrinterSettings.PrinterName
            crReportDocument.PrintOptions.PrinterName = PrinterName
        End If

        On Error GoTo PrintReport_Error
        ' Caller formulas are applied by name. Resume Next inside the loop means a name the report
        ' lacks, or an index past the end of either array, is skipped without stopping the run.
        If li_FormulaCount > 0 Then
            For i = 0 To li_FormulaCount - 1
                On Error Resume Next

                crReportDocument.DataDefinition.FormulaFields.Item(ls_formulaName(i)).Text = ls_formulaValue(i)

            Next
        End If

        On Error Resume Next
        ' li_FormulaCount is ByRef, so the caller's value is replaced by the report's formula
        ' count here. The loop then fills formulas the report declares under well-known names,
        ' after the caller's values, so these win for the same name. Values are wrapped in doubled
        ' quotes so each text becomes a Crystal string literal.
        li_FormulaCount = crReportDocument.DataDefinition.FormulaFields.Count
        For i = 0 To li_FormulaCount - 1
            Dim x1 As String
            x1 = (crReportDocument.DataDefinition.FormulaFields.Item(i)).Name

            Select Case UCase(x1)
                    Case "BRINOMEX_INVOICE_LABEL"
                        ' Australian and New Zealand culture names get TAX INVOICE; every other
                        ' culture gets INVOICE.
                        If System.Globalization.CultureInfo.CurrentCulture.Name = "en-AU" Or System.Globalization.CultureInfo.CurrentCulture.Name = "en-NZ" Then
                            crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """TAX INVOICE"""
                        Else
                            crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """INVOICE"""
                        End If

                    Case "PHONEFORMAT"

                        On Error Resume Next
                        ' The company custom labels are refreshed first. Entry 11 holds the phone
                        ' picture, in which each 9 becomes x, so (999) 999-9999 becomes (xxx)
                        ' xxx-xxxx, the same as the fallback used when the label is empty.
                        mdlGCustomLabels.gp_GetCompanyCustomLabel()

                        Dim ls_PhoneFormat As String
                        If Not gs_Company_CusLabels(11) = "" Then
                            ls_PhoneFormat = gs_Company_CusLabels(11).Replace("9", "x")
                        Else
                            ls_PhoneFormat = "(xxx) xxx-xxxx"
                        End If
                        crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """" & ls_PhoneFormat & """"

                    Case "COMPANY_TEL_FAX"
                        On Error Resume Next

                        ' When the report's formula already refers to {@PhoneFormat}, its text is
                        ' replaced by a Crystal formula that formats the company phone, and the
                        ' fax when present, through that picture at render time. Otherwise the
                        ' numbers are formatted now with FormatPhoneNumber and written as one
                        ' literal.
                        If crReportDocument.DataDefinition.FormulaFields.Item(i).Text.Contains("{@PhoneFormat}") Then
                            ' use company phone custom label to set format of phone
                            Dim l_companytelfax As String
                            l_companytelfax = "'Tel: '+Picture({Company.CoPhone},{@PhoneFormat})+ if not isnull({Company.CoFax}) then '  Fax: '+Picture({Company.CoFax},{@PhoneFormat})"
                            crReportDocument.DataDefinition.FormulaFields.Item(i).Text = l_companytelfax
                        Else

                            Dim ls_CoPhone As String = gs_CoPhone


                            ls_CoPhone = FormatPhoneNumber(gs_CoPhone, "Tel: ")


                            Dim ls_CoFax As String = gs_CoFax

                            ls_CoFax = FormatPhoneNumber(gs_CoFax, "  Fax: ")

                            crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """" & ls_CoPhone & ls_CoFax & """"
                        End If

                    Case "GS_USERID"
                        crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """" & gs_UserID & """"

                    Case "GETFIRSTDAY"
                        Dim ls_Day As String
                        ls_Day = gs_WeekDay
                        ' An empty gs_WeekDay falls back to SUNDAY as the first day of the week.
                        If ls_Day = "" Then ls_Day = "SUNDAY"
                        crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """" & ls_Day & """"

                    Case "NUMOFDECPLACES"
                        ' The byte is assigned without quotes, so the formula becomes a number
                        ' literal such as 2, not a string.
                        crReportDocument.DataDefinition.FormulaFields.Item(i).Text = [Global].DecimalPlaces
                    Case "CUSTOM_GENCOMP"
                        crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """" & gs_DefaultGENCOMP & """"

                    Case "CUSTOM_GENHOL"
                        crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """" & gs_DefaultGENHOL & """"
                    Case "CUSTOM_GENSICK"
                        crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """" & gs_DefaultGENSICK & """"

                    Case "CUSTOM_GENVAC"
                        crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """" & gs_DefaultGENVAC & """"

                    Case "CONAME"
                        crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """" & gs_CoName & """"

                    Case "COADDRESS"
                        ' The second address line is appended after a comma only when present, so
                        ' both lines end up on one line.
                        If gs_CoAddress2 <> "" Then
                            crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """" & gs_CoAddress & ", " & gs_CoAddress2 & """"
                        Else
                            crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """" & gs_CoAddress & """"
                        End If


                    Case "COMPANY_STATE_ZIP"
                        ' Built as city, comma, state, space, zip from the company globals; empty
                        ' parts still leave their separators.
                        crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """" & gs_CoCity & ", " & gs_CoState & " " & gs_CoZip & """"

                    Case "LABEL_COOTHER4"
                        ' LABEL_COOTHER4 is set, with a colon added, only when custom label 4 is
                        ' neither blank nor the default text Custom 4. Otherwise it stays Nothing
                        ' and the formula becomes an empty string literal.
                        If gs_Company_CusLabels(4).Trim() <> "" And gs_Company_CusLabels(4).Trim() <> "Custom 4" Then
                            LABEL_COOTHER4 = gs_Company_CusLabels(4) & ":"
                        End If
                        crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """" & LABEL_COOTHER4 & """"
                    Case "BRINOMEX_SHOW_BT_LABEL"
                        On Error Resume Next
                        Dim ShowBillingLbl As String
                        ' The setting is read through gf_GetSettings and upper-cased; an empty
                        ' setting is written as FALSE.
                        ShowBillingLbl = gf_GetSettings(ActConnect, "FRMBILLREV", "BILLINGTHROUGH").ToUpper()
                        If ShowBillingLbl = "" Then ShowBillingLbl = "FALSE"
                        crReportDocument.DataDefinition.FormulaFields.Item(i).Text = """" & ShowBillingLbl & """"
                    Case Else
                        ' Any other formula name is looked up in gs_FormulaName by its upper-cased
                        ' name. Array.IndexOf needs an exact match, so the array entries must be
                        ' upper-case to be found. A match sets that formula to the quoted value at
                        ' the same index of gs_FormulaValue; -1 leaves the formula untouched.
                        If gi_PrintFormulasLoaded = False Then
                            fp_LoadCustomLabelArrays()
                        End If

                        Dim li_index As Short
                        li_index = -5
                        li_index = Array.IndexOf(gs_FormulaName, UCase(x1))
                        If li_index >= 0 Then
                            crReportDocument.DataDefinition.FormulaFields.Item(gs_FormulaName(li_index)).Text = """" & gs_FormulaValue(li_index) & """"
                        End If
            End Select
        Next

        ' A non-empty caller formula always sets lb_AppendFormula, so the report's stored
        ' selection formula is always merged in and the caller sees True afterwards.
        If ls_SelectionFormula <> "" Then
            lb_AppendFormula = True
        End If

        If ls_SelectionFormula <> "" Then

            Dim li_i As Short
            Dim startlen As Integer
            Dim Savefml As String

            If lb_AppendFormula Then
                Dim saFormulaArray2 As String = ""
                ' The report's stored formula loses line feeds, carriage returns and null
                ' characters, then is ANDed after the caller's: caller {A} = 1 with stored {B} > 0
                ' gives {A} = 1 AND ({B} > 0 ). An empty caller formula skips this block and
                ' leaves the report's own formula in force.
                Savefml = crReportDocument.DataDefinition.RecordSelectionFormula
                Savefml = Trim(Savefml) & ""
                If Savefml <> " " Then
                    saFormulaArray2 = Savefml & ""
                    saFormulaArray2 = saFormulaArray2.Replace(vbLf, "")
                    saFormulaArray2 = saFormulaArray2.Replace(vbCr, "")
                    saFormulaArray2 = saFormulaArray2.Replace(vbNullChar, "")

                End If

                If Trim(saFormulaArray2) <> "" And Trim(saFormulaArray2) <> vbNullChar Then
                    If Len(ls_SelectionFormula) > 0 Then
                        ls_SelectionFormula = ls_SelectionFormula & " AND (" & saFormulaArray2 & " )"
                    Else
                        ls_SelectionFormula = saFormulaArray2
                    End If
                End If
            End If

            crReportDocument.DataDefinition.RecordSelectionFormula = ls_SelectionFormula
        End If

        ' PRorPV is trimmed and upper-cased, so Email from gp_EmailInvoices reaches the EMAIL
        ' case; PV or any other value produces no output here.
        Select Case UCase(Trim(PRorPV))
            Case "PR"
                ' Copies, collation, printer and page range come from the shared PrtDialog
                ' settings; a copy count of 0 is raised to 1 so that one copy prints.
                Dim NumOfCopy As Short = PrtDialog.PrinterSettings.Copies
                Dim PrCollate As Boolean = PrtDialog.PrinterSettings.Collate
                Dim RPTPrinter As String = PrtDialog.PrinterSettings.PrinterName
                Dim FromPage As Short = PrtDialog.PrinterSettings.FromPage
                Dim ToPage As Short = PrtDialog.PrinterSettings.ToPage
                If NumOfCopy = 0 Then
                    NumOfCopy = 1
                End If

                crReportDocument.PrintOptions.PrinterName = RPTPrinter
                crReportDocument.PrintToPrinter(NumOfCopy, PrCollate, FromPage, ToPage)
            Case "EMAIL"
                Dim attachfileName As String = ls_ReportFile
                ' The PDF is written next to the report file, with the extension changed to ".pdf".
                attachfileName = IO.Path.ChangeExtension(attachfileName, ".pdf")
                Dim crDiskFileDestinationOptions1 As New CrystalDecisions.Shared.DiskFileDestinationOptions
                crDiskFileDestinationOptions1.DiskFileName = attachfileName
                crReportDocument.ExportOptions.DestinationOptions = crDiskFileDestinationOptions1
                crReportDocument.ExportOptions.ExportFormatType = ExportFormatType.PortableDocFormat
                crReportDocument.ExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
                On Error GoTo PrintReport_Error
                crReportDocument.Export()
                ' gp_EmailReportBySMTP receives the tab-separated emailString and deletes the
                ' exported PDF when it is done.
                gp_EmailReportBySMTP(attachfileName, emailString)
            Case "PDF"
                Dim crDiskFileDestinationOptions1 As New CrystalDecisions.Shared.DiskFileDestinationOptions
                ' In PDF mode emailString carries the destination file path instead of mail
                ' fields, and the file stays on disk.
                crDiskFileDestinationOptions1.DiskFileName = emailString
                crReportDocument.ExportOptions.DestinationOptions = crDiskFileDestinationOptions1
                crReportDocument.ExportOptions.ExportFormatType = ExportFormatType.PortableDocFormat
                crReportDocument.ExportOptions.ExportDestinationType = ExportDestinationType.DiskFile
                On Error GoTo PrintReport_Error
                crReportDocument.Export()
        End Select

        On Error Resume Next
        ' Resume Next covers the tidy-up. Folder and known extensions are stripped, so
        ' \Reports\Invoice(SQL).rpt yields Invoice.
        Dim LI_NextChar As Short = ls_ReportFile.LastIndexOf("\")
        Dim ls_report As String

        ls_report = ls_ReportFile.Substring(LI_NextChar + 1)
        ls_report = ls_report.Replace(".rpt", "")
        ls_report = ls_report.Replace(".rpc", "")
        ls_report = ls_report.Replace(".rpl", "")
        ls_report = ls_report.Replace("(SQL)", "")

        ' On the normal path only the report is closed; cnGlobal, if it was opened above for the
        ' table check, stays open.
        crReportDocument.Close()
        Exit Sub
    ' Every cleanup step here runs under Resume Next, so one failure does not stop the rest. Both
    ' ActConnect and cnGlobal end up closed, so the next user of cnGlobal has to reopen it.
    PrintReport_Error:
        On Error Resume Next
        crReportDocument.Close()

        crReportDocument = Nothing

        If IsNothing(ActConnect) = False Then
            If ActConnect.State <> ConnectionState.Closed Then
                ActConnect.Close()
            End If
        End If

        If IsNothing(cnGlobal) = False Then
            If cnGlobal.State <> ConnectionState.Closed Then
                cnGlobal.Close()
            End If
        End If


' Reached from the missing-table check; exits without the connection cleanup above.
gt_NextReport:
        Exit Sub
    End Sub


    ''' <summary>
    ''' Runs each scheduled report row in Tab_Report and mails it to every address in the
    ''' comma-separated ls_EmailAddresses. For each row it resolves database settings and builds a
    ''' selection filter. It then calls gp_PrintReportNET in EMAIL mode once per address, so a
    ''' report is rendered and exported separately for each recipient. Any exception is logged and
    ''' stops the remaining rows and addresses.
    ''' </summary>
    Public Sub gp_EmailInvoices(ByVal l_dtSet_Report As DataSet, ByVal ls_EmailAddresses As String,
       ByVal skipEmailFlagCheck As Boolean, ByVal Emailbody As String)

        Try
            ''''''''''''''''''''''

            Dim i As Integer, j As Short
            Dim selFormulas As String()
            Dim selValues As String()
            ReDim selFormulas(0)
            ReDim selValues(0)
            Dim EmailBodyMsg As String
            Dim selFormulaCount As Short
            Dim ReportName As String
            Dim reportPath As String
            Dim AddressList As String()
            Dim appendFormula As Boolean
            ' Split keeps empty entries and does not trim, so a,,b yields three entries whose
            ' middle one is skipped below, and a space after a comma stays part of the next
            ' address.
            AddressList = Split(ls_EmailAddresses, ",")

            Dim toccbcc As Boolean = False
            Dim dbName As String
            Dim dbPwd As String
            Dim dbConPwd As String
            Dim dbSvrname As Object
            Dim dbUseWinAuth As Object
            Dim dbuserID As Object
            Dim dbprovider As Object

            Dim IsBQDB As Boolean
            With l_dtSet_Report.Tables("Tab_Report")
                For z As Integer = 0 To .Rows.Count - 1
                    ' QueryReportPath is joined to the file name by plain concatenation, so it
                    ' must end with a backslash.
                    ReportName = Trim(.Rows(z).Item("QueryReportName")) & ""
                    reportPath = Trim(.Rows(z).Item("QueryReportPath")) & ReportName

                    dbName = .Rows(z).Item("DBName") & ""
                    ' An empty DBName falls back to the service's own database path and password
                    ' globals. A stored password is decrypted with DoDecrypt, and a null one
                    ' becomes empty.
                    If dbName <> "" Then
                        If Not IsDBNull(.Rows(z).Item("DBPwd")) Then
                            dbPwd = .Rows(z).Item("DBPwd") & ""
                            dbConPwd = DoDecrypt(dbPwd)
                        Else
                            dbConPwd = ""
                        End If
                    Else
                        dbName = gs_DBDir
                        dbConPwd = gs_DBpwd
                    End If

                    If Not IsDBNull(.Rows(z).Item("DBSQLServerName")) Then
                        dbSvrname = .Rows(z).Item("DBSQLServerName") & ""
                    Else
                        dbSvrname = ""
                    End If

                    ' A missing SQL server name means the Jet provider, otherwise SQL. These exact
                    ' upper-case strings matter, because gp_PrintReportNET compares with JET
                    ' case-sensitively.
                    If dbSvrname = "" Then
                        dbprovider = "JET"
                    Else
                        dbprovider = "SQL"
                    End If

                    If Not IsDBNull(.Rows(z).Item("UsesWinAuth")) Then
                        dbUseWinAuth = .Rows(z).Item("UsesWinAuth")
                    Else
                        ' gp_PrintReportNET and Use_in_proc_RAS treat every value except the
                        ' string 0 as integrated security, so this default selects Windows
                        ' authentication.
                        dbUseWinAuth = "1" 'Sql Auth needs to be changed to Win Auth
                    End If

                    If Not IsDBNull(.Rows(z).Item("DBSQLUserID")) Then
                        dbuserID = .Rows(z).Item("DBSQLUserID") & ""
                    Else
                        dbuserID = ""
                    End If
                    If Not IsDBNull(.Rows(z).Item("IsBQDB")) Then
                        IsBQDB = .Rows(z).Item("IsBQDB")
                    Else
                        IsBQDB = False
                    End If

                    appendFormula = False
                    ' A stored True equals -1 under VB conversion and so enables appending.
                    ' gp_PrintReportNET sets the flag True anyway whenever the filter it receives
                    ' is non-empty.
                    If .Rows(z).Item("QueryAppend") = -1 Then
                        appendFormula = True
                    End If
                    ' ff_FilterString combines the enabled filters of every row of Tab_Report, so
                    ' the filter here reflects all rows, not only row z.
                    Dim FiltSring As String = ff_FilterString(l_dtSet_Report, reportPath)

                    '-----------------------------
                    Dim ReportSelString As String = .Rows(z).Item("QueryString") & ""
                    '-------------
                    ReportSelString = ReportSelString.Replace("''", "'")

                    ' The stored query has doubled quotes undone first. It is joined to the built
                    ' filter with AND when QSand is True and OR when False, or used alone in
                    ' parentheses; filter F and query Q give F AND (Q).
                    If ReportSelString <> "" Then
                        If Len(Trim(FiltSring)) > 0 Then
                            Select Case .Rows(z).Item("QSand")
                                Case True
                                    FiltSring = FiltSring & " AND (" & ReportSelString & ")"
                                Case False
                                    FiltSring = FiltSring & " OR (" & ReportSelString & ")"
                            End Select
                        Else
                            FiltSring = "(" & ReportSelString & ")"
                        End If
                    End If

                    For j = 0 To UBound(AddressList)
                        Dim EmailAdd As String = ""
                        EmailAdd = AddressList(j)
                        If EmailAdd = "" Then
                            Continue For
                        End If

                        ' The body is packed as tab-separated fields that gp_EmailReportBySMTP
                        ' splits apart: address, an empty CC, the report name as subject, and the
                        ' rest as body. A tab inside Emailbody or the filter would start a new
                        ' field and cut the body short.
                        EmailBodyMsg = EmailAdd & vbTab & vbTab
                        EmailBodyMsg &= ReportName & vbTab
                        EmailBodyMsg &= Emailbody & vbCrLf
                        EmailBodyMsg &= "******************************************" & vbCrLf & vbCrLf
                        EmailBodyMsg &= "Report Name:" & ReportName & vbCrLf
                        EmailBodyMsg &= "Date and Time:" & Now() & vbCrLf & vbCrLf
                        EmailBodyMsg &= "Selection Formula:" & vbCrLf & FiltSring & vbCrLf & vbCrLf
                        EmailBodyMsg &= "******************************************" & vbCrLf & vbCrLf

                        'Call the gp Print Report with pass a filtered string that we come up with
                        gp_PrintReportNET(dbuserID, dbSvrname, dbUseWinAuth, dbName, _
                                          dbprovider, dbConPwd, "Email", reportPath, _
                                          FiltSring, 0, selFormulas, selValues, _
                                          EmailBodyMsg, appendFormula, "", False, IsBQDB)

                    Next
                Next
            End With

            ''''''''''''''''''''''



        Catch ex As Exception
            WriteToEventLog(ex.Message, "Agent Service 2009", EventLogEntryType.Information, "BillQuick")
        End Try
    End Sub

    ''' <summary>
    ''' Mails AttachFile with the sender and SMTP settings read through gf_GetRegSetting, then
    ''' deletes the file. emailString needs at least four tab-separated parts: to, CC, subject and
    ''' body. With fewer parts, the indexing throws before the Try and the error reaches the caller.
    ''' An empty EmailFrom setting skips sending, and send failures are only logged.
    ''' </summary>
    Public Sub gp_EmailReportBySMTP(ByRef AttachFile As String, ByVal emailString As String)
        If AttachFile = "" Then Exit Sub
        Dim ls_TrimUserID As String
        Dim ls_SMTPport As String
        Dim l_SmtpPort As Integer
        Dim ls_MailServer As String
        Dim ls_MailPort As String
        Dim emailVal As String()


        emailVal = Split(emailString, vbTab)

        Dim l_EmailTo As String = emailVal(0)
        Dim l_EmailCC As String = emailVal(1)
        Dim l_EmailSubject As String = emailVal(2)
        Dim l_EmailBody As String = emailVal(3)

        Dim l_SmtpClient As New SmtpClient()
        ' The attachment opens the file before the Try, so a missing file raises to the caller.
        ' From here on, the Finally block disposes it and deletes the file on every path,
        ' including the early exits for an empty sender.
        Dim attachments As New System.Net.Mail.Attachment(AttachFile)

        Dim ls_SMTPServer As String

        Try
            Dim sender As String
            sender = gf_GetRegSetting("EmailFrom", "")
            If sender.Trim() = "" Then Exit Sub

            ' The To address is passed as a single string, and the CC field is added only when it
            ' is not blank.
            Dim l_MailMessage As New MailMessage(sender, l_EmailTo, l_EmailSubject, l_EmailBody)
            If l_EmailCC.Trim() <> "" Then
                l_MailMessage.CC.Add(l_EmailCC)
            End If
            l_MailMessage.Attachments.Add(attachments)

            Dim ls_from As String
            ls_from = gf_GetRegSetting("EmailFrom", "")
            If ls_from.Trim() = "" Then Exit Sub


            ' A non-blank SMTPServer sets the host even without authentication; otherwise
            ' SmtpClient keeps the host from its own configuration.
            ls_SMTPServer = gf_GetRegSetting("SMTPServer", "")
            If ls_SMTPServer.Trim() <> "" Then
                l_SmtpClient.Host = ls_SMTPServer
                ls_MailServer = ls_SMTPServer
            End If
            l_SmtpClient.UseDefaultCredentials = False

            Dim temp As String = gf_GetRegSetting("Authenticate", "")

            ' Port, delivery method and credentials are read only when Authenticate is set and
            ' true. A value CBool cannot parse throws, and the outer Catch logs it with
            ' nothing sent.
            If temp <> "" Then
                If CBool(temp) Then
                    ls_SMTPServer = gf_GetRegSetting("SMTPServer", "")
                    If ls_SMTPServer <> "" Then
                        l_SmtpClient.Host = ls_SMTPServer
                    End If

                    ls_SMTPport = gf_GetRegSetting("SMTPPort", "")
                    If ls_SMTPport <> "" Then
                        ' SMTPPort is converted with CInt; a non-numeric value throws and is
                        ' logged by the outer Catch, and nothing is sent.
                        l_SmtpClient.Port = CInt(ls_SMTPport)
                        ls_MailPort = ls_SMTPport
                    End If

                    '-------------------
                    temp = gf_GetRegSetting("DeliveryMethod", "")
                    If temp <> "" Then
                        ' DeliveryMethod is matched case-insensitively against three names; any
                        ' other text leaves the client's default delivery method.
                        Select Case UCase(temp)
                            Case "NETWORK"
                                l_SmtpClient.DeliveryMethod = SmtpDeliveryMethod.Network
                            Case "SPECIFIED PICKUP DIRECTORY"
                                l_SmtpClient.PickupDirectoryLocation = CStr(gf_GetRegSetting("PickupDirectory", ""))
                                l_SmtpClient.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory
                            Case "PICK FROM IIS"
                                l_SmtpClient.DeliveryMethod = SmtpDeliveryMethod.PickupDirectoryFromIis
                        End Select

                    End If

                    temp = gf_GetRegSetting("Authentication", "")

                    If temp <> "" Then

                        Dim credential As New NetworkCredential

                        ' BASIC sends the stored user name and the DoDecrypt-decoded password as
                        ' explicit credentials. NTLM first turns default credentials on and
                        ' replaces them with the stored ones only when a user name is present.
                        ' ANONYMOUS sends none, and other values change nothing.
                        Select Case UCase(temp)
                            Case "ANONYMOUS"
                                l_SmtpClient.UseDefaultCredentials = False
                            Case "BASIC"
                                l_SmtpClient.UseDefaultCredentials = False
                                ls_TrimUserID = gf_GetRegSetting("UserName", "")
                                If ls_TrimUserID <> "" Then
                                    credential.UserName = ls_TrimUserID
                                End If
                                ls_TrimUserID = gf_GetRegSetting("UserPassword", "")
                                If ls_TrimUserID <> "" Then
                                    credential.Password = CStr(DoDecrypt(ls_TrimUserID))
                                End If
                                l_SmtpClient.Credentials = credential
                            Case "NTLM"
                                l_SmtpClient.UseDefaultCredentials = True
                                ls_TrimUserID = gf_GetRegSetting("UserName", "")
                                If ls_TrimUserID <> "" Then
                                    credential.UserName = ls_TrimUserID
                                End If
                                ls_TrimUserID = gf_GetRegSetting("UserPassword", "")
                                If ls_TrimUserID <> "" Then
                                    credential.Password = CStr(DoDecrypt(ls_TrimUserID))
                                End If
                                If credential.UserName <> "" Then l_SmtpClient.Credentials = credential
                        End Select
                    End If

                End If

            End If

            temp = gf_GetRegSetting("UseSSL", "")

            ' An empty UseSSL value leaves SSL off. A non-Boolean value makes CBool throw, and the
            ' outer Catch logs it with no mail sent.
            If temp <> "" Then
                l_SmtpClient.EnableSsl = CBool(temp)
            End If

            Try
                l_SmtpClient.Send(l_MailMessage)
            Catch ex As Exception
                WriteToEventLog("Email Could not be sent. " + ex.Message, "Agent Service 2009", EventLogEntryType.Information, "BillQuick")
            End Try
        Catch ex As Exception
            WriteToEventLog("Email Could not be sent. " + ex.Message, "Agent Service 2009", EventLogEntryType.Information, "BillQuick")
        Finally
            ' Dispose releases the attachment's hold on the file so Kill can delete it; errors
            ' from either are ignored.
            Try
                attachments.Dispose()
                Kill(AttachFile)
            Catch exHandle As Exception

            End Try

        End Try

    End Sub
    ''' <summary>
    ''' Reads the Settings value for one module and employee on a fresh connection built from
    ''' gs_ConnectString, returning 0 on success or 1 with strErrMsg set. For module 0 the text
    ''' before the first pipe is decrypted with DoDecrypt and put back in front: stored X|0|1|
    ''' becomes the decrypted X, trimmed, followed by |0|1|. With GetUpassword set, that decrypted
    ''' part is checked against gs_TempPassword to set gs_UserID.
    ''' </summary>
    Private Function ff_getSecuritySettings(ByVal moduleID As Short,
                                ByVal EmpID As String,
                                ByRef strResult As String,
                                ByRef strErrMsg As String,
                                Optional ByRef GetUpassword As Boolean = False) As Short

        Dim l_strSQL As String
        l_strSQL = "SELECT Settings FROM SecurityTable WHERE ModuleID="
        l_strSQL = l_strSQL & moduleID
        l_strSQL = l_strSQL & " AND EmployeeID='" & Replace(EmpID, "'", "''") & "';"
        Dim d As OleDb.OleDbDataReader
        Dim lCmd As OleDb.OleDbCommand
        Dim ActConnect As OleDb.OleDbConnection
        ActConnect = New OleDb.OleDbConnection

        Dim iRsecID As String = ""
        Dim RetValue As Short = 0
        Dim l_StrupWord As String
        Dim l_Str_rem_pwrd As String
        Try
            With ActConnect
                .ConnectionString = gs_ConnectString
                .Open()
            End With
            lCmd = New OleDb.OleDbCommand(l_strSQL, ActConnect)
            ' ExecuteScalar returns Nothing when no row matches; that becomes an empty string,
            ' which selects the defaults further down.
            strResult = lCmd.ExecuteScalar()
            If strResult Is Nothing Then
                strResult = ""
            End If
            If strResult <> "" Then
                If moduleID = 0 Then

                    If moduleID = 0 Then
                        ' A module-0 value without a pipe makes IndexOf return -1 and Substring
                        ' throw, which the Catch turns into return code 1 with an empty strResult.
                        ' Remove keeps the pipe itself, so the rebuilt string still has | before
                        ' its flags.
                        l_StrupWord = strResult.Substring(0, strResult.IndexOf("|"))
                        l_Str_rem_pwrd = strResult.Remove(0, strResult.IndexOf("|"))
                        l_StrupWord = DoDecrypt(l_StrupWord)
                        strResult = l_StrupWord.Trim() & l_Str_rem_pwrd.Trim
                    End If

                    If GetUpassword = True Then

                        gs_Password = Trim(l_StrupWord)
                        ' The comparison ignores case. On a mismatch gs_UserID is set to a fixed
                        ' marker string instead of the attempted user ID.
                        If UCase(gs_TempPassword) = UCase(gs_Password) Then
                            gs_UserID = gs_TempUserID
                        Else
                            gs_UserID = "#Incorrect#Password#"
                        End If
                    End If
                End If
            Else
                ' With no stored row, SUPERVISOR gets the S defaults and anyone else gets the H
                ' defaults; only the non-supervisor branch also copies gs_TempUserID into
                ' gs_UserID.
                If EmpID.Trim.ToUpper = "SUPERVISOR" Then
                    strResult = gf_getDefaultSecuritySettings(EmpID, "S", moduleID)
                Else
                    strResult = gf_getDefaultSecuritySettings(EmpID, "H", moduleID)  'H means high security.
                    gs_UserID = gs_TempUserID
                End If
            End If

            lCmd = Nothing

            ActConnect.Close()
            ActConnect = Nothing
        Catch exp As Exception
            strErrMsg = exp.Message & vbCrLf & "(" & exp.StackTrace & ")" & vbCrLf
            strResult = String.Empty
            RetValue = 1
        Finally
            'make sure to close the connection
            If IsNothing(lCmd) = False Then lCmd = Nothing
            If IsNothing(ActConnect) = False Then
                If ActConnect.State <> ConnectionState.Closed Then
                    ActConnect.Close()
                End If
            End If
        End Try
        Return RetValue
    End Function
    ''' <summary>
    ''' Returns the default permission string for a level and module as pipe-separated fields of 1
    ''' and 0. Level is trimmed and upper-cased first, so s and S match alike. Only levels S and H
    ''' produce a value: M, L, any other level, or a module outside 0 to 31 falls through every Case
    ''' and returns Nothing.
    ''' </summary>
    Public Function gf_getDefaultSecuritySettings(ByVal empID As String, ByVal level As String,
                                                  ByVal moduleID As Integer) As String
        Select Case level.Trim.ToUpper

            Case "S"
                Select Case moduleID
                    Case 0 'for security module.
                        ' Module 0 starts with the employee ID, so the field that
                        ' isSecurityOnRepSel reads sits right after the first pipe: 0 here for S,
                        ' 1 for H.
                        Return (empID & "|0|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|")
                    Case 1 'for setup Module
                        Return ("1|1|1|1|1|1|1|1|1|1|1|")
                    Case 2 'for Client module
                        Return ("1|1|1|1|1|")
                    Case 3 'for employee module
                        Return ("1|1|1|")
                    Case 4  'for project module
                        Return ("1|1|1|1|1|1|1|1|1|1|1|")
                    Case 5 ' for transaction module.
                        Return ("1|1|1|1|1|1|1|1|")
                    Case 6  'for activity module.
                        Return ("1|1|1|1|1|1|1|1|1|1|1|1|1|1|")
                    Case 7 'time expense
                        Return ("1|1|")
                    Case 8 'for time entry module
                        Return ("1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|")
                    Case 9 ' for expense module.
                        Return ("1|1|1|1|1|1|1|1|1|1|1|")
                    Case 10 ' for funding phase
                        Return ("1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|")
                    Case 11 ' for fee schedule module.
                        Return ("1|1|1|1|1|1|")
                    Case 12 ' for Suspense & write off module.
                        Return ("1|1|1|1|1|1|")
                    Case 13 ' for employee burden .
                        Return ("1|1|1|1|1|1|1|1|1|")
                    Case 14
                        'for fixed cost
                        Return ("1|1|1|1|1|1|1|")
                    Case 15
                        'for customizable ids
                        Return ("1|1|")
                    Case 16 'for reports
                        Return ("1|1|1|1|1|1|1|1|1|1|1|1|")
                    Case 17
                        Return ("1|1|1|1|")
                    Case 18
                        Return ("1|1|1|1|")
                    Case 19
                        Return ("1|1|1|1|")
                    Case 20
                        Return ("1|1|1|1|")
                    Case 21 ' for export data
                        Return ("1|1|1|1|1|1|1|1|1|1|1|")
                    Case 22 ' for import data
                        Return ("1|1|1|1|")
                    Case 23 ' for Wizard
                        Return ("1|1|1|1|1|1|1|")
                    Case 24 ' time expense
                        Return ("1|")  'openExpense.
                    Case 25 ' Expense Log
                        Return ("1|")   'openLog
                    Case 26
                        'Activity
                        Return ("1|1|")  ' New, Delete
                    Case 27
                        Return ("1|1|1|1|1|1|1|1|1|1|1|1|1|")
                    Case 28
                        'Kablonk interface
                        Return ("1|1|1|1|1")
                    Case 29
                        'Macola interface
                        Return ("1|1|1|1|1|")
                    Case 30
                        'Timberline interface
                        Return ("1|1|")
                    Case 31
                        'majic interface
                        Return ("1|1|1|1|1|")
                End Select
            Case "H"

                Select Case moduleID
                    Case 0 'for security module.
                        Return (empID & "|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|")
                    Case 1
                        Return ("1|1|1|1|1|1|1|1|1|1|1|")
                    Case 2
                        Return ("1|1|1|1|1|")
                    Case 3
                        Return ("1|1|1|")
                    Case 4
                        Return ("1|1|1|1|1|1|1|1|1|1|1|")
                    Case 5
                        Return ("1|1|1|1|1|1|1|1|")
                    Case 6
                        Return ("1|1|1|1|1|1|1|1|1|1|1|1|1|1|")
                    Case 7
                        Return ("1|1|")
                    Case 8
                        ' Besides module 0, the H strings differ from their S counterparts only
                        ' for modules 8 and 10, which each carry one 0 field, and for modules 28
                        ' and 29.
                        Return ("1|1|1|1|1|1|1|1|1|1|1|1|1|0|1|1|1|")
                    Case 9
                        Return ("1|1|1|1|1|1|1|1|1|1|1|")
                    Case 10
                        Return ("1|1|1|1|1|1|1|1|1|1|1|1|1|1|0|1|1|")
                    Case 11 ' for fee schedule module.
                        Return ("1|1|1|1|1|1|")
                    Case 12 'for fixed cost module.
                        Return ("1|1|1|1|1|1|")
                    Case 13
                        Return ("1|1|1|1|1|1|1|1|1|")
                    Case 14
                        Return ("1|1|1|1|1|1|1|")
                    Case 15
                        Return ("1|1|")
                    Case 16
                        Return ("1|1|1|1|1|1|1|1|1|1|1|1|")
                    Case 17
                        Return ("1|1|1|1|")
                    Case 18
                        Return ("1|1|1|1|")
                    Case 19
                        Return ("1|1|1|1|")
                    Case 20
                        Return ("1|1|1|1|")
                    Case 21 ' for Export data module.
                        Return ("1|1|1|1|1|1|1|1|1|1|1|")
                    Case 22 'for Import Data module.
                        Return ("1|1|1|1|")
                    Case 23 ' for import data module.
                        Return ("1|1|1|1|1|1|1|")
                    Case 24 ' time expense
                        Return ("1|")  'openExpense.
                    Case 25 ' Expense Log
                        Return ("1|")   'openLog
                    Case 26
                        'Activity
                        Return ("1|1|")  ' New, Delete
                    Case 27
                        Return ("1|1|1|1|1|1|1|1|1|1|1|1|1|")
                    Case 28
                        'import export entity Kablonk
                        Return ("0|1|1|1|1")
                    Case 29
                        'Macola Importer
                        Return ("1|1|1|1|1| ")
                    Case 30
                        'Timberline Importer
                        Return ("1|1|")
                    Case 31
                        'Majic Importer
                        Return ("1|1|1|1|1|")
                End Select
            Case "M"
            Case "L"
        End Select

    End Function

    ''' <summary>
    ''' Builds one Crystal selection formula from the six optional filters of every Tab_Report row.
    ''' Each row is copied into a one-row clone of the dataset so gf_CheckFilterStringTimer sees
    ''' only that row. Each enabled filter's fragment is appended after a space. After the first
    ''' non-empty fragment FirstFilled becomes -1, which makes later fragments arrive already
    ''' prefixed with AND or OR. Exceptions are swallowed, returning the text as of the last
    ''' completed row.
    ''' </summary>
    Public Function ff_FilterString(ByVal l_dtSet_Report As DataSet, ByVal ls_ReportFiles As String) As String

        Try
            ff_FilterString = ""
            Dim CustomString As String = ""
            Dim l_str As String = ""
            Dim FirstFilled As Short = 0

            With l_dtSet_Report.Tables("Tab_Report")
                For iCounter = 0 To .Rows.Count - 1
                    ' Clone copies only the schema, so ImportRow puts the single current row into
                    ' an otherwise empty Tab_Report.
                    Dim l_dtSet_Row As DataSet = l_dtSet_Report.Clone()
                    l_dtSet_Row.Tables("Tab_Report").ImportRow(.Rows(iCounter))
                    ' Filter 1 is tested against True and filters 2 to 6 against -1; under VB
                    ' conversion a stored True equals both.
                    If .Rows(iCounter).Item("Q1On") = True Then
                        l_str = gf_CheckFilterStringTimer(l_dtSet_Row, 1, FirstFilled)
                        If l_str <> "" Then
                            If CustomString <> "" Then
                                CustomString = CustomString & " " & l_str
                            Else
                                CustomString = l_str
                            End If
                            FirstFilled = -1
                        End If
                    End If
                    If .Rows(iCounter).Item("Q2On") = -1 Then
                        l_str = gf_CheckFilterStringTimer(l_dtSet_Row, 2, FirstFilled)
                        If l_str <> "" Then
                            If CustomString <> "" Then
                                CustomString = CustomString & " " & l_str
                            Else
                                CustomString = l_str
                            End If
                            FirstFilled = -1
                        End If
                    End If
                    If .Rows(iCounter).Item("Q3On") = -1 Then
                        l_str = gf_CheckFilterStringTimer(l_dtSet_Row, 3, FirstFilled)
                        If l_str <> "" Then
                            If CustomString <> "" Then
                                CustomString = CustomString & " " & l_str
                            Else
                                CustomString = l_str
                            End If
                            FirstFilled = -1
                        End If
                    End If
                    If .Rows(iCounter).Item("Q4On") = -1 Then
                        l_str = gf_CheckFilterStringTimer(l_dtSet_Row, 4, FirstFilled)
                        If l_str <> "" Then
                            If CustomString <> "" Then
                                CustomString = CustomString & " " & l_str
                            Else
                                CustomString = l_str
                            End If
                            FirstFilled = -1
                        End If
                    End If
                    If .Rows(iCounter).Item("Q5On") = -1 Then
                        l_str = gf_CheckFilterStringTimer(l_dtSet_Row, 5, FirstFilled)
                        If l_str <> "" Then
                            If CustomString <> "" Then
                                CustomString = CustomString & " " & l_str
                            Else
                                CustomString = l_str
                            End If
                            FirstFilled = -1
                        End If
                    End If
                    If .Rows(iCounter).Item("Q6On") = -1 Then
                        l_str = gf_CheckFilterStringTimer(l_dtSet_Row, 6, FirstFilled)
                        If l_str <> "" Then
                            If CustomString <> "" Then
                                CustomString = CustomString & " " & l_str
                            Else
                                CustomString = l_str
                            End If
                            FirstFilled = -1
                        End If
                    End If
                    ' The result is refreshed after every row, so it always holds the fragments
                    ' gathered so far across rows.
                    ff_FilterString = CustomString
                Next
            End With

        Catch ex As Exception
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Turns filter number FilterNum of the first usable row into a Crystal selection fragment.
    ''' Filters 1 and 2 are date ranges, taken from a preset period through gp_selStaticDate when
    ''' one is chosen and written with Date(y, m, d). Filters 3 to 6 compare a field with a from and
    ''' to value, quoted, numeric or Boolean as gf_GetReportFieldName decides. A field that
    ''' ff_CheckFilterCrystalNET cannot find drops the fragment, and any exception yields an empty
    ''' result.
    ''' </summary>
    Public Function gf_CheckFilterStringTimer(ByVal l_dtSet_Report As DataSet, ByVal FilterNum As Short, ByVal FirstFilled As Short) As String

        Dim iCounter As Integer
        Dim ReportPath As String
        Dim FilterReportPath As String
        Dim FilterFieldName As String
        Dim ReportFieldName As String
        Dim FieldTypeIs As String
        Dim ValFrom As String
        Dim ValTo As String
        Dim ReportRange As Boolean
        Dim NumberFilter As Boolean
        Dim cOleDBTemp As System.Data.OleDb.OleDbDataAdapter
        Dim l_Str_Temp As String
        Dim li_Year As String
        Dim li_ToYear As String
        Dim li_Month As String
        Dim li_ToMonth As String
        Dim li_Day As String
        Dim li_ToDay As String

        Dim FieldData As String()
        ' Sorted once per call because Array.BinarySearch needs ascending order; a negative search
        ' result means the name is not in the list.
        FieldData = New String() {"Payment Method", _
                                    "Activity Billable", _
                                    "Exp Log Billable", "Exp Log Billed", "Time Entry Bill Status", _
                                    "Time Entry Extra Work", _
                                    "Time Entry Bill", "Time Entry OT", "Time Entry Posted", _
                                    "Time Expense Overtime", _
                                    "Time Expense Billable", _
                                    "Time Expense is Vendor", _
                                    "Time Expense Extra", "Time Expense Flag 1", "Time Expense Flag 2", _
                                    "Time Expense Flag 3", _
                                    "Time Expense Memo Exists", _
                                    "Time Expense Reimbursable", _
                                    "Expense Paid to Employee", _
                                    "Expense is Product", _
                                    "Time Expense Approved", _
                                    "Time Expense Billable", _
                                    "Time Expense Bill Status", _
                                    "Time Expense Approved", _
                                    "Time Expense Overtime", _
                                    "Time Expense is Vendor", _
                                    "Time Expense Extra", _
                                    "Time Expense Flag 1", _
                                    "Time Expense Flag 2", _
                                    "Time Expense Flag 3", _
                                    "Time Expense Approval Status", _
                                    "Time Expense Memo Exists", _
                                    "Time Expense Reimbursable", _
                                    "Expense Paid to Employee", _
                                    "Expense is Product", _
                                    "Activity Is Inactive", _
                                    "Expense Billable", _
                                    "Expense Is Inactive", _
                                    "Time Expense Item", _
                                    "Exp Log Posted"}
        'sort the array so that we can binarysearch field type:BOOLEAN,INTEGER or other
        Array.Sort(FieldData)


        Try
            Dim isBooleanorInteger As Short = 0
            Dim isInteger As Short = 0
            With l_dtSet_Report.Tables("Tab_Report")
                For iCounter = 0 To .Rows.Count - 1
                    ' Path and file name are concatenated, so QueryReportpath needs its trailing
                    ' backslash. A missing file is logged and the function exits with its result
                    ' still Nothing, which callers compare as empty.
                    ReportPath = .Rows(iCounter).Item("QueryReportpath") & .Rows(iCounter).Item("QueryReportName")
                    Dim rptFileInfo As New IO.FileInfo(ReportPath)
                    If Not rptFileInfo.Exists Then
                        WriteToEventLog("The scheduled report [" & ReportPath & "] path could not be found.", "Agent Service 2009", EventLogEntryType.Information, "BillQuick")
                        GoTo gt_NextReport
                    End If
                    ' The result is reset to empty for each row before the filter is read, so a
                    ' row whose filter is incomplete returns an empty string.
                    gf_CheckFilterStringTimer = ""
                    l_Str_Temp = ""
                    Select Case FilterNum
                        Case 1
                            FilterReportPath = Trim(.Rows(iCounter).Item("Q1RangeType")) & ""
                            FilterFieldName = Trim(.Rows(iCounter).Item("Q1Field")) & ""
                            ValFrom = .Rows(iCounter).Item("Q1From")
                            ValTo = Trim(.Rows(iCounter).Item("Q1To")) & ""
                            ReportRange = .Rows(iCounter).Item("Q1And")
                            NumberFilter = .Rows(iCounter).Item("Q1RAngeOn")
                            ' Any range type other than the placeholder Select... replaces ValFrom
                            ' and ValTo with the preset period from gp_selStaticDate; with
                            ' Select... the typed dates are kept.
                            If FilterReportPath <> "Select..." Then
                                Call gp_selStaticDate(FilterReportPath, ValFrom, ValTo)
                            End If
                            ' Field, from and to must all be non-empty to build a date fragment;
                            ' otherwise Exit Select moves on to the next row, and after the last
                            ' row the function ends with an empty result.
                            If FilterFieldName <> "" And ValFrom <> "" And ValTo <> "" Then
                                GoTo gt_CrystalReport
                            Else
                                Exit Select
                            End If
                        Case 2
                            FilterReportPath = Trim(.Rows(iCounter).Item("Q2RangeType")) & ""
                            FilterFieldName = Trim(.Rows(iCounter).Item("Q2Field")) & ""
                            ValFrom = Trim(.Rows(iCounter).Item("Q2From")) & ""
                            ValTo = Trim(.Rows(iCounter).Item("Q2To")) & ""
                            ReportRange = .Rows(iCounter).Item("Q2And")
                            NumberFilter = .Rows(iCounter).Item("Q2RAngeOn")
                            If FilterReportPath <> "Select..." Then
                                Call gp_selStaticDate(FilterReportPath, ValFrom, ValTo)
                            End If
                            If FilterFieldName <> "" And ValFrom <> "" And ValTo <> "" Then
                                GoTo gt_CrystalReport
                            Else
                                Exit Select
                            End If
                        Case 3
                            FilterFieldName = Trim(.Rows(iCounter).Item("Q3Field")) & ""
                            ValFrom = Trim(.Rows(iCounter).Item("Q3From")) & ""
                            ValTo = Trim(.Rows(iCounter).Item("Q3To")) & ""
                            ReportRange = Trim(.Rows(iCounter).Item("Q3And"))
                            If Array.BinarySearch(FieldData, FilterFieldName) < 0 Then
                                ValFrom = Trim(ValFrom) & ""
                                ValTo = Trim(ValTo) & ""
                            Else
                                ValFrom = Trim(ValFrom) & ""
                                ValTo = Trim(ValTo) & ""
                            End If
                            ' Filters 3 to 6 go to the value-range builder only with a field and
                            ' both bounds; the And flag read above later picks the joining word.
                            If FilterFieldName <> "" And ValFrom <> "" And ValTo <> "" Then
                                GoTo gt_AttachCurrentDateRangeString
                            Else
                                Exit Select
                            End If
                        Case 4
                            FilterFieldName = Trim(.Rows(iCounter).Item("Q4Field")) & ""
                            ValFrom = Trim(.Rows(iCounter).Item("Q4From")) & ""
                            ValTo = Trim(.Rows(iCounter).Item("Q4To")) & ""
                            ReportRange = Trim(.Rows(iCounter).Item("Q4And"))
                            If Array.BinarySearch(FieldData, FilterFieldName) < 0 Then
                                ValFrom = Trim(ValFrom) & ""
                                ValTo = Trim(ValTo) & ""
                            Else
                                ValFrom = Trim(ValFrom) & ""
                                ValTo = Trim(ValTo) & ""
                            End If
                            If FilterFieldName <> "" And ValFrom <> "" And ValTo <> "" Then
                                GoTo gt_AttachCurrentDateRangeString
                            Else
                                Exit Select
                            End If
                        Case 5
                            FilterFieldName = Trim(.Rows(iCounter).Item("Q5Field")) & ""
                            ValFrom = Trim(.Rows(iCounter).Item("Q5From")) & ""
                            ValTo = Trim(.Rows(iCounter).Item("Q5To")) & ""
                            ReportRange = Trim(.Rows(iCounter).Item("Q5And"))
                            If Array.BinarySearch(FieldData, FilterFieldName) < 0 Then
                                ValFrom = Trim(ValFrom) & ""
                                ValTo = Trim(ValTo) & ""
                            Else
                                ValFrom = Trim(ValFrom) & ""
                                ValTo = Trim(ValTo) & ""
                            End If
                            If FilterFieldName <> "" And ValFrom <> "" And ValTo <> "" Then
                                GoTo gt_AttachCurrentDateRangeString
                            Else
                                Exit Select
                            End If
                        Case 6
                            FilterFieldName = Trim(.Rows(iCounter).Item("Q6Field")) & ""
                            ValFrom = Trim(.Rows(iCounter).Item("Q6From")) & ""
                            ValTo = Trim(.Rows(iCounter).Item("Q6To")) & ""
                            ReportRange = Trim(.Rows(iCounter).Item("Q6And"))
                            If Array.BinarySearch(FieldData, FilterFieldName) < 0 Then
                                ValFrom = Trim(ValFrom) & ""
                                ValTo = Trim(ValTo) & ""
                            Else
                                ValFrom = Trim(ValFrom) & ""
                                ValTo = Trim(ValTo) & ""
                            End If
                            If FilterFieldName <> "" And ValFrom <> "" And ValTo <> "" Then
                                GoTo gt_AttachCurrentDateRangeString
                            Else
                                Exit Select
                            End If
                    End Select
                Next
gt_NextReport:
                Exit Function
gt_CrystalReport:
                'ENSURE DATE LOGIC IS TURNED ON
                ReportFieldName = CStr(gf_GetReportFieldName(FilterFieldName, FieldTypeIs))
                If ReportRange = True Then
                Else
                    ValFrom = "01/01/1900"
                    ValTo = "01/01/2099"
                End If
                ' Typed dates are stored as M/d/yyyy and are reordered for en-AU; a preset period
                ' from gp_selStaticDate is already in the culture's own form.
                If System.Globalization.CultureInfo.CurrentCulture.Name = "en-AU" AndAlso FilterReportPath = "Select..." Then
                    ' For en-AU typed dates, the M/d/yyyy text is split and rebuilt with
                    ' DateSerial(year, month, day), then formatted and parsed back under the
                    ' current culture. Parts m, d and y thus become d/m/y text that CDate below
                    ' reads correctly.
                    Dim dta() As String = ValFrom.Split("/")
                    Dim s As Date = DateSerial(Int32.Parse(dta(2)), Int32.Parse(dta(0)), Int32.Parse(dta(1))).ToShortDateString()
                    ValFrom = s
                    dta = Nothing
                    s = Nothing
                End If

                ' Year, month and day are taken with CDate under the current culture, so ValFrom
                ' must already be in that culture's date form here.
                li_Year = CType(CDate(ValFrom).Year, String)
                li_Month = CType(CDate(ValFrom).Month, String)
                li_Day = CType(CDate(ValFrom).Day, String)

                ' The same for the end date.
                If System.Globalization.CultureInfo.CurrentCulture.Name = "en-AU" AndAlso FilterReportPath = "Select..." Then
                    Dim dta() As String = ValTo.Split("/")
                    Dim s As Date = DateSerial(Int32.Parse(dta(2)), Int32.Parse(dta(0)), Int32.Parse(dta(1))).ToShortDateString()
                    ValTo = s
                    dta = Nothing
                    s = Nothing
                End If
                li_ToYear = CType(CDate(ValTo).Year, String)
                li_ToMonth = CType(CDate(ValTo).Month, String)
                li_ToDay = CType(CDate(ValTo).Day, String)

                'GENERATE DATE STRING
                l_Str_Temp = "("
                ' For field {T.F}, start parts y1, m1, d1 and end parts y2, m2, d2 give ({T.F} >=
                ' Date(y1, m1, d1) AND {T.F} <= Date(y2, m2, d2)), an inclusive range in Crystal
                ' syntax.
                l_Str_Temp = l_Str_Temp & ReportFieldName & " >= Date(" & li_Year & ", " & li_Month & ", " & li_Day & ") "
                l_Str_Temp = l_Str_Temp & "AND " & ReportFieldName & " <= Date(" & li_ToYear & ", " & li_ToMonth & ", " & li_ToDay & ")"
                l_Str_Temp = l_Str_Temp & ")"

                ' ff_CheckFilterCrystalNET returns a Boolean, so in this Short True becomes -1 and
                ' False 0; -1 below means the field exists in the report. Its FieldName parameter
                ' is ByRef, so ReportFieldName comes back without braces, after the fragment was
                ' already built.
                Dim FCheck As Short = ff_CheckFilterCrystalNET(ReportPath, ReportFieldName, FilterFieldName)

                If FCheck = -1 Then
                    ' A joining word goes in front only when an earlier filter already produced
                    ' text (FirstFilled = -1). For a date filter with ReportRange True the nested
                    ' test yields AND; with ReportRange False, NumberFilter picks OR for 0 and AND
                    ' for -1.
                    If FirstFilled = -1 And l_Str_Temp <> "" Then
                        If ReportRange = -1 Then
                            If ReportRange = 0 Then
                                l_Str_Temp = " OR " & l_Str_Temp
                            ElseIf ReportRange = -1 Then
                                l_Str_Temp = " AND " & l_Str_Temp
                            End If
                        ElseIf NumberFilter = 0 Then
                            l_Str_Temp = " OR " & l_Str_Temp
                        ElseIf NumberFilter = -1 Then
                            l_Str_Temp = " AND " & l_Str_Temp
                        End If
                    End If
                Else
                    ' A field the report does not contain drops the fragment, which the caller
                    ' then treats as no filter.
                    l_Str_Temp = ""
                End If
                gf_CheckFilterStringTimer = l_Str_Temp
                Exit Function
gt_AttachCurrentDateRangeString:
                ' FieldTypeIs is cleared and the bounds are passed ByRef, so gf_GetReportFieldName
                ' can mark Boolean or Integer fields and rewrite text such as Yes, No or Billed
                ' into stored codes.
                FieldTypeIs = ""
                ReportFieldName = CStr(gf_GetReportFieldName(FilterFieldName, FieldTypeIs, ValFrom, ValTo))
                If FieldTypeIs = "Boolean" Then
                    ' These flags are Shorts, so True is stored as -1; the tests against False
                    ' below check for 0.
                    isBooleanorInteger = True
                End If
                If FieldTypeIs = "Integer" Then
                    isInteger = True
                End If
                If isBooleanorInteger = False Then
                    If isInteger = False Then
                        ' Only when both bounds are N, the not-billed code, is a null field
                        ' accepted too: ((ISNULL({F})) OR ({F} >= 'N' AND {F} <= 'N')). Other text
                        ' ranges are plain quoted comparisons, such as ({F} >= 'A' AND {F} <=
                        ' 'M').
                        If ValFrom = "N" And ValTo = "N" Then
                            l_Str_Temp = "("
                            l_Str_Temp = l_Str_Temp & "(ISNULL(" & ReportFieldName & ")) OR ("
                            l_Str_Temp = l_Str_Temp & ReportFieldName & " >= '" & ValFrom & "' "
                            l_Str_Temp = l_Str_Temp & "AND " & ReportFieldName & " <= '" & ValTo & "'"
                            l_Str_Temp = l_Str_Temp & "))"
                        Else
                            l_Str_Temp = "("
                            l_Str_Temp = l_Str_Temp & ReportFieldName & " >= '" & ValFrom & "' "
                            l_Str_Temp = l_Str_Temp & "AND " & ReportFieldName & " <= '" & ValTo & "'"
                            l_Str_Temp = l_Str_Temp & ")"
                        End If
                    Else
                        ' Integer bounds are written without quotes, as in ({Payment.PayID} >= 10
                        ' AND {Payment.PayID} <= 20). l_Str_Temp is empty at this point, so the
                        ' opening parenthesis is always added.
                        If l_Str_Temp = "" Then
                            l_Str_Temp = l_Str_Temp & "("
                        End If
                        l_Str_Temp = l_Str_Temp & ReportFieldName & " >= " & ValFrom & " "
                        l_Str_Temp = l_Str_Temp & "AND " & ReportFieldName & " <= " & ValTo & ""
                        l_Str_Temp = l_Str_Temp & ")"
                    End If
                Else
                    Dim Firstvalue As String
                    Dim lastvalue As String
                    ' Boolean bounds are put in ascending order before writing. From Yes and To No
                    ' map to -1 and 0, giving ({F} >= -1 AND {F} <= 0), both values; From No and
                    ' To Yes map to 0 and -1 and are swapped into the same range.
                    If CInt(ValFrom) <= CInt(ValTo) Then
                        Firstvalue = ValFrom
                        lastvalue = ValTo
                    Else
                        Firstvalue = ValTo
                        lastvalue = ValFrom
                    End If
                    l_Str_Temp = "("
                    l_Str_Temp = l_Str_Temp & ReportFieldName & " >= " & CStr(CInt(Firstvalue)) & " AND "
                    l_Str_Temp = l_Str_Temp & ReportFieldName & " <= " & CStr(CInt(lastvalue)) & ")"
                End If
                'IF THE FIELD FILTERED IS A 'MISSING OBJECT' RETURN BLANK STRING
                FCheck = ff_CheckFilterCrystalNET(ReportPath, ReportFieldName, FilterFieldName)

                If FCheck = -1 Then
                    If FirstFilled = -1 And l_Str_Temp <> "" Then
                        ' For value filters only ReportRange picks the word: False gives OR, True
                        ' gives AND.
                        If ReportRange = 0 Then
                            l_Str_Temp = " OR " & l_Str_Temp
                        ElseIf ReportRange = -1 Then
                            l_Str_Temp = " AND " & l_Str_Temp
                        End If
                    End If
                Else
                    l_Str_Temp = ""
                End If
                gf_CheckFilterStringTimer = l_Str_Temp
                Exit Function
            End With
        Catch exp As Exception

        End Try
    End Function
    ''' <summary>
    ''' Checks that a {Table.Field} reference exists in a report. It loads the report file and asks
    ''' the RAS database controller for a table with that alias and a field with that name. An empty
    ''' or Nothing FieldName returns False without loading anything. Each call loads and closes the
    ''' report once. Errors are not caught here; they reach the caller after the report is closed.
    ''' </summary>
    Private Function ff_CheckFilterCrystalNET(ByRef ReportFile As String, ByRef FieldName As String, ByRef EasyName As String) As Boolean

        Dim CheckField As Short
        Dim dot As Short
        Dim ReportTableName As String
        Dim TableMissing As Short
        Dim ReportFieldName As String
        Dim lcrTable As CrystalDecisions.ReportAppServer.DataDefModel.Table
        Dim lcrTables As CrystalDecisions.ReportAppServer.DataDefModel.Tables
        Dim lcrController As CrystalDecisions.ReportAppServer.ClientDoc.ISCDReportClientDocument
        If FieldName = Nothing Then
            Exit Function
        End If

        Dim CRReportNET As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        CRReportNET.Load(ReportFile)

        Try
        lcrController = CRReportNET.ReportClientDocument
        ' Strips the first and last characters, the braces; FieldName is ByRef, so the caller's
        ' variable changes too. The alias is the text before the first dot, so {TimeEntry.TEDate}
        ' gives alias TimeEntry and field TEDate; a name without a dot throws.
        FieldName = FieldName.Substring(1, FieldName.Length - 2)

        dot = FieldName.IndexOf(".")

        ReportTableName = FieldName.Substring(0, dot)
        ReportFieldName = FieldName.Substring(dot + 1, FieldName.Length - dot - 1)
        lcrTables = CType(lcrController.DatabaseController, CrystalDecisions.ReportAppServer.Controllers.ISCRDatabaseController).Database.Tables

        ' The table is looked up by the alias the report gives it, and the returned index picks it
        ' from the collection.
        Dim tableIndex As Short = CType(lcrTables, CrystalDecisions.ReportAppServer.DataDefModel.ISCRTables).FindByAlias(ReportTableName)
        lcrTable = lcrTables(tableIndex)

        ' Find searches the table's data fields by field name in the English (US) locale and
        ' returns -1 when the name is absent.
        CheckField = CType(CType(lcrTable, CrystalDecisions.ReportAppServer.DataDefModel.ISCRTable).DataFields, CrystalDecisions.ReportAppServer.DataDefModel.ISCRFields).Find(ReportFieldName, CrystalDecisions.ReportAppServer.DataDefModel.CrFieldDisplayNameTypeEnum.crFieldDisplayNameName, CrystalDecisions.ReportAppServer.DataDefModel.CeLocale.ceLocaleEnglishUS)


        If CheckField = -1 Then
            ff_CheckFilterCrystalNET = False
        Else
            ff_CheckFilterCrystalNET = True
        End If

        Finally
            CRReportNET.Close()
        End Try
        CRReportNET = Nothing
    End Function

    ''' <summary>
    ''' Turns a preset period name into a start and end date written to the two ByRef Object
    ''' parameters. Most results are short-date strings in the current culture. The LAST MONTH and
    ''' LAST QUARTER end dates and the fallback range stay Date values. An empty name means today,
    ''' any unknown name gives the fixed wide range, and weeks start on Sunday.
    ''' </summary>
    Public Sub gp_selStaticDate(ByVal Ps_Freq As String, _
                                ByRef ld_StaticStartDate As Object, _
                                ByRef ld_StaticEndDate As Object)
        '----------------------------------------------------------------------------------------------
        ' Procedure: gp_selStaticDate
        ' Purpose:   Select Static Date Range
        '            Based on predefined calcuations for years, Quarters, Months, Weeks which go right down to
        '            giving exact range of names of days to weeks, and the ability to get prior time periods
        ' Inputs:    Ps_Freq (String)  :  Frequency of dates to return
        '                                 ( Today, This Week, Last month, etc
        ' Outputs:   ld_StaticStartDate (Date)    :  Start Date for selected period
        '            ld_StaticEndDate (Date)      :  End Date for selected period
        ' Effects:    None
        '---------------------------------------------------------------------------------------------

        Dim li_DayCount As Integer, li_Year As String, li_QuarterNbr As Short


        If Ps_Freq = "" Then
            Ps_Freq = "Today's Date"
        End If

        Select Case Trim(UCase(Ps_Freq))
            Case "THIS WEEK TO DATE"
                ' Weekday counts Sunday as 1 and Saturday as 7, so stepping back count minus one
                ' days reaches this week's Sunday; on a Wednesday the count is 4 and the start is
                ' three days earlier.
                li_DayCount = Weekday(Now.Date, FirstDayOfWeek.Sunday)
                ld_StaticEndDate = FormatDateTime(Now.Date, DateFormat.ShortDate)
                ld_StaticStartDate = FormatDateTime(DateAdd(DateInterval.Day, -li_DayCount + 1, ld_StaticEndDate), DateFormat.ShortDate)
            Case "THIS MONTH TO DATE"
                ld_StaticStartDate = DateAdd(DateInterval.Day, -Today.Day + 1, Today)
                ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
                ld_StaticEndDate = FormatDateTime(Now.Date, DateFormat.ShortDate)
            Case "THIS QUARTER TO DATE"
                ' The current month's place in its quarter: months 1 to 3 use the month itself,
                ' later months use Month Mod 3 with 0 mapped to 3. Month 5 gives 2, so the start
                ' moves back one month to month 4; month 12 gives 0, then 3, and moves back to
                ' month 10. The day is then set to the 1st.
                If Today.Month > 3 Then
                    li_QuarterNbr = Today.Month Mod 3
                Else
                    li_QuarterNbr = Today.Month
                End If
                If li_QuarterNbr = 0 Then
                    li_QuarterNbr = 3
                End If
                ld_StaticStartDate = DateAdd(DateInterval.Month, -li_QuarterNbr + 1, Today)
                ld_StaticStartDate = DateAdd(DateInterval.Day, -ld_StaticStartDate.Day + 1, ld_StaticStartDate)
                ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
                ld_StaticEndDate = FormatDateTime(Now.Date, DateFormat.ShortDate)
            Case "THIS YEAR TO DATE"
                ld_StaticStartDate = DateAdd(DateInterval.Day, -Today.DayOfYear + 1, Today)
                ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
                ld_StaticEndDate = FormatDateTime(Now.Date, DateFormat.ShortDate)
            Case "LAST WEEK"
                li_DayCount = Weekday(Now.Date, FirstDayOfWeek.Sunday)
                ' Last week ends on the Saturday before this week's Sunday and starts six days
                ' earlier; on a Wednesday (count 4) the end is four days back.
                ld_StaticEndDate = FormatDateTime(DateAdd(DateInterval.Day, -li_DayCount, Today), DateFormat.ShortDate)
                ld_StaticStartDate = FormatDateTime(DateAdd(DateInterval.Day, -6, ld_StaticEndDate), DateFormat.ShortDate)
            Case "LAST MONTH"
                ' The start is the 1st of this month moved back one month; the end is one month
                ' later less a day, the last day of that month, and stays a Date value.
                ld_StaticStartDate = DateAdd(DateInterval.Day, -Today.Day + 1, Today)

                ld_StaticStartDate = DateAdd(DateInterval.Month, -1, ld_StaticStartDate)
                ld_StaticEndDate = DateAdd(DateInterval.Month, 1, ld_StaticStartDate)
                ld_StaticEndDate = DateAdd(DateInterval.Day, -1, ld_StaticEndDate)
                ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)


            Case "LAST QUARTER"
                ' Going back three months lands in the previous quarter, and the same
                ' place-in-quarter rule then moves to its first month and day; the end is one
                ' quarter later less a day. From month 2 this gives month 11 of the prior year,
                ' then a start in month 10 and an end in month 12.
                ld_StaticStartDate = DateAdd(DateInterval.Month, -3, Today)
                If ld_StaticStartDate.Month > 3 Then
                    li_QuarterNbr = ld_StaticStartDate.Month Mod 3
                Else
                    li_QuarterNbr = ld_StaticStartDate.Month
                End If
                If li_QuarterNbr = 0 Then
                    li_QuarterNbr = 3
                End If
                ld_StaticStartDate = DateAdd(DateInterval.Month, -li_QuarterNbr + 1, ld_StaticStartDate)
                ld_StaticStartDate = DateAdd(DateInterval.Day, -ld_StaticStartDate.Day + 1, ld_StaticStartDate)
                ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
                ld_StaticEndDate = DateAdd(DateInterval.Quarter, 1, ld_StaticStartDate)
                ld_StaticEndDate = DateAdd(DateInterval.Day, -1, ld_StaticEndDate)

            Case "LAST YEAR"
                ' Last year's bounds are built as text and parsed by CDate under the current
                ' culture.
                ld_StaticStartDate = DateAdd(DateInterval.Year, -1, Today)
                li_Year = ld_StaticStartDate.Year
                ld_StaticStartDate = CDate("1/1/" & li_Year)
                ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
                ld_StaticEndDate = CDate("December 31 " & li_Year)
                ld_StaticEndDate = FormatDateTime(ld_StaticEndDate, DateFormat.ShortDate)
            Case "TODAY'S DATE"
                ld_StaticStartDate = FormatDateTime(Now(), DateFormat.ShortDate)
                ld_StaticEndDate = FormatDateTime(Now(), DateFormat.ShortDate)
            Case Else
                ld_StaticStartDate = CDate("01/01/1900")
                ld_StaticEndDate = CDate("01/01/2099")
        End Select
    End Sub
    ''' <summary>
    ''' Maps a filter display name to its Crystal field reference in {Table.Field} form, returned as
    ''' Object. Many display names are built at run time from the first entry of the custom label
    ''' arrays, so they follow renamed labels. For yes/no style fields it rewrites the ByRef bounds
    ''' into stored codes and sets pFieldType to Boolean. Payment ID and Transaction Pay ID set
    ''' Integer. An unmatched name returns Nothing, which callers turn into an empty string.
    ''' </summary>
    Public Function gf_GetReportFieldName(ByVal pName As String, ByRef pFieldType As String, Optional ByRef Valfrom As String = "", Optional ByRef valTo As String = "") As Object
        'correct end statement on Activity, ActivityGroup, ClientGroup, Employee, EmployeeGroup, Expense, and ExpenseGroup tables
        Select Case pName

            ' Select Case tests the cases from top to bottom and takes the first equal one, so
            ' when two run-time labels produce the same text, the earlier case wins.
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
                ' The yes/no rule used throughout: From becomes -1 only for YES and 0 otherwise;
                ' To becomes 0 only for NO and -1 otherwise. Yes to Yes gives -1 to -1, No to No
                ' gives 0 to 0, and unrecognised text widens the range to both values.
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If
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
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If

                pFieldType = "Boolean"
                gf_GetReportFieldName = "{ExpenseLog.ELBillable}"
            Case gs_ExpenseLog_CusLabels(0) & " Billed"
                If Valfrom.ToUpper = "BILLED" Then
                    Valfrom = "P"
                Else : Valfrom = "N"
                End If
                If valTo.ToUpper = "BILLED" Then
                    valTo = "P"
                Else : valTo = "N"
                End If
                gf_GetReportFieldName = "{ExpenseLog.ELBilled}"
                If Valfrom.ToUpper = "BILLED" Then
                    Valfrom = "P"
                Else : Valfrom = "N"
                End If
                If valTo.ToUpper = "BILLED" Then
                    valTo = "P"
                Else : valTo = "N"
                End If
            Case gs_ExpenseLog_CusLabels(0) & " " & gs_Employee_CusLabels(0) & " ID" : gf_GetReportFieldName = "{ExpenseLog.EmployeeID}"
            Case gs_ExpenseLog_CusLabels(0) & " " & gs_ExpenseCode_CusLabels(0) & " ID" : gf_GetReportFieldName = "{ExpenseLog.ExpID}"
            Case gs_ExpenseLog_CusLabels(0) & " Flag 1"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{ExpenseLog.ELFlag1}"
            Case gs_ExpenseLog_CusLabels(0) & " Flag 2"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{ExpenseLog.ELFlag2}"
            Case gs_ExpenseLog_CusLabels(0) & " Flag 3" : pFieldType = "Boolean" : gf_GetReportFieldName = "{ExpenseLog.ELFlag3}"
            Case gs_ExpenseLog_CusLabels(0) & " Posted"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{ExpenseLog.ELPosted}"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If
            Case gs_ExpenseLog_CusLabels(0) & " " & gs_Project_CusLabels(0) & " ID" : gf_GetReportFieldName = "{ExpenseLog.ProjectID}"
            Case "Fee Schedule ID" : gf_GetReportFieldName = "{FeeSchedule.FSID}"
            Case "Payment ID"
                ' Integer type makes the value builder write these bounds without quotes.
                pFieldType = "Integer"
                gf_GetReportFieldName = "{Payment.PayID}"

            Case "Payment " & gs_Client_CusLabels(0) & " ID" : gf_GetReportFieldName = "{Payment.ClientID}"
            Case "Payment Retainer"
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{Payment.PayRetainer}"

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
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{TimeEntry.TEBill}"

            Case gs_TimeEntry_CusLabels(0) & " Bill Status"
                ' Billed becomes P and any other text N; when both bounds end up N, the value
                ' builder also accepts null fields.
                If Valfrom.ToUpper = "BILLED" Then
                    Valfrom = "P"
                Else : Valfrom = "N"
                End If
                If valTo.ToUpper = "BILLED" Then
                    valTo = "P"
                Else : valTo = "N"
                End If

                gf_GetReportFieldName = "{TimeEntry.TEBillStatus}"
            Case gs_TimeEntry_CusLabels(0) & " " & gs_Employee_CusLabels(0) & " ID" : gf_GetReportFieldName = "{TimeEntry.EmployeeID}"
            Case gs_TimeEntry_CusLabels(0) & " Extra Work"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If
                pFieldType = "Boolean"

                gf_GetReportFieldName = "{TimeEntry.TEXtraWork}"

            Case gs_TimeEntry_CusLabels(0) & " Posted"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{TimeEntry.TEPosted}"

            Case gs_TimeEntry_CusLabels(0) & " Flag 1" : pFieldType = "Boolean" : gf_GetReportFieldName = "{TimeEntry.TEFlag1}"
            Case gs_TimeEntry_CusLabels(0) & " Flag 2" : pFieldType = "Boolean" : gf_GetReportFieldName = "{TimeEntry.TEFlag2}"
            Case gs_TimeEntry_CusLabels(0) & " Flag 3" : pFieldType = "Boolean" : gf_GetReportFieldName = "{TimeEntry.TEFlag3}"
            Case gs_TimeEntry_CusLabels(0) & " OT"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If
                pFieldType = "Boolean"
                gf_GetReportFieldName = "{TimeEntry.TEOT}"
            Case gs_TimeEntry_CusLabels(0) & " " & gs_Project_CusLabels(0) & " ID" : gf_GetReportFieldName = "{TimeEntry.ProjectID}"
            Case gs_TimeEntry_CusLabels(0) & " Posted"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If
                gf_GetReportFieldName = "{TimeEntry.TEPosted}"

            Case "Transaction Inv Num" : gf_GetReportFieldName = "{TransactionTable.TransactionInvNum}"
            Case "Transaction Pay ID"
                pFieldType = "Integer"
                gf_GetReportFieldName = "{TransactionTable.PayID}"
            Case "Transaction " & gs_Project_CusLabels(0) & " ID" : gf_GetReportFieldName = "{TransactionTable.ProjectID}"
            Case "Parent " & gs_Project_CusLabels(0) & " ID" : gf_GetReportFieldName = "{Project.ParentProjectID}"
            Case "Time Expense " & gs_Project_CusLabels(0) & " ID" : gf_GetReportFieldName = "{TimeExpense.ProjectID}"
            Case "Time Expense " & gs_Employee_CusLabels(0) & " ID" : gf_GetReportFieldName = "{TimeExpense.EmployeeID}"
            Case gs_Employee_CusLabels(0) & " Custom1", gs_Employee_CusLabels(0) & " Custom2", gs_Employee_CusLabels(0) & " Custom3", gs_Employee_CusLabels(0) & " Custom4", gs_Employee_CusLabels(0) & " Custom5"
                ' The last character of the display name picks the column, so a name ending in
                ' Custom3 maps to {Employee.EmpOther3}.
                gf_GetReportFieldName = "{Employee.EmpOther" & pName.Substring(pName.Length - 1, 1) & "}"
            Case gs_Client_CusLabels(0) & " Custom1", gs_Client_CusLabels(0) & " Custom2", gs_Client_CusLabels(0) & " Custom3", gs_Client_CusLabels(0) & " Custom4", gs_Client_CusLabels(0) & " Custom5"
                gf_GetReportFieldName = "{Client.ClientOther" & pName.Substring(pName.Length - 1, 1) & "}"
            Case gs_Project_CusLabels(0) & " Custom1", gs_Project_CusLabels(0) & " Custom2", gs_Project_CusLabels(0) & " Custom3", gs_Project_CusLabels(0) & " Custom4", gs_Project_CusLabels(0) & " Custom5", gs_Project_CusLabels(0) & " Custom6", gs_Project_CusLabels(0) & " Custom7"
                gf_GetReportFieldName = "{Project.ProjectOther" & pName.Substring(pName.Length - 1, 1) & "}"

            'Changing values of the fields manually to remove invalid characters
            Case "Payment Method"
                ' Payment method names become their stored codes 1 to 9, or A for User Retainer;
                ' an unrecognised name is kept as typed. No pFieldType is set, so the codes are
                ' compared as quoted text, as in ({Payment.PayMethod} >= '1' AND
                ' {Payment.PayMethod} <= '3').
                If Valfrom = "Check" Then
                    Valfrom = 1
                ElseIf Valfrom = "Cash" Then
                    Valfrom = 2
                ElseIf Valfrom = "Credit" Then
                    Valfrom = 3
                ElseIf Valfrom = "Write Off" Then
                    Valfrom = 4
                ElseIf Valfrom = "Other" Then
                    Valfrom = 5
                ElseIf Valfrom = "Debit" Then
                    Valfrom = 6
                ElseIf Valfrom = "Credit Card" Then
                    Valfrom = 7
                ElseIf Valfrom = "EFT" Then
                    Valfrom = 8
                ElseIf Valfrom = "Money Order" Then
                    Valfrom = 9
                ElseIf Valfrom = "User Retainer" Then
                    Valfrom = "A"
                End If
                If valTo = "Check" Then
                    valTo = 1
                ElseIf valTo = "Cash" Then
                    valTo = 2
                ElseIf valTo = "Credit" Then
                    valTo = 3
                ElseIf valTo = "Write Off" Then
                    valTo = 4
                ElseIf valTo = "Other" Then
                    valTo = 5
                ElseIf valTo = "Debit" Then
                    valTo = 6
                ElseIf valTo = "Credit Card" Then
                    valTo = 7
                ElseIf valTo = "EFT" Then
                    valTo = 8
                ElseIf valTo = "Money Order" Then
                    valTo = 9
                ElseIf valTo = "User Retainer" Then
                    valTo = "A"
                End If
                gf_GetReportFieldName = "{Payment.PayMethod}"
            Case "Time Expense Billable"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If
                gf_GetReportFieldName = "{TimeExpense.TEBill}"
                pFieldType = "Boolean"
            Case "Time Expense Bill Status"
                If Valfrom.ToUpper = "BILLED" Then
                    Valfrom = "P"
                Else : Valfrom = "N"
                End If
                If valTo.ToUpper = "BILLED" Then
                    valTo = "P"
                Else : valTo = "N"
                End If

                gf_GetReportFieldName = "{TimeExpense.TEBillStatus}"
            Case "Time Expense Approved"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If
                gf_GetReportFieldName = "{TimeExpense.TEPosted}"
                pFieldType = "Boolean"

            Case "Time Expense Overtime"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If
                gf_GetReportFieldName = "{TimeExpense.TEOT}"
                pFieldType = "Boolean"

            Case "Time Expense is Vendor"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If
                gf_GetReportFieldName = "{TimeExpense.IsSub}"
                pFieldType = "Boolean"
            Case "Time Expense Extra"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If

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
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If

                gf_GetReportFieldName = "{TimeExpense.ApprovalStatus}"
            Case "Time Expense Memo Exists"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If

                gf_GetReportFieldName = "{TimeExpense.TEMemoExists}"
                pFieldType = "Boolean"

            Case "Time Expense Bill Rate"
                gf_GetReportFieldName = "{TimeExpense.TEBillRate}"

            Case "Time Expense Cost Rate"
                gf_GetReportFieldName = "{TimeExpense.TECostRate}"
            Case "Time Expense Reimbursable"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If

                gf_GetReportFieldName = "{ExpenseLog.Reimbursable}"
                pFieldType = "Boolean"
            Case gs_ExpenseCode_CusLabels(0) & " Paid to " & gs_Employee_CusLabels(0)
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If

                gf_GetReportFieldName = "{ExpenseLog.ELPaid}"
                pFieldType = "Boolean"
            Case gs_ExpenseCode_CusLabels(0) & " is Product"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If

                gf_GetReportFieldName = "{ExpenseLog.IsProduct}"
                pFieldType = "Boolean"
            Case gs_ActivityCode_CusLabels(0) & " Is Inactive"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If

                gf_GetReportFieldName = "{Activity.IsInActive}"
                pFieldType = "Boolean"

            Case gs_ActivityCode_CusLabels(0) & " Active"
                If Valfrom.ToUpper = "YES" Then
                    ' IsInActive holds the opposite of Active, so this mapping is inverted: Yes
                    ' becomes 0 and No becomes -1, and Active Yes to Yes gives 0 to 0, only active
                    ' entries.
                    Valfrom = "0"
                Else
                    Valfrom = "-1"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "-1"
                Else
                    valTo = "0"
                End If

                gf_GetReportFieldName = "{Activity.IsInActive}"
                pFieldType = "Boolean"

            Case gs_ExpenseCode_CusLabels(0) & " Billable"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If

                gf_GetReportFieldName = "{Expense.ExpBillable}"
                pFieldType = "Boolean"
            Case gs_ExpenseCode_CusLabels(0) & " Is Inactive"
                If Valfrom.ToUpper = "YES" Then
                    Valfrom = "-1"
                Else
                    Valfrom = "0"
                End If
                If valTo.ToUpper = "NO" Then
                    valTo = "0"
                Else
                    valTo = "-1"
                End If

                gf_GetReportFieldName = "{Expense.IsInActive}"
                pFieldType = "Boolean"
            Case "Time Expense Item" : gf_GetReportFieldName = "{TimeExpense.ActivityID}"
            Case gs_Project_CusLabels(0) & " ID (PC)" : gf_GetReportFieldName = "{ProjectControl.ProjectID}"
            Case "Time Expense Bill Rate" : gf_GetReportFieldName = "{TimeExpense.TEBillRate}"
            Case "Time Expense Cost Rate" : gf_GetReportFieldName = "{TimeExpense.TECostRate}"
        End Select
    End Function

End Module
