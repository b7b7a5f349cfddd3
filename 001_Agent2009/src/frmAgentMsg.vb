''' <summary>
''' Shows employees' time card status in two Infragistics grids, Daily and Weekly, on separate tabs,
''' and lets the user select rows, search, print, and email reminders to the selected employees. Two
''' shared flags declared outside this class, DailyView and WeeklyView, record which grid is
''' current. The tab-change handler sets them, and almost every other handler reads them to decide
''' which grid to act on. Sending flows from fp_EmailClick, which gathers addresses, bodies and CC
''' entries into parallel arrays, to either the MAPI sender or the SMTP sender, and enforces a
''' per-day quota kept in stored settings. Load and Closed restore and save the window bounds, the
''' autofit state and the message body, and DefInstance hands out a single lazily created form.
''' </summary>
Public Class frmAgentMsg
    'Notification Form Class

    Private Shared m_vb6FormDefInstance As frmAgentMsg
    Private Shared m_InitializingDefInstance As Boolean
    ''' <summary>
    ''' Returns the shared form, building a new one when none exists or the previous one has been
    ''' disposed, so callers never receive a closed form. The setter replaces the stored instance
    ''' without any check.
    ''' </summary>
    Public Shared Property DefInstance() As frmAgentMsg
        Get
            ' A closed form is disposed, so the IsDisposed test is what lets the form be shown
            ' again after the user closes it.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag is True only while the constructor call below runs.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmAgentMsg()
                m_InitializingDefInstance = False
            End If
            ' Assigning to the property name sets the Get result, in the VB style.
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As frmAgentMsg)
            m_vb6FormDefInstance = value
        End Set
    End Property

    ''' <summary>
    ''' InitializeComponent creates the grids, the toolbar TB, the tab control and the message box,
    ''' so it must run before any other member touches them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Applies the kAutoFit toolbar button's state to both grids at once, so the Daily and Weekly
    ''' tabs always share one layout. When checked, every column is resized to fill the width using
    ''' row layout. When unchecked, only the last column stretches.
    ''' </summary>
    Private Sub fp_AutoFit()

        Dim b_AutoFitColumns As Boolean

        'AutoFit Grid Columns
        b_AutoFitColumns = CType(TB.Tools("kAutoFit"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked

        If b_AutoFitColumns = True Then
            DailymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            DailymsgGrid.DisplayLayout.Bands(0).UseRowLayout = True
            WeeklymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            WeeklymsgGrid.DisplayLayout.Bands(0).UseRowLayout = True
        Else
            DailymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            DailymsgGrid.DisplayLayout.Bands(0).UseRowLayout = False
            WeeklymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            WeeklymsgGrid.DisplayLayout.Bands(0).UseRowLayout = False
        End If
    End Sub

    ''' <summary>
    ''' Selects every row of the current grid. Daily wins when both flags are True. BeginUpdate and
    ''' EndUpdate wrap the loop so the grid repaints once rather than once per row.
    ''' </summary>
    Private Sub fp_SelectAllClick()
        Dim sIndex As Short
        Try
            ' The Finally block below puts the default cursor back even when the exception handler
            ' has run.
            Cursor.Current = Cursors.WaitCursor
            If DailyView = True Then
                DailymsgGrid.BeginUpdate()
                For sIndex = 0 To DailymsgGrid.Rows.Count - 1
                    DailymsgGrid.Rows.Item(sIndex).Selected = True
                Next
                DailymsgGrid.EndUpdate()
            ElseIf WeeklyView Then
                WeeklymsgGrid.BeginUpdate()
                For sIndex = 0 To WeeklymsgGrid.Rows.Count - 1
                    WeeklymsgGrid.Rows.Item(sIndex).Selected = True
                Next
                WeeklymsgGrid.EndUpdate()
            End If
        Catch ex As Exception
            ' Errors are reported through the shared handler and not rethrown, so the toolbar
            ' click that called this keeps running.
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' The mirror of fp_SelectAllClick: it clears the selection on every row of the current grid,
    ''' with the same precedence and repaint suppression.
    ''' </summary>
    Private Sub fp_DeSelectClick()
        Dim sIndex As Short
        Try
            Cursor.Current = Cursors.WaitCursor
            If DailyView = True Then
                DailymsgGrid.BeginUpdate()
                For sIndex = 0 To DailymsgGrid.Rows.Count - 1
                    DailymsgGrid.Rows.Item(sIndex).Selected = False
                Next
                DailymsgGrid.EndUpdate()
            ElseIf WeeklyView Then
                WeeklymsgGrid.BeginUpdate()
                For sIndex = 0 To WeeklymsgGrid.Rows.Count - 1
                    WeeklymsgGrid.Rows.Item(sIndex).Selected = False
                Next
                WeeklymsgGrid.EndUpdate()
            End If
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Emails the reminder to each selected row. When both grids have selections, Daily is
    ''' processed first and Weekly second, and the transport is chosen per pass. Unless forceEmail
    ''' is True, a daily quota applies: LASTTCEMAILDATE holds the day the counter was last reset,
    ''' NOOFTCEMAILSSENT the number of batches sent that day, and MAXTCEMAILS the limit, which
    ''' defaults to 5.
    ''' </summary>
    Public Sub fp_EmailClick(Optional ByVal forceEmail As Boolean = False)
        'Notification Email Option
        Dim iEmailSuccess As Short
        Dim sIndex As Short
        ' This is the count of packed, filled slots in the four arrays, and it is passed to the
        ' senders as recCount. Only rows that end up with a usable address advance it.
        Dim sEmailCounter As Short
        Dim sEnum As Short
        Dim tUser As String
        Dim Recipient() As String
        Dim msgSentTo() As String
        Dim EmployeeBody() As String
        Dim cc() As String 'for cc
        ' The values read from settings are strings and are converted implicitly when assigned to
        ' these Integers.
        Dim maxEmails, nofEmailsSent, noOfEmailsAllowed As Integer
        Dim lastTCEmailSentTo As String

        Try
            sEmailCounter = 0
            ' When a date is stored, it is in the form gf_GetDecimalDate produces, which is also
            ' what the comparison below builds for today.
            lastTCEmailSentTo = gf_GetRegSetting(("LASTTCEMAILDATE"), "")
            If forceEmail = True Then
                'nothing
            Else

                ' On first use nothing is stored, so yesterday's date is substituted. The
                ' comparison below then fails and forces a reset.
                If lastTCEmailSentTo = "" Then
                    lastTCEmailSentTo = DateAdd(DateInterval.Day, -1, Now)
                    lastTCEmailSentTo = gf_GetDecimalDate(lastTCEmailSentTo)
                End If


                ' The counter is reset whenever the stored day differs from today, which makes the
                ' quota per calendar day. For example, a count of 5 left from yesterday becomes 0
                ' today, and with MAXTCEMAILS at 5 that allows 5 batches.
                If lastTCEmailSentTo <> gf_GetDecimalDate(Now.Date) Then
                    gp_WritetoReg(("LASTTCEMAILDATE"), gf_GetDecimalDate(Now.Date))
                    gp_WritetoReg("NOOFTCEMAILSSENT", "0")
                End If

                maxEmails = gf_GetRegSetting("MAXTCEMAILS", "5")
                nofEmailsSent = gf_GetRegSetting("NOOFTCEMAILSSENT", "0")
                ' Worked example for the allowance computed below: MAXTCEMAILS "5" and
                ' NOOFTCEMAILSSENT "3" give 5 - 3 = 2 batches left. "5" and "5" give 0, which
                ' stops at the limit check.
                If Not IsNumeric(maxEmails) And Not IsNumeric(nofEmailsSent) Then
                    maxEmails = 100
                End If
                If Not IsNumeric(nofEmailsSent) Then
                    nofEmailsSent = 0
                End If
                noOfEmailsAllowed = maxEmails - nofEmailsSent
            End If
