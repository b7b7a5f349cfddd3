' Handles the agent form's buttons, tray menu and closing. Refresh reloads data through
' fp_FiltersDate and fp_GetVacSicBill, and save writes only after ff_CheckData passes. A close
' request is cancelled and the form stays in the tray unless fb_OKtoClose or systemShutdown was
' set first, which the tray exit does after waiting for any timer pass to finish.
Option Strict Off
Option Explicit On

Imports ADODB
Imports BQTimeLock100Net.TL
Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

#Region "Buttons"


    Private Sub cmdRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Try
            fp_FiltersDate()
            fp_GetVacSicBill()
        Catch ex As Exception
            ' Connection failures get a "Refresh Error..." caption, and every other exception uses
            ' the product title.
            If ex.Message = "Connection failure" Or ex.Message = "ExecuteReader requires an open and available Connection. The connection's current state is Closed." Then
                gp_ExceptionHandler(ex, False, CStr("Refresh Error..."), True)
            Else
                gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
            End If
        Finally
            ' Runs even after an error, so the cursor is always reset.
            Me.Cursor = Cursors.Default
        End Try


    End Sub
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        If ff_CheckData() = False Then
            Exit Sub
        End If

        fp_UpdateData()

    End Sub

#End Region


    Public Sub mpopexit_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mpopexit.Popup
        ' Raising Click from Popup makes opening this item act as selecting it.
        mpopexit.PerformClick()
    End Sub
    Public Sub mpopexit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mpopexit.Click
        fp_Exit()
        ' A zero gi_EndApp after fp_Exit cancels the exit.
        If gi_EndApp = 0 Then Exit Sub

        fb_OKtoClose = True
        ' Busy-waits until gi_TimerinProgress is cleared elsewhere, so the timer is not stopped
        ' mid-pass.
        While gi_TimerinProgress
            NotifyIcon1.Text = "Please wait ..."
        End While
        tmrTC.Stop()
        ' Tells frmAgent_Closing to allow this close instead of cancelling it.
        systemShutdown = True
        Me.Close()
        If Me.IsDisposed Then
            NotifyIcon1.Visible = False
        End If


    End Sub
    Public Sub mpoprestore_Popup(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mpoprestore.Popup
        mpoprestore.PerformClick()
    End Sub
    Public Sub mpoprestore_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mpoprestore.Click

        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Show()

    End Sub

    Private Sub frmAgent_Closing(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Cancel As Boolean = eventArgs.Cancel

        ' systemShutdown is used once: it is cleared here and becomes fb_OKtoClose.
        If systemShutdown Then
            systemShutdown = False
            fb_OKtoClose = True
        End If
        If fb_OKtoClose Then
            Exit Sub
        End If

        ' If the database did not change, the form is hidden. If it did, the flag is reset and the
        ' form stays visible, but the close is still cancelled.
        If gb_DBChanged = False Then
            Me.Hide()
            If Me.WindowState = FormWindowState.Minimized Then
                chkhide = True
            End If
        Else
            gb_DBChanged = False
        End If

        NotifyIcon1.Text = "BillQuick Agent 2009 -- " & Me.Text
        Cancel = True

        eventArgs.Cancel = Cancel

    End Sub


End Class
