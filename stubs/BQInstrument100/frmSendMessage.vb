' Stand-in for the maker's error-report form (BQInstrument100.frmSendMessage): there is no report
' server here, so nothing is sent; shown, the form says so.
Namespace BQInstrument100
    Public Class frmSendMessage
        Inherits Form

        Private m_ServerAddress As String = ""

        Public Sub New()
            NotAvailable.Build(Me, "Send Message", "Sending error reports is not available here.")
        End Sub

        Public WriteOnly Property SetBRINOMEXServerAddress As String
            Set(ByVal value As String)
                m_ServerAddress = value
            End Set
        End Property

        ' The report would go to the server address; no server is reachable here, so it is dropped.
        Public Sub SendErrorsToBRINOMEX(ByVal userName As String, ByVal userEmail As String, ByVal source As String,
                                        ByVal productCode As String, ByVal ex As Exception)
        End Sub
    End Class
End Namespace
