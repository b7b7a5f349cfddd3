Imports System.Reflection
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

    ' Answers message boxes as Dialogs does, except that the one holding stopText, once answered,
    ' raises StoppedAt out of the box: the job goes no further than its own error handling. A
    ' timer that raised ticks no more, so one timer stops and another answers. Dispose the result
    ' to stop answering.
    Friend Function StopAt(ByVal stopText As String) As IDisposable
        Dialogs.Dispose()
        Dim answer As New Timer With {.Interval = 50}
        Dim stopper As New Timer With {.Interval = 50}
        Dim box As Func(Of Boolean, Form) =
            Function(stopping) Application.OpenForms.Cast(Of Form)().FirstOrDefault(
                Function(f) f.Modal AndAlso f.GetType().Name = "MessageBoxForm" AndAlso BoxText(f).Contains(stopText) = stopping)
        AddHandler answer.Tick, Sub() Close(box(False))
        AddHandler stopper.Tick, Sub()
                                     If Close(box(True)) Then Throw New StoppedAt()
                                 End Sub
        AddHandler answer.Disposed, Sub() stopper.Dispose()
        answer.Start()
        stopper.Start()
        Return answer
    End Function

    Private Shared Function BoxText(ByVal f As Form) As String
        Return CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
    End Function

    Private Function Close(ByVal f As Form) As Boolean
        If f Is Nothing Then Return False
        Dialogs.Messages.Add(BoxText(f))
        f.DialogResult = DialogResult.OK
        Return True
    End Function

    Friend Class StoppedAt
        Inherits Exception
        Friend Sub New()
            MyBase.New("The test stopped the job here.")
        End Sub
    End Class
End Class
