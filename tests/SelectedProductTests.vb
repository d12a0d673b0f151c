Public Class SelectedProductTests
    <Fact>
    Public Sub ExportButtonSendsEachTargetShopItsOwnProductsOfTheChosenCodes()
        CreateDatabase("pmd_sp", RegionSeed("pmd_sp", "pmd_sp2") & "
INSERT INTO ProductGroup (ProductGroupID, ProductLevelID, ProductGroupCode, ProductGroupName) VALUES (40, 4, 'G4', 'Food');
INSERT INTO ProductDept (ProductDeptID, ProductGroupID, ProductDeptCode, ProductDeptName) VALUES (41, 40, 'D4', 'Rice');
INSERT INTO Products (ProductID, ProductDeptID, ProductCode, ProductName) VALUES (400, 41, 'P300', 'Fried Rice');")
        Dim exchange As String = NewExchangeDirectory()
        Dim problems As Integer = -1
        RunProgram(SettingsXml("pmd_sp", exchange), Sub(main)
                                                        Dim frm As New frmExportDataSelectedProduct()
                                                        frm.Show()
                                                        frm.lvwExportRegion.Items(0).Checked = True
                                                        frm.xcmdExportNext.PerformClick()
                                                        frm.cboSelectExportProductLevel.SelectedIndex = 2
                                                        frm.cboExportProductGroup.SelectedIndex = 1
                                                        frm.cboExportProductDept.SelectedIndex = 1
                                                        frm.xcmdSelectAllExportProductData.PerformClick()
                                                        frm.xcmdExportNext.PerformClick()
                                                        frm.xcmdValidateExportProduct.PerformClick()
                                                        problems = frm.lvwValidateExportProductData.Items.Count
                                                        frm.xcmdExportData.PerformClick()
                                                    End Sub)
        Assert.Equal(0, problems)
        Dim files = Directory.GetFiles(Path.Combine(exchange, "Send")).OrderBy(Function(f) f).Select(
            Function(f)
                Dim ds As New DataSet()
                ds.ReadXml(f, XmlReadMode.ReadSchema)
                Return Path.GetFileName(f).Substring(0, 9) & String.Join(",", ds.Tables("Products").Rows.Cast(Of DataRow).Select(Function(r) r("ProductID"))) &
                       "/" & String.Join(",", ds.Tables("ProductDept").Rows.Cast(Of DataRow).Select(Function(r) r("ProductDeptID"))) &
                       "/" & String.Join(",", ds.Tables("ProductPrice").Rows.Cast(Of DataRow).Select(Function(r) r("ProductPriceID")))
            End Function).ToArray()
        Assert.Equal({"2_24_1_3_300/31/3000", "2_24_1_4_400/41/"}, files)
    End Sub
End Class
