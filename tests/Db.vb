Imports Npgsql

''' <summary>The stand-in's log-in user (as stubs/postgres.sh sets it) and the way a test logs in and makes its tables.</summary>
Friend Module Db
    Friend ReadOnly User As String = If(Environment.GetEnvironmentVariable("IV_USER"), "indexviewer")
    Friend ReadOnly Pass As String = If(Environment.GetEnvironmentVariable("IV_PASSWORD"), "indexviewer")
    Friend ReadOnly Source As String = "localhost/" & If(Environment.GetEnvironmentVariable("IV_DATABASE"), "indexviewer")

    ''' <summary>Logs in through the dialog as a user does, from the logged-out state; call on the program's thread.</summary>
    Friend Function LogIn(ByVal password As String) As Answers
        If loginFlg = 1 Then oleCn.Close() : loginFlg = 0
        MainWindow.MenuItem3.PerformClick()
        Dim f4 As Form4 = Application.OpenForms.OfType(Of Form4).Last()
        f4.TextBox1.Text = User
        f4.TextBox2.Text = password
        f4.TextBox3.Text = Source
        Dim a As New Answers()
        f4.Button1.PerformClick()
        Return a
    End Function

    ''' <summary>Runs SQL as the log-in user, beside the program's own connection.</summary>
    Friend Sub Exec(ByVal sql As String)
        Dim b As New NpgsqlConnectionStringBuilder With {.Host = "localhost", .Username = User, .Password = Pass, .Database = Source.Split("/"c)(1)}
        Using cn As New NpgsqlConnection(b.ConnectionString)
            cn.Open()
            Using cmd As New NpgsqlCommand(sql, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Module
