' Stand-in for CrystalDecisions.CrystalReports.Engine (the report engine). A report holds what the
' code sets (tables and their logon, formula texts, selection formula, printer, export options);
' Export writes it as a PDF file, PrintToPrinter writes the same PDF into the print folder, and a
' MicrosoftMail export mails the PDF through the MAPI stand-in's pickup folder.
'
' Load takes any existing file. When that file is plain text, these lines describe the report
' (keyword in any case, other lines ignored):
'   table <name>[: field, field...]
'   formula <name>[ = <text>]
'   parameter <name>[ = <value>]
'   selection <record selection formula>
'   subreport <name>[: table, table...]
Imports System.IO
Imports CrystalDecisions.Shared
Imports RAS = CrystalDecisions.ReportAppServer

Namespace CrystalDecisions.CrystalReports.Engine
    Public Class ReportDocument
        Implements CrystalDecisions.ReportSource.IReportSource

        Private m_FileName As String = ""
        Private m_Client As RAS.ClientDoc.ReportClientDocument
        Friend ReadOnly Connections As New RAS.DataDefModel.ConnectionInfos
        Friend ReadOnly Parameters As New RAS.DataDefModel.Fields

        Public ReadOnly Property Database As New Database
        Public ReadOnly Property DataDefinition As New DataDefinition
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property PrintOptions As New PrintOptions
        Public ReadOnly Property ExportOptions As New ExportOptions

        Public Sub Load(ByVal filename As String)
            Close()
            If String.IsNullOrEmpty(filename) OrElse Not File.Exists(filename) Then
                ' A missing file gives FileNotFoundException here, while the Crystal engine raises
                ' its own LoadSaveReportException, so a Catch written for that type does not see
                ' this one.
                Throw New FileNotFoundException("Load report failed.", filename)
            End If
            m_FileName = filename
            Dim bytes As Byte() = File.ReadAllBytes(filename)
            ' A file with any zero byte, such as a real .rpt, loads with no tables, formulas,
            ' parameters, selection or subreports, because only a plain-text description is read;
            ' the real engine reads all of these from the report file.
            If Array.IndexOf(bytes, CByte(0)) < 0 Then ReadDescription(File.ReadAllLines(filename))
        End Sub

        Private Sub ReadDescription(ByVal lines As String())
            For Each raw As String In lines
                Dim line As String = raw.Trim()
                Dim space As Integer = line.IndexOf(" "c)
                If space < 0 Then Continue For
                Dim rest As String = line.Substring(space + 1).Trim()
                Dim name As String = Nothing, value As String = Nothing
                Select Case line.Substring(0, space).ToLowerInvariant()
                    Case "table"
                        SplitPair(rest, ":"c, name, value)
                        Database.Tables.Add(New Table(name, SplitList(value)))
                    Case "formula"
                        SplitPair(rest, "="c, name, value)
                        DataDefinition.FormulaFields.Item(name).Text = value
                    Case "parameter"
                        SplitPair(rest, "="c, name, value)
                        Parameters.Add(New RAS.DataDefModel.Field(name, value))
                    Case "selection"
                        DataDefinition.RecordSelectionFormula = rest
                    Case "subreport"
                        SplitPair(rest, ":"c, name, value)
                        Dim subreport As New ReportDocument()
                        subreport.m_FileName = name
                        For Each tableName As String In SplitList(value)
                            subreport.Database.Tables.Add(New Table(tableName, New List(Of String)))
                        Next
                        ReportDefinition.Sections(0).ReportObjects.Add(New SubreportObject(name, subreport))
                End Select
            Next
        End Sub

        Private Shared Sub SplitPair(ByVal text As String, ByVal separator As Char, ByRef name As String, ByRef value As String)
            Dim at As Integer = text.IndexOf(separator)
            name = If(at < 0, text, text.Substring(0, at)).Trim()
            value = If(at < 0, "", text.Substring(at + 1)).Trim()
        End Sub

        Private Shared Function SplitList(ByVal text As String) As List(Of String)
            Dim items As New List(Of String)
            For Each item As String In text.Split(","c)
                If item.Trim() <> "" Then items.Add(item.Trim())
            Next
            Return items
        End Function

        Public Sub Close()
            m_FileName = ""
            m_Client = Nothing
            Connections.Clear()
            ' One connection, as a report made on one database has; its logon properties start empty.
            Dim connection As New RAS.DataDefModel.ConnectionInfo
            connection.Attributes.Item("QE_LogonProperties") = New RAS.DataDefModel.PropertyBag
            Connections.Add(connection)
            Parameters.Clear()
            Database.Tables.Clear()
            DataDefinition.FormulaFields.Clear()
            DataDefinition.RecordSelectionFormula = ""
            ReportDefinition.Sections.Clear()
            ' There is one empty section here, which Load's subreport lines fill. A real report
            ' has several sections (report header, page header, details and so on), so code that
            ' indexes past Sections(0) fails here.
            ReportDefinition.Sections.Add(New Section())
        End Sub

        Public Sub New()
            Close()
        End Sub

        Public ReadOnly Property ReportClientDocument As RAS.ClientDoc.ISCDReportClientDocument
            Get
                If m_Client Is Nothing Then m_Client = New RAS.ClientDoc.ReportClientDocument(Me)
                Return m_Client
            End Get
        End Property

        Private Function BaseName() As String
            Dim name As String = m_FileName.Substring(m_FileName.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
            Dim dot As Integer = name.LastIndexOf("."c)
            If dot > 0 Then name = name.Substring(0, dot)
            Return If(name = "", "report", name)
        End Function

        ' The text that the PDF, the print file and the viewer show.
        Friend Function DescribeLines() As List(Of String)
            Dim lines As New List(Of String)
            lines.Add("Report: " & m_FileName.Substring(m_FileName.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1))
            For Each connection As RAS.DataDefModel.ConnectionInfo In Connections
                Dim logon As RAS.DataDefModel.PropertyBag = TryCast(connection.Attributes.Item("QE_LogonProperties"), RAS.DataDefModel.PropertyBag)
                If logon IsNot Nothing AndAlso logon.Item("Data Source") IsNot Nothing Then
                    lines.Add("Database: " & CStr(logon.Item("Data Source")) & " / " & CStr(logon.Item("Initial Catalog")) &
                              If(connection.UserName <> "", " (user " & connection.UserName & ")", ""))
                End If
            Next
            AddTables(lines, "Table ", Database)
            For i As Integer = 0 To DataDefinition.FormulaFields.Count - 1
                lines.Add("Formula " & DataDefinition.FormulaFields.Item(i).Name & " = " & DataDefinition.FormulaFields.Item(i).Text)
            Next
            lines.Add("Selection formula: " & DataDefinition.RecordSelectionFormula)
            For Each parameter As RAS.DataDefModel.Field In Parameters
                lines.Add("Parameter " & parameter.Name & " = " & parameter.Value)
            Next
            For Each section As Section In ReportDefinition.Sections
                For Each item As ReportObject In section.ReportObjects
                    Dim subreport As SubreportObject = TryCast(item, SubreportObject)
                    If subreport Is Nothing Then Continue For
                    lines.Add("Subreport " & subreport.SubreportName)
                    AddTables(lines, "  Table ", subreport.OpenSubreport(subreport.SubreportName).Database)
                Next
            Next
            Return lines
        End Function

        Private Shared Sub AddTables(ByVal lines As List(Of String), ByVal prefix As String, ByVal db As Database)
            For Each t As Table In db.Tables
                Dim server As String = t.LogOnInfo.ConnectionInfo.ServerName
                lines.Add(prefix & t.Name & If(server <> "", " on " & server, ""))
            Next
        End Sub

        Private Function ReportLines() As String() Implements CrystalDecisions.ReportSource.IReportSource.ReportLines
            Return DescribeLines().ToArray()
        End Function

        Public Sub Export()
            If m_FileName = "" Then Throw New InvalidOperationException("No report is loaded.")
            ' The engine also exports to Word, Excel, RTF and other formats; here every format but
            ' PDF throws.
            If ExportOptions.ExportFormatType <> ExportFormatType.PortableDocFormat Then
                Throw New NotSupportedException("Only export to PDF is available.")
            End If
            Select Case ExportOptions.ExportDestinationType
                Case ExportDestinationType.DiskFile
                    Dim disk As DiskFileDestinationOptions = TryCast(ExportOptions.DestinationOptions, DiskFileDestinationOptions)
                    If disk Is Nothing OrElse disk.DiskFileName = "" Then Throw New InvalidOperationException("No export file name is set.")
                    ReportOutput.WritePdf(disk.DiskFileName, DescribeLines())
                Case ExportDestinationType.MicrosoftMail
                    Dim mail As MicrosoftMailDestinationOptions = TryCast(ExportOptions.DestinationOptions, MicrosoftMailDestinationOptions)
                    If mail Is Nothing Then Throw New InvalidOperationException("No mail options are set.")
                    Dim folder As String = Path.Combine(Path.GetTempPath(), "agent-export-" & Guid.NewGuid().ToString("N"))
                    Dim pdf As String = Path.Combine(folder, BaseName() & ".pdf")
                    Try
                        ReportOutput.WritePdf(pdf, DescribeLines())
                        ' The sender is the Windows user name, or that name with @localhost added,
                        ' and not a MAPI profile: passing Nothing makes SenderAddress fall back to
                        ' Environment.UserName.
                        AxMSMAPI.MapiMail.Deliver(AxMSMAPI.MapiMail.SenderAddress(Nothing), mail.MailToList, mail.MailCCList,
                                                  mail.MailSubject, mail.MailMessage, pdf)
                    Finally
                        If Directory.Exists(folder) Then Directory.Delete(folder, True)
                    End Try
                Case Else
                    Throw New NotSupportedException("Export destination " & ExportOptions.ExportDestinationType.ToString() & " is not available.")
            End Select
        End Sub

        ' A printer is a device: the pages go as a PDF file into the print folder.
        Public Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
            If m_FileName = "" Then Throw New InvalidOperationException("No report is loaded.")
            Dim lines As New List(Of String)
            lines.Add("Printer: " & PrintOptions.PrinterName)
            ' Copies, collation and page range are only written as text. One PDF file is made
            ' whatever nCopies, collated, startPageN and endPageN are, where the engine would
            ' print that many copies of the chosen pages.
            lines.Add("Copies: " & nCopies & If(collated, " collated", "") &
                      If(startPageN = 0 AndAlso endPageN = 0, ", all pages", ", pages " & startPageN & "-" & endPageN))
            lines.AddRange(DescribeLines())
            Dim folder As String = ReportOutput.PrintFolder()
            Dim stamp As String = DateTime.Now.ToString("yyyyMMdd-HHmmss-fff")
            Dim target As String = Path.Combine(folder, BaseName() & "-" & stamp & ".pdf")
            Dim n As Integer = 1
            While File.Exists(target)
                n += 1
                target = Path.Combine(folder, BaseName() & "-" & stamp & "-" & n & ".pdf")
            End While
            ReportOutput.WritePdf(target, lines)
        End Sub
    End Class

    Public Class PrintOptions
        Public Property PrinterName As String = ""
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class Tables
        Inherits System.Collections.ObjectModel.Collection(Of Table)
    End Class

    Public Class Table
        Private m_LogOnInfo As New TableLogOnInfo
        Friend ReadOnly Fields As List(Of String)

        Friend Sub New(ByVal name As String, ByVal fields As List(Of String))
            Me.Name = name
            Me.Fields = fields
        End Sub

        Public ReadOnly Property Name As String

        Public ReadOnly Property LogOnInfo As TableLogOnInfo
            Get
                Return m_LogOnInfo
            End Get
        End Property

        Public Sub ApplyLogOnInfo(ByVal logonInfo As TableLogOnInfo)
            m_LogOnInfo = logonInfo
        End Sub
    End Class

    Public Class DataDefinition
        Public ReadOnly Property FormulaFields As New FormulaFieldDefinitions
        Public Property RecordSelectionFormula As String = ""
    End Class

    Public Class FormulaFieldDefinitions
        Private ReadOnly m_Fields As New List(Of FormulaFieldDefinition)

        Public ReadOnly Property Count As Integer
            Get
                Return m_Fields.Count
            End Get
        End Property

        ' By position or by name. A name the report does not have yet is added, so the field
        ' keeps the text the code gives it.
        Default Public ReadOnly Property Item(ByVal index As Object) As FormulaFieldDefinition
            Get
                If TypeOf index Is String Then
                    For Each field As FormulaFieldDefinition In m_Fields
                        If String.Equals(field.Name, CStr(index), StringComparison.OrdinalIgnoreCase) Then Return field
                    Next
                    Dim added As New FormulaFieldDefinition(CStr(index))
                    m_Fields.Add(added)
                    Return added
                End If
                Return m_Fields(CInt(index))
            End Get
        End Property

        Friend Sub Clear()
            m_Fields.Clear()
        End Sub
    End Class

    Public Class FieldDefinition
        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
    End Class

    Public Class FormulaFieldDefinition
        Inherits FieldDefinition

        Friend Sub New(ByVal name As String)
            MyBase.New(name)
        End Sub

        Public Property Text As String = ""
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New Sections
    End Class

    Public Class Sections
        Inherits System.Collections.ObjectModel.Collection(Of Section)
    End Class

    Public Class Section
        Public ReadOnly Property ReportObjects As New ReportObjects
    End Class

    Public Class ReportObjects
        Inherits System.Collections.ObjectModel.Collection(Of ReportObject)
    End Class

    Public MustInherit Class ReportObject
        Public MustOverride ReadOnly Property Kind As ReportObjectKind
    End Class

    Public Class SubreportObject
        Inherits ReportObject

        Private ReadOnly m_Report As ReportDocument

        Friend Sub New(ByVal name As String, ByVal report As ReportDocument)
            SubreportName = name
            m_Report = report
        End Sub

        Public ReadOnly Property SubreportName As String

        Public Overrides ReadOnly Property Kind As ReportObjectKind
            Get
                Return ReportObjectKind.SubreportObject
            End Get
        End Property

        Public Function OpenSubreport(ByVal subreportName As String) As ReportDocument
            If Not String.Equals(subreportName, Me.SubreportName, StringComparison.OrdinalIgnoreCase) Then
                Throw New ArgumentException("No subreport named " & subreportName)
            End If
            Return m_Report
        End Function
    End Class
End Namespace
