Imports System.IO
Imports MySql.Data.MySqlClient
Imports POSMySQL.POSControl
Imports pRoMiSe_ManageData

Namespace Global.pRoMiSe_ManageData_Class
    ''' <summary>
    ''' The export and import engine. Data files go through the exchange directory's Send/,
    ''' Receive/ and Backup/ folders, named
    ''' &lt;ToRegionID&gt;_&lt;DataTypeID&gt;_&lt;FromShopID&gt;_&lt;ToShopID&gt;_&lt;yyyyMMddHHmmss&gt;.xml. A data file
    ''' is a DataSet written with its schema: one table a database table, and the table
    ''' TransferDataInfo with the sender's log ID, export time and staff ID for each data type.
    ''' </summary>
    Public Class pRoMiSeExportImportDataProcess
        ''' <summary>
        ''' The table a data file carries its export details in. WriteDataSet skips it, and
        ''' ImportFile reads its first row for the sender's log ID, export time and staff ID.
        ''' </summary>
        Private Const InfoTableName As String = "TransferDataInfo"
        ''' <summary>
        ''' The table of an Export Log Status file. It is never written as data: ImportFile reads
        ''' its rows to mark the sender's export log rows imported.
        ''' </summary>
        Private Const ExportLogStatusTableName As String = "UpdateExportLogStatus"
        ''' <summary>
        ''' The engine's IDs for the data types it builds in a special way; types 1 to 4 are plain
        ''' table reads.
        ''' </summary>
        Private Const DataTypeSelectedProduct As Integer = 24
        Private Const DataTypeTransferSetting As Integer = 25
        Private Const DataTypeSQLFile As Integer = 26
        Private Const DataTypeExportLogStatus As Integer = 27
        ''' <summary>
        ''' ResultCode values written to TransferDataLog and TransferDataLogForCentralize.
        ''' LastExportTime counts every row except ResultFailed.
        ''' </summary>
        Private Const ResultExported As Integer = 1
        Private Const ResultImported As Integer = 2
        Private Const ResultFailed As Integer = 3

        ''' <summary>
        ''' One entry of the engine's catalogue. Tables gives the tables read for the type, in the
        ''' order they go into the file and are later written.
        ''' </summary>
        Private Class DataTypeInfo
            Public ID As Integer
            Public Name As String
            Public Description As String
            Public Tables() As String
        End Class

        ''' <summary>
        ''' Shared by Product and Selected Product, so both read and write the same tables in the
        ''' same order: groups, departments, products, then prices and components.
        ''' </summary>
        Private Shared ReadOnly ProductTables() As String = {"ProductGroup", "ProductDept", "Products", "ProductPrice", "PComponentGroup", "ProductComponent"}
        ''' <summary>
        ''' SQL File and Export Log Status have no tables, so ReadDataTypeTables returns an empty
        ''' DataSet for them. Their files are made from a script or from a DataSet the report class
        ''' supplies.
        ''' </summary>
        Private Shared ReadOnly DataTypes() As DataTypeInfo = {
            NewDataType(1, "Product", "Product groups, departments, products, prices and components of the sending shop", ProductTables),
            NewDataType(2, "Staff", "Staff of the chain", {"Staffs"}),
            NewDataType(3, "Member", "Members of the chain", {"Members"}),
            NewDataType(4, "Shop Profile", "Shop, company profile and region of the sending shop", {"ProductLevel", "CompanyProfile", "ProductRegion"}),
            NewDataType(DataTypeSelectedProduct, "Selected Product", "Chosen products with their groups, departments, prices and components", ProductTables),
            NewDataType(DataTypeTransferSetting, "Transfer Data Type Setting", "Data type groups and their data types", {"TransferDataTypeGroupSetting", "TransferDataTypeSetting"}),
            NewDataType(DataTypeSQLFile, "SQL File", "SQL script made from a master file", {}),
            NewDataType(DataTypeExportLogStatus, "Export Log Status", "Acknowledges the files a region imported to their sender", {})}

        ''' <summary>The data types a terminal's database receives from its shop.</summary>
        Private Shared ReadOnly TerminalDataTypes() As Integer = {1, 2, 4}

        Private ReadOnly _ipAddress As String
        Private ReadOnly _databaseName As String
        Private ReadOnly _exchangeDirectory As String
        Private ReadOnly _currentDirectory As String
        Private ReadOnly _maxFileDayInBackup As Integer
        Private ReadOnly _programFor As ProgramFor
        ''' <summary>
        ''' Each engine owns its helper objects; database connections are passed in or opened for
        ''' each call.
        ''' </summary>
        Private ReadOnly DBUtil As New CDBUtil
        Private ReadOnly TransferLog As New ManageTransferLogMySQL
        Private ReadOnly UserTransferLog As New ManageUserTransferLogMySQL
        Private ReadOnly ImportLog As New ImportLogMySQLClass
        Private ReadOnly ReportSQL As New ListImportExportFileInFolderAndImportDetailMySQL

        Public Property ManageDataType As ManageDataTypeMode = ManageDataTypeMode.Normal

        ''' <summary>
        ''' Only the settings are stored; no connection is opened here.
        ''' </summary>
        Public Sub New(ByVal ipAddress As String, ByVal databaseName As String, ByVal regionID As Integer, ByVal computerID As Integer,
                       ByVal exchangeDirectory As String, ByVal currentDirectory As String, ByVal maxFileDayInBackup As Integer, ByVal programFor As ProgramFor)
            _ipAddress = ipAddress
            _databaseName = databaseName
            _exchangeDirectory = exchangeDirectory
            _currentDirectory = currentDirectory
            _maxFileDayInBackup = maxFileDayInBackup
            _programFor = programFor
        End Sub

        ''' <summary>
        ''' Writes an empty settings file when none exists, so that the defaults can be stored in it.
        ''' </summary>
        Public Shared Sub CheckAndCreateXMLSettingConfig(ByVal settingFilePath As String)
            ' An existing file is left as it is, whatever it holds.
            If Not File.Exists(settingFilePath) Then
                File.WriteAllText(settingFilePath, "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf & "<profile />" & vbCrLf)
            End If
        End Sub

#Region "Data types"
        Private Shared Function NewDataType(ByVal id As Integer, ByVal name As String, ByVal description As String, ByVal tables() As String) As DataTypeInfo
            Return New DataTypeInfo With {.ID = id, .Name = name, .Description = description, .Tables = tables}
        End Function

        Private Shared Function FindDataType(ByVal dataTypeID As Integer) As DataTypeInfo
            ' Returns Nothing for an ID outside the catalogue, which each caller has to handle.
            Return DataTypes.FirstOrDefault(Function(d) d.ID = dataTypeID)
        End Function

        Public Function ReturnDataTypeName(ByVal dataTypeID As Integer) As String
            Dim info As DataTypeInfo = FindDataType(dataTypeID)
            ' An unknown ID falls back to its number as text, so 99 gives "99".
            If info Is Nothing Then Return CStr(dataTypeID)
            Return info.Name
        End Function

        ''' <summary>
        ''' The name in TransferDataType when it has one, else the engine's own name.
        ''' </summary>
        Public Function ReturnDataTypeName(ByVal conn As MySqlConnection, ByVal dataTypeID As Integer) As String
            Dim dt As DataTable = ListSQL("Select DataTypeName From TransferDataType Where DataTypeID = @p0", conn, Nothing, dataTypeID)
            ' A missing row, a NULL name and an empty name all fall back to the catalogue.
            If dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)("DataTypeName")) AndAlso CStr(dt.Rows(0)("DataTypeName")) <> "" Then
                Return CStr(dt.Rows(0)("DataTypeName"))
            End If
            Return ReturnDataTypeName(dataTypeID)
        End Function

        Public Function ReturnDataTypeDescription(ByVal dataTypeID As Integer) As String
            Dim info As DataTypeInfo = FindDataType(dataTypeID)
            ' An unknown ID gives an empty description.
            If info Is Nothing Then Return ""
            Return info.Description
        End Function
