' Stand-in for the report engine's in-process report application server model
' (CrystalDecisions.ReportAppServer.ClientDoc, .Controllers, .DataDefModel): the report's
' connections with their logon property bags, its tables with their fields, and its parameters,
' as seen through ReportDocument.ReportClientDocument.
Imports Engine = CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.ReportAppServer.ClientDoc
    Public Interface ISCDReportClientDocument
        ReadOnly Property DatabaseController As Controllers.DatabaseController
        ReadOnly Property DataDefController As Controllers.DataDefController
    End Interface

    Public Class ReportClientDocument
        Implements ISCDReportClientDocument

        Private ReadOnly m_Database As Controllers.DatabaseController
        Private ReadOnly m_DataDef As Controllers.DataDefController

        Friend Sub New(ByVal report As Engine.ReportDocument)
            m_Database = New Controllers.DatabaseController(report)
            m_DataDef = New Controllers.DataDefController(report)
        End Sub

        Public ReadOnly Property DatabaseController As Controllers.DatabaseController Implements ISCDReportClientDocument.DatabaseController
            Get
                Return m_Database
            End Get
        End Property

        Public ReadOnly Property DataDefController As Controllers.DataDefController Implements ISCDReportClientDocument.DataDefController
            Get
                Return m_DataDef
            End Get
        End Property
    End Class
End Namespace

Namespace CrystalDecisions.ReportAppServer.Controllers
    Public Interface ISCRDatabaseController
        ReadOnly Property Database As DataDefModel.Database
        Function GetConnectionInfos(ByVal options As Object) As DataDefModel.ConnectionInfos
        Sub ReplaceConnection(ByVal oldConnection As DataDefModel.ConnectionInfo, ByVal newConnection As DataDefModel.ConnectionInfo,
                              ByVal parameterFields As DataDefModel.Fields, ByVal options As Integer)
    End Interface

    Public Class DatabaseController
        Implements ISCRDatabaseController

        Private ReadOnly m_Report As Engine.ReportDocument

        Friend Sub New(ByVal report As Engine.ReportDocument)
            m_Report = report
        End Sub

        ' The report's tables, each known by its name as alias, with the fields the report file lists.
        Public ReadOnly Property Database As DataDefModel.Database Implements ISCRDatabaseController.Database
            Get
                Dim result As New DataDefModel.Database
                For Each t As Engine.Table In m_Report.Database.Tables
                    Dim table As New DataDefModel.Table(t.Name)
                    For Each fieldName As String In t.Fields
                        table.DataFields.Add(New DataDefModel.Field(fieldName, ""))
                    Next
                    result.Tables.Add(table)
                Next
                Return result
            End Get
        End Property

        ' Copies: a change takes effect through ReplaceConnection.
        Public Function GetConnectionInfos(ByVal options As Object) As DataDefModel.ConnectionInfos Implements ISCRDatabaseController.GetConnectionInfos
            Dim result As New DataDefModel.ConnectionInfos
            For Each connection As DataDefModel.ConnectionInfo In m_Report.Connections
                Dim copy As New DataDefModel.ConnectionInfo
                connection.CopyTo(copy, True)
                result.Add(copy)
            Next
            Return result
        End Function

        ''' <summary>
        ''' Connections are matched by content (attributes, user name and password) rather than by
        ''' identity, and only the first match is replaced. The parameterFields and options
        ''' arguments are ignored here, whereas the report application server uses the options to
        ''' control how the replacement is applied.
        ''' </summary>
        Public Sub ReplaceConnection(ByVal oldConnection As DataDefModel.ConnectionInfo, ByVal newConnection As DataDefModel.ConnectionInfo,
                                     ByVal parameterFields As DataDefModel.Fields, ByVal options As Integer) Implements ISCRDatabaseController.ReplaceConnection
            For i As Integer = 0 To m_Report.Connections.Count - 1
                If m_Report.Connections(i).Describe() = oldConnection.Describe() Then
                    Dim copy As New DataDefModel.ConnectionInfo
                    newConnection.CopyTo(copy, True)
                    m_Report.Connections(i) = copy
                    Exit Sub
                End If
            Next
            Throw New InvalidOperationException("The connection to replace is not in the report.")
        End Sub
    End Class

    Public Class DataDefController
        Private ReadOnly m_Report As Engine.ReportDocument

        Friend Sub New(ByVal report As Engine.ReportDocument)
            m_Report = report
        End Sub

        Public ReadOnly Property DataDefinition As DataDefModel.DataDefinition
            Get
                Return New DataDefModel.DataDefinition(m_Report.Parameters)
            End Get
        End Property
    End Class
End Namespace

