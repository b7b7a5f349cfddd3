Imports System.IO
Imports System.Runtime.InteropServices
Public Module mdlMain
    ''' <summary>
    ''' CheckService replaces this controller with one bound to "Agent2009", but main and
    ''' InstallService never read it.
    ''' </summary>
    Private myService As ServiceProcess.ServiceController = New ServiceProcess.ServiceController
    <STAThread()>
    Public Sub main(ByVal args() As String)
        Dim strInstall As String = "install"
        Dim strInstallServicePathandFile As String = ""
        If args.Length > 0 Then
            ' The test ignores case, so "/U" also selects uninstall; any other switch falls
            ' through and is treated as the service path.
            If args(0).ToString.ToLower = "/u" Or args(0).ToString.ToLower = "\u" Then
                strInstall = "uninstall"
                If args.Length > 1 Then
                    strInstallServicePathandFile = args(1)
                End If
            Else
                strInstallServicePathandFile = args(0)
            End If
        End If
        Try
            ' A False return and a thrown exception both log a failure, but only the exception
            ' path logs as Error and includes its message.
            If InstallService(strInstall, strInstallServicePathandFile) Then
                If strInstall = "install" Then
                    WriteToEventLog("Agent Service 2009 Installed Successfully.")
                Else
                    WriteToEventLog("Agent Service 2009 UnInstalled Successfully.")
                End If
            Else
                If strInstall = "install" Then
                    WriteToEventLog("Agent Service 2009 Installation failed.")
                Else
                    WriteToEventLog("Agent Service 2009 UnInstallation failed.")
                End If
            End If
        Catch ex As Exception
            Dim strFailure As String
            If strInstall = "install" Then
                strFailure = "Agent Service 2009 Installation failed " & vbCrLf
            Else
                strFailure = "Agent Service 2009 UnInstallation failed " & vbCrLf
            End If
            ' WriteToEventLog catches its own errors and returns False, so a failed log write here
            ' is not rethrown.
            WriteToEventLog(strFailure & ex.Message, , EventLogEntryType.Error)
        End Try
    End Sub
    Public Sub CheckService()
        ' Constructing the controller does not check whether the service exists.
        Dim ServiceControl As New System.ServiceProcess.ServiceController("Agent2009")
        myService = ServiceControl
    End Sub
    Public Function InstallService(ByVal strInstallOption As String, Optional ByVal strInstallServicePathandFile As String = "") As Boolean
        Dim oProc As New Process()
        Dim stdOut As String
        Dim netframeworkpath As String
        netframeworkpath = RuntimeEnvironment.GetRuntimeDirectory()
        Dim sCurrentDirectory As String
        sCurrentDirectory = Directory.GetCurrentDirectory
        ' With no path argument, the target is AgentService.exe in the process's current
        ' directory, which may differ from the installer's own folder.
        Dim strServiceLocation As String = """" & sCurrentDirectory & "\AgentService.exe"""
        ' Quotes are stripped and the path is re-quoted, so C:\a b\x.exe arrives as one quoted
        ' argument whether or not it was quoted.
        If strInstallServicePathandFile <> "" Then strServiceLocation = """" & strInstallServicePathandFile.Replace("""", "") & """"
        ' installutil reads an argument that begins with "/" (a rooted path under Unix) as a switch,
        ' so it runs in the service's folder and is given the file name alone.
        Dim strServiceFile As String = Path.GetFullPath(strServiceLocation.Replace("""", "").Replace("\", Path.DirectorySeparatorChar))
        ' Backslashes become the platform separator, and relative paths resolve against the
        ' current directory; the working directory then makes the bare file name below resolve.
        oProc.StartInfo.WorkingDirectory = Path.GetDirectoryName(strServiceFile)
        strServiceLocation = """" & Path.GetFileName(strServiceFile) & """"
        ' Only the exact string "install" installs; any other option value runs installutil with
        ' /u.
        If strInstallOption = "install" Then
            oProc.StartInfo.FileName = Path.Combine(netframeworkpath, "installutil.exe")
            oProc.StartInfo.Arguments = strServiceLocation
        Else
            oProc.StartInfo.FileName = Path.Combine(netframeworkpath, "installutil.exe")
            oProc.StartInfo.Arguments = "/u " & strServiceLocation
        End If
        oProc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        oProc.StartInfo.RedirectStandardOutput = True
        oProc.StartInfo.UseShellExecute = False
        oProc.EnableRaisingEvents = True
        oProc.Start()
        ' Reading all output before WaitForExit keeps the child from blocking on a full pipe; the
        ' captured text is never examined.
        stdOut = oProc.StandardOutput.ReadToEnd()
        oProc.WaitForExit()
        ' Any nonzero exit code, such as 1, returns False.
        If oProc.ExitCode <> 0 Then
            Return False
        End If
        Return True
    End Function
    Public Function WriteToEventLog(ByVal Entry As String, Optional ByVal AppName As String = "Agent Service Installer 2009", Optional ByVal EventType As EventLogEntryType = EventLogEntryType.Information, Optional ByVal LogName As String = "VelroVio") As Boolean
        Dim objEventLog As New EventLog()
        Try
            'Register the App as an Event Source
            If Not EventLog.SourceExists(AppName) Then
                EventLog.CreateEventSource(AppName, LogName)
            End If
            objEventLog.Source = AppName
            'WriteEntry is overloaded; this is one
            'of 10 ways to call it
            objEventLog.WriteEntry(Entry, EventType)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
