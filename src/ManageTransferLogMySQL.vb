Imports MySql.Data.MySqlClient
Imports POSMySQL

Public Class ManageTransferLogMySQL
    ''' <summary>
    ''' One CDBUtil instance serves every method in this class; each call passes in the connection,
    ''' and the transaction where there is one.
    ''' </summary>
    Dim DBUtil As New POSMySQL.POSControl.CDBUtil

#Region "STASYNC Transfer Data Log"
    ''' <summary>
    ''' Gives the new row the next LogID for the source shop, inserts it on the bare connection and
    ''' returns that ID. The lookup and the insert run as two separate statements with no
    ''' transaction.
    ''' </summary>
    Public Function InsertNewTransferLog(objCnn As MySqlConnection, groupType As Integer, dataTypeID As Integer, fromShopID As Integer, _
                                         toShopID As Integer, fileName As String, staffID As Integer, logTime As String, _
                                         resultCode As Integer) As Integer
        ' MAX is taken only over rows of the same FromShopID, so LogIDs are numbered per source
        ' shop. For example, if shop 5 already has LogIDs 3 and 7, the new row gets 8.
        Dim strSQL As String = "Select Max(LogID) as NewID From TransferDataLog Where FromShopID = " & fromShopID
        Dim dt As DataTable = DBUtil.List(strSQL, objCnn)
        Dim logID As Integer
        ' An aggregate with no GROUP BY always returns one row, and its NewID is NULL when the
        ' shop has no logs yet. In that case numbering starts at 1.
        If IsDBNull(dt.Rows(0).Item("NewID")) Then
            logID = 1
        Else
            logID = dt.Rows(0).Item("NewID") + 1
        End If

        ' logTime is put into the SQL as it is, with no quotes added, so the caller must pass a
        ' ready SQL literal. The same value fills both LogDateTime and UpdateDate. RetryTime
        ' starts at 0, and single quotes in fileName are doubled so they stay inside the string
        ' literal.
        strSQL = "Insert INTO TransferDataLog(LogID, GroupType, DataType, FromShopID, DestinationShopID, " & _
               " FileName, StaffID, LogDateTime, UpdateDate, RetryTime, ResultCode) VALUES(" & _
               logID & ", " & groupType & ", " & dataTypeID & ", " & fromShopID & ", " & toShopID & ", '" & Replace(fileName, "'", "''") & _
               "', " & staffID & ", " & logTime & ", " & logTime & ", 0, " & resultCode & " ) "

        DBUtil.sqlExecute(strSQL, objCnn)
        Return logID
    End Function

    ''' <summary>
    ''' Same insert, but run on objTrans. A logID of -1 asks for a generated per-shop ID as above.
    ''' Any other value is stored as given, with no check against existing rows; for example,
    ''' passing 42 inserts LogID 42. The returned ID is the one actually written.
    ''' </summary>
    Public Function InsertNewTransferLog(objCnn As MySqlConnection, objTrans As MySqlTransaction, logID As Integer, groupType As Integer, dataTypeID As Integer, fromShopID As Integer, _
                                         toShopID As Integer, fileName As String, staffID As Integer, logTime As String, _
                                         resultCode As Integer) As Integer
        Dim newLogID As Integer
        Dim strSQL As String
        If Not logID = -1 Then
            newLogID = logID
        Else
            strSQL = "Select Max(LogID) as NewID From TransferDataLog Where FromShopID = " & fromShopID
            Dim dt As DataTable = DBUtil.List(strSQL, objCnn, objTrans)
            If IsDBNull(dt.Rows(0).Item("NewID")) Then
                newLogID = 1
            Else
                newLogID = dt.Rows(0).Item("NewID") + 1
            End If
        End If

        strSQL = "Insert INTO TransferDataLog(LogID, GroupType, DataType, FromShopID, DestinationShopID, " & _
               " FileName, StaffID, LogDateTime, UpdateDate, RetryTime, ResultCode) VALUES(" & _
               newLogID & ", " & groupType & ", " & dataTypeID & ", " & fromShopID & ", " & toShopID & ", '" & Replace(fileName, "'", "''") & _
               "', " & staffID & ", " & logTime & ", " & logTime & ", 0, " & resultCode & " ) "

        DBUtil.sqlExecute(strSQL, objCnn, objTrans)
        Return newLogID
    End Function

    ''' <summary>
    ''' Changes only ResultCode. The row is matched on all four of LogID, GroupType, DataType and
    ''' FromShopID, because LogID alone repeats across shops. The return value is whatever
    ''' DBUtil.sqlExecute reports.
    ''' </summary>
    Public Function UpdateResultCodeInTransferLog(objCnn As MySqlConnection, logID As Integer, groupType As Integer, dataTypeID As Integer, _
                                                fromShopID As Integer, resultCode As Integer) As Integer
        Dim strSQL As String = " Update TransferDataLog " & _
                               " Set ResultCode = " & resultCode & " " & _
                               " Where LogID = " & logID & " AND GroupType = " & groupType & " AND  DataType = " & dataTypeID & _
                               " AND FromShopID = " & fromShopID

        Return DBUtil.sqlExecute(strSQL, objCnn)
    End Function

    ''' <summary>
    ''' The transactional variant also moves UpdateDate to updateTime. That value is concatenated as
    ''' it is, so it must already be a SQL date literal.
    ''' </summary>
    Public Function UpdateResultCodeInTransferLog(objCnn As MySqlConnection, objTrans As MySqlTransaction, logID As Integer, groupType As Integer, dataTypeID As Integer, _
                                                 fromShopID As Integer, updateTime As String, resultCode As Integer) As Integer
        Dim strSQL As String = " Update TransferDataLog " & _
                               " Set ResultCode = " & resultCode & ", UpdateDate = " & updateTime & " " & _
                               " Where LogID = " & logID & " AND GroupType = " & groupType & " AND  DataType = " & dataTypeID & _
                               " AND FromShopID = " & fromShopID

        Return DBUtil.sqlExecute(strSQL, objCnn, objTrans)
    End Function

    ''' <summary>
    ''' Removes the row matched by the same four-part key that the update methods use.
    ''' </summary>
    Public Function DeleteTransferLog(objCnn As MySqlConnection, logID As Integer, groupType As Integer, dataTypeID As Integer, _
                                      fromShopID As Integer) As Integer
        Dim strSQL As String = "Delete From TransferDataLog Where LogID = " & logID & " AND GroupType = " & groupType & " AND " & _
                               "DataType = " & dataTypeID & " AND  FromShopID = " & fromShopID

        Return DBUtil.sqlExecute(strSQL, objCnn)
    End Function
#End Region

End Class
