Option Strict Off
Option Explicit On

Imports System.Data.OleDb

''' <summary>
''' Start-up of the service: finds the Agent database where the program records it, opens it,
''' checks the company database its settings name and loads the values the timer uses.
''' </summary>
Module mdlSetValues

    ' Results of gf_getSecuritySettings.
    Public Enum ReturnCodes
        Success = 0
        DBError = 1
    End Enum

    ''' <summary>
    ''' Returns True when no database is available (the service then stops), False when the
    ''' Agent and company databases are open and the settings are loaded.
    ''' </summary>
    Public Function setValues() As Boolean
        Try
            gs_AgentDir = Trim(gf_GetDBfromReg(".DEFAULT\Software\BRINOMEX\AG100\", "AgentDatabase"))
            If gs_AgentDir = "" OrElse Not System.IO.File.Exists(gs_AgentDir) Then
                WriteToEventLog("Agent database not found", , EventLogEntryType.Error)
                Return True
            End If
            gs_ConnectAgent = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & gs_AgentDir & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
            If conAG.State <> ConnectionState.Closed Then conAG.Close()
            conAG.ConnectionString = gs_ConnectAgent
            conAG.Open()

            ' The company database as the program's settings name it.
            gs_DBDir = gf_GetRegSetting("Database", "")
            If gf_GetRegSetting("CHKSQLSERVER", "") = "1" Then
                gs_DataProvider = "SQL"
                gs_InitialCatalog = gs_DBDir
                gs_ServerName = gf_GetRegSetting("SERVERNAME", "")
                gs_DBUserid = gf_GetRegSetting("SQLsaID", "")
            Else
                gs_DataProvider = "JET"
            End If
            If Not gf_CheckValidDB(gs_DBDir) Then Return True

            gs_NotifyMinutes = gf_GetRegSetting("NotifyMinutes", "60")
            gb_SendAutoEmail = gf_GetRegSetting("SendAutoEmail", "0") = "1"
            gs_CCMgr = gf_GetRegSetting("CCManager", "") = "1"
            gb_RunAt = gf_GetRegSetting("RunAt", "0") = "1"
            gs_RunAtTime = gf_GetRegSetting("RunAtTime", "9:00 AM")
            gs_LastTmrProcCall = gf_GetRegSetting("LastTmrProcCall", "01/01/1900")
            gs_ReportDir = gf_GetRegSetting("Reports", "")
            gs_WeekDay = gf_GetSettings(cnGlobal, "WEEK", "WEEKBEGINDAY")
            ' Ten days back, so the first tick runs the checks at once.
            fv_lastQueryTime = System.DateTime.FromOADate(Now.ToOADate - 10)

            Daily_AgentMsg = fp_NewAgentMsgTable()
            Weekly_AgentMsg = fp_NewAgentMsgTable()
            Return False
        Catch ex As Exception
            WriteToEventLog(ex.Message, , EventLogEntryType.Error)
            Return True
        End Try
    End Function

    ' The columns the time-card check fills and the reminder mail reads.
    Private Function fp_NewAgentMsgTable() As DataTable
        Dim ldt_Msg As New DataTable("f_AgentMsg")
        For Each ls_Column As String In New String() {"EmpLName", "EmpFName", "Status", "EmployeeID", "Frequency", "EmpEmail", "IsSub", "MgrEmail", "CC"}
            ldt_Msg.Columns.Add(ls_Column, GetType(String))
        Next
        Return ldt_Msg
    End Function

End Module
