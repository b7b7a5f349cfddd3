Partial Class frmEmpRules
    Inherits System.Windows.Forms.Form

    Public WithEvents txtFriHrs As System.Windows.Forms.TextBox
    Public WithEvents txtThuHrs As System.Windows.Forms.TextBox
    Public WithEvents txtWedHrs As System.Windows.Forms.TextBox
    Public WithEvents txtTueHrs As System.Windows.Forms.TextBox
    Public WithEvents txtMonHrs As System.Windows.Forms.TextBox
    Public WithEvents txtSunHrs As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents txtDailyGrace As System.Windows.Forms.TextBox
    Public WithEvents txtWeeklyGrace As System.Windows.Forms.TextBox
    Public WithEvents chkDaily As System.Windows.Forms.CheckBox
    Public WithEvents chkWeekly As System.Windows.Forms.CheckBox
End Class
