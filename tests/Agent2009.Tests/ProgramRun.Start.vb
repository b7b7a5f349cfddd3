Imports Agent2009

' What the start, wizard and login jobs add to a run: an Agent database of the older layout, and a
' way to stop the login at the licence refusal, which goes on to End the process.
Partial Friend Class ProgramRun
    ' An Agent database as the version before report groups kept it: Agent, Report and
    ' AutoRunSettings as the program's DDL makes them; no ReportGroup, AGSTable or relations.
    Friend Function OlderAgentDb() As String
        Dim file As String = Path.Combine(Folder, "AG90") & "\Agent.mdb"
        Directory.CreateDirectory(Path.Combine(Folder, "AG90"))
        Dim connect As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file & ";Jet OLEDB:Database Password=" & gs_DBAPpwd
        Dim catalog As New ADOX.Catalog
        catalog.Create(connect)
        catalog.let_ActiveConnection(connect)
        gp_NTAgentEmployeeSQL(catalog)
        gp_NTQuerySQL(catalog)
        gp_NTAutoRunSQL(catalog)
        Return file
    End Function

    ' The licence refusal calls Application.Exit and then End, which would end the test process.
    ' A hidden form, opened before the job's forms, refuses that exit by raising StoppedAt out
    ' of Application.Exit: the job stops in its own error handling. Dispose the result after.
    Friend Function StopAtExit() As IDisposable
        Dim sentinel As New Form With {.ShowInTaskbar = False, .Opacity = 0}
        AddHandler sentinel.FormClosing, Sub(sender As Object, e As FormClosingEventArgs)
                                             If e.CloseReason = CloseReason.ApplicationExitCall Then Throw New StoppedAt()
                                         End Sub
        sentinel.Show()
        Return sentinel
    End Function

    Friend Class StoppedAt
        Inherits Exception
        Friend Sub New()
            MyBase.New("The test stopped the job here.")
        End Sub
    End Class
End Class
