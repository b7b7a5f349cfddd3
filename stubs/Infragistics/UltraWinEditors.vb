' Stand-in for the third-party date editor (namespace Infragistics.Win.UltraWinEditors), built on a
' DateTimePicker. Value is a date or Nothing (shown empty); Text is the short date or "" and can be
' data-bound. Display settings are stored and otherwise ignored.
Namespace Infragistics.Win.UltraWinEditors

    Public Class UltraDateTimeEditor
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _picker As New DateTimePicker()
        Private _value As Object
        Private _updating As Boolean

        Public Sub New()
            _picker.Dock = DockStyle.Fill
            _picker.Format = DateTimePickerFormat.Short
            AddHandler _picker.ValueChanged, Sub() If Not _updating Then Value = _picker.Value.Date
            Controls.Add(_picker)
            ShowValue()
        End Sub

        ''' <summary>
        ''' FormatString is kept but never applied here, since the picker always shows the short
        ''' date. The real editor formats its displayed text with this string.
        ''' </summary>
        Public Property FormatString As String = ""
        Public Property DisplayStyle As Infragistics.Win.EmbeddableElementDisplayStyle

        ''' <summary>The date shown, or Nothing when empty.</summary>
        Public Property Value As Object
            Get
                Return _value
            End Get
            Set(value As Object)
                If value Is DBNull.Value Then value = Nothing
                If value IsNot Nothing Then value = CDate(value)
                If Object.Equals(value, _value) Then Return
                _value = value
                ShowValue()
                OnTextChanged(EventArgs.Empty)
            End Set
        End Property

        Public Property DateTime As Date
            Get
                If _value Is Nothing Then Return Date.Today
                Return CDate(_value)
            End Get
            Set(value As Date)
                Me.Value = value
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                If _value Is Nothing Then Return ""
                Return CDate(_value).ToShortDateString()
            End Get
            Set(value As String)
                Dim d As Date
                If String.IsNullOrEmpty(value) OrElse Not Date.TryParse(value, d) Then
                    Me.Value = Nothing
                Else
                    Me.Value = d
                End If
            End Set
        End Property

        Private Sub ShowValue()
            _updating = True
            If _value Is Nothing Then
                _picker.Format = DateTimePickerFormat.Custom
                _picker.CustomFormat = " "
            Else
                _picker.Format = DateTimePickerFormat.Short
                _picker.Value = CDate(_value)
            End If
            _updating = False
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