#End Region

#Region "Folders, file names and error log"
        Private Function ExchangeFolder(ByVal name As String) As String
            Dim folder As String = Path.Combine(_exchangeDirectory, name)
            ' CreateDirectory does nothing when the folder exists, so every caller gets a folder
            ' that exists, even before any file arrived.
            Directory.CreateDirectory(folder)
            Return folder
        End Function

        Private Shared Function NewFileName(ByVal toRegionID As Integer, ByVal dataTypeID As Integer, ByVal fromShopID As Integer, ByVal toShopID As Integer,
                                            ByVal fileTime As Date, ByVal extension As String) As String
            ' Region 3, data type 1, shop 10 to shop 12 at 09:30:00 give
            ' "3_1_10_12_<yyyyMMdd>093000.xml". Times go to the second, so two exports of one type
            ' between the same shops in the same second get the same name.
            Return toRegionID & "_" & dataTypeID & "_" & fromShopID & "_" & toShopID & "_" & fileTime.ToString("yyyyMMddHHmmss") & extension
        End Function

        ''' <summary>
        ''' ToRegionID, DataTypeID, FromShopID and ToShopID of a file name, or Nothing when the name
        ''' is not one of the program's.
        ''' </summary>
        Friend Shared Function FileNameParts(ByVal filePath As String) As Integer()
            ' A name such as "3_1_10_12_x.xml" gives {3, 1, 10, 12}, and "report.xml" gives
            ' Nothing. The fifth part is not checked here, and negative numbers pass TryParse.
            Dim parts() As String = Path.GetFileNameWithoutExtension(filePath).Split("_"c)
            ' Four slots, 0 to 3, one for each numeric part.
            Dim numbers(3) As Integer
            If parts.Length <> 5 Then Return Nothing
            For i As Integer = 0 To 3
                If Not Integer.TryParse(parts(i), numbers(i)) Then Return Nothing
            Next
            Return numbers
        End Function

        ''' <summary>
        ''' The data and SQL files waiting in a folder, from one sending shop or from all with -1, in
        ''' the order of their names.
        ''' </summary>
        Friend Shared Function ExchangeFiles(ByVal folder As String, Optional ByVal fromShopID As Integer = -1) As String()
            ' Names are sorted as text, not as numbers. "10_..." sorts before "3_...", and the
            ' files of one pair of shops and one type come out oldest first, because their names
            ' differ only in the time.
            Return Directory.GetFiles(folder).Where(Function(f) (f.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) OrElse f.EndsWith(".sql", StringComparison.OrdinalIgnoreCase)) AndAlso
                                                        FileNameParts(f) IsNot Nothing AndAlso (fromShopID = -1 OrElse FileNameParts(f)(2) = fromShopID)).
                                                  OrderBy(Function(f) Path.GetFileName(f)).ToArray()
        End Function

        Private Shared Sub MarkDelivered(ByVal filePath As String)
            ' Renaming to .bak takes the file out of ExchangeFiles, which keeps only .xml and
            ' .sql, so it is never imported or copied twice. An older .bak of the same name is
            ' replaced.
            Dim bakPath As String = Path.ChangeExtension(filePath, ".bak")
            If File.Exists(bakPath) Then File.Delete(bakPath)
            File.Move(filePath, bakPath)
        End Sub

        Private Sub WriteErrorLog(ByVal message As String)
            Try
                ' A failure to write the log is swallowed, so logging never turns a handled error
                ' into a new exception.
                File.AppendAllText(Path.Combine(_currentDirectory, "ErrorLog.txt"), Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message & Environment.NewLine)
            Catch
            End Try
        End Sub
#End Region

