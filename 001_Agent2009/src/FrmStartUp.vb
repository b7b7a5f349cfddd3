' Holds the state and controls of the start-up form, a partial class whose designer-built controls
' are created by InitializeComponent. Connection details (server, data file, user name, password)
' and the success flag are kept in private fields and only exposed read-only, so callers can read
' them but only code inside the class can set them. The upsize and fromOpen flags can be set by
' the caller. The constructor builds the controls and then corrects the window size under Mono,
' and Dispose releases the component container before the base form.
Imports Infragistics.Win.UltraWinTabControl
Imports System.ComponentModel
Partial Public Class FrmStartUp
    Inherits System.Windows.Forms.Form
    Private _upsize As Boolean
    ''' <summary>
    ''' Exposed only through the read-only success property, so it stays False unless code inside
    ''' this class assigns it.
    ''' </summary>
    Private _success As Boolean
    Private _serverName As String
    Private _dataFileName As String
    Private _userName As String
    Private _passwd As String
    Private _fromOpen As Boolean
    ''' <summary>
    ''' Declared with Dim at class level, which makes it Private, and it starts as False.
    ''' </summary>
    Dim populate As Boolean

    ''' <summary>
    ''' A public field rather than a property, so callers can read and write it directly without any
    ''' accessor in between.
    ''' </summary>
    Public gs_DBtype As String
    Private ls_ReturnDatabase As String
    Private ls_ConnectString As String
    Private ls_ConnectReports As String
    Private ls_Provider As String

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, unlike the other String fields here, which
    ''' default to Nothing until assigned.
    ''' </summary>
    Private ls_DataProvider As String = ""
    Private li_askforDatafile As Short
    Private lb_fileOK As Boolean
    Private ls_checkSQL As Boolean = False
    Private ls_DBDir As String
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this control, and assigning a new instance moves
    ''' those handlers to it.
    ''' </summary>
    Friend WithEvents AgentBrowseButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Despite its name, this holds a single tab page control, not a whole tab control.
    ''' </summary>
    Friend WithEvents TabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Public WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents D1 As System.Windows.Forms.Label
    Private ls_DBName As String

    Public Property upsize() As Boolean
        Get
            Return _upsize
        End Get
        Set(ByVal value As Boolean)
            _upsize = value
        End Set
    End Property

    Public Property fromOpen() As Boolean
        Get
            Return _fromOpen
        End Get
        Set(ByVal value As Boolean)
            _fromOpen = value
        End Set
    End Property

    Public ReadOnly Property success() As Boolean
        Get
            Return _success
        End Get
    End Property

    Public ReadOnly Property ServerName() As String
        Get
            Return _serverName
        End Get
    End Property

    ''' <summary>
    ''' Returns the data file name field; the doubled "Name" in the property name is how callers
    ''' must refer to it.
    ''' </summary>
    Public ReadOnly Property DataFileNameName() As String
        Get
            Return _dataFileName
        End Get
    End Property

    Public ReadOnly Property UserName() As String
        Get
            Return _userName
        End Get
    End Property

    Public ReadOnly Property Passwd() As String
        Get
            Return _passwd
        End Get
    End Property


    

    Public Sub New()
        ' The base Form must be constructed before InitializeComponent creates and adds the child
        ' controls.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ' Mono sizes the window while it has no caption yet (Text comes after ControlBox = False) and later
        ' takes the caption off the client area; setting the designed ClientSize again counts the caption.
        If Type.GetType("Mono.Runtime") IsNot Nothing Then ClientSize = ClientSize
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, so managed components are released
        ' then and not from the finalizer path.
        If disposing Then
            ' components can be Nothing if the designer created no components that need disposal,
            ' so it is checked first.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base form is always disposed last, whether or not managed components were released
        ' above.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These controls are created and laid out by InitializeComponent, so they are Nothing until
    ''' the constructor has called it.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblWelcome As System.Windows.Forms.Label
    Friend WithEvents lblDBType As System.Windows.Forms.Label

    Friend WithEvents lblBQDB As System.Windows.Forms.Label
    Friend WithEvents lblCoName As System.Windows.Forms.Label
    Friend WithEvents lblLR As System.Windows.Forms.Label
    Friend WithEvents J As System.Windows.Forms.Label
    Friend WithEvents I As System.Windows.Forms.Label
    Friend WithEvents A As System.Windows.Forms.Label
    Friend WithEvents B As System.Windows.Forms.Label
    Friend WithEvents C As System.Windows.Forms.Label
    Friend WithEvents D As System.Windows.Forms.Label
    Friend WithEvents Ee As System.Windows.Forms.Label
    Friend WithEvents H As System.Windows.Forms.Label
    Friend WithEvents G As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    Friend WithEvents lblTCRule As System.Windows.Forms.Label
    Friend WithEvents lblSettings As System.Windows.Forms.Label
    Friend WithEvents lblAgentLogin As System.Windows.Forms.Label
    Friend WithEvents lblAutoUpdates As System.Windows.Forms.Label

    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents UltraTabPageControl12 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents UltraTabPageControl13 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label39 As System.Windows.Forms.Label
    ''' <summary>
    ''' These check boxes hold on/off start-up options and are only declared here.
    ''' </summary>
    Friend WithEvents ChKWarning As System.Windows.Forms.CheckBox
    Friend WithEvents ChKLoadApp As System.Windows.Forms.CheckBox
    Friend WithEvents UltraTabPageControl14 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' OptupdateYes and OptupdateNo are a yes/no pair of radio buttons, declared alongside
    ''' GroupBox2.
    ''' </summary>
    Friend WithEvents OptupdateYes As System.Windows.Forms.RadioButton
    Friend WithEvents OptupdateNo As System.Windows.Forms.RadioButton
    Friend WithEvents UltraTabPageControl15 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents K As System.Windows.Forms.Label
    Friend WithEvents lblNotify As System.Windows.Forms.Label
    Friend WithEvents F As System.Windows.Forms.Label
    Friend WithEvents cmdAutoUpdate As System.Windows.Forms.Button
    Friend WithEvents txtAutoUpdatefolder As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' optUseSMTP and optUseMAPI are a pair of radio buttons, declared alongside GroupBox6.
    ''' </summary>
    Friend WithEvents optUseSMTP As System.Windows.Forms.RadioButton
    Friend WithEvents optUseMAPI As System.Windows.Forms.RadioButton
    Friend WithEvents chkUseWinAuth As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label

End Class
