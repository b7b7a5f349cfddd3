' Stand-in for the control suite's print preview dialog (Infragistics.Win.Printing): a stock
' PrintPreviewDialog over the given PrintDocument.

Namespace Infragistics.Win.Printing

    Public Class PreviewSettings
        Private ReadOnly _owner As UltraPrintPreviewDialog

        Friend Sub New(ByVal owner As UltraPrintPreviewDialog)
            _owner = owner
        End Sub

        Public Property Zoom As Double
            Get
                Return _owner.PrintPreviewControl.Zoom
            End Get
            Set(ByVal value As Double)
                _owner.PrintPreviewControl.Zoom = value
            End Set
        End Property
    End Class

    Public Class UltraPrintPreviewDialog
        Inherits System.Windows.Forms.PrintPreviewDialog

        Private ReadOnly _settings As PreviewSettings

        Public Sub New()
            _settings = New PreviewSettings(Me)
        End Sub

        Public ReadOnly Property PreviewSettings As PreviewSettings
            Get
                Return _settings
            End Get
        End Property

        ''' <summary>Page thumbnails are not shown by this dialog; the setting is kept.</summary>
        Public Property ThumbnailAreaVisible As Boolean
    End Class

End Namespace
