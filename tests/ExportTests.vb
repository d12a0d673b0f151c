''' <summary>
''' Drives the export wizard against a seeded MySQL database and checks the files in the exchange's
''' Send folder and the rows in TransferDataLog. Each file name holds four underscore-separated
''' numbers, followed by 14 digits and .xml. The second number is the data type, the third the
''' source shop and the fourth the target shop. SendFiles and ReadFile read those files back, and
''' ExportWithWizard clicks through the wizard pages the way each test needs.
''' </summary>
Public Class ExportTests
    Private Shared Function SendFiles(exchange As String, Optional pattern As String = "*.xml") As String()
        Return Directory.GetFiles(Path.Combine(exchange, "Send"), pattern).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray()
    End Function

    Private Shared Function ReadFile(exchange As String, prefix As String) As DataSet
        Dim ds As New DataSet()
        ' Single() throws unless exactly one Send file starts with the prefix; ReadSchema takes
        ' the column types from the schema written into the file.
        ds.ReadXml(Directory.GetFiles(Path.Combine(exchange, "Send"), prefix & "_*.xml").Single(), XmlReadMode.ReadSchema)
        Return ds
    End Function

    ''' <summary>
    ''' Checks one region row and the given data-type rows; in Advance mode an extra Next passes the
    ''' date page with its choices untouched.
    ''' </summary>
    Private Shared Sub ExportWithWizard(regionIndex As Integer, ParamArray dataTypeIndexes() As Integer)
        Dim wizard As New frmExportDataWizzard(frmExportDataWizzard.ExportDataWizzardFormType.ExportDataWizzard)
        wizard.Show()
        wizard.lvwExportRegion.Items(regionIndex).Checked = True
        wizard.xcmdExportNext.PerformClick()
        For Each i As Integer In dataTypeIndexes
            wizard.lvwExportData.Items(i).Checked = True
        Next
        wizard.xcmdExportNext.PerformClick()
        If userExportMode = ExportMode.Advance Then wizard.xcmdExportNext.PerformClick()
        wizard.xcmdExportData.PerformClick()
    End Sub

    <Fact>
    Public Sub WizardWritesAFileForEachTypeAndTargetShop()
        CreateDatabase("pmd_exp", RegionSeed("pmd_exp", "pmd_exp2"))
        Dim exchange As String = NewExchangeDirectory()
        Dim refused As Boolean
        RunProgram(SettingsXml("pmd_exp", exchange), Sub(main)
                                                         ' With the busy flag set, the wizard shows the
                                                         ' refusal message and writes nothing, as the count
                                                         ' of eight files below shows; the flag is cleared by
                                                         ' hand before the real run.
                                                         bolExportDataWorking = True
                                                         ExportWithWizard(0, 0, 1)
                                                         refused = MessageTexts.Any(Function(t) t.StartsWith("Other Export Data Process Running."))
                                                         bolExportDataWorking = False
                                                         ExportWithWizard(0, 0, 1)
                                                     End Sub)
        Assert.True(refused)
        Dim files() As String = SendFiles(exchange)
        ' Region 0 holds target shops 3 and 4: 2 data types × 2 source shops × 2 targets = 8.
        Assert.Equal(8, files.Length)
        For Each pair As String In {"2_1_1_3_", "2_1_1_4_", "2_1_2_3_", "2_1_2_4_", "2_2_1_3_", "2_2_1_4_", "2_2_2_3_", "2_2_2_4_"}
            ' Each name is the prefix plus exactly 18 characters: 14 digits and .xml.
            Assert.Single(files, Function(f) f.StartsWith(pair) AndAlso f.Length = pair.Length + 18)
        Next
        Dim products As DataSet = ReadFile(exchange, "2_1_1_3")
        Assert.Equal({100, 101}, products.Tables("Products").Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ProductID"))).OrderBy(Function(i) i).ToArray())
        Assert.Equal(10, CInt(products.Tables("ProductGroup").Rows.Cast(Of DataRow).Single()("ProductGroupID")))
        Assert.Empty(ReadFile(exchange, "2_1_2_3").Tables("Products").Rows)
        Assert.Equal(8L, CLng(Scalar("pmd_exp", "Select Count(*) From TransferDataLog Where GroupType = 1 AND ResultCode = 1")))
        Assert.Equal(1L, CLng(Scalar("pmd_exp", "Select Count(*) From TransferDataLog Where DataType = 1 AND FromShopID = 1 AND DestinationShopID = 3 AND FileName LIKE '2_1_1_3_%'")))
    End Sub

    <Fact>
    Public Sub AnExportStoppedByAnErrorLetsTheNextOneRun()
        CreateDatabase("pmd_exp", RegionSeed("pmd_exp", "pmd_exp2") & "UPDATE ProductLevel Set ProductLevelName = NULL Where ProductLevelID = 4;")
        Dim exchange As String = NewExchangeDirectory()
        Dim firstError As Exception = Nothing
        RunProgram(SettingsXml("pmd_exp", exchange), Sub(main)
                                                         ' Shop Four has no name to show in the progress.
                                                         firstError = Record.Exception(Sub() ExportWithWizard(0, 1))
                                                         Exec("pmd_exp", "UPDATE ProductLevel Set ProductLevelName = 'Shop Four' Where ProductLevelID = 4")
                                                         ExportWithWizard(0, 1)
                                                     End Sub)
        Assert.NotNull(firstError)
        ' No refusal on the second run means the busy flag was cleared despite the first run's
        ' error.
        Assert.DoesNotContain(MessageTexts, Function(t) t.StartsWith("Other Export Data Process Running."))
        ' Exactly two data-type-2 files to shop 4, one per source shop, so the failed run left
        ' none.
        Assert.Equal(2, SendFiles(exchange, "2_2_*_4_*").Length)
    End Sub

    <Fact>
    Public Sub AdvanceModeExportsBetweenTheChosenDates()
        ' Staff 8 is dated 40 days back, between the dates chosen below.
        CreateDatabase("pmd_exp", RegionSeed("pmd_exp", "pmd_exp2") & "INSERT INTO Staffs (StaffID, StaffCode, UpdateDate) VALUES (8, 'ST8', NOW() - INTERVAL 40 DAY);")
        Dim exchange As String = NewExchangeDirectory()
        RunProgram(SettingsXml("pmd_exp", exchange, extra:="<entry name=""ExportDataMode"">2</entry>"),
                   Sub(main)
                       Dim wizard As New frmExportDataWizzard(frmExportDataWizzard.ExportDataWizzardFormType.ExportDataWizzard)
                       wizard.Show()
                       wizard.lvwExportRegion.Items(1).Checked = True
                       wizard.xcmdExportNext.PerformClick()
                       wizard.lvwExportData.Items(1).Checked = True
                       wizard.xcmdExportNext.PerformClick()
                       Assert.True(wizard.grbExportTimeCriteria.Visible)
                       wizard.optExportDataSelectDate.Checked = True
                       wizard.dtpExportDateFrom.Value = Now.AddDays(-35)
                       ' From is 35 days back and To is 45 days back; with these bounds the file
                       ' still holds staff 8 and no other staff.
                       wizard.dtpExportDateTo.Value = Now.AddDays(-45)
                       wizard.xcmdExportNext.PerformClick()
                       wizard.xcmdExportData.PerformClick()
                   End Sub)
        ' Region 1 is target shop 5, so the data-type-2 file from shop 1 begins 3_2_1_5.
        Dim staff As DataSet = ReadFile(exchange, "3_2_1_5")
        Assert.Equal("8", String.Join(",", staff.Tables("Staffs").Rows.Cast(Of DataRow).Select(Function(r) r("StaffID"))))
    End Sub

    <Fact>
    Public Sub ExportSettingWritesTheSettingFileForEveryShopPair()
        CreateDatabase("pmd_exp", RegionSeed("pmd_exp", "pmd_exp2"))
        Dim exchange As String = NewExchangeDirectory()
        RunProgram(SettingsXml("pmd_exp", exchange, extra:="<entry name=""ExportDataMode"">2</entry>"),
                   Sub(main)
                       Dim frm As New frmSetDataTypeGroup()
                       frm.Show()
                       ' Writes setting data, type 25, for 2 source × 3 target shops = 6 files,
                       ' each with 8 TransferDataTypeSetting rows.
                       frm.xcmdExportTransferDataType.PerformClick()
                       frm.Close()
                   End Sub)
        Dim files() As String = SendFiles(exchange)
        Assert.Equal(6, files.Length)
        Assert.All(files, Sub(f) Assert.Matches("^[23]_25_[12]_[345]_\d{14}\.xml$", f))
        Assert.Equal(8, ReadFile(exchange, "2_25_1_3").Tables("TransferDataTypeSetting").Rows.Count)
    End Sub
End Class

''' <summary>
''' Calls ExportDataToSendFolder directly, without the wizard, to check which Staffs rows it selects
''' and what a failed write leaves behind.
''' </summary>
Public Class ExportRuleTests
    <Fact>
    Public Sub EmptyBoundsTakeRowsChangedSinceTheLastExportWhileNormalModeTakesAll()
        CreateDatabase("pmd_exp", RegionSeed("pmd_exp", "pmd_exp2"))
        Dim exchange As String = NewExchangeDirectory()
        Dim engine = ImportTests.Engine("pmd_exp", exchange)
        Using conn = Connect("pmd_exp")
            ' Here 1 and 3 are the source and target shops of file 2_2_1_3; empty bounds take the
            ' rows changed since the last export to that target.
            Assert.True(engine.ExportDataToSendFolder(2, conn, 2, 1, 3, "", "", 0, -1, ProgramCommandData.Normal))
            ' NOW() keeps whole seconds, so this wait puts staff 8's UpdateDate after the first
            ' export's recorded time.
            Threading.Thread.Sleep(1100)
            Exec(conn, "INSERT INTO Staffs (StaffID, StaffCode, UpdateDate) VALUES (8, 'ST8', NOW())")
            Assert.True(engine.ExportDataToSendFolder(2, conn, 2, 1, 4, "", "", 0, -1, ProgramCommandData.Normal))
            Assert.True(engine.ExportDataToSendFolder(2, conn, 2, 1, 3, "", "", 0, -1, ProgramCommandData.Normal))
            Dim everything As String = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddYears(-20))
            ' Keeps the fourth export to shop 3 at least a second after the third, so its file
            ' does not take the third's name.
            Threading.Thread.Sleep(1100)
            Assert.True(engine.ExportDataToSendFolder(2, conn, 2, 1, 3, everything, pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddDays(1)), 0, -1, ProgramCommandData.Normal))
        End Using
        Dim staffIDs = Directory.GetFiles(Path.Combine(exchange, "Send")).OrderBy(Function(f) f).Select(
            Function(f)
                Dim ds As New DataSet()
                ds.ReadXml(f, XmlReadMode.ReadSchema)
                ' Substring(0, 7) keeps the four single-digit numbers and drops the stamp.
                Return Path.GetFileName(f).Substring(0, 7) & ":" & String.Join(" ", ds.Tables("Staffs").Rows.Cast(Of DataRow).Select(Function(r) r("StaffID")))
            End Function).ToArray()
        ' First to shop 3: all; to shop 4 (never sent before): all; again to shop 3: only the new one; a 20-year range: all.
        Assert.Equal({"2_2_1_3:7", "2_2_1_3:7 8", "2_2_1_3:8", "2_2_1_4:7 8"}, staffIDs.OrderBy(Function(s) s).ToArray())
    End Sub

    <Fact>
    Public Sub AFailedWriteLeavesNoFileAndNoExportLog()
        CreateDatabase("pmd_exp", RegionSeed("pmd_exp", "pmd_exp2") & "DROP TABLE TransferDataLogForCentralize;")
        Dim exchange As String = NewExchangeDirectory()
        Dim engine = ImportTests.Engine("pmd_exp", exchange)
        Using conn = Connect("pmd_exp")
            ' The only changes from a normal run are the dropped TransferDataLogForCentralize
            ' table and 5 in place of -1; the call returns False instead of throwing.
            Assert.False(engine.ExportDataToSendFolder(2, conn, 2, 1, 3, "", "", 0, 5, ProgramCommandData.Normal))
        End Using
        Assert.Empty(Directory.GetFiles(Path.Combine(exchange, "Send")))
        Assert.Equal(0L, CLng(Scalar("pmd_exp", "Select Count(*) From TransferDataLog")))
        ' Lower-cased, so the match does not depend on the case the error text uses for the table
        ' name.
        Assert.Contains("transferdatalogforcentralize", File.ReadAllText(Path.Combine(exchange, "ErrorLog.txt")).ToLower())
    End Sub
End Class
