''' <summary>
''' Runs the program's own main through RunProgram and drives its preference, schedule, data-type
''' group, language and tray windows from inside the message loop. After the program closes, it
''' checks the settings file, the test database and module state. Each test rebuilds pmd_tool and
''' writes a fresh settings file with its own exchange folder, and tests run one at a time, so no
''' test sees another's data. Values read inside the steps go into locals and are asserted after
''' RunProgram returns, when the window has closed and the saved settings can be read back.
''' </summary>
Public Class ToolTests
    ''' <summary>
    ''' Rebuilds pmd_tool from the region seed, where shops 1 and 2 of region 1 point to pmd_tool
    ''' and region 2 points to pmd_tool2. RegionID keeps its default of 1, so the program works
    ''' against pmd_tool. Any extra entries land in the ManageDataSetting section.
    ''' </summary>
    Private Shared Function Settings(Optional extra As String = "") As String
        CreateDatabase("pmd_tool", RegionSeed("pmd_tool", "pmd_tool2"))
        Return SettingsXml("pmd_tool", NewExchangeDirectory(), extra:=extra)
    End Function

    <Fact>
    Public Sub PreferenceSavesDaysAndAdvanceMode()
        Dim shownDays As String = Nothing, version As String = Nothing
        RunProgram(Settings("<entry name=""MaxFileDayInBackup"">45</entry>"), Sub(main)
                                                                               Exec("pmd_tool", "Select 1")
                                                                               Dim profile As New AMS.Profile.Xml With {.Name = SettingsPath}
                                                                               ' The file starts with 45, but this overwrites it
                                                                               ' with a non-number before the form reads it. The
                                                                               ' assertion below expects the form to show 60
                                                                               ' instead.
                                                                               profile.SetValue("ManageDataSetting", "MaxFileDayInBackup", "x")
                                                                               Dim frm As New frmSetPreference()
                                                                               frm.Show()
                                                                               shownDays = frm.txtMaxFileDayInBackup.Text
                                                                               version = frm.lblManageDataVersion.Text
                                                                               frm.txtMaxFileDayInBackup.Text = "15"
                                                                               frm.chkExportAdvanceMode.Checked = True
                                                                               ' OK is expected to save 15 days and ExportDataMode
                                                                               ' 2 for the checked advance box, and to set
                                                                               ' userExportMode to Advance. The closer timer closes
                                                                               ' its confirmation box and keeps the box's text for
                                                                               ' the last assertion.
                                                                               frm.xcmdOk.PerformClick()
                                                                               frm.Close()
                                                                           End Sub)
        Assert.Equal("60", shownDays)
        Assert.EndsWith(" = 6.3.0.3", version)
        Dim saved As New AMS.Profile.Xml With {.Name = SettingsPath}
        Assert.Equal("15", saved.GetValue("ManageDataSetting", "MaxFileDayInBackup", ""))
        Assert.Equal("2", saved.GetValue("ManageDataSetting", "ExportDataMode", ""))
        Assert.Equal(ExportMode.Advance, userExportMode)
        Assert.Contains(MessageTexts, Function(t) t.Contains("Save configuration successfully."))
    End Sub

    <Fact>
    Public Sub ScheduleSavesTheSelectionInItsOrderAndShowsItAgain()
        Dim reopened As String = Nothing
        RunProgram(Settings(), Sub(main)
                                   Dim frm As New frmSetScheduleSynchronizeData()
                                   frm.Show()
                                   ' Picks index 2 (Member) and then index 0 (Product, still first
                                   ' after Member leaves the list). This order is saved as "3, 1",
                                   ' the one-based positions in the full list, and comes back on
                                   ' reopening as Member,Product.
                                   frm.lstExportData.SelectedIndex = 2
                                   frm.xcmdSelectExportData.PerformClick()
                                   frm.lstExportData.SelectedIndex = 0
                                   frm.xcmdSelectExportData.PerformClick()
                                   frm.xcmdOk.PerformClick()
                                   Dim again As New frmSetScheduleSynchronizeData()
                                   again.Show()
                                   reopened = String.Join(",", again.lstSelectExportData.Items.Cast(Of Object))
                                   again.Close()
                               End Sub)
        Assert.Equal("3, 1", New AMS.Profile.Xml With {.Name = SettingsPath}.GetValue("ManageDataSetting", "ExportDataType", ""))
        Assert.Equal("Member,Product", reopened)
    End Sub

    <Fact>
    Public Sub ScheduleSkipsASavedTypeThatNoLongerExists()
        Dim selected As String = Nothing, available As String = Nothing
        ' Of the saved "9, 2", type 9 matches no entry and is dropped. Type 2 (Staff) is shown as
        ' selected and is missing from the available list.
        RunProgram(Settings("<entry name=""ExportDataType"">9, 2</entry>"), Sub(main)
                                                                               Dim frm As New frmSetScheduleSynchronizeData()
                                                                               frm.Show()
                                                                               selected = String.Join(",", frm.lstSelectExportData.Items.Cast(Of Object))
                                                                               available = String.Join(",", frm.lstExportData.Items.Cast(Of Object))
                                                                               frm.Close()
                                                                           End Sub)
        Assert.Equal("Staff", selected)
        Assert.Equal("Product,Member,Shop Profile", available)
    End Sub

    <Fact>
    Public Sub ScheduleInCentralizeModeSavesTheTransferTypesToo()
        Dim reopened As String = Nothing
        RunProgram(Settings("<entry name=""CentralizeMode"">1</entry>"), Sub(main)
                                                                            Dim frm As New frmSetScheduleSynchronizeData()
                                                                            frm.Show()
                                                                            ' The transfer lists live on their own tab, which is
                                                                            ' shown here before a transfer type is picked. Index
                                                                            ' 3 (Shop Profile) is saved as "4" under the key the
                                                                            ' program reads back.
                                                                            frm.tbcExportSchedule.SelectedTab = frm.tbpTransferToBranch
                                                                            frm.lstTransferData.SelectedIndex = 3
                                                                            frm.xcmdSelectTransferData.PerformClick()
                                                                            frm.xcmdOk.PerformClick()
                                                                            Dim again As New frmSetScheduleSynchronizeData()
                                                                            again.Show()
                                                                            reopened = String.Join(",", again.lstSelectTransferData.Items.Cast(Of Object))
                                                                            again.Close()
                                                                        End Sub)
        Assert.Equal("4", New AMS.Profile.Xml With {.Name = SettingsPath}.GetValue("ManageDataSetting", "TranferToBranchDataType", ""))
        Assert.Equal("Shop Profile", reopened)
    End Sub

    <Fact>
    Public Sub DataTypeGroupSaveRewritesTheGroupInTheOrderShown()
        RunProgram(Settings(), Sub(main)
                                   Dim frm As New frmSetDataTypeGroup()
                                   frm.Show()
                                   ' The item at index 2 moves up one place. If the group begins
                                   ' as types 1,2,3,4, this gives 1,3,2,4, and removing the new
                                   ' index 2 leaves 1,3,4. That is saved with orderings 1 to 3,
                                   ' matching the rows checked below.
                                   frm.lvwSelectDataType.Items(2).Selected = True
                                   frm.xcmdMoveDataTypeUp.PerformClick()
                                   ' Clears any selection left by the move, so only the item
                                   ' picked next is removed.
                                   frm.lvwSelectDataType.SelectedItems.Cast(Of ListViewItem).ToList().ForEach(Sub(i) i.Selected = False)
                                   frm.lvwSelectDataType.Items(2).Selected = True
                                   frm.xcmdRemoveDataType.PerformClick()
                                   frm.xcmdSaveData.PerformClick()
                                   frm.Close()
                               End Sub)
        Dim rows As DataTable = Query("pmd_tool", "Select DataTypeID, Ordering From TransferDataTypeSetting Where DataTypeGroupFor = 2 AND DataTypeGroupID = 1 Order by Ordering")
        Assert.Equal("1:1,3:2,4:3", String.Join(",", rows.Rows.Cast(Of DataRow).Select(Function(r) r(0) & ":" & r(1))))
    End Sub

    <Fact>
    Public Sub LanguageMenuRelabelsTheMainWindow()
        Dim folder As String = NewExchangeDirectory()
        ' The language file sits in its own folder and holds one Thai text, for language 2, group
        ' 2, ID 13, which the export toolbar button is expected to use.
        File.WriteAllText(Path.Combine(folder, "LangManageData.xml"), "<LangManageData><Text LangID=""2"" Group=""2"" ID=""13"">ส่งออกข้อมูล</Text></LangManageData>")
        Dim thai As String = Nothing, english As String = Nothing
        ' ProgramLanguageFolder belongs to the FrontDataSetting section, but SettingsXml only
        ' places extra entries in ManageDataSetting. The entry is therefore spliced in after
        ' ComputerID by text replacement.
        RunProgram(Settings().Replace("<entry name=""ComputerID"">1</entry>", "<entry name=""ComputerID"">1</entry><entry name=""ProgramLanguageFolder"">" & folder & "</entry>"),
                   Sub(main)
                       ' Switching to language 2 should relabel the export button from the file.
                       ' Switching back to language 1 should give the English "Export Data".
                       main.mniLang2.PerformClick()
                       thai = main.tbbExportData.Text
                       main.mniLang1.PerformClick()
                       english = main.tbbExportData.Text
                   End Sub)
        Assert.Equal("ส่งออกข้อมูล", thai)
        Assert.Equal("Export Data", english)
    End Sub

    <Fact>
    Public Sub TrayRestoresTheHiddenWindowAndExitCloses()
        Dim hidden As Boolean, restored As Boolean
        RunProgram(Settings(), Sub(main)
                                   ' Minimizing hides the window; Xvfb has no window manager to minimize it.
                                   main.Hide()
                                   hidden = Not main.Visible
                                   ' The tray menu items belong to NotifyIconAndContextModule, not
                                   ' to the main window. Restore must make the hidden window
                                   ' visible again.
                                   NotifyIconAndContextModule.mniRestoreWindow.PerformClick()
                                   restored = main.Visible
                                   ' Exit from the tray runs inside the steps, before RunProgram's
                                   ' own Close. The assertion below expects it to have left
                                   ' manageConn closed.
                                   NotifyIconAndContextModule.mniMainProgramExit.PerformClick()
                               End Sub)
        Assert.True(hidden)
        Assert.True(restored)
        Assert.Equal(ConnectionState.Closed, manageConn.State)
    End Sub
End Class
