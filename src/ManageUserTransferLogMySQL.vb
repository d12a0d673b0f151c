Imports MySql.Data.MySqlClient
Imports POSMySQL
Imports pRoMiSeUtil.pRoMiSeUtil

Public Class ManageUserTransferLogMySQL
    ''' <summary>
    ''' A shared CDBUtil instance that every query in this class goes through.
    ''' </summary>
    Dim DBUtil As New POSMySQL.POSControl.CDBUtil

#Region "STASYNC Transfer Data Log"
    ''' <summary>
    ''' Returns the ID and name of each ProductLevel row whose Deleted flag is 0.
    ''' </summary>
    Public Function ListAllShop(objCnn As MySqlConnection) As DataTable
        Dim strSQL As String = "Select ProductLevelID, ProductLevelName From ProductLevel Where Deleted = 0 "
        Return DBUtil.List(strSQL, objCnn)
    End Function

    Public Function GetTransferLogReport(objCnn As MySqlConnection, fromDateTime As String, toDateTime As String, _
                                         fromProductLevelID As Integer, toProductLevelID As Integer) As DataTable
        ' -1 switches off the source filter or the destination filter. For example, from = 3 and
        ' to = -1 gives only " AND tl.FromProductLevelID = 3 ". Passing -1 for both leaves
        ' subStrSQL empty.
        Dim subStrSQL As String = ""
        If Not fromProductLevelID = -1 Then subStrSQL = " AND tl.FromProductLevelID = " & fromProductLevelID & " "
        If Not toProductLevelID = -1 Then subStrSQL += " AND tl.ToProductLevelID = " & toProductLevelID & " "

        ' Joins each TransferLog row to its detail rows on the three-part key of log ID, source
        ' and destination. ProductLevel is read twice, as pl1 for the source name and pl2 for the
        ' destination name. Both date bounds are inclusive raw SQL literals, and one result row is
        ' produced per transferred data type.
        Dim strSQL As String = "Select tl.TransferLogID, pl1.ProductLevelID as FromProductLevelID, pl1.ProductLevelName as FromProductLevelName, " & _
                                " pl2.ProductLevelID as ToProductLevelID, pl2.ProductLevelName as ToProductLevelName, " & _
                                "tl.TransferDateTime, " & _
                                " tld.DataType, tld.Success, tt.DataTypeName, tt.DataTypeDescription " & _
                                "From TransferLog tl, TransferLogDetail tld, ProductLevel pl1, ProductLevel pl2, " & _
                                " TransferDataType tt " & _
                                "Where tl.TransferLogID = tld.TransferLogID AND tl.FromProductLevelID = tld.FromProductLevelID AND " & _
                                " tl.ToProductLevelID = tld.ToProductLevelID AND tl.FromProductLevelID = pl1.ProductLevelID AND " & _
                                " tl.ToProductLevelID = pl2.ProductLevelID " & subStrSQL & " AND tl.TransferDateTime >= " & fromDateTime & _
                                " AND  tl.TransferDateTime <= " & toDateTime & " AND tt.DataTypeId = tld.DataType " & _
                                "Order by TransferDateTime, FromProductLevelID, ToProductLevelID "
        Return DBUtil.List(strSQL, objCnn)
    End Function

    ''' <summary>
    ''' Lists only regions with AutoSend = 1. Sorting on SuccessSynchronizeDataFrom first puts
    ''' regions still at 0 ahead of those set to 1.
    ''' </summary>
    Public Function GetSynchronizeLogReport(objCnn As MySqlConnection) As DataTable
        Dim strSQL As String = "Select pr.RegionID, pl.ProductLevelID, pl.ProductLevelName, pr.SuccessSynchronizeDataFrom, " & _
                               " pr.LastSynchronizeDate " & _
                               "From ProductRegion pr, ProductLevel pl " & _
                               "Where pr.ProductLevelID = pl.ProductLevelID AND pr.AutoSend = 1 " & _
                               "Order by SuccessSynchronizeDataFrom, RegionID, ProductLevelName "
        Return DBUtil.List(strSQL, objCnn)
    End Function

    ''' <summary>
    ''' TransferLogID is numbered separately for each source and destination pair, and MAX + 1 is
    ''' computed in SQL. The lookup and the insert both run on objTrans.
    ''' </summary>
    Public Function InsertTranferLog(objCnn As MySqlConnection, objTrans As MySqlTransaction, fromProductLevelID As Integer, _
                                     toProductLevelID As Integer, transferDateTime As String) As Integer
        '1. Get TransferLogID
        Dim strSQL As String = "Select Max(TransferLogID) + 1 as NewID From TransferLog " & _
                                "Where FromProductLevelID = " & fromProductLevelID & " AND ToProductLevelID = " & toProductLevelID

        Dim dt As DataTable = DBUtil.List(strSQL, objCnn, objTrans)
        Dim newID As Integer
        ' Either an empty result or a NULL NewID, the latter when the pair has no logs yet, starts
        ' the numbering at 1. For example, existing IDs 1 and 2 for a pair give NewID 3.
        If dt.Rows.Count = 0 Then
            newID = 1
        Else
            If IsDBNull(dt.Rows(0).Item("NewID")) Then
                newID = 1
            Else
                newID = CInt(dt.Rows(0).Item("NewID"))
            End If
        End If

        ' transferDateTime is concatenated without quotes, so it must arrive as a formatted SQL
        ' literal.
        strSQL = "Insert INTO TransferLog(TransferLogID, FromProductLevelID, ToProductLevelID, TransferDateTime) VALUES (" & _
                   newID & ", " & fromProductLevelID & ", " & toProductLevelID & ", " & transferDateTime & ")"
        DBUtil.sqlExecute(strSQL, objCnn, objTrans)
        Return newID
    End Function

    ''' <summary>
    ''' Adds one detail row per data type under a log. logID should be the value returned by
    ''' InsertTranferLog for the same pair, since the report joins on all three columns. success is
    ''' stored as passed.
    ''' </summary>
    Public Function InsertTranferLogDataType(objCnn As MySqlConnection, objTrans As MySqlTransaction, logID As Integer, _
                                             fromProductLevelID As Integer, toProductLevelID As Integer, _
                                             dataType As Integer, success As Integer) As Integer
        Dim strSQL As String = "Insert INTO TransferLogDetail(TransferLogID, FromProductLevelID, ToProductLevelID, DataType, " & _
                                "Success) VALUES (" & logID & ", " & fromProductLevelID & ", " & toProductLevelID & ", " & _
                                dataType & "," & success & ")"

        Return DBUtil.sqlExecute(strSQL, objCnn, objTrans)
    End Function

    ''' <summary>
    ''' Marks every ProductRegion row of this product level as synchronized and stamps it with the
    ''' current local time, formatted by FormatDateTimeForMySQL. ResetSuccessSynchronizeDataFromBit
    ''' clears the same flag again for all AutoSend regions.
    ''' </summary>
    Public Function UpdateSuccessSynchronizeData(objCnn As MySqlConnection, objTrans As MySqlTransaction, fromProductLevelID As Integer) As Integer
        Dim strSQL As String = "Update ProductRegion Set SuccessSynchronizeDataFrom = 1, LastSynchronizeDate = " & FormatDateTimeForMySQL(Now) & _
                                " Where ProductLevelID = " & fromProductLevelID

        Return DBUtil.sqlExecute(strSQL, objCnn, objTrans)
    End Function

    Public Function ListSuccessfulExportLogFromTransferExportLogTable(objCnn As MySqlConnection) As DataTable
        ' The table name is built by appending LoginComputerID directly to
        ' TransferLogTempForImport, so which table is read depends on that value.
        Dim strSQL As String = "Select LogID, DataType, FromShopID, ToShopID From TransferLogTempForImport" & LoginComputerID & " Order by FromShopID, ToShopID "
        Return DBUtil.List(strSQL, objCnn)
    End Function

    ''' <summary>
    ''' Sets the flag back to 0 for all AutoSend regions, which are the same rows
    ''' GetSynchronizeLogReport lists.
    ''' </summary>
    Public Function ResetSuccessSynchronizeDataFromBit(objCnn As MySqlConnection) As Integer
        Dim strSQL As String = "Update ProductRegion Set SuccessSynchronizeDataFrom = 0 Where AutoSend = 1 "
        Return DBUtil.sqlExecute(strSQL, objCnn)
    End Function
