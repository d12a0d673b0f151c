''' <summary>
''' Starts the main window from a settings file and checks its title and toolbar, plus what start-up
''' does with a blank database name and an invalid setting. StartRuleTests calls classes directly
''' without the window: language text loading, quoting of SQL literals, and the product duplication
''' steps inside one transaction.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowComesUpWithTheTitleOfItsFlavour()
        CreateDatabase("pmd_start", RegionSeed("pmd_start", "pmd_start2"))
        Dim title As String = Nothing, buttons As String = Nothing
        RunProgram(SettingsXml("pmd_start", NewExchangeDirectory()), Sub(main)
                                                                         title = main.Text
                                                                         ' Only visible buttons with text are joined, so
                                                                         ' separators and hidden buttons drop out.
                                                                         buttons = String.Join(",", main.tlbManageData.Buttons.Cast(Of ToolBarButton).Where(Function(b) b.Visible AndAlso b.Text <> "").Select(Function(b) b.Text))
                                                                     End Sub)
        Assert.Equal("pRoMiSe Manage Data (Head Quarter)", title)
        Assert.Equal("Export Data,Import Data,File To Region,Log Report,Exit", buttons)
    End Sub

    <Fact>
    Public Sub BlankAndBadSettingsFallBackToTheirDefaults()
        ' A blank database name and a non-numeric MaxFileDayInBackup are supplied together.
        Dim settings As String = SettingsXml("", NewExchangeDirectory(), extra:="<entry name=""MaxFileDayInBackup"">abc</entry>")
        ' The steps throw if the window ever opens, so the test passes only if start-up stops at
        ' the connection error.
        RunProgram(settings, Sub(main) Throw New Exception("the program must not open with the database POS missing"))
        ' A blank DBName becomes POS, which this server has not got.
        Assert.Contains(MessageTexts, Function(t) t.StartsWith("Connection Error: Can not establish connection to database.") AndAlso t.ToLower().Contains("'pos'"))
        ' The settings file is read back after the run: the bad value has been replaced by 60, and
        ' ManageDataLangID is stored as 1.
        Dim profile As New AMS.Profile.Xml With {.Name = SettingsPath}
        Assert.Equal("60", profile.GetValue("ManageDataSetting", "MaxFileDayInBackup", ""))
        Assert.Equal("1", profile.GetValue("ManageDataSetting", "ManageDataLangID", ""))
    End Sub
End Class

Public Class StartRuleTests
    <Fact>
    Public Sub LanguageTextsFallBackToEnglish()
        Dim folder As String = NewExchangeDirectory()
        ' The file holds only the OK text, for LangID 2.
        File.WriteAllText(Path.Combine(folder, "LangManageData.xml"), "<LangManageData><Text LangID=""2"" Group=""1"" ID=""1"">ตกลง</Text></LangManageData>")
        Dim profileWithFile As New AMS.Profile.Xml With {.Name = Path.Combine(folder, "with.xml")}
        profileWithFile.SetValue("FrontDataSetting", "ProgramLanguageFolder", folder)
        profileWithFile.SetValue("ManageDataSetting", "ManageDataLangID", "2")
        ' Language 2 takes the file's text for OK, while Cancel, which the file lacks, stays in
        ' English.
        TextInControl.InitialLanguageData(profileWithFile)
        Assert.Equal("ตกลง", TextInControl.strTextOK)
        Assert.Equal("Cancel", TextInControl.strTextCancel)
        ' A later start reads the folder the first one kept.
        TextInControl.InitialLanguageData(profileWithFile)
        Assert.Equal("ตกลง", TextInControl.strTextOK)

        Dim profileWithoutFile As New AMS.Profile.Xml With {.Name = Path.Combine(folder, "without.xml")}
        profileWithoutFile.SetValue("FrontDataSetting", "ProgramLanguageFolder", Path.Combine(folder, "missing"))
        profileWithoutFile.SetValue("ManageDataSetting", "ManageDataLangID", "2")
        ' With the folder missing, OK also falls back to English, replacing the text set by the
        ' earlier calls.
        TextInControl.InitialLanguageData(profileWithoutFile)
        Assert.Equal("Ok", TextInControl.strTextOK)
    End Sub

    <Fact>
    Public Sub SQLLiteralsKeepDatesAndQuotedText()
        CreateDatabase("pmd_rules")
        LoginComputerID = 1
        Dim report As New ListImportExportFileInFolderAndImportDetailMySQL()
        Using conn = Connect("pmd_rules")
            report.CreateImportExportFileReportTableTemp(conn)
            ' The file name mixes a backslash with a quote and the date has seconds. Both must
            ' come back unchanged.
            report.InsertDataIntoImportExportFileReportTempTable(conn, 2, 1, 1, "3", New Date(2026, 3, 4, 5, 6, 7), "a\b's.xml")
            ' The shop name likewise mixes a quote and a backslash.
            Call New DuplicateProductSQL().AddNewShop(conn, Nothing, "O'Brien \ Co", 0)
        End Using
        Dim row As DataRow = Query("pmd_rules", "Select FileDateTime, FileName From ImportExportFileReportTemp1").Rows(0)
        Assert.Equal(New Date(2026, 3, 4, 5, 6, 7), CDate(row("FileDateTime")))
        Assert.Equal("a\b's.xml", row("FileName"))
        Assert.Equal("O'Brien \ Co", Scalar("pmd_rules", "Select ProductLevelName From ProductLevel"))
        ' The new shop's OpenHour is today at 08:00.
        Assert.Equal(New Date(Now.Year, Now.Month, Now.Day, 8, 0, 0), CDate(Scalar("pmd_rules", "Select OpenHour From ProductLevel")))
    End Sub

    <Fact>
    Public Sub DuplicatingProductsRollsBackAsAWhole()
        CreateDatabase("pmd_rules", "INSERT INTO ProductComponent (PComponentID, ProductID, MaterialID, PGroupID) VALUES (1, 200, 100, 5);")
        Dim duplicate As New DuplicateProductSQL()
        Using conn = Connect("pmd_rules")
            ' All four steps share one transaction, so the rollback must undo the new shop and the
            ' component update together.
            Dim trans = conn.BeginTransaction()
            duplicate.AddNewShop(conn, trans, "Copy", 0)
            duplicate.CreateMatchProductAndNewProductIDTemp(conn, trans)
            duplicate.InsertMatchProductID(conn, trans, 100, 101)
            duplicate.UpdateProductComponentForProductSet(conn, trans, "(5)")
            ' Inside the transaction, the component for group 5 and product 200 already points at
            ' material 101, mapped from 100.
            Assert.Equal(101, CInt(duplicate.GetAllProductComponent(conn, trans, 5, 200).Rows(0)("MaterialID")))
            trans.Rollback()
        End Using
        Assert.Equal(0L, CLng(Scalar("pmd_rules", "Select Count(*) From ProductLevel")))
        Assert.Equal(100, CInt(Scalar("pmd_rules", "Select MaterialID From ProductComponent")))
    End Sub
End Class
