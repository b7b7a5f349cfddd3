' Handles the reports form's load-time setup and the behaviour of its filter combos, and keeps the
' form at its minimum size when it is an MDI child. On load it sets a global flag, configures the
' tabs, fills the label arrays and filter combos, and picks the SQL or Access database frame from
' the global data provider. Each field combo triggers fp_FillCombos after its dropdown closes, and
' records its text in fs_GotFocusText. Leaving a From or To box copies the value into its empty
' partner and sets the row's chk box from whether either box holds text.
#Region " imports "

Imports System.Runtime.InteropServices
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

#End Region

Partial Public Class frmReports
    Inherits System.Windows.Forms.Form

#Region " Form Definitions "

    Private Sub frmReports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The flag is set before any other setup, so code that runs later during the load can
        ' already see the form as open.
        gb_FrmReports = True

        frmReports_Fill_Panel.BackColor = gc_formColor
        GroupBox1.BackColor = gc_formColor

        gp_SetTabs(ssTab)


        ' With no saved queries there is nothing to pick, so the query combo and the toolbar's
        ' "ksave" tool on DefInstance are both disabled. They are never re-enabled here.
        If cmbQueryName.Rows.Count <= 0 Then
            cmbQueryName.Enabled = False
            DefInstance.TB.Tools("ksave").SharedProps.Enabled = False
        End If
        gp_FillCustomLabelsArrays("ALL", "REPORTS", True)
        fp_FillFilterByCombos()
        fp_fillfrequency()

        ' UCase makes the check case-insensitive, so "sql" or "Sql" also select the SQL frame. Any
        ' other provider value, including an empty one, falls to the Access branch. Exactly one of
        ' the two frames is left enabled.
        If UCase(gs_DataProvider) = "SQL" Then
            rbUseBQSQLDB.Checked = True
            FrameSelectSQLDB.Enabled = True
            FrameSelectACCDB.Enabled = False
        Else
            rbUseBQAccessDB.Checked = True
            FrameSelectACCDB.Enabled = True
            FrameSelectSQLDB.Enabled = False
        End If

        ' The registry value is read up to three times. A non-empty string is converted implicitly
        ' to the CheckState enum, so "1" gives Checked, "0" Unchecked and "2" Indeterminate. An
        ' empty value gives Unchecked.
        If IsDBNull(gf_GetRegSetting("UseWinAuth", "")) = False And gf_GetRegSetting("UseWinAuth", "") <> "" Then
            chkUseWinAuth.CheckState = gf_GetRegSetting("UseWinAuth", "")
        Else
            chkUseWinAuth.CheckState = CheckState.Unchecked
        End If

        ' Usage tracking, keyed by the form's Name, starts only when the global instrumentation
        ' object exists.
        If Not objBQInstrumentGlobal Is Nothing Then objBQInstrumentGlobal.StartUsageTrack(Name)

    End Sub

    ''' <summary>
    ''' Field combos 1 and 2 get a 160-pixel first column and field combos 3 to 6 get 130. Every
    ''' field combo hides its column headers and passes the same fixed arguments to
    ''' gp_SetColorScheme.
    ''' </summary>
    Private Sub cmbField1_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbField1.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        e.Layout.Bands(0).Columns(0).Width = 160
        e.Layout.Bands(0).ColHeadersVisible = False
    End Sub

    Private Sub cmbField2_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbField2.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        e.Layout.Bands(0).Columns(0).Width = 160
        e.Layout.Bands(0).ColHeadersVisible = False
    End Sub

    Private Sub cmbField3_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbField3.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        e.Layout.Bands(0).Columns(0).Width = 130
        e.Layout.Bands(0).ColHeadersVisible = False
    End Sub

    Private Sub cmbField4_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbField4.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        e.Layout.Bands(0).Columns(0).Width = 130
        e.Layout.Bands(0).ColHeadersVisible = False
    End Sub

    Private Sub cmbField5_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbField5.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        e.Layout.Bands(0).Columns(0).Width = 130
        e.Layout.Bands(0).ColHeadersVisible = False
    End Sub

    Private Sub cmbField6_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbField6.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        e.Layout.Bands(0).Columns(0).Width = 130
        e.Layout.Bands(0).ColHeadersVisible = False
    End Sub
#End Region

#Region " Before Generating Reports - fill the Labesl/CheckBoxes with Control Data "

    ''' <summary>
    ''' Each field combo's KeyUp passes the key event and the combo itself to gp_ddkeyup.
    ''' </summary>
    Private Sub cmbField2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbField2.KeyUp
        gp_ddkeyup(e, cmbField2)

    End Sub

    Private Sub cmbField1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbField1.KeyUp
        gp_ddkeyup(e, cmbField1)
    End Sub

    Private Sub cmbField3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbField3.KeyUp
        gp_ddkeyup(e, cmbField3)
    End Sub

    Private Sub cmbField4_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbField4.KeyUp
        gp_ddkeyup(e, cmbField4)
    End Sub

    ''' <summary>
    ''' DoEvents runs before the work, so messages still pending from the dropdown closing are
    ''' handled before the selected text is read. It runs again afterwards, so the refilled combos
    ''' are processed before the handler returns.
    ''' </summary>
    Private Sub cmbField4_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField4.AfterCloseUp

        Application.DoEvents()

        ' fp_FillCombos runs only for non-blank text, but fs_GotFocusText is updated even when the
        ' text is blank.
        If Trim(cmbField4.Text) <> "" Then
            fp_FillCombos(cmbField4)

        End If
        fs_GotFocusText = cmbField4.Text
        ' This handler only ever checks chk4. Clearing the combo does not uncheck it here.
        ' Unchecking happens in the From/To Leave handlers.
        If Trim(sender.Text) <> "" Then
            chk4.CheckState = CheckState.Checked
        End If

        Application.DoEvents()


    End Sub

    ''' <summary>
    ''' Same sequence as for field 4: fill the dependent combos for non-blank text, record the text,
    ''' and check chk3 if anything was chosen.
    ''' </summary>
    Private Sub cmbField3_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField3.AfterCloseUp

        Application.DoEvents()

        If Trim(cmbField3.Text) <> "" Then
            fp_FillCombos(cmbField3)

        End If
        fs_GotFocusText = cmbField3.Text
        If Trim(sender.Text) <> "" Then
            chk3.CheckState = CheckState.Checked
        End If

        Application.DoEvents()


    End Sub

    Private Sub cmbField5_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbField5.KeyUp
        gp_ddkeyup(e, cmbField5)
    End Sub

    ''' <summary>
    ''' Same sequence for field 5, driving chk5.
    ''' </summary>
    Private Sub cmbField5_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField5.AfterCloseUp

        Application.DoEvents()

        If Trim(cmbField5.Text) <> "" Then
            fp_FillCombos(cmbField5)

        End If
        fs_GotFocusText = cmbField5.Text
        If Trim(sender.Text) <> "" Then
            chk5.CheckState = CheckState.Checked
        End If

        Application.DoEvents()


    End Sub

    Private Sub cmbField6_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbField6.KeyUp

        gp_ddkeyup(e, cmbField6)

    End Sub

    ''' <summary>
    ''' Same sequence for field 6, driving chk6.
    ''' </summary>
    Private Sub cmbField6_AfterCloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbField6.AfterCloseUp

        Application.DoEvents()

        If Trim(cmbField6.Text) <> "" Then
            fp_FillCombos(cmbField6)

        End If
        fs_GotFocusText = cmbField6.Text

        If Trim(sender.Text) <> "" Then
            chk6.CheckState = CheckState.Checked
        End If

        Application.DoEvents()


    End Sub

    ''' <summary>
    ''' When the form is an MDI child, WM_GETMINMAXINFO is intercepted so that dragging the window
    ''' cannot make it smaller than MinimumSize.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Dim MinMax As MINMAXINFO

        If Me.IsMdiChild Then

            Select Case m.Msg
                Case WM_GETMINMAXINFO
                    ' The structure is copied out of LParam, changed, and written back with
                    ' StructureToPtr (fDeleteOld True). This happens before MyBase.WndProc, so the
                    ' base handler receives the adjusted limits.
                    MinMax = CType(m.GetLParam(GetType(MINMAXINFO)), MINMAXINFO)
                    MinMax.ptMinTrackSize.x = Me.MinimumSize.Width
                    MinMax.ptMinTrackSize.y = Me.MinimumSize.Height
                    Marshal.StructureToPtr(MinMax, m.LParam, True)
            End Select
        End If

        ' Every message, changed or not, still reaches the base handler.
        MyBase.WndProc(m)

    End Sub


