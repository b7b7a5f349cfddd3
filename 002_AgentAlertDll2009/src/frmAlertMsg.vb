' An alert window that, on load, turns off app styling on its labels and grid, paints a gradient
' on UltraLabel1, passes a wave file name to gp_playSound and then shows itself in front. Dragging
' UltraLabel1 moves the window. That drag uses _StartXY and _MouseDown, which the four mouse
' handlers share, and MouseDown must set both before MouseMove does anything. The link switches
' the window between a short and a tall fixed size, and the grid's header captions are rewritten
' using clsBQAlert labels.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class frmAlertMsg


#Region "Function"


#End Region


    ''' <summary>
    ''' Screen position of the cursor at the last handled move, updated on each move so every offset
    ''' is counted from the previous event.
    ''' </summary>
    Private _StartXY As Point
    Private _MouseDown As Boolean

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        Me.Close()

    End Sub
    ''' <summary>
    ''' Works in screen coordinates, so the form's own movement does not skew the offset. For
    ''' example, a start of (100,100) and a cursor at (105,98) moves the form 5 right and 2 up.
    ''' </summary>
    Private Sub UltraLabel1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UltraLabel1.MouseMove
        If _MouseDown Then
            Dim DiffX As Integer = Control.MousePosition.X - _StartXY.X
            Dim DiffY As Integer = Control.MousePosition.Y - _StartXY.Y
            _StartXY = Control.MousePosition

            Me.SuspendLayout()
            Me.Left += DiffX
            Me.Top += DiffY
            Me.ResumeLayout()

        End If
    End Sub
    Private Sub UltraLabel1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UltraLabel1.MouseUp
        _MouseDown = False
    End Sub

    ''' <summary>
    ''' Leaving the label ends the drag, so a cursor that outruns the label stops moving the form
    ''' until the next press.
    ''' </summary>
    Private Sub UltraLabel1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UltraLabel1.MouseLeave
        _MouseDown = False
    End Sub
    Private Sub UltraLabel1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles UltraLabel1.MouseDown
        _StartXY = Control.MousePosition
        _MouseDown = True
    End Sub

    Private Sub lblClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClose.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub frmAlertMsg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Sound As String

        Me.UltraLabel1.UseAppStyling = False
        Me.lblAlertMessage.UseAppStyling = False
        Me.ListUltraLabel.UseAppStyling = False
        Me.UltraGrid1.UseAppStyling = False
        Me.UltraLabel2.UseAppStyling = False


        'set color
        With UltraLabel1
            .Appearance.BackColor = Color.Orange
            .Appearance.BackColor2 = Color.Khaki
            .Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalBump

        End With
        'sound alerts
        Sound = "TmrReminder.wav"
        Call gp_playSound(Sound)
        Me.Show()
        Me.BringToFront()

    End Sub

    Private Sub MoreInforLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles MoreInforLinkLabel.LinkClicked
        ' Only the exact heights 222 and 368 switch; any other height leaves the window unchanged.
        ' The minimum and maximum are both pinned to the target, which locks the window at that
        ' size.
        If Me.Size.Height = 222 Then

            Me.MaximumSize = New System.Drawing.Size(470, 368)
            Me.MinimumSize = New System.Drawing.Size(470, 368)
            Me.Size = New System.Drawing.Size(470, 368)

        ElseIf Me.Size.Height = 368 Then

            Me.MaximumSize = New System.Drawing.Size(470, 222)
            Me.MinimumSize = New System.Drawing.Size(470, 222)
            Me.Size = New System.Drawing.Size(470, 222)
        End If

    End Sub

    Private Sub UltraGrid1_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles UltraGrid1.InitializeLayout
        Dim c As Integer
        Call gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        Call fp_SetGridlayout(e)
        ' Each caption first has underscores turned into spaces, then the keyword replacements run
        ' in this order. For example, "Employee_Name" becomes "Employee Name" and then the custom
        ' employee label followed by " Name". Replacements are case-sensitive and hit any
        ' occurrence, so a custom label that contains a later keyword gets replaced again.
        For c = 0 To e.Layout.Bands(0).Columns.Count - 1 'Report Caption , customise grid
            e.Layout.Bands(0).Columns(c).Header.Caption = e.Layout.Bands(0).Columns(c).Header.Caption.Replace("_", " ")

            e.Layout.Bands(0).Columns(c).Header.Caption = e.Layout.Bands(0).Columns(c).Header.Caption.Replace("Employee", clsBQAlert.EmployeeCustomLabel)
            e.Layout.Bands(0).Columns(c).Header.Caption = e.Layout.Bands(0).Columns(c).Header.Caption.Replace("Project", clsBQAlert.ProjectCustomLabel)
            e.Layout.Bands(0).Columns(c).Header.Caption = e.Layout.Bands(0).Columns(c).Header.Caption.Replace("Client", clsBQAlert.ClientCustomLabel)
            e.Layout.Bands(0).Columns(c).Header.Caption = e.Layout.Bands(0).Columns(c).Header.Caption.Replace("Activity", clsBQAlert.ActivityCustomLabel)
            e.Layout.Bands(0).Columns(c).Header.Caption = e.Layout.Bands(0).Columns(c).Header.Caption.Replace("Expense", clsBQAlert.ExpenseCustomLabel)

        Next
        ' The header colours match UltraLabel1's gradient, and ResizeAllColumns fits all the
        ' columns to the grid's width.
        With e.Layout
            .Bands(0).Override.HeaderAppearance.BackColor = Color.Orange
            .Bands(0).Override.HeaderAppearance.BackColor2 = Color.Khaki
            .AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        End With
    End Sub
End Class
