Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.SqlDataLayer

    ''' <summary>Runs parameterised SQL against the PostgreSQL database that connection string "CAS" names.
    ''' Values are bound in order as @p0, @p1, ...</summary>
    Public Class SqlHelper
        ''' <summary>
        ''' Shared by every caller in the process; while it is Nothing, Open fills it once from the
        ''' "CAS" connection string, so a caller that sets it before the first Open points all later
        ''' queries elsewhere.
        ''' </summary>
        Public Shared Property ConnectionString As String

        Public Shared Function Open() As NpgsqlConnection
            If ConnectionString Is Nothing Then ConnectionString = ConfigurationManager.ConnectionStrings("CAS").ConnectionString
            Dim con As New NpgsqlConnection(ConnectionString)
            con.Open()
            Return con
        End Function

        Public Shared Function Command(con As NpgsqlConnection, sql As String, values() As Object, Optional tran As NpgsqlTransaction = Nothing) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, con, tran)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("p" & i, If(values(i), DBNull.Value))
            Next
            Return cmd
        End Function

        ''' <summary>
        ''' Opens a fresh connection for each call; the adapter, command and connection are disposed
        ''' once Fill has copied the rows, so the returned table holds no open connection.
        ''' </summary>
        Public Shared Function GetDataTable(sql As String, ParamArray values() As Object) As DataTable
            Using con = Open(), cmd = Command(con, sql, values), da As New NpgsqlDataAdapter(cmd)
                Dim dt As New DataTable
                da.Fill(dt)
                Return dt
            End Using
        End Function

        ''' <summary>
        ''' Gives the first column of the first row; per ADO.NET it is Nothing when no row comes
        ''' back, which callers such as GetVisitCredit check for.
        ''' </summary>
        Public Shared Function ExecuteScalar(sql As String, ParamArray values() As Object) As Object
            Using con = Open(), cmd = Command(con, sql, values)
                Return cmd.ExecuteScalar()
            End Using
        End Function
    End Class

End Namespace
