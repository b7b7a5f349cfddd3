' Stand-in for System.Data.OleDb.OleDbParameter and OleDbParameterCollection: the values of a
' command's positional ? placeholders, bound in the order they were added.
Imports System.Data.Common

Namespace Global.System.Data.OleDb
    Public NotInheritable Class OleDbParameter
        Inherits DbParameter

        Private m_OleDbType As OleDbType = OleDbType.VarWChar
        Private m_TypeSet As Boolean

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As OleDbType)
            ParameterName = name
            OleDbType = dataType
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer)
            Me.New(name, dataType)
            Me.Size = size
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As OleDbType, ByVal size As Integer, ByVal srcColumn As String)
            Me.New(name, dataType, size)
            SourceColumn = srcColumn
        End Sub

        Public Sub New(ByVal parameterName As String, ByVal dbType As OleDbType, ByVal size As Integer, ByVal direction As ParameterDirection, ByVal isNullable As Boolean, ByVal precision As Byte, ByVal scale As Byte, ByVal srcColumn As String, ByVal srcVersion As DataRowVersion, ByVal value As Object)
            Me.New(parameterName, dbType, size, srcColumn)
            Me.Direction = direction
            Me.IsNullable = isNullable
            Me.Precision = precision
            Me.Scale = scale
            SourceVersion = srcVersion
            Me.Value = value
        End Sub

        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        ''' <summary>
        ''' Setting Value here leaves OleDbType as it was (VarWChar unless set), and DbType reads
        ''' from that. The real OleDbParameter infers its type from the value when none was set. So
        ''' a parameter made by AddWithValue(name, 5) reports DbType.Int32 there but DbType.String
        ''' in this stub.
        ''' </summary>
        Public Overrides Property Value As Object

        Public Property OleDbType As OleDbType
            Get
                Return m_OleDbType
            End Get
            Set(ByVal value As OleDbType)
                m_OleDbType = value
                m_TypeSet = True
            End Set
        End Property

        Public Overrides Property DbType As DbType
            Get
                Select Case m_OleDbType
                    Case OleDbType.SmallInt : Return DbType.Int16
                    Case OleDbType.Integer : Return DbType.Int32
                    Case OleDbType.Double : Return DbType.Double
                    Case OleDbType.Currency : Return DbType.Currency
                    Case OleDbType.Date : Return DbType.DateTime
                    Case OleDbType.Boolean : Return DbType.Boolean
                    Case OleDbType.VarChar : Return DbType.AnsiString
                    Case Else : Return DbType.String
                End Select
            End Get
            Set(ByVal value As DbType)
                ' System.Data.OleDb maps DbType.Decimal to OleDbType.Decimal, AnsiString to
                ' VarChar and DateTime to DBTimeStamp. This stub instead folds Decimal into
                ' Currency, both date kinds into Date, and every other DbType, AnsiString
                ' included, into VarWChar.
                Select Case value
                    Case DbType.Int16 : OleDbType = OleDbType.SmallInt
                    Case DbType.Int32 : OleDbType = OleDbType.Integer
                    Case DbType.Double : OleDbType = OleDbType.Double
                    Case DbType.Currency, DbType.Decimal : OleDbType = OleDbType.Currency
                    Case DbType.Date, DbType.DateTime : OleDbType = OleDbType.Date
                    Case DbType.Boolean : OleDbType = OleDbType.Boolean
                    Case Else : OleDbType = OleDbType.VarWChar
                End Select
            End Set
        End Property

        Public Overrides Sub ResetDbType()
            m_OleDbType = OleDbType.VarWChar
            m_TypeSet = False
        End Sub

        ' The value as the provider passes it: converted to the parameter's type where one is set.
        Friend Function ProviderValue() As Object
            Dim v As Object = Value
            If v Is Nothing OrElse TypeOf v Is DBNull OrElse Not m_TypeSet Then Return v
            Select Case m_OleDbType
                Case OleDbType.Boolean : Return CBool(v)
                Case OleDbType.Date
                    If TypeOf v Is String Then Return Global.OleDbSupport.JetSql.ParseDate(CStr(v))
            End Select
            Return v
        End Function
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly m_List As New List(Of OleDbParameter)

        Public Overloads Function Add(ByVal value As OleDbParameter) As OleDbParameter
            m_List.Add(value)
            Return value
        End Function

        Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, oleDbType))
        End Function

        Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType, ByVal size As Integer) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, oleDbType, size))
        End Function

        Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType, ByVal size As Integer, ByVal sourceColumn As String) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, oleDbType, size, sourceColumn))
        End Function

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, value))
        End Function

        Public Overloads Sub AddRange(ByVal values As OleDbParameter())
            m_List.AddRange(values)
        End Sub

        Default Public Shadows Property Item(ByVal index As Integer) As OleDbParameter
            Get
                Return m_List(index)
            End Get
            Set(ByVal value As OleDbParameter)
                m_List(index) = value
            End Set
        End Property

        Default Public Shadows Property Item(ByVal parameterName As String) As OleDbParameter
            Get
                Return m_List(RequiredIndex(parameterName))
            End Get
            Set(ByVal value As OleDbParameter)
                m_List(RequiredIndex(parameterName)) = value
            End Set
        End Property

        Private Function RequiredIndex(ByVal parameterName As String) As Integer
            Dim i As Integer = IndexOf(parameterName)
            If i < 0 Then Throw New IndexOutOfRangeException("An OleDbParameter with ParameterName '" & parameterName & "' is not contained by this OleDbParameterCollection.")
            Return i
        End Function

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return m_List.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return m_List
            End Get
        End Property

        ''' <summary>
        ''' The real collection rejects Nothing with ArgumentNullException, and rejects a parameter
        ''' already held by another collection with ArgumentException. This stub adds either as
        ''' given, here and in the typed Add, AddRange and Insert.
        ''' </summary>
        Public Overloads Overrides Function Add(ByVal value As Object) As Integer
            m_List.Add(CType(value, OleDbParameter))
            Return m_List.Count - 1
        End Function

        Public Overloads Overrides Sub AddRange(ByVal values As Array)
            For Each v As Object In values
                Add(v)
            Next
        End Sub

        Public Overrides Sub Clear()
            m_List.Clear()
        End Sub

        Public Overloads Overrides Function Contains(ByVal value As Object) As Boolean
            Return m_List.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            CType(m_List, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return m_List.GetEnumerator()
        End Function

        Public Overloads Overrides Function IndexOf(ByVal value As Object) As Integer
            Return m_List.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overloads Overrides Function IndexOf(ByVal parameterName As String) As Integer
            Return m_List.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            m_List.Insert(index, CType(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(ByVal value As Object)
            m_List.Remove(CType(value, OleDbParameter))
        End Sub

        Public Overloads Overrides Sub RemoveAt(ByVal index As Integer)
            m_List.RemoveAt(index)
        End Sub

        Public Overloads Overrides Sub RemoveAt(ByVal parameterName As String)
            m_List.RemoveAt(RequiredIndex(parameterName))
        End Sub

        Protected Overloads Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return m_List(index)
        End Function

        Protected Overloads Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            Return m_List(RequiredIndex(parameterName))
        End Function

        Protected Overloads Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            m_List(index) = CType(value, OleDbParameter)
        End Sub

        Protected Overloads Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            m_List(RequiredIndex(parameterName)) = CType(value, OleDbParameter)
        End Sub
    End Class
End Namespace