#End Region

#Region " Query - ComboFields - Initializelayout - fill combos with colorscheme "

    ''' <summary>
    ''' Each From/To combo sets its first column as wide as the control itself. The access through
    ''' sender is late-bound, because sender is typed as Object.
    ''' </summary>
    Private Sub cmbFrom3_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFrom3.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        sender.DisplayLayout.Bands(0).Columns(0).Width = sender.Width
    End Sub

    Private Sub cmbFrom4_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFrom4.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        sender.DisplayLayout.Bands(0).Columns(0).Width = sender.Width
    End Sub

    Private Sub cmbFrom5_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFrom5.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        sender.DisplayLayout.Bands(0).Columns(0).Width = sender.Width
    End Sub

    Private Sub cmbFrom6_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbFrom6.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        sender.DisplayLayout.Bands(0).Columns(0).Width = sender.Width
    End Sub

    Private Sub cmbTo3_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbTo3.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        sender.DisplayLayout.Bands(0).Columns(0).Width = sender.Width
    End Sub

    Private Sub cmbTo4_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbTo4.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        sender.DisplayLayout.Bands(0).Columns(0).Width = sender.Width
    End Sub

    Private Sub cmbTo5_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbTo5.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        sender.DisplayLayout.Bands(0).Columns(0).Width = sender.Width
    End Sub

    Private Sub cmbTo6_InitializeLayout(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cmbTo6.InitializeLayout
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)
        sender.DisplayLayout.Bands(0).Columns(0).Width = sender.Width
    End Sub

    ''' <summary>
    ''' The emptiness test uses the untrimmed text, but the copied value is trimmed. For example, a
    ''' From of "  A " with an empty To makes To "A". A From of "  " copies an empty string, and
    ''' chk3 ends up unchecked because both boxes trim to empty.
    ''' </summary>
    Private Sub cmbFrom3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFrom3.Leave
        If cmbFrom3.Text <> "" And cmbTo3.Text = "" Then
            cmbTo3.Text = Trim(cmbFrom3.Text)
        End If
        ' Unlike the AfterCloseUp handlers, the Leave handlers set the check box in both
        ' directions. It is checked only while either box holds non-blank text.
        If Trim(cmbFrom3.Text) <> "" Or Trim(cmbTo3.Text) <> "" Then
            chk3.CheckState = CheckState.Checked
        Else
            chk3.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Same rule for row 4: copy a non-empty From into an empty To, then set chk4 from both boxes.
    ''' </summary>
    Private Sub cmbFrom4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFrom4.Leave
        If cmbFrom4.Text <> "" And cmbTo4.Text = "" Then
            cmbTo4.Text = Trim(cmbFrom4.Text)
        End If
        If Trim(cmbFrom4.Text) <> "" Or Trim(cmbTo4.Text) <> "" Then
            chk4.CheckState = CheckState.Checked
        Else
            chk4.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Same rule for row 5, driving chk5.
    ''' </summary>
    Private Sub cmbFrom5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFrom5.Leave
        If cmbFrom5.Text <> "" And cmbTo5.Text = "" Then
            cmbTo5.Text = Trim(cmbFrom5.Text)
        End If
        If Trim(cmbFrom5.Text) <> "" Or Trim(cmbTo5.Text) <> "" Then
            chk5.CheckState = CheckState.Checked
        Else
            chk5.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' This mirrors the From handler: a non-empty To fills an empty From. So leaving either box
    ''' makes a single entered value act as a one-value range.
    ''' </summary>
    Private Sub cmbTo3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTo3.Leave
        If cmbTo3.Text <> "" And cmbFrom3.Text = "" Then
            cmbFrom3.Text = Trim(cmbTo3.Text)
        End If
        If Trim(cmbFrom3.Text) <> "" Or Trim(cmbTo3.Text) <> "" Then
            chk3.CheckState = CheckState.Checked
        Else
            chk3.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Same mirror rule for row 4.
    ''' </summary>
    Private Sub cmbTo4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTo4.Leave
        If cmbTo4.Text <> "" And cmbFrom4.Text = "" Then
            cmbFrom4.Text = Trim(cmbTo4.Text)
        End If
        If Trim(cmbFrom4.Text) <> "" Or Trim(cmbTo4.Text) <> "" Then
            chk4.CheckState = CheckState.Checked
        Else
            chk4.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Same mirror rule for row 5.
    ''' </summary>
    Private Sub cmbTo5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTo5.Leave
        If cmbTo5.Text <> "" And cmbFrom5.Text = "" Then
            cmbFrom5.Text = Trim(cmbTo5.Text)
        End If
        If Trim(cmbFrom5.Text) <> "" Or Trim(cmbTo5.Text) <> "" Then
            chk5.CheckState = CheckState.Checked
        Else
            chk5.CheckState = CheckState.Unchecked
        End If
    End Sub


    ''' <summary>
    ''' Row 6 follows the same rule from the To side, copying into cmbFrom6 and driving chk6.
    ''' </summary>
    Private Sub cmbTo6_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTo6.Leave
        If cmbTo6.Text <> "" And cmbFrom6.Text = "" Then
            cmbFrom6.Text = Trim(cmbTo6.Text)
        End If
        If Trim(cmbFrom6.Text) <> "" Or Trim(cmbTo6.Text) <> "" Then
            chk6.CheckState = CheckState.Checked
        Else
            chk6.CheckState = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' The GroupName column is resized before every dropdown, so it keeps matching the combo's
    ''' current width even after the form has been resized.
    ''' </summary>
    Private Sub cmbQueryName_BeforeDropDown(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmbQueryName.BeforeDropDown
        cmbQueryName.DisplayLayout.Bands(0).Columns("GroupName").Width = cmbQueryName.Width
    End Sub

#End Region

End Class
