Partial Class frmAgent
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgent))
        Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem7 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem8 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim UltraExplorerBarItem9 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim UltraExplorerBarItem10 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim UltraExplorerBarItem11 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim UltraExplorerBarItem12 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim UltraExplorerBarItem13 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Tab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Tab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Tab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        Dim kHelp_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim kWizard_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kWizard")
        Dim kRunAlerts_ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kRunAlerts")
        Dim kTCNotify_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kTCNotify")
        Dim kAlerts_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kAlerts")
        Dim kReports_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kReports")
        Dim kSaveAs_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSaveAs")
        Dim kSave_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSave")
        Dim kRefresh_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kRefresh")
        Dim kExit_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kExit")
        Dim kHelp_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim kWizard_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kWizard")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim kTCNotify_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kTCNotify")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim kRunAlerts_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kRunAlerts")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim kAlerts_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kAlerts")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim kReports_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kReports")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim kExit_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kExit")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim kSave_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSave")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim kSaveAs_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSaveAs")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim kRefresh_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kRefresh")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim kAbout_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("kAbout")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("ribbon1")
        Dim UltraToolbar2 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("ImportedMainMenuBar")
        Dim mnuFile_PopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuFile")
        Dim mnuRpts_PopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuTimeEntry")
        Dim mnuAlerts_PopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuAlerts")
        Dim mnuHelp_PopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuRpts")
        Dim mnuTimeEntry_PopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuHelp")
        Dim mnuFileMain_PopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuFile")
        Dim mnuSelectCompany1_PopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuSelectCompany")
        Dim mnuStartupWizard_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuStartupWizard")
        Dim mnuLicUsr_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuLicUsr")
        Dim mnuRegistration_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRegistration")
        Dim mnuApplicationInfo_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuApplicationInfo")
        Dim mnuLogin_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuLogin")
        Dim mnuExit_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuExit")
        Dim mnuStartupWizard_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuStartupWizard")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuLicUsr_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuLicUsr")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuLogin_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuLogin")
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuExit_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuExit")
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuTimeEntry_PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuTimeEntry")
        Dim mnuSendTE_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSendTE")
        Dim mnuTENotify_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuTENotify")
        Dim mnuEmployeeHrs_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEmployeeHrs")
        Dim mnuEmployeeHrs_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEmployeeHrs")
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuAlert_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAlert")
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuApplicationInfo_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuApplicationInfo")
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuSendTE_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSendTE")
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuAlerts_PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuAlerts")
        Dim mnuRunAlerts_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRunAlerts")
        Dim mnuAlert_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAlert")
        Dim mnuRunAlerts_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRunAlerts")
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuTENotify_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuTENotify")
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuVShReports_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuVShReports")
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuHelp_PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuHelp")
        Dim mnuHelpIndex_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpIndex")
        Dim mnuCheckUpdates_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuCheckUpdates")
        Dim mnuAbout_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAbout")
        Dim mnuHelpIndex_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuHelpIndex")
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuCheckUpdates_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuCheckUpdates")
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuAbout_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuAbout")
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuEmailSettingsAndOptions_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuEmailSettingsAndOptions")
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuRegistration_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuRegistration")
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuSelectCompany_PopupMenuTool As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuSelectCompany")
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuSelectBQStandard_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSelectBQStandard")
        Dim mnuBQSQL_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBQSQL")
        Dim mnuSelectBQStandard_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSelectBQStandard")
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuBQSQL_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuBQSQL")
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim mnuRpts_PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("mnuRpts")
        Dim mnuVShReports_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuVShReports")
        Dim mnuSetRptScheduling_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSetRptScheduling")
        Dim mnuMdfSchRpts_ButtonTool As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuMdfSchRpts")
        Dim mnuSetRptScheduling_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuSetRptScheduling")
        Dim mnuMdfSchRpts_ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("mnuMdfSchRpts")
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.txtTCMaxEmail = New System.Windows.Forms.TextBox()
        Me.dtpRunAt = New System.Windows.Forms.DateTimePicker()
        Me.chkRun = New System.Windows.Forms.CheckBox()
        Me.chkCC = New System.Windows.Forms.CheckBox()
        Me.chkSendAutoEmail = New System.Windows.Forms.CheckBox()
        Me.txtNotifyMinutes = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtDailyGrace = New System.Windows.Forms.TextBox()
        Me.txtWeeklyGrace = New System.Windows.Forms.TextBox()
        Me.chkDaily = New System.Windows.Forms.CheckBox()
        Me.chkWeekly = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.chkDayWed = New System.Windows.Forms.CheckBox()
        Me.txtTueHrs = New System.Windows.Forms.TextBox()
        Me.chkDaySun = New System.Windows.Forms.CheckBox()
        Me.chkDayTue = New System.Windows.Forms.CheckBox()
        Me.lblEachDayHrs = New System.Windows.Forms.Label()
        Me.txtMonHrs = New System.Windows.Forms.TextBox()
        Me.txtSatHrs = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtFriHrs = New System.Windows.Forms.TextBox()
        Me.chkDayMon = New System.Windows.Forms.CheckBox()
        Me.chkDaySat = New System.Windows.Forms.CheckBox()
        Me.txtThuHrs = New System.Windows.Forms.TextBox()
        Me.chkDayFri = New System.Windows.Forms.CheckBox()
        Me.txtWedHrs = New System.Windows.Forms.TextBox()
        Me.chkDayThur = New System.Windows.Forms.CheckBox()
        Me.txtSunHrs = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.chkEmpID = New System.Windows.Forms.CheckBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblOthHrs2 = New System.Windows.Forms.Label()
        Me.txtOthr2 = New System.Windows.Forms.Label()
        Me.txtOthr1 = New System.Windows.Forms.Label()
        Me.lblOthHrs1 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtAHol = New System.Windows.Forms.Label()
        Me.txtHol = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtXTime = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtOTime = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtComAvail = New System.Windows.Forms.Label()
        Me.txtComUsed = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.txtAVac = New System.Windows.Forms.Label()
        Me.txtVAC = New System.Windows.Forms.Label()
        Me.lblVAcAvailed = New System.Windows.Forms.Label()
        Me.lblPer = New System.Windows.Forms.Label()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.txtASic = New System.Windows.Forms.Label()
        Me.txtSic = New System.Windows.Forms.Label()
        Me.Availed = New System.Windows.Forms.Label()
        Me.lblSickPer = New System.Windows.Forms.Label()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.lblUnBilledHrs = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtpNBTime = New System.Windows.Forms.Label()
        Me.txtpBillHrs = New System.Windows.Forms.Label()
        Me.txtNBTime = New System.Windows.Forms.Label()
        Me.txtBillHrs = New System.Windows.Forms.Label()
        Me.lblNonBillableHrs = New System.Windows.Forms.Label()
        Me.lblBillableHrs = New System.Windows.Forms.Label()
        Me.txtHireDate = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkDateFilter = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.dateto = New System.Windows.Forms.DateTimePicker()
        Me.datefrom = New System.Windows.Forms.DateTimePicker()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.cmdUsers = New System.Windows.Forms.Button()
        Me.txtUsers = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblRegister = New System.Windows.Forms.Label()
        Me.lblUpdate = New System.Windows.Forms.Label()
        Me.Frame16 = New System.Windows.Forms.GroupBox()
        Me.chkService = New System.Windows.Forms.CheckBox()
        Me.cmdAutoUpdate = New System.Windows.Forms.Button()
        Me.txtAutoUpdatefolder = New System.Windows.Forms.TextBox()
        Me.chkAutoUpdateLoc = New System.Windows.Forms.CheckBox()
        Me.chkAutoUpdate = New System.Windows.Forms.CheckBox()
        Me.chkStartup = New System.Windows.Forms.CheckBox()
        Me.chkSkipWarning = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.cmdSMTPSettings = New System.Windows.Forms.Button()
        Me.optUseSMTP = New System.Windows.Forms.RadioButton()
        Me.optUseMAPI = New System.Windows.Forms.RadioButton()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl1_Fill_Panel = New System.Windows.Forms.Panel()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.ContextMenu()
        Me.MnuDatabase = New System.Windows.Forms.MenuItem()
        Me.MnuLicense = New System.Windows.Forms.MenuItem()
        Me.MenuItem10 = New System.Windows.Forms.MenuItem()
        Me.MnuMonitor = New System.Windows.Forms.MenuItem()
        Me.MnuTimeCard = New System.Windows.Forms.MenuItem()
        Me.MNuEmployee = New System.Windows.Forms.MenuItem()
        Me.MenuItem11 = New System.Windows.Forms.MenuItem()
        Me.MnuSchedule = New System.Windows.Forms.MenuItem()
        Me.MenuItem12 = New System.Windows.Forms.MenuItem()
        Me.mnuViewAlertUI = New System.Windows.Forms.MenuItem()
        Me.mnuRunAlerts = New System.Windows.Forms.MenuItem()
        Me.MenuItem14 = New System.Windows.Forms.MenuItem()
        Me.mnuApplicationInfo = New System.Windows.Forms.MenuItem()
        Me.MnuUpdate = New System.Windows.Forms.MenuItem()
        Me.MenuItem13 = New System.Windows.Forms.MenuItem()
        Me.MnuRunSet = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.mpoprestore = New System.Windows.Forms.MenuItem()
        Me.MnuAbout = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mpopexit = New System.Windows.Forms.MenuItem()
        Me.MenuItem2 = New System.Windows.Forms.MenuItem()
        Me.tmrTC = New System.Windows.Forms.Timer(Me.components)
        Me.PrtDialog = New System.Windows.Forms.PrintDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.frmAgent_Fill_Panel = New System.Windows.Forms.Panel()
        Me.frmAgent_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel()
        Me.frmAgent_Fill_Panel_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel()
        Me.epbMain = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.ssTabAP1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.GrpQuery = New System.Windows.Forms.GroupBox()
        Me.chkShowVendor = New System.Windows.Forms.CheckBox()
        Me.Lblmonitor = New System.Windows.Forms.Label()
        Me.cmbEmp = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblEmpID = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.TB1 = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me._frmAgent_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.TB = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmAgent_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmAgent_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmAgent_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.MsgImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.UltraTabPageControl3.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Frame16.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.frmAgent_Fill_Panel.SuspendLayout()
        Me.frmAgent_Fill_Panel_Fill_Panel.SuspendLayout()
        Me.frmAgent_Fill_Panel_Fill_Panel_Fill_Panel.SuspendLayout()
        CType(Me.epbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ssTabAP1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssTabAP1.SuspendLayout()
        Me.GrpQuery.SuspendLayout()
        CType(Me.cmbEmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.Frame6)
        Me.UltraTabPageControl3.Controls.Add(Me.Frame1)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(120, 2)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(534, 400)
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.Color.Transparent
        Me.Frame6.Controls.Add(Me.txtTCMaxEmail)
        Me.Frame6.Controls.Add(Me.dtpRunAt)
        Me.Frame6.Controls.Add(Me.chkRun)
        Me.Frame6.Controls.Add(Me.chkCC)
        Me.Frame6.Controls.Add(Me.chkSendAutoEmail)
        Me.Frame6.Controls.Add(Me.txtNotifyMinutes)
        Me.Frame6.Controls.Add(Me.Label10)
        Me.Frame6.Controls.Add(Me.Label5)
        Me.Frame6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame6.Location = New System.Drawing.Point(57, 282)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(474, 113)
        Me.Frame6.TabIndex = 4
        Me.Frame6.TabStop = False
        '
        'txtTCMaxEmail
        '
        Me.txtTCMaxEmail.AcceptsReturn = True
        Me.txtTCMaxEmail.BackColor = System.Drawing.SystemColors.Window
        Me.txtTCMaxEmail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTCMaxEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTCMaxEmail.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtTCMaxEmail.Location = New System.Drawing.Point(358, 35)
        Me.txtTCMaxEmail.MaxLength = 4
        Me.txtTCMaxEmail.Name = "txtTCMaxEmail"
        Me.txtTCMaxEmail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTCMaxEmail.Size = New System.Drawing.Size(48, 20)
        Me.txtTCMaxEmail.TabIndex = 21
        Me.txtTCMaxEmail.Text = "5"
        Me.ToolTip1.SetToolTip(Me.txtTCMaxEmail, "Number of emails.")
        '
        'dtpRunAt
        '
        Me.dtpRunAt.CustomFormat = "hh:mm tt"
        Me.dtpRunAt.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpRunAt.Location = New System.Drawing.Point(317, 81)
        Me.dtpRunAt.Name = "dtpRunAt"
        Me.dtpRunAt.ShowUpDown = True
        Me.dtpRunAt.Size = New System.Drawing.Size(89, 20)
        Me.dtpRunAt.TabIndex = 24
        Me.dtpRunAt.Value = New Date(2008, 10, 29, 9, 0, 0, 0)
        '
        'chkRun
        '
        Me.chkRun.Location = New System.Drawing.Point(28, 83)
        Me.chkRun.Name = "chkRun"
        Me.chkRun.Size = New System.Drawing.Size(357, 18)
        Me.chkRun.TabIndex = 23
        Me.chkRun.Text = "Do not run scheduled reports and alerts until: "
        '
        'chkCC
        '
        Me.chkCC.Location = New System.Drawing.Point(28, 61)
        Me.chkCC.Name = "chkCC"
        Me.chkCC.Size = New System.Drawing.Size(385, 18)
        Me.chkCC.TabIndex = 22
        Me.chkCC.Text = "Send a copy of email to concerned manager as well."
        '
        'chkSendAutoEmail
        '
        Me.chkSendAutoEmail.AutoSize = True
        Me.chkSendAutoEmail.Location = New System.Drawing.Point(28, 37)
        Me.chkSendAutoEmail.Name = "chkSendAutoEmail"
        Me.chkSendAutoEmail.Size = New System.Drawing.Size(321, 17)
        Me.chkSendAutoEmail.TabIndex = 20
        Me.chkSendAutoEmail.Text = "Send past-due notifications via email. Maximum emails per day:"
        Me.ToolTip1.SetToolTip(Me.chkSendAutoEmail, "Send past-due notifications via email. Maximum emails per day:")
        '
        'txtNotifyMinutes
        '
        Me.txtNotifyMinutes.AcceptsReturn = True
        Me.txtNotifyMinutes.BackColor = System.Drawing.SystemColors.Window
        Me.txtNotifyMinutes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNotifyMinutes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotifyMinutes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtNotifyMinutes.Location = New System.Drawing.Point(211, 10)
        Me.txtNotifyMinutes.MaxLength = 4
        Me.txtNotifyMinutes.Name = "txtNotifyMinutes"
        Me.txtNotifyMinutes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNotifyMinutes.Size = New System.Drawing.Size(37, 20)
        Me.txtNotifyMinutes.TabIndex = 19
        Me.txtNotifyMinutes.Text = "2"
        Me.txtNotifyMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtNotifyMinutes, "Enter time frequency for monitoring database.")
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label10.Location = New System.Drawing.Point(253, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(54, 15)
        Me.Label10.TabIndex = 55
        Me.Label10.Text = "minutes."
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label5.Location = New System.Drawing.Point(25, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(171, 15)
        Me.Label5.TabIndex = 54
        Me.Label5.Text = "Monitor my company file every"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.Label20)
        Me.Frame1.Controls.Add(Me.txtDailyGrace)
        Me.Frame1.Controls.Add(Me.txtWeeklyGrace)
        Me.Frame1.Controls.Add(Me.chkDaily)
        Me.Frame1.Controls.Add(Me.chkWeekly)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label21)
        Me.Frame1.Controls.Add(Me.chkDayWed)
        Me.Frame1.Controls.Add(Me.txtTueHrs)
        Me.Frame1.Controls.Add(Me.chkDaySun)
        Me.Frame1.Controls.Add(Me.chkDayTue)
        Me.Frame1.Controls.Add(Me.lblEachDayHrs)
        Me.Frame1.Controls.Add(Me.txtMonHrs)
        Me.Frame1.Controls.Add(Me.txtSatHrs)
        Me.Frame1.Controls.Add(Me.Label29)
        Me.Frame1.Controls.Add(Me.txtFriHrs)
        Me.Frame1.Controls.Add(Me.chkDayMon)
        Me.Frame1.Controls.Add(Me.chkDaySat)
        Me.Frame1.Controls.Add(Me.txtThuHrs)
        Me.Frame1.Controls.Add(Me.chkDayFri)
        Me.Frame1.Controls.Add(Me.txtWedHrs)
        Me.Frame1.Controls.Add(Me.chkDayThur)
        Me.Frame1.Controls.Add(Me.txtSunHrs)
        Me.Frame1.Controls.Add(Me.Label30)
        Me.Frame1.Controls.Add(Me.chkEmpID)
        Me.Frame1.Controls.Add(Me.Label31)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame1.Location = New System.Drawing.Point(57, 14)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(474, 262)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Time Card Monitoring Settings"
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(218, 207)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(122, 17)
        Me.Label20.TabIndex = 81
        Me.Label20.Text = "Weekly Grace Hours : "
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDailyGrace
        '
        Me.txtDailyGrace.AcceptsReturn = True
        Me.txtDailyGrace.BackColor = System.Drawing.SystemColors.Window
        Me.txtDailyGrace.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDailyGrace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDailyGrace.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDailyGrace.Location = New System.Drawing.Point(358, 233)
        Me.txtDailyGrace.MaxLength = 3
        Me.txtDailyGrace.Name = "txtDailyGrace"
        Me.txtDailyGrace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDailyGrace.Size = New System.Drawing.Size(48, 20)
        Me.txtDailyGrace.TabIndex = 18
        Me.txtDailyGrace.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtDailyGrace, "Enter grace period for time notification")
        '
        'txtWeeklyGrace
        '
        Me.txtWeeklyGrace.AcceptsReturn = True
        Me.txtWeeklyGrace.BackColor = System.Drawing.SystemColors.Window
        Me.txtWeeklyGrace.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWeeklyGrace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWeeklyGrace.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWeeklyGrace.Location = New System.Drawing.Point(358, 205)
        Me.txtWeeklyGrace.MaxLength = 3
        Me.txtWeeklyGrace.Name = "txtWeeklyGrace"
        Me.txtWeeklyGrace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWeeklyGrace.Size = New System.Drawing.Size(48, 20)
        Me.txtWeeklyGrace.TabIndex = 16
        Me.txtWeeklyGrace.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtWeeklyGrace, "Enter grace period for time notification")
        '
        'chkDaily
        '
        Me.chkDaily.BackColor = System.Drawing.Color.Transparent
        Me.chkDaily.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDaily.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDaily.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDaily.Location = New System.Drawing.Point(134, 234)
        Me.chkDaily.Name = "chkDaily"
        Me.chkDaily.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDaily.Size = New System.Drawing.Size(64, 18)
        Me.chkDaily.TabIndex = 17
        Me.chkDaily.Text = "Daily"
        Me.chkDaily.UseVisualStyleBackColor = False
        '
        'chkWeekly
        '
        Me.chkWeekly.BackColor = System.Drawing.Color.Transparent
        Me.chkWeekly.Checked = True
        Me.chkWeekly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWeekly.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkWeekly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWeekly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkWeekly.Location = New System.Drawing.Point(134, 206)
        Me.chkWeekly.Name = "chkWeekly"
        Me.chkWeekly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkWeekly.Size = New System.Drawing.Size(64, 18)
        Me.chkWeekly.TabIndex = 15
        Me.chkWeekly.Text = "Weekly"
        Me.chkWeekly.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label3.Location = New System.Drawing.Point(10, 191)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(91, 15)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "Set Frequency :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(218, 235)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(122, 17)
        Me.Label21.TabIndex = 81
        Me.Label21.Text = "Daily Grace Hours : "
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkDayWed
        '
        Me.chkDayWed.BackColor = System.Drawing.Color.Transparent
        Me.chkDayWed.Checked = True
        Me.chkDayWed.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDayWed.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayWed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayWed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayWed.Location = New System.Drawing.Point(240, 116)
        Me.chkDayWed.Name = "chkDayWed"
        Me.chkDayWed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayWed.Size = New System.Drawing.Size(49, 17)
        Me.chkDayWed.TabIndex = 7
        Me.chkDayWed.Text = "Wed"
        Me.chkDayWed.UseVisualStyleBackColor = False
        '
        'txtTueHrs
        '
        Me.txtTueHrs.AcceptsReturn = True
        Me.txtTueHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtTueHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTueHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTueHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTueHrs.Location = New System.Drawing.Point(185, 147)
        Me.txtTueHrs.MaxLength = 5
        Me.txtTueHrs.Name = "txtTueHrs"
        Me.txtTueHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTueHrs.Size = New System.Drawing.Size(41, 20)
        Me.txtTueHrs.TabIndex = 6
        Me.txtTueHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtTueHrs, "Enter standard working hours")
        '
        'chkDaySun
        '
        Me.chkDaySun.BackColor = System.Drawing.Color.Transparent
        Me.chkDaySun.Checked = True
        Me.chkDaySun.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDaySun.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDaySun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDaySun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDaySun.Location = New System.Drawing.Point(75, 116)
        Me.chkDaySun.Name = "chkDaySun"
        Me.chkDaySun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDaySun.Size = New System.Drawing.Size(47, 17)
        Me.chkDaySun.TabIndex = 1
        Me.chkDaySun.Text = "Sun"
        Me.chkDaySun.UseVisualStyleBackColor = False
        '
        'chkDayTue
        '
        Me.chkDayTue.BackColor = System.Drawing.Color.Transparent
        Me.chkDayTue.Checked = True
        Me.chkDayTue.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDayTue.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayTue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayTue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayTue.Location = New System.Drawing.Point(185, 116)
        Me.chkDayTue.Name = "chkDayTue"
        Me.chkDayTue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayTue.Size = New System.Drawing.Size(47, 17)
        Me.chkDayTue.TabIndex = 5
        Me.chkDayTue.Text = "Tue"
        Me.chkDayTue.UseVisualStyleBackColor = False
        '
        'lblEachDayHrs
        '
        Me.lblEachDayHrs.BackColor = System.Drawing.Color.Transparent
        Me.lblEachDayHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEachDayHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEachDayHrs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEachDayHrs.Location = New System.Drawing.Point(25, 154)
        Me.lblEachDayHrs.Name = "lblEachDayHrs"
        Me.lblEachDayHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblEachDayHrs.Size = New System.Drawing.Size(45, 12)
        Me.lblEachDayHrs.TabIndex = 56
        Me.lblEachDayHrs.Text = "Hours : "
        Me.lblEachDayHrs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMonHrs
        '
        Me.txtMonHrs.AcceptsReturn = True
        Me.txtMonHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtMonHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMonHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMonHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMonHrs.Location = New System.Drawing.Point(130, 147)
        Me.txtMonHrs.MaxLength = 5
        Me.txtMonHrs.Name = "txtMonHrs"
        Me.txtMonHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMonHrs.Size = New System.Drawing.Size(41, 20)
        Me.txtMonHrs.TabIndex = 4
        Me.txtMonHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtMonHrs, "Enter standard working hours")
        '
        'txtSatHrs
        '
        Me.txtSatHrs.AcceptsReturn = True
        Me.txtSatHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtSatHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSatHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSatHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSatHrs.Location = New System.Drawing.Point(406, 147)
        Me.txtSatHrs.MaxLength = 5
        Me.txtSatHrs.Name = "txtSatHrs"
        Me.txtSatHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSatHrs.Size = New System.Drawing.Size(41, 20)
        Me.txtSatHrs.TabIndex = 14
        Me.txtSatHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtSatHrs, "Enter standard working hours")
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(25, 121)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(45, 12)
        Me.Label29.TabIndex = 56
        Me.Label29.Text = "Days : "
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFriHrs
        '
        Me.txtFriHrs.AcceptsReturn = True
        Me.txtFriHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtFriHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFriHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFriHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFriHrs.Location = New System.Drawing.Point(350, 147)
        Me.txtFriHrs.MaxLength = 5
        Me.txtFriHrs.Name = "txtFriHrs"
        Me.txtFriHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFriHrs.Size = New System.Drawing.Size(41, 20)
        Me.txtFriHrs.TabIndex = 12
        Me.txtFriHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtFriHrs, "Enter standard working hours")
        '
        'chkDayMon
        '
        Me.chkDayMon.BackColor = System.Drawing.Color.Transparent
        Me.chkDayMon.Checked = True
        Me.chkDayMon.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDayMon.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayMon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayMon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayMon.Location = New System.Drawing.Point(130, 116)
        Me.chkDayMon.Name = "chkDayMon"
        Me.chkDayMon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayMon.Size = New System.Drawing.Size(47, 17)
        Me.chkDayMon.TabIndex = 3
        Me.chkDayMon.Text = "Mon"
        Me.chkDayMon.UseVisualStyleBackColor = False
        '
        'chkDaySat
        '
        Me.chkDaySat.BackColor = System.Drawing.Color.Transparent
        Me.chkDaySat.Checked = True
        Me.chkDaySat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDaySat.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDaySat.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDaySat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDaySat.Location = New System.Drawing.Point(406, 116)
        Me.chkDaySat.Name = "chkDaySat"
        Me.chkDaySat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDaySat.Size = New System.Drawing.Size(47, 17)
        Me.chkDaySat.TabIndex = 13
        Me.chkDaySat.Text = "Sat"
        Me.chkDaySat.UseVisualStyleBackColor = False
        '
        'txtThuHrs
        '
        Me.txtThuHrs.AcceptsReturn = True
        Me.txtThuHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtThuHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtThuHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtThuHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtThuHrs.Location = New System.Drawing.Point(295, 147)
        Me.txtThuHrs.MaxLength = 5
        Me.txtThuHrs.Name = "txtThuHrs"
        Me.txtThuHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtThuHrs.Size = New System.Drawing.Size(41, 20)
        Me.txtThuHrs.TabIndex = 10
        Me.txtThuHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtThuHrs, "Enter standard working hours")
        '
        'chkDayFri
        '
        Me.chkDayFri.BackColor = System.Drawing.Color.Transparent
        Me.chkDayFri.Checked = True
        Me.chkDayFri.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDayFri.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayFri.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayFri.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayFri.Location = New System.Drawing.Point(350, 116)
        Me.chkDayFri.Name = "chkDayFri"
        Me.chkDayFri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayFri.Size = New System.Drawing.Size(47, 17)
        Me.chkDayFri.TabIndex = 11
        Me.chkDayFri.Text = "Fri"
        Me.chkDayFri.UseVisualStyleBackColor = False
        '
        'txtWedHrs
        '
        Me.txtWedHrs.AcceptsReturn = True
        Me.txtWedHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtWedHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWedHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWedHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWedHrs.Location = New System.Drawing.Point(240, 147)
        Me.txtWedHrs.MaxLength = 5
        Me.txtWedHrs.Name = "txtWedHrs"
        Me.txtWedHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWedHrs.Size = New System.Drawing.Size(41, 20)
        Me.txtWedHrs.TabIndex = 8
        Me.txtWedHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtWedHrs, "Enter standard working hours")
        '
        'chkDayThur
        '
        Me.chkDayThur.BackColor = System.Drawing.Color.Transparent
        Me.chkDayThur.Checked = True
        Me.chkDayThur.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDayThur.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDayThur.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDayThur.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDayThur.Location = New System.Drawing.Point(295, 116)
        Me.chkDayThur.Name = "chkDayThur"
        Me.chkDayThur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDayThur.Size = New System.Drawing.Size(47, 17)
        Me.chkDayThur.TabIndex = 9
        Me.chkDayThur.Text = "Thur"
        Me.chkDayThur.UseVisualStyleBackColor = False
        '
        'txtSunHrs
        '
        Me.txtSunHrs.AcceptsReturn = True
        Me.txtSunHrs.BackColor = System.Drawing.SystemColors.Window
        Me.txtSunHrs.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSunHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSunHrs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSunHrs.Location = New System.Drawing.Point(75, 147)
        Me.txtSunHrs.MaxLength = 5
        Me.txtSunHrs.Name = "txtSunHrs"
        Me.txtSunHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSunHrs.Size = New System.Drawing.Size(41, 20)
        Me.txtSunHrs.TabIndex = 2
        Me.txtSunHrs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtSunHrs, "Enter standard working hours")
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label30.Location = New System.Drawing.Point(10, 82)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(188, 15)
        Me.Label30.TabIndex = 57
        Me.Label30.Text = "Check Working Days and Hours : "
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkEmpID
        '
        Me.chkEmpID.BackColor = System.Drawing.Color.Transparent
        Me.chkEmpID.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkEmpID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmpID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEmpID.Location = New System.Drawing.Point(75, 49)
        Me.chkEmpID.Name = "chkEmpID"
        Me.chkEmpID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEmpID.Size = New System.Drawing.Size(402, 21)
        Me.chkEmpID.TabIndex = 0
        Me.chkEmpID.Text = "Enable Employee's Time Card Monitoring"
        Me.chkEmpID.UseVisualStyleBackColor = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label31.Location = New System.Drawing.Point(10, 31)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(117, 15)
        Me.Label31.TabIndex = 57
        Me.Label31.Text = "Enable Monitoring : "
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.GroupBox3)
        Me.UltraTabPageControl4.Controls.Add(Me.GroupBox5)
        Me.UltraTabPageControl4.Controls.Add(Me.GroupBox2)
        Me.UltraTabPageControl4.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl4.Controls.Add(Me.Frame2)
        Me.UltraTabPageControl4.Controls.Add(Me.Frame7)
        Me.UltraTabPageControl4.Controls.Add(Me.Frame8)
        Me.UltraTabPageControl4.Controls.Add(Me.txtHireDate)
        Me.UltraTabPageControl4.Controls.Add(Me.Label8)
        Me.UltraTabPageControl4.Controls.Add(Me.chkDateFilter)
        Me.UltraTabPageControl4.Controls.Add(Me.Label17)
        Me.UltraTabPageControl4.Controls.Add(Me.dateto)
        Me.UltraTabPageControl4.Controls.Add(Me.datefrom)
        Me.UltraTabPageControl4.Controls.Add(Me.Label16)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(534, 400)
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.lblOthHrs2)
        Me.GroupBox3.Controls.Add(Me.txtOthr2)
        Me.GroupBox3.Controls.Add(Me.txtOthr1)
        Me.GroupBox3.Controls.Add(Me.lblOthHrs1)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox3.Location = New System.Drawing.Point(310, 181)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox3.Size = New System.Drawing.Size(220, 69)
        Me.GroupBox3.TabIndex = 78
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Other Hours"
        '
        'lblOthHrs2
        '
        Me.lblOthHrs2.BackColor = System.Drawing.Color.Transparent
        Me.lblOthHrs2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOthHrs2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOthHrs2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOthHrs2.Location = New System.Drawing.Point(36, 46)
        Me.lblOthHrs2.Name = "lblOthHrs2"
        Me.lblOthHrs2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOthHrs2.Size = New System.Drawing.Size(81, 16)
        Me.lblOthHrs2.TabIndex = 71
        Me.lblOthHrs2.Text = "Other Hours 2"
        '
        'txtOthr2
        '
        Me.txtOthr2.BackColor = System.Drawing.Color.White
        Me.txtOthr2.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtOthr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOthr2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtOthr2.Location = New System.Drawing.Point(137, 42)
        Me.txtOthr2.Name = "txtOthr2"
        Me.txtOthr2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOthr2.Size = New System.Drawing.Size(65, 21)
        Me.txtOthr2.TabIndex = 1
        Me.txtOthr2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtOthr1
        '
        Me.txtOthr1.BackColor = System.Drawing.Color.White
        Me.txtOthr1.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtOthr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOthr1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtOthr1.Location = New System.Drawing.Point(137, 16)
        Me.txtOthr1.Name = "txtOthr1"
        Me.txtOthr1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOthr1.Size = New System.Drawing.Size(65, 21)
        Me.txtOthr1.TabIndex = 0
        Me.txtOthr1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOthHrs1
        '
        Me.lblOthHrs1.BackColor = System.Drawing.Color.Transparent
        Me.lblOthHrs1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOthHrs1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOthHrs1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOthHrs1.Location = New System.Drawing.Point(36, 20)
        Me.lblOthHrs1.Name = "lblOthHrs1"
        Me.lblOthHrs1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOthHrs1.Size = New System.Drawing.Size(81, 16)
        Me.lblOthHrs1.TabIndex = 70
        Me.lblOthHrs1.Text = "Other Hours 1"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.txtAHol)
        Me.GroupBox5.Controls.Add(Me.txtHol)
        Me.GroupBox5.Controls.Add(Me.Label25)
        Me.GroupBox5.Controls.Add(Me.Label26)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox5.Location = New System.Drawing.Point(310, 30)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox5.Size = New System.Drawing.Size(220, 69)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Holiday Hours"
        '
        'txtAHol
        '
        Me.txtAHol.BackColor = System.Drawing.Color.White
        Me.txtAHol.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtAHol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAHol.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtAHol.Location = New System.Drawing.Point(137, 42)
        Me.txtAHol.Name = "txtAHol"
        Me.txtAHol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAHol.Size = New System.Drawing.Size(65, 21)
        Me.txtAHol.TabIndex = 1
        Me.txtAHol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHol
        '
        Me.txtHol.BackColor = System.Drawing.Color.White
        Me.txtHol.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHol.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHol.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtHol.Location = New System.Drawing.Point(137, 16)
        Me.txtHol.Name = "txtHol"
        Me.txtHol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHol.Size = New System.Drawing.Size(65, 21)
        Me.txtHol.TabIndex = 0
        Me.txtHol.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(65, 45)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(52, 15)
        Me.Label25.TabIndex = 71
        Me.Label25.Text = "Available"
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(57, 18)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(66, 16)
        Me.Label26.TabIndex = 70
        Me.Label26.Text = "Permissible"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.txtXTime)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.txtOTime)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox2.Location = New System.Drawing.Point(63, 181)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(206, 69)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Over Time and Extra Hours"
        '
        'txtXTime
        '
        Me.txtXTime.BackColor = System.Drawing.Color.White
        Me.txtXTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtXTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtXTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtXTime.Location = New System.Drawing.Point(129, 41)
        Me.txtXTime.Name = "txtXTime"
        Me.txtXTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtXTime.Size = New System.Drawing.Size(65, 21)
        Me.txtXTime.TabIndex = 1
        Me.txtXTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(55, 45)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(64, 15)
        Me.Label27.TabIndex = 71
        Me.Label27.Text = "Extra Time"
        '
        'txtOTime
        '
        Me.txtOTime.BackColor = System.Drawing.Color.White
        Me.txtOTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtOTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtOTime.Location = New System.Drawing.Point(129, 16)
        Me.txtOTime.Name = "txtOTime"
        Me.txtOTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOTime.Size = New System.Drawing.Size(65, 21)
        Me.txtOTime.TabIndex = 0
        Me.txtOTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(55, 20)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(64, 15)
        Me.Label28.TabIndex = 69
        Me.Label28.Text = "Overtime"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txtComAvail)
        Me.GroupBox1.Controls.Add(Me.txtComUsed)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox1.Location = New System.Drawing.Point(63, 106)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(206, 69)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Compensation Time Hours"
        '
        'txtComAvail
        '
        Me.txtComAvail.BackColor = System.Drawing.Color.White
        Me.txtComAvail.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtComAvail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComAvail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtComAvail.Location = New System.Drawing.Point(129, 16)
        Me.txtComAvail.Name = "txtComAvail"
        Me.txtComAvail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtComAvail.Size = New System.Drawing.Size(65, 21)
        Me.txtComAvail.TabIndex = 0
        Me.txtComAvail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtComUsed
        '
        Me.txtComUsed.BackColor = System.Drawing.Color.White
        Me.txtComUsed.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtComUsed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtComUsed.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtComUsed.Location = New System.Drawing.Point(129, 42)
        Me.txtComUsed.Name = "txtComUsed"
        Me.txtComUsed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtComUsed.Size = New System.Drawing.Size(65, 21)
        Me.txtComUsed.TabIndex = 1
        Me.txtComUsed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(47, 19)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(72, 15)
        Me.Label22.TabIndex = 69
        Me.Label22.Text = "Available"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(55, 43)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(64, 19)
        Me.Label23.TabIndex = 68
        Me.Label23.Text = "Used"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.Color.Transparent
        Me.Frame2.Controls.Add(Me.txtAVac)
        Me.Frame2.Controls.Add(Me.txtVAC)
        Me.Frame2.Controls.Add(Me.lblVAcAvailed)
        Me.Frame2.Controls.Add(Me.lblPer)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame2.Location = New System.Drawing.Point(63, 30)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(206, 69)
        Me.Frame2.TabIndex = 2
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Vacation Hours"
        '
        'txtAVac
        '
        Me.txtAVac.BackColor = System.Drawing.Color.White
        Me.txtAVac.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtAVac.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAVac.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtAVac.Location = New System.Drawing.Point(129, 42)
        Me.txtAVac.Name = "txtAVac"
        Me.txtAVac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAVac.Size = New System.Drawing.Size(65, 21)
        Me.txtAVac.TabIndex = 1
        Me.txtAVac.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtVAC
        '
        Me.txtVAC.BackColor = System.Drawing.Color.White
        Me.txtVAC.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtVAC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVAC.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtVAC.Location = New System.Drawing.Point(129, 16)
        Me.txtVAC.Name = "txtVAC"
        Me.txtVAC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtVAC.Size = New System.Drawing.Size(65, 21)
        Me.txtVAC.TabIndex = 0
        Me.txtVAC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVAcAvailed
        '
        Me.lblVAcAvailed.BackColor = System.Drawing.Color.Transparent
        Me.lblVAcAvailed.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVAcAvailed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVAcAvailed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVAcAvailed.Location = New System.Drawing.Point(63, 45)
        Me.lblVAcAvailed.Name = "lblVAcAvailed"
        Me.lblVAcAvailed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVAcAvailed.Size = New System.Drawing.Size(56, 15)
        Me.lblVAcAvailed.TabIndex = 69
        Me.lblVAcAvailed.Text = "Available"
        '
        'lblPer
        '
        Me.lblPer.BackColor = System.Drawing.Color.Transparent
        Me.lblPer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPer.Location = New System.Drawing.Point(56, 17)
        Me.lblPer.Name = "lblPer"
        Me.lblPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPer.Size = New System.Drawing.Size(63, 19)
        Me.lblPer.TabIndex = 68
        Me.lblPer.Text = "Permissible"
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.Color.Transparent
        Me.Frame7.Controls.Add(Me.txtASic)
        Me.Frame7.Controls.Add(Me.txtSic)
        Me.Frame7.Controls.Add(Me.Availed)
        Me.Frame7.Controls.Add(Me.lblSickPer)
        Me.Frame7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame7.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame7.Location = New System.Drawing.Point(310, 106)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(220, 69)
        Me.Frame7.TabIndex = 3
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "Sick Hours"
        '
        'txtASic
        '
        Me.txtASic.BackColor = System.Drawing.Color.White
        Me.txtASic.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtASic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtASic.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtASic.Location = New System.Drawing.Point(137, 42)
        Me.txtASic.Name = "txtASic"
        Me.txtASic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtASic.Size = New System.Drawing.Size(65, 21)
        Me.txtASic.TabIndex = 1
        Me.txtASic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSic
        '
        Me.txtSic.BackColor = System.Drawing.Color.White
        Me.txtSic.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtSic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSic.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtSic.Location = New System.Drawing.Point(137, 16)
        Me.txtSic.Name = "txtSic"
        Me.txtSic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSic.Size = New System.Drawing.Size(65, 21)
        Me.txtSic.TabIndex = 0
        Me.txtSic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Availed
        '
        Me.Availed.BackColor = System.Drawing.Color.Transparent
        Me.Availed.Cursor = System.Windows.Forms.Cursors.Default
        Me.Availed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Availed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Availed.Location = New System.Drawing.Point(65, 45)
        Me.Availed.Name = "Availed"
        Me.Availed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Availed.Size = New System.Drawing.Size(52, 15)
        Me.Availed.TabIndex = 71
        Me.Availed.Text = "Available"
        '
        'lblSickPer
        '
        Me.lblSickPer.BackColor = System.Drawing.Color.Transparent
        Me.lblSickPer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSickPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSickPer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSickPer.Location = New System.Drawing.Point(57, 18)
        Me.lblSickPer.Name = "lblSickPer"
        Me.lblSickPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSickPer.Size = New System.Drawing.Size(66, 16)
        Me.lblSickPer.TabIndex = 70
        Me.lblSickPer.Text = "Permissible"
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.Color.Transparent
        Me.Frame8.Controls.Add(Me.lblUnBilledHrs)
        Me.Frame8.Controls.Add(Me.Label13)
        Me.Frame8.Controls.Add(Me.Label19)
        Me.Frame8.Controls.Add(Me.Label18)
        Me.Frame8.Controls.Add(Me.txtpNBTime)
        Me.Frame8.Controls.Add(Me.txtpBillHrs)
        Me.Frame8.Controls.Add(Me.txtNBTime)
        Me.Frame8.Controls.Add(Me.txtBillHrs)
        Me.Frame8.Controls.Add(Me.lblNonBillableHrs)
        Me.Frame8.Controls.Add(Me.lblBillableHrs)
        Me.Frame8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(60, 252)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(470, 100)
        Me.Frame8.TabIndex = 6
        Me.Frame8.TabStop = False
        '
        'lblUnBilledHrs
        '
        Me.lblUnBilledHrs.BackColor = System.Drawing.Color.White
        Me.lblUnBilledHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnBilledHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnBilledHrs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblUnBilledHrs.Location = New System.Drawing.Point(386, 75)
        Me.lblUnBilledHrs.Name = "lblUnBilledHrs"
        Me.lblUnBilledHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUnBilledHrs.Size = New System.Drawing.Size(65, 21)
        Me.lblUnBilledHrs.TabIndex = 4
        Me.lblUnBilledHrs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(129, 79)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(238, 13)
        Me.Label13.TabIndex = 92
        Me.Label13.Text = "Billable hours that have not been billed"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(231, 50)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(135, 13)
        Me.Label19.TabIndex = 91
        Me.Label19.Text = "Percent Non-Billable "
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(9, 50)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(110, 13)
        Me.Label18.TabIndex = 90
        Me.Label18.Text = "Percent Billable"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtpNBTime
        '
        Me.txtpNBTime.BackColor = System.Drawing.Color.White
        Me.txtpNBTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtpNBTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpNBTime.ForeColor = System.Drawing.Color.Red
        Me.txtpNBTime.Location = New System.Drawing.Point(386, 46)
        Me.txtpNBTime.Name = "txtpNBTime"
        Me.txtpNBTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtpNBTime.Size = New System.Drawing.Size(65, 21)
        Me.txtpNBTime.TabIndex = 3
        Me.txtpNBTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtpBillHrs
        '
        Me.txtpBillHrs.BackColor = System.Drawing.Color.White
        Me.txtpBillHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtpBillHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtpBillHrs.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtpBillHrs.Location = New System.Drawing.Point(132, 46)
        Me.txtpBillHrs.Name = "txtpBillHrs"
        Me.txtpBillHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtpBillHrs.Size = New System.Drawing.Size(65, 21)
        Me.txtpBillHrs.TabIndex = 1
        Me.txtpBillHrs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNBTime
        '
        Me.txtNBTime.BackColor = System.Drawing.Color.White
        Me.txtNBTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtNBTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNBTime.ForeColor = System.Drawing.Color.Red
        Me.txtNBTime.Location = New System.Drawing.Point(386, 17)
        Me.txtNBTime.Name = "txtNBTime"
        Me.txtNBTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNBTime.Size = New System.Drawing.Size(65, 21)
        Me.txtNBTime.TabIndex = 2
        Me.txtNBTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBillHrs
        '
        Me.txtBillHrs.BackColor = System.Drawing.Color.White
        Me.txtBillHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtBillHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBillHrs.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtBillHrs.Location = New System.Drawing.Point(132, 17)
        Me.txtBillHrs.Name = "txtBillHrs"
        Me.txtBillHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBillHrs.Size = New System.Drawing.Size(65, 21)
        Me.txtBillHrs.TabIndex = 0
        Me.txtBillHrs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNonBillableHrs
        '
        Me.lblNonBillableHrs.BackColor = System.Drawing.Color.Transparent
        Me.lblNonBillableHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNonBillableHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNonBillableHrs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNonBillableHrs.Location = New System.Drawing.Point(262, 21)
        Me.lblNonBillableHrs.Name = "lblNonBillableHrs"
        Me.lblNonBillableHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNonBillableHrs.Size = New System.Drawing.Size(104, 13)
        Me.lblNonBillableHrs.TabIndex = 73
        Me.lblNonBillableHrs.Text = "Non-Billable Hours"
        Me.lblNonBillableHrs.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblBillableHrs
        '
        Me.lblBillableHrs.BackColor = System.Drawing.Color.Transparent
        Me.lblBillableHrs.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBillableHrs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBillableHrs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBillableHrs.Location = New System.Drawing.Point(42, 21)
        Me.lblBillableHrs.Name = "lblBillableHrs"
        Me.lblBillableHrs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBillableHrs.Size = New System.Drawing.Size(77, 13)
        Me.lblBillableHrs.TabIndex = 72
        Me.lblBillableHrs.Text = "Billable Hours"
        Me.lblBillableHrs.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtHireDate
        '
        Me.txtHireDate.BackColor = System.Drawing.Color.White
        Me.txtHireDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHireDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.txtHireDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHireDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtHireDate.Location = New System.Drawing.Point(152, 7)
        Me.txtHireDate.Name = "txtHireDate"
        Me.txtHireDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHireDate.Size = New System.Drawing.Size(105, 21)
        Me.txtHireDate.TabIndex = 0
        Me.txtHireDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(48, 7)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(98, 21)
        Me.Label8.TabIndex = 77
        Me.Label8.Text = "Date Hired:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkDateFilter
        '
        Me.chkDateFilter.BackColor = System.Drawing.Color.Transparent
        Me.chkDateFilter.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDateFilter.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDateFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDateFilter.ForeColor = System.Drawing.Color.RoyalBlue
        Me.chkDateFilter.Location = New System.Drawing.Point(60, 375)
        Me.chkDateFilter.Name = "chkDateFilter"
        Me.chkDateFilter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDateFilter.Size = New System.Drawing.Size(89, 20)
        Me.chkDateFilter.TabIndex = 7
        Me.chkDateFilter.Text = " Date Filter"
        Me.chkDateFilter.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDateFilter.UseVisualStyleBackColor = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(294, 355)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(112, 16)
        Me.Label17.TabIndex = 61
        Me.Label17.Text = "To:"
        '
        'dateto
        '
        Me.dateto.CustomFormat = ""
        Me.dateto.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dateto.Location = New System.Drawing.Point(294, 375)
        Me.dateto.Name = "dateto"
        Me.dateto.Size = New System.Drawing.Size(114, 20)
        Me.dateto.TabIndex = 9
        '
        'datefrom
        '
        Me.datefrom.CustomFormat = ""
        Me.datefrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.datefrom.Location = New System.Drawing.Point(155, 375)
        Me.datefrom.Name = "datefrom"
        Me.datefrom.Size = New System.Drawing.Size(114, 20)
        Me.datefrom.TabIndex = 8
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(155, 355)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(112, 16)
        Me.Label16.TabIndex = 62
        Me.Label16.Text = "From: "
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.Frame4)
        Me.UltraTabPageControl5.Controls.Add(Me.GroupBox4)
        Me.UltraTabPageControl5.Controls.Add(Me.Frame16)
        Me.UltraTabPageControl5.Controls.Add(Me.GroupBox6)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(534, 400)
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.Transparent
        Me.Frame4.Controls.Add(Me.cmdUsers)
        Me.Frame4.Controls.Add(Me.txtUsers)
        Me.Frame4.Controls.Add(Me.Label12)
        Me.Frame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame4.Location = New System.Drawing.Point(57, 14)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(474, 54)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Current BillQuick Users "
        '
        'cmdUsers
        '
        Me.cmdUsers.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdUsers.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdUsers.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUsers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUsers.Image = CType(resources.GetObject("cmdUsers.Image"), System.Drawing.Image)
        Me.cmdUsers.Location = New System.Drawing.Point(262, 15)
        Me.cmdUsers.Name = "cmdUsers"
        Me.cmdUsers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdUsers.Size = New System.Drawing.Size(30, 30)
        Me.cmdUsers.TabIndex = 1
        Me.cmdUsers.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.cmdUsers, "Displays current BillQuick users ")
        Me.cmdUsers.UseVisualStyleBackColor = False
        '
        'txtUsers
        '
        Me.txtUsers.BackColor = System.Drawing.Color.White
        Me.txtUsers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.txtUsers.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtUsers.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.txtUsers.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUsers.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.txtUsers.Location = New System.Drawing.Point(178, 22)
        Me.txtUsers.Name = "txtUsers"
        Me.txtUsers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUsers.Size = New System.Drawing.Size(52, 21)
        Me.txtUsers.TabIndex = 0
        Me.txtUsers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(48, 26)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(106, 17)
        Me.Label12.TabIndex = 60
        Me.Label12.Text = "Logged-in  Users : "
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.lblRegister)
        Me.GroupBox4.Controls.Add(Me.lblUpdate)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox4.Location = New System.Drawing.Point(57, 303)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(470, 93)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Product Support"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(58, 60)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(269, 16)
        Me.Label7.TabIndex = 3
        Me.Label7.Tag = "http://updates.example/UserService/Agent2009Updates.txt"
        Me.Label7.Text = "Go to BillQuick Online Customer Support..."
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRegister
        '
        Me.lblRegister.BackColor = System.Drawing.Color.Transparent
        Me.lblRegister.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRegister.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegister.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRegister.Location = New System.Drawing.Point(58, 19)
        Me.lblRegister.Name = "lblRegister"
        Me.lblRegister.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRegister.Size = New System.Drawing.Size(269, 16)
        Me.lblRegister.TabIndex = 10
        Me.lblRegister.Text = "This product is not registered. Click here to register..."
        Me.lblRegister.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUpdate
        '
        Me.lblUpdate.BackColor = System.Drawing.Color.Transparent
        Me.lblUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUpdate.Location = New System.Drawing.Point(58, 40)
        Me.lblUpdate.Name = "lblUpdate"
        Me.lblUpdate.Size = New System.Drawing.Size(269, 16)
        Me.lblUpdate.TabIndex = 11
        Me.lblUpdate.Tag = "http://updates.example/UserService/Agent2009Updates.txt"
        Me.lblUpdate.Text = "Click here to check for available updates..."
        Me.lblUpdate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frame16
        '
        Me.Frame16.BackColor = System.Drawing.Color.Transparent
        Me.Frame16.Controls.Add(Me.chkService)
        Me.Frame16.Controls.Add(Me.cmdAutoUpdate)
        Me.Frame16.Controls.Add(Me.txtAutoUpdatefolder)
        Me.Frame16.Controls.Add(Me.chkAutoUpdateLoc)
        Me.Frame16.Controls.Add(Me.chkAutoUpdate)
        Me.Frame16.Controls.Add(Me.chkStartup)
        Me.Frame16.Controls.Add(Me.chkSkipWarning)
        Me.Frame16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame16.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame16.Location = New System.Drawing.Point(57, 134)
        Me.Frame16.Name = "Frame16"
        Me.Frame16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame16.Size = New System.Drawing.Size(474, 163)
        Me.Frame16.TabIndex = 1
        Me.Frame16.TabStop = False
        Me.Frame16.Text = "Application Settings"
        '
        'chkService
        '
        Me.chkService.BackColor = System.Drawing.Color.Transparent
        Me.chkService.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkService.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkService.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkService.Location = New System.Drawing.Point(58, 19)
        Me.chkService.Name = "chkService"
        Me.chkService.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkService.Size = New System.Drawing.Size(242, 19)
        Me.chkService.TabIndex = 3
        Me.chkService.Text = "Run BillQuick Agent as service"
        Me.chkService.UseVisualStyleBackColor = False
        '
        'cmdAutoUpdate
        '
        Me.cmdAutoUpdate.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdAutoUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdAutoUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAutoUpdate.Image = CType(resources.GetObject("cmdAutoUpdate.Image"), System.Drawing.Image)
        Me.cmdAutoUpdate.Location = New System.Drawing.Point(413, 125)
        Me.cmdAutoUpdate.Name = "cmdAutoUpdate"
        Me.cmdAutoUpdate.Size = New System.Drawing.Size(30, 30)
        Me.cmdAutoUpdate.TabIndex = 9
        Me.cmdAutoUpdate.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdAutoUpdate, "Create a folder for saving Automatic Update Files")
        Me.cmdAutoUpdate.UseVisualStyleBackColor = False
        '
        'txtAutoUpdatefolder
        '
        Me.txtAutoUpdatefolder.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtAutoUpdatefolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAutoUpdatefolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAutoUpdatefolder.Location = New System.Drawing.Point(58, 135)
        Me.txtAutoUpdatefolder.Name = "txtAutoUpdatefolder"
        Me.txtAutoUpdatefolder.ReadOnly = True
        Me.txtAutoUpdatefolder.Size = New System.Drawing.Size(349, 20)
        Me.txtAutoUpdatefolder.TabIndex = 8
        '
        'chkAutoUpdateLoc
        '
        Me.chkAutoUpdateLoc.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoUpdateLoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAutoUpdateLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoUpdateLoc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAutoUpdateLoc.Location = New System.Drawing.Point(58, 111)
        Me.chkAutoUpdateLoc.Name = "chkAutoUpdateLoc"
        Me.chkAutoUpdateLoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutoUpdateLoc.Size = New System.Drawing.Size(296, 19)
        Me.chkAutoUpdateLoc.TabIndex = 7
        Me.chkAutoUpdateLoc.Text = "Use this Location for Automatic Update Files"
        Me.ToolTip1.SetToolTip(Me.chkAutoUpdateLoc, "Check for the available updates on Startup.")
        Me.chkAutoUpdateLoc.UseVisualStyleBackColor = False
        '
        'chkAutoUpdate
        '
        Me.chkAutoUpdate.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoUpdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAutoUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAutoUpdate.Location = New System.Drawing.Point(58, 88)
        Me.chkAutoUpdate.Name = "chkAutoUpdate"
        Me.chkAutoUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutoUpdate.Size = New System.Drawing.Size(242, 19)
        Me.chkAutoUpdate.TabIndex = 6
        Me.chkAutoUpdate.Text = "Check for the available updates on startup."
        Me.chkAutoUpdate.UseVisualStyleBackColor = False
        '
        'chkStartup
        '
        Me.chkStartup.BackColor = System.Drawing.Color.Transparent
        Me.chkStartup.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkStartup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkStartup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkStartup.Location = New System.Drawing.Point(58, 42)
        Me.chkStartup.Name = "chkStartup"
        Me.chkStartup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkStartup.Size = New System.Drawing.Size(167, 19)
        Me.chkStartup.TabIndex = 4
        Me.chkStartup.Text = "Load application on star&tup"
        Me.chkStartup.UseVisualStyleBackColor = False
        '
        'chkSkipWarning
        '
        Me.chkSkipWarning.BackColor = System.Drawing.Color.Transparent
        Me.chkSkipWarning.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSkipWarning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSkipWarning.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSkipWarning.Location = New System.Drawing.Point(58, 65)
        Me.chkSkipWarning.Name = "chkSkipWarning"
        Me.chkSkipWarning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSkipWarning.Size = New System.Drawing.Size(159, 19)
        Me.chkSkipWarning.TabIndex = 5
        Me.chkSkipWarning.Text = "Skip warning on &Exit"
        Me.chkSkipWarning.UseVisualStyleBackColor = False
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.cmdSMTPSettings)
        Me.GroupBox6.Controls.Add(Me.optUseSMTP)
        Me.GroupBox6.Controls.Add(Me.optUseMAPI)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox6.Location = New System.Drawing.Point(57, 73)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(474, 54)
        Me.GroupBox6.TabIndex = 0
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
        Me.cmdSMTPSettings.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdSMTPSettings.Location = New System.Drawing.Point(411, 14)
        Me.cmdSMTPSettings.Name = "cmdSMTPSettings"
        Me.cmdSMTPSettings.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSMTPSettings.Size = New System.Drawing.Size(30, 30)
        Me.cmdSMTPSettings.TabIndex = 2
        Me.cmdSMTPSettings.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.cmdSMTPSettings, "Click to set SMTP email options.")
        Me.cmdSMTPSettings.UseVisualStyleBackColor = False
        '
        'optUseSMTP
        '
        Me.optUseSMTP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUseSMTP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUseSMTP.Location = New System.Drawing.Point(260, 26)
        Me.optUseSMTP.Name = "optUseSMTP"
        Me.optUseSMTP.Size = New System.Drawing.Size(140, 18)
        Me.optUseSMTP.TabIndex = 1
        Me.optUseSMTP.Text = "SMTP Email Settin&gs"
        '
        'optUseMAPI
        '
        Me.optUseMAPI.Checked = True
        Me.optUseMAPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optUseMAPI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUseMAPI.Location = New System.Drawing.Point(58, 26)
        Me.optUseMAPI.Name = "optUseMAPI"
        Me.optUseMAPI.Size = New System.Drawing.Size(204, 18)
        Me.optUseMAPI.TabIndex = 0
        Me.optUseMAPI.TabStop = True
        Me.optUseMAPI.Text = "MAPI Client ( Outlook, Eudora, ...)"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(534, 400)
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraTabPageControl1_Fill_Panel)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(469, 400)
        '
        'UltraTabPageControl1_Fill_Panel
        '
        Me.UltraTabPageControl1_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.UltraTabPageControl1_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabPageControl1_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1_Fill_Panel.Name = "UltraTabPageControl1_Fill_Panel"
        Me.UltraTabPageControl1_Fill_Panel.Size = New System.Drawing.Size(469, 400)
        Me.UltraTabPageControl1_Fill_Panel.TabIndex = 0
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.ContextMenu = Me.MainMenu1
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuDatabase, Me.MnuLicense, Me.MenuItem10, Me.MnuMonitor, Me.MnuTimeCard, Me.MNuEmployee, Me.MenuItem11, Me.MnuSchedule, Me.MenuItem12, Me.mnuViewAlertUI, Me.mnuRunAlerts, Me.MenuItem14, Me.mnuApplicationInfo, Me.MnuUpdate, Me.MenuItem13, Me.MnuRunSet, Me.MenuItem1, Me.mpoprestore, Me.MnuAbout, Me.MenuItem3, Me.mpopexit, Me.MenuItem2})
        '
        'MnuDatabase
        '
        Me.MnuDatabase.Index = 0
        Me.MnuDatabase.Text = "Database Info"
        '
        'MnuLicense
        '
        Me.MnuLicense.Index = 1
        Me.MnuLicense.Text = "Users and Licensing Info"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 2
        Me.MenuItem10.Text = "-"
        '
        'MnuMonitor
        '
        Me.MnuMonitor.Index = 3
        Me.MnuMonitor.Text = "Time Card Monitoring Settings ..."
        '
        'MnuTimeCard
        '
        Me.MnuTimeCard.Index = 4
        Me.MnuTimeCard.Text = "Time Card Notification ..."
        '
        'MNuEmployee
        '
        Me.MNuEmployee.Index = 5
        Me.MNuEmployee.Text = "View Employee Hours"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 6
        Me.MenuItem11.Text = "-"
        '
        'MnuSchedule
        '
        Me.MnuSchedule.Index = 7
        Me.MnuSchedule.Text = "Report &Scheduling ..."
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 8
        Me.MenuItem12.Text = "-"
        '
        'mnuViewAlertUI
        '
        Me.mnuViewAlertUI.Index = 9
        Me.mnuViewAlertUI.Text = "View Alerts Screen"
        '
        'mnuRunAlerts
        '
        Me.mnuRunAlerts.Index = 10
        Me.mnuRunAlerts.Text = "Run Alerts"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 11
        Me.MenuItem14.Text = "-"
        '
        'mnuApplicationInfo
        '
        Me.mnuApplicationInfo.Index = 12
        Me.mnuApplicationInfo.Text = "Application Info"
        '
        'MnuUpdate
        '
        Me.MnuUpdate.Index = 13
        Me.MnuUpdate.Text = "Check for available updates ..."
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 14
        Me.MenuItem13.Text = "-"
        '
        'MnuRunSet
        '
        Me.MnuRunSet.Index = 15
        Me.MnuRunSet.Text = "Run Startup Wizard ..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 16
        Me.MenuItem1.Text = "-"
        '
        'mpoprestore
        '
        Me.mpoprestore.Index = 17
        Me.mpoprestore.Text = "&Restore"
        '
        'MnuAbout
        '
        Me.MnuAbout.Index = 18
        Me.MnuAbout.Text = "&About ..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 19
        Me.MenuItem3.Text = "-"
        '
        'mpopexit
        '
        Me.mpopexit.Index = 20
        Me.mpopexit.Text = "E&xit"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 21
        Me.MenuItem2.Text = ""
        '
        'tmrTC
        '
        Me.tmrTC.Interval = 1000
        '
        'frmAgent_Fill_Panel
        '
        Me.frmAgent_Fill_Panel.Controls.Add(Me.frmAgent_Fill_Panel_Fill_Panel)
        Me.frmAgent_Fill_Panel.Controls.Add(Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.frmAgent_Fill_Panel.Controls.Add(Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.frmAgent_Fill_Panel.Controls.Add(Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.frmAgent_Fill_Panel.Controls.Add(Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.frmAgent_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmAgent_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmAgent_Fill_Panel.Location = New System.Drawing.Point(0, 20)
        Me.frmAgent_Fill_Panel.Name = "frmAgent_Fill_Panel"
        Me.frmAgent_Fill_Panel.Size = New System.Drawing.Size(659, 516)
        Me.frmAgent_Fill_Panel.TabIndex = 0
        '
        'frmAgent_Fill_Panel_Fill_Panel
        '
        Me.frmAgent_Fill_Panel_Fill_Panel.Controls.Add(Me.frmAgent_Fill_Panel_Fill_Panel_Fill_Panel)
        Me.frmAgent_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmAgent_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmAgent_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 52)
        Me.frmAgent_Fill_Panel_Fill_Panel.Name = "frmAgent_Fill_Panel_Fill_Panel"
        Me.frmAgent_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(659, 464)
        Me.frmAgent_Fill_Panel_Fill_Panel.TabIndex = 0
        '
        'frmAgent_Fill_Panel_Fill_Panel_Fill_Panel
        '
        Me.frmAgent_Fill_Panel_Fill_Panel_Fill_Panel.Controls.Add(Me.epbMain)
        Me.frmAgent_Fill_Panel_Fill_Panel_Fill_Panel.Controls.Add(Me.ssTabAP1)
        Me.frmAgent_Fill_Panel_Fill_Panel_Fill_Panel.Controls.Add(Me.GrpQuery)
        Me.frmAgent_Fill_Panel_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmAgent_Fill_Panel_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmAgent_Fill_Panel_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.frmAgent_Fill_Panel_Fill_Panel_Fill_Panel.Name = "frmAgent_Fill_Panel_Fill_Panel_Fill_Panel"
        Me.frmAgent_Fill_Panel_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(659, 464)
        Me.frmAgent_Fill_Panel_Fill_Panel_Fill_Panel.TabIndex = 0
        '
        'epbMain
        '
        UltraExplorerBarGroup1.Expanded = False
        UltraExplorerBarGroup1.Key = "Explorer Bar"
        Appearance1.Image = My.Resources.Resources.downarrows_trans
        Appearance1.ImageHAlign = Infragistics.Win.HAlign.Left
        UltraExplorerBarGroup1.Settings.AppearancesSmall.HeaderAppearance = Appearance1
        UltraExplorerBarGroup1.Settings.HeaderButtonStyle = Infragistics.Win.UIElementButtonStyle.Office2007RibbonButton
        UltraExplorerBarGroup1.Settings.ShowExpansionIndicator = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarGroup1.Text = "Navigate to: "
        UltraExplorerBarItem1.Key = "Monitor Time Card"
        Appearance2.Image = My.Resources.Resources.timeexpense_24x24
        UltraExplorerBarItem1.Settings.AppearancesSmall.Appearance = Appearance2
        UltraExplorerBarItem1.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
        UltraExplorerBarItem1.Text = "Monitor Time Card"
        UltraExplorerBarItem2.Key = "View Employee Hours"
        Appearance3.Image = My.Resources.Resources.employees_24x24
        UltraExplorerBarItem2.Settings.AppearancesSmall.Appearance = Appearance3
        UltraExplorerBarItem2.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
        UltraExplorerBarItem2.Text = "View Employee Hours"
        UltraExplorerBarItem3.Checked = True
        UltraExplorerBarItem3.Key = "Set Alerts"
        Appearance4.Image = CType(resources.GetObject("Appearance69.Image"), Object)
        UltraExplorerBarItem3.Settings.AppearancesSmall.Appearance = Appearance4
        UltraExplorerBarItem3.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
        UltraExplorerBarItem3.Text = "Set Alerts"
        UltraExplorerBarItem4.Key = "View Alerts"
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        UltraExplorerBarItem4.Settings.AppearancesSmall.Appearance = Appearance5
        UltraExplorerBarItem4.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
        UltraExplorerBarItem4.Text = "View Alerts"
        UltraExplorerBarItem5.Key = "Set Report Scheduling"
        Appearance6.Image = CType(resources.GetObject("Appearance71.Image"), Object)
        UltraExplorerBarItem5.Settings.AppearancesSmall.Appearance = Appearance6
        UltraExplorerBarItem5.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
        UltraExplorerBarItem5.Text = "Set Report Scheduling"
        UltraExplorerBarItem6.Key = "View Scheduled Reports"
        Appearance7.Image = CType(resources.GetObject("Appearance70.Image"), Object)
        UltraExplorerBarItem6.Settings.AppearancesSmall.Appearance = Appearance7
        UltraExplorerBarItem6.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
        UltraExplorerBarItem6.Text = "View Scheduled Reports"
        UltraExplorerBarItem7.Key = "Application Info"
        Appearance8.Image = My.Resources.Resources.Register
        UltraExplorerBarItem7.Settings.AppearancesSmall.Appearance = Appearance8
        UltraExplorerBarItem7.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
        UltraExplorerBarItem7.Text = "Application Info"
        UltraExplorerBarGroup2.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem1, UltraExplorerBarItem2, UltraExplorerBarItem3, UltraExplorerBarItem4, UltraExplorerBarItem5, UltraExplorerBarItem6, UltraExplorerBarItem7})
        UltraExplorerBarGroup2.Key = "Main"
        UltraExplorerBarGroup2.Text = "Main"
        UltraExplorerBarItem8.Key = "HDI1"
        UltraExplorerBarItem8.Settings.ReserveImageSpace = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem8.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
        UltraExplorerBarItem8.Text = "Enable Monitoring"
        UltraExplorerBarItem9.Key = "HDI2"
        UltraExplorerBarItem9.Settings.ReserveImageSpace = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem9.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
        UltraExplorerBarItem9.Text = "Check Working Days/ Hours"
        UltraExplorerBarItem10.Key = "HDI3"
        UltraExplorerBarItem10.Settings.ReserveImageSpace = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem10.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
        UltraExplorerBarItem10.Text = "Set Frequency"
        UltraExplorerBarItem11.Key = "HDI4"
        UltraExplorerBarItem11.Settings.ReserveImageSpace = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem11.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
        UltraExplorerBarItem11.Text = "Monitor Company File"
        UltraExplorerBarItem12.Key = "HDI5"
        UltraExplorerBarItem12.Settings.ReserveImageSpace = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem12.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
        UltraExplorerBarItem12.Text = "Send Time Card Notification via email"
        UltraExplorerBarItem13.Key = "HDI6"
        UltraExplorerBarItem13.Settings.ReserveImageSpace = Infragistics.Win.DefaultableBoolean.[False]
        UltraExplorerBarItem13.Settings.Style = Infragistics.Win.UltraWinExplorerBar.ItemStyle.Button
        UltraExplorerBarItem13.Text = "Specify SMTP Email Settings"
        UltraExplorerBarGroup3.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem8, UltraExplorerBarItem9, UltraExplorerBarItem10, UltraExplorerBarItem11, UltraExplorerBarItem12, UltraExplorerBarItem13})
        Appearance9.ImageAlpha = Infragistics.Win.Alpha.Transparent
        UltraExplorerBarGroup3.ItemSettings.AppearancesSmall.Appearance = Appearance9
        UltraExplorerBarGroup3.Key = "How Do I"
        UltraExplorerBarGroup3.Text = "How Do I ?"
        Me.epbMain.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3})
        Me.epbMain.GroupSettings.NavigationPaneCollapsedGroupAreaText = ""
        Me.epbMain.GroupSettings.Style = Infragistics.Win.UltraWinExplorerBar.GroupStyle.SmallImages
        Me.epbMain.Location = New System.Drawing.Point(0, 55)
        Me.epbMain.Name = "epbMain"
        Me.epbMain.ShowDefaultContextMenu = False
        Me.epbMain.Size = New System.Drawing.Size(171, 404)
        Me.epbMain.Style = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle.OutlookNavigationPane
        Me.epbMain.TabIndex = 0
        Me.epbMain.ViewStyle = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarViewStyle.Office2007
        '
        'ssTabAP1
        '
        Appearance10.Image = CType(resources.GetObject("Appearance62.Image"), Object)
        Me.ssTabAP1.Appearance = Appearance10
        Me.ssTabAP1.BackColorInternal = System.Drawing.SystemColors.Control
        Me.ssTabAP1.Controls.Add(Me.UltraTabPageControl3)
        Me.ssTabAP1.Controls.Add(Me.UltraTabPageControl4)
        Me.ssTabAP1.Controls.Add(Me.UltraTabPageControl5)
        Me.ssTabAP1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.ssTabAP1.Controls.Add(Me.UltraTabPageControl2)
        Me.ssTabAP1.ImageSize = New System.Drawing.Size(24, 24)
        Me.ssTabAP1.Location = New System.Drawing.Point(0, 55)
        Me.ssTabAP1.Name = "ssTabAP1"
        Me.ssTabAP1.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.ssTabAP1.Size = New System.Drawing.Size(656, 404)
        Me.ssTabAP1.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.PropertyPage
        Me.ssTabAP1.TabIndex = 1
        Me.ssTabAP1.TabLayoutStyle = Infragistics.Win.UltraWinTabs.TabLayoutStyle.SingleRowSizeToFit
        Me.ssTabAP1.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.LeftTop
        Appearance11.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        Appearance11.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance11.ImageVAlign = Infragistics.Win.VAlign.Top
        Tab1.Appearance = Appearance11
        Tab1.Key = "Time Card Monitoring"
        Tab1.TabPage = Me.UltraTabPageControl3
        Tab1.Text = "Time Card Monitoring"
        Appearance12.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        Appearance12.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance12.ImageVAlign = Infragistics.Win.VAlign.Top
        Tab2.Appearance = Appearance12
        Tab2.Key = "Employee Hours"
        Tab2.TabPage = Me.UltraTabPageControl4
        Tab2.Text = "Employee Hours"
        Appearance13.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        Appearance13.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance13.ImageVAlign = Infragistics.Win.VAlign.Top
        Tab3.Appearance = Appearance13
        Tab3.Key = "Application Info"
        Tab3.TabPage = Me.UltraTabPageControl5
        Tab3.Text = "Application Info"
        Appearance14.Image = CType(resources.GetObject("Appearance61.Image"), Object)
        Tab4.Appearance = Appearance14
        Tab4.Key = "General"
        Tab4.TabPage = Me.UltraTabPageControl2
        Tab4.Text = "General"
        Me.ssTabAP1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab1, Tab2, Tab3, Tab4})
        Me.ssTabAP1.TextOrientation = Infragistics.Win.UltraWinTabs.TextOrientation.Horizontal
        Me.ssTabAP1.UseHotTracking = Infragistics.Win.DefaultableBoolean.[True]
        Me.ssTabAP1.ViewStyle = Infragistics.Win.UltraWinTabControl.ViewStyle.Office2007
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(469, 400)
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(534, 400)
        '
        'GrpQuery
        '
        Me.GrpQuery.BackColor = System.Drawing.Color.AliceBlue
        Me.GrpQuery.Controls.Add(Me.chkShowVendor)
        Me.GrpQuery.Controls.Add(Me.Lblmonitor)
        Me.GrpQuery.Controls.Add(Me.cmbEmp)
        Me.GrpQuery.Controls.Add(Me.lblEmpID)
        Me.GrpQuery.Controls.Add(Me.Label2)
        Me.GrpQuery.Location = New System.Drawing.Point(3, -12)
        Me.GrpQuery.Name = "GrpQuery"
        Me.GrpQuery.Size = New System.Drawing.Size(653, 66)
        Me.GrpQuery.TabIndex = 71
        Me.GrpQuery.TabStop = False
        '
        'chkShowVendor
        '
        Me.chkShowVendor.AutoSize = True
        Me.chkShowVendor.Location = New System.Drawing.Point(532, 18)
        Me.chkShowVendor.Name = "chkShowVendor"
        Me.chkShowVendor.Size = New System.Drawing.Size(95, 17)
        Me.chkShowVendor.TabIndex = 1
        Me.chkShowVendor.Text = "Show Vendors"
        Me.chkShowVendor.UseVisualStyleBackColor = True
        '
        'Lblmonitor
        '
        Me.Lblmonitor.BackColor = System.Drawing.Color.Transparent
        Me.Lblmonitor.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lblmonitor.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lblmonitor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Lblmonitor.Location = New System.Drawing.Point(33, 38)
        Me.Lblmonitor.Name = "Lblmonitor"
        Me.Lblmonitor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lblmonitor.Size = New System.Drawing.Size(73, 22)
        Me.Lblmonitor.TabIndex = 51
        Me.Lblmonitor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbEmp
        '
        Appearance15.BackColor = System.Drawing.Color.White
        Me.cmbEmp.Appearance = Appearance15
        Me.cmbEmp.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cmbEmp.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.Office2007
        Me.cmbEmp.Location = New System.Drawing.Point(282, 38)
        Me.cmbEmp.Name = "cmbEmp"
        Me.cmbEmp.Size = New System.Drawing.Size(362, 22)
        Me.cmbEmp.TabIndex = 2
        '
        'lblEmpID
        '
        Me.lblEmpID.Location = New System.Drawing.Point(280, 18)
        Me.lblEmpID.Name = "lblEmpID"
        Me.lblEmpID.Size = New System.Drawing.Size(144, 16)
        Me.lblEmpID.TabIndex = 2
        Me.lblEmpID.Text = "Employee ID:"
        Me.lblEmpID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2.Location = New System.Drawing.Point(6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(116, 21)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Next Monitoring in:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_frmAgent_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 52)
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmAgent_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 464)
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.TB1
        '
        'TB1
        '
        Me.TB1.DesignerFlags = 0
        Me.TB1.DockWithinContainer = Me.frmAgent_Fill_Panel
        Me.TB1.ImageSizeSmall = New System.Drawing.Size(24, 24)
        Me.TB1.MdiMergeable = False
        Me.TB1.ShowFullMenusDelay = 500
        Me.TB1.ShowShortcutsInToolTips = True
        Me.TB1.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2007
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.FloatingSize = New System.Drawing.Size(948, 32)
        kHelp_ButtonTool.InstanceProps.IsFirstInGroup = True
        kTCNotify_ButtonTool.InstanceProps.IsFirstInGroup = True
        kSaveAs_ButtonTool.InstanceProps.IsFirstInGroup = True
        kRefresh_ButtonTool.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {kHelp_ButtonTool, kWizard_ButtonTool, kRunAlerts_ButtonTool2, kTCNotify_ButtonTool, kAlerts_ButtonTool, kReports_ButtonTool, kSaveAs_ButtonTool, kSave_ButtonTool, kRefresh_ButtonTool, kExit_ButtonTool})
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.CaptionPlacement = Infragistics.Win.TextPlacement.RightOfImage
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Text = "TB"
        Me.TB1.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Me.TB1.ToolbarSettings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance16.Image = My.Resources.Resources.Help1
        kHelp_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance16
        kHelp_ButtonTool1.SharedProps.Caption = "&Help"
        kHelp_ButtonTool1.SharedProps.Category = "Buttons"
        kHelp_ButtonTool1.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F1
        kHelp_ButtonTool1.SharedProps.ToolTipText = "Help for  Agent "
        Appearance17.Image = My.Resources.Resources.company
        kWizard_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance17
        kWizard_ButtonTool1.SharedProps.Caption = "&Wizard"
        kWizard_ButtonTool1.SharedProps.Category = "Buttons"
        kWizard_ButtonTool1.SharedProps.ToolTipText = "Wizard"
        Appearance18.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        kTCNotify_ButtonTool1.SharedProps.AppearancesLarge.Appearance = Appearance18
        Appearance19.Image = CType(resources.GetObject("Appearance24.Image"), Object)
        kTCNotify_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance19
        kTCNotify_ButtonTool1.SharedProps.Caption = "No&tify"
        kTCNotify_ButtonTool1.SharedProps.Category = "Buttons"
        kTCNotify_ButtonTool1.SharedProps.ToolTipText = "Time Card Notifications..."
        Appearance20.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        kRunAlerts_ButtonTool1.SharedProps.AppearancesLarge.Appearance = Appearance20
        Appearance21.Image = CType(resources.GetObject("Appearance26.Image"), Object)
        kRunAlerts_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance21
        kRunAlerts_ButtonTool1.SharedProps.Caption = "R&un Alerts"
        kRunAlerts_ButtonTool1.SharedProps.Category = "Buttons"
        kRunAlerts_ButtonTool1.SharedProps.ToolTipText = "Run Alerts"
        Appearance22.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        kAlerts_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance22
        kAlerts_ButtonTool1.SharedProps.Caption = "&Alerts"
        kAlerts_ButtonTool1.SharedProps.Category = "Buttons"
        kAlerts_ButtonTool1.SharedProps.ToolTipText = "Alerts"
        Appearance23.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        kReports_ButtonTool1.SharedProps.AppearancesLarge.Appearance = Appearance23
        Appearance24.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        kReports_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance24
        kReports_ButtonTool1.SharedProps.Caption = "R&eports"
        kReports_ButtonTool1.SharedProps.Category = "Buttons"
        kReports_ButtonTool1.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        kReports_ButtonTool1.SharedProps.ToolTipText = "Reports"
        Appearance25.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        kExit_ButtonTool1.SharedProps.AppearancesLarge.Appearance = Appearance25
        Appearance26.Image = My.Resources.Resources.Close
        kExit_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance26
        kExit_ButtonTool1.SharedProps.Caption = "E&xit"
        kExit_ButtonTool1.SharedProps.Category = "Buttons"
        kExit_ButtonTool1.SharedProps.ToolTipText = "Close"
        Appearance27.Image = CType(resources.GetObject("Appearance32.Image"), Object)
        kSave_ButtonTool1.SharedProps.AppearancesLarge.Appearance = Appearance27
        Appearance28.Image = My.Resources.Resources.Save
        kSave_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance28
        kSave_ButtonTool1.SharedProps.Caption = "&Save"
        kSave_ButtonTool1.SharedProps.ToolTipText = "Save"
        Appearance29.Image = CType(resources.GetObject("Appearance34.Image"), Object)
        kSaveAs_ButtonTool1.SharedProps.AppearancesLarge.Appearance = Appearance29
        Appearance30.Image = My.Resources.Resources.SaveAs
        kSaveAs_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance30
        kSaveAs_ButtonTool1.SharedProps.Caption = "Sa&veAs"
        kSaveAs_ButtonTool1.SharedProps.Category = "Buttons"
        kSaveAs_ButtonTool1.SharedProps.ToolTipText = "Save the setting"
        Appearance31.Image = CType(resources.GetObject("Appearance36.Image"), Object)
        kRefresh_ButtonTool1.SharedProps.AppearancesLarge.Appearance = Appearance31
        Appearance32.Image = My.Resources.Resources.refresh
        kRefresh_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance32
        kRefresh_ButtonTool1.SharedProps.Caption = "&Refresh"
        kRefresh_ButtonTool1.SharedProps.ToolTipText = "Refresh"
        Appearance33.Image = CType(resources.GetObject("Appearance38.Image"), Object)
        kAbout_ButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance33
        kAbout_ButtonTool.SharedProps.Caption = "&About"
        kAbout_ButtonTool.SharedProps.ToolTipText = "About  Agent"
        Me.TB1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {kHelp_ButtonTool1, kWizard_ButtonTool1, kTCNotify_ButtonTool1, kRunAlerts_ButtonTool1, kAlerts_ButtonTool1, kReports_ButtonTool1, kExit_ButtonTool1, kSave_ButtonTool1, kSaveAs_ButtonTool1, kRefresh_ButtonTool1, kAbout_ButtonTool})
        '
        '_frmAgent_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(659, 52)
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmAgent_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 464)
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.TB1
        '
        '_frmAgent_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmAgent_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(659, 52)
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.TB1
        '
        '_frmAgent_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 516)
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmAgent_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(659, 0)
        Me._frmAgent_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.TB1
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "uparrows_trans.gif")
        Me.ImageList1.Images.SetKeyName(2, "downarrows_trans.gif")
        '
        '_frmAgent_Toolbars_Dock_Area_Left
        '
        Me._frmAgent_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgent_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgent_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmAgent_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgent_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 20)
        Me._frmAgent_Toolbars_Dock_Area_Left.Name = "_frmAgent_Toolbars_Dock_Area_Left"
        Me._frmAgent_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 516)
        Me._frmAgent_Toolbars_Dock_Area_Left.ToolbarsManager = Me.TB
        '
        'TB
        '
        Me.TB.AlwaysShowMenusExpanded = Infragistics.Win.DefaultableBoolean.[False]
        Me.TB.DesignerFlags = 1
        Me.TB.DockWithinContainer = Me
        Me.TB.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.TB.MenuAnimationStyle = Infragistics.Win.UltraWinToolbars.MenuAnimationStyle.None
        RibbonTab1.Caption = "ribbon1"
        Me.TB.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.TB.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.TB.ShowFullMenusDelay = 500
        Me.TB.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2007
        UltraToolbar2.DockedColumn = 0
        UltraToolbar2.DockedRow = 0
        UltraToolbar2.FloatingLocation = New System.Drawing.Point(398, 340)
        UltraToolbar2.FloatingSize = New System.Drawing.Size(128, 40)
        UltraToolbar2.IsMainMenuBar = True
        UltraToolbar2.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {mnuFile_PopupMenuTool, mnuRpts_PopupMenuTool, mnuAlerts_PopupMenuTool, mnuHelp_PopupMenuTool, mnuTimeEntry_PopupMenuTool})
        UltraToolbar2.Text = "ImportedMainMenuBar"
        Me.TB.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar2})
        Me.TB.ToolbarSettings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[True]
        Me.TB.ToolbarSettings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[False]
        Me.TB.ToolbarSettings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        Me.TB.ToolbarSettings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        Me.TB.ToolbarSettings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[True]
        Me.TB.ToolbarSettings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        Me.TB.ToolbarSettings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        mnuFileMain_PopupMenuTool.SharedProps.Caption = "&File"
        mnuFileMain_PopupMenuTool.SharedProps.Category = "Imported"
        mnuLogin_ButtonTool.InstanceProps.IsFirstInGroup = True
        mnuFileMain_PopupMenuTool.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {mnuSelectCompany1_PopupMenuTool, mnuStartupWizard_ButtonTool, mnuLicUsr_ButtonTool1, mnuRegistration_ButtonTool, mnuApplicationInfo_ButtonTool1, mnuLogin_ButtonTool, mnuExit_ButtonTool})
        Appearance34.Image = My.Resources.Resources.company
        mnuStartupWizard_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance34
        mnuStartupWizard_ButtonTool1.SharedProps.Caption = "&Startup Wizard"
        mnuStartupWizard_ButtonTool1.SharedProps.Category = "Imported"
        Appearance35.Image = CType(resources.GetObject("Appearance40.Image"), Object)
        mnuLicUsr_ButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance35
        mnuLicUsr_ButtonTool.SharedProps.Caption = "Licensing && &User Management"
        mnuLicUsr_ButtonTool.SharedProps.Category = "Imported"
        Appearance36.Image = CType(resources.GetObject("Appearance41.Image"), Object)
        mnuLogin_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance36
        mnuLogin_ButtonTool1.SharedProps.Caption = "&Login"
        mnuLogin_ButtonTool1.SharedProps.Category = "Imported"
        Appearance37.Image = My.Resources.Resources.Close
        mnuExit_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance37
        mnuExit_ButtonTool1.SharedProps.Caption = "E&xit"
        mnuExit_ButtonTool1.SharedProps.Category = "Imported"
        mnuTimeEntry_PopupMenuTool1.SharedProps.Caption = "&Time Entry"
        mnuTimeEntry_PopupMenuTool1.SharedProps.Category = "Imported"
        mnuTENotify_ButtonTool.InstanceProps.IsFirstInGroup = True
        mnuTimeEntry_PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {mnuSendTE_ButtonTool, mnuTENotify_ButtonTool, mnuEmployeeHrs_ButtonTool})
        Appearance38.Image = My.Resources.Resources.Employee
        mnuEmployeeHrs_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance38
        mnuEmployeeHrs_ButtonTool1.SharedProps.Caption = "Employee &Hours "
        mnuEmployeeHrs_ButtonTool1.SharedProps.Category = "Imported"
        Appearance39.Image = CType(resources.GetObject("Appearance44.Image"), Object)
        mnuAlert_ButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance39
        mnuAlert_ButtonTool.SharedProps.Caption = "&Set Alerts"
        mnuAlert_ButtonTool.SharedProps.Category = "Imported"
        Appearance40.Image = My.Resources.Resources.Register
        mnuApplicationInfo_ButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance40
        mnuApplicationInfo_ButtonTool.SharedProps.Caption = "&Application Info"
        mnuApplicationInfo_ButtonTool.SharedProps.Category = "Imported"
        Appearance41.Image = CType(resources.GetObject("Appearance46.Image"), Object)
        mnuSendTE_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance41
        mnuSendTE_ButtonTool1.SharedProps.Caption = "Time Card &Monitoring"
        mnuSendTE_ButtonTool1.SharedProps.Category = "Imported"
        mnuAlerts_PopupMenuTool1.SharedProps.Caption = "&Alerts"
        mnuAlerts_PopupMenuTool1.SharedProps.Category = "Imported"
        mnuAlerts_PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {mnuRunAlerts_ButtonTool, mnuAlert_ButtonTool1})
        Appearance42.Image = CType(resources.GetObject("Appearance47.Image"), Object)
        mnuRunAlerts_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance42
        mnuRunAlerts_ButtonTool1.SharedProps.Caption = "&View Alerts"
        mnuRunAlerts_ButtonTool1.SharedProps.Category = "Imported"
        Appearance43.Image = CType(resources.GetObject("Appearance48.Image"), Object)
        mnuTENotify_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance43
        mnuTENotify_ButtonTool1.SharedProps.Caption = "Time Card &Notification "
        mnuTENotify_ButtonTool1.SharedProps.Category = "Imported"
        Appearance44.Image = My.Resources.Resources.Reports
        mnuVShReports_ButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance44
        mnuVShReports_ButtonTool.SharedProps.Caption = "&View Scheduled Reports"
        mnuVShReports_ButtonTool.SharedProps.Category = "Imported"
        mnuHelp_PopupMenuTool1.SharedProps.Caption = "&Help"
        mnuHelp_PopupMenuTool1.SharedProps.Category = "Imported"
        mnuAbout_ButtonTool.InstanceProps.IsFirstInGroup = True
        mnuHelp_PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {mnuHelpIndex_ButtonTool, mnuCheckUpdates_ButtonTool, mnuAbout_ButtonTool})
        Appearance45.Image = CType(resources.GetObject("Appearance50.Image"), Object)
        mnuHelpIndex_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance45
        mnuHelpIndex_ButtonTool1.SharedProps.Caption = "&Contents"
        mnuHelpIndex_ButtonTool1.SharedProps.Category = "Imported"
        Appearance46.Image = CType(resources.GetObject("Appearance51.Image"), Object)
        mnuCheckUpdates_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance46
        mnuCheckUpdates_ButtonTool1.SharedProps.Caption = "Check for Latest &Updates"
        mnuCheckUpdates_ButtonTool1.SharedProps.Category = "Imported"
        Appearance47.Image = CType(resources.GetObject("Appearance52.Image"), Object)
        mnuAbout_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance47
        mnuAbout_ButtonTool1.SharedProps.Caption = "&About"
        mnuAbout_ButtonTool1.SharedProps.Category = "Imported"
        Appearance48.Image = CType(resources.GetObject("Appearance55.Image"), Object)
        mnuEmailSettingsAndOptions_ButtonTool.SharedProps.AppearancesSmall.Appearance = Appearance48
        mnuEmailSettingsAndOptions_ButtonTool.SharedProps.Caption = "E-mail Settings && Server Options"
        Appearance49.Image = CType(resources.GetObject("Appearance56.Image"), Object)
        mnuRegistration_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance49
        mnuRegistration_ButtonTool1.SharedProps.Caption = "&Registration"
        Appearance50.Image = CType(resources.GetObject("Appearance57.Image"), Object)
        mnuSelectCompany_PopupMenuTool.SharedProps.AppearancesSmall.Appearance = Appearance50
        mnuSelectCompany_PopupMenuTool.SharedProps.Caption = "&Open Company"
        mnuSelectCompany_PopupMenuTool.SharedProps.Category = "Imported"
        mnuSelectCompany_PopupMenuTool.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {mnuSelectBQStandard_ButtonTool, mnuBQSQL_ButtonTool})
        Appearance51.Image = CType(resources.GetObject("Appearance58.Image"), Object)
        mnuSelectBQStandard_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance51
        mnuSelectBQStandard_ButtonTool1.SharedProps.Caption = "Select BillQuick 2009  Standard Datafile"
        mnuSelectBQStandard_ButtonTool1.SharedProps.Category = "Imported"
        mnuSelectBQStandard_ButtonTool1.SharedProps.ShowInCustomizer = False
        Appearance52.Image = CType(resources.GetObject("Appearance59.Image"), Object)
        mnuBQSQL_ButtonTool1.SharedProps.AppearancesLarge.Appearance = Appearance52
        Appearance53.Image = CType(resources.GetObject("Appearance60.Image"), Object)
        mnuBQSQL_ButtonTool1.SharedProps.AppearancesSmall.Appearance = Appearance53
        mnuBQSQL_ButtonTool1.SharedProps.Caption = "Select BillQuick  2009 SQL DataFile"
        mnuBQSQL_ButtonTool1.SharedProps.Category = "Imported"
        mnuRpts_PopupMenuTool1.SharedProps.Caption = "&Reports"
        mnuRpts_PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {mnuVShReports_ButtonTool1, mnuSetRptScheduling_ButtonTool, mnuMdfSchRpts_ButtonTool})
        mnuSetRptScheduling_ButtonTool1.SharedProps.Caption = "&Set Report Scheduling"
        mnuMdfSchRpts_ButtonTool1.SharedProps.Caption = "&Modify Existing Scheduled Reports"
        Me.TB.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {mnuFileMain_PopupMenuTool, mnuStartupWizard_ButtonTool1, mnuLicUsr_ButtonTool, mnuLogin_ButtonTool1, mnuExit_ButtonTool1, mnuTimeEntry_PopupMenuTool1, mnuEmployeeHrs_ButtonTool1, mnuAlert_ButtonTool, mnuApplicationInfo_ButtonTool, mnuSendTE_ButtonTool1, mnuAlerts_PopupMenuTool1, mnuRunAlerts_ButtonTool1, mnuTENotify_ButtonTool1, mnuVShReports_ButtonTool, mnuHelp_PopupMenuTool1, mnuHelpIndex_ButtonTool1, mnuCheckUpdates_ButtonTool1, mnuAbout_ButtonTool1, mnuEmailSettingsAndOptions_ButtonTool, mnuRegistration_ButtonTool1, mnuSelectCompany_PopupMenuTool, mnuSelectBQStandard_ButtonTool1, mnuBQSQL_ButtonTool1, mnuRpts_PopupMenuTool1, mnuSetRptScheduling_ButtonTool1, mnuMdfSchRpts_ButtonTool1})
        '
        '_frmAgent_Toolbars_Dock_Area_Right
        '
        Me._frmAgent_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgent_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgent_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmAgent_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgent_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(659, 20)
        Me._frmAgent_Toolbars_Dock_Area_Right.Name = "_frmAgent_Toolbars_Dock_Area_Right"
        Me._frmAgent_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 516)
        Me._frmAgent_Toolbars_Dock_Area_Right.ToolbarsManager = Me.TB
        '
        '_frmAgent_Toolbars_Dock_Area_Top
        '
        Me._frmAgent_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgent_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgent_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmAgent_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgent_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmAgent_Toolbars_Dock_Area_Top.Name = "_frmAgent_Toolbars_Dock_Area_Top"
        Me._frmAgent_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(659, 20)
        Me._frmAgent_Toolbars_Dock_Area_Top.ToolbarsManager = Me.TB
        '
        '_frmAgent_Toolbars_Dock_Area_Bottom
        '
        Me._frmAgent_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgent_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgent_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmAgent_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgent_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 536)
        Me._frmAgent_Toolbars_Dock_Area_Bottom.Name = "_frmAgent_Toolbars_Dock_Area_Bottom"
        Me._frmAgent_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(659, 0)
        Me._frmAgent_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.TB
        '
        'MsgImageList
        '
        Me.MsgImageList.ImageStream = CType(resources.GetObject("MsgImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MsgImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.MsgImageList.Images.SetKeyName(0, "Vendor.gif")
        '
        'frmAgent
        '
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(659, 536)
        Me.Controls.Add(Me.frmAgent_Fill_Panel)
        Me.Controls.Add(Me._frmAgent_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmAgent_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmAgent_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmAgent_Toolbars_Dock_Area_Bottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(100, 100)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(598, 535)
        Me.Name = "frmAgent"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BillQuick Agent 2009"
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.Frame16.ResumeLayout(False)
        Me.Frame16.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.frmAgent_Fill_Panel.ResumeLayout(False)
        Me.frmAgent_Fill_Panel_Fill_Panel.ResumeLayout(False)
        Me.frmAgent_Fill_Panel_Fill_Panel_Fill_Panel.ResumeLayout(False)
        CType(Me.epbMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ssTabAP1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssTabAP1.ResumeLayout(False)
        Me.GrpQuery.ResumeLayout(False)
        Me.GrpQuery.PerformLayout()
        CType(Me.cmbEmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
