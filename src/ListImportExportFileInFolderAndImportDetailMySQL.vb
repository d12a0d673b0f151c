' Builds per-computer scratch tables in MySQL and runs the queries behind two transfer reports.
' One report covers data files found in send or receive folders, and the other covers imports
' recorded in TransferDataLog. Each scratch table name ends with GlobalVariable.LoginComputerID,
' so each computer works on its own copies in a shared database. The caller creates the tables,
' clears them, loads rows, and fills the distinct data-type table from the loaded rows. It then
' asks for the type list and the report grid, and finally drops the tables. A separate log table
' holds keys of transfer log entries so the matching TransferDataLog rows can be gathered per
' sender and receiver pair.
Imports POSMySQL.POSControl

Public Class ListImportExportFileInFolderAndImportDetailMySQL
    ''' <summary>
    ''' The single helper that runs every statement and query in the class; it is created once per
    ''' instance in the constructor.
    ''' </summary>
    Private DBUtil As POSMySQL.POSControl.CDBUtil

    Public Sub New()
        DBUtil = New POSMySQL.POSControl.CDBUtil
    End Sub

    ''' <summary>
    ''' Recreates both folder-report tables. Dropping before creating means a table left over from
    ''' an earlier run is replaced and starts empty with this layout. The type table is kept apart
    ''' so the report can list only the types that occur in the loaded files.
    ''' </summary>
    Public Function CreateImportExportFileReportTableTemp(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection) As Integer
        Dim sSQL As String
        sSQL = "Drop Table If Exists ImportExportFileReportTemp" & GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(sSQL, objCnn)

        sSQL = "Create Table If Not Exists ImportExportFileReportTemp" & GlobalVariable.LoginComputerID & " " _
            & "(RegionID int NOT NULL, " _
            & "DataType tinyInt NOT NULL, " _
            & "FromProductLevelID int NOT NULL,  " _
            & "ToProductLevelID int NOT NULL, " _
            & "FileDateTime datetime NULL, " _
            & "FileName varchar(50) NULL); "
        DBUtil.sqlExecute(sSQL, objCnn)

        sSQL = "Drop Table If Exists ImportExportFileDataTypeTemp" & GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(sSQL, objCnn)

        sSQL = "Create Table If Not Exists ImportExportFileDataTypeTemp" & GlobalVariable.LoginComputerID & " " _
            & "(DataType tinyint NOT NULL); "
        DBUtil.sqlExecute(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Removes the two folder-report tables; If Exists lets this run without error when they were
    ''' never created.
    ''' </summary>
    Public Function DropImportExportFileReportTempTable(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection) As Integer
        Dim sSQL As String

        sSQL = "Drop Table If Exists ImportExportFileReportTemp" & GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(sSQL, objCnn)

        sSQL = "Drop Table If Exists ImportExportFileDataTypeTemp" & GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Adds one row for a file found in a folder. The numbers go into the SQL as bare literals.
    ''' toProductLevelID is a String but is placed unquoted, so the statement only parses when it
    ''' holds digits.
    ''' </summary>
    Public Function InsertDataIntoImportExportFileReportTempTable(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, _
                             ByVal regionID As Integer, ByVal dataType As Integer, ByVal fromProductLevelID As Integer, _
                            ByVal toProductLevelID As String, ByVal fileDateTime As Date, ByVal fileName As String) As Integer
        Dim sSQL, strFileDateTime As String

        If Not IsDBNull(fileDateTime) Then
            ' The formatted value is concatenated without added quotes, so it enters the statement
            ' exactly as the formatter returns it.
            strFileDateTime = pRoMiSeUtil.pRoMiSeUtil.FormatDateTimeForMySQL(fileDateTime)
        Else
            strFileDateTime = "NULL"
        End If

        'Insert Data into import export file report temp table
        sSQL = "Insert INTO ImportExportFileReportTemp" & GlobalVariable.LoginComputerID & " (RegionID, DataType, FromProductLevelID, ToProductLevelID, FileDateTime, FileName)  " _
                & "VALUES(" & regionID & ", " & dataType & ", " & fromProductLevelID & ", " & toProductLevelID & ", " & strFileDateTime & ", '" & Replace(Replace(fileName, "\", "\\"), "'", "''") & "'); "
        ' The file name is escaped for a MySQL string literal. Backslashes are doubled first,
        ' since MySQL reads a backslash as an escape, and then single quotes are doubled. For
        ' example, a'b\c is written as a''b\\c in the SQL and stored as a'b\c.
        DBUtil.sqlExecute(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Empties both tables without dropping them, so they can be refilled for another folder scan.
    ''' Run it before loading so rows from an earlier scan do not mix into the report.
    ''' </summary>
    Public Function ClearDataInImportExportFileReportTempTable(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection) As Integer

        Dim sSQL As String

        'Delete Data from import export file report temp table
        sSQL = "Delete From ImportExportFileReportTemp" & GlobalVariable.LoginComputerID & "; "
        DBUtil.sqlExecute(sSQL, objCnn)

        sSQL = "Delete From ImportExportFileDataTypeTemp" & GlobalVariable.LoginComputerID & "; "
        DBUtil.sqlExecute(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Must run after all file rows are inserted, because it copies each distinct DataType found in
    ''' the report table. Two files of type 3 and one of type 5 yield two rows, 3 and 5. Calling it
    ''' again without clearing adds the same types a second time.
    ''' </summary>
    Public Function InsertExportFileDataTypeTemp(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection) As Integer

        'InsertDataIntoImportExportFileDataTypeTempTempTable
        Dim sSQL As String

        sSQL = "Insert INTO ImportExportFileDataTypeTemp" & GlobalVariable.LoginComputerID & "(DataType) " _
                & "Select Distinct DataType From ImportExportFileReportTemp" & GlobalVariable.LoginComputerID
        DBUtil.sqlExecute(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Returns the id and name of each type in the scratch type table, in id order. A type with no
    ''' TransferDataType row is dropped by the inner join.
    ''' </summary>
    Public Function ListDataTypeColumnFromImportFileDataTempTable(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection) As DataTable

        Dim sSQL As String

        sSQL = "Select td.DataTypeID, td.DataTypeName " _
                & "From ImportExportFileDataTypeTemp" & GlobalVariable.LoginComputerID & " it, TransferDataType td " _
                & "Where it.DataType = td.DataTypeID  Order by td.DataTypeID "

        Return DBUtil.List(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Builds the report grid by pairing every active shop or inventory location outside
    ''' currentRegionID with every nonzero data type in the scratch table, then left-joining the
    ''' file rows. The exd join has no link to the location, so it acts as a cross product. With 3
    ''' locations and 2 types there are at least 6 rows, with NULL efr columns where no file exists
    ''' and extra rows where several files match one pair.
    ''' </summary>
    Public Function GenerateImportExportFileDataReport(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal isFromSendFolder As Boolean, ByVal currentRegionID As Integer) As DataTable

        Dim sSQL, toFromConditionStr As String
        ' Files in the send folder are matched to the location they are addressed to; files
        ' elsewhere are matched to the location that produced them.
        If isFromSendFolder Then
            toFromConditionStr = " pl.ProductLevelID = efr.ToProductLevelID "
        Else
            toFromConditionStr = " pl.ProductLevelID = efr.FromProductLevelID "
        End If

        ' exd.DataType is selected on its own because efr.DataType, which comes in through efr.*,
        ' is NULL on rows that have no file.
        sSQL = "Select pr.RegionID, pr.RegionName, pl.ProductLevelID, pl.ProductLevelName," _
            & " exd.DataType, efr.* " _
            & "From ProductRegion pr " _
            & "INNER JOIN ProductLevel pl ON pr.ProductLevelID = pl.ProductLevelID " _
            & " INNER JOIN ImportExportFileDataTypeTemp" & GlobalVariable.LoginComputerID & " exd ON " _
            & " exd.DataType <> 0 AND pl.ProductLevelID <> 0  " _
            & "LEFT OUTER JOIN ImportExportFileReportTemp" & GlobalVariable.LoginComputerID & " efr  ON " _
            & toFromConditionStr & " AND efr.DataType = exd.DataType " _
            & "Where pl.Deleted = 0 AND (pl.IsShop = 1 OR pl.IsInv = 1) " _
            & " AND pr.RegionID <> " & currentRegionID _
            & " Order by pr.RegionName, pl.ProductLevelName, exd.DataType "

        Return DBUtil.List(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Recreates the per-computer transfer log table, which holds only the keys and result of log
    ''' entries so they can later be matched back to TransferDataLog.
    ''' </summary>
    Public Function CreateTransferLogTempForCurrentImport(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection) As Integer


        'Create Table - TransferLogTempForImport
        '	[LogID] Int Not Null , 
        '	[GroupType] Int NOT NULL,
        '	[DataType] Int NOT NULL, 
        '	[FromShopID] Int NOT NULL,
        '	[ToShopID] Int NOT NULL,
        '	[ResultCode] Int NOT NULL

        Dim sSQL As String

        sSQL = "Drop Table If Exists TransferLogTempForImport" & GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(sSQL, objCnn)

        sSQL = "Create Table If Not Exists TransferLogTempForImport" & GlobalVariable.LoginComputerID & " " _
            & "(LogID int Not Null, " _
            & "GroupType int NOT NULL, " _
            & "DataType int NOT NULL,   " _
            & "FromShopID int NOT NULL, " _
            & "ToShopID int NOT NULL, " _
            & "ResultCode int NOT NULL); "
        DBUtil.sqlExecute(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Removes the transfer log table; If Exists lets this run without error when it is absent.
    ''' </summary>
    Public Function DropTransferLogTempForCurrentImport(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection) As Integer

        Dim sSQL As String

        sSQL = "Drop Table If Exists TransferLogTempForImport" & GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Runs inside the caller's transaction, so the row is committed or rolled back together with
    ''' the caller's other work on that transaction. All values are integers placed directly into
    ''' the SQL.
    ''' </summary>
    Public Function InsertTransferExportLogIntoTempTable(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal objTrans As MySql.Data.MySqlClient.MySqlTransaction, _
                                                         ByVal logID As Integer, ByVal groupType As Integer, ByVal dataTypeID As Integer, _
                                                         ByVal fromShopID As Integer, ByVal toShopID As Integer, ByVal resultCode As Integer) As Integer

        Dim sSQL As String
        sSQL = "Insert INTO TransferLogTempForImport" & GlobalVariable.LoginComputerID & "(LogID, GroupType, DataType, " _
                & " FromShopID, ToShopID, ResultCode) " _
                    & "VALUES(" & logID & ", " & groupType & ", " & dataTypeID & ", " _
                        & fromShopID & ", " & toShopID & ", " & resultCode _
                        & " ) "

        DBUtil.sqlExecute(sSQL, objCnn, objTrans)

    End Function

    ''' <summary>
    ''' Lists each logged sender and receiver pair with the receiver's region, found by matching
    ''' ToShopID to ProductRegion.ProductLevelID. A receiver with no ProductRegion row is left out,
    ''' and repeated pairs are not collapsed.
    ''' </summary>
    Public Function GetFromAndToShopFromTransferExportLogTempTable(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection) As DataTable
        Dim sSQL As String
        sSQL = "Select FromShopID, ToShopID, RegionID as ToRegionID From TransferLogTempForImport" & GlobalVariable.LoginComputerID & " tl, ProductRegion pr " _
                & "Where tl.ToShopID = pr.ProductLevelID Order by FromShopID, ToShopID "
        Return DBUtil.List(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Collects the full TransferDataLog rows for one sender and receiver pair. A row is taken when
    ''' its LogID, GroupType, DataType and FromShopID match an entry in the temp table. The receiver
    ''' is checked only on the temp table side.
    ''' </summary>
    Public Function ExportUpdateExportLogDataSet(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal fromShopID As Integer, ByVal toShopID As Integer) As DataSet

        Dim sSQL As String
        Dim dsTransferLog As New DataSet
        Dim dtTransferLog As DataTable

        sSQL = "Select td.* From TransferLogTempForImport" & GlobalVariable.LoginComputerID & " tdt, TransferDataLog td " _
            & "Where tdt.FromShopID = " & fromShopID _
                & " AND tdt.ToShopID = " & toShopID _
                & " AND  tdt.LogID = td.LogID AND tdt.GroupType = td.GroupType AND tdt.DataType = td.DataType " _
                & " AND  tdt.FromShopID = td.FromShopID "
        dtTransferLog = DBUtil.List(sSQL, objCnn)
        ' Naming the table lets users of the returned DataSet find it by this name; the DataSet
        ' holds only this one table.
        dtTransferLog.TableName = "UpdateExportLogStatus"
        dsTransferLog.Tables.Add(dtTransferLog)

        Return dsTransferLog

    End Function

    ''' <summary>
    ''' Returns the distinct years in which export group entries were logged, in ascending order.
    ''' Entries with a NULL LogDateTime produce a single NULL year row.
    ''' </summary>
    Public Function ListTransferLogYear(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection) As DataTable

        'SQL to get list of years in transfer log table
        Dim sSQL As String
        sSQL = "Select Distinct Year(LogDateTime) as LogYear From TransferDataLog" _
            & " Where GroupType = " & EnumTransferDataGroupType.ExportShopDataGroup _
            & " Order by LogYear "

        Return DBUtil.List(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Recreates the import detail table and its companion type table, dropping them first so each
    ''' run starts empty with this column layout.
    ''' </summary>
    Public Function CreateTempTableForImportDetailReport(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection) As Integer
        'Temp table
        '	[LogID] ,
        '	[GroupType] ,
        '	[DataType],
        '	[FromRegionID] ,
        '	[FromProductLevelID] ,
        '	[ToProductLevelID] ,
        '	[FileName],
        '	[LogDateTime]


        Dim sSQL As String
        sSQL = "Drop Table If Exists TransferLogImportDetailTemp" & GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(sSQL, objCnn)

        sSQL = "Create Table If Not Exists TransferLogImportDetailTemp" & GlobalVariable.LoginComputerID & " " _
                & "(LogID int NOT NULL, " _
                & "GroupType tinyInt NOT NULL, " _
                & "DataType tinyInt NOT NULL,  " _
                & "FromRegionID int NOT NULL, " _
                & "FromProductLevelID int NOT NULL, " _
                & "ToProductLevelID int NOT NULL,  " _
                & "FileName varchar(50) NULL, " _
                & "LogDateTime datetime NULL); "
        DBUtil.sqlExecute(sSQL, objCnn)

        sSQL = "Drop Table If Exists TransferLogImportDataTypeTemp" & GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(sSQL, objCnn)

        sSQL = "Create Table If Not Exists TransferLogImportDataTypeTemp" & GlobalVariable.LoginComputerID & " " _
                & "(DataType tinyint NOT NULL); "
        DBUtil.sqlExecute(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Removes both import detail tables; If Exists lets this run without error when they are
    ''' absent.
    ''' </summary>
    Public Function DropImportDetailReportTempTable(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection) As Integer

        Dim sSQL As String
        sSQL = "Drop Table If Exists TransferLogImportDetailTemp" & GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(sSQL, objCnn)

        sSQL = "Drop Table If Exists TransferLogImportDataTypeTemp" & GlobalVariable.LoginComputerID & ";"
        DBUtil.sqlExecute(sSQL, objCnn)


    End Function

    ''' <summary>
    ''' Empties both import detail tables so the same structures can be reused for another month,
    ''' region or day.
    ''' </summary>
    Public Function ClearDataInImportDetailReportTempTable(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection) As Integer

        Dim sSQL As String

        'Delete Data from import detail report temp tables
        sSQL = "Delete From TransferLogImportDetailTemp" & GlobalVariable.LoginComputerID & "; "
        DBUtil.sqlExecute(sSQL, objCnn)

        sSQL = "Delete From TransferLogImportDataTypeTemp" & GlobalVariable.LoginComputerID & "; "
        DBUtil.sqlExecute(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Run it after the detail rows are loaded. It stores each distinct imported DataType, which
    ''' drives both the type list and the report grids.
    ''' </summary>
    Public Function InsertImportDetailDataTypeTemp(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection) As Integer
        Dim sSQL As String
        'Insert Data into import detail datatype temp table
        'Create Table   
        '	[DataType]

        sSQL = "Insert INTO TransferLogImportDataTypeTemp" & GlobalVariable.LoginComputerID & "(DataType) " _
                & "Select Distinct DataType From TransferLogImportDetailTemp" & GlobalVariable.LoginComputerID
        DBUtil.sqlExecute(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Returns the id and name of each imported data type, in id order. Types missing from
    ''' TransferDataType are left out by the join.
    ''' </summary>
    Public Function ListDataTypeColumnFromTransferLogTempTable(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection) As DataTable

        Dim sSQL As String

        sSQL = "Select td.DataTypeID, td.DataTypeName " _
                & "From TransferLogImportDataTypeTemp" & GlobalVariable.LoginComputerID & " tl, TransferDataType td " _
                & "Where tl.DataType = td.DataTypeID  Order by td.DataTypeID "

        Return DBUtil.List(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Loads import group entries with ResultCode 2 whose sending location belongs to regionID.
    ''' FromRegionID comes from the region row joined on FromShopID, and DestinationShopID is stored
    ''' as ToProductLevelID, which is the key the report grids match on. Month and year are compared
    ''' separately, so month 2 with a given year covers every day of that month.
    ''' </summary>
    Public Function InsertDataIntoImportDetailReportTempTableByRegion(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal regionID As Integer, _
                            ByVal transferLogMonth As Integer, ByVal transferLogYear As Integer) As Integer
        Dim sSQL As String
        sSQL = "Insert INTO TransferLogImportDetailTemp" & GlobalVariable.LoginComputerID & " (LogID, GroupType, DataType, " _
                & "FromRegionID, FromProductLevelID, ToProductLevelID, FileName,   LogDateTime) " _
                & " Select tl.LogID, tl.GroupType, tl.DataType, pr.RegionID, tl.FromShopID, tl.DestinationShopID, " _
                & " tl.FileName, tl.LogDateTime " _
                & " From ProductRegion pr, TransferDataLog tl " _
                & " Where tl.GroupType = " & EnumTransferDataGroupType.ImportShopDataGroup _
                & " AND tl.ResultCode = 2 AND " _
                & " pr.ProductLevelID = tl.FromShopID AND " _
                & " pr.RegionID = " & regionID _
                & " AND Month(tl.LogDateTime) = " & transferLogMonth _
                & " AND  Year(tl.LogDateTime) = " & transferLogYear


        'Execute SQL Command
        DBUtil.sqlExecute(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' A location that received one type on several days produces one row per log entry, each with
    ''' its own LogDay. Rows with no import have a NULL LogDay, which MySQL places first in
    ''' ascending order.
    ''' </summary>
    Public Function GenerateImportDetailReportByRegion(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal currentRegionID As Integer) As DataTable

        Dim sSQL As String

        ' Receiving shops are limited to the current region. The import rows were filtered by
        ' the sending region when they were loaded. LogDay is the DayTable ID that matches the
        ' day of month of the log time; a shop with no import of a type keeps a row without one.
        sSQL = "Select pr.RegionID, pr.RegionName, pl.ProductLevelID, pl.ProductLevelName, tdt.DataType, " _
            & " dt.ID as LogDay, tdd.* From ProductRegion pr " _
            & "INNER JOIN ProductLevel pl ON pr.ProductLevelID = pl.ProductLevelID " _
            & " INNER JOIN TransferLogImportDataTypeTemp" & GlobalVariable.LoginComputerID & " tdt ON " _
            & " pl.ProductLevelID <> 0 AND tdt.DataType <> 0  " _
            & "LEFT OUTER JOIN TransferLogImportDetailTemp" & GlobalVariable.LoginComputerID & " tdd  ON " _
            & " tdt.DataType = tdd.DataType AND pl.ProductLevelID = tdd.ToProductLevelID " _
            & " LEFT OUTER JOIN DayTable dt ON DayOfMonth(tdd.LogDateTime) = dt.ID " _
            & "Where pl.Deleted = 0 AND (pl.IsShop = 1 OR pl.IsInv = 1) " _
            & " AND pr.RegionID = " & currentRegionID _
            & " Order by LogDay, pr.RegionName, pl.ProductLevelName, tdt.DataType "

        Return DBUtil.List(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Loads the same columns as the monthly load, but for a single day and for every sender
    ''' outside currentRegionID rather than one chosen sending region.
    ''' </summary>
    Public Function InsertDataIntoImportDetailReportTempTableByDate(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal viewDate As Date, _
                                                                    ByVal currentRegionID As Integer) As Integer
        Dim sSQL As String
        ' The day runs from viewDate up to, but not including, the midnight after it. Senders in
        ' the current region are excluded.
        Dim fromDateTime As String = pRoMiSeUtil.pRoMiSeUtil.FormatDateTimeForMySQL(viewDate)
        ' Adding one day to the start keeps the half-open window one day wide, so an entry logged
        ' exactly at the upper bound belongs to the next day instead.
        Dim toDateTime As String = pRoMiSeUtil.pRoMiSeUtil.FormatDateTimeForMySQL(viewDate.AddDays(1))

        sSQL = "Insert INTO TransferLogImportDetailTemp" & GlobalVariable.LoginComputerID & " (LogID, GroupType, DataType, " _
                & "FromRegionID, FromProductLevelID, ToProductLevelID, FileName,   LogDateTime) " _
                & " Select tl.LogID, tl.GroupType, tl.DataType, pr.RegionID, tl.FromShopID, tl.DestinationShopID, " _
                & " tl.FileName, tl.LogDateTime " _
                & " From ProductRegion pr, TransferDataLog tl " _
                & " Where tl.GroupType = " & EnumTransferDataGroupType.ImportShopDataGroup _
                & " AND tl.ResultCode = 2 AND " _
                & " tl.LogDateTime >= " & fromDateTime _
                & " AND  tl.LogDateTime < " & toDateTime _
                & " AND pr.ProductLevelID = tl.FromShopID AND " _
                & " pr.RegionID <> " & currentRegionID

        'Execute SQL Command
        DBUtil.sqlExecute(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Builds the daily report grid by pairing every active shop or inventory location in
    ''' currentRegionID with each imported data type, then left-joining the loaded imports it
    ''' received. The shape matches the monthly grid without the day column, and a pair with no
    ''' import still appears once with NULL detail columns.
    ''' </summary>
    Public Function GenerateImportDetailReportByDate(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal currentRegionID As Integer) As DataTable

        Dim sSQL As String

        sSQL = "Select pr.RegionID, pr.RegionName, pl.ProductLevelID, pl.ProductLevelName, tdt.DataType, " _
            & "tdd.* From ProductRegion pr " _
            & "INNER JOIN ProductLevel pl ON pr.ProductLevelID = pl.ProductLevelID " _
            & " INNER JOIN TransferLogImportDataTypeTemp" & GlobalVariable.LoginComputerID & " tdt ON " _
            & " pl.ProductLevelID <> 0 AND tdt.DataType <> 0  " _
            & "LEFT OUTER JOIN TransferLogImportDetailTemp" & GlobalVariable.LoginComputerID & " tdd  ON pl.ProductLevelID = tdd.ToProductLevelID " _
            & " AND tdt.DataType = tdd.DataType " _
            & "Where pl.Deleted = 0 AND (pl.IsShop = 1 OR pl.IsInv = 1) " _
            & " AND pr.RegionID = " & currentRegionID _
            & " Order by pr.RegionName, pl.ProductLevelName, tdt.DataType "

        Return DBUtil.List(sSQL, objCnn)

    End Function

    ''' <summary>
    ''' Lists the individual files behind one report cell. For the send folder it returns files
    ''' addressed to productLevelID and names the sending location. Otherwise it returns files
    ''' produced by productLevelID and names the receiving location. Only active shops or inventory
    ''' points that have files appear, and a file whose type is missing from TransferDataType is
    ''' left out.
    ''' </summary>
    Public Function ListFileInfoforImportExportFileDataReport(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal isFromSendFolder As Boolean, ByVal productLevelID As Integer) As DataTable
        Dim sSQL, toFromConditionStr As String
        If isFromSendFolder Then
            toFromConditionStr = " pl.ProductLevelID = efr.FromProductLevelID AND efr.ToProductLevelID = " & productLevelID & " "
        Else
            toFromConditionStr = " pl.ProductLevelID = efr.ToProductLevelID ANd efr.FromProductLevelID = " & productLevelID & " "
        End If

        sSQL = "Select pl.ProductLevelID, pl.ProductLevelName, efr.DataType, td.DataTypeName, efr.FileName, " _
            & " efr.FileDateTime From ProductLevel pl, ImportExportFileReportTemp" & GlobalVariable.LoginComputerID & " efr, " _
            & "TransferDataType td Where pl.Deleted = 0 AND (pl.IsShop = 1 OR pl.IsInv = 1) AND " _
            & toFromConditionStr _
            & " AND  efr.DataType = td.DataTypeID Order by pl.ProductLevelName, efr.DataType "

        Return DBUtil.List(sSQL, objCnn)
    End Function

    ''' <summary>
    ''' Lists imports received by productLevelID around viewDate, naming each sending location, from
    ''' rows already loaded into the detail table. Both date bounds are inclusive, so an entry
    ''' logged exactly at the upper bound is also listed.
    ''' </summary>
    Public Function ListFileInfoforImportDetailReport(ByVal objCnn As MySql.Data.MySqlClient.MySqlConnection, ByVal productLevelID As Integer, ByVal viewDate As Date) As DataTable
        Dim sSQL As String
        Dim fromDateTime As String
        Dim toDateTime As String
        fromDateTime = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(viewDate)
        toDateTime = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(viewDate.AddDays(1))

        ' LogDateTime is returned as FileDateTime so these columns match those of the folder file
        ' list.
        sSQL = "Select pl.ProductLevelID, pl.ProductLevelName, tdd.DataType, td.DataTypeName, " _
            & " tdd.FileName, tdd.LogDateTime as FileDateTime From ProductLevel pl, TransferLogImportDetailTemp" & GlobalVariable.LoginComputerID & " tdd, " _
            & "TransferDataType td Where pl.Deleted = 0 AND (pl.IsShop = 1 OR pl.IsInv = 1) AND " _
            & " pl.ProductLevelID = tdd.FromProductLevelID AND tdd.ToProductLevelID = " & productLevelID _
            & " AND  tdd.LogDateTime >= " & fromDateTime _
            & " AND tdd.LogDateTime <= " & toDateTime _
            & " AND  tdd.DataType = td.DataTypeID Order by pl.ProductLevelName, tdd.DataType "

        Return DBUtil.List(sSQL, objCnn)
    End Function

End Class
