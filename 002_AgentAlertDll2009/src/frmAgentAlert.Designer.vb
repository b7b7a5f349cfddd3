Partial Class frmAgentAlert
    Inherits System.Windows.Forms.Form

    Friend WithEvents dsAlertDetail As System.Data.DataSet = New System.Data.DataSet()
    Private fb_FormLoading As Boolean

    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmAgentAlert_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmAgentAlert_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmAgentAlert_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmAgentAlert_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents OleDbConnection2 As System.Data.OleDb.OleDbConnection
    Dim AlertCrcyMgr As CurrencyManager

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblAltertName As System.Windows.Forms.Label
    Friend WithEvents lblAlertType As System.Windows.Forms.Label
    Friend WithEvents cmbAlertType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents cmbOperator As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblOf As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMaxNoAlerts As System.Windows.Forms.TextBox
    Friend WithEvents chkActive As System.Windows.Forms.CheckBox
    Friend WithEvents UTBManagerAgentAlert As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents UTabMain As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UTabPageAlertDetail As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UTabPageSendSettings As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UTabPageFilters As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkAlertScreen As System.Windows.Forms.CheckBox
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents txtOtherEmails As System.Windows.Forms.TextBox
    Friend WithEvents chkOtherEmails As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlertEmail As System.Windows.Forms.CheckBox
    Friend WithEvents chkVG As System.Windows.Forms.CheckBox
    Friend WithEvents chkEG As System.Windows.Forms.CheckBox
    Friend WithEvents chkCG As System.Windows.Forms.CheckBox
    Friend WithEvents cmbVG As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbEG As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbCG As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents optDateAnd As System.Windows.Forms.RadioButton
    Friend WithEvents optDateOr As System.Windows.Forms.RadioButton
    Friend WithEvents chkDateOn As System.Windows.Forms.CheckBox
    Friend WithEvents cmbFilterTo1 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents optFilterAnd1 As System.Windows.Forms.RadioButton
    Friend WithEvents optFilterOr1 As System.Windows.Forms.RadioButton
    Friend WithEvents chkFilter1 As System.Windows.Forms.CheckBox
    Friend WithEvents cmbFilterFrom1 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbFilterFrom2 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkFilter2 As System.Windows.Forms.CheckBox
    Friend WithEvents optFilterOr2 As System.Windows.Forms.RadioButton
    Friend WithEvents optFilterAnd2 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbFilterTo2 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbFilterFrom3 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkFilter3 As System.Windows.Forms.CheckBox
    Friend WithEvents optFilterOr3 As System.Windows.Forms.RadioButton
    Friend WithEvents optFilterAnd3 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbFilterTo3 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbFilterFrom4 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkFilter4 As System.Windows.Forms.CheckBox
    Friend WithEvents optFilterOr4 As System.Windows.Forms.RadioButton
    Friend WithEvents optFilterAnd4 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbFilterTo4 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cmbOf As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblWhere As System.Windows.Forms.Label
    Friend WithEvents chkIgnoreLastScanDate As System.Windows.Forms.CheckBox
    Friend WithEvents OleDbDataAdapter1 As System.Data.OleDb.OleDbDataAdapter
    Friend WithEvents OleDbSelectCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbInsertCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbUpdateCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbDeleteCommand1 As System.Data.OleDb.OleDbCommand
    Friend WithEvents OleDbConnection1 As System.Data.OleDb.OleDbConnection
    Friend WithEvents cmbDateFrom As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cmbDateTo As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents grpFilter4 As System.Windows.Forms.GroupBox
    Friend WithEvents grpFilter3 As System.Windows.Forms.GroupBox
    Friend WithEvents grpFilter2 As System.Windows.Forms.GroupBox
    Friend WithEvents grpFilter1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpFilterDate As System.Windows.Forms.GroupBox
    Friend WithEvents txtAlertName As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents gdViewAlerts As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
