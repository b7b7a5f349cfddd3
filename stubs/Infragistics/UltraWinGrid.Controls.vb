' Stand-in for the control suite's grid namespace (Infragistics.Win.UltraWinGrid), part 2: the
' grid and combo controls. The grid shows its rows in a stock DataGridView (virtual mode over the
' row model); the combo is a text box with a drop-down list of the bound rows.

Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinGrid

    ''' <summary>What the grid and the combo share: binding, layout, rows, selection.</summary>
    Public MustInherit Class UltraGridBase
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>Key of the single column shown for a list of plain values (strings, numbers).</summary>
        Friend Const ValueColumnKey As String = "Value"

        Private ReadOnly _layout As New UltraGridLayout
        Private ReadOnly _layouts As New UltraGridLayoutsCollection
        Private ReadOnly _selected As Selected
        Private ReadOnly _events As New GridEventManager
        Private _rows As RowsCollection
        Private _dataSource As Object
        Private _dataMember As String = ""
        Private _list As IList
        Private _initializing As Boolean
        Private _pendingBind As Boolean
        Private _binding As Boolean
        Private _updateDepth As Integer
        Private _activeRow As UltraGridRow
        Friend ReadOnly SelectedRowList As New List(Of UltraGridRow)

        Public Event InitializeLayout(ByVal sender As Object, ByVal e As InitializeLayoutEventArgs)

        Protected Sub New()
            _layout.Grid = Me
            _selected = New Selected(Me)
            _layout.Bands.Add(New UltraGridBand(_layout, 0, "", Nothing, Nothing))
            _rows = New RowsCollection(Me, _layout.Bands(0), Nothing)
        End Sub

        Public ReadOnly Property DisplayLayout As UltraGridLayout
            Get
                Return _layout
            End Get
        End Property

        Public ReadOnly Property Layouts As UltraGridLayoutsCollection
            Get
                Return _layouts
            End Get
        End Property

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return _rows
            End Get
        End Property

        Public ReadOnly Property Selected As Selected
            Get
                Return _selected
            End Get
        End Property

        Public ReadOnly Property EventManager As GridEventManager
            Get
                Return _events
            End Get
        End Property

        Public Property DrawFilter As IUIElementDrawFilter
        ''' <summary>
        ''' UseFlatMode, UseOsThemes, UseAppStyling, BorderStyle, Appearance and DisplayStyle are
        ''' only stored: the grid and the combo draw without them. The real controls use these
        ''' settings for flat or themed drawing, application styling, the border and the colors.
        ''' </summary>
        Public Property UseFlatMode As DefaultableBoolean
        Public Property UseOsThemes As DefaultableBoolean
        Public Property UseAppStyling As Boolean = True
        Public Property BorderStyle As UIElementBorderStyle
        Public Property Appearance As New Appearance
        Public Property DisplayStyle As EmbeddableElementDisplayStyle

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(ByVal value As Object)
                ' The same source again keeps the layout (unbound columns and their cell values).
                If value IsNot Nothing AndAlso value Is _dataSource AndAlso _list IsNot Nothing Then Return
                _dataSource = value
                Bind()
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return _dataMember
            End Get
            Set(ByVal value As String)
                _dataMember = If(value, "")
                If _dataSource IsNot Nothing Then Bind()
            End Set
        End Property

        ''' <summary>The list of items the rows stand for.</summary>
        Friend ReadOnly Property BoundList As IList
            Get
                Return _list
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            If _pendingBind Then Bind()
        End Sub

        Public Sub BeginUpdate()
            _updateDepth += 1
        End Sub

        Public Sub EndUpdate()
            If _updateDepth > 0 Then _updateDepth -= 1
            If _updateDepth = 0 Then RefreshDisplay()
        End Sub

        Public Overrides Sub Refresh()
            RefreshDisplay()
            MyBase.Refresh()
        End Sub

        Protected ReadOnly Property IsUpdating As Boolean
            Get
                Return _updateDepth > 0 OrElse _initializing OrElse _binding
            End Get
        End Property

        ''' <summary>Called when a layout, band, column or row setting changed.</summary>
        Friend Sub LayoutChanged()
            If Not IsUpdating Then RefreshDisplay()
        End Sub

        ''' <summary>Redoes what the control shows from the model.</summary>
        Protected MustOverride Sub RefreshDisplay()

        ''' <summary>Called after a cell value was written through the model.</summary>
        Friend Overridable Sub CellValueChanged(ByVal row As UltraGridRow, ByVal column As UltraGridColumn)
        End Sub

        Friend Overridable Property ActiveRowInternal As UltraGridRow
            Get
                Return _activeRow
            End Get
            Set(ByVal value As UltraGridRow)
                If value Is _activeRow Then Return
                _activeRow = value
                PushPosition()
                OnActiveRowChanged()
            End Set
        End Property

        ''' <summary>True when the active row follows (and moves) the form's position in the bound list.</summary>
        Protected Overridable ReadOnly Property FollowsCurrency As Boolean
            Get
                Return False
            End Get
        End Property

        Private _currency As CurrencyManager
        Private _pushing As Boolean

        ''' <summary>Connects to the form's currency manager of the data source.</summary>
        Private Sub AttachCurrency()
            DetachCurrency()
            If Not FollowsCurrency OrElse _dataSource Is Nothing OrElse BindingContext Is Nothing Then Return
            Dim member As String = _dataMember
            If TypeOf _dataSource Is DataSet AndAlso member = "" AndAlso TypeOf _list Is DataView Then member = CType(_list, DataView).Table.TableName
            Try
                _currency = TryCast(BindingContext(_dataSource, member), CurrencyManager)
            Catch
                _currency = Nothing
            End Try
            If _currency IsNot Nothing Then AddHandler _currency.PositionChanged, AddressOf Currency_PositionChanged
        End Sub

        Private Sub DetachCurrency()
            If _currency IsNot Nothing Then RemoveHandler _currency.PositionChanged, AddressOf Currency_PositionChanged
            _currency = Nothing
        End Sub

        ''' <summary>The top-band row standing for the currency manager's current item.</summary>
        Private Function CurrentRow() As UltraGridRow
            If _currency Is Nothing OrElse _currency.Position < 0 OrElse _currency.Position >= _currency.Count Then Return Nothing
            Dim item As Object = _currency.List(_currency.Position)
            For Each r As UltraGridRow In _rows.List
                If r.ListObject Is item OrElse Object.Equals(r.ListObject, item) Then Return r
            Next
            Return Nothing
        End Function

        Private Sub Currency_PositionChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _pushing Then Return
            Dim row As UltraGridRow = CurrentRow()
            If row IsNot Nothing Then ActiveRowInternal = row
        End Sub

        Private Sub PushPosition()
            If _currency Is Nothing OrElse _activeRow Is Nothing OrElse _activeRow.ParentRow IsNot Nothing Then Return
            Dim i As Integer = _currency.List.IndexOf(_activeRow.ListObject)
            If i < 0 OrElse i = _currency.Position Then Return
            _pushing = True
            Try
                _currency.Position = i
            Catch
            Finally
                _pushing = False
            End Try
        End Sub

        Protected Overrides Sub OnBindingContextChanged(ByVal e As EventArgs)
            MyBase.OnBindingContextChanged(e)
            If _dataSource IsNot Nothing Then
                AttachCurrency()
                If _activeRow Is Nothing Then _activeRow = CurrentRow()
            End If
        End Sub

        Protected Overridable Sub OnActiveRowChanged()
        End Sub

        Friend Overridable Sub SetRowSelected(ByVal row As UltraGridRow, ByVal value As Boolean)
            If value Then
                If Not SelectedRowList.Contains(row) Then SelectedRowList.Add(row)
            Else
                SelectedRowList.Remove(row)
            End If
            OnSelectionChangedByCode()
        End Sub

        Friend Sub ClearSelection()
            SelectedRowList.Clear()
            OnSelectionChangedByCode()
        End Sub

        Protected Overridable Sub OnSelectionChangedByCode()
        End Sub

        ''' <summary>The list behind a data source: a table's view, a data set's table, or the list itself.</summary>
        Private Function ResolveList(ByVal source As Object) As IList
            If source Is Nothing Then Return Nothing
            If TypeOf source Is DataSet Then
                Dim ds As DataSet = CType(source, DataSet)
                If _dataMember <> "" AndAlso ds.Tables.Contains(_dataMember) Then Return ds.Tables(_dataMember).DefaultView
                If ds.Tables.Count = 0 Then Return Nothing
                Return ds.Tables(0).DefaultView
            End If
            If TypeOf source Is DataTable Then Return CType(source, DataTable).DefaultView
            If TypeOf source Is IListSource Then Return CType(source, IListSource).GetList()
            If TypeOf source Is IList Then Return CType(source, IList)
            If TypeOf source Is IEnumerable Then
                Dim items As New ArrayList
                For Each o As Object In CType(source, IEnumerable)
                    items.Add(o)
                Next
                Return items
            End If
            Return Nothing
        End Function

        ''' <summary>Builds bands, columns and rows from the data source and raises InitializeLayout.</summary>
        Private Sub Bind()
            If _initializing Then
                _pendingBind = True
                Return
            End If
            _pendingBind = False
            _binding = True
            Try
                BuildModel()
            Finally
                _binding = False
            End Try
            If _list IsNot Nothing AndAlso _events.IsEnabled(GridEventIds.InitializeLayout) Then
                RaiseEvent InitializeLayout(Me, New InitializeLayoutEventArgs(_layout))
            End If
            OnDataBound()
            RefreshDisplay()
        End Sub

        Private Sub BuildModel()
            DetachList()
            _list = ResolveList(_dataSource)
            SelectedRowList.Clear()
            _activeRow = Nothing
            _layout.Bands.Clear()
            Dim band0 As UltraGridBand = Nothing
            If _list IsNot Nothing Then
                Dim view As DataView = TryCast(_list, DataView)
                If view IsNot Nothing Then
                    band0 = AddTableBand(view.Table, Nothing, Nothing, 0)
                Else
                    band0 = New UltraGridBand(_layout, 0, "List", Nothing, Nothing)
                    _layout.Bands.Add(band0)
                    Dim itemType As Type = ListItemType(_list)
                    If itemType Is GetType(String) OrElse itemType.IsPrimitive OrElse itemType Is GetType(Decimal) OrElse itemType Is GetType(Date) OrElse itemType Is GetType(Object) Then
                        band0.Columns.AddBound(New UltraGridColumn(band0, ValueColumnKey, 0, Nothing, Nothing))
                    Else
                        Dim props As PropertyDescriptorCollection = ListBindingHelper.GetListItemProperties(_list)
                        For Each p As PropertyDescriptor In props
                            band0.Columns.AddBound(New UltraGridColumn(band0, p.Name, band0.Columns.Count, Nothing, p))
                        Next
                    End If
                End If
            End If
            If band0 Is Nothing Then
                ' Unbound: one empty band, as code may set band options before any data comes.
                band0 = New UltraGridBand(_layout, 0, "", Nothing, Nothing)
                _layout.Bands.Add(band0)
            End If
            _rows = New RowsCollection(Me, band0, Nothing)
            _rows.Load(_list)
            AttachList()
            AttachCurrency()
            _activeRow = CurrentRow()
        End Sub

        Private Shared Function ListItemType(ByVal list As IList) As Type
            Dim t As Type = list.GetType()
            If t.IsArray Then Return t.GetElementType()
            If t.IsGenericType AndAlso t.GetGenericArguments().Length = 1 Then Return t.GetGenericArguments()(0)
            For Each o As Object In list
                If o IsNot Nothing Then Return o.GetType()
            Next
            Return GetType(Object)
        End Function

        Private Function AddTableBand(ByVal table As DataTable, ByVal parent As UltraGridBand, ByVal relation As DataRelation, ByVal depth As Integer) As UltraGridBand
            Dim band As New UltraGridBand(_layout, _layout.Bands.Count, If(relation Is Nothing, table.TableName, relation.RelationName), parent, relation)
            _layout.Bands.Add(band)
            For Each dc As DataColumn In table.Columns
                band.Columns.AddBound(New UltraGridColumn(band, dc.ColumnName, band.Columns.Count, dc, Nothing))
            Next
            If depth < 4 Then
                For Each rel As DataRelation In table.ChildRelations
                    AddTableBand(rel.ChildTable, band, rel, depth + 1)
                Next
            End If
            Return band
        End Function

        Protected Overridable Sub OnDataBound()
        End Sub

        Private Sub AttachList()
            Dim bl = TryCast(_list, IBindingList)
            If bl IsNot Nothing Then AddHandler bl.ListChanged, AddressOf List_Changed
        End Sub

        Private Sub DetachList()
            Dim bl = TryCast(_list, IBindingList)
            If bl IsNot Nothing Then RemoveHandler bl.ListChanged, AddressOf List_Changed
        End Sub

        ''' <summary>Rows added, removed or reordered in the data: reload the rows, keeping selection.</summary>
        Private Sub List_Changed(ByVal sender As Object, ByVal e As ListChangedEventArgs)
            If e.ListChangedType = ListChangedType.ItemChanged Then
                RefreshDisplay()
                Return
            End If
            If e.ListChangedType = ListChangedType.PropertyDescriptorAdded OrElse e.ListChangedType = ListChangedType.PropertyDescriptorChanged OrElse e.ListChangedType = ListChangedType.PropertyDescriptorDeleted Then Return
            Dim selectedItems As New List(Of Object)
            For Each r As UltraGridRow In SelectedRowList
                selectedItems.Add(r.ListObject)
            Next
            Dim activeItem As Object = If(_activeRow Is Nothing, Nothing, _activeRow.ListObject)
            Dim oldRows As New Dictionary(Of Object, UltraGridRow)
            For Each r As UltraGridRow In _rows.List
                If r.ListObject IsNot Nothing AndAlso Not oldRows.ContainsKey(r.ListObject) Then oldRows(r.ListObject) = r
            Next
            _rows.Load(_list)
            ' Keep row objects (and their settings) for items that are still there.
            For i As Integer = 0 To _rows.List.Count - 1
                Dim old As UltraGridRow = Nothing
                If _rows.List(i).ListObject IsNot Nothing AndAlso oldRows.TryGetValue(_rows.List(i).ListObject, old) Then _rows.List(i) = old
            Next
            SelectedRowList.Clear()
            _activeRow = Nothing
            For Each r As UltraGridRow In _rows.List
                If selectedItems.Contains(r.ListObject) Then SelectedRowList.Add(r)
                If activeItem IsNot Nothing AndAlso r.ListObject Is activeItem Then _activeRow = r
            Next
            OnDataBound()
            RefreshDisplay()
            Dim current As UltraGridRow = CurrentRow()
            If current IsNot Nothing AndAlso current IsNot _activeRow Then ActiveRowInternal = current
        End Sub

        ''' <summary>Rows of every band in display order (children under their parent).</summary>
        Friend Function FlattenRows() As List(Of UltraGridRow)
            Dim result As New List(Of UltraGridRow)
            AddShown(result, _rows, 0)
            Return result
        End Function

        Private Sub AddShown(ByVal result As List(Of UltraGridRow), ByVal rows As RowsCollection, ByVal depth As Integer)
            For Each r As UltraGridRow In rows.List
                If Not r.IsShown Then Continue For
                result.Add(r)
                If depth < 4 AndAlso r.Expanded Then
                    For Each cb As UltraGridChildBand In r.ChildBands
                        If Not cb.Band.Hidden Then AddShown(result, cb.Rows, depth + 1)
                    Next
                End If
            Next
        End Sub

        ''' <summary>Visible columns of a band, in display order.</summary>
        Friend Shared Function VisibleColumns(ByVal band As UltraGridBand) As List(Of UltraGridColumn)
            Dim result As New List(Of UltraGridColumn)
            If band Is Nothing Then Return result
            For Each c As UltraGridColumn In band.OrderedColumns()
                If Not c.Hidden Then result.Add(c)
            Next
            Return result
        End Function

        ''' <summary>Depth of a row below the top band.</summary>
        Friend Shared Function RowDepth(ByVal row As UltraGridRow) As Integer
            Dim d As Integer = 0
            Dim p As UltraGridRow = row.ParentRow
            While p IsNot Nothing
                d += 1
                p = p.ParentRow
            End While
            Return d
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                DetachList()
                DetachCurrency()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>A data grid: shows the bound rows and lets them be selected, sorted and edited.</summary>
    Public Class UltraGrid
        Inherits UltraGridBase

        Private ReadOnly _view As DataGridView
        Private _shown As New List(Of UltraGridRow)
        Private _syncing As Boolean
        Private _sortColumn As UltraGridColumn
        Private _sortDescending As Boolean

        Public Event AfterSelectChange(ByVal sender As Object, ByVal e As AfterSelectChangeEventArgs)
        Public Event AfterRowActivate(ByVal sender As Object, ByVal e As EventArgs)
        Public Event AfterSortChange(ByVal sender As Object, ByVal e As BandEventArgs)
        Public Event AfterCellUpdate(ByVal sender As Object, ByVal e As CellEventArgs)
        Public Event ClickCellButton(ByVal sender As Object, ByVal e As CellEventArgs)
        Public Event DoubleClickRow(ByVal sender As Object, ByVal e As EventArgs)

        Public Sub New()
            _view = New DataGridView With {
                .Dock = DockStyle.Fill,
                .VirtualMode = True,
                .AllowUserToAddRows = False,
                .AllowUserToDeleteRows = False,
                .AllowUserToResizeRows = False,
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                .BackgroundColor = Color.White,
                .BorderStyle = Windows.Forms.BorderStyle.FixedSingle,
                .RowHeadersWidth = 22,
                .EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2}
            _view.RowTemplate.Height = 18
            Controls.Add(_view)
            AddHandler _view.CellValueNeeded, AddressOf View_CellValueNeeded
            AddHandler _view.CellValuePushed, AddressOf View_CellValuePushed
            AddHandler _view.SelectionChanged, AddressOf View_SelectionChanged
            AddHandler _view.CurrentCellChanged, AddressOf View_CurrentCellChanged
            AddHandler _view.ColumnHeaderMouseClick, AddressOf View_ColumnHeaderMouseClick
            AddHandler _view.CellPainting, AddressOf View_CellPainting
            AddHandler _view.CurrentCellDirtyStateChanged, AddressOf View_DirtyStateChanged
            AddHandler _view.CellContentClick, AddressOf View_CellContentClick
            AddHandler _view.DataError, Sub(s, e) e.ThrowException = False
            AddHandler _view.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler _view.KeyUp, Sub(s, e) OnKeyUp(e)
            AddHandler _view.KeyPress, Sub(s, e) OnKeyPress(e)
            AddHandler _view.Click, Sub(s, e) OnClick(e)
            AddHandler _view.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler _view.MouseDown, Sub(s, e) OnMouseDown(e)
            AddHandler _view.MouseUp, Sub(s, e) OnMouseUp(e)
            ' DoubleClickRow passes plain EventArgs here, so a handler cannot learn which row was
            ' double-clicked. The real grid passes DoubleClickRowEventArgs, which carry the row.
            AddHandler _view.CellDoubleClick, Sub(s, e) If e.RowIndex >= 0 Then RaiseEvent DoubleClickRow(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The stock grid that shows the rows.</summary>
        Friend ReadOnly Property View As DataGridView
            Get
                Return _view
            End Get
        End Property

        Protected Overrides ReadOnly Property FollowsCurrency As Boolean
            Get
                Return True
            End Get
        End Property

        Public Property ActiveRow As UltraGridRow
            Get
                Return ActiveRowInternal
            End Get
            Set(ByVal value As UltraGridRow)
                ActiveRowInternal = value
            End Set
        End Property

        Protected Overrides Sub OnContextMenuStripChanged(ByVal e As EventArgs)
            _view.ContextMenuStrip = ContextMenuStrip
            MyBase.OnContextMenuStripChanged(e)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            _view.Focus()
        End Sub

        ''' <summary>Deletes the selected rows from the data, asking first when told to.</summary>
        Public Sub DeleteSelectedRows(Optional ByVal displayPrompt As Boolean = True)
            If SelectedRowList.Count = 0 Then Return
            If displayPrompt AndAlso MessageBox.Show("Delete " & SelectedRowList.Count & " selected row(s)?", "Delete Rows", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
            For Each r As UltraGridRow In New List(Of UltraGridRow)(SelectedRowList)
                r.Delete()
            Next
            ClearSelection()
        End Sub

        ''' <summary>Ends any edit in progress so that the data holds it.</summary>
        Public Sub UpdateData()
            If _view.IsCurrentCellInEditMode Then _view.EndEdit()
            For Each r As UltraGridRow In FlattenRows()
                r.Update()
            Next
        End Sub

        Friend Sub ShowRow(ByVal row As UltraGridRow)
            Dim i As Integer = _shown.IndexOf(row)
            If i >= 0 AndAlso i < _view.RowCount AndAlso row.ParentRow IsNot Nothing Then row.ParentRow.Expanded = True
            If i >= 0 AndAlso i < _view.RowCount Then
                Try
                    _view.FirstDisplayedScrollingRowIndex = i
                Catch
                End Try
            End If
        End Sub

        Protected Overrides Sub RefreshDisplay()
            If IsUpdating Then Return
            _syncing = True
            Try
                If _view.IsCurrentCellInEditMode Then _view.CancelEdit()
                Dim layout As UltraGridLayout = DisplayLayout
                Dim band0 As UltraGridBand = If(layout.Bands.Count > 0, layout.Bands(0), Nothing)
                Dim cols As List(Of UltraGridColumn) = VisibleColumns(band0)
                _shown = FlattenRows()
                _view.RowCount = 0
                _view.Columns.Clear()
                For Each c As UltraGridColumn In cols
                    Dim dc As DataGridViewColumn
                    If c.IsCheckBox() Then
                        dc = New DataGridViewCheckBoxColumn()
                    ElseIf c.ValueList IsNot Nothing AndAlso c.ValueList.DisplayStyle = ValueListDisplayStyle.Picture Then
                        dc = New DataGridViewImageColumn() With {.ImageLayout = DataGridViewImageCellLayout.Normal}
                        CType(dc, DataGridViewImageColumn).DefaultCellStyle.NullValue = Nothing
                    Else
                        dc = New DataGridViewTextBoxColumn()
                    End If
                    dc.Name = c.Key
                    dc.HeaderText = c.Header.Caption
                    dc.ToolTipText = c.Header.ToolTipText
                    dc.Width = Math.Max(c.Width, 5)
                    dc.ReadOnly = Not c.IsEditable()
                    dc.SortMode = DataGridViewColumnSortMode.Programmatic
                    dc.Tag = c
                    _view.Columns.Add(dc)
                Next
                If _sortColumn IsNot Nothing AndAlso _view.Columns.Contains(_sortColumn.Key) Then
                    _view.Columns(_sortColumn.Key).HeaderCell.SortGlyphDirection = If(_sortDescending, SortOrder.Descending, SortOrder.Ascending)
                End If
                Select Case layout.AutoFitStyle
                    Case AutoFitStyle.ResizeAllColumns
                        For Each dc As DataGridViewColumn In _view.Columns
                            dc.FillWeight = CSng(Math.Max(dc.Width, 5))
                            dc.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                        Next
                    Case AutoFitStyle.ExtendLastColumn
                        If _view.Columns.Count > 0 Then _view.Columns(_view.Columns.Count - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                End Select
                _view.ColumnHeadersVisible = band0 Is Nothing OrElse band0.ColHeadersVisible
                _view.RowHeadersVisible = layout.Override.RowSelectors <> DefaultableBoolean.False AndAlso
                    (band0 Is Nothing OrElse band0.Override.RowSelectors <> DefaultableBoolean.False)
                _view.MultiSelect = layout.Override.SelectTypeRow <> SelectType.Single AndAlso layout.Override.SelectTypeRow <> SelectType.None
                If _view.Columns.Count > 0 Then _view.RowCount = _shown.Count
                ApplySelectionToView()
            Finally
                _syncing = False
            End Try
            _view.Invalidate()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                _syncing = True
                Try
                    _view.RowCount = 0
                    _view.Columns.Clear()
                Catch
                End Try
            End If
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>The model column shown in a display column for a row (child bands fill by position).</summary>
        Private Function ColumnFor(ByVal row As UltraGridRow, ByVal displayIndex As Integer) As UltraGridColumn
            If displayIndex < 0 OrElse displayIndex >= _view.Columns.Count Then Return Nothing
            ' Rows of child bands fill the top band's display columns by position, indented with
            ' four spaces per level in the first column, and get no headers of their own. The real
            ' grid gives each child band its own header and column layout.
            If row.Band.Index = 0 Then Return CType(_view.Columns(displayIndex).Tag, UltraGridColumn)
            Dim cols As List(Of UltraGridColumn) = VisibleColumns(row.Band)
            If displayIndex < cols.Count Then Return cols(displayIndex)
            Return Nothing
        End Function

        Private Sub View_CellValueNeeded(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
            If e.RowIndex < 0 OrElse e.RowIndex >= _shown.Count Then Return
            Dim row As UltraGridRow = _shown(e.RowIndex)
            Dim col As UltraGridColumn = ColumnFor(row, e.ColumnIndex)
            If col Is Nothing Then Return
            Dim cell As UltraGridCell = row.Cells(col)
            Dim viewCol As DataGridViewColumn = _view.Columns(e.ColumnIndex)
            If TypeOf viewCol Is DataGridViewCheckBoxColumn Then
                Dim v As Object = cell.Value
                Dim b As Boolean = False
                If v IsNot Nothing AndAlso Not IsDBNull(v) Then
                    Try
                        b = CBool(v)
                    Catch
                    End Try
                End If
                e.Value = b
            ElseIf TypeOf viewCol Is DataGridViewImageColumn Then
                Dim item As ValueListItem = If(col.ValueList Is Nothing, Nothing, col.ValueList.ValueListItems.Find(cell.Value))
                e.Value = If(item Is Nothing, Nothing, item.Appearance.GetImage(Nothing))
            Else
                Dim text As String = cell.Text
                If e.ColumnIndex = 0 AndAlso row.Band.Index > 0 Then text = New String(" "c, 4 * RowDepth(row)) & text
                e.Value = text
            End If
        End Sub

        Private Sub View_CellValuePushed(ByVal sender As Object, ByVal e As DataGridViewCellValueEventArgs)
            If e.RowIndex < 0 OrElse e.RowIndex >= _shown.Count Then Return
            Dim row As UltraGridRow = _shown(e.RowIndex)
            Dim col As UltraGridColumn = ColumnFor(row, e.ColumnIndex)
            If col Is Nothing OrElse Not col.IsEditable() Then Return
            Try
                row.Cells(col).Value = e.Value
            Catch
                ' A value the column cannot take is dropped; the cell shows the old value again.
            End Try
        End Sub

        Private Sub View_DirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' A check box writes through at once.
            If _view.IsCurrentCellDirty AndAlso TypeOf _view.CurrentCell Is DataGridViewCheckBoxCell Then
                _view.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End Sub

        Private Sub View_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 OrElse e.RowIndex >= _shown.Count OrElse Not EventManager.IsEnabled(GridEventIds.ClickCellButton) Then Return
            Dim col As UltraGridColumn = ColumnFor(_shown(e.RowIndex), e.ColumnIndex)
            If col IsNot Nothing AndAlso col.Style = ColumnStyle.Button Then
                RaiseEvent ClickCellButton(Me, New CellEventArgs(_shown(e.RowIndex).Cells(col)))
            End If
        End Sub

        Friend Overrides Sub CellValueChanged(ByVal row As UltraGridRow, ByVal column As UltraGridColumn)
            Dim i As Integer = _shown.IndexOf(row)
            If i >= 0 AndAlso i < _view.RowCount Then _view.InvalidateRow(i)
            If EventManager.IsEnabled(GridEventIds.AfterCellUpdate) Then RaiseEvent AfterCellUpdate(Me, New CellEventArgs(row.Cells(column)))
        End Sub

        ''' <summary>True when a change in the stock grid comes from the user, not from the grid itself
        ''' (it picks a first row on its own when shown).</summary>
        Private Function ByUser() As Boolean
            Return _view.ContainsFocus OrElse Control.MouseButtons <> MouseButtons.None
        End Function

        Private Sub View_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _syncing Then Return
            If Not ByUser() Then
                _syncing = True
                Try
                    ApplySelectionToView()
                Finally
                    _syncing = False
                End Try
                Return
            End If
            SelectedRowList.Clear()
            Dim indexes As New List(Of Integer)
            For Each vr As DataGridViewRow In _view.SelectedRows
                indexes.Add(vr.Index)
            Next
            indexes.Sort()
            For Each i As Integer In indexes
                If i < _shown.Count Then SelectedRowList.Add(_shown(i))
            Next
            If EventManager.IsEnabled(GridEventIds.AfterSelectChange) Then
                RaiseEvent AfterSelectChange(Me, New AfterSelectChangeEventArgs(GetType(UltraGridRow)))
            End If
        End Sub

        Private Sub View_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _syncing OrElse _view.CurrentCell Is Nothing OrElse Not ByUser() Then Return
            Dim i As Integer = _view.CurrentCell.RowIndex
            If i >= 0 AndAlso i < _shown.Count Then
                _syncing = True
                Try
                    MyBase.ActiveRowInternal = _shown(i)
                Finally
                    _syncing = False
                End Try
                If EventManager.IsEnabled(GridEventIds.AfterRowActivate) Then RaiseEvent AfterRowActivate(Me, EventArgs.Empty)
            End If
        End Sub

        ''' <summary>An active row set by code: move the current cell there and raise AfterRowActivate.</summary>
        Protected Overrides Sub OnActiveRowChanged()
            If _syncing Then Return
            Dim row As UltraGridRow = ActiveRowInternal
            Dim i As Integer = If(row Is Nothing, -1, _shown.IndexOf(row))
            _syncing = True
            Try
                If i >= 0 AndAlso i < _view.RowCount AndAlso _view.Columns.Count > 0 Then
                    Dim c As Integer = 0
                    While c < _view.Columns.Count - 1 AndAlso Not _view.Columns(c).Visible
                        c += 1
                    End While
                    _view.CurrentCell = _view.Rows(i).Cells(c)
                    ApplySelectionToView()
                End If
            Catch
            Finally
                _syncing = False
            End Try
            If row IsNot Nothing AndAlso EventManager.IsEnabled(GridEventIds.AfterRowActivate) Then RaiseEvent AfterRowActivate(Me, EventArgs.Empty)
        End Sub

        ''' <summary>A selection set by code shows in the view; AfterSelectChange is the user's alone.</summary>
        Protected Overrides Sub OnSelectionChangedByCode()
            Dim was As Boolean = _syncing
            _syncing = True
            Try
                ApplySelectionToView()
            Finally
                _syncing = was
            End Try
        End Sub

        Private Sub ApplySelectionToView()
            If _view.RowCount <> _shown.Count Then Return
            For i As Integer = 0 To _shown.Count - 1
                Dim want As Boolean = SelectedRowList.Contains(_shown(i))
                If _view.Rows(i).Selected <> want Then _view.Rows(i).Selected = want
            Next
        End Sub

        Private Sub View_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
            If e.Button <> MouseButtons.Left OrElse e.ColumnIndex < 0 Then Return
            Dim action As HeaderClickAction = DisplayLayout.Override.HeaderClickAction
            Dim col As UltraGridColumn = CType(_view.Columns(e.ColumnIndex).Tag, UltraGridColumn)
            If col Is Nothing OrElse Not (action = HeaderClickAction.SortSingle OrElse action = HeaderClickAction.SortMulti OrElse
                col.Band.Override.HeaderClickAction = HeaderClickAction.SortSingle OrElse col.Band.Override.HeaderClickAction = HeaderClickAction.SortMulti) Then Return
            ' SortMulti acts like SortSingle here: a click always makes this the one sort column,
            ' and a click on the same column flips the direction. Only the top band's rows are
            ' reordered. With SortMulti the real grid adds the column to the existing sort when
            ' Ctrl is held.
            _sortDescending = (_sortColumn Is col) AndAlso Not _sortDescending
            _sortColumn = col
            Dim ordered = Rows.List.OrderBy(Function(r) r.Cells(col).Value, New ValueComparer()).ToList()
            If _sortDescending Then ordered.Reverse()
            Rows.List.Clear()
            Rows.List.AddRange(ordered)
            RefreshDisplay()
            RaiseEvent AfterSortChange(Me, New BandEventArgs(col.Band))
        End Sub

        ''' <summary>Orders cell values: empty first, then numbers, dates and text by their kind.</summary>
        Private Class ValueComparer
            Implements IComparer(Of Object)

            Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer(Of Object).Compare
                Dim xNull As Boolean = x Is Nothing OrElse IsDBNull(x)
                Dim yNull As Boolean = y Is Nothing OrElse IsDBNull(y)
                If xNull OrElse yNull Then Return If(xNull, 0, 1) - If(yNull, 0, 1)
                If TypeOf x Is IComparable AndAlso x.GetType() Is y.GetType() Then Return CType(x, IComparable).CompareTo(y)
                Return String.Compare(x.ToString(), y.ToString(), StringComparison.CurrentCultureIgnoreCase)
            End Function
        End Class

        ''' <summary>Hands each cell to the draw filter, which may take over its border drawing.</summary>
        Private Sub View_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)
            If DrawFilter Is Nothing OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse e.RowIndex >= _shown.Count Then Return
            Dim col As UltraGridColumn = ColumnFor(_shown(e.RowIndex), e.ColumnIndex)
            If col Is Nothing Then Return
            Dim params As New UIElementDrawParams(New CellUIElement(_shown(e.RowIndex).Cells(col), e.CellBounds), e.Graphics)
            Dim phases As DrawPhase = DrawFilter.GetPhasesToFilter(params)
            If phases = DrawPhase.None Then Return
            Dim parts As DataGridViewPaintParts = e.PaintParts
            If (phases And DrawPhase.BeforeDrawBorders) <> 0 AndAlso DrawFilter.DrawElement(DrawPhase.BeforeDrawBorders, params) Then
                parts = parts And Not DataGridViewPaintParts.Border
            End If
            If (phases And DrawPhase.BeforeDrawFocus) <> 0 AndAlso DrawFilter.DrawElement(DrawPhase.BeforeDrawFocus, params) Then
                parts = parts And Not DataGridViewPaintParts.Focus
            End If
            e.Paint(e.ClipBounds, parts)
            If (phases And DrawPhase.AfterDrawElement) <> 0 Then DrawFilter.DrawElement(DrawPhase.AfterDrawElement, params)
            e.Handled = True
        End Sub
    End Class

End Namespace
