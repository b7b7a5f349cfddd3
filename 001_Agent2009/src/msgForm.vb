''' <summary>
''' Progress of a download: Text2 says what is done, pbProg and txtProg how far; cmdCancel sets
''' gb_CancelPressed, which the download loop checks.
''' </summary>
Public Class msgForm
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        gb_CancelPressed = True
    End Sub
End Class
