Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.Windows.Forms
Module Repdeclarations
	Public lsTempConnectionString As String = ""
    Public ls_ConnectStringForReports As String
    Public gs_checkSQL As Boolean = False
    Public gb_UserPrinter As Boolean = False
	Public gs_CoAddress As String = ""
	Public gs_CoAddress2 As String = ""
    Public gs_versionNum As String
    Public gi_ResizeProblem As Integer
    Public gi_PrintFormulasLoaded As Boolean = False
    Public gs_FormulaName(100) As String
    Public gs_FormulaValue(100) As String

    ''' <summary>
    ''' Runs one Crystal report. It checks that the file exists, builds an OLE DB connection for SQL
    ''' Server or Jet, checks the user's report permission and loads the document. It then checks
    ''' the report's tables, points them at the database and fills its formulas and record
    ''' selection. Finally it acts on PRorPV: "PR" prints, "PV" previews, "EMAIL" mails and "PDF"
    ''' exports to a file. The caller sees changes through the ByRef arguments: ls_ReportFile may
    ''' gain a leading backslash or a resolved path, li_FormulaCount ends as the report's formula
    ''' count, and the selection formula may be merged.
    ''' </summary>
    Public Sub gp_PrintReportNET(ByVal userID As String, _
                                ByVal dataSrc As String, _
                                ByVal strUsesWinAuth As String, _
                                ByVal dbName As String, _
                                ByVal rptProvider As String, _
                                ByVal conPwd As String, _
                                ByRef PRorPV As String, _
                                ByRef ls_ReportFile As String, _
                                ByRef ls_SelectionFormula As String, _
                                ByRef li_FormulaCount As Short, _
                                ByRef ls_formulaName() As String, _
                                ByRef ls_formulaValue() As String, _
                                ByRef emailString As String, _
                                ByRef lb_AppendFormula As Boolean, _
                                Optional ByVal fs_ArchiveConnectString As String = "", _
                                Optional ByVal pShowGroupTree As Boolean = False, _
                                Optional ByVal isBQRpt As Boolean = True)

        Dim li_loop As Short
        Dim ls_tmpConnectionString As String
        Dim ViewerForm As Child
        Dim s As String
        Dim name As String
        Dim ador As OleDb.OleDbConnection
        Dim sql As String
        Dim subRpt As SubreportObject
        Dim subRptDoc As ReportDocument
        Dim j11 As Short
        Dim k11 As Short
        Dim li_TableFound As Short
        Dim sectionCount As Integer
        Dim reportObjectCount As Integer
        Dim sac As Integer
        Dim i As Short
        Dim ls_PAYHOL As String
        Dim li_NumOfCopies As Short
        Dim lb_Collate As Boolean
        Dim li_ToField As Short
        Dim li_fromField As Short
        Dim lsSelectionFormula As String
        Dim ll_ZoomValue As Double

        ' Only "SQL", in any letter case, selects the SQL Server provider; any other provider
        ' value builds a Jet connection, with dbName used as the database file path.
        Dim lvCase As String = UCase(rptProvider)
        ' A bare file name gets a leading backslash so every later LastIndexOf("\") finds a
        ' separator, e.g. "Invoice.rpt" becomes "\Invoice.rpt" and the Substring below yields
        ' "\Invoice.rpt".
        If Not ls_ReportFile.Contains("\") Then
            ls_ReportFile = "\" & ls_ReportFile
        End If
        Dim rptFile As IO.FileInfo = New IO.FileInfo(ls_ReportFile)
        ' The run stops here only when the path as given does not exist and gf_GetCorrectPath also
        ' finds no copy of the file name under gs_ReportDir, which it signals with an empty
        ' result.
        If Not rptFile.Exists AndAlso GenDeclerations.gf_GetCorrectPath(gs_ReportDir, ls_ReportFile.Substring(ls_ReportFile.LastIndexOf("\"))) = "" Then
            MsgBox("The report file or path is not correct.", MsgBoxStyle.Critical, "Message")
            Exit Sub
        End If

        ador = New OleDb.OleDbConnection
        Select Case lvCase
            Case "SQL"
                ' Any strUsesWinAuth value other than "0" means integrated security, so only the
                ' server and database names are required; "0" means a SQL login, which needs all
                ' four values.
                If strUsesWinAuth <> "0" Then
                    If dataSrc = "" Or dbName = "" Then
                        MessageBox.Show("Please provide a SQL server and database name for the report.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    ls_tmpConnectionString = "Provider=SQLOLEDB;Data Source=" & dataSrc & ";Initial Catalog=" & dbName & ";Integrated Security = SSPI;"
                Else
                    If dataSrc = "" Or dbName = "" Or userID = "" Or conPwd = "" Then
                        MessageBox.Show("Please provide a SQL server, user id, password and database name for the report.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    ls_tmpConnectionString = "Provider=SQLOLEDB;Data Source=" & dataSrc & ";Initial Catalog=" & dbName & ";User ID=" & userID & ";Password=" & conPwd
                End If
            Case Else
                ' The Jet branch needs only the database file; an empty conPwd gives an empty
                ' database password.
                If dbName = "" Then
                    MessageBox.Show("Please provide a database name and password for the report.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ls_tmpConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbName & ";Jet OLEDB:Database Password=" & conPwd
        End Select
        ' The connection is only configured here; it is opened further down, before the
        ' report-name lookup, if it is not open by then.
        ador.ConnectionString = ls_tmpConnectionString

        If Not ls_ReportFile.Contains("\") Then
            ls_ReportFile = "\" & ls_ReportFile
        End If

        Dim lvString As String = ls_ReportFile
        ' Keeps just the file name, e.g. "C:\Reports\Invoice.rpt" gives "Invoice.rpt"; this is the
        ' key matched against ReportList.ReportFileName in the queries below.
        lvString = lvString.Substring(lvString.LastIndexOf("\") + 1)

        If isBQRpt Then
            ' The permission check runs only for isBQRpt reports, only when isSecurityOnRepSel
            ' returns the text "True", and never for the SUPERVISOR user.
            Dim lvisSecurityOn As String = isSecurityOnRepSel(ls_tmpConnectionString)
            If lvisSecurityOn = "True" And gs_UserID.ToUpper <> "SUPERVISOR" Then
                ' Counts ReportControl rows that pair this employee with this report file; single
                ' quotes in both values are doubled so they stay inside the SQL string literals.
                sql = "SELECT Count(ReportControl.EmployeeID) AS CountOfEmployeeID "
                sql = sql + "FROM ReportList INNER JOIN ReportControl ON ReportList.ReportID = ReportControl.ReportID "
                sql = sql + "WHERE (((ReportControl.EmployeeID)='" + gs_UserID.Replace("'", "''") + "') AND (ReportList.ReportFileName = '" + lvString.Replace("'", "''") + "'));"
                Dim lvResult As String = gf_ExecuteQueryScalar(sql, ador)
                ' A count of 0, or no result, lets the report run; any other count is treated as a
                ' denial, so the user gets the message and the method exits after closing the
                ' connection.
                If lvResult = "0" Or lvResult = "" Then
                    GoTo OK
                Else
                    MsgBox("You do not have permission to run this report.", MsgBoxStyle.Information, "Security Message")
                    ador.Close()
                    Exit Sub
                End If
            End If
        End If
' Reached both by the jump above and by falling through when the permission check is skipped.
OK:
        Dim ls_formula As String
        ' Looks up the report's display name by file name; when found it becomes the preview
        ' window title, otherwise the file name is used.
        ls_formula = "SELECT ReportName FROM ReportList WHERE ReportFileName = '" & lvString.Replace("'", "''") & "';"
        If ador.State <> ConnectionState.Open Then ador.Open()
        Dim lvReportKey As String = gf_ExecuteQueryScalar(ls_formula, ador)
        ' Clearing the flag makes the first formula that needs a custom label reload the label
        ' arrays during this run.
        gi_PrintFormulasLoaded = False
        Dim myTableLogOnInfo As TableLogOnInfo
        Dim myTableLogOnInfos As New TableLogOnInfos
        Dim Tbls As CrystalDecisions.CrystalReports.Engine.Tables
        Dim myTable As CrystalDecisions.CrystalReports.Engine.Table
        Dim myConnectionInfo As ConnectionInfo
        Dim strConnectionError As String
        Dim ReportDoc As ReportDocument
        Dim strFileName As String

        myConnectionInfo = New ConnectionInfo
        ReportDoc = New ReportDocument
        myTableLogOnInfo = New TableLogOnInfo

        ' From here any runtime error jumps to PrintReportError, which shows the error and closes
        ' the connection and the document. Later blocks switch to Resume Next for steps whose
        ' failure should not stop the run, then switch back.
        On Error GoTo PrintReportError
        ' The check near the top passed if either location existed; here the path is swapped for
        ' the one gf_GetCorrectPath finds, so Load always gets a file that exists.
        If Not IO.File.Exists(ls_ReportFile) Then
            strFileName = GenDeclerations.gf_GetCorrectPath(gs_ReportDir, ls_ReportFile.Substring(ls_ReportFile.LastIndexOf("\")))

            If strFileName <> "" Then
                ls_ReportFile = strFileName
            Else
                strConnectionError = " BillQuick Agent could not locate the following file" & vbLf & vbLf
                strConnectionError = strConnectionError & ls_ReportFile & vbLf & vbLf
                strConnectionError = strConnectionError & " Please make sure the Project or Global settings are pointing" & vbLf
                strConnectionError = strConnectionError & " to the correct file." & vbLf & vbLf
                MsgBox(strConnectionError, MsgBoxStyle.Information, "File not found")
                ador.Close()
                Exit Sub
            End If
        End If
        ReportDoc.Load(ls_ReportFile)

        'Verify format file is BQ compatible
        If isBQRpt Then
            Dim dt As DataTable
            ' The table list comes from the shared cnGlobal connection, not from the report
            ' connection built above; in an OLE DB "Tables" schema, column 2 is TABLE_NAME.
            dt = cnGlobal.GetSchema("Tables")

            ' Every table used by the report must match a name in that schema; the first table
            ' without a match stops the run. The value 99 only marks a match for this loop.
            For j11 = 0 To ReportDoc.Database.Tables.Count - 1
                li_TableFound = 0
                For k11 = 0 To dt.Rows.Count - 1
                    If ReportDoc.Database.Tables(j11).Name = dt.Rows(k11).Item(2) Then
                        li_TableFound = 99
                        Exit For
                    End If
                Next k11
                If li_TableFound <> 99 Then
                    strConnectionError = "Not a BillQuick compatible Report file"
                    strConnectionError = strConnectionError & ".Please ask your system administrator to contact technical support immediately."
                    MessageBox.Show(strConnectionError, "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ador.Close()
                    Exit Sub
                End If
            Next j11
        End If

        'Point the report's connections to the selected database
        If rptProvider <> "JET" Then
            ' For any provider other than exactly "JET", the connection details and any archive
            ' connection string are handed to Use_in_proc_RAS to apply to the report. The
            ' comparison uses rptProvider as passed, without upper-casing.
            GenDeclerations.Use_in_proc_RAS(dataSrc, dbName, strUsesWinAuth, userID, conPwd, ReportDoc, fs_ArchiveConnectString)
        Else
            With myConnectionInfo
                ' With an archive connection string, the Jet file name has ".mdb" replaced by
                ' ".ar8", e.g. "Data.mdb" becomes "Data.ar8".
                If fs_ArchiveConnectString = "" Then
                    .ServerName = dbName
                    .Password = vbLf & conPwd
                Else
                    .ServerName = dbName.Replace(".mdb", ".ar8")
                    .Password = vbLf & conPwd
                End If
            End With

            ' Applies the connection to every table of the main report, one table at a time.
            Tbls = ReportDoc.Database.Tables
            For Each myTable In Tbls
                myTableLogOnInfo = myTable.LogOnInfo
                myTableLogOnInfo.ConnectionInfo = myConnectionInfo
                myTable.ApplyLogOnInfo(myTableLogOnInfo)
            Next

            ' Walks every object in every section; for each subreport it applies the logon info
            ' left by the last pass of the table loop above, which carries the same connection
            ' info.
            subRptDoc = New ReportDocument
            For sectionCount = 0 To ReportDoc.ReportDefinition.Sections.Count - 1
                For reportObjectCount = 0 To ReportDoc.ReportDefinition.Sections(sectionCount).ReportObjects.Count - 1
                    If ReportDoc.ReportDefinition.Sections(sectionCount).ReportObjects.Item(reportObjectCount).Kind = ReportObjectKind.SubreportObject Then
                        subRpt = CType(ReportDoc.ReportDefinition.Sections(sectionCount).ReportObjects.Item(reportObjectCount), SubreportObject)
                        subRptDoc = subRpt.OpenSubreport(subRpt.SubreportName)
                        For sac = 0 To subRptDoc.Database.Tables.Count - 1
                            subRptDoc.Database.Tables(sac).ApplyLogOnInfo(myTableLogOnInfo)
                        Next
                    End If
                Next
            Next
        End If

        'Check user default printer
        If gb_UserPrinter Then
            ' Printer selection errors are ignored; if the dialog's settings are not valid, the
            ' report keeps the printer stored in the file.
            On Error Resume Next
            If Not frmAgent.DefInstance.PrtDialog.PrinterSettings.IsValid Then

            Else
                ls_PAYHOL = frmAgent.DefInstance.PrtDialog.PrinterSettings.PrinterName
                ReportDoc.PrintOptions.PrinterName = ls_PAYHOL
            End If
            On Error GoTo PrintReportError
        End If

        'Set values to formulas
        If li_FormulaCount > 0 Then
            ' Caller-supplied formula values are applied by name for entries 0 to li_FormulaCount
            ' - 1 of the two arrays; under Resume Next, a name the report does not define is
            ' skipped.
            For li_loop = 0 To li_FormulaCount - 1
                On Error Resume Next
                ReportDoc.DataDefinition.FormulaFields.Item(ls_formulaName(li_loop)).Text = ls_formulaValue(li_loop)
            Next li_loop
        End If

        Dim sString As String

        ' This Resume Next covers the whole formula loop, so one failed formula does not stop the
        ' others or the print.
        On Error Resume Next
        ' li_FormulaCount is ByRef and is overwritten here, so the caller gets back the number of
        ' formulas in the report, not the number it passed in.
        li_FormulaCount = ReportDoc.DataDefinition.FormulaFields.Count
        For li_loop = 0 To li_FormulaCount - 1
            name = CType(ReportDoc.DataDefinition.FormulaFields.Item(li_loop), FieldDefinition).Name

            ' Known formula names get values from settings and shared globals. Text values are
            ' wrapped in double quotes so the formula becomes a string literal, e.g. the text
            ' INVOICE is written as "INVOICE". Any other name falls through to the custom label
            ' arrays.
            Select Case UCase(name)
                Case "BRINOMEX_INVOICE_LABEL"
                    ' Only the en-AU and en-NZ cultures get the "TAX INVOICE" caption; every other
                    ' culture gets "INVOICE".
                    If System.Globalization.CultureInfo.CurrentCulture.Name = "en-AU" Or System.Globalization.CultureInfo.CurrentCulture.Name = "en-NZ" Then
                        ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """TAX INVOICE"""
                    Else
                        ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """INVOICE"""
                    End If

                Case "PHONEFORMAT"
                    On Error Resume Next
                    ' When entry 11 of the company custom labels is set, every 9 in it becomes x,
                    ' e.g. "(999) 999-9999" gives "(xxx) xxx-xxxx", which is also the default used
                    ' when that entry is empty.
                    gp_GetCompanyCustomLabel()
                    If gs_Company_CusLabels(11) <> "" Then
                        Dim lsPhoneNumber As String = gs_Company_CusLabels(11).Replace("9", "x")
                        ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """" & lsPhoneNumber & """"
                    Else
                        ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """" & "(xxx) xxx-xxxx" & """"
                    End If
                Case "COMPANY_TEL_FAX"
                    On Error Resume Next
                    ' If the report's formula already refers to @PhoneFormat, it is replaced with
                    ' a formula that formats the phone and fax fields with that pattern, adding
                    ' the fax part only when the fax is not null. Otherwise fixed text is built
                    ' from the company globals.
                    If ReportDoc.DataDefinition.FormulaFields(li_loop).Text.Contains("{@PhoneFormat}") Then
                        Dim tempString As String
                        tempString = "'Tel: '+Picture({Company.CoPhone},{@PhoneFormat})+ if not isnull({Company.CoFax}) then '  Fax: '+Picture({Company.CoFax},{@PhoneFormat})"
                        ReportDoc.DataDefinition.FormulaFields(li_loop).Text = tempString
                    Else
                        ' FormatPhoneNumber adds the prefix only when it reformats, e.g.
                        ' "1234567890" gives "Tel: (123) 456-7890". An empty fax gives "", so only
                        ' the phone part appears.
                        Dim ls_CoPhone As String = GenDeclerations.gs_CoPhone
                        ls_CoPhone = FormatPhoneNumber(GenDeclerations.gs_CoPhone, "Tel: ")
                        Dim ls_CoFax As String = GenDeclerations.gs_CoFax
                        ls_CoFax = FormatPhoneNumber(GenDeclerations.gs_CoFax, "  Fax: ")
                        ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """" & ls_CoPhone & ls_CoFax & """"
                    End If

                Case "GS_USERID"
                    ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """" & gs_UserID & """"

                Case "GETFIRSTDAY"
                    ' The week start day comes from the WEEK/WEEKBEGINDAY setting and falls back
                    ' to "SUNDAY" when the setting is empty.
                    sString = gf_GetSettings(ador, "WEEK", "WEEKBEGINDAY")
                    If sString = "" Then sString = "SUNDAY"
                    ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """" & sString & """"

                Case "NUMOFDECPLACES"
                    ' This value is not wrapped in quotes, so the formula gets the decimal-place
                    ' count as a number rather than as text.
                    ReportDoc.DataDefinition.FormulaFields(li_loop).Text = DecimalPlaces
                Case "CUSTOM_GENCOMP"
                    ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """" & gs_DefaultGENCOMP & """"

                Case "CUSTOM_GENHOL"
                    ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """" & gs_DefaultGENHOL & """"

                Case "CUSTOM_GENSICK"
                    ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """" & gs_DefaultGENSICK & """"

                Case "CUSTOM_GENVAC"
                    ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """" & gs_DefaultGENVAC & """"
                Case "CONAME"
                    ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """" & gs_CoName & """"
                Case "COADDRESS"
                    If gs_CoAddress2 <> "" Then
                        ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """" & gs_CoAddress & ", " & gs_CoAddress2 & """"
                    Else
                        ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """" & gs_CoAddress & """"
                    End If
                Case "COMPANY_STATE_ZIP"
                    ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """" & gs_CoCity & ", " & gs_CoState & " " & gs_CoZip & """"
                    'Company custom setup 4 label for report
                Case "LABEL_COOTHER4"
                    Dim ls_Company_Custom4 As String
                    ' A blank label, or one still reading "Custom 4", leaves ls_Company_Custom4 as
                    ' Nothing, so the formula becomes an empty string literal; any other label
                    ' gets a trailing colon.
                    If gs_Company_CusLabels(4).Trim() <> "" And gs_Company_CusLabels(4).Trim() <> "Custom 4" Then
                        ls_Company_Custom4 = gs_Company_CusLabels(4) & ":"
                    End If
                    ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """" & ls_Company_Custom4 & """"

                    'Show Billed Through label or not

                Case "BRINOMEX_SHOW_BT_LABEL"
                    On Error Resume Next

                    ' The FRMBILLREV/BILLINGTHROUGH setting is upper-cased and defaults to
                    ' "FALSE"; the formula receives it as a quoted string, not as a Boolean.
                    Dim lvShowBillThrLabel As String = gf_GetSettings(ador, "FRMBILLREV", "BILLINGTHROUGH").ToUpper()

                    If lvShowBillThrLabel = "" Then
                        lvShowBillThrLabel = "FALSE"
                    End If
                    ReportDoc.DataDefinition.FormulaFields(li_loop).Text = """" & lvShowBillThrLabel & """"
                Case Else
                    Dim li_ReportNameLen As Short
                    li_ReportNameLen = -5
                    ' The label arrays load at most once per run, on the first formula that
                    ' reaches this branch. IndexOf returns -1 for names with no entry, and those
                    ' formulas keep the text stored in the report.
                    If gi_PrintFormulasLoaded = False Then fp_LoadCustomLabelArrays()
                    li_ReportNameLen = Array.IndexOf(gs_FormulaName, UCase(name), 0)
                    Dim lvFormulaValue As String
                    If li_ReportNameLen >= 0 Then
                        lvFormulaValue = gs_FormulaValue(li_ReportNameLen)
                        ' The field is looked up by the array's name rather than by loop index; it
                        ' is the same formula, because the array name equals the upper-cased
                        ' formula name.
                        ReportDoc.DataDefinition.FormulaFields.Item(gs_FormulaName(li_ReportNameLen)).Text = """" & lvFormulaValue & """"
                    End If
            End Select
        Next li_loop
        ' Any non-empty selection formula forces lb_AppendFormula to True, so the value the caller
        ' passed never changes the result; the caller also sees True afterwards.
        If ls_SelectionFormula <> "" Then
            lb_AppendFormula = True
        End If
        If ls_SelectionFormula <> "" Then

            If lb_AppendFormula = True Then
                Dim SelStr As String
                Dim q_selStr As String
                SelStr = ""
                ' The report's own selection formula is trimmed and stripped of line feeds,
                ' carriage returns and NUL characters so it can be joined into one expression.
                q_selStr = ReportDoc.DataDefinition.RecordSelectionFormula

                q_selStr = Trim(q_selStr) & vbNullChar

                If q_selStr <> " " Then
                    SelStr = q_selStr & vbNullChar

                    SelStr = SelStr.Replace(Chr(10), "")
                    SelStr = SelStr.Replace(Chr(13), "")
                    SelStr = SelStr.Replace(Chr(0), "")
                End If

                ' The report's formula is added in brackets after the caller's, e.g. "{Project.ID}
                ' = 'A'" and "{Project.Active}" give "{Project.ID} = 'A' AND ({Project.Active} )".
                ' If the report has no formula, the caller's formula is used alone.
                If Trim(SelStr) <> "" And Trim(SelStr) <> Chr(0) Then
                    If Len(ls_SelectionFormula) > 0 Then
                        ls_SelectionFormula = ls_SelectionFormula & " AND (" & SelStr & " )"
                    Else
                        ls_SelectionFormula = SelStr
                    End If
                End If
            End If

            ReportDoc.DataDefinition.RecordSelectionFormula = ls_SelectionFormula
        End If

        ' Unknown PRorPV values skip output entirely and go straight to the cleanup below.
        Select Case UCase(Trim(PRorPV))
            Case "PR"

                ' Copies, collation and page range come from the agent form's print dialog; a copy
                ' count of 0 is raised to 1 before printing.
                li_NumOfCopies = frmAgent.DefInstance.PrtDialog.PrinterSettings.Copies
                lb_Collate = frmAgent.DefInstance.PrtDialog.PrinterSettings.Collate
                lsSelectionFormula = frmAgent.DefInstance.PrtDialog.PrinterSettings.PrinterName
                li_fromField = frmAgent.DefInstance.PrtDialog.PrinterSettings.FromPage
                li_ToField = frmAgent.DefInstance.PrtDialog.PrinterSettings.ToPage

                If li_NumOfCopies = 0 Then li_NumOfCopies = 1

                On Error GoTo PrintReportError
                ReportDoc.PrintToPrinter(li_NumOfCopies, lb_Collate, li_fromField, li_ToField)

            Case "PV"

                ' Preview setup errors are ignored so a failed viewer property does not abort the
                ' preview.
                On Error Resume Next

                ViewerForm = New Child
                ViewerForm.Show()
                ViewerForm.WindowState = FormWindowState.Normal
                ViewerForm.Text = ls_ReportFile
                ViewerForm.ShowInTaskbar = True
                ViewerForm.WindowState = FormWindowState.Normal
                ' The window title becomes the ReportList name when there is one, otherwise the
                ' bare file name, e.g. "Invoice.rpt".
                If lvReportKey <> "" Then
                    ViewerForm.Text = lvReportKey
                Else
                    ViewerForm.Text = ls_ReportFile.Substring(ls_ReportFile.LastIndexOf("\") + 1)
                End If
                ViewerForm.CrystalReportViewer1.ShowParameterPanelButton = False
                ViewerForm.CrystalReportViewer1.ShowLogo = False
                ' The side panel is hidden unless the caller asked for the group tree; when shown,
                ' its width is set to 100.
                If Not pShowGroupTree Then
                    ViewerForm.CrystalReportViewer1.ToolPanelView = CrystalDecisions.Windows.Forms.ToolPanelViewType.None
                Else
                    ViewerForm.CrystalReportViewer1.ToolPanelWidth = 100
                End If
                ViewerForm.CrystalReportViewer1.ReportSource = Nothing
                ' The document stays open after this method returns, because the viewer displays
                ' it; that is why the cleanup below does not close it for "PV".
                ViewerForm.CrystalReportViewer1.ReportSource = ReportDoc

                ' Windows up to 1000 wide get a zoom of one tenth of their width, e.g. a width of
                ' 800 gives 80 percent; wider windows get 100.
                If ViewerForm.Width <= 1000 Then
                    ll_ZoomValue = ViewerForm.Width * 0.1
                Else
                    ll_ZoomValue = 100
                End If

                ViewerForm.CrystalReportViewer1.Zoom(ll_ZoomValue)
                ViewerForm.BringToFront()

            Case "EMAIL"
                Dim MailSettings As MicrosoftMailDestinationOptions
                ' emailString holds tab-separated fields in the order To, CC, Subject, Message.
                ' With MAPI the report is exported as PDF straight to mail; otherwise it is
                ' written to disk and sent by SMTP.
                If gs_EmailUsing = "MAPI" Then
                    MailSettings = New MicrosoftMailDestinationOptions

                    Dim tempStr() As String = Split(emailString, vbTab)
                    MailSettings.MailToList = tempStr(0)
                    MailSettings.MailCCList = tempStr(1)
                    MailSettings.MailSubject = tempStr(2)
                    MailSettings.MailMessage = tempStr(3)
                    ReportDoc.ExportOptions.DestinationOptions = MailSettings
                    ReportDoc.ExportOptions.ExportFormatType() = ExportFormatType.PortableDocFormat
                    ReportDoc.ExportOptions.ExportDestinationType() = ExportDestinationType.MicrosoftMail
                    On Error GoTo PrintReportError
                    ReportDoc.Export()
                Else
                    Dim AttachFile As String
                    Dim DiskSettings As DiskFileDestinationOptions

                    AttachFile = ls_ReportFile
                    ' The PDF is written beside the report file with the extension changed, e.g.
                    ' "C:\Reports\Invoice.rpt" gives "C:\Reports\Invoice.pdf".
                    ' gp_EmailReportBySMTP deletes that file after it tries to send it.
                    AttachFile = IO.Path.ChangeExtension(AttachFile, ".pdf")
                    DiskSettings = New DiskFileDestinationOptions
                    DiskSettings.DiskFileName = AttachFile
                    ReportDoc.ExportOptions.DestinationOptions = DiskSettings
                    ReportDoc.ExportOptions.ExportFormatType() = ExportFormatType.PortableDocFormat
                    ReportDoc.ExportOptions.ExportDestinationType() = ExportDestinationType.DiskFile
                    On Error GoTo PrintReportError
                    ReportDoc.Export()
                    gp_EmailReportBySMTP(AttachFile, emailString)
                End If


            Case "PDF"
                Dim DiskSettings As DiskFileDestinationOptions
                DiskSettings = New DiskFileDestinationOptions
                ' In "PDF" mode emailString carries the destination file path instead of mail
                ' fields.
                DiskSettings.DiskFileName = emailString
                ReportDoc.ExportOptions.DestinationOptions = DiskSettings
                ReportDoc.ExportOptions.ExportFormatType() = ExportFormatType.PortableDocFormat
                ReportDoc.ExportOptions.ExportDestinationType() = ExportDestinationType.DiskFile
                On Error GoTo PrintReportError
                ReportDoc.Export()
        End Select

        On Error Resume Next
        ' Reduces the path to the bare report name, e.g. "C:\Reports\Invoice(SQL).rpt" gives
        ' "Invoice".
        i = ls_ReportFile.LastIndexOf("\")
        s = ls_ReportFile.Substring(i + 1)
        s = s.Replace(".rpt", "")
        s = s.Replace(".rpc", "")
        s = s.Replace(".rpl", "")
        s = s.Replace("(SQL)", "")
        ador.Close()
        ' Every mode except preview closes the document here; preview leaves it to the viewer.
        If UCase(Trim(PRorPV)) <> "PV" Then ReportDoc.Close()

        ' Ends the normal path so it does not fall into the error handler.
        Exit Sub
PrintReportError:
        Cursor.Current = Cursors.Default
        ' The error text is added after any message already built in strConnectionError. Any
        ' message containing "Invalid" is not shown, but the connection and document are still
        ' closed under Resume Next.
        strConnectionError = strConnectionError & ErrorToString() & ".  Please contact your software vendor. Source - gp_PrintReport"
        If strConnectionError.IndexOf("Invalid") = -1 Then
            MessageBox.Show(strConnectionError, "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        On Error Resume Next
        ador.Close()
        ReportDoc.Close()
        ReportDoc = Nothing
    End Sub

    ''' <summary>
    ''' Mails AttachFile through System.Net.Mail using the sender, server, port, delivery,
    ''' authentication and SSL settings read with gf_GetRegSetting. emailString must hold at least
    ''' four tab-separated fields: To, CC, Subject, Message. Once inside the Try, the Finally always
    ''' disposes the attachment and deletes the file, even on an early exit or a failed send.
    ''' </summary>
    Public Sub gp_EmailReportBySMTP(ByRef AttachFile As String, _
                                    ByVal emailString As String)
        'Rewrote function to add usernames/passwords, connection settings
        Dim tempAr As String() = Split(emailString, vbTab)
        ' An empty path returns before anything is read or deleted; the field reads and the
        ' Attachment that opens the file both sit outside the Try, so their failures are not
        ' handled here.
        If AttachFile = "" Then Exit Sub
        Dim ML As String = tempAr(0)
        Dim CC As String = tempAr(1)
        Dim Sub_ject As String = tempAr(2)
        Dim Msg As String = tempAr(3)
        Dim port As String
        Dim server As String
        Dim AuthValue As String
        Dim sd As System.Net.Mail.SmtpClient = New System.Net.Mail.SmtpClient
        Dim att As System.Net.Mail.Attachment = New System.Net.Mail.Attachment(AttachFile)
        Try

            ' Without an EmailFrom setting, no mail is built; the Finally still deletes the
            ' attachment file.
            Dim MailFrom As String = regDeclarations.gf_GetRegSetting("EmailFrom", "")
            If MailFrom.Trim = "" Then
                MessageBox.Show("Please specify the Outgoing Email Address in the SMTP Settings form!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' Addresses the MailMessage constructor cannot parse raise an error whose text is
            ' matched in the outer Catch to show the address-format message.
            Dim Msession As System.Net.Mail.MailMessage = New System.Net.Mail.MailMessage(MailFrom, ML, Sub_ject, Msg)

            ' CC is added only when it is not blank.
            If CC.Trim() <> "" Then
                Msession.CC.Add(CC)
            End If
            Msession.Attachments.Add(att)

            'Set servername and port
            Dim CustSMTP As String = regDeclarations.gf_GetRegSetting("EmailFrom", "")
            If CustSMTP.Trim = "" Then
                MessageBox.Show("Please specify the Outgoing Email Address in the SMTP Settings form!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            'If and only if user has setup custom smtp server then change it.
            CustSMTP = regDeclarations.gf_GetRegSetting("SMTPServer", "")
            ' Host is set only when an SMTPServer setting exists; otherwise the client keeps the
            ' host it was created with.
            If CustSMTP.Trim <> "" Then
                sd.Host = CustSMTP
                server = CustSMTP
            End If

            ' Default credentials are off unless the NTLM branch below turns them on.
            sd.UseDefaultCredentials = False
            'If and only if user has setup custom info then change it.
            AuthValue = regDeclarations.gf_GetRegSetting("Authenticate", "")

            'If authenthicate is checked get all the other info
            If AuthValue <> "" Then
                ' CBool converts the registry text, e.g. "True" or "False". Port, delivery method
                ' and authentication are read only when Authenticate is true; text that does not
                ' convert raises an error handled by the outer Catch.
                If CBool(AuthValue) = True Then
                    CustSMTP = regDeclarations.gf_GetRegSetting("SMTPServer", "")
                    If CustSMTP <> "" Then
                        sd.Host = CustSMTP
                    End If
                    Dim CustPort As String = regDeclarations.gf_GetRegSetting("SMTPPort", "")
                    If CustPort <> "" Then
                        'Customer port assignment
                        sd.Port = CustPort
                        port = CustPort
                    End If
                    'Delivery Method
                    Dim CustomeDeliveryMethod As String = regDeclarations.gf_GetRegSetting("DeliveryMethod", "")
                    If CustomeDeliveryMethod <> "" Then
                        ' Delivery method names match in any letter case; an unknown name leaves
                        ' the client's existing delivery method.
                        Select Case UCase(CustomeDeliveryMethod)
                            Case "NETWORK"
                                sd.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.Network
                            Case "SPECIFIED PICKUP DIRECTORY"
                                sd.PickupDirectoryLocation = regDeclarations.gf_GetRegSetting("PickupDirectory", "")
                                sd.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.SpecifiedPickupDirectory
                            Case "PICK FROM IIS"
                                sd.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.PickupDirectoryFromIis
                        End Select
                    End If

                    'Authentication
                    Dim CustomeAuthentication As String = regDeclarations.gf_GetRegSetting("Authentication", "")
                    If CustomeAuthentication <> "" Then
                        Dim MyCredential As System.Net.NetworkCredential = New System.Net.NetworkCredential
                        ' With ANONYMOUS no credentials are set; BASIC always sets explicit
                        ' credentials, using the password from DoDecrypt. NTLM first turns on
                        ' default credentials and then replaces them with explicit ones only when
                        ' a user name is stored.
                        Select Case UCase(CustomeAuthentication)
                            Case "ANONYMOUS"
                                sd.UseDefaultCredentials = False

                            Case "BASIC"
                                sd.UseDefaultCredentials = False
                                'Get username
                                Dim UN As String = regDeclarations.gf_GetRegSetting("UserName", "")
                                If UN <> "" Then
                                    MyCredential.UserName = UN
                                End If
                                'Get password
                                Dim Pass As String = regDeclarations.gf_GetRegSetting("UserPassword", "")
                                If Pass <> "" Then
                                    MyCredential.Password = DoDecrypt(Pass)
                                End If
                                sd.Credentials = MyCredential

                            Case "NTLM"
                                sd.UseDefaultCredentials = True
                                Dim UN As String = regDeclarations.gf_GetRegSetting("UserName", "")
                                If UN <> "" Then
                                    MyCredential.UserName = UN
                                End If
                                'Get password
                                Dim Pass As String = regDeclarations.gf_GetRegSetting("UserPassword", "")
                                If Pass <> "" Then
                                    MyCredential.Password = DoDecrypt(Pass)
                                End If
                                If MyCredential.UserName <> "" Then sd.Credentials = MyCredential
                        End Select
                    End If
                End If
            End If

            'Get usessl
            Dim UseSSL As String = regDeclarations.gf_GetRegSetting("UseSSL", "")
            ' SSL is on only when UseSSL is present and converts to True.
            sd.EnableSsl = (UseSSL <> "" AndAlso CBool(UseSSL))
            ' A send failure shows one generic message and is not rethrown, so the outer Catch
            ' does not see it and the Finally still runs.
            Try
                sd.Send(Msession)
            Catch ex As Exception
                MessageBox.Show("Unable to send email, Please ensure your internet connection is up and credentials are correct", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        Catch ex As Exception

            ' Only the address-format error is recognised by its message text; every other error
            ' goes to gp_ExceptionHandler.
            If ex.Message.IndexOf("not in the form required ") <> -1 Then
                MessageBox.Show("Report cannot be emailed as the email address/addresses provided is/are not in correct email format." & vbNewLine & "You can provide correct email addresses in report screen.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                gp_ExceptionHandler(ex, False, "Error in Report Emailing!", True)
            End If

        Finally
            ' Cleanup failures, such as the file being already gone, are ignored so they cannot
            ' mask the send result.
            Try
                att.Dispose()
                Kill(AttachFile)
            Catch ex2 As Exception

            End Try
        End Try

    End Sub
    'Format phone numbers
    Friend Function FormatPhoneNumber(ByVal ls_PhoneNumber As String, _
                                      ByVal PrefixText As String) As String

        ' Reformats only 10- and 7-character values, with PrefixText in front. For example,
        ' "1234567890" with "Tel: " gives "Tel: (123) 456-7890" and "1234567" gives "Tel:
        ' 123-4567". Any other length, such as "123-4567", comes back unchanged and without the
        ' prefix; an empty value gives "".
        Dim ls_PhoneReturn As String = ""

        'Format Phone and Fax number
        On Error Resume Next
        If ls_PhoneNumber = "" Then
            ls_PhoneNumber = ""
            Return ls_PhoneReturn
        End If
        Select Case ls_PhoneNumber.Length
            Case 10
                ls_PhoneNumber = PrefixText & "(" & Microsoft.VisualBasic.Left(ls_PhoneNumber, 3) & ") " & Microsoft.VisualBasic.Mid(ls_PhoneNumber, 4, 3) & "-" & Microsoft.VisualBasic.Right(ls_PhoneNumber, 4)
            Case 7
                ls_PhoneNumber = PrefixText & Microsoft.VisualBasic.Left(ls_PhoneNumber, 3) & "-" & Microsoft.VisualBasic.Right(ls_PhoneNumber, 4)
        End Select

        ls_PhoneReturn = ls_PhoneNumber

        Return ls_PhoneReturn

    End Function

    ''' <summary>
    ''' Fills slots 0 to 24 of gs_FormulaName and gs_FormulaValue. The names are upper case to match
    ''' the UCase lookup in gp_PrintReportNET, and each value is the first custom label of its group
    ''' plus a suffix, e.g. a project label "Job" gives "Job Manager" for LABEL_PROJECT_MANAGER. The
    ''' company labels use entries 1 and 2 of gs_Company_CusLabels. New entries must stay upper case
    ''' and within the arrays' 101 slots.
    ''' </summary>
    Friend Sub fp_LoadCustomLabelArrays()
        'This subroutine will load the arrays used in the new formulas values added to all reports
        'which allow for changing labels per user preference

        'Array for Activity Code Custom Labels
        Dim i As Short = 0
        gs_FormulaName(i) = "LABEL_ACTIVITY_ID"
        gs_FormulaValue(i) = gs_ActivityCode_CusLabels(0) & " ID"
        i += 1

        'Array for Client Custom Labels
        gs_FormulaName(i) = "LABEL_CLIENT"
        gs_FormulaValue(i) = gs_Client_CusLabels(0)
        i += 1
        gs_FormulaName(i) = "LABEL_CLIENT_ID"
        gs_FormulaValue(i) = gs_Client_CusLabels(0) & " ID"
        i += 1
        gs_FormulaName(i) = "LABEL_CLIENT_BALANCE"
        gs_FormulaValue(i) = gs_Client_CusLabels(0) & " Balance"
        i += 1
        gs_FormulaName(i) = "LABEL_CLIENT_INFORMATION"
        gs_FormulaValue(i) = gs_Client_CusLabels(0) & " Information"
        i += 1
        gs_FormulaName(i) = "LABEL_CLIENTID"
        gs_FormulaValue(i) = gs_Client_CusLabels(0) & " ID"
        i += 1

        'Array for Expense Code Custom Labels
        gs_FormulaName(i) = "LABEL_EXPID"
        gs_FormulaValue(i) = gs_ExpenseCode_CusLabels(0) & " ID"
        i += 1

        'Array for Project Custom Labels
        gs_FormulaName(i) = "LABEL_PROJECT"
        gs_FormulaValue(i) = gs_Project_CusLabels(0)
        i += 1
        gs_FormulaName(i) = "LABEL_PROJECT_BALANCE"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " Balance"
        i += 1
        gs_FormulaName(i) = "LABEL_PROJECT_INFORMATION"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " Information"
        i += 1
        gs_FormulaName(i) = "LABEL_PROJECTID"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " ID"
        i += 1
        gs_FormulaName(i) = "LABEL_PROJECT_ID_H"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " ID"
        i += 1
        gs_FormulaName(i) = "LABEL_PROJECT_MANAGER"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " Manager"
        i += 1
        gs_FormulaName(i) = "LABEL_PROJECT_NAME"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " Name"
        i += 1
        gs_FormulaName(i) = "LABEL_PROJECT_NAME_AND_ADDRESS"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " Name and Address"
        i += 1
        gs_FormulaName(i) = "LABEL_PROJECT_NAME_H"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " Name"
        i += 1
        gs_FormulaName(i) = "LABEL_PROJECT_PHASE"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " Phase"
        i += 1
        gs_FormulaName(i) = "LABEL_PROJECT_CITY"
        gs_FormulaValue(i) = gs_Project_CusLabels(0) & " City"
        i += 1

        'Array for Employee Custom Labels
        gs_FormulaName(i) = "LABEL_EMPLOYEE"
        gs_FormulaValue(i) = gs_Employee_CusLabels(0)
        i += 1
        gs_FormulaName(i) = "LABEL_EMPLOYEE_NAME"
        gs_FormulaValue(i) = gs_Employee_CusLabels(0) & " Name"
        i += 1
        gs_FormulaName(i) = "LABEL_EMPLOYEE_NAME_ADDRESS"
        gs_FormulaValue(i) = gs_Employee_CusLabels(0) & " Name and Address"
        i += 1
        gs_FormulaName(i) = "LABEL_EMPLOYEE_TITLE"
        gs_FormulaValue(i) = gs_Employee_CusLabels(0) & " Title"
        i += 1
        gs_FormulaName(i) = "LABEL_EMPLOYEEID"
        gs_FormulaValue(i) = gs_Employee_CusLabels(0) & " ID"

        i += 1
        'Company labels
        gs_FormulaName(i) = "LABEL_COMPANY_MST"
        gs_FormulaValue(i) = gs_Company_CusLabels(1)

        i += 1
        gs_FormulaName(i) = "LABEL_COMPANY_MET"
        gs_FormulaValue(i) = gs_Company_CusLabels(2)
        i += 1

        ' Marks the arrays as loaded so later formulas in the same report run reuse them.
        gi_PrintFormulasLoaded = True
    End Sub

    ''' <summary>
    ''' The ByRef outputs are Objects. Most cases return short-date strings from FormatDateTime, but
    ''' the last-month and last-quarter end dates and the fallback case return Date values, so
    ''' callers must accept either.
    ''' </summary>
    Public Sub gp_selStaticDate(ByVal Ps_Freq As String, ByRef ld_StaticStartDate As Object, ByRef ld_StaticEndDate As Object)
        'Purpose:       If Date range  is statice ( e.g Current Year/ Last year..)
        '               Then this function sets the corresponding start and end dates for
        '               it.

        'Syntax         gp_selStaticDate(str, ld_StaticStartDate,ld_StaticEndDate)

        'Parameters     Str = Input String which holds freq selection
        '               ld_StaticStartDate = Starting date returned
        '               ld_StaticEndDate = Ending date returned

        'Returns        Nothing
        Dim lvStartTxt As String
        Dim lvMonth As Short
        ' An empty selection is treated as "Today's Date", so both dates become today.
        If Ps_Freq = "" Then Ps_Freq = "Today's Date"
        Select Case Trim(UCase(Ps_Freq))
            Case "THIS WEEK TO DATE"
                ' Current week's last day
                lvMonth = Weekday(Now.Date)
                ld_StaticEndDate = FormatDateTime(Now.Date, DateFormat.ShortDate)
                ld_StaticStartDate = FormatDateTime(DateAdd(DateInterval.Day, 0 - lvMonth + 1, ld_StaticEndDate), DateFormat.ShortDate)
            Case "THIS MONTH TO DATE"
                ' The Current Month first day
                ld_StaticStartDate = DateAdd(DateInterval.Day, 0 - Today.Day + 1, Today)
                ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
                ld_StaticEndDate = FormatDateTime(Now.Date, DateFormat.ShortDate)
            Case "THIS QUARTER TO DATE"
                ' The Current Quarter First Day
                If Today.Month > 3 Then
                    lvMonth = CShort(Today.Month Mod 3)
                Else
                    lvMonth = CShort(Today.Month)
                End If
                If lvMonth = 0 Then lvMonth = 3
                ld_StaticStartDate = DateAdd(DateInterval.Month, 0 - lvMonth + 1, Today)
                ld_StaticStartDate = DateAdd(DateInterval.Day, -ld_StaticStartDate.Day + 1, CDate(ld_StaticStartDate))
                ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
                ld_StaticEndDate = FormatDateTime(Now.Date, DateFormat.ShortDate)
            Case "THIS YEAR TO DATE"
                ' The Current Year 'First Day
                ld_StaticStartDate = DateAdd(DateInterval.Day, 0 - Today.DayOfYear + 1, Today)

                ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
                ld_StaticEndDate = FormatDateTime(Now.Date, DateFormat.ShortDate)
            Case "LAST WEEK"
                ' Going back Weekday days from today lands on last Saturday, and six days earlier
                ' is the Sunday before, e.g. on a Wednesday both dates fall in the previous
                ' Sunday-to-Saturday week.
                lvMonth = Weekday(Now.Date)
                ld_StaticEndDate = FormatDateTime(DateAdd(DateInterval.Day, 0 - lvMonth, Today), DateFormat.ShortDate)
                ld_StaticStartDate = FormatDateTime(DateAdd(DateInterval.Day, -6, CDate(ld_StaticEndDate)), DateFormat.ShortDate)
            Case "LAST MONTH"

                ' The Previous Month ' First Day    
                ld_StaticStartDate = DateAdd(DateInterval.Day, 0 - Today.Day + 1, Today)
                ld_StaticStartDate = DateAdd(DateInterval.Month, -1, CDate(ld_StaticStartDate))

                ' The Previous Month' Last Day
                ld_StaticEndDate = DateAdd(DateInterval.Month, 1, CDate(ld_StaticStartDate))
                ld_StaticEndDate = DateAdd(DateInterval.Day, -1, ld_StaticEndDate)
                ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
            Case "LAST QUARTER"
                ' The Previous Quarter's First Date
                ld_StaticStartDate = DateAdd(DateInterval.Month, -3, Today)
                If ld_StaticStartDate.Month > 3 Then
                    lvMonth = CShort(ld_StaticStartDate.Month Mod 3)
                Else
                    lvMonth = CShort(ld_StaticStartDate.Month)
                End If
                If lvMonth = 0 Then lvMonth = 3
                ld_StaticStartDate = DateAdd(DateInterval.Month, 0 - lvMonth + 1, CDate(ld_StaticStartDate))
                ld_StaticStartDate = DateAdd(DateInterval.Day, -ld_StaticStartDate.Day + 1, CDate(ld_StaticStartDate))
                ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)

                ' The Previous Quarter's Last Date
                ld_StaticEndDate = DateAdd(DateInterval.Quarter, 1, CDate(ld_StaticStartDate))
                ld_StaticEndDate = DateAdd(DateInterval.Day, -1, CDate(ld_StaticEndDate))


            Case "LAST YEAR"

                ' The Previous Year 'First Day
                ld_StaticStartDate = DateAdd(DateInterval.Year, -1, Today)
                lvStartTxt = ld_StaticStartDate.Year
                ld_StaticStartDate = CDate("1/1/" & lvStartTxt)
                ld_StaticStartDate = FormatDateTime(ld_StaticStartDate, DateFormat.ShortDate)
                ' The Previous Year's Last Date        
                ld_StaticEndDate = CDate("December 31 " & lvStartTxt)
                ld_StaticEndDate = FormatDateTime(ld_StaticEndDate, DateFormat.ShortDate)
            Case "TODAY'S DATE"
                ld_StaticStartDate = FormatDateTime(Now, DateFormat.ShortDate)
                ld_StaticEndDate = FormatDateTime(Now, DateFormat.ShortDate)
            Case Else
                ' This is the 'user Defined' End. Then force A popup event A Calling
                ' function
                ld_StaticStartDate = CDate("01/01/1900")
                ld_StaticEndDate = CDate("01/01/2099")

        End Select
    End Sub

    ''' <summary>
    ''' Checks that a field given as "{Table.Field}" exists in the report table whose alias is
    ''' Table. It loads the report, looks the field up through the ReportClientDocument data model,
    ''' and warns the user and returns False when the field is missing. An empty FieldName returns
    ''' False without loading anything. FieldName is ByRef, so the caller gets it back without its
    ''' braces. Errors are not caught; the Finally only closes the report.
    ''' </summary>
    Public Function ff_CheckFilterCrystalNET(ByRef ReportFile As String, _
                                             ByRef FieldName As String, _
                                             ByRef EasyName As String) As Boolean
        Dim pos1 As Short
        Dim table1 As String
        Dim tempFieldName As String
        Dim k As Short
        Dim lb_FilterCrystalTemp As Boolean

        If FieldName = vbNullString Then
            Exit Function
        End If

        Dim Report As New ReportDocument
        Dim rcd1 As CrystalDecisions.ReportAppServer.ClientDoc.ISCDReportClientDocument
        Dim mrsts1 As CrystalDecisions.ReportAppServer.DataDefModel.Tables
        Dim Mrst3 As CrystalDecisions.ReportAppServer.DataDefModel.Table
        Report.Load(ReportFile)
        Try
        rcd1 = Report.ReportClientDocument
        ' Drops the first and last characters, e.g. "{Project.ProjectID}" becomes
        ' "Project.ProjectID", which splits at the first dot into table "Project" and field
        ' "ProjectID".
        FieldName = FieldName.Substring(1, FieldName.Length - 2)
        pos1 = FieldName.IndexOf(".")
        table1 = FieldName.Substring(0, pos1)

        tempFieldName = FieldName.Substring(pos1 + 1, FieldName.Length - pos1 - 1)

        mrsts1 = rcd1.DatabaseController.Database.Tables
        ' The table is found by its alias in the report, and the field by its name with the
        ' English US locale; a result of -1 means the field is not there.
        k = mrsts1.FindByAlias(table1)
        Mrst3 = mrsts1.Item(k)
        Dim fieldExists As Short = Mrst3.DataFields.Find(tempFieldName, CrystalDecisions.ReportAppServer.DataDefModel.CrFieldDisplayNameTypeEnum.crFieldDisplayNameName, CrystalDecisions.ReportAppServer.DataDefModel.CeLocale.ceLocaleEnglishUS)
        If fieldExists = -1 Then
            MessageBox.Show("The report cannot be filtered by " & "'" & EasyName & "'" & " field. This filter will be ignored. ", "BillQuick", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            lb_FilterCrystalTemp = False
        Else
            lb_FilterCrystalTemp = True
        End If
        Finally
            Report.Close()
        End Try
        Report = Nothing

        ff_CheckFilterCrystalNET = lb_FilterCrystalTemp

    End Function
End Module
