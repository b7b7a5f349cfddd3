' Stand-in for the control suite's grid namespace (Infragistics.Win.UltraWinGrid), part 3: the
' multi-column combo. A text box with a drop-down button; the drop-down lists the bound rows with
' their visible columns. Value follows ValueMember, Text follows DisplayMember.

Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinGrid

    Public Class UltraCombo
        Inherits UltraGridBase

        Private ReadOnly _edit As TextBox
        Private ReadOnly _button As DropButton
        Private _popup As ComboPopup
        Private _value As Object
        Private _selectedRow As UltraGridRow
        Private _valueMember As String = ""
        Private _displayMember As String = ""
        Private _style As UltraComboStyle
        Private _settingText As Boolean
        Private _droppedDown As Boolean

        Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        Public Event BeforeDropDown(ByVal sender As Object, ByVal e As CancelEventArgs)
        Public Event AfterDropDown(ByVal sender As Object, ByVal e As EventArgs)
        Public Event AfterCloseUp(ByVal sender As Object, ByVal e As EventArgs)
        Public Event RowSelected(ByVal sender As Object, ByVal e As RowEventArgs)

        Public Sub New()
            _edit = New TextBox With {.Dock = DockStyle.Fill, .BorderStyle = Windows.Forms.BorderStyle.FixedSingle}
            _button = New DropButton With {.Dock = DockStyle.Right, .Width = 17}
            Controls.Add(_edit)
            Controls.Add(_button)
            SetStyle(ControlStyles.Selectable, True)
            AddHandler _edit.TextChanged, AddressOf Edit_TextChanged
            AddHandler _edit.KeyDown, AddressOf Edit_KeyDown
            AddHandler _edit.KeyUp, Sub(s, e) OnKeyUp(e)
            AddHandler _edit.KeyPress, AddressOf Edit_KeyPress
            AddHandler _edit.Click, Sub(s, e) OnClick(e)
            AddHandler _edit.MouseWheel, Sub(s, e) If _droppedDown AndAlso _popup IsNot Nothing Then _popup.Scroll(If(e.Delta > 0, -3, 3))
            AddHandler _button.MouseDown, Sub(s, e) ToggleDropdown()
            Size = New Size(100, 21)
        End Sub

        ''' <summary>The text box the user types in.</summary>
        Friend ReadOnly Property Editor As TextBox
            Get
                Return _edit
            End Get
        End Property

        Public Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(ByVal value As String)
                _valueMember = If(value, "")
                Resync()
            End Set
        End Property

        Public Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(ByVal value As String)
                _displayMember = If(value, "")
                Resync()
            End Set
        End Property

        Public Property DropDownStyle As UltraComboStyle
            Get
                Return _style
            End Get
            Set(ByVal value As UltraComboStyle)
                _style = value
                _edit.ReadOnly = (value = UltraComboStyle.DropDownList)
                _edit.BackColor = SystemColors.Window
            End Set
        End Property

        Public Property CharacterCasing As CharacterCasing
            Get
                Return _edit.CharacterCasing
            End Get
            Set(ByVal value As CharacterCasing)
                _edit.CharacterCasing = value
            End Set
        End Property

        Public Property DropDownWidth As Integer
        Public Property MaxDropDownItems As Integer = 8
        Public Property AutoEdit As Boolean = True

        Public Property [ReadOnly] As Boolean
            Get
                Return _edit.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                _edit.ReadOnly = value
            End Set
        End Property

        Public ReadOnly Property SelectedRow As UltraGridRow
            Get
                Return _selectedRow
            End Get
        End Property

        Public ReadOnly Property IsDroppedDown As Boolean
            Get
                Return _droppedDown
            End Get
        End Property

        ''' <summary>The row picked in the list; the same as SelectedRow.</summary>
        Public Property ActiveRow As UltraGridRow
            Get
                Return _selectedRow
            End Get
            Set(ByVal value As UltraGridRow)
                SelectRow(value)
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                If _edit Is Nothing Then Return MyBase.Text
                Return _edit.Text
            End Get
            Set(ByVal value As String)
                If _edit Is Nothing Then
                    MyBase.Text = value
                    Return
                End If
                If _edit.Text = If(value, "") Then
                    MatchText()
                Else
                    _edit.Text = If(value, "")
                End If
            End Set
        End Property

        ''' <summary>The ValueMember value of the picked row, or the typed text when no row matches.</summary>
        <Bindable(True)>
        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(ByVal value As Object)
                Dim row As UltraGridRow = FindRowByValue(value)
                _selectedRow = row
                Dim shown As String
                If row IsNot Nothing Then
                    shown = row.Cells(DisplayColumn()).Text
                ElseIf value Is Nothing OrElse IsDBNull(value) Then
                    shown = ""
                Else
                    shown = value.ToString()
                End If
                SetEditText(shown)
                SetValue(value)
            End Set
        End Property

        Private Sub SetEditText(ByVal s As String)
            If _edit.Text = s Then Return
            _settingText = True
            Try
                _edit.Text = s
            Finally
                _settingText = False
            End Try
            OnTextChanged(EventArgs.Empty)
        End Sub

        Private Sub SetValue(ByVal value As Object)
            Dim same As Boolean = Object.Equals(_value, value) OrElse
                ((_value Is Nothing OrElse IsDBNull(_value)) AndAlso (value Is Nothing OrElse IsDBNull(value)))
            _value = value
            If Not same Then OnValueChanged(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnValueChanged(ByVal e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        Private Sub Edit_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            _typed = Not Char.IsControl(e.KeyChar)
            _typedChar = e.KeyChar
            OnKeyPress(e)
            ' A drop-down list takes no typing; a letter picks the next row starting with it.
            If _typed AndAlso _style = UltraComboStyle.DropDownList AndAlso Not e.Handled Then
                _typed = False
                Dim rows As List(Of UltraGridRow) = ShownRows()
                Dim start As Integer = If(_selectedRow Is Nothing, -1, rows.IndexOf(_selectedRow))
                For i As Integer = 1 To rows.Count
                    Dim r As UltraGridRow = rows((start + i) Mod rows.Count)
                    If r.Cells(DisplayColumn()).Text.StartsWith(e.KeyChar.ToString(), StringComparison.OrdinalIgnoreCase) Then
                        SelectRow(r)
                        Exit For
                    End If
                Next
                e.Handled = True
            End If
        End Sub

        Private _typed As Boolean
        Private _typedChar As Char

        Private Sub Edit_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
            If _settingText Then Return
            ' Typing at the end completes the text from the first row that starts with it.
            If _typed AndAlso AutoEdit AndAlso _edit.Text.EndsWith(_typedChar.ToString(), StringComparison.OrdinalIgnoreCase) Then
                Dim typed As String = _edit.Text
                Dim col As UltraGridColumn = DisplayColumn()
                Dim match As UltraGridRow = Nothing
                If col IsNot Nothing Then match = ShownRows().FirstOrDefault(Function(r) r.Cells(col).Text.StartsWith(typed, StringComparison.OrdinalIgnoreCase))
                If match IsNot Nothing Then
                    Dim full As String = match.Cells(col).Text
                    _settingText = True
                    Try
                        _edit.Text = full
                        _edit.SelectionStart = typed.Length
                        _edit.SelectionLength = full.Length - typed.Length
                    Finally
                        _settingText = False
                    End Try
                End If
            End If
            _typed = False
            MatchText()
            OnTextChanged(EventArgs.Empty)
        End Sub

        ''' <summary>Finds the row whose display text is the typed text and takes its value.</summary>
        Private Sub MatchText()
            Dim text As String = _edit.Text
            Dim row As UltraGridRow = FindRowByText(text)
            _selectedRow = row
            If row IsNot Nothing Then
                SetValue(row.Cells(ValueColumn()).Value)
            ElseIf text = "" Then
                SetValue(Nothing)
            Else
                SetValue(text)
            End If
            If _droppedDown AndAlso _popup IsNot Nothing Then _popup.HighlightRow(row)
        End Sub

        ''' <summary>After a new data source or member: find the current value again.</summary>
        Private Sub Resync()
            If _value IsNot Nothing AndAlso Not IsDBNull(_value) AndAlso FindRowByValue(_value) IsNot Nothing Then
                Value = _value
            ElseIf _edit.Text <> "" Then
                MatchText()
            Else
                _selectedRow = Nothing
            End If
        End Sub

        Protected Overrides Sub OnDataBound()
            Resync()
        End Sub

        Private Function ValueColumn() As UltraGridColumn
            Return MemberColumn(_valueMember)
        End Function

        Private Function DisplayColumn() As UltraGridColumn
            Return MemberColumn(If(_displayMember = "", _valueMember, _displayMember))
        End Function

        Private Function MemberColumn(ByVal key As String) As UltraGridColumn
            If DisplayLayout.Bands.Count = 0 Then Return Nothing
            Dim cols As ColumnsCollection = DisplayLayout.Bands(0).Columns
            If key <> "" AndAlso cols.Exists(key) Then Return cols(key)
            If cols.Count > 0 Then Return cols(0)
            Return Nothing
        End Function

        Private Function FindRowByValue(ByVal value As Object) As UltraGridRow
            Dim col As UltraGridColumn = ValueColumn()
            If col Is Nothing OrElse value Is Nothing OrElse IsDBNull(value) Then Return Nothing
            For Each r As UltraGridRow In Rows.List
                Dim v As Object = r.Cells(col).Value
                If v Is Nothing OrElse IsDBNull(v) Then Continue For
                If Object.Equals(v, value) OrElse String.Equals(v.ToString(), value.ToString(), StringComparison.OrdinalIgnoreCase) Then Return r
            Next
            Return Nothing
        End Function

        Private Function FindRowByText(ByVal text As String) As UltraGridRow
            Dim col As UltraGridColumn = DisplayColumn()
            If col Is Nothing OrElse text = "" Then Return Nothing
            For Each r As UltraGridRow In Rows.List
                If String.Equals(r.Cells(col).Text, text, StringComparison.OrdinalIgnoreCase) Then Return r
            Next
            Return Nothing
        End Function

        ''' <summary>Makes a row the picked one: its value and display text go into the combo.</summary>
        Friend Sub SelectRow(ByVal row As UltraGridRow)
            If row Is Nothing Then
                _selectedRow = Nothing
                Return
            End If
            _selectedRow = row
            SetEditText(row.Cells(DisplayColumn()).Text)
            SetValue(row.Cells(ValueColumn()).Value)
            _selectedRow = row
            RaiseEvent RowSelected(Me, New RowEventArgs(row))
        End Sub

        Friend Overrides Sub SetRowSelected(ByVal row As UltraGridRow, ByVal value As Boolean)
            SelectedRowList.Clear()
            If value Then
                SelectedRowList.Add(row)
                SelectRow(row)
            End If
        End Sub

        Friend Overrides Property ActiveRowInternal As UltraGridRow
            Get
                Return _selectedRow
            End Get
            Set(ByVal value As UltraGridRow)
                SelectRow(value)
            End Set
        End Property

        Protected Overrides Sub RefreshDisplay()
            If _popup IsNot Nothing Then _popup.Invalidate()
        End Sub

        Public Sub ToggleDropdown()
            If _droppedDown Then CloseUp() Else DropDown()
        End Sub

        Public Function PerformAction(ByVal action As UltraComboAction) As Boolean
            Select Case action
                Case UltraComboAction.Dropdown
                    DropDown()
                Case UltraComboAction.CloseDropdown
                    CloseUp()
                Case UltraComboAction.NextRow
                    MoveSelection(1)
                Case UltraComboAction.PrevRow
                    MoveSelection(-1)
                Case UltraComboAction.FirstRow
                    MoveSelection(Integer.MinValue)
                Case UltraComboAction.LastRow
                    MoveSelection(Integer.MaxValue)
            End Select
            ' Every action returns True, including actions the Select Case does not handle and
            ' moves that change nothing. The real control's return value tells whether the action
            ' was performed.
            Return True
        End Function

        ''' <summary>Shown rows in list order.</summary>
        Friend Function ShownRows() As List(Of UltraGridRow)
            Return Rows.List.Where(Function(r) r.IsShown).ToList()
        End Function

        Private Sub MoveSelection(ByVal delta As Integer)
            Dim list As List(Of UltraGridRow) = ShownRows()
            If list.Count = 0 Then Return
            Dim i As Integer = If(_selectedRow Is Nothing, -1, list.IndexOf(_selectedRow))
            If delta = Integer.MinValue Then
                i = 0
            ElseIf delta = Integer.MaxValue Then
                i = list.Count - 1
            Else
                i = Math.Max(0, Math.Min(list.Count - 1, i + delta))
            End If
            SelectRow(list(i))
            If _popup IsNot Nothing AndAlso _droppedDown Then _popup.HighlightRow(list(i))
        End Sub

        Private Sub DropDown()
            If _droppedDown OrElse Not Enabled Then Return
            Dim e As New CancelEventArgs()
            RaiseEvent BeforeDropDown(Me, e)
            If e.Cancel Then Return
            _droppedDown = True
            Dim form As Form = FindForm()
            If form IsNot Nothing AndAlso Parent IsNot Nothing Then
                If _popup Is Nothing Then _popup = New ComboPopup(Me)
                Dim rowCount As Integer = Math.Max(1, Math.Min(ShownRows().Count, Math.Max(1, MaxDropDownItems)))
                Dim width As Integer = DropDownWidth
                If width <= 0 Then width = Math.Max(Me.Width, _popup.ContentWidth())
                ' The list is placed inside the form. Its width is capped at the form's client
                ' width, unless the combo itself is wider, and its position is moved to stay
                ' within the form. The real control's drop-down is a separate window that can
                ' reach past the form's edges.
                width = Math.Min(width, Math.Max(Me.Width, form.ClientSize.Width))
                Dim height As Integer = _popup.HeightFor(rowCount)
                Dim below As Point = form.PointToClient(Parent.PointToScreen(New Point(Left, Bottom)))
                If below.Y + height > form.ClientSize.Height AndAlso below.Y - Me.Height - height >= 0 Then
                    below.Y -= Me.Height + height
                End If
                If below.X + width > form.ClientSize.Width Then below.X = Math.Max(0, form.ClientSize.Width - width)
                _popup.Bounds = New Rectangle(below, New Size(width, height))
                _popup.HighlightRow(_selectedRow)
                If _popup.Parent IsNot form Then form.Controls.Add(_popup)
                _popup.Visible = True
                _popup.BringToFront()
            End If
            RaiseEvent AfterDropDown(Me, EventArgs.Empty)
        End Sub

        Private Sub CloseUp()
            If Not _droppedDown Then Return
            _droppedDown = False
            If _popup IsNot Nothing Then _popup.Visible = False
            RaiseEvent AfterCloseUp(Me, EventArgs.Empty)
        End Sub

        ''' <summary>A row clicked in the drop-down.</summary>
        Friend Sub PickRow(ByVal row As UltraGridRow)
            SelectRow(row)
            CloseUp()
            If _edit.CanFocus Then _edit.Focus()
        End Sub

        Private Sub Edit_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            OnKeyDown(e)
            If e.Handled Then Return
            Select Case e.KeyCode
                Case Keys.F4
                    ToggleDropdown()
                    e.Handled = True
                Case Keys.Down, Keys.Up
                    If e.Alt Then
                        ToggleDropdown()
                    Else
                        MoveSelection(If(e.KeyCode = Keys.Down, 1, -1))
                    End If
                    e.Handled = True
                Case Keys.Enter, Keys.Escape
                    If _droppedDown Then
                        If e.KeyCode = Keys.Enter AndAlso _popup IsNot Nothing AndAlso _popup.Highlighted IsNot Nothing Then SelectRow(_popup.Highlighted)
                        CloseUp()
                    End If
            End Select
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            If _edit.CanFocus Then _edit.Focus()
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            CloseUp()
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            If Not Enabled Then CloseUp()
            MyBase.OnEnabledChanged(e)
        End Sub

        Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
            If Not Visible Then CloseUp()
            MyBase.OnVisibleChanged(e)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso _popup IsNot Nothing Then
                If _popup.Parent IsNot Nothing Then _popup.Parent.Controls.Remove(_popup)
                _popup.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>The arrow button; it never takes the focus from the text box.</summary>
        Private Class DropButton
            Inherits Control

            Public Sub New()
                SetStyle(ControlStyles.Selectable, False)
                SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
            End Sub

            Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
                ControlPaint.DrawButton(e.Graphics, ClientRectangle, If(Enabled, ButtonState.Normal, ButtonState.Inactive))
                Dim cx As Integer = Width \ 2
                Dim cy As Integer = Height \ 2
                Dim pts() As Point = {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 2)}
                e.Graphics.FillPolygon(If(Enabled, Brushes.Black, Brushes.Gray), pts)
            End Sub
        End Class
    End Class

    ''' <summary>The drop-down list of a combo: a header row and the rows with their visible columns.
    ''' It is placed on the combo's form and never takes the focus.</summary>
    Friend Class ComboPopup
        Inherits Control

        Private ReadOnly _owner As UltraCombo
        Private ReadOnly _scroll As NoFocusScrollBar
        Private _top As Integer
        Private _highlight As UltraGridRow

        Public Sub New(ByVal owner As UltraCombo)
            _owner = owner
            SetStyle(ControlStyles.Selectable, False)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = SystemColors.Window
            Font = owner.Font
            _scroll = New NoFocusScrollBar With {.Dock = DockStyle.Right}
            Controls.Add(_scroll)
            AddHandler _scroll.ValueChanged, Sub(s, e)
                                                 _top = _scroll.Value
                                                 Invalidate()
                                             End Sub
        End Sub

        Private ReadOnly Property RowHeight As Integer
            Get
                Return Font.Height + 4
            End Get
        End Property

        Private ReadOnly Property HeaderHeight As Integer
            Get
                Dim b As UltraGridBand = If(_owner.DisplayLayout.Bands.Count > 0, _owner.DisplayLayout.Bands(0), Nothing)
                If b IsNot Nothing AndAlso Not b.ColHeadersVisible Then Return 0
                Return RowHeight
            End Get
        End Property

        Public ReadOnly Property Highlighted As UltraGridRow
            Get
                Return _highlight
            End Get
        End Property

        Friend Function HeightFor(ByVal rows As Integer) As Integer
            Return HeaderHeight + rows * RowHeight + 2
        End Function

        Friend Function ContentWidth() As Integer
            Dim w As Integer = _scroll.Width + 2
            For Each c As UltraGridColumn In Columns()
                w += c.Width
            Next
            Return w
        End Function

        Private Function Columns() As List(Of UltraGridColumn)
            If _owner.DisplayLayout.Bands.Count = 0 Then Return New List(Of UltraGridColumn)
            Return UltraGridBase.VisibleColumns(_owner.DisplayLayout.Bands(0))
        End Function

        Private ReadOnly Property VisibleCount As Integer
            Get
                Return Math.Max(1, (Height - HeaderHeight - 2) \ RowHeight)
            End Get
        End Property

        Friend Sub HighlightRow(ByVal row As UltraGridRow)
            _highlight = row
            Dim rows As List(Of UltraGridRow) = _owner.ShownRows()
            Dim i As Integer = If(row Is Nothing, -1, rows.IndexOf(row))
            UpdateScroll(rows.Count)
            If i >= 0 Then
                If i < _top Then _top = i
                If i >= _top + VisibleCount Then _top = i - VisibleCount + 1
                _scroll.Value = Math.Max(_scroll.Minimum, Math.Min(_top, _scroll.Maximum))
            End If
            Invalidate()
        End Sub

        Friend Sub Scroll(ByVal delta As Integer)
            Dim rows As Integer = _owner.ShownRows().Count
            _top = Math.Max(0, Math.Min(_top + delta, Math.Max(0, rows - VisibleCount)))
            UpdateScroll(rows)
            Invalidate()
        End Sub

        Private Sub UpdateScroll(ByVal rows As Integer)
            _scroll.Minimum = 0
            _scroll.LargeChange = VisibleCount
            _scroll.Maximum = Math.Max(0, rows - 1)
            _scroll.Visible = rows > VisibleCount
            _top = Math.Max(0, Math.Min(_top, Math.Max(0, rows - VisibleCount)))
            If _scroll.Value <> _top Then _scroll.Value = Math.Min(_top, _scroll.Maximum)
        End Sub

        Private Function RowAt(ByVal y As Integer) As UltraGridRow
            If y < HeaderHeight + 1 Then Return Nothing
            Dim i As Integer = _top + (y - HeaderHeight - 1) \ RowHeight
            Dim rows As List(Of UltraGridRow) = _owner.ShownRows()
            If i >= 0 AndAlso i < rows.Count Then Return rows(i)
            Return Nothing
        End Function

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim r As UltraGridRow = RowAt(e.Y)
            If r IsNot Nothing AndAlso r IsNot _highlight Then
                _highlight = r
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim r As UltraGridRow = RowAt(e.Y)
            If r IsNot Nothing AndAlso e.Button = MouseButtons.Left Then _owner.PickRow(r)
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            Scroll(If(e.Delta > 0, -3, 3))
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim cols As List(Of UltraGridColumn) = Columns()
            Dim widthAvail As Integer = Width - 2 - If(_scroll.Visible, _scroll.Width, 0)
            Dim total As Integer = cols.Sum(Function(c) Math.Max(c.Width, 5))
            Dim widths As New List(Of Integer)
            For Each c As UltraGridColumn In cols
                Dim w As Integer = Math.Max(c.Width, 5)
                If total > 0 AndAlso total < widthAvail Then w = CInt(w * widthAvail / total)
                widths.Add(w)
            Next
            Dim y As Integer = 1
            If HeaderHeight > 0 Then
                Dim x As Integer = 1
                For i As Integer = 0 To cols.Count - 1
                    Dim r As New Rectangle(x, y, widths(i), HeaderHeight)
                    g.FillRectangle(SystemBrushes.Control, r)
                    g.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1)
                    TextRenderer.DrawText(g, cols(i).Header.Caption, Font, Rectangle.Inflate(r, -2, 0), SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                    x += widths(i)
                Next
                y += HeaderHeight
            End If
            Dim rows As List(Of UltraGridRow) = _owner.ShownRows()
            For i As Integer = _top To Math.Min(rows.Count - 1, _top + VisibleCount)
                Dim row As UltraGridRow = rows(i)
                Dim selected As Boolean = row Is _highlight
                Dim fore As Color = If(selected, SystemColors.HighlightText, SystemColors.WindowText)
                If selected Then
                    Using b As New SolidBrush(SystemColors.Highlight)
                        g.FillRectangle(b, 1, y, widthAvail, RowHeight)
                    End Using
                End If
                Dim x As Integer = 1
                For c As Integer = 0 To cols.Count - 1
                    Dim r As New Rectangle(x, y, widths(c), RowHeight)
                    Dim text As String = row.Cells(cols(c)).Text
                    If cols(c).IsCheckBox() Then
                        Dim v As Object = row.Cells(cols(c)).Value
                        Dim isOn As Boolean = False
                        Try
                            isOn = v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso CBool(v)
                        Catch
                        End Try
                        ControlPaint.DrawCheckBox(g, New Rectangle(r.X + 3, r.Y + (r.Height - 13) \ 2, 13, 13), If(isOn, ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
                    Else
                        TextRenderer.DrawText(g, text, Font, Rectangle.Inflate(r, -2, 0), fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
                    End If
                    x += widths(c)
                Next
                y += RowHeight
            Next
            g.DrawRectangle(SystemPens.WindowFrame, 0, 0, Width - 1, Height - 1)
        End Sub

        Private Class NoFocusScrollBar
            Inherits VScrollBar

            Public Sub New()
                SetStyle(ControlStyles.Selectable, False)
                TabStop = False
            End Sub
        End Class
    End Class

End Namespace
