' Checks the maximum e-mail limit box when focus leaves it and saves the value to the registry
' under MAXTCEMAILS.
Imports Microsoft.Win32.Registry
Imports System.ServiceProcess
Imports BQInstrument100.modTimeLock
Imports System.Security.Permissions
#Region "frmAgent"
Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    Private Sub txtTCMaxEmail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTCMaxEmail.Leave

        ' A blank box is refilled with 100, which the numeric check below then writes, so the
        ' stored limit is not left empty.
        If txtTCMaxEmail.Text.Trim = "" Then
            'In case a user deletes data: Write a default value to the reg here assuming person has left the box blank, 
            txtTCMaxEmail.Text = 100
        Else
            If IsNumeric(txtTCMaxEmail.Text.Trim) Then
                gp_WritetoReg("MAXTCEMAILS", txtTCMaxEmail.Text)
            Else
                ' Non-numeric input such as "ten" is rejected: the box is cleared and refocused,
                ' and the sub exits before any registry write.
                MessageBox.Show("Please enter a valid number in the maximum email limit field.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtTCMaxEmail.Text = ""
                txtTCMaxEmail.Focus()
                Exit Sub
            End If

        End If
        If IsNumeric(txtTCMaxEmail.Text.Trim) Then
            gp_WritetoReg("MAXTCEMAILS", txtTCMaxEmail.Text.Trim)
        Else
            gp_WritetoReg("MAXTCEMAILS", "5")
        End If
    End Sub

    Private Sub chkService_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkService.CheckedChanged


    End Sub

End Class
#End Region
