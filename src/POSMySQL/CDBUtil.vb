Imports MySql.Data.MySqlClient

Namespace Global.POSMySQL.POSControl
    ''' <summary>
    ''' Opens connections to the program's MySQL databases and runs plain SQL text on them.
    ''' </summary>
    Public Class CDBUtil
        Private Const DBUser As String = "promise"
        Private Const DBPassword As String = "promise"

        ''' <summary>
        ''' Opens the connection before returning it, so the caller gets a live connection and must
        ''' close it. An unreachable server or an unknown database makes this call throw;
        ''' ConnectOrLogError and the import and transfer methods of the engine catch that.
        ''' </summary>
        Public Function EstablishConnection(ByVal ipAddress As String, ByVal databaseName As String) As MySqlConnection
            Dim builder As New MySqlConnectionStringBuilder()
            builder.Server = ipAddress
            builder.Database = databaseName
            builder.UserID = DBUser
            builder.Password = DBPassword
            builder.SslMode = MySqlSslMode.None
            builder.CharacterSet = "utf8mb4"
            ' With AllowUserVariables, SQL text may contain @name user variables that are not
            ' parameters without the driver rejecting them as missing parameters. This matters for
            ' script text run as one command on these connections.
            builder.AllowUserVariables = True
            Dim conn As New MySqlConnection(builder.ConnectionString)
            conn.Open()
            Return conn
        End Function

        ''' <summary>
        ''' Fills a new DataTable from the SQL text. MySqlDataAdapter.Fill opens a closed connection
        ''' and closes it again, and it leaves an open one open, so the caller's connection state is
        ''' kept.
        ''' </summary>
        Public Function List(ByVal sql As String, ByVal conn As MySqlConnection, Optional ByVal trans As MySqlTransaction = Nothing) As DataTable
            Dim table As New DataTable()
            Using cmd As New MySqlCommand(sql, conn, trans)
                Using adapter As New MySqlDataAdapter(cmd)
                    adapter.Fill(table)
                End Using
            End Using
            Return table
        End Function

        Public Function sqlExecute(ByVal sql As String, ByVal conn As MySqlConnection, Optional ByVal trans As MySqlTransaction = Nothing) As Integer
            Using cmd As New MySqlCommand(sql, conn, trans)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function
    End Class
End Namespace
