' Draw filter for grid cells: GetPhasesToFilter claims two phases only for CellUIElement, and
' DrawElement suppresses default drawing in one and draws its own right border in the other.
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid


Public Class NoRowBorders_DrawFilter
    Implements IUIElementDrawFilter

    Public Function DrawElement(ByVal drawPhase As Infragistics.Win.DrawPhase, ByRef drawParams As Infragistics.Win.UIElementDrawParams) As Boolean Implements Infragistics.Win.IUIElementDrawFilter.DrawElement
        Select Case drawPhase
            Case CType(128, DrawPhase)
                Return True
            Case CType(65536, DrawPhase)

                'Draw a dotted vertical line on the right side of the cell
                With CType(drawParams.Element, CellUIElement)
                    ' Inflate(.Rect, 0, 1) stretches the line a pixel past each end: a cell at
                    ' Y=10 with height 20 is drawn from Y=9 with height 22.
                    drawParams.DrawBorders(CType(4, UIElementBorderStyle), Border3DSide.Right, Rectangle.Inflate(.Rect, 0, 1))
                End With

                Return True
        End Select
    End Function

    ''' <summary>
    ''' Non-cell elements fall through to End Function and get the enum's zero value, so none of
    ''' their phases are filtered.
    ''' </summary>
    Public Function GetPhasesToFilter(ByRef drawParams As Infragistics.Win.UIElementDrawParams) As Infragistics.Win.DrawPhase Implements Infragistics.Win.IUIElementDrawFilter.GetPhasesToFilter

        'We only want to detect draw events for cell elements
        If TypeOf drawParams.Element Is CellUIElement Then
            Return CType(128 Or 65536, DrawPhase)
        End If

    End Function
End Class
