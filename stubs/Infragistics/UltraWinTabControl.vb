' Stand-in for the third-party tab control (namespace Infragistics.Win.UltraWinTabControl), built on a
' Control with a ToolStrip of tab buttons (at the top, or on the left for a left orientation) and one
' visible page at a time. Shared controls are moved onto the selected tab's page.
' Appearance and style settings are stored and otherwise ignored, but for the wizard style, which
' shows no tabs.
Imports Infragistics.Win.UltraWinToolbars

Namespace Infragistics.Win.UltraWinTabControl

    ''' <summary>
    ''' Each tab added to the Tabs collection reaches TabAdded, which links the tab to this control,
    ''' gives it a ToolStrip button that selects it when clicked, and makes the first added tab the
    ''' selected one without raising SelectedTabChanged. ShowSelected then checks the selected tab's
    ''' button, moves the shared controls onto its page and hides every other child except the
    ''' header. OnLayout sizes the header and gives the rest of the area to the selected page, but
    ''' only when that page is a direct child. Between BeginInit and EndInit, selection changes
    ''' raise no event.
    ''' </summary>
    Public Enum UltraTabControlStyle
        PropertyPage
        OneNote
        ''' <summary>The style the set-up wizard sets (8): its pages without a row of tabs.</summary>
        Wizard = 8
    End Enum

    Public Enum ViewStyle
        Office2007
        VisualStudio2005
    End Enum

    ''' <summary>The page holding the controls of one tab.</summary>
    Public Class UltraTabPageControl
        Inherits Panel
    End Class

    ''' <summary>The page holding the controls shown on every tab.</summary>
    Public Class UltraTabSharedControlsPage
        Inherits Panel
    End Class

    Public Class UltraTab
        Friend Owner As UltraTabControl
        Friend Button As ToolStripButton
        Private _text As String = ""
        Private _appearance As Infragistics.Win.Appearance

        Public Property Key As String = ""
        Public Property TabPage As UltraTabPageControl

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                If Button IsNot Nothing Then Button.Text = _text
            End Set
        End Property

        Public Property Appearance As Infragistics.Win.Appearance
            Get
                If _appearance Is Nothing Then _appearance = New Infragistics.Win.Appearance()
                Return _appearance
            End Get
            Set(value As Infragistics.Win.Appearance)
                _appearance = value
            End Set
        End Property

        Public Property Selected As Boolean
            Get
                Return Owner IsNot Nothing AndAlso Owner.SelectedTab Is Me
            End Get
            Set(value As Boolean)
                If value AndAlso Owner IsNot Nothing Then Owner.SelectedTab = Me
            End Set
        End Property
    End Class

    Public Class UltraTabsCollection
        Inherits KeyedItems(Of UltraTab)
        Private ReadOnly _owner As UltraTabControl

        Friend Sub New(owner As UltraTabControl)
            MyBase.New(Function(t) t.Key)
            _owner = owner
        End Sub

        Protected Overrides Sub OnAdded(value As UltraTab)
            _owner.TabAdded(value)
        End Sub
    End Class

    Public Class SelectedTabChangedEventArgs
        Inherits EventArgs
        Public Sub New(tab As UltraTab)
            Me.Tab = tab
        End Sub
        Public ReadOnly Property Tab As UltraTab
    End Class

    Public Delegate Sub SelectedTabChangedEventHandler(sender As Object, e As SelectedTabChangedEventArgs)

    Public Class UltraTabControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _header As New ToolStrip()
        Private _selected As UltraTab
        Private _initializing As Boolean
        Private _orientation As Infragistics.Win.UltraWinTabs.TabOrientation
        Private _appearance, _activeTabAppearance, _hotTrackAppearance, _tabHeaderAreaAppearance As Infragistics.Win.Appearance

        Public Event SelectedTabChanged As SelectedTabChangedEventHandler

        Public Sub New()
            Tabs = New UltraTabsCollection(Me)
            _header.GripStyle = ToolStripGripStyle.Hidden
            _header.Dock = DockStyle.None
            _header.CanOverflow = True
            Controls.Add(_header)
        End Sub

        Public ReadOnly Property Tabs As UltraTabsCollection
        Public ReadOnly Property SharedControls As New List(Of Control)
        Public Property SharedControlsPage As UltraTabSharedControlsPage
        Public Property BackColorInternal As Color
        Public Property DrawFilter As Infragistics.Win.IUIElementDrawFilter
        Public Property ImageSize As Size
        Private _style As UltraTabControlStyle

        Public Property Style As UltraTabControlStyle
            Get
                Return _style
            End Get
            Set(value As UltraTabControlStyle)
                _style = value
                PerformLayout()
            End Set
        End Property

        Public Property ViewStyle As ViewStyle
        Public Property TabLayoutStyle As Infragistics.Win.UltraWinTabs.TabLayoutStyle
        Public Property TextOrientation As Infragistics.Win.UltraWinTabs.TextOrientation
        Public Property UseHotTracking As Infragistics.Win.DefaultableBoolean
        Public Property UseOsThemes As Infragistics.Win.DefaultableBoolean

        Public Property TabOrientation As Infragistics.Win.UltraWinTabs.TabOrientation
            Get
                Return _orientation
            End Get
            Set(value As Infragistics.Win.UltraWinTabs.TabOrientation)
                _orientation = value
                PerformLayout()
            End Set
        End Property

        Public Property Appearance As Infragistics.Win.Appearance
            Get
                If _appearance Is Nothing Then _appearance = New Infragistics.Win.Appearance()
                Return _appearance
            End Get
            Set(value As Infragistics.Win.Appearance)
                _appearance = value
            End Set
        End Property

        Public ReadOnly Property ActiveTabAppearance As Infragistics.Win.Appearance
            Get
                If _activeTabAppearance Is Nothing Then _activeTabAppearance = New Infragistics.Win.Appearance()
                Return _activeTabAppearance
            End Get
        End Property

        Public ReadOnly Property HotTrackAppearance As Infragistics.Win.Appearance
            Get
                If _hotTrackAppearance Is Nothing Then _hotTrackAppearance = New Infragistics.Win.Appearance()
                Return _hotTrackAppearance
            End Get
        End Property

        Public ReadOnly Property TabHeaderAreaAppearance As Infragistics.Win.Appearance
            Get
                If _tabHeaderAreaAppearance Is Nothing Then _tabHeaderAreaAppearance = New Infragistics.Win.Appearance()
                Return _tabHeaderAreaAppearance
            End Get
        End Property

        ''' <summary>The shown tab; setting it shows that tab's page and raises SelectedTabChanged.</summary>
        Public Property SelectedTab As UltraTab
            Get
                Return _selected
            End Get
            Set(value As UltraTab)
                If value Is _selected Then Return
                _selected = value
                ShowSelected()
                If Not _initializing Then RaiseEvent SelectedTabChanged(Me, New SelectedTabChangedEventArgs(value))
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            ShowSelected()
        End Sub

        Friend Sub TabAdded(tab As UltraTab)
            tab.Owner = Me
            Dim b As New ToolStripButton(tab.Text)
            AddHandler b.Click, Sub() SelectedTab = tab
            tab.Button = b
            _header.Items.Add(b)
            If _selected Is Nothing Then _selected = tab
            ShowSelected()
        End Sub

        ''' <summary>Shows only the selected tab's page, with the shared controls on it.</summary>
        Private Sub ShowSelected()
            Dim page As Control = Nothing
            If _selected IsNot Nothing Then page = _selected.TabPage
            For Each t As UltraTab In Tabs
                If t.Button IsNot Nothing Then t.Button.Checked = t Is _selected
            Next
            If page IsNot Nothing Then
                For Each c As Control In SharedControls
                    If c.Parent IsNot page Then page.Controls.Add(c)
                Next
            End If
            For Each c As Control In Controls
                If c IsNot _header Then c.Visible = c Is page
            Next
            PerformLayout()
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If e.Control IsNot _header AndAlso (_selected Is Nothing OrElse e.Control IsNot _selected.TabPage) Then e.Control.Visible = False
        End Sub

        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            Dim area As Rectangle
            If _orientation = Infragistics.Win.UltraWinTabs.TabOrientation.LeftTop Then
                _header.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow
                Dim w As Integer = Math.Max(_header.PreferredSize.Width, 100)
                _header.Bounds = New Rectangle(0, 0, w, Height)
                area = New Rectangle(w, 0, Math.Max(0, Width - w), Height)
            Else
                _header.LayoutStyle = ToolStripLayoutStyle.HorizontalStackWithOverflow
                Dim tabs As Boolean = _style <> UltraTabControlStyle.Wizard
                _header.Visible = tabs
                Dim h As Integer = If(tabs, _header.PreferredSize.Height, 0)
                _header.Bounds = New Rectangle(0, 0, Width, h)
                area = New Rectangle(0, h, Width, Math.Max(0, Height - h))
            End If
            If _selected IsNot Nothing AndAlso _selected.TabPage IsNot Nothing AndAlso _selected.TabPage.Parent Is Me Then
                _selected.TabPage.Bounds = area
            End If
        End Sub
    End Class

End Namespace
