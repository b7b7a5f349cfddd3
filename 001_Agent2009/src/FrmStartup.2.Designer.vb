Partial Class FrmStartUp
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStartUp))
        Dim Welcome As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim DBType As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim BQDF As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim CoName As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim LicReg As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim AgentDF As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UsrLogin As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim TCRule As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim WorkingDays As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Notify As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Settings As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim AutoUpdates As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim Finish As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Me.TabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.ChkBillDatabase = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.optOpenSQL = New System.Windows.Forms.RadioButton
        Me.optOpenAccess = New System.Windows.Forms.RadioButton
        Me.Label40 = New System.Windows.Forms.Label
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.GrpSQL = New System.Windows.Forms.GroupBox
        Me.txtpassword = New System.Windows.Forms.TextBox
        Me.cmbDatabaseName = New System.Windows.Forms.ComboBox
        Me.cmbServerName = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtUserID = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.chkUseWinAuth = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.GrpAccess = New System.Windows.Forms.GroupBox
        Me.cmdbrowse = New System.Windows.Forms.Button
        Me.txtBQFile = New System.Windows.Forms.TextBox
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtCoName = New System.Windows.Forms.TextBox
        Me._LblPrompt_0 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.TxtRegistKey = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.TxtLicenceKey = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label28 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.AgentBrowseButton = New System.Windows.Forms.Button
        Me.txtAgentDb = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.UltraTabPageControl9 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label30 = New System.Windows.Forms.Label
        Me.ChkIDPAS = New System.Windows.Forms.CheckBox
        Me.cmbAPUsers = New System.Windows.Forms.ComboBox
        Me.txtPassID = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.UltraTabPageControl10 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtDailyGrace = New System.Windows.Forms.TextBox
        Me.txtWeeklyGrace = New System.Windows.Forms.TextBox
        Me.chkDaily = New System.Windows.Forms.CheckBox
        Me.chkWeekly = New System.Windows.Forms.CheckBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.UltraTabPageControl11 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.txtSatHrs = New System.Windows.Forms.TextBox
        Me.txtFriHrs = New System.Windows.Forms.TextBox
        Me.txtThuHrs = New System.Windows.Forms.TextBox
        Me.txtWedHrs = New System.Windows.Forms.TextBox
        Me.txtTueHrs = New System.Windows.Forms.TextBox
        Me.txtMonHrs = New System.Windows.Forms.TextBox
        Me.txtSunHrs = New System.Windows.Forms.TextBox
        Me.lblEachDayHrs = New System.Windows.Forms.Label
        Me.chkDaySat = New System.Windows.Forms.CheckBox
        Me.chkDayFri = New System.Windows.Forms.CheckBox
        Me.chkDayThur = New System.Windows.Forms.CheckBox
        Me.chkDayWed = New System.Windows.Forms.CheckBox
        Me.chkDayTue = New System.Windows.Forms.CheckBox
        Me.chkDayMon = New System.Windows.Forms.CheckBox
        Me.chkDaySun = New System.Windows.Forms.CheckBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtNotifyMinutes = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.cmdSMTPSettings = New System.Windows.Forms.Button
        Me.optUseSMTP = New System.Windows.Forms.RadioButton
        Me.optUseMAPI = New System.Windows.Forms.RadioButton
        Me.Label43 = New System.Windows.Forms.Label
        Me.ChKWarning = New System.Windows.Forms.CheckBox
        Me.ChKLoadApp = New System.Windows.Forms.CheckBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.UltraTabPageControl14 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cmdAutoUpdate = New System.Windows.Forms.Button
        Me.txtAutoUpdatefolder = New System.Windows.Forms.TextBox
        Me.chkAutoUpdateLoc = New System.Windows.Forms.CheckBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.OptupdateYes = New System.Windows.Forms.RadioButton
        Me.OptupdateNo = New System.Windows.Forms.RadioButton
        Me.Label49 = New System.Windows.Forms.Label
        Me.UltraTabPageControl15 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me._lblStep_8 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.D1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblAutoUpdates = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.L = New System.Windows.Forms.Label
        Me.lblNotify = New System.Windows.Forms.Label
        Me.lblTCRule = New System.Windows.Forms.Label
        Me.lblWelcome = New System.Windows.Forms.Label
        Me.lblDBType = New System.Windows.Forms.Label
        Me.lblBQDB = New System.Windows.Forms.Label
        Me.lblCoName = New System.Windows.Forms.Label
        Me.lblSettings = New System.Windows.Forms.Label
        Me.lblAgentLogin = New System.Windows.Forms.Label
        Me.J = New System.Windows.Forms.Label
        Me.I = New System.Windows.Forms.Label
        Me.A = New System.Windows.Forms.Label
        Me.B = New System.Windows.Forms.Label
        Me.C = New System.Windows.Forms.Label
        Me.D = New System.Windows.Forms.Label
        Me.F = New System.Windows.Forms.Label
        Me.H = New System.Windows.Forms.Label
        Me.G = New System.Windows.Forms.Label
        Me.K = New System.Windows.Forms.Label
        Me.lblLR = New System.Windows.Forms.Label
        Me.Ee = New System.Windows.Forms.Label
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.btnFinish = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.Label18 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.GrpSQL.SuspendLayout()
        Me.GrpAccess.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.UltraTabPageControl6.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.UltraTabPageControl9.SuspendLayout()
        Me.UltraTabPageControl10.SuspendLayout()
        Me.UltraTabPageControl11.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.UltraTabPageControl12.SuspendLayout()
        Me.UltraTabPageControl13.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.UltraTabPageControl14.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.UltraTabPageControl15.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.AutoScroll = True
        Me.TabControl1.Controls.Add(Me.Label38)
        Me.TabControl1.Controls.Add(Me.Label9)
        Me.TabControl1.Controls.Add(Me.Label8)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Size = New System.Drawing.Size(458, 321)
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.YellowGreen
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(0, 0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(457, 28)
        Me.Label38.TabIndex = 53
        Me.Label38.Text = "Welcome"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label9.Location = New System.Drawing.Point(26, 112)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(400, 96)
        Me.Label9.TabIndex = 52
        Me.Label9.Tag = ""
        Me.Label9.Text = "This interview walks you through the setup process of BillQuick Agent. You can se" & _
            "lect a BillQuick database, assign users and more..."
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label8.Location = New System.Drawing.Point(26, 64)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(400, 24)
        Me.Label8.TabIndex = 51
        Me.Label8.Tag = ""
        Me.Label8.Text = "Thank you for choosing BillQuick Agent 2009."
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.ChkBillDatabase)
        Me.UltraTabPageControl2.Controls.Add(Me.Label2)
        Me.UltraTabPageControl2.Controls.Add(Me.optOpenSQL)
        Me.UltraTabPageControl2.Controls.Add(Me.optOpenAccess)
        Me.UltraTabPageControl2.Controls.Add(Me.Label40)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(458, 321)
        '
        'ChkBillDatabase
        '
        Me.ChkBillDatabase.BackColor = System.Drawing.Color.Transparent
        Me.ChkBillDatabase.Checked = True
        Me.ChkBillDatabase.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkBillDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkBillDatabase.ForeColor = System.Drawing.Color.RoyalBlue
        Me.ChkBillDatabase.Location = New System.Drawing.Point(73, 146)
        Me.ChkBillDatabase.Name = "ChkBillDatabase"
        Me.ChkBillDatabase.Size = New System.Drawing.Size(304, 20)
        Me.ChkBillDatabase.TabIndex = 62
        Me.ChkBillDatabase.Text = "Automatically detect BillQuick database."
        Me.ChkBillDatabase.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(18, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(416, 56)
        Me.Label2.TabIndex = 61
        Me.Label2.Tag = ""
        Me.Label2.Text = "BillQuick Agent needs to know where your BillQuick database is. Please select an " & _
            "appropriate option below."
        '
        'optOpenSQL
        '
        Me.optOpenSQL.BackColor = System.Drawing.Color.Transparent
        Me.optOpenSQL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOpenSQL.Location = New System.Drawing.Point(73, 210)
        Me.optOpenSQL.Name = "optOpenSQL"
        Me.optOpenSQL.Size = New System.Drawing.Size(256, 20)
        Me.optOpenSQL.TabIndex = 60
        Me.optOpenSQL.Text = "Open an existing SQL database."
        Me.optOpenSQL.UseVisualStyleBackColor = False
        '
        'optOpenAccess
        '
        Me.optOpenAccess.BackColor = System.Drawing.Color.Transparent
        Me.optOpenAccess.Checked = True
        Me.optOpenAccess.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOpenAccess.Location = New System.Drawing.Point(73, 181)
        Me.optOpenAccess.Name = "optOpenAccess"
        Me.optOpenAccess.Size = New System.Drawing.Size(240, 20)
        Me.optOpenAccess.TabIndex = 59
        Me.optOpenAccess.TabStop = True
        Me.optOpenAccess.Text = "Open an existing Access database."
        Me.optOpenAccess.UseVisualStyleBackColor = False
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Black
        Me.Label40.Location = New System.Drawing.Point(0, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(457, 28)
        Me.Label40.TabIndex = 58
        Me.Label40.Text = "Select Database Type"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.GrpSQL)
        Me.UltraTabPageControl3.Controls.Add(Me.Label12)
        Me.UltraTabPageControl3.Controls.Add(Me.Label41)
        Me.UltraTabPageControl3.Controls.Add(Me.GrpAccess)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(458, 321)
        '
        'GrpSQL
        '
        Me.GrpSQL.BackColor = System.Drawing.Color.Transparent
        Me.GrpSQL.Controls.Add(Me.txtpassword)
        Me.GrpSQL.Controls.Add(Me.cmbDatabaseName)
        Me.GrpSQL.Controls.Add(Me.cmbServerName)
        Me.GrpSQL.Controls.Add(Me.Label1)
        Me.GrpSQL.Controls.Add(Me.Label7)
        Me.GrpSQL.Controls.Add(Me.txtUserID)
        Me.GrpSQL.Controls.Add(Me.Label10)
        Me.GrpSQL.Controls.Add(Me.Label11)
        Me.GrpSQL.Controls.Add(Me.chkUseWinAuth)
        Me.GrpSQL.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpSQL.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GrpSQL.Location = New System.Drawing.Point(20, 116)
        Me.GrpSQL.Name = "GrpSQL"
        Me.GrpSQL.Size = New System.Drawing.Size(408, 144)
        Me.GrpSQL.TabIndex = 60
        Me.GrpSQL.TabStop = False
        Me.GrpSQL.Text = "BillQuick SQL Server database"
        '
        'txtpassword
        '
        Me.txtpassword.Location = New System.Drawing.Point(156, 68)
        Me.txtpassword.Name = "txtpassword"
        Me.txtpassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtpassword.Size = New System.Drawing.Size(240, 21)
        Me.txtpassword.TabIndex = 2
        '
        'cmbDatabaseName
        '
        Me.cmbDatabaseName.Location = New System.Drawing.Point(156, 92)
        Me.cmbDatabaseName.Name = "cmbDatabaseName"
        Me.cmbDatabaseName.Size = New System.Drawing.Size(240, 23)
        Me.cmbDatabaseName.TabIndex = 3
        '
        'cmbServerName
        '
        Me.cmbServerName.Location = New System.Drawing.Point(156, 18)
        Me.cmbServerName.Name = "cmbServerName"
        Me.cmbServerName.Size = New System.Drawing.Size(240, 23)
        Me.cmbServerName.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(46, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Database Name :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(70, 70)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Password :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUserID
        '
        Me.txtUserID.Location = New System.Drawing.Point(156, 44)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(240, 21)
        Me.txtUserID.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(62, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 16)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Server Name :"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(78, 46)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 16)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "User ID :"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkUseWinAuth
        '
        Me.chkUseWinAuth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseWinAuth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseWinAuth.Location = New System.Drawing.Point(156, 122)
        Me.chkUseWinAuth.Name = "chkUseWinAuth"
        Me.chkUseWinAuth.Size = New System.Drawing.Size(188, 16)
        Me.chkUseWinAuth.TabIndex = 62
        Me.chkUseWinAuth.Text = "Use Windows Authentication"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label12.Location = New System.Drawing.Point(22, 68)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(408, 32)
        Me.Label12.TabIndex = 59
        Me.Label12.Tag = ""
        Me.Label12.Text = "Select a database you want to use for BillQuick Agent."
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.Location = New System.Drawing.Point(0, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(457, 28)
        Me.Label41.TabIndex = 58
        Me.Label41.Text = "Select BillQuick DataFile"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GrpAccess
        '
        Me.GrpAccess.BackColor = System.Drawing.Color.Transparent
        Me.GrpAccess.Controls.Add(Me.cmdbrowse)
        Me.GrpAccess.Controls.Add(Me.txtBQFile)
        Me.GrpAccess.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpAccess.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GrpAccess.Location = New System.Drawing.Point(20, 116)
        Me.GrpAccess.Name = "GrpAccess"
        Me.GrpAccess.Size = New System.Drawing.Size(408, 144)
        Me.GrpAccess.TabIndex = 61
        Me.GrpAccess.TabStop = False
        Me.GrpAccess.Text = "BillQuick Standard database"
        '
        'cmdbrowse
        '
        Me.cmdbrowse.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdbrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdbrowse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdbrowse.Image = CType(resources.GetObject("cmdbrowse.Image"), System.Drawing.Image)
        Me.cmdbrowse.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdbrowse.Location = New System.Drawing.Point(344, 80)
        Me.cmdbrowse.Name = "cmdbrowse"
        Me.cmdbrowse.Size = New System.Drawing.Size(56, 46)
        Me.cmdbrowse.TabIndex = 3
        Me.cmdbrowse.Text = "&Browse"
        Me.cmdbrowse.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtBQFile
        '
        Me.txtBQFile.BackColor = System.Drawing.Color.AliceBlue
        Me.txtBQFile.Location = New System.Drawing.Point(10, 48)
        Me.txtBQFile.Name = "txtBQFile"
        Me.txtBQFile.ReadOnly = True
        Me.txtBQFile.Size = New System.Drawing.Size(390, 21)
        Me.txtBQFile.TabIndex = 2
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.Label24)
        Me.UltraTabPageControl4.Controls.Add(Me.txtCoName)
        Me.UltraTabPageControl4.Controls.Add(Me._LblPrompt_0)
        Me.UltraTabPageControl4.Controls.Add(Me.Label42)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(458, 321)
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label24.Location = New System.Drawing.Point(20, 64)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(408, 96)
        Me.Label24.TabIndex = 107
        Me.Label24.Tag = ""
        Me.Label24.Text = resources.GetString("Label24.Text")
        '
        'txtCoName
        '
        Me.txtCoName.AcceptsReturn = True
        Me.txtCoName.BackColor = System.Drawing.SystemColors.Window
        Me.txtCoName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCoName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCoName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCoName.Location = New System.Drawing.Point(23, 210)
        Me.txtCoName.MaxLength = 95
        Me.txtCoName.Name = "txtCoName"
        Me.txtCoName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCoName.Size = New System.Drawing.Size(407, 20)
        Me.txtCoName.TabIndex = 105
        '
        '_LblPrompt_0
        '
        Me._LblPrompt_0.BackColor = System.Drawing.Color.Transparent
        Me._LblPrompt_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LblPrompt_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._LblPrompt_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LblPrompt_0.Location = New System.Drawing.Point(23, 187)
        Me._LblPrompt_0.Name = "_LblPrompt_0"
        Me._LblPrompt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LblPrompt_0.Size = New System.Drawing.Size(296, 17)
        Me._LblPrompt_0.TabIndex = 106
        Me._LblPrompt_0.Text = "Company Name:"
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(0, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(457, 28)
        Me.Label42.TabIndex = 104
        Me.Label42.Text = "Company Name"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.TxtRegistKey)
        Me.UltraTabPageControl5.Controls.Add(Me.Label35)
        Me.UltraTabPageControl5.Controls.Add(Me.TxtLicenceKey)
        Me.UltraTabPageControl5.Controls.Add(Me.Label34)
        Me.UltraTabPageControl5.Controls.Add(Me.Label31)
        Me.UltraTabPageControl5.Controls.Add(Me.Label33)
        Me.UltraTabPageControl5.Controls.Add(Me.Label46)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(458, 321)
        '
        'TxtRegistKey
        '
        Me.TxtRegistKey.AcceptsReturn = True
        Me.TxtRegistKey.BackColor = System.Drawing.SystemColors.Window
        Me.TxtRegistKey.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtRegistKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtRegistKey.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtRegistKey.Location = New System.Drawing.Point(46, 264)
        Me.TxtRegistKey.MaxLength = 95
        Me.TxtRegistKey.Name = "TxtRegistKey"
        Me.TxtRegistKey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtRegistKey.Size = New System.Drawing.Size(360, 20)
        Me.TxtRegistKey.TabIndex = 132
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label35.Location = New System.Drawing.Point(46, 245)
        Me.Label35.Name = "Label35"
        Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label35.Size = New System.Drawing.Size(265, 16)
        Me.Label35.TabIndex = 133
        Me.Label35.Text = "Enter Registration Key:"
        '
        'TxtLicenceKey
        '
        Me.TxtLicenceKey.AcceptsReturn = True
        Me.TxtLicenceKey.BackColor = System.Drawing.SystemColors.Window
        Me.TxtLicenceKey.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TxtLicenceKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtLicenceKey.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TxtLicenceKey.Location = New System.Drawing.Point(46, 208)
        Me.TxtLicenceKey.MaxLength = 95
        Me.TxtLicenceKey.Name = "TxtLicenceKey"
        Me.TxtLicenceKey.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TxtLicenceKey.Size = New System.Drawing.Size(360, 20)
        Me.TxtLicenceKey.TabIndex = 130
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(46, 189)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(265, 17)
        Me.Label34.TabIndex = 131
        Me.Label34.Text = "Enter License Key:"
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label31.Location = New System.Drawing.Point(20, 115)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(413, 37)
        Me.Label31.TabIndex = 129
        Me.Label31.Tag = ""
        Me.Label31.Text = "If you are evaluating BillQuick Agent, please leave these fields blank and click " & _
            "the Next button "
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label33.Location = New System.Drawing.Point(20, 42)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(412, 63)
        Me.Label33.TabIndex = 128
        Me.Label33.Tag = ""
        Me.Label33.Text = "If you have purchased BillQuick Agent, please enter the license and registration " & _
            "keys below. Be sure to enter them exactly as they appear in the email that you h" & _
            "ave received."
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(0, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(457, 28)
        Me.Label46.TabIndex = 127
        Me.Label46.Text = "Please enter the license and registration keys below"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.Label28)
        Me.UltraTabPageControl6.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl6.Controls.Add(Me.Label13)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(458, 321)
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label28.Location = New System.Drawing.Point(22, 62)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(408, 60)
        Me.Label28.TabIndex = 130
        Me.Label28.Tag = ""
        Me.Label28.Text = "BillQuick Agent will use this database to save application settings, employee mon" & _
            "itoring details and report scheduling. "
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.AgentBrowseButton)
        Me.GroupBox1.Controls.Add(Me.txtAgentDb)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox1.Location = New System.Drawing.Point(10, 151)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(434, 109)
        Me.GroupBox1.TabIndex = 129
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "BillQuick Agent database"
        '
        'AgentBrowseButton
        '
        Me.AgentBrowseButton.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.AgentBrowseButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AgentBrowseButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AgentBrowseButton.Image = CType(resources.GetObject("AgentBrowseButton.Image"), System.Drawing.Image)
        Me.AgentBrowseButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.AgentBrowseButton.Location = New System.Drawing.Point(370, 50)
        Me.AgentBrowseButton.Name = "AgentBrowseButton"
        Me.AgentBrowseButton.Size = New System.Drawing.Size(56, 46)
        Me.AgentBrowseButton.TabIndex = 4
        Me.AgentBrowseButton.Text = "&Browse"
        Me.AgentBrowseButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtAgentDb
        '
        Me.txtAgentDb.BackColor = System.Drawing.Color.AliceBlue
        Me.txtAgentDb.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAgentDb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAgentDb.Location = New System.Drawing.Point(8, 24)
        Me.txtAgentDb.Name = "txtAgentDb"
        Me.txtAgentDb.ReadOnly = True
        Me.txtAgentDb.Size = New System.Drawing.Size(418, 20)
        Me.txtAgentDb.TabIndex = 2
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(457, 28)
        Me.Label13.TabIndex = 128
        Me.Label13.Text = "Agent database"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraTabPageControl9
        '
        Me.UltraTabPageControl9.Controls.Add(Me.Label30)
        Me.UltraTabPageControl9.Controls.Add(Me.ChkIDPAS)
        Me.UltraTabPageControl9.Controls.Add(Me.cmbAPUsers)
        Me.UltraTabPageControl9.Controls.Add(Me.txtPassID)
        Me.UltraTabPageControl9.Controls.Add(Me.Label25)
        Me.UltraTabPageControl9.Controls.Add(Me.Label26)
        Me.UltraTabPageControl9.Controls.Add(Me.Label27)
        Me.UltraTabPageControl9.Controls.Add(Me.Label16)
        Me.UltraTabPageControl9.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl9.Name = "UltraTabPageControl9"
        Me.UltraTabPageControl9.Size = New System.Drawing.Size(458, 321)
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label30.Location = New System.Drawing.Point(25, 116)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(415, 53)
        Me.Label30.TabIndex = 145
        Me.Label30.Text = "It appears that you have not assigned users to Agent yet. You can do that in Bill" & _
            "Quick or after you are done with this wizard."
        Me.Label30.Visible = False
        '
        'ChkIDPAS
        '
        Me.ChkIDPAS.BackColor = System.Drawing.Color.Transparent
        Me.ChkIDPAS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkIDPAS.Location = New System.Drawing.Point(122, 240)
        Me.ChkIDPAS.Name = "ChkIDPAS"
        Me.ChkIDPAS.Size = New System.Drawing.Size(232, 16)
        Me.ChkIDPAS.TabIndex = 144
        Me.ChkIDPAS.Text = "Remember User ID and Password."
        Me.ChkIDPAS.UseVisualStyleBackColor = False
        '
        'cmbAPUsers
        '
        Me.cmbAPUsers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAPUsers.Location = New System.Drawing.Point(121, 171)
        Me.cmbAPUsers.Name = "cmbAPUsers"
        Me.cmbAPUsers.Size = New System.Drawing.Size(232, 21)
        Me.cmbAPUsers.Sorted = True
        Me.cmbAPUsers.TabIndex = 143
        '
        'txtPassID
        '
        Me.txtPassID.Location = New System.Drawing.Point(122, 208)
        Me.txtPassID.Name = "txtPassID"
        Me.txtPassID.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassID.Size = New System.Drawing.Size(232, 20)
        Me.txtPassID.TabIndex = 142
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(52, 212)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(67, 15)
        Me.Label25.TabIndex = 141
        Me.Label25.Text = "Password :"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(63, 176)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(54, 15)
        Me.Label26.TabIndex = 140
        Me.Label26.Text = "User ID :"
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(25, 60)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(400, 40)
        Me.Label27.TabIndex = 139
        Me.Label27.Text = "Enter the default login information to be used by BillQuick Agent on this compute" & _
            "r."
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(457, 28)
        Me.Label16.TabIndex = 138
        Me.Label16.Text = "Default User"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraTabPageControl10
        '
        Me.UltraTabPageControl10.Controls.Add(Me.Label6)
        Me.UltraTabPageControl10.Controls.Add(Me.Label20)
        Me.UltraTabPageControl10.Controls.Add(Me.txtDailyGrace)
        Me.UltraTabPageControl10.Controls.Add(Me.txtWeeklyGrace)
        Me.UltraTabPageControl10.Controls.Add(Me.chkDaily)
        Me.UltraTabPageControl10.Controls.Add(Me.chkWeekly)
        Me.UltraTabPageControl10.Controls.Add(Me.Label21)
        Me.UltraTabPageControl10.Controls.Add(Me.Label36)
        Me.UltraTabPageControl10.Controls.Add(Me.Label19)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(458, 321)
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Location = New System.Drawing.Point(177, 167)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(97, 2)
        Me.Label6.TabIndex = 147
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label20.Location = New System.Drawing.Point(214, 185)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(76, 15)
        Me.Label20.TabIndex = 146
        Me.Label20.Text = "Grace Hours"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtDailyGrace
        '
        Me.txtDailyGrace.AcceptsReturn = True
        Me.txtDailyGrace.BackColor = System.Drawing.SystemColors.Window
        Me.txtDailyGrace.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDailyGrace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDailyGrace.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDailyGrace.Location = New System.Drawing.Point(228, 245)
        Me.txtDailyGrace.MaxLength = 3
        Me.txtDailyGrace.Name = "txtDailyGrace"
        Me.txtDailyGrace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDailyGrace.Size = New System.Drawing.Size(48, 20)
        Me.txtDailyGrace.TabIndex = 145
        Me.txtDailyGrace.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWeeklyGrace
        '
        Me.txtWeeklyGrace.AcceptsReturn = True
        Me.txtWeeklyGrace.BackColor = System.Drawing.SystemColors.Window
        Me.txtWeeklyGrace.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWeeklyGrace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWeeklyGrace.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWeeklyGrace.Location = New System.Drawing.Point(228, 213)
        Me.txtWeeklyGrace.MaxLength = 3
        Me.txtWeeklyGrace.Name = "txtWeeklyGrace"
        Me.txtWeeklyGrace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWeeklyGrace.Size = New System.Drawing.Size(48, 20)
        Me.txtWeeklyGrace.TabIndex = 144
        Me.txtWeeklyGrace.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkDaily
        '
        Me.chkDaily.BackColor = System.Drawing.Color.Transparent
        Me.chkDaily.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDaily.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDaily.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDaily.Location = New System.Drawing.Point(138, 245)
        Me.chkDaily.Name = "chkDaily"
        Me.chkDaily.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDaily.Size = New System.Drawing.Size(64, 19)
        Me.chkDaily.TabIndex = 143
        Me.chkDaily.Text = "Daily"
        Me.chkDaily.UseVisualStyleBackColor = False
        '
        'chkWeekly
        '
        Me.chkWeekly.BackColor = System.Drawing.Color.Transparent
        Me.chkWeekly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWeekly.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWeekly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWeekly.Location = New System.Drawing.Point(138, 213)
        Me.chkWeekly.Name = "chkWeekly"
        Me.chkWeekly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWeekly.Size = New System.Drawing.Size(70, 19)
        Me.chkWeekly.TabIndex = 142
        Me.chkWeekly.Text = "Weekly"
        Me.chkWeekly.UseVisualStyleBackColor = False
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label21.Location = New System.Drawing.Point(101, 160)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(74, 18)
        Me.Label21.TabIndex = 141
        Me.Label21.Text = "Frequency :"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.Location = New System.Drawing.Point(10, 56)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(432, 92)
        Me.Label36.TabIndex = 140
        Me.Label36.Text = "BillQuick Agent can monitor your staff's time sheets. It can monitor on a daily o" & _
            "r weekly basis. You can also set the Grace Hours. BillQuick Agent will delay mon" & _
            "itoring until the Grace Hours are over."
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(457, 28)
        Me.Label19.TabIndex = 139
        Me.Label19.Text = "Time Card Monitoring Rule"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.Frame3)
        Me.UltraTabPageControl11.Controls.Add(Me.Label29)
        Me.UltraTabPageControl11.Controls.Add(Me.Label22)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(458, 321)
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.txtSatHrs)
        Me.Frame3.Controls.Add(Me.txtFriHrs)
        Me.Frame3.Controls.Add(Me.txtThuHrs)
        Me.Frame3.Controls.Add(Me.txtWedHrs)
        Me.Frame3.Controls.Add(Me.txtTueHrs)
        Me.Frame3.Controls.Add(Me.txtMonHrs)
        Me.Frame3.Controls.Add(Me.txtSunHrs)
        Me.Frame3.Controls.Add(Me.lblEachDayHrs)
        Me.Frame3.Controls.Add(Me.chkDaySat)
        Me.Frame3.Controls.Add(Me.chkDayFri)
        Me.Frame3.Controls.Add(Me.chkDayThur)
        Me.Frame3.Controls.Add(Me.chkDayWed)
        Me.Frame3.Controls.Add(Me.chkDayTue)
        Me.Frame3.Controls.Add(Me.chkDayMon)
        Me.Frame3.Controls.Add(Me.chkDaySun)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame3.Location = New System.Drawing.Point(122, 88)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(216, 208)
        Me.Frame3.TabIndex = 142
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Working Days"
        '
        'txtSatHrs
        '
        Me.txtSatHrs.AcceptsReturn = True
        Me.txtSatHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtSatHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSatHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSatHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSatHrs.Location = New System.Drawing.Point(138, 184)
        Me.txtSatHrs.MaxLength = 5
        Me.txtSatHrs.Name = "txtSatHrs"
        Me.txtSatHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSatHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtSatHrs.TabIndex = 71
        Me.txtSatHrs.Text = "0"
        Me.txtSatHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFriHrs
        '
        Me.txtFriHrs.AcceptsReturn = True
        Me.txtFriHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtFriHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFriHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFriHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFriHrs.Location = New System.Drawing.Point(138, 159)
        Me.txtFriHrs.MaxLength = 5
        Me.txtFriHrs.Name = "txtFriHrs"
        Me.txtFriHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFriHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtFriHrs.TabIndex = 70
        Me.txtFriHrs.Text = "8"
        Me.txtFriHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtThuHrs
        '
        Me.txtThuHrs.AcceptsReturn = True
        Me.txtThuHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtThuHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtThuHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtThuHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtThuHrs.Location = New System.Drawing.Point(138, 134)
        Me.txtThuHrs.MaxLength = 5
        Me.txtThuHrs.Name = "txtThuHrs"
        Me.txtThuHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtThuHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtThuHrs.TabIndex = 69
        Me.txtThuHrs.Text = "8"
        Me.txtThuHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWedHrs
        '
        Me.txtWedHrs.AcceptsReturn = True
        Me.txtWedHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtWedHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWedHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWedHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWedHrs.Location = New System.Drawing.Point(138, 109)
        Me.txtWedHrs.MaxLength = 5
        Me.txtWedHrs.Name = "txtWedHrs"
        Me.txtWedHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWedHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtWedHrs.TabIndex = 68
        Me.txtWedHrs.Text = "8"
        Me.txtWedHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTueHrs
        '
        Me.txtTueHrs.AcceptsReturn = True
        Me.txtTueHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtTueHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTueHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTueHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTueHrs.Location = New System.Drawing.Point(138, 83)
        Me.txtTueHrs.MaxLength = 5
        Me.txtTueHrs.Name = "txtTueHrs"
        Me.txtTueHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTueHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtTueHrs.TabIndex = 67
        Me.txtTueHrs.Text = "8"
        Me.txtTueHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMonHrs
        '
        Me.txtMonHrs.AcceptsReturn = True
        Me.txtMonHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtMonHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMonHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMonHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMonHrs.Location = New System.Drawing.Point(138, 57)
        Me.txtMonHrs.MaxLength = 5
        Me.txtMonHrs.Name = "txtMonHrs"
        Me.txtMonHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMonHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtMonHrs.TabIndex = 66
        Me.txtMonHrs.Text = "8"
        Me.txtMonHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSunHrs
        '
        Me.txtSunHrs.AcceptsReturn = True
        Me.txtSunHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtSunHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSunHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSunHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSunHrs.Location = New System.Drawing.Point(138, 31)
        Me.txtSunHrs.MaxLength = 5
        Me.txtSunHrs.Name = "txtSunHrs"
        Me.txtSunHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSunHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtSunHrs.TabIndex = 65
        Me.txtSunHrs.Text = "0"
        Me.txtSunHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblEachDayHrs
        '
        Me.lblEachDayHrs.BackColor = System.Drawing.Color.Transparent
        Me.lblEachDayHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEachDayHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEachDayHrs.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEachDayHrs.Location = New System.Drawing.Point(122, 11)
        Me.lblEachDayHrs.Name = "lblEachDayHrs"
        Me.lblEachDayHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEachDayHrs.Size = New System.Drawing.Size(85, 14)
        Me.lblEachDayHrs.TabIndex = 58
        Me.lblEachDayHrs.Text = "Hours Required:"
        '
        'chkDaySat
        '
        Me.chkDaySat.BackColor = System.Drawing.Color.Transparent
        Me.chkDaySat.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDaySat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDaySat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDaySat.Location = New System.Drawing.Point(32, 185)
        Me.chkDaySat.Name = "chkDaySat"
        Me.chkDaySat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDaySat.Size = New System.Drawing.Size(83, 17)
        Me.chkDaySat.TabIndex = 12
        Me.chkDaySat.Text = "Saturday"
        Me.chkDaySat.UseVisualStyleBackColor = False
        '
        'chkDayFri
        '
        Me.chkDayFri.BackColor = System.Drawing.Color.Transparent
        Me.chkDayFri.Checked = True
        Me.chkDayFri.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDayFri.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayFri.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayFri.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayFri.Location = New System.Drawing.Point(32, 160)
        Me.chkDayFri.Name = "chkDayFri"
        Me.chkDayFri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayFri.Size = New System.Drawing.Size(83, 17)
        Me.chkDayFri.TabIndex = 11
        Me.chkDayFri.Text = "Friday"
        Me.chkDayFri.UseVisualStyleBackColor = False
        '
        'chkDayThur
        '
        Me.chkDayThur.BackColor = System.Drawing.Color.Transparent
        Me.chkDayThur.Checked = True
        Me.chkDayThur.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDayThur.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayThur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayThur.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayThur.Location = New System.Drawing.Point(32, 135)
        Me.chkDayThur.Name = "chkDayThur"
        Me.chkDayThur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayThur.Size = New System.Drawing.Size(83, 17)
        Me.chkDayThur.TabIndex = 10
        Me.chkDayThur.Text = "Thursday"
        Me.chkDayThur.UseVisualStyleBackColor = False
        '
        'chkDayWed
        '
        Me.chkDayWed.BackColor = System.Drawing.Color.Transparent
        Me.chkDayWed.Checked = True
        Me.chkDayWed.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDayWed.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayWed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayWed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayWed.Location = New System.Drawing.Point(32, 110)
        Me.chkDayWed.Name = "chkDayWed"
        Me.chkDayWed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayWed.Size = New System.Drawing.Size(83, 17)
        Me.chkDayWed.TabIndex = 9
        Me.chkDayWed.Text = "Wednesday"
        Me.chkDayWed.UseVisualStyleBackColor = False
        '
        'chkDayTue
        '
        Me.chkDayTue.BackColor = System.Drawing.Color.Transparent
        Me.chkDayTue.Checked = True
        Me.chkDayTue.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDayTue.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayTue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayTue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayTue.Location = New System.Drawing.Point(32, 84)
        Me.chkDayTue.Name = "chkDayTue"
        Me.chkDayTue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayTue.Size = New System.Drawing.Size(83, 17)
        Me.chkDayTue.TabIndex = 8
        Me.chkDayTue.Text = "Tuesday"
        Me.chkDayTue.UseVisualStyleBackColor = False
        '
        'chkDayMon
        '
        Me.chkDayMon.BackColor = System.Drawing.Color.Transparent
        Me.chkDayMon.Checked = True
        Me.chkDayMon.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDayMon.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayMon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayMon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayMon.Location = New System.Drawing.Point(32, 58)
        Me.chkDayMon.Name = "chkDayMon"
        Me.chkDayMon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayMon.Size = New System.Drawing.Size(83, 17)
        Me.chkDayMon.TabIndex = 7
        Me.chkDayMon.Text = "Monday"
        Me.chkDayMon.UseVisualStyleBackColor = False
        '
        'chkDaySun
        '
        Me.chkDaySun.BackColor = System.Drawing.Color.Transparent
        Me.chkDaySun.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDaySun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDaySun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDaySun.Location = New System.Drawing.Point(32, 32)
        Me.chkDaySun.Name = "chkDaySun"
        Me.chkDaySun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDaySun.Size = New System.Drawing.Size(83, 17)
        Me.chkDaySun.TabIndex = 6
        Me.chkDaySun.Text = "Sunday"
        Me.chkDaySun.UseVisualStyleBackColor = False
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(42, 38)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(377, 38)
        Me.Label29.TabIndex = 141
        Me.Label29.Tag = ""
        Me.Label29.Text = "Select your company's working days and the number of  hours you work each day."
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(0, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(457, 28)
        Me.Label22.TabIndex = 140
        Me.Label22.Text = "Working Days"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Controls.Add(Me.txtNotifyMinutes)
        Me.UltraTabPageControl12.Controls.Add(Me.Label45)
        Me.UltraTabPageControl12.Controls.Add(Me.Label37)
        Me.UltraTabPageControl12.Controls.Add(Me.Label44)
        Me.UltraTabPageControl12.Controls.Add(Me.Label32)
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(458, 321)
        '
        'txtNotifyMinutes
        '
        Me.txtNotifyMinutes.AcceptsReturn = True
        Me.txtNotifyMinutes.BackColor = System.Drawing.SystemColors.Window
        Me.txtNotifyMinutes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNotifyMinutes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotifyMinutes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNotifyMinutes.Location = New System.Drawing.Point(197, 166)
        Me.txtNotifyMinutes.MaxLength = 4
        Me.txtNotifyMinutes.Name = "txtNotifyMinutes"
        Me.txtNotifyMinutes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNotifyMinutes.Size = New System.Drawing.Size(39, 20)
        Me.txtNotifyMinutes.TabIndex = 143
        Me.txtNotifyMinutes.Text = "60"
        Me.txtNotifyMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label45.Location = New System.Drawing.Point(245, 166)
        Me.Label45.Name = "Label45"
        Me.Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label45.Size = New System.Drawing.Size(78, 22)
        Me.Label45.TabIndex = 145
        Me.Label45.Text = "Minutes."
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.Location = New System.Drawing.Point(45, 166)
        Me.Label37.Name = "Label37"
        Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label37.Size = New System.Drawing.Size(146, 26)
        Me.Label37.TabIndex = 144
        Me.Label37.Text = "Check every "
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(43, 72)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(400, 40)
        Me.Label44.TabIndex = 142
        Me.Label44.Tag = ""
        Me.Label44.Text = "How often do you want BillQuick Agent to check the database for missing or incompl" & _
            "ete time sheets?"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(0, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(457, 28)
        Me.Label32.TabIndex = 141
        Me.Label32.Text = "Monitor Frequency"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Controls.Add(Me.Label4)
        Me.UltraTabPageControl13.Controls.Add(Me.GroupBox6)
        Me.UltraTabPageControl13.Controls.Add(Me.Label43)
        Me.UltraTabPageControl13.Controls.Add(Me.ChKWarning)
        Me.UltraTabPageControl13.Controls.Add(Me.ChKLoadApp)
        Me.UltraTabPageControl13.Controls.Add(Me.Label39)
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(458, 321)
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(22, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(408, 50)
        Me.Label4.TabIndex = 147
        Me.Label4.Tag = ""
        Me.Label4.Text = "Please select how BillQuick Agent will send email. The SMTP option requires addit" & _
            "ional information."
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.cmdSMTPSettings)
        Me.GroupBox6.Controls.Add(Me.optUseSMTP)
        Me.GroupBox6.Controls.Add(Me.optUseMAPI)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox6.Location = New System.Drawing.Point(22, 110)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(388, 52)
        Me.GroupBox6.TabIndex = 146
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Send Email Using"
        '
        'cmdSMTPSettings
        '
        Me.cmdSMTPSettings.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdSMTPSettings.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSMTPSettings.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdSMTPSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSMTPSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSMTPSettings.Image = CType(resources.GetObject("cmdSMTPSettings.Image"), System.Drawing.Image)
        Me.cmdSMTPSettings.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdSMTPSettings.Location = New System.Drawing.Point(232, 12)
        Me.cmdSMTPSettings.Name = "cmdSMTPSettings"
        Me.cmdSMTPSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSMTPSettings.Size = New System.Drawing.Size(142, 32)
        Me.cmdSMTPSettings.TabIndex = 2
        Me.cmdSMTPSettings.Text = "SMTP Email Settin&gs"
        Me.cmdSMTPSettings.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSMTPSettings.UseVisualStyleBackColor = False
        '
        'optUseSMTP
        '
        Me.optUseSMTP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUseSMTP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUseSMTP.Location = New System.Drawing.Point(120, 26)
        Me.optUseSMTP.Name = "optUseSMTP"
        Me.optUseSMTP.Size = New System.Drawing.Size(56, 18)
        Me.optUseSMTP.TabIndex = 1
        Me.optUseSMTP.Text = "SMTP"
        '
        'optUseMAPI
        '
        Me.optUseMAPI.Checked = True
        Me.optUseMAPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUseMAPI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUseMAPI.Location = New System.Drawing.Point(40, 26)
        Me.optUseMAPI.Name = "optUseMAPI"
        Me.optUseMAPI.Size = New System.Drawing.Size(56, 18)
        Me.optUseMAPI.TabIndex = 0
        Me.optUseMAPI.TabStop = True
        Me.optUseMAPI.Text = "MAPI"
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label43.Location = New System.Drawing.Point(22, 180)
        Me.Label43.Name = "Label43"
        Me.Label43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label43.Size = New System.Drawing.Size(408, 70)
        Me.Label43.TabIndex = 145
        Me.Label43.Tag = ""
        Me.Label43.Text = "BillQuick Agent can start automatically when you turn on your computer. On exit, i" & _
            "t typically asks for your confirmation. Please check the appropriate options."
        '
        'ChKWarning
        '
        Me.ChKWarning.BackColor = System.Drawing.Color.Transparent
        Me.ChKWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChKWarning.Location = New System.Drawing.Point(102, 282)
        Me.ChKWarning.Name = "ChKWarning"
        Me.ChKWarning.Size = New System.Drawing.Size(232, 24)
        Me.ChKWarning.TabIndex = 144
        Me.ChKWarning.Text = "Skip Warning on Exit"
        Me.ChKWarning.UseVisualStyleBackColor = False
        '
        'ChKLoadApp
        '
        Me.ChKLoadApp.BackColor = System.Drawing.Color.Transparent
        Me.ChKLoadApp.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChKLoadApp.Location = New System.Drawing.Point(102, 251)
        Me.ChKLoadApp.Name = "ChKLoadApp"
        Me.ChKLoadApp.Size = New System.Drawing.Size(232, 24)
        Me.ChKLoadApp.TabIndex = 143
        Me.ChKLoadApp.Text = "Load Application on Startup"
        Me.ChKLoadApp.UseVisualStyleBackColor = False
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(0, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(457, 28)
        Me.Label39.TabIndex = 142
        Me.Label39.Text = "Remember Settings"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraTabPageControl14
        '
        Me.UltraTabPageControl14.Controls.Add(Me.cmdAutoUpdate)
        Me.UltraTabPageControl14.Controls.Add(Me.txtAutoUpdatefolder)
        Me.UltraTabPageControl14.Controls.Add(Me.chkAutoUpdateLoc)
        Me.UltraTabPageControl14.Controls.Add(Me.Label50)
        Me.UltraTabPageControl14.Controls.Add(Me.GroupBox2)
        Me.UltraTabPageControl14.Controls.Add(Me.Label49)
        Me.UltraTabPageControl14.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl14.Name = "UltraTabPageControl14"
        Me.UltraTabPageControl14.Size = New System.Drawing.Size(458, 321)
        '
        'cmdAutoUpdate
        '
        Me.cmdAutoUpdate.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdAutoUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAutoUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAutoUpdate.Image = CType(resources.GetObject("cmdAutoUpdate.Image"), System.Drawing.Image)
        Me.cmdAutoUpdate.Location = New System.Drawing.Point(369, 194)
        Me.cmdAutoUpdate.Name = "cmdAutoUpdate"
        Me.cmdAutoUpdate.Size = New System.Drawing.Size(30, 26)
        Me.cmdAutoUpdate.TabIndex = 148
        Me.cmdAutoUpdate.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdAutoUpdate.UseVisualStyleBackColor = False
        '
        'txtAutoUpdatefolder
        '
        Me.txtAutoUpdatefolder.BackColor = System.Drawing.Color.AliceBlue
        Me.txtAutoUpdatefolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAutoUpdatefolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAutoUpdatefolder.Location = New System.Drawing.Point(59, 200)
        Me.txtAutoUpdatefolder.Name = "txtAutoUpdatefolder"
        Me.txtAutoUpdatefolder.ReadOnly = True
        Me.txtAutoUpdatefolder.Size = New System.Drawing.Size(304, 20)
        Me.txtAutoUpdatefolder.TabIndex = 147
        '
        'chkAutoUpdateLoc
        '
        Me.chkAutoUpdateLoc.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoUpdateLoc.Checked = True
        Me.chkAutoUpdateLoc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoUpdateLoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAutoUpdateLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoUpdateLoc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAutoUpdateLoc.Location = New System.Drawing.Point(59, 176)
        Me.chkAutoUpdateLoc.Name = "chkAutoUpdateLoc"
        Me.chkAutoUpdateLoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutoUpdateLoc.Size = New System.Drawing.Size(296, 19)
        Me.chkAutoUpdateLoc.TabIndex = 146
        Me.chkAutoUpdateLoc.Text = "Use this Location for Automatic Update Files"
        Me.chkAutoUpdateLoc.UseVisualStyleBackColor = False
        '
        'Label50
        '
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label50.Location = New System.Drawing.Point(33, 55)
        Me.Label50.Name = "Label50"
        Me.Label50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label50.Size = New System.Drawing.Size(408, 47)
        Me.Label50.TabIndex = 145
        Me.Label50.Tag = "2011"
        Me.Label50.Text = "Would you like BillQuick Agent to automatically check for the available updates?"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.OptupdateYes)
        Me.GroupBox2.Controls.Add(Me.OptupdateNo)
        Me.GroupBox2.Location = New System.Drawing.Point(36, 121)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(372, 116)
        Me.GroupBox2.TabIndex = 144
        Me.GroupBox2.TabStop = False
        '
        'OptupdateYes
        '
        Me.OptupdateYes.Checked = True
        Me.OptupdateYes.ForeColor = System.Drawing.Color.RoyalBlue
        Me.OptupdateYes.Location = New System.Drawing.Point(128, 15)
        Me.OptupdateYes.Name = "OptupdateYes"
        Me.OptupdateYes.Size = New System.Drawing.Size(56, 24)
        Me.OptupdateYes.TabIndex = 0
        Me.OptupdateYes.TabStop = True
        Me.OptupdateYes.Text = "Yes"
        '
        'OptupdateNo
        '
        Me.OptupdateNo.ForeColor = System.Drawing.Color.RoyalBlue
        Me.OptupdateNo.Location = New System.Drawing.Point(202, 15)
        Me.OptupdateNo.Name = "OptupdateNo"
        Me.OptupdateNo.Size = New System.Drawing.Size(48, 24)
        Me.OptupdateNo.TabIndex = 0
        Me.OptupdateNo.Text = "No"
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(0, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(457, 28)
        Me.Label49.TabIndex = 143
        Me.Label49.Text = "Check for Updates?"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'UltraTabPageControl15
        '
        Me.UltraTabPageControl15.Controls.Add(Me.Label59)
        Me.UltraTabPageControl15.Controls.Add(Me.Label58)
        Me.UltraTabPageControl15.Controls.Add(Me.Label57)
        Me.UltraTabPageControl15.Controls.Add(Me.Label56)
        Me.UltraTabPageControl15.Controls.Add(Me.Label55)
        Me.UltraTabPageControl15.Controls.Add(Me.Label54)
        Me.UltraTabPageControl15.Controls.Add(Me.Label53)
        Me.UltraTabPageControl15.Controls.Add(Me.Label52)
        Me.UltraTabPageControl15.Controls.Add(Me.Label60)
        Me.UltraTabPageControl15.Controls.Add(Me.Label61)
        Me.UltraTabPageControl15.Controls.Add(Me.Label62)
        Me.UltraTabPageControl15.Controls.Add(Me._lblStep_8)
        Me.UltraTabPageControl15.Controls.Add(Me.Label51)
        Me.UltraTabPageControl15.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl15.Name = "UltraTabPageControl15"
        Me.UltraTabPageControl15.Size = New System.Drawing.Size(458, 321)
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.Color.Transparent
        Me.Label59.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label59.Location = New System.Drawing.Point(210, 256)
        Me.Label59.Name = "Label59"
        Me.Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label59.Size = New System.Drawing.Size(152, 24)
        Me.Label59.TabIndex = 169
        Me.Label59.Tag = "3001"
        Me.Label59.Text = "www.vendor.example"
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.Transparent
        Me.Label58.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label58.Location = New System.Drawing.Point(210, 234)
        Me.Label58.Name = "Label58"
        Me.Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label58.Size = New System.Drawing.Size(152, 24)
        Me.Label58.TabIndex = 168
        Me.Label58.Tag = "3001"
        Me.Label58.Text = "sales@vendor.example"
        '
        'Label57
        '
        Me.Label57.BackColor = System.Drawing.Color.Transparent
        Me.Label57.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.Location = New System.Drawing.Point(210, 210)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(152, 24)
        Me.Label57.TabIndex = 167
        Me.Label57.Text = "(555) 010-0002"
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.Color.Transparent
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.Location = New System.Drawing.Point(210, 186)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(152, 24)
        Me.Label56.TabIndex = 166
        Me.Label56.Text = "(555) 010-0001"
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label55.Location = New System.Drawing.Point(210, 162)
        Me.Label55.Name = "Label55"
        Me.Label55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label55.Size = New System.Drawing.Size(152, 24)
        Me.Label55.TabIndex = 165
        Me.Label55.Tag = "3001"
        Me.Label55.Text = "support@vendor.example"
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label54.Location = New System.Drawing.Point(210, 138)
        Me.Label54.Name = "Label54"
        Me.Label54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label54.Size = New System.Drawing.Size(152, 24)
        Me.Label54.TabIndex = 164
        Me.Label54.Tag = "3001"
        Me.Label54.Text = "(555) 010-0003"
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.Location = New System.Drawing.Point(74, 210)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(129, 24)
        Me.Label53.TabIndex = 163
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label52.Location = New System.Drawing.Point(54, 256)
        Me.Label52.Name = "Label52"
        Me.Label52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label52.Size = New System.Drawing.Size(139, 24)
        Me.Label52.TabIndex = 162
        Me.Label52.Tag = "3001"
        Me.Label52.Text = "BillQuick Web Site:"
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.Transparent
        Me.Label60.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label60.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label60.Location = New System.Drawing.Point(54, 186)
        Me.Label60.Name = "Label60"
        Me.Label60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label60.Size = New System.Drawing.Size(139, 24)
        Me.Label60.TabIndex = 161
        Me.Label60.Tag = "3001"
        Me.Label60.Text = "Sales:   "
        '
        'Label61
        '
        Me.Label61.BackColor = System.Drawing.Color.Transparent
        Me.Label61.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label61.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label61.Location = New System.Drawing.Point(54, 138)
        Me.Label61.Name = "Label61"
        Me.Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label61.Size = New System.Drawing.Size(139, 24)
        Me.Label61.TabIndex = 160
        Me.Label61.Tag = "3001"
        Me.Label61.Text = "Technical Support: "
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label62.Location = New System.Drawing.Point(12, 106)
        Me.Label62.Name = "Label62"
        Me.Label62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label62.Size = New System.Drawing.Size(425, 24)
        Me.Label62.TabIndex = 159
        Me.Label62.Tag = "3001"
        Me.Label62.Text = "Please note down the following important contact information:"
        '
        '_lblStep_8
        '
        Me._lblStep_8.BackColor = System.Drawing.Color.Transparent
        Me._lblStep_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblStep_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._lblStep_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._lblStep_8.Location = New System.Drawing.Point(18, 49)
        Me._lblStep_8.Name = "_lblStep_8"
        Me._lblStep_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblStep_8.Size = New System.Drawing.Size(416, 57)
        Me._lblStep_8.TabIndex = 158
        Me._lblStep_8.Tag = "3001"
        Me._lblStep_8.Text = "Thank you for taking time to complete the BillQuick Agent interview. To update yo" & _
            "ur information, please click the Finish button."
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Black
        Me.Label51.Location = New System.Drawing.Point(0, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(457, 28)
        Me.Label51.TabIndex = 144
        Me.Label51.Text = "Finish!"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.AliceBlue
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.D1)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.lblAutoUpdates)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.L)
        Me.Panel1.Controls.Add(Me.lblNotify)
        Me.Panel1.Controls.Add(Me.lblTCRule)
        Me.Panel1.Controls.Add(Me.lblWelcome)
        Me.Panel1.Controls.Add(Me.lblDBType)
        Me.Panel1.Controls.Add(Me.lblBQDB)
        Me.Panel1.Controls.Add(Me.lblCoName)
        Me.Panel1.Controls.Add(Me.lblSettings)
        Me.Panel1.Controls.Add(Me.lblAgentLogin)
        Me.Panel1.Controls.Add(Me.J)
        Me.Panel1.Controls.Add(Me.I)
        Me.Panel1.Controls.Add(Me.A)
        Me.Panel1.Controls.Add(Me.B)
        Me.Panel1.Controls.Add(Me.C)
        Me.Panel1.Controls.Add(Me.D)
        Me.Panel1.Controls.Add(Me.F)
        Me.Panel1.Controls.Add(Me.H)
        Me.Panel1.Controls.Add(Me.G)
        Me.Panel1.Controls.Add(Me.K)
        Me.Panel1.Location = New System.Drawing.Point(-1, -1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(177, 321)
        Me.Panel1.TabIndex = 62
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label14.Location = New System.Drawing.Point(30, 119)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(131, 15)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Select Agent Database"
        '
        'D1
        '
        Me.D1.Image = CType(resources.GetObject("D1.Image"), System.Drawing.Image)
        Me.D1.Location = New System.Drawing.Point(2, 120)
        Me.D1.Name = "D1"
        Me.D1.Size = New System.Drawing.Size(28, 14)
        Me.D1.TabIndex = 16
        Me.D1.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label5.Location = New System.Drawing.Point(30, 191)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(82, 15)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Working Days"
        '
        'lblAutoUpdates
        '
        Me.lblAutoUpdates.AutoSize = True
        Me.lblAutoUpdates.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoUpdates.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblAutoUpdates.Location = New System.Drawing.Point(30, 265)
        Me.lblAutoUpdates.Name = "lblAutoUpdates"
        Me.lblAutoUpdates.Size = New System.Drawing.Size(110, 15)
        Me.lblAutoUpdates.TabIndex = 11
        Me.lblAutoUpdates.Text = "Automatic Updates"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label3.Location = New System.Drawing.Point(30, 289)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 15)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Finish"
        '
        'L
        '
        Me.L.Image = CType(resources.GetObject("L.Image"), System.Drawing.Image)
        Me.L.Location = New System.Drawing.Point(0, 288)
        Me.L.Name = "L"
        Me.L.Size = New System.Drawing.Size(28, 14)
        Me.L.TabIndex = 12
        Me.L.Visible = False
        '
        'lblNotify
        '
        Me.lblNotify.BackColor = System.Drawing.Color.Transparent
        Me.lblNotify.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotify.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblNotify.Location = New System.Drawing.Point(30, 215)
        Me.lblNotify.Name = "lblNotify"
        Me.lblNotify.Size = New System.Drawing.Size(136, 17)
        Me.lblNotify.TabIndex = 8
        Me.lblNotify.Text = "Notification Frequency"
        '
        'lblTCRule
        '
        Me.lblTCRule.AutoSize = True
        Me.lblTCRule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTCRule.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblTCRule.Location = New System.Drawing.Point(30, 167)
        Me.lblTCRule.Name = "lblTCRule"
        Me.lblTCRule.Size = New System.Drawing.Size(136, 15)
        Me.lblTCRule.TabIndex = 2
        Me.lblTCRule.Text = "Time Card Check Rules"
        '
        'lblWelcome
        '
        Me.lblWelcome.AutoSize = True
        Me.lblWelcome.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcome.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblWelcome.Location = New System.Drawing.Point(30, 23)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Size = New System.Drawing.Size(59, 15)
        Me.lblWelcome.TabIndex = 0
        Me.lblWelcome.Text = "Welcome"
        '
        'lblDBType
        '
        Me.lblDBType.AutoSize = True
        Me.lblDBType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDBType.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblDBType.Location = New System.Drawing.Point(30, 47)
        Me.lblDBType.Name = "lblDBType"
        Me.lblDBType.Size = New System.Drawing.Size(126, 15)
        Me.lblDBType.TabIndex = 0
        Me.lblDBType.Text = "Select Database Type"
        '
        'lblBQDB
        '
        Me.lblBQDB.AutoSize = True
        Me.lblBQDB.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBQDB.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblBQDB.Location = New System.Drawing.Point(30, 71)
        Me.lblBQDB.Name = "lblBQDB"
        Me.lblBQDB.Size = New System.Drawing.Size(148, 15)
        Me.lblBQDB.TabIndex = 0
        Me.lblBQDB.Text = "Select BillQuick Database"
        '
        'lblCoName
        '
        Me.lblCoName.AutoSize = True
        Me.lblCoName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCoName.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblCoName.Location = New System.Drawing.Point(30, 95)
        Me.lblCoName.Name = "lblCoName"
        Me.lblCoName.Size = New System.Drawing.Size(96, 15)
        Me.lblCoName.TabIndex = 0
        Me.lblCoName.Text = "Company Name"
        '
        'lblSettings
        '
        Me.lblSettings.AutoSize = True
        Me.lblSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSettings.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblSettings.Location = New System.Drawing.Point(30, 241)
        Me.lblSettings.Name = "lblSettings"
        Me.lblSettings.Size = New System.Drawing.Size(117, 15)
        Me.lblSettings.TabIndex = 0
        Me.lblSettings.Text = "Remember Settings"
        '
        'lblAgentLogin
        '
        Me.lblAgentLogin.AutoSize = True
        Me.lblAgentLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAgentLogin.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblAgentLogin.Location = New System.Drawing.Point(30, 143)
        Me.lblAgentLogin.Name = "lblAgentLogin"
        Me.lblAgentLogin.Size = New System.Drawing.Size(101, 15)
        Me.lblAgentLogin.TabIndex = 0
        Me.lblAgentLogin.Text = "Agent User Login"
        '
        'J
        '
        Me.J.Image = CType(resources.GetObject("J.Image"), System.Drawing.Image)
        Me.J.Location = New System.Drawing.Point(2, 240)
        Me.J.Name = "J"
        Me.J.Size = New System.Drawing.Size(28, 14)
        Me.J.TabIndex = 5
        Me.J.Visible = False
        '
        'I
        '
        Me.I.Image = CType(resources.GetObject("I.Image"), System.Drawing.Image)
        Me.I.Location = New System.Drawing.Point(2, 216)
        Me.I.Name = "I"
        Me.I.Size = New System.Drawing.Size(28, 14)
        Me.I.TabIndex = 3
        Me.I.Visible = False
        '
        'A
        '
        Me.A.Image = CType(resources.GetObject("A.Image"), System.Drawing.Image)
        Me.A.Location = New System.Drawing.Point(2, 24)
        Me.A.Name = "A"
        Me.A.Size = New System.Drawing.Size(28, 14)
        Me.A.TabIndex = 1
        Me.A.Visible = False
        '
        'B
        '
        Me.B.Image = CType(resources.GetObject("B.Image"), System.Drawing.Image)
        Me.B.Location = New System.Drawing.Point(2, 48)
        Me.B.Name = "B"
        Me.B.Size = New System.Drawing.Size(28, 14)
        Me.B.TabIndex = 1
        Me.B.Visible = False
        '
        'C
        '
        Me.C.Image = CType(resources.GetObject("C.Image"), System.Drawing.Image)
        Me.C.Location = New System.Drawing.Point(2, 72)
        Me.C.Name = "C"
        Me.C.Size = New System.Drawing.Size(28, 14)
        Me.C.TabIndex = 1
        Me.C.Visible = False
        '
        'D
        '
        Me.D.Image = CType(resources.GetObject("D.Image"), System.Drawing.Image)
        Me.D.Location = New System.Drawing.Point(2, 96)
        Me.D.Name = "D"
        Me.D.Size = New System.Drawing.Size(28, 14)
        Me.D.TabIndex = 1
        Me.D.Visible = False
        '
        'F
        '
        Me.F.BackColor = System.Drawing.Color.Transparent
        Me.F.Image = CType(resources.GetObject("F.Image"), System.Drawing.Image)
        Me.F.Location = New System.Drawing.Point(2, 144)
        Me.F.Name = "F"
        Me.F.Size = New System.Drawing.Size(28, 14)
        Me.F.TabIndex = 1
        Me.F.Visible = False
        '
        'H
        '
        Me.H.Image = CType(resources.GetObject("H.Image"), System.Drawing.Image)
        Me.H.Location = New System.Drawing.Point(2, 192)
        Me.H.Name = "H"
        Me.H.Size = New System.Drawing.Size(28, 14)
        Me.H.TabIndex = 1
        Me.H.Visible = False
        '
        'G
        '
        Me.G.Image = CType(resources.GetObject("G.Image"), System.Drawing.Image)
        Me.G.Location = New System.Drawing.Point(2, 168)
        Me.G.Name = "G"
        Me.G.Size = New System.Drawing.Size(28, 14)
        Me.G.TabIndex = 1
        Me.G.Visible = False
        '
        'K
        '
        Me.K.Image = CType(resources.GetObject("K.Image"), System.Drawing.Image)
        Me.K.Location = New System.Drawing.Point(2, 264)
        Me.K.Name = "K"
        Me.K.Size = New System.Drawing.Size(28, 14)
        Me.K.TabIndex = 1
        Me.K.Visible = False
        '
        'lblLR
        '
        Me.lblLR.AutoSize = True
        Me.lblLR.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLR.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblLR.Location = New System.Drawing.Point(36, 341)
        Me.lblLR.Name = "lblLR"
        Me.lblLR.Size = New System.Drawing.Size(140, 15)
        Me.lblLR.TabIndex = 0
        Me.lblLR.Text = "Licensing && Registration"
        Me.lblLR.Visible = False
        '
        'Ee
        '
        Me.Ee.Image = CType(resources.GetObject("Ee.Image"), System.Drawing.Image)
        Me.Ee.Location = New System.Drawing.Point(8, 342)
        Me.Ee.Name = "Ee"
        Me.Ee.Size = New System.Drawing.Size(28, 14)
        Me.Ee.TabIndex = 1
        Me.Ee.Visible = False
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.TabControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl5)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl6)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl9)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl10)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl11)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl12)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl13)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl14)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl15)
        Me.UltraTabControl1.Location = New System.Drawing.Point(173, -1)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(458, 321)
        Me.UltraTabControl1.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.OneNote
        Me.UltraTabControl1.TabIndex = 15
        Welcome.Key = "Welcome"
        Welcome.TabPage = Me.TabControl1
        Welcome.Text = "Welcome"
        DBType.Key = "DBType"
        DBType.TabPage = Me.UltraTabPageControl2
        DBType.Text = "DBType"
        BQDF.Key = "BQDF"
        BQDF.TabPage = Me.UltraTabPageControl3
        BQDF.Text = "BQDF"
        CoName.Key = "CoName"
        CoName.TabPage = Me.UltraTabPageControl4
        CoName.Text = "CoName"
        LicReg.Key = "LicReg"
        LicReg.TabPage = Me.UltraTabPageControl5
        LicReg.Text = "LicReg"
        AgentDF.Key = "AgentDF"
        AgentDF.TabPage = Me.UltraTabPageControl6
        AgentDF.Text = "AgentDF"
        UsrLogin.Key = "UsrLogin"
        UsrLogin.TabPage = Me.UltraTabPageControl9
        UsrLogin.Text = "UsrLogin"
        TCRule.Key = "TCRule"
        TCRule.TabPage = Me.UltraTabPageControl10
        TCRule.Text = "TCRule"
        WorkingDays.Key = "WorkingDays"
        WorkingDays.TabPage = Me.UltraTabPageControl11
        WorkingDays.Text = "WorkingDays"
        Notify.Key = "Notify"
        Notify.TabPage = Me.UltraTabPageControl12
        Notify.Text = "Notify"
        Settings.Key = "Settings"
        Settings.TabPage = Me.UltraTabPageControl13
        Settings.Text = "Settings"
        AutoUpdates.Key = "AutoUpdates"
        AutoUpdates.TabPage = Me.UltraTabPageControl14
        AutoUpdates.Text = "AutoUpdates"
        Finish.Key = "Finish"
        Finish.TabPage = Me.UltraTabPageControl15
        Finish.Text = "Finish"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Welcome, DBType, BQDF, CoName, LicReg, AgentDF, UsrLogin, TCRule, WorkingDays, Notify, Settings, AutoUpdates, Finish})
        Me.UltraTabControl1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.VisualStudio2005
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(458, 321)
        '
        'btnFinish
        '
        Me.btnFinish.BackColor = System.Drawing.Color.Ivory
        Me.btnFinish.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnFinish.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFinish.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFinish.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnFinish.Image = CType(resources.GetObject("btnFinish.Image"), System.Drawing.Image)
        Me.btnFinish.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnFinish.Location = New System.Drawing.Point(568, 331)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnFinish.Size = New System.Drawing.Size(48, 48)
        Me.btnFinish.TabIndex = 65
        Me.btnFinish.Tag = "104"
        Me.btnFinish.Text = "&Finish"
        Me.btnFinish.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFinish.UseVisualStyleBackColor = False
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.Color.Ivory
        Me.btnNext.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnNext.Location = New System.Drawing.Point(512, 331)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnNext.Size = New System.Drawing.Size(48, 48)
        Me.btnNext.TabIndex = 64
        Me.btnNext.Tag = "103"
        Me.btnNext.Text = "&Next "
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnPrevious
        '
        Me.btnPrevious.BackColor = System.Drawing.Color.Ivory
        Me.btnPrevious.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPrevious.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnPrevious.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrevious.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrevious.Image = CType(resources.GetObject("btnPrevious.Image"), System.Drawing.Image)
        Me.btnPrevious.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPrevious.Location = New System.Drawing.Point(456, 331)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrevious.Size = New System.Drawing.Size(48, 48)
        Me.btnPrevious.TabIndex = 68
        Me.btnPrevious.Tag = "102"
        Me.btnPrevious.Text = "Bac&k"
        Me.btnPrevious.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPrevious.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.Ivory
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Image = My.Resources.Resources.Close
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(400, 331)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(48, 48)
        Me.btnCancel.TabIndex = 67
        Me.btnCancel.Tag = "101"
        Me.btnCancel.Text = "&Close"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.Ivory
        Me.btnHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnHelp.Image = My.Resources.Resources.Help1
        Me.btnHelp.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnHelp.Location = New System.Drawing.Point(344, 331)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnHelp.Size = New System.Drawing.Size(48, 48)
        Me.btnHelp.TabIndex = 66
        Me.btnHelp.Tag = "100"
        Me.btnHelp.Text = "&Help"
        Me.btnHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHelp.UseVisualStyleBackColor = False
        '
        'Label18
        '
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label18.Location = New System.Drawing.Point(3, 322)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(629, 2)
        Me.Label18.TabIndex = 63
        '
        'FrmStartUp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Ivory
        Me.ClientSize = New System.Drawing.Size(635, 385)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnFinish)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me.lblLR)
        Me.Controls.Add(Me.Ee)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmStartUp"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "BillQuick Agent 2009 StartUp Interview"
        Me.TabControl1.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.GrpSQL.ResumeLayout(False)
        Me.GrpSQL.PerformLayout()
        Me.GrpAccess.ResumeLayout(False)
        Me.GrpAccess.PerformLayout()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl4.PerformLayout()
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl5.PerformLayout()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.UltraTabPageControl9.ResumeLayout(False)
        Me.UltraTabPageControl9.PerformLayout()
        Me.UltraTabPageControl10.ResumeLayout(False)
        Me.UltraTabPageControl10.PerformLayout()
        Me.UltraTabPageControl11.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.UltraTabPageControl12.ResumeLayout(False)
        Me.UltraTabPageControl12.PerformLayout()
        Me.UltraTabPageControl13.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.UltraTabPageControl14.ResumeLayout(False)
        Me.UltraTabPageControl14.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.UltraTabPageControl15.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region
End Class
