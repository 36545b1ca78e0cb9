Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Core
    ''' <summary>The database named by the "CAS" connection string; values go in as @p0, @p1, ….</summary>
    Friend Module Db

        ''' <summary>
        ''' Each call builds a new connection from the "CAS" connection string. values(i) is bound
        ''' as parameter p{i}, and Nothing becomes DBNull, giving SQL NULL. The connection is
        ''' returned open, and the caller must dispose both the command and cmd.Connection.
        ''' </summary>
        Private Function NewCommand(sSql As String, values() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sSql, New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString))
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            cmd.Connection.Open()
            Return cmd
        End Function

        Public Function Query(sSql As String, ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            ' Load reads every row before the Using block closes the connection, so the returned
            ' table needs no open connection.
            Using cmd = NewCommand(sSql, values), conn = cmd.Connection
                dt.Load(cmd.ExecuteReader())
            End Using
            Return dt
        End Function

        Public Function Execute(sSql As String, ParamArray values() As Object) As Integer
            ' Returns ExecuteNonQuery's count of affected rows; the callers treat 0 as not done.
            Using cmd = NewCommand(sSql, values), conn = cmd.Connection
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

    End Module
End Namespace
