' Handles this report form's buttons: three of them open frmReportPanel as a modal dialog in
' "Save", "Save As" or "New" mode, and the browse button points the form at a report folder.
' Browsing stores the chosen folder in gs_ReportDir and fs_QueryReportPath and sets
' IsSubDir_Reports. That flag picks how the grid is filled: a flat list of .rpt names, or folder
' groups with their files nested under them. The folder and flag are then passed to gp_WritetoReg.
' Errors go to gp_ExceptionHandler.
Imports System.IO

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ' *********************************************************
    '   Procedure  : fp_NewQ
    '   Purpose    : To call the New Query/Report Panel
    '   Date       : 10/23/01 08:45:57 pm
    ' *********************************************************
    Private Sub fp_NewQ()
        Dim lfrm As frmReportPanel

        Try

            ' fs_SaveType is set before the dialog opens, so code run by the dialog can see that
            ' this is a new query. Unlike the other two openers, no report selection is checked
            ' first.
            fs_SaveType = "NEW"

            lfrm = New frmReportPanel

            With lfrm
                .callingForm = "frmReports"
                .newStatus = "Save"
                .errMessage = "Cannot change"

                ' The dialog's top edge is placed at this form's vertical middle. Its horizontal
                ' middle is aligned with the form's. For example, Top 100 and Height 400 give 300;
                ' Left 50, Width 600 and a dialog width of 300 give 50 + 300 - 150 = 200.
                .dialogTop = Me.Top + Me.Height / 2
                .dialogLeft = Me.Left + Me.Width / 2 - lfrm.Width / 2

            End With

            lfrm.ShowDialog(Me)
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            lfrm.Dispose()
        End Try
    End Sub

    ' *********************************************************
    '   Procedure  : cmdSaveAs_Click
    '   Purpose    : To execute the flow when <Save As> button is clicked
    '   Date       : 10/23/01 08:45:57 pm
    ' *********************************************************
    Private Sub cmdSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Save As needs a report already chosen. A blank fs_ReportWanted stops here with a message
        ' and a reset cursor, and no dialog opens.
        If fs_ReportWanted = "" Then
            MessageBox.Show("Report name cannot be left blank." & vbNewLine & "Please select it from the list.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        Dim lfrmReports As frmReportPanel
        Try
            lfrmReports = New frmReportPanel

            With lfrmReports
                .callingForm = "frmReports"
                .newStatus = "Save As"
                .errMessage = "Cannot change"

                .dialogTop = Me.Top + Me.Height / 2
                .dialogLeft = Me.Left + Me.Width / 2 - lfrmReports.Width / 2

            End With
            lfrmReports.ShowDialog(Me)

            ' The dialog may have added queries, so the query combo is enabled once it holds any
            ' rows. It is never disabled here.
            If Me.cmbQueryName.Rows.Count > 0 Then
                Me.cmbQueryName.Enabled = True
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            lfrmReports.Dispose()
        End Try
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' New is keyed off the list box selection rather than fs_ReportWanted. Both a missing
        ' selection and a whitespace-only one are rejected.
        If lstRepName.SelectedItem Is Nothing OrElse lstRepName.SelectedItem.Trim = "" Then
            MessageBox.Show("Report name cannot be left blank." & vbNewLine & "Please select it from the list.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' A blank frequency is filled in as "Never" before the dialog opens.
        If cmbFreq.Text.Trim.Length = 0 Then
            cmbFreq.Text = "Never"
        End If

        Dim lfrm As frmReportPanel
        Try
            lfrm = New frmReportPanel

            With lfrm
                .callingForm = "frmReports"
                .newStatus = "New"
                .errMessage = "Cannot change"

                .dialogTop = Me.Top + Me.Height / 2
                .dialogLeft = Me.Left + Me.Width / 2 - lfrm.Width / 2

            End With
            lfrm.ShowDialog(Me)

            If Me.cmbQueryName.Rows.Count > 0 Then
                Me.cmbQueryName.Enabled = True
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            lfrm.Dispose()
        End Try
    End Sub

    ' *********************************************************
    '   Procedure  : cmdClear_Click
    '   Purpose    : To Clear the form
    '   Date       : 10/23/01 08:45:57 pm
    ' *********************************************************
    Private Sub cmdClear_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Any error from fp_Clear is reported, and the Finally always restores the default
            ' cursor.
            fp_Clear()
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ' *********************************************************
    '   Procedure  : cmdBrowse_Click
    '   Purpose    : To browse the Querries Directory
    '   Date       : 10/23/01 08:45:57 pm
    ' *********************************************************
    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        Dim lfolBrowse As FolderBrowserDialog
        Dim lsPath As String

        Try

            lfolBrowse = New FolderBrowserDialog
            lfolBrowse.Description = "Select the folder to load reports from..."
            lfolBrowse.RootFolder = Environment.SpecialFolder.MyComputer
            lfolBrowse.ShowNewFolderButton = False
            ' If the dialog is cancelled, lsPath keeps no value and the blank-path branch below is
            ' skipped.
            If lfolBrowse.ShowDialog() = DialogResult.OK Then
                lsPath = lfolBrowse.SelectedPath
            End If

            lfolBrowse.Dispose()

            lsPath = MyTrim(lsPath)

            If lsPath <> "" Then
                If Directory.Exists(lsPath) Then
                    ' The folder is stored with exactly one trailing backslash, so "C:\Reports"
                    ' becomes "C:\Reports\" and "C:\Reports\" is kept as is.
                    If Microsoft.VisualBasic.Right(lsPath, 1) <> "\" Then
                        gs_ReportDir = lsPath & "\"
                    Else
                        gs_ReportDir = lsPath
                    End If
                End If

                ' UBound of an empty array is -1, so a folder with no subfolders gives a flat
                ' list. One or more subfolders switch the grid to the grouped view.
                If UBound(Directory.GetDirectories(lsPath)) < 0 Then
                    IsSubDir_Reports = False
                Else
                    IsSubDir_Reports = True
                End If

            End If

            ' When no new path was chosen, gs_ReportDir and IsSubDir_Reports keep their earlier
            ' values, so the grid is refilled from the previous folder. If gs_ReportDir was never
            ' set, the method ends here with nothing written.
            If gs_ReportDir <> "" Then
                fs_QueryReportPath = gs_ReportDir
            Else
                Exit Sub
            End If

            If IsSubDir_Reports Then
                ' just to overcome the event of clicking the header
                gridFileList.EventManager.SetEnabled(Infragistics.Win.UltraWinGrid.GridEventIds.ClickCellButton, False)
                f_subFillReportGrps(gs_ReportDir)
                gridFileList.EventManager.SetEnabled(Infragistics.Win.UltraWinGrid.GridEventIds.ClickCellButton, True)
            Else
                fp_FillReportList(gs_ReportDir)
            End If


            ' The flag is passed as text, "True" or "False", after the grid has been filled.
            gp_WritetoReg("ReportsStructured", CStr(IsSubDir_Reports))
            gp_WritetoReg("software\BRINOMEX\AG100", "Reports", gs_ReportDir)

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub fp_FillReportList(ByVal lsPATH As String)
        Dim lsNames() As String
        Dim li_count As Integer

        ' On Error Resume Next lets any failure, such as a missing folder, fall through silently
        ' instead of going to gp_ExceptionHandler.
        On Error Resume Next

        ' Unbinding first clears the grid even when no files are found. In that case lsNames stays
        ' unallocated and the grid is bound to Nothing.
        Me.gridFileList.DataSource = Nothing

        For Each lsFile As String In Directory.GetFiles(lsPATH, "*." & "rpt")
            ' The array grows by one slot per file. Three .rpt files give indexes 0 to 2, holding
            ' names only, without paths.
            ReDim Preserve lsNames(li_count)
            lsNames(li_count) = Path.GetFileName(lsFile)
            li_count += 1
        Next

        Me.gridFileList.DataSource = lsNames
    End Sub

    Private Sub f_subFillReportGrps(ByVal strReportDir As String)
        Dim _ds_QueryFiles As New DataSet
        Dim _dataColumn_FileName As DataColumn
        Dim _dataColumn_QueryType As DataColumn
        Dim _dataRow_QueryFile As DataRow
        Dim _dt_QueryFiles As DataTable
        Dim _dataColumn_SubDir As DataColumn

        Dim _dataRow_SubDir As DataRow
        Dim _dt_SubDir As DataTable
        Dim _dir_SubDirList() As String
        Dim sDir As String
        Dim sFile As String

        Try


            _dt_SubDir = New DataTable

            _dataColumn_SubDir = New DataColumn("Group", Type.GetType("System.String"))

            _dt_SubDir.Columns.Add(_dataColumn_SubDir)

            _dt_QueryFiles = New DataTable

            _dataColumn_FileName = New DataColumn("File", Type.GetType("System.String"))
            _dataColumn_QueryType = New DataColumn("Group", Type.GetType("System.String"))

            _dt_QueryFiles.Columns.Add(_dataColumn_FileName)
            _dt_QueryFiles.Columns.Add(_dataColumn_QueryType)

            ' Forward slashes are turned into backslashes so that LastIndexOf("\") below finds the
            ' last path segment.
            _dir_SubDirList = Array.ConvertAll(Directory.GetDirectories(strReportDir), Function(d) d.Replace("/", "\"))

            For Each sDir In _dir_SubDirList

                'Report template directories skipped.
                If sDir.Substring(sDir.LastIndexOf("\") + 1, sDir.Length - (sDir.LastIndexOf("\") + 1)) = "WordTemplate" Then
                    Continue For
                End If

                _dataRow_SubDir = _dt_SubDir.NewRow

                ' The group name is the text after the last backslash, so "C:\Reports\Billing"
                ' gives "Billing". Each file row below uses the same value to link it to this
                ' group.
                _dataRow_SubDir("Group") = sDir.Substring(sDir.LastIndexOf("\") + 1, sDir.Length - (sDir.LastIndexOf("\") + 1))

                _dt_SubDir.Rows.Add(_dataRow_SubDir)

                If Directory.Exists(sDir) Then
                    ' A folder whose files cannot be listed still keeps its group row, just with
                    ' no files. The error is swallowed so the other folders are still loaded.
                    Try
                        For Each sFile In Directory.GetFiles(sDir & "\", "*.rpt")

                            _dataRow_QueryFile = _dt_QueryFiles.NewRow

                            _dataRow_QueryFile("File") = System.IO.Path.GetFileName(sFile)

                            _dataRow_QueryFile("Group") = sDir.Substring(sDir.LastIndexOf("\") + 1, sDir.Length - (sDir.LastIndexOf("\") + 1))

                            _dt_QueryFiles.Rows.Add(_dataRow_QueryFile)
                        Next
                    Catch ex As Exception

                    End Try
                End If
            Next

            With _ds_QueryFiles

                .Tables.Add(_dt_SubDir)

                .Tables.Add(_dt_QueryFiles)

                .Relations.Clear()

                ' Both tables must already be in the same DataSet for the relation to be added.
                ' The relation joins each group to its files. Group names come from sibling folder
                ' names, which keeps the parent column unique.
                .Relations.Add("ReportGrps", _dt_SubDir.Columns("Group"), _dt_QueryFiles.Columns("Group"))

            End With


            ' Binding the parent table lets the grid follow the ReportGrps relation and show each
            ' group's files as a child band.
            gridFileList.DataSource = _dt_SubDir
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub
End Class
