Partial Public Class frmAgentAlert
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("TBAlert")
        Dim TextBoxTool1 As Infragistics.Win.UltraWinToolbars.TextBoxTool = New Infragistics.Win.UltraWinToolbars.TextBoxTool("kSearch")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kGo")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kDelete")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kRun")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kCancel")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kNew")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSave")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kClose")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kNew")
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSave")
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kDelete")
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kClose")
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kRun")
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kCancel")
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("popUpAlert")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSave")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kRun")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kNew")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kDelete")
        Dim TextBoxTool2 As Infragistics.Win.UltraWinToolbars.TextBoxTool = New Infragistics.Win.UltraWinToolbars.TextBoxTool("kSearch")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kGo")
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgentAlert))
        Me.UTabPageAlertDetail = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkActive = New System.Windows.Forms.CheckBox()
        Me.chkIgnoreLastScanDate = New System.Windows.Forms.CheckBox()
        Me.cmbOf = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblWhere = New System.Windows.Forms.Label()
        Me.lblAltertName = New System.Windows.Forms.Label()
        Me.lblAlertType = New System.Windows.Forms.Label()
        Me.cmbAlertType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblValue = New System.Windows.Forms.Label()
        Me.cmbOperator = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblOf = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMaxNoAlerts = New System.Windows.Forms.TextBox()
        Me.txtAlertName = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.UTabPageFilters = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.grpFilter4 = New System.Windows.Forms.GroupBox()
        Me.cmbFilterFrom4 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkFilter4 = New System.Windows.Forms.CheckBox()
        Me.optFilterOr4 = New System.Windows.Forms.RadioButton()
        Me.optFilterAnd4 = New System.Windows.Forms.RadioButton()
        Me.cmbFilterTo4 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.grpFilter3 = New System.Windows.Forms.GroupBox()
        Me.cmbFilterFrom3 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkFilter3 = New System.Windows.Forms.CheckBox()
        Me.optFilterOr3 = New System.Windows.Forms.RadioButton()
        Me.optFilterAnd3 = New System.Windows.Forms.RadioButton()
        Me.cmbFilterTo3 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.grpFilter2 = New System.Windows.Forms.GroupBox()
        Me.cmbFilterFrom2 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkFilter2 = New System.Windows.Forms.CheckBox()
        Me.optFilterOr2 = New System.Windows.Forms.RadioButton()
        Me.optFilterAnd2 = New System.Windows.Forms.RadioButton()
        Me.cmbFilterTo2 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.grpFilter1 = New System.Windows.Forms.GroupBox()
        Me.cmbFilterFrom1 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkFilter1 = New System.Windows.Forms.CheckBox()
        Me.optFilterOr1 = New System.Windows.Forms.RadioButton()
        Me.optFilterAnd1 = New System.Windows.Forms.RadioButton()
        Me.cmbFilterTo1 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.grpFilterDate = New System.Windows.Forms.GroupBox()
        Me.cmbDateTo = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cmbDateFrom = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.optDateAnd = New System.Windows.Forms.RadioButton()
        Me.chkDateOn = New System.Windows.Forms.CheckBox()
        Me.optDateOr = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.UTabPageSendSettings = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkAlertScreen = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMessage = New System.Windows.Forms.TextBox()
        Me.txtSubject = New System.Windows.Forms.TextBox()
        Me.txtOtherEmails = New System.Windows.Forms.TextBox()
        Me.chkOtherEmails = New System.Windows.Forms.CheckBox()
        Me.chkAlertEmail = New System.Windows.Forms.CheckBox()
        Me.cmbVG = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkVG = New System.Windows.Forms.CheckBox()
        Me.cmbEG = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkEG = New System.Windows.Forms.CheckBox()
        Me.cmbCG = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkCG = New System.Windows.Forms.CheckBox()
        Me.gdViewAlerts = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel()
        Me.UTabMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.OleDbDataAdapter1 = New System.Data.OleDb.OleDbDataAdapter()
        Me.OleDbDeleteCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbConnection1 = New System.Data.OleDb.OleDbConnection()
        Me.OleDbInsertCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbSelectCommand1 = New System.Data.OleDb.OleDbCommand()
        Me.OleDbUpdateCommand1 = New System.Data.OleDb.OleDbCommand()
        Me._frmAgentAlert_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmAgentAlert_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmAgentAlert_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmAgentAlert_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.OleDbConnection2 = New System.Data.OleDb.OleDbConnection()
        Me.UTBManagerAgentAlert = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.UTabPageAlertDetail.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cmbOf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAlertType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbOperator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UTabPageFilters.SuspendLayout()
        Me.grpFilter4.SuspendLayout()
        CType(Me.cmbFilterFrom4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFilterTo4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFilter3.SuspendLayout()
        CType(Me.cmbFilterFrom3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFilterTo3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFilter2.SuspendLayout()
        CType(Me.cmbFilterFrom2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFilterTo2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFilter1.SuspendLayout()
        CType(Me.cmbFilterFrom1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbFilterTo1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFilterDate.SuspendLayout()
        CType(Me.cmbDateTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDateFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UTabPageSendSettings.SuspendLayout()
        CType(Me.cmbVG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gdViewAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel.SuspendLayout()
        CType(Me.UTabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UTabMain.SuspendLayout()
        CType(Me.UTBManagerAgentAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UTabPageAlertDetail
        '
        Me.UTabPageAlertDetail.Controls.Add(Me.txtValue)
        Me.UTabPageAlertDetail.Controls.Add(Me.GroupBox1)
        Me.UTabPageAlertDetail.Controls.Add(Me.chkIgnoreLastScanDate)
        Me.UTabPageAlertDetail.Controls.Add(Me.cmbOf)
        Me.UTabPageAlertDetail.Controls.Add(Me.lblWhere)
        Me.UTabPageAlertDetail.Controls.Add(Me.lblAltertName)
        Me.UTabPageAlertDetail.Controls.Add(Me.lblAlertType)
        Me.UTabPageAlertDetail.Controls.Add(Me.cmbAlertType)
        Me.UTabPageAlertDetail.Controls.Add(Me.lblValue)
        Me.UTabPageAlertDetail.Controls.Add(Me.cmbOperator)
        Me.UTabPageAlertDetail.Controls.Add(Me.lblOf)
        Me.UTabPageAlertDetail.Controls.Add(Me.Label1)
        Me.UTabPageAlertDetail.Controls.Add(Me.txtMaxNoAlerts)
        Me.UTabPageAlertDetail.Controls.Add(Me.txtAlertName)
        Me.UTabPageAlertDetail.Controls.Add(Me.Label6)
        Me.UTabPageAlertDetail.Location = New System.Drawing.Point(2, 21)
        Me.UTabPageAlertDetail.Name = "UTabPageAlertDetail"
        Me.UTabPageAlertDetail.Size = New System.Drawing.Size(636, 250)
        '
        'txtValue
        '
        Me.txtValue.Location = New System.Drawing.Point(322, 151)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(104, 20)
        Me.txtValue.TabIndex = 18
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chkActive)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(104, 35)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        '
        'chkActive
        '
        Me.chkActive.BackColor = System.Drawing.Color.Transparent
        Me.chkActive.Checked = True
        Me.chkActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkActive.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkActive.ForeColor = System.Drawing.Color.RoyalBlue
        Me.chkActive.Location = New System.Drawing.Point(12, 12)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Size = New System.Drawing.Size(88, 18)
        Me.chkActive.TabIndex = 2
        Me.chkActive.Text = "Active Alert"
        Me.chkActive.UseVisualStyleBackColor = False
        '
        'chkIgnoreLastScanDate
        '
        Me.chkIgnoreLastScanDate.BackColor = System.Drawing.Color.Transparent
        Me.chkIgnoreLastScanDate.Location = New System.Drawing.Point(464, 35)
        Me.chkIgnoreLastScanDate.Name = "chkIgnoreLastScanDate"
        Me.chkIgnoreLastScanDate.Size = New System.Drawing.Size(144, 18)
        Me.chkIgnoreLastScanDate.TabIndex = 3
        Me.chkIgnoreLastScanDate.Text = "Ignore Last Scan Date"
        Me.chkIgnoreLastScanDate.UseVisualStyleBackColor = False
        '
        'cmbOf
        '
        Me.cmbOf.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance1.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance1.BackColor2 = System.Drawing.Color.White
        Appearance1.BackHatchStyle = CType(27, Infragistics.Win.BackHatchStyle)
        Me.cmbOf.DisplayLayout.Appearance = Appearance1
        Me.cmbOf.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbOf.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbOf.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbOf.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cmbOf.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbOf.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cmbOf.DisplayLayout.InterBandSpacing = 10
        Me.cmbOf.DisplayLayout.MaxColScrollRegions = 1
        Me.cmbOf.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbOf.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cmbOf.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cmbOf.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cmbOf.DisplayLayout.Override.BorderStyleHeader = CType(9, Infragistics.Win.UIElementBorderStyle)
        Me.cmbOf.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Me.cmbOf.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BackColor = System.Drawing.Color.LightYellow
        Appearance8.BackColor2 = System.Drawing.Color.PaleGoldenrod
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.cmbOf.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cmbOf.DisplayLayout.Override.CellClickAction = CType(4, Infragistics.Win.UltraWinGrid.CellClickAction)
        Me.cmbOf.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbOf.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.BackColor = System.Drawing.Color.CornflowerBlue
        Appearance10.BackColor2 = System.Drawing.Color.RoyalBlue
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance10.FontData.SizeInPoints = 10.0!
        Appearance10.ForeColor = System.Drawing.Color.Navy
        Appearance10.ThemedElementAlpha = CType(3, Infragistics.Win.Alpha)
        Me.cmbOf.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cmbOf.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cmbOf.DisplayLayout.Override.HeaderStyle = CType(2, Infragistics.Win.HeaderStyle)
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cmbOf.DisplayLayout.Override.RowAppearance = Appearance11
        Appearance12.BackColor = System.Drawing.Color.Transparent
        Appearance12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbOf.DisplayLayout.Override.RowSelectorAppearance = Appearance12
        Me.cmbOf.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmbOf.DisplayLayout.Override.RowSelectorWidth = 10
        Me.cmbOf.DisplayLayout.Override.RowSpacingAfter = 3
        Me.cmbOf.DisplayLayout.Override.RowSpacingBefore = 3
        Appearance13.BackColor = System.Drawing.Color.Navy
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.None
        Appearance13.BackHatchStyle = CType(1, Infragistics.Win.BackHatchStyle)
        Appearance13.ForeColor = System.Drawing.Color.White
        Me.cmbOf.DisplayLayout.Override.SelectedRowAppearance = Appearance13
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmbOf.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
        Me.cmbOf.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbOf.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.cmbOf.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbOf.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cmbOf.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cmbOf.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbOf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOf.Location = New System.Drawing.Point(462, 149)
        Me.cmbOf.Name = "cmbOf"
        Me.cmbOf.Size = New System.Drawing.Size(127, 22)
        Me.cmbOf.TabIndex = 8
        Me.cmbOf.Text = "None"
        Me.cmbOf.Visible = False
        '
        'lblWhere
        '
        Me.lblWhere.BackColor = System.Drawing.Color.Transparent
        Me.lblWhere.Location = New System.Drawing.Point(74, 150)
        Me.lblWhere.Name = "lblWhere"
        Me.lblWhere.Size = New System.Drawing.Size(48, 21)
        Me.lblWhere.TabIndex = 13
        Me.lblWhere.Text = "Where : "
        Me.lblWhere.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAltertName
        '
        Me.lblAltertName.BackColor = System.Drawing.Color.Transparent
        Me.lblAltertName.Location = New System.Drawing.Point(42, 76)
        Me.lblAltertName.Name = "lblAltertName"
        Me.lblAltertName.Size = New System.Drawing.Size(80, 16)
        Me.lblAltertName.TabIndex = 0
        Me.lblAltertName.Text = "Alert Name : "
        Me.lblAltertName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAlertType
        '
        Me.lblAlertType.BackColor = System.Drawing.Color.Transparent
        Me.lblAlertType.Location = New System.Drawing.Point(50, 114)
        Me.lblAlertType.Name = "lblAlertType"
        Me.lblAlertType.Size = New System.Drawing.Size(72, 16)
        Me.lblAlertType.TabIndex = 2
        Me.lblAlertType.Text = "Alert Type : "
        Me.lblAlertType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbAlertType
        '
        Me.cmbAlertType.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAlertType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbAlertType.DisplayMember = "AlertDescription"
        Me.cmbAlertType.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbAlertType.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cmbAlertType.Enabled = False
        Me.cmbAlertType.Location = New System.Drawing.Point(134, 112)
        Me.cmbAlertType.Name = "cmbAlertType"
        Me.cmbAlertType.Size = New System.Drawing.Size(455, 22)
        Me.cmbAlertType.TabIndex = 5
        Me.cmbAlertType.ValueMember = "AlertID"
        '
        'lblValue
        '
        Me.lblValue.BackColor = System.Drawing.Color.Transparent
        Me.lblValue.Location = New System.Drawing.Point(276, 150)
        Me.lblValue.Name = "lblValue"
        Me.lblValue.Size = New System.Drawing.Size(40, 21)
        Me.lblValue.TabIndex = 5
        Me.lblValue.Text = "Value : "
        Me.lblValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbOperator
        '
        Me.cmbOperator.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbOperator.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbOperator.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbOperator.Location = New System.Drawing.Point(134, 149)
        Me.cmbOperator.Name = "cmbOperator"
        Me.cmbOperator.Size = New System.Drawing.Size(127, 22)
        Me.cmbOperator.TabIndex = 6
        Me.cmbOperator.Text = "is Equal to "
        '
        'lblOf
        '
        Me.lblOf.BackColor = System.Drawing.Color.Transparent
        Me.lblOf.Location = New System.Drawing.Point(432, 150)
        Me.lblOf.Name = "lblOf"
        Me.lblOf.Size = New System.Drawing.Size(24, 21)
        Me.lblOf.TabIndex = 8
        Me.lblOf.Text = "Of : "
        Me.lblOf.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblOf.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(314, 200)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "times a day."
        '
        'txtMaxNoAlerts
        '
        Me.txtMaxNoAlerts.Location = New System.Drawing.Point(278, 198)
        Me.txtMaxNoAlerts.Name = "txtMaxNoAlerts"
        Me.txtMaxNoAlerts.Size = New System.Drawing.Size(32, 20)
        Me.txtMaxNoAlerts.TabIndex = 9
        Me.txtMaxNoAlerts.Text = "2"
        Me.txtMaxNoAlerts.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAlertName
        '
        Me.txtAlertName.Location = New System.Drawing.Point(134, 74)
        Me.txtAlertName.Name = "txtAlertName"
        Me.txtAlertName.Size = New System.Drawing.Size(455, 20)
        Me.txtAlertName.TabIndex = 4
        Me.txtAlertName.Text = "Type in your Alert Name ..."
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(130, 200)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(152, 16)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Send this Alert a maximum of "
        '
        'UTabPageFilters
        '
        Me.UTabPageFilters.Controls.Add(Me.grpFilter4)
        Me.UTabPageFilters.Controls.Add(Me.grpFilter3)
        Me.UTabPageFilters.Controls.Add(Me.grpFilter2)
        Me.UTabPageFilters.Controls.Add(Me.grpFilter1)
        Me.UTabPageFilters.Controls.Add(Me.grpFilterDate)
        Me.UTabPageFilters.Controls.Add(Me.Label2)
        Me.UTabPageFilters.Controls.Add(Me.Label3)
        Me.UTabPageFilters.Location = New System.Drawing.Point(-10000, -10000)
        Me.UTabPageFilters.Name = "UTabPageFilters"
        Me.UTabPageFilters.Size = New System.Drawing.Size(636, 250)
        '
        'grpFilter4
        '
        Me.grpFilter4.BackColor = System.Drawing.Color.Transparent
        Me.grpFilter4.Controls.Add(Me.cmbFilterFrom4)
        Me.grpFilter4.Controls.Add(Me.chkFilter4)
        Me.grpFilter4.Controls.Add(Me.optFilterOr4)
        Me.grpFilter4.Controls.Add(Me.optFilterAnd4)
        Me.grpFilter4.Controls.Add(Me.cmbFilterTo4)
        Me.grpFilter4.Location = New System.Drawing.Point(8, 200)
        Me.grpFilter4.Name = "grpFilter4"
        Me.grpFilter4.Size = New System.Drawing.Size(624, 44)
        Me.grpFilter4.TabIndex = 63
        Me.grpFilter4.TabStop = False
        '
        'cmbFilterFrom4
        '
        Me.cmbFilterFrom4.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance15.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance15.BackColor2 = System.Drawing.Color.White
        Appearance15.BackHatchStyle = CType(27, Infragistics.Win.BackHatchStyle)
        Me.cmbFilterFrom4.DisplayLayout.Appearance = Appearance15
        Me.cmbFilterFrom4.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbFilterFrom4.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterFrom4.DisplayLayout.GroupByBox.Appearance = Appearance16
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterFrom4.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance17
        Me.cmbFilterFrom4.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterFrom4.DisplayLayout.GroupByBox.PromptAppearance = Appearance18
        Me.cmbFilterFrom4.DisplayLayout.InterBandSpacing = 10
        Me.cmbFilterFrom4.DisplayLayout.MaxColScrollRegions = 1
        Me.cmbFilterFrom4.DisplayLayout.MaxRowScrollRegions = 1
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbFilterFrom4.DisplayLayout.Override.ActiveCellAppearance = Appearance19
        Me.cmbFilterFrom4.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cmbFilterFrom4.DisplayLayout.Override.BorderStyleHeader = CType(9, Infragistics.Win.UIElementBorderStyle)
        Me.cmbFilterFrom4.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance20.BackColor = System.Drawing.Color.Transparent
        Me.cmbFilterFrom4.DisplayLayout.Override.CardAreaAppearance = Appearance20
        Me.cmbFilterFrom4.DisplayLayout.Override.CellClickAction = CType(4, Infragistics.Win.UltraWinGrid.CellClickAction)
        Me.cmbFilterFrom4.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterFrom4.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Me.cmbFilterFrom4.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cmbFilterFrom4.DisplayLayout.Override.HeaderStyle = CType(2, Infragistics.Win.HeaderStyle)
        Me.cmbFilterFrom4.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmbFilterFrom4.DisplayLayout.Override.RowSelectorWidth = 10
        Me.cmbFilterFrom4.DisplayLayout.Override.RowSpacingAfter = 3
        Me.cmbFilterFrom4.DisplayLayout.Override.RowSpacingBefore = 3
        Appearance22.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmbFilterFrom4.DisplayLayout.Override.TemplateAddRowAppearance = Appearance22
        Me.cmbFilterFrom4.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.cmbFilterFrom4.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbFilterFrom4.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cmbFilterFrom4.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cmbFilterFrom4.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbFilterFrom4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFilterFrom4.Location = New System.Drawing.Point(264, 14)
        Me.cmbFilterFrom4.Name = "cmbFilterFrom4"
        Me.cmbFilterFrom4.Size = New System.Drawing.Size(168, 22)
        Me.cmbFilterFrom4.TabIndex = 45
        Me.cmbFilterFrom4.Text = "Select From ..."
        '
        'chkFilter4
        '
        Me.chkFilter4.BackColor = System.Drawing.Color.Transparent
        Me.chkFilter4.Location = New System.Drawing.Point(120, 14)
        Me.chkFilter4.Name = "chkFilter4"
        Me.chkFilter4.Size = New System.Drawing.Size(136, 21)
        Me.chkFilter4.TabIndex = 44
        Me.chkFilter4.Text = "Manager"
        Me.chkFilter4.UseVisualStyleBackColor = False
        '
        'optFilterOr4
        '
        Me.optFilterOr4.BackColor = System.Drawing.Color.Transparent
        Me.optFilterOr4.Location = New System.Drawing.Point(72, 14)
        Me.optFilterOr4.Name = "optFilterOr4"
        Me.optFilterOr4.Size = New System.Drawing.Size(40, 21)
        Me.optFilterOr4.TabIndex = 43
        Me.optFilterOr4.Text = "Or"
        Me.optFilterOr4.UseVisualStyleBackColor = False
        '
        'optFilterAnd4
        '
        Me.optFilterAnd4.BackColor = System.Drawing.Color.Transparent
        Me.optFilterAnd4.Checked = True
        Me.optFilterAnd4.Location = New System.Drawing.Point(16, 14)
        Me.optFilterAnd4.Name = "optFilterAnd4"
        Me.optFilterAnd4.Size = New System.Drawing.Size(48, 21)
        Me.optFilterAnd4.TabIndex = 42
        Me.optFilterAnd4.TabStop = True
        Me.optFilterAnd4.Text = "And"
        Me.optFilterAnd4.UseVisualStyleBackColor = False
        '
        'cmbFilterTo4
        '
        Me.cmbFilterTo4.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance23.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance23.BackColor2 = System.Drawing.Color.White
        Appearance23.BackHatchStyle = CType(27, Infragistics.Win.BackHatchStyle)
        Me.cmbFilterTo4.DisplayLayout.Appearance = Appearance23
        Me.cmbFilterTo4.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbFilterTo4.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance24.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance24.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterTo4.DisplayLayout.GroupByBox.Appearance = Appearance24
        Appearance25.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterTo4.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance25
        Me.cmbFilterTo4.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance26.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance26.BackColor2 = System.Drawing.SystemColors.Control
        Appearance26.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance26.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterTo4.DisplayLayout.GroupByBox.PromptAppearance = Appearance26
        Me.cmbFilterTo4.DisplayLayout.InterBandSpacing = 10
        Me.cmbFilterTo4.DisplayLayout.MaxColScrollRegions = 1
        Me.cmbFilterTo4.DisplayLayout.MaxRowScrollRegions = 1
        Appearance27.BackColor = System.Drawing.SystemColors.Window
        Appearance27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbFilterTo4.DisplayLayout.Override.ActiveCellAppearance = Appearance27
        Me.cmbFilterTo4.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cmbFilterTo4.DisplayLayout.Override.BorderStyleHeader = CType(9, Infragistics.Win.UIElementBorderStyle)
        Me.cmbFilterTo4.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance28.BackColor = System.Drawing.Color.Transparent
        Me.cmbFilterTo4.DisplayLayout.Override.CardAreaAppearance = Appearance28
        Me.cmbFilterTo4.DisplayLayout.Override.CellClickAction = CType(4, Infragistics.Win.UltraWinGrid.CellClickAction)
        Me.cmbFilterTo4.DisplayLayout.Override.CellPadding = 0
        Appearance29.BackColor = System.Drawing.SystemColors.Control
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterTo4.DisplayLayout.Override.GroupByRowAppearance = Appearance29
        Me.cmbFilterTo4.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cmbFilterTo4.DisplayLayout.Override.HeaderStyle = CType(2, Infragistics.Win.HeaderStyle)
        Me.cmbFilterTo4.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmbFilterTo4.DisplayLayout.Override.RowSelectorWidth = 10
        Me.cmbFilterTo4.DisplayLayout.Override.RowSpacingAfter = 3
        Me.cmbFilterTo4.DisplayLayout.Override.RowSpacingBefore = 3
        Appearance30.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmbFilterTo4.DisplayLayout.Override.TemplateAddRowAppearance = Appearance30
        Me.cmbFilterTo4.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.cmbFilterTo4.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbFilterTo4.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cmbFilterTo4.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cmbFilterTo4.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbFilterTo4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFilterTo4.Location = New System.Drawing.Point(448, 14)
        Me.cmbFilterTo4.Name = "cmbFilterTo4"
        Me.cmbFilterTo4.Size = New System.Drawing.Size(168, 22)
        Me.cmbFilterTo4.TabIndex = 46
        Me.cmbFilterTo4.Text = "Select To ..."
        '
        'grpFilter3
        '
        Me.grpFilter3.BackColor = System.Drawing.Color.Transparent
        Me.grpFilter3.Controls.Add(Me.cmbFilterFrom3)
        Me.grpFilter3.Controls.Add(Me.chkFilter3)
        Me.grpFilter3.Controls.Add(Me.optFilterOr3)
        Me.grpFilter3.Controls.Add(Me.optFilterAnd3)
        Me.grpFilter3.Controls.Add(Me.cmbFilterTo3)
        Me.grpFilter3.Location = New System.Drawing.Point(8, 154)
        Me.grpFilter3.Name = "grpFilter3"
        Me.grpFilter3.Size = New System.Drawing.Size(624, 44)
        Me.grpFilter3.TabIndex = 62
        Me.grpFilter3.TabStop = False
        '
        'cmbFilterFrom3
        '
        Me.cmbFilterFrom3.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance31.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance31.BackColor2 = System.Drawing.Color.White
        Appearance31.BackHatchStyle = CType(27, Infragistics.Win.BackHatchStyle)
        Me.cmbFilterFrom3.DisplayLayout.Appearance = Appearance31
        Me.cmbFilterFrom3.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbFilterFrom3.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance32.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance32.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance32.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance32.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterFrom3.DisplayLayout.GroupByBox.Appearance = Appearance32
        Appearance33.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterFrom3.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance33
        Me.cmbFilterFrom3.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance34.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance34.BackColor2 = System.Drawing.SystemColors.Control
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance34.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterFrom3.DisplayLayout.GroupByBox.PromptAppearance = Appearance34
        Me.cmbFilterFrom3.DisplayLayout.InterBandSpacing = 10
        Me.cmbFilterFrom3.DisplayLayout.MaxColScrollRegions = 1
        Me.cmbFilterFrom3.DisplayLayout.MaxRowScrollRegions = 1
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbFilterFrom3.DisplayLayout.Override.ActiveCellAppearance = Appearance35
        Me.cmbFilterFrom3.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cmbFilterFrom3.DisplayLayout.Override.BorderStyleHeader = CType(9, Infragistics.Win.UIElementBorderStyle)
        Me.cmbFilterFrom3.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance36.BackColor = System.Drawing.Color.Transparent
        Me.cmbFilterFrom3.DisplayLayout.Override.CardAreaAppearance = Appearance36
        Me.cmbFilterFrom3.DisplayLayout.Override.CellClickAction = CType(4, Infragistics.Win.UltraWinGrid.CellClickAction)
        Me.cmbFilterFrom3.DisplayLayout.Override.CellPadding = 0
        Appearance37.BackColor = System.Drawing.SystemColors.Control
        Appearance37.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance37.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance37.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance37.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterFrom3.DisplayLayout.Override.GroupByRowAppearance = Appearance37
        Me.cmbFilterFrom3.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cmbFilterFrom3.DisplayLayout.Override.HeaderStyle = CType(2, Infragistics.Win.HeaderStyle)
        Me.cmbFilterFrom3.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmbFilterFrom3.DisplayLayout.Override.RowSelectorWidth = 10
        Me.cmbFilterFrom3.DisplayLayout.Override.RowSpacingAfter = 3
        Me.cmbFilterFrom3.DisplayLayout.Override.RowSpacingBefore = 3
        Appearance38.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmbFilterFrom3.DisplayLayout.Override.TemplateAddRowAppearance = Appearance38
        Me.cmbFilterFrom3.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.cmbFilterFrom3.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbFilterFrom3.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cmbFilterFrom3.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cmbFilterFrom3.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbFilterFrom3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFilterFrom3.Location = New System.Drawing.Point(264, 14)
        Me.cmbFilterFrom3.Name = "cmbFilterFrom3"
        Me.cmbFilterFrom3.Size = New System.Drawing.Size(168, 22)
        Me.cmbFilterFrom3.TabIndex = 40
        Me.cmbFilterFrom3.Text = "Select From ..."
        '
        'chkFilter3
        '
        Me.chkFilter3.BackColor = System.Drawing.Color.Transparent
        Me.chkFilter3.Location = New System.Drawing.Point(120, 14)
        Me.chkFilter3.Name = "chkFilter3"
        Me.chkFilter3.Size = New System.Drawing.Size(136, 21)
        Me.chkFilter3.TabIndex = 39
        Me.chkFilter3.Text = "Employee"
        Me.chkFilter3.UseVisualStyleBackColor = False
        '
        'optFilterOr3
        '
        Me.optFilterOr3.BackColor = System.Drawing.Color.Transparent
        Me.optFilterOr3.Location = New System.Drawing.Point(72, 14)
        Me.optFilterOr3.Name = "optFilterOr3"
        Me.optFilterOr3.Size = New System.Drawing.Size(40, 21)
        Me.optFilterOr3.TabIndex = 38
        Me.optFilterOr3.Text = "Or"
        Me.optFilterOr3.UseVisualStyleBackColor = False
        '
        'optFilterAnd3
        '
        Me.optFilterAnd3.BackColor = System.Drawing.Color.Transparent
        Me.optFilterAnd3.Checked = True
        Me.optFilterAnd3.Location = New System.Drawing.Point(16, 14)
        Me.optFilterAnd3.Name = "optFilterAnd3"
        Me.optFilterAnd3.Size = New System.Drawing.Size(48, 21)
        Me.optFilterAnd3.TabIndex = 37
        Me.optFilterAnd3.TabStop = True
        Me.optFilterAnd3.Text = "And"
        Me.optFilterAnd3.UseVisualStyleBackColor = False
        '
        'cmbFilterTo3
        '
        Me.cmbFilterTo3.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance39.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance39.BackColor2 = System.Drawing.Color.White
        Appearance39.BackHatchStyle = CType(27, Infragistics.Win.BackHatchStyle)
        Me.cmbFilterTo3.DisplayLayout.Appearance = Appearance39
        Me.cmbFilterTo3.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbFilterTo3.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance40.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance40.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance40.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance40.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterTo3.DisplayLayout.GroupByBox.Appearance = Appearance40
        Appearance41.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterTo3.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance41
        Me.cmbFilterTo3.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance42.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance42.BackColor2 = System.Drawing.SystemColors.Control
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance42.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterTo3.DisplayLayout.GroupByBox.PromptAppearance = Appearance42
        Me.cmbFilterTo3.DisplayLayout.InterBandSpacing = 10
        Me.cmbFilterTo3.DisplayLayout.MaxColScrollRegions = 1
        Me.cmbFilterTo3.DisplayLayout.MaxRowScrollRegions = 1
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbFilterTo3.DisplayLayout.Override.ActiveCellAppearance = Appearance43
        Me.cmbFilterTo3.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cmbFilterTo3.DisplayLayout.Override.BorderStyleHeader = CType(9, Infragistics.Win.UIElementBorderStyle)
        Me.cmbFilterTo3.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance44.BackColor = System.Drawing.Color.Transparent
        Me.cmbFilterTo3.DisplayLayout.Override.CardAreaAppearance = Appearance44
        Me.cmbFilterTo3.DisplayLayout.Override.CellClickAction = CType(4, Infragistics.Win.UltraWinGrid.CellClickAction)
        Me.cmbFilterTo3.DisplayLayout.Override.CellPadding = 0
        Appearance45.BackColor = System.Drawing.SystemColors.Control
        Appearance45.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance45.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance45.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance45.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterTo3.DisplayLayout.Override.GroupByRowAppearance = Appearance45
        Me.cmbFilterTo3.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cmbFilterTo3.DisplayLayout.Override.HeaderStyle = CType(2, Infragistics.Win.HeaderStyle)
        Me.cmbFilterTo3.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmbFilterTo3.DisplayLayout.Override.RowSelectorWidth = 10
        Me.cmbFilterTo3.DisplayLayout.Override.RowSpacingAfter = 3
        Me.cmbFilterTo3.DisplayLayout.Override.RowSpacingBefore = 3
        Appearance46.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmbFilterTo3.DisplayLayout.Override.TemplateAddRowAppearance = Appearance46
        Me.cmbFilterTo3.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.cmbFilterTo3.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbFilterTo3.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cmbFilterTo3.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cmbFilterTo3.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbFilterTo3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFilterTo3.Location = New System.Drawing.Point(448, 14)
        Me.cmbFilterTo3.Name = "cmbFilterTo3"
        Me.cmbFilterTo3.Size = New System.Drawing.Size(168, 22)
        Me.cmbFilterTo3.TabIndex = 41
        Me.cmbFilterTo3.Text = "Select To ..."
        '
        'grpFilter2
        '
        Me.grpFilter2.BackColor = System.Drawing.Color.Transparent
        Me.grpFilter2.Controls.Add(Me.cmbFilterFrom2)
        Me.grpFilter2.Controls.Add(Me.chkFilter2)
        Me.grpFilter2.Controls.Add(Me.optFilterOr2)
        Me.grpFilter2.Controls.Add(Me.optFilterAnd2)
        Me.grpFilter2.Controls.Add(Me.cmbFilterTo2)
        Me.grpFilter2.Location = New System.Drawing.Point(8, 108)
        Me.grpFilter2.Name = "grpFilter2"
        Me.grpFilter2.Size = New System.Drawing.Size(624, 44)
        Me.grpFilter2.TabIndex = 61
        Me.grpFilter2.TabStop = False
        '
        'cmbFilterFrom2
        '
        Me.cmbFilterFrom2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance47.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance47.BackColor2 = System.Drawing.Color.White
        Appearance47.BackHatchStyle = CType(27, Infragistics.Win.BackHatchStyle)
        Me.cmbFilterFrom2.DisplayLayout.Appearance = Appearance47
        Me.cmbFilterFrom2.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbFilterFrom2.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance48.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance48.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance48.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance48.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterFrom2.DisplayLayout.GroupByBox.Appearance = Appearance48
        Appearance49.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterFrom2.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance49
        Me.cmbFilterFrom2.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance50.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance50.BackColor2 = System.Drawing.SystemColors.Control
        Appearance50.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance50.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterFrom2.DisplayLayout.GroupByBox.PromptAppearance = Appearance50
        Me.cmbFilterFrom2.DisplayLayout.InterBandSpacing = 10
        Me.cmbFilterFrom2.DisplayLayout.MaxColScrollRegions = 1
        Me.cmbFilterFrom2.DisplayLayout.MaxRowScrollRegions = 1
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbFilterFrom2.DisplayLayout.Override.ActiveCellAppearance = Appearance51
        Me.cmbFilterFrom2.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cmbFilterFrom2.DisplayLayout.Override.BorderStyleHeader = CType(9, Infragistics.Win.UIElementBorderStyle)
        Me.cmbFilterFrom2.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance52.BackColor = System.Drawing.Color.Transparent
        Me.cmbFilterFrom2.DisplayLayout.Override.CardAreaAppearance = Appearance52
        Me.cmbFilterFrom2.DisplayLayout.Override.CellClickAction = CType(4, Infragistics.Win.UltraWinGrid.CellClickAction)
        Me.cmbFilterFrom2.DisplayLayout.Override.CellPadding = 0
        Appearance53.BackColor = System.Drawing.SystemColors.Control
        Appearance53.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance53.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance53.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance53.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterFrom2.DisplayLayout.Override.GroupByRowAppearance = Appearance53
        Me.cmbFilterFrom2.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cmbFilterFrom2.DisplayLayout.Override.HeaderStyle = CType(2, Infragistics.Win.HeaderStyle)
        Me.cmbFilterFrom2.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmbFilterFrom2.DisplayLayout.Override.RowSelectorWidth = 10
        Me.cmbFilterFrom2.DisplayLayout.Override.RowSpacingAfter = 3
        Me.cmbFilterFrom2.DisplayLayout.Override.RowSpacingBefore = 3
        Appearance54.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmbFilterFrom2.DisplayLayout.Override.TemplateAddRowAppearance = Appearance54
        Me.cmbFilterFrom2.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.cmbFilterFrom2.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbFilterFrom2.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cmbFilterFrom2.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cmbFilterFrom2.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbFilterFrom2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFilterFrom2.Location = New System.Drawing.Point(264, 14)
        Me.cmbFilterFrom2.Name = "cmbFilterFrom2"
        Me.cmbFilterFrom2.Size = New System.Drawing.Size(168, 22)
        Me.cmbFilterFrom2.TabIndex = 35
        Me.cmbFilterFrom2.Text = "Select From ..."
        '
        'chkFilter2
        '
        Me.chkFilter2.BackColor = System.Drawing.Color.Transparent
        Me.chkFilter2.Location = New System.Drawing.Point(120, 14)
        Me.chkFilter2.Name = "chkFilter2"
        Me.chkFilter2.Size = New System.Drawing.Size(136, 21)
        Me.chkFilter2.TabIndex = 34
        Me.chkFilter2.Text = "Project"
        Me.chkFilter2.UseVisualStyleBackColor = False
        '
        'optFilterOr2
        '
        Me.optFilterOr2.BackColor = System.Drawing.Color.Transparent
        Me.optFilterOr2.Location = New System.Drawing.Point(72, 14)
        Me.optFilterOr2.Name = "optFilterOr2"
        Me.optFilterOr2.Size = New System.Drawing.Size(40, 21)
        Me.optFilterOr2.TabIndex = 33
        Me.optFilterOr2.Text = "Or"
        Me.optFilterOr2.UseVisualStyleBackColor = False
        '
        'optFilterAnd2
        '
        Me.optFilterAnd2.BackColor = System.Drawing.Color.Transparent
        Me.optFilterAnd2.Checked = True
        Me.optFilterAnd2.Location = New System.Drawing.Point(16, 14)
        Me.optFilterAnd2.Name = "optFilterAnd2"
        Me.optFilterAnd2.Size = New System.Drawing.Size(48, 21)
        Me.optFilterAnd2.TabIndex = 32
        Me.optFilterAnd2.TabStop = True
        Me.optFilterAnd2.Text = "And"
        Me.optFilterAnd2.UseVisualStyleBackColor = False
        '
        'cmbFilterTo2
        '
        Me.cmbFilterTo2.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance55.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance55.BackColor2 = System.Drawing.Color.White
        Appearance55.BackHatchStyle = CType(27, Infragistics.Win.BackHatchStyle)
        Me.cmbFilterTo2.DisplayLayout.Appearance = Appearance55
        Me.cmbFilterTo2.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbFilterTo2.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance56.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance56.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance56.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance56.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterTo2.DisplayLayout.GroupByBox.Appearance = Appearance56
        Appearance57.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterTo2.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance57
        Me.cmbFilterTo2.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance58.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance58.BackColor2 = System.Drawing.SystemColors.Control
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance58.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterTo2.DisplayLayout.GroupByBox.PromptAppearance = Appearance58
        Me.cmbFilterTo2.DisplayLayout.InterBandSpacing = 10
        Me.cmbFilterTo2.DisplayLayout.MaxColScrollRegions = 1
        Me.cmbFilterTo2.DisplayLayout.MaxRowScrollRegions = 1
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbFilterTo2.DisplayLayout.Override.ActiveCellAppearance = Appearance59
        Me.cmbFilterTo2.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cmbFilterTo2.DisplayLayout.Override.BorderStyleHeader = CType(9, Infragistics.Win.UIElementBorderStyle)
        Me.cmbFilterTo2.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance60.BackColor = System.Drawing.Color.Transparent
        Me.cmbFilterTo2.DisplayLayout.Override.CardAreaAppearance = Appearance60
        Me.cmbFilterTo2.DisplayLayout.Override.CellClickAction = CType(4, Infragistics.Win.UltraWinGrid.CellClickAction)
        Me.cmbFilterTo2.DisplayLayout.Override.CellPadding = 0
        Appearance61.BackColor = System.Drawing.SystemColors.Control
        Appearance61.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance61.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance61.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance61.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterTo2.DisplayLayout.Override.GroupByRowAppearance = Appearance61
        Me.cmbFilterTo2.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cmbFilterTo2.DisplayLayout.Override.HeaderStyle = CType(2, Infragistics.Win.HeaderStyle)
        Me.cmbFilterTo2.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmbFilterTo2.DisplayLayout.Override.RowSelectorWidth = 10
        Me.cmbFilterTo2.DisplayLayout.Override.RowSpacingAfter = 3
        Me.cmbFilterTo2.DisplayLayout.Override.RowSpacingBefore = 3
        Appearance62.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmbFilterTo2.DisplayLayout.Override.TemplateAddRowAppearance = Appearance62
        Me.cmbFilterTo2.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.cmbFilterTo2.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbFilterTo2.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cmbFilterTo2.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cmbFilterTo2.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbFilterTo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFilterTo2.Location = New System.Drawing.Point(448, 14)
        Me.cmbFilterTo2.Name = "cmbFilterTo2"
        Me.cmbFilterTo2.Size = New System.Drawing.Size(168, 22)
        Me.cmbFilterTo2.TabIndex = 36
        Me.cmbFilterTo2.Text = "Select To ..."
        '
        'grpFilter1
        '
        Me.grpFilter1.BackColor = System.Drawing.Color.Transparent
        Me.grpFilter1.Controls.Add(Me.cmbFilterFrom1)
        Me.grpFilter1.Controls.Add(Me.chkFilter1)
        Me.grpFilter1.Controls.Add(Me.optFilterOr1)
        Me.grpFilter1.Controls.Add(Me.optFilterAnd1)
        Me.grpFilter1.Controls.Add(Me.cmbFilterTo1)
        Me.grpFilter1.Location = New System.Drawing.Point(8, 62)
        Me.grpFilter1.Name = "grpFilter1"
        Me.grpFilter1.Size = New System.Drawing.Size(624, 44)
        Me.grpFilter1.TabIndex = 60
        Me.grpFilter1.TabStop = False
        '
        'cmbFilterFrom1
        '
        Me.cmbFilterFrom1.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance63.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance63.BackColor2 = System.Drawing.Color.White
        Appearance63.BackHatchStyle = CType(27, Infragistics.Win.BackHatchStyle)
        Me.cmbFilterFrom1.DisplayLayout.Appearance = Appearance63
        Me.cmbFilterFrom1.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbFilterFrom1.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance64.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance64.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance64.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance64.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterFrom1.DisplayLayout.GroupByBox.Appearance = Appearance64
        Appearance65.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterFrom1.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance65
        Me.cmbFilterFrom1.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance66.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance66.BackColor2 = System.Drawing.SystemColors.Control
        Appearance66.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance66.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterFrom1.DisplayLayout.GroupByBox.PromptAppearance = Appearance66
        Me.cmbFilterFrom1.DisplayLayout.InterBandSpacing = 10
        Me.cmbFilterFrom1.DisplayLayout.MaxColScrollRegions = 1
        Me.cmbFilterFrom1.DisplayLayout.MaxRowScrollRegions = 1
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Appearance67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbFilterFrom1.DisplayLayout.Override.ActiveCellAppearance = Appearance67
        Me.cmbFilterFrom1.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cmbFilterFrom1.DisplayLayout.Override.BorderStyleHeader = CType(9, Infragistics.Win.UIElementBorderStyle)
        Me.cmbFilterFrom1.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance68.BackColor = System.Drawing.Color.Transparent
        Me.cmbFilterFrom1.DisplayLayout.Override.CardAreaAppearance = Appearance68
        Me.cmbFilterFrom1.DisplayLayout.Override.CellClickAction = CType(4, Infragistics.Win.UltraWinGrid.CellClickAction)
        Me.cmbFilterFrom1.DisplayLayout.Override.CellPadding = 0
        Appearance69.BackColor = System.Drawing.SystemColors.Control
        Appearance69.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance69.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance69.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance69.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterFrom1.DisplayLayout.Override.GroupByRowAppearance = Appearance69
        Me.cmbFilterFrom1.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cmbFilterFrom1.DisplayLayout.Override.HeaderStyle = CType(2, Infragistics.Win.HeaderStyle)
        Me.cmbFilterFrom1.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmbFilterFrom1.DisplayLayout.Override.RowSelectorWidth = 10
        Me.cmbFilterFrom1.DisplayLayout.Override.RowSpacingAfter = 3
        Me.cmbFilterFrom1.DisplayLayout.Override.RowSpacingBefore = 3
        Appearance70.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmbFilterFrom1.DisplayLayout.Override.TemplateAddRowAppearance = Appearance70
        Me.cmbFilterFrom1.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.cmbFilterFrom1.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbFilterFrom1.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cmbFilterFrom1.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cmbFilterFrom1.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbFilterFrom1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFilterFrom1.Location = New System.Drawing.Point(264, 14)
        Me.cmbFilterFrom1.Name = "cmbFilterFrom1"
        Me.cmbFilterFrom1.Size = New System.Drawing.Size(168, 22)
        Me.cmbFilterFrom1.TabIndex = 30
        Me.cmbFilterFrom1.Text = "Select From ..."
        '
        'chkFilter1
        '
        Me.chkFilter1.BackColor = System.Drawing.Color.Transparent
        Me.chkFilter1.Location = New System.Drawing.Point(120, 14)
        Me.chkFilter1.Name = "chkFilter1"
        Me.chkFilter1.Size = New System.Drawing.Size(136, 21)
        Me.chkFilter1.TabIndex = 29
        Me.chkFilter1.Text = "Client"
        Me.chkFilter1.UseVisualStyleBackColor = False
        '
        'optFilterOr1
        '
        Me.optFilterOr1.BackColor = System.Drawing.Color.Transparent
        Me.optFilterOr1.Location = New System.Drawing.Point(72, 14)
        Me.optFilterOr1.Name = "optFilterOr1"
        Me.optFilterOr1.Size = New System.Drawing.Size(40, 21)
        Me.optFilterOr1.TabIndex = 28
        Me.optFilterOr1.Text = "Or"
        Me.optFilterOr1.UseVisualStyleBackColor = False
        '
        'optFilterAnd1
        '
        Me.optFilterAnd1.BackColor = System.Drawing.Color.Transparent
        Me.optFilterAnd1.Checked = True
        Me.optFilterAnd1.Location = New System.Drawing.Point(16, 14)
        Me.optFilterAnd1.Name = "optFilterAnd1"
        Me.optFilterAnd1.Size = New System.Drawing.Size(48, 21)
        Me.optFilterAnd1.TabIndex = 27
        Me.optFilterAnd1.TabStop = True
        Me.optFilterAnd1.Text = "And"
        Me.optFilterAnd1.UseVisualStyleBackColor = False
        '
        'cmbFilterTo1
        '
        Me.cmbFilterTo1.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Appearance71.BackColor = System.Drawing.Color.WhiteSmoke
        Appearance71.BackColor2 = System.Drawing.Color.White
        Appearance71.BackHatchStyle = CType(27, Infragistics.Win.BackHatchStyle)
        Me.cmbFilterTo1.DisplayLayout.Appearance = Appearance71
        Me.cmbFilterTo1.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cmbFilterTo1.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance72.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance72.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance72.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance72.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterTo1.DisplayLayout.GroupByBox.Appearance = Appearance72
        Appearance73.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterTo1.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance73
        Me.cmbFilterTo1.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance74.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance74.BackColor2 = System.Drawing.SystemColors.Control
        Appearance74.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance74.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cmbFilterTo1.DisplayLayout.GroupByBox.PromptAppearance = Appearance74
        Me.cmbFilterTo1.DisplayLayout.InterBandSpacing = 10
        Me.cmbFilterTo1.DisplayLayout.MaxColScrollRegions = 1
        Me.cmbFilterTo1.DisplayLayout.MaxRowScrollRegions = 1
        Appearance75.BackColor = System.Drawing.SystemColors.Window
        Appearance75.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbFilterTo1.DisplayLayout.Override.ActiveCellAppearance = Appearance75
        Me.cmbFilterTo1.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cmbFilterTo1.DisplayLayout.Override.BorderStyleHeader = CType(9, Infragistics.Win.UIElementBorderStyle)
        Me.cmbFilterTo1.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance76.BackColor = System.Drawing.Color.Transparent
        Me.cmbFilterTo1.DisplayLayout.Override.CardAreaAppearance = Appearance76
        Me.cmbFilterTo1.DisplayLayout.Override.CellClickAction = CType(4, Infragistics.Win.UltraWinGrid.CellClickAction)
        Me.cmbFilterTo1.DisplayLayout.Override.CellPadding = 0
        Appearance77.BackColor = System.Drawing.SystemColors.Control
        Appearance77.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance77.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance77.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance77.BorderColor = System.Drawing.SystemColors.Window
        Me.cmbFilterTo1.DisplayLayout.Override.GroupByRowAppearance = Appearance77
        Me.cmbFilterTo1.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cmbFilterTo1.DisplayLayout.Override.HeaderStyle = CType(2, Infragistics.Win.HeaderStyle)
        Me.cmbFilterTo1.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.cmbFilterTo1.DisplayLayout.Override.RowSelectorWidth = 10
        Me.cmbFilterTo1.DisplayLayout.Override.RowSpacingAfter = 3
        Me.cmbFilterTo1.DisplayLayout.Override.RowSpacingBefore = 3
        Appearance78.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cmbFilterTo1.DisplayLayout.Override.TemplateAddRowAppearance = Appearance78
        Me.cmbFilterTo1.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.cmbFilterTo1.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cmbFilterTo1.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cmbFilterTo1.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cmbFilterTo1.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbFilterTo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbFilterTo1.Location = New System.Drawing.Point(448, 14)
        Me.cmbFilterTo1.Name = "cmbFilterTo1"
        Me.cmbFilterTo1.Size = New System.Drawing.Size(168, 22)
        Me.cmbFilterTo1.TabIndex = 31
        Me.cmbFilterTo1.Text = "Select To ..."
        '
        'grpFilterDate
        '
        Me.grpFilterDate.BackColor = System.Drawing.Color.Transparent
        Me.grpFilterDate.Controls.Add(Me.cmbDateTo)
        Me.grpFilterDate.Controls.Add(Me.cmbDateFrom)
        Me.grpFilterDate.Controls.Add(Me.optDateAnd)
        Me.grpFilterDate.Controls.Add(Me.chkDateOn)
        Me.grpFilterDate.Controls.Add(Me.optDateOr)
        Me.grpFilterDate.Location = New System.Drawing.Point(8, 16)
        Me.grpFilterDate.Name = "grpFilterDate"
        Me.grpFilterDate.Size = New System.Drawing.Size(624, 44)
        Me.grpFilterDate.TabIndex = 59
        Me.grpFilterDate.TabStop = False
        '
        'cmbDateTo
        '
        Me.cmbDateTo.DateTime = New Date(2009, 3, 12, 0, 0, 0, 0)
        Me.cmbDateTo.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbDateTo.FormatString = ""
        Me.cmbDateTo.Location = New System.Drawing.Point(448, 14)
        Me.cmbDateTo.Name = "cmbDateTo"
        Me.cmbDateTo.Size = New System.Drawing.Size(168, 21)
        Me.cmbDateTo.TabIndex = 26
        Me.cmbDateTo.Value = New Date(2009, 3, 12, 0, 0, 0, 0)
        '
        'cmbDateFrom
        '
        Me.cmbDateFrom.DateTime = New Date(2009, 3, 12, 0, 0, 0, 0)
        Me.cmbDateFrom.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbDateFrom.FormatString = ""
        Me.cmbDateFrom.Location = New System.Drawing.Point(264, 14)
        Me.cmbDateFrom.Name = "cmbDateFrom"
        Me.cmbDateFrom.Size = New System.Drawing.Size(168, 21)
        Me.cmbDateFrom.TabIndex = 25
        Me.cmbDateFrom.Value = New Date(2009, 3, 12, 0, 0, 0, 0)
        '
        'optDateAnd
        '
        Me.optDateAnd.BackColor = System.Drawing.Color.Transparent
        Me.optDateAnd.Checked = True
        Me.optDateAnd.Location = New System.Drawing.Point(16, 14)
        Me.optDateAnd.Name = "optDateAnd"
        Me.optDateAnd.Size = New System.Drawing.Size(48, 21)
        Me.optDateAnd.TabIndex = 22
        Me.optDateAnd.TabStop = True
        Me.optDateAnd.Text = "And"
        Me.optDateAnd.UseVisualStyleBackColor = False
        '
        'chkDateOn
        '
        Me.chkDateOn.BackColor = System.Drawing.Color.Transparent
        Me.chkDateOn.Location = New System.Drawing.Point(120, 14)
        Me.chkDateOn.Name = "chkDateOn"
        Me.chkDateOn.Size = New System.Drawing.Size(136, 21)
        Me.chkDateOn.TabIndex = 24
        Me.chkDateOn.Text = "Date"
        Me.chkDateOn.UseVisualStyleBackColor = False
        '
        'optDateOr
        '
        Me.optDateOr.BackColor = System.Drawing.Color.Transparent
        Me.optDateOr.Location = New System.Drawing.Point(72, 14)
        Me.optDateOr.Name = "optDateOr"
        Me.optDateOr.Size = New System.Drawing.Size(40, 21)
        Me.optDateOr.TabIndex = 23
        Me.optDateOr.Text = "Or"
        Me.optDateOr.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(454, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(178, 16)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "To : "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(272, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 16)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "From : "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UTabPageSendSettings
        '
        Me.UTabPageSendSettings.Controls.Add(Me.Label8)
        Me.UTabPageSendSettings.Controls.Add(Me.Label7)
        Me.UTabPageSendSettings.Controls.Add(Me.chkAlertScreen)
        Me.UTabPageSendSettings.Controls.Add(Me.Label5)
        Me.UTabPageSendSettings.Controls.Add(Me.Label4)
        Me.UTabPageSendSettings.Controls.Add(Me.txtMessage)
        Me.UTabPageSendSettings.Controls.Add(Me.txtSubject)
        Me.UTabPageSendSettings.Controls.Add(Me.txtOtherEmails)
        Me.UTabPageSendSettings.Controls.Add(Me.chkOtherEmails)
        Me.UTabPageSendSettings.Controls.Add(Me.chkAlertEmail)
        Me.UTabPageSendSettings.Controls.Add(Me.cmbVG)
        Me.UTabPageSendSettings.Controls.Add(Me.chkVG)
        Me.UTabPageSendSettings.Controls.Add(Me.cmbEG)
        Me.UTabPageSendSettings.Controls.Add(Me.chkEG)
        Me.UTabPageSendSettings.Controls.Add(Me.cmbCG)
        Me.UTabPageSendSettings.Controls.Add(Me.chkCG)
        Me.UTabPageSendSettings.Location = New System.Drawing.Point(-10000, -10000)
        Me.UTabPageSendSettings.Name = "UTabPageSendSettings"
        Me.UTabPageSendSettings.Size = New System.Drawing.Size(636, 250)
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(8, 71)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 16)
        Me.Label8.TabIndex = 51
        Me.Label8.Text = "Send To :"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label7.Location = New System.Drawing.Point(50, 228)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(256, 16)
        Me.Label7.TabIndex = 50
        Me.Label7.Text = "Use comma to separate multiple email addresses"
        '
        'chkAlertScreen
        '
        Me.chkAlertScreen.BackColor = System.Drawing.Color.Transparent
        Me.chkAlertScreen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlertScreen.Location = New System.Drawing.Point(11, 16)
        Me.chkAlertScreen.Name = "chkAlertScreen"
        Me.chkAlertScreen.Size = New System.Drawing.Size(174, 16)
        Me.chkAlertScreen.TabIndex = 10
        Me.chkAlertScreen.Text = "Show Alert On Screen"
        Me.chkAlertScreen.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label5.Location = New System.Drawing.Point(306, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 16)
        Me.Label5.TabIndex = 48
        Me.Label5.Text = "Message : "
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label4.Location = New System.Drawing.Point(304, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 16)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "Subject : "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMessage
        '
        Me.txtMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessage.Location = New System.Drawing.Point(310, 94)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(319, 150)
        Me.txtMessage.TabIndex = 21
        Me.txtMessage.Text = "Type in the email body..."
        '
        'txtSubject
        '
        Me.txtSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubject.Location = New System.Drawing.Point(310, 56)
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(317, 20)
        Me.txtSubject.TabIndex = 20
        Me.txtSubject.Text = "Type in the email subject / title..."
        '
        'txtOtherEmails
        '
        Me.txtOtherEmails.Location = New System.Drawing.Point(38, 204)
        Me.txtOtherEmails.Name = "txtOtherEmails"
        Me.txtOtherEmails.Size = New System.Drawing.Size(261, 20)
        Me.txtOtherEmails.TabIndex = 19
        Me.txtOtherEmails.Text = "Type in other email address ..."
        '
        'chkOtherEmails
        '
        Me.chkOtherEmails.BackColor = System.Drawing.Color.Transparent
        Me.chkOtherEmails.Location = New System.Drawing.Point(11, 182)
        Me.chkOtherEmails.Name = "chkOtherEmails"
        Me.chkOtherEmails.Size = New System.Drawing.Size(128, 16)
        Me.chkOtherEmails.TabIndex = 18
        Me.chkOtherEmails.Text = "Others"
        Me.chkOtherEmails.UseVisualStyleBackColor = False
        '
        'chkAlertEmail
        '
        Me.chkAlertEmail.BackColor = System.Drawing.Color.Transparent
        Me.chkAlertEmail.Enabled = False
        Me.chkAlertEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlertEmail.Location = New System.Drawing.Point(11, 42)
        Me.chkAlertEmail.Name = "chkAlertEmail"
        Me.chkAlertEmail.Size = New System.Drawing.Size(224, 16)
        Me.chkAlertEmail.TabIndex = 11
        Me.chkAlertEmail.Text = "Send Alert via email to"
        Me.chkAlertEmail.UseVisualStyleBackColor = False
        '
        'cmbVG
        '
        Me.cmbVG.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbVG.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbVG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbVG.Location = New System.Drawing.Point(163, 150)
        Me.cmbVG.Name = "cmbVG"
        Me.cmbVG.Size = New System.Drawing.Size(136, 22)
        Me.cmbVG.TabIndex = 17
        Me.cmbVG.Text = "Select From ..."
        '
        'chkVG
        '
        Me.chkVG.AutoSize = True
        Me.chkVG.BackColor = System.Drawing.Color.Transparent
        Me.chkVG.Location = New System.Drawing.Point(11, 153)
        Me.chkVG.Name = "chkVG"
        Me.chkVG.Size = New System.Drawing.Size(92, 17)
        Me.chkVG.TabIndex = 16
        Me.chkVG.Text = "Vendor Group"
        Me.chkVG.UseVisualStyleBackColor = False
        '
        'cmbEG
        '
        Me.cmbEG.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbEG.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbEG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEG.Location = New System.Drawing.Point(163, 120)
        Me.cmbEG.Name = "cmbEG"
        Me.cmbEG.Size = New System.Drawing.Size(136, 22)
        Me.cmbEG.TabIndex = 15
        Me.cmbEG.Text = "Select From ..."
        '
        'chkEG
        '
        Me.chkEG.AutoSize = True
        Me.chkEG.BackColor = System.Drawing.Color.Transparent
        Me.chkEG.Location = New System.Drawing.Point(11, 123)
        Me.chkEG.Name = "chkEG"
        Me.chkEG.Size = New System.Drawing.Size(104, 17)
        Me.chkEG.TabIndex = 14
        Me.chkEG.Text = "Employee Group"
        Me.chkEG.UseVisualStyleBackColor = False
        '
        'cmbCG
        '
        Me.cmbCG.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbCG.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbCG.DisplayStyle = CType(4, Infragistics.Win.EmbeddableElementDisplayStyle)
        Me.cmbCG.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCG.Location = New System.Drawing.Point(163, 90)
        Me.cmbCG.Name = "cmbCG"
        Me.cmbCG.Size = New System.Drawing.Size(136, 22)
        Me.cmbCG.TabIndex = 13
        Me.cmbCG.Text = "Select From ..."
        '
        'chkCG
        '
        Me.chkCG.AutoSize = True
        Me.chkCG.BackColor = System.Drawing.Color.Transparent
        Me.chkCG.Location = New System.Drawing.Point(11, 93)
        Me.chkCG.Name = "chkCG"
        Me.chkCG.Size = New System.Drawing.Size(84, 17)
        Me.chkCG.TabIndex = 12
        Me.chkCG.Text = "Client Group"
        Me.chkCG.UseVisualStyleBackColor = False
        '
        'gdViewAlerts
        '
        Me.gdViewAlerts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UTBManagerAgentAlert.SetContextMenuUltra(Me.gdViewAlerts, "popUpAlert")
        Me.gdViewAlerts.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.gdViewAlerts.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.gdViewAlerts.Location = New System.Drawing.Point(2, 288)
        Me.gdViewAlerts.Name = "gdViewAlerts"
        Me.gdViewAlerts.Size = New System.Drawing.Size(640, 167)
        Me.gdViewAlerts.TabIndex = 0
        '
        'frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel
        '
        Me.frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel.Controls.Add(Me.UTabMain)
        Me.frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel.Controls.Add(Me.gdViewAlerts)
        Me.frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 56)
        Me.frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel.Name = "frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel"
        Me.frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(642, 470)
        Me.frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel.TabIndex = 0
        '
        'UTabMain
        '
        Me.UTabMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UTabMain.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UTabMain.Controls.Add(Me.UTabPageAlertDetail)
        Me.UTabMain.Controls.Add(Me.UTabPageSendSettings)
        Me.UTabMain.Controls.Add(Me.UTabPageFilters)
        Me.UTabMain.Location = New System.Drawing.Point(2, 14)
        Me.UTabMain.Name = "UTabMain"
        Me.UTabMain.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UTabMain.Size = New System.Drawing.Size(640, 273)
        Me.UTabMain.TabIndex = 7
        Me.UTabMain.TabLayoutStyle = CType(2, Infragistics.Win.UltraWinTabs.TabLayoutStyle)
        UltraTab1.Key = "SetanAlert"
        UltraTab1.TabPage = Me.UTabPageAlertDetail
        UltraTab1.Text = "Set an Alert"
        UltraTab2.Key = "RefineanAlert"
        UltraTab2.TabPage = Me.UTabPageFilters
        UltraTab2.Text = "Refine an Alert"
        UltraTab3.Key = "SendanAlert"
        UltraTab3.TabPage = Me.UTabPageSendSettings
        UltraTab3.Text = "Send an Alert"
        Me.UTabMain.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        Me.UTabMain.ViewStyle = CType(2, Infragistics.Win.UltraWinTabControl.ViewStyle)
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(636, 250)
        '
        'OleDbDataAdapter1
        '
        Me.OleDbDataAdapter1.DeleteCommand = Me.OleDbDeleteCommand1
        Me.OleDbDataAdapter1.InsertCommand = Me.OleDbInsertCommand1
        Me.OleDbDataAdapter1.SelectCommand = Me.OleDbSelectCommand1
        Me.OleDbDataAdapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "AlertDetails", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("Active", "Active"), New System.Data.Common.DataColumnMapping("AlertDetailsID", "AlertDetailsID"), New System.Data.Common.DataColumnMapping("AlertID", "AlertID"), New System.Data.Common.DataColumnMapping("AlertName", "AlertName"), New System.Data.Common.DataColumnMapping("CGID", "CGID"), New System.Data.Common.DataColumnMapping("CompFieldOperator", "CompFieldOperator"), New System.Data.Common.DataColumnMapping("CompValue", "CompValue"), New System.Data.Common.DataColumnMapping("DateAnd", "DateAnd"), New System.Data.Common.DataColumnMapping("DateFrom", "DateFrom"), New System.Data.Common.DataColumnMapping("DateOn", "DateOn"), New System.Data.Common.DataColumnMapping("DateTo", "DateTo"), New System.Data.Common.DataColumnMapping("EGID", "EGID"), New System.Data.Common.DataColumnMapping("EmailAddresses", "EmailAddresses"), New System.Data.Common.DataColumnMapping("EmailMessageBody", "EmailMessageBody"), New System.Data.Common.DataColumnMapping("EmailSubject", "EmailSubject"), New System.Data.Common.DataColumnMapping("Filter1a", "Filter1a"), New System.Data.Common.DataColumnMapping("Filter1b", "Filter1b"), New System.Data.Common.DataColumnMapping("Filter2a", "Filter2a"), New System.Data.Common.DataColumnMapping("Filter2b", "Filter2b"), New System.Data.Common.DataColumnMapping("Filter3a", "Filter3a"), New System.Data.Common.DataColumnMapping("Filter3b", "Filter3b"), New System.Data.Common.DataColumnMapping("Filter4a", "Filter4a"), New System.Data.Common.DataColumnMapping("Filter4b", "Filter4b"), New System.Data.Common.DataColumnMapping("FilterAnd1", "FilterAnd1"), New System.Data.Common.DataColumnMapping("FilterAnd2", "FilterAnd2"), New System.Data.Common.DataColumnMapping("FilterAnd3", "FilterAnd3"), New System.Data.Common.DataColumnMapping("FilterAnd4", "FilterAnd4"), New System.Data.Common.DataColumnMapping("FilterOn1", "FilterOn1"), New System.Data.Common.DataColumnMapping("FilterOn2", "FilterOn2"), New System.Data.Common.DataColumnMapping("FilterOn3", "FilterOn3"), New System.Data.Common.DataColumnMapping("FilterOn4", "FilterOn4"), New System.Data.Common.DataColumnMapping("HasCGAlert", "HasCGAlert"), New System.Data.Common.DataColumnMapping("HasEGAlert", "HasEGAlert"), New System.Data.Common.DataColumnMapping("HasEmailAddressAlert", "HasEmailAddressAlert"), New System.Data.Common.DataColumnMapping("HasOnScreenAlert", "HasOnScreenAlert"), New System.Data.Common.DataColumnMapping("HasOtherEmailAlert", "HasOtherEmailAlert"), New System.Data.Common.DataColumnMapping("HasVGAlert", "HasVGAlert"), New System.Data.Common.DataColumnMapping("IgnoreLastScanDate", "IgnoreLastScanDate"), New System.Data.Common.DataColumnMapping("LastAlertSentOn", "LastAlertSentOn"), New System.Data.Common.DataColumnMapping("LastModified", "LastModified"), New System.Data.Common.DataColumnMapping("MaxMessages", "MaxMessages"), New System.Data.Common.DataColumnMapping("OtherEmailAddresses", "OtherEmailAddresses"), New System.Data.Common.DataColumnMapping("SendCount", "SendCount"), New System.Data.Common.DataColumnMapping("VGID", "VGID")})})
        Me.OleDbDataAdapter1.UpdateCommand = Me.OleDbUpdateCommand1
        '
        'OleDbDeleteCommand1
        '
        Me.OleDbDeleteCommand1.CommandText = "DELETE FROM AlertDetails" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "WHERE     (AlertDetailsID = ?)"
        Me.OleDbDeleteCommand1.Connection = Me.OleDbConnection1
        Me.OleDbDeleteCommand1.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("AlertDetailsID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AlertDetailsID", System.Data.DataRowVersion.Original, Nothing)})
        '
        'OleDbConnection1
        '
        Me.OleDbConnection1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""C:\Documents and Settings\DevUser1\M" & _
            "y Documents\Agent2009_(031009)\Agent2009\bin\AlertDB.mdb"""
        '
        'OleDbInsertCommand1
        '
        Me.OleDbInsertCommand1.CommandText = resources.GetString("OleDbInsertCommand1.CommandText")
        Me.OleDbInsertCommand1.Connection = Me.OleDbConnection1
        Me.OleDbInsertCommand1.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("Active", System.Data.OleDb.OleDbType.SmallInt, 0, "Active"), New System.Data.OleDb.OleDbParameter("AlertID", System.Data.OleDb.OleDbType.SmallInt, 0, "AlertID"), New System.Data.OleDb.OleDbParameter("AlertName", System.Data.OleDb.OleDbType.WChar, 150, "AlertName"), New System.Data.OleDb.OleDbParameter("CGID", System.Data.OleDb.OleDbType.WChar, 15, "CGID"), New System.Data.OleDb.OleDbParameter("CompFieldOperator", System.Data.OleDb.OleDbType.WChar, 50, "CompFieldOperator"), New System.Data.OleDb.OleDbParameter("CompValue", System.Data.OleDb.OleDbType.WChar, 50, "CompValue"), New System.Data.OleDb.OleDbParameter("DateAnd", System.Data.OleDb.OleDbType.SmallInt, 0, "DateAnd"), New System.Data.OleDb.OleDbParameter("DateFrom", System.Data.OleDb.OleDbType.[Date], 0, "DateFrom"), New System.Data.OleDb.OleDbParameter("DateOn", System.Data.OleDb.OleDbType.SmallInt, 0, "DateOn"), New System.Data.OleDb.OleDbParameter("DateTo", System.Data.OleDb.OleDbType.[Date], 0, "DateTo"), New System.Data.OleDb.OleDbParameter("EGID", System.Data.OleDb.OleDbType.WChar, 15, "EGID"), New System.Data.OleDb.OleDbParameter("EmailAddresses", System.Data.OleDb.OleDbType.WChar, 50, "EmailAddresses"), New System.Data.OleDb.OleDbParameter("EmailMessageBody", System.Data.OleDb.OleDbType.WChar, 1024, "EmailMessageBody"), New System.Data.OleDb.OleDbParameter("EmailSubject", System.Data.OleDb.OleDbType.WChar, 255, "EmailSubject"), New System.Data.OleDb.OleDbParameter("Filter1a", System.Data.OleDb.OleDbType.WChar, 95, "Filter1a"), New System.Data.OleDb.OleDbParameter("Filter1b", System.Data.OleDb.OleDbType.WChar, 95, "Filter1b"), New System.Data.OleDb.OleDbParameter("Filter2a", System.Data.OleDb.OleDbType.WChar, 95, "Filter2a"), New System.Data.OleDb.OleDbParameter("Filter2b", System.Data.OleDb.OleDbType.WChar, 95, "Filter2b"), New System.Data.OleDb.OleDbParameter("Filter3a", System.Data.OleDb.OleDbType.WChar, 95, "Filter3a"), New System.Data.OleDb.OleDbParameter("Filter3b", System.Data.OleDb.OleDbType.WChar, 95, "Filter3b"), New System.Data.OleDb.OleDbParameter("Filter4a", System.Data.OleDb.OleDbType.WChar, 95, "Filter4a"), New System.Data.OleDb.OleDbParameter("Filter4b", System.Data.OleDb.OleDbType.WChar, 95, "Filter4b"), New System.Data.OleDb.OleDbParameter("FilterAnd1", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterAnd1"), New System.Data.OleDb.OleDbParameter("FilterAnd2", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterAnd2"), New System.Data.OleDb.OleDbParameter("FilterAnd3", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterAnd3"), New System.Data.OleDb.OleDbParameter("FilterAnd4", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterAnd4"), New System.Data.OleDb.OleDbParameter("FilterOn1", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterOn1"), New System.Data.OleDb.OleDbParameter("FilterOn2", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterOn2"), New System.Data.OleDb.OleDbParameter("FilterOn3", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterOn3"), New System.Data.OleDb.OleDbParameter("FilterOn4", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterOn4"), New System.Data.OleDb.OleDbParameter("HasCGAlert", System.Data.OleDb.OleDbType.SmallInt, 0, "HasCGAlert"), New System.Data.OleDb.OleDbParameter("HasEGAlert", System.Data.OleDb.OleDbType.SmallInt, 0, "HasEGAlert"), New System.Data.OleDb.OleDbParameter("HasEmailAddressAlert", System.Data.OleDb.OleDbType.SmallInt, 0, "HasEmailAddressAlert"), New System.Data.OleDb.OleDbParameter("HasOnScreenAlert", System.Data.OleDb.OleDbType.SmallInt, 0, "HasOnScreenAlert"), New System.Data.OleDb.OleDbParameter("HasOtherEmailAlert", System.Data.OleDb.OleDbType.SmallInt, 0, "HasOtherEmailAlert"), New System.Data.OleDb.OleDbParameter("HasVGAlert", System.Data.OleDb.OleDbType.SmallInt, 0, "HasVGAlert"), New System.Data.OleDb.OleDbParameter("IgnoreLastScanDate", System.Data.OleDb.OleDbType.SmallInt, 0, "IgnoreLastScanDate"), New System.Data.OleDb.OleDbParameter("LastAlertSentOn", System.Data.OleDb.OleDbType.[Date], 0, "LastAlertSentOn"), New System.Data.OleDb.OleDbParameter("LastModified", System.Data.OleDb.OleDbType.[Date], 0, "LastModified"), New System.Data.OleDb.OleDbParameter("MaxMessages", System.Data.OleDb.OleDbType.SmallInt, 0, "MaxMessages"), New System.Data.OleDb.OleDbParameter("OtherEmailAddresses", System.Data.OleDb.OleDbType.WChar, 255, "OtherEmailAddresses"), New System.Data.OleDb.OleDbParameter("SendCount", System.Data.OleDb.OleDbType.[Integer], 0, "SendCount"), New System.Data.OleDb.OleDbParameter("VGID", System.Data.OleDb.OleDbType.WChar, 15, "VGID")})
        '
        'OleDbSelectCommand1
        '
        Me.OleDbSelectCommand1.CommandText = resources.GetString("OleDbSelectCommand1.CommandText")
        Me.OleDbSelectCommand1.Connection = Me.OleDbConnection1
        '
        'OleDbUpdateCommand1
        '
        Me.OleDbUpdateCommand1.CommandText = resources.GetString("OleDbUpdateCommand1.CommandText")
        Me.OleDbUpdateCommand1.Connection = Me.OleDbConnection1
        Me.OleDbUpdateCommand1.Parameters.AddRange(New System.Data.OleDb.OleDbParameter() {New System.Data.OleDb.OleDbParameter("AlertName", System.Data.OleDb.OleDbType.WChar, 150, "AlertName"), New System.Data.OleDb.OleDbParameter("AlertID", System.Data.OleDb.OleDbType.SmallInt, 0, "AlertID"), New System.Data.OleDb.OleDbParameter("CompValue", System.Data.OleDb.OleDbType.WChar, 50, "CompValue"), New System.Data.OleDb.OleDbParameter("CompFieldOperator", System.Data.OleDb.OleDbType.WChar, 50, "CompFieldOperator"), New System.Data.OleDb.OleDbParameter("HasEmailAddressAlert", System.Data.OleDb.OleDbType.SmallInt, 0, "HasEmailAddressAlert"), New System.Data.OleDb.OleDbParameter("EmailAddresses", System.Data.OleDb.OleDbType.WChar, 50, "EmailAddresses"), New System.Data.OleDb.OleDbParameter("HasCGAlert", System.Data.OleDb.OleDbType.SmallInt, 0, "HasCGAlert"), New System.Data.OleDb.OleDbParameter("CGID", System.Data.OleDb.OleDbType.WChar, 15, "CGID"), New System.Data.OleDb.OleDbParameter("HasEGAlert", System.Data.OleDb.OleDbType.SmallInt, 0, "HasEGAlert"), New System.Data.OleDb.OleDbParameter("EGID", System.Data.OleDb.OleDbType.WChar, 15, "EGID"), New System.Data.OleDb.OleDbParameter("HasVGAlert", System.Data.OleDb.OleDbType.SmallInt, 0, "HasVGAlert"), New System.Data.OleDb.OleDbParameter("VGID", System.Data.OleDb.OleDbType.WChar, 15, "VGID"), New System.Data.OleDb.OleDbParameter("HasOtherEmailAlert", System.Data.OleDb.OleDbType.SmallInt, 0, "HasOtherEmailAlert"), New System.Data.OleDb.OleDbParameter("OtherEmailAddresses", System.Data.OleDb.OleDbType.WChar, 255, "OtherEmailAddresses"), New System.Data.OleDb.OleDbParameter("EmailSubject", System.Data.OleDb.OleDbType.WChar, 255, "EmailSubject"), New System.Data.OleDb.OleDbParameter("EmailMessageBody", System.Data.OleDb.OleDbType.WChar, 1024, "EmailMessageBody"), New System.Data.OleDb.OleDbParameter("HasOnScreenAlert", System.Data.OleDb.OleDbType.SmallInt, 0, "HasOnScreenAlert"), New System.Data.OleDb.OleDbParameter("DateOn", System.Data.OleDb.OleDbType.SmallInt, 0, "DateOn"), New System.Data.OleDb.OleDbParameter("DateAnd", System.Data.OleDb.OleDbType.SmallInt, 0, "DateAnd"), New System.Data.OleDb.OleDbParameter("DateFrom", System.Data.OleDb.OleDbType.[Date], 0, "DateFrom"), New System.Data.OleDb.OleDbParameter("DateTo", System.Data.OleDb.OleDbType.[Date], 0, "DateTo"), New System.Data.OleDb.OleDbParameter("FilterOn1", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterOn1"), New System.Data.OleDb.OleDbParameter("FilterAnd1", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterAnd1"), New System.Data.OleDb.OleDbParameter("Filter1a", System.Data.OleDb.OleDbType.WChar, 95, "Filter1a"), New System.Data.OleDb.OleDbParameter("Filter1b", System.Data.OleDb.OleDbType.WChar, 95, "Filter1b"), New System.Data.OleDb.OleDbParameter("FilterOn2", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterOn2"), New System.Data.OleDb.OleDbParameter("FilterAnd2", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterAnd2"), New System.Data.OleDb.OleDbParameter("Filter2a", System.Data.OleDb.OleDbType.WChar, 95, "Filter2a"), New System.Data.OleDb.OleDbParameter("Filter2b", System.Data.OleDb.OleDbType.WChar, 95, "Filter2b"), New System.Data.OleDb.OleDbParameter("FilterOn3", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterOn3"), New System.Data.OleDb.OleDbParameter("FilterAnd3", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterAnd3"), New System.Data.OleDb.OleDbParameter("Filter3a", System.Data.OleDb.OleDbType.WChar, 95, "Filter3a"), New System.Data.OleDb.OleDbParameter("Filter3b", System.Data.OleDb.OleDbType.WChar, 95, "Filter3b"), New System.Data.OleDb.OleDbParameter("FilterOn4", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterOn4"), New System.Data.OleDb.OleDbParameter("FilterAnd4", System.Data.OleDb.OleDbType.SmallInt, 0, "FilterAnd4"), New System.Data.OleDb.OleDbParameter("Filter4a", System.Data.OleDb.OleDbType.WChar, 95, "Filter4a"), New System.Data.OleDb.OleDbParameter("Filter4b", System.Data.OleDb.OleDbType.WChar, 95, "Filter4b"), New System.Data.OleDb.OleDbParameter("MaxMessages", System.Data.OleDb.OleDbType.SmallInt, 0, "MaxMessages"), New System.Data.OleDb.OleDbParameter("LastModified", System.Data.OleDb.OleDbType.[Date], 0, "LastModified"), New System.Data.OleDb.OleDbParameter("Active", System.Data.OleDb.OleDbType.SmallInt, 0, "Active"), New System.Data.OleDb.OleDbParameter("LastAlertSentOn", System.Data.OleDb.OleDbType.[Date], 0, "LastAlertSentOn"), New System.Data.OleDb.OleDbParameter("SendCount", System.Data.OleDb.OleDbType.[Integer], 0, "SendCount"), New System.Data.OleDb.OleDbParameter("IgnoreLastScanDate", System.Data.OleDb.OleDbType.SmallInt, 0, "IgnoreLastScanDate"), New System.Data.OleDb.OleDbParameter("Original_AlertDetailsID", System.Data.OleDb.OleDbType.[Integer], 0, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "AlertDetailsID", System.Data.DataRowVersion.Original, Nothing)})
        '
        '_frmAgentAlert_Toolbars_Dock_Area_Left
        '
        Me._frmAgentAlert_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgentAlert_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgentAlert_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmAgentAlert_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgentAlert_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 56)
        Me._frmAgentAlert_Toolbars_Dock_Area_Left.Name = "_frmAgentAlert_Toolbars_Dock_Area_Left"
        Me._frmAgentAlert_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 470)
        Me._frmAgentAlert_Toolbars_Dock_Area_Left.ToolbarsManager = Me.UTBManagerAgentAlert
        '
        '_frmAgentAlert_Toolbars_Dock_Area_Right
        '
        Me._frmAgentAlert_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgentAlert_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgentAlert_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmAgentAlert_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgentAlert_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(642, 56)
        Me._frmAgentAlert_Toolbars_Dock_Area_Right.Name = "_frmAgentAlert_Toolbars_Dock_Area_Right"
        Me._frmAgentAlert_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 470)
        Me._frmAgentAlert_Toolbars_Dock_Area_Right.ToolbarsManager = Me.UTBManagerAgentAlert
        '
        '_frmAgentAlert_Toolbars_Dock_Area_Top
        '
        Me._frmAgentAlert_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgentAlert_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgentAlert_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmAgentAlert_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgentAlert_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmAgentAlert_Toolbars_Dock_Area_Top.Name = "_frmAgentAlert_Toolbars_Dock_Area_Top"
        Me._frmAgentAlert_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(642, 56)
        Me._frmAgentAlert_Toolbars_Dock_Area_Top.ToolbarsManager = Me.UTBManagerAgentAlert
        '
        '_frmAgentAlert_Toolbars_Dock_Area_Bottom
        '
        Me._frmAgentAlert_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgentAlert_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgentAlert_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmAgentAlert_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgentAlert_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 526)
        Me._frmAgentAlert_Toolbars_Dock_Area_Bottom.Name = "_frmAgentAlert_Toolbars_Dock_Area_Bottom"
        Me._frmAgentAlert_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(642, 0)
        Me._frmAgentAlert_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.UTBManagerAgentAlert
        '
        'OleDbConnection2
        '
        Me.OleDbConnection2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=""C:\Documents and Settings\DevUser2\Desk" & _
            "top\Work\Agent2008_031808D\Agent2008\AgentAlertDll2008\bin\AlertDB.mdb"""
        '
        'UTBManagerAgentAlert
        '
        Me.UTBManagerAgentAlert.DesignerFlags = 1
        Me.UTBManagerAgentAlert.DockWithinContainer = Me
        Me.UTBManagerAgentAlert.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.UTBManagerAgentAlert.ImageSizeSmall = New System.Drawing.Size(24, 24)
        Me.UTBManagerAgentAlert.MenuSettings.ToolDisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        Me.UTBManagerAgentAlert.ShowFullMenusDelay = 500
        Me.UTBManagerAgentAlert.Style = CType(5, Infragistics.Win.UltraWinToolbars.ToolbarStyle)
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        TextBoxTool1.InstanceProps.Width = 150
        ButtonTool4.InstanceProps.IsFirstInGroup = True
        ButtonTool5.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {TextBoxTool1, ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8})
        UltraToolbar1.Settings.CaptionPlacement = CType(2, Infragistics.Win.TextPlacement)
        UltraToolbar1.Text = "TBAlert"
        Me.UTBManagerAgentAlert.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Me.UTBManagerAgentAlert.ToolbarSettings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        Me.UTBManagerAgentAlert.ToolbarSettings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        Me.UTBManagerAgentAlert.ToolbarSettings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        Me.UTBManagerAgentAlert.ToolbarSettings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        Me.UTBManagerAgentAlert.ToolbarSettings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        Me.UTBManagerAgentAlert.ToolbarSettings.BorderStyleDocked = CType(9, Infragistics.Win.UIElementBorderStyle)
        Me.UTBManagerAgentAlert.ToolbarSettings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        Me.UTBManagerAgentAlert.ToolbarSettings.ToolDisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        Me.UTBManagerAgentAlert.ToolbarSettings.ToolSpacing = 3
        Appearance79.Image = My.Resources.Resources._New
        ButtonTool9.SharedProps.AppearancesSmall.Appearance = Appearance79
        ButtonTool9.SharedProps.Caption = "&New"
        ButtonTool9.SharedProps.DisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        Appearance80.Image = My.Resources.Resources.Save
        ButtonTool10.SharedProps.AppearancesSmall.Appearance = Appearance80
        ButtonTool10.SharedProps.Caption = "&Save"
        ButtonTool10.SharedProps.DisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        Appearance81.Image = My.Resources.Resources.Delete
        ButtonTool11.SharedProps.AppearancesSmall.Appearance = Appearance81
        ButtonTool11.SharedProps.Caption = "&Delete"
        ButtonTool11.SharedProps.DisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        Appearance82.Image = resources.GetObject("Appearance90.Image")
        ButtonTool12.SharedProps.AppearancesSmall.Appearance = Appearance82
        ButtonTool12.SharedProps.Caption = "&Close"
        ButtonTool12.SharedProps.DisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        Appearance83.Image = My.Resources.Resources.Help
        ButtonTool13.SharedProps.AppearancesSmall.Appearance = Appearance83
        ButtonTool13.SharedProps.Caption = "&Help"
        ButtonTool13.SharedProps.DisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        Appearance84.Image = resources.GetObject("Appearance92.Image")
        ButtonTool14.SharedProps.AppearancesSmall.Appearance = Appearance84
        ButtonTool14.SharedProps.Caption = "Run"
        ButtonTool14.SharedProps.DisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        Appearance85.Image = resources.GetObject("Appearance93.Image")
        ButtonTool15.SharedProps.AppearancesSmall.Appearance = Appearance85
        ButtonTool15.SharedProps.Caption = "Cancel"
        ButtonTool15.SharedProps.DisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        PopupMenuTool1.SharedProps.Caption = "popUpAlert"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool16, ButtonTool17, ButtonTool18, ButtonTool19})
        TextBoxTool2.MaxLength = 150
        TextBoxTool2.SharedProps.MaxWidth = 150
        TextBoxTool2.SharedProps.MinWidth = 150
        TextBoxTool2.SharedProps.Width = 300
        TextBoxTool2.Text = "Search"
        Appearance86.Image = resources.GetObject("Appearance94.Image")
        ButtonTool20.SharedProps.AppearancesSmall.Appearance = Appearance86
        Me.UTBManagerAgentAlert.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, ButtonTool14, ButtonTool15, PopupMenuTool1, TextBoxTool2, ButtonTool20})
        '
        'frmAgentAlert
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(642, 526)
        Me.Controls.Add(Me.frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel)
        Me.Controls.Add(Me._frmAgentAlert_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmAgentAlert_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmAgentAlert_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmAgentAlert_Toolbars_Dock_Area_Bottom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(650, 560)
        Me.Name = "frmAgentAlert"
        Me.Text = "Agent Alert"
        Me.UTabPageAlertDetail.ResumeLayout(False)
        Me.UTabPageAlertDetail.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.cmbOf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAlertType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbOperator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UTabPageFilters.ResumeLayout(False)
        Me.grpFilter4.ResumeLayout(False)
        Me.grpFilter4.PerformLayout()
        CType(Me.cmbFilterFrom4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFilterTo4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFilter3.ResumeLayout(False)
        Me.grpFilter3.PerformLayout()
        CType(Me.cmbFilterFrom3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFilterTo3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFilter2.ResumeLayout(False)
        Me.grpFilter2.PerformLayout()
        CType(Me.cmbFilterFrom2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFilterTo2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFilter1.ResumeLayout(False)
        Me.grpFilter1.PerformLayout()
        CType(Me.cmbFilterFrom1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbFilterTo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFilterDate.ResumeLayout(False)
        Me.grpFilterDate.PerformLayout()
        CType(Me.cmbDateTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDateFrom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UTabPageSendSettings.ResumeLayout(False)
        Me.UTabPageSendSettings.PerformLayout()
        CType(Me.cmbVG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gdViewAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmAgentAlert_Fill_Panel_Fill_Panel_Fill_Panel.ResumeLayout(False)
        CType(Me.UTabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UTabMain.ResumeLayout(False)
        CType(Me.UTBManagerAgentAlert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
