Partial Class frmAgentMsg
    Inherits System.Windows.Forms.Form

    Friend WithEvents MessageTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label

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

    Friend WithEvents frmAgentMsg_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents TB As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmAgentMsg_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel

    Friend WithEvents _frmAgentMsg_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmAgentMsg_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmAgentMsg_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmAgentMsg_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents stsBar As System.Windows.Forms.StatusStrip
    Friend WithEvents lblstsBar As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents MsgImageList As System.Windows.Forms.ImageList

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance24 As Infragistics.Win.Appearance
        Dim Appearance25 As Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool
        Dim StateButtonTool1 As Infragistics.Win.UltraWinToolbars.StateButtonTool
        Dim StateButtonTool2 As Infragistics.Win.UltraWinToolbars.StateButtonTool
        Dim StateButtonTool3 As Infragistics.Win.UltraWinToolbars.StateButtonTool
        Dim StateButtonTool4 As Infragistics.Win.UltraWinToolbars.StateButtonTool
        Dim TextBoxTool1 As Infragistics.Win.UltraWinToolbars.TextBoxTool
        Dim TextBoxTool2 As Infragistics.Win.UltraWinToolbars.TextBoxTool
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgentMsg))
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("UltraToolbar1")
        TextBoxTool1 = New Infragistics.Win.UltraWinToolbars.TextBoxTool("kSearch")
        ButtonTool1 = New Infragistics.Win.UltraWinToolbars.ButtonTool("kGo")
        StateButtonTool1 = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kAutofit", "")
        ButtonTool5 = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        StateButtonTool2 = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kSelNone", "")
        ButtonTool6 = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSelectAll")
        ButtonTool4 = New Infragistics.Win.UltraWinToolbars.ButtonTool("kPrint")
        ButtonTool7 = New Infragistics.Win.UltraWinToolbars.ButtonTool("kEmail")
        ButtonTool8 = New Infragistics.Win.UltraWinToolbars.ButtonTool("kClose")
        ButtonTool9 = New Infragistics.Win.UltraWinToolbars.ButtonTool("kHelp")
        Appearance3 = New Infragistics.Win.Appearance
        ButtonTool10 = New Infragistics.Win.UltraWinToolbars.ButtonTool("kSelectAll")
        Appearance4 = New Infragistics.Win.Appearance
        ButtonTool11 = New Infragistics.Win.UltraWinToolbars.ButtonTool("kEmail")
        Appearance5 = New Infragistics.Win.Appearance
        Appearance6 = New Infragistics.Win.Appearance
        ButtonTool12 = New Infragistics.Win.UltraWinToolbars.ButtonTool("kClose")
        Appearance7 = New Infragistics.Win.Appearance
        TextBoxTool2 = New Infragistics.Win.UltraWinToolbars.TextBoxTool("kSearch")
        StateButtonTool3 = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kAutofit", "")
        Appearance8 = New Infragistics.Win.Appearance
        StateButtonTool4 = New Infragistics.Win.UltraWinToolbars.StateButtonTool("kSelNone", "")
        Appearance9 = New Infragistics.Win.Appearance
        Appearance10 = New Infragistics.Win.Appearance
        ButtonTool2 = New Infragistics.Win.UltraWinToolbars.ButtonTool("kGo")
        Appearance11 = New Infragistics.Win.Appearance
        ButtonTool3 = New Infragistics.Win.UltraWinToolbars.ButtonTool("kPrint")
        Appearance24 = New Infragistics.Win.Appearance
        Appearance25 = New Infragistics.Win.Appearance
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.WeeklymsgGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.DailymsgGrid = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ResetButton = New System.Windows.Forms.Button
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.MessageTextBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.frmAgentMsg_Fill_Panel = New System.Windows.Forms.Panel
        Me.frmAgentMsg_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel
        Me.stsBar = New System.Windows.Forms.StatusStrip
        Me.lblstsBar = New System.Windows.Forms.ToolStripStatusLabel
        Me._frmAgentMsg_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.TB = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmAgentMsg_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmAgentMsg_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.MsgImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.WeeklymsgGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.DailymsgGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.frmAgentMsg_Fill_Panel.SuspendLayout()
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.SuspendLayout()
        Me.stsBar.SuspendLayout()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.WeeklymsgGrid)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(2, 21)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(654, 233)
        '
        'WeeklymsgGrid
        '
        Me.WeeklymsgGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.BackColor = System.Drawing.Color.White
        Me.WeeklymsgGrid.DisplayLayout.Appearance = Appearance1
        Me.WeeklymsgGrid.Location = New System.Drawing.Point(0, 1)
        Me.WeeklymsgGrid.Name = "WeeklymsgGrid"
        Me.WeeklymsgGrid.Size = New System.Drawing.Size(654, 232)
        Me.WeeklymsgGrid.TabIndex = 7
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.DailymsgGrid)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(654, 230)
        '
        'DailymsgGrid
        '
        Me.DailymsgGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.BackColor = System.Drawing.Color.White
        Me.DailymsgGrid.DisplayLayout.Appearance = Appearance2
        Me.DailymsgGrid.Location = New System.Drawing.Point(0, 1)
        Me.DailymsgGrid.Name = "DailymsgGrid"
        Me.DailymsgGrid.Size = New System.Drawing.Size(653, 229)
        Me.DailymsgGrid.TabIndex = 8
        '
        'ResetButton
        '
        Me.ResetButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ResetButton.BackColor = System.Drawing.Color.GhostWhite
        Me.ResetButton.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ResetButton.Location = New System.Drawing.Point(562, 257)
        Me.ResetButton.Name = "ResetButton"
        Me.ResetButton.Size = New System.Drawing.Size(96, 22)
        Me.ResetButton.TabIndex = 19
        Me.ResetButton.Text = "Reset Message"
        Me.ToolTip1.SetToolTip(Me.ResetButton, "It will reset the email message to default.")
        Me.ResetButton.UseVisualStyleBackColor = False
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Location = New System.Drawing.Point(1, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(658, 256)
        Me.UltraTabControl1.Style = CType(4, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        Me.UltraTabControl1.TabIndex = 7
        Me.UltraTabControl1.TabLayoutStyle = CType(2, Infragistics.Win.UltraWinTabs.TabLayoutStyle)
        UltraTab1.Key = "Weekly"
        UltraTab1.TabPage = Me.UltraTabPageControl2
        UltraTab1.Text = "Weekly Reminder"
        UltraTab2.Key = "Daily"
        UltraTab2.TabPage = Me.UltraTabPageControl1
        UltraTab2.Text = "Daily Reminder"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.UltraTabControl1.ViewStyle = CType(1, Infragistics.Win.UltraWinTabControl.ViewStyle)
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(654, 233)
        '
        'MessageTextBox
        '
        Me.MessageTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MessageTextBox.Location = New System.Drawing.Point(3, 279)
        Me.MessageTextBox.Multiline = True
        Me.MessageTextBox.Name = "MessageTextBox"
        Me.MessageTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MessageTextBox.Size = New System.Drawing.Size(656, 80)
        Me.MessageTextBox.TabIndex = 18
        Me.MessageTextBox.Text = resources.GetString("MessageTextBox.Text")
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 260)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Email Message:"
        '
        'frmAgentMsg_Fill_Panel
        '
        Me.frmAgentMsg_Fill_Panel.Controls.Add(Me.frmAgentMsg_Fill_Panel_Fill_Panel)
        Me.frmAgentMsg_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmAgentMsg_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmAgentMsg_Fill_Panel.Location = New System.Drawing.Point(0, 52)
        Me.frmAgentMsg_Fill_Panel.Name = "frmAgentMsg_Fill_Panel"
        Me.frmAgentMsg_Fill_Panel.Size = New System.Drawing.Size(662, 362)
        Me.frmAgentMsg_Fill_Panel.TabIndex = 0
        '
        'frmAgentMsg_Fill_Panel_Fill_Panel
        '
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Controls.Add(Me.Label2)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Controls.Add(Me.ResetButton)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Controls.Add(Me.MessageTextBox)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Controls.Add(Me.UltraTabControl1)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.MinimumSize = New System.Drawing.Size(645, 354)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Name = "frmAgentMsg_Fill_Panel_Fill_Panel"
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(662, 362)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.TabIndex = 0
        '
        'stsBar
        '
        Me.stsBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblstsBar})
        Me.stsBar.Location = New System.Drawing.Point(0, 414)
        Me.stsBar.Name = "stsBar"
        Me.stsBar.Size = New System.Drawing.Size(662, 22)
        Me.stsBar.TabIndex = 5
        Me.stsBar.Text = "StatusStrip1"
        '
        'lblstsBar
        '
        Me.lblstsBar.ActiveLinkColor = System.Drawing.Color.Black
        Me.lblstsBar.BackColor = System.Drawing.Color.Transparent
        Me.lblstsBar.LinkColor = System.Drawing.Color.Black
        Me.lblstsBar.Name = "lblstsBar"
        Me.lblstsBar.Size = New System.Drawing.Size(0, 17)
        Me.lblstsBar.VisitedLinkColor = System.Drawing.Color.Black
        '
        '_frmAgentMsg_Toolbars_Dock_Area_Left
        '
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 52)
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.Name = "_frmAgentMsg_Toolbars_Dock_Area_Left"
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 362)
        Me._frmAgentMsg_Toolbars_Dock_Area_Left.ToolbarsManager = Me.TB
        '
        'TB
        '
        Me.TB.DesignerFlags = 0
        Me.TB.DockWithinContainer = Me
        Me.TB.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.TB.ImageSizeSmall = New System.Drawing.Size(24, 24)
        Me.TB.MdiMergeable = False
        Me.TB.ShowFullMenusDelay = 500
        Me.TB.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2007
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.FloatingSize = New System.Drawing.Size(948, 32)
        TextBoxTool1.InstanceProps.Width = 260
        StateButtonTool1.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {TextBoxTool1, ButtonTool1, StateButtonTool1, ButtonTool5, StateButtonTool2, ButtonTool6, ButtonTool4, ButtonTool7, ButtonTool8})
        UltraToolbar1.Settings.AllowCustomize = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowFloating = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.AllowHiding = Infragistics.Win.DefaultableBoolean.[False]
        UltraToolbar1.Settings.CaptionPlacement = CType(2, Infragistics.Win.TextPlacement)
        UltraToolbar1.Settings.FillEntireRow = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolbar1.Text = "TB"
        Me.TB.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Me.TB.ToolbarSettings.AllowDockBottom = Infragistics.Win.DefaultableBoolean.[True]
        Me.TB.ToolbarSettings.AllowDockLeft = Infragistics.Win.DefaultableBoolean.[False]
        Me.TB.ToolbarSettings.AllowDockRight = Infragistics.Win.DefaultableBoolean.[False]
        Me.TB.ToolbarSettings.AllowDockTop = Infragistics.Win.DefaultableBoolean.[True]
        Me.TB.ToolbarSettings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance3.Image = My.Resources.Help1
        ButtonTool9.SharedProps.AppearancesSmall.Appearance = Appearance3
        ButtonTool9.SharedProps.Caption = "&Help"
        ButtonTool9.SharedProps.Category = "Buttons"
        ButtonTool9.SharedProps.Shortcut = System.Windows.Forms.Shortcut.F1
        ButtonTool9.SharedProps.ToolTipText = "Help"
        Appearance4.Image = resources.GetObject("Appearance4.Image")
        ButtonTool10.SharedProps.AppearancesSmall.Appearance = Appearance4
        ButtonTool10.SharedProps.Caption = "Select &All"
        ButtonTool10.SharedProps.Category = "Buttons"
        ButtonTool10.SharedProps.ToolTipText = "Select All"
        Appearance5.Image = resources.GetObject("Appearance5.Image")
        ButtonTool11.SharedProps.AppearancesLarge.Appearance = Appearance5
        Appearance6.Image = resources.GetObject("Appearance6.Image")
        ButtonTool11.SharedProps.AppearancesSmall.Appearance = Appearance6
        ButtonTool11.SharedProps.Caption = "&Email"
        ButtonTool11.SharedProps.Category = "Buttons"
        ButtonTool11.SharedProps.ToolTipText = "Email"
        Appearance7.Image = My.Resources.Close
        ButtonTool12.SharedProps.AppearancesSmall.Appearance = Appearance7
        ButtonTool12.SharedProps.Caption = "&Close"
        ButtonTool12.SharedProps.Category = "Buttons"
        ButtonTool12.SharedProps.ToolTipText = "Closes the Window"
        TextBoxTool2.SharedProps.Category = "Search"
        TextBoxTool2.Text = "Search"
        Appearance8.Image = resources.GetObject("Appearance8.Image")
        StateButtonTool3.SharedProps.AppearancesSmall.Appearance = Appearance8
        StateButtonTool3.SharedProps.Caption = "Auto Fit"
        StateButtonTool3.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        StateButtonTool3.SharedProps.ToolTipText = "Auto Fit Columns"
        Appearance9.Image = resources.GetObject("Appearance9.Image")
        StateButtonTool4.SharedProps.AppearancesLarge.Appearance = Appearance9
        Appearance10.Image = resources.GetObject("Appearance10.Image")
        StateButtonTool4.SharedProps.AppearancesSmall.Appearance = Appearance10
        StateButtonTool4.SharedProps.Caption = "Sel &None"
        StateButtonTool4.SharedProps.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        StateButtonTool4.SharedProps.ToolTipText = "UnSelect"
        Appearance11.Image = resources.GetObject("Appearance11.Image")
        ButtonTool2.SharedProps.AppearancesSmall.Appearance = Appearance11
        ButtonTool2.SharedProps.ToolTipText = "Search "
        Appearance24.Image = resources.GetObject("Appearance24.Image")
        ButtonTool3.SharedProps.AppearancesLarge.Appearance = Appearance24
        Appearance25.Image = My.Resources.PrintReport
        ButtonTool3.SharedProps.AppearancesSmall.Appearance = Appearance25
        ButtonTool3.SharedProps.Caption = "&Print"
        ButtonTool3.SharedProps.Category = "Buttons"
        ButtonTool3.SharedProps.ToolTipText = "Print Grid"
        Me.TB.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12, TextBoxTool2, StateButtonTool3, StateButtonTool4, ButtonTool2, ButtonTool3})
        '
        '_frmAgentMsg_Toolbars_Dock_Area_Right
        '
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(662, 52)
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.Name = "_frmAgentMsg_Toolbars_Dock_Area_Right"
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 362)
        Me._frmAgentMsg_Toolbars_Dock_Area_Right.ToolbarsManager = Me.TB
        '
        '_frmAgentMsg_Toolbars_Dock_Area_Top
        '
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.Name = "_frmAgentMsg_Toolbars_Dock_Area_Top"
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(662, 52)
        Me._frmAgentMsg_Toolbars_Dock_Area_Top.ToolbarsManager = Me.TB
        '
        '_frmAgentMsg_Toolbars_Dock_Area_Bottom
        '
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 414)
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.Name = "_frmAgentMsg_Toolbars_Dock_Area_Bottom"
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(662, 0)
        Me._frmAgentMsg_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.TB
        '
        'MsgImageList
        '
        Me.MsgImageList.ImageStream = CType(resources.GetObject("MsgImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MsgImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.MsgImageList.Images.SetKeyName(0, "Vendor.gif")
        '
        'frmAgentMsg
        '
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(662, 436)
        Me.Controls.Add(Me.frmAgentMsg_Fill_Panel)
        Me.Controls.Add(Me._frmAgentMsg_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmAgentMsg_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmAgentMsg_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._frmAgentMsg_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.stsBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(670, 470)
        Me.Name = "frmAgentMsg"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Time Card Notifications"
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.WeeklymsgGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.DailymsgGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.frmAgentMsg_Fill_Panel.ResumeLayout(False)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.ResumeLayout(False)
        Me.frmAgentMsg_Fill_Panel_Fill_Panel.PerformLayout()
        Me.stsBar.ResumeLayout(False)
        Me.stsBar.PerformLayout()
        CType(Me.TB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents WeeklymsgGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents DailymsgGrid As Infragistics.Win.UltraWinGrid.UltraGrid


End Class
