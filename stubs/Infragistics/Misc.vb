' Stand-in for the third-party label control (namespace Infragistics.Win.Misc), built on Label.
' Appearance, border and styling settings are stored and otherwise ignored.
Namespace Infragistics.Win.Misc

    Public Class UltraLabel
        Inherits Label
        Private _appearance As Infragistics.Win.Appearance

        Public Property Appearance As Infragistics.Win.Appearance
            Get
                If _appearance Is Nothing Then _appearance = New Infragistics.Win.Appearance()
                Return _appearance
            End Get
            Set(value As Infragistics.Win.Appearance)
                _appearance = value
            End Set
        End Property

        Public Property BackColorInternal As Color
        Public Property BorderStyleInner As Infragistics.Win.UIElementBorderStyle
        Public Property BorderStyleOuter As Infragistics.Win.UIElementBorderStyle
        Public Property UseAppStyling As Boolean = True
    End Class

End Namespace
