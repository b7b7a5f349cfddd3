' Stand-in for the control suite's grid namespace (Infragistics.Win.UltraWinGrid), part 1: enums,
' event arguments, and the layout/band/column/row/cell model that the grid and the combo share.
' The model reads and writes the bound data (DataTable, DataView, DataSet, or a plain list);
' appearance and style settings are stored and otherwise ignored.

Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinGrid

#Region "Enums"
    Public Enum ViewStyle
        SingleBand = 0
        MultiBand = 1
    End Enum

    Public Enum ViewStyleBand
        Vertical = 0
        Horizontal = 1
        OutlookGroupBy = 2
    End Enum

    Public Enum AutoFitStyle
        None = 0
        ResizeAllColumns = 1
        ExtendLastColumn = 2
    End Enum

    Public Enum CellClickAction
        [Default] = 0
        Edit = 1
        RowSelect = 2
        CellSelect = 3
        EditAndSelectText = 4
    End Enum

    Public Enum ColumnStyle
        [Default] = 0
        Edit = 1
        CheckBox = 2
        DropDown = 3
        DropDownList = 4
        Button = 5
    End Enum

    Public Enum HeaderClickAction
        [Default] = 0
        [Select] = 1
        SortSingle = 2
        SortMulti = 3
    End Enum

    Public Enum SelectType
        [Default] = 0
        None = 1
        [Single] = 2
        Extended = 3
    End Enum

    Public Enum AllowAddNew
        [Default] = 0
        No = 1
        Yes = 2
    End Enum

    Public Enum Activation
        AllowEdit = 0
        ActivateOnly = 1
        NoEdit = 2
        Disabled = 3
    End Enum

    Public Enum Scrollbars
        [Default] = 0
        None = 1
        Horizontal = 2
        Vertical = 3
        Both = 4
        Automatic = 5
    End Enum

    Public Enum ScrollBounds
        ScrollToLastItem = 0
        ScrollToFill = 1
    End Enum

    Public Enum ScrollStyle
        Deferred = 0
        Immediate = 1
    End Enum

    Public Enum RowConnectorStyle
        [Default] = 0
        None = 1
        Dotted = 2
        Dashed = 3
        Solid = 4
    End Enum

    Public Enum UltraComboStyle
        DropDown = 0
        DropDownList = 1
    End Enum

    Public Enum UltraComboAction
        Dropdown = 0
        CloseDropdown = 1
        NextRow = 2
        PrevRow = 3
        FirstRow = 4
        LastRow = 5
    End Enum

    Public Enum GridEventIds
        InitializeLayout = 0
        AfterSelectChange = 1
        AfterRowActivate = 2
        AfterSortChange = 3
        ClickCellButton = 4
        AfterRowExpanded = 5
        AfterCellUpdate = 6
    End Enum

    Public Enum GridRowType
        DataRow = 0
        GroupByRow = 1
    End Enum

    Public Enum FilterComparisionOperator
        Equals = 0
        NotEquals = 1
        [Like] = 2
        StartsWith = 3
    End Enum
#End Region

