' Declares the state of a Windows Forms reports window. The state includes OLE DB data adapters
' and commands, Infragistics tab, toolbar, grid and combo controls, list, date and combo inputs
' for picking a report and its filters, and radio buttons and group boxes for choosing an Access
' or SQL Server database. It also holds Win32 message and window-style constants and a few private
' DataTable, string and flag fields. Option Strict Off permits late binding and implicit narrowing
' conversions throughout the class. Only declarations appear here, and fbAllowRead is the one
' field given a starting value.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports Infragistics
Imports System.ComponentModel
Imports System.Drawing
Imports System.Data.SqlClient

Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WM_GETMINMAXINFO is the Windows message a window receives when the system asks for its
    ''' maximized size and position and its minimum and maximum tracking sizes; &amp;H24 is 36 in
    ''' decimal.
    ''' </summary>
    Const WM_GETMINMAXINFO As Int32 = &H24

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' WithEvents on these adapter and command fields lets methods handle their events through
    ''' Handles clauses instead of AddHandler calls.
    ''' </summary>
    Friend WithEvents OleDbDataAdapter1 As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand
#End Region

    ''' <summary>
    ''' An OleDbCommandBuilder produces insert, update and delete commands from the select command
    ''' of the adapter it is bound to.
    ''' </summary>
    Dim fc_Autorunstng As OleDb.OleDbCommandBuilder
    Public dAdapter As OleDb.OleDbDataAdapter
    Dim fb_FromCombo As Boolean

    Private li_IsBQRpt As Integer
    Private fs_QueryReportPath As String

    Friend WithEvents ssTab As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabSharedControlsPage1_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl1_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents UltraTabPageControl1_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents cmbDate1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDate2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtQuery As System.Windows.Forms.TextBox
    Friend WithEvents cmbField6 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbClientGps As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbEmpGps As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents FrameSelectSQLDB As System.Windows.Forms.GroupBox
    Friend WithEvents chkUseWinAuth As System.Windows.Forms.CheckBox
    Friend WithEvents cmbSQLDB As System.Windows.Forms.ComboBox
    Friend WithEvents FrameSelectACCDB As System.Windows.Forms.GroupBox
    Friend WithEvents gpSelectDBType As System.Windows.Forms.GroupBox
    Friend WithEvents rbUseBQAccessDB As System.Windows.Forms.RadioButton
    Friend WithEvents rbUseSQLDB As System.Windows.Forms.RadioButton
    Friend WithEvents rbUseAccessDB As System.Windows.Forms.RadioButton
    Friend WithEvents rbUseBQSQLDB As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TB As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmReports_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmReports_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReports_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReports_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReports_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents lstRepName As System.Windows.Forms.ListBox

    Public daQryName As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents cmbEndby As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmbStartby As System.Windows.Forms.DateTimePicker
    Dim VelroVio_StandardFolders() As String

    Private drBOOL As DataRow

    Friend WithEvents _frmReports_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReports_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReports_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReports_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer

    Private components As System.ComponentModel.IContainer
    Friend WithEvents cmbQueryName As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PopReports As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents lblClearAutoRunSetting As System.Windows.Forms.Label
    Friend WithEvents cmdBrowse As System.Windows.Forms.Button
    Friend WithEvents gridFileList As Infragistics.Win.UltraWinGrid.UltraGrid

    ''' <summary>
    ''' Shared fields hold a single value for the whole class, so every frmReports instance reads
    ''' and writes the same two values.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As frmReports
    Private Shared m_InitializingDefInstance As Boolean
    Private fs_GotFocusText As String

    ''' <summary>
    ''' Each WS_ constant is one bit of a window style, so styles combine with Or and are tested
    ''' with And. For example, WS_VISIBLE Or WS_SYSMENU gives &amp;H10080000, and that value And
    ''' WS_VISIBLE is nonzero.
    ''' </summary>
    Private Const WS_MINIMIZE = &H20000000
    Private Const WS_VISIBLE = &H10000000
    Private Const WS_DISABLED = &H8000000
    Private Const WS_CLIPSIBLINGS = &H4000000
    Private Const WS_CLIPCHILDREN = &H2000000
    Private Const WS_MAXIMIZE = &H1000000
    ''' <summary>
    ''' WS_BORDER Or WS_DLGFRAME is &amp;H800000 Or &amp;H400000, which equals &amp;HC00000. A style
    ''' has the full caption only when both bits are set, so test (style And WS_CAPTION) =
    ''' WS_CAPTION rather than just nonzero.
    ''' </summary>
    Private Const WS_CAPTION = &HC00000 '  WS_BORDER Or WS_DLGFRAME
    Private Const WS_BORDER = &H800000
    Private Const WS_DLGFRAME = &H400000
    Private Const WS_VSCROLL = &H200000
    Private Const WS_HSCROLL = &H100000
    Private Const WS_SYSMENU = &H80000
    Private Const WS_THICKFRAME = &H40000
    Private Const WS_MINIMIZEBOX = &H20000
    Private Const WS_MAXIMIZEBOX = &H10000
    ''' <summary>
    ''' The S suffix makes this a Short literal, so the bit pattern &amp;H8000 is read as -32768,
    ''' not 32768. Widening it to Integer keeps -32768 and gives &amp;HFFFF8000.
    ''' </summary>
    Const CW_USEDEFAULT As Short = &H8000S

    Private rsData4 As DataTable
    Private rsData5 As DataTable
    Private rsData6 As DataTable
    Private fs_SaveType As String

    ''' <summary>
    ''' As a Shared field with an initializer, it is set to True before the class is first used and
    ''' is one flag shared by all instances, so a change made through one form is seen by every
    ''' other.
    ''' </summary>
    Private Shared fbAllowRead As Boolean = True

End Class
