Imports System.Data.SqlClient
Imports Oracle.ManagedDataAccess.Client

''' <summary>
''' Database access: both classes take the ConnectionString of appsettings.json, ABD for SQL Server
''' and ABD_O for Oracle. Abrir returns the connection already open; the caller closes it.
''' </summary>
Namespace BD
    Public Class ABD
        Public Function Conect() As String
            Return Utils.ReadJsonConfig_ConnectionString()
        End Function

        Public Function Abrir() As SqlConnection
            Dim cnn As New SqlConnection(Conect)
            cnn.Open()
            Return cnn
        End Function
    End Class

    Public Class ABD_O
        Public Function Conect() As String
            Return Utils.ReadJsonConfig_ConnectionString()
        End Function

        Public Function Abrir() As OracleConnection
            Dim cnn As New OracleConnection(Conect)
            cnn.Open()
            Return cnn
        End Function
    End Class
End Namespace