#Region "Reading and writing data"
        Private Shared Function ParseSQLDate(ByVal text As String) As Date?
            If String.IsNullOrWhiteSpace(text) Then Return Nothing
            ' Quotes are trimmed first, so the quoted literals that FormatDateForMySQL and
            ' FormatDateTimeForMySQL return parse here. Any other format throws FormatException,
            ' which the export callers catch and log.
            Return Date.ParseExact(text.Trim().Trim("'"c), {"yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"}, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None)
        End Function

        ''' <summary>
        ''' The time of the last export of a data type from one shop to another, or Nothing.
        ''' </summary>
        Private Shared Function LastExportTime(ByVal conn As MySqlConnection, ByVal dataTypeID As Integer, ByVal fromShopID As Integer, ByVal toShopID As Integer) As Date?
            ' Failed exports are left out, so a failed run does not move the start of the next
            ' export. An aggregate over no rows still returns one row, with a NULL LastTime, so
            ' Rows(0) always exists.
            Dim dt As DataTable = ListSQL("Select Max(LogDateTime) as LastTime From TransferDataLog Where GroupType = @p0 AND DataType = @p1 AND " &
                                          "FromShopID = @p2 AND DestinationShopID = @p3 AND ResultCode <> @p4", conn, Nothing,
                                          EnumTransferDataGroupType.ExportShopDataGroup, dataTypeID, fromShopID, toShopID, ResultFailed)
            If IsDBNull(dt.Rows(0)("LastTime")) Then Return Nothing
            Return CDate(dt.Rows(0)("LastTime"))
        End Function

        ''' <summary>
        ''' The condition that keeps a table's rows of the sending shop, given as @p0, or for the
        ''' Selected Product data type the rows of the chosen products, given as the first
        ''' productCount parameters.
        ''' </summary>
        Private Shared Function RowCondition(ByVal tableName As String, ByVal dataTypeID As Integer, ByVal productCount As Integer) As String
            Dim products As String
            If dataTypeID = DataTypeSelectedProduct Then
                ' Zero products give "IN (NULL)", which matches no row, so an empty product list
                ' exports empty tables rather than every row.
                products = ParameterList(0, productCount)
                Select Case tableName
                    Case "ProductGroup"
                        ' Keeps the groups of the departments of the chosen products.
                        Return "t.ProductGroupID IN (Select pd.ProductGroupID From ProductDept pd, Products p Where p.ProductDeptID = pd.ProductDeptID AND p.ProductID IN (" & products & "))"
                    Case "ProductDept"
                        ' Keeps the departments of the chosen products; Products, ProductPrice and
                        ' the component tables fall to Case Else below.
                        Return "t.ProductDeptID IN (Select p.ProductDeptID From Products p Where p.ProductID IN (" & products & "))"
                    Case Else
                        Return "t.ProductID IN (" & products & ")"
                End Select
            End If

            ' Subquery for the products of the shop's groups, used by the price and component
            ' tables.
            products = "Select p.ProductID From Products p, ProductDept pd, ProductGroup pg Where p.ProductDeptID = pd.ProductDeptID AND " &
                       "pd.ProductGroupID = pg.ProductGroupID AND pg.ProductLevelID = @p0"
            Select Case tableName
                Case "ProductGroup", "ProductLevel", "ProductRegion"
                    ' These tables hold the shop ID themselves as ProductLevelID.
                    Return "t.ProductLevelID = @p0"
                Case "ProductDept"
                    Return "t.ProductGroupID IN (Select pg.ProductGroupID From ProductGroup pg Where pg.ProductLevelID = @p0)"
                Case "Products"
                    Return "t.ProductDeptID IN (Select pd.ProductDeptID From ProductDept pd, ProductGroup pg Where pd.ProductGroupID = pg.ProductGroupID AND pg.ProductLevelID = @p0)"
                Case "ProductPrice", "PComponentGroup", "ProductComponent"
                    Return "t.ProductID IN (" & products & ")"
                Case "CompanyProfile"
                    ' CompanyProfile rows are matched by CompanyID equal to the shop ID.
                    Return "t.CompanyID = @p0"
                Case Else
                    ' Any other table, such as Staffs or Members, is read whole.
                    Return "1 = 1"
            End Select
        End Function

        Private Shared Function HasUpdateDate(ByVal conn As MySqlConnection, ByVal tableName As String) As Boolean
            ' The table name is compared without case, in the current database only, and checked
            ' afresh each time a table is read.
            Return ListSQL("Select COLUMN_NAME From information_schema.COLUMNS Where TABLE_SCHEMA = DATABASE() AND LOWER(TABLE_NAME) = LOWER(@p0) AND COLUMN_NAME = 'UpdateDate'",
                           conn, Nothing, tableName).Rows.Count > 0
        End Function

        ''' <summary>
        ''' The rows of a data type's tables for one sending shop. Tables with an UpdateDate column
        ''' keep the rows changed from dateFrom and before dateTo; either bound may be open.
        ''' </summary>
        Private Function ReadDataTypeTables(ByVal conn As MySqlConnection, ByVal dataTypeID As Integer, ByVal shopID As Integer,
                                            ByVal dateFrom As Date?, ByVal dateTo As Date?, Optional ByVal productIDs() As Object = Nothing) As DataSet
            Dim ds As New DataSet("pRoMiSeManageData")
            ' An ID outside the catalogue makes FindDataType return Nothing, and the loop throws;
            ' the export callers catch and log it.
            For Each tableName As String In FindDataType(dataTypeID).Tables
                ' values starts as the product IDs for Selected Product, else as the shop ID, so
                ' any date parameters get the next numbers. Two products give @p0 and @p1, and
                ' dateFrom becomes @p2. Selected Product needs productIDs, because a List cannot
                ' be built from Nothing.
                Dim values As New List(Of Object)(If(dataTypeID = DataTypeSelectedProduct, productIDs, New Object() {shopID}))
                Dim strSQL As String = "Select t.* From " & tableName & " t Where " & RowCondition(tableName, dataTypeID, values.Count)
                ' Tables without UpdateDate are read whole for the shop, whatever the bounds.
                If HasUpdateDate(conn, tableName) Then
                    If dateFrom.HasValue Then
                        ' dateFrom is inclusive and dateTo exclusive, so two exports with touching
                        ' bounds cover each change once.
                        strSQL &= " AND t.UpdateDate >= @p" & values.Count
                        values.Add(dateFrom.Value)
                    End If
                    If dateTo.HasValue Then
                        strSQL &= " AND t.UpdateDate < @p" & values.Count
                        values.Add(dateTo.Value)
                    End If
                End If
                Dim dt As DataTable = ListSQL(strSQL, conn, Nothing, values.ToArray())
                ' Named after its table, so WriteDataSet's REPLACE goes into the table of the same
                ' name at the receiver.
                dt.TableName = tableName
                ds.Tables.Add(dt)
            Next
            Return ds
        End Function

        ''' <summary>
        ''' The date bounds of an export: the ones given, or from the last export of the same type
        ''' between the same shops when both are empty.
        ''' </summary>
        Private Shared Sub ExportBounds(ByVal conn As MySqlConnection, ByVal dataTypeID As Integer, ByVal fromShopID As Integer, ByVal toShopID As Integer,
                                        ByVal dateFrom As String, ByVal dateTo As String, ByRef fromBound As Date?, ByRef toBound As Date?)
            ' The last export is used only when both bounds are empty. With just one given, the
            ' other stays open: a DateFrom literal and an empty DateTo give a lower bound and no
            ' upper bound.
            If String.IsNullOrWhiteSpace(dateFrom) AndAlso String.IsNullOrWhiteSpace(dateTo) Then
                fromBound = LastExportTime(conn, dataTypeID, fromShopID, toShopID)
                ' No upper bound, so changes up to the time of reading are included.
                toBound = Nothing
            Else
                fromBound = ParseSQLDate(dateFrom)
                toBound = ParseSQLDate(dateTo)
            End If
        End Sub

        ''' <summary>
        ''' Writes each row of the DataSet's database tables over the row with the same key.
        ''' </summary>
        Private Shared Function WriteDataSet(ByVal conn As MySqlConnection, ByVal trans As MySqlTransaction, ByVal ds As DataSet) As Integer
            Dim rowCount As Integer = 0
            For Each dt As DataTable In ds.Tables
                ' Skips the info and status tables, and any table with no columns, such as one of
                ' an empty DataSet.
                If dt.TableName = InfoTableName OrElse dt.TableName = ExportLogStatusTableName OrElse dt.Columns.Count = 0 Then Continue For
                ' Column names are backtick-quoted, so names that are MySQL keywords still work.
                Dim columns As String = String.Join(", ", dt.Columns.Cast(Of DataColumn).Select(Function(c) "`" & c.ColumnName & "`"))
                ' REPLACE deletes the row with the same primary or unique key before inserting, so
                ' a row is replaced whole. Rows missing from the file stay in the target. The
                ' target table must have every column the file carries.
                Dim strSQL As String = "Replace INTO " & dt.TableName & " (" & columns & ") VALUES (" & ParameterList(0, dt.Columns.Count) & ")"
                For Each row As DataRow In dt.Rows
                    ' ItemArray lists the values in column order, which matches @p0, @p1 and so on
                    ' in the statement.
                    ExecuteSQL(strSQL, conn, trans, row.ItemArray)
                    rowCount += 1
                Next
            Next
            ' Counts rows sent, not rows changed in the target.
            Return rowCount
        End Function

        Private Shared Function NewInfoTable() As DataTable
            Dim info As New DataTable(InfoTableName)
            info.Columns.Add("LogID", GetType(Integer))
            info.Columns.Add("DataTypeID", GetType(Integer))
            info.Columns.Add("FromShopID", GetType(Integer))
            info.Columns.Add("ToShopID", GetType(Integer))
            info.Columns.Add("ExportDateTime", GetType(Date))
            info.Columns.Add("StaffID", GetType(Integer))
            Return info
        End Function

        ''' <summary>
        ''' Logs the export in TransferDataLog and writes the DataSet into Send/. The export time is
        ''' taken before the data is read, so the next export since this one misses no change. When
        ''' the write fails, the file and the log are removed and False is returned.
        ''' </summary>
        Private Function SaveDataSetToSendFolder(ByVal conn As MySqlConnection, ByVal ds As DataSet, ByVal exportTime As Date, ByVal dataTypeID As Integer, ByVal toRegionID As Integer,
                                                 ByVal fromShopID As Integer, ByVal toShopID As Integer, ByVal staffID As Integer, ByVal batchDetailID As Integer,
                                                 Optional ByVal sqlMasterFile As String = Nothing) As Boolean
            Dim fileName As String = NewFileName(toRegionID, dataTypeID, fromShopID, toShopID, exportTime, If(sqlMasterFile Is Nothing, ".xml", ".sql"))
            Dim filePath As String = Nothing
            Dim logID As Integer = -1
            Try
                ' Send/ is created if needed. filePath is set before the log row, so the cleanup
                ' below knows what to delete.
                filePath = Path.Combine(ExchangeFolder("Send"), fileName)
                ' The log row comes first, because its ID goes into the file's info table. Its
                ' time is the export time taken before the data was read.
                logID = TransferLog.InsertNewTransferLog(conn, EnumTransferDataGroupType.ExportShopDataGroup, dataTypeID, fromShopID, toShopID, fileName, staffID,
                                                         pRoMiSeUtil.pRoMiSeUtil.FormatDateTimeForMySQL(exportTime), ResultExported)
                If sqlMasterFile Is Nothing Then
                    Dim info As DataTable = NewInfoTable()
                    ' Values follow the column order of NewInfoTable.
                    info.Rows.Add(logID, dataTypeID, fromShopID, toShopID, exportTime, staffID)
                    ds.Tables.Add(info)
                    ' WriteSchema stores the column types, so ImportFile's ReadXml with ReadSchema
                    ' gets back dates and integers, not text.
                    ds.WriteXml(filePath, XmlWriteMode.WriteSchema)
                Else
                    ' An SQL master file is copied as it is; ds plays no part in this branch.
                    File.Copy(sqlMasterFile, filePath, True)
                End If
                ' -1 means no batch. With a batch, a TransferDataLogForCentralize row is added,
                ' which the centralize import later updates by file name.
                If batchDetailID <> -1 Then
                    ExecuteSQL("Insert INTO TransferDataLogForCentralize(BatchID, FromShopID, DestinationShopID, FileName, ExportDateTime, DataType, LogResultCode) " &
                               "VALUES(@p0, @p1, @p2, @p3, @p4, @p5, @p6)", conn, Nothing, batchDetailID, fromShopID, toShopID, fileName, exportTime, dataTypeID, ResultExported)
                End If
                Return True
            Catch ex As Exception
                WriteErrorLog("Export " & fileName & ": " & ex.Message)
                Try
                    ' Cleanup removes the half-written file and the log row, so LastExportTime
                    ' does not treat a failed export as done. Errors during cleanup are logged
                    ' too, not thrown.
                    If filePath IsNot Nothing AndAlso File.Exists(filePath) Then File.Delete(filePath)
                    If logID <> -1 Then TransferLog.DeleteTransferLog(conn, logID, EnumTransferDataGroupType.ExportShopDataGroup, dataTypeID, fromShopID)
                Catch cleanUpError As Exception
                    WriteErrorLog("Export " & fileName & ": " & cleanUpError.Message)
                End Try
                Return False
            End Try
        End Function