#Region "Event arguments"
    Public Class InitializeLayoutEventArgs
        Inherits EventArgs
        Private ReadOnly _layout As UltraGridLayout

        Public Sub New(ByVal layout As UltraGridLayout)
            _layout = layout
        End Sub

        Public ReadOnly Property Layout As UltraGridLayout
            Get
                Return _layout
            End Get
        End Property
    End Class

    Public Class AfterSelectChangeEventArgs
        Inherits EventArgs
        Private ReadOnly _type As Type

        Public Sub New(ByVal type As Type)
            _type = type
        End Sub

        ''' <summary>The kind of item whose selection changed (rows here).</summary>
        Public ReadOnly Property Type As Type
            Get
                Return _type
            End Get
        End Property
    End Class

    Public Class BandEventArgs
        Inherits EventArgs
        Private ReadOnly _band As UltraGridBand

        Public Sub New(ByVal band As UltraGridBand)
            _band = band
        End Sub

        Public ReadOnly Property Band As UltraGridBand
            Get
                Return _band
            End Get
        End Property
    End Class

    Public Class RowEventArgs
        Inherits EventArgs
        Private ReadOnly _row As UltraGridRow

        Public Sub New(ByVal row As UltraGridRow)
            _row = row
        End Sub

        Public ReadOnly Property Row As UltraGridRow
            Get
                Return _row
            End Get
        End Property
    End Class

    Public Class CellEventArgs
        Inherits EventArgs
        Private ReadOnly _cell As UltraGridCell

        Public Sub New(ByVal cell As UltraGridCell)
            _cell = cell
        End Sub

        Public ReadOnly Property Cell As UltraGridCell
            Get
                Return _cell
            End Get
        End Property
    End Class
#End Region

#Region "Layout settings"
    ''' <summary>Settings that apply to a whole layout or to one band.</summary>
    Public Class UltraGridOverride
        Public Property ActiveCellAppearance As New Appearance
        Public Property ActiveRowAppearance As New Appearance
        Public Property CardAreaAppearance As New Appearance
        Public Property CellAppearance As New Appearance
        Public Property EditCellAppearance As New Appearance
        Public Property GroupByRowAppearance As New Appearance
        Public Property HeaderAppearance As New Appearance
        Public Property RowAlternateAppearance As New Appearance
        Public Property RowAppearance As New Appearance
        Public Property RowSelectorAppearance As New Appearance
        Public Property SelectedRowAppearance As New Appearance
        Public Property TemplateAddRowAppearance As New Appearance
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleHeader As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property CellClickAction As CellClickAction
        Public Property CellPadding As Integer
        Public Property HeaderClickAction As HeaderClickAction
        Public Property HeaderStyle As HeaderStyle
        Public Property RowSelectors As DefaultableBoolean
        Public Property RowSelectorWidth As Integer
        Public Property RowSpacingAfter As Integer
        Public Property RowSpacingBefore As Integer
        Public Property SelectTypeCell As SelectType
        Public Property SelectTypeCol As SelectType
        Public Property SelectTypeRow As SelectType
        Public Property AllowAddNew As AllowAddNew
        Public Property AllowDelete As DefaultableBoolean
        Public Property AllowUpdate As DefaultableBoolean
        Public Property MinRowHeight As Integer
        Public Property DefaultRowHeight As Integer
    End Class

    Public Class GroupByBox
        Public Property Appearance As New Appearance
        Public Property BandLabelAppearance As New Appearance
        Public Property PromptAppearance As New Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property Hidden As Boolean = True
    End Class

    ''' <summary>A scrolling area of the grid; the grid has one.</summary>
    Public Class RowScrollRegion
        Private ReadOnly _layout As UltraGridLayout

        Friend Sub New(ByVal layout As UltraGridLayout)
            _layout = layout
        End Sub

        Public Sub ScrollRowIntoView(ByVal row As UltraGridRow)
            Dim grid = TryCast(_layout.Grid, UltraGrid)
            If grid IsNot Nothing AndAlso row IsNot Nothing Then grid.ShowRow(row)
        End Sub
    End Class

    Public Class RowScrollRegionsCollection
        Inherits System.Collections.ObjectModel.ReadOnlyCollection(Of RowScrollRegion)

        Friend Sub New(ByVal region As RowScrollRegion)
            MyBase.New(New List(Of RowScrollRegion)({region}))
        End Sub
    End Class

    ''' <summary>How the grid lays out its bands and what they look like.</summary>
    Public Class UltraGridLayout
        Private ReadOnly _bands As New BandsCollection
        Private ReadOnly _valueLists As New ValueListsCollection
        Private ReadOnly _scrollRegions As RowScrollRegionsCollection
        Private _autoFit As AutoFitStyle

        Public Sub New()
            _scrollRegions = New RowScrollRegionsCollection(New RowScrollRegion(Me))
        End Sub

        ''' <summary>The grid or combo this layout belongs to.</summary>
        Public Property Grid As UltraGridBase

        Public ReadOnly Property Bands As BandsCollection
            Get
                Return _bands
            End Get
        End Property

        Public ReadOnly Property ValueLists As ValueListsCollection
            Get
                Return _valueLists
            End Get
        End Property

        Public ReadOnly Property RowScrollRegions As RowScrollRegionsCollection
            Get
                Return _scrollRegions
            End Get
        End Property

        Public Property Override As New UltraGridOverride
        Public Property Appearance As New Appearance
        Public Property CaptionAppearance As New Appearance
        Public Property GroupByBox As New GroupByBox
        Public Property CaptionVisible As DefaultableBoolean
        Public Property BorderStyle As UIElementBorderStyle
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
        Public Property ViewStyle As ViewStyle
        Public Property ViewStyleBand As ViewStyleBand
        Public Property RowConnectorStyle As RowConnectorStyle
        Public Property RowConnectorColor As Color
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public Property InterBandSpacing As Integer
        Public Property UseFixedHeaders As Boolean
        Public Property Scrollbars As Scrollbars

        Public Property AutoFitStyle As AutoFitStyle
            Get
                Return _autoFit
            End Get
            Set(ByVal value As AutoFitStyle)
                _autoFit = value
                Changed()
            End Set
        End Property

        ''' <summary>Tells the owning control that what it shows needs redoing.</summary>
        Friend Sub Changed()
            If Grid IsNot Nothing Then Grid.LayoutChanged()
        End Sub
    End Class

    Public Class BandsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraGridBand)

        Default Public Overloads ReadOnly Property Item(ByVal key As String) As UltraGridBand
            Get
                For Each b As UltraGridBand In Me
                    If String.Equals(b.Key, key, StringComparison.OrdinalIgnoreCase) Then Return b
                Next
                Throw New ArgumentException("Band not found: " & key)
            End Get
        End Property
    End Class
#End Region

