Imports Agent2009

''' <summary>
''' Tests the missing-time-card notice window. CheckCards seeds a manager and an employee with a
''' rule, runs the time card check, and returns the shared message window. The tests then press its
''' e-mail tool under different settings written with gp_WritetoReg: a pickup folder, a local TCP
''' listener that speaks just enough SMTP, and MAPI through an environment variable. run.Mails()
''' lists what reached the pickup folder, and run.Dialogs.Messages shows whether any error was
''' reported.
''' </summary>
Public Class NoticeTests
    ' Lists E1's missing card (manager MGR) and returns the message window.
    Private Shared Function CheckCards(ByVal run As ProgramRun, ByVal email As String) As frmAgentMsg
        run.AddEmployee("MGR", "boss@example.com")
        run.AddEmployee("E1", email, "MGR")
        run.AddRule("E1", 1, 0, 8)
        ProgramRun.ClickTool(run.TimeCardWindow(), "kTCNotify")
        ' The check tool opens the window itself, so the window is taken from DefInstance rather
        ' than from a return value.
        Return frmAgentMsg.DefInstance
    End Function

    ' Job 8: the window's e-mail tool mails the selected employee by SMTP; ticking the row's CC box
    ' copies the manager.
    <Fact>
    Public Sub EmailToolMailsSelectedEmployee()
        Using run As New ProgramRun()
            run.MailIntoPickup()
            Dim msg As frmAgentMsg = CheckCards(run, "e1@example.com")
            ' Ticking CC on the only row is what makes the manager's address appear as Cc.
            msg.DailymsgGrid.Rows(0).Cells("CC").Value = True
            ProgramRun.ClickTool(msg, "kEmail")
            Dim mails() As String = run.Mails()
            Assert.Single(mails)
            Dim text As String = File.ReadAllText(mails(0))
            Assert.Contains("To: e1@example.com", text)
            Assert.Contains("Cc: boss@example.com", text)
            Assert.Contains("Missing for", text)
            Assert.Equal("Email notification sent successfully", msg.lblstsBar.Text)
        End Using
    End Sub

    ' With no SSL choice stored yet, the notice is still sent, without SSL.
    <Fact>
    Public Sub EmailToolMailsWhenNoSslChoiceIsStored()
        Using run As New ProgramRun()
            run.MailIntoPickup()
            ' An empty UseSSL value stands for no stored choice.
            gp_WritetoReg("UseSSL", "")
            ProgramRun.ClickTool(CheckCards(run, "e1@example.com"), "kEmail")
            Assert.Single(run.Mails())
        End Using
    End Sub

    ' Job 8: by network SMTP the notice goes to the server and port of the SMTP settings.
    <Fact>
    Public Sub EmailToolUsesSmtpServerAndPort()
        Using run As New ProgramRun()
            ' Port 0 lets the system pick a free port, which is read back for the SMTPPort setting
            ' below.
            Dim server As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            server.Start()
            Dim received As String = ""
            ' The thread is a background thread so it cannot keep the test process alive if no
            ' client ever connects.
            Dim talk As New Threading.Thread(
                Sub()
                    ' Any exception, for example from the listener being stopped while it waits,
                    ' is swallowed so the thread ends quietly.
                    Try
                    ' The minimal dialogue works like this: a 220 greeting, then 250 for each
                    ' command. DATA gets 354, and the message lines are read up to a lone ".".
                    ' QUIT ends the loop with 221.
                    Using c = server.AcceptTcpClient(), r As New StreamReader(c.GetStream()), w As New StreamWriter(c.GetStream()) With {.AutoFlush = True, .NewLine = vbCrLf}
                        w.WriteLine("220 ready")
                        Dim line As String = r.ReadLine()
                        While line IsNot Nothing AndAlso Not line.StartsWith("QUIT")
                            ' Every client line is collected so the RCPT TO command can be
                            ' asserted afterwards.
                            received &= line & vbLf
                            If line = "DATA" Then
                                w.WriteLine("354 go")
                                Do
                                    line = r.ReadLine()
                                    received &= line & vbLf
                                Loop Until line = "."
                            End If
                            w.WriteLine("250 ok")
                            line = r.ReadLine()
                        End While
                        w.WriteLine("221 bye")
                    End Using
                    Catch ex As Exception
                    End Try
                End Sub) With {.IsBackground = True}
            talk.Start()
            For Each kv As String() In {New String() {"EmailFrom", "agent@example.com"}, New String() {"Authenticate", "True"}, New String() {"SMTPServer", "127.0.0.1"},
                                       New String() {"SMTPPort", CStr(CType(server.LocalEndpoint, Net.IPEndPoint).Port)}, New String() {"DeliveryMethod", "Network"}, New String() {"UseSSL", "False"}}
                gp_WritetoReg(kv(0), kv(1))
            Next
            ProgramRun.ClickTool(CheckCards(run, "e1@example.com"), "kEmail")
            ' The join waits at most five seconds, so a mail that never arrives fails the assert
            ' instead of hanging the test.
            talk.Join(5000)
            server.Stop()
            Assert.Contains("RCPT TO:<e1@example.com>", received)
            Assert.Empty(run.Dialogs.Messages)
        End Using
    End Sub

    ' Job 8: with automatic sending and CC manager on, each check mails at once, until the day's
    ' number of sends (MAXTCEMAILS) is used up.
    <Fact>
    Public Sub AutomaticNoticesStopAtDailyLimit()
        Using run As New ProgramRun()
            run.MailIntoPickup()
            gp_WritetoReg("CCManager", "1")
            ' A limit of one means the first automatic send uses up the day's allowance.
            gp_WritetoReg("MAXTCEMAILS", "1")
            ' No e-mail tool is pressed here: the check itself already sent the notice, with the
            ' manager copied.
            Dim msg As frmAgentMsg = CheckCards(run, "e1@example.com")
            Dim mails() As String = run.Mails()
            Assert.Single(mails)
            Assert.Contains("Cc: boss@example.com", File.ReadAllText(mails(0)))
            ' The second check finds the limit reached, so the mail count stays at one and the
            ' status bar says why.
            ProgramRun.ClickTool(frmAgent.DefInstance, "kTCNotify")
            Assert.Single(run.Mails())
            Assert.Equal("Maximum email limit/day reached", msg.lblstsBar.Text)
        End Using
    End Sub

    ' Job 8: by MAPI the notice goes through the MAPI stand-in's pickup folder.
    <Fact>
    Public Sub EmailToolSendsByMapi()
        Using run As New ProgramRun()
            gp_WritetoReg("EmailUsing", "MAPI")
            ' The variable points MAPI delivery at run.Pickup so run.Mails() can find the message.
            ' It is cleared in Finally so later tests do not inherit it.
            Environment.SetEnvironmentVariable("AGENT_MAPI_PICKUP", run.Pickup)
            Try
                ProgramRun.ClickTool(CheckCards(run, "e1@example.com"), "kEmail")
            Finally
                Environment.SetEnvironmentVariable("AGENT_MAPI_PICKUP", Nothing)
            End Try
            Dim mails() As String = run.Mails()
            Assert.Single(mails)
            Assert.Contains("e1@example.com", File.ReadAllText(mails(0)))
        End Using
    End Sub

    ' An employee without an e-mail address: the address asked for is used; a malformed one is
    ' refused and nothing is sent.
    <Fact>
    Public Sub EmployeeWithoutAddressIsAskedForOne()
        Using run As New ProgramRun()
            run.MailIntoPickup()
            ' The employee has an empty address, so the e-mail tool has to prompt for one.
            Dim msg As frmAgentMsg = CheckCards(run, "")
            ' The first address is malformed and refused with a message. The second is accepted,
            ' so exactly one mail is expected.
            For Each typed As String In {"not-an-address", "typed@example.com"}
                ' The prompt is recognised as a modal form of exactly type Form. Its first TextBox
                ' gets the address and its AcceptButton is pressed.
                Using New FormAnswer(Function(f) f.Modal AndAlso f.GetType() Is GetType(Form),
                                     Sub(f)
                                         f.Controls.OfType(Of TextBox)().First().Text = typed
                                         f.AcceptButton.PerformClick()
                                     End Sub)
                    ProgramRun.ClickTool(msg, "kEmail")
                End Using
            Next
            Assert.Contains(run.Dialogs.Messages, Function(m) m.StartsWith("E-mail address must be valid"))
            Dim mails() As String = run.Mails()
            Assert.Single(mails)
            Assert.Contains("To: typed@example.com", File.ReadAllText(mails(0)))
        End Using
    End Sub

    ' The window's other tools: select none / all, search, auto-fit, print preview, close.
    <Fact>
    Public Sub WindowToolsSelectSearchFitPreviewAndClose()
        Using run As New ProgramRun()
            run.AddEmployee("E2", "e2@example.com")
            run.AddRule("E2", 1, 0, 8)
            ' E2 was added with its own rule, so the window lists two rows, which Select All
            ' should both select.
            Dim msg As frmAgentMsg = CheckCards(run, "e1@example.com")
            Dim grid = msg.DailymsgGrid
            ProgramRun.ClickTool(msg, "kSelNone")
            Assert.Equal(0, grid.Selected.Rows.Count)
            ProgramRun.ClickTool(msg, "kSelectAll")
            Assert.Equal(2, grid.Selected.Rows.Count)
            ' The search text goes into the toolbar's text box, and kGo is expected to make E2's
            ' row the active one.
            CType(msg.TB.Tools("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = "E2"
            ProgramRun.ClickTool(msg, "kGo")
            Assert.Equal("E2", grid.ActiveRow.Cells("EmployeeID").Text)
            ' The fit style is remembered so the assert can show that Autofit changed it.
            Dim fit = grid.DisplayLayout.AutoFitStyle
            ProgramRun.ClickTool(msg, "kAutofit")
            Assert.NotEqual(fit, grid.DisplayLayout.AutoFitStyle)
            ' The print preview is recognised as a modal form containing a FlowLayoutPanel, and it
            ' is closed at once. Shown tells whether it appeared.
            Using preview As New FormAnswer(Function(f) f.Modal AndAlso f.Controls.OfType(Of FlowLayoutPanel)().Any(), Sub(f) f.Close())
                ProgramRun.ClickTool(msg, "kPrint")
                Assert.True(preview.Shown)
            End Using
            ' Help is only expected to run without raising a message box, as the final assert
            ' checks.
            ProgramRun.ClickTool(msg, "kHelp")
            ProgramRun.ClickTool(msg, "kClose")
            Assert.False(msg.Visible)
            Assert.Empty(run.Dialogs.Messages)
        End Using
    End Sub
End Class