#End Region

#Region "Export"
        Public Function ExportDataToSendFolder(ByVal dataTypeID As Integer, ByVal conn As MySqlConnection, ByVal toRegionID As Integer, ByVal fromShopID As Integer,
                                               ByVal toShopID As Integer, ByVal dateFrom As String, ByVal dateTo As String, ByVal staffID As Integer,
                                               ByVal batchDetailID As Integer, ByVal command As ProgramCommandData) As Boolean
            ' The transfer data type command always sends the Transfer Data Type Setting type,
            ' whatever dataTypeID was passed.
            If command = ProgramCommandData.cmdTransferDataType Then dataTypeID = DataTypeTransferSetting
            Dim ds As DataSet
            ' Taken before the read, so a row changed while the data is read falls after the
            ' logged time and into the next export.
            Dim exportTime As Date = Now
            Try
                Dim fromBound, toBound As Date?
                ExportBounds(conn, dataTypeID, fromShopID, toShopID, dateFrom, dateTo, fromBound, toBound)
                ds = ReadDataTypeTables(conn, dataTypeID, fromShopID, fromBound, toBound)
            Catch ex As Exception
                WriteErrorLog("Export data type " & dataTypeID & " from shop " & fromShopID & " to shop " & toShopID & ": " & ex.Message)
                ' A read failure writes no file and no log row.
                Return False
            End Try
            Return SaveDataSetToSendFolder(conn, ds, exportTime, dataTypeID, toRegionID, fromShopID, toShopID, staffID, batchDetailID)
        End Function

        Public Function ExportDataToSendFolder(ByVal dataTypeID As Integer, ByVal conn As MySqlConnection, ByVal toRegionID As Integer, ByVal fromShopID As Integer,
                                               ByVal toShopID As Integer, ByVal dateFrom As String, ByVal dateTo As String, ByVal staffID As Integer,
                                               ByVal command As ProgramCommandData) As Boolean
            ' -1 means no batch.
            Return ExportDataToSendFolder(dataTypeID, conn, toRegionID, fromShopID, toShopID, dateFrom, dateTo, staffID, -1, command)
        End Function

        ''' <summary>
        ''' One file for each data type; True when all of them were written.
        ''' </summary>
        Public Function ExportDataToSendFolder(ByVal dataTypeIDs() As Integer, ByVal conn As MySqlConnection, ByVal toRegionID As Integer, ByVal fromShopID As Integer,
                                               ByVal toShopID As Integer, ByVal dateFrom As String, ByVal dateTo As String, ByVal staffID As Integer,
                                               ByVal batchDetailID As Integer, ByVal command As ProgramCommandData) As Boolean
            Dim allExported As Boolean = True
            For Each dataTypeID As Integer In dataTypeIDs
                ' A failure is logged by the inner call, and the remaining types are still
                ' exported.
                If Not ExportDataToSendFolder(dataTypeID, conn, toRegionID, fromShopID, toShopID, dateFrom, dateTo, staffID, batchDetailID, command) Then allExported = False
            Next
            Return allExported
        End Function

        ''' <summary>
        ''' The Selected Product data type, limited to the products of the list such as "12, 15".
        ''' </summary>
        Public Function ExportSelectProductDataToSendFolder(ByVal conn As MySqlConnection, ByVal toRegionID As Integer, ByVal fromShopID As Integer, ByVal toShopID As Integer,
                                                            ByVal productIDList As String, ByVal staffID As Integer, ByVal batchDetailID As Integer) As Boolean
            Dim ds As DataSet
            Dim exportTime As Date = Now
            Try
                ' No date bounds: the chosen products are sent in full. Text in the list that is
                ' not a number is dropped.
                ds = ReadDataTypeTables(conn, DataTypeSelectedProduct, fromShopID, Nothing, Nothing, IDList(productIDList))
            Catch ex As Exception
                WriteErrorLog("Export selected products to shop " & toShopID & ": " & ex.Message)
                Return False
            End Try
            Return SaveDataSetToSendFolder(conn, ds, exportTime, DataTypeSelectedProduct, toRegionID, fromShopID, toShopID, staffID, batchDetailID)
        End Function

        ''' <summary>
        ''' Puts the text of an SQL master file into Send/ as the SQL File data type for one pair of
        ''' shops; the receiving region runs it when it imports.
        ''' </summary>
        Public Function GenerateSQLFileToSendFolder(ByVal sqlMasterFile As String, ByVal conn As MySqlConnection, ByVal toRegionID As Integer,
                                                    ByVal fromShopID As Integer, ByVal toShopID As Integer) As Boolean
            ' Nothing is passed for the DataSet because the SQL branch only copies the file; staff
            ' 0 and no batch.
            Return SaveDataSetToSendFolder(conn, Nothing, Now, DataTypeSQLFile, toRegionID, fromShopID, toShopID, 0, -1, sqlMasterFile)
        End Function

        ''' <summary>
        ''' A new batch for one shop's exports in centralize mode.
        ''' </summary>
        Public Function CreateNewBatchDetailForExportData(ByVal conn As MySqlConnection, ByVal shopID As Integer) As Integer
            Dim dt As DataTable = ListSQL("Select Max(BatchID) as MaxID From TransferDataLogBatchDetail", conn, Nothing)
            ' The first batch gets 1, and each later one the highest ID plus 1.
            Dim batchID As Integer = If(IsDBNull(dt.Rows(0)("MaxID")), 1, CInt(dt.Rows(0)("MaxID")) + 1)
            ExecuteSQL("Insert INTO TransferDataLogBatchDetail(BatchID, ShopID, CreateBatchDateTime) VALUES(@p0, @p1, @p2)", conn, Nothing, batchID, shopID, Now)
            Return batchID
        End Function

        ''' <summary>
        ''' Copies the waiting files of Send/ whose region is in the list, such as "3, 5", into the
        ''' folder, and marks them delivered.
        ''' </summary>
        Public Sub CopyExportFileToEachRegionFolder(ByVal conn As MySqlConnection, ByVal targetFolder As String, ByVal regionIDList As String)
            ' IDList returns boxed Integers, and Contains compares with Object.Equals, so the
            ' file's boxed Integer region matches. "3, 5" copies the files named "3_..." and
            ' "5_...".
            Dim regionIDs() As Object = IDList(regionIDList)
            For Each filePath As String In ExchangeFiles(ExchangeFolder("Send"))
                If regionIDs.Contains(FileNameParts(filePath)(0)) Then
                    ' An existing file of the same name in the target folder is overwritten. The
                    ' source is then renamed to .bak, so it is not copied again.
                    File.Copy(filePath, Path.Combine(targetFolder, Path.GetFileName(filePath)), True)
                    MarkDelivered(filePath)
                End If
            Next
        End Sub
#End Region

#Region "Import"
        Private Shared Sub ShowProgress(ByVal lblDisplay As Label, ByVal pgbDisplay As ProgressBar, ByVal text As String, ByVal value As Integer, ByVal maximum As Integer)
            ' Maximum is at least 1, so an empty file list never sets it to 0. It is set before
            ' SetDisplayProgress sets the value.
            If pgbDisplay IsNot Nothing Then pgbDisplay.Maximum = Math.Max(maximum, 1)
            TransferImportExportModule.SetDisplayProgress(lblDisplay, pgbDisplay, text, value)
        End Sub

        ''' <summary>
        ''' Imports one file in one transaction: its rows (or its script), the import row of
        ''' TransferDataLog with the sender's log ID, the import log and, when forReceiveFolder, the
        ''' row of the import temp table. A file that fails is rolled back and logged as failed.
        ''' </summary>
        Private Function ImportFile(ByVal conn As MySqlConnection, ByVal filePath As String, ByVal forReceiveFolder As Boolean) As Boolean
            ' parts is never Nothing, because every caller takes its files from ExchangeFiles.
            Dim parts() As Integer = FileNameParts(filePath)
            Dim fileName As String = Path.GetFileName(filePath)
            Dim dataTypeID As Integer = parts(1), fromShopID As Integer = parts(2), toShopID As Integer = parts(3)
            ' One time serves both the success rows and the failure log of this file.
            Dim importTime As String = pRoMiSeUtil.pRoMiSeUtil.FormatDateTimeForMySQL(Now)
            Dim trans As MySqlTransaction = conn.BeginTransaction()
            Try
                Dim senderLogID As Integer = -1, exportStaffID As Integer = 0, rowCount As Integer
                ' An SQL file has no info table, so its last write time stands in as the export
                ' time and the sender's log ID stays -1.
                Dim exportTime As Date = File.GetLastWriteTime(filePath)
                If fileName.EndsWith(".sql", StringComparison.OrdinalIgnoreCase) Then
                    ' The whole script runs as one command, and rowCount is what ExecuteNonQuery
                    ' reports for it.
                    rowCount = ExecuteSQL(File.ReadAllText(filePath), conn, trans)
                Else
                    Dim ds As New DataSet()
                    ds.ReadXml(filePath, XmlReadMode.ReadSchema)
                    ' A data file without the info table or its first row throws here, and the
                    ' file is rolled back and logged as failed.
                    Dim info As DataRow = ds.Tables(InfoTableName).Rows(0)
                    senderLogID = CInt(info("LogID"))
                    exportTime = CDate(info("ExportDateTime"))
                    exportStaffID = CInt(info("StaffID"))
                    ' A status file writes no table. It marks the listed export rows of this
                    ' database imported, which closes the loop for files this side sent.
                    If dataTypeID = DataTypeExportLogStatus Then
                        For Each row As DataRow In ds.Tables(ExportLogStatusTableName).Rows
                            rowCount += TransferLog.UpdateResultCodeInTransferLog(conn, trans, CInt(row("LogID")), EnumTransferDataGroupType.ExportShopDataGroup,
                                                                                  CInt(row("DataType")), CInt(row("FromShopID")), importTime, ResultImported)
                        Next
                    Else
                        rowCount = WriteDataSet(conn, trans, ds)
                    End If
                End If
                ' The import row keeps the sender's log ID, so the import can be matched to its
                ' export row.
                Dim logID As Integer = TransferLog.InsertNewTransferLog(conn, trans, senderLogID, EnumTransferDataGroupType.ImportShopDataGroup, dataTypeID, fromShopID, toShopID,
                                                                        fileName, 0, importTime, ResultImported)
                Dim importLogID As Integer = ImportLog.InsertImportLog(conn, fileName, conn.Database, fromShopID, toShopID, 0,
                                                                       "Import " & ReturnDataTypeName(dataTypeID) & ": " & rowCount & " rows",
                                                                       pRoMiSeUtil.pRoMiSeUtil.FormatDateTimeForMySQL(exportTime), exportStaffID)
                ImportLog.InsertImportLogDetail(conn, importLogID, dataTypeID)
                ' Only data files from Receive/ enter the temp table that drives the status files
                ' sent back. A status file is never acknowledged in turn, so status files do not
                ' bounce between regions.
                If forReceiveFolder AndAlso senderLogID <> -1 AndAlso dataTypeID <> DataTypeExportLogStatus Then
                    ReportSQL.InsertTransferExportLogIntoTempTable(conn, trans, logID, EnumTransferDataGroupType.ImportShopDataGroup, dataTypeID, fromShopID, toShopID, ResultImported)
                End If
                trans.Commit()
            Catch ex As Exception
                ' The rollback undoes the rows of the file, and the failure row is then written
                ' outside any transaction, with sender log ID -1.
                trans.Rollback()
                WriteErrorLog("Import " & fileName & ": " & ex.Message)
                Try
                    TransferLog.InsertNewTransferLog(conn, Nothing, -1, EnumTransferDataGroupType.ImportShopDataGroup, dataTypeID, fromShopID, toShopID, fileName, 0, importTime, ResultFailed)
                Catch logError As Exception
                    WriteErrorLog("Import " & fileName & ": " & logError.Message)
                End Try
                Return False
            End Try
            ' The file is marked delivered only after the commit. A failed file keeps its name and
            ' is tried again on the next import.
            MarkDelivered(filePath)
            Return True
        End Function

        ''' <summary>
        ''' An open connection, or Nothing with the error written to the error log.
        ''' </summary>
        Private Function ConnectOrLogError(ByVal ipAddress As String, ByVal databaseName As String, ByVal work As String) As MySqlConnection
            Try
                Return DBUtil.EstablishConnection(ipAddress, databaseName)
            Catch ex As Exception
                WriteErrorLog(work & ": " & ex.Message)
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' The region of a shop, from ProductRegion, or -1.
        ''' </summary>
        Private Shared Function RegionOfShop(ByVal conn As MySqlConnection, ByVal shopID As Integer) As Integer
            Dim dt As DataTable = ListSQL("Select RegionID From ProductRegion Where ProductLevelID = @p0", conn, Nothing, shopID)
            If dt.Rows.Count = 0 Then Return -1
            Return CInt(dt.Rows(0)("RegionID"))
        End Function

        ''' <summary>
        ''' Imports the files in Receive/ (of one sending shop, or all with -1) into this database,
        ''' then marks the senders synchronized and sends each of them an Export Log Status file.
        ''' </summary>
        Public Function ImportDataFromReceiveFolder(ByVal fromShopID As Integer, ByVal lblDisplay As Label, ByVal pgbDisplay As ProgressBar, ByVal command As ProgramCommandData) As Boolean
            Dim allImported As Boolean = True
            Dim conn As MySqlConnection = ConnectOrLogError(_ipAddress, _databaseName, "Import")
            ' Without a connection nothing is imported and no file is touched.
            If conn Is Nothing Then Return False
            Try
                ' The list is taken once, so files arriving during the run wait for the next one.
                Dim files() As String = ExchangeFiles(ExchangeFolder("Receive"), fromShopID)
                ReportSQL.CreateTransferLogTempForCurrentImport(conn)
                For i As Integer = 0 To files.Length - 1
                    ShowProgress(lblDisplay, pgbDisplay, "Import " & Path.GetFileName(files(i)), i + 1, files.Length)
                    ' One failed file does not stop the others.
                    If Not ImportFile(conn, files(i), True) Then allImported = False
                Next

                ' Each sender with a successful export in this run is marked synchronized.
                For Each row As DataRow In UserTransferLog.ListSuccessfulExportLogFromTransferExportLogTable(conn).Rows
                    UserTransferLog.UpdateSuccessSynchronizeData(conn, Nothing, CInt(row("FromShopID")))
                Next
                ' ToTable(True, ...) keeps each FromShopID and ToShopID pair once, so one status
                ' file goes back for each pair of shops.
                Dim pairs As DataTable = ReportSQL.GetFromAndToShopFromTransferExportLogTempTable(conn).DefaultView.ToTable(True, "FromShopID", "ToShopID")
                For Each pair As DataRow In pairs.Rows
                    Dim senderShopID As Integer = CInt(pair("FromShopID")), receiverShopID As Integer = CInt(pair("ToShopID"))
                    ' The status file goes back to the sender's region, from the receiving shop to
                    ' the sender. Shop 10 sending to shop 12 gives a file from 12 to 10 for the
                    ' region of 10. A sender missing from ProductRegion makes the name start with
                    ' "-1_".
                    If Not SaveDataSetToSendFolder(conn, ReportSQL.ExportUpdateExportLogDataSet(conn, senderShopID, receiverShopID), Now, DataTypeExportLogStatus,
                                                   RegionOfShop(conn, senderShopID), receiverShopID, senderShopID, 0, -1) Then allImported = False
                Next
                ReportSQL.DropTransferLogTempForCurrentImport(conn)
            Catch ex As Exception
                WriteErrorLog("Import: " & ex.Message)
                allImported = False
            Finally
                ' The connection opened here is closed on every path.
                conn.Close()
            End Try
            Return allImported
        End Function

        ''' <summary>
        ''' Centralize mode: imports each file in Send/ into the database of its target shop, as
        ''' ProductRegion names it, and writes the import time and result on the file's
        ''' TransferDataLogForCentralize row here.
        ''' </summary>
        Public Function ImportDataFromSendFolderCentralizeMode(ByVal fromShopID As Integer, ByVal lblDisplay As Label, ByVal pgbDisplay As ProgressBar,
                                                               ByVal command As ProgramCommandData, ByVal ipAddress As String, ByVal databaseName As String) As Boolean
            Dim allImported As Boolean = True
            ' The connection to the database given, which holds the centralize log; each file's
            ' shop gets a connection of its own.
            Dim conn As MySqlConnection = ConnectOrLogError(ipAddress, databaseName, "Import to branch")
            If conn Is Nothing Then Return False
            Try
                ' Only Send/ files of the given sender, or of every sender with -1.
                Dim files() As String = ExchangeFiles(ExchangeFolder("Send"), fromShopID)
                For i As Integer = 0 To files.Length - 1
                    ShowProgress(lblDisplay, pgbDisplay, "Import " & Path.GetFileName(files(i)), i + 1, files.Length)
                    ' The target comes from ToShopID, the fourth part of the name. A shop without
                    ' a ProductRegion row makes Rows(0) throw here, outside the inner Try, which
                    ' ends the loop and leaves through Finally with the exception.
                    Dim target As DataTable = ListSQL("Select IPAddress, DatabaseName From ProductRegion Where ProductLevelID = @p0", conn, Nothing, FileNameParts(files(i))(3))
                    Dim imported As Boolean = False
                    Try
                        Using branchConn As MySqlConnection = DBUtil.EstablishConnection(CStr(target.Rows(0)("IPAddress")), CStr(target.Rows(0)("DatabaseName")))
                            ' False keeps the Receive/ temp table out of it. ImportFile marks the
                            ' file delivered on success, so a failed file stays in Send/.
                            imported = ImportFile(branchConn, files(i), False)
                        End Using
                    Catch ex As Exception
                        WriteErrorLog("Import " & Path.GetFileName(files(i)) & " to branch: " & ex.Message)
                    End Try
                    If Not imported Then allImported = False
                    ' The log row is updated by file name whatever the outcome: Imported on
                    ' success, Failed on any error.
                    ExecuteSQL("Update TransferDataLogForCentralize Set ImportDateTime = @p0, LogResultCode = @p1 Where FileName = @p2", conn, Nothing,
                               Now, If(imported, ResultImported, ResultFailed), Path.GetFileName(files(i)))
                Next
            Finally
                conn.Close()
            End Try
            Return allImported
        End Function

        ''' <summary>
        ''' Moves the delivered (.bak) files of Send/ and Receive/ into Backup/, and deletes backups
        ''' older than the days to keep.
        ''' </summary>
        Public Sub MoveBAKFileFromSendReceiveToBackupFolder(ByVal exchangeDirectory As String)
            Try
                Dim backupFolder As String = Path.Combine(exchangeDirectory, "Backup")
                ' The folder comes from the parameter, while the days to keep come from the
                ' constructor.
                Directory.CreateDirectory(backupFolder)
                For Each folderName As String In {"Send", "Receive"}
                    Dim folder As String = Path.Combine(exchangeDirectory, folderName)
                    If Not Directory.Exists(folder) Then Continue For
                    For Each bakFile As String In Directory.GetFiles(folder, "*.bak")
                        Dim target As String = Path.Combine(backupFolder, Path.GetFileName(bakFile))
                        ' A backup of the same name is replaced by the newer file.
                        If File.Exists(target) Then File.Delete(target)
                        File.Move(bakFile, target)
                    Next
                Next
                For Each backupFile As String In Directory.GetFiles(backupFolder)
                    ' File.Move keeps the last write time, so age counts from when the file was
                    ' last written. With 30 days kept, files last written more than 30 days ago
                    ' are deleted; with 0, every file older than now goes.
                    If File.GetLastWriteTime(backupFile) < Now.AddDays(-_maxFileDayInBackup) Then File.Delete(backupFile)
                Next
            Catch ex As Exception
                WriteErrorLog("Backup: " & ex.Message)
            End Try
        End Sub
#End Region

#Region "Direct transfer"
        Private Function WriteDataSetsToDatabase(ByVal targetConn As MySqlConnection, ByVal dataSets As IEnumerable(Of DataSet)) As Boolean
            ' Every DataSet goes in one transaction, so a failure in any of them leaves the target
            ' unchanged.
            Dim trans As MySqlTransaction = targetConn.BeginTransaction()
            Try
                For Each ds As DataSet In dataSets
                    ' The row count is not needed here; only success or failure counts.
                    WriteDataSet(targetConn, trans, ds)
                Next
                trans.Commit()
                Return True
            Catch ex As Exception
                trans.Rollback()
                WriteErrorLog("Write data to " & targetConn.Database & ": " & ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Reads each criteria's data type for the source shop here and writes it into the target
        ''' shop's database in one transaction there; the transfer is logged here.
        ''' </summary>
        Public Function DirectExportImportData(ByVal criteriaList As List(Of TransferDataCriteria), ByVal conn As MySqlConnection, ByVal targetIPAddress As String,
                                               ByVal targetDatabaseName As String, ByVal fromRegionID As Integer, ByVal toRegionID As Integer,
                                               ByVal fromShopID As Integer, ByVal toShopID As Integer, ByVal staffID As Integer) As Boolean
            Dim success As Boolean
            Try
                Dim dataSets As New List(Of DataSet)
                For Each criteria As TransferDataCriteria In criteriaList
                    Dim fromBound, toBound As Date?
                    ' The bounds are worked out for each data type, so empty dates mean since that
                    ' type's last export between these two shops.
                    ExportBounds(conn, criteria.DataTypeID, fromShopID, toShopID, criteria.DateFrom, criteria.DateTo, fromBound, toBound)
                    ' Everything is read before the target is opened, so a read error never leaves
                    ' a target connection open.
                    dataSets.Add(ReadDataTypeTables(conn, criteria.DataTypeID, fromShopID, fromBound, toBound))
                Next
                Using targetConn As MySqlConnection = DBUtil.EstablishConnection(targetIPAddress, targetDatabaseName)
                    success = WriteDataSetsToDatabase(targetConn, dataSets)
                End Using
            Catch ex As Exception
                WriteErrorLog("Transfer from shop " & fromShopID & " to shop " & toShopID & ": " & ex.Message)
                success = False
            End Try

            ' The log is written whether the transfer worked or not. It has one row for the
            ' transfer and one for each data type, with 1 for success and 0 for failure.
            Dim trans As MySqlTransaction = conn.BeginTransaction()
            Dim logID As Integer = UserTransferLog.InsertTranferLog(conn, trans, fromShopID, toShopID, pRoMiSeUtil.pRoMiSeUtil.FormatDateTimeForMySQL(Now))
            For Each criteria As TransferDataCriteria In criteriaList
                UserTransferLog.InsertTranferLogDataType(conn, trans, logID, fromShopID, toShopID, criteria.DataTypeID, If(success, 1, 0))
            Next
            trans.Commit()
            Return success
        End Function

        ''' <summary>
        ''' Writes the shop's configuration data over the database of each of its terminals that has
        ''' one; False when any terminal failed, the others still done.
        ''' </summary>
        Public Function ExportConfigTableToEachTerminal(ByVal conn As MySqlConnection, ByVal shopID As Integer) As Boolean
            Dim allExported As Boolean = True
            Try
                ' The data is read once and the same DataSets are written to every terminal. Types
                ' 1, 2 and 4 are Product, Staff and Shop Profile.
                Dim dataSets As List(Of DataSet) = TerminalDataTypes.Select(Function(dataTypeID) ReadDataTypeTables(conn, dataTypeID, shopID, Nothing, Nothing)).ToList()
                ' `<> ''` leaves out terminals with an empty DatabaseName, and a NULL name as
                ' well, since a comparison with NULL is never true.
                Dim terminals As DataTable = ListSQL("Select ComputerID, IPAddress, DatabaseName From ComputerName Where ProductLevelID = @p0 AND DatabaseName <> ''", conn, Nothing, shopID)
                For Each terminal As DataRow In terminals.Rows
                    Try
                        Using terminalConn As MySqlConnection = DBUtil.EstablishConnection(CStr(terminal("IPAddress")), CStr(terminal("DatabaseName")))
                            ' Each terminal has its own connection and transaction, so one failing
                            ' terminal does not stop the others.
                            If Not WriteDataSetsToDatabase(terminalConn, dataSets) Then allExported = False
                        End Using
                    Catch ex As Exception
                        WriteErrorLog("Export to terminal " & terminal("ComputerID").ToString() & ": " & ex.Message)
                        allExported = False
                    End Try
                Next
            Catch ex As Exception
                ' A read failure ends the whole export before any terminal is written.
                WriteErrorLog("Export to terminals of shop " & shopID & ": " & ex.Message)
                allExported = False
            End Try
            Return allExported
        End Function
#End Region

#Region "DataSet exchange between databases"
        ''' <summary>
        ''' One DataSet a shop of the region holding the given data types since their last export,
        ''' each described in its TransferDataInfo table.
        ''' </summary>
        Private Function ExportShopDataSets(ByVal conn As MySqlConnection, ByVal regionID As Integer, ByVal dataTypeIDs() As Integer, ByRef dataSets() As DataSet, ByRef message As String) As Boolean
            Try
                Dim result As New List(Of DataSet)
                ' One DataSet for each shop of the region, in shop ID order.
                For Each shop As DataRow In ListSQL("Select ProductLevelID From ProductRegion Where RegionID = @p0 Order by ProductLevelID", conn, Nothing, regionID).Rows
                    Dim shopID As Integer = CInt(shop("ProductLevelID"))
                    Dim ds As New DataSet("pRoMiSeManageData")
                    Dim info As DataTable = NewInfoTable()
                    For Each dataTypeID As Integer In dataTypeIDs
                        ' Taken before the read, as in file exports, so the next export since this
                        ' one misses no change.
                        Dim exportTime As Date = Now
                        ' ToShopID 0 pairs with the 0 put in the info row, which
                        ' RecordDataSetExport logs. ToList is needed because the tables are moved
                        ' out of their DataSet while looping.
                        For Each dt As DataTable In ReadDataTypeTables(conn, dataTypeID, shopID, LastExportTime(conn, dataTypeID, shopID, 0), Nothing).Tables.Cast(Of DataTable).ToList()
                            ' When two data types share a table, the first one's copy is kept. The
                            ' second type still gets its info row below.
                            If ds.Tables.Contains(dt.TableName) Then Continue For
                            ' A DataTable can belong to only one DataSet, so it is removed from
                            ' the one it was read into before it is added here.
                            dt.DataSet.Tables.Remove(dt)
                            ds.Tables.Add(dt)
                        Next
                        ' LogID -1, ToShopID 0 and staff 0 mark a DataSet export rather than a
                        ' file.
                        info.Rows.Add(-1, dataTypeID, shopID, 0, exportTime, 0)
                    Next
                    ds.Tables.Add(info)
                    result.Add(ds)
                Next
                dataSets = result.ToArray()
                Return True
            Catch ex As Exception
                message = ex.Message
                WriteErrorLog("Export data sets of region " & regionID & ": " & ex.Message)
                Return False
            End Try
        End Function

        Public Function AutoExportRedeemRewardPointDataToHQ(ByVal conn As MySqlConnection, ByVal regionID As Integer, ByRef dataSets() As DataSet, ByRef message As String) As Boolean
            ' Data type 3, Member.
            Return ExportShopDataSets(conn, regionID, {3}, dataSets, message)
        End Function

        ''' <summary>
        ''' As AutoExportRedeemRewardPointDataToHQ, for the data types saved by Synchronize Data
        ''' Schedule.
        ''' </summary>
        Public Function SyncData_ExportDataToDataSet(ByVal conn As MySqlConnection, ByVal regionID As Integer, ByRef dataSets() As DataSet, ByRef message As String) As Boolean
            ' The setting is a list such as "1, 3". Numbers outside the catalogue are dropped, so
            ' a bad setting cannot make ReadDataTypeTables throw.
            Dim dataTypeIDs() As Integer = IDList(GlobalVariable.xmlProfile.GetValue("ManageDataSetting", "ExportDataType", "")).Cast(Of Integer).
                                           Where(Function(id) FindDataType(id) IsNot Nothing).ToArray()
            Return ExportShopDataSets(conn, regionID, dataTypeIDs, dataSets, message)
        End Function

        Public Function DirectImportDataSetToDatabase(ByVal conn As MySqlConnection, ByVal programFor As ProgramFor, ByVal direction As TransferDirection, ByVal dataSet As DataSet, ByRef message As String) As Boolean
            ' Writes the DataSet in one transaction; on failure the target is unchanged and the
            ' error is in the error log.
            If WriteDataSetsToDatabase(conn, {dataSet}) Then Return True
            message = "Import data set into " & conn.Database & " failed. Please check error log."
            Return False
        End Function

        Public Function AutoImportDataSetToBranch(ByVal conn As MySqlConnection, ByVal dataSet As DataSet, ByRef message As String) As Boolean
            ' Each of these wrappers ends in the same one-transaction write of the DataSet.
            Return DirectImportDataSetToDatabase(conn, ProgramFor.Branch, TransferDirection.SendFile, dataSet, message)
        End Function

        Public Function AutoImportDataSetToHQ(ByVal conn As MySqlConnection, ByVal dataSet As DataSet, ByRef message As String) As Boolean
            Return DirectImportDataSetToDatabase(conn, ProgramFor.HeadQuarter, TransferDirection.SendFile, dataSet, message)
        End Function

        Public Function SyncData_ImportDataSetToDatabase(ByVal conn As MySqlConnection, ByVal dataSet As DataSet, ByRef message As String) As Boolean
            Return DirectImportDataSetToDatabase(conn, _programFor, TransferDirection.SendFile, dataSet, message)
        End Function

        ''' <summary>
        ''' Records each data type of an exported DataSet in TransferDataLog, so that the next one
        ''' starts after it.
        ''' </summary>
        Private Function RecordDataSetExport(ByVal conn As MySqlConnection, ByVal dataSet As DataSet, ByRef message As String) As Boolean
            Try
                ' One TransferDataLog row for each info row, with an empty file name. The logged
                ' time is the ExportDateTime taken before the read, so the next LastExportTime
                ' starts there.
                For Each info As DataRow In dataSet.Tables(InfoTableName).Rows
                    TransferLog.InsertNewTransferLog(conn, EnumTransferDataGroupType.ExportShopDataGroup, CInt(info("DataTypeID")), CInt(info("FromShopID")), CInt(info("ToShopID")),
                                                     "", CInt(info("StaffID")), pRoMiSeUtil.pRoMiSeUtil.FormatDateTimeForMySQL(CDate(info("ExportDateTime"))), ResultExported)
                Next
                Return True
            Catch ex As Exception
                message = ex.Message
                WriteErrorLog("Record export: " & ex.Message)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Both directions record the export the same way.
        ''' </summary>
        Public Function AutoSetDataInDataSetExportToHQAtBranch(ByVal conn As MySqlConnection, ByVal dataSet As DataSet, ByRef message As String) As Boolean
            Return RecordDataSetExport(conn, dataSet, message)
        End Function

        Public Function AutoSetDataInDataSetExportToBranchAtHQ(ByVal conn As MySqlConnection, ByVal dataSet As DataSet, ByRef message As String) As Boolean
            Return RecordDataSetExport(conn, dataSet, message)
        End Function

        Public Function SyncData_UpdateSuccessSyncData(ByVal conn As MySqlConnection, ByVal dataSet As DataSet, ByRef message As String) As Boolean
            Try
                ' Each sending shop of the DataSet is marked once, however many data types it
                ' sent.
                For Each shopID As Integer In dataSet.Tables(InfoTableName).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("FromShopID"))).Distinct()
                    UserTransferLog.UpdateSuccessSynchronizeData(conn, Nothing, shopID)
                Next
                Return True
            Catch ex As Exception
                message = ex.Message
                WriteErrorLog("Update synchronize data: " & ex.Message)
                Return False
            End Try
        End Function
#End Region
    End Class
End Namespace
