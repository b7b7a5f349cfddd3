' Declares a Windows form's fields: an OLE DB adapter and dataset, event-bound controls, and a
' shared default instance. Reading DefInstance creates a new form whenever none is cached or the
' cached one is disposed, so callers reach one live form without holding a reference. The
' constructor calls InitializeComponent, and Dispose releases the components container before the
' base form's resources.
Option Strict Off
Option Explicit On

Imports Infragistics.Win
Partial Public Class frmEmpRules
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Instance fields, so each form object gets its own adapter and dataset, created when the
    ''' object is constructed.
    ''' </summary>
    Dim daGeneral As New OleDb.OleDbDataAdapter
    Dim dsGeneral As New DataSet

#Region "Windows Form Designer generated code "
    Private Shared m_vb6FormDefInstance As frmEmpRules
    ''' <summary>
    ''' True only while the DefInstance getter is running the constructor, and false before and
    ''' after it.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmEmpRules
        Get
            ' A closed form is disposed, so the next read builds a fresh form instead of returning
            ' one that can no longer be shown.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmEmpRules()
                m_InitializingDefInstance = False
            End If
            ' Both paths return the cached field, so repeated reads give the same object until it
            ' is disposed or replaced.
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmEmpRules)
            ' Setting Nothing clears the cache, so the next read constructs a new form.
            m_vb6FormDefInstance = Value
        End Set
    End Property


    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Owned components are released only on an explicit Dispose call (Disposing True), not on
        ' finalization.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs on both paths so the base form always frees its own handles.
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets Handles clauses on this class attach to these controls' events.
    ''' </summary>
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents chkEmployee As System.Windows.Forms.CheckBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents optBQGroup As System.Windows.Forms.RadioButton
    Public WithEvents optBQEmp As System.Windows.Forms.RadioButton
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbBQEmp As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbBQEmpGp As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbAPEmp As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbAPEmpGp As Infragistics.Win.UltraWinGrid.UltraCombo
    ''' <summary>
    ''' One check box for each weekday, Sunday through Saturday, seven in all.
    ''' </summary>
    Public WithEvents chkDaySun As System.Windows.Forms.CheckBox
    Public WithEvents chkDayMon As System.Windows.Forms.CheckBox
    Public WithEvents chkDayTue As System.Windows.Forms.CheckBox
    Public WithEvents chkDayWed As System.Windows.Forms.CheckBox
    Public WithEvents chkDayThur As System.Windows.Forms.CheckBox
    Public WithEvents chkDayFri As System.Windows.Forms.CheckBox
    Public WithEvents chkDaySat As System.Windows.Forms.CheckBox
    Friend WithEvents ApplyGroup As System.Windows.Forms.RadioButton
    Friend WithEvents ApplyEmp As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbAPEmpDelGp As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbAPEmpDel As Infragistics.Win.UltraWinGrid.UltraCombo
    Public WithEvents optDelGroup As System.Windows.Forms.RadioButton
    Public WithEvents optDelEmp As System.Windows.Forms.RadioButton
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents lblEachDayHrs As System.Windows.Forms.Label
    Public WithEvents txtSatHrs As System.Windows.Forms.TextBox
    Friend WithEvents TB As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmEmpRules_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents frmEmpRules_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel
    ''' <summary>
    ''' Four dock areas, one for each edge of the fill panel: left, right, top and bottom.
    ''' </summary>
    Friend WithEvents _frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
#End Region
End Class
