''' <summary>
''' Exercises the File To Region form, which hands exported files to other regions. In one mode it
''' copies them into a chosen folder; in the other it turns a master SQL file into SQL files for
''' each shop pair. Prepare seeds pmd_rf, leaves two Staff exports in Send and returns the settings
''' for RunProgram. CopyTo ticks one region row and clicks the copy button, then reports what
''' reached the target folder. The last test imports one generated SQL file into pmd_rf2 to show the
''' other region can run it.
''' </summary>
Public Class RegionFileTests
    ''' <summary>
    ''' exchange is ByRef so each test can inspect the Send folder Prepare created. The two exports
    ''' differ only in their region and destination shop arguments, and ticking the first region
    ''' picks just one of them.
    ''' </summary>
    Private Shared Function Prepare(ByRef exchange As String) As String
        CreateDatabase("pmd_rf", RegionSeed("pmd_rf", "pmd_rf2"))
        exchange = NewExchangeDirectory()
        Using conn = Connect("pmd_rf")
            Dim engine = ImportTests.Engine("pmd_rf", exchange)
            Assert.True(engine.ExportDataToSendFolder(2, conn, 2, 1, 3, "", "", 0, -1, ProgramCommandData.Normal))
            Assert.True(engine.ExportDataToSendFolder(2, conn, 3, 1, 5, "", "", 0, -1, ProgramCommandData.Normal))
        End Using
        Return SettingsXml("pmd_rf", exchange)
    End Function

    ''' <summary>
    ''' A regionIndex of -1 leaves every row unticked. DialogAnswer is set only around the click,
    ''' then put back to OK so later dialogs are not cancelled. The result is the first seven
    ''' characters of each file now in target, comma-joined, or an empty string when nothing
    ''' arrived.
    ''' </summary>
    Private Shared Function CopyTo(target As String, answer As DialogResult, Optional regionIndex As Integer = 0) As String
        Dim frm As New frmSaveExportFileToRegionFolder(frmSaveExportFileToRegionFolder.DisplayFormType.CopyFileToEachRegion)
        frm.Show()
        If regionIndex >= 0 Then frm.lvwExportRegion.Items(regionIndex).Checked = True
        ' The button is enabled directly so the click also runs with no row ticked, which the
        ' no-region case depends on for its message.
        frm.xcmdCopyExportFile.Enabled = True
        frm.fbdlgCopyFolder.SelectedPath = target
        DialogAnswer = answer
        frm.xcmdCopyExportFile.PerformClick()
        DialogAnswer = DialogResult.OK
        frm.Close()
        Return String.Join(",", Directory.GetFiles(target).Select(Function(f) Path.GetFileName(f).Substring(0, 7)))
    End Function

    <Fact>
    Public Sub FileToRegionCopiesOnlyTheTickedRegionsFilesAndMarksThemDelivered()
        Dim exchange As String = Nothing
        Dim target As String = NewExchangeDirectory()
        Dim copied As String = Nothing
        RunProgram(Prepare(exchange), Sub(main) copied = CopyTo(target, DialogResult.OK))
        ' Only the 2_2_1_3 file goes to the ticked first region; the other export stays behind.
        Assert.Equal("2_2_1_3", copied)
        Assert.Contains(MessageTexts, Function(t) t.Contains("Copy file to destination folder success."))
        ' The delivered file is renamed to .bak in Send, leaving one .bak beside the untouched
        ' .xml.
        Assert.Equal({".bak", ".xml"}, Directory.GetFiles(Path.Combine(exchange, "Send")).Select(Function(f) Path.GetExtension(f)).OrderBy(Function(e) e).ToArray())
    End Sub

    <Fact>
    Public Sub FileToRegionWithNoRegionOrACancelledFolderCopiesNothing()
        Dim exchange As String = Nothing
        Dim target As String = NewExchangeDirectory()
        Dim noRegion As String = Nothing, cancelled As String = Nothing, listedWithoutOtherRegions As Integer = -1
        RunProgram(Prepare(exchange), Sub(main)
                                          ' Both calls share one target folder, so each empty
                                          ' result shows that neither attempt copied anything.
                                          noRegion = CopyTo(target, DialogResult.OK, -1)
                                          cancelled = CopyTo(target, DialogResult.Cancel)
                                          ' Once every other region is removed from ProductRegion,
                                          ' the form's region list is expected to be empty.
                                          Exec("pmd_rf", "DELETE FROM ProductRegion WHERE RegionID <> 1")
                                          Dim frm As New frmSaveExportFileToRegionFolder(frmSaveExportFileToRegionFolder.DisplayFormType.CopyFileToEachRegion)
                                          frm.Show()
                                          listedWithoutOtherRegions = frm.lvwExportRegion.Items.Count
                                          frm.Close()
                                      End Sub)
        Assert.Equal(0, listedWithoutOtherRegions)
        Assert.Equal("", noRegion)
        Assert.Equal("", cancelled)
        Assert.Contains(MessageTexts, Function(t) t.Contains("Please select region to copy export file."))
        ' Neither attempt renamed a file in Send, so both exports are still .xml.
        Assert.Equal(2, Directory.GetFiles(Path.Combine(exchange, "Send"), "*.xml").Length)
    End Sub

    <Fact>
    Public Sub CreateSQLFileToRegionWritesASQLFileThatTheOtherRegionRuns()
        Dim exchange As String = Nothing
        Dim master As String = Path.Combine(NewExchangeDirectory(), "master.sql")
        File.WriteAllText(master, "UPDATE Staffs Set StaffFirstName = 'Renamed' Where StaffID = 7; INSERT INTO Members (MemberID, MemberCode) VALUES (51, 'M51');")
        RunProgram(Prepare(exchange), Sub(main)
                                          Dim frm As New frmSaveExportFileToRegionFolder(frmSaveExportFileToRegionFolder.DisplayFormType.CrateSQLFileFromMasterFile)
                                          frm.Show()
                                          frm.lvwExportRegion.Items(0).Checked = True
                                          ' In this mode, ticking one row is enough to enable the
                                          ' button; CopyTo instead enables it by hand.
                                          Assert.True(frm.xcmdCopyExportFile.Enabled)
                                          frm.ofdlgSQLMasterFile.FileName = master
                                          frm.xcmdCopyExportFile.PerformClick()
                                          frm.Close()
                                      End Sub)
        Dim sqlFiles() As String = Directory.GetFiles(Path.Combine(exchange, "Send"), "*.sql").OrderBy(Function(f) f).ToArray()
        ' A single ticked row yields four SQL files, one for each pairing of 1 or 2 with 3 or 4 in
        ' the name. Each file is logged once as DataType 26.
        Assert.Equal({"2_26_1_3", "2_26_1_4", "2_26_2_3", "2_26_2_4"}, sqlFiles.Select(Function(f) Path.GetFileName(f).Substring(0, 8)).ToArray())
        Assert.Equal(4L, CLng(Scalar("pmd_rf", "Select Count(*) From TransferDataLog Where DataType = 26")))

        CreateDatabase("pmd_rf2", RegionSeed("pmd_rf", "pmd_rf2"))
        Dim exchange2 As String = NewExchangeDirectory()
        Directory.CreateDirectory(Path.Combine(exchange2, "Receive"))
        ' Only the first file is imported. It holds both master statements, so the staff rename
        ' and the new member both reach pmd_rf2.
        File.Copy(sqlFiles(0), Path.Combine(exchange2, "Receive", Path.GetFileName(sqlFiles(0))))
        Assert.True(ImportTests.Engine("pmd_rf2", exchange2, 2).ImportDataFromReceiveFolder(-1, Nothing, Nothing, ProgramCommandData.None))
        Assert.Equal("Renamed", Scalar("pmd_rf2", "Select StaffFirstName From Staffs Where StaffID = 7"))
        Assert.Equal(2L, CLng(Scalar("pmd_rf2", "Select Count(*) From Members")))
    End Sub
End Class
