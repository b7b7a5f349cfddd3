' Stand-in for the third-party explorer bar (namespace Infragistics.Win.UltraWinExplorerBar), built on a
' scrolling Panel: each group is a header button that expands or collapses it, each item a button that
' raises ItemClick. Appearance and style settings are stored and otherwise ignored.
Imports Infragistics.Win.UltraWinToolbars

Namespace Infragistics.Win.UltraWinExplorerBar

    Public Enum ItemStyle
        Button
    End Enum

    Public Enum GroupStyle
        SmallImages
    End Enum

    Public Enum UltraExplorerBarViewStyle
        Office2007
    End Enum

    Public Enum UltraExplorerBarStyle
        OutlookNavigationPane
    End Enum

    ''' <summary>Appearances of a group header or an item.</summary>
    Public Class ExplorerBarAppearances
        Private _appearance, _headerAppearance As Infragistics.Win.Appearance

        Public Property Appearance As Infragistics.Win.Appearance
            Get
                If _appearance Is Nothing Then _appearance = New Infragistics.Win.Appearance()
                Return _appearance
            End Get
            Set(value As Infragistics.Win.Appearance)
                _appearance = value
            End Set
        End Property

        Public Property HeaderAppearance As Infragistics.Win.Appearance
            Get
                If _headerAppearance Is Nothing Then _headerAppearance = New Infragistics.Win.Appearance()
                Return _headerAppearance
            End Get
            Set(value As Infragistics.Win.Appearance)
                _headerAppearance = value
            End Set
        End Property
    End Class

    Public Class GroupSettings
        Public ReadOnly Property AppearancesSmall As New ExplorerBarAppearances()
        Public Property HeaderButtonStyle As Infragistics.Win.UIElementButtonStyle
        Public Property ShowExpansionIndicator As Infragistics.Win.DefaultableBoolean
        Public Property NavigationPaneCollapsedGroupAreaText As String = ""
        Public Property Style As GroupStyle
    End Class

    Public Class ItemSettings
        Public ReadOnly Property AppearancesSmall As New ExplorerBarAppearances()
        Public Property ReserveImageSpace As Infragistics.Win.DefaultableBoolean
        Public Property Style As ItemStyle
    End Class

    Public Class UltraExplorerBarItem
        Friend Group As UltraExplorerBarGroup
        Friend ReadOnly Button As New Button()

        Public Sub New()
            Button.FlatStyle = FlatStyle.Flat
            Button.TextAlign = ContentAlignment.MiddleLeft
            Button.Dock = DockStyle.Top
            AddHandler Button.Click, Sub() If Group IsNot Nothing AndAlso Group.Bar IsNot Nothing Then Group.Bar.OnItemClick(Me)
        End Sub

        Public Property Key As String = ""
        Public Property Checked As Boolean
        Public ReadOnly Property Settings As New ItemSettings()

        Public Property Text As String
            Get
                Return Button.Text
            End Get
            Set(value As String)
                Button.Text = value
            End Set
        End Property
    End Class

    Public Class UltraExplorerBarItemsCollection
        Inherits KeyedItems(Of UltraExplorerBarItem)
        Private ReadOnly _group As UltraExplorerBarGroup

        Friend Sub New(group As UltraExplorerBarGroup)
            MyBase.New(Function(i) i.Key)
            _group = group
        End Sub

        Protected Overrides Sub OnAdded(value As UltraExplorerBarItem)
            value.Group = _group
            value.Button.Visible = _group.Expanded
            If _group.Bar IsNot Nothing Then _group.Bar.Rebuild()
        End Sub
    End Class

    Public Class UltraExplorerBarGroup
        Friend Bar As UltraExplorerBar
        Friend ReadOnly Header As New Button()
        Private _expanded As Boolean = True

        Public Sub New()
            Items = New UltraExplorerBarItemsCollection(Me)
            Header.Dock = DockStyle.Top
            Header.Font = New Font(Header.Font, FontStyle.Bold)
            Header.TextAlign = ContentAlignment.MiddleLeft
            ' Clicking a header toggles only this group, and several groups can be open at once;
            ' in the library's navigation-pane style, clicking a header selects that group
            ' instead.
            AddHandler Header.Click, Sub() Expanded = Not Expanded
        End Sub

        Public Property Key As String = ""
        Public ReadOnly Property Items As UltraExplorerBarItemsCollection
        Public ReadOnly Property Settings As New GroupSettings()
        Public ReadOnly Property ItemSettings As New ItemSettings()

        Public Property Text As String
            Get
                Return Header.Text
            End Get
            Set(value As String)
                Header.Text = value
            End Set
        End Property

        ''' <summary>Shows or hides the group's items; a change raises GroupExpanded or GroupCollapsed.</summary>
        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                If value = _expanded Then Return
                _expanded = value
                For Each i As UltraExplorerBarItem In Items
                    i.Button.Visible = value
                Next
                If Bar IsNot Nothing Then Bar.OnGroupToggled(Me)
            End Set
        End Property
    End Class

    Public Class UltraExplorerBarGroupsCollection
        Inherits KeyedItems(Of UltraExplorerBarGroup)
        Private ReadOnly _bar As UltraExplorerBar

        Friend Sub New(bar As UltraExplorerBar)
            MyBase.New(Function(g) g.Key)
            _bar = bar
        End Sub

        Protected Overrides Sub OnAdded(value As UltraExplorerBarGroup)
            value.Bar = _bar
            _bar.Rebuild()
        End Sub
    End Class

    Public Class GroupEventArgs
        Inherits EventArgs
        Public Sub New(group As UltraExplorerBarGroup)
            Me.Group = group
        End Sub
        Public ReadOnly Property Group As UltraExplorerBarGroup
    End Class

    Public Class ItemEventArgs
        Inherits EventArgs
        Public Sub New(item As UltraExplorerBarItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As UltraExplorerBarItem
    End Class

    Public Delegate Sub GroupEventHandler(sender As Object, e As GroupEventArgs)
    Public Delegate Sub ItemEventHandler(sender As Object, e As ItemEventArgs)

    Public Class UltraExplorerBar
        Inherits Panel
        Implements ISupportInitialize

        Public Event ItemClick As ItemEventHandler
        ''' <summary>
        ''' These events are raised only after the change, and there are no cancelable
        ''' GroupExpanding or GroupCollapsing events to precede them as the library has.
        ''' </summary>
        Public Event GroupExpanded As GroupEventHandler
        Public Event GroupCollapsed As GroupEventHandler

        Public Sub New()
            Groups = New UltraExplorerBarGroupsCollection(Me)
            AutoScroll = True
        End Sub

        Public ReadOnly Property Groups As UltraExplorerBarGroupsCollection
        Public ReadOnly Property GroupSettings As New GroupSettings()
        Public Property ShowDefaultContextMenu As Boolean = True
        Public Property Style As UltraExplorerBarStyle
        Public Property ViewStyle As UltraExplorerBarViewStyle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Rebuild()
        End Sub

        ''' <summary>Stacks the group headers and their items from the top, in collection order.</summary>
        Friend Sub Rebuild()
            Dim all As New List(Of Control)
            For Each g As UltraExplorerBarGroup In Groups
                all.Add(g.Header)
                For Each i As UltraExplorerBarItem In g.Items
                    all.Add(i.Button)
                Next
            Next
            SuspendLayout()
            Controls.Clear()
            ' A control docked to the top goes above those added before it: add the last one first.
            For n As Integer = all.Count - 1 To 0 Step -1
                Controls.Add(all(n))
            Next
            ResumeLayout()
        End Sub

        Friend Sub OnItemClick(item As UltraExplorerBarItem)
            RaiseEvent ItemClick(Me, New ItemEventArgs(item))
        End Sub

        Friend Sub OnGroupToggled(group As UltraExplorerBarGroup)
            If group.Expanded Then
                RaiseEvent GroupExpanded(Me, New GroupEventArgs(group))
            Else
                RaiseEvent GroupCollapsed(Me, New GroupEventArgs(group))
            End If
        End Sub
    End Class

End Namespace
