''' <summary>
''' Runs the selected-product export wizard, which sends products chosen by code to target shops.
''' ShopFourProduct gives Shop Four its own product, group and department under code P300.
''' ValidateRiceOfShopThree steps through the wizard once the regions are ticked. The tests then
''' check the validation list and the XML files written to Send. The first test shows that each
''' target receives its own rows for a code; the second shows that an export which threw can be run
''' again.
''' </summary>
Public Class SelectedProductTests
    ''' <summary>Shop Four has its own P300.</summary>
    Private Const ShopFourProduct As String = "
INSERT INTO ProductGroup (ProductGroupID, ProductLevelID, ProductGroupCode, ProductGroupName) VALUES (40, 4, 'G4', 'Food');
INSERT INTO ProductDept (ProductDeptID, ProductGroupID, ProductDeptCode, ProductDeptName) VALUES (41, 40, 'D4', 'Rice');
INSERT INTO Products (ProductID, ProductDeptID, ProductCode, ProductName) VALUES (400, 41, 'P300', 'Fried Rice');"

    ''' <summary>From the ticked regions, chooses every product of Shop Three's Rice and validates.</summary>
    Private Shared Sub ValidateRiceOfShopThree(frm As frmExportDataSelectedProduct)
        ' The combo indexes depend on the seed's order of levels, groups and departments, so
        ' changing the seed changes which items they pick.
        frm.xcmdExportNext.PerformClick()
        frm.cboSelectExportProductLevel.SelectedIndex = 2
        frm.cboExportProductGroup.SelectedIndex = 1
        frm.cboExportProductDept.SelectedIndex = 1
        frm.xcmdSelectAllExportProductData.PerformClick()
        ' The second Next reaches the validation page, where the button checks the chosen codes
        ' against every target shop.
        frm.xcmdExportNext.PerformClick()
        frm.xcmdValidateExportProduct.PerformClick()
    End Sub

    <Fact>
    Public Sub ExportButtonSendsEachTargetShopItsOwnProductsOfTheChosenCodes()
        CreateDatabase("pmd_sp", RegionSeed("pmd_sp", "pmd_sp2") & ShopFourProduct)
        Dim exchange As String = NewExchangeDirectory()
        Dim problems As Integer = -1, problemsWithShopFive As Integer = -1
        RunProgram(SettingsXml("pmd_sp", exchange), Sub(main)
                                                        Dim frm As New frmExportDataSelectedProduct()
                                                        frm.Show()
                                                        frm.lvwExportRegion.Items(0).Checked = True
                                                        frm.lvwExportRegion.Items(1).Checked = True
                                                        ValidateRiceOfShopThree(frm)
                                                        ' Shop Five has no P300; going back and leaving its region out clears it.
                                                        problemsWithShopFive = frm.lvwValidateExportProductData.Items.Count
                                                        ' Three Previous clicks are needed to reach the
                                                        ' region list again; after unticking, two Next
                                                        ' clicks return to validation.
                                                        For i As Integer = 1 To 3
                                                            frm.xcmdExportPrevious.PerformClick()
                                                        Next
                                                        frm.lvwExportRegion.Items(1).Checked = False
                                                        frm.xcmdExportNext.PerformClick()
                                                        frm.xcmdExportNext.PerformClick()
                                                        frm.xcmdValidateExportProduct.PerformClick()
                                                        problems = frm.lvwValidateExportProductData.Items.Count
                                                        frm.xcmdExportData.PerformClick()
                                                    End Sub)
        Assert.Equal(1, problemsWithShopFive)
        Assert.Equal(0, problems)
        ' Each file is read back with its schema and summarised as its name prefix followed by
        ' product, department and price IDs.
        Dim files = Directory.GetFiles(Path.Combine(exchange, "Send")).OrderBy(Function(f) f).Select(
            Function(f)
                Dim ds As New DataSet()
                ds.ReadXml(f, XmlReadMode.ReadSchema)
                Return Path.GetFileName(f).Substring(0, 9) & String.Join(",", ds.Tables("Products").Rows.Cast(Of DataRow).Select(Function(r) r("ProductID"))) &
                       "/" & String.Join(",", ds.Tables("ProductDept").Rows.Cast(Of DataRow).Select(Function(r) r("ProductDeptID"))) &
                       "/" & String.Join(",", ds.Tables("ProductPrice").Rows.Cast(Of DataRow).Select(Function(r) r("ProductPriceID")))
            End Function).ToArray()
        ' Shop Three receives product 300 with department 31 and price 3000. Shop Four receives
        ' its own 400 and 41 with no price, even though the product was chosen from Shop Three.
        Assert.Equal({"2_24_1_3_300/31/3000", "2_24_1_4_400/41/"}, files)
    End Sub

    <Fact>
    Public Sub ExportFromARegionWithoutShopsReachesEveryTargetAndCanBeRunAgainAfterAnError()
        ' The null level name for Shop Four is what makes the first export click throw.
        CreateDatabase("pmd_sp", RegionSeed("pmd_sp", "pmd_sp2") & ShopFourProduct & "UPDATE ProductLevel Set ProductLevelName = NULL Where ProductLevelID = 4;")
        Dim exchange As String = NewExchangeDirectory()
        Dim firstError As Exception = Nothing
        ' Runs as region 9, and only the second region row is ticked; Shop Three's products can
        ' still be chosen.
        RunProgram(SettingsXml("pmd_sp", exchange, 9), Sub(main)
                                                           Dim frm As New frmExportDataSelectedProduct()
                                                           frm.Show()
                                                           frm.lvwExportRegion.Items(1).Checked = True
                                                           ValidateRiceOfShopThree(frm)
                                                           ' Shop Four has no name to show in the progress.
                                                           firstError = Record.Exception(Sub() frm.xcmdExportData.PerformClick())
                                                           ' After the name is restored, the second click must
                                                           ' run. The absence of the "Other Export Data Process
                                                           ' Running." message shows the failed run left no
                                                           ' running state behind.
                                                           Exec("pmd_sp", "UPDATE ProductLevel Set ProductLevelName = 'Shop Four' Where ProductLevelID = 4")
                                                           frm.xcmdExportData.PerformClick()
                                                       End Sub)
        Assert.NotNull(firstError)
        Assert.DoesNotContain(MessageTexts, Function(t) t.StartsWith("Other Export Data Process Running."))
        ' Exactly one file for Shop Four ends up in Send.
        Assert.Single(Directory.GetFiles(Path.Combine(exchange, "Send"), "2_24_-1_4_*"))
    End Sub
End Class
