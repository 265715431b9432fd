' Stand-in for the OraOLEDB provider and the Oracle server behind it: System.Data.OleDb's members
' that IndexViewer calls, handed on to Npgsql and PostgreSQL, where stubs/oracle-dictionary.sql
' serves the Oracle data dictionary views. Not Oracle, and not Microsoft's OleDb.
Imports Npgsql

Namespace System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Friend Cn As NpgsqlConnection

        ' Keeps the OraOLEDB form: User ID, Password, and Data Source as host[:port]/database;
        ' Provider, Persist Security Info and ChunkSize are ignored.
        Public Sub Open()
            Dim b As New NpgsqlConnectionStringBuilder()
            For Each part As String In ConnectionString.Split(";"c)
                Dim kv() As String = part.Split(New Char() {"="c}, 2)
                Select Case kv(0).Trim().ToUpperInvariant()
                    Case "USER ID"
                        b.Username = kv(1)
                    Case "PASSWORD"
                        b.Password = kv(1)
                    Case "DATA SOURCE"
                        Dim source() As String = kv(1).Split("/"c)
                        Dim hostPort() As String = source(0).Split(":"c)
                        b.Host = hostPort(0)
                        If hostPort.Length > 1 Then b.Port = CInt(hostPort(1))
                        If source.Length > 1 Then b.Database = source(1)
                End Select
            Next
            Close()
            Cn = New NpgsqlConnection(b.ConnectionString)
            Cn.Open()
        End Sub

        Public Sub Close()
            If Cn IsNot Nothing Then Cn.Dispose()
            Cn = Nothing
        End Sub
    End Class

    Public Class OleDbCommand
        Private ReadOnly Cmd As NpgsqlCommand

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            Cmd = New NpgsqlCommand(sql, connection.Cn)
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Cmd.ExecuteReader())
        End Function

        Public Sub Dispose()
            Cmd.Dispose()
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Reader As NpgsqlDataReader

        Friend Sub New(ByVal reader As NpgsqlDataReader)
            Me.Reader = reader
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Public Function GetValue(ByVal i As Integer) As Object
            Return Reader.GetValue(i)
        End Function

        Public Sub Close()
            Reader.Close()
        End Sub
    End Class

End Namespace
