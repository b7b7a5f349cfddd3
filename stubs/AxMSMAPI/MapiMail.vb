' Stand-in for the mail system behind the MAPI controls (AxMSMAPI): there is no MAPI here, so a
' message is written by System.Net.Mail.SmtpClient into a pickup folder, one .eml file per message.
' The folder is the AGENT_MAPI_PICKUP environment variable (default: <temp>/agent-mapi).
Imports System.Net.Mail

Namespace AxMSMAPI
    Public NotInheritable Class MapiMail
        Private Sub New()
        End Sub

        Public Shared Function PickupFolder() As String
            Dim folder As String = Environment.GetEnvironmentVariable("AGENT_MAPI_PICKUP")
            If String.IsNullOrEmpty(folder) Then folder = IO.Path.Combine(IO.Path.GetTempPath(), "agent-mapi")
            Return folder
        End Function

        ' The sender is the signed-on profile: its user name when that is an address, else <name>@localhost.
        Public Shared Function SenderAddress(ByVal profile As String) As String
            If String.IsNullOrEmpty(profile) Then profile = Environment.UserName
            If profile.Contains("@") Then Return profile
            Return profile.Replace(" ", ".") & "@localhost"
        End Function

        ' Sends one message; toList and ccList are addresses separated by ";" or ",".
        Public Shared Sub Deliver(ByVal sender As String, ByVal toList As String, ByVal ccList As String,
                                  ByVal subject As String, ByVal body As String, ByVal attachmentPath As String)
            Using msg As New MailMessage()
                msg.From = New MailAddress(sender)
                AddAddresses(msg.To, toList)
                AddAddresses(msg.CC, ccList)
                If msg.To.Count = 0 AndAlso msg.CC.Count = 0 Then Throw New InvalidOperationException("No recipients")
                msg.Subject = If(subject, "")
                msg.Body = If(body, "")
                If Not String.IsNullOrEmpty(attachmentPath) Then msg.Attachments.Add(New Attachment(attachmentPath))
                Dim folder As String = PickupFolder()
                IO.Directory.CreateDirectory(folder)
                Dim client As New SmtpClient()
                client.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory
                client.PickupDirectoryLocation = folder
                client.Send(msg)
            End Using
        End Sub

        Private Shared Sub AddAddresses(ByVal target As MailAddressCollection, ByVal list As String)
            If String.IsNullOrEmpty(list) Then Exit Sub
            For Each part As String In list.Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
                Dim address As String = part.Trim()
                If address.StartsWith("SMTP:", StringComparison.OrdinalIgnoreCase) Then address = address.Substring(5)
                If address <> "" Then target.Add(New MailAddress(address))
            Next
        End Sub
    End Class
End Namespace
