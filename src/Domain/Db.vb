Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>Connections and commands on the database named by the connection string "CAS".</summary>
    Friend Module Db

        ''' <summary>
        ''' Each call opens a new connection from the "CAS" connection string; the caller owns it
        ''' and must dispose it.
        ''' </summary>
        Function Open() As MySqlConnection
            Dim con As New MySqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            con.Open()
            Return con
        End Function

        Function Command(con As MySqlConnection, sql As String, ParamArray nameValues() As Object) As MySqlCommand
            Dim cmd As New MySqlCommand(sql, con)
            ' nameValues alternate name and value, so it must hold an even count; an odd count
            ' reads past the end.
            For i As Integer = 0 To nameValues.Length - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(nameValues(i)), nameValues(i + 1))
            Next
            Return cmd
        End Function

        Function Scalar(sql As String, ParamArray nameValues() As Object) As Object
            ' Runs on its own connection, closed on return, so it never joins another connection's
            ' transaction; ExecuteScalar gives the first column of the first row, or Nothing when
            ' there are no rows.
            Using con As MySqlConnection = Open()
                Return Command(con, sql, nameValues).ExecuteScalar()
            End Using
        End Function

    End Module

End Namespace
