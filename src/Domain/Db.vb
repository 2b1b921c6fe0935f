Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>Connections to the database that the KitIssue connection string names.</summary>
    Friend Module Db
        ''' <summary>
        ''' Each call opens a new connection that the caller owns and must dispose, as Fill and
        ''' SaveDepartmentIssue do with Using.
        ''' </summary>
        Friend Function Open() As NpgsqlConnection
            Dim con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("KitIssue").ConnectionString)
            con.Open()
            Return con
        End Function

        ''' <summary>A command whose values are given as name, value pairs.</summary>
        Friend Function Command(ByVal con As NpgsqlConnection, ByVal sql As String, ByVal values() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, con)
            ' Values alternate name and value, so {"it", "KIT001", "ou", "CSSD"} binds @it and
            ' @ou. Names go without the @ sign, and an odd-length array runs past its end on the
            ' last name.
            For i = 0 To values.Length - 1 Step 2
                cmd.Parameters.AddWithValue(values(i), values(i + 1))
            Next
            Return cmd
        End Function

        Friend Function Fill(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
            Dim dt As New DataTable
            ' The connection and command are disposed when the fill ends, even on an error, and
            ' the detached table keeps the rows.
            Using con = Open(), cmd = Command(con, sql, values)
                Using da As New NpgsqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
            End Using
            Return dt
        End Function
    End Module
End Namespace
