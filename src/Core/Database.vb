Imports System.Configuration
Imports System.Data
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' The PostgreSQL database that web.config's connection string "LeadDb" names.
    ''' </summary>
    Friend Class Database

        ''' <summary>
        ''' The caller owns the returned connection and must dispose it. It is opened here so that a
        ''' command built on it can run at once.
        ''' </summary>
        Public Shared Function Connect() As NpgsqlConnection
            Dim con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("LeadDb").ConnectionString)
            con.Open()
            Return con
        End Function

        ''' <summary>
        ''' A command whose values are the parameters @p0, @p1, ... of its SQL.
        ''' </summary>
        Public Shared Function Command(ByVal con As NpgsqlConnection, ByVal Sql As String, ByVal ParamArray Values() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(Sql, con)
            For i As Integer = 0 To Values.Length - 1
                ' Parameters are named by position, so the first value binds to @p0 and the second
                ' to @p1. A Nothing value is sent as DBNull.Value, so Command(con, "... @p0 ...
                ' @p1", "A", Nothing) gives p0 = 'A' and p1 = NULL.
                cmd.Parameters.AddWithValue("p" & i, If(Values(i), DBNull.Value))
            Next
            Return cmd
        End Function

        Public Shared Function GetTable(ByVal Sql As String, ByVal ParamArray Values() As Object) As DataTable
            Dim dt As New DataTable()
            ' Load reads every row inside the Using block, before the command and the connection
            ' are disposed, so the returned table can still be used afterwards.
            Using con As NpgsqlConnection = Connect(), cmd As NpgsqlCommand = Command(con, Sql, Values)
                dt.Load(cmd.ExecuteReader())
            End Using
            Return dt
        End Function

    End Class
End Namespace
