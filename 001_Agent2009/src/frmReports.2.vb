' Declares the text boxes, check boxes, buttons and labels for email, group, title and database
' settings, along with form-level state that the class's other members share. The constructor runs
' designer setup first and then fp_FormLoad, all under a wait cursor. Dispose releases the
' designer component container before the base form cleans up.
Imports Microsoft.Win32
Imports System.ServiceProcess
Imports Microsoft.VisualBasic.FileIO

Imports VB = Microsoft.VisualBasic
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Infragistics.Win.UltraWinToolbars
Imports ADODB

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

    Public WithEvents txtEmailbody As System.Windows.Forms.TextBox
    Public WithEvents txtEmailTitles As System.Windows.Forms.TextBox
    Public WithEvents txtEmailClientGps As System.Windows.Forms.TextBox
    Public WithEvents txtEmailEmpGps As System.Windows.Forms.TextBox
    Public WithEvents txtEmailAddresses As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents chktitle As System.Windows.Forms.CheckBox
    Public WithEvents chkClientGps As System.Windows.Forms.CheckBox
    Public WithEvents chkEmpGps As System.Windows.Forms.CheckBox
    Public WithEvents chkEmail As System.Windows.Forms.CheckBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents txtSQLUserPwd As System.Windows.Forms.TextBox
    Public WithEvents txtDBSQLServerName As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents cmdApplySQLDB As System.Windows.Forms.Button
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents txtSQLUserID As System.Windows.Forms.TextBox
    Public WithEvents ApplyAccess As System.Windows.Forms.Button
    Public WithEvents txtPwd As System.Windows.Forms.TextBox
    Public WithEvents cmdDBPath As System.Windows.Forms.Button
    Public WithEvents txtDBName As System.Windows.Forms.TextBox
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label

    Dim IsDirty As Boolean = False
    Dim IsSubDir_Reports As Boolean = False
    ''' <summary>
    ''' The command builder and the connection are created once per form instance, so every member
    ''' of the class works with the same two objects.
    ''' </summary>
    Dim cmdBdr As New OleDbCommandBuilder
    Dim conn As New OleDbConnection
    ''' <summary>
    ''' Fifteen fixed folder names, built when the form is constructed.
    ''' </summary>
    Dim BillQuick_StandardFolders As String() = New String() {"Accounting", "Activity", "Aging", "Analysis", "Billing", "Budget", "Client", "Company", "Employee", "Expense", "Payment", "Project", "QuickBooks", "Security", "TimeExpense"}
    Dim dtBOOL As New DataTable
    ''' <summary>
    ''' Visual Basic array bounds are upper indices, so this array has 51 slots (0 to 50) and the
    ''' next has 8 (0 to 7).
    ''' </summary>
    Dim lArrayFields2(50) As String
    Dim lArrayFields(7) As String

    Public Sub New()
        MyBase.New()

        ' The wait cursor covers both InitializeComponent and fp_FormLoad, and it goes back to
        ' Default only after both have returned.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Runs after InitializeComponent, so every control created by designer setup already
        ' exists when it starts.
        Call fp_FormLoad()
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only when disposing is True, and the base Dispose runs in
        ' both cases.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents chkQueryAutomate As System.Windows.Forms.CheckBox
End Class
