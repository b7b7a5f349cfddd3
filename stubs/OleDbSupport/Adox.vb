' Stand-in for the ADOX catalog (ADOX.Catalog) and the ADODB command (ADODB.Command) as the program
' uses them to create and convert its Jet database: both work on OleDbSupport.Database. Errors are
' raised as those objects raise them, with the provider's error number (Err.Number).
Imports System.Runtime.InteropServices

Namespace ADOX
    Public Class Catalog
        Private m_Database As OleDbSupport.Database

        ' Creates a new, empty Jet database file.
        Public Function Create(ByVal ConnectString As String) As Object
            Try
                OleDbSupport.Database.CreateJetFile(ConnectString)
            Catch ex As OleDbSupport.DbFailure
                Throw New COMException(ex.Message, ex.Code)
            End Try
            Return Nothing
        End Function

        ' A connection string, or an open connection; reads back the open connection.
        Public Property ActiveConnection As Object
            Get
                Return m_Database
            End Get
            Set(ByVal value As Object)
                m_Database = ADODB.Command.OpenConnection(value)
            End Set
        End Property

        Public Sub let_ActiveConnection(ByVal value As Object)
            ActiveConnection = value
        End Sub
    End Class

    Public Class CatalogClass
        Inherits Catalog
    End Class
End Namespace

Namespace ADODB
    Public Class Command
        Private m_Database As OleDbSupport.Database

        Public Property CommandText As String

        Friend Shared Function OpenConnection(ByVal value As Object) As OleDbSupport.Database
            If value Is Nothing OrElse TypeOf value Is OleDbSupport.Database Then Return CType(value, OleDbSupport.Database)
            Try
                Return New OleDbSupport.Database(CStr(value))
            Catch ex As OleDbSupport.DbFailure
                Throw New COMException(ex.Message, ex.Code)
            End Try
        End Function

        Public Property ActiveConnection As Object
            Get
                Return m_Database
            End Get
            Set(ByVal value As Object)
                m_Database = OpenConnection(value)
            End Set
        End Property

        Public Sub let_ActiveConnection(ByVal value As Object)
            ActiveConnection = value
        End Sub

        Public Function Execute() As Object
            If m_Database Is Nothing Then Throw New COMException("The connection cannot be used to perform this operation. It is either closed or invalid in this context.", &H800A0E7D)
            Try
                m_Database.Execute(CommandText, Nothing)
            Catch ex As OleDbSupport.DbFailure
                Throw New COMException(ex.Message, ex.Code)
            End Try
            Return Nothing
        End Function
    End Class

    Public Class CommandClass
        Inherits Command
    End Class

    ' Named in a declaration only.
    Public Class Field
    End Class
End Namespace
