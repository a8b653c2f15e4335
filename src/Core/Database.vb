Imports System.Configuration
Imports System.Data
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core

    ' The hospital database (PostgreSQL) of connection string HospitalDB. Values go in as the
    ' parameters @p0, @p1, ... in their order.
    Friend Module Database

        Friend Function Query(sql As String, ParamArray values() As Object) As DataTable
            Dim table As New DataTable
            Using connection = Open(), adapter As New NpgsqlDataAdapter(Command(connection, sql, values))
                adapter.Fill(table)
            End Using
            Return table
        End Function

        Friend Function Execute(sql As String, ParamArray values() As Object) As Integer
            Using connection = Open(), command = Database.Command(connection, sql, values)
                Return command.ExecuteNonQuery()
            End Using
        End Function

        ' "True", or on a database error its message, a line feed, then where it was raised.
        Friend Function RunProcedure(sql As String, ParamArray values() As Object) As String
            Try
                Execute(sql, values)
                Return "True"
            Catch ex As PostgresException
                Return ex.MessageText & vbLf & ex.Where
            End Try
        End Function

        Private Function Open() As NpgsqlConnection
            Dim connection As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("HospitalDB").ConnectionString)
            connection.Open()
            Return connection
        End Function

        Private Function Command(connection As NpgsqlConnection, sql As String, values() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, connection)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, values(i))
            Next
            Return cmd
        End Function

    End Module

End Namespace
