''' <summary>
''' Drives the export and import engine end to end between two region databases. pmd_a exports
''' through its Send folder, and MoveFiles carries the XML files into pmd_b's Receive folder. pmd_b
''' imports them through the main window's Import Data menu, and the result is checked through its
''' rows, logs, backups and acknowledgement files. Those acknowledgements are then carried back and
''' imported by pmd_a. ImportRuleTests covers a failing file and the cleanup of old backups, and the
''' other test classes reuse Engine.
''' </summary>
Public Class ImportTests
    ''' <summary>
    ''' Builds an engine on the local server with one folder passed for both path arguments and 60
    ''' as the seventh argument. regionID defaults to 1, and callers pass 2 when pmd_b or pmd_rf2
    ''' does the importing.
    ''' </summary>
    Friend Shared Function Engine(database As String, exchange As String, Optional regionID As Integer = 1) As pRoMiSeExportImportDataProcess
        Return New pRoMiSeExportImportDataProcess("127.0.0.1", database, regionID, 1, exchange, exchange, 60, pRoMiSe_ManageData_Class.ProgramFor.HeadQuarter)
    End Function

    ''' <summary>
    ''' Moves every file matching pattern from fromExchange\Send into toExchange\Receive, creating
    ''' Receive first. The files are moved, not copied. File.Move throws if a file of the same name
    ''' is already there, so each exchange pair must start empty.
    ''' </summary>
    Friend Shared Sub MoveFiles(fromExchange As String, toExchange As String, pattern As String)
        Directory.CreateDirectory(Path.Combine(toExchange, "Receive"))
        For Each f As String In Directory.GetFiles(Path.Combine(fromExchange, "Send"), pattern)
            File.Move(f, Path.Combine(toExchange, "Receive", Path.GetFileName(f)))
        Next
    End Sub

    <Fact>
    Public Sub ImportWritesRowsLogsAcknowledgesAndBacksUp()
        ' pmd_a gets the same seed as pmd_b plus a renamed product 100, so seeing that name on
        ' pmd_b later proves the import wrote the row.
        CreateDatabase("pmd_a", RegionSeed("pmd_a", "pmd_b") & "UPDATE Products Set ProductName = 'Green Tea Latte', UpdateDate = NOW() Where ProductID = 100;")
        CreateDatabase("pmd_b", RegionSeed("pmd_a", "pmd_b"))
        Dim exchangeA As String = NewExchangeDirectory(), exchangeB As String = NewExchangeDirectory()
        Using conn = Connect("pmd_a")
            Dim a = Engine("pmd_a", exchangeA)
            ' Two calls make three files: the array exports both data types for the 1,3 pair, and
            ' the second call exports data type 2 alone for the 2,4 pair. That is why the counts
            ' below are three.
            Assert.True(a.ExportDataToSendFolder({1, 2}, conn, 2, 1, 3, "", "", 7, -1, ProgramCommandData.Normal))
            Assert.True(a.ExportDataToSendFolder(2, conn, 2, 2, 4, "", "", 7, -1, ProgramCommandData.Normal))
        End Using
        MoveFiles(exchangeA, exchangeB, "*.xml")

        RunProgram(SettingsXml("pmd_b", exchangeB, 2), Sub(main) main.mniImportData.PerformClick())

        Assert.Equal("Green Tea Latte", Scalar("pmd_b", "Select ProductName From Products Where ProductID = 100"))
        Assert.Equal(3L, CLng(Scalar("pmd_b", "Select Count(*) From Products")))
        ' Each of the three imported files leaves one log row with GroupType 2 and ResultCode 2.
        ' The next check ties each file to an ImportLogDetail row under the exporting staff ID 7.
        Assert.Equal(3L, CLng(Scalar("pmd_b", "Select Count(*) From TransferDataLog Where GroupType = 2 AND ResultCode = 2")))
        Assert.Equal(3L, CLng(Scalar("pmd_b", "Select Count(*) From ImportLog il, ImportLogDetail ild Where il.ImportLogID = ild.ImportLogID AND il.ExportStaffID = 7")))
        Assert.Equal(1L, CLng(Scalar("pmd_b", "Select SuccessSynchronizeDataFrom From ProductRegion Where ProductLevelID = 1")))
        ' Receive is emptied, and every imported file is kept as a .bak in Backup.
        Assert.Empty(Directory.GetFiles(Path.Combine(exchangeB, "Receive")))
        Assert.Equal(3, Directory.GetFiles(Path.Combine(exchangeB, "Backup"), "*.bak").Length)
        ' Only the first nine characters are compared because the rest of each name varies. There
        ' are two prefixes, one per export shop pair rather than one per file, and each carries
        ' its pair reversed (1,3 becomes 3_1 and 2,4 becomes 4_2).
        Dim acknowledgements() As String = Directory.GetFiles(Path.Combine(exchangeB, "Send")).Select(Function(f) Path.GetFileName(f).Substring(0, 9)).OrderBy(Function(f) f).ToArray()
        Assert.Equal({"1_27_3_1_", "1_27_4_2_"}, acknowledgements)

        MoveFiles(exchangeB, exchangeA, "*.xml")
        ' pmd_a imports the acknowledgements without the window. Afterwards its three export log
        ' rows, listed as DataType:ResultCode by type then shop, all carry ResultCode 2.
        Assert.True(Engine("pmd_a", exchangeA).ImportDataFromReceiveFolder(-1, Nothing, Nothing, ProgramCommandData.None))
        Assert.Equal("1:2,2:2,2:2", String.Join(",", Query("pmd_a", "Select DataType, ResultCode From TransferDataLog Where GroupType = 1 AND DataType <> 27 Order by DataType, FromShopID").Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & r(1))))
        ' An acknowledgement is not acknowledged again.
        Assert.Empty(Directory.GetFiles(Path.Combine(exchangeA, "Send"), "*_27_*"))
    End Sub
