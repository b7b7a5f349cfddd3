' Manages stored alerts on this form: it searches the alert grid by name, reloads AlertDetails
' rows into dsAlertDetail for the grid, validates the editor fields before an alert is accepted,
' sets up the dropdown grids, and keeps the email checkbox in step with the recipient checkboxes.
' fp_UpdateAlertBaseTable separately replaces the AlertBaseTable rows with the contents of
' AlertBaseTable.xml when that file's generated date is later than the date saved in the registry.
' Option Strict Off lets the shared handlers call Width, DisplayLayout and checked on the untyped
' sender through late binding.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Runtime.InteropServices
Imports System.Globalization

Partial Public Class frmAgentAlert
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the toolbar search text in the AlertName column through gp_FindRow. It returns
    ''' silently when the search box is empty or the grid has no rows, and shows a message only when
    ''' gp_FindRow returns False.
    ''' </summary>
    Private Sub cmdSearch_Click()
        Dim bFlag As Boolean
        If CType(UTBManagerAgentAlert.Tools.Item("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = "" Then Exit Sub
        bFlag = False
        If gdViewAlerts.Rows.Count < 1 Then Exit Sub

        bFlag = gp_FindRow(gdViewAlerts, CType(UTBManagerAgentAlert.Tools.Item("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool), "AlertName", "", "", "", "")
        If bFlag = False Then
            MessageBox.Show("No matching Alert exists by this Name.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
    End Sub

    Private Sub fp_FloodGridViewAlert()
        OleDbDataAdapter1.SelectCommand.CommandText = "SELECT * FROM AlertDetails ORDER BY AlertName;"
        ' Clearing first means rows deleted from the database do not stay in the dataset when it
        ' is filled again.
        dsAlertDetail.Clear()
        ' FillSchema applies the table's key and column constraints before the rows are loaded.
        OleDbDataAdapter1.FillSchema(dsAlertDetail, SchemaType.Mapped)
        OleDbDataAdapter1.Fill(dsAlertDetail, "AlertDetails")
        fp_BindControls()
        gdViewAlerts.DataSource = dsAlertDetail.Tables("AlertDetails")
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, so the user sees one message at a
    ''' time. Returns True only when every check passes.
    ''' </summary>
    Private Function ValidateData() As Boolean
        If cmbAlertType.Text = "" Then
            MessageBox.Show("Select an Alert Type.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        If txtAlertName.Text = "" Then
            MessageBox.Show("Enter a unique description or name for this Alert!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' A checked group box needs a value in its matching dropdown, and the same rule holds for
        ' the employee and vendor groups below.
        If chkCG.CheckState = CheckState.Checked And cmbCG.Text = "" Then
            MessageBox.Show("You have selected a Client Group Alert." & vbCrLf & "Please Select a Client Group Value From the dropdown.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If chkEG.CheckState = CheckState.Checked And cmbEG.Text = "" Then
            MessageBox.Show("You have selected an Employee Group Alert." & vbCrLf & "Please Select an Employee Group Value From the dropdown.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If chkVG.CheckState = CheckState.Checked And cmbVG.Text = "" Then
            MessageBox.Show("You have selected a Vendor Group Alert." & vbCrLf & "Please Select a Vendor Group Value From the dropdown.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Unlike the other text checks, this one trims the text, so an entry of only spaces counts
        ' as empty.
        If chkOtherEmails.CheckState = CheckState.Checked And txtOtherEmails.Text.Trim = "" Then
            MessageBox.Show("You have selected an Email Alert to Others." & vbCrLf & "Enter the email addresses to whom you want the Alert sent.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' An enabled filter needs both ends of its range. The Leave handlers below fill the To
        ' value from From, so usually the From value alone is enough.
        If chkFilter1.CheckState = CheckState.Checked And (cmbFilterFrom1.Text = "" Or cmbFilterTo1.Text = "") Then
            MessageBox.Show("Please select a value range for the Filter selected.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If chkFilter2.CheckState = CheckState.Checked And (cmbFilterFrom2.Text = "" Or cmbFilterTo2.Text = "") Then
            MessageBox.Show("Please select a value range for the Filter selected.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If chkFilter3.CheckState = CheckState.Checked And (cmbFilterFrom3.Text = "" Or cmbFilterTo3.Text = "") Then
            MessageBox.Show("Please select a value range for the Filter selected.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If


        If chkFilter4.CheckState = CheckState.Checked And (cmbFilterFrom4.Text = "" Or cmbFilterTo4.Text = "") Then
            MessageBox.Show("Please select a value range for the Filter selected.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Lays out both dropdowns of filter 1, which show ID and Company columns. The ID column is
    ''' made as wide as the dropdown control itself, and the active row is shown in bold.
    ''' </summary>
    Private Sub cmbFilterFrom1_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFilterTo1.InitializeLayout, cmbFilterFrom1.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        With e.Layout.Bands(0)
            .Columns("ID").Header.Caption = "ID"
            .Columns("ID").Width = CInt(sender.Width)
            .Columns("Company").Header.Caption = "Name"
            .Columns("Company").Width = 220
        End With

        fp_SetGridlayout(e)
        sender.DisplayLayout.Override.ActiveRowAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True


    End Sub

    ''' <summary>
    ''' Filter 2 dropdowns show ID and Name. Here fp_SetGridlayout runs before the column setup, not
    ''' after it as in the filter 1 handler.
    ''' </summary>
    Private Sub cmbFilterFrom2_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFilterFrom2.InitializeLayout, cmbFilterTo2.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        fp_SetGridlayout(e)
        With e.Layout.Bands(0)
            .Columns("ID").Header.Caption = "ID"
            .Columns("ID").Width = CInt(sender.Width)
            .Columns("Name").Header.Caption = "Name"
            .Columns("Name").Width = 200
        End With
        sender.DisplayLayout.Override.ActiveRowAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

    End Sub

    ''' <summary>
    ''' Filters 3 and 4 share one layout, with ID, First_Name and Last_Name columns.
    ''' </summary>
    Private Sub cmbFilterFrom3_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFilterFrom3.InitializeLayout, cmbFilterTo3.InitializeLayout, cmbFilterFrom4.InitializeLayout, cmbFilterTo4.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        fp_SetGridlayout(e)
        With e.Layout.Bands(0)
            .Columns("ID").Header.Caption = "ID"
            .Columns("ID").Width = CInt(sender.Width)
            .Columns("First_Name").Header.Caption = "First Name"
            .Columns("First_Name").Width = 110
            .Columns("Last_Name").Header.Caption = "Last Name"
            .Columns("Last_Name").Width = 110
        End With
        sender.DisplayLayout.Override.ActiveRowAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True

    End Sub


    ''' <summary>
    ''' Every key except Tab goes to gp_ddkeyup for these dropdowns, so moving focus with Tab does
    ''' not reach that routine.
    ''' </summary>
    Private Sub cmbFilterFrom1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbAlertType.KeyUp, cmbOperator.KeyUp, cmbVG.KeyUp, cmbEG.KeyUp, cmbCG.KeyUp, cmbFilterTo1.KeyUp, cmbFilterFrom1.KeyUp, cmbFilterFrom2.KeyUp, cmbFilterTo2.KeyUp, cmbFilterFrom3.KeyUp, cmbFilterTo3.KeyUp, cmbFilterFrom4.KeyUp, cmbFilterTo4.KeyUp, cmbOf.KeyUp
        If e.KeyCode <> Keys.Tab Then
            gp_ddkeyup(e, sender, True)
        End If
    End Sub

    ''' <summary>
    ''' The client, employee and vendor group dropdowns share a layout with Group_ID and Group_Name
    ''' columns. Unlike the filter dropdowns, their active row is not made bold.
    ''' </summary>
    Private Sub cmbCG_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbVG.InitializeLayout, cmbEG.InitializeLayout, cmbCG.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        fp_SetGridlayout(e)
        With e.Layout.Bands(0)
            .Columns("Group_ID").Header.Caption = "Group ID"
            .Columns("Group_ID").Width = CInt(sender.Width)
            .Columns("Group_Name").Header.Caption = "Group Name"
            .Columns("Group_Name").Width = 170
        End With
    End Sub

    ''' <summary>
    ''' Table 0 of the XML supplies a "generated" date in its first row, and table 1 supplies the
    ''' rows. Example: the registry holds 03/15/2009 and generated is 04/01/2009 10:30; the dates
    ''' compare as 04/01/2009 &gt; 03/15/2009, so the table is replaced. Any exception, such as a
    ''' missing file, is swallowed and leaves the table and the registry unchanged.
    ''' </summary>
    Public Sub fp_UpdateAlertBaseTable()

        Try
            Dim oDsXml As DataSet = New DataSet

            ' These defaults mean that when table 0 has no rows, dtTmp stays at 1900 and the
            ' refresh is skipped.
            Dim strLastUpdated As String = "01/01/2009"
            Dim dtTmp As Date = CDate("01/01/1900")
            oDsXml.ReadXml(AppPath & "\AlertBaseTable.xml")
            If oDsXml.Tables(0).Rows.Count > 0 Then
                strLastUpdated = gf_GetRegSetting("AL100", "GENERAL", "XMLLastUpdated", "01/01/2009")
                dtTmp = oDsXml.Tables(0).Rows(0).Item("generated")
            End If
            Dim oRowTmp As DataRow
            Dim strSql As String
            ' DateValue compares only the date parts, so a second file generated later on the day
            ' already recorded is not applied.
            If DateValue(dtTmp) > DateValue(strLastUpdated) Then
                ' When the XML has no data rows, the existing table is kept, but the registry date
                ' is still moved forward.
                If oDsXml.Tables(1).Rows.Count > 0 Then
                    strSql = "SELECT AlertBaseTable.* FROM AlertBaseTable;"
                    ' gp_cnAGGlobal is called with True before cnAGGlobal is handed to the
                    ' adapter.
                    gp_cnAGGlobal(True)
                    Dim adAGGlobal As New OleDbDataAdapter(strSql, cnAGGlobal)
                    ' The command builder derives the delete and insert commands from the SELECT,
                    ' which the adapter's Update calls need.
                    Dim cbAGGlobal As New OleDbCommandBuilder(adAGGlobal)
                    Dim dsAGGlobal As New DataSet
                    adAGGlobal.Fill(dsAGGlobal, "AlertBaseTable")
                    For Each oRowTmp In dsAGGlobal.Tables("AlertBaseTable").Rows
                        oRowTmp.Delete()
                    Next
                    ' This first Update sends the deletions, so the table is emptied before any
                    ' imported rows are written.
                    adAGGlobal.Update(dsAGGlobal, "AlertBaseTable")
                    ' ImportRow copies each XML row with its values and row state. The second
                    ' Update sends rows in the Added state as inserts.
                    For Each oRowTmp In oDsXml.Tables(1).Rows
                        dsAGGlobal.Tables("AlertBaseTable").ImportRow(oRowTmp)
                    Next
                    adAGGlobal.Update(dsAGGlobal, "AlertBaseTable")
                End If
                ' Saving today's date means the same file is not applied again unless its
                ' generated date is later than today.
                gf_SaveRegSetting("AL100", "GENERAL", "XMLLastUpdated", DateValue(Now))
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' When From has a value and To is blank, leaving From copies the trimmed value into To, which
    ''' gives a single-value range.
    ''' </summary>
    Private Sub cmbFilterFrom1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFilterFrom1.Leave
        If cmbFilterFrom1.Text.Trim <> "" And cmbFilterTo1.Text.Trim = "" Then
            cmbFilterTo1.Text = cmbFilterFrom1.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Same single-value range default, for filter 2.
    ''' </summary>
    Private Sub cmbFilterFrom2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFilterFrom2.Leave
        If cmbFilterFrom2.Text.Trim <> "" And cmbFilterTo2.Text.Trim = "" Then
            cmbFilterTo2.Text = cmbFilterFrom2.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Same single-value range default, for filter 3.
    ''' </summary>
    Private Sub cmbFilterFrom3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFilterFrom3.Leave
        If cmbFilterFrom3.Text.Trim <> "" And cmbFilterTo3.Text.Trim = "" Then
            cmbFilterTo3.Text = cmbFilterFrom3.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Same single-value range default, for filter 4.
    ''' </summary>
    Private Sub cmbFilterFrom4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFilterFrom4.Leave
        If cmbFilterFrom4.Text.Trim <> "" And cmbFilterTo4.Text.Trim = "" Then
            cmbFilterTo4.Text = cmbFilterFrom4.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Checking any recipient box turns chkAlertEmail on. Unchecking one turns chkAlertEmail off
    ''' only when all four recipient boxes are clear.
    ''' </summary>
    Private Sub chkCG_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOtherEmails.CheckStateChanged, chkVG.CheckStateChanged, chkEG.CheckStateChanged, chkCG.CheckStateChanged
        If sender.checked = True Then
            chkAlertEmail.Checked = True
        ElseIf chkCG.Checked = False And chkVG.Checked = False And chkEG.Checked = False And chkOtherEmails.Checked = False Then
            chkAlertEmail.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Forces chkAlertEmail to match whether any recipient box is checked, so the user cannot
    ''' toggle it on its own. Assigning Checked raises this event again only when the value actually
    ''' changes, so the state settles after at most one more pass.
    ''' </summary>
    Private Sub chkAlertEmail_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAlertEmail.CheckStateChanged
        If chkCG.Checked = False And chkVG.Checked = False And chkEG.Checked = False And chkOtherEmails.Checked = False Then
            chkAlertEmail.Checked = False
        Else
            chkAlertEmail.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' The Delete key is sent to cmdDelete_Click. Setting Handled keeps the grid from acting on the
    ''' key itself.
    ''' </summary>
    Private Sub gdViewAlerts_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gdViewAlerts.KeyDown
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            cmdDelete_Click()
        End If
    End Sub

    ''' <summary>
    ''' With no active row, this disables Delete, Save and Run and enables Cancel. It never
    ''' re-enables the disabled tools, and it has no Handles clause.
    ''' </summary>
    Private Sub tmrTic_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        If gdViewAlerts.ActiveRow Is Nothing Then
            With UTBManagerAgentAlert
                .Tools.Item("kDelete").SharedProps.Enabled = False
                .Tools.Item("kSave").SharedProps.Enabled = False
                .Tools.Item("kRun").SharedProps.Enabled = False
                .Tools.Item("kCancel").SharedProps.Enabled = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Keeps the search box in step with the selected alert. A row with a blank name leaves the box
    ''' as it is.
    ''' </summary>
    Private Sub gdViewAlerts_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles gdViewAlerts.AfterRowActivate
        If gdViewAlerts.ActiveRow.Cells("AlertName").Text.Trim <> "" Then
            CType(UTBManagerAgentAlert.Tools("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = gdViewAlerts.ActiveRow.Cells("AlertName").Text & ""
        End If
    End Sub

    ''' <summary>
    ''' Key filter for the numeric boxes. Backspace (8) and digits are always allowed. The decimal
    ''' mark is '.' (46), except under fi-FI, where it is ',' (44). Example: under fi-FI, '.' fails
    ''' both tests, so it beeps and is discarded.
    ''' </summary>
    Private Sub txtValue_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtValue.KeyPress, txtMaxNoAlerts.KeyPress
        Dim sKeyAscii As Short
        sKeyAscii = Asc(e.KeyChar)
        If sKeyAscii <> 8 Then
            If Not (IsNumeric(Chr(sKeyAscii)) Or sKeyAscii = 46) And CultureInfo.CurrentCulture.Name <> "fi-FI" Then
                sKeyAscii = 0
                Beep()
            ElseIf Not (IsNumeric(Chr(sKeyAscii)) Or sKeyAscii = 44) And CultureInfo.CurrentCulture.Name = "fi-FI" Then
                sKeyAscii = 0
                Beep()
            End If
        End If
        ' A rejected key is marked Handled so it never reaches the text box.
        If sKeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' These handlers are wired to their events but perform no action.
    ''' </summary>
    Private Sub OleDbConnection2_InfoMessage(ByVal sender As Object, ByVal e As System.Data.OleDb.OleDbInfoMessageEventArgs) Handles OleDbConnection2.InfoMessage
    End Sub

    Private Sub OleDbDataAdapter1_RowUpdated(ByVal sender As Object, ByVal e As System.Data.OleDb.OleDbRowUpdatedEventArgs) Handles OleDbDataAdapter1.RowUpdated
    End Sub

    Private Sub OleDbConnection1_InfoMessage(ByVal sender As Object, ByVal e As System.Data.OleDb.OleDbInfoMessageEventArgs) Handles OleDbConnection1.InfoMessage

    End Sub

    Private Sub txtValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtValue.TextChanged

    End Sub


End Class
