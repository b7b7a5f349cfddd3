' Stand-in for the third-party toolbars manager (namespace Infragistics.Win.UltraWinToolbars):
' the manager shows its toolbars as a MenuStrip / ToolStrip in its top dock area, popup menu
' tools as drop-down menus and context menus. Tools are found by key; an instance of a tool on a
' toolbar or menu shares SharedProps, Checked and Text with the manager's tool of the same key.
' Appearance and style settings are stored and otherwise ignored.
Namespace Infragistics.Win.UltraWinToolbars

    Public Enum DockedPosition
        Top
        Bottom
        Left
        Right
    End Enum

    Public Enum ToolbarStyle
        Office2007
    End Enum

    Public Enum ToolDisplayStyle
        ImageAndText
    End Enum

    Public Enum RuntimeCustomizationOptions
        None
    End Enum

    Public Enum MenuAnimationStyle
        None
    End Enum

    ''' <summary>A list of items found by index or (case-insensitive) key; used by the collections of this library.</summary>
    Public Class KeyedItems(Of T)
        Implements IEnumerable(Of T)

        Private ReadOnly _items As New List(Of T)
        Private ReadOnly _keyOf As Func(Of T, String)

        Friend Sub New(keyOf As Func(Of T, String))
            _keyOf = keyOf
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As T
            Get
                Return _items(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(key As String) As T
            Get
                For Each x As T In _items
                    If String.Equals(_keyOf(x), key, StringComparison.OrdinalIgnoreCase) Then Return x
                Next
                Throw New ArgumentException("Key not found: " & key, NameOf(key))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Friend Function Find(key As String) As T
            For Each x As T In _items
                If String.Equals(_keyOf(x), key, StringComparison.OrdinalIgnoreCase) Then Return x
            Next
            Return Nothing
        End Function

        Public Sub Add(value As T)
            _items.Add(value)
            OnAdded(value)
        End Sub

        Public Sub AddRange(values() As T)
            For Each x As T In values
                Add(x)
            Next
        End Sub

        Protected Overridable Sub OnAdded(value As T)
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return _items.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    ''' <summary>Small and large appearances of a tool.</summary>
    Public Class ToolAppearances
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
    End Class

    ''' <summary>Properties shared by every instance of a tool key.</summary>
    Public Class SharedProps
        Private _caption As String = ""
        Private _enabled As Boolean = True
        Private _visible As Boolean = True
        Private _toolTipText As String = ""

        Friend Event Changed As EventHandler

        Friend Sub RaiseChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = If(value, "")
                RaiseChanged()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                RaiseChanged()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                RaiseChanged()
            End Set
        End Property

        Public Property ToolTipText As String
            Get
                Return _toolTipText
            End Get
            Set(value As String)
                _toolTipText = If(value, "")
                RaiseChanged()
            End Set
        End Property

        Public Property Category As String = ""
        ''' <summary>
        ''' The shortcut is only stored in this stub: pressing it neither clicks the tool nor raises
        ''' ToolClick, unlike the library, which invokes a tool through its shortcut.
        ''' </summary>
        Public Property Shortcut As Shortcut = Shortcut.None
        Public Property ShowInCustomizer As Boolean = True
        Public Property DisplayStyle As ToolDisplayStyle
        Public Property Width As Integer
        Public Property MinWidth As Integer
        Public Property MaxWidth As Integer
        Public ReadOnly Property AppearancesSmall As New ToolAppearances()
        Public ReadOnly Property AppearancesLarge As New ToolAppearances()
    End Class

    ''' <summary>Properties of one instance of a tool on a toolbar or menu.</summary>
    Public Class InstanceProps
        Public Property IsFirstInGroup As Boolean
        Public Property Width As Integer
    End Class

    Public MustInherit Class ToolBase
        Private ReadOnly _key As String
        Private ReadOnly _shared As New SharedProps()
        Friend Parent As ToolsCollection

        Protected Sub New(key As String)
            _key = key
        End Sub

        Public ReadOnly Property Key As String
            Get
                Return _key
            End Get
        End Property

        Public ReadOnly Property InstanceProps As New InstanceProps()

        ''' <summary>The shared properties of the manager's tool with this key.</summary>
        Public ReadOnly Property SharedProps As SharedProps
            Get
                Return Root._shared
            End Get
        End Property

        Friend ReadOnly Property Manager As UltraToolbarsManager
            Get
                If Parent Is Nothing Then Return Nothing
                Return Parent.Manager
            End Get
        End Property

        ''' <summary>The manager's tool of the same key (the tool itself when there is none).</summary>
        Friend ReadOnly Property Root As ToolBase
            Get
                Dim m As UltraToolbarsManager = Manager
                If m Is Nothing Then Return Me
                Dim r As ToolBase = m.Tools.Find(_key)
                If r Is Nothing OrElse r.GetType() IsNot Me.GetType() Then Return Me
                Return r
            End Get
        End Property
    End Class

    Public Class ButtonTool
        Inherits ToolBase
        Public Sub New(key As String)
            MyBase.New(key)
        End Sub
    End Class

    Public Class StateButtonTool
        Inherits ToolBase
        Private _checked As Boolean

        ''' <summary>
        ''' The option set key is ignored in this stub, so state buttons created with the same key
        ''' do not clear one another when one is checked, as tools in one of the library's option
        ''' sets do; each button toggles on its own.
        ''' </summary>
        Public Sub New(key As String, optionSetKey As String)
            MyBase.New(key)
        End Sub

        Public Property Checked As Boolean
            Get
                Return CType(Root, StateButtonTool)._checked
            End Get
            Set(value As Boolean)
                Dim r As StateButtonTool = CType(Root, StateButtonTool)
                If r._checked = value Then Return
                r._checked = value
                r.SharedProps.RaiseChanged()
            End Set
        End Property
    End Class

    Public Class TextBoxTool
        Inherits ToolBase
        Private _text As String = ""

        Public Sub New(key As String)
            MyBase.New(key)
        End Sub

        Public Property MaxLength As Integer = 32767

        Public Property Text As String
            Get
                Return CType(Root, TextBoxTool)._text
            End Get
            Set(value As String)
                Dim r As TextBoxTool = CType(Root, TextBoxTool)
                If value Is Nothing Then value = ""
                If r._text = value Then Return
                r._text = value
                r.SharedProps.RaiseChanged()
            End Set
        End Property
    End Class

    Public Class PopupMenuTool
        Inherits ToolBase

        Public Sub New(key As String)
            MyBase.New(key)
            Tools = New ToolsCollection(Me)
        End Sub

        ''' <summary>The tools of this menu (an instance on a toolbar shows the manager tool's list).</summary>
        Public ReadOnly Property Tools As ToolsCollection
    End Class

    Public Class ToolsCollection
        Inherits KeyedItems(Of ToolBase)
        Private ReadOnly _owner As Object

        Friend Sub New(owner As Object)
            MyBase.New(Function(t) t.Key)
            _owner = owner
        End Sub

        Friend ReadOnly Property Manager As UltraToolbarsManager
            Get
                If TypeOf _owner Is UltraToolbarsManager Then Return CType(_owner, UltraToolbarsManager)
                If TypeOf _owner Is UltraToolbar Then Return CType(_owner, UltraToolbar).Manager
                If TypeOf _owner Is ToolBase Then Return CType(_owner, ToolBase).Manager
                Return Nothing
            End Get
        End Property

        Protected Overrides Sub OnAdded(value As ToolBase)
            value.Parent = Me
        End Sub
    End Class

    ''' <summary>Docking and display settings (of one toolbar, or of all toolbars of a manager).</summary>
    Public Class ToolbarSettings
        ''' <summary>
        ''' These permissions are only stored in this stub: the strips the manager builds have
        ''' hidden grips and cannot be dragged, floated, docked to another edge or hidden by the
        ''' user, whatever these values say.
        ''' </summary>
        Public Property AllowCustomize As Infragistics.Win.DefaultableBoolean
        Public Property AllowDockTop As Infragistics.Win.DefaultableBoolean
        Public Property AllowDockBottom As Infragistics.Win.DefaultableBoolean
        Public Property AllowDockLeft As Infragistics.Win.DefaultableBoolean
        Public Property AllowDockRight As Infragistics.Win.DefaultableBoolean
        Public Property AllowFloating As Infragistics.Win.DefaultableBoolean
        Public Property AllowHiding As Infragistics.Win.DefaultableBoolean
        Public Property FillEntireRow As Infragistics.Win.DefaultableBoolean
        Public Property CaptionPlacement As Infragistics.Win.TextPlacement
        Public Property BorderStyleDocked As Infragistics.Win.UIElementBorderStyle
        Public Property ToolDisplayStyle As ToolDisplayStyle
        Public Property ToolSpacing As Integer
    End Class

    Public Class MenuSettings
        Public Property ToolDisplayStyle As ToolDisplayStyle
    End Class

    Public Class UltraToolbar
        Friend Manager As UltraToolbarsManager

        Public Sub New(key As String)
            Me.Key = key
            NonInheritedTools = New ToolsCollection(Me)
        End Sub

        Public ReadOnly Property Key As String
        Public Property Text As String = ""
        ''' <summary>
        ''' The docked row, column and floating location and size are ignored in this stub: the
        ''' strips are stacked by their order in the manager's Toolbars collection and never float.
        ''' </summary>
        Public Property DockedColumn As Integer
        Public Property DockedRow As Integer
        Public Property FloatingLocation As Point
        Public Property FloatingSize As Size
        Public Property IsMainMenuBar As Boolean
        Public ReadOnly Property Settings As New ToolbarSettings()
        Public ReadOnly Property NonInheritedTools As ToolsCollection

        ''' <summary>The tools on this toolbar, by index or key.</summary>
        Public ReadOnly Property Tools As ToolsCollection
            Get
                ' Gives only the toolbar's own tools in this stub, whereas the library's Tools
                ' also includes tools merged in from an MDI child; no MDI merging happens here,
                ' and MdiMergeable is only stored.
                Return NonInheritedTools
            End Get
        End Property
    End Class

    Public Class ToolbarsCollection
        Inherits KeyedItems(Of UltraToolbar)
        Private ReadOnly _manager As UltraToolbarsManager

        Friend Sub New(manager As UltraToolbarsManager)
            MyBase.New(Function(t) t.Key)
            _manager = manager
        End Sub

        Protected Overrides Sub OnAdded(value As UltraToolbar)
            value.Manager = _manager
        End Sub
    End Class

    Public Class RibbonTab
        Public Sub New(key As String)
            Me.Key = key
        End Sub
        Public ReadOnly Property Key As String
        Public Property Caption As String = ""
    End Class

    Public Class Ribbon
        ''' <summary>
        ''' Ribbon tabs are only kept in this list in this stub; the manager builds no ribbon from
        ''' them and shows only its toolbars.
        ''' </summary>
        Public ReadOnly Property NonInheritedRibbonTabs As New KeyedItems(Of RibbonTab)(Function(t) t.Key)
    End Class

    Public Class ToolClickEventArgs
        Inherits EventArgs
        Public Sub New(tool As ToolBase)
            Me.Tool = tool
        End Sub
        Public ReadOnly Property Tool As ToolBase
    End Class

    Public Class ToolKeyEventArgs
        Inherits KeyEventArgs
        Public Sub New(tool As ToolBase, keyData As Keys)
            MyBase.New(keyData)
            Me.Tool = tool
        End Sub
        Public ReadOnly Property Tool As ToolBase
    End Class

    Public Delegate Sub ToolClickEventHandler(sender As Object, e As ToolClickEventArgs)
    Public Delegate Sub ToolKeyEventHandler(sender As Object, e As ToolKeyEventArgs)

    ''' <summary>A form edge where the manager shows its toolbars (the top area holds them all).</summary>
    Public Class UltraToolbarsDockArea
        Inherits Panel

        Private _position As DockedPosition
        Private _manager As UltraToolbarsManager

        Public Sub New()
            Dock = DockStyle.Top
        End Sub

        Public Property DockedPosition As DockedPosition
            Get
                Return _position
            End Get
            Set(value As DockedPosition)
                _position = value
                Select Case value
                    Case DockedPosition.Top : Dock = DockStyle.Top
                    Case DockedPosition.Bottom : Dock = DockStyle.Bottom
                    Case DockedPosition.Left : Dock = DockStyle.Left
                    Case DockedPosition.Right : Dock = DockStyle.Right
                End Select
            End Set
        End Property

        Public Property ToolbarsManager As UltraToolbarsManager
            Get
                Return _manager
            End Get
            Set(value As UltraToolbarsManager)
                _manager = value
                If value IsNot Nothing Then value.AddDockArea(Me)
            End Set
        End Property
    End Class

    ''' <summary>Holds the tools and toolbars of a form and raises ToolClick / ToolKeyUp for them.</summary>
    Public Class UltraToolbarsManager
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly _dockAreas As New List(Of UltraToolbarsDockArea)
        Private ReadOnly _strips As New List(Of ToolStrip)
        Private _initializing As Boolean

        Public Event ToolClick As ToolClickEventHandler
        Public Event ToolKeyUp As ToolKeyEventHandler

        Public Sub New()
            Tools = New ToolsCollection(Me)
            Toolbars = New ToolbarsCollection(Me)
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property Tools As ToolsCollection
        Public ReadOnly Property Toolbars As ToolbarsCollection
        Public ReadOnly Property ToolbarSettings As New ToolbarSettings()
        Public ReadOnly Property MenuSettings As New MenuSettings()
        Public ReadOnly Property Ribbon As New Ribbon()
        Public Property DockWithinContainer As Control
        Public Property DockWithinContainerBaseType As Type
        Public Property AlwaysShowMenusExpanded As Infragistics.Win.DefaultableBoolean
        Public Property DesignerFlags As Integer
        Public Property ImageSizeSmall As Size
        Public Property MdiMergeable As Boolean
        Public Property MenuAnimationStyle As MenuAnimationStyle
        Public Property RuntimeCustomizationOptions As RuntimeCustomizationOptions
        Public Property ShowFullMenusDelay As Integer
        Public Property ShowShortcutsInToolTips As Boolean
        Public Property Style As ToolbarStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            BuildToolbars()
        End Sub

        Friend Sub AddDockArea(area As UltraToolbarsDockArea)
            If Not _dockAreas.Contains(area) Then _dockAreas.Add(area)
            If Not _initializing AndAlso _strips.Count > 0 Then BuildToolbars()
        End Sub

        ''' <summary>Shows the popup menu tool of this key as the control's context menu.</summary>
        Public Sub SetContextMenuUltra(control As Control, popupMenuKey As String)
            Dim menu As New ContextMenuStrip()
            AddHandler menu.Opening,
                Sub(sender As Object, e As CancelEventArgs)
                    menu.Items.Clear()
                    Dim popup = TryCast(Tools.Find(popupMenuKey), PopupMenuTool)
                    If popup Is Nothing Then e.Cancel = True : Return
                    AddMenuItems(menu.Items, popup, False)
                    e.Cancel = menu.Items.Count = 0
                End Sub
            control.ContextMenuStrip = menu
        End Sub

        ''' <summary>Puts one strip per toolbar into the top dock area (or, lacking one, the container).</summary>
        Private Sub BuildToolbars()
            For Each s As ToolStrip In _strips
                If s.Parent IsNot Nothing Then s.Parent.Controls.Remove(s)
                s.Dispose()
            Next
            _strips.Clear()

            Dim host As Control = Nothing
            For Each a As UltraToolbarsDockArea In _dockAreas
                If a.DockedPosition = DockedPosition.Top Then host = a : Exit For
            Next
            If host Is Nothing AndAlso Toolbars.Count > 0 AndAlso DockWithinContainer IsNot Nothing Then
                Dim area As New UltraToolbarsDockArea()
                area.ToolbarsManager = Me
                DockWithinContainer.Controls.Add(area)
                host = area
            End If
            If host Is Nothing Then Return

            Dim height As Integer = 0
            For Each tb As UltraToolbar In Toolbars
                Dim strip As ToolStrip
                If tb.IsMainMenuBar Then strip = New MenuStrip() Else strip = New ToolStrip()
                strip.Text = tb.Text
                strip.GripStyle = ToolStripGripStyle.Hidden
                strip.Dock = DockStyle.Top
                strip.CanOverflow = True
                For Each t As ToolBase In tb.NonInheritedTools
                    If t.InstanceProps.IsFirstInGroup AndAlso strip.Items.Count > 0 Then strip.Items.Add(New ToolStripSeparator())
                    strip.Items.Add(CreateItem(t, tb.IsMainMenuBar, True))
                Next
                _strips.Add(strip)
                height += strip.PreferredSize.Height
            Next
            ' Docked controls added later sit above earlier ones: add the last toolbar first.
            For i As Integer = _strips.Count - 1 To 0 Step -1
                host.Controls.Add(_strips(i))
            Next
            host.Height = height
        End Sub

        Private Sub AddMenuItems(items As ToolStripItemCollection, popup As PopupMenuTool, track As Boolean)
            For Each t As ToolBase In CType(popup.Root, PopupMenuTool).Tools
                If t.InstanceProps.IsFirstInGroup AndAlso items.Count > 0 Then items.Add(New ToolStripSeparator())
                items.Add(CreateItem(t, True, track))
            Next
        End Sub

        ''' <summary>Makes the strip item for one tool instance; a tracked item keeps in step with the tool's shared properties.</summary>
        Private Function CreateItem(tool As ToolBase, inMenu As Boolean, track As Boolean) As ToolStripItem
            Dim item As ToolStripItem
            If TypeOf tool Is PopupMenuTool Then
                Dim dd As ToolStripDropDownItem
                If inMenu Then dd = New ToolStripMenuItem() Else dd = New ToolStripDropDownButton()
                AddMenuItems(dd.DropDownItems, CType(tool, PopupMenuTool), track)
                item = dd
            ElseIf TypeOf tool Is TextBoxTool Then
                Dim tbt = CType(tool, TextBoxTool)
                Dim box As New ToolStripTextBox()
                Dim w As Integer = tool.InstanceProps.Width
                If w <= 0 Then w = tool.SharedProps.Width
                If tool.SharedProps.MaxWidth > 0 AndAlso w > tool.SharedProps.MaxWidth Then w = tool.SharedProps.MaxWidth
                If w <= 0 Then w = 100
                box.Size = New Size(w, box.Height)
                box.MaxLength = CType(tbt.Root, TextBoxTool).MaxLength
                AddHandler box.TextChanged, Sub() tbt.Text = box.Text
                AddHandler box.KeyUp, Sub(s As Object, e As KeyEventArgs) RaiseEvent ToolKeyUp(Me, New ToolKeyEventArgs(tool, e.KeyData))
                item = box
            Else
                If inMenu Then item = New ToolStripMenuItem() Else item = New ToolStripButton()
                AddHandler item.Click, Sub() OnItemClick(tool)
            End If
            item.Tag = tool
            If track Then
                Dim props As SharedProps = tool.SharedProps
                AddHandler props.Changed, Sub() ApplyProps(item, tool)
            End If
            ApplyProps(item, tool)
            Return item
        End Function

        Private Shared Sub ApplyProps(item As ToolStripItem, tool As ToolBase)
            Dim p As SharedProps = tool.SharedProps
            item.Enabled = p.Enabled
            item.Available = p.Visible
            item.ToolTipText = p.ToolTipText
            If TypeOf tool Is TextBoxTool Then
                Dim text As String = CType(tool, TextBoxTool).Text
                If item.Text <> text Then item.Text = text
                Return
            End If
            item.Text = If(p.Caption <> "", p.Caption, tool.Key)
            If TypeOf tool Is StateButtonTool Then
                Dim isOn As Boolean = CType(tool, StateButtonTool).Checked
                If TypeOf item Is ToolStripButton Then CType(item, ToolStripButton).Checked = isOn
                If TypeOf item Is ToolStripMenuItem Then CType(item, ToolStripMenuItem).Checked = isOn
            End If
        End Sub

        Private Sub OnItemClick(tool As ToolBase)
            If Not tool.SharedProps.Enabled Then Return
            If TypeOf tool Is StateButtonTool Then
                Dim sb = CType(tool, StateButtonTool)
                sb.Checked = Not sb.Checked
            End If
            RaiseEvent ToolClick(Me, New ToolClickEventArgs(tool))
        End Sub
    End Class

End Namespace
