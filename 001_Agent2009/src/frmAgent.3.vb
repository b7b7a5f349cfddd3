' Holds form-level state shared across the partial frmAgent class: OLE DB adapters, datasets and a
' command created with the form, close and display flags, and a few controls. It also has the
' constructor that builds the designer controls and the Dispose override that releases them.
Option Strict Off
Option Explicit On
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.UltraWinToolbars
Imports System.data.sqlclient
Imports System.data.oledb
Imports System.io
Imports Microsoft.Win32

Partial Public Class frmAgent
	Inherits System.Windows.Forms.Form
    Dim dAdapter_Report As New OleDbDataAdapter
    Dim l_dtSet_Report As New DataSet
    Dim daGeneral As New OleDbDataAdapter
    Dim dsGeneral As New DataSet
    Dim objCmd As New OleDbCommand
    Dim fb_OKtoClose As Boolean = False
    Dim chkhide As Boolean = False
    Public WithEvents txtOthr1 As System.Windows.Forms.Label
	Public WithEvents lblOthHrs1 As System.Windows.Forms.Label
    Public WithEvents chkService As System.Windows.Forms.CheckBox
    Public WithEvents txtTCMaxEmail As System.Windows.Forms.TextBox
    Dim fb_TimeNotificationOnly As Boolean = False
    Public WithEvents tmrTC As System.Windows.Forms.Timer
    Dim dsClient As New DataSet
    Dim lb_ShwMsg As Boolean = True

    Public Sub New()
        ' InitializeComponent must run after the base constructor, before any control field is
        ' used.
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on an explicit dispose, and only when the container was
        ' actually created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
