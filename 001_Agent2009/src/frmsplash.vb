''' <summary>
''' The start-up splash (objSplash, with its progress bar) and, through DefInstance, the About box:
''' fp_ShowInfo hides the progress and shows the version and the Close button.
''' </summary>
Public Class frmsplash
    Private Shared m_vb6FormDefInstance As frmsplash

    Public Shared Property DefInstance() As frmsplash
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_vb6FormDefInstance = New frmsplash()
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmsplash)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        lblVersion.Text = "Version " & FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).FileVersion
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
