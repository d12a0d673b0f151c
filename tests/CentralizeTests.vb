''' <summary>
''' Runs the program with CentralizeMode set to 1 on an HQ database whose region seed names pmd_c2
''' and pmd_c3, and checks where transferred data ends up. The direct-link wizard writes straight
''' into the branch databases and logs each attempt in the HQ's TransferLog tables. The plain export
''' wizard writes a batch of files that the Import Branch toolbar command then loads. By the
''' assertions, shops 1 and 2 are the sources, shops 3 and 4 share pmd_c2, and shop 5 uses pmd_c3.
''' </summary>
Public Class CentralizeTests
    Private Const Centralize As String = "<entry name=""CentralizeMode"">1</entry>"

    <Fact>
    Public Sub TransferFromBranchWritesIntoTheBranchDatabasesAndLogsHere()
        CreateDatabase("pmd_hq", RegionSeed("pmd_hq", "pmd_c2", "pmd_c3"))
        CreateDatabase("pmd_c2")
        ' With pmd_c3 dropped, transfers to shop 5 fail and are logged with Success 0, while the
        ' others still go through.
        Exec("", "DROP DATABASE IF EXISTS pmd_c3")
        Dim buttons As Boolean
        RunProgram(SettingsXml("pmd_hq", NewExchangeDirectory(), extra:=Centralize),
                   Sub(main)
                       ' Read inside the callback while the main form is live, and asserted only
                       ' after RunProgram returns.
                       buttons = main.tbbTransferDataFromBranch.Visible AndAlso main.tbbImportDataFromSendFolder.Visible
                       Dim wizard As New frmExportDataWizzard(frmExportDataWizzard.ExportDataWizzardFormType.TransferDataDirectLink)
                       wizard.Show()
                       wizard.chkSelectAllRegion.Checked = True
                       wizard.xcmdExportNext.PerformClick()
                       ' Two data types, two source shops and three target shops give the 6 logs
                       ' and 12 detail rows counted below.
                       wizard.lvwExportData.Items(0).Checked = True
                       wizard.lvwExportData.Items(1).Checked = True
                       wizard.xcmdExportNext.PerformClick()
                       wizard.xcmdExportData.PerformClick()
                   End Sub)
        Assert.True(buttons)
        ' Shop 1's products went to the database of shops 3 and 4; shop 2 has none.
        Assert.Equal("100,101", Scalar("pmd_c2", "Select Group_Concat(ProductID Order by ProductID) From Products").ToString())
        Assert.Equal(1L, CLng(Scalar("pmd_c2", "Select Count(*) From Staffs")))
        ' Two source shops times three target shops, two data types each; shop 5's database is missing.
        Assert.Equal(6L, CLng(Scalar("pmd_hq", "Select Count(*) From TransferLog")))
        ' Min(Success) per target is 1 only when every transfer to that shop succeeded, so shop 5
        ' alone shows 0.
        Assert.Equal("3:1,4:1,5:0", String.Join(",", Query("pmd_hq", "Select ToProductLevelID, Min(Success) From TransferLogDetail Group by ToProductLevelID").Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & r(1))))
        ' Shop 5's failures still leave their detail rows: 6 logs × 2 types = 12.
        Assert.Equal(12L, CLng(Scalar("pmd_hq", "Select Count(*) From TransferLogDetail")))
    End Sub

    <Fact>
    Public Sub ExportInCentralizeModeWritesABatchAndImportBranchFillsTheBranchDatabases()
        CreateDatabase("pmd_hq", RegionSeed("pmd_hq", "pmd_c2", "pmd_c3"))
        CreateDatabase("pmd_c2")
        CreateDatabase("pmd_c3")
        Dim exchange As String = NewExchangeDirectory()
        RunProgram(SettingsXml("pmd_hq", exchange, extra:=Centralize),
                   Sub(main)
                       Dim wizard As New frmExportDataWizzard(frmExportDataWizzard.ExportDataWizzardFormType.ExportDataWizzard)
                       wizard.Show()
                       wizard.chkSelectAllRegion.Checked = True
                       wizard.xcmdExportNext.PerformClick()
                       wizard.lvwExportData.Items(1).Checked = True
                       wizard.xcmdExportNext.PerformClick()
                       wizard.xcmdExportData.PerformClick()
                       ClickToolbar(main, main.tbbImportDataFromSendFolder)
                   End Sub)
        ' One batch detail row per source shop, with shop 1's first.
        Assert.Equal("1,2", Scalar("pmd_hq", "Select Group_Concat(ShopID Order by BatchID) From TransferDataLogBatchDetail").ToString())
        ' Log rows joined to their batch and source shop: 2 sources × 3 targets = 6.
        Assert.Equal(6L, CLng(Scalar("pmd_hq", "Select Count(*) From TransferDataLogForCentralize tl, TransferDataLogBatchDetail tb Where tl.BatchID = tb.BatchID AND tl.FromShopID = tb.ShopID AND tl.DataType = 2")))
        ' Shop 1's report, over a window from yesterday to tomorrow, lists one row per target
        ' shop.
        Assert.Equal(3, ListBatch("pmd_hq", 1).Rows.Count)
        ' Import Branch marks each file's row imported, with its time.
        Assert.Equal(3, ListBatch("pmd_hq", 1).Rows.Cast(Of DataRow).Count(Function(r) CInt(r("LogResultCode")) = 2 AndAlso Not IsDBNull(r("ImportDateTime"))))
        ' Each file went into the database of its target shop, then to Backup.
        Assert.Equal(4L, CLng(Scalar("pmd_c2", "Select Count(*) From TransferDataLog Where GroupType = 2")))
        ' pmd_c2 took 2 sources × shops 3 and 4 = 4 files; pmd_c3 took 2 sources × shop 5 = 2.
        Assert.Equal(2L, CLng(Scalar("pmd_c3", "Select Count(*) From TransferDataLog Where GroupType = 2")))
        Assert.Equal(1L, CLng(Scalar("pmd_c3", "Select Count(*) From Staffs")))
        Assert.Empty(Directory.GetFiles(Path.Combine(exchange, "Send")))
        Assert.Equal(6, Directory.GetFiles(Path.Combine(exchange, "Backup")).Length)
    End Sub

    Private Shared Function ListBatch(database As String, shopID As Integer) As DataTable
        Using conn = Connect(database)
            Return New ManageUserTransferLogMySQL().GetTransferBatchDetailReport(conn, pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddDays(-1)), pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddDays(1)), shopID)
        End Using
    End Function
End Class
