' Stand-in for System.Data.OleDb.OleDbCommand: runs its SQL (Jet or SQL Server dialect, positional
' ? parameters) through OleDbSupport.Database on its connection's SQLite file.
Imports System.Data.Common

Namespace Global.System.Data.OleDb
    Public NotInheritable Class OleDbCommand
        Inherits DbCommand

        Private m_Connection As OleDbConnection
        Private ReadOnly m_Parameters As New OleDbParameterCollection()
        Private m_Transaction As DbTransaction

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String)
            CommandText = cmdText
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            m_Connection = connection
        End Sub

        Public Overrides Property CommandText As String = ""
        ''' <summary>
        ''' The timeout is kept but never passed to the database, so a command here never times out,
        ''' unlike the real OleDbCommand.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean = True
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both

        Public Shadows Property Connection As OleDbConnection
            Get
                Return m_Connection
            End Get
            Set(ByVal value As OleDbConnection)
                m_Connection = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return m_Connection
            End Get
            Set(ByVal value As DbConnection)
                m_Connection = CType(value, OleDbConnection)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return m_Parameters
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return m_Parameters
            End Get
        End Property

        ''' <summary>
        ''' The transaction is only stored and is never checked or used when the command runs, while
        ''' the real class checks it against the connection's pending transaction.
        ''' </summary>
        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return m_Transaction
            End Get
            Set(ByVal value As DbTransaction)
                m_Transaction = value
            End Set
        End Property

        ''' <summary>
        ''' Does nothing, unlike the real Cancel, which tries to stop a command that is running.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        Public Shadows Function CreateParameter() As OleDbParameter
            Return New OleDbParameter()
        End Function

        Private Function Engine(ByVal caller As String) As Global.OleDbSupport.Database
            If m_Connection Is Nothing Then Throw New InvalidOperationException(caller & ": Connection property has not been initialized.")
            Return m_Connection.Engine(caller)
        End Function

        ' The values of the ? placeholders, in order.
        Private Function Values() As List(Of Object)
            Dim list As New List(Of Object)
            ' Output and return-value parameters are skipped and never receive a value after
            ' execution, unlike the real provider, which fills them in.
            For Each p As OleDbParameter In m_Parameters
                If p.Direction = ParameterDirection.Input OrElse p.Direction = ParameterDirection.InputOutput Then list.Add(p.ProviderValue())
            Next
            Return list
        End Function

        Private Function Sql() As String
            If CommandType = CommandType.TableDirect Then Return "SELECT * FROM [" & CommandText & "]"
            Return CommandText
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Dim db = Engine("ExecuteNonQuery")
            Try
                Return db.Execute(Sql(), Values())
            Catch ex As Global.OleDbSupport.DbFailure
                Throw New OleDbException(ex.Message, ex.Code)
            End Try
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using r As OleDbDataReader = ExecuteReader()
                If r.Read() AndAlso r.FieldCount > 0 Then Return r.GetValue(0)
            End Using
            Return Nothing
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Dim db = Engine("ExecuteReader")
            Try
                Return New OleDbDataReader(db.Query(Sql(), Values(), behavior), db, If((behavior And CommandBehavior.CloseConnection) <> 0, m_Connection, Nothing))
            Catch ex As Global.OleDbSupport.DbFailure
                Throw New OleDbException(ex.Message, ex.Code)
            End Try
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function
    End Class
End Namespace