Namespace CrystalDecisions.ReportAppServer.DataDefModel
    Public Enum CrFieldDisplayNameTypeEnum
        crFieldDisplayNameName = 1
    End Enum

    Public Enum CeLocale
        ceLocaleEnglishUS = 1033
    End Enum

    Public Interface ISCRPropertyBag
        Property ObjectValue(ByVal key As Object) As Object
    End Interface

    Public Class PropertyBag
        Implements ISCRPropertyBag

        Private ReadOnly m_Items As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public Property Item(ByVal key As Object) As Object
            Get
                Dim value As Object = Nothing
                m_Items.TryGetValue(CStr(key), value)
                Return value
            End Get
            Set(ByVal value As Object)
                m_Items(CStr(key)) = value
            End Set
        End Property

        Public Property ObjectValue(ByVal key As Object) As Object Implements ISCRPropertyBag.ObjectValue
            Get
                Return Item(key)
            End Get
            Set(ByVal value As Object)
                Item(key) = value
            End Set
        End Property

        Public Sub Add(ByVal key As Object, ByVal value As Object)
            m_Items(CStr(key)) = value
        End Sub

        Public Sub Remove(ByVal key As Object)
            m_Items.Remove(CStr(key))
        End Sub

        Friend Function Copy() As PropertyBag
            Dim result As New PropertyBag
            For Each pair As KeyValuePair(Of String, Object) In m_Items
                Dim nested As PropertyBag = TryCast(pair.Value, PropertyBag)
                result.m_Items(pair.Key) = If(nested Is Nothing, pair.Value, nested.Copy())
            Next
            Return result
        End Function

        Friend Function Describe() As String
            Dim keys As New List(Of String)(m_Items.Keys)
            keys.Sort(StringComparer.OrdinalIgnoreCase)
            Dim text As New System.Text.StringBuilder("{")
            For Each key As String In keys
                Dim nested As PropertyBag = TryCast(m_Items(key), PropertyBag)
                text.Append(key).Append("=").Append(If(nested Is Nothing, CStr(m_Items(key)), nested.Describe())).Append(";")
            Next
            Return text.Append("}").ToString()
        End Function
    End Class

    Public Class ConnectionInfo
        Public Property Attributes As New PropertyBag
        Public Property UserName As String = ""
        Public Property Password As String = ""

        Public Sub CopyTo(ByVal target As ConnectionInfo, ByVal deepCopy As Boolean)
            target.Attributes = If(deepCopy, Attributes.Copy(), Attributes)
            target.UserName = UserName
            target.Password = Password
        End Sub

        Friend Function Describe() As String
            Return Attributes.Describe() & UserName & ";" & Password
        End Function
    End Class

    Public Class ConnectionInfos
        Inherits System.Collections.ObjectModel.Collection(Of ConnectionInfo)
    End Class

    Public Class Field
        Friend Sub New(ByVal name As String, ByVal value As String)
            Me.Name = name
            Me.Value = value
        End Sub

        Public ReadOnly Property Name As String
        Friend ReadOnly Value As String
    End Class

    Public Interface ISCRFields
        Function Find(ByVal name As String, ByVal displayType As CrFieldDisplayNameTypeEnum, ByVal locale As CeLocale) As Integer
    End Interface

    Public Class Fields
        Inherits System.Collections.ObjectModel.Collection(Of Field)
        Implements ISCRFields

        ' The position of the field with that name, or -1.
        Public Function Find(ByVal name As String, ByVal displayType As CrFieldDisplayNameTypeEnum, ByVal locale As CeLocale) As Integer Implements ISCRFields.Find
            ' The displayType and locale arguments are ignored, and the match is always on Name,
            ' case-insensitively; in the report application server the display type selects which
            ' form of the field name is compared.
            For i As Integer = 0 To Count - 1
                If String.Equals(Item(i).Name, name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function
    End Class

    Public Interface ISCRTable
        ReadOnly Property DataFields As Fields
    End Interface

    Public Class Table
        Implements ISCRTable

        Friend Sub New(ByVal name As String)
            Me.Name = name
            ' Alias always equals the table name in this stub, whereas a report table's alias can
            ' differ from its name in the library.
            [Alias] = name
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property [Alias] As String
        Public ReadOnly Property DataFields As New Fields Implements ISCRTable.DataFields
    End Class

    Public Interface ISCRTables
        Function FindByAlias(ByVal [alias] As String) As Integer
    End Interface

    Public Class Tables
        Inherits System.Collections.ObjectModel.Collection(Of Table)
        Implements ISCRTables

        ' The position of the table with that alias, or -1.
        Public Function FindByAlias(ByVal [alias] As String) As Integer Implements ISCRTables.FindByAlias
            For i As Integer = 0 To Count - 1
                If String.Equals(Item(i).Alias, [alias], StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Interface ISCRDataDefinition
        ReadOnly Property ParameterFields As Fields
    End Interface

    Public Class DataDefinition
        Implements ISCRDataDefinition

        Private ReadOnly m_Parameters As Fields

        Friend Sub New(ByVal parameters As Fields)
            m_Parameters = parameters
        End Sub

        Public ReadOnly Property ParameterFields As Fields Implements ISCRDataDefinition.ParameterFields
            Get
                Return m_Parameters
            End Get
        End Property
    End Class
End Namespace
