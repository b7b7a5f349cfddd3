' Decides whether the report-query editor on this form differs from the query saved in the form's
' data set, so a caller can tell whether there are unsaved edits. fp_DetectChanges finds the saved
' Qry row by query name and the report in fs_ReportWanted. It compares that row's connection
' settings, query text, automate and append flags, six criteria lines and sort buttons against the
' controls, then compares the matching Autorunstng row against the scheduling and emailing
' controls. It returns True at the first mismatch, and False when everything matches or when any
' step throws. It relies on dSet already holding both tables and on the controls having been
' filled from those rows; Option Strict Off lets the comparisons mix Object, Boolean, Date and
' String values through late binding and implicit conversion.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports VB = Microsoft.VisualBasic

Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Microsoft.Win32


Partial Public Class frmReports
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mirrors the Win32 POINT: two 32-bit integers laid out in declaration order.
    ''' </summary>
    Private Structure POINTAPI
        Dim x As Integer
        Dim y As Integer
    End Structure
    ''' <summary>
    ''' Mirrors the Win32 MINMAXINFO layout of five points, so the field order must stay as declared
    ''' for the structure to line up with the native one.
    ''' </summary>
    Private Structure MINMAXINFO
        Dim ptReserved As POINTAPI
        Dim ptMaxSize As POINTAPI
        Dim ptMaxPosition As POINTAPI
        Dim ptMinTrackSize As POINTAPI
        Dim ptMaxTrackSize As POINTAPI
    End Structure

    ''' <summary>
    ''' Returns True as soon as one control disagrees with its saved column, and skips the remaining
    ''' checks; callers learn only that something changed, not what.
    ''' </summary>
    Private Function fp_DetectChanges() As Boolean

        Dim drQ() As DataRow
        Dim drQAutoRuning() As DataRow

        Dim ls_QueryID As String = ""
        Dim ls_QryString As String
        Dim ls_QryName As String

        Dim ls_HoldField As String
        Dim li_CheckState As Short

        Dim ls_temp As String
        Dim ls_DBPwd As String = ""

        ' Each Date and String() pair holds a stored date's split parts and the date rebuilt from
        ' them.
        Dim dtDateArray As Date
        Dim dtDate() As String

        Dim dtDateCArray As Date
        Dim dtDateC() As String

        Dim dtDateBArray As Date
        Dim dtDateB() As String

        Dim dtDateDArray As Date
        Dim dtDateD() As String

        ' Kept as Object so the stored value is compared with integers by late binding, whatever
        ' numeric type the column holds.
        Dim lsType As Object

        Try

            ls_temp = ""

            fp_DetectChanges = False
            ls_QryName = Trim(Me.cmbQueryName.Text) & ""

            ' Check on the query
            If ls_QryName <> "" Then
                ' Single quotes in both values are doubled so the filter expression stays valid; a
                ' name like A'B becomes A''B inside the filter.
                drQ = dSet.Tables("Qry").Select("QueryName='" & ls_QryName.Replace("'", "''") & "' AND QueryReportName='" & Replace(fs_ReportWanted, "'", "''") & "'")
                ' A missing saved row for this name and report means the query has never been
                ' stored, which counts as a change.
                If drQ.Length = 0 Then fp_DetectChanges = True : Exit Function
                ls_QueryID = drQ(0)("QueryID") & ""

                If drQ.Length > 0 Then

                    ' The connection fields compared depend on this type: 0 and 1 use the database
                    ' name and password boxes, while 2 and 3 use the SQL database, server, user
                    ' and password controls.
                    lsType = drQ(0)("IsBQDB")
                    If lsType = 0 OrElse lsType = 1 Then  '0=Bq, 1=Hydra
                        If Me.txtDBName.Text <> drQ(0)("DBName") & "" Then fp_DetectChanges = True : Exit Function
                        ls_DBPwd = drQ(0)("DBPwd") & ""
                        If ls_DBPwd <> "" Then
                            ' The password is checked only when one is stored; the stored value
                            ' goes through DoDecrypt before it is compared with the box text.
                            If Me.txtPwd.Text <> DoDecrypt(ls_DBPwd) Then fp_DetectChanges = True : Exit Function
                        End If

                    ElseIf lsType = 2 OrElse lsType = 3 Then  ' SQL & Payroll
                        If Me.cmbSQLDB.Text <> drQ(0)("DBName") & "" Then fp_DetectChanges = True : Exit Function
                        If Me.txtDBSQLServerName.Text <> drQ(0)("DBSQLServerName") & "" Then fp_DetectChanges = True : Exit Function

                        If Me.txtSQLUserID.Text <> drQ(0)("DBSQLUserID") & "" Then fp_DetectChanges = True : Exit Function
                        ls_DBPwd = drQ(0)("DBPwd") & ""
                        If ls_DBPwd <> "" Then
                            If Me.txtSQLUserPwd.Text <> DoDecrypt(ls_DBPwd) Then fp_DetectChanges = True : Exit Function
                        End If
                    End If
                End If

                ' The stored query text has its quotes doubled, and undoing that lets it compare
                ' equal to the typed text; a stored ''x'' becomes 'x'.
                ls_QryString = drQ(0)("QueryString") & ""
                ls_QryString = ls_QryString.Replace("''", "'")
                If Me.txtQuery.Text <> ls_QryString Then fp_DetectChanges = True : Exit Function

                ' Check if we changed the automate setting
                li_CheckState = CShort(CShort(drQ(0)("QueryAutomate")) * -1)
                ' The saved flag is negated to get a CheckState: a stored -1 gives 1 (Checked) and
                ' 0 gives 0 (Unchecked), so an indeterminate box never matches.
                If Me.chkQueryAutomate.CheckState <> li_CheckState Then fp_DetectChanges = True : Exit Function

                ' Check if we changed the append setting
                li_CheckState = CShort(CShort(drQ(0)("QueryAppend")) * -1)
                If Me.chkAppend.CheckState <> li_CheckState Then fp_DetectChanges = True : Exit Function

                li_CheckState = CShort(CShort(drQ(0)("Q1On")) * -1)
                If Me.chk1.CheckState <> li_CheckState Then fp_DetectChanges = True : Exit Function
                ' The Boolean radio state is compared with the stored value after late-bound
                ' conversion.
                If Me.opt1a.Checked <> drQ(0)("Q1And") Then fp_DetectChanges = True : Exit Function
                If Me.cmbDate1.Text <> drQ(0)("Q1RangeType") & "" Then fp_DetectChanges = True : Exit Function
                If Me.cmbDate2.Text <> drQ(0)("Q2RangeType") & "" Then fp_DetectChanges = True : Exit Function

                If Me.cmbField1.Text <> drQ(0)("Q1Field") & "" Then fp_DetectChanges = True : Exit Function

                ' Stored range dates are split on "/" as month/day/year: part 2 is the year, part
                ' 0 the month and part 1 the day. Parts 4, 9 and a four-digit year give
                ' DateSerial(year, 4, 9).
                ls_HoldField = drQ(0)("Q1From") & ""
                ' An empty stored date skips the check, so whatever the picker shows is not
                ' compared.
                If ls_HoldField.Trim <> "" Then
                    dtDate = ls_HoldField.Split("/")
                    dtDateArray = DateSerial(Integer.Parse(dtDate(2)), _
                      Integer.Parse(dtDate(0)), _
                      Integer.Parse(dtDate(1))).ToShortDateString()

                    ' The control text and the rebuilt Date are compared through implicit
                    ' conversion, so the check depends on the control showing dates in the current
                    ' short date format.
                    If Me.dateFrom1.Text <> dtDateArray Then fp_DetectChanges = True : Exit Function
                End If

                ls_HoldField = drQ(0)("Q1To") & ""
                If ls_HoldField.Trim <> "" Then
                    dtDateC = ls_HoldField.Split("/")
                    dtDateCArray = DateSerial(Integer.Parse(dtDateC(2)), _
                     Integer.Parse(dtDateC(0)), _
                     Integer.Parse(dtDateC(1))).ToShortDateString()

                    If Me.dateTo1.Text <> dtDateCArray Then fp_DetectChanges = True : Exit Function
                End If
                ' The same negation as for the automate flag turns the stored on flag into a
                ' CheckState.
                li_CheckState = CShort(CShort(drQ(0)("Q2On")) * -1)
                If Me.chk2.CheckState <> li_CheckState Then fp_DetectChanges = True : Exit Function

                If Me.opt2a.Checked <> drQ(0)("Q2And") Then fp_DetectChanges = True : Exit Function

                If Me.cmbField2.Text <> drQ(0)("Q2Field") & "" Then fp_DetectChanges = True : Exit Function
                ls_HoldField = drQ(0)("Q2From") & ""

                ' Convert Date Range 2 FROM 
                If ls_HoldField.Trim <> "" Then
                    dtDateB = ls_HoldField.Split("/")
                    dtDateBArray = DateSerial(Integer.Parse(dtDateB(2)), _
                    Integer.Parse(dtDateB(0)), _
                    Integer.Parse(dtDateB(1))).ToShortDateString()

                    If Me.dateFrom2.Text <> dtDateBArray Then fp_DetectChanges = True : Exit Function
                End If

                ' Convert Date Range 2 TO 

                ls_HoldField = drQ(0)("Q2To") & ""
                If ls_HoldField.Trim <> "" Then
                    dtDateD = ls_HoldField.Split("/")
                    dtDateDArray = DateSerial(Integer.Parse(dtDateD(2)), _
                    Integer.Parse(dtDateD(0)), _
                    Integer.Parse(dtDateD(1))).ToShortDateString()

                    If Me.dateTo2.Text <> dtDateDArray Then fp_DetectChanges = True : Exit Function
                End If

                li_CheckState = CShort(CShort(drQ(0)("Q3On")) * -1)
                If Me.chk3.CheckState <> li_CheckState Then fp_DetectChanges = True : Exit Function

                li_CheckState = CShort(CShort(drQ(0)("Q4On")) * -1)
                If Me.chk4.CheckState <> li_CheckState Then fp_DetectChanges = True : Exit Function

                li_CheckState = CShort(CShort(drQ(0)("Q5On")) * -1)
                If Me.chk5.CheckState <> li_CheckState Then fp_DetectChanges = True : Exit Function

                li_CheckState = CShort(CShort(drQ(0)("Q6On")) * -1)
                If Me.chk6.CheckState <> li_CheckState Then fp_DetectChanges = True : Exit Function

                If Me.opt3a.Checked <> drQ(0)("Q3And") Then fp_DetectChanges = True : Exit Function
                If Me.opt4a.Checked <> drQ(0)("Q4And") Then fp_DetectChanges = True : Exit Function
                If Me.opt5a.Checked <> drQ(0)("Q5And") Then fp_DetectChanges = True : Exit Function
                If Me.opt6a.Checked <> drQ(0)("Q6And") Then fp_DetectChanges = True : Exit Function

                If Me.cmbField3.Text <> drQ(0)("Q3Field") & "" Then fp_DetectChanges = True : Exit Function
                If Me.cmbField4.Text <> drQ(0)("Q4Field") & "" Then fp_DetectChanges = True : Exit Function
                If Me.cmbField5.Text <> drQ(0)("Q5Field") & "" Then fp_DetectChanges = True : Exit Function
                If Me.cmbField6.Text <> drQ(0)("Q6Field") & "" Then fp_DetectChanges = True : Exit Function

                If Me.cmbFrom3.Text <> drQ(0)("Q3From") & "" Then fp_DetectChanges = True : Exit Function
                If Me.cmbFrom4.Text <> drQ(0)("Q4From") & "" Then fp_DetectChanges = True : Exit Function
                If Me.cmbFrom5.Text <> drQ(0)("Q5From") & "" Then fp_DetectChanges = True : Exit Function
                If Me.cmbFrom6.Text <> drQ(0)("Q6From") & "" Then fp_DetectChanges = True : Exit Function

                If Me.cmbTo3.Text <> drQ(0)("Q3To") & "" Then fp_DetectChanges = True : Exit Function
                If Me.cmbTo4.Text <> drQ(0)("Q4To") & "" Then fp_DetectChanges = True : Exit Function
                If Me.cmbTo5.Text <> drQ(0)("Q5To") & "" Then fp_DetectChanges = True : Exit Function
                If Me.cmbTo6.Text <> drQ(0)("Q6To") & "" Then fp_DetectChanges = True : Exit Function

                ' The sort buttons are compared with QSand and QSOn in the same Boolean way as the
                ' criteria buttons.
                If Me.optQSa.Checked <> drQ(0)("QSand") Then fp_DetectChanges = True : Exit Function
                If Me.optQSo.Checked <> drQ(0)("QSOn") Then fp_DetectChanges = True : Exit Function

                If Me.cmbField3.Text <> drQ(0)("Q3Field") & "" Then fp_DetectChanges = True : Exit Function
                If Me.cmbField4.Text <> drQ(0)("Q4Field") & "" Then fp_DetectChanges = True : Exit Function
                If Me.cmbField5.Text <> drQ(0)("Q5Field") & "" Then fp_DetectChanges = True : Exit Function
                If Me.cmbField6.Text <> drQ(0)("Q6Field") & "" Then fp_DetectChanges = True : Exit Function

                ' Now check the autorunning stuff
                drQAutoRuning = dSet.Tables("Autorunstng").Select("QueryID='" & ls_QueryID & "'")
                If Not drQAutoRuning Is Nothing Then
                    ' With no schedule row, none of the scheduling controls are checked, so edits
                    ' to them alone do not count as a change.
                    If drQAutoRuning.Length > 0 Then
                        ' Except for email, the action flags are stored as plain CheckState
                        ' numbers (0 or 1) and compared directly.
                        If drQAutoRuning(0)("Frequency") <> Me.cmbFreq.Text Then fp_DetectChanges = True : Exit Function
                        If drQAutoRuning(0)("ActionPreview") <> Me.chkPreview.CheckState Then fp_DetectChanges = True : Exit Function
                        If drQAutoRuning(0)("ActionPrint") <> Me.chkprint.CheckState Then fp_DetectChanges = True : Exit Function
                        ' The email flag is stored offset by one: Checked (1) must match 0, and
                        ' Unchecked (0) must match -1.
                        If drQAutoRuning(0)("ActionEmail") <> (Me.chkEmail.CheckState - 1) Then fp_DetectChanges = True : Exit Function
                        If drQAutoRuning(0)("ActionEmpGps") <> Me.chkEmpGps.CheckState Then fp_DetectChanges = True : Exit Function
                        If drQAutoRuning(0)("ActionClientGps") <> Me.chkClientGps.CheckState Then fp_DetectChanges = True : Exit Function
                        If drQAutoRuning(0)("ActionEmailEmplTitle") <> Me.chktitle.CheckState Then fp_DetectChanges = True : Exit Function
                        If drQAutoRuning(0)("EmailTo") & "" <> Me.txtEmailAddresses.Text Then fp_DetectChanges = True : Exit Function
                        If drQAutoRuning(0)("EmailEmpGps") & "" <> Me.txtEmailEmpGps.Text Then fp_DetectChanges = True : Exit Function
                        ' Group and title values are each compared with both a text box and a
                        ' combo, so both controls must show the stored value to avoid flagging a
                        ' change.
                        If drQAutoRuning(0)("EmailEmpGps") & "" <> Me.cmbEmpGps.Text Then fp_DetectChanges = True : Exit Function
                        If drQAutoRuning(0)("EmailClientGps") & "" <> Me.txtEmailClientGps.Text Then fp_DetectChanges = True : Exit Function
                        If drQAutoRuning(0)("EmailClientGps") & "" <> Me.cmbClientGps.Text Then fp_DetectChanges = True : Exit Function

                        If drQAutoRuning(0)("EmailEmplTitles") & "" <> Me.txtEmailTitles.Text Then fp_DetectChanges = True : Exit Function
                        If drQAutoRuning(0)("EmailEmplTitles") & "" <> Me.cmbEmpTitles.Text Then fp_DetectChanges = True : Exit Function
                        If drQAutoRuning(0)("PrinterName") & "" <> Me.cmbPrinterName.Text Then fp_DetectChanges = True : Exit Function
                        ' Stored dates are formatted as short date strings before being compared
                        ' with the combo values, so any time part is ignored.
                        If Me.cmbProcessOn.Value <> FormatDateTime(drQAutoRuning(0)("ProcessOn"), DateFormat.ShortDate) Then fp_DetectChanges = True : Exit Function
                        If Me.cmbStartby.Value <> FormatDateTime(drQAutoRuning(0)("StartDate"), DateFormat.ShortDate) Then fp_DetectChanges = True : Exit Function
                        If Me.cmbEndby.Value <> FormatDateTime(drQAutoRuning(0)("EndDate"), DateFormat.ShortDate) Then fp_DetectChanges = True : Exit Function
                        ' A null email body is not compared, so body text typed while none is
                        ' stored does not count as a change.
                        If Not IsDBNull(drQAutoRuning(0)("Emailbody")) Then
                            If Me.txtEmailbody.Text <> drQAutoRuning(0)("Emailbody") & "" Then fp_DetectChanges = True : Exit Function
                        End If
                    End If
                End If

            End If

            ' Reached only when every compared value matched, or when no query name was entered.
            fp_DetectChanges = False

        Catch ex As Exception
            ' Any exception, such as a malformed stored date or a missing column, makes the
            ' function report no change.
            fp_DetectChanges = False
        End Try

    End Function

	''' <summary>
	''' Toggling the automate box does nothing at once; fp_DetectChanges notices the new state later
	''' through its CheckState.
	''' </summary>
	Private Sub chkQueryAutomate_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkQueryAutomate.CheckedChanged

	End Sub
End Class
