' Declares, as public WithEvents fields, the text boxes, labels, check boxes and button held by
' this part of the startup form. Because they are WithEvents, any method with a Handles clause
' naming one of them receives its events, and assigning another control to the field moves those
' handlers to the new control. Each field stays Nothing until a control is assigned to it.
Partial Public Class FrmStartUp
    Inherits System.Windows.Forms.Form

    Public WithEvents txtMonHrs As System.Windows.Forms.TextBox
    Public WithEvents txtSunHrs As System.Windows.Forms.TextBox
    Public WithEvents lblEachDayHrs As System.Windows.Forms.Label
    ''' <summary>
    ''' The seven check boxes are separate fields, not an array, so code must name each one to read
    ''' or set it.
    ''' </summary>
    Public WithEvents chkDaySat As System.Windows.Forms.CheckBox
    Public WithEvents chkDayFri As System.Windows.Forms.CheckBox
    Public WithEvents chkDayThur As System.Windows.Forms.CheckBox
    Public WithEvents chkDayWed As System.Windows.Forms.CheckBox
    Public WithEvents chkDayTue As System.Windows.Forms.CheckBox
    Public WithEvents chkDayMon As System.Windows.Forms.CheckBox
    Public WithEvents chkDaySun As System.Windows.Forms.CheckBox
    Public WithEvents Label46 As System.Windows.Forms.Label
    Public WithEvents txtNotifyMinutes As System.Windows.Forms.TextBox
    Public WithEvents Label45 As System.Windows.Forms.Label
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label50 As System.Windows.Forms.Label
    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents Label59 As System.Windows.Forms.Label
    Public WithEvents Label58 As System.Windows.Forms.Label
    Public WithEvents Label55 As System.Windows.Forms.Label
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents Label60 As System.Windows.Forms.Label
    Public WithEvents Label61 As System.Windows.Forms.Label
    Public WithEvents Label62 As System.Windows.Forms.Label
    Public WithEvents _lblStep_8 As System.Windows.Forms.Label
    Public WithEvents L As System.Windows.Forms.Label
    Public WithEvents chkAutoUpdateLoc As System.Windows.Forms.CheckBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    ''' <summary>
    ''' Being Public, this button can also be read or replaced by code outside this class.
    ''' </summary>
    Public WithEvents cmdSMTPSettings As System.Windows.Forms.Button
End Class
