Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.ServiceProcess

''' <summary>
''' Found by installutil: registers the service under the name the program looks it up by.
''' </summary>
<RunInstaller(True)> _
Public Class ProjectInstaller
    Inherits System.Configuration.Install.Installer

    Public Sub New()
        MyBase.New()
        Dim lp_Process As New ServiceProcessInstaller
        lp_Process.Account = ServiceAccount.LocalSystem
        Dim ls_Service As New ServiceInstaller
        ls_Service.ServiceName = "Agent2009"
        ls_Service.DisplayName = "Agent2009"
        ls_Service.StartType = ServiceStartMode.Manual
        Installers.AddRange(New System.Configuration.Install.Installer() {lp_Process, ls_Service})
    End Sub

End Class
