' SKELETON (to be replaced by the OleDb stand-in)
Namespace System.Data.OleDb
    Public Class OleDbConnection
        Public Sub New(ByVal connectionString As String)
        End Sub
        Public Sub Open()
        End Sub
        Public Sub Close()
        End Sub
    End Class
    Public Class OleDbParameterCollection
        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As Object
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class OleDbCommand
        Public ReadOnly Parameters As New OleDbParameterCollection
        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
        End Sub
        Public Function ExecuteReader() As OleDbDataReader
            Throw New NotImplementedException()
        End Function
        Public Function ExecuteScalar() As Object
            Throw New NotImplementedException()
        End Function
        Public Function ExecuteNonQuery() As Integer
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class OleDbDataReader
        Public Function Read() As Boolean
            Throw New NotImplementedException()
        End Function
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
End Namespace
