''' <summary>
''' Checks the transfer report window's report types against data made by real exports and imports.
''' ExportAndImport seeds two regions and places region 1's export files in region 2's Receive
''' folder. Each test opens frmSelectTransferReport inside RunProgram, and Show picks a report by
''' its cboReportType index and flattens lvwReport to text. Rows always puts the column headers
''' first, so a report with no data has length 1. ChooseShop selects one shop's row and reads the
''' file detail list that selection fills.
''' </summary>
Public Class ReportTests
    ''' <summary>
    ''' Each call reselects and clicks, so the rows returned reflect the form's current filters,
    ''' such as a from-date changed between calls.
    ''' </summary>
    Private Shared Function Show(frm As frmSelectTransferReport, report As Integer) As String()
        frm.cboReportType.SelectedIndex = report
        frm.xcmdShowReport.PerformClick()
        Return Rows(frm.lvwReport)
    End Function

    ''' <summary>
    ''' The first string is the column headers and each item adds one more, with subitems joined by
    ''' "|". An empty subitem leaves two bars together, as in East|Shop Five||.
    ''' </summary>
    Private Shared Function Rows(list As ListView) As String()
        Return {String.Join("|", list.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))}.Concat(
               list.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text)))).ToArray()
    End Function

    ''' <summary>
    ''' Selects the first row that has a cell equal to shopName, which fills lvwFileDetail. First
    ''' throws if no row names that shop.
    ''' </summary>
    Private Shared Function ChooseShop(frm As frmSelectTransferReport, shopName As String) As String()
        frm.lvwReport.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Any(Function(s) s.Text = shopName)).Selected = True
        Return Rows(frm.lvwFileDetail)
    End Function

    ''' <summary>Region 1 (pmd_ra) exports Product and Staff to region 2 (pmd_rb), which imports them.</summary>
    Private Shared Sub ExportAndImport(exchangeA As String, exchangeB As String)
        CreateDatabase("pmd_ra", RegionSeed("pmd_ra", "pmd_rb"))
        CreateDatabase("pmd_rb", RegionSeed("pmd_ra", "pmd_rb"))
        Using conn = Connect("pmd_ra")
            Assert.True(ImportTests.Engine("pmd_ra", exchangeA).ExportDataToSendFolder({1, 2}, conn, 2, 1, 3, "", "", 0, -1, ProgramCommandData.Normal))
        End Using
        ' The files are copied, not moved, so pmd_ra's Send still holds them for its send report
        ' and pmd_rb's Receive holds the copies. Nothing is imported here.
        For Each f In Directory.GetFiles(Path.Combine(exchangeA, "Send"))
            Directory.CreateDirectory(Path.Combine(exchangeB, "Receive"))
            File.Copy(f, Path.Combine(exchangeB, "Receive", Path.GetFileName(f)))
        Next
    End Sub

    <Fact>
    Public Sub FileReportsShowAShopARowAndADataTypeAColumn()
        Dim exchangeA = NewExchangeDirectory(), exchangeB = NewExchangeDirectory()
        ExportAndImport(exchangeA, exchangeB)
        Dim sendReport() As String = Nothing, shopFiles() As String = Nothing, receiveReport() As String = Nothing
        RunProgram(SettingsXml("pmd_ra", exchangeA), Sub(main)
                                                         Dim frm As New frmSelectTransferReport()
                                                         frm.Show()
                                                         sendReport = Show(frm, 0)
                                                         shopFiles = ChooseShop(frm, "Shop Three")
                                                         frm.Close()
                                                     End Sub)
        ' The report has a header plus one row per shop in this order. Only Shop Three has files,
        ' so only its row has date-times, one for each data type.
        Assert.Equal(4, sendReport.Length)
        Assert.Equal("Region|Shop|Product|Staff", sendReport(0))
        Assert.Equal("East|Shop Five||", sendReport(1))
        Assert.Equal("South|Shop Four||", sendReport(2))
        Assert.Matches("^South\|Shop Three\|\d{4}-\d\d-\d\d \d\d:\d\d:\d\d\|\d{4}-", sendReport(3))
        ' The detail list has a header plus Shop Three's two files, with the Product file first.
        Assert.Equal(3, shopFiles.Length)
        Assert.StartsWith("Shop One|Product|2_1_1_3_", shopFiles(1))
        ' The working tables are dropped with the form.
        Assert.Equal(0L, CLng(Scalar("pmd_ra", "Select Count(*) From information_schema.TABLES Where TABLE_SCHEMA = 'pmd_ra' AND TABLE_NAME LIKE '%temp1'")))

        RunProgram(SettingsXml("pmd_rb", exchangeB, 2), Sub(main)
                                                            Dim frm As New frmSelectTransferReport()
                                                            frm.Show()
                                                            receiveReport = Show(frm, 1)
                                                            frm.Close()
                                                        End Sub)
        ' pmd_rb's receive report lists the shops that have files waiting in its Receive folder.
        ' The Shop One row carries a varying time, so it is cut back to region and shop before
        ' comparing.
        Assert.Equal({"Region|Shop|Product|Staff", "East|Shop Five||", "North|Shop One", "North|Shop Two||"}, receiveReport.Select(Function(r) If(r.StartsWith("North|Shop One|2"), "North|Shop One", r)).ToArray())
    End Sub

    <Fact>
    Public Sub ImportReportsShowTheDayAndMonthOfEachImport()
        Dim exchangeA = NewExchangeDirectory(), exchangeB = NewExchangeDirectory()
        ExportAndImport(exchangeA, exchangeB)
        Dim month() As String = Nothing, day() As String = Nothing, dayFiles() As String = Nothing, yesterday() As String = Nothing, importLog() As String = Nothing
        RunProgram(SettingsXml("pmd_rb", exchangeB, 2), Sub(main)
                                                            ' The import runs first, through the menu, so the
                                                            ' import reports below have today's data.
                                                            main.mniImportData.PerformClick()
                                                            Dim frm As New frmSelectTransferReport()
                                                            frm.Show()
                                                            month = Show(frm, 2)
                                                            day = Show(frm, 3)
                                                            dayFiles = ChooseShop(frm, "Shop Three")
                                                            ' With the from-date moved to yesterday, the day
                                                            ' report has only its header, because the import
                                                            ' happened today.
                                                            frm.dtpFromDate.Value = Now.AddDays(-1)
                                                            yesterday = Show(frm, 3)
                                                            importLog = Show(frm, 6)
                                                            frm.Close()
                                                        End Sub)
        ' The month report's first column is Day rather than Region.
        Assert.Equal({"Day|Shop|Product|Staff"}, month.Take(1).ToArray())
        ' Shop Four had no import this month and keeps a row without a day.
        Assert.Equal(3, month.Length)
        Assert.Equal("|Shop Four||", month(1))
        Assert.StartsWith(CStr(Now.Day) & "|Shop Three|", month(2))
        Assert.Equal("Region|Shop|Product|Staff", day(0))
        Assert.Equal(3, day.Length)
        Assert.Equal(3, dayFiles.Length)
        Assert.Single(yesterday)
        Assert.Equal(3, importLog.Length)
    End Sub

    <Fact>
    Public Sub LogReportsListTransfersSynchronizationAndBatches()
        CreateDatabase("pmd_hq", RegionSeed("pmd_hq", "pmd_c2", "pmd_c3"))
        CreateDatabase("pmd_c2")
        Dim transfer() As String = Nothing, sync() As String = Nothing, batch() As String = Nothing, allBatches() As String = Nothing
        ' CentralizeMode 1 is added as an extra settings entry for this run only.
        RunProgram(SettingsXml("pmd_hq", NewExchangeDirectory(), extra:="<entry name=""CentralizeMode"">1</entry>"),
                   Sub(main)
                       Dim engine = clsImportExportData
                       ' Exports Staff directly into pmd_c2 on the same server, before the two
                       ' file exports below.
                       engine.DirectExportImportData(New List(Of TransferDataCriteria) From {TransferDataCriteria.NewDataCriteria(2, "", "")}, manageConn, "127.0.0.1", "pmd_c2", 1, 2, 1, 3, 0)
                       ' Each file export gets its own batch from
                       ' CreateNewBatchDetailForExportData, so the unfiltered batch log shows two
                       ' rows under its header.
                       Dim batchID = engine.CreateNewBatchDetailForExportData(manageConn, 1)
                       engine.ExportDataToSendFolder(2, manageConn, 2, 1, 3, "", "", 0, batchID, ProgramCommandData.Normal)
                       engine.ExportDataToSendFolder(2, manageConn, 2, 2, 4, "", "", 0, engine.CreateNewBatchDetailForExportData(manageConn, 2), ProgramCommandData.Normal)
                       Dim frm As New frmSelectTransferReport()
                       frm.Show()
                       transfer = Show(frm, 4)
                       sync = Show(frm, 5)
                       allBatches = Show(frm, 7)
                       ' Choosing the first shop entry in cboFromShop narrows the batch log to the
                       ' Shop One export.
                       frm.cboFromShop.SelectedIndex = 1
                       batch = Show(frm, 7)
                       frm.Close()
                   End Sub)
        Assert.Equal(2, transfer.Length)
        Assert.EndsWith("|Shop One|Shop Three|Staff|1", transfer(1))
        Assert.Equal(5, sync.Length)
        Assert.Equal(2, batch.Length)
        Assert.Contains("|Shop One|Shop Three|Staff|2_2_1_3_", batch(1))
        Assert.Equal(3, allBatches.Length)
        Assert.Contains("|Shop Two|Shop Four|Staff|2_2_2_4_", allBatches(2))
    End Sub
End Class