#Region "Bands and columns"
    ''' <summary>One level of the bound data: a table (band 0) or a child relation (bands 1..).</summary>
    Public Class UltraGridBand
        Private ReadOnly _columns As ColumnsCollection
        Private ReadOnly _layout As UltraGridLayout

        Friend Sub New(ByVal layout As UltraGridLayout, ByVal index As Integer, ByVal key As String, ByVal parent As UltraGridBand, ByVal relation As DataRelation)
            _layout = layout
            Me.Index = index
            Me.Key = key
            ParentBand = parent
            Me.Relation = relation
            _columns = New ColumnsCollection(Me)
        End Sub

        Public ReadOnly Property Index As Integer
        Public ReadOnly Property Key As String
        Public ReadOnly Property ParentBand As UltraGridBand
        Friend ReadOnly Property Relation As DataRelation
        Friend Property Properties As PropertyDescriptorCollection

        Public ReadOnly Property Layout As UltraGridLayout
            Get
                Return _layout
            End Get
        End Property

        Public ReadOnly Property Columns As ColumnsCollection
            Get
                Return _columns
            End Get
        End Property

        Public Property Override As New UltraGridOverride
        Public Property ColHeadersVisible As Boolean = True
        Public Property HeaderVisible As Boolean
        Public Property UseRowLayout As Boolean
        Public Property Hidden As Boolean

        ''' <summary>Adds a row to the bound table and returns the grid row standing for it.</summary>
        Public Function AddNew() As UltraGridRow
            Dim grid As UltraGridBase = _layout.Grid
            Dim view As DataView = If(grid Is Nothing, Nothing, TryCast(grid.BoundList, DataView))
            If view Is Nothing OrElse Index <> 0 Then Throw New NotSupportedException("Rows can only be added to a bound table's top band.")
            Dim drv As DataRowView = view.AddNew()
            Try
                drv.EndEdit()
            Catch
                ' A row the table refuses as it stands stays pending; its cells are still set.
            End Try
            For Each r As UltraGridRow In grid.Rows.List
                Dim rv = TryCast(r.ListObject, DataRowView)
                If rv IsNot Nothing AndAlso rv.Row Is drv.Row Then Return r
            Next
            Dim added As New UltraGridRow(Me, drv, Nothing, grid.Rows)
            grid.Rows.List.Add(added)
            Return added
        End Function

        ''' <summary>The bands whose parent is this band.</summary>
        Friend Function ChildBandList() As List(Of UltraGridBand)
            Dim result As New List(Of UltraGridBand)
            For Each b As UltraGridBand In _layout.Bands
                If b.ParentBand Is Me Then result.Add(b)
            Next
            Return result
        End Function

        ''' <summary>Columns in display order (hidden ones included).</summary>
        Friend Function OrderedColumns() As List(Of UltraGridColumn)
            Dim result As New List(Of UltraGridColumn)(_columns)
            result.Sort(Function(a, b)
                            Dim c As Integer = a.Header.VisiblePosition.CompareTo(b.Header.VisiblePosition)
                            If c = 0 Then c = a.Index.CompareTo(b.Index)
                            Return c
                        End Function)
            Return result
        End Function
    End Class

    Public Class ColumnsCollection
        Implements IEnumerable(Of UltraGridColumn)
        Private ReadOnly _band As UltraGridBand
        Private ReadOnly _list As New List(Of UltraGridColumn)

        Friend Sub New(ByVal band As UltraGridBand)
            _band = band
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridColumn
            Get
                Return _list(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal key As String) As UltraGridColumn
            Get
                Dim c As UltraGridColumn = Find(key)
                If c Is Nothing Then Throw New ArgumentException("Key not found: " & key, "key")
                Return c
            End Get
        End Property

        Public Function Exists(ByVal key As String) As Boolean
            Return Find(key) IsNot Nothing
        End Function

        ''' <summary>Adds an unbound column (its values live in the grid rows).</summary>
        Public Function Add(ByVal key As String) As UltraGridColumn
            Return Add(key, key)
        End Function

        Public Function Add(ByVal key As String, ByVal caption As String) As UltraGridColumn
            Dim c As New UltraGridColumn(_band, key, _list.Count, Nothing, Nothing)
            c.Header.Caption = caption
            _list.Add(c)
            _band.Layout.Changed()
            Return c
        End Function

        Friend Sub AddBound(ByVal column As UltraGridColumn)
            _list.Add(column)
        End Sub

        Private Function Find(ByVal key As String) As UltraGridColumn
            For Each c As UltraGridColumn In _list
                If String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function

        Public Function GetEnumerator() As IEnumerator(Of UltraGridColumn) Implements IEnumerable(Of UltraGridColumn).GetEnumerator
            Return _list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    Public Class ColumnHeader
        Private ReadOnly _column As UltraGridColumn
        Private _caption As String

        Friend Sub New(ByVal column As UltraGridColumn)
            _column = column
        End Sub

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(ByVal value As String)
                _caption = value
                _column.Band.Layout.Changed()
            End Set
        End Property

        Public Property ToolTipText As String
        Public Property Appearance As New Appearance
        Public Property VisiblePosition As Integer

        Public ReadOnly Property Column As UltraGridColumn
            Get
                Return _column
            End Get
        End Property
    End Class

    Public Class UltraGridColumn
        Private ReadOnly _header As ColumnHeader
        Private _hidden As Boolean
        Private _width As Integer
        Private _style As ColumnStyle
        Private _valueList As ValueList
        Private _activation As Activation
        Private _format As String

        Friend Sub New(ByVal band As UltraGridBand, ByVal key As String, ByVal index As Integer, ByVal dataColumn As DataColumn, ByVal prop As PropertyDescriptor)
            Me.Band = band
            Me.Key = key
            Me.Index = index
            Me.DataColumn = dataColumn
            PropertyDescriptor = prop
            _header = New ColumnHeader(Me)
            _header.VisiblePosition = index
            _header.Caption = key
            _width = 100
            If dataColumn IsNot Nothing Then
                DataType = dataColumn.DataType
            ElseIf prop IsNot Nothing Then
                DataType = prop.PropertyType
            Else
                DataType = GetType(String)
            End If
        End Sub

        Public ReadOnly Property Band As UltraGridBand
        Public ReadOnly Property Key As String
        Public ReadOnly Property Index As Integer
        Friend ReadOnly Property DataColumn As DataColumn
        Friend ReadOnly Property PropertyDescriptor As PropertyDescriptor
        Public Property DataType As Type
        Public Property CellAppearance As New Appearance
        Public Property CellClickAction As CellClickAction
        Public Property MaxLength As Integer
        Public Property Nullable As Boolean = True

        ''' <summary>True for a column the grid adds itself (no data behind it).</summary>
        Public ReadOnly Property IsBound As Boolean
            Get
                Return DataColumn IsNot Nothing OrElse PropertyDescriptor IsNot Nothing OrElse Key = UltraGridBase.ValueColumnKey
            End Get
        End Property

        Public ReadOnly Property Header As ColumnHeader
            Get
                Return _header
            End Get
        End Property

        Public Property Hidden As Boolean
            Get
                Return _hidden
            End Get
            Set(ByVal value As Boolean)
                _hidden = value
                Band.Layout.Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(ByVal value As Integer)
                _width = value
                Band.Layout.Changed()
            End Set
        End Property

        Public Property Style As ColumnStyle
            Get
                Return _style
            End Get
            Set(ByVal value As ColumnStyle)
                _style = value
                Band.Layout.Changed()
            End Set
        End Property

        Public Property ValueList As ValueList
            Get
                Return _valueList
            End Get
            Set(ByVal value As ValueList)
                _valueList = value
                Band.Layout.Changed()
            End Set
        End Property

        Public Property CellActivation As Activation
            Get
                Return _activation
            End Get
            Set(ByVal value As Activation)
                _activation = value
                Band.Layout.Changed()
            End Set
        End Property

        Public Property Format As String
            Get
                Return _format
            End Get
            Set(ByVal value As String)
                _format = value
                Band.Layout.Changed()
            End Set
        End Property

        ''' <summary>The default value of the data column behind this column.</summary>
        Public Property DefaultValue As Object
            Get
                If DataColumn IsNot Nothing Then Return DataColumn.DefaultValue
                Return Nothing
            End Get
            Set(ByVal value As Object)
                If DataColumn IsNot Nothing Then DataColumn.DefaultValue = value
            End Set
        End Property

        ''' <summary>Whether a cell of this column takes edits.</summary>
        Friend Function IsEditable() As Boolean
            If _activation = Activation.NoEdit OrElse _activation = Activation.Disabled Then Return False
            If Band.Override.AllowUpdate = DefaultableBoolean.False Then Return False
            If Band.Layout.Override.AllowUpdate = DefaultableBoolean.False AndAlso Band.Override.AllowUpdate <> DefaultableBoolean.True Then Return False
            If DataColumn IsNot Nothing AndAlso (DataColumn.ReadOnly OrElse DataColumn.Expression <> "") Then Return False
            If PropertyDescriptor IsNot Nothing AndAlso PropertyDescriptor.IsReadOnly Then Return False
            Return True
        End Function

        ''' <summary>True when the column shows as a check box.</summary>
        Friend Function IsCheckBox() As Boolean
            Return _style = ColumnStyle.CheckBox OrElse (_style = ColumnStyle.Default AndAlso DataType Is GetType(Boolean))
        End Function

        ''' <summary>Text shown for a value of this column.</summary>
        Friend Function FormatValue(ByVal value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            If _valueList IsNot Nothing Then
                Dim item As ValueListItem = _valueList.ValueListItems.Find(value)
                If item IsNot Nothing Then Return item.DisplayText
            End If
            If Not String.IsNullOrEmpty(_format) AndAlso TypeOf value Is IFormattable Then
                Return CType(value, IFormattable).ToString(_format, Nothing)
            End If
            Return value.ToString()
        End Function
    End Class
#End Region

#Region "Rows and cells"
    Public Class UltraGridCell
        Private ReadOnly _row As UltraGridRow
        Private ReadOnly _column As UltraGridColumn

        Friend Sub New(ByVal row As UltraGridRow, ByVal column As UltraGridColumn)
            _row = row
            _column = column
        End Sub

        Public ReadOnly Property Row As UltraGridRow
            Get
                Return _row
            End Get
        End Property

        Public ReadOnly Property Column As UltraGridColumn
            Get
                Return _column
            End Get
        End Property

        Public Property Appearance As New Appearance
        ''' <summary>
        ''' Cell-level Activation is stored but ignored in this stub, because IsEditable checks only
        ''' the column, band and layout. The real grid lets a cell's own Activation override the
        ''' column's.
        ''' </summary>
        Public Property Activation As Activation

        ''' <summary>The data value of the cell.</summary>
        Public Property Value As Object
            Get
                Return _row.GetValue(_column)
            End Get
            Set(ByVal value As Object)
                _row.SetValue(_column, value)
            End Set
        End Property

        ''' <summary>The value as shown (value list text, format).</summary>
        Public ReadOnly Property Text As String
            Get
                Return _column.FormatValue(Value)
            End Get
        End Property

        ''' <summary>
        ''' Selecting a cell here selects or clears its whole row, and reading it reports the row's
        ''' selection. The real grid keeps cell selection separate from row selection.
        ''' </summary>
        Public Property Selected As Boolean
            Get
                Return _row.Selected
            End Get
            Set(ByVal value As Boolean)
                _row.Selected = value
            End Set
        End Property

        ''' <summary>
        ''' Activating a cell here only makes its row the active row. The real grid also makes this
        ''' cell the active cell.
        ''' </summary>
        Public Sub Activate()
            _row.Activate()
        End Sub

        ''' <summary>Sets the value (the undo flag is not used here).</summary>
        Public Sub SetValue(ByVal value As Object, ByVal storeInUndoStatck As Boolean)
            Me.Value = value
        End Sub
    End Class

    Public Class CellsCollection
        Implements IEnumerable(Of UltraGridCell)
        Private ReadOnly _row As UltraGridRow
        Private ReadOnly _cells As New Dictionary(Of UltraGridColumn, UltraGridCell)

        Friend Sub New(ByVal row As UltraGridRow)
            _row = row
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _row.Band.Columns.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridCell
            Get
                Return Item(_row.Band.Columns(index))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal key As String) As UltraGridCell
            Get
                Return Item(_row.Band.Columns(key))
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal column As UltraGridColumn) As UltraGridCell
            Get
                Dim cell As UltraGridCell = Nothing
                If Not _cells.TryGetValue(column, cell) Then
                    cell = New UltraGridCell(_row, column)
                    _cells(column) = cell
                End If
                Return cell
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of UltraGridCell) Implements IEnumerable(Of UltraGridCell).GetEnumerator
            Dim list As New List(Of UltraGridCell)
            For Each c As UltraGridColumn In _row.Band.Columns
                list.Add(Item(c))
            Next
            Return list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>The rows of one child band under a parent row.</summary>
    Public Class UltraGridChildBand
        Private ReadOnly _rows As RowsCollection
        Private ReadOnly _band As UltraGridBand

        Friend Sub New(ByVal band As UltraGridBand, ByVal rows As RowsCollection)
            _band = band
            _rows = rows
        End Sub

        Public ReadOnly Property Band As UltraGridBand
            Get
                Return _band
            End Get
        End Property

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return _rows
            End Get
        End Property
    End Class

    Public Class ChildBandsCollection
        Inherits System.Collections.ObjectModel.ReadOnlyCollection(Of UltraGridChildBand)

        Friend Sub New(ByVal list As IList(Of UltraGridChildBand))
            MyBase.New(list)
        End Sub
    End Class

    ''' <summary>A row of the grid over one item of the bound list.</summary>
    Public Class UltraGridRow
        Private ReadOnly _cells As CellsCollection
        Private _childBands As ChildBandsCollection
        Private ReadOnly _unbound As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private _hidden As Boolean

        Friend Sub New(ByVal band As UltraGridBand, ByVal listObject As Object, ByVal parentRow As UltraGridRow, ByVal owner As RowsCollection)
            Me.Band = band
            Me.ListObject = listObject
            Me.ParentRow = parentRow
            ParentCollection = owner
            _cells = New CellsCollection(Me)
        End Sub

        Public ReadOnly Property Band As UltraGridBand
        Public ReadOnly Property ListObject As Object
        Public ReadOnly Property ParentRow As UltraGridRow
        Public ReadOnly Property ParentCollection As RowsCollection
        Public Property Appearance As New Appearance
        Public Property Expanded As Boolean = True

        ''' <summary>
        ''' This is always DataRow in this stub because it never builds group-by rows. The real grid
        ''' reports GroupByRow for the rows it creates when grouping by a column.
        ''' </summary>
        Public ReadOnly Property RowType As GridRowType
            Get
                Return GridRowType.DataRow
            End Get
        End Property

        Public ReadOnly Property Cells As CellsCollection
            Get
                Return _cells
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return ParentCollection.IndexOf(Me)
            End Get
        End Property

        ''' <summary>Position among the shown (not hidden) rows of its collection.</summary>
        Public ReadOnly Property VisibleIndex As Integer
            Get
                Dim i As Integer = 0
                For Each r As UltraGridRow In ParentCollection
                    If r Is Me Then Return i
                    If Not r.Hidden Then i += 1
                Next
                Return -1
            End Get
        End Property

        ''' <summary>
        ''' This is always True here. The real grid gives False for group-by rows, which this stub
        ''' never creates.
        ''' </summary>
        Public ReadOnly Property IsDataRow As Boolean
            Get
                Return True
            End Get
        End Property

        Public Function HasParent() As Boolean
            Return ParentRow IsNot Nothing
        End Function

        Public Function HasChild() As Boolean
            For Each cb As UltraGridChildBand In ChildBands
                If cb.Rows.Count > 0 Then Return True
            Next
            Return False
        End Function

        Public ReadOnly Property ChildBands As ChildBandsCollection
            Get
                If _childBands Is Nothing Then
                    Dim list As New List(Of UltraGridChildBand)
                    For Each b As UltraGridBand In Band.ChildBandList()
                        Dim rows As New RowsCollection(Grid, b, Me)
                        Dim drv = TryCast(ListObject, DataRowView)
                        If drv IsNot Nothing AndAlso b.Relation IsNot Nothing Then
                            rows.Load(drv.CreateChildView(b.Relation))
                        End If
                        list.Add(New UltraGridChildBand(b, rows))
                    Next
                    _childBands = New ChildBandsCollection(list)
                End If
                Return _childBands
            End Get
        End Property

        Friend ReadOnly Property Grid As UltraGridBase
            Get
                Return ParentCollection.Grid
            End Get
        End Property

        Public Property Hidden As Boolean
            Get
                Return _hidden
            End Get
            Set(ByVal value As Boolean)
                _hidden = value
                Band.Layout.Changed()
            End Set
        End Property

        ''' <summary>True while a column filter leaves the row out.</summary>
        Friend Property FilteredOut As Boolean

        ''' <summary>True when the row is neither hidden nor filtered out.</summary>
        Friend ReadOnly Property IsShown As Boolean
            Get
                Return Not _hidden AndAlso Not FilteredOut
            End Get
        End Property

        Public Property Selected As Boolean
            Get
                Return Grid IsNot Nothing AndAlso Grid.SelectedRowList.Contains(Me)
            End Get
            Set(ByVal value As Boolean)
                If Grid IsNot Nothing Then Grid.SetRowSelected(Me, value)
            End Set
        End Property

        Public Property Activated As Boolean
            Get
                Return Grid IsNot Nothing AndAlso Grid.ActiveRowInternal Is Me
            End Get
            Set(ByVal value As Boolean)
                If Grid Is Nothing Then Return
                If value Then
                    Grid.ActiveRowInternal = Me
                ElseIf Grid.ActiveRowInternal Is Me Then
                    Grid.ActiveRowInternal = Nothing
                End If
            End Set
        End Property

        Public Sub Activate()
            Activated = True
        End Sub

        ''' <summary>Removes the row's item from the data.</summary>
        Public Function Delete() As Boolean
            Dim drv = TryCast(ListObject, DataRowView)
            If drv IsNot Nothing Then
                drv.Delete()
                Return True
            End If
            Return False
        End Function

        Public Function Update() As Boolean
            Dim drv = TryCast(ListObject, DataRowView)
            If drv IsNot Nothing AndAlso (drv.IsEdit OrElse drv.IsNew) Then drv.EndEdit()
            Return True
        End Function

        Friend Function GetValue(ByVal column As UltraGridColumn) As Object
            If column.Key = UltraGridBase.ValueColumnKey AndAlso column.DataColumn Is Nothing AndAlso column.PropertyDescriptor Is Nothing Then
                Return ListObject
            End If
            Dim drv = TryCast(ListObject, DataRowView)
            If column.DataColumn IsNot Nothing AndAlso drv IsNot Nothing Then
                If drv.Row.RowState = DataRowState.Deleted OrElse drv.Row.RowState = DataRowState.Detached AndAlso Not drv.IsNew Then Return Nothing
                Return drv(column.DataColumn.ColumnName)
            End If
            If column.PropertyDescriptor IsNot Nothing Then Return column.PropertyDescriptor.GetValue(ListObject)
            Dim v As Object = Nothing
            _unbound.TryGetValue(column.Key, v)
            Return v
        End Function

        Friend Sub SetValue(ByVal column As UltraGridColumn, ByVal value As Object)
            Dim drv = TryCast(ListObject, DataRowView)
            If column.DataColumn IsNot Nothing AndAlso drv IsNot Nothing Then
                If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "" AndAlso column.DataColumn.DataType IsNot GetType(String)) Then
                    value = DBNull.Value
                End If
                If IsDBNull(value) Then
                    drv.Row(column.DataColumn) = DBNull.Value
                Else
                    drv.Row(column.DataColumn) = Convert.ChangeType(value, column.DataColumn.DataType)
                End If
            ElseIf column.PropertyDescriptor IsNot Nothing Then
                column.PropertyDescriptor.SetValue(ListObject, value)
            Else
                _unbound(column.Key) = value
            End If
            If Grid IsNot Nothing Then Grid.CellValueChanged(Me, column)
        End Sub
    End Class

    ''' <summary>Conditions of one column filter; rows that fail them are left out.</summary>
    Public Class FilterConditionsCollection
        Private ReadOnly _filter As ColumnFilter
        Friend ReadOnly Conditions As New List(Of KeyValuePair(Of FilterComparisionOperator, Object))

        Friend Sub New(ByVal filter As ColumnFilter)
            _filter = filter
        End Sub

        Public Sub Add(ByVal op As FilterComparisionOperator, ByVal value As Object)
            Conditions.Add(New KeyValuePair(Of FilterComparisionOperator, Object)(op, value))
            _filter.Owner.Apply()
        End Sub

        Public Sub Clear()
            Conditions.Clear()
            _filter.Owner.Apply()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Conditions.Count
            End Get
        End Property
    End Class

    Public Class ColumnFilter
        Private ReadOnly _conditions As FilterConditionsCollection

        Friend Sub New(ByVal owner As ColumnFiltersCollection, ByVal key As String)
            Me.Owner = owner
            Me.Key = key
            _conditions = New FilterConditionsCollection(Me)
        End Sub

        Friend ReadOnly Property Owner As ColumnFiltersCollection
        Public ReadOnly Property Key As String

        Public ReadOnly Property FilterConditions As FilterConditionsCollection
            Get
                Return _conditions
            End Get
        End Property

        ''' <summary>True when the row meets every condition.</summary>
        Friend Function Passes(ByVal row As UltraGridRow) As Boolean
            If _conditions.Count = 0 OrElse Not row.Band.Columns.Exists(Key) Then Return True
            Dim text As String = row.Cells(Key).Text
            For Each c In _conditions.Conditions
                Dim want As String = If(c.Value Is Nothing, "", c.Value.ToString())
                Dim ok As Boolean
                Select Case c.Key
                    Case FilterComparisionOperator.Equals : ok = String.Equals(text, want, StringComparison.OrdinalIgnoreCase)
                    Case FilterComparisionOperator.NotEquals : ok = Not String.Equals(text, want, StringComparison.OrdinalIgnoreCase)
                    Case FilterComparisionOperator.StartsWith : ok = text.StartsWith(want, StringComparison.OrdinalIgnoreCase)
                    Case Else : ok = text Like want
                End Select
                If Not ok Then Return False
            Next
            Return True
        End Function
    End Class

    Public Class ColumnFiltersCollection
        Private ReadOnly _rows As RowsCollection
        Private ReadOnly _filters As New Dictionary(Of String, ColumnFilter)(StringComparer.OrdinalIgnoreCase)

        Friend Sub New(ByVal rows As RowsCollection)
            _rows = rows
        End Sub

        Default Public ReadOnly Property Item(ByVal key As String) As ColumnFilter
            Get
                Dim f As ColumnFilter = Nothing
                If Not _filters.TryGetValue(key, f) Then
                    f = New ColumnFilter(Me, key)
                    _filters(key) = f
                End If
                Return f
            End Get
        End Property

        Public Sub ClearAllFilters()
            For Each f As ColumnFilter In _filters.Values
                f.FilterConditions.Conditions.Clear()
            Next
            Apply()
        End Sub

        ''' <summary>Hides the rows that fail a filter and shows the rest.</summary>
        Friend Sub Apply()
            For Each r As UltraGridRow In _rows
                Dim pass As Boolean = True
                For Each f As ColumnFilter In _filters.Values
                    If Not f.Passes(r) Then pass = False : Exit For
                Next
                r.FilteredOut = Not pass
            Next
            If _rows.Grid IsNot Nothing Then _rows.Grid.LayoutChanged()
        End Sub
    End Class

    ''' <summary>The rows of a band (top level or under a parent row).</summary>
    Public Class RowsCollection
        Implements IEnumerable(Of UltraGridRow)
        Private ReadOnly _list As New List(Of UltraGridRow)
        Private ReadOnly _filters As ColumnFiltersCollection

        Friend Sub New(ByVal grid As UltraGridBase, ByVal band As UltraGridBand, ByVal parentRow As UltraGridRow)
            Me.Grid = grid
            Me.Band = band
            Me.ParentRow = parentRow
            _filters = New ColumnFiltersCollection(Me)
        End Sub

        Friend ReadOnly Property Grid As UltraGridBase
        Public ReadOnly Property Band As UltraGridBand
        Public ReadOnly Property ParentRow As UltraGridRow

        Friend ReadOnly Property List As List(Of UltraGridRow)
            Get
                Return _list
            End Get
        End Property

        ''' <summary>Fills the collection from a list of items.</summary>
        Friend Sub Load(ByVal items As IEnumerable)
            _list.Clear()
            If items Is Nothing OrElse Band Is Nothing Then Return
            For Each item As Object In items
                _list.Add(New UltraGridRow(Band, item, ParentRow, Me))
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridRow
            Get
                Return _list(index)
            End Get
        End Property

        Public ReadOnly Property ColumnFilters As ColumnFiltersCollection
            Get
                Return _filters
            End Get
        End Property

        Public Function IndexOf(ByVal row As UltraGridRow) As Integer
            Return _list.IndexOf(row)
        End Function

        ''' <summary>The n-th row that is shown (not hidden, not filtered out), or Nothing.</summary>
        Public Function GetRowAtVisibleIndex(ByVal visibleIndex As Integer) As UltraGridRow
            Dim i As Integer = 0
            For Each r As UltraGridRow In _list
                If r.IsShown Then
                    If i = visibleIndex Then Return r
                    i += 1
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>All data rows of this collection and the bands below it.</summary>
        Public Function GetRowEnumerator(ByVal rowType As GridRowType, ByVal band As UltraGridBand, ByVal lowestLevelBand As UltraGridBand) As IEnumerable
            Dim result As New List(Of UltraGridRow)
            Collect(result, band)
            Return result
        End Function

        Private Sub Collect(ByVal result As List(Of UltraGridRow), ByVal band As UltraGridBand)
            ' No band given: the rows of every band, each parent before its children.
            For Each r As UltraGridRow In _list
                If band Is Nothing OrElse r.Band Is band Then result.Add(r)
                If band Is Nothing OrElse band IsNot r.Band Then
                    For Each cb As UltraGridChildBand In r.ChildBands
                        cb.Rows.Collect(result, band)
                    Next
                End If
            Next
        End Sub

        ''' <summary>
        ''' The action argument is ignored here, and the call only asks the grid to redo its
        ''' display. The real collection acts according to the RefreshRow value it is given, for
        ''' example re-firing row initialization or reloading data.
        ''' </summary>
        Public Sub Refresh(ByVal action As Object)
            If Grid IsNot Nothing Then Grid.LayoutChanged()
        End Sub

        Public Function GetEnumerator() As RowEnumerator
            Return New RowEnumerator(_list)
        End Function

        Private Function GetEnumerator2() As IEnumerator(Of UltraGridRow) Implements IEnumerable(Of UltraGridRow).GetEnumerator
            Return GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>Walks a snapshot of a rows collection.</summary>
    Public Class RowEnumerator
        Implements IEnumerator(Of UltraGridRow)
        Private ReadOnly _rows As List(Of UltraGridRow)
        Private _index As Integer = -1

        Friend Sub New(ByVal rows As IEnumerable(Of UltraGridRow))
            _rows = New List(Of UltraGridRow)(rows)
        End Sub

        Public ReadOnly Property Current As UltraGridRow Implements IEnumerator(Of UltraGridRow).Current
            Get
                Return _rows(_index)
            End Get
        End Property

        Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            _index += 1
            Return _index < _rows.Count
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            _index = -1
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SelectedRowsCollection
        Implements IEnumerable(Of UltraGridRow)
        Private ReadOnly _grid As UltraGridBase

        Friend Sub New(ByVal grid As UltraGridBase)
            _grid = grid
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _grid.SelectedRowList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As UltraGridRow
            Get
                Return _grid.SelectedRowList(index)
            End Get
        End Property

        Public Sub Clear()
            _grid.ClearSelection()
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of UltraGridRow) Implements IEnumerable(Of UltraGridRow).GetEnumerator
            Return New List(Of UltraGridRow)(_grid.SelectedRowList).GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' This stub exposes only selected rows. The real Selected object also has Cells and Columns
    ''' collections.
    ''' </summary>
    Public Class Selected
        Private ReadOnly _rows As SelectedRowsCollection

        Friend Sub New(ByVal grid As UltraGridBase)
            _rows = New SelectedRowsCollection(grid)
        End Sub

        Public ReadOnly Property Rows As SelectedRowsCollection
            Get
                Return _rows
            End Get
        End Property
    End Class

    ''' <summary>The drawn element of one cell, handed to a draw filter.</summary>
    Public Class CellUIElement
        Inherits UIElement

        Public Sub New(ByVal cell As UltraGridCell, ByVal rect As Rectangle)
            MyBase.New(rect)
            Me.Cell = cell
        End Sub

        Public ReadOnly Property Cell As UltraGridCell
    End Class

    ''' <summary>Turns the grid's events on and off by id.</summary>
    Public Class GridEventManager
        Private ReadOnly _disabled As New HashSet(Of GridEventIds)

        Public Sub SetEnabled(ByVal eventId As GridEventIds, ByVal enabled As Boolean)
            If enabled Then _disabled.Remove(eventId) Else _disabled.Add(eventId)
        End Sub

        Public Function IsEnabled(ByVal eventId As GridEventIds) As Boolean
            Return Not _disabled.Contains(eventId)
        End Function
    End Class

    Public Class UltraGridLayoutsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraGridLayout)
    End Class
#End Region

End Namespace
