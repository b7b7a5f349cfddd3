''' <summary>
''' Shown while the program connects to the SQL server; lblStatus says what it is doing.
''' </summary>
Public Class frmSQLConnStatus
    Private Shared m_vb6FormDefInstance As frmSQLConnStatus

    Public Shared Property DefInstance() As frmSQLConnStatus
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_vb6FormDefInstance = New frmSQLConnStatus()
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmSQLConnStatus)
            m_vb6FormDefInstance = Value
        End Set
    End Property
End Class
