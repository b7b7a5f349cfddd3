' Stand-in for the control suite's application styling (Infragistics.Win.AppStyling): style
' libraries are not read here; loading one changes nothing.

Namespace Infragistics.Win.AppStyling

    Public NotInheritable Class StyleManager
        Private Sub New()
        End Sub

        ''' <summary>Loads a style library file; a missing or unreadable file is ignored.</summary>
        Public Shared Sub Load(ByVal fileName As String)
        End Sub
    End Class

End Namespace
