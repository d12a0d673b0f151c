Namespace Global.pRoMiSeUtil
    ''' <summary>
    ''' Text helpers for building MySQL statements. The date formatters return complete quoted
    ''' literals, because callers paste them into SQL unquoted.
    ''' </summary>
    Public Class pRoMiSeUtil
        Public Shared Function FormatDateTimeForMySQL(ByVal value As Date) As String
            Return "'" & value.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "'"
        End Function

        Public Shared Function FormatDateForMySQL(ByVal value As Date) As String
            Return "'" & value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "'"
        End Function

        ''' <summary>
        ''' Escapes text that callers wrap in single quotes: backslashes and quotes are doubled.
        ''' </summary>
        Public Shared Function ReplaceSuitableStringForSQL(ByVal text As String) As String
            If text Is Nothing Then Return ""
            Return text.Replace("\", "\\").Replace("'", "''")
        End Function
    End Class
End Namespace
