' Handles closing the reports form and two of its actions. On close it points the global
' connection back at the main connect string, re-enables the main agent form, and saves the window
' layout, report folder, authentication choice, chosen query and append flag to the registry
' before dropping its data objects. Choosing a query fills the report list from the cached "Qry"
' table. fp_UpdateLocation then writes a new report path for the selected entry's group and
' reloads the cached tables.
Imports System.Windows.Forms
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinTabControl

#Region "frmReports"
Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    Private Sub frmReports_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        gb_FrmReports = False

        Dim ls_Pref As String
        Try
            ' The connection is closed first because ADO.NET refuses a ConnectionString change on
            ' an open connection.
            If cnGlobal.State = ConnectionState.Open Then cnGlobal.Close()
            cnGlobal.ConnectionString = gs_ConnectString
            cnGlobal.Open()
            ls_ConnectStringForReports = gs_ConnectString

            ' A minimized form is restored first, so it falls into the Normal branch below and its
            ' bounds are saved with state "0".
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
            End If

            frmAgent.DefInstance.Enabled = True

            If (Me.WindowState = FormWindowState.Normal) Then
                ' Save the settings of the form into the registry.
                gf_SaveRegSetting("AG100", Me.Name, "Top", Me.Top)
                gf_SaveRegSetting("AG100", Me.Name, "Height", Me.Height)
                gf_SaveRegSetting("AG100", Me.Name, "Width", Me.Width)
                gf_SaveRegSetting("AG100", Me.Name, "Left", Me.Left)
                gf_SaveRegSetting("AG100", Me.Name, "State", "0")
            ElseIf (Me.WindowState = FormWindowState.Maximized) Then
                gf_SaveRegSetting("AG100", Me.Name, "State", "2")
            End If

            gp_WritetoReg("Reports", gs_ReportDir)
            gp_WritetoReg("ReportsStructured", CStr(IsSubDir_Reports))
            gp_WritetoReg("UseWinAuth", CStr(chkUseWinAuth.CheckState))


            If Not ls_Pref = "" Then gp_SetRegistryPrefs("FRMREPORTS", "lblReport", ls_Pref)

            ls_Pref = cmbQueryName.Text & ""
            If Not ls_Pref = "" Then gp_SetRegistryPrefs("FRMREPORTS", "cmbqueryname", ls_Pref)
            gp_SetRegistryPrefs("FRMREPORTS", "chkAppend", CStr(chkAppend.CheckState))

            ' Dropping DefInstance and the data objects releases this form's references. The
            ' Finally block resets the cursor even when a registry write throws.
            DefInstance = Nothing
            Me.OleDbDataAdapter1 = Nothing
            Me.OleDbSelectCommand1 = Nothing
            Me.OleDbInsertCommand1 = Nothing
            Me.OleDbUpdateCommand1 = Nothing
            Me.OleDbDeleteCommand1 = Nothing
            dSet = Nothing
            Me.dAdapter = Nothing

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent 2009", True)
        Finally
            Application.DoEvents()
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub cmbQueryName_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbQueryName.AfterCloseUp

        Try
            Cursor.Current = Cursors.WaitCursor

            Dim ldr_TempArr As DataRow()
            Dim li_Cnt As Integer

            ' Single quotes are doubled for the DataTable filter syntax, so a query named Bob's
            ' becomes QueryName='Bob''s'.
            ldr_TempArr = dSet.Tables("Qry").Select("QueryName='" & Replace(cmbQueryName.Text.Trim, "'", "''") & "'")

            lstRepName.Items.Clear()

            For li_Cnt = 0 To ldr_TempArr.Length - 1
                lstRepName.Items.Add(ldr_TempArr(li_Cnt)("QueryReportName"))
            Next

            ' The first report is preselected and stored in fs_ReportWanted only when the query
            ' has at least one report. An empty list leaves fs_ReportWanted unchanged.
            If Not lstRepName.Items.Count <= 0 Then lstRepName.SelectedIndex = 0 : fs_ReportWanted = lstRepName.SelectedItem

            Application.DoEvents()

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "VelroVio Agent 2009", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub fp_UpdateLocation(Optional ByVal rep As String = "")
        Dim lcmd_Upd As New OleDb.OleDbCommand("", ConAG)
        Dim lstr_ID, lstr_Rep, lstr_SQL As String

        Try
            Dim ldr_TempArr As DataRow()
            lstr_Rep = Trim(cmbQueryName.Text) & ""
            ' A row must match both the query name and the selected report name. No match leaves
            ' the database untouched.
            ldr_TempArr = dSet.Tables("Qry").Select("QueryName='" & Replace(lstr_Rep, "'", "''") & "' AND QueryReportName='" & Replace(CStr(lstRepName.SelectedItem), "'", "''") & "'")
            If ldr_TempArr.Length = 0 Then Exit Sub
            lstr_ID = ldr_TempArr(0)("QueryID") & ""
            ' The key used in the WHERE clause is the row's GroupID. Without rep, every report in
            ' that group gets the new path.
            If ldr_TempArr.Length > 0 Then lstr_ID = (ldr_TempArr(0)("GroupID") & "")

            lstr_SQL = "UPDATE Report SET Report.QueryReportpath = ? WHERE (GroupID=" & lstr_ID & ")"
            ' OleDb binds "?" placeholders by position, so the path parameter must be added before
            ' the optional report-name parameter.
            lcmd_Upd.Parameters.AddWithValue("?", fs_QueryReportPath & "")

            If Not rep = "" Then
                lstr_SQL += " AND QueryReportName=?"
                lcmd_Upd.Parameters.AddWithValue("?", rep)
            End If
            lcmd_Upd.CommandText = lstr_SQL
            lcmd_Upd.ExecuteNonQuery()

            ' Both cached tables are cleared and refilled so the form's lists show the path just
            ' written.
            If Not IsNothing(dSet.Tables("Autorunstng")) Then dSet.Tables("Autorunstng").Clear()
            fa_Autorunstng.Fill(dSet.Tables("Autorunstng"))

            If Not IsNothing(dSet.Tables("Qry")) Then dSet.Tables("Qry").Clear()
            OleDbDataAdapter1.Fill(dSet.Tables("Qry"))

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "frmReports_UpdateLocation", False)
        Finally
            lstr_ID = Nothing : lstr_Rep = Nothing : lstr_SQL = Nothing
            lcmd_Upd.Dispose()
            Cursor.Current = Cursors.Default
        End Try

    End Sub

End Class
#End Region
