''' <summary>
''' Holds the connection string and command timeout for the T-SQL input path. GetLogInputTypeObject
''' creates it, Parse may set it from a property string, and GetTransactSQLData reads both values.
''' </summary>
Public Class LogTypeTransacrSQL
    Private m_DbConnectionString As String = ""
    Private m_CommandTimeout As Integer = 60


    Public Property DbConnectionString() As String
        Get
            Return m_DbConnectionString
        End Get
        Set(ByVal Value As String)
            m_DbConnectionString = Value
        End Set
    End Property

    Public Property CommandTimeout() As Integer
        Get
            Return m_CommandTimeout
        End Get
        Set(ByVal Value As Integer)
            m_CommandTimeout = Value
        End Set
    End Property

End Class
