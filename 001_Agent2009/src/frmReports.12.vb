' Event handlers for a report-scheduling form: combo and grid events, a toolbar dispatcher, and
' the New, Save, Save As, Delete, Print and Preview actions, plus loading the e-mail recipient
' lists from the database. Much of it shares form-level state. fs_ReportWanted holds the report
' picked in gridFileList, and Save checks it against lstRepName's selection. fs_GotFocusText is
' recorded when a field combo is entered and compared when it is left. IsSubDir_Reports switches
' the grid between a two-level group/file view and a flat file list. Errors inside the Try blocks
' go to gp_ExceptionHandler, and each Finally restores the default cursor.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports System.Drawing.Printing

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

#Region "Event handlers"
    ''' <summary>
    ''' Widens the first drop-down column to the combo's own width so the list lines up with the
    ''' control. sender is late-bound under Option Strict Off, and On Error Resume Next ignores the
    ''' failure when no band or column exists yet.
    ''' </summary>
    Private Sub cmbField1_BeforeDropDown(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbField1.BeforeDropDown
        On Error Resume Next
        sender.DisplayLayout.Bands(0).Columns(0).Width = sender.Width
    End Sub

    ''' <summary>
    ''' Closing the drop-down on a non-blank value ticks chk1 so the field-1 filter is switched on.
    ''' A blank choice leaves the checkbox unchanged rather than clearing it.
    ''' </summary>
    Private Sub cmbField1_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField1.AfterCloseUp
        If Trim(sender.Text) <> "" Then
            chk1.CheckState = CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Same rule as field 1: a non-blank choice ticks chk2, a blank one changes nothing.
    ''' </summary>
    Private Sub cmbField2_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField2.AfterCloseUp
        If Trim(sender.Text) <> "" Then
            chk2.CheckState = CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Passes the combo to the shared key-up helper through a local variable. It then writes that
    ''' variable back to the field, so if the helper replaces the reference the form keeps the new
    ''' one.
    ''' </summary>
    Private Sub cmbQueryName_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbQueryName.KeyUp
        Dim FullComboKeyUp As UltraCombo = cmbQueryName
        gp_ddkeyup_New(e, FullComboKeyUp)
        cmbQueryName = FullComboKeyUp
    End Sub

    ''' <summary>
    ''' Routes toolbar clicks by tool key; any unlisted key does nothing. Delete from this menu
    ''' always acts on the whole group.
    ''' </summary>
    Private Sub PopReports_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles PopReports.ToolClick
        Dim ToolKey As String = e.Tool.Key

        Select Case ToolKey
            Case "New"
                fp_NewClick()
            Case "Save"
                fp_SaveClick()
            Case "Save As"
                fp_SaveAsClick()
            Case "Delete"
                fp_DeleteClick("Group")
            Case "Browse"
                cmdBrowse.PerformClick()
            Case "Print"
                fp_PrintClick()
            Case "Clear"
                ' After clearing, re-selects fs_ReportWanted in the list so the current report
                ' stays chosen.
                Try
                    fp_Clear()
                    lstRepName.SelectedItem = fs_ReportWanted
                Catch ex As System.Exception
                    gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
                Finally
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                End Try

            Case "Preview"
                fp_PreviewClick()
        End Select
    End Sub

    ''' <summary>
    ''' Refills the dependent combos only when the text differs from what was recorded on Enter and
    ''' is not blank. Leaving the field without a change skips the database work. The DoEvents calls
    ''' let pending UI messages, such as the drop-down closing, finish first.
    ''' </summary>
    Private Sub cmbField3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField3.Leave
        System.Windows.Forms.Application.DoEvents()
        If fs_GotFocusText <> cmbField3.Text And cmbField3.Text <> "" Then
            fp_FillCombos(cmbField3)
        End If

        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub cmbField4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField4.Leave
        System.Windows.Forms.Application.DoEvents()
        If fs_GotFocusText <> cmbField4.Text And cmbField4.Text <> "" Then
            fp_FillCombos(cmbField4)
        End If

        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub cmbField5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField5.Leave
        If fs_GotFocusText <> cmbField5.Text And cmbField5.Text <> "" Then
            fp_FillCombos(cmbField5)
        End If

        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Records the text on entry for the Leave comparison. Appending "" turns a Nothing text into
    ''' an empty string, so the later &lt;&gt; check compares two strings.
    ''' </summary>
    Private Sub cmbField4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField4.Enter
        fs_GotFocusText = cmbField4.Text & ""
    End Sub

    Private Sub cmbField2_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub cmbField5_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField5.Enter
        fs_GotFocusText = cmbField5.Text & ""
    End Sub

    Private Sub cmbField6_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField6.Enter
        fs_GotFocusText = cmbField6.Text & ""
    End Sub
    ''' <summary>
    ''' In sub-directory mode the grid has two bands: band 0 lists report groups and band 1 lists
    ''' files. Band 1's hidden column 1 holds the group part that AfterSelectChange puts in front of
    ''' the file name. The flat-mode caption is set after the shared colour and layout helpers run,
    ''' so it is the final value.
    ''' </summary>
    Private Sub gridFileList_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles gridFileList.InitializeLayout
        If IsSubDir_Reports = True Then
            Dim UltraGridLayout As Infragistics.Win.UltraWinGrid.UltraGridLayout = gridFileList.DisplayLayout
            UltraGridLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.MultiBand
            UltraGridLayout.Scrollbars = Infragistics.Win.UltraWinGrid.Scrollbars.Both
            UltraGridLayout.Bands(0).Columns(0).Header.Caption = "Report Group"
            UltraGridLayout.Bands(1).Columns(0).Header.Caption = "Report File Name"
            UltraGridLayout.Bands(1).Columns(1).Hidden = True
            UltraGridLayout.Bands(1).Columns(0).Width = 160
            UltraGridLayout = Nothing
        End If
        gp_SetColorScheme(sender, True, False, True, True, 10, 0)
        fp_SetGridlayout(e)
        If IsSubDir_Reports = False Then Me.gridFileList.DisplayLayout.Bands(0).Columns(0).Header.Caption = "Report File Name"
    End Sub

    ''' <summary>
    ''' Turns the chosen grid row into fs_ReportWanted and resets every filter field and checkbox
    ''' for that report. In sub-directory mode a selected group row (no parent) is ignored. For a
    ''' file row, cell 1 and cell 0 are joined with a backslash, e.g. "Billing" and "Invoice.rpt"
    ''' give "Billing\Invoice.rpt". On Error Resume Next lets execution continue when no row is
    ''' active.
    ''' </summary>
    Private Sub gridFileList_AfterSelectChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.AfterSelectChangeEventArgs) Handles gridFileList.AfterSelectChange
        On Error Resume Next
        If IsSubDir_Reports = True Then
            If gridFileList.Selected.Rows.Count > 0 Then
                If gridFileList.Selected.Rows(0).HasParent = False Then
                    Exit Sub
                End If
            End If
            fs_ReportWanted = gridFileList.ActiveRow.Cells(1).Text.Trim & "\" & gridFileList.ActiveRow.Cells(0).Text.Trim
        Else
            fs_ReportWanted = Trim(gridFileList.ActiveRow.Cells(0).Text)
        End If
        lstRepName.SelectedItem = fs_ReportWanted
        cmbFrom3.Text = ""
        cmbFrom4.Text = ""
        cmbFrom5.Text = ""
        cmbFrom6.Text = ""
        cmbTo3.Text = ""
        cmbTo4.Text = ""
        cmbTo5.Text = ""
        cmbTo6.Text = ""
        txtQuery.Text = ""
        chk1.CheckState = System.Windows.Forms.CheckState.Unchecked
        chk2.CheckState = System.Windows.Forms.CheckState.Unchecked
        chk3.CheckState = System.Windows.Forms.CheckState.Unchecked
        chk4.CheckState = System.Windows.Forms.CheckState.Unchecked
        chk5.CheckState = System.Windows.Forms.CheckState.Unchecked
        chk6.CheckState = System.Windows.Forms.CheckState.Unchecked

        cmbField1.Text = ""
        cmbField2.Text = ""
        cmbField3.Text = ""
        cmbField4.Text = ""
        cmbField5.Text = ""
        cmbField6.Text = ""

        ' When the list holds the report, fs_ReportWanted is set from the list's selected item, so
        ' both carry the same string that fp_SaveClick later compares.
        If lstRepName.SelectedItem <> "" Then
            Dim SelList As String
            For Each SelList In lstRepName.Items
                If SelList = fs_ReportWanted Then
                    fs_ReportWanted = lstRepName.SelectedItem
                    Exit For
                End If
            Next SelList
        End If

        ' With a database source chosen, the form is only cleared. Otherwise the saved filter list
        ' for the report is loaded.
        If rbUseAccessDB.Checked = True Or rbUseSQLDB.Checked = True Then
            fp_Clear()
        Else
            fp_GetFilterListNET()
        End If


    End Sub

    ''' <summary>
    ''' After a sort, activates the new first row so an active row stays in view. An empty grid is
    ''' left alone.
    ''' </summary>
    Private Sub gridFileList_AfterSortChange(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.BandEventArgs) Handles gridFileList.AfterSortChange
        If Me.gridFileList.Rows.Count > 0 Then Me.gridFileList.Rows(0).Activated = True
    End Sub

    ''' <summary>
    ''' Turns a named date range into the from/to pickers through gp_selStaticDate. Any error from
    ''' it is ignored, so the pickers may be left as they were.
    ''' </summary>
    Private Sub cmbDate1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDate1.SelectedIndexChanged
        On Error Resume Next

        gp_selStaticDate(cmbDate1.Text, dateFrom1.Value, dateTo1.Value)
    End Sub

    Private Sub cmbDate2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDate2.SelectedIndexChanged
        On Error Resume Next

        gp_selStaticDate(cmbDate2.Text, dateFrom2.Value, dateTo2.Value)
    End Sub

    ''' <summary>
    ''' Same guard as fp_PreviewClick: a selected group row in sub-directory mode does nothing,
    ''' otherwise the report is sent to fp_Print2 in "PV" mode.
    ''' </summary>
    Private Sub cmdPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If IsSubDir_Reports = True AndAlso gridFileList.Selected.Rows.Count > 0 Then
                If gridFileList.Selected.Rows(0).HasParent = False Then
                    Exit Sub
                End If
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            fp_Print2("PV")

        Catch ex As System.Exception

            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub
    ''' <summary>
    ''' Fills three recipient combos from cnGlobal: employee group IDs, client group IDs, and
    ''' distinct non-blank employee titles. One command object and one DataSet are reused, with only
    ''' the SQL text changed between queries. Each result goes into its own named table that becomes
    ''' the combo's DataSource. The column names EGID, CGID and EmpTitle are the ones the
    ''' InitializeLayout handlers below look up.
    ''' </summary>
    Private Sub fp_SelEmailGroups()
        Try

            Dim SqlCmd As OleDbCommand
            Dim SqlDadapter As OleDbDataAdapter
            Dim DsSqlDset As DataSet
            Dim QueryStr As String

            SqlCmd = New OleDbCommand

            SqlDadapter = New OleDbDataAdapter
            DsSqlDset = New DataSet
            With SqlCmd
                .CommandType = CommandType.Text
                .Connection = cnGlobal
            End With

            QueryStr = "SELECT EGID FROM EmployeeGroup ORDER BY EGID;"
            SqlCmd.CommandText = QueryStr
            SqlDadapter.SelectCommand = SqlCmd
            If Not DsSqlDset.Tables("EGID") Is Nothing Then
                DsSqlDset.Tables("EGID").Clear()
            End If

            SqlDadapter.Fill(DsSqlDset, "EGID")
            cmbEmpGps.DataSource = DsSqlDset.Tables("EGID")
            ' Lets the bound combo repaint before the next query runs.
            System.Windows.Forms.Application.DoEvents()

            QueryStr = "SELECT  CGID FROM ClientGroup ORDER BY CGID;"
            SqlCmd.CommandText = QueryStr

            SqlDadapter.SelectCommand = SqlCmd
            If Not DsSqlDset.Tables("CGID") Is Nothing Then
                DsSqlDset.Tables("CGID").Clear()
            End If

            SqlDadapter.Fill(DsSqlDset, "CGID")
            cmbClientGps.DataSource = DsSqlDset.Tables("CGID")
            System.Windows.Forms.Application.DoEvents()

            'Get EMP Titles

            QueryStr = "SELECT DISTINCT EmpTitle FROM Employee Where EmpTitle Is Not Null and EmpTitle <> '' ORDER BY EmpTitle;"
            SqlCmd.CommandText = QueryStr

            SqlDadapter.SelectCommand = SqlCmd
            If Not DsSqlDset.Tables("EmpTitle") Is Nothing Then
                DsSqlDset.Tables("EmpTitle").Clear()
            End If

            SqlDadapter.Fill(DsSqlDset, "EmpTitle")
            cmbEmpTitles.DataSource = DsSqlDset.Tables("EmpTitle")
            System.Windows.Forms.Application.DoEvents()

            SqlCmd = Nothing

            DsSqlDset.Dispose()
            SqlDadapter.Dispose()
        Catch ex As System.Exception
            ' Errors are passed to gp_ExceptionHandler under this method's name with False flags,
            ' unlike the toolbar actions, which pass True as the last argument.
            gp_ExceptionHandler(ex, False, "frmReports_fp_SelEmailGroups", False)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' New needs a selected file row. Nothing selected, or an active row that has children (a
    ''' group), shows a message and stops. A blank frequency defaults to "Never" before the panel
    ''' opens.
    ''' </summary>
    Private Sub fp_NewClick()
        If gridFileList.Selected.Rows.Count = 0 OrElse gridFileList.ActiveRow.HasChild = True Then
            MessageBox.Show("Report name cannot be left blank." & vbNewLine & "Please select a report from the list.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        If cmbFreq.Text.Trim.Length = 0 Then
            cmbFreq.Text = "Never"
        End If

        Dim objGfr As frmReportPanel

        Try
            objGfr = New frmReportPanel()

            With objGfr
                .callingForm = "frmReports"
                .newStatus = "New"
                .errMessage = "Cannot change"
                ' Puts the dialog's top at this form's vertical middle and centres it across. E.g.
                ' Left 100, Width 800, dialog Width 400 gives dialogLeft 100 + 400 - 200 = 300.
                .dialogTop = Me.Top + (Me.Height() / 2)
                .dialogLeft = Me.Left + (Me.Width() / 2) - (objGfr.Width / 2)
            End With

            objGfr.ShowDialog(Me)
            ' After the modal panel closes, the query combo is enabled once it has rows, and the
            ' first report in the list is selected.
            If cmbQueryName.Rows.Count > 0 Then
                cmbQueryName.Enabled = True
            End If

            If lstRepName.Items.Count > 0 Then
                lstRepName.SelectedIndex = 0
            End If
        Catch ex As System.Exception

            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally

            ' Disposes the panel whether or not ShowDialog raised an error.
            objGfr.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Save needs a report group name. If any e-mail recipient option is set while auto-run is off
    ''' or no frequency is chosen, it warns that the group will not be scheduled but still saves.
    ''' </summary>
    Private Sub fp_SaveClick(Optional ByVal ls_RepToSave As String = "")
        Try
            If cmbQueryName.Text.Trim = "" Then
                MessageBox.Show("Report group name cannot be left blank." & vbNewLine & "Please select it from the list.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If chkEmail.CheckState = CheckState.Checked Or txtEmailAddresses.Text.Trim <> "" Or _
            chkEmpGps.CheckState = CheckState.Checked Or txtEmailEmpGps.Text.Trim <> "" Or cmbEmpGps.Text.Trim <> "" Or _
            chkClientGps.CheckState = CheckState.Checked Or txtEmailClientGps.Text.Trim <> "" Or cmbClientGps.Text.Trim <> "" Or _
            chktitle.CheckState = CheckState.Checked Or txtEmailTitles.Text.Trim <> "" Or cmbEmpTitles.Text.Trim <> "" Then
                If cmbFreq.Text.Trim = "" Or chkQueryAutomate.Checked = False Then
                    MessageBox.Show("Warning! Selected report group will not be scheduled until you check the" & vbNewLine & _
                    "auto run checkbox and select a frequency from the Frequency dropdown." & _
                    vbNewLine & "However, BillQuick Agent will save the rest of the settings.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    cmbFreq.Focus()
                End If
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' Marks this save as a plain save before fp_SaveQuery runs.
            fs_SaveType = "SAVE"
            ' Saves only when the list selection still equals the report picked in the grid. A
            ' mismatch returns silently, and Finally resets the cursor.
            If lstRepName.SelectedItem <> fs_ReportWanted Then
                Exit Sub
            End If

            fp_SaveQuery(ls_RepToSave)
            If cmbQueryName.Rows.Count > 0 Then cmbQueryName.Enabled = True

        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Save As needs a picked report. It opens the same panel in "Save As" mode, then refills the
    ''' "Qry" table of dSet when the query combo has rows.
    ''' </summary>
    Private Sub fp_SaveAsClick()

        If fs_ReportWanted = "" Then
            MessageBox.Show("Report name cannot be left blank." & vbNewLine & "Please select it from the list.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Sub
        End If

        Dim objGfr As frmReportPanel

        Try
            objGfr = New frmReportPanel()

            With objGfr
                .callingForm = "frmReports"
                .newStatus = "Save As"
                .errMessage = "Cannot change"
                .dialogTop = Me.Top + (Me.Height() / 2)
                .dialogLeft = Me.Left + (Me.Width() / 2) - (objGfr.Width / 2)
            End With

            objGfr.ShowDialog(Me)
            If cmbQueryName.Rows.Count > 0 Then
                cmbQueryName.Enabled = True
                OleDbDataAdapter1.Fill(dSet, "Qry")
                System.Windows.Forms.Application.DoEvents()
            End If

            If lstRepName.Items.Count > 0 Then
                lstRepName.SelectedIndex = 0
            End If
        Catch ex As System.Exception

            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally

            objGfr.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Warns only when no query row and no report item are selected; either one is enough to go on.
    ''' "Group" and "Report" each get their own confirmation text, and nothing is deleted unless the
    ''' answer is Yes.
    ''' </summary>
    Private Sub fp_DeleteClick(ByVal delType As String)
        Dim msg As String
        Try
            If (cmbQueryName.SelectedRow Is Nothing) And lstRepName.SelectedItem Is Nothing Then
                MessageBox.Show("You must select a saved report to delete.", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            If delType = "Group" Then
                msg = "You have choosen to delete the report group, to delete a single report, please right click the report you want to delete?" & vbNewLine
                msg = msg & "Are you sure you want to delete the group?"
            ElseIf delType = "Report" Then
                msg = "Are you sure you want to Delete?"
            End If

            If MessageBox.Show(msg, "BillQuick Agent", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                fp_DeleteQuery(delType)

                ' Deleting a group empties the report list and disables the query combo once no
                ' groups remain. Deleting a report removes fs_ReportWanted from the list and
                ' selects the last remaining item.
                If delType = "Group" Then
                    lstRepName.Items.Clear()
                    If cmbQueryName.Rows.Count = 0 Then
                        cmbQueryName.Enabled = False
                    End If

                ElseIf delType = "Report" Then
                    lstRepName.Items.Remove(fs_ReportWanted)
                    If lstRepName.Items.Count > 0 Then
                        lstRepName.SelectedIndex = lstRepName.Items.Count - 1
                    End If

                End If

            End If

        Catch ex As System.Exception

            gp_ExceptionHandler(ex, False, "frmReports_fpDeleteClick", False)
        Finally

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the shared print dialog on frmAgent with fresh PrinterSettings and records the
    ''' default printer's name before showing it. Cancelling exits without printing.
    ''' </summary>
    Private Sub fp_PrintClick()
        Try
            Dim DefPrinter As String

            With frmAgent.DefInstance.PrtDialog
                .AllowPrintToFile = True
                .AllowSelection = True
                .AllowSomePages = True
                .PrinterSettings = New PrinterSettings
                DefPrinter = .PrinterSettings.PrinterName
                With .PrinterSettings
                    .PrintRange = Printing.PrintRange.SomePages
                End With

                If .ShowDialog <> DialogResult.OK Then
                    Exit Sub
                End If
            End With

            Application.DoEvents()
            ' Sets gb_UserPrinter when the user chose another printer or more than one copy. E.g.
            ' the default printer with 2 copies makes Copies = 1 false, so the flag is set. The
            ' default printer with 1 copy leaves the flag untouched rather than resetting it.
            If Not (frmAgent.DefInstance.PrtDialog.PrinterSettings.Copies = 1 And _
                frmAgent.DefInstance.PrtDialog.PrinterSettings.PrinterName = DefPrinter) Then
                gb_UserPrinter = True
                frmAgent.DefInstance.PrtDialog.PrinterSettings = frmAgent.DefInstance.PrtDialog.PrinterSettings
                frmAgent.DefInstance.PrtDialog.PrinterSettings.Copies = frmAgent.DefInstance.PrtDialog.PrinterSettings.Copies
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' "PR" sends the report to the printer; preview uses "PV".
            fp_Print2("PR")
        Catch ex As System.Exception
            gp_ExceptionHandler(ex, False, "frmReports_fp_PrintClick", False)
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Preview skips a selected group row in sub-directory mode, since only file rows name a
    ''' report, then runs fp_Print2 in "PV" mode.
    ''' </summary>
    Private Sub fp_PreviewClick()
        Try

            If Me.IsSubDir_Reports AndAlso Me.gridFileList.Selected.Rows.Count > 0 Then
                If gridFileList.Selected.Rows(0).HasParent = False Then
                    Exit Sub
                End If
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            fp_Print2("PV")

        Catch ex As System.Exception

            gp_ExceptionHandler(ex, False, "frmReports_fp_PreviewClick", False)
        Finally

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub
#End Region

#Region "Others"
    ''' <summary>
    ''' Captions and sizes the EGID column that fp_SelEmailGroups binds. The column is looked up by
    ''' name, so renaming it in that query breaks this handler.
    ''' </summary>
    Private Sub cmbEmpGps_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbEmpGps.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)
        Band.Columns("EGID").Header.Caption = "Group ID"
        Band.Columns("EGID").Width = 150
        Band = Nothing

        fp_SetGridlayout(e)
    End Sub

    ''' <summary>
    ''' Same layout for the client group combo, keyed on the CGID column name from its query.
    ''' </summary>
    Private Sub cmbClientGps_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbClientGps.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

        Band.Columns("CGID").Header.Caption = "Group ID"
        Band.Columns("CGID").Width = 150
        Band = Nothing

        fp_SetGridlayout(e)
    End Sub

    ''' <summary>
    ''' Same layout for the titles combo, keyed on the EmpTitle column from its DISTINCT query.
    ''' </summary>
    Private Sub cmbEmpTitles_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbEmpTitles.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        Dim Band As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

        Band.Columns("EmpTitle").Header.Caption = "Title"
        Band.Columns("EmpTitle").Width = 150
        Band = Nothing

        fp_SetGridlayout(e)
    End Sub
#End Region

End Class
