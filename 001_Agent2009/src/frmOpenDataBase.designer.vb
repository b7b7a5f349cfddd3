<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOpenDataBase
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOpenDataBase))
        Me.Frame17 = New System.Windows.Forms.GroupBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.lblConBQ = New System.Windows.Forms.Label()
        Me.lblLastLogin = New System.Windows.Forms.Label()
        Me.PanelSQL = New System.Windows.Forms.Panel()
        Me.txtSQLUserPwd = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtSQLUserID = New System.Windows.Forms.TextBox()
        Me.cmbDatabase = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtServerName = New System.Windows.Forms.TextBox()
        Me.lblServerName = New System.Windows.Forms.Label()
        Me.chkUseWinAuth = New System.Windows.Forms.CheckBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Frame17.SuspendLayout()
        Me.PanelSQL.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame17
        '
        Me.Frame17.BackColor = System.Drawing.Color.Transparent
        Me.Frame17.Controls.Add(Me.cmdCancel)
        Me.Frame17.Controls.Add(Me.cmdOk)
        Me.Frame17.Controls.Add(Me.lblConBQ)
        Me.Frame17.Controls.Add(Me.lblLastLogin)
        Me.Frame17.Controls.Add(Me.PanelSQL)
        Me.Frame17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame17.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame17.Location = New System.Drawing.Point(115, 2)
        Me.Frame17.Name = "Frame17"
        Me.Frame17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame17.Size = New System.Drawing.Size(367, 214)
        Me.Frame17.TabIndex = 5
        Me.Frame17.TabStop = False
        Me.Frame17.Text = "Database Info"
        '
        'cmdCancel
        '
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCancel.Image = CType(resources.GetObject("cmdCancel.Image"), System.Drawing.Image)
        Me.cmdCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdCancel.Location = New System.Drawing.Point(226, 160)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(60, 48)
        Me.cmdCancel.TabIndex = 111
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'cmdOk
        '
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdOk.Image = CType(resources.GetObject("cmdOk.Image"), System.Drawing.Image)
        Me.cmdOk.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdOk.Location = New System.Drawing.Point(292, 160)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(60, 48)
        Me.cmdOk.TabIndex = 110
        Me.cmdOk.Text = "&Ok"
        Me.cmdOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblConBQ
        '
        Me.lblConBQ.BackColor = System.Drawing.Color.Transparent
        Me.lblConBQ.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblConBQ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblConBQ.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblConBQ.Location = New System.Drawing.Point(146, 183)
        Me.lblConBQ.Name = "lblConBQ"
        Me.lblConBQ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblConBQ.Size = New System.Drawing.Size(35, 17)
        Me.lblConBQ.TabIndex = 109
        Me.lblConBQ.Text = "0"
        '
        'lblLastLogin
        '
        Me.lblLastLogin.BackColor = System.Drawing.Color.Transparent
        Me.lblLastLogin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLastLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLastLogin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLastLogin.Location = New System.Drawing.Point(9, 183)
        Me.lblLastLogin.Name = "lblLastLogin"
        Me.lblLastLogin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLastLogin.Size = New System.Drawing.Size(131, 25)
        Me.lblLastLogin.TabIndex = 105
        Me.lblLastLogin.Text = "Open Connections = "
        Me.lblLastLogin.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PanelSQL
        '
        Me.PanelSQL.Controls.Add(Me.txtSQLUserPwd)
        Me.PanelSQL.Controls.Add(Me.Label33)
        Me.PanelSQL.Controls.Add(Me.txtSQLUserID)
        Me.PanelSQL.Controls.Add(Me.cmbDatabase)
        Me.PanelSQL.Controls.Add(Me.Label24)
        Me.PanelSQL.Controls.Add(Me.txtServerName)
        Me.PanelSQL.Controls.Add(Me.lblServerName)
        Me.PanelSQL.Controls.Add(Me.chkUseWinAuth)
        Me.PanelSQL.Controls.Add(Me.Label32)
        Me.PanelSQL.Location = New System.Drawing.Point(9, 19)
        Me.PanelSQL.Name = "PanelSQL"
        Me.PanelSQL.Size = New System.Drawing.Size(343, 137)
        Me.PanelSQL.TabIndex = 3
        '
        'txtSQLUserPwd
        '
        Me.txtSQLUserPwd.AcceptsReturn = True
        Me.txtSQLUserPwd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLUserPwd.Location = New System.Drawing.Point(107, 54)
        Me.txtSQLUserPwd.MaxLength = 0
        Me.txtSQLUserPwd.Name = "txtSQLUserPwd"
        Me.txtSQLUserPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSQLUserPwd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSQLUserPwd.Size = New System.Drawing.Size(225, 20)
        Me.txtSQLUserPwd.TabIndex = 2
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(9, 34)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(90, 13)
        Me.Label33.TabIndex = 180
        Me.Label33.Text = "User ID : "
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSQLUserID
        '
        Me.txtSQLUserID.AcceptsReturn = True
        Me.txtSQLUserID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQLUserID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSQLUserID.Location = New System.Drawing.Point(107, 30)
        Me.txtSQLUserID.MaxLength = 0
        Me.txtSQLUserID.Name = "txtSQLUserID"
        Me.txtSQLUserID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSQLUserID.Size = New System.Drawing.Size(225, 20)
        Me.txtSQLUserID.TabIndex = 1
        '
        'cmbDatabase
        '
        Me.cmbDatabase.BackColor = System.Drawing.SystemColors.Window
        Me.cmbDatabase.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDatabase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbDatabase.Location = New System.Drawing.Point(107, 78)
        Me.cmbDatabase.Name = "cmbDatabase"
        Me.cmbDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbDatabase.Size = New System.Drawing.Size(225, 21)
        Me.cmbDatabase.TabIndex = 3
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(9, 79)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(90, 19)
        Me.Label24.TabIndex = 98
        Me.Label24.Text = "Database :"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtServerName
        '
        Me.txtServerName.AcceptsReturn = True
        Me.txtServerName.BackColor = System.Drawing.SystemColors.Window
        Me.txtServerName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtServerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServerName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtServerName.Location = New System.Drawing.Point(107, 6)
        Me.txtServerName.MaxLength = 0
        Me.txtServerName.Name = "txtServerName"
        Me.txtServerName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtServerName.Size = New System.Drawing.Size(225, 20)
        Me.txtServerName.TabIndex = 0
        '
        'lblServerName
        '
        Me.lblServerName.BackColor = System.Drawing.Color.Transparent
        Me.lblServerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblServerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblServerName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblServerName.Location = New System.Drawing.Point(9, 8)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblServerName.Size = New System.Drawing.Size(90, 16)
        Me.lblServerName.TabIndex = 100
        Me.lblServerName.Text = "Server Name :"
        Me.lblServerName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkUseWinAuth
        '
        Me.chkUseWinAuth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseWinAuth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUseWinAuth.Location = New System.Drawing.Point(107, 102)
        Me.chkUseWinAuth.Name = "chkUseWinAuth"
        Me.chkUseWinAuth.Size = New System.Drawing.Size(168, 16)
        Me.chkUseWinAuth.TabIndex = 4
        Me.chkUseWinAuth.Text = "Use Windows Authentication"
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(9, 58)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(90, 13)
        Me.Label32.TabIndex = 183
        Me.Label32.Text = "Password : "
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(-1, 2)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(119, 280)
        Me.PictureBox1.TabIndex = 110
        Me.PictureBox1.TabStop = False
        '
        'frmOpenDataBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Ivory
        Me.ClientSize = New System.Drawing.Size(474, 226)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Frame17)
        Me.MinimumSize = New System.Drawing.Size(472, 240)
        Me.Name = "frmOpenDataBase"
        Me.ShowIcon = False
        Me.Text = "Open BillQuick DataFile"
        Me.Frame17.ResumeLayout(False)
        Me.PanelSQL.ResumeLayout(False)
        Me.PanelSQL.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame17 As System.Windows.Forms.GroupBox
    Public WithEvents lblConBQ As System.Windows.Forms.Label
    Public WithEvents lblLastLogin As System.Windows.Forms.Label
    Friend WithEvents PanelSQL As System.Windows.Forms.Panel
    Public WithEvents txtSQLUserPwd As System.Windows.Forms.TextBox
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents txtSQLUserID As System.Windows.Forms.TextBox
    Public WithEvents cmbDatabase As System.Windows.Forms.ComboBox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents txtServerName As System.Windows.Forms.TextBox
    Public WithEvents lblServerName As System.Windows.Forms.Label
    Friend WithEvents chkUseWinAuth As System.Windows.Forms.CheckBox
    Public WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
End Class
