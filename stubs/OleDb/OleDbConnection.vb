' Stand-in for System.Data.OleDb.OleDbConnection (the Jet and SQL Server OLE DB providers), which
' Mono does not have: the database named by the connection string is an SQLite file opened through
' OleDbSupport.Database (see stubs/OleDbSupport).
Imports System.Data.Common

Namespace Global.System.Data.OleDb
    Public Delegate Sub OleDbInfoMessageEventHandler(ByVal sender As Object, ByVal e As OleDbInfoMessageEventArgs)

    Public NotInheritable Class OleDbConnection
        Inherits DbConnection

        Private m_ConnectionString As String = ""
        Private m_Database As Global.OleDbSupport.Database

        ' Informational messages of the server; this engine sends none.
        Public Event InfoMessage As OleDbInfoMessageEventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return m_ConnectionString
            End Get
            Set(ByVal value As String)
                If m_Database IsNot Nothing Then Throw New InvalidOperationException("Not allowed to change the 'ConnectionString' property. The connection's current state is open.")
                m_ConnectionString = If(value, "")
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return If(m_Database Is Nothing OrElse m_Database.IsJet, "", m_Database.CatalogName)
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Dim d = Global.OleDbSupport.Database.ParseConnectionString(m_ConnectionString)
                Return If(d.ContainsKey("Data Source"), d("Data Source"), "")
            End Get
        End Property

        Public ReadOnly Property Provider As String
            Get
                Dim d = Global.OleDbSupport.Database.ParseConnectionString(m_ConnectionString)
                Return If(d.ContainsKey("Provider"), d("Provider"), "")
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' A fixed string is returned even while the connection is closed, where the real
                ' property throws InvalidOperationException.
                Return If(m_Database Is Nothing OrElse m_Database.IsJet, "04.00.0000", "08.00.0000")
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(m_Database Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Overrides Sub Open()
            If m_Database IsNot Nothing Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            If m_ConnectionString = "" Then Throw New InvalidOperationException("The ConnectionString property has not been initialized.")
            Try
                m_Database = New Global.OleDbSupport.Database(m_ConnectionString)
            Catch ex As Global.OleDbSupport.DbFailure
                Throw New OleDbException(ex.Message, ex.Code)
            End Try
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        Public Overrides Sub Close()
            If m_Database Is Nothing Then Return
            m_Database.Close()
            m_Database = Nothing
            OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
        End Sub

        ' The open database, for the commands of this connection.
        Friend Function Engine(ByVal caller As String) As Global.OleDbSupport.Database
            If m_Database Is Nothing Then Throw New InvalidOperationException(caller & " requires an open and available Connection. The connection's current state is closed.")
            Return m_Database
        End Function

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            ' Always throws, where the real connection switches to the named database.
            Throw New NotSupportedException("ChangeDatabase")
        End Sub

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            ' Always throws, so BeginTransaction is unavailable, unlike the real connection, which
            ' starts a local transaction.
            Throw New NotSupportedException("Transactions")
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        ' Schema rowsets: OleDbSchemaGuid.Tables (restrictions: catalog, schema, table, type) and
        ' OleDbSchemaGuid.Catalogs (restriction: catalog).
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            Dim db = Engine("GetOleDbSchemaTable")
            If schema = OleDbSchemaGuid.Tables Then Return db.Tables(restrictions)
            If schema = OleDbSchemaGuid.Catalogs Then Return db.Catalogs(restrictions)
            ' Any other rowset throws here, while the real provider serves many more schema
            ' rowsets.
            Throw New ArgumentException("The schema rowset is not supported by the provider.")
        End Function

        ' GetSchema("Tables"): the same rowset as OleDbSchemaGuid.Tables (column 2 is TABLE_NAME).
        Public Overrides Function GetSchema(ByVal collectionName As String) As DataTable
            If String.Equals(collectionName, "Tables", StringComparison.OrdinalIgnoreCase) Then Return Engine("GetSchema").Tables(Nothing)
            ' Any other collection goes to DbConnection.GetSchema, which throws
            ' NotSupportedException, unlike the real connection, which supplies many collections.
            Return MyBase.GetSchema(collectionName)
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public NotInheritable Class OleDbInfoMessageEventArgs
        Inherits EventArgs
        Public ReadOnly Property Message As String = ""
        Public ReadOnly Property Source As String = ""
        Public ReadOnly Property ErrorCode As Integer
    End Class

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("5e0a4c01-2b6f-4d1e-9c3a-7f1b0d2e8a01")
        Public Shared ReadOnly Catalogs As New Guid("5e0a4c01-2b6f-4d1e-9c3a-7f1b0d2e8a02")
    End Class

    ' An error of the database engine; ErrorCode is the provider's error number.
    <Serializable>
    Public NotInheritable Class OleDbException
        Inherits DbException
        Friend Sub New(ByVal message As String, ByVal errorCode As Integer)
            MyBase.New(message, errorCode)
        End Sub
    End Class

    ''' <summary>
    ''' Only a subset of the real enum's members is declared, so names such as BigInt, Binary or
    ''' Guid do not exist here.
    ''' </summary>
    Public Enum OleDbType
        SmallInt = 2
        [Integer] = 3
        [Double] = 5
        Currency = 6
        [Date] = 7
        [Boolean] = 11
        VarChar = 200
        WChar = 130
        VarWChar = 202
        LongVarWChar = 203
    End Enum
End Namespace
