' Stand-in for System.Data.OleDb.OleDbDataReader: reads the rows of an OleDbCommand from the SQLite
' reader OleDbSupport.Database gives.
Imports System.Data.Common

Namespace Global.System.Data.OleDb
    Public NotInheritable Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly m_Reader As DbDataReader
        Private ReadOnly m_CloseConnection As OleDbConnection
        Private ReadOnly m_Database As Global.OleDbSupport.Database
        Private ReadOnly m_Names() As String

        Friend Sub New(ByVal reader As DbDataReader, ByVal database As Global.OleDbSupport.Database, ByVal closeConnection As OleDbConnection)
            m_Reader = reader
            m_Database = database
            m_CloseConnection = closeConnection
            ' A column name that two joined tables share comes out as Table.Column, as Jet names it.
            ReDim m_Names(reader.FieldCount - 1)
            For i As Integer = 0 To m_Names.Length - 1
                m_Names(i) = reader.GetName(i)
            Next
            Dim names() As String = CType(m_Names.Clone(), String())
            For i As Integer = 0 To m_Names.Length - 1
                If Array.FindAll(names, Function(n) String.Equals(n, names(i), StringComparison.OrdinalIgnoreCase)).Length > 1 Then
                    m_Names(i) = reader.GetSchemaTable().Rows(i)("BaseTableName").ToString() & "." & names(i)
                End If
            Next
        End Sub

        Public Overrides Sub Close()
            If m_Reader.IsClosed Then Return
            m_Reader.Close()
            m_Database.Checkpoint()
            If m_CloseConnection IsNot Nothing Then m_CloseConnection.Close()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Function GetSchemaTable() As DataTable
            Return m_Reader.GetSchemaTable()
        End Function

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return m_Reader.Depth
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return m_Reader.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return m_Reader.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return m_Reader.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return m_Reader.RecordsAffected
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Function Read() As Boolean
            Return m_Reader.Read()
        End Function

        Public Overrides Function NextResult() As Boolean
            Return m_Reader.NextResult()
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            For i As Integer = 0 To m_Reader.FieldCount - 1
                If String.Equals(m_Names(i), name, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Throw New IndexOutOfRangeException(name)
        End Function

        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return m_Names(ordinal)
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return m_Reader.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return m_Reader.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Return m_Reader.GetValue(ordinal)
        End Function

        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Dim n As Integer = Math.Min(values.Length, FieldCount)
            For i As Integer = 0 To n - 1
                values(i) = GetValue(i)
            Next
            Return n
        End Function

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return m_Reader.IsDBNull(ordinal)
        End Function

        ''' <summary>
        ''' These typed getters convert whatever the column holds through Convert, so a Double
        ''' column read with GetInt32 gives a rounded integer here, while the real reader throws
        ''' InvalidCastException unless the value already has the requested type.
        ''' </summary>
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function

        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return m_Reader.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return m_Reader.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As DateTime
            Return Convert.ToDateTime(GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return m_Reader.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal))
        End Function

        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            ' A DBNull value gives an empty string through Convert.ToString here, where the real
            ' GetString throws InvalidCastException.
            Return Convert.ToString(GetValue(ordinal))
        End Function
    End Class
End Namespace
