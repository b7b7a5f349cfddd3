' Part of a Windows Forms form class that declares the form's shared default instance, its state
' fields, its controls and its OLE DB data objects. Any code that reaches the form through
' DefInstance shares one lazily built object, which is rebuilt once the old one is disposed.
' Nearly every control field is WithEvents, so event handlers can attach to it by name. The two
' OLE DB fields stay Nothing until code assigns them.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports System
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports AgentAlertDll2009
Partial Public Class frmAgent : Inherits System.Windows.Forms.Form
	''' <summary>
	''' Holds the one shared form that DefInstance returns, or Nothing before the first access.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmAgent
	''' <summary>
	''' Set True only while the DefInstance getter runs the constructor, so anything that reads it
	''' during construction sees True.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean

	''' <summary>
	''' The getter builds a new form when none exists or the stored one is disposed. So after the
	''' form is closed and disposed, the next access gives a fresh form and its earlier field values
	''' are lost. The setter only stores the value and does not dispose the old form; setting
	''' Nothing makes the next Get create a new one.
	''' </summary>
	Public Shared Property DefInstance() As frmAgent
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmAgent()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmAgent)
			m_vb6FormDefInstance = Value
		End Set
	End Property

#Region "Windows Inprocedure"
	''' <summary>
	''' &amp;H11 is the numeric value of the Windows WM_QUERYENDSESSION message, which Windows sends
	''' when the user session is ending. It is Shared, so every instance sees the same value.
	''' </summary>
	Shared WM_QUERYENDSESSION As Integer = &H11
	''' <summary>
	''' Shared by all instances and starts False.
	''' </summary>
	Shared systemShutdown As Boolean = False
#End Region

	''' <summary>
	''' Declared As Object, so with Option Strict Off it takes any value through late binding and is
	''' Nothing until assigned.
	''' </summary>
	Dim fv_lastQueryTime As Object
	''' <summary>
	''' These Short fields start at 0 on each new instance.
	''' </summary>
	Dim fi_InProcess As Short
	Dim fi_IsFormLoaded As Short

	Dim fi_ShowForm As Short

	''' <summary>
	''' In VB.NET, Long is 64 bits wide, and both fields start at 0.
	''' </summary>
	Dim hCRPEMod As Long
	Dim hCRWRAPMod As Long

       ''' <summary>
       ''' The field is typed as a ContextMenu even though its name says main menu.
       ''' </summary>
       Public WithEvents MainMenu1 As System.Windows.Forms.ContextMenu
       Friend WithEvents MnuDatabase As System.Windows.Forms.MenuItem
       Friend WithEvents MnuLicense As System.Windows.Forms.MenuItem
       Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
       Friend WithEvents MnuMonitor As System.Windows.Forms.MenuItem
       Friend WithEvents MnuTimeCard As System.Windows.Forms.MenuItem
       Friend WithEvents MNuEmployee As System.Windows.Forms.MenuItem
       Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
       Friend WithEvents MnuSchedule As System.Windows.Forms.MenuItem
       Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
       Friend WithEvents mnuViewAlertUI As System.Windows.Forms.MenuItem
       Friend WithEvents mnuRunAlerts As System.Windows.Forms.MenuItem
       Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
       Friend WithEvents mnuApplicationInfo As System.Windows.Forms.MenuItem
       Friend WithEvents MnuUpdate As System.Windows.Forms.MenuItem
       Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
       Friend WithEvents MnuRunSet As System.Windows.Forms.MenuItem
       Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
       Friend WithEvents MnuAbout As System.Windows.Forms.MenuItem
       Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
       Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
       Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
       ''' <summary>
       ''' TB and TB1 are two separate toolbar managers, and each has its own tools and events.
       ''' </summary>
       Friend WithEvents TB As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
       Friend WithEvents frmAgent_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel
       Friend WithEvents TB1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
       Friend WithEvents UltraTabPageControl1_Fill_Panel As System.Windows.Forms.Panel
       Friend WithEvents _frmAgent_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
       Friend WithEvents _frmAgent_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
       Friend WithEvents _frmAgent_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
       Friend WithEvents _frmAgent_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
       Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
       Friend WithEvents frmAgent_Fill_Panel_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel
       Friend WithEvents ssTabAP1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
       Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
       Friend WithEvents chkSendAutoEmail As System.Windows.Forms.CheckBox
       Friend WithEvents chkRun As System.Windows.Forms.CheckBox
       Friend WithEvents dtpRunAt As System.Windows.Forms.DateTimePicker
       Friend WithEvents MsgImageList As System.Windows.Forms.ImageList
       Friend WithEvents chkShowVendor As System.Windows.Forms.CheckBox

       Private components As System.ComponentModel.IContainer
       Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
       Friend WithEvents PrtDialog As System.Windows.Forms.PrintDialog
       Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
       Friend WithEvents frmAgent_Fill_Panel As System.Windows.Forms.Panel
       Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
       ''' <summary>
       ''' Neither of these is WithEvents. An OleDbCommandBuilder creates insert, update and delete
       ''' commands from the SELECT command of the adapter it is attached to.
       ''' </summary>
       Dim cmdbuild As OleDbCommandBuilder
       Dim OleDbDataAdapter1 As OleDbDataAdapter

   End Class
