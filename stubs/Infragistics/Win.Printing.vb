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

        ''' <summary>Shows the preview. With no printer installed the stock preview cannot lay out
        ''' pages, so a grid document's pages are drawn into pictures and shown in a plain window.</summary>
        Public Shadows Function ShowDialog() As DialogResult
            Dim gridDoc = TryCast(Document, Infragistics.Win.UltraWinGrid.UltraGridPrintDocument)
            If gridDoc Is Nothing OrElse Drawing.Printing.PrinterSettings.InstalledPrinters.Count > 0 Then Return MyBase.ShowDialog()
            Using f As New Form With {.Text = Text, .ShowIcon = ShowIcon, .StartPosition = FormStartPosition.Manual,
                                      .Bounds = Bounds, .WindowState = WindowState}
                Dim panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown,
                                                       .WrapContents = False, .BackColor = SystemColors.AppWorkspace}
                Dim zoom As Double = If(PrintPreviewControl.Zoom > 0, PrintPreviewControl.Zoom, 1)
                For Each page As Image In gridDoc.RenderPages()
                    panel.Controls.Add(New PictureBox With {.Image = page, .SizeMode = PictureBoxSizeMode.Zoom,
                                       .Size = New Size(CInt(page.Width * zoom), CInt(page.Height * zoom)), .Margin = New Padding(10)})
                Next
                f.Controls.Add(panel)
                Return f.ShowDialog()
            End Using
        End Function
    End Class

End Namespace
