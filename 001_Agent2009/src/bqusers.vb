''' <summary>
''' Lists the employees whose BQUsers.Misc1 is one of four codes by joining BQUsers to Employee over
''' the shared cnGlobal connection into a DataSet table named "Employee", bound to BQUserGrid. When
''' that table has fewer rows than gi_BQUserCount, a SUPERVISOR row is added. Load runs the query
''' and restores position, size and the auto-fit checkbox from "AG100" settings, or maximizes when
''' State is "2"; Closed saves the bounds (RestoreBounds if minimized) and State "0".
''' InitializeLayout sets the column captions and widths, and the checkbox switches between resizing
''' all columns and extending the last one.
''' </summary>
Public Class bqusers

    Private Shared m_vb6FormDefInstance As bqusers
    Private Shared m_InitializingDefInstance As Boolean

    Public Shared Property DefInstance() As bqusers
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New bqusers()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As bqusers)
            m_vb6FormDefInstance = Value
        End Set
    End Property

    Private Sub cmdRefresh_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRefresh.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            fp_GetBQUsers()
            Cursor.Current = Cursors.Default
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try

    End Sub


    Private Sub bqusers_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            fp_GetBQUsers()

            If gf_GetRegSetting("AG100", Name, "State", "0") <> "2" Then
                Top = CInt(gf_GetRegSetting("AG100", Name, "Top", CStr(Top)))
                Left = CInt(gf_GetRegSetting("AG100", Name, "Left", CStr(Left)))
                Width = CInt(gf_GetRegSetting("AG100", Name, "Width", CStr(Width)))
                Height = CInt(gf_GetRegSetting("AG100", Name, "Height", CStr(Height)))
                System.Windows.Forms.Application.DoEvents()
            Else
                WindowState = System.Windows.Forms.FormWindowState.Maximized
            End If

            chkAutoFitColumnsBQU.CheckState = CInt(gf_GetRegSetting("AG100", Name, "AFC", "1"))
            Me.Show()
            Me.BringToFront()
            System.Windows.Forms.Application.DoEvents()
            gp_cnGlobal(False, "")


        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub bqusers_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed

        Dim l_Bounds As System.Drawing.Rectangle = Bounds
        If WindowState = System.Windows.Forms.FormWindowState.Minimized Then l_Bounds = RestoreBounds
        gf_SaveRegSetting("AG100", Name, "Top", l_Bounds.Top)
        gf_SaveRegSetting("AG100", Name, "Height", l_Bounds.Height)
        gf_SaveRegSetting("AG100", Name, "Width", l_Bounds.Width)
        gf_SaveRegSetting("AG100", Name, "Left", l_Bounds.Left)
        gf_SaveRegSetting("AG100", Name, "State", "0")

        gf_SaveRegSetting("AG100", Name, "AFC", chkAutoFitColumnsBQU.CheckState)

    End Sub

    Private Sub fp_GetBQUsers()

        Try
            Cursor.Current = Cursors.WaitCursor
            Dim l_SQLCommand As New System.Data.OleDb.OleDbCommand()
            Dim l_DataSet As New System.Data.DataSet()
            Dim l_DataAdaptor As System.Data.OleDb.OleDbDataAdapter = New System.Data.OleDb.OleDbDataAdapter()
            With l_SQLCommand
                .CommandType = CommandType.Text
                .Connection = cnGlobal
            End With

            Dim l_sSQL As String = "SELECT BQUsers.EmployeeID, Employee.EmpFName, Employee.EmpLName "
            l_sSQL = l_sSQL & "FROM BQUsers INNER JOIN Employee ON BQUsers.EmployeeID = Employee.EmployeeID "
            l_sSQL = l_sSQL & "WHERE (((BQUsers.Misc1)IN ('BQ09E','BQ09P','BQ09B','BQ09L')));"
            l_SQLCommand.CommandText = l_sSQL

            l_DataAdaptor.SelectCommand = l_SQLCommand

            If l_DataSet.Tables("Employee") Is Nothing = False Then
                l_DataSet.Tables("Employee").Clear()
            End If

            l_DataAdaptor.Fill(l_DataSet, "Employee")

            'Add rows for supervisors
            Dim l_dataRow As System.Data.DataRow
            Dim l_gridRow As Infragistics.Win.UltraWinGrid.UltraGridRow
            bqusers.DefInstance.BQUserGrid.DataSource = l_DataSet.Tables("Employee")

            If l_DataSet.Tables("Employee").Rows.Count < gi_BQUserCount Then
                l_gridRow = BQUserGrid.DisplayLayout.Bands(0).AddNew
                l_gridRow.Cells("EmployeeID").Value = "SUPERVISOR"
                l_gridRow.Cells("EmpFName").Value = "SUPERVISOR"
                l_gridRow.Cells("EmpLName").Value = "SUPERVISOR"
            End If
            bqusers.DefInstance.BQUserGrid.Refresh()
            bqusers.DefInstance.Text = "Current BillQuick Users"
            System.Windows.Forms.Application.DoEvents()
            l_DataSet.Dispose()
            l_DataAdaptor.Dispose()
            l_SQLCommand = Nothing
            l_dataRow = Nothing
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            gp_ExceptionHandler(ex, False, "BillQuick Agent 2009", True)
        End Try
    End Sub

    Private Sub BQUserGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles BQUserGrid.InitializeLayout
        'set standard color schemes
        gp_SetColorScheme(sender, False, False, True, True, 10, 0)

        Dim band0 As Infragistics.Win.UltraWinGrid.UltraGridBand = e.Layout.Bands(0)

        band0.Columns("EmployeeID").Header.Caption = "ID"
        band0.Columns("EmployeeID").Width = 90
        band0.Columns("EmpFName").Header.Caption = "First Name"
        band0.Columns("EmpFName").Width = 120
        band0.Columns("EmpLName").Header.Caption = "Last Name"
        band0.Columns("EmpLName").Width = 120

        band0 = Nothing

        fp_SetGridlayout(e)

    End Sub

    Private Sub chkAutoFitColumnsBQU_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAutoFitColumnsBQU.CheckedChanged

        If sender.checked = True Then
            BQUserGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
            BQUserGrid.DisplayLayout.Bands(0).UseRowLayout = True
        Else
            BQUserGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
            BQUserGrid.DisplayLayout.Bands(0).UseRowLayout = False
        End If

    End Sub
End Class
