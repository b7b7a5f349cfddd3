Partial Class frmEmpRules
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim kHelp As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim kApply As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kApply", "")
        Dim kExit As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kExit")
        Dim kHelpTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim UltraToolbarToolbarsManager_Toolbars_Appearance_0 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim kApplyTool As Infragistics.Win.UltraWinToolbars.StateButtonTool = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kApply", "")
        Dim UltraToolbarToolbarsManager_Toolbars_Appearance_1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmpRules))
        Dim UltraToolbarToolbarsManager_Toolbars_Appearance_3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim kExitTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kExit")
        Dim UltraToolbarToolbarsManager_Toolbars_Appearance_2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolbarToolbarsManager_Toolbars_Appearance_4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.txtSatHrs = New System.Windows.Forms.TextBox
        Me.txtFriHrs = New System.Windows.Forms.TextBox
        Me.txtThuHrs = New System.Windows.Forms.TextBox
        Me.txtWedHrs = New System.Windows.Forms.TextBox
        Me.txtTueHrs = New System.Windows.Forms.TextBox
        Me.txtMonHrs = New System.Windows.Forms.TextBox
        Me.txtSunHrs = New System.Windows.Forms.TextBox
        Me.lblEachDayHrs = New System.Windows.Forms.Label
        Me.chkDaySun = New System.Windows.Forms.CheckBox
        Me.chkDayMon = New System.Windows.Forms.CheckBox
        Me.chkDayTue = New System.Windows.Forms.CheckBox
        Me.chkDayWed = New System.Windows.Forms.CheckBox
        Me.chkDayThur = New System.Windows.Forms.CheckBox
        Me.chkDayFri = New System.Windows.Forms.CheckBox
        Me.chkDaySat = New System.Windows.Forms.CheckBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtDailyGrace = New System.Windows.Forms.TextBox
        Me.txtWeeklyGrace = New System.Windows.Forms.TextBox
        Me.chkDaily = New System.Windows.Forms.CheckBox
        Me.chkWeekly = New System.Windows.Forms.CheckBox
        Me.chkEmployee = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.ApplyGroup = New System.Windows.Forms.RadioButton
        Me.cmbAPEmpGp = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmbAPEmp = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.ApplyEmp = New System.Windows.Forms.RadioButton
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.cmbBQEmpGp = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cmbBQEmp = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.optBQGroup = New System.Windows.Forms.RadioButton
        Me.optBQEmp = New System.Windows.Forms.RadioButton
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.optDelEmp = New System.Windows.Forms.RadioButton
        Me.cmbAPEmpDel = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Label7 = New System.Windows.Forms.Label
        Me.optDelGroup = New System.Windows.Forms.RadioButton
        Me.cmbAPEmpDelGp = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.Label8 = New System.Windows.Forms.Label
        Me.TB = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.frmEmpRules_Fill_Panel = New System.Windows.Forms.Panel
        Me.frmEmpRules_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.Frame5.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame6.SuspendLayout()
        CType(Me.cmbAPEmpGp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAPEmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame4.SuspendLayout()
        CType(Me.cmbBQEmpGp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbBQEmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.cmbAPEmpDel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAPEmpDelGp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmEmpRules_Fill_Panel.SuspendLayout()
        Me.frmEmpRules_Fill_Panel_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.AliceBlue
        Me.Frame5.Controls.Add(Me.Label2)
        Me.Frame5.Controls.Add(Me.Frame3)
        Me.Frame5.Controls.Add(Me.Frame2)
        Me.Frame5.Controls.Add(Me.Frame6)
        Me.Frame5.Controls.Add(Me.Frame4)
        Me.Frame5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Frame5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame5.Location = New System.Drawing.Point(6, 2)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Frame5.Size = New System.Drawing.Size(455, 366)
        Me.Frame5.TabIndex = 30
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Settings and Rules"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2.Location = New System.Drawing.Point(8, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(220, 16)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Show Rules And Working Days For"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.AliceBlue
        Me.Frame3.Controls.Add(Me.txtSatHrs)
        Me.Frame3.Controls.Add(Me.txtFriHrs)
        Me.Frame3.Controls.Add(Me.txtThuHrs)
        Me.Frame3.Controls.Add(Me.txtWedHrs)
        Me.Frame3.Controls.Add(Me.txtTueHrs)
        Me.Frame3.Controls.Add(Me.txtMonHrs)
        Me.Frame3.Controls.Add(Me.txtSunHrs)
        Me.Frame3.Controls.Add(Me.lblEachDayHrs)
        Me.Frame3.Controls.Add(Me.chkDaySun)
        Me.Frame3.Controls.Add(Me.chkDayMon)
        Me.Frame3.Controls.Add(Me.chkDayTue)
        Me.Frame3.Controls.Add(Me.chkDayWed)
        Me.Frame3.Controls.Add(Me.chkDayThur)
        Me.Frame3.Controls.Add(Me.chkDayFri)
        Me.Frame3.Controls.Add(Me.chkDaySat)
        Me.Frame3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(232, 20)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(216, 254)
        Me.Frame3.TabIndex = 34
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Checked Working Days For Hours"
        '
        'txtSatHrs
        '
        Me.txtSatHrs.AcceptsReturn = True
        Me.txtSatHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtSatHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSatHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSatHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSatHrs.Location = New System.Drawing.Point(132, 224)
        Me.txtSatHrs.MaxLength = 5
        Me.txtSatHrs.Name = "txtSatHrs"
        Me.txtSatHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSatHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtSatHrs.TabIndex = 64
        Me.txtSatHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFriHrs
        '
        Me.txtFriHrs.AcceptsReturn = True
        Me.txtFriHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtFriHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFriHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFriHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFriHrs.Location = New System.Drawing.Point(132, 196)
        Me.txtFriHrs.MaxLength = 5
        Me.txtFriHrs.Name = "txtFriHrs"
        Me.txtFriHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFriHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtFriHrs.TabIndex = 63
        Me.txtFriHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtThuHrs
        '
        Me.txtThuHrs.AcceptsReturn = True
        Me.txtThuHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtThuHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtThuHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtThuHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtThuHrs.Location = New System.Drawing.Point(132, 168)
        Me.txtThuHrs.MaxLength = 5
        Me.txtThuHrs.Name = "txtThuHrs"
        Me.txtThuHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtThuHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtThuHrs.TabIndex = 62
        Me.txtThuHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWedHrs
        '
        Me.txtWedHrs.AcceptsReturn = True
        Me.txtWedHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtWedHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWedHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWedHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWedHrs.Location = New System.Drawing.Point(132, 140)
        Me.txtWedHrs.MaxLength = 5
        Me.txtWedHrs.Name = "txtWedHrs"
        Me.txtWedHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWedHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtWedHrs.TabIndex = 61
        Me.txtWedHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTueHrs
        '
        Me.txtTueHrs.AcceptsReturn = True
        Me.txtTueHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtTueHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTueHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTueHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTueHrs.Location = New System.Drawing.Point(132, 112)
        Me.txtTueHrs.MaxLength = 5
        Me.txtTueHrs.Name = "txtTueHrs"
        Me.txtTueHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTueHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtTueHrs.TabIndex = 60
        Me.txtTueHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtMonHrs
        '
        Me.txtMonHrs.AcceptsReturn = True
        Me.txtMonHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtMonHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMonHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMonHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMonHrs.Location = New System.Drawing.Point(132, 84)
        Me.txtMonHrs.MaxLength = 5
        Me.txtMonHrs.Name = "txtMonHrs"
        Me.txtMonHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMonHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtMonHrs.TabIndex = 59
        Me.txtMonHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSunHrs
        '
        Me.txtSunHrs.AcceptsReturn = True
        Me.txtSunHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtSunHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSunHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSunHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSunHrs.Location = New System.Drawing.Point(132, 54)
        Me.txtSunHrs.MaxLength = 5
        Me.txtSunHrs.Name = "txtSunHrs"
        Me.txtSunHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSunHrs.Size = New System.Drawing.Size(48, 20)
        Me.txtSunHrs.TabIndex = 58
        Me.txtSunHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblEachDayHrs
        '
        Me.lblEachDayHrs.BackColor = System.Drawing.Color.Transparent
        Me.lblEachDayHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEachDayHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEachDayHrs.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblEachDayHrs.Location = New System.Drawing.Point(118, 28)
        Me.lblEachDayHrs.Name = "lblEachDayHrs"
        Me.lblEachDayHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEachDayHrs.Size = New System.Drawing.Size(85, 14)
        Me.lblEachDayHrs.TabIndex = 57
        Me.lblEachDayHrs.Text = "Hours Required:"
        '
        'chkDaySun
        '
        Me.chkDaySun.BackColor = System.Drawing.Color.Transparent
        Me.chkDaySun.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDaySun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDaySun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDaySun.Location = New System.Drawing.Point(28, 56)
        Me.chkDaySun.Name = "chkDaySun"
        Me.chkDaySun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDaySun.Size = New System.Drawing.Size(80, 17)
        Me.chkDaySun.TabIndex = 6
        Me.chkDaySun.Text = "Sunday"
        Me.chkDaySun.UseVisualStyleBackColor = False
        '
        'chkDayMon
        '
        Me.chkDayMon.BackColor = System.Drawing.Color.Transparent
        Me.chkDayMon.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayMon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayMon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayMon.Location = New System.Drawing.Point(28, 86)
        Me.chkDayMon.Name = "chkDayMon"
        Me.chkDayMon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayMon.Size = New System.Drawing.Size(80, 17)
        Me.chkDayMon.TabIndex = 7
        Me.chkDayMon.Text = "Monday"
        Me.chkDayMon.UseVisualStyleBackColor = False
        '
        'chkDayTue
        '
        Me.chkDayTue.BackColor = System.Drawing.Color.Transparent
        Me.chkDayTue.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayTue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayTue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayTue.Location = New System.Drawing.Point(28, 114)
        Me.chkDayTue.Name = "chkDayTue"
        Me.chkDayTue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayTue.Size = New System.Drawing.Size(80, 17)
        Me.chkDayTue.TabIndex = 8
        Me.chkDayTue.Text = "Tuesday"
        Me.chkDayTue.UseVisualStyleBackColor = False
        '
        'chkDayWed
        '
        Me.chkDayWed.BackColor = System.Drawing.Color.Transparent
        Me.chkDayWed.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayWed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayWed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayWed.Location = New System.Drawing.Point(28, 142)
        Me.chkDayWed.Name = "chkDayWed"
        Me.chkDayWed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayWed.Size = New System.Drawing.Size(98, 18)
        Me.chkDayWed.TabIndex = 9
        Me.chkDayWed.Text = "Wednesday"
        Me.chkDayWed.UseVisualStyleBackColor = False
        '
        'chkDayThur
        '
        Me.chkDayThur.BackColor = System.Drawing.Color.Transparent
        Me.chkDayThur.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayThur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayThur.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayThur.Location = New System.Drawing.Point(28, 170)
        Me.chkDayThur.Name = "chkDayThur"
        Me.chkDayThur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayThur.Size = New System.Drawing.Size(80, 17)
        Me.chkDayThur.TabIndex = 10
        Me.chkDayThur.Text = "Thursday"
        Me.chkDayThur.UseVisualStyleBackColor = False
        '
        'chkDayFri
        '
        Me.chkDayFri.BackColor = System.Drawing.Color.Transparent
        Me.chkDayFri.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayFri.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayFri.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayFri.Location = New System.Drawing.Point(28, 198)
        Me.chkDayFri.Name = "chkDayFri"
        Me.chkDayFri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayFri.Size = New System.Drawing.Size(80, 17)
        Me.chkDayFri.TabIndex = 11
        Me.chkDayFri.Text = "Friday"
        Me.chkDayFri.UseVisualStyleBackColor = False
        '
        'chkDaySat
        '
        Me.chkDaySat.BackColor = System.Drawing.Color.Transparent
        Me.chkDaySat.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDaySat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDaySat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDaySat.Location = New System.Drawing.Point(28, 226)
        Me.chkDaySat.Name = "chkDaySat"
        Me.chkDaySat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDaySat.Size = New System.Drawing.Size(80, 17)
        Me.chkDaySat.TabIndex = 12
        Me.chkDaySat.Text = "Saturday"
        Me.chkDaySat.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.AliceBlue
        Me.Frame2.Controls.Add(Me.Label20)
        Me.Frame2.Controls.Add(Me.txtDailyGrace)
        Me.Frame2.Controls.Add(Me.txtWeeklyGrace)
        Me.Frame2.Controls.Add(Me.chkDaily)
        Me.Frame2.Controls.Add(Me.chkWeekly)
        Me.Frame2.Controls.Add(Me.chkEmployee)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 106)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(220, 168)
        Me.Frame2.TabIndex = 30
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Using these Rules"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label20.Location = New System.Drawing.Point(112, 72)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(67, 13)
        Me.Label20.TabIndex = 86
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
        Me.txtDailyGrace.Location = New System.Drawing.Point(126, 127)
        Me.txtDailyGrace.MaxLength = 3
        Me.txtDailyGrace.Name = "txtDailyGrace"
        Me.txtDailyGrace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDailyGrace.Size = New System.Drawing.Size(48, 20)
        Me.txtDailyGrace.TabIndex = 85
        Me.txtDailyGrace.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtWeeklyGrace
        '
        Me.txtWeeklyGrace.AcceptsReturn = True
        Me.txtWeeklyGrace.BackColor = System.Drawing.SystemColors.Window
        Me.txtWeeklyGrace.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWeeklyGrace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWeeklyGrace.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWeeklyGrace.Location = New System.Drawing.Point(126, 95)
        Me.txtWeeklyGrace.MaxLength = 3
        Me.txtWeeklyGrace.Name = "txtWeeklyGrace"
        Me.txtWeeklyGrace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWeeklyGrace.Size = New System.Drawing.Size(48, 20)
        Me.txtWeeklyGrace.TabIndex = 84
        Me.txtWeeklyGrace.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'chkDaily
        '
        Me.chkDaily.BackColor = System.Drawing.Color.Transparent
        Me.chkDaily.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDaily.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDaily.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDaily.Location = New System.Drawing.Point(36, 128)
        Me.chkDaily.Name = "chkDaily"
        Me.chkDaily.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDaily.Size = New System.Drawing.Size(64, 17)
        Me.chkDaily.TabIndex = 83
        Me.chkDaily.Text = "Daily"
        Me.chkDaily.UseVisualStyleBackColor = False
        '
        'chkWeekly
        '
        Me.chkWeekly.BackColor = System.Drawing.Color.Transparent
        Me.chkWeekly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWeekly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWeekly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWeekly.Location = New System.Drawing.Point(36, 96)
        Me.chkWeekly.Name = "chkWeekly"
        Me.chkWeekly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWeekly.Size = New System.Drawing.Size(64, 17)
        Me.chkWeekly.TabIndex = 82
        Me.chkWeekly.Text = "Weekly"
        Me.chkWeekly.UseVisualStyleBackColor = False
        '
        'chkEmployee
        '
        Me.chkEmployee.BackColor = System.Drawing.Color.Transparent
        Me.chkEmployee.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEmployee.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmployee.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEmployee.Location = New System.Drawing.Point(16, 24)
        Me.chkEmployee.Name = "chkEmployee"
        Me.chkEmployee.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEmployee.Size = New System.Drawing.Size(168, 17)
        Me.chkEmployee.TabIndex = 2
        Me.chkEmployee.Text = "Check Employee's Time card"
        Me.chkEmployee.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(8, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Frequency:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.AliceBlue
        Me.Frame6.Controls.Add(Me.ApplyGroup)
        Me.Frame6.Controls.Add(Me.cmbAPEmpGp)
        Me.Frame6.Controls.Add(Me.cmbAPEmp)
        Me.Frame6.Controls.Add(Me.ApplyEmp)
        Me.Frame6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Frame6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(8, 32)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(220, 72)
        Me.Frame6.TabIndex = 35
        Me.Frame6.TabStop = False
        '
        'ApplyGroup
        '
        Me.ApplyGroup.BackColor = System.Drawing.Color.Transparent
        Me.ApplyGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyGroup.Location = New System.Drawing.Point(12, 40)
        Me.ApplyGroup.Name = "ApplyGroup"
        Me.ApplyGroup.Size = New System.Drawing.Size(90, 24)
        Me.ApplyGroup.TabIndex = 2
        Me.ApplyGroup.Text = "Group"
        Me.ApplyGroup.UseVisualStyleBackColor = False
        '
        'cmbAPEmpGp
        '
        Appearance2.BackColor = System.Drawing.Color.White
        Me.cmbAPEmpGp.Appearance = Appearance2
        Me.cmbAPEmpGp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAPEmpGp.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbAPEmpGp.Location = New System.Drawing.Point(108, 42)
        Me.cmbAPEmpGp.Name = "cmbAPEmpGp"
        Me.cmbAPEmpGp.Size = New System.Drawing.Size(100, 22)
        Me.cmbAPEmpGp.TabIndex = 3
        '
        'cmbAPEmp
        '
        Appearance1.BackColor = System.Drawing.Color.White
        Me.cmbAPEmp.Appearance = Appearance1
        Me.cmbAPEmp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAPEmp.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbAPEmp.Location = New System.Drawing.Point(108, 14)
        Me.cmbAPEmp.Name = "cmbAPEmp"
        Me.cmbAPEmp.Size = New System.Drawing.Size(100, 22)
        Me.cmbAPEmp.TabIndex = 1
        '
        'ApplyEmp
        '
        Me.ApplyEmp.BackColor = System.Drawing.Color.Transparent
        Me.ApplyEmp.Checked = True
        Me.ApplyEmp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ApplyEmp.Location = New System.Drawing.Point(12, 12)
        Me.ApplyEmp.Name = "ApplyEmp"
        Me.ApplyEmp.Size = New System.Drawing.Size(100, 24)
        Me.ApplyEmp.TabIndex = 0
        Me.ApplyEmp.TabStop = True
        Me.ApplyEmp.Text = "Employee"
        Me.ApplyEmp.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.AliceBlue
        Me.Frame4.Controls.Add(Me.cmbBQEmpGp)
        Me.Frame4.Controls.Add(Me.cmbBQEmp)
        Me.Frame4.Controls.Add(Me.optBQGroup)
        Me.Frame4.Controls.Add(Me.optBQEmp)
        Me.Frame4.Controls.Add(Me.Label6)
        Me.Frame4.Controls.Add(Me.Label1)
        Me.Frame4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Frame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame4.Location = New System.Drawing.Point(8, 276)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(440, 82)
        Me.Frame4.TabIndex = 31
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Based On The Above Shown Rules and Work Days"
        '
        'cmbBQEmpGp
        '
        Appearance4.BackColor = System.Drawing.Color.White
        Me.cmbBQEmpGp.Appearance = Appearance4
        Me.cmbBQEmpGp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbBQEmpGp.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbBQEmpGp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBQEmpGp.Location = New System.Drawing.Point(146, 52)
        Me.cmbBQEmpGp.Name = "cmbBQEmpGp"
        Me.cmbBQEmpGp.Size = New System.Drawing.Size(167, 22)
        Me.cmbBQEmpGp.TabIndex = 30
        '
        'cmbBQEmp
        '
        Appearance3.BackColor = System.Drawing.Color.White
        Me.cmbBQEmp.Appearance = Appearance3
        Me.cmbBQEmp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbBQEmp.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbBQEmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBQEmp.Location = New System.Drawing.Point(146, 24)
        Me.cmbBQEmp.Name = "cmbBQEmp"
        Me.cmbBQEmp.Size = New System.Drawing.Size(167, 22)
        Me.cmbBQEmp.TabIndex = 29
        '
        'optBQGroup
        '
        Me.optBQGroup.BackColor = System.Drawing.Color.Transparent
        Me.optBQGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBQGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBQGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBQGroup.Location = New System.Drawing.Point(33, 52)
        Me.optBQGroup.Name = "optBQGroup"
        Me.optBQGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBQGroup.Size = New System.Drawing.Size(106, 19)
        Me.optBQGroup.TabIndex = 15
        Me.optBQGroup.Text = "Apply to this"
        Me.optBQGroup.UseVisualStyleBackColor = False
        '
        'optBQEmp
        '
        Me.optBQEmp.BackColor = System.Drawing.Color.Transparent
        Me.optBQEmp.Cursor = System.Windows.Forms.Cursors.Default
        Me.optBQEmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBQEmp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBQEmp.Location = New System.Drawing.Point(33, 26)
        Me.optBQEmp.Name = "optBQEmp"
        Me.optBQEmp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optBQEmp.Size = New System.Drawing.Size(106, 19)
        Me.optBQEmp.TabIndex = 13
        Me.optBQEmp.Text = "Apply to this"
        Me.optBQEmp.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(319, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(85, 13)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "Employee Group"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(319, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Employee"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optDelEmp)
        Me.GroupBox1.Controls.Add(Me.cmbAPEmpDel)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.optDelGroup)
        Me.GroupBox1.Controls.Add(Me.cmbAPEmpDelGp)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox1.Location = New System.Drawing.Point(6, 372)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(455, 76)
        Me.GroupBox1.TabIndex = 75
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Delete From BillQuick Agent Time Card Monitoring"
        '
        'optDelEmp
        '
        Me.optDelEmp.BackColor = System.Drawing.Color.Transparent
        Me.optDelEmp.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDelEmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDelEmp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDelEmp.Location = New System.Drawing.Point(56, 20)
        Me.optDelEmp.Name = "optDelEmp"
        Me.optDelEmp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDelEmp.Size = New System.Drawing.Size(77, 23)
        Me.optDelEmp.TabIndex = 17
        Me.optDelEmp.Text = "Delete this"
        Me.optDelEmp.UseVisualStyleBackColor = False
        '
        'cmbAPEmpDel
        '
        Appearance5.BackColor = System.Drawing.Color.White
        Me.cmbAPEmpDel.Appearance = Appearance5
        Me.cmbAPEmpDel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAPEmpDel.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbAPEmpDel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAPEmpDel.Location = New System.Drawing.Point(152, 20)
        Me.cmbAPEmpDel.Name = "cmbAPEmpDel"
        Me.cmbAPEmpDel.Size = New System.Drawing.Size(167, 22)
        Me.cmbAPEmpDel.TabIndex = 31
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(327, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(116, 18)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "Employee "
        '
        'optDelGroup
        '
        Me.optDelGroup.BackColor = System.Drawing.Color.Transparent
        Me.optDelGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.optDelGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDelGroup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDelGroup.Location = New System.Drawing.Point(56, 48)
        Me.optDelGroup.Name = "optDelGroup"
        Me.optDelGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optDelGroup.Size = New System.Drawing.Size(80, 23)
        Me.optDelGroup.TabIndex = 19
        Me.optDelGroup.Text = "Delete this"
        Me.optDelGroup.UseVisualStyleBackColor = False
        '
        'cmbAPEmpDelGp
        '
        Appearance6.BackColor = System.Drawing.Color.White
        Me.cmbAPEmpDelGp.Appearance = Appearance6
        Me.cmbAPEmpDelGp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbAPEmpDelGp.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbAPEmpDelGp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAPEmpDelGp.Location = New System.Drawing.Point(152, 48)
        Me.cmbAPEmpDelGp.Name = "cmbAPEmpDelGp"
        Me.cmbAPEmpDelGp.Size = New System.Drawing.Size(167, 22)
        Me.cmbAPEmpDelGp.TabIndex = 32
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(327, 53)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(88, 13)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "Employee Group "
        '
        'TB
        '
        Me.TB.DesignerFlags = 1
        Me.TB.DockWithinContainer = Me.frmEmpRules_Fill_Panel
        Me.TB.ImageSizeSmall = New System.Drawing.Size(24, 24)
        Me.TB.MdiMergeable = False
        Me.TB.ShowFullMenusDelay = 500
        Me.TB.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2007
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.FloatingSize = New System.Drawing.Size(948, 32)
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {kHelp, kApply, kExit})
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.CaptionPlacement = Infragistics.Win.TextPlacement.RightOfImage
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Text = "TB"
        Me.TB.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Me.TB.ToolbarSettings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        UltraToolbarToolbarsManager_Toolbars_Appearance_0.Image = My.Resources.Resources.Help1
        kHelpTool.SharedProps.AppearancesSmall.Appearance = UltraToolbarToolbarsManager_Toolbars_Appearance_0
        kHelpTool.SharedProps.Caption = "&Help"
        kHelpTool.SharedProps.Category = "Buttons"
        kHelpTool.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F1
        kHelpTool.SharedProps.ToolTipText = "Help"
        UltraToolbarToolbarsManager_Toolbars_Appearance_1.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        kApplyTool.SharedProps.AppearancesLarge.Appearance = UltraToolbarToolbarsManager_Toolbars_Appearance_1
        UltraToolbarToolbarsManager_Toolbars_Appearance_3.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        kApplyTool.SharedProps.AppearancesSmall.Appearance = UltraToolbarToolbarsManager_Toolbars_Appearance_3
        kApplyTool.SharedProps.Caption = "&Apply"
        kApplyTool.SharedProps.Category = "Buttons"
        kApplyTool.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        kApplyTool.SharedProps.ToolTipText = "Apply Settings"
        UltraToolbarToolbarsManager_Toolbars_Appearance_2.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        kExitTool.SharedProps.AppearancesLarge.Appearance = UltraToolbarToolbarsManager_Toolbars_Appearance_2
        UltraToolbarToolbarsManager_Toolbars_Appearance_4.Image = My.Resources.Resources.Close
        kExitTool.SharedProps.AppearancesSmall.Appearance = UltraToolbarToolbarsManager_Toolbars_Appearance_4
        kExitTool.SharedProps.Caption = "E&xit"
        kExitTool.SharedProps.Category = "Buttons"
        kExitTool.SharedProps.ToolTipText = "Exit"
        Me.TB.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {kHelpTool, kApplyTool, kExitTool})
        '
        'frmEmpRules_Fill_Panel
        '
        Me.frmEmpRules_Fill_Panel.Controls.Add(Me.frmEmpRules_Fill_Panel_Fill_Panel)
        Me.frmEmpRules_Fill_Panel.Controls.Add(Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.frmEmpRules_Fill_Panel.Controls.Add(Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.frmEmpRules_Fill_Panel.Controls.Add(Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.frmEmpRules_Fill_Panel.Controls.Add(Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.frmEmpRules_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmEmpRules_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmEmpRules_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.frmEmpRules_Fill_Panel.Name = "frmEmpRules_Fill_Panel"
        Me.frmEmpRules_Fill_Panel.Size = New System.Drawing.Size(466, 503)
        Me.frmEmpRules_Fill_Panel.TabIndex = 0
        '
        'frmEmpRules_Fill_Panel_Fill_Panel
        '
        Me.frmEmpRules_Fill_Panel_Fill_Panel.Controls.Add(Me.Frame5)
        Me.frmEmpRules_Fill_Panel_Fill_Panel.Controls.Add(Me.GroupBox1)
        Me.frmEmpRules_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmEmpRules_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmEmpRules_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 52)
        Me.frmEmpRules_Fill_Panel_Fill_Panel.Name = "frmEmpRules_Fill_Panel_Fill_Panel"
        Me.frmEmpRules_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(466, 451)
        Me.frmEmpRules_Fill_Panel_Fill_Panel.TabIndex = 0
        '
        '_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 52)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 451)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.TB
        '
        '_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(466, 52)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 451)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.TB
        '
        '_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(466, 52)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.TB
        '
        '_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 503)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(466, 0)
        Me._frmEmpRules_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.TB
        '
        'frmEmpRules
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(466, 503)
        Me.Controls.Add(Me.frmEmpRules_Fill_Panel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmEmpRules"
        Me.Text = "Time Card Monitoring Settings"
        Me.Frame5.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        CType(Me.cmbAPEmpGp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAPEmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        CType(Me.cmbBQEmpGp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBQEmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.cmbAPEmpDel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAPEmpDelGp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmEmpRules_Fill_Panel.ResumeLayout(False)
        Me.frmEmpRules_Fill_Panel_Fill_Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
