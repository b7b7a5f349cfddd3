''' <summary>
''' Tells of a newer version: txtMessage holds the notice (RTF), lblLink opens the address in its Tag.
''' </summary>
Public Class frmUpdate
    Private Sub lblLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLink.LinkClicked
        Try
            If CStr(lblLink.Tag) <> "" Then Process.Start(CStr(lblLink.Tag))
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "Agent Update", True)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
