<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.LblDataFile = New System.Windows.Forms.Label
        Me.LblUserID = New System.Windows.Forms.Label
        Me.LblPassword = New System.Windows.Forms.Label
        Me.txtPwd = New System.Windows.Forms.TextBox
        Me.txtUserID = New System.Windows.Forms.TextBox
        Me.chkremember = New System.Windows.Forms.CheckBox
        Me.cmdok = New System.Windows.Forms.Button
        Me.cmdcancel = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.Pnl_Login = New System.Windows.Forms.Panel
        Me.LblLogin = New System.Windows.Forms.Label
        Me.Pnl_Login.SuspendLayout()
        Me.SuspendLayout()
        '
        'LblDataFile
        '
        Me.LblDataFile.BackColor = System.Drawing.Color.Transparent
        Me.LblDataFile.Location = New System.Drawing.Point(86, 9)
        Me.LblDataFile.Name = "LblDataFile"
        Me.LblDataFile.Size = New System.Drawing.Size(306, 36)
        Me.LblDataFile.TabIndex = 11
        '
        'LblUserID
        '
        Me.LblUserID.AutoSize = True
        Me.LblUserID.BackColor = System.Drawing.Color.Transparent
        Me.LblUserID.Location = New System.Drawing.Point(159, 63)
        Me.LblUserID.Name = "LblUserID"
        Me.LblUserID.Size = New System.Drawing.Size(46, 13)
        Me.LblUserID.TabIndex = 12
        Me.LblUserID.Text = "&User ID:"
        Me.LblUserID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblPassword
        '
        Me.LblPassword.AutoSize = True
        Me.LblPassword.BackColor = System.Drawing.Color.Transparent
        Me.LblPassword.Location = New System.Drawing.Point(149, 88)
        Me.LblPassword.Name = "LblPassword"
        Me.LblPassword.Size = New System.Drawing.Size(56, 13)
        Me.LblPassword.TabIndex = 13
        Me.LblPassword.Text = "&Password:"
        Me.LblPassword.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPwd
        '
        Me.txtPwd.Location = New System.Drawing.Point(211, 85)
        Me.txtPwd.Name = "txtPwd"
        Me.txtPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPwd.Size = New System.Drawing.Size(184, 20)
        Me.txtPwd.TabIndex = 15
        '
        'txtUserID
        '
        Me.txtUserID.Location = New System.Drawing.Point(211, 56)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(184, 20)
        Me.txtUserID.TabIndex = 14
        '
        'chkremember
        '
        Me.chkremember.BackColor = System.Drawing.Color.Transparent
        Me.chkremember.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chkremember.Location = New System.Drawing.Point(211, 109)
        Me.chkremember.Name = "chkremember"
        Me.chkremember.Size = New System.Drawing.Size(85, 16)
        Me.chkremember.TabIndex = 16
        Me.chkremember.Text = "Remember"
        Me.chkremember.UseVisualStyleBackColor = False
        '
        'cmdok
        '
        Me.cmdok.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdok.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdok.Image = CType(resources.GetObject("cmdok.Image"), System.Drawing.Image)
        Me.cmdok.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdok.Location = New System.Drawing.Point(340, 133)
        Me.cmdok.Name = "cmdok"
        Me.cmdok.Size = New System.Drawing.Size(55, 46)
        Me.cmdok.TabIndex = 18
        Me.cmdok.Text = "&OK"
        Me.cmdok.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdok.UseVisualStyleBackColor = False
        '
        'cmdcancel
        '
        Me.cmdcancel.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdcancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdcancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdcancel.Image = CType(resources.GetObject("cmdcancel.Image"), System.Drawing.Image)
        Me.cmdcancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdcancel.Location = New System.Drawing.Point(270, 132)
        Me.cmdcancel.Name = "cmdcancel"
        Me.cmdcancel.Size = New System.Drawing.Size(55, 46)
        Me.cmdcancel.TabIndex = 17
        Me.cmdcancel.Text = "&Cancel"
        Me.cmdcancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdcancel.UseVisualStyleBackColor = False
        '
        'cmdHelp
        '
        Me.cmdHelp.BackColor = System.Drawing.Color.AliceBlue
        Me.cmdHelp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdHelp.Image = Global.Agent2009.My.Resources.Resources.Help1
        Me.cmdHelp.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdHelp.Location = New System.Drawing.Point(198, 132)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(55, 46)
        Me.cmdHelp.TabIndex = 19
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdHelp.UseVisualStyleBackColor = False
        '
        'Pnl_Login
        '
        Me.Pnl_Login.BackgroundImage = CType(resources.GetObject("Pnl_Login.BackgroundImage"), System.Drawing.Image)
        Me.Pnl_Login.Controls.Add(Me.LblLogin)
        Me.Pnl_Login.Controls.Add(Me.txtUserID)
        Me.Pnl_Login.Controls.Add(Me.cmdHelp)
        Me.Pnl_Login.Controls.Add(Me.LblUserID)
        Me.Pnl_Login.Controls.Add(Me.cmdok)
        Me.Pnl_Login.Controls.Add(Me.LblPassword)
        Me.Pnl_Login.Controls.Add(Me.cmdcancel)
        Me.Pnl_Login.Controls.Add(Me.txtPwd)
        Me.Pnl_Login.Controls.Add(Me.chkremember)
        Me.Pnl_Login.Location = New System.Drawing.Point(-3, 0)
        Me.Pnl_Login.Name = "Pnl_Login"
        Me.Pnl_Login.Size = New System.Drawing.Size(418, 190)
        Me.Pnl_Login.TabIndex = 20
        '
        'LblLogin
        '
        Me.LblLogin.BackColor = System.Drawing.Color.Transparent
        Me.LblLogin.Location = New System.Drawing.Point(92, 18)
        Me.LblLogin.Name = "LblLogin"
        Me.LblLogin.Size = New System.Drawing.Size(303, 35)
        Me.LblLogin.TabIndex = 21
        Me.LblLogin.Text = "Company Name:"
        Me.LblLogin.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(417, 191)
        Me.Controls.Add(Me.Pnl_Login)
        Me.Controls.Add(Me.LblDataFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "BillQuick Agent 2009 Login"
        Me.Pnl_Login.ResumeLayout(False)
        Me.Pnl_Login.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblDataFile As System.Windows.Forms.Label
    Friend WithEvents LblUserID As System.Windows.Forms.Label
    Friend WithEvents LblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPwd As System.Windows.Forms.TextBox
    Friend WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents chkremember As System.Windows.Forms.CheckBox
    Friend WithEvents cmdok As System.Windows.Forms.Button
    Friend WithEvents cmdcancel As System.Windows.Forms.Button
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents Pnl_Login As System.Windows.Forms.Panel
    Friend WithEvents LblLogin As System.Windows.Forms.Label

End Class
