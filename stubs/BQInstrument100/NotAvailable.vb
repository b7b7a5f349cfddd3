' Stand-in support for the maker's forms (BQInstrument100.frmSendMessage,
' BQUserManagment100.frmUserManagment): each is a small window saying its service is not available here.
Namespace BQInstrument100
    Friend Module NotAvailable
        Friend Sub Build(ByVal form As Form, ByVal caption As String, ByVal message As String)
            form.Text = caption
            form.FormBorderStyle = FormBorderStyle.FixedDialog
            form.StartPosition = FormStartPosition.CenterParent
            form.MinimizeBox = False
            form.MaximizeBox = False
            form.ClientSize = New Size(360, 110)
            Dim label As New Label()
            label.Text = message
            label.SetBounds(12, 12, 336, 50)
            Dim ok As New Button()
            ok.Text = "OK"
            ok.DialogResult = DialogResult.OK
            ok.SetBounds(273, 75, 75, 23)
            form.Controls.Add(label)
            form.Controls.Add(ok)
            form.AcceptButton = ok
            form.CancelButton = ok
        End Sub
    End Module
End Namespace
