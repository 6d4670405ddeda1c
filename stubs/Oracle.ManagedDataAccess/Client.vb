' Stand-in for Oracle.ManagedDataAccess.Client, whose .NET Framework package is not served here.
' It holds only the members the program calls, and hands the SQL, with its ":name" parameters as
' written, to SQLite (Mono.Data.Sqlite) on the database file that the connection string's
' "Data Source" names. SQLite reads ISNULL as an operator, so the ISNULL(a, b) calls of the
' program's SQL are handed to it as IFNULL(a, b).
Imports System.Data
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Client
    Public Class OracleConnection
        Friend ReadOnly Sqlite As SqliteConnection

        Public Sub New(connectionString As String)
            Dim partes As New DbConnectionStringBuilder With {.ConnectionString = connectionString}
            Sqlite = New SqliteConnection("Data Source=" & partes("Data Source").ToString())
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Sqlite.State
            End Get
        End Property

        Public Sub Open()
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class OracleParameter
        Public ReadOnly ParameterName As String
        Public ReadOnly Value As Object

        Public Sub New(parameterName As String, value As Object)
            Me.ParameterName = parameterName
            Me.Value = value
        End Sub
    End Class

    Public Class OracleCommand
        Private ReadOnly sql As String
        Private ReadOnly connection As OracleConnection
        Public ReadOnly Parameters As New List(Of OracleParameter)

        Public Sub New(sql As String, connection As OracleConnection)
            Me.sql = sql
            Me.connection = connection
        End Sub

        Public Function ExecuteScalar() As Object
            Return ParaSqlite().ExecuteScalar()
        End Function

        ''' <summary>The same statement as a SQLite command, with the parameters added so far.</summary>
        Friend Function ParaSqlite() As SqliteCommand
            Dim comando As New SqliteCommand(Regex.Replace(sql, "\bISNULL\s*\(", "IFNULL(", RegexOptions.IgnoreCase), connection.Sqlite)
            For Each parametro In Parameters
                comando.Parameters.AddWithValue(parametro.ParameterName, parametro.Value)
            Next
            Return comando
        End Function
    End Class

    Public Class OracleDataAdapter
        Inherits DbDataAdapter

        Public Sub New(command As OracleCommand)
            SelectCommand = command.ParaSqlite()
        End Sub

        Public Sub New(sql As String, connection As OracleConnection)
            Me.New(New OracleCommand(sql, connection))
        End Sub
    End Class

    Public Class OracleTransaction
    End Class
End Namespace
