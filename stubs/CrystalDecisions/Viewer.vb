' Stand-in for the report viewer control (CrystalDecisions.Windows.Forms.CrystalReportViewer) and
' the report-source contract (CrystalDecisions.ReportSource): the viewer shows the report's text
' (the same lines its PDF export holds) in a read-only text box.
Namespace CrystalDecisions.ReportSource
    Public Interface IReportSource
        Function ReportLines() As String()
    End Interface
End Namespace

Namespace CrystalDecisions.Windows.Forms
    Public Enum ToolPanelViewType
        None = 0
        GroupTree = 1
    End Enum

    Public Class CrystalReportViewer
        Inherits Global.System.Windows.Forms.UserControl

        Private ReadOnly m_Text As New Global.System.Windows.Forms.TextBox
        Private m_Source As Object
        Private m_Zoom As Integer = 100

        Public Sub New()
            m_Text.Multiline = True
            m_Text.ReadOnly = True
            m_Text.WordWrap = False
            m_Text.ScrollBars = Global.System.Windows.Forms.ScrollBars.Both
            m_Text.Dock = Global.System.Windows.Forms.DockStyle.Fill
            m_Text.Font = New Global.System.Drawing.Font(Global.System.Drawing.FontFamily.GenericMonospace, 9.0F)
            Controls.Add(m_Text)
        End Sub

        Public Property ActiveViewIndex As Integer = -1
        Public Property ShowParameterPanelButton As Boolean = True
        Public Property ShowLogo As Boolean = True
        Public Property ToolPanelView As ToolPanelViewType = ToolPanelViewType.GroupTree
        Public Property ToolPanelWidth As Integer = 200

        Public Property ReportSource As Object
            Get
                Return m_Source
            End Get
            Set(ByVal value As Object)
                m_Source = value
                Dim source As CrystalDecisions.ReportSource.IReportSource = TryCast(value, CrystalDecisions.ReportSource.IReportSource)
                m_Text.Text = If(source Is Nothing, "", String.Join(Environment.NewLine, source.ReportLines()))
            End Set
        End Property

        ' The zoom level is kept; the text is shown at one size.
        Public Sub Zoom(ByVal zoomLevel As Integer)
            m_Zoom = zoomLevel
        End Sub
    End Class
End Namespace
