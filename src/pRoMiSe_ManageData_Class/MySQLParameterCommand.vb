Imports MySql.Data.MySqlClient

Namespace Global.pRoMiSe_ManageData_Class
    ''' <summary>
    ''' Runs SQL whose values are given as parameters @p0, @p1, ... in the order of the values.
    ''' </summary>
    Friend Module MySQLParameterCommand
        Friend Function ListSQL(ByVal sql As String, ByVal conn As MySqlConnection, ByVal trans As MySqlTransaction, ByVal ParamArray values() As Object) As DataTable
            Dim table As New DataTable()
            Using adapter As New MySqlDataAdapter(NewCommand(sql, conn, trans, values))
                adapter.Fill(table)
            End Using
            Return table
        End Function

        Friend Function ExecuteSQL(ByVal sql As String, ByVal conn As MySqlConnection, ByVal trans As MySqlTransaction, ByVal ParamArray values() As Object) As Integer
            Using cmd As MySqlCommand = NewCommand(sql, conn, trans, values)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' Parameter names for an IN list, such as "@p1, @p2" for two values from index 1.
        ''' </summary>
        Friend Function ParameterList(ByVal firstIndex As Integer, ByVal count As Integer) As String
            If count = 0 Then Return "NULL"
            Return String.Join(", ", Enumerable.Range(firstIndex, count).Select(Function(i) "@p" & i))
        End Function

        ''' <summary>
        ''' The numbers of a list such as "3, 5"; text that is not a number is left out.
        ''' </summary>
        Friend Function IDList(ByVal text As String) As Object()
            Dim ids As New List(Of Object)
            For Each part As String In If(text, "").Split(","c)
                Dim id As Integer
                If Integer.TryParse(part.Trim(), id) Then ids.Add(id)
            Next
            Return ids.ToArray()
        End Function

        Private Function NewCommand(ByVal sql As String, ByVal conn As MySqlConnection, ByVal trans As MySqlTransaction, ByVal values() As Object) As MySqlCommand
            Dim cmd As New MySqlCommand(sql, conn, trans)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd
        End Function
    End Module
End Namespace