#End Region

#Region "STASYNC Transfer Data Log for Centralize System"
    ''' <summary>
    ''' Covers one source shop only. The date range applies to the batch creation time, not to the
    ''' export or import times, and both bounds are inclusive raw SQL literals. The batch is matched
    ''' to its log rows on BatchID together with the shop.
    ''' </summary>
    Public Function GetTransferBatchDetailReport(objCnn As MySqlConnection, fromDate As String, toDate As String, _
                                                 fromProductLevelID As Integer) As DataTable

        Dim strSQL As String = "Select tl.BatchID, tb.CreateBatchDateTime, tl.FromShopID, pl1.ProductLevelName as FromShopName, " & _
                                " tl.DestinationShopID as ToShopID, pl2.ProductLevelName as ToShopName, tl.FileName, " & _
                                " tl.ExportDateTime, tl.ImportDateTime, tl.ValidateDateTime, " & _
                                " tl.LogResultCode, tl.DataType, tt.DataTypeName, tt.DataTypeDescription " & _
                                "From TransferDataLogBatchDetail tb, TransferDataLogForCentralize tl, ProductLevel pl1, " & _
                                " ProductLevel pl2, TransferDataType tt " & _
                                "Where tb.BatchID = tl.BatchID AND tb.ShopID = tl.FromShopID AND tt.DataTypeID = tl.DataType AND " & _
                                " tb.CreateBatchDateTime >= " & fromDate & " AND tb.CreateBatchDateTime <= " & toDate & " AND " & _
                                " tl.FromShopID = pl1.ProductLevelID AND tl.DestinationShopID = pl2.ProductLevelID AND " & _
                                " tl.FromShopID = " & fromProductLevelID & _
                                " Order by BatchID, FromShopID, ToShopID, tl.ExportDateTime, tl.DataType "

        Return DBUtil.List(strSQL, objCnn)
    End Function
#End Region

End Class
