' Sets up a startup form. On load it stores the product identity and a paid-user count of 5 in
' shared globals, picks the email transport from a stored setting, and copies the global
' connection settings into form fields. Other handlers browse for an .mdb file, show help topic 2,
' or close the form.
Option Strict Off
Option Explicit On
Imports System.Xml.XPath

Partial Public Class FrmStartUp
    Inherits System.Windows.Forms.Form

    Private Sub FrmStartUp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Builds the panel colour from RGB 245, 255, 210 and keeps it in a shared global.
        gc_formColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(210, Byte), Integer))
        Panel1.BackColor = gc_formColor
        gp_SetTabs(UltraTabControl1)
        gs_ProdFlavor = "ENT"
        gs_ProdCode = "AG09E"
        gs_ProdName = "BillQuick Agent Enterprise"
        gs_ProdAppendChars = "2009V100"

        'Force paid active user count to 5, providing some breathing room for cancellations and non-payments.
        '   If a customer purposely uses multiple users around the 5-user threshold, that's for our Sales department to deal with.
        gvi_NumOfPaidUsers = 5

        gf_GetRegSetting("AG100", "GENERAL", "EmailUsing", "")
        ' Only the exact text "MAPI" selects MAPI. Anything else, including an empty value, falls
        ' back to SMTP, and the two option buttons are always set opposite to each other.
        If ptSQL = "MAPI" Then
            optUseMAPI.Checked = True
            optUseSMTP.Checked = False
            gs_EmailUsing = "MAPI"
        Else
            optUseSMTP.Checked = True
            optUseMAPI.Checked = False
            gs_EmailUsing = "SMTP"
        End If

        btnPrevious.Enabled = False
        btnFinish.Enabled = False
        ' The form fields start out equal to the current global connection, provider and database
        ' values.
        ls_ConnectString = gs_ConnectString
        ls_Provider = gs_Provider
        ls_DataProvider = gs_DataProvider
        li_askforDatafile = gi_askforDatafile
        lb_fileOK = gb_fileOK
        ls_DBDir = gs_DBDir
        ls_DBName = gs_DBName
        ls_ConnectReports = ls_ConnectStringForReports
        UltraTabControl1.Style = CType(8, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        ' Only the exact "fi-FI" culture gets Finnish weekday captions. Every other culture keeps
        ' the designer captions.
        If System.Globalization.CultureInfo.CurrentCulture.Name = "fi-FI" Then
            chkDaySun.Text = "Sunnuntai"
            chkDayMon.Text = "Maanantai"
            chkDayTue.Text = "Tiistai"
            chkDayWed.Text = "Keskiviikko"
            chkDayThur.Text = "Torstai"
            chkDayFri.Text = "Perjantai"
            chkDaySat.Text = "Lauantai"
        End If

        A.Visible = True

    End Sub

    Private Sub cmdbrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbrowse.Click
        Try
            ' Next is enabled before the dialog opens, so it stays enabled even if the user
            ' cancels.
            If Not btnNext.Enabled Then btnNext.Enabled = True
            Dim db As String = txtBQFile.Text
            Dim ofd As OpenFileDialog

            ofd = New OpenFileDialog()
            ofd.Filter = "BillQuick Files(*.mdb)|*.mdb"
            ofd.Title = "Open BillQuick database"
            ofd.InitialDirectory = "C:\Program Files\BillQuick2009"
            ofd.DefaultExt = ".mdb"
            ofd.ShowDialog()
            Dim temp As String = ofd.FileName
            ' A cancelled dialog leaves FileName empty, so the box shows ls_DBDir instead. If
            ' ls_DBDir is also empty, the check below puts back the text the box held before
            ' browsing.
            If temp = "" Then
                txtBQFile.Text = ls_DBDir
            Else
                txtBQFile.Text = temp
            End If
            ofd.Dispose()
            If txtBQFile.Text = "" Then
                txtBQFile.Text = db
            End If


        Catch er As Exception
            gp_ExceptionHandler(er, False, "BillQuick Agent 2009", True)
        End Try
    End Sub
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        Try
            gp_ShowHelp(2, Me)

        Catch er As Exception

            gp_ExceptionHandler(er, False, "BillQuick Agent 2009", True)
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Clears gb_restart before closing, so anything that reads it afterwards sees False.
        gb_restart = False
        Me.Close()
    End Sub

End Class
