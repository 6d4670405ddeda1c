Imports System.Data.SqlClient
Imports Oracle.ManagedDataAccess.Client

Namespace Global.Funcion
    ''' <summary>
    ''' Runs one statement on the database that appsettings.json's TipoBase names and returns the
    ''' first column of its first row.
    ''' </summary>
    Public Class Funcion
        Public Function ExecuteScalar(sql As String) As Object
            If Evdevia.Utils.GetTipoBase(Evdevia.Utils.ReadJsonConfig_TipoBase()) = Evdevia.Utils.TipoBase.Oracle Then
                Dim cnn As OracleConnection = New Evdevia.BD.ABD_O().Abrir()
                Try
                    Return New OracleCommand(sql, cnn).ExecuteScalar()
                Finally
                    cnn.Close()
                End Try
            End If
            Using cnn As SqlConnection = New Evdevia.BD.ABD().Abrir()
                Return New SqlCommand(sql, cnn).ExecuteScalar()
            End Using
        End Function
    End Class
End Namespace
