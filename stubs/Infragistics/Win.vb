' Stand-in for the root namespace of the third-party WinForms control suite (Infragistics.Win):
' appearance objects, shared enums, value lists and the draw-filter interface, written from
' what 001 and 002 call. Appearance settings are stored and otherwise ignored.

Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default] = 0
        [True] = 1
        [False] = 2
    End Enum

    Public Enum UIElementBorderStyle
        [Default] = 0
        None = 1
        [Solid] = 2
        Inset = 3
        InsetSoft = 4
        Raised = 5
        RaisedSoft = 6
        Dotted = 7
        Dashed = 8
        Rounded1 = 9
        Rounded4 = 10
    End Enum

    Public Enum UIElementButtonStyle
        [Default] = 0
        Office2007RibbonButton = 1
    End Enum

    Public Enum GradientStyle
        [Default] = 0
        None = 1
        Vertical = 2
        Horizontal = 3
        BackwardDiagonal = 4
        ForwardDiagonal = 5
        VerticalBump = 6
        HorizontalBump = 7
    End Enum

    Public Enum GradientAlignment
        [Default] = 0
        Element = 1
        Client = 2
        Form = 3
        Container = 4
    End Enum

    Public Enum EmbeddableElementDisplayStyle
        [Default] = 0
        Standard = 1
        Office2003 = 2
        Office2007 = 4
    End Enum

    Public Enum HAlign
        [Default] = 0
        Left = 1
        Center = 2
        Right = 3
    End Enum

    Public Enum VAlign
        [Default] = 0
        Top = 1
        Middle = 2
        Bottom = 3
    End Enum

    Public Enum Alpha
        [Default] = 0
        Opaque = 1
        Transparent = 2
        UseAlphaLevel = 3
    End Enum

    Public Enum BackHatchStyle
        [Default] = 0
        None = 1
    End Enum

    Public Enum HeaderStyle
        [Default] = 0
        Standard = 1
        WindowsXPCommand = 2
    End Enum

    Public Enum TextPlacement
        [Default] = 0
        BelowImage = 1
        RightOfImage = 2
    End Enum

    Public Enum ValueListDisplayStyle
        [Default] = 0
        DisplayText = 1
        Picture = 2
        DataValueAndPicture = 3
    End Enum

    ''' <summary>Drawing phases a draw filter can ask for (bit flags).</summary>
    <Flags()> Public Enum DrawPhase
        None = 0
        BeforeDrawBorders = 128
        BeforeDrawFocus = 32768
        AfterDrawElement = 65536
    End Enum

    ''' <summary>Font settings of an appearance.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class FontData
        Public Property Bold As DefaultableBoolean
        Public Property SizeInPoints As Single
        Public Property Name As String
    End Class

    ''' <summary>A bag of look settings; kept, mostly ignored.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class Appearance
        Private ReadOnly _font As New FontData

        Public Sub New()
        End Sub

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub

        Public Property Key As String
        Public Property BackColor As Color = Color.Empty
        Public Property BackColor2 As Color = Color.Empty
        Public Property BackColorDisabled As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
        Public Property ForeColorDisabled As Color = Color.Empty
        Public Property BorderColor As Color = Color.Empty
        Public Property BackGradientStyle As GradientStyle
        Public Property BackGradientAlignment As GradientAlignment
        Public Property BackHatchStyle As BackHatchStyle
        Public Property Image As Object
        Public Property ImageHAlign As HAlign
        Public Property ImageVAlign As VAlign
        Public Property ImageAlpha As Alpha
        Public Property ThemedElementAlpha As Alpha
        Public Property AlphaLevel As Short
        Public Property TextHAlign As HAlign
        Public Property TextVAlign As VAlign
        Public Property Cursor As Cursor

        Public ReadOnly Property FontData As FontData
            Get
                Return _font
            End Get
        End Property

        Public Property TextHAlignAsString As String
            Get
                Return TextHAlign.ToString()
            End Get
            Set(ByVal value As String)
                TextHAlign = CType([Enum].Parse(GetType(HAlign), value, True), HAlign)
            End Set
        End Property

        Public Property TextVAlignAsString As String
            Get
                Return TextVAlign.ToString()
            End Get
            Set(ByVal value As String)
                TextVAlign = CType([Enum].Parse(GetType(VAlign), value, True), VAlign)
            End Set
        End Property

        ''' <summary>The image as a picture, when it is one (an Image object or an image list entry).</summary>
        Public Function GetImage(ByVal images As ImageList) As Image
            If TypeOf Image Is Image Then Return CType(Image, Image)
            If images IsNot Nothing AndAlso TypeOf Image Is Integer Then
                Dim i As Integer = CInt(Image)
                If i >= 0 AndAlso i < images.Images.Count Then Return images.Images(i)
            End If
            Return Nothing
        End Function
    End Class

    ''' <summary>One entry of a value list: a data value shown as text and/or picture.</summary>
    Public Class ValueListItem
        Private ReadOnly _appearance As New Appearance
        Private _text As String

        Public Sub New(ByVal dataValue As Object, ByVal displayText As String)
            Me.DataValue = dataValue
            _text = displayText
        End Sub

        Public Property DataValue As Object

        Public Property DisplayText As String
            Get
                If _text Is Nothing Then Return If(DataValue Is Nothing, "", DataValue.ToString())
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
            End Set
        End Property

        Public ReadOnly Property Appearance As Appearance
            Get
                Return _appearance
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    Public Class ValueListItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of ValueListItem)

        Public Overloads Function Add(ByVal dataValue As Object) As ValueListItem
            Return Add(dataValue, Nothing)
        End Function

        Public Overloads Function Add(ByVal dataValue As Object, ByVal displayText As String) As ValueListItem
            Dim item As New ValueListItem(dataValue, displayText)
            MyBase.Add(item)
            Return item
        End Function

        ''' <summary>The item whose data value equals the given value, or Nothing.</summary>
        Public Function Find(ByVal dataValue As Object) As ValueListItem
            For Each item As ValueListItem In Me
                If Object.Equals(item.DataValue, dataValue) Then Return item
                If item.DataValue IsNot Nothing AndAlso dataValue IsNot Nothing AndAlso Not IsDBNull(dataValue) Then
                    Try
                        If item.DataValue.ToString() = dataValue.ToString() Then Return item
                        If IsNumeric(item.DataValue) AndAlso IsNumeric(dataValue) AndAlso CDbl(item.DataValue) = CDbl(dataValue) Then Return item
                    Catch
                    End Try
                End If
            Next
            Return Nothing
        End Function
    End Class

    ''' <summary>A list that maps cell values to display text or pictures.</summary>
    Public Class ValueList
        Private ReadOnly _items As New ValueListItemsCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal key As String)
            Me.Key = key
        End Sub

        Public Property Key As String
        Public Property DisplayStyle As ValueListDisplayStyle

        Public ReadOnly Property ValueListItems As ValueListItemsCollection
            Get
                Return _items
            End Get
        End Property
    End Class

    Public Class ValueListsCollection
        Inherits System.Collections.ObjectModel.Collection(Of ValueList)

        Public Overloads Function Add(ByVal key As String) As ValueList
            Dim list As New ValueList(key)
            MyBase.Add(list)
            Return list
        End Function

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As ValueList
            Get
                For Each list As ValueList In Me
                    If String.Equals(list.Key, key, StringComparison.OrdinalIgnoreCase) Then Return list
                Next
                Return Nothing
            End Get
        End Property

        Public Function Exists(ByVal key As String) As Boolean
            Return Item(key) IsNot Nothing
        End Function
    End Class

    ''' <summary>A drawn piece of a control, with its bounds.</summary>
    Public Class UIElement
        Public Sub New(ByVal rect As Rectangle)
            Me.Rect = rect
        End Sub

        Public Property Rect As Rectangle
    End Class

    ''' <summary>What a draw filter receives: the element and the surface to draw on.</summary>
    Public Class UIElementDrawParams
        Public Sub New(ByVal element As UIElement, ByVal graphics As Graphics)
            Me.Element = element
            Me.Graphics = graphics
        End Sub

        Public Property Element As UIElement
        Public Property Graphics As Graphics

        ''' <summary>Draws the given sides of a border round the rectangle.</summary>
        Public Sub DrawBorders(ByVal style As UIElementBorderStyle, ByVal sides As Border3DSide, ByVal rect As Rectangle)
            ' With no Graphics the call draws nothing in this stub. Every style other than Dotted
            ' and Dashed comes out as a plain one-pixel line in a fixed light grey, and the
            ' appearance's border color is not used, whereas the library draws the named style,
            ' such as raised, inset or rounded.
            If Graphics Is Nothing Then Return
            Using pen As New Pen(Color.Gainsboro)
                If style = UIElementBorderStyle.Dotted Then pen.DashStyle = Drawing2D.DashStyle.Dot
                If style = UIElementBorderStyle.Dashed Then pen.DashStyle = Drawing2D.DashStyle.Dash
                Dim r As Rectangle = rect
                If (sides And Border3DSide.Left) <> 0 Then Graphics.DrawLine(pen, r.Left, r.Top, r.Left, r.Bottom - 1)
                If (sides And Border3DSide.Top) <> 0 Then Graphics.DrawLine(pen, r.Left, r.Top, r.Right - 1, r.Top)
                If (sides And Border3DSide.Right) <> 0 Then Graphics.DrawLine(pen, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1)
                If (sides And Border3DSide.Bottom) <> 0 Then Graphics.DrawLine(pen, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
            End Using
        End Sub
    End Class

    ''' <summary>Lets code take over parts of a control's drawing.</summary>
    Public Interface IUIElementDrawFilter
        Function GetPhasesToFilter(ByRef drawParams As UIElementDrawParams) As DrawPhase
        Function DrawElement(ByVal drawPhase As DrawPhase, ByRef drawParams As UIElementDrawParams) As Boolean
    End Interface

End Namespace
