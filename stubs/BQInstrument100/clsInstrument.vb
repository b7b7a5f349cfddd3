' Stand-in for the maker's usage tracking (BQInstrument100.clsInstrument): nothing is tracked here.
Namespace BQInstrument100
    Public Class clsInstrument
        Public Sub StartUsageTrack(ByVal formName As String)
        End Sub

        Public Sub EndUsageTrack(ByVal formName As String)
        End Sub
    End Class
End Namespace
