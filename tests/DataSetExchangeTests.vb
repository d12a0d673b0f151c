''' <summary>
''' Checks the automatic exchange in two ways. The engine exports a branch's changed rows as
''' DataSets, imports them into HQ and records the export at the branch. A hidden main-form button
''' pushes data to a branch database.
''' </summary>
Public Class DataSetExchangeTests
    <Fact>
    Public Sub AutoExportSendsMembersChangedSinceTheLastRecordedExport()
        CreateDatabase("pmd_ds1", RegionSeed("pmd_ds1", "pmd_ds2"))
        CreateDatabase("pmd_ds2")
        Dim exchange As String = NewExchangeDirectory()
        Dim engine = ImportTests.Engine("pmd_ds1", exchange)
        Dim message As String = ""
        ' Starts empty; the export call replaces it, with two data sets here.
        Dim dataSets(-1) As DataSet
        Using branch = Connect("pmd_ds1"), hq = Connect("pmd_ds2")
            Assert.True(engine.AutoExportRedeemRewardPointDataToHQ(branch, 1, dataSets, message))
            Assert.Equal(2, dataSets.Length)
            For Each ds In dataSets
                Assert.True(engine.AutoImportDataSetToHQ(hq, ds, message))
                Assert.True(engine.AutoSetDataInDataSetExportToHQAtBranch(branch, ds, message))
            Next
            ' NOW() keeps whole seconds, so waiting over one second puts member 51's UpdateDate
            ' after the recorded export.
            Threading.Thread.Sleep(1100)
            Exec(branch, "INSERT INTO Members (MemberID, MemberCode, UpdateDate) VALUES (51, 'M51', NOW())")
            Assert.True(engine.AutoExportRedeemRewardPointDataToHQ(branch, 1, dataSets, message))
        End Using
        ' One member reached HQ, from the first round; the second round's sets are never imported.
        Assert.Equal(1L, CLng(Scalar("pmd_ds2", "Select Count(*) From Members")))
        Assert.Equal("51", String.Join(",", dataSets(0).Tables("Members").Rows.Cast(Of DataRow).Select(Function(r) r("MemberID"))))
    End Sub

    <Fact>
    Public Sub AutoExportToBranchWritesTheBranchAndRecordsTheExportHere()
        CreateDatabase("pmd_ds1", RegionSeed("pmd_ds1", "pmd_ds2"))
        ' The database that the test button names.
        CreateDatabase("shabu_torronex")
        RunProgram(SettingsXml("pmd_ds1", NewExchangeDirectory()), Sub(main)
                                                                       main.xcmdTestAutoExportToBranch.Visible = True
                                                                       main.xcmdTestAutoExportToBranch.PerformClick()
                                                                   End Sub)
        Assert.Equal(1L, CLng(Scalar("shabu_torronex", "Select Count(*) From Members")))
        ' The branch gets the member but no log; the two export records, with DataType 3, stay at
        ' the source.
        Assert.Equal(0L, CLng(Scalar("shabu_torronex", "Select Count(*) From TransferDataLog")))
        Assert.Equal(2L, CLng(Scalar("pmd_ds1", "Select Count(*) From TransferDataLog Where GroupType = 1 AND DataType = 3")))
    End Sub
End Class
