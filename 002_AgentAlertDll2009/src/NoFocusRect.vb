' Infragistics draw filter that claims one draw phase in GetPhasesToFilter and returns True for it
' from DrawElement, telling the framework the phase was handled so its default drawing is skipped.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Public Class NoFocusRect
    Implements IUIElementDrawFilter

    Public Function DrawElement(ByVal drawPhase As Infragistics.Win.DrawPhase, ByRef drawParams As Infragistics.Win.UIElementDrawParams) As Boolean Implements Infragistics.Win.IUIElementDrawFilter.DrawElement
        Return True
    End Function

    Public Function GetPhasesToFilter(ByRef drawParams As Infragistics.Win.UIElementDrawParams) As Infragistics.Win.DrawPhase Implements Infragistics.Win.IUIElementDrawFilter.GetPhasesToFilter
        Return CType(32768, DrawPhase)
    End Function
End Class
