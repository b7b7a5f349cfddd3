' A form that keeps one shared default instance, sizes itself from frmReports when it is built,
' and stretches its first control to fill its client area on each paint and resize. The shared
' flag m_InitializingDefInstance is raised both while DefInstance builds the form and while
' fp_LoadForm sets its size, and the two event handlers exit while it is set. When the form closes
' maximized, gi_ResizeProblem is set to -1, so the next Resize pass is skipped and the flag is
' reset to 0.
Imports System.Windows.Forms
Imports System.Drawing
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win

Friend Class Child

    ''' <summary>
    ''' Default instance returned by DefInstance; the constructor sets it only while DefInstance is
    ''' building a form, or when Child is the type that declares the entry point.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As Child
    Private Shared m_InitializingDefInstance As Boolean

    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        fp_LoadForm()

    End Sub

    Public Shared Property DefInstance() As Child
        Get
            ' A disposed default is replaced, so a closed form is rebuilt the next time
            ' DefInstance is read.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Child()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As Child)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    ''' <summary>
    ''' Skipped while fp_LoadForm sets the size. A zero child count means there is no
    ''' window to refit.
    ''' </summary>
    Private Sub Child_Paint(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            Dim ret As Integer
            If m_InitializingDefInstance Then Exit Sub

            ret = Controls.Count ' the child window (user32's GetWindow is not there under Mono)

            ' The Integer count converts to Boolean, so any nonzero count passes; with two
            ' controls, only Controls(0) is stretched.
            If ret Then
                Controls(0).Bounds = Me.ClientRectangle
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        Finally
        End Try
    End Sub

    Private Sub Child_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Try
            Dim ret As Integer


            If m_InitializingDefInstance Then Exit Sub

            ' A value of -1 skips exactly one resize pass and is then reset to 0, so later resizes
            ' refit the control again.
            If gi_ResizeProblem = -1 Then
                gi_ResizeProblem = 0
                Exit Sub
            End If

            ret = Controls.Count ' the child window (user32's GetWindow is not there under Mono)

            If ret Then
                Controls(0).Bounds = Me.ClientRectangle
            End If

        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try

    End Sub

    Private Sub Child_Closed(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
        Try
            If WindowState = FormWindowState.Maximized Then
                gi_ResizeProblem = -1
            End If

            If WindowState = FormWindowState.Maximized Then
                gi_ResizeProblem = -1
            End If

            WindowState = FormWindowState.Normal
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    Private Sub fp_LoadForm()
        m_InitializingDefInstance = True
        ' Width copies the outer width of frmReports, but Height copies only its client height.
        ' Left then centres the form, e.g. an 800-wide parent and an 800-wide form give (800 -
        ' 800) / 2 = 0.
        Width = frmReports.DefInstance.Width
        Height = frmReports.DefInstance.ClientSize.Height
        Left = CInt((frmReports.DefInstance.Width - Size.Width) / 2)
        m_InitializingDefInstance = False
    End Sub

End Class
