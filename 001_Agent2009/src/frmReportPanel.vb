' Saves the current settings of the reports form (frmReports) under a new memorized report name.
' On load it fills a DataSet through OleDb adapters on ConAG, putting ReportGroup rows in "Grp"
' and Report rows in "Qry"; command builders supply the INSERT commands. OK checks the name and
' then calls ff_savenew. That adds a group row and refills Grp to get its GroupID, adds a Report
' row copied from frmReports controls, and adds an Autorunstng row in the shared dSet that holds
' the schedule and delivery actions. On success the report name goes into frmReports' list and the
' dialog closes. When the form's Text is "gridFileList", Load runs the OK path at once, reuses an
' existing group, and writes no new group or auto-run row.
#Region "Imports"
Imports System.IO
Imports System.Data.OleDb
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
#End Region

Public Class frmReportPanel

    Private _callingForm As String
    Private _FormName As String
    Private _newLabel As String
    ''' <summary>
    ''' Adapter for the Report table, filled into "Qry" at load and used to insert the new Report
    ''' row. After an insert, the save routines dispose it and rebind it to a fresh query that fills
    ''' "Qry2", so any later use goes through that query.
    ''' </summary>
    Private dataAdapter As New OleDbDataAdapter
    ''' <summary>
    ''' Adapter over ReportGroup that fills "Grp"; its command builder supplies the INSERT used when
    ''' ff_savenew adds a group row.
    ''' </summary>
    Private dA_Grp As New OleDbDataAdapter
    Private cmdBuilder_Grp As New OleDbCommandBuilder
    ''' <summary>
    ''' DataSet owned by this dialog that holds the "Grp", "Qry" and "Qry2" tables; it is separate
    ''' from the global dSet that holds Autorunstng.
    ''' </summary>
    Private datasource As New DataSet
    Private cmdBuilder As New OleDbCommandBuilder
    ''' <summary>
    ''' This adapter and its builder are created with the form and disposed when it closes; nothing
    ''' in this form fills them.
    ''' </summary>
    Private dataAdapter_Setting As New OleDbDataAdapter
    Private cmdBuilder_Setting As New OleDbCommandBuilder

    Private _tableSource As String
    Private _errMessage As String
    Private _OKSelected As Boolean
    Private _selectedID As String
    Private _newStatus As String
    ''' <summary>
    ''' _top and _left are set through dialogTop and dialogLeft and applied to the form's position
    ''' in Load, so they must be assigned before the form is shown.
    ''' </summary>
    Private _top As Integer
    Private _left As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Properties"
    Public Property callingForm() As String
        Get
            callingForm = _callingForm
        End Get
        Set(ByVal Value As String)
            _callingForm = Value
        End Set
    End Property
    Public Property errMessage() As String
        Get
            errMessage = _errMessage
        End Get
        Set(ByVal Value As String)
            _errMessage = Value
        End Set
    End Property
    Public Property newStatus() As String
        '**************************************************************
        '   Purpose:    This property identifies the new status of the
        '               screen.  New, Update or Viewing/browsing data.
        '**************************************************************
        Get
            newStatus = _newStatus
        End Get
        Set(ByVal Value As String)
            _newStatus = Value
        End Set
    End Property

    Public Property dialogTop() As Integer
        Get
            Return _top
        End Get
        Set(ByVal Value As Integer)
            _top = Value
        End Set
    End Property

    Public Property dialogLeft() As Integer
        Get
            Return _left
        End Get
        Set(ByVal Value As Integer)
            _left = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Checks the typed name and runs ff_savenew. On a result of -1 it pushes the saved report name
    ''' into frmReports' list and closes; on 0 it keeps the dialog open so the user can enter a
    ''' different name.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            'Checks if a query setting name has been provided by the user.
            If Trim(txtNewQueryName.Text) = vbNullString Then
                MessageBox.Show("Please provide a name for the Memorized Report Settings.", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtNewQueryName.Focus()
                Exit Sub
            Else
                ' Only the first character is tested: IndexOf returns 0 only when the symbol
                ' begins the trimmed name, so "#Sales" is refused while "Sales#" is accepted.
                Dim s_Temp() As String = {".", "!", "@", "#", "$", "%", "^", "&", "*", ",", "/", ";", "'"}
                Dim i As Int16

                For i = 0 To s_Temp.Length - 1
                    If (Trim(txtNewQueryName.Text).IndexOf(s_Temp(i)) = 0) Then
                        MessageBox.Show("Memorised report name cannot begin with a special character!", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtNewQueryName.Focus()
                        Exit Sub
                    End If
                Next i

                Dim d_Result As Short
                ' The Finally block restores the default cursor on every exit path, including the
                ' early Exit Sub branches above.
                Cursor.Current = Cursors.WaitCursor
                d_Result = ff_savenew()
                ' -1 means the rows were written. 0 covers an empty or duplicate name and any
                ' caught error, and leaves the dialog open for another try.
                If d_Result = -1 Then
                    Me.Refresh()
                    gs_NewRptSch = True
                    ' Outside gridFileList mode the list is emptied first, so it ends up holding
                    ' only the new entry; in that mode the name is appended to the existing items.
                    If Me.Text <> "gridFileList" Then
                        frmReports.DefInstance.lstRepName.Items.Clear()
                    End If
                    ' The listed text is fs_ReportWanted, not the memorized settings name typed in
                    ' this dialog.
                    frmReports.DefInstance.lstRepName.Items.Add(fs_ReportWanted)
                    MessageBox.Show("Memorized Report Settings were saved successfully", "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Enables the "kSave" tool on frmReports once a save has succeeded.
                    frmReports.DefInstance.TB.Tools("kSave").SharedProps.Enabled = True
                    If frmReports.DefInstance.lstRepName.Items.Count > 0 Then
                        ' Selecting the last index picks the entry that was just added.
                        frmReports.DefInstance.lstRepName.SelectedIndex = frmReports.DefInstance.lstRepName.Items.Count - 1
                    End If
                    Me.Close()
                ElseIf d_Result = 0 Then
                    Me.Refresh()
                End If
            End If
        Catch ex As Exception
            ' Errors go to the shared handler tagged with this routine's name, and the dialog
            ' stays open.
            mdlStandard.gp_ExceptionHandler(ex, False, "frmReportPanel_cmdOKClick", False)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns -1 when the rows were written, and 0 when the name is empty, already taken, or an
    ''' exception occurred. It writes in order a ReportGroup row, a Report row linked to it by
    ''' GroupID, and an Autorunstng row whose QueryID is that GroupID. Each insert is committed
    ''' through its adapter before the next step reads the result.
    ''' </summary>
    Function ff_savenew() As Short
        'Create a query in the current group ID
        'Creates a new query in the group name
        Try
            Dim i_GroupID As Integer

            Dim b_Flag As Boolean = False
            Dim s_Temp As String
            Dim s_QueryID As String
            Dim drs() As DataRow
            Dim drNew_Query As DataRow
            Dim d_Result As Short = 0
            Dim s_SqlStatement As String
            Dim s_Qry_From As String
            Dim s_Qry_To As String

            'Storing the query name in the combo box
            frmReports.DefInstance.cmbQueryName.Text = Trim(txtNewQueryName.Text) & ""

            s_Temp = Trim(frmReports.DefInstance.cmbQueryName.Text) & ""

            ' An empty name skips all writes, and the function returns its initial value of 0.
            If s_Temp = "" Then 'if query name is not provided
            Else

                'Checks if the savings setting name already exists.

                drs = datasource.Tables("Grp").Select("GroupName='" & s_Temp.Replace("'", "''") & "'")
                ' The filter doubles each apostrophe, so a name such as Q'1 becomes Q''1 inside
                ' the Select expression. A match blocks the save only outside gridFileList mode;
                ' in that mode the existing group is reused.
                If drs.Length > 0 And Me.Text <> "gridFileList" Then
                    d_Result = 0
                    MessageBox.Show("You have attempted to use an existing Memorized Report Settings name!" & vbCrLf & "Please enter a different name.", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtNewQueryName.Focus()
                    Exit Function
                End If

                ' A new ReportGroup row is inserted only outside gridFileList mode.
                If Me.Text <> "gridFileList" Then
                    'Start of assigning a new ID for the New report which is created
                    drNew_Query = datasource.Tables("Grp").NewRow
                    With drNew_Query
                        .BeginEdit()
                        .Item("GroupName") = txtNewQueryName.Text.Trim & ""
                        .EndEdit()
                    End With
                    datasource.Tables("Grp").Rows.Add(drNew_Query)
                    ' After Update, Grp is cleared and refilled from the database so the GroupID
                    ' assigned on insert is present locally. The lookup below depends on this
                    ' refill.
                    If datasource.HasChanges(DataRowState.Added) Then
                        'Creating a new report
                        dA_Grp.Update(datasource.Tables("Grp"))
                        datasource.Tables("Grp").Clear()
                        dA_Grp.Fill(datasource, "Grp")
                    End If
                    drNew_Query = Nothing
                End If

                ' Finds the group by name again, now carrying its database GroupID. In
                ' gridFileList mode no group is added, so if none of that name exists, drs(0)
                ' raises an exception and the Catch returns 0.
                drs = datasource.Tables("Grp").Select("GroupName='" & s_Temp.Replace("'", "''") & "'")
                i_GroupID = CInt(drs(0)("GroupID"))

                ' The Report row is filled from frmReports controls. CInt of a Boolean gives -1
                ' for checked and 0 for unchecked, so the On and And flags are stored as -1 or 0.
                drNew_Query = datasource.Tables("Qry").NewRow
                'Populating the new row being added with the Data which is available on the form
                With drNew_Query
                    .Item("GroupID") = i_GroupID
                    .Item("QueryName") = Trim(frmReports.DefInstance.cmbQueryName.Text) & ""
                    .Item("QueryString") = Trim(frmReports.DefInstance.txtQuery.Text) & ""
                    .Item("QueryAutomate") = CInt(frmReports.DefInstance.chkQueryAutomate.Checked)
                    .Item("QueryAppend") = CInt(frmReports.DefInstance.chkAppend.Checked)
                    .Item("Q1On") = CInt(frmReports.DefInstance.chk1.Checked)
                    .Item("Q1And") = CInt(frmReports.DefInstance.opt1a.Checked)
                    .Item("QueryReportPath") = gs_ReportDir
                    .Item("Q1Field") = Trim(frmReports.DefInstance.cmbField1.Text) & ""
                    .Item("Q1RangeType") = frmReports.DefInstance.cmbDate1.Text
                    ' Dates are written as month/day/year text with no zero padding; for example,
                    ' month 7 and day 3 become "7/3/" followed by the four-digit year.
                    s_Qry_From = frmReports.DefInstance.dateFrom1.Value.Month.ToString & "/" & frmReports.DefInstance.dateFrom1.Value.Day.ToString & "/" & frmReports.DefInstance.dateFrom1.Value.Year.ToString
                    s_Qry_To = frmReports.DefInstance.dateTo1.Value.Month.ToString & "/" & frmReports.DefInstance.dateTo1.Value.Day.ToString & "/" & frmReports.DefInstance.dateTo1.Value.Year.ToString
                    .Item("Q1From") = s_Qry_From
                    .Item("Q1To") = s_Qry_To
                    ' Q1Rangeon follows opt1a but is forced to False when cmbDate1 has no range
                    ' type, so opt1a checked with a blank cmbDate1 stores False. Range 2 below
                    ' works the same way.
                    .Item("Q1Rangeon") = frmReports.DefInstance.opt1a.Checked
                    If frmReports.DefInstance.opt1a.Checked And Trim(frmReports.DefInstance.cmbDate1.Text) = vbNullString Then
                        .Item("Q1Rangeon") = False
                    End If
                    .Item("Q2On") = CInt(frmReports.DefInstance.chk2.Checked)
                    .Item("Q2And") = CInt(frmReports.DefInstance.opt2a.Checked)
                    .Item("Q2Field") = Trim(frmReports.DefInstance.cmbField2.Text) & ""
                    .Item("Q2RangeType") = frmReports.DefInstance.cmbDate2.Text
                    s_Qry_From = frmReports.DefInstance.dateFrom2.Value.Month.ToString & "/" & frmReports.DefInstance.dateFrom2.Value.Day.ToString & "/" & frmReports.DefInstance.dateFrom2.Value.Year.ToString
                    s_Qry_To = frmReports.DefInstance.dateTo2.Value.Month.ToString & "/" & frmReports.DefInstance.dateTo2.Value.Day.ToString & "/" & frmReports.DefInstance.dateTo2.Value.Year.ToString
                    .Item("Q2From") = s_Qry_From
                    .Item("Q2To") = s_Qry_To
                    .Item("Q2Rangeon") = frmReports.DefInstance.opt2a.Checked
                    If frmReports.DefInstance.opt2a.Checked And Trim(frmReports.DefInstance.cmbDate2.Text) = vbNullString Then
                        .Item("Q2Rangeon") = False
                    End If
                    ' Ranges 3 to 6 store the trimmed text of their From and To combos directly,
                    ' with no date formatting.
                    .Item("Q3On") = CInt(frmReports.DefInstance.chk3.Checked)
                    .Item("Q4On") = CInt(frmReports.DefInstance.chk4.Checked)
                    .Item("Q5On") = CInt(frmReports.DefInstance.chk5.Checked)
                    .Item("Q6On") = CInt(frmReports.DefInstance.chk6.Checked)
                    .Item("Q3And") = CInt(frmReports.DefInstance.opt3a.Checked)
                    .Item("Q4And") = CInt(frmReports.DefInstance.opt4a.Checked)
                    .Item("Q5And") = CInt(frmReports.DefInstance.opt5a.Checked)
                    .Item("Q6And") = CInt(frmReports.DefInstance.opt6a.Checked)
                    .Item("Q3Field") = Trim(frmReports.DefInstance.cmbField3.Text) & ""
                    .Item("Q4Field") = Trim(frmReports.DefInstance.cmbField4.Text) & ""
                    .Item("Q5Field") = Trim(frmReports.DefInstance.cmbField5.Text) & ""
                    .Item("Q6Field") = Trim(frmReports.DefInstance.cmbField6.Text) & ""
                    .Item("Q3From") = Trim(frmReports.DefInstance.cmbFrom3.Text) & ""
                    .Item("Q4From") = Trim(frmReports.DefInstance.cmbFrom4.Text) & ""
                    .Item("Q5From") = Trim(frmReports.DefInstance.cmbFrom5.Text) & ""
                    .Item("Q6From") = Trim(frmReports.DefInstance.cmbFrom6.Text) & ""
                    .Item("Q3To") = Trim(frmReports.DefInstance.cmbTo3.Text) & ""
                    .Item("Q4To") = Trim(frmReports.DefInstance.cmbTo4.Text) & ""
                    .Item("Q5To") = Trim(frmReports.DefInstance.cmbTo5.Text) & ""
                    .Item("Q6To") = Trim(frmReports.DefInstance.cmbTo6.Text) & ""
                    .Item("QueryReportName") = Trim(fs_ReportWanted) & ""
                    .Item("QSand") = CInt(frmReports.DefInstance.optQSa.Checked)
                    .Item("QSOn") = CInt(frmReports.DefInstance.optQSo.Checked)
                    ' Each of the four database blocks runs only when its radio button is checked,
                    ' and sets IsBQDB to 1, 0, 2 or 3. If none is checked, the database columns
                    ' stay unset on the row. Non-empty passwords are passed through DoEncrypt
                    ' before storage; empty ones are stored as empty strings.
                    If frmReports.DefInstance.rbUseBQAccessDB.Checked = True Then 'if the user has selected the report to be run using the BQ Access driver
                        If frmReports.DefInstance.txtDBName.Text <> "" Then
                            .Item("DBName") = Trim(frmReports.DefInstance.txtDBName.Text) & ""
                            .Item("IsBQDB") = 1
                            If frmReports.DefInstance.txtPwd.Text <> "" Then
                                .Item("DBPwd") = DoEncrypt(frmReports.DefInstance.txtPwd.Text)
                            Else
                                .Item("DBPwd") = ""
                            End If
                        Else
                            ' With no database name in this mode, gs_DBDir is stored as DBName and
                            ' DBPwd is not set.
                            .Item("DBName") = gs_DBDir
                            .Item("IsBQDB") = 1
                        End If
                    End If 'For BQ Access DB

                    If frmReports.DefInstance.rbUseAccessDB.Checked = True Then 'if the user has selected to specify the database
                        If frmReports.DefInstance.txtDBName.Text <> "" Then
                            .Item("DBName") = Trim(frmReports.DefInstance.txtDBName.Text) & ""
                            .Item("IsBQDB") = 0
                            If frmReports.DefInstance.txtPwd.Text <> "" Then
                                .Item("DBPwd") = DoEncrypt(frmReports.DefInstance.txtPwd.Text)
                            Else
                                .Item("DBPwd") = ""
                            End If
                        Else
                            ' An empty database name in this mode stores an empty DBName and
                            ' leaves DBPwd unset.
                            .Item("DBName") = ""
                            .Item("IsBQDB") = 0
                        End If
                    End If 'For Jet Access DB

                    If frmReports.DefInstance.rbUseBQSQLDB.Checked = True Then
                        ' UsesWinAuth is stored as the text "1" or "0", and only in the two SQL
                        ' modes.
                        If frmReports.DefInstance.chkUseWinAuth.CheckState = CheckState.Checked Then
                            .Item("UsesWinAuth") = "1"
                        Else
                            .Item("UsesWinAuth") = "0"
                        End If
                        If frmReports.DefInstance.cmbSQLDB.Text.Trim <> "" Then
                            .Item("DBName") = Trim(frmReports.DefInstance.cmbSQLDB.Text) & ""
                            .Item("IsBQDB") = 2
                            .Item("DBSQLServerName") = frmReports.DefInstance.txtDBSQLServerName.Text.Trim
                            .Item("DBSQLUserID") = frmReports.DefInstance.txtSQLUserID.Text
                            If frmReports.DefInstance.txtSQLUserPwd.Text <> "" Then
                                .Item("DBPwd") = DoEncrypt(frmReports.DefInstance.txtSQLUserPwd.Text)
                            Else
                                .Item("DBPwd") = ""
                            End If
                        Else
                            ' Without a database chosen in cmbSQLDB, the SQL columns are blanked
                            ' but type code 2 is still stored; the next block does the same with
                            ' code 3.
                            .Item("DBName") = ""
                            .Item("IsBQDB") = 2
                            .Item("DBSQLServerName") = ""
                            .Item("DBSQLUserID") = ""
                            .Item("DBPwd") = ""
                        End If
                    End If 'BQ SQL DB


                    If frmReports.DefInstance.rbUseSQLDB.Checked = True Then
                        If frmReports.DefInstance.chkUseWinAuth.CheckState = CheckState.Checked Then
                            .Item("UsesWinAuth") = "1"
                        Else
                            .Item("UsesWinAuth") = "0"
                        End If
                        If frmReports.DefInstance.cmbSQLDB.Text.Trim <> "" Then
                            .Item("DBName") = Trim(frmReports.DefInstance.cmbSQLDB.Text) & ""
                            .Item("IsBQDB") = 3
                            .Item("DBSQLServerName") = frmReports.DefInstance.txtDBSQLServerName.Text.Trim
                            .Item("DBSQLUserID") = frmReports.DefInstance.txtSQLUserID.Text
                            If frmReports.DefInstance.txtSQLUserPwd.Text <> "" Then
                                .Item("DBPwd") = DoEncrypt(frmReports.DefInstance.txtSQLUserPwd.Text)
                            Else
                                .Item("DBPwd") = ""
                            End If
                        Else
                            .Item("DBName") = ""
                            .Item("IsBQDB") = 3
                            .Item("DBSQLServerName") = ""
                            .Item("DBSQLUserID") = ""
                            .Item("DBPwd") = ""
                        End If
                    End If 'SQL DB
                End With

                ' Update inserts the added row through the builder's command. AcceptChanges then
                ' marks it unchanged so a later Update on this table does not insert it again.
                datasource.Tables("Qry").Rows.Add(drNew_Query)
                If datasource.HasChanges(DataRowState.Added) Then
                    'Updating the report added
                    dataAdapter.Update(datasource.Tables("Qry"))
                    datasource.Tables("Qry").AcceptChanges()
                End If
                ' The result becomes -1 as soon as the Report row is saved, before any auto-run
                ' row is written.
                d_Result = -1

                'Getting the ID for the new query

                s_SqlStatement = "SELECT * FROM [ReportGroup] ORDER  BY [GroupName];"
                ' The adapter and builder used for Report are disposed, and dataAdapter is rebound
                ' to a ReportGroup query that fills a separate "Qry2" table. FillSchema after Fill
                ' adds key information there, and AddWithKey applies to this adapter's later
                ' fills.
                cmdBuilder.Dispose()
                dataAdapter.Dispose()
                dataAdapter = New OleDbDataAdapter(s_SqlStatement, ConAG)
                cmdBuilder = New OleDbCommandBuilder(dataAdapter)
                dataAdapter.Fill(datasource, "Qry2")
                dataAdapter.FillSchema(datasource, SchemaType.Source, "Qry2")
                dataAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey

                ' The auto-run row is linked through the group ID converted to text, not through
                ' an ID of the Report row.
                s_QueryID = CStr(i_GroupID)

                With frmReports.DefInstance
                    ' The Autorunstng row is written only outside gridFileList mode.
                    If Me.Text <> "gridFileList" Then
                        ' DoEvents lets pending window messages be handled before the auto-run row
                        ' is built.
                        System.Windows.Forms.Application.DoEvents()
                        'Inserting a new query in the Autorunstng table
                        Dim drNewRow As DataRow = dSet.Tables("Autorunstng").NewRow
                        drNewRow.BeginEdit()
                        ' Maps the frequency text, compared upper-case, to a code from 1 to 9, and
                        ' stores ProcessOn as the chosen date moved back one period. For example,
                        ' WEEKLY from day 20 stores day 13. MONTHLY from a 31st uses DateAdd,
                        ' which lands on the last day of a shorter previous month.
                        Select Case UCase(.cmbFreq.Text)
                            Case "DAILY"
                                drNewRow("Frequency") = 1
                                drNewRow("ProcessOn") = Date.FromOADate(DateValue(.cmbProcessOn.Value).ToOADate - 1)
                            Case "WEEKLY"
                                drNewRow("Frequency") = 2
                                drNewRow("ProcessOn") = Date.FromOADate(DateValue(.cmbProcessOn.Value).ToOADate - 7)
                            Case "BI-WEEKLY"
                                drNewRow("Frequency") = 3
                                drNewRow("ProcessOn") = Date.FromOADate(DateValue(.cmbProcessOn.Value).ToOADate - 14)
                            Case "HALF-MONTH"
                                drNewRow("Frequency") = 4
                                drNewRow("ProcessOn") = Date.FromOADate(DateValue(.cmbProcessOn.Value).ToOADate - 15)
                            Case "MONTHLY"
                                drNewRow("Frequency") = 5
                                drNewRow("ProcessOn") = DateAdd(DateInterval.Month, -1, DateValue(.cmbProcessOn.Value))
                            Case "BI-MONTHLY"
                                drNewRow("Frequency") = 6
                                drNewRow("ProcessOn") = DateAdd(DateInterval.Month, -2, DateValue(.cmbProcessOn.Value))
                            Case "QUARTERLY"
                                drNewRow("Frequency") = 7
                                drNewRow("ProcessOn") = DateAdd(DateInterval.Month, -3, DateValue(.cmbProcessOn.Value))
                            Case "YEARLY"
                                drNewRow("Frequency") = 8
                                drNewRow("ProcessOn") = DateAdd(DateInterval.Month, -12, DateValue(.cmbProcessOn.Value))
                            Case "NEVER"
                                drNewRow("Frequency") = 9
                                drNewRow("ProcessOn") = DateValue(.cmbProcessOn.Value)
                            ' Any other text is stored as code 9 like NEVER, but the date is moved
                            ' back 365 days instead of being kept as chosen.
                            Case Else 'If not specified, its set to never
                                drNewRow("Frequency") = 9
                                drNewRow("ProcessOn") = Date.FromOADate(DateValue(.cmbProcessOn.Value).ToOADate - 365)
                        End Select


                        ' Check states are stored as their enum numbers (0 unchecked, 1 checked, 2
                        ' indeterminate), unlike the -1/0 flags on the Report row.
                        drNewRow("ActionPrint") = .chkprint.CheckState
                        drNewRow("ActionClientGps") = .chkClientGps.CheckState


                        ' An empty printer choice falls back to the printer name in frmAgent's
                        ' PrtDialog settings, and that name is also written back into the reports
                        ' form's combo.
                        If .cmbPrinterName.Text = "" Then
                            .cmbPrinterName.Text = frmAgent.DefInstance.PrtDialog.PrinterSettings.PrinterName
                        End If


                        drNewRow("PrinterName") = Trim(.cmbPrinterName.Text) & ""
                        drNewRow("ActionEmaiLEmplTitle") = .chktitle.CheckState
                        drNewRow("EmailEmplTitles") = Trim(.txtEmailTitles.Text) & ""
                        drNewRow("ActionEmail") = .chkEmail.CheckState
                        drNewRow("EmailTo") = Trim(.txtEmailAddresses.Text)
                        drNewRow("ActionPreview") = .chkPreview.CheckState
                        drNewRow("ActionEmpGps") = .chkEmpGps.CheckState
                        drNewRow("EmailEmpGps") = Trim(.txtEmailEmpGps.Text)

                        drNewRow("ActionClientGps") = .chkClientGps.CheckState
                        drNewRow("EmailClientGps") = Trim(.txtEmailClientGps.Text)

                        drNewRow("ActionEmaiLEmplTitle") = .chktitle.CheckState
                        drNewRow("EmailEmplTitles") = Trim(.txtEmailTitles.Text)

                        ' The email body is stored exactly as typed, without trimming.
                        drNewRow("Emailbody") = .txtEmailbody.Text
                        drNewRow("QueryID") = s_QueryID
                        drNewRow.EndEdit()
                        'Adding the new auto run row into the datatable
                        dSet.Tables("Autorunstng").Rows.Add(drNewRow)
                        ' dSet is shared, so HasChanges can also see pending changes from other
                        ' tables, but fa_Autorunstng writes only Autorunstng. AcceptChanges then
                        ' clears the added state of the new row.
                        If dSet.HasChanges(DataRowState.Added) Or dSet.HasChanges(DataRowState.Modified) Then
                            fa_Autorunstng.Update(dSet.Tables("Autorunstng"))
                            dSet.Tables("Autorunstng").AcceptChanges()
                        End If
                        'After updating the datatable using the dataAdapter, the table is updated
                        d_Result = -1
                    End If
                End With
            End If
            Return d_Result
        Catch ex As Exception
            ' Exceptions are reported through the shared handler and give a result of 0, so
            ' cmdOK_Click keeps the dialog open. Rows already committed by earlier Update calls
            ' stay in the database.
            mdlStandard.gp_ExceptionHandler(ex, False, "VelroVio Agent 2009", True)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns True after saving a Report row and a default auto-run row, and False on a duplicate
    ''' name or an exception. Unlike ff_savenew, it checks the name against existing Report
    ''' QueryName values and sets no GroupID or filter columns. It links the auto-run row through
    ''' the Report row's own QueryID.
    ''' </summary>
    Private Function ff_Save() As Boolean
        Try
            Dim s_Temp As String
            Dim s_QueryID As String
            Dim drs() As DataRow
            Dim drNew_Query As DataRow
            Dim drReportDetail As DataRow


            'Storing the query name in the combo box
            s_Temp = Trim(txtNewQueryName.Text) & ""
            ' s_Temp is read again after the copy into cmbQueryName, so both hold the same trimmed
            ' text.
            frmReports.DefInstance.cmbQueryName.Text = Trim(txtNewQueryName.Text) & ""
            s_Temp = Trim(frmReports.DefInstance.cmbQueryName.Text) & ""

            If s_Temp = "" Then 'if query name is not provided
            Else
                drs = datasource.Tables("Qry").Select("QueryName='" & s_Temp.Replace("'", "''") & "'")
                ' The apostrophe in the name is doubled for the Select filter. Any match ends the
                ' function with False and returns focus to the name box.
                If drs.Length > 0 And datasource.Tables("Qry").Rows.Count > 0 Then
                    ff_Save = False
                    MessageBox.Show("You have attempted to use an existing Memorized Report Settings name!" & vbCrLf & "Please enter a different name or click on CANCEL.", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtNewQueryName.Focus()
                    Exit Function
                End If
                drNew_Query = datasource.Tables("Qry").NewRow

                'Populating the new row being added with the Data which is available on the form
                With frmReports.DefInstance
                    drNew_Query("QueryName") = Trim(.cmbQueryName.Text) & ""
                    drNew_Query("QueryString") = Trim(.txtQuery.Text) & ""
                    drNew_Query("QueryReportPath") = gs_ReportDir
                    drNew_Query("QueryReportName") = fs_ReportWanted & ""
                    ' The same four database blocks as in ff_savenew follow, without the
                    ' UsesWinAuth column.
                    If .rbUseBQAccessDB.Checked = True Then 'if the user has selected the report to be run using the BQ Access driver
                        If .txtDBName.Text <> "" Then
                            drNew_Query.Item("DBName") = Trim(.txtDBName.Text) & ""
                            drNew_Query.Item("IsBQDB") = 1
                            If .txtPwd.Text <> "" Then
                                drNew_Query.Item("DBPwd") = DoEncrypt(.txtPwd.Text)
                            Else
                                drNew_Query.Item("DBPwd") = ""
                            End If
                        Else
                            drNew_Query.Item("DBName") = gs_DBDir
                            drNew_Query.Item("IsBQDB") = 1
                        End If
                    End If 'For BQ Access DB

                    If .rbUseAccessDB.Checked = True Then 'if the user has selected to specify the database
                        If .txtDBName.Text <> "" Then
                            drNew_Query.Item("DBName") = Trim(.txtDBName.Text) & ""
                            drNew_Query.Item("IsBQDB") = 0
                            If .txtPwd.Text <> "" Then
                                drNew_Query.Item("DBPwd") = DoEncrypt(.txtPwd.Text)
                            Else
                                drNew_Query.Item("DBPwd") = ""
                            End If
                        Else
                            drNew_Query.Item("DBName") = ""
                            drNew_Query.Item("IsBQDB") = 0
                        End If
                    End If 'For Access DB

                    If .rbUseBQSQLDB.Checked = True Then
                        If .cmbSQLDB.Text.Trim <> "" Then
                            drNew_Query.Item("DBName") = Trim(.cmbSQLDB.Text) & ""
                            drNew_Query.Item("IsBQDB") = 2
                            drNew_Query.Item("DBSQLServerName") = .txtDBSQLServerName.Text.Trim
                            drNew_Query.Item("DBSQLUserID") = .txtSQLUserID.Text
                            If .txtSQLUserPwd.Text <> "" Then
                                drNew_Query.Item("DBPwd") = DoEncrypt(.txtSQLUserPwd.Text)
                            Else
                                drNew_Query.Item("DBPwd") = ""
                            End If
                        Else
                            drNew_Query.Item("DBName") = ""
                            drNew_Query.Item("IsBQDB") = 2
                            drNew_Query.Item("DBSQLServerName") = ""
                            drNew_Query.Item("DBSQLUserID") = ""
                            drNew_Query.Item("DBPwd") = ""
                        End If
                    End If 'BQ SQL DB


                    If .rbUseSQLDB.Checked = True Then
                        If .cmbSQLDB.Text.Trim <> "" Then
                            drNew_Query.Item("DBName") = Trim(.cmbSQLDB.Text) & ""
                            drNew_Query.Item("IsBQDB") = 3
                            drNew_Query.Item("DBSQLServerName") = .txtDBSQLServerName.Text.Trim
                            drNew_Query.Item("DBSQLUserID") = .txtSQLUserID.Text
                            If .txtSQLUserPwd.Text <> "" Then
                                drNew_Query.Item("DBPwd") = DoEncrypt(.txtSQLUserPwd.Text)
                            Else
                                drNew_Query.Item("DBPwd") = ""
                            End If
                        Else
                            drNew_Query.Item("DBName") = ""
                            drNew_Query.Item("IsBQDB") = 3
                            drNew_Query.Item("DBSQLServerName") = ""
                            drNew_Query.Item("DBSQLUserID") = ""
                            drNew_Query.Item("DBPwd") = ""
                        End If
                    End If 'SQL DB
                End With

                datasource.Tables("Qry").Rows.Add(drNew_Query)
                ' The insert is committed and accepted before the refill below, because the new
                ' QueryID is only known once the database has assigned it.
                If datasource.HasChanges(DataRowState.Added) Then
                    'Updating the report added
                    dataAdapter.Update(datasource.Tables("Qry"))
                    datasource.Tables("Qry").AcceptChanges()
                End If
                ff_Save = True

                Dim s_SqlStatement As String
                'Getting the ID for the new query

                s_SqlStatement = "SELECT * FROM [Report] ORDER  BY [QueryName];"
                ' dataAdapter is rebound to the Report table and filled into "Qry2" so the new
                ' row's QueryID can be found by name.
                cmdBuilder.Dispose()
                dataAdapter.Dispose()
                dataAdapter = New OleDbDataAdapter(s_SqlStatement, ConAG)
                cmdBuilder = New OleDbCommandBuilder(dataAdapter)
                dataAdapter.Fill(datasource, "Qry2")
                dataAdapter.FillSchema(datasource, SchemaType.Source, "Qry2")
                dataAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey

                drs = datasource.Tables("Qry2").Select("QueryName='" & s_Temp.Replace("'", "''") & "'")

                ' If no row matches, s_QueryID is left unassigned when it is copied into the
                ' auto-run row.
                If drs.Length > 0 Then
                    s_QueryID = drs(0)("QueryID")
                End If

                drs = Nothing

                With frmReports.DefInstance
                    ' The reports form's email body is replaced with a fixed three-part text,
                    ' which is then copied into the auto-run row.
                    .txtEmailbody.Text = "This report was generated automatically by VelroVio Agent." & vbCrLf & vbCrLf
                    .txtEmailbody.Text += "To view the report, please click on the attached file." & vbCrLf & vbCrLf
                    .txtEmailbody.Text += "Thank You. "

                    drReportDetail = dSet.Tables("Autorunstng").NewRow

                    ' The default auto-run row has frequency 0 and every action off except
                    ' ActionPreview, which is -1.
                    drReportDetail("Frequency") = 0
                    drReportDetail("ActionPrint") = 0
                    drReportDetail("PrinterName") = Trim(.cmbPrinterName.Text) & ""
                    drReportDetail("ActionEmail") = 0
                    drReportDetail("ActionPreview") = -1
                    drReportDetail("ActionEmpGps") = 0
                    drReportDetail("EmailEmpGps") = ""
                    drReportDetail("ActionClientGps") = 0
                    drReportDetail("EmailClientGps") = ""
                    drReportDetail("ActionEmaiLEmplTitle") = 0
                    drReportDetail("EmailEmplTitles") = ""
                    drReportDetail("Emailbody") = .txtEmailbody.Text
                    drReportDetail("QueryID") = s_QueryID
                    dSet.Tables("Autorunstng").Rows.Add(drReportDetail)
                    If (dSet.HasChanges(DataRowState.Added) Or dSet.HasChanges(DataRowState.Modified)) Then
                        fa_Autorunstng.Update(dSet.Tables("Autorunstng"))
                        dSet.Tables("Autorunstng").AcceptChanges()
                    End If
                    ff_Save = True
                End With
            End If
        Catch ex As Exception
            mdlStandard.gp_ExceptionHandler(ex, False, "VelroVio Agent 2009", True)
            ' Any exception is reported through the shared handler and makes the result False.
            ff_Save = False
        End Try
    End Function
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Positions the form from dialogTop and dialogLeft, loads ReportGroup into "Grp" and Report
    ''' into "Qry", and in gridFileList mode starts the save at once.
    ''' </summary>
    Private Sub frmReportPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Dim s_SqlStatement As String

            Me.Left = _left
            Me.Top = _top

            txtNewQueryName.Focus()


            'Getting all the Group Name and there ID's
            s_SqlStatement = "SELECT * FROM [ReportGroup] ORDER BY [GroupName];"
            ' The command builder attached to dA_Grp generates the INSERT that ff_savenew relies
            ' on when it adds a group.
            dA_Grp = New OleDbDataAdapter(s_SqlStatement, ConAG)
            cmdBuilder_Grp = New OleDbCommandBuilder(dA_Grp)
            dA_Grp.Fill(datasource, "Grp")

            s_SqlStatement = "SELECT * FROM [Report] ORDER BY [QueryName];"
            dataAdapter = New OleDbDataAdapter(s_SqlStatement, ConAG)
            cmdBuilder = New OleDbCommandBuilder(dataAdapter)
            dataAdapter.Fill(datasource, "Qry")
            ' FillSchema after Fill adds the primary key and column rules to the already filled
            ' "Qry". MissingSchemaAction is set afterwards, so it affects only later fills through
            ' this adapter.
            dataAdapter.FillSchema(datasource, SchemaType.Source, "Qry")
            dataAdapter.MissingSchemaAction = MissingSchemaAction.AddWithKey
            ' In gridFileList mode the OK handler runs during Load with whatever name the text box
            ' already holds; an empty name still shows the warning.
            If Me.Text = "gridFileList" Then
                cmdOK_Click(Nothing, Nothing)
            End If

        Catch ex As Exception
            mdlStandard.gp_ExceptionHandler(ex, False, "VelroVio Agent 2009", True)
        End Try
    End Sub
    ''' <summary>
    ''' Disposes and releases the adapters, builders and the dialog's DataSet. By this point
    ''' dataAdapter is whichever adapter the last save rebound it to.
    ''' </summary>
    Private Sub frmReportPanel_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        Try

            'Cleaning up the Data Adapter and the Command Builder
            dataAdapter.Dispose()
            dataAdapter = Nothing
            datasource.Dispose()
            datasource = Nothing
            cmdBuilder.Dispose()
            cmdBuilder = Nothing
            dataAdapter_Setting.Dispose()
            dataAdapter_Setting = Nothing
            cmdBuilder_Setting.Dispose()
            cmdBuilder_Setting = Nothing
            cmdBuilder_Grp.Dispose()
            cmdBuilder_Grp = Nothing
            dA_Grp.Dispose()
            dA_Grp = Nothing

        Catch ex As Exception
            mdlStandard.gp_ExceptionHandler(ex, False, "VelroVio Agent 2009", True)
        End Try

    End Sub

    Private Sub txtNewQueryName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewQueryName.KeyPress
        ' Typed apostrophes are discarded, which keeps them out of names later placed in Select
        ' filter strings. The save code still doubles any apostrophe that arrives another way.
        If e.KeyChar = "'" Then
            e.Handled = True
        End If
    End Sub

End Class
