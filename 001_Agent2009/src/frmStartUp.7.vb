' Handles the startup form's control events: it checks the daily hour boxes, picks an auto-update
' folder and an Agent .mdb database, opens the SMTP settings dialog and records the email
' transport choice. Chosen values go out to shared storage rather than staying on the form. The
' update folder and email mode are written to the registry, and the database path is copied into
' gs_AgentDir. None of the handlers depends on another having run first.
#Region "Imports"
Imports System.windows.Forms
#End Region

Partial Public Class FrmStartUp
    Inherits System.Windows.Forms.Form

#Region " Constants Declaration Section "

#End Region

#Region " Class level Variable declaration Section"
#End Region

#Region " Form Events "
    ''' <summary>
    ''' Shared by the seven weekday boxes and the daily grace box. An empty box becomes 0, a value
    ''' above 24 (e.g. "30") shows a warning and becomes 24, and text that Double.Parse rejects
    ''' (e.g. "abc") falls into the catch and becomes 0.
    ''' </summary>
    Private Sub txtSunHrs_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDailyGrace.Leave, txtSatHrs.Leave, txtFriHrs.Leave, txtThuHrs.Leave, txtWedHrs.Leave, txtTueHrs.Leave, txtMonHrs.Leave, txtSunHrs.Leave

        Dim txtBox As TextBox = CType(sender, TextBox)

        If txtBox.Text = "" Then txtBox.Text = 0
        Try
            If Double.Parse(txtBox.Text) > 24 Then
                MessageBox.Show("Daily Hours cannot exceed 24!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtBox.Text = 24
            End If
        Catch ex As Exception
            txtBox.Text = 0
        End Try
    End Sub

    ''' <summary>
    ''' Selects the whole entry when a weekday box gets focus, so typing replaces the old value; the
    ''' daily grace box is not wired here.
    ''' </summary>
    Private Sub txtSunHrs_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSatHrs.Enter, txtFriHrs.Enter, txtThuHrs.Enter, txtWedHrs.Enter, txtTueHrs.Enter, txtMonHrs.Enter, txtSunHrs.Enter
        Dim txtBox As TextBox = CType(sender, TextBox)

        txtBox.SelectionStart = 0
        txtBox.SelectionLength = _
                                txtBox.Text.Length
    End Sub

    ''' <summary>
    ''' Cancelling the dialog leaves both the text box and the registry value unchanged; any
    ''' exception is ignored.
    ''' </summary>
    Private Sub cmdAutoUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAutoUpdate.Click
        Try
            Using dlgFolder As New FolderBrowserDialog
            With dlgFolder
                If .ShowDialog() = DialogResult.OK Then
                    txtAutoUpdatefolder.Text = .SelectedPath
                    ' The trimmed path is stored under AG100, GENERAL, UPDATE_FOLDER.
                    gf_SaveRegSetting("AG100", "GENERAL", "UPDATE_FOLDER", txtAutoUpdatefolder.Text.Trim)
                End If
            End With
            End Using
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub cmdSMTPSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSMTPSettings.Click
        Dim frmSMTPSetting As frmEmailSettings
        frmSMTPSetting = New frmEmailSettings()
        ' The Finally block closes and disposes the modal dialog even if ShowDialog throws.
        Try
            frmSMTPSetting.ShowDialog()
        Catch ex As Exception

        Finally
            frmSMTPSetting.Close()
            frmSMTPSetting.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Writes only while the option is checked, so clicking an already checked option just rewrites
    ''' the same value.
    ''' </summary>
    Private Sub optUseSMTP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUseSMTP.Click

        If optUseSMTP.Checked = True Then
            gp_WritetoReg("EmailUsing", "SMTP")
        End If
    End Sub

    Private Sub optUseMAPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optUseMAPI.Click
        If optUseMAPI.Checked = True Then
            gp_WritetoReg("EmailUsing", "MAPI")
        End If
    End Sub

    ''' <summary>
    ''' The user ID and password boxes stay disabled while Windows authentication is checked.
    ''' </summary>
    Private Sub chkUseWinAuth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseWinAuth.CheckedChanged
        If chkUseWinAuth.Checked = True Then
            txtUserID.Enabled = False
            txtpassword.Enabled = False
        Else
            txtUserID.Enabled = True
            txtpassword.Enabled = True
        End If
    End Sub

#End Region

#Region " Methods"

#End Region

#Region " ControlEvents, Function"

    ''' <summary>
    ''' Marking Left and Right arrow presses as handled keeps them from being processed further by
    ''' the tab control.
    ''' </summary>
    Private Sub UltraTabControl1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles UltraTabControl1.KeyDown
        If e.KeyCode = Keys.Right Or e.KeyCode = Keys.Left Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Picking a database also enables the Next button, even if the dialog is cancelled.
    ''' </summary>
    Private Sub AgentBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgentBrowseButton.Click

        Try
            If btnNext.Enabled = False Then btnNext.Enabled = True


            ' Code to select the Agent database
            Dim strPreviousAgentPath As String = txtAgentDb.Text.Trim
            Dim openDialog As New openFileDialog
            Dim strAgentDB As String
            openDialog.Filter = "Agent Files(*.mdb)|*.mdb"
            openDialog.Title = "Open Agent database"
            openDialog.InitialDirectory = Application.StartupPath
            openDialog.DefaultExt = ".mdb"
            openDialog.ShowDialog()
            ' On Cancel, FileName is empty, so the previous path from before the dialog is put
            ' back.
            strAgentDB = openDialog.FileName
            If strAgentDB.Trim.Length = 0 Then
                txtAgentDb.Text = strPreviousAgentPath
            Else
                txtAgentDb.Text = strAgentDB
            End If
            openDialog.Dispose()
            If txtAgentDb.Text.Trim.Length = 0 Then
                txtAgentDb.Text = strPreviousAgentPath
            End If
            ' The resulting path, old or new, is published to the global gs_AgentDir.
            gs_AgentDir = txtAgentDb.Text
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try

    End Sub

    Private Sub cmbDatabaseName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDatabaseName.SelectedIndexChanged

    End Sub

    Private Sub txtWeeklyGrace_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWeeklyGrace.TextChanged

    End Sub

#End Region

End Class
