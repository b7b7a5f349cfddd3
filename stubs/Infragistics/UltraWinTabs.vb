' Stand-in for the third-party tab library's shared enums (namespace Infragistics.Win.UltraWinTabs):
' only the values the forms set. The tab control (UltraWinTabControl.vb) reads TabOrientation to put
' its tab headers at the top or on the left; the others are stored and otherwise ignored.
Namespace Infragistics.Win.UltraWinTabs

    Public Enum TabLayoutStyle
        SingleRowSizeToFit
    End Enum

    Public Enum TabOrientation
        TopLeft
        LeftTop
    End Enum

    Public Enum TextOrientation
        Horizontal
    End Enum

End Namespace
