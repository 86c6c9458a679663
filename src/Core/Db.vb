Namespace Cylaza.Sysatro.CAS.Core

    ''' <summary>Reaches the PostgreSQL database named by the connection string "CAS" in web.config.</summary>
    Public Class Db

        ''' <summary>
        ''' Each call returns a new connection that is already open, and the caller owns it; Table
        ''' and Value dispose of theirs through Using.
        ''' </summary>
        Public Shared Function Open() As NpgsqlConnection
            Dim con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            con.Open()
            Return con
        End Function

        ''' <summary>A command whose parameters come as name, value pairs; Nothing is sent as NULL.</summary>
        Public Shared Function Command(con As NpgsqlConnection, sql As String, ParamArray args() As Object) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(sql, con)
            ' The arguments are read two at a time, as a name and then its value, so args must
            ' hold an even count; with an odd count, args(i + 1) throws for the last name.
            For i = 0 To args.Length - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(args(i)), If(args(i + 1), DBNull.Value))
            Next
            Return cmd
        End Function

        Public Shared Function Table(sql As String, ParamArray args() As Object) As DataTable
            Dim dt As New DataTable
            ' The adapter fills from the connection that Open has already opened, and both are
            ' disposed on leaving the block.
            Using con = Open(), da As New NpgsqlDataAdapter(Command(con, sql, args))
                da.Fill(dt)
            End Using
            Return dt
        End Function

        Public Shared Function Value(sql As String, ParamArray args() As Object) As Object
            ' ExecuteScalar gives the first column of the first row, or Nothing when no row comes
            ' back; callers cast the result themselves.
            Using con = Open(), cmd = Command(con, sql, args)
                Return cmd.ExecuteScalar()
            End Using
        End Function

    End Class

End Namespace
