Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Core

    ' The EMR database, through the connection string "EMR" of web.config.
    Friend Module Db

        Friend Function Open() As NpgsqlConnection
            Dim Con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("EMR").ConnectionString)
            Con.Open()
            Return Con
        End Function

        ' Runs a query whose values stand as @p0, @p1, ...
        Friend Function Query(ByVal Sql As String, ByVal ParamArray Values() As Object) As DataTable
            Dim Dt As New DataTable
            Using Con = Open(), Cmd As New NpgsqlCommand(Sql, Con)
                For i = 0 To Values.Length - 1
                    Cmd.Parameters.AddWithValue("p" & i, If(Values(i), DBNull.Value))
                Next
                Dt.Load(Cmd.ExecuteReader())
            End Using
            Return Dt
        End Function

    End Module

End Namespace
