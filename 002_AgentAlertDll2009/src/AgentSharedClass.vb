Option Explicit On

Imports System.Data.OleDb
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid

''' <summary>
''' The connections, settings and grid helpers the alert library shares with its callers. Each
''' member is taken from its copy in the program (mdlStandard, mdlMain, GenDeclerations) or in the
''' service (clsBQAlert, mdlGenDeclarations); clsBQAlert.InitializeVariables fills the settings.
''' </summary>
Public Module AgentSharedClass

    'Settings copied in by clsBQAlert.InitializeVariables
    Public gs_ConnectString As String
    Public gs_DataProvider As String = "JET"
    Public gs_ConnectStringAG As String
    Public gs_SMTPServer As String
    Public gs_SMTPUserID As String
    Public gs_SMTPPassword As String
    Public gb_SMTPNeedsLogin As Boolean
    Public gs_SMTPFromEmailAddress As String
    Public gs_SMTPPort As String
    Public gs_UseForEmail As String
    Public gs_HelpFile As String
    Public objBQInstrumentGlobal As BQInstrument100.clsInstrument

    'Main database connection
    Public cnGlobal As OleDbConnection = New System.Data.OleDb.OleDbConnection
    Private Num_of_open_Cn As Short
    'Alert database connection
    Public cnAGGlobal As New OleDbConnection

    Public Sub gp_cnGlobal(ByRef OpenCnFlag As Boolean, Optional ByVal ConnectString As String = "")

        Try

            If ConnectString = "" Then ConnectString = gs_ConnectString

            If OpenCnFlag = True Then

                If cnGlobal.State = ConnectionState.Closed Then
                    With cnGlobal
                        .ConnectionString = ConnectString
                        .Open()
                    End With
                End If
                Num_of_open_Cn = CShort(Num_of_open_Cn + 1)

            Else

                If cnGlobal.State = ConnectionState.Closed Then
                    Num_of_open_Cn = 0
                ElseIf Num_of_open_Cn > 1 Then
                    Num_of_open_Cn = CShort(Num_of_open_Cn - 1)
                Else
                    cnGlobal.Close()
                    Num_of_open_Cn = 0
                End If

            End If

        Catch exp As Exception
            If (InStr(exp.Message, "[DBNETLIB][ConnectionOpen (Connect()).]") <> 0) Then
                MessageBox.Show("Connect Error..." + vbCrLf + "Database connection failed.", "Agent Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf (InStr(exp.Message, "Login failed for user '(null)'.") <> 0) Then
                MessageBox.Show("Trusted Connection Failed! Please check your authentication settings.", "Agent Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf (InStr(exp.Message, "Login failed for user") <> 0) Then
                MessageBox.Show("It seems that you need to provide a password to logon to the SQL Server. ", "Agent Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf (exp.Message.IndexOf("password") <> -1) Then
                MessageBox.Show("It seems that you need to provide a password to logon to the database. ", "Agent Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf (InStr(exp.Message, "Cannot open database requested in login") <> 0) Then
                MessageBox.Show("Agent is not able to connect to the data file. Please check if the data file exists. ", "Agent Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show(exp.Message, "Agent Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Public Sub gp_cnAGGlobal(ByVal OpenCnFlag As Boolean)
        ' Whatever the flag, the Finally block closes the connection. True only sets
        ' ConnectionString, opens the connection once and closes it again; adapters and
        ' gf_ExecuteQueryAG open it again themselves.
        Try

            If OpenCnFlag = True Then
                If Not cnAGGlobal Is Nothing Then
                    If cnAGGlobal.State = ConnectionState.Closed Then
                        With (cnAGGlobal)
                            .ConnectionString = gs_ConnectStringAG
                            .Open()
                        End With
                    End If
                Else
                    With (cnAGGlobal)
                        .ConnectionString = gs_ConnectStringAG
                        .Open()
                    End With
                End If
            Else
                If Not cnAGGlobal Is Nothing Then
                    If cnAGGlobal.State = ConnectionState.Open Then
                        cnAGGlobal.Close()
                    End If
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Agent Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If cnAGGlobal.State <> ConnectionState.Closed Then
                cnAGGlobal.Close()
            End If
        End Try

    End Sub

    Public Function gf_GetDataTable(ByVal pSQL As String, ByRef pConn As OleDbConnection) As DataTable
        Dim Cmd As OleDbCommand
        Dim DA As OleDbDataAdapter
        Try
            Cmd = New OleDbCommand
            With Cmd
                .CommandType = CommandType.Text
                .Connection = pConn
                .CommandText = pSQL
            End With
            Dim dt As DataTable
            dt = New DataTable
            DA = New OleDbDataAdapter(Cmd)
            DA.Fill(dt)
            Return dt
        Catch
        Finally
            DA.Dispose()
            Cmd.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Runs a statement on the alert database and closes the connection afterwards. It returns -1
    ''' for an empty statement. Under On Error Resume Next a failing step is skipped, and the result
    ''' stays -1.
    ''' </summary>
    Public Function gf_ExecuteQueryAG(ByVal pString As String) As Integer

        Dim cmTemp As OleDbCommand
        gf_ExecuteQueryAG = -1

        If pString.Trim = "" Then Exit Function

        On Error Resume Next
        gp_cnAGGlobal(True)

        cmTemp = New OleDbCommand
        With (cmTemp)
            .Connection = cnAGGlobal
            .CommandType = CommandType.Text
            .CommandText = pString
        End With

        ' gp_cnAGGlobal always closes the connection before returning, so it is opened here.
        If cnAGGlobal.State <> ConnectionState.Open Then
            cnAGGlobal.Open()
        End If

        gf_ExecuteQueryAG = cmTemp.ExecuteNonQuery()

        cnAGGlobal.Close()
        cmTemp = Nothing

    End Function

    ''' <summary>
    ''' Reads AppName_KeyName (or KeyName alone for BQDBPASSWORD or a blank AppName) from the main
    ''' database's BQSTable over cnGlobal; anything missing gives "".
    ''' </summary>
    Public Function gf_GetSettings(ByRef AppName As String, ByRef KeyName As String) As String
        On Error Resume Next

        Dim strSQL As String
        Dim strSettings As String
        Dim strParamName As String
        Dim cmdSettings As OleDbCommand
        Dim conn As OleDbConnection = cnGlobal

        If conn.State = ConnectionState.Closed Then
            gp_cnGlobal(True, conn.ConnectionString)
        End If

        If KeyName = "BQDBPASSWORD" Or AppName = "" Then
            'special case for DB password
            strSQL = "SELECT ParamValue FROM BQSTable WHERE ParamName = ?"
            strParamName = KeyName
        Else
            strSQL = "SELECT ParamValue FROM BQSTable WHERE ParamName = ?"
            strParamName = AppName & "_" & KeyName
        End If

        cmdSettings = New OleDbCommand(strSQL, conn)
        cmdSettings.Parameters.AddWithValue("@ParamName", strParamName & "")

        strSettings = cmdSettings.ExecuteScalar & ""

        cmdSettings.Dispose()

        Return strSettings.Trim

    End Function

    Public Function MakeUSDATE(ByVal inDate As Date) As String
        On Error Resume Next

        MakeUSDATE = CStr(inDate.Month) + "/" + CStr(inDate.Day) + "/" + CStr(inDate.Year)
        If (Err.Number <> 0) Then MakeUSDATE = "01/01/1000"
    End Function

    Public Function DoDecrypt(ByVal StringPassed As String) As String

        If StringPassed Is Nothing Then StringPassed = ""

        Dim EncryptedString As String = ""
        Dim DecryptedString As String = ""
        Dim I As Integer

        EncryptedString = ""
        DecryptedString = ""
        I = 0
        Do
            DecryptedString = CStr(gf_crypt("D", "BRINOMEX", StringPassed))
            DecryptedString = DecryptedString.Replace(Chr(0), "")
            EncryptedString = CStr(gf_crypt("E", "BRINOMEX", DecryptedString))
            EncryptedString = EncryptedString.Replace(Chr(0), "")
            If DecryptedString = gf_crypt("D", "BRINOMEX", EncryptedString) Then
                DoDecrypt = DecryptedString
                Exit Do
            End If
            I = I + 1
            If I > 100 Then Exit Do
        Loop

        Return DecryptedString
    End Function

    Private Function gf_crypt(ByVal Action As String, ByVal Key As String, ByVal Src As String)
        Dim KeyPos As Short, CryptDec As Short
        Dim SrcPos As Short
        Dim SrcAsc As Short
        Dim TmpSrc As Short
        Dim Tmp As String

        Tmp = ""
        KeyPos = 0
        SrcPos = 0
        SrcAsc = 0
        TmpSrc = 0
        CryptDec = 0

        'check action
        Select Case (Action)
            Case "E"
                'create the seed
                Randomize()
                CryptDec = CShort(Rnd() * 10000 Mod 255 + 1)
                'store the seed
                Tmp = Hex(CryptDec)
                'start of crypting loop
                For SrcPos = 1 To Len(Src)
                    'get source character and calculate ASCII value
                    SrcAsc = CShort((Asc(Mid(Src, SrcPos, 1)) + CryptDec) Mod 255)
                    'get 'next' key-char
                    If KeyPos < Key.Length Then KeyPos = KeyPos + 1 Else KeyPos = 1
                    'exclusive or syntax (Or, But not both)
                    SrcAsc = CShort(SrcAsc Xor Asc(Mid(Key, KeyPos, 1)))
                    'add encrypted value to string
                    Tmp = Tmp & Hex(SrcAsc)
                    'set new crypt value
                    CryptDec = SrcAsc
                Next
            Case "D"
                'get the seed from encrypted string (first 2 uppercase chars)
                CryptDec = CShort(CDbl(Val("&H" + Left(Src, 2))))
                'start of decrypt loop
                For SrcPos = 3 To Len(Src) Step 2
                    'get two uppercase chars and convert then into ASCII
                    SrcAsc = CShort(CDbl(Val("&H" + Trim(Mid(Src, SrcPos, 2)))))
                    'change KeyPos'
                    If KeyPos < Key.Length Then KeyPos = KeyPos + 1 Else KeyPos = 1
                    'decrypt with key/seed
                    TmpSrc = CShort(SrcAsc Xor Asc(Mid(Key, KeyPos, 1)))
                    'check difference between next random number and current ASCII value
                    If TmpSrc <= CryptDec Then TmpSrc = 255 + TmpSrc - CryptDec Else TmpSrc = TmpSrc - CryptDec
                    'add result character to return value
                    Tmp = Tmp & Chr(TmpSrc)
                    'set new random seed
                    CryptDec = SrcAsc
                Next
        End Select

        Return Tmp

    End Function

    Public Sub gp_SetTabs(ByVal ctrl As Infragistics.Win.UltraWinTabControl.UltraTabControl)

        ctrl.DrawFilter = New NoFocusRect

        With ctrl
            .UseHotTracking = Infragistics.Win.DefaultableBoolean.True
            .Style = CType(13, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
            .UseOsThemes = Infragistics.Win.DefaultableBoolean.True
            .ViewStyle = CType(4, Infragistics.Win.UltraWinTabControl.ViewStyle)
            .ActiveTabAppearance.BackColor = Color.FromArgb(251, 230, 148)
            .ActiveTabAppearance.BackColor2 = Color.FromArgb(238, 149, 21)
            .HotTrackAppearance.BackColor = Color.Gold
            .HotTrackAppearance.BackColor2 = Color.LemonChiffon
            .TabHeaderAreaAppearance.BackColor = Color.WhiteSmoke
        End With
    End Sub

    Public Sub gp_SetColorScheme(ByVal ctrl As Object, Optional ByVal AutoFitColumns As Boolean = False, Optional ByVal DoResize As Boolean = False, Optional ByVal ShowRowSelector As Boolean = True, Optional ByVal isEditable As Boolean = True, Optional ByVal CellHighlight As Short = 10, Optional ByVal MaxBandNumber As Short = 0)
        'takes a UltraGrid object and sets its appearance
        'an appropriate dropdown object may also be passed.
        'All rows, cells etc from different children bands will be affected
        'MaxBandNumber is the highest band number. i.e., 22 if your grid has 23 child bands with numbers between 0 and 22

        Dim col As Infragistics.Win.UltraWinGrid.UltraGridColumn
        Dim isUltraCombo As Boolean

        ctrl.UseFlatMode = Infragistics.Win.DefaultableBoolean.True

        ctrl.DrawFilter = New NoRowBorders_DrawFilter

        ctrl.UseOsThemes = Infragistics.Win.DefaultableBoolean.True

        isUltraCombo = False
        If TypeOf ctrl Is Infragistics.Win.UltraWinGrid.UltraCombo Then
            isUltraCombo = True
        End If

        With ctrl.DisplayLayout

            'Set all borders to invisible
            With .Override
                .BorderStyleRow = UIElementBorderStyle.None
                .BorderStyleCell = UIElementBorderStyle.None

                'Set New Rows in Template Color
                .TemplateAddRowAppearance.BackColor = Color.LightYellow

                If isEditable = False Then
                    .SelectTypeCell = SelectType.None
                    .SelectTypeRow = SelectType.Single
                    .SelectTypeCol = SelectType.None
                    .AllowAddNew = AllowAddNew.No
                    .AllowDelete = DefaultableBoolean.False
                    .AllowUpdate = DefaultableBoolean.False
                    .CellClickAction = CellClickAction.RowSelect
                End If

            End With 'Set the base appearance for the grid
            '------------------
            With .Appearance
                .BackColor = Color.White
                .BackColorDisabled = Color.WhiteSmoke
                .FontData.Name = "Verdana"
                .FontData.SizeInPoints = 8
            End With

            'OK now set the minimum size for row height
            With .Override
                .MinRowHeight = 16 'This can be different based on the font size
                .DefaultRowHeight = 18
            End With

            'Make all the column headers transparent
            Dim bandno As Short
            For bandno = 0 To MaxBandNumber
                For Each col In .Bands(bandno).Columns
                    col.Header.Appearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
                Next 'col
            Next 'bandno

        End With ' Appearance

        'Set the band heading to some color and bands other than the first band to non bolded, small font and textalign left
        Dim i As Short
        For i = 0 To MaxBandNumber
            ctrl.DisplayLayout.Bands(i).Override.HeaderAppearance.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent

            With ctrl.DisplayLayout.Bands(i).Override.HeaderAppearance
                .BackColor = Color.White
                .BackColor2 = System.Drawing.Color.LightSteelBlue
                .BackGradientStyle = GradientStyle.Vertical
            End With

            With ctrl.DisplayLayout.Bands(i).Override
                .HeaderClickAction = HeaderClickAction.SortMulti
                With .HeaderAppearance.FontData
                    .Bold = DefaultableBoolean.False
                    .SizeInPoints = 8.5
                    .Name = "Arial"
                End With
                .HeaderAppearance.ForeColor = Color.Black
            End With

        Next i

        'set the bands
        With ctrl.DisplayLayout.Override.CellAppearance
            .BorderColor = Color.Gainsboro
        End With

        With ctrl.DisplayLayout.CaptionAppearance
            .ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
            .BackColor = System.Drawing.Color.White
            .BackColor2 = System.Drawing.Color.LightSteelBlue
            .BackGradientStyle = GradientStyle.Vertical
        End With

        ctrl.DisplayLayout.UseFixedHeaders = False

        If isEditable = True Then
            'set the editable cell color
            ctrl.DisplayLayout.Override.EditCellAppearance.BackColor = Color.FromArgb(255, 255, 192)
            ctrl.DisplayLayout.Override.EditCellAppearance.FontData.SizeInPoints = 10
        End If

        For i = 0 To MaxBandNumber
            'set the alternate row color
            With ctrl.DisplayLayout.Bands(i)
                .Override.RowAlternateAppearance.BackColor = Color.White
                .Override.RowAlternateAppearance.BackColor2 = Color.GhostWhite
                .Override.RowAlternateAppearance.BackHatchStyle = CType(29, BackHatchStyle)
                .Override.RowAlternateAppearance.BorderColor = Color.Transparent

                'set the non editable row color
                .Override.RowAppearance.BackColor = Color.White
                .Override.RowAlternateAppearance.BackGradientStyle = GradientStyle.None
                .Override.RowAppearance.BorderColor = Color.Gainsboro
            End With
        Next i

        If ShowRowSelector Then
            With ctrl.DisplayLayout.Override
                .RowSelectors = Infragistics.Win.DefaultableBoolean.True
                .RowSelectorAppearance.BackColor = System.Drawing.Color.White
                .RowSelectorAppearance.BackColor2 = System.Drawing.Color.LightSteelBlue
                .RowSelectorAppearance.BackGradientStyle = CType(20, Infragistics.Win.GradientStyle)
            End With
        Else
            ctrl.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.False
        End If


        For i = 0 To MaxBandNumber
            'set the selected cell/row appearance
            With ctrl.DisplayLayout.Bands(i)
                .Override.SelectedRowAppearance.BackColor = Color.FromArgb(251, 230, 148)
                .Override.SelectedRowAppearance.BackColor2 = Color.FromArgb(238, 149, 21)
                .Override.SelectedRowAppearance.BackGradientStyle = GradientStyle.Vertical
                .Override.SelectedRowAppearance.ForeColor = Color.Navy
                .Override.SelectedRowAppearance.BackHatchStyle = BackHatchStyle.None
            End With
        Next i

        'set the autofit style 
        If AutoFitColumns Then
            ctrl.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        End If

        'If the control is an Ultracombo, change its border style and
        ' set white as its back color.
        If isUltraCombo Then
            ctrl.BorderStyle = UIElementBorderStyle.Default
            ctrl.CharacterCasing = CharacterCasing.Normal
            ctrl.DisplayStyle = CType(6, EmbeddableElementDisplayStyle)
            ctrl.Appearance.BackColor = Color.White

        End If

    End Sub

    Public Sub fp_SetGridlayout(ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs)
        With e.Layout.Override

            .CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
            .HeaderAppearance.TextHAlign = Infragistics.Win.HAlign.Left
            .HeaderAppearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
            .HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
            .RowSelectors = Infragistics.Win.DefaultableBoolean.False

        End With
    End Sub

    ''' <summary>
    ''' With DropDownOnKey False a key only picks the first row; it does not open the list.
    ''' </summary>
    Public Sub gp_ddkeyup(ByRef e As System.Windows.Forms.KeyEventArgs, ByRef ddControlName As Infragistics.Win.UltraWinGrid.UltraCombo, Optional ByVal DropDownOnKey As Boolean = True)
        'doesnt look for ALT Key, Shift key and CAPS Keys
        On Error GoTo Err_State

        If e.KeyCode = Keys.Menu Or e.KeyCode = Keys.ShiftKey Or e.KeyCode = Keys.Capital Or e.KeyCode = Keys.ControlKey Then Exit Sub

        If ddControlName.Text.Trim() <> "" And ddControlName.Rows.Count > 0 Then
            If ddControlName.SelectedRow Is Nothing Then
                'skip all the keypresses and just select the 0 row
                e.Handled = True
                ddControlName.Rows(0).Selected = True
                ddControlName.Text = CStr(ddControlName.Rows(0).Cells(0).Text) & ""
            End If
        End If

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Tab Then
            ' checking for ENTER, ESC or TAB KEY
            If ddControlName.IsDroppedDown = True Then
                ddControlName.PerformAction(Infragistics.Win.UltraWinGrid.UltraComboAction.CloseDropdown)
            End If
        ElseIf DropDownOnKey Then
            If ddControlName.IsDroppedDown = False Then
                ddControlName.PerformAction(Infragistics.Win.UltraWinGrid.UltraComboAction.Dropdown)
                System.Windows.Forms.Application.DoEvents()
            End If
        End If

        Exit Sub


Err_State:
        Resume Err_Resume
Err_Resume:
        Beep()
    End Sub

    Public Function gp_FindRow(ByRef gridName As Infragistics.Win.UltraWinGrid.UltraGrid, ByRef objTextBox As Object, ByVal SearchField1 As String, ByVal SearchField2 As String, Optional ByVal SearchField3 As String = "", Optional ByVal SearchField4 As String = "", Optional ByVal pSQL As String = "") As Boolean

        Dim strSearchKey As String
        Dim x As Integer
        Dim activeRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        Dim tmpIndex As Integer, iCount As Integer
        Dim filterRows() As DataRow, myRow As DataRow, FilterFound As Boolean
        Dim dt As DataTable, daTmp As OleDbDataAdapter

        Try

            dt = New DataTable
            If pSQL = "" Then
                dt = CType(gridName.DataSource, DataTable)
            Else
                daTmp = New OleDbDataAdapter(pSQL, cnGlobal)
                daTmp.Fill(dt)
                daTmp.Dispose()
            End If

            If dt Is Nothing Then Return False
            ' Callers searching one field only pass a blank second field; search the first again.
            If SearchField2 = "" Then SearchField2 = SearchField1
            ' 1. try to search starting on the search field with text
            filterRows = dt.Select(SearchField1 & " Like '" & gf_CleanString(objTextBox.Text) & "*'")

            For Each myRow In filterRows
                FilterFound = True
                strSearchKey = myRow(SearchField1)
                Exit For
            Next

            If FilterFound = False Then
                '2. ok try searching with the first field with * as the first char.
                filterRows = dt.Select(SearchField1 & " Like '*" & gf_CleanString(objTextBox.Text) & "*'")


                For Each myRow In filterRows
                    FilterFound = True
                    strSearchKey = myRow(SearchField1)
                    Exit For
                Next

                If FilterFound = False Then


                    ' ok that didn't work try with the same query on the second field.
                    ' 1. try to search starting on the search field with text
                    filterRows = dt.Select(SearchField2 & " Like '" & gf_CleanString(objTextBox.Text) & "*'")

                    For Each myRow In filterRows
                        FilterFound = True
                        strSearchKey = myRow(SearchField1)
                        Exit For
                    Next

                    If FilterFound = False Then
                        '2. ok try searching with the second field with * as the first char.
                        filterRows = dt.Select(SearchField2 & " Like '*" & gf_CleanString(objTextBox.Text) & "*'")


                        For Each myRow In filterRows
                            FilterFound = True
                            strSearchKey = myRow(SearchField1)
                            Exit For
                        Next

                        If FilterFound = False Then

                            If SearchField3 <> "" Then
                                ' Search in third field, if exists
                                If FilterFound = False Then

                                    filterRows = dt.Select(SearchField3 & " Like '" & gf_CleanString(objTextBox.Text) & "*'")

                                    For Each myRow In filterRows
                                        FilterFound = True
                                        strSearchKey = myRow(SearchField1)
                                        Exit For
                                    Next

                                    If FilterFound = False Then

                                        filterRows = dt.Select(SearchField3 & " Like '*" & gf_CleanString(objTextBox.Text) & "*'")


                                        For Each myRow In filterRows
                                            FilterFound = True
                                            strSearchKey = myRow(SearchField1)
                                            Exit For
                                        Next
                                    End If

                                End If
                            End If


                            If SearchField4 <> "" Then
                                ' Search in fourth field, if exists
                                If FilterFound = False Then

                                    filterRows = dt.Select(SearchField4 & " Like '" & gf_CleanString(objTextBox.Text) & "*'")

                                    For Each myRow In filterRows
                                        FilterFound = True
                                        strSearchKey = myRow(SearchField1)
                                        Exit For
                                    Next

                                    If FilterFound = False Then

                                        filterRows = dt.Select(SearchField4 & " Like '*" & gf_CleanString(objTextBox.Text) & "*'")


                                        For Each myRow In filterRows
                                            FilterFound = True
                                            strSearchKey = myRow(SearchField1)
                                            Exit For
                                        Next
                                    End If

                                End If
                            End If

                            If FilterFound = False Then
                                FilterFound = False
                                dt = Nothing
                                filterRows = Nothing
                                myRow = Nothing
                                Exit Function
                            End If
                        End If
                    End If
                End If

            End If

            gridName.Rows.ColumnFilters(SearchField1).FilterConditions.Add(FilterComparisionOperator.Equals, strSearchKey)

            ' Now that the grid contains only the matching rows, let's just grab the first row.
            'set the active row
            activeRow = gridName.Rows.GetRowAtVisibleIndex(0)

            gridName.Rows.ColumnFilters.ClearAllFilters()


            If activeRow Is Nothing = False Then

                gridName.DisplayLayout.RowScrollRegions(0).ScrollRowIntoView(activeRow)
                gridName.Select()
                gridName.ActiveRow = activeRow

                gridName.Selected.Rows.Clear()

                gridName.Rows(gridName.Rows.IndexOf(activeRow)).Selected = True

            Else
                'if the record does not exist in the first grid then search in the child band
                If pSQL <> "" Then
                    For iCount = 0 To gridName.Rows.Count() - 1

                        tmpIndex = gridName.Rows(iCount).Index

                        If gridName.Rows(iCount).HasChild() Then
                            For x = 0 To gridName.Rows(iCount).ChildBands(0).Rows.Count() - 1

                                If (strSearchKey).ToUpper = gridName.Rows(iCount).ChildBands(0).Rows(x).Cells(SearchField1).Value.ToUpper Then
                                    activeRow = gridName.Rows(iCount).ChildBands(0).Rows.GetRowAtVisibleIndex(x)
                                    gridName.DisplayLayout.RowScrollRegions(0).ScrollRowIntoView(activeRow)
                                    gridName.ActiveRow = activeRow
                                    gridName.Select()

                                    gridName.Rows(tmpIndex).ChildBands(0).Rows(activeRow.Index).Selected = True

                                    gridName.DisplayLayout.Override.ActiveRowAppearance.BackColor = SystemColors.Highlight
                                    gridName.DisplayLayout.Override.ActiveRowAppearance.ForeColor = SystemColors.HighlightText

                                    Exit For
                                End If
                            Next
                        End If
                    Next

                End If
            End If

            dt = Nothing
            filterRows = Nothing
            myRow = Nothing

            gp_FindRow = FilterFound

        Catch exp As Exception
            MessageBox.Show(exp.Message, "Agent Alert", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try

    End Function

    Private Function gf_CleanString(ByRef strInput As String) As String
        ' this function removes dangerous characters from input string that may result in a SQL Injection. Else it will also break the query

        ' check if the string is equal to empty string

        If strInput Is Nothing Then Return ""
        If strInput.Trim = "" Then Return ""

        Try

            strInput = strInput.Trim

            If strInput = "_Add New ..." Then
                strInput = ""
            Else
                strInput = strInput.Replace("'", "''")
            End If

            gf_CleanString = strInput

        Catch exp As Exception

            Return strInput
        End Try

    End Function

    ''' <summary>
    ''' Plays the wave file asynchronously, as sndPlaySound with SND_ASYNC did; a missing file or
    ''' no sound device plays nothing.
    ''' </summary>
    Public Sub gp_playSound(ByRef sndFile As String)

        Try
            If System.IO.File.Exists(sndFile) Then
                Dim player As New System.Media.SoundPlayer(sndFile)
                player.Play()
            End If
        Catch ex As Exception
        End Try

    End Sub

End Module
