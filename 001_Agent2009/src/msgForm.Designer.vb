<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class msgForm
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Text2 = New System.Windows.Forms.Label()
        Me.pbProg = New System.Windows.Forms.ProgressBar()
        Me.txtProg = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Text2
        '
        Me.Text2.Location = New System.Drawing.Point(12, 12)
        Me.Text2.Size = New System.Drawing.Size(336, 16)
        Me.Text2.TabIndex = 0
        Me.Text2.Name = "Text2"
        '
        'pbProg
        '
        Me.pbProg.Location = New System.Drawing.Point(12, 34)
        Me.pbProg.Size = New System.Drawing.Size(336, 18)
        Me.pbProg.TabIndex = 1
        Me.pbProg.Name = "pbProg"
        '
        'txtProg
        '
        Me.txtProg.Location = New System.Drawing.Point(12, 58)
        Me.txtProg.Size = New System.Drawing.Size(336, 16)
        Me.txtProg.TabIndex = 2
        Me.txtProg.Name = "txtProg"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(273, 80)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.Visible = False
        Me.cmdCancel.Name = "cmdCancel"
        '
        'msgForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(360, 114)
        Me.ControlBox = False
        Me.Text = "Message"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtProg)
        Me.Controls.Add(Me.pbProg)
        Me.Controls.Add(Me.Text2)
        Me.Name = "msgForm"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Text2 As System.Windows.Forms.Label
    Friend WithEvents pbProg As System.Windows.Forms.ProgressBar
    Friend WithEvents txtProg As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
