''' <summary>
''' Edits and saves the agent's outgoing e-mail settings: SMTP server, port, sender address,
''' authentication, SSL, and the delivery method with its pickup directory. On load, each stored
''' value is read back, and a field is filled only when its stored value is non-empty, so unsaved
''' fields keep their designer defaults. Apply validates the form before writing anything, then
''' saves every field. The delivery combo enables the directory controls, and the expand/collapse
''' labels switch the window between two fixed heights.
''' </summary>
Public Class frmEmailSettings

    Private Sub cmdApplyEmailSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdApplyEmailSet.Click
        ' Checked first because a pickup directory is required only for this delivery method.
        ' Apply stops before any value is written, so a rejected form leaves the stored settings
        ' unchanged.
        If cmbDelivery.Text = "Specified Pickup Directory" And txtDirName.Text.Trim = "" Then
            MessageBox.Show("You have Selected Email delivery method as " & cmbDelivery.Text.Trim & ", Please Select the directory by hitting the button next to directory name text box", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            cmdPickDir.Focus()
            Exit Sub
        End If
        ' An empty sender address skips validation and is saved as is.
        If TxtEmailFrom.TextLength > 0 Then
            If TxtEmailFrom.Text.IndexOf(".") = -1 _
                 Or TxtEmailFrom.Text.IndexOf("@") = -1 _
                 Or TxtEmailFrom.Text.IndexOf("@") = 0 _
                 Or TxtEmailFrom.Text.IndexOf(".") = 0 Then
                MessageBox.Show("E-mail address must be valid e-mail address format." & Chr(13) & _
                     "For example 'someone@company.example'", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                TxtEmailFrom.Select(0, TxtEmailFrom.Text.Length)
                TxtEmailFrom.Focus()
                Exit Sub
            End If
        End If

        gp_WritetoReg("SMTPServer", Me.txtSMTPServer.Text)
        gp_WritetoReg("SMTPPort", Me.txtSMTPPort.Text)
        gp_WritetoReg("EmailFrom", Me.TxtEmailFrom.Text)
        gp_WritetoReg("Authenticate", CStr(Me.chkUseSMTPAuth.Checked))
        gp_WritetoReg("UserName", Me.txtUserName.Text)
        ' The password is passed through DoEncrypt here, and the load handler reverses it with
        ' DoDecrypt.
        gp_WritetoReg("UserPassword", DoEncrypt(Me.txtPassword.Text))
        gp_WritetoReg("Authentication", Me.cmbAuthentication.Text)
        gp_WritetoReg("DeliveryMethod", cmbDelivery.Text.Trim)
        ' The pickup directory and UseSSL are written twice, once through gf_SaveRegSetting with
        ' this form's name and once through gp_WritetoReg. Load reads them only through
        ' gf_GetRegSetting.
        gf_SaveRegSetting("AG100", Me.Name, "PickupDirectory", txtDirName.Text.Trim)
        gp_WritetoReg("PickupDirectory", txtDirName.Text.Trim)
        gf_SaveRegSetting("AG100", Me.Name, "UseSSL", CStr(chkUseSSL.Checked))
        gp_WritetoReg("UseSSL", CStr(chkUseSSL.Checked))
        MessageBox.Show("Settings applied successfully!", "Message", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub frmEmailSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim varTemp As String
        varTemp = gf_GetRegSetting("SMTPServer", "")
        If varTemp <> "" Then Me.txtSMTPServer.Text = varTemp
        varTemp = gf_GetRegSetting("EmailFrom", "")
        If varTemp <> "" Then Me.TxtEmailFrom.Text = varTemp
        varTemp = gf_GetRegSetting("SMTPPort", "")
        If varTemp <> "" Then Me.txtSMTPPort.Text = varTemp
        varTemp = gf_GetRegSetting("Authenticate", "")
        ' CBool expects the "True"/"False" text that Apply writes with CStr(Checked).
        If varTemp <> "" Then Me.chkUseSMTPAuth.Checked = CBool(varTemp)
        varTemp = gf_GetRegSetting("UserName", "")
        If varTemp <> "" Then Me.txtUserName.Text = varTemp
        varTemp = gf_GetRegSetting("UserPassword", "")
        If varTemp <> "" Then Me.txtPassword.Text = DoDecrypt(varTemp)
        varTemp = gf_GetRegSetting("Authentication", "")
        If varTemp <> "" Then Me.cmbAuthentication.Text = varTemp
        varTemp = gf_GetRegSetting("DeliveryMethod", "")
        If varTemp <> "" Then
            Me.cmbDelivery.Text = varTemp
            ' The directory controls are enabled here directly rather than relying on the combo's
            ' change handler. The stored directory is restored only when this delivery method is
            ' selected.
            If cmbDelivery.Text.Trim = "Specified Pickup Directory" Then
                txtDirName.Enabled = True
                cmdPickDir.Enabled = True
                varTemp = gf_GetRegSetting("PickupDirectory", "")
                txtDirName.Text = varTemp
            End If
        End If
        varTemp = gf_GetRegSetting("UseSSL", "")
        If varTemp <> "" Then Me.chkUseSSL.Checked = CBool(varTemp)
    End Sub

    Private Sub cmbDelivery_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDelivery.SelectedIndexChanged
        ' Any other delivery method disables the directory box and browse button, but the path
        ' already typed is kept.
        If cmbDelivery.Text <> "Specified Pickup Directory" Then
            txtDirName.Enabled = False
            cmdPickDir.Enabled = False
        Else
            txtDirName.Enabled = True
            cmdPickDir.Enabled = True
        End If
    End Sub

    Private Sub cmdPickDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPickDir.Click
        Dim objfrm As New FolderBrowserDialog
        If objfrm.ShowDialog() = DialogResult.OK Then
            txtDirName.Text = objfrm.SelectedPath
        End If
    End Sub

    Private Sub lblExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExpand.Click
        ' Setting both the minimum and maximum size to the same value locks the window at that
        ' size. Here it is 474 by 492, which shows the expanded section.
        Me.MaximumSize = New System.Drawing.Size(474, 492)
        Me.MinimumSize = New System.Drawing.Size(474, 492)
        lblExpand.Visible = False
        Me.Refresh()
    End Sub

    Private Sub lblCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCollapse.Click
        ' Collapsing locks the height at 215 and shows the expand label again so the section can
        ' be reopened.
        Me.MaximumSize = New System.Drawing.Size(474, 215)
        Me.MinimumSize = New System.Drawing.Size(474, 215)
        lblExpand.Visible = True
        Me.Refresh()
    End Sub
End Class
