Option Strict Off
Option Explicit On
''' <summary>
''' Login dialog that checks a user ID against WebUsers and SecurityTable. It stores remember-me
''' choices in the registry. On success it runs the license check and then closes itself.
''' Cancelling, or closing without success, ends the application unless gb_ClickedFromLoginMenu is
''' set.
''' </summary>
Public Class frmLogin
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set from fp_CheckUser in cmdok_Click. frmLogin_FormClosed reads it to decide whether to end
    ''' the thread, so it must already be True before Me.Close runs on the success path.
    ''' </summary>
    Public gb_success As Boolean
    ''' <summary>
    ''' Writes the provider, a server-flag value and the database directory to the registry.
    ''' SERVERNAME and CHKSQLSERVER "1" are written only when gs_DataProvider exactly equals "SQL",
    ''' which is a case-sensitive comparison.
    ''' </summary>
    Private Sub fp_SetDisplayVars()
        Try
            If gs_DataProvider = "SQL" Then
                gp_WritetoReg("CHKSQLSERVER", "1")
                gp_WritetoReg("DataProvider", gs_DataProvider)
                gp_WritetoReg("SERVERNAME", gs_ServerName)
            Else
                gp_WritetoReg("DataProvider", gs_DataProvider)
                gp_WritetoReg("CHKSQLSERVER", "0")
            End If
            ' Concatenating "" turns a Nothing gs_DBDir into an empty string, so gp_WritetoReg
            ' always receives a String.
            gp_WritetoReg("Database", gs_DBDir & "")
        Catch excep As Exception
            gp_ExceptionHandler(excep, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    ''' <summary>
    ''' Also called directly with Nothing arguments from frmLogin_Load (auto-login) and from
    ''' txtPwd_KeyDown (Enter). The order is: validate the ID, apply the WebUsers gate, run
    ''' fp_CheckUser, save registry settings, write the LOGON log, load company info, run the
    ''' time-lock check and the paid-user check, then close.
    ''' </summary>
    Private Sub cmdok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdok.Click
        Dim strMsg As String

        Try
            Me.Cursor = Cursors.WaitCursor

            ' Trims the text box in place, so every later comparison and the saved gs_UserID use
            ' the trimmed ID.
            txtUserID.Text = MyTrim(txtUserID.Text)
            If txtUserID.Text = String.Empty Then
                MessageBox.Show("Please provide UserID!", _
                    "Login Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            ElseIf txtUserID.Text.IndexOf("'") <> -1 Then
                MessageBox.Show("Invalid use of character ' in the User ID.", "Message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            'Check if user is authorized to use Launcher.
            'Supervisor account should be able to log in irrespective of this check!
            Try
                Dim CMD As OleDb.OleDbCommand
                Dim RowCount As Integer
                Dim sql As String
                Dim RowCountObj As Object

                ' SUPERVISOR skips the WebUsers gate. The comparison trims and uppercases, so
                ' "supervisor " is exempt too.
                If txtUserID.Text.Trim.ToUpper <> "SUPERVISOR" Then
                    ' OleDb binds "?" markers by position, so the two parameters below must be
                    ' added in this order. Their "@" names are not used for matching.
                    sql = "SELECT COUNT(*) FROM WebUsers WHERE EmployeeID=?"
                    sql = sql & " And Misc1=?"
                    ' Opens the shared cnGlobal only when it is closed, so an already-open
                    ' connection is reused.
                    If cnGlobal.State = ConnectionState.Closed Then cnGlobal.Open()
                    CMD = New OleDb.OleDbCommand(sql, cnGlobal)
                    CMD.Parameters.AddWithValue("@EmployeeID", txtUserID.Text)
                    CMD.Parameters.AddWithValue("@Misc1", gs_ProdCode)
                    RowCountObj = CMD.ExecuteScalar
                    ' COUNT(*) of rows matching this ID and gs_ProdCode. Zero means the employee
                    ' is not assigned for the current product code.
                    RowCount = CInt(RowCountObj)
                    If RowCount = 0 Then
                        MessageBox.Show("Login is denied to this user. Please assign him as Agent user by logging in to Agent using supervisor account. Agent users can be assigned by going to File Menu - License and User Management Screen.", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Me.Cursor = Cursors.Default
                        ' Marked as shown even on denial, so the rest of the program treats the
                        ' dialog as already displayed.
                        gb_Logindialogshown = True
                        Exit Sub
                    End If
                End If

                If txtUserID.Text.Trim <> "" OrElse gs_SecurityOn = "False" Then
                    ' fp_CheckUser does the security and password work and also sets
                    ' gs_SecurityOn. On failure only the password box is cleared, so the user can
                    ' retype it.
                    gb_success = fp_CheckUser(txtUserID.Text, txtPwd.Text)
                    Me.Cursor = Cursors.Default
                    If Not gb_success Then
                        txtPwd.Text = ""
                        txtUserID.Focus()
                    End If
                Else
                    strMsg = "You must Log in to BillQuick Agent. Until you Log in, BillQuick Agent will not" & vbCrLf
                    strMsg = strMsg & "work. To avoid this message in future, check the 'Remember Password'" & vbCrLf
                    strMsg = strMsg & "check box prior to logging in." & vbCrLf
                    MessageBox.Show(strMsg, "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPwd.Text = ""
                End If

                If gb_success Then
                    ' The session ID is stored trimmed and uppercased. This overwrites whatever
                    ' ff_getSecuritySettings left in gs_UserID.
                    gs_UserID = txtUserID.Text.Trim.ToUpper
                    ' These three keys are the ones frmLogin_Load reads back. When the box is
                    ' unchecked they are blanked, so the next start neither fills the fields nor
                    ' auto-submits.
                    If chkremember.CheckState = CheckState.Checked Then
                        gp_WritetoReg("UserID", gs_UserID)
                        gp_WritetoReg("CHKPWD", "1")
                        gp_WritetoReg("UserPWD", DoEncrypt(txtPwd.Text.Trim))
                    Else
                        gp_WritetoReg("UserID", "")
                        gp_WritetoReg("CHKPWD", "0")
                        gp_WritetoReg("UserPWD", "")
                    End If

                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    Dim iresult As Integer
                    iresult = gf_UserLog(gs_UserID, "LOGON")
                    ' With Option Strict Off, False converts to 0. This branch therefore runs when
                    ' gf_UserLog returns 0, and it clears the session identity.
                    If iresult = False Then
                        gs_UserID = ""
                        gs_Password = ""
                        txtUserID.Focus()
                    Else
                        Dim sCmd As String
                        Dim iresult1 As Int32
                        Dim ResultsObj As String
                        Dim SQLCmd As OleDb.OleDbCommand

                        ' Company info and labels are loaded before gf_CheckTimeLock, which
                        ' receives gs_CoName, gs_ProdCode and gs_ProdName as they stand after
                        ' these calls.
                        gb_Logindialogshown = True
                        gp_GetCompanyInfo(cnGlobal)
                        gp_FillCustomLabelsArrays("ALL", "MAIN", True)
                        'CHECK FOR LICENSE/TIMELOCK AND MODULES PRIOR TO LOADING
                        iresult1 = gf_CheckTimeLock(gs_CoName, gs_ProdCode, gs_ProdName, "2009V100")

                        ' Return codes 999 and 1000 replace the product globals with fixed values
                        ' (5 paid users, flavour "ENT") and set gi_EvalCopy. Any other positive
                        ' code shows a message and terminates. Zero or below goes to the Else
                        ' branch, which closes the form without the paid-user check.
                        If iresult1 > 0 Then
                            If iresult1 = 999 Or iresult1 = 1000 Then
                                gvi_NumOfPaidUsers = 5
                                gs_ProdFlavor = "ENT"
                                gs_ProdCode = "AG09E"
                                gs_ProdName = "BillQuick Agent Enterprise"
                                ' Once gi_EvalCopy is True, later fp_CheckUser calls skip the "not
                                ' a user" WebUsers check.
                                gi_EvalCopy = True
                            Else
                                MessageBox.Show("The License Key / Company Name could not be validated!" & vbCrLf & "Agent will be terminated.", _
                                    "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' Application.Exit followed by End stops the process immediately,
                                ' so nothing after this point runs for an unvalidated key.
                                Application.Exit()
                                End

                            End If
                            objSplash.TopMost = True
                            ' Dir returns the first normal file matching gs_DBDir as a bare name,
                            ' or an empty string if nothing matches.
                            gs_DBName = Trim(Dir(gs_DBDir, FileAttribute.Normal))
                            ' Reopens cnGlobal for the count query. It is paired with
                            ' gp_cnGlobal(False, "") below.
                            gp_cnGlobal(True, "")
                            'Message displayed only for those users who has been using Launcher with more employees marked as Launcher Users, 
                            'before Launcher allowed only authorized users to use.
                            sCmd = "Select Count(EmployeeID) From WebUsers Where Left(Misc1,4)='AG100';"
                            SQLCmd = New OleDb.OleDbCommand(sCmd, cnGlobal)
                            ResultsObj = SQLCmd.ExecuteScalar
                            ' ResultsObj is a String here (ExecuteScalar's result converted
                            ' implicitly), so CDbl parses it back to a number for the comparison.
                            If CDbl(ResultsObj) > gvi_NumOfPaidUsers AndAlso gs_Lickey <> "" Then
                                'If the response indicates that the number of users allowed is exceeded
                                'inform user
                                Dim sMessage As String
                                sMessage = "Agent has detected that the number of employees marked" & vbLf
                                sMessage = sMessage & "as users exceeds the authorized user limit. To purchase " & vbLf
                                sMessage = sMessage & "additional licenses, please call your software vendor." & vbLf
                                sMessage = sMessage & "Agent will reset all employees as non-users. Please login" & vbLf
                                sMessage = sMessage & "as 'SUPERVISOR'."
                                MessageBox.Show(sMessage, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' Deletes every row with the prefix, not just the excess. Every
                                ' such employee must then be reassigned, which is what the message
                                ' asks the user to do as SUPERVISOR.
                                sCmd = "Delete From WebUsers Where Left(Misc1,4)='AG100';"
                                SQLCmd = New OleDb.OleDbCommand(sCmd, cnGlobal)
                                SQLCmd.ExecuteNonQuery()
                                ResultsObj = 0
                                SQLCmd.Dispose()
                            End If
                            ' The connection is closed before gp_cnGlobal(False, "") so that the
                            ' form leaves no open connection behind.
                            If cnGlobal.State = ConnectionState.Open Then cnGlobal.Close()
                            gp_cnGlobal(False, "")
                            Me.Cursor = Cursors.Default
                            ' gb_success is True here, so frmLogin_FormClosed does not end the
                            ' thread when the form closes.
                            Me.Close()
                            Me.Dispose()
                            fi_formLoadCompleted = -1
                        Else
                            ' Time-lock result of zero or below: the form closes as a successful
                            ' login. gb_success stays True, so the application keeps running.
                            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                            txtUserID.Focus()
                            Me.Close()
                            Me.Dispose()
                            fi_formLoadCompleted = -1
                        End If
                    End If
                End If
            Catch excep As Exception
                gp_ExceptionHandler(excep, False, "BillQuick Agent 2009", True)
            End Try


        Catch excep As Exception
            gp_ExceptionHandler(excep, False, "BillQuick Agent 2009", True)

        End Try
    End Sub
    ''' <summary>
    ''' Refreshes gs_SecurityOn from SUPERVISOR's security row, then checks WebUsers membership
    ''' (except for evaluation copies). When security is on, it compares the password through
    ''' ff_getSecuritySettings, which sets gs_UserID. It succeeds when gs_UserID matches the typed
    ''' ID (ignoring case) or security is off, and gf_UserLog returns 0. The result starts as True
    ''' and is cleared on each failure.
    ''' </summary>
    Private Function fp_CheckUser(ByVal uID As String, ByVal Pwd As String) As Boolean
        Try
            Dim i_Ret As Short
            Dim strPwd As String
            Dim UserLogonCount As Integer
            Dim SqlCommand As OleDb.OleDbCommand
            Dim CurrentUserLoginCount As Object
            Dim UserMsg As String
            Dim sCmd As String

            fp_CheckUser = True

            'SECURITY FIX: LOGIN ACCOUNT NOW USES LAUNCHER ID.
            'OWNER ACCOUNT, ID 'SUPERVISOR' HAS A DIFFERENT SECURITY TABLE ENTRY THAT IS HANDLED 
            'IN THE CODE OF LOGIN.CHECK_USER.
            strPwd = Trim(Pwd)
            ' ff_getSecuritySettings reads gs_TempUserID and gs_TempPassword when GetUpassword is
            ' True. They must be set before fp_isSecurityOn runs, because that call passes True as
            ' well.
            gs_TempUserID = Trim(uID)
            gs_TempPassword = strPwd
            ' Stored as the strings "True"/"False" because cmdok_Click and the checks below
            ' compare text, not Booleans.
            If fp_isSecurityOn() Then
                gs_SecurityOn = "True"
            Else
                gs_SecurityOn = "False"
            End If
            If gs_TempUserID = "" Then
                fp_CheckUser = False
            Else
                ' The parameters come from txtUserID.Text rather than uID, so this count reflects
                ' the text box even if a different uID is passed in.
                sCmd = " SELECT COUNT(*) "
                sCmd = sCmd & " FROM WebUsers"
                sCmd = sCmd & " WHERE (((WebUsers.EmployeeID)=?) AND((WebUsers.Misc1)= ?));"
                ' Opens cnGlobal with gs_ConnectString before the command is built on it.
                gp_cnGlobal(True, gs_ConnectString)
                SqlCommand = New OleDb.OleDbCommand(sCmd, cnGlobal)
                SqlCommand.Parameters.AddWithValue("@EmployeeID", txtUserID.Text)
                SqlCommand.Parameters.AddWithValue("@Misc1", gs_ProdCode)
                CurrentUserLoginCount = SqlCommand.ExecuteScalar()
                UserLogonCount = CInt(CurrentUserLoginCount)
                If Not SqlCommand Is Nothing Then
                    SqlCommand.Dispose()
                    SqlCommand = Nothing
                End If
                If Not CurrentUserLoginCount Is Nothing Then
                    CurrentUserLoginCount = Nothing
                End If
                ' Membership is enforced only for non-evaluation copies, and SUPERVISOR is exempt.
                ' On refusal the controls are re-enabled and the function returns False.
                If gi_EvalCopy = False Then
                    If UserLogonCount = 0 And Not UCase(gs_TempUserID) = "SUPERVISOR" Then
                        UserMsg = "User ID '" & UCase(gs_TempUserID) & "' is not a BillQuick Agent User. " & vbCrLf & vbCrLf
                        UserMsg = UserMsg & "It seems you may have typed incorrect User ID or you have not authorized any employees" & vbCrLf
                        UserMsg = UserMsg & "to use BillQuick Agent. To add BillQuick Agent user, click on the ""Assign Users"" tab and sign in" & vbCrLf
                        UserMsg = UserMsg & "with supervisor account. Select and assign the employees that you want to use BillQuick Agent." & vbCrLf
                        MessageBox.Show(UserMsg, "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        fp_CheckUser = False
                        txtUserID.Enabled = True
                        txtPwd.Enabled = True
                        cmdok.Enabled = True
                        cmdcancel.Enabled = True
                        Exit Function
                    End If

                End If

                If gs_SecurityOn = "True" Then
                    ' Only the side effects matter here, because strResult is passed as a literal.
                    ' For example, a wrong password makes ff_getSecuritySettings set
                    ' "#Incorrect#Password#", and UCase turns that into the marker tested below.
                    i_Ret = ff_getSecuritySettings(0, uID, "", "", True)
                    If UCase(gs_UserID) = "#INCORRECT#PASSWORD#" Then
                        MessageBox.Show("The password does not match the User ID.", "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        cmdok.Enabled = True
                        fp_CheckUser = False
                        Exit Function
                    End If
                End If

                ' With security off, the ID match is skipped. With security on, gs_UserID equals
                ' the typed ID only after a matching password or after the "H" default branch in
                ' ff_getSecuritySettings.
                If UCase(gs_TempUserID) = UCase(gs_UserID) Or gs_SecurityOn = "False" Then
                    cmdcancel.Enabled = True


                    ' A return of 0 is taken as success. The password that ff_getSecuritySettings
                    ' loaded into gs_Password is then cleared.
                    i_Ret = gf_UserLog(gs_TempUserID, "LOGON")
                    If i_Ret = 0 Then
                        gs_Password = ""
                    Else
                        GoTo Not_AuthorizedUSER
                    End If

                Else
                    ' Reached when security is on and the IDs differ. The cancel button is
                    ' disabled and the function returns False.
                    UserMsg = "You must log in to gain access to your BillQuick database. To disable" & vbCrLf
                    UserMsg = UserMsg & "this message in future, you can check the ""Remember"" check box" & vbCrLf
                    UserMsg = UserMsg & "prior to clicking on the 'Log In' button." & vbCrLf
                    MessageBox.Show(UserMsg, "BillQuick Agent", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPwd.Text = ""
                    cmdok.Enabled = True
                    cmdcancel.BringToFront()
                    cmdcancel.Enabled = False
                    fp_CheckUser = False

                End If
            End If
           
        Catch excep As Exception
            ' Any exception reports through gp_ExceptionHandler and makes the login fail.
            gp_ExceptionHandler(excep, False, "BillQuick Agent 2009", True)
            fp_CheckUser = False
        End Try
        Exit Function

Not_AuthorizedUSER:
    End Function
    ''' <summary>
    ''' Uses its own connection built from gs_ConnectString, separate from cnGlobal. It reads the
    ''' Settings row for (moduleID, EmpID) and falls back to built-in defaults when there is none.
    ''' It returns 0 on success, or 1 with strErrMsg filled and strResult emptied when an exception
    ''' occurs.
    ''' </summary>
    Private Function ff_getSecuritySettings(ByVal moduleID As Short, ByVal EmpID As String, ByRef strResult As String, _
                                            ByRef strErrMsg As String, Optional ByRef GetUpassword As Boolean = False) As Short
        Dim SQL As String
        Dim CMD As OleDb.OleDbCommand
        Dim strUTemp, upwdOnly As String
        Dim cn As New OleDb.OleDbConnection
        Try
            SQL = "SELECT Settings FROM SecurityTable WHERE ModuleID=?"
            SQL = SQL & " AND EmployeeID=?;"

            With cn

                .ConnectionString = gs_ConnectString
                .Open()
            End With

            CMD = New OleDb.OleDbCommand(SQL, cn)
            ' The parameters must follow the order of the "?" markers: ModuleID first, then
            ' EmployeeID.
            CMD.Parameters.AddWithValue("@ModuleID", CInt(moduleID))
            CMD.Parameters.AddWithValue("@EmployeeID", EmpID)
            strResult = CMD.ExecuteScalar()
            'CHECK IF RECORD EXISTS IN DBASE DEFAULTTABLE FILE.
            'IF IT EXISTS THEN RETURN SETTINGS. IF NOT,
            'AND IT IS THE SUPERVISOR ACCOUNT, RETURN DEFAULT SETTINGS FOR 'S' ACCOUNT
            'IF IT IS AN OPERATOR ACCOUNT, RETURN DEFAULT SETTINGS THAT ARE EQUALLY RESTRICTIVE
            'AS THE ORIGINAL SETTINGS OF FLEX IV-ENTER. THIS IS VIA 'H' ACCOUNT.

            If strResult Is Nothing Then strResult = ""
            If strResult <> "" Then
                If moduleID = 0 Then
                    're-loading the setting
                    If moduleID = 0 Then
                        ' A module 0 row holds encrypted text, then "|", then flags. Remove keeps
                        ' the bar, so "enc|1|0|" becomes the decrypted text followed by "|1|0|". A
                        ' value with no bar makes Substring throw, and the Catch returns 1.
                        upwdOnly = strResult.Substring(0, strResult.IndexOf("|"))
                        strUTemp = strResult.Remove(0, strResult.IndexOf("|"))
                        upwdOnly = DoDecrypt(upwdOnly)
                        strResult = upwdOnly.Trim & strUTemp.Trim
                    End If
                    ' With GetUpassword set, the decrypted password is compared to gs_TempPassword
                    ' with case ignored. gs_UserID then becomes either the typed ID or the
                    ' mixed-case marker.
                    If GetUpassword = True Then
                        gs_Password = Trim(upwdOnly)
                        If UCase(gs_TempPassword) = UCase(gs_Password) Then
                            gs_UserID = gs_TempUserID
                        Else
                            gs_UserID = "#Incorrect#Password#"
                        End If

                    End If
                End If
            Else
                ' When there is no row, SUPERVISOR gets "S" defaults. Only the "H" branch assigns
                ' gs_UserID, which lets fp_CheckUser's ID comparison match for an employee without
                ' a row.
                If EmpID.Trim.ToUpper = "SUPERVISOR" Then
                    strResult = gf_getDefaultSecuritySettings(EmpID, "S", moduleID)
                Else
                    'Any other account gets the 'H' type of settings.
                    strResult = gf_getDefaultSecuritySettings(EmpID, "H", moduleID)
                    gs_UserID = gs_TempUserID
                End If
            End If
            CMD = Nothing
            'Close connections
            cn.Close()
            cn = Nothing
            ff_getSecuritySettings = 0
            Exit Function

        Catch excep As Exception
            ' The message and stack trace go back through strErrMsg, because this function reports
            ' errors by return code rather than by a dialog.
            strErrMsg = excep.Message & vbNewLine & "(" & excep.StackTrace & ")" & vbNewLine
            strResult = String.Empty
            ff_getSecuritySettings = 1
            Exit Function
        Finally
            If Not CMD Is Nothing Then CMD = Nothing
            ' Finally also runs after both Exit Function statements. On the normal path cn is
            ' already Nothing, so the close here only matters after an exception.
            If Not cn Is Nothing Then cn.Close()
        End Try

    End Function
   
    ''' <summary>
    ''' Security is on when the character after the first "|" in SUPERVISOR's module 0 settings is
    ''' "1". The call passes GetUpassword True, so it also updates gs_Password and gs_UserID from
    ''' gs_TempPassword.
    ''' </summary>
    Private Function fp_isSecurityOn() As Boolean
        Try
            Dim strSettings As String
            Dim strErrorMessage As String
            Dim strUser As String
            Dim icontinue As Short
            Dim iStartPos As Int16
            Dim SecurityFlag As String
            Dim iRet As Short
            icontinue = 0
            strUser = "SUPERVISOR"
            iRet = ff_getSecuritySettings(icontinue, strUser, strSettings, strErrorMessage, True)
            'Start of the setting for Security
            If iRet = 0 Then


                ' InStr is 1-based and returns 0 when there is no bar, in which case Mid reads the
                ' first character. For the default "SUPERVISOR|0|1|…", the bar is at 11 and Mid(…,
                ' 12, 1) gives "0", so security is off.
                iStartPos = InStr(strSettings, "|")
                If iStartPos < 0 Then
                    fp_isSecurityOn = False
                End If
                SecurityFlag = Mid(strSettings, iStartPos + 1, 1)
                ' Under Option Strict Off the string is converted to a number for this comparison.
                ' A non-numeric character throws, the Catch handles it, and the function returns
                ' its default False.
                If SecurityFlag = 1 Then
                    fp_isSecurityOn = True
                Else
                    fp_isSecurityOn = False

                End If
            Else
                fp_isSecurityOn = False
            End If
        Catch excep As Exception
            gp_ExceptionHandler(excep, False, "BillQuick Agent 2009", True)
        End Try
    End Function
    ''' <summary>
    ''' Built-in settings for modules 0 to 31 at levels "S" and "H". Module 0 is prefixed with empID
    ''' so that it has the same layout as a decrypted module 0 row. The "M" and "L" levels, unknown
    ''' levels and modules outside 0 to 31 return Nothing.
    ''' </summary>
    Public Function gf_getDefaultSecuritySettings(ByVal empID As String, ByVal level As String, ByVal moduleID As Integer) As String
        Select Case level.Trim.ToUpper
            Case Is = "S" 'Gets Super level
                Select Case moduleID
                    Case 0
                        ' The "0" after the first bar is the flag that fp_isSecurityOn reads, so a
                        ' SUPERVISOR with no stored row means security is off.
                        Return empID & "|0|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 1
                        Return "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 2
                        Return "1|1|1|1|1|"
                    Case 3
                        Return "1|1|1|"
                    Case 4
                        Return "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 5
                        Return "1|1|1|1|1|1|1|1|"
                    Case 6
                        Return "1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 7
                        Return "1|1|"
                    Case 8
                        Return "1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 9
                        Return "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 10
                        Return "1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 11
                        Return "1|1|1|1|1|1|"
                    Case 12
                        Return "1|1|1|1|1|1|"
                    Case 13
                        Return "1|1|1|1|1|1|1|1|1|"
                    Case 14
                        Return "1|1|1|1|1|1|1|"
                    Case 15
                        Return "1|1|"
                    Case 16
                        Return "1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 17
                        Return "1|1|1|1|"
                    Case 18
                        Return "1|1|1|1|"
                    Case 19
                        Return "1|1|1|1|"
                    Case 20
                        Return "1|1|1|1|"
                    Case 21
                        Return "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 22
                        Return "1|1|1|1|"
                    Case 23
                        Return "1|1|1|1|1|1|1|"
                    Case 24
                        Return "1|"
                    Case 25
                        Return "1|"
                    Case 26
                        Return "1|1|"
                    Case 27
                        Return "1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 28
                        Return "1|1|1|1|1"
                    Case 29
                        Return "1|1|1|1|1|"
                    Case 30
                        Return "1|1|"
                    Case 31
                        Return "1|1|1|1|1|"
                End Select
            Case Is = "H"
                Select Case moduleID
                    Case 0
                        ' "H" differs from "S" here by a "1" after the first bar, and below by
                        ' zeros in modules 8, 10 and 28.
                        Return empID & "|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 1
                        Return "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 2
                        Return "1|1|1|1|1|"
                    Case 3
                        Return "1|1|1|"
                    Case 4
                        Return "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 5
                        Return "1|1|1|1|1|1|1|1|"
                    Case 6
                        Return "1|1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 7
                        Return "1|1|"
                    Case 8
                        Return "1|1|1|1|1|1|1|1|1|1|1|1|1|0|1|1|1|"
                    Case 9
                        Return "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 10
                        Return "1|1|1|1|1|1|1|1|1|1|1|1|1|1|0|1|1|"
                    Case 11
                        Return "1|1|1|1|1|1|"
                    Case 12
                        Return "1|1|1|1|1|1|"
                    Case 13
                        Return "1|1|1|1|1|1|1|1|1|"
                    Case 14
                        Return "1|1|1|1|1|1|1|"
                    Case 15
                        Return "1|1|"
                    Case 16
                        Return "1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 17
                        Return "1|1|1|1|"
                    Case 18
                        Return "1|1|1|1|"
                    Case 19
                        Return "1|1|1|1|"
                    Case 20
                        Return "1|1|1|1|"
                    Case 21
                        Return "1|1|1|1|1|1|1|1|1|1|1|"
                    Case 22
                        Return "1|1|1|1|"
                    Case 23
                        Return "1|1|1|1|1|1|1|"
                    Case 24
                        Return "1|"
                    Case 25
                        Return "1|"
                    Case 26
                        Return "1|1|"
                    Case 27
                        Return "1|1|1|1|1|1|1|1|1|1|1|1|1|"
                    Case 28
                        Return "0|1|1|1|1"
                    Case 29
                        Return "1|1|1|1|1| "
                    Case 30
                        Return "1|1|"
                    Case 31
                        Return "1|1|1|1|1|"
                End Select
            ' Every Case in "M" and "L" is empty, so these levels fall through and the function
            ' returns Nothing.
            Case Is = "M"
                Select Case moduleID
                    Case 0
                    Case 1
                    Case 2
                    Case 3
                    Case 4
                    Case 5
                    Case 6
                    Case 7
                    Case 8
                    Case 9
                    Case 10
                    Case 11
                    Case 12
                    Case 13
                    Case 14
                    Case 15
                    Case 16
                    Case 17
                    Case 18
                    Case 19
                    Case 20
                    Case 21
                    Case 22
                    Case 23
                    Case 24
                    Case 25
                    Case 26
                    Case 27
                    Case 28
                    Case 29
                    Case 30
                    Case 31
                End Select
            Case Is = "L"
                Select Case moduleID
                    Case 0
                    Case 1
                    Case 2
                    Case 3
                    Case 4
                    Case 5
                    Case 6
                    Case 7
                    Case 8
                    Case 9
                    Case 10
                    Case 11
                    Case 12
                    Case 13
                    Case 14
                    Case 15
                    Case 16
                    Case 17
                    Case 18
                    Case 19
                    Case 20
                    Case 21
                    Case 22
                    Case 23
                    Case 24
                    Case 25
                    Case 26
                    Case 27
                    Case 28
                    Case 29
                    Case 30
                    Case 31
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Saves LastUserID and chkRemember under this form's name. These are different keys from the
    ''' CHKPWD/UserID/UserPWD values that frmLogin_Load reads.
    ''' </summary>
    Private Sub cmdcancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdcancel.Click
        If chkremember.CheckState = CheckState.Checked Then
            gf_SaveRegSetting("Software\BRINOMEX\BQ100", Me.Name, "LastUserID", txtUserID.Text.Trim.ToUpper)
            gf_SaveRegSetting("Software\BRINOMEX\BQ100", Me.Name, "chkRemember", "1")
        Else
            gf_SaveRegSetting("Software\BRINOMEX\BQ100", Me.Name, "LastUserID", "")
            gf_SaveRegSetting("Software\BRINOMEX\BQ100", Me.Name, "chkRemember", "0")
        End If

        ' gp_CloseGlobal is done through gp_cnGlobal(False, "") only when cnGlobal is open.
        If cnGlobal.State = ConnectionState.Open Then
            gp_cnGlobal(False, "")
        End If
        ' When the dialog was opened from the login menu, cancel stops after saving settings and
        ' leaves the form open.
        If gb_ClickedFromLoginMenu = True Then Exit Sub
        ' Otherwise frmAgent's skip-warning box is cleared and gb_DBChanged is set before the form
        ' is disposed and the application exits.
        frmAgent.DefInstance.chkSkipWarning.Checked = False
        gb_DBChanged = True
        Me.Dispose()
        Me.Close()
        'End The Program
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Closing without a successful login ends the thread's message loop, unless the dialog came
    ''' from the login menu. gb_Logindialogshown is set either way.
    ''' </summary>
    Private Sub frmLogin_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        gb_Logindialogshown = True
        If gb_ClickedFromLoginMenu = True Then Exit Sub
        If gb_success = False Then
            Application.ExitThread()
        End If
    End Sub

    ''' <summary>
    ''' Shows the company name and restores the remember flag. The registry string "1" converts
    ''' implicitly to CheckState.Checked.
    ''' </summary>
    Private Sub frmLogin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim UserID, Upassword, strpass As String
        LblLogin.Text = "Company: " & gs_CoName
        chkremember.CheckState = gf_GetRegSetting("CHKPWD", "0")

        ' With remember on, the saved ID and decrypted password fill the fields and submit
        ' automatically. Opening from the login menu only fills them.
        If chkremember.CheckState = CheckState.Checked Then
            UserID = gf_GetRegSetting("UserID", "").Trim
            strpass = gf_GetRegSetting("UserPWD", "")
            Upassword = DoDecrypt(strpass)
            txtUserID.Text = UserID
            txtPwd.Text = Upassword

            If gb_ClickedFromLoginMenu = True Then Exit Sub
            cmdok_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        gp_ShowHelp(22, Me)
    End Sub

    ''' <summary>
    ''' Enter in the password box submits exactly as the OK button does.
    ''' </summary>
    Private Sub txtPwd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPwd.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdok_Click(Nothing, Nothing)
        End If
    End Sub
End Class
