''' <summary>
''' Runs a four-step wizard that picks target regions, collects products from one shop, shows a
''' summary, checks the products against the target shops and then exports them per target shop. The
''' Next and Previous buttons move through the steps with SetExportStepForm, which shows one group
''' box per step and rebuilds the summary when it is entered. Picked products live in
''' arraySelectProduct and lvwExportProductData, which are appended together so that their indexes
''' line up. Validation and export both use the region IDs in lvwExportRegionSummary and two
''' database temp tables, which Load creates and Closing drops. A global flag lets only one export
''' run at a time.
''' </summary>
Public Class frmExportDataSelectedProduct
    Inherits System.Windows.Forms.Form

#Region "Declare Variable"
    ''' <summary>
    ''' Wizard steps in the order the Next button walks through them.
    ''' </summary>
    Private Enum ExportStep
        SelectRegion
        SelectProductData
        ExportSummary
        ExportValidation
    End Enum

    ''' <summary>
    ''' Sub-item indexes into the list views; index 0 is the item's own text, which the insert
    ''' helpers leave empty, so data columns start at 1.
    ''' </summary>
    Private Const POSITION_REGIONNAME As Integer = 1
    Private Const POSITION_SHOPINREGION As Integer = 2
    Private Const POSITION_REGIONID As Integer = 3
    Private Const POSITION_PRODUCTCODE As Integer = 1
    Private Const POSITION_PRODUCTNAME As Integer = 2
    Private Const POSITION_VALIDATE_SHOPNAME As Integer = 1
    Private Const POSITION_VALIDATE_PRODUCTCODE As Integer = 2
    Private Const POSITION_VALIDATE_PRODUCTNAME As Integer = 3
    Private Const POSITION_VALIDATE_NOTE As Integer = 4
    ''' <summary>
    ''' Step shown now; set only by SetExportStepForm.
    ''' </summary>
    Private currentExportStep As ExportStep
    ''' <summary>
    ''' Remembered so Next is enabled correctly when the user comes back to the region step.
    ''' </summary>
    Private bolSelectExportRegion As Boolean
    Private bolSelectExportProductData As Boolean
    ''' <summary>
    ''' Picked products as ExportSelectedProductDetail_Data, in the same order as the rows of
    ''' lvwExportProductData.
    ''' </summary>
    Private arraySelectProduct As ArrayList
    ''' <summary>
    ''' Rows are in the same order as the items of lvwProductData, so a list view index is also a
    ''' row index here.
    ''' </summary>
    Private dtProductData As DataTable
    ''' <summary>
    ''' Shop chosen in the product step; group, dept and product queries all use it.
    ''' </summary>
    Private selectShopID As Integer
    ''' <summary>
    ''' Parallel to the items of cboSelectExportProductLevel: slot 0 is -99 for the placeholder, and
    ''' each later slot holds the ProductLevelID of that combo item.
    ''' </summary>
    Private pShopID() As Integer
    ''' <summary>
    ''' Parallel to cboExportProductGroup: -99 for the placeholder, -1 for all groups, then group
    ''' IDs from index 2.
    ''' </summary>
    Private pGroupID() As Integer
    ''' <summary>
    ''' Parallel to cboExportProductDept in the same layout as pGroupID.
    ''' </summary>
    Private pDeptID() As Integer
    ''' <summary>
    ''' Parallel to cboValidateProductLevel: slot 0 is -1 for the All entry, then one ProductLevelID
    ''' per shop in the selected regions.
    ''' </summary>
    Private validateShopID() As Integer
    Private clsExportProductSQL As ExportSelectProductSQL
#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.BackColor = System.Drawing.Color.Lavender
        ' Created here so Load can use it to create the temp tables.
        clsExportProductSQL = New ExportSelectProductSQL
    End Sub

#Region "Form Control"
    Private Sub xcmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' On the first step, Previous stays on that step.
    ''' </summary>
    Private Sub xcmdExportPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdExportPrevious.Click
        Select Case currentExportStep
            Case ExportStep.SelectRegion
                SetExportStepForm(ExportStep.SelectRegion)
            Case ExportStep.SelectProductData
                SetExportStepForm(ExportStep.SelectRegion)
            Case ExportStep.ExportSummary
                SetExportStepForm(ExportStep.SelectProductData)
            Case ExportStep.ExportValidation
                SetExportStepForm(ExportStep.ExportSummary)
        End Select
    End Sub

    ''' <summary>
    ''' On the last step, Next stays on that step; Next is hidden there and on the summary step
    ''' anyway.
    ''' </summary>
    Private Sub xcmdExportNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdExportNext.Click
        Select Case currentExportStep
            Case ExportStep.SelectRegion
                SetExportStepForm(ExportStep.SelectProductData)
            Case ExportStep.SelectProductData
                SetExportStepForm(ExportStep.ExportSummary)
            Case ExportStep.ExportSummary
                SetExportStepForm(ExportStep.ExportValidation)
            Case ExportStep.ExportValidation
                SetExportStepForm(ExportStep.ExportValidation)
        End Select
    End Sub

    ''' <summary>
    ''' Each step shows only its own group box. Next is enabled from the remembered selection flags,
    ''' so going back does not lose that state. The summary step refills its lists on each entry.
    ''' The validation step starts with Export disabled; the validate click decides whether to
    ''' enable it.
    ''' </summary>
    Private Sub SetExportStepForm(ByVal setToStep As ExportStep)
        currentExportStep = setToStep
        Select Case currentExportStep
            Case ExportStep.SelectRegion
                xcmdExportPrevious.Enabled = False
                If bolSelectExportRegion Then
                    xcmdExportNext.Enabled = True
                Else
                    xcmdExportNext.Enabled = False
                End If
                xcmdExportNext.Visible = True
                xcmdExportData.Visible = False
                xcmdValidateExportProduct.Visible = False
                grbSelectRegion.Visible = True
                grbSelectExportProductData.Visible = False
                grbExportSummary.Visible = False
                grbExportValidateProduct.Visible = False
            Case ExportStep.SelectProductData
                xcmdExportPrevious.Enabled = True
                If bolSelectExportProductData Then
                    xcmdExportNext.Enabled = True
                Else
                    xcmdExportNext.Enabled = False
                End If
                xcmdExportNext.Visible = True
                xcmdExportData.Visible = False
                xcmdValidateExportProduct.Visible = False
                grbSelectRegion.Visible = False
                grbSelectExportProductData.Visible = True
                grbExportSummary.Visible = False
                grbExportValidateProduct.Visible = False
            Case ExportStep.ExportSummary
                xcmdExportPrevious.Enabled = True
                xcmdExportNext.Visible = False
                xcmdExportData.Visible = False
                xcmdValidateExportProduct.Visible = True
                grbSelectRegion.Visible = False
                grbSelectExportProductData.Visible = False
                grbExportSummary.Visible = True
                grbExportValidateProduct.Visible = False
                DisplayExportSummary()
            Case ExportStep.ExportValidation
                xcmdExportPrevious.Enabled = True
                xcmdExportNext.Enabled = False
                xcmdExportNext.Visible = False
                xcmdExportData.Visible = True
                xcmdExportData.Enabled = False
                xcmdValidateExportProduct.Visible = False
                grbSelectRegion.Visible = False
                grbSelectExportProductData.Visible = False
                grbExportSummary.Visible = False
                grbExportValidateProduct.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the temp tables and the problem list first, and only then switches steps. The check
    ''' below therefore sees the list for the All entry, and Export is enabled only when that list
    ''' is empty.
    ''' </summary>
    Private Sub xcmdValidateExportProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdValidateExportProduct.Click
        InsertSelectProductToTempTableAndInitialSelectShopInValidateCombo()
        SetExportStepForm(ExportStep.ExportValidation)
        If lvwValidateExportProductData.Items.Count = 0 Then
            xcmdExportData.Enabled = True
        Else
            xcmdExportData.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the validate shop combo and the two temp tables from the summary regions and the
    ''' picked products. The order matters: the code temp is cleared and refilled before the export
    ''' data temp is rebuilt from it.
    ''' </summary>
    Private Sub InsertSelectProductToTempTableAndInitialSelectShopInValidateCombo()
        Dim dtShopInSelectedRegion As DataTable
        Dim selectedRegion As String = ""
        Dim index As Integer
        For index = 0 To lvwExportRegionSummary.Items.Count - 1
            ' Builds a comma list of region IDs, e.g. IDs 3 and 7 give "3, 7, ", which the Mid
            ' below trims to "3, 7".
            selectedRegion = selectedRegion + lvwExportRegionSummary.Items(index).SubItems(POSITION_REGIONID).Text + ", "
        Next
        If selectedRegion <> "" Then
            selectedRegion = Mid(selectedRegion, 1, Len(selectedRegion) - 2)
            dtShopInSelectedRegion = GlobalVariable.clsListRegion.ListShopNameInRegion(GlobalVariable.manageConn, selectedRegion)
        Else        'incase there is no region select
            ' With no summary region, the combo and temp tables keep whatever they held before.
            Exit Sub
        End If

        ' Clearing the combo and resetting the array together keeps combo index i equal to array
        ' index i.
        ReDim validateShopID(0)
        cboValidateProductLevel.Items.Clear()
        cboValidateProductLevel.Items.Add("---- All -----")
        validateShopID(0) = -1

        Dim sShopID As String
        sShopID = ""
        For index = 0 To dtShopInSelectedRegion.Rows.Count - 1
            sShopID = sShopID & dtShopInSelectedRegion.Rows(index).Item("ProductLevelID") & ", "
            ' Grows the array by one slot per shop, so the new ID lands at the same index as the
            ' combo item added next.
            ReDim Preserve validateShopID(validateShopID.Length)
            validateShopID(validateShopID.Length - 1) = dtShopInSelectedRegion.Rows(index).Item("ProductLevelID")
            cboValidateProductLevel.Items.Add(dtShopInSelectedRegion.Rows(index).Item("ProductLevelName"))
        Next
        If sShopID <> "" Then
            sShopID = Mid(sShopID, 1, Len(sShopID) - 2)
        Else
            ' With no shop found, "-1" is passed as the shop list in place of an empty string.
            sShopID = "-1"
        End If

        Dim optionalSQL2ndLevelStr As String
        optionalSQL2ndLevelStr = ""

        Dim resultArr() As String
        ' A bound of -1 gives a zero-length array, so the first ReDim Preserve below makes room
        ' for exactly one code.
        ReDim resultArr(-1)
        Dim obs As ExportSelectedProductDetail_Data
        For Each obs In arraySelectProduct
            ReDim Preserve resultArr(resultArr.Length)
            resultArr(resultArr.Length - 1) = obs.ProductCode
            ' Products at component level 2 are also gathered by ProductID for the extra insert
            ' into the code temp table.
            If obs.ComponentLevel = 2 Then
                optionalSQL2ndLevelStr = optionalSQL2ndLevelStr & obs.ProductID & ", "
            End If
        Next

        clsExportProductSQL.ClearDataInSelectProductCodeTemp(GlobalVariable.manageConn)

        ' Shop IDs go in with the -1 of slot 0 included.
        clsExportProductSQL.InsertDataIntoSelectProductShopTemp(GlobalVariable.manageConn, validateShopID)
        clsExportProductSQL.InsertDataIntoSelectProductCodeTemp(GlobalVariable.manageConn, resultArr)

        If optionalSQL2ndLevelStr <> "" Then
            optionalSQL2ndLevelStr = Mid(optionalSQL2ndLevelStr, 1, Len(optionalSQL2ndLevelStr) - 2)
            ' Called only when at least one level-2 product was picked, with the trailing ", "
            ' trimmed off.
            clsExportProductSQL.Insert2ndComponentProductIntoSelectProductCodeTemp(GlobalVariable.manageConn, optionalSQL2ndLevelStr)
        End If

        clsExportProductSQL.ClearDataInExportSelectProductDataTemp(GlobalVariable.manageConn)
        clsExportProductSQL.InsertDataIntoExportSelectProductDataTempFromSelectProductCodeTemp(GlobalVariable.manageConn, sShopID)
        ' Items.Clear above reset the selection, so this raises SelectedIndexChanged and fills the
        ' problem list for the All entry before the caller checks it.
        cboValidateProductLevel.SelectedIndex = 0
    End Sub

    Private Sub cboValidateProductLevel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboValidateProductLevel.SelectedIndexChanged
        ' The combo index maps directly to validateShopID, so All passes -1.
        DisplayValidateProductDataDetail(validateShopID(cboValidateProductLevel.SelectedIndex))
    End Sub

    ''' <summary>
    ''' Lists problems for one shop ID, or -1 for All, from two queries. The first lists product
    ''' codes missing from the shop. The second lists set components that are not in the same shop,
    ''' and a null ProductName is shown as blank. Rows from both queries go into one list, each with
    ''' its own note.
    ''' </summary>
    Private Sub DisplayValidateProductDataDetail(ByVal shopID As Integer)
        Dim index As Integer
        Dim dtProductCodeNotInSelectedShop As DataTable
        Dim productCode As String
        Dim productName As String
        Dim productNote As String

        lvwValidateExportProductData.Items.Clear()
        productNote = "No Product Code In This shop"
        dtProductCodeNotInSelectedShop = clsExportProductSQL.ListProductCodeNotInSelectedShop(GlobalVariable.manageConn, shopID)
        For index = 0 To dtProductCodeNotInSelectedShop.Rows.Count - 1
            productCode = dtProductCodeNotInSelectedShop.Rows(index).Item("ProductCode")
            productName = ""
            InsertDataIntoValidateProductListview(dtProductCodeNotInSelectedShop.Rows(index).Item("ShopName"), productCode, productName, productNote)
        Next

        productNote = "Product In product set is not in this shop. (Please check product component)"
        dtProductCodeNotInSelectedShop = clsExportProductSQL.List2ndComponentLevelProductNotInSameShop(GlobalVariable.manageConn, shopID)
        For index = 0 To dtProductCodeNotInSelectedShop.Rows.Count - 1
            productCode = dtProductCodeNotInSelectedShop.Rows(index).Item("ProductCode")
            If Not IsDBNull(dtProductCodeNotInSelectedShop.Rows(index).Item("ProductName")) Then
                productName = dtProductCodeNotInSelectedShop.Rows(index).Item("ProductName")
            Else
                productName = ""
            End If
            InsertDataIntoValidateProductListview(dtProductCodeNotInSelectedShop.Rows(index).Item("ShopName"), productCode, productName, productNote)
        Next
    End Sub

    ''' <summary>
    ''' Sub-items land at indexes 1 to 4, matching the POSITION_VALIDATE constants.
    ''' </summary>
    Private Sub InsertDataIntoValidateProductListview(ByVal shopName As String, ByVal productCode As String, ByVal productName As String, ByVal productNote As String)
        Dim obsInsert As New ListViewItem
        obsInsert.SubItems.Add(shopName)
        obsInsert.SubItems.Add(productCode)
        obsInsert.SubItems.Add(productName)
        obsInsert.SubItems.Add(productNote)
        lvwValidateExportProductData.Items.Add(obsInsert)
    End Sub

    ''' <summary>
    ''' Exports the picked products once to each shop in the chosen regions. The source shop is the
    ''' first shop of the login region, or -1 if it has none. In centralized mode one batch detail
    ''' covers the whole run; otherwise -1 is passed as the batch.
    ''' </summary>
    Private Sub xcmdExportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdExportData.Click
        Dim currentProgress As Integer
        Dim totalProgress As Integer
        Dim batchDetailID As Integer
        Dim dtShopInSelectedRegion As DataTable
        Dim dtSelectedRegion As DataTable
        Dim selectedRegion As String
        Dim fromShopID As Integer
        Dim ProductLevelIndex As Integer

        Dim productIDList As String
        Dim strShowProgress As String

        'Check is there other export working
        If GlobalVariable.bolExportDataWorking Then
            ' The flag is global, so this blocks exports started from any form that checks it.
            strShowProgress = "There is other export data process is running. Program can allow only 1 export data process run at a time. Please try again later."
            MessageBox.Show(strShowProgress, "Other Export Data Process Running.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ' Set before Try, so the Finally below always clears it once it is set.
            GlobalVariable.bolExportDataWorking = True
            Try
                pnlTransferDataProgress.Visible = True
                pnlTransferDataProgress.BringToFront()
                ' Shows the preparing text at progress 0 before any query runs.
                SetDisplayProgress(lblDataProgress, pgbDataProgress, TextInControl.strTextPrepareDataForExport, 0)

                '1. Prepare information
                strShowProgress = GlobalVariable.LoginRegionID

                dtShopInSelectedRegion = GlobalVariable.clsListRegion.ListShopNameInRegion(GlobalVariable.manageConn, strShowProgress)
                selectedRegion = ""
                For index As Integer = 0 To lvwExportRegionSummary.Items.Count - 1
                    selectedRegion = selectedRegion + lvwExportRegionSummary.Items(index).SubItems(POSITION_REGIONID).Text + ", "
                Next
                If selectedRegion <> "" Then
                    selectedRegion = Mid(selectedRegion, 1, Len(selectedRegion) - 2)
                    ' One row per shop in the target regions; the loop below exports to each row.
                    dtSelectedRegion = GlobalVariable.clsListRegion.ListShopNameInRegion(GlobalVariable.manageConn, selectedRegion)
                Else
                    dtSelectedRegion = New DataTable
                End If

                ' Maximum is the number of target shops, as the loop below advances the value once
                ' per target shop.
                totalProgress = dtSelectedRegion.Rows.Count
                ' Keeps Maximum at 1 or more when no target shop is found.
                If totalProgress = 0 Then : totalProgress = 1 : End If
                pgbDataProgress.Maximum = totalProgress

                If dtShopInSelectedRegion.Rows.Count > 0 Then
                    fromShopID = dtShopInSelectedRegion.Rows(0).Item("ProductLevelID")
                Else
                    fromShopID = -1
                End If

                If GlobalVariable.isCentralizeMode Then
                    ' One batch detail is created for the whole run and is passed to each per-shop
                    ' export.
                    batchDetailID = GlobalVariable.clsImportExportData.CreateNewBatchDetailForExportData(GlobalVariable.manageConn, fromShopID)
                Else
                    batchDetailID = -1
                End If

                '2. Process export
                For ProductLevelIndex = 0 To dtSelectedRegion.Rows.Count - 1
                    lblDataProgress.Text = "Export Data "
                    lblDataProgress.Refresh()
                    ' Starts at 0 and ends at the row count, which is the Maximum set above; e.g.
                    ' 3 target shops give 1, 2 and 3.
                    currentProgress = currentProgress + 1
                    pgbDataProgress.Value = currentProgress
                    pgbDataProgress.Refresh()
                    strShowProgress = ReturnExportDataStringForProgressbar(24, dtSelectedRegion.Rows(ProductLevelIndex).Item("ProductLevelName"))
                    SetDisplayProgress(lblDataProgress, pgbDataProgress, strShowProgress, currentProgress)
                    ' Gets the product ID list for this target shop from the export data temp
                    ' table filled during validation, so validation has to run before export.
                    productIDList = clsExportProductSQL.ListGroupOfProductIDFromExportSelectProductDataTemp(GlobalVariable.manageConn, dtSelectedRegion.Rows(ProductLevelIndex).Item("ProductLevelID"))
                    ' Passes the target shop's region and ID, the source shop, the product list,
                    ' the login staff and the batch.
                    GlobalVariable.clsImportExportData.ExportSelectProductDataToSendFolder(GlobalVariable.manageConn, dtSelectedRegion.Rows(ProductLevelIndex).Item("RegionID"), fromShopID, dtSelectedRegion.Rows(ProductLevelIndex).Item("ProductLevelID"), productIDList, GlobalVariable.LoginStaffID, batchDetailID)
                Next
            Finally
                ' Cleared, also after an error, so another export can start.
                GlobalVariable.bolExportDataWorking = False
                pnlTransferDataProgress.Visible = False
            End Try
            ' Reached only when no exception was raised; after an error the flag and panel are
            ' reset in Finally and the error goes on to the caller without this message.
            DisplayNotifyBallonMessage("Export Data Success.", NotifyIconEx.NotifyIconEx.NotifyInfoFlags.Info, 500)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Code and name go into sub-items 1 and 2, matching POSITION_PRODUCTCODE and
    ''' POSITION_PRODUCTNAME.
    ''' </summary>
    Private Sub InsertProductIntoListView(ByVal lvwData As ListView, ByVal productCode As String, ByVal productName As String)
        Dim obsInsert As New ListViewItem
        obsInsert.SubItems.Add(productCode)
        obsInsert.SubItems.Add(productName)
        lvwData.Items.Add(obsInsert)
    End Sub

    ''' <summary>
    ''' Columns 1 to 3 match the POSITION_REGION constants; the region ID is stored as text and read
    ''' back from the Text property.
    ''' </summary>
    Private Sub InsertRegionIntoListView(ByVal lvwData As ListView, ByVal regionName As String, ByVal shopInRegion As String, ByVal regionID As Integer)
        Dim obsInsert As New ListViewItem
        obsInsert.SubItems.Add(regionName)
        obsInsert.SubItems.Add(shopInRegion)
        obsInsert.SubItems.Add(regionID)
        lvwData.Items.Add(obsInsert)
    End Sub

    ''' <summary>
    ''' Groups shop rows into one list entry per region, with the shop names joined by ", ". Rows
    ''' have to come ordered by RegionID, since a new entry starts whenever the ID changes. For
    ''' example, rows (R1,A), (R1,B), (R2,C) give R1 "A, B" and R2 "C". A null region name falls
    ''' back to the region ID.
    ''' </summary>
    Private Sub LoadAllRegionNotCurrentRegionIntoListview()
        Dim currentRegionID As Integer
        Dim bolNewRegion As Boolean
        Dim dt As DataTable
        Dim rowIndex As Integer
        Dim strTempShopName As String
        Dim regionName As String

        strTempShopName = ""
        regionName = ""
        dt = GlobalVariable.clsListRegion.ListShopNameNotInCurrentRegion(GlobalVariable.manageConn, GlobalVariable.LoginRegionID)
        lvwExportRegion.Items.Clear()
        ' With no other region there is nothing to list.
        If dt.Rows.Count = 0 Then Exit Sub

        ' Runs one pass past the last row; that pass only flushes the last group, which is why an
        ' empty table has to leave before the loop.
        For rowIndex = 0 To dt.Rows.Count

            ' The extra pass forces a flush of the group still open.
            If rowIndex = dt.Rows.Count Then
                bolNewRegion = True
            ElseIf rowIndex = 0 Then
                bolNewRegion = False
                currentRegionID = dt.Rows(rowIndex).Item("RegionID")
                If Not IsDBNull(dt.Rows(rowIndex).Item("RegionName")) Then
                    regionName = dt.Rows(rowIndex).Item("RegionName")
                Else
                    regionName = dt.Rows(rowIndex).Item("RegionID")
                End If
            Else
                If currentRegionID <> dt.Rows(rowIndex).Item("RegionID") Then
                    bolNewRegion = True
                Else
                    bolNewRegion = False
                End If
            End If

            If bolNewRegion Then
                ' Trims the trailing ", " only when names were gathered.
                If Trim(strTempShopName) <> "" Then
                    strTempShopName = Mid(strTempShopName, 1, Len(strTempShopName) - 2)
                End If

                InsertRegionIntoListView(lvwExportRegion, regionName, strTempShopName, currentRegionID)
                strTempShopName = ""

                ' On the extra pass there is no row to start a new group from.
                If rowIndex = dt.Rows.Count Then : Exit For : End If

                currentRegionID = dt.Rows(rowIndex).Item("RegionID")
                If Not IsDBNull(dt.Rows(rowIndex).Item("RegionName")) Then
                    regionName = dt.Rows(rowIndex).Item("RegionName")
                Else
                    regionName = dt.Rows(rowIndex).Item("RegionID")
                End If

            End If

            ' Each row's shop name is added after any flush, so it opens the group it belongs to.
            strTempShopName = strTempShopName & dt.Rows(rowIndex).Item("ProductLevelName") & ", "
        Next
    End Sub

    ''' <summary>
    ''' Resets the selection state, fills the shop combo and the region list, sets the texts, shows
    ''' the first step and then creates the two temp tables used by validation and export.
    ''' </summary>
    Private Sub frmExportDataSelectedProduct_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bolSelectExportRegion = False
        bolSelectExportProductData = False
        arraySelectProduct = New ArrayList

        LoadProductLevelIntoCombo()
        LoadAllRegionNotCurrentRegionIntoListview()
        SetTextInButton()
        SetExportStepForm(ExportStep.SelectRegion)

        clsExportProductSQL.CreateExportSelectProductDataTemp(GlobalVariable.manageConn)
        clsExportProductSQL.CreateSelectProductCodeTemp(GlobalVariable.manageConn)
    End Sub

    ''' <summary>
    ''' Drops the temp tables however the form is closed, including after a successful export.
    ''' </summary>
    Private Sub frmExportDataSelectedProduct_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        clsExportProductSQL.DropSelectProductCodeTemp(GlobalVariable.manageConn)
        clsExportProductSQL.DropExportSelectProductDataTemp(GlobalVariable.manageConn)
    End Sub

    ''' <summary>
    ''' Every label gets its text from the language table by two numbers, with the English text
    ''' passed as the third argument.
    ''' </summary>
    Private Sub SetTextInButton()
        chkSelectAllRegion.Text = GlobalVariable.langManageData.GetLanguageText(3, 23, "Select All")
        lblSelectRegion.Text = GlobalVariable.langManageData.GetLanguageText(3, 2, "Select Region For Export Data")
        chdRegionName.Text = GlobalVariable.langManageData.GetLanguageText(3, 24, "Region Name")
        chdShopInRegion.Text = GlobalVariable.langManageData.GetLanguageText(3, 25, "Shop In Region")
        xcmdDeleteAllExportProductData.Text = GlobalVariable.langManageData.GetLanguageText(3, 40, "Delete All")
        xcmdSelectAllExportProductData.Text = GlobalVariable.langManageData.GetLanguageText(3, 41, "All >>")
        xcmdDeleteExportProductData.Text = GlobalVariable.langManageData.GetLanguageText(3, 42, "Delete")
        xcmdSelectExportProductData.Text = ">>"
        lblProductDept.Text = GlobalVariable.langManageData.GetLanguageText(3, 43, "Product Dept")
        lblExportProductGroup.Text = GlobalVariable.langManageData.GetLanguageText(3, 44, "Product Group")
        lblExportProductData.Text = GlobalVariable.langManageData.GetLanguageText(3, 1, "Export Selected Product")
        chdExportProductCode.Text = GlobalVariable.langManageData.GetLanguageText(3, 45, "Code")
        chdExportProductName.Text = GlobalVariable.langManageData.GetLanguageText(3, 46, "Product Name")
        lblExportProductLevel.Text = GlobalVariable.langManageData.GetLanguageText(3, 47, "Shop Name")
        chdProductCode.Text = GlobalVariable.langManageData.GetLanguageText(3, 45, "Code")
        chdProductName.Text = GlobalVariable.langManageData.GetLanguageText(3, 46, "Product Name")
        xcmdExportPrevious.Text = "<<"
        xcmdExportNext.Text = ">>"
        xcmdExportData.Text = GlobalVariable.langManageData.GetLanguageText(3, 48, "Export Data")
        chdExportSummaryProductCode.Text = GlobalVariable.langManageData.GetLanguageText(3, 45, "Code")
        chdExportSummaryProductName.Text = GlobalVariable.langManageData.GetLanguageText(3, 46, "ProductName")
        lblExportSummary.Text = GlobalVariable.langManageData.GetLanguageText(3, 49, "Export Product Summary")
        lblExportProductSummary.Text = GlobalVariable.langManageData.GetLanguageText(3, 50, "Selected Product")
        lblExportRegionSummary.Text = GlobalVariable.langManageData.GetLanguageText(3, 51, "Selected Region")
        chdExportSummaryRegionName.Text = GlobalVariable.langManageData.GetLanguageText(3, 30, "Region Name")
        lblValidateHeader.Text = GlobalVariable.langManageData.GetLanguageText(3, 52, "Export Product Problem")
        lblValidateProductLevel.Text = GlobalVariable.langManageData.GetLanguageText(3, 53, "Selected Shop")
        chdValidateShopName.Text = GlobalVariable.langManageData.GetLanguageText(3, 54, "Shop")
        chdValidateProductCode.Text = GlobalVariable.langManageData.GetLanguageText(3, 45, "Code")
        chdValidateProductName.Text = GlobalVariable.langManageData.GetLanguageText(3, 46, "Product Name")
        chdValidateProductNote.Text = GlobalVariable.langManageData.GetLanguageText(3, 55, "Note")
        lblValidateNote.Text = GlobalVariable.langManageData.GetLanguageText(3, 56, "*** Product not allow to export product unit there is no problem in list.")
        xcmdCancel.Text = GlobalVariable.langManageData.GetLanguageText(3, 57, "Cancel")
        xcmdValidateExportProduct.Text = GlobalVariable.langManageData.GetLanguageText(3, 58, "Validate")
        Me.Text = GlobalVariable.langManageData.GetLanguageText(3, 59, "Export Product Data Wizzard")
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the item's Checked value changes, so the changing item is judged by
    ''' e.NewValue and only the other items are scanned.
    ''' </summary>
    Private Sub lvwExportRegion_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvwExportRegion.ItemCheck
        Dim index As Integer
        Dim bolFound As Boolean = False

        If e.NewValue = CheckState.Checked Then
            bolFound = True
        Else
            For index = 0 To lvwExportRegion.Items.Count - 1
                If index <> e.Index Then
                    If lvwExportRegion.Items(index).Checked Then
                        bolFound = True
                        Exit For
                    End If
                End If
            Next
        End If

        If bolFound Then
            xcmdExportNext.Enabled = True
            bolSelectExportRegion = True
        Else
            xcmdExportNext.Enabled = False
            bolSelectExportRegion = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds both summary lists from the checked regions and arraySelectProduct. The shop column
    ''' is left blank. The region IDs copied here are the ones validation and export later read.
    ''' </summary>
    Private Sub DisplayExportSummary()
        lvwExportRegionSummary.Items.Clear()
        For index As Integer = 0 To lvwExportRegion.Items.Count - 1
            If lvwExportRegion.Items(index).Checked Then
                InsertRegionIntoListView(lvwExportRegionSummary, lvwExportRegion.Items(index).SubItems(POSITION_REGIONNAME).Text, "", lvwExportRegion.Items(index).SubItems(POSITION_REGIONID).Text)
            End If
        Next

        lvwExportProductSummary.Items.Clear()
        Dim isd As ExportSelectedProductDetail_Data
        For Each isd In arraySelectProduct
            InsertProductIntoListView(lvwExportProductSummary, isd.ProductCode, isd.ProductName)
        Next
    End Sub

    Private Sub chkSelectAllRegion_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSelectAllRegion.CheckedChanged
        Dim index As Integer
        For index = 0 To lvwExportRegion.Items.Count - 1
            ' Each change raises ItemCheck, which updates Next and the region flag.
            lvwExportRegion.Items(index).Checked = chkSelectAllRegion.Checked
        Next
    End Sub

    Private Sub cboSelectExportProductLevel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSelectExportProductLevel.SelectedIndexChanged
        ' Guards against events raised while the combo has no items.
        If cboSelectExportProductLevel.Items.Count = 0 Then : Exit Sub : End If
        ' The -99 placeholder clears the group, dept and product lists but keeps the last
        ' selectShopID.
        If pShopID(cboSelectExportProductLevel.SelectedIndex) = -99 Then
            cboExportProductGroup.Items.Clear()
            cboExportProductDept.Items.Clear()
            lvwProductData.Items.Clear()
        Else
            selectShopID = pShopID(cboSelectExportProductLevel.SelectedIndex)
            ' Loading groups sets that combo to index 0, which in turn clears the dept and product
            ' lists.
            LoadProductGroupIntoCombo(selectShopID)
        End If
    End Sub
    Private Sub cboExportProductGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboExportProductGroup.SelectedIndexChanged
        ' Group index maps through pGroupID; -99 makes the dept combo show only its two fixed
        ' entries.
        LoadProductDeptIntoCombo(selectShopID, pGroupID(cboExportProductGroup.SelectedIndex))
    End Sub
    Private Sub cboExportProductDept_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboExportProductDept.SelectedIndexChanged
        ' Both indexes map through the parallel arrays; dept -99 clears the product list.
        LoadProductIntoCombo(selectShopID, pGroupID(cboExportProductGroup.SelectedIndex), pDeptID(cboExportProductDept.SelectedIndex))
    End Sub

    Private Sub LoadProductLevelIntoCombo()
        Dim dt As DataTable
        Dim rowIndex As Integer

        dt = clsExportProductSQL.ListProductLevelForExportSelectProduct(GlobalVariable.manageConn)

        cboSelectExportProductLevel.Items.Clear()
        cboSelectExportProductLevel.Items.Add(GlobalVariable.langManageData.GetLanguageText(3, 60, "--- Select Shop ---"))
        ReDim pShopID(0)
        ' The placeholder gets -99 so the combo index lines up with pShopID.
        pShopID(0) = -99

        For rowIndex = 0 To dt.Rows.Count - 1
            cboSelectExportProductLevel.Items.Add(dt.Rows(rowIndex).Item("ProductLevelName"))
            ReDim Preserve pShopID(rowIndex + 1)
            pShopID(rowIndex + 1) = dt.Rows(rowIndex).Item("ProductLevelID")
        Next
        ' Raises SelectedIndexChanged, which with -99 clears the group, dept and product lists.
        cboSelectExportProductLevel.SelectedIndex = 0
    End Sub

    Private Sub LoadProductGroupIntoCombo(ByVal shopID As Integer)
        Dim dt As DataTable
        Dim rowIndex As Integer

        dt = clsExportProductSQL.ListProductGroupForExportSelectProduct(GlobalVariable.manageConn, shopID)

        cboExportProductGroup.Items.Clear()
        cboExportProductGroup.Items.Add(GlobalVariable.langManageData.GetLanguageText(3, 61, "--- Select Group ---"))
        cboExportProductGroup.Items.Add(GlobalVariable.langManageData.GetLanguageText(3, 62, "--- All Group ---"))
        ' Slots 0 and 1 match the two fixed combo entries, so group IDs start at index 2.
        ReDim pGroupID(1)
        pGroupID(0) = -99
        pGroupID(1) = -1

        For rowIndex = 0 To dt.Rows.Count - 1
            cboExportProductGroup.Items.Add(dt.Rows(rowIndex).Item("ProductGroupName"))
            ReDim Preserve pGroupID(rowIndex + 2)
            pGroupID(rowIndex + 2) = dt.Rows(rowIndex).Item("ProductGroupID")
        Next
        ' Raises the group handler with -99, which resets the dept combo and the product list.
        cboExportProductGroup.SelectedIndex = 0
    End Sub

    Private Sub LoadProductDeptIntoCombo(ByVal shopID As Integer, ByVal groupID As Integer)
        Dim dt As DataTable
        Dim rowIndex As Integer

        cboExportProductDept.Items.Clear()
        cboExportProductDept.Items.Add(GlobalVariable.langManageData.GetLanguageText(3, 63, "--- Select Dept ---"))
        cboExportProductDept.Items.Add(GlobalVariable.langManageData.GetLanguageText(3, 64, "--- All Dept ---"))
        ReDim pDeptID(1)
        pDeptID(0) = -99
        pDeptID(1) = -1

        ' A placeholder group needs no query; only the two fixed entries stay.
        If groupID <> -99 Then
            dt = clsExportProductSQL.ListProductDeptForExportSelectProduct(GlobalVariable.manageConn, shopID, groupID)

            For rowIndex = 0 To dt.Rows.Count - 1
                cboExportProductDept.Items.Add(dt.Rows(rowIndex).Item("ProductDeptName"))
                ReDim Preserve pDeptID(rowIndex + 2)
                pDeptID(rowIndex + 2) = dt.Rows(rowIndex).Item("ProductDeptID")
            Next
        End If
        ' Raises the dept handler; a -99 there clears the products.
        cboExportProductDept.SelectedIndex = 0
    End Sub
    Private Sub LoadProductIntoCombo(ByVal shopID As Integer, ByVal groupID As Integer, ByVal deptID As Integer)
        Dim rowIndex As Integer

        lvwProductData.Items.Clear()
        ' A placeholder dept leaves an empty table, so no stale rows stay behind the cleared list.
        If deptID = -99 Then
            dtProductData = New DataTable
            Exit Sub
        End If

        dtProductData = clsExportProductSQL.ListProductForExportSelectProduct(GlobalVariable.manageConn, shopID, groupID, deptID)
        ' Adds rows in table order so list index and row index stay the same.
        For rowIndex = 0 To dtProductData.Rows.Count - 1
            InsertProductIntoListView(lvwProductData, dtProductData.Rows(rowIndex).Item("ProductCode"), dtProductData.Rows(rowIndex).Item("ProductName"))
        Next
    End Sub

    Private Sub xcmdSelectAllExportProductData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdSelectAllExportProductData.Click
        MoveProductDataToExportProductListview(True)
    End Sub

    Private Sub xcmdSelectExportProductData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdSelectExportProductData.Click
        MoveProductDataToExportProductListview(False)
    End Sub

    Private Sub lvwProductData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwProductData.DoubleClick
        MoveProductDataToExportProductListview(False)
    End Sub

    ''' <summary>
    ''' Moves picked rows, or every row, from the product list to the export list. Values are read
    ''' from dtProductData by list view index, which holds only while the list keeps the order it
    ''' was filled in.
    ''' </summary>
    Private Sub MoveProductDataToExportProductListview(ByVal isMoveAll As Boolean)
        Dim rowIndex As Integer

        If Not isMoveAll Then
            For rowIndex = 0 To lvwProductData.SelectedItems.Count - 1
                Dim ind As Integer
                ind = lvwProductData.SelectedItems.Item(rowIndex).Index

                InsertExportProductInListviewAndArrayList(dtProductData.Rows(ind).Item("ProductID"), dtProductData.Rows(ind).Item("ProductCode"), dtProductData.Rows(ind).Item("ProductName"), dtProductData.Rows(ind).Item("ProductSet"), dtProductData.Rows(ind).Item("ComponentLevel"))
            Next
        Else
            For rowIndex = 0 To lvwProductData.Items.Count - 1
                InsertExportProductInListviewAndArrayList(dtProductData.Rows(rowIndex).Item("ProductID"), dtProductData.Rows(rowIndex).Item("ProductCode"), dtProductData.Rows(rowIndex).Item("ProductName"), dtProductData.Rows(rowIndex).Item("ProductSet"), dtProductData.Rows(rowIndex).Item("ComponentLevel"))
            Next
        End If

        SetEnableForExportProductLevelComboAndExportDataBoolean()
    End Sub

    ''' <summary>
    ''' A product whose code is already picked is skipped, so picking the same rows twice adds
    ''' nothing. The array and the export list are appended together, so deletion can use one index
    ''' for both.
    ''' </summary>
    Private Sub InsertExportProductInListviewAndArrayList(ByVal productID As Integer, ByVal productCode As String, ByVal productName As String, ByVal productSetType As Integer, ByVal productComponentLevel As Integer)
        Dim obs As ExportSelectedProductDetail_Data
        For Each obs In arraySelectProduct
            If obs.ProductCode = productCode Then
                Exit Sub
            End If
        Next
        arraySelectProduct.Add(ExportSelectedProductDetail_Data.NewExportSelectedProductData(productID, productCode, productName, productSetType, productComponentLevel))
        InsertProductIntoListView(lvwExportProductData, productCode, productName)
    End Sub

    Private Sub xcmdDeleteExportProductData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdDeleteExportProductData.Click
        Dim rowIndex As Integer

        ' The loop bound is fixed at the start. Each pass removes the first selected item and
        ' steps the counter back, so the next pass uses index 0 again. The guard leaves once the
        ' selection is empty.
        For rowIndex = 0 To lvwExportProductData.SelectedItems.Count - 1
            If rowIndex < lvwExportProductData.SelectedItems.Count Then
                ' Removing from the array first uses the item's index while the item is still in
                ' the list.
                arraySelectProduct.RemoveAt(lvwExportProductData.SelectedItems(rowIndex).Index)
                lvwExportProductData.SelectedItems(rowIndex).Remove()
                rowIndex = rowIndex - 1
            Else
                Exit For
            End If
        Next

        SetEnableForExportProductLevelComboAndExportDataBoolean()
    End Sub

    Private Sub xcmdDeleteAllExportProductData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdDeleteAllExportProductData.Click
        lvwExportProductData.Items.Clear()
        arraySelectProduct.Clear()
        SetEnableForExportProductLevelComboAndExportDataBoolean()
    End Sub

    ''' <summary>
    ''' While any product is picked, the shop combo is locked, so every picked product comes from
    ''' one shop; emptying the list unlocks it and disables Next.
    ''' </summary>
    Private Sub SetEnableForExportProductLevelComboAndExportDataBoolean()
        If arraySelectProduct.Count > 0 Then
            cboSelectExportProductLevel.Enabled = False
            bolSelectExportProductData = True
            xcmdExportNext.Enabled = True
        Else
            cboSelectExportProductLevel.Enabled = True
            bolSelectExportProductData = False
            xcmdExportNext.Enabled = False
        End If
    End Sub
#End Region

End Class
