' Declares the public WithEvents fields for the frmAgent form's menu items, group boxes, labels,
' check boxes and text boxes, as one part of the partial class. Because they are WithEvents,
' methods elsewhere in the class can bind to their events with Handles clauses. Nothing here
' creates or places the controls, so each field is Nothing until an instance is assigned.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.threading
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Microsoft.Win32
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class frmAgent
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assigning a new MenuItem to a WithEvents field moves its Handles-bound handlers from the old
    ''' object to the new one.
    ''' </summary>
    Public WithEvents mpoprestore As System.Windows.Forms.MenuItem
    Public WithEvents mpopexit As System.Windows.Forms.MenuItem
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A TextBox only holds text, so any code that uses this value as a number has to parse it
    ''' first.
    ''' </summary>
    Public WithEvents txtNotifyMinutes As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents txtDailyGrace As System.Windows.Forms.TextBox
    Public WithEvents txtWeeklyGrace As System.Windows.Forms.TextBox
    Public WithEvents chkDaily As System.Windows.Forms.CheckBox
    Public WithEvents chkWeekly As System.Windows.Forms.CheckBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' The day check boxes and the hours text boxes are declared out of weekday order, so only
    ''' their names pair them, such as chkDayMon with txtMonHrs.
    ''' </summary>
    Public WithEvents chkDayWed As System.Windows.Forms.CheckBox
    Public WithEvents txtTueHrs As System.Windows.Forms.TextBox
    Public WithEvents chkDaySun As System.Windows.Forms.CheckBox
    Public WithEvents chkDayTue As System.Windows.Forms.CheckBox
    Public WithEvents lblEachDayHrs As System.Windows.Forms.Label
    Public WithEvents txtMonHrs As System.Windows.Forms.TextBox
    Public WithEvents txtSatHrs As System.Windows.Forms.TextBox
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents txtFriHrs As System.Windows.Forms.TextBox
    Public WithEvents chkDayMon As System.Windows.Forms.CheckBox
    Public WithEvents chkDaySat As System.Windows.Forms.CheckBox
    Public WithEvents txtThuHrs As System.Windows.Forms.TextBox
    Public WithEvents chkDayFri As System.Windows.Forms.CheckBox
    Public WithEvents txtWedHrs As System.Windows.Forms.TextBox
    Public WithEvents chkDayThur As System.Windows.Forms.CheckBox
    Public WithEvents txtSunHrs As System.Windows.Forms.TextBox
    Public WithEvents Label30 As System.Windows.Forms.Label

End Class
