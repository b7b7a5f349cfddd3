' Prints or previews one scheduled report when a timer fires. It reads the report's settings rows
' from the Report table by group ID and report name, then builds a Jet or SQL Server connection
' string for the report's database. It checks that the database can be reached and loads company
' and activity data through a new connection only when that connection string differs from the one
' cached in lsTempConnectionString. It then builds a filter from up to six query conditions plus
' an optional appended query string. Everything is passed by position to
' Repdeclarations.gp_PrintReportNET, which prints, previews or does both.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Data.OleDb


Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form
#Region "Variables"

    
#End Region

   
#Region "Timer Report Print"
    ''' <summary>
    ''' li_QueryID goes through CInt, so a non-numeric ID throws and ends in the outer handler.
    ''' ls_PRorPV selects print ("PR"), preview ("PV") or both ("PRPV"); any other value loads the
    ''' settings but outputs nothing.
    ''' </summary>
    Public Sub gp_PrintFromTimer(ByVal li_QueryID As String, ByVal ls_PRorPV As String, ByVal repName As String)
        ' i starts at 0, is passed to every gf_CheckFilterStringTimer call, and is set to -1 once
        ' any condition has produced filter text.
        Dim i As Int16
        Dim l_iTemp As Int32
        Dim ls_ReportPath As String
        Dim ls_FilterString As String
        Dim ls_QueryString2 As String
        Dim ls_SQL As String
        Dim l_bUsesWinAuth_Rep As String
        Dim l_sDBName_Rep As String
        Dim ls_PathName As String
        Dim l_sDBPwd_Rep As String
        Dim l_bIsBQDB As Boolean
        Dim lb_PrivUse As Boolean
        Dim l_sFileString As String

        Try

            ' The six slots are filled by position for gp_PrintReportNET: 0 SQL user ID, 1 server
            ' name, 2 UsesWinAuth, 3 DBName, 4 "JET" or "SQL", 5 decrypted password.
            Dim ls_ReportMainData(5) As String
            l_bIsBQDB = False
            l_sDBPwd_Rep = ""
            ls_FilterString = ""
            lb_PrivUse = False
            Cursor.Current = Cursors.WaitCursor

            ' OLE DB matches ? placeholders by position, not by name, so the two AddWithValue
            ' calls below must stay in this order.
            ls_SQL = "SELECT * FROM Report WHERE GroupID=? AND QueryReportName=?"
            dAdapter_Report = New OleDbDataAdapter(ls_SQL, ConAG)
            dAdapter_Report.SelectCommand.Parameters.AddWithValue("@GroupID", CInt(li_QueryID))
            dAdapter_Report.SelectCommand.Parameters.AddWithValue("@QueryReportName", repName)
            ' Clearing first drops rows left from an earlier call, so the loop sees only the rows
            ' matched by this query.
            If Not l_dtSet_Report Is Nothing Then
                l_dtSet_Report.Clear()
            End If
            dAdapter_Report.Fill(l_dtSet_Report, "Tab_Report")
            With l_dtSet_Report.Tables("Tab_Report")
                ' When several rows match, each later row overwrites the path, connection string
                ' and main data, while the filter text keeps growing across rows. With no rows,
                ' the path and main data stay unset but the print step below still runs.
                For l_iTemp = 0 To .Rows.Count - 1
                    l_sFileString = Trim(.Rows(l_iTemp).Item("QueryReportName")) & ""
                    ' A blank report name ends the loop, and whatever earlier rows set is kept.
                    If l_sFileString = "" Then Exit For
                    ' The folder and the file name are joined as they are, so QueryReportpath must
                    ' end with a separator: "C:\Reports\" & "Sales.rpt" gives
                    ' "C:\Reports\Sales.rpt".
                    ls_ReportPath = .Rows(l_iTemp).Item("QueryReportpath") & l_sFileString

                    ' Codes 1 and 2 set l_bIsBQDB to True, and codes 0 and 3 set it to False. Any
                    ' other code leaves the previous value in place.
                    Select Case .Rows(l_iTemp).Item("IsBQDB")
                        Case 0 'Jetown
                            l_sDBPwd_Rep = .Rows(l_iTemp).Item("DBPwd") & ""
                            If l_sDBPwd_Rep <> "" Then
                                l_sDBPwd_Rep = DoDecrypt(l_sDBPwd_Rep)
                                System.Windows.Forms.Application.DoEvents()
                            Else
                                l_sDBPwd_Rep = ""
                                System.Windows.Forms.Application.DoEvents()
                            End If
                            l_bIsBQDB = False
                        Case 1  'BQ
                            l_sDBPwd_Rep = .Rows(l_iTemp).Item("DBPwd") & ""
                            If l_sDBPwd_Rep <> "" Then
                                l_sDBPwd_Rep = DoDecrypt(l_sDBPwd_Rep)
                                System.Windows.Forms.Application.DoEvents()
                            Else
                                l_sDBPwd_Rep = ""
                                System.Windows.Forms.Application.DoEvents()
                            End If
                            l_bIsBQDB = True
                        Case 2  'Qs
                            l_bIsBQDB = True
                        Case 3  'Timeslips
                            l_sDBPwd_Rep = .Rows(l_iTemp).Item("DBPwd") & ""
                            If l_sDBPwd_Rep <> "" Then
                                l_sDBPwd_Rep = DoDecrypt(l_sDBPwd_Rep)
                                System.Windows.Forms.Application.DoEvents()
                            Else
                                l_sDBPwd_Rep = ""
                                System.Windows.Forms.Application.DoEvents()
                            End If
                            l_bIsBQDB = False
                    End Select

                    ' This runs for every row whatever the code above chose, so the password used
                    ' below is always this row's DBPwd, decrypted when it is not blank.
                    l_sDBPwd_Rep = .Rows(l_iTemp).Item("DBPwd") & ""
                    If l_sDBPwd_Rep <> "" Then
                        l_sDBPwd_Rep = DoDecrypt(l_sDBPwd_Rep)
                    Else
                        l_sDBPwd_Rep = ""
                    End If

                    ' A blank DBName falls back to the global database folder and connection
                    ' string.
                    l_sDBName_Rep = .Rows(l_iTemp).Item("DBName") & ""
                    If l_sDBName_Rep = "" Then
                        ls_PathName = gs_DBDir
                        ls_ConnectStringForReports = gs_ConnectString
                    Else
                        ' Codes 0 and 1 connect to a password-protected Jet file, and codes 2 and
                        ' 3 connect to SQL Server. Any other code keeps the connection string from
                        ' before.
                        Select Case .Rows(l_iTemp).Item("IsBQDB")
                            Case 0, 1
                                ' For example, DBName "C:\Data\a.mdb" with password "x" gives
                                ' "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\Data\a.mdb;Jet
                                ' OLEDB:Database Password=x".
                                ls_ConnectStringForReports = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                                l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBName") & "" & _
                                ";Jet OLEDB:Database Password=" & l_sDBPwd_Rep
                            Case 2, 3
                                l_bUsesWinAuth_Rep = .Rows(l_iTemp).Item("UsesWinAuth") & ""
                                ' Any non-blank value other than "0", such as "-1" or "True",
                                ' selects Windows authentication. A blank value or "0" uses the
                                ' stored user ID and password.
                                If (l_bUsesWinAuth_Rep <> "" And l_bUsesWinAuth_Rep <> "0") Then
                                    ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & _
                                    l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBSQLServerName") & _
                                    ";Initial Catalog=" & l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBName") & _
                                    ";Integrated Security = SSPI;"
                                Else
                                    ls_ConnectStringForReports = "Provider=SQLOLEDB;Data Source=" & _
                                    l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBSQLServerName") & "" & _
                                    ";Initial Catalog=" & l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBName") & "" & _
                                    ";User ID=" & l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBSQLUserID") & "" & _
                                    ";Password=" & l_sDBPwd_Rep
                                End If
                        End Select
                    End If

                    ' The file check applies only to Jet rows (codes 0 and 1) that name a
                    ' database. `And` and `Or` evaluate every operand here, so the IsBQDB column
                    ' is read even when the file exists.
                    If (l_sDBName_Rep <> "" AndAlso (File.Exists(l_sDBName_Rep) = False And (l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("IsBQDB") = 0 Or l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("IsBQDB") = 1))) Then
                        MessageBox.Show("Agent can not find the database: (" & l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBName") & ")" & vbCrLf & " selected for the report: (" & _
                               l_sFileString & ")" & vbCrLf & _
                               "Please make sure database selected in ""Reports Scheduler-> Database Options Section"" for this report is still valid.", "BillQuick Agent 2009", _
                               MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    ' On this path the custom labels are loaded with "True" and lb_RptErr is
                    ' checked right after, which stops the run with a message. The other path
                    ' loads them with "False" and makes no check.
                    If l_bIsBQDB Then
                        Call gp_FillCustomLabelsArrays("ALL", "REPORTS", CStr(True))
                        If lb_RptErr Then 'If no credentials in Settings, (password,username)
                            MessageBox.Show("Agent was unable to connect to the database selected for the Report: (" & l_sFileString & ")" & vbCrLf & _
                               "Please make sure all database credentials are correct in ""Reports Scheduler-> Database Options Section"" for this report", "BillQuick Agent 2009", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If

                        'Makes sure that database being used for report is the same as what was used for the last report
                        'This will hold down open/closes on connection and avoid the timing out issue
                        If ls_ConnectStringForReports <> lsTempConnectionString Then


                            ' A new connection is made for each load and disposed of in Finally,
                            ' so no connection stays open after the company and activity data are
                            ' read.
                            Dim con3 As New OleDb.OleDbConnection

                            Try

                                con3.ConnectionString = ls_ConnectStringForReports

                                ' The cached string is set only after the data loads. If the open
                                ' fails, the next run with the same settings tries again here.
                                If con3.State <> ConnectionState.Open Then con3.Open()
                                ' Both loaders share the one open connection, with company info
                                ' read first and then activity defaults.
                                gp_GetCompanyInfo(con3)
                                gp_GetActivityDefaults(con3)

                                lsTempConnectionString = ls_ConnectStringForReports


                            Catch ex As Exception

                                ' A "Server does not exist" failure shows a message. Any other
                                ' failure goes to the outer handler. The report is not printed.
                                If (ex.Message).Contains("Server does not exist") Then

                                    MessageBox.Show("The scheduled report [" & l_sFileString & "] is not able to connect to the [ " & l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBName") & " ] database." & vbCrLf & _
                                        "Please make sure settings for this report are correct. You can check them by going to ""Reports Scheduler-> Database Options Section"". ", "BillQuick Agent 2009", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Sub

                                End If
                                ' Throw rethrows with the original stack, and the outer Catch
                                ' passes the exception to gp_ExceptionHandler.
                                Throw

                            Finally
                                con3.Dispose()
                                con3 = Nothing

                            End Try


                        End If
                    Else
                        Call gp_FillCustomLabelsArrays("ALL", "REPORTS", CStr(False))
                    End If
                    ' Q1On is compared with True, and Q2On to Q6On with -1, which is True's
                    ' numeric value in VB. With Option Strict Off, a Boolean True column passes
                    ' both tests.
                    If .Rows(l_iTemp).Item("Q1On") = True Then
                        ' Each non-empty condition is joined to the text before it with one space,
                        ' so "A" then "B" gives "A B".
                        ls_QueryString2 = gf_CheckFilterStringTimer(l_dtSet_Report, 1, i)
                        If ls_QueryString2 <> "" Then
                            If ls_FilterString <> "" Then
                                ls_FilterString = ls_FilterString & " " & ls_QueryString2
                            Else
                                ls_FilterString = ls_QueryString2
                            End If
                            ' From here on, later gf_CheckFilterStringTimer calls receive -1
                            ' instead of 0.
                            i = -1
                        End If
                    End If
                    If .Rows(l_iTemp).Item("Q2On") = -1 Then
                        ls_QueryString2 = gf_CheckFilterStringTimer(l_dtSet_Report, 2, i)
                        If ls_QueryString2 <> "" Then
                            If ls_FilterString <> "" Then
                                ls_FilterString = ls_FilterString & " " & ls_QueryString2
                            Else
                                ls_FilterString = ls_QueryString2
                            End If
                            i = -1
                        End If
                    End If
                    If .Rows(l_iTemp).Item("Q3On") = -1 Then
                        ls_QueryString2 = gf_CheckFilterStringTimer(l_dtSet_Report, 3, i)
                        If ls_QueryString2 <> "" Then
                            If ls_FilterString <> "" Then
                                ls_FilterString = ls_FilterString & " " & ls_QueryString2
                            Else
                                ls_FilterString = ls_QueryString2
                            End If
                            i = -1
                        End If
                    End If
                    If .Rows(l_iTemp).Item("Q4On") = -1 Then
                        ls_QueryString2 = gf_CheckFilterStringTimer(l_dtSet_Report, 4, i)
                        If ls_QueryString2 <> "" Then
                            If ls_FilterString <> "" Then
                                ls_FilterString = ls_FilterString & " " & ls_QueryString2
                            Else
                                ls_FilterString = ls_QueryString2
                            End If
                            i = -1
                        End If
                    End If
                    If .Rows(l_iTemp).Item("Q5On") = -1 Then
                        ls_QueryString2 = gf_CheckFilterStringTimer(l_dtSet_Report, 5, i)
                        If ls_QueryString2 <> "" Then
                            If ls_FilterString <> "" Then
                                ls_FilterString = ls_FilterString & " " & ls_QueryString2
                            Else
                                ls_FilterString = ls_QueryString2
                            End If
                            i = -1
                        End If
                    End If
                    If .Rows(l_iTemp).Item("Q6On") = -1 Then
                        ls_QueryString2 = gf_CheckFilterStringTimer(l_dtSet_Report, 6, i)
                        If ls_QueryString2 <> "" Then
                            If ls_FilterString <> "" Then
                                ls_FilterString = ls_FilterString & " " & ls_QueryString2
                            Else
                                ls_FilterString = ls_QueryString2
                            End If
                            i = -1
                        End If
                    End If
                    ' QueryAppend must equal vbTrue (-1). Doubled single quotes are collapsed, so
                    ' "Client = ''ABC''" becomes "Client = 'ABC'".
                    If .Rows(l_iTemp).Item("QueryAppend") = vbTrue Then
                        If Not IsDBNull(.Rows(l_iTemp).Item("QueryString")) Then
                            ls_QueryString2 = Trim(.Rows(l_iTemp).Item("QueryString")) & ""
                            ls_QueryString2 = ls_QueryString2.Replace("''", "'")
                        Else
                            ls_QueryString2 = ""
                        End If
                    Else
                        ls_QueryString2 = ""
                    End If
                    ' The appended query is wrapped in parentheses and joined with AND when QSAnd
                    ' is True, or with OR when it is False. For example, filter "X" with query "Y"
                    ' and QSAnd True gives "X AND (Y)". A filter that is only spaces counts as
                    ' empty, so the result is just "(Y)".
                    If ls_QueryString2 <> "" Then
                        If Len(Trim(ls_FilterString)) > 0 Then
                            Select Case .Rows(l_iTemp).Item("QSAnd")
                                Case True
                                    ls_FilterString = ls_FilterString & " AND (" & ls_QueryString2 & ")"
                                Case False
                                    ls_FilterString = ls_FilterString & " OR (" & ls_QueryString2 & ")"
                            End Select
                        Else
                            ls_FilterString = "(" & ls_QueryString2 & ")"
                        End If
                    End If
                    ' Null columns become empty strings so the print routine never receives
                    ' DBNull.
                    If Not IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBSQLUserID")) Then
                        ls_ReportMainData(0) = l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBSQLUserID")
                    Else
                        ls_ReportMainData(0) = ""
                    End If
                    If Not IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBSQLServerName")) Then
                        ls_ReportMainData(1) = l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBSQLServerName")
                    Else
                        ls_ReportMainData(1) = ""
                    End If
                    If Not IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("UsesWinAuth")) Then
                        ls_ReportMainData(2) = l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("UsesWinAuth")
                    Else
                        ls_ReportMainData(2) = ""
                    End If
                    If Not IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBName")) Then
                        ls_ReportMainData(3) = l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBName")
                    Else
                        ls_ReportMainData(3) = ""
                    End If
                    ' "JET" is chosen when the server name is empty, and "SQL" otherwise. For
                    ' example, DBSQLServerName "SRV1" gives "SQL".
                    If IsDBNull(ls_ReportMainData(1)) = True Or ls_ReportMainData(1) = "" Then
                        ls_ReportMainData(4) = "JET"
                    Else
                        ls_ReportMainData(4) = "SQL"
                    End If
                    ' The password is decrypted again here, separately from the connection string,
                    ' for the print routine's own login.
                    If Not IsDBNull(l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBPwd")) Then
                        ls_ReportMainData(5) = DoDecrypt(l_dtSet_Report.Tables("Tab_Report").Rows(l_iTemp).Item("DBPwd"))
                    Else
                        ls_ReportMainData(5) = ""
                    End If
                Next l_iTemp
            End With
            ' Each list has a single unset element and is passed as the data source and database
            ' lists.
            Dim ls_TDataSource(0) As String
            Dim ls_TDatabase(0) As String
            Cursor.Current = Cursors.WaitCursor
            ' "PRPV" prints first and then previews, and both calls get the same arguments.
            Select Case ls_PRorPV
                Case "PR"
                    ' The print call is skipped when the VB Err object holds error number 48.
                    ' Preview has no such check.
                    If Err.Number <> 48 Then
                        Repdeclarations.gp_PrintReportNET(ls_ReportMainData(0), ls_ReportMainData(1), ls_ReportMainData(2), ls_ReportMainData(3), ls_ReportMainData(4), ls_ReportMainData(5), "PR", ls_ReportPath, ls_FilterString, 0, ls_TDataSource, ls_TDatabase, "", lb_PrivUse, "", False, l_bIsBQDB)
                    End If

                Case "PV"
                    Repdeclarations.gp_PrintReportNET(ls_ReportMainData(0), ls_ReportMainData(1), ls_ReportMainData(2), ls_ReportMainData(3), ls_ReportMainData(4), ls_ReportMainData(5), "PV", ls_ReportPath, ls_FilterString, 0, ls_TDataSource, ls_TDatabase, "", lb_PrivUse, "", False, l_bIsBQDB)
                Case "PRPV"
                    If Err.Number <> 48 Then
                        Repdeclarations.gp_PrintReportNET(ls_ReportMainData(0), ls_ReportMainData(1), ls_ReportMainData(2), ls_ReportMainData(3), ls_ReportMainData(4), ls_ReportMainData(5), "PR", ls_ReportPath, ls_FilterString, 0, ls_TDataSource, ls_TDatabase, "", lb_PrivUse, "", False, l_bIsBQDB)
                    End If
                    Repdeclarations.gp_PrintReportNET(ls_ReportMainData(0), ls_ReportMainData(1), ls_ReportMainData(2), ls_ReportMainData(3), ls_ReportMainData(4), ls_ReportMainData(5), "PV", ls_ReportPath, ls_FilterString, 0, ls_TDataSource, ls_TDatabase, "", lb_PrivUse, "", False, l_bIsBQDB)
            End Select

        Catch ex As Exception
            ' Exceptions from any step, including those rethrown from the inner connection block,
            ' are reported here instead of reaching the timer.
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)

        Finally

            ' Finally also runs on each Exit Sub inside the Try, so the wait cursor is reset on
            ' every early return.
            Cursor.Current = Cursors.Default
        End Try

    End Sub

#End Region
End Class