10:         If forceEmail = True Then
                ' A forced send always gets an allowance of 1, so the limit check below can never
                ' block it.
                noOfEmailsAllowed = 1

            End If
            ' Returning here sends nothing and leaves the counter unchanged.
            If noOfEmailsAllowed < 1 Then
                lblstsBar.Text = "Maximum email limit/day reached"
                Exit Sub
            End If
            ' When both grids have selections, both flags are set so the Do loop below handles
            ' Daily on its first pass and Weekly on its second. sEnum ends up holding the Weekly
            ' count, which is only used for the nothing-selected test.
            If DailymsgGrid.Selected.Rows.Count > 0 And WeeklymsgGrid.Selected.Rows.Count > 0 Then
                sEnum = DailymsgGrid.Selected.Rows.Count
                If sEnum <> 0 Then
                    UltraTabControl1.Tabs("Daily").Selected = True
                    sEnum = WeeklymsgGrid.Selected.Rows.Count
                End If
                ' Selecting the Daily tab above can fire SelectedTabChanged, which clears
                ' WeeklyView. Setting both flags after that selection is what keeps the Weekly
                ' pass alive.
                DailyView = True
                WeeklyView = True
            ElseIf DailyView = True Then
                sEnum = DailymsgGrid.Selected.Rows.Count
                WeeklyView = False
            ElseIf WeeklyView = True Then
                sEnum = WeeklymsgGrid.Selected.Rows.Count
                DailyView = False
            End If
            ' Returning here happens before any send and before the quota counter is touched.
            If sEnum = 0 Then
                MessageBox.Show("Nothing is selected.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Each pass clears the flag of the view it handles at the start of its branch, so the
            ' loop ends after at most two passes: Daily, then Weekly.
            Do While DailyView = True Or WeeklyView = True
                If DailyView = True Then
                    ' The arrays are sized from the grid being processed in this pass.
                    sEnum = DailymsgGrid.Selected.Rows.Count
                ElseIf WeeklyView = True Then
                    sEnum = WeeklymsgGrid.Selected.Rows.Count
                    ' Only a non-forced run switches the visible tab to Weekly. The tab handler
                    ' then sets WeeklyView True and DailyView False, which matches the state this
                    ' branch is already in.
                    If forceEmail <> True Then
                        UltraTabControl1.Tabs("Weekly").Selected = True
                    End If

                End If
                ' ReDim with sEnum gives indexes 0 to sEnum, one slot more than the number of
                ' selected rows. The senders only read the first sEmailCounter entries.
                ReDim Recipient(sEnum)      'email addresses
                ReDim msgSentTo(sEnum)      'list of users
                ReDim EmployeeBody(sEnum)   'custom messages
                ReDim cc(sEnum)
                Dim usersMessage As String
                ' A blank message box falls back to the default template. The template ends with
                ' "STATUS OF YOUR TIME CARD: " so that each row's Status text, appended below,
                ' completes the line.
                If MessageTextBox.Text.Trim.Length = 0 Then
                    usersMessage = "Hello:" & vbNewLine & vbNewLine
                    usersMessage = usersMessage & "This email is sent to you by BillQuick Agent Time Card Monitoring. Your time card is past due. Please complete it as soon as possible." & vbNewLine & vbNewLine
                    usersMessage = usersMessage & "Thank You." & vbNewLine
                    usersMessage = usersMessage & "-----------------------------------------------------------------" & vbNewLine
                    usersMessage = usersMessage & "STATUS OF YOUR TIME CARD: "
                Else
                    usersMessage = MessageTextBox.Text
                End If
                If DailyView = True Then
                    ' The flag is cleared before the rows are processed so the Do loop cannot
                    ' repeat this pass.
                    DailyView = False

                    ' A row with an EmpEmail value uses it directly. A row without one prompts the
                    ' user for an address, and the row is skipped if none is given.
                    For sIndex = 0 To DailymsgGrid.Selected.Rows.Count - 1
                        If Trim(DailymsgGrid.Selected.Rows.Item(sIndex).Cells("EmpEmail").Text) <> "" Then
                            Recipient(sEmailCounter) = DailymsgGrid.Selected.Rows.Item(sIndex).Cells("EmpEmail").Text
                            EmployeeBody(sEmailCounter) = usersMessage & DailymsgGrid.Selected.Rows.Item(sIndex).Cells("Status").Text
                            msgSentTo(sEmailCounter) = Recipient(sEmailCounter)
                            ' The manager is copied only when MgrEmail is not blank and the row's
                            ' CC cell is not False. CC is the one column left editable, in
                            ' msgGrid_InitializeLayout, so the user can toggle this per row.
                            If Trim(DailymsgGrid.Selected.Rows.Item(sIndex).Cells("MgrEmail").Text) <> "" And (DailymsgGrid.Selected.Rows.Item(sIndex).Cells("CC").Value <> False) Then
                                cc(sEmailCounter) = DailymsgGrid.Selected.Rows.Item(sIndex).Cells("MgrEmail").Text
                            Else
                                cc(sEmailCounter) = ""
                            End If
                            sEmailCounter = sEmailCounter + 1
                        Else
                            ' The body is written into the current slot before the address is
                            ' known. If the prompt yields no address, the counter does not advance
                            ' and the next row overwrites this slot.
                            tUser = DailymsgGrid.Selected.Rows.Item(sIndex).Cells("EmployeeID").Text
                            EmployeeBody(sEmailCounter) = usersMessage & DailymsgGrid.Selected.Rows.Item(sIndex).Cells("Status").Text
                            Dim str As String = InputBox("Please enter the Email address of the " & gs_Employee_CusLabels(0) & " " & tUser & "." & vbNewLine & _
                                            "To avoid this message in future, please enter the email address for " & tUser & " in BillQuick's " & gs_Employee_CusLabels(0) & " Screen.", "BillQuick Agent")
                            str = Trim(str)
                            If str.Length > 0 Then
                                ' The only format check is that both "." and "@" appear. For
                                ' example, "user@host" has no "." and is rejected with a message,
                                ' then treated as blank so the row is skipped.
                                If (str.IndexOf(".") = -1) Or (str.IndexOf("@") = -1) Then
                                    MessageBox.Show("E-mail address must be valid e-mail address format." & vbCr & "For example 'someone@brinomex.com'", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    str = ""
                                End If
                            End If
                            Recipient(sEmailCounter) = str
                            ' A CC is recorded only when a recipient address was actually obtained
                            ' for the row.
                            If (Trim(DailymsgGrid.Selected.Rows.Item(sIndex).Cells("MgrEmail").Text) <> "" And str <> "") And (DailymsgGrid.Selected.Rows.Item(sIndex).Cells("CC").Value <> False) Then
                                cc(sEmailCounter) = DailymsgGrid.Selected.Rows.Item(sIndex).Cells("MgrEmail").Text
                            Else
                                cc(sEmailCounter) = ""
                            End If
                            ' A cancelled InputBox returns an empty string, which lands here as
                            ' blank and leaves the row out of the batch.
                            If Recipient(sEmailCounter).Trim.Length > 0 Then
                                msgSentTo(sEmailCounter) = Recipient(sEmailCounter)
                                sEmailCounter = sEmailCounter + 1
                            End If
                        End If
                    Next
                ElseIf WeeklyView = True Then
                    ' The counter restarts at 0 for the Weekly pass because the Daily batch was
                    ' already sent at the end of the previous pass. The Daily branch needs no
                    ' reset because it always runs first, after the counter was set to 0 at the
                    ' top.
                    WeeklyView = False
                    sEmailCounter = 0
                    For sIndex = 0 To WeeklymsgGrid.Selected.Rows.Count - 1
                        If Trim(WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("EmpEmail").Text) <> "" Then
                            Recipient(sEmailCounter) = WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("EmpEmail").Text
                            EmployeeBody(sEmailCounter) = usersMessage & WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("Status").Text
                            msgSentTo(sEmailCounter) = Recipient(sEmailCounter)
                            If Trim(WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("MgrEmail").Text) <> "" And (WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("CC").Value <> False) Then
                                cc(sEmailCounter) = WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("MgrEmail").Text
                            Else
                                cc(sEmailCounter) = ""
                            End If
                            sEmailCounter = sEmailCounter + 1
                        Else
                            tUser = WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("EmployeeID").Text
                            EmployeeBody(sEmailCounter) = usersMessage & WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("Status").Text
                            Dim str As String = InputBox("Please enter the Email address of the " & gs_Employee_CusLabels(0) & " " & tUser & "." & vbNewLine & _
                                            "To avoid this message in future, please enter the email address for " & tUser & " in BillQuick's " & gs_Employee_CusLabels(0) & " Screen.", "BillQuick Agent")
                            str = Trim(str)
                            If str.Length > 0 Then
                                If (str.IndexOf(".") = -1) Or (str.IndexOf("@") = -1) Then
                                    MessageBox.Show("E-mail address must be valid e-mail address format." & vbCr & "For example 'someone@brinomex.com'", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    str = ""
                                End If
                            End If
                            Recipient(sEmailCounter) = str
                            If (Trim(WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("MgrEmail").Text) <> "" And str <> "") And (WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("CC").Value <> False) Then
                                cc(sEmailCounter) = WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("MgrEmail").Text
                            Else
                                cc(sEmailCounter) = ""
                            End If
                            If Recipient(sEmailCounter).Trim.Length > 0 Then
                                msgSentTo(sEmailCounter) = Recipient(sEmailCounter)
                                sEmailCounter = sEmailCounter + 1
                            End If
                        End If

                    Next
                End If
                ' gs_EmailUsing equal to "MAPI" selects MAPI, and any other value selects SMTP.
                ' Both senders return 1 for success and 0 otherwise, and both take sEmailCounter
                ' as the number of slots to send.
                If gs_EmailUsing = "MAPI" Then
                    iEmailSuccess = sendBRINOMEXMessages("", "", Recipient, msgSentTo, sEmailCounter, "Reminder - Your BillQuick Time Card", EmployeeBody, cc)
                Else
                    iEmailSuccess = sendBRINOMEXMessagesViaSMTP(Recipient, msgSentTo, sEmailCounter, "Reminder - Your BillQuick Time Card", EmployeeBody, cc)
                End If
                ' The success text appears only when at least one address went into the batch.
                If iEmailSuccess = 1 Then
                    If sEmailCounter > 0 Then
                        lblstsBar.Text = "Email notification sent successfully"
                    End If
                End If
            Loop
            ' Both flags are False after the loop. They are rebuilt from the visible tab so the
            ' search, select and print handlers keep working.
            If UltraTabControl1.Tabs("Weekly").Selected = True Then
                WeeklyView = True
            Else
                DailyView = True
            End If
            ' A forced send returns here, before the counter increment, so it never uses up the
            ' daily quota. The reset of forceEmail only changes the local ByVal copy.
            If forceEmail = True Then
                forceEmail = False
                Exit Sub
            End If
            ' The counter grows by one per call, not per message. A click that emails 10 employees
            ' counts as 1 against MAXTCEMAILS.
            nofEmailsSent = nofEmailsSent + 1
            gp_WritetoReg(("NOOFTCEMAILSSENT"), nofEmailsSent)
        Catch ex As Exception
            ' When an exception reaches here, the increment above is skipped and the batch does
            ' not count.
            gp_ExceptionHandler(ex, False, "", True)
        End Try
    End Sub

    ''' <summary>
    ''' Searches the current grid for the text in the kSearch toolbar box, matching EmployeeID,
    ''' EmpLName and EmpFName through gp_FindRow. An empty box or an empty grid returns silently. It
    ''' runs from the kGo tool and from Enter in TB_ToolKeyUp.
    ''' </summary>
    Private Sub fp_searchRow()

        If CType(TB.Tools("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = "" Then Exit Sub

        Dim blnFoundRecord As Boolean = False

        If DailyView = True Then
            'Make sure that Account grid contains at least 1 row
            If DailymsgGrid.Rows.Count < 1 Then
                Exit Sub
            End If
            blnFoundRecord = gp_FindRow(DailymsgGrid, CType(TB.Tools("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool), "EmployeeID", "EmpLName", "EmpFName", "", "")
        ElseIf WeeklyView = True Then
            'Make sure that Account grid contains at least 1 row
            If WeeklymsgGrid.Rows.Count < 1 Then
                Exit Sub
            End If
            blnFoundRecord = gp_FindRow(WeeklymsgGrid, CType(TB.Tools("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool), "EmployeeID", "EmpLName", "EmpFName", "", "")
        End If
        ' If neither view flag is set, no search runs, blnFoundRecord stays False, and this
        ' message still appears.
        If blnFoundRecord = False Then
            MessageBox.Show("No matching record exists for that " & gs_Employee_CusLabels(0) & ".", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Closing the form raises frmAgentMsg_Closed, which saves the window bounds and the message
    ''' body.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()

    End Sub

    ''' <summary>
    ''' Same row-selection logic as fp_SelectAllClick, shaped as a button event handler.
    ''' </summary>
    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sIndex As Short

        Try
            Cursor.Current = Cursors.WaitCursor

            If DailyView = True Then
                DailymsgGrid.BeginUpdate()
                For sIndex = 0 To DailymsgGrid.Rows.Count - 1
                    DailymsgGrid.Rows.Item(sIndex).Selected = True
                Next
                DailymsgGrid.EndUpdate()
            ElseIf WeeklyView Then
                WeeklymsgGrid.BeginUpdate()
                For sIndex = 0 To WeeklymsgGrid.Rows.Count - 1
                    WeeklymsgGrid.Rows.Item(sIndex).Selected = True
                Next
                WeeklymsgGrid.EndUpdate()
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same row-clearing logic as fp_DeSelectClick, shaped as a button event handler.
    ''' </summary>
    Private Sub cmdDeSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sIndex As Short

        Try
            Cursor.Current = Cursors.WaitCursor

            If DailyView = True Then
                DailymsgGrid.BeginUpdate()
                For sIndex = 0 To DailymsgGrid.Rows.Count - 1
                    DailymsgGrid.Rows.Item(sIndex).Selected = False
                Next
                DailymsgGrid.EndUpdate()
            ElseIf WeeklyView Then
                WeeklymsgGrid.BeginUpdate()
                For sIndex = 0 To WeeklymsgGrid.Rows.Count - 1
                    WeeklymsgGrid.Rows.Item(sIndex).Selected = False
                Next
                WeeklymsgGrid.EndUpdate()
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form. It marks it open through gb_AgentMsgLoad, restores the saved bounds or
    ''' maximized state and the autofit toggle, plays a sound when the main agent window is not in
    ''' its normal state, preselects the first row of each grid, and loads the saved message body or
    ''' the default template.
    ''' </summary>
    Private Sub frmAgentMsg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim MsgText As String

        Try
            ' The caption is built from the first custom time-entry label.
            Me.Text = gs_TimeEntry_CusLabels(0) & " Notifications" 'Notification
            gb_AgentMsgLoad = True


            gp_SetTabs(UltraTabControl1)
            ' Selecting Weekly here makes SelectedTabChanged set WeeklyView, so Weekly is the
            ' starting view.
            UltraTabControl1.Tabs("Weekly").Selected = True

            ' State 2 is written by frmAgentMsg_Closed for a maximized window. Any other value
            ' restores the saved Top, Left, Width and Height, each defaulting to the form's
            ' current value when nothing is stored.
            If gf_GetRegSetting("AG100", Me.Name, "State", "0") <> 2 Then
                Me.Top = gf_GetRegSetting("AG100", Me.Name, "Top", Me.Top)
                Me.Left = gf_GetRegSetting("AG100", Me.Name, "Left", Me.Left)
                Me.Width = gf_GetRegSetting("AG100", Me.Name, "Width", Me.Width)
                Me.Height = gf_GetRegSetting("AG100", Me.Name, "Height", Me.Height)
            Else
                Me.WindowState = FormWindowState.Maximized
            End If

            ' The saved AFC value, "1" by default, is converted into the button's Checked state.
            CType(TB.Tools("kAutoFit"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked = gf_GetRegSetting("AG100", Me.Name, "AFC", "1")

            ' The sound plays only when the main agent form is minimized or maximized.
            If frmAgent.DefInstance.WindowState <> FormWindowState.Normal Then
                gp_playSound(AppPath & "\" & "bqsnd1.wav")
            End If

            'Enable the row by default
            If DefInstance.WeeklymsgGrid.Rows.Count >= 1 Then
                ' Activating row 0 raises msgGrid_AfterRowActivate, which copies that row's
                ' EmployeeID into the search box.
                DefInstance.WeeklymsgGrid.Rows.Item(0).Selected = True
                DefInstance.WeeklymsgGrid.Rows.Item(0).Activated = True
            End If


            'Enable the row by default
            If DefInstance.DailymsgGrid.Rows.Count >= 1 Then
                DefInstance.DailymsgGrid.Rows.Item(0).Selected = True
                DefInstance.DailymsgGrid.Rows.Item(0).Activated = True
            End If


            ' This text matches the default template in fp_EmailClick, cmdEmail_Click and
            ' ResetButton_Click. All four copies need to change together.
            MsgText = "Hello:" & vbNewLine & vbNewLine
            MsgText = MsgText & "This email is sent to you by BillQuick Agent Time Card Monitoring. Your time card is past due. Please complete it as soon as possible." & vbNewLine & vbNewLine
            MsgText = MsgText & "Thank You." & vbNewLine
            MsgText = MsgText & "-----------------------------------------------------------------" & vbNewLine
            MsgText = MsgText & "STATUS OF YOUR TIME CARD: "

            ' A saved body that is missing or blank falls back to the template on the next line.
            MessageTextBox.Text = gf_GetDBfromReg(".Default\Software\BRINOMEX\AG100\", "MessageBody")
            If MessageTextBox.Text.Trim.Length = 0 Then MessageTextBox.Text = MsgText

            ' Usage tracking runs only when the global tracking object exists.
            If objBQInstrumentGlobal IsNot Nothing Then objBQInstrumentGlobal.StartUsageTrack(Me.Name)

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            ' DoEvents in Finally lets pending window messages, such as repaints, process once
            ' loading ends, whether or not it failed.
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the window bounds, the autofit state and the message body for the next Load, then
    ''' clears the open marker.
    ''' </summary>
    Private Sub frmAgentMsg_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try

            ' A minimized window is first restored to Normal so the bounds saved below are its
            ' normal-state rectangle rather than its minimized position.
            If Me.WindowState = FormWindowState.Minimized Then
                Me.WindowState = FormWindowState.Normal
            End If

            ' Normal saves the bounds with State 0. Maximized saves only State 2 and keeps the
            ' previously saved bounds for the next time the window is restored.
            If Me.WindowState = FormWindowState.Normal Then
                gf_SaveRegSetting("AG100", Me.Name, "Top", Me.Top)
                gf_SaveRegSetting("AG100", Me.Name, "Height", Me.Height)
                gf_SaveRegSetting("AG100", Me.Name, "Width", Me.Width)
                gf_SaveRegSetting("AG100", Me.Name, "Left", Me.Left)
                gf_SaveRegSetting("AG100", Me.Name, "State", 0)
            ElseIf Me.WindowState = FormWindowState.Maximized Then
                gf_SaveRegSetting("AG100", Me.Name, "State", 2)
            End If

            ' The Checked Boolean is stored as AFC and read back in Load.
            gf_SaveRegSetting("AG100", Me.Name, "AFC", CType(TB.Tools("kAutoFit"), Infragistics.Win.UltraWinToolbars.StateButtonTool).Checked)

            ' The body is trimmed before saving, and frmAgentMsg_Load reads it back from the same
            ' MessageBody entry.
            gp_SetDBtoRegistry(MessageTextBox.Text.Trim, "MessageBody")

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
            ' Clearing the flag in Finally resets it even when saving the settings throws.
            gb_AgentMsgLoad = False

        End Try
    End Sub

    ''' <summary>
    ''' Sends one System.Net.Mail message per slot 0 to recCount - 1, using recAddress(i) and
    ''' Body(i) and adding cc(i) when it is not blank. A stored EmailFrom is required. The
    ''' authentication settings apply only when "Authenticate" is non-blank, and SSL follows
    ''' "UseSSL". It returns 1 once every message has gone out, and 0 if EmailFrom is missing or any
    ''' send throws, in which case the remaining messages are not attempted.
    ''' </summary>
    Private Function sendBRINOMEXMessagesViaSMTP(ByRef recName() As String, ByRef recAddress() As String, ByVal recCount As Short, ByVal Subject As String, ByRef Body() As String, ByVal cc() As String) As Short

        Dim i As Short
        ' Starting at 0 makes the early Exit Function for a missing sender address report failure.
        Dim success As Short = 0
        Dim server As String
        Dim tport As String
        ' One client is reused for every message in the batch, and its settings are reapplied on
        ' each pass through the loop.
        Dim smtpClient As New Net.Mail.SmtpClient
        Try
            Dim EmailFrom As String
            EmailFrom = gf_GetRegSetting("EmailFrom", "")
            If EmailFrom.Trim = "" Then
                MessageBox.Show("Please specify the Outgoing Email Address in the SMTP Settings form!", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Function
            End If
            Dim smtpserver As String
            smtpserver = gf_GetRegSetting("SMTPServer", "")
            ' With no SMTPServer stored, the client keeps whatever host it was constructed with.
            If smtpserver.Trim <> "" Then
                smtpClient.Host = smtpserver
                server = smtpserver
            End If
            For i = 0 To recCount - 1
                ' The MailMessage constructor parses the from and to addresses, so a malformed
                ' address throws here and ends the batch in the Catch.
                Dim mailMessage As New System.Net.Mail.MailMessage(EmailFrom, recAddress(i), Subject, Body(i))
                ' An empty cc entry means no copy for that recipient.
                If cc(i) <> "" Then
                    mailMessage.CC.Add(cc(i))

                End If
                smtpClient.UseDefaultCredentials = False
                ' smtpserver is reused as a scratch variable for each setting read from here on.
                ' The settings are re-read for every message.
                smtpserver = gf_GetRegSetting("Authenticate", "")
                If smtpserver <> "" Then
                    smtpserver = gf_GetRegSetting("SMTPServer", "")
                    If smtpserver <> "" Then
                        smtpClient.Host = smtpserver
                    End If
                    smtpserver = gf_GetRegSetting("SMTPPort", "")
                    If smtpserver <> "" Then
                        ' The port string is converted implicitly, so non-numeric text throws and
                        ' is caught below.
                        smtpClient.Port = smtpserver
                        tport = smtpserver
                    End If
                    smtpserver = gf_GetRegSetting("DeliveryMethod", "")
                    Dim myCredential As System.Net.NetworkCredential
                    If smtpserver <> "" Then
                        ' UCase makes the delivery method names case-insensitive. An unrecognized
                        ' or blank value leaves the client's current method in place.
                        Select Case UCase(smtpserver)
                            Case "NETWORK"
                                smtpClient.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.Network
                            Case "SPECIFIED PICKUP DIRECTORY"
                                ' For the pickup-directory method, PickupDirectory supplies the
                                ' folder the message files are written to.
                                smtpClient.PickupDirectoryLocation = gf_GetRegSetting("PickupDirectory", "")
                                smtpClient.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.SpecifiedPickupDirectory
                            Case "PICK FROM IIS"
                                smtpClient.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.PickupDirectoryFromIis
                        End Select
                    End If

                    smtpserver = gf_GetRegSetting("Authentication", "")

                    ' ANONYMOUS sends no credentials. BASIC sends the stored UserName and the
                    ' DoDecrypt result of UserPassword. NTLM turns on default credentials and then
                    ' replaces them with the explicit credential only when a user name is stored.
                    If smtpserver <> "" Then
                        myCredential = New System.Net.NetworkCredential()
                        Select Case UCase(smtpserver)
                            Case "ANONYMOUS"
                                smtpClient.UseDefaultCredentials = False
                            Case "BASIC"
                                smtpClient.UseDefaultCredentials = False
                                smtpserver = gf_GetRegSetting("UserName", "")
                                If smtpserver <> "" Then
                                    myCredential.UserName = smtpserver
                                End If
                                smtpserver = gf_GetRegSetting("UserPassword", "")
                                If smtpserver <> "" Then
                                    myCredential.Password = DoDecrypt(smtpserver)
                                End If
                                smtpClient.Credentials = myCredential
                            Case "NTLM"
                                ' UseDefaultCredentials is set before Credentials, so the
                                ' assignment at the end of this case, when it happens, is the one
                                ' that takes effect.
                                smtpClient.UseDefaultCredentials = True
                                smtpserver = gf_GetRegSetting("UserName", "")
                                If smtpserver <> "" Then
                                    myCredential.UserName = smtpserver
                                End If

                                smtpserver = gf_GetRegSetting("UserPassword", "")
                                If smtpserver <> "" Then
                                    myCredential.Password = DoDecrypt(smtpserver)
                                End If
                                If myCredential.UserName <> "" Then smtpClient.Credentials = myCredential
                        End Select

                    End If


                End If
                smtpserver = gf_GetRegSetting("UseSSL", "")
                ' A blank UseSSL means off. Otherwise CBool converts the text, for example "True"
                ' or "1", and text it cannot convert throws into the Catch.
                smtpClient.EnableSsl = (smtpserver <> "" AndAlso CBool(smtpserver))
                ' Send is synchronous, so a server rejection stops the loop at index i.
                smtpClient.Send(mailMessage)


            Next i
            ' This is reached only after every message in the batch has been sent.
            success = 1

        Catch ex As Exception
            success = 0
            ' The failure message names the address at the index where the loop stopped.
            MessageBox.Show("Email to " & recAddress(i) & " failed!" & vbNewLine & ex.Message, "Billquick Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Sends through the MAPI ActiveX controls. It signs on with the given name and password, with
    ''' the logon dialog turned off. For each slot it composes a message with the TO recipient in
    ''' recipient slot 0 and an optional CC in slot 1, resolves the names and sends. The return is 1
    ''' once any message has been sent, and stays 0 when none was.
    ''' </summary>
    Private Function sendBRINOMEXMessages(ByVal UserName As String, ByVal Pwd As String, ByRef recName() As String, ByRef recAddress() As String, ByVal recCount As Short, ByVal Subject As String, ByRef Body() As String, ByVal cc() As String) As Short
        Dim i As Short
        Dim success As Short
        Try
            Cursor.Current = Cursors.WaitCursor


            Dim objSession As New AxMSMAPI.AxMAPISession
            Dim objMessages As New AxMSMAPI.AxMAPIMessages

            ' The controls are created in code and never placed on the form, so CreateControl is
            ' what brings the underlying ActiveX controls into being before their properties are
            ' set.
            objSession.CreateControl()
            objMessages.CreateControl()


            'Log onto a MAPI session
            objSession.NewSession = True
            ' With LogonUI off, no logon dialog is shown to the user.
            objSession.LogonUI = False
            objSession.UserName = UserName
            objSession.Password = Pwd
            objSession.SignOn()

            'Set message component properties
            objMessages.SessionID = objSession.SessionID
            ' All messages share the one session whose SessionID was assigned just above.
            For i = 0 To recCount - 1
                ' Compose starts a fresh message in the control's compose buffer, so properties
                ' left from the previous recipient do not carry over.
                objMessages.Compose()
                objMessages.MsgSubject = Subject
                ' RecipIndex picks which recipient slot the Recip properties below write to: 0 is
                ' the first recipient, with type 1 for TO.
                objMessages.RecipIndex = 0 'Recipient index
                objMessages.RecipType = 1 'MAPI_TO
                objMessages.MsgNoteText = Body(i)

                ' The callers pass two arrays holding the same address, so the display name and
                ' the address match.
                objMessages.RecipDisplayName = recName(i)
                objMessages.RecipAddress = recAddress(i)
                objMessages.ResolveName()
                ' The CC goes in recipient slot 1 with type 2.
                If cc(i) <> "" Then 'if there is cc email
                    objMessages.RecipIndex = 1 'Recipient index
                    objMessages.RecipType = 2 'MAPI_CC
                    objMessages.RecipAddress = cc(i) 'manager email
                End If


                ' This resolves whichever slot is current: slot 1 when a CC was added, otherwise
                ' slot 0 again.
                objMessages.ResolveName()

                objMessages.Send()
                ' Once set to 1, the return stays 1 even if a later recipient fails, because the
                ' Catch does not reset it.
                success = 1
            Next
            ' SignOff is reached only when no exception was thrown.
            objSession.SignOff()

        Catch ex As Exception
            ' These two exception messages are dropped silently. Any other error is passed to the
            ' shared handler.
            If ex.Message.ToUpper <> "EXCEPTION HAS BEEN THROWN BY THE TARGET OF AN INVOCATION." And ex.Message.ToUpper <> "NOT SUPPORTED" Then gp_ExceptionHandler(ex, False, "Email Sending Failed!", True)
        Finally
            Cursor.Current = Cursors.Default
        End Try

        Return success
    End Function

    ''' <summary>
    ''' A single-view email sender with no daily quota and no manager CC. It reads only the current
    ''' grid, with Daily taking precedence, prompts for missing addresses, and sends through the
    ''' transport named by gs_EmailUsing. The Recipient array is also passed in the senders' cc
    ''' position.
    ''' </summary>
    Private Sub cmdEmail_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'Notification Email Option
        Dim sEmailCounter As Short
        Dim iEmailSuccess As Short
        Dim sIndex As Short
        Dim sEnum As Short
        Dim tUser As String
        Dim Recipient() As String
        Dim msgSentTo() As String
        Dim EmployeeBody() As String

        Try
            sEmailCounter = 0

            ' Only the current grid's selection is used here, even when the other grid also has
            ' rows selected.
            If DailyView = True Then
                sEnum = DailymsgGrid.Selected.Rows.Count
            ElseIf WeeklyView = True Then
                sEnum = WeeklymsgGrid.Selected.Rows.Count
            End If


            If sEnum = 0 Then
                MessageBox.Show("Nothing is selected.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' As in fp_EmailClick, each array gets one slot more than the number of selected rows,
            ' and only the first sEmailCounter slots are sent.
            ReDim Recipient(sEnum)      'email addresses
            ReDim msgSentTo(sEnum)      'list of users
            ReDim EmployeeBody(sEnum)   'custom messages

            Dim usersMessage As String
            If MessageTextBox.Text.Trim.Length() = 0 Then
                usersMessage = "Hello:" & vbNewLine & vbNewLine
                usersMessage = usersMessage & "This email is sent to you by BillQuick Agent Time Card Monitoring. Your time card is past due. Please complete it as soon as possible." & vbNewLine & vbNewLine
                usersMessage = usersMessage & "Thank You." & vbNewLine
                usersMessage = usersMessage & "-----------------------------------------------------------------" & vbNewLine
                usersMessage = usersMessage & "STATUS OF YOUR TIME CARD: "
            Else
                usersMessage = MessageTextBox.Text
            End If

            If DailyView = True Then
                For sIndex = 0 To DailymsgGrid.Selected.Rows.Count - 1
                    If Trim(DailymsgGrid.Selected.Rows.Item(sIndex).Cells("EmpEmail").Text) <> "" Then
                        Recipient(sEmailCounter) = DailymsgGrid.Selected.Rows.Item(sIndex).Cells("EmpEmail").Text
                        EmployeeBody(sEmailCounter) = usersMessage & DailymsgGrid.Selected.Rows.Item(sIndex).Cells("Status").Text
                        msgSentTo(sEmailCounter) = Recipient(sEmailCounter)
                        sEmailCounter = sEmailCounter + 1
                    Else
                        tUser = DailymsgGrid.Selected.Rows.Item(sIndex).Cells("EmployeeID").Text
                        EmployeeBody(sEmailCounter) = usersMessage & DailymsgGrid.Selected.Rows.Item(sIndex).Cells("Status").Text

                        Dim str As String = InputBox("Please enter the Email address of the " & gs_Employee_CusLabels(0) & " " & tUser & "." & vbNewLine & _
                                        "To avoid this message in future, please enter the email address for " & tUser & " in BillQuick's " & gs_Employee_CusLabels(0) & " Screen.", "BillQuick Agent")
                        str = Trim(str)
                        If str.Length > 0 Then
                            If (str.IndexOf(".") = -1) Or (str.IndexOf("@") = -1) Then
                                ' A rejected address is reported on the status bar instead of in a
                                ' dialog, and the row is skipped.
                                lblstsBar.Text = "Please specify the email in correct email address format e.g. 'someone@brinomex.com'"
                                str = ""
                            End If
                        End If
                        Recipient(sEmailCounter) = str
                        ' As in fp_EmailClick, the counter advances only when the row ended up
                        ' with an address.
                        If Recipient(sEmailCounter).Trim.Length > 0 Then
                            msgSentTo(sEmailCounter) = Recipient(sEmailCounter)
                            sEmailCounter = sEmailCounter + 1
                        End If
                    End If
                Next
            ElseIf WeeklyView = True Then
                For sIndex = 0 To WeeklymsgGrid.Selected.Rows.Count - 1
                    If Trim(WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("EmpEmail").Text) <> "" Then
                        Recipient(sEmailCounter) = WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("EmpEmail").Text
                        EmployeeBody(sEmailCounter) = usersMessage & WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("Status").Text
                        msgSentTo(sEmailCounter) = Recipient(sEmailCounter)
                        sEmailCounter = sEmailCounter + 1
                    Else
                        tUser = WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("EmployeeID").Text
                        EmployeeBody(sEmailCounter) = usersMessage & WeeklymsgGrid.Selected.Rows.Item(sIndex).Cells("Status").Text

                        Dim str As String = InputBox("Please enter the Email address of the " & gs_Employee_CusLabels(0) & " " & tUser & "." & vbNewLine & _
                                        "To avoid this message in future, please enter the email address for " & tUser & " in BillQuick's " & gs_Employee_CusLabels(0) & " Screen.", "BillQuick Agent")
                        str = Trim(str)
                        If str.Length > 0 Then
                            If (str.IndexOf(".") = -1) Or (str.IndexOf("@") = -1) Then
                                lblstsBar.Text = "Please specify the email in correct email address format e.g. 'someone@brinomex.com'"
                                str = ""
                            End If
                        End If
                        Recipient(sEmailCounter) = str
                        If Recipient(sEmailCounter).Trim.Length > 0 Then
                            msgSentTo(sEmailCounter) = Recipient(sEmailCounter)
                            sEmailCounter = sEmailCounter + 1
                        End If
                    End If
                Next
            End If

            ' The transport choice and the return-value meaning match fp_EmailClick.
            If gs_EmailUsing = "MAPI" Then
                iEmailSuccess = sendBRINOMEXMessages("", "", Recipient, msgSentTo, sEmailCounter, "Reminder - Your BillQuick Time Card", EmployeeBody, Recipient)
            Else
                iEmailSuccess = sendBRINOMEXMessagesViaSMTP(Recipient, msgSentTo, sEmailCounter, "Reminder - Your BillQuick Time Card", EmployeeBody, Recipient)
            End If

            If iEmailSuccess = 1 Then
                If sEmailCounter > 0 Then
                    lblstsBar.Text = "Email notification sent successfully"
                End If
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by both grids. The active row's EmployeeID is copied into the kSearch box, so the
    ''' search field follows the user's row selection. The grid that is read depends on the view
    ''' flags, not on sender, and any exception here is ignored.
    ''' </summary>
    Private Sub msgGrid_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles WeeklymsgGrid.AfterRowActivate, DailymsgGrid.AfterRowActivate

        Try

            If DailyView = True Then
                'Make sure that Account grid contains at least 1 row
                If Not DailymsgGrid.ActiveRow.Cells("EmployeeID").Text.Trim = "" Then

                    ' Appending "" keeps the assigned value a String.
                    CType(TB.Tools("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = DailymsgGrid.ActiveRow.Cells("EmployeeID").Text & ""

                End If

            ElseIf WeeklyView = True Then
                'Make sure that Account grid contains at least 1 row
                If Not WeeklymsgGrid.ActiveRow.Cells("EmployeeID").Text.Trim = "" Then

                    CType(TB.Tools("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = WeeklymsgGrid.ActiveRow.Cells("EmployeeID").Text & ""


                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shared by both grids. It applies the color scheme, sets the captions and widths, hides
    ''' Frequency and MgrEmail, and shows IsSub as a picture column. It also makes every column
    ''' except CC read-only, then calls fp_SetGridlayout once the columns are set up.
    ''' </summary>
    Private Sub msgGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles WeeklymsgGrid.InitializeLayout, DailymsgGrid.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)


        With e.Layout.Bands(0)
            .Columns("EmployeeID").Header.Caption = "ID"
            .Columns("EmployeeID").Width = 50

            .Columns("EmpFName").Header.Caption = "First Name"
            .Columns("EmpFName").Width = 90

            .Columns("EmpLName").Header.Caption = "Last Name"
            .Columns("EmpLName").Width = 90

            .Columns("Status").Header.Caption = "Time Card Status"
            .Columns("Status").Width = 160


            .Columns("EmpEmail").Header.Caption = "Email"
            .Columns("EmpEmail").Width = 160


            .Columns("Frequency").Hidden = True


            ' Further down, IsSub is given a picture value list, so this column shows an image
            ' rather than its raw value.
            .Columns("IsSub").Header.Caption = "Type"
            .Columns("IsSub").Width = 50
            Try
                Dim nListV As Infragistics.Win.ValueList, nListVI As Infragistics.Win.ValueListItem
                ' If any step of the value-list setup throws, the empty Catch leaves IsSub as a
                ' plain column and the layout continues.
                nListV = e.Layout.ValueLists.Add("VendorList")
                nListV.DisplayStyle = Infragistics.Win.ValueListDisplayStyle.Picture
                ' Only the value -1, which is what True becomes as an integer in VB, is mapped to
                ' image 0, centered. Other values have no entry in the list.
                nListVI = nListV.ValueListItems.Add(-1)
                nListVI.Appearance.Image = MsgImageList.Images(0)
                nListVI.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center

                .Columns("IsSub").ValueList = nListV
                .Columns("IsSub").Header.ToolTipText = "Image displayed if user is a " & gs_Vendor_CusLabels(0)

            Catch ex As Exception

            End Try

            .Columns("MgrEmail").Header.Caption = "Manager's Email"
            .Columns("MgrEmail").Width = 160
            ' MgrEmail stays in the layout though hidden, because fp_EmailClick reads it for the
            ' CC address.
            .Columns("MgrEmail").Hidden = True

            ' CC is the only editable column, which is how the user turns the manager copy on or
            ' off per row before emailing.
            For sIndex As Integer = 0 To e.Layout.Bands(0).Columns.Count - 1
                If .Columns(sIndex).Key <> "CC" Then .Columns(sIndex).CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
            Next
        End With    'e.Layout.Bands(0)


        fp_SetGridlayout(e)

    End Sub

    ''' <summary>
    ''' Opens help topic 8 for this form through gp_ShowHelp and reports any failure to the shared
    ''' handler.
    ''' </summary>
    Private Sub cmdHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            gp_ShowHelp(8, Me)
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    ''' <summary>
    ''' Same layout switch as fp_AutoFit. sender is read late-bound, so any control with a Checked
    ''' property can drive it.
    ''' </summary>
    Private Sub chkAutoFitColumns_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim b_AutoFitColumns As Object

        'AutoFit Grid Columns
        b_AutoFitColumns = sender.checked

        If b_AutoFitColumns = True Then
            DailymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            DailymsgGrid.DisplayLayout.Bands(0).UseRowLayout = True
            WeeklymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            WeeklymsgGrid.DisplayLayout.Bands(0).UseRowLayout = True
        Else
            DailymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            DailymsgGrid.DisplayLayout.Bands(0).UseRowLayout = False
            WeeklymsgGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            WeeklymsgGrid.DisplayLayout.Bands(0).UseRowLayout = False
        End If

    End Sub


    ''' <summary>
    ''' Keeps the two view flags mutually exclusive by following the "Daily" and "Weekly" tab keys.
    ''' Any other key leaves both flags as they were.
    ''' </summary>
    Private Sub UltraTabControl1_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles UltraTabControl1.SelectedTabChanged
        Select Case UltraTabControl1.SelectedTab.Key
            Case "Daily"
                DailyView = True
                WeeklyView = False
            Case "Weekly"
                DailyView = False
                WeeklyView = True
        End Select

    End Sub

    ''' <summary>
    ''' Same search as fp_searchRow, shaped as a button handler.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CType(TB.Tools("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool).Text = "" Then Exit Sub

        Dim blnFoundRecord As Boolean = False

        If DailyView = True Then
            'Make sure that Account grid contains at least 1 row
            If DailymsgGrid.Rows.Count < 1 Then
                Exit Sub
            End If
            blnFoundRecord = gp_FindRow(DailymsgGrid, CType(TB.Tools("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool), "EmployeeID", "EmpLName", "EmpFName", "", "")
        ElseIf WeeklyView = True Then
            'Make sure that Account grid contains at least 1 row
            If WeeklymsgGrid.Rows.Count < 1 Then
                Exit Sub
            End If
            blnFoundRecord = gp_FindRow(WeeklymsgGrid, CType(TB.Tools("kSearch"), Infragistics.Win.UltraWinToolbars.TextBoxTool), "EmployeeID", "EmpLName", "EmpFName", "", "")
        End If


        If blnFoundRecord = False Then
            MessageBox.Show("No matching record exists for that " & gs_Employee_CusLabels(0) & ".", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Puts back the default template. The text is saved to settings when the form closes, as with
    ''' any edit.
    ''' </summary>
    Private Sub ResetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        Dim MsgText As String
        MsgText = "Hello:" & vbNewLine & vbNewLine
        MsgText = MsgText & "This email is sent to you by BillQuick Agent Time Card Monitoring. Your time card is past due. Please complete it as soon as possible." & vbNewLine & vbNewLine
        MsgText = MsgText & "Thank You." & vbNewLine
        MsgText = MsgText & "-----------------------------------------------------------------" & vbNewLine
        MsgText = MsgText & "STATUS OF YOUR TIME CARD: "
        MessageTextBox.Text = MsgText
    End Sub

    ''' <summary>
    ''' Marks double quote, hyphen, square brackets and both slashes as handled, so the search box
    ''' never receives them.
    ''' </summary>
    Private Sub txtSearch_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = """"c Or e.KeyChar = "-" Or e.KeyChar = "[" Or e.KeyChar = "]" Or e.KeyChar = "/" Or e.KeyChar = "\" Then

            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Dispatches toolbar clicks by tool key to the helpers above.
    ''' </summary>
    Private Sub TB_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles TB.ToolClick

        Dim nKey As String
        nKey = e.Tool.Key

        Select Case nKey
            Case "kAutofit"
                fp_AutoFit()
            Case "kHelp"
                Try
                    gp_ShowHelp(81, Me)
                Catch ex As Exception
                    gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
                End Try

            Case "kSelectAll"
                fp_SelectAllClick()
            Case "kSelNone"
                fp_DeSelectClick()
            Case "kEmail"
                ' The toolbar passes True, so this path skips the daily quota, never increments
                ' the counter and never switches the tab during the Weekly pass.
                fp_EmailClick(True)
            Case "kClose"
                Me.Close()
            Case "kGo"
                fp_searchRow()
            ' Previews the current grid with today's date in the header and its width fitted to
            ' one page.
            Case "kPrint"
                'Code Added to print the Grid Data
                If DailyView = True Then
                    InfragisticsPrintPreview(DailymsgGrid, "BillQuick Agent Time Card Notification Screen View. - Printed on: " & Today, "Copyright BRINOMEX Software Inc.", 1)
                ElseIf WeeklyView = True Then
                    InfragisticsPrintPreview(WeeklymsgGrid, "BillQuick Agent Time Card Notification Screen View. - Printed on: " & Today, "Copyright BRINOMEX Software Inc.", 1)

                End If
        End Select
    End Sub

    ''' <summary>
    ''' Builds a print document for the grid and shows it in a modal preview dialog. The dialog is
    ''' first sized to the grid's parent and then opened maximized.
    ''' </summary>
    Public Sub InfragisticsPrintPreview(ByRef GridRefrence As Infragistics.Win.UltraWinGrid.UltraGrid, Optional ByVal strHeaderText As String = "", Optional ByVal strFooterText As String = "", Optional ByVal intFitToPages As Integer = 0)

        Dim PrintPreviewDialog1 As New Infragistics.Win.Printing.UltraPrintPreviewDialog
        PrintPreviewDialog1.Document = SetPrintPreviewDocument(GridRefrence, strHeaderText, strFooterText, intFitToPages)
        PrintPreviewDialog1.ShowIcon = False
        PrintPreviewDialog1.Height = GridRefrence.Parent.Height
        PrintPreviewDialog1.Width = GridRefrence.Parent.Width
        PrintPreviewDialog1.Top = 10
        PrintPreviewDialog1.Left = 10
        ' A zoom of 1 shows the pages at 100 percent.
        PrintPreviewDialog1.PreviewSettings.Zoom = 1
        PrintPreviewDialog1.ThumbnailAreaVisible = False
        PrintPreviewDialog1.WindowState = FormWindowState.Maximized
        PrintPreviewDialog1.ShowDialog()
    End Sub


    ''' <summary>
    ''' Wraps the grid in an UltraGridPrintDocument with a bold, solid-bordered header and footer,
    ''' landscape pages, and FitWidthToPages taken from the caller. The only caller here passes 1,
    ''' which squeezes the grid's width onto one page.
    ''' </summary>
    Private Function SetPrintPreviewDocument(ByRef UltraGridRefrence As Infragistics.Win.UltraWinGrid.UltraGrid, ByVal strHeaderText As String, ByVal strFooterText As String, ByVal intFitToPages As Integer) As Infragistics.Win.UltraWinGrid.UltraGridPrintDocument
        Dim initialGridPrintDocument As New Infragistics.Win.UltraWinGrid.UltraGridPrintDocument


        initialGridPrintDocument.Grid = UltraGridRefrence

        ' Add a header.
        initialGridPrintDocument.Header.TextLeft = strHeaderText
        initialGridPrintDocument.Header.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        initialGridPrintDocument.Header.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid

        '' Add a footer.
        initialGridPrintDocument.Footer.TextLeft = strFooterText
        initialGridPrintDocument.Footer.Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
        initialGridPrintDocument.Footer.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        '' Set orientation on the document

        initialGridPrintDocument.DefaultPageSettings.Landscape = True

        initialGridPrintDocument.FitWidthToPages = intFitToPages


        Return initialGridPrintDocument
    End Function

    ''' <summary>
    ''' Enter released in a toolbar tool, such as the search box, runs the same search as the kGo
    ''' tool.
    ''' </summary>
    Private Sub TB_ToolKeyUp(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolKeyEventArgs) Handles TB.ToolKeyUp
        If e.KeyCode = Keys.Enter Then
            fp_searchRow()
        End If
    End Sub
End Class