End Class

Public Class ImportRuleTests
    <Fact>
    Public Sub ABadFileIsRolledBackLoggedAsFailedAndLeftInPlace()
        CreateDatabase("pmd_b", RegionSeed("pmd_a", "pmd_b"))
        Dim exchange As String = NewExchangeDirectory()
        ' Builds the file by hand with three tables: a real Products row with a changed name, a
        ' table the database does not have, and a TransferDataInfo row with log, type, shop, staff
        ' and export-time columns.
        Dim ds As New DataSet("pRoMiSeManageData")
        Dim products = Query("pmd_b", "Select * From Products Where ProductID = 100")
        products.Rows(0)("ProductName") = "Changed"
        products.TableName = "Products"
        ds.Tables.Add(products)
        ds.Tables.Add(New DataTable("NoSuchTable"))
        ds.Tables("NoSuchTable").Columns.Add("ID", GetType(Integer))
        ds.Tables("NoSuchTable").Rows.Add(1)
        ds.Tables.Add(New DataTable("TransferDataInfo"))
        For Each c In {"LogID", "DataTypeID", "FromShopID", "ToShopID", "StaffID"}
            ds.Tables("TransferDataInfo").Columns.Add(c, GetType(Integer))
        Next
        ds.Tables("TransferDataInfo").Columns.Add("ExportDateTime", GetType(Date))
        ds.Tables("TransferDataInfo").Rows.Add(5, 1, 1, 3, 0, Now)
        Directory.CreateDirectory(Path.Combine(exchange, "Receive"))
        ' The name has the same shape as the engine's own export files, and the import does pick
        ' it up from Receive, as the log row below shows.
        Dim badFile As String = Path.Combine(exchange, "Receive", "2_1_1_3_20261201000000.xml")
        ds.WriteXml(badFile, XmlWriteMode.WriteSchema)

        ' The unknown table makes the whole file fail. The Products change is rolled back, so the
        ' name stays at the seeded Green Tea, and the file stays in Receive. Exactly one log row
        ' with ResultCode 3 is written, and no ImportLog row.
        Assert.False(ImportTests.Engine("pmd_b", exchange, 2).ImportDataFromReceiveFolder(-1, Nothing, Nothing, ProgramCommandData.None))
        Assert.Equal("Green Tea", Scalar("pmd_b", "Select ProductName From Products Where ProductID = 100"))
        Assert.True(File.Exists(badFile))
        Assert.Equal("3", Scalar("pmd_b", "Select Group_Concat(ResultCode) From TransferDataLog").ToString())
        Assert.Equal(0L, CLng(Scalar("pmd_b", "Select Count(*) From ImportLog")))
    End Sub

    <Fact>
    Public Sub BackupKeepsDeliveredFilesForTheDaysSet()
        Dim exchange As String = NewExchangeDirectory()
        For Each folder In {"Send", "Receive", "Backup"}
            Directory.CreateDirectory(Path.Combine(exchange, folder))
        Next
        File.WriteAllText(Path.Combine(exchange, "Send", "new.bak"), "")
        File.WriteAllText(Path.Combine(exchange, "Receive", "waiting.xml"), "")
        File.WriteAllText(Path.Combine(exchange, "Backup", "old.bak"), "")
        ' With 10 as the seventh constructor argument, the 11-day-old backup is deleted and the
        ' 9-day-old one kept. new.bak moves from Send into Backup, while the .xml in Receive is
        ' left where it is.
        File.SetLastWriteTime(Path.Combine(exchange, "Backup", "old.bak"), Now.AddDays(-11))
        File.WriteAllText(Path.Combine(exchange, "Backup", "recent.bak"), "")
        File.SetLastWriteTime(Path.Combine(exchange, "Backup", "recent.bak"), Now.AddDays(-9))
        Dim engine As New pRoMiSeExportImportDataProcess("127.0.0.1", "pmd_b", 2, 1, exchange, exchange, 10, pRoMiSe_ManageData_Class.ProgramFor.HeadQuarter)
        engine.MoveBAKFileFromSendReceiveToBackupFolder(exchange)
        Assert.Equal({"new.bak", "recent.bak"}, Directory.GetFiles(Path.Combine(exchange, "Backup")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
        Assert.True(File.Exists(Path.Combine(exchange, "Receive", "waiting.xml")))
    End Sub
End Class
