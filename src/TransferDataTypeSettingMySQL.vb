Imports MySql.Data.MySqlClient
Imports POSMySQL.POSControl

Public Class TransferDataTypeSettingMySQL
    ''' <summary>
    ''' A single CDBUtil instance used for all of the settings queries below.
    ''' </summary>
    Dim DBUtil As New CDBUtil

    Public Function ListDataTypeGroup(objCnn As MySqlConnection, dataGroupFor As Integer) As DataTable
        ' Returns every column of each group configured for the given purpose value.
        Dim strSQL As String = "Select * From TransferDataTypeGroupSetting " & _
                                "Where DataTypeGroupFor = " & dataGroupFor
        Return DBUtil.List(strSQL, objCnn)
    End Function

    ''' <summary>
    ''' A data type is listed only if it is assigned to the group and is also registered in
    ''' TransferDataTypeFor for the same purpose. Rows come back in the group's Ordering sequence.
    ''' </summary>
    Public Function ListDataTypeInCurrentGroup(objCnn As MySqlConnection, dataGroupFor As Integer, dataGroupID As Integer) As DataTable
        Dim strSQL As String
        strSQL = "Select tt.*, tds.DataTypeGroupID, tds.DataTypeGroupFor, tds.Ordering " &
                                "From TransferDataTypeSetting tds, TransferDataTypeFor tf, TransferDataType tt " &
                                "Where tds.DataTypeGroupFor = " & dataGroupFor & " " &
                                "AND tds.DataTypeGroupID = " & dataGroupID & " " &
                                "AND  tds.DataTypeGroupFor = tf.DataTypeFor AND tds.DataTypeID = tf.DataTypeID AND  " &
                                "tds.DataTypeID = tt.DataTypeID Order by tds.Ordering "

        Return DBUtil.List(strSQL, objCnn)
    End Function

    Public Function ListDataTypeNotInGroupOfDataType(objCnn As MySqlConnection, dataGroupFor As Integer, strDataTypeNotIn As String) As DataTable
        Dim strSQL As String
        ' strDataTypeNotIn goes verbatim inside NOT IN (...), so it must be a non-empty
        ' comma-separated ID list such as "3, 5". The query returns the purpose's data types that
        ' are not in that list.
        strSQL = "Select tt.* From TransferDataTypeFor tf, TransferdataType tt " & _
             "Where tf.DataTypeFor = " & dataGroupFor & " AND tf.DataTypeID NOT IN (" & strDataTypeNotIn & ") " & _
             "AND  tf.DataTypeID = tt.DataTypeID Order by tt.DataTypeID "

        Return DBUtil.List(strSQL, objCnn)
    End Function

    Public Function DeleteAllDataTypeInCurrentGroup(objCnn As MySqlConnection, dataGroupFor As Integer, dataGroupID As Integer) As Integer
        Dim strSQL As String
        ' Clears a group's whole data type list. Callers can rebuild it afterwards by inserting
        ' each type again through InsertDataTypeInCurrentGroup.
        strSQL = "Delete From TransferDataTypeSetting Where DataTypeGroupFor = " & dataGroupFor & " AND DataTypeGroupID = " & dataGroupID & " "

        Return DBUtil.sqlExecute(strSQL, objCnn)
    End Function

    Public Function InsertDataTypeInCurrentGroup(objCnn As MySqlConnection, dataGroupFor As Integer, dataGroupID As Integer, dataTypeID As Integer, ordering As Integer) As Integer
        Dim strSQL As String
        ' The ordering value given here is what ListDataTypeInCurrentGroup sorts by.
        strSQL = "Insert INTO TransferDataTypeSetting(DataTypeGroupID, DataTypeGroupFor, DataTypeID, Ordering) " & _
               "VALUES(" & dataGroupID & ", " & dataGroupFor & ", " & dataTypeID & ", " & ordering & ") "

        Return DBUtil.sqlExecute(strSQL, objCnn)
    End Function

    Public Function IsProgramCanTransferProduct(objCnn As MySqlConnection, dataGroupFor As Integer) As Boolean
        ' Any purpose value other than 1 returns False straight away, without querying the
        ' database.
        If Not dataGroupFor = 1 Then Return False
        ' The check looks across all groups of purpose 1 for data type 1, so an assignment in any
        ' one of those groups is enough to return True.
        Dim strSQL As String = "Select DataTypeID From TransferDataTypeSetting Where" & _
                                " DataTypeGroupFor = 1 AND DataTypeID = 1 "

        Dim dt As DataTable = DBUtil.List(strSQL, objCnn)
        If Not dt.Rows.Count = 0 Then Return True

        Return False
    End Function


End Class
