' Runs a step-by-step export wizard: the user picks other regions, then data types, then (in
' Advance mode only) a time range, and reviews a summary before exporting. The bolSelectExport
' flags remember whether each step has a valid choice, and SetExportStepForm reads them to enable
' Next whenever a step is shown again. DisplayExportSummary copies the checked regions and data
' types into summary list views, and the export reads only those copies. The export crosses every
' shop of the login region with every chosen data type and every shop of the chosen regions, and
' calls ExportDataToSendFolder once per combination. A program-wide busy flag lets only one export
' run at a time.
Imports pRoMiSeUtil.pRoMiSeUtil

Public Class frmTransferDataDirectLink

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.BackColor = Color.Lavender

    End Sub

#End Region

    'Enum for note current export data step
    Private Enum ExportStep
        ''' <summary>
        ''' The order runs from SelectRegion to ExportSummary; SelectTime is visited only when
        ''' userExportMode is Advance.
        ''' </summary>
        SelectRegion
        SelectDataType
        SelectTime
        ExportSummary
    End Enum

    'Const for Export Region Detail Listview
    Private Const POSITION_REGIONNAME As Integer = 1
    ''' <summary>
    ''' The region list views use an empty main item, so the text added after it sits in SubItems 1
    ''' to 3, which these positions address.
    ''' </summary>
    Private Const POSITION_SHOPINREGION As Integer = 2
    Private Const POSITION_REGIONID As Integer = 3

    'Const for Export Data type Detail Listview
    Private Const POSITION_DATATYPENAME As Integer = 1
    Private Const POSITION_DATATYPEDESCRIPTION As Integer = 1

    ''' <summary>
    ''' The export loop reads the data type ID from this sub item of lvwExportDataSummary, where
    ''' DisplayExportSummary stores it.
    ''' </summary>
    Private Const POSITION_DATATYPEID As Integer = 3

    ''' <summary>
    ''' Set only through SetExportStepForm; the Next and Previous handlers use it to decide where to
    ''' move.
    ''' </summary>
    Private currentExportStep As ExportStep
    ''' <summary>
    ''' These three flags persist across steps, so going back and forward again restores Next
    ''' without re-checking anything.
    ''' </summary>
    Private bolSelectExportRegion As Boolean
    Private bolSelectExportData As Boolean
    Private bolSelectExportTime As Boolean
    ''' <summary>
    ''' Holds a DataGroupFor value chosen from programType on load, and filters both the data type
    ''' groups and the data types.
    ''' </summary>
    Private currentDataGroupFor As Integer
    ''' <summary>
    ''' Parallel to the items of cboSelectExportDataGroup: the group ID at index i belongs to combo
    ''' item i.
    ''' </summary>
    Private dataTypeGroupID() As Integer


    Private Sub xcmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdCancel.Click
        'Close export data form
        Me.Close()
    End Sub

    ''' <summary>
    ''' Going back from the summary mirrors the forward path, so Normal mode skips the time step
    ''' both ways; on the first step it just redraws the same step.
    ''' </summary>
    Private Sub xcmdExportPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdExportPrevious.Click
        Select Case currentExportStep

            Case ExportStep.SelectRegion
                SetExportStepForm(ExportStep.SelectRegion)

            Case ExportStep.SelectDataType
                SetExportStepForm(ExportStep.SelectRegion)

            Case ExportStep.SelectTime
                SetExportStepForm(ExportStep.SelectDataType)

            Case ExportStep.ExportSummary
                Select Case userExportMode
                    Case ExportMode.Advance
                        SetExportStepForm(ExportStep.SelectTime)

                    Case ExportMode.Normal
                        SetExportStepForm(ExportStep.SelectDataType)
                End Select


        End Select
    End Sub

    ''' <summary>
    ''' Next on the summary keeps the summary, but SetExportStepForm hides and disables Next there,
    ''' so that case only redraws.
    ''' </summary>
    Private Sub xcmdExportNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdExportNext.Click
        Select Case currentExportStep

            Case ExportStep.SelectRegion
                SetExportStepForm(ExportStep.SelectDataType)

            Case ExportStep.SelectDataType
                Select Case userExportMode
                    Case ExportMode.Advance
                        SetExportStepForm(ExportStep.SelectTime)

                    Case ExportMode.Normal
                        SetExportStepForm(ExportStep.ExportSummary)
                End Select

            Case ExportStep.SelectTime
                SetExportStepForm(ExportStep.ExportSummary)

            Case ExportStep.ExportSummary
                SetExportStepForm(ExportStep.ExportSummary)

        End Select
    End Sub

    ''' <summary>
    ''' Shows exactly one group box per step. It enables Next from that step's selection flag and
    ''' shows the Export button only on the summary. On the summary step it also rebuilds the
    ''' summary lists, so returning there after a change always shows the current choices.
    ''' </summary>
    Private Sub SetExportStepForm(ByVal setToStep As ExportStep)

        currentExportStep = setToStep
        'Set group box and button visible
        Select Case currentExportStep
            Case ExportStep.SelectRegion
                xcmdExportPrevious.Enabled = False
                If bolSelectExportRegion = True Then
                    xcmdExportNext.Enabled = True
                Else
                    xcmdExportNext.Enabled = False
                End If

                xcmdExportNext.Visible = True
                xcmdExportData.Visible = False
                grbSelectRegion.Visible = True
                grbSelectExportData.Visible = False
                grbExportTimeCriteria.Visible = False
                grbExportSummary.Visible = False

            Case ExportStep.SelectDataType
                xcmdExportPrevious.Enabled = True
                If bolSelectExportData = True Then
                    xcmdExportNext.Enabled = True
                Else
                    xcmdExportNext.Enabled = False
                End If

                xcmdExportNext.Visible = True
                xcmdExportData.Visible = False
                grbSelectRegion.Visible = False
                grbSelectExportData.Visible = True
                grbExportTimeCriteria.Visible = False
                grbExportSummary.Visible = False

            Case ExportStep.SelectTime
                xcmdExportPrevious.Enabled = True
                If bolSelectExportTime = True Then
                    xcmdExportNext.Enabled = True
                Else
                    xcmdExportNext.Enabled = False
                End If

                xcmdExportNext.Visible = True
                xcmdExportData.Visible = False
                grbSelectRegion.Visible = False
                grbSelectExportData.Visible = False
                grbExportTimeCriteria.Visible = True
                grbExportSummary.Visible = False

            Case ExportStep.ExportSummary
                xcmdExportPrevious.Enabled = True
                xcmdExportNext.Enabled = False
                xcmdExportNext.Visible = False
                xcmdExportData.Visible = True
                grbSelectRegion.Visible = False
                grbSelectExportData.Visible = False
                grbExportTimeCriteria.Visible = False
                grbExportSummary.Visible = True
                ' Must run on entering the summary because the export loop reads
                ' lvwExportRegionSummary and lvwExportDataSummary, not the selection lists.
                DisplayExportSummary()

        End Select

    End Sub

    ''' <summary>
    ''' Runs the export loop as shop area by data type by shop province and drives the progress bar.
    ''' It needs the summary lists that DisplayExportSummary fills on the last step.
    ''' </summary>
    Private Sub xcmdExportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdExportData.Click
        'export data
        Dim intCount As Integer

        ' Flag shared across the program. It is set before any work starts and cleared below once
        ' the loops finish or fail.
        If bolExportDataWorking = True Then
            Dim strMessage As String

            strMessage = "There is other export data process is running. Program can allow only 1 export data process run at a time. Please try again later."
            MessageBox.Show(strMessage, "Other Export Data Process Running.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        Else

            ' Set before the Try so the Finally always clears it, even when an export call throws.
            bolExportDataWorking = True
            Try
                pnlTransferDataProgress.Visible = True
                pnlTransferDataProgress.BringToFront()
                SetDisplayProgress(lblDataProgress, pgbDataProgress, strTextPrepareDataForExport, 0)

                'get date for export data that user selected
                Dim strExportDateFrom, strExportDateTo As String

                If userExportMode = ExportMode.Advance Then
                    ' In Advance mode the time option sets the date range; otherwise the dates are
                    ' set later for each data type.
                    If optExportDataSelectDate.Checked = True Then
                        'user select date to export data
                        If dtpExportDateFrom.Value > dtpExportDateTo.Value Then
                            ' A From date later than the To date is swapped. The end becomes the
                            ' start of the day after the later date, so the whole last chosen day
                            ' falls inside the range.
                            strExportDateFrom = FormatDateForMySQL(dtpExportDateTo.Value.Date)
                            strExportDateTo = FormatDateForMySQL(dtpExportDateFrom.Value.AddDays(1).Date)
                        Else
                            strExportDateFrom = FormatDateForMySQL(dtpExportDateFrom.Value.Date)
                            strExportDateTo = FormatDateForMySQL(dtpExportDateTo.Value.AddDays(1).Date)
                        End If

                    ElseIf optExportDataFromLastestDate.Checked = True Then
                        'export data from lastest export time

                        strExportDateFrom = ""
                        ' An empty pair is passed for the "from latest export" choice; Normal mode
                        ' uses the same empty pair for some data types.
                        strExportDateTo = ""


                    ElseIf optExportDataAll.Checked = True Then
                        'export all data

                        strExportDateFrom = FormatDateForMySQL(Now.AddYears(-20))
                        ' Exporting all data uses a fixed span of twenty years back to tomorrow.
                        strExportDateTo = FormatDateForMySQL(Now.AddDays(1))

                    End If
                End If

                'get ID of shop in selected region 
                Dim strRegionList As String
                Dim dtbShopAreaTable, dtbShopProvinceTable As DataTable

                ' The outer loop's shop areas always come from the login region, whatever the user
                ' checked.
                strRegionList = LoginRegionID
                dtbShopAreaTable = clsListRegion.ListShopNameInRegion(manageConn, strRegionList)

                'get shop in all province in group tree

                strRegionList = ""
                ' Builds a comma list of the checked region IDs; for IDs 3 and 7 it builds "3, 7,
                ' " and the Mid call below trims it to "3, 7".
                For intCount = 0 To lvwExportRegionSummary.Items.Count - 1
                    strRegionList = strRegionList & lvwExportRegionSummary.Items(intCount).SubItems(POSITION_REGIONID).Text & ", "
                Next

                If strRegionList <> "" Then
                    strRegionList = Mid(strRegionList, 1, Len(strRegionList) - 2)
                    dtbShopProvinceTable = clsListRegion.ListShopNameInRegion(manageConn, strRegionList)

                Else
                    'Not select other province for export.
                    dtbShopProvinceTable = New DataTable

                End If

                Dim intProgress As Integer
                Dim intProgressValue As Integer
                Dim intDataTypeCount As Integer
                Dim intShopAreaCount, intShopProvinceCount As Integer
                ' There is one progress tick per innermost export. For example, 2 data types, 3
                ' area shops and 4 province shops give a maximum of 24, reached exactly by the
                ' last call. A zero product is raised to 1 so the bar never has a zero maximum.
                intProgress = lvwExportDataSummary.Items.Count * dtbShopAreaTable.Rows.Count * dtbShopProvinceTable.Rows.Count
                If intProgress = 0 Then
                    intProgress = 1
                End If

                pgbDataProgress.Maximum = intProgress

                ' Normal mode starts from empty dates, which the selection below sets for each data
                ' type; Advance mode keeps the dates chosen above.
                If userExportMode = ExportMode.Normal Then
                    ' Normal mode ignores the time controls; the Select Case below assigns the
                    ' dates again for each data type.
                    strExportDateFrom = ""
                    strExportDateTo = ""
                End If

                For intShopAreaCount = 0 To dtbShopAreaTable.Rows.Count - 1
                    'create new batch detail atom
                    Dim lngBatchDetailID As Integer

                    ' In centralize mode each area shop gets its own batch detail, shared by all
                    ' of its exports; otherwise -1 is passed.
                    If IsCentralizeMode = True Then
                        lngBatchDetailID = clsImportExportData.CreateNewBatchDetailForExportData(manageConn, CType(dtbShopAreaTable.Rows(intShopAreaCount)("ProductLevelID"), Integer))
                    Else
                        lngBatchDetailID = -1 'set to -1 becaouse it not use for program from centralize
                    End If

                    For intDataTypeCount = 0 To lvwExportDataSummary.Items.Count - 1
                        If userExportMode = ExportMode.Normal Then
                            ' Normal mode picks the range by data type ID. The listed IDs and any
                            ' unlisted ID get the full twenty-year range, while the second list
                            ' gets the empty pair. ID 4 gets the empty pair on a Branch and the
                            ' full range at HeadQuarter.
                            Select Case lvwExportDataSummary.Items(intDataTypeCount).SubItems(POSITION_DATATYPEID).Text
                                Case "1", "2", "3", "10", "11", "13", "15", "16", "17", "18", "20", "23", "22"
                                    'export these data types from the begining date
                                    strExportDateFrom = FormatDateForMySQL(Now.AddYears(-20))
                                    strExportDateTo = FormatDateForMySQL(Now.AddDays(1))

                                Case "4"
                                    Select Case programType
                                        Case ProgramFor.Branch
                                            strExportDateFrom = ""
                                            strExportDateTo = ""

                                        Case ProgramFor.HeadQuarter
                                            strExportDateFrom = FormatDateForMySQL(Now.AddYears(-20))
                                            strExportDateTo = FormatDateForMySQL(Now.AddDays(1))

                                    End Select

                                Case "5", "6", "7", "8", "9", "19", "12", "14", "21"
                                    strExportDateFrom = ""
                                    strExportDateTo = ""

                                Case Else
                                    strExportDateFrom = FormatDateForMySQL(Now.AddYears(-20))
                                    strExportDateTo = FormatDateForMySQL(Now.AddDays(1))

                            End Select

                        End If

                        For intShopProvinceCount = 0 To dtbShopProvinceTable.Rows.Count - 1

                            lblDataProgress.Text = "Export Data "

                            lblDataProgress.Refresh()
                            ' The counter starts at zero and increases once per export, so it
                            ' stays within the Maximum set above.
                            intProgressValue = intProgressValue + 1
                            pgbDataProgress.Value = intProgressValue
                            pgbDataProgress.Refresh()

                            'set lable string for show when export data
                            strRegionList = ReturnExportDataStringForProgressbar(CType(lvwExportDataSummary.Items(intDataTypeCount).SubItems(POSITION_DATATYPEID).Text, Integer), dtbShopProvinceTable.Rows(intShopProvinceCount)("ProductLevelName"))
                            SetDisplayProgress(lblDataProgress, pgbDataProgress, strRegionList, intProgressValue)

                            ' Passes the province shop's RegionID, the area shop's ProductLevelID
                            ' and the province shop's ProductLevelID, plus the dates chosen above
                            ' and the batch detail ID.
                            clsImportExportData.ExportDataToSendFolder(CType(lvwExportDataSummary.Items(intDataTypeCount).SubItems(POSITION_DATATYPEID).Text, Integer), manageConn, CType(dtbShopProvinceTable.Rows(intShopProvinceCount)("RegionID"), Integer), CType(dtbShopAreaTable.Rows(intShopAreaCount)("ProductLevelID"), Integer), CType(dtbShopProvinceTable.Rows(intShopProvinceCount)("ProductLevelID"), Integer), strExportDateFrom, strExportDateTo, LoginStaffID, lngBatchDetailID, pRoMiSe_ManageData_Class.ProgramCommandData.AllRegionFromIDOnlyOnProgram)


                        Next intShopProvinceCount

                    Next intDataTypeCount

                Next intShopAreaCount
            Finally
                ' Runs on success and on failure, so a failed export does not block later exports.
                bolExportDataWorking = False
                pnlTransferDataProgress.Visible = False
            End Try
            ' Reached only when the loops finish, since an exception leaving the Try skips these
            ' lines after the Finally runs.
            DisplayNotifyBallonMessage("Export Data Success.", NotifyIconEx.NotifyIconEx.NotifyInfoFlags.NIIF_INFO, 500)
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Adds an item with empty main text and then name, shops and ID as SubItems 1, 2 and 3,
    ''' matching the POSITION_REGION constants.
    ''' </summary>
    Private Sub InsertRegionIntoListView(ByVal lvwData As ListView, ByVal regionName As String, ByVal shopInRegion As String, ByVal regionID As Integer)
        'Update listview with region update
        Dim lvwItem As ListViewItem

        lvwItem = New ListViewItem()
        lvwItem.SubItems.Add(regionName)
        lvwItem.SubItems.Add(shopInRegion)
        lvwItem.SubItems.Add(CStr(regionID))
        lvwData.Items.Add(lvwItem)

    End Sub

    ''' <summary>
    ''' Groups the shop rows by RegionID into one list item per region, with its shop names joined
    ''' by ", ". The rows must arrive with equal RegionIDs next to each other, or a region is listed
    ''' once per run of rows. A missing RegionName falls back to the RegionID.
    ''' </summary>
    Private Sub LoadAllRegionNotCurrentRegionIntoListview()
        'list all region that isn`t current export region
        Dim intCurrentRegionID As Integer
        Dim bolNewRegion As Boolean
        Dim dtbRegionShopTable As DataTable
        Dim intCount As Integer
        Dim strRegionName As String = ""
        Dim strshopInRegion As String = ""

        dtbRegionShopTable = clsListRegion.ListShopNameNotInCurrentRegion(manageConn, LoginRegionID)

        lvwExportRegion.Items.Clear()
        ' With no other region there is nothing to list.
        If dtbRegionShopTable.Rows.Count = 0 Then Exit Sub

        ' The loop runs one step past the last row. That extra step flushes the final group, and
        ' it exits before reading a row.
        For intCount = 0 To dtbRegionShopTable.Rows.Count
            ' Example: rows (1,A), (1,B), (2,C). Index 2 sees a new ID and adds region 1 with "A,
            ' B", and index 3 adds region 2 with "C".
            If intCount = dtbRegionShopTable.Rows.Count Then
                bolNewRegion = True
            ElseIf intCount = 0 Then
                ' The first row only starts the first group; nothing is flushed yet.
                bolNewRegion = False

                intCurrentRegionID = CType(dtbRegionShopTable.Rows(intCount)("RegionID"), Integer)
                If Not IsDBNull(dtbRegionShopTable.Rows(intCount)("RegionName")) Then
                    strRegionName = CType(dtbRegionShopTable.Rows(intCount)("RegionName"), String)
                Else
                    strRegionName = dtbRegionShopTable.Rows(intCount)("RegionID")
                End If

            ElseIf intCurrentRegionID <> dtbRegionShopTable.Rows(intCount)("RegionID") Then
                'check that new region is new insert on listview
                bolNewRegion = True

            Else
                bolNewRegion = False
            End If

            If bolNewRegion = True Then

                ' Trimming the trailing ", " is skipped on an empty string, where Len minus 2
                ' would be negative.
                If Trim(strshopInRegion) <> "" Then
                    'Remove space and ',' in the end of string
                    strshopInRegion = Mid(strshopInRegion, 1, Len(strshopInRegion) - 2)

                End If

                'insert listview with select region 
                InsertRegionIntoListView(lvwExportRegion, strRegionName, strshopInRegion, intCurrentRegionID)

                'Clear text for add new sub region
                strshopInRegion = ""
                If intCount = dtbRegionShopTable.Rows.Count Then
                    'EndLoop 
                    Exit For
                End If

                ' After a flush, the current row starts the next group, and its shop name is
                ' appended below.
                intCurrentRegionID = CType(dtbRegionShopTable.Rows(intCount)("RegionID"), Integer)
                If Not IsDBNull(dtbRegionShopTable.Rows(intCount)("RegionName")) Then
                    strRegionName = CType(dtbRegionShopTable.Rows(intCount)("RegionName"), String)
                Else
                    strRegionName = dtbRegionShopTable.Rows(intCount)("RegionID")
                End If

            End If

            'Add shop in region into text for show in listview
            strshopInRegion = strshopInRegion & dtbRegionShopTable.Rows(intCount)("ProductLevelName") & ", "

        Next
    End Sub

    ''' <summary>
    ''' The order matters here. currentDataGroupFor must be set before the combo loads, because
    ''' selecting its first item lists the data types.
    ''' </summary>
    Private Sub frmTransferDataDirectLink_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'set data for program
        bolSelectExportRegion = False
        bolSelectExportData = False
        bolSelectExportTime = False

        Select Case programType
            Case ProgramFor.Branch
                currentDataGroupFor = CType(DataGroupFor.Shop, Integer)

            Case ProgramFor.HeadQuarter
                currentDataGroupFor = CType(DataGroupFor.HeadQuarter, Integer)

        End Select

        '
        'Set data in each combo
        '
        LoadDataTypeGroupIntoCombo()
        ' The selected-product button shows only when clsTransferDataTypeSQL reports that this
        ' data group can transfer products.
        xcmdExportSelectedProduct.Visible = clsTransferDataTypeSQL.IsProgramCanTransferProduct(manageConn, currentDataGroupFor)

        '
        'Load all region that isn`t current region
        LoadAllRegionNotCurrentRegionIntoListview()

        'Set text in all button
        SetTextInButton()

        'set export data type
        Select Case userExportMode
            Case ExportMode.Normal
                ' In Normal mode the combo is hidden but still selected, so the data type list
                ' comes from the first group.
                cboSelectExportDataGroup.Visible = False

            Case ExportMode.Advance
                cboSelectExportDataGroup.Visible = True

        End Select
        ' Checking this option raises CheckedChanged, which sets bolSelectExportTime and enables
        ' Next. The step setup below then resets Next from the region flag.
        optExportDataFromLastestDate.Checked = True

        'Set current export step to select region step
        SetExportStepForm(ExportStep.SelectRegion)
    End Sub

    Private Sub SetTextInButton()

    End Sub

    ''' <summary>
    ''' ItemCheck fires before the item's Checked value changes, so the new state comes from
    ''' e.NewValue and the changing item is skipped when looking for other checked items.
    ''' </summary>
    Private Sub lvwExportData_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvwExportData.ItemCheck
        Dim intCount As Integer
        Dim bolCheckNextButton As Boolean = False

        If e.NewValue = CheckState.Checked Then
            bolCheckNextButton = True
        Else

            ' Unchecking keeps Next enabled only if at least one other data type is still checked.
            For intCount = 0 To lvwExportData.Items.Count - 1
                If intCount <> e.Index Then
                    If lvwExportData.Items(intCount).Checked = True Then
                        bolCheckNextButton = True
                        Exit For
                    End If
                End If
            Next intCount
        End If

        If bolCheckNextButton = True Then
            xcmdExportNext.Enabled = True
            bolSelectExportData = True
        Else
            xcmdExportNext.Enabled = False
            bolSelectExportData = False
        End If
    End Sub

    ''' <summary>
    ''' Uses the same before-change logic as the data type list. It also fires for each item that
    ''' chkSelectAllRegion changes, which keeps bolSelectExportRegion in step.
    ''' </summary>
    Private Sub lvwExportRegion_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvwExportRegion.ItemCheck
        Dim intCount As Integer
        Dim bolCheckNextButton As Boolean = False

        If e.NewValue = CheckState.Checked Then
            bolCheckNextButton = True
        Else

            For intCount = 0 To lvwExportRegion.Items.Count - 1
                If intCount <> e.Index Then
                    If lvwExportRegion.Items(intCount).Checked = True Then
                        bolCheckNextButton = True
                        Exit For
                    End If
                End If
            Next intCount
        End If

        If bolCheckNextButton = True Then
            xcmdExportNext.Enabled = True
            bolSelectExportRegion = True
        Else
            xcmdExportNext.Enabled = False
            bolSelectExportRegion = False
        End If

    End Sub

    ''' <summary>
    ''' One handler serves all three time options; the time step is valid when any of them is
    ''' checked.
    ''' </summary>
    Private Sub optExportData_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExportDataAll.CheckedChanged, optExportDataFromLastestDate.CheckedChanged, optExportDataSelectDate.CheckedChanged
        bolSelectExportTime = optExportDataAll.Checked Or optExportDataFromLastestDate.Checked Or optExportDataSelectDate.Checked

        If bolSelectExportTime = True Then
            xcmdExportNext.Enabled = True
        Else
            xcmdExportNext.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' Rebuilds both summary lists from the checked items only, clearing them first so repeated
    ''' visits do not add duplicates.
    ''' </summary>
    Private Sub DisplayExportSummary()

        Dim intCount As Integer
        Dim lvwItem As ListViewItem

        'Export Region summary
        lvwExportRegionSummary.Items.Clear()

        For intCount = 0 To lvwExportRegion.Items.Count - 1
            If lvwExportRegion.Items(intCount).Checked = True Then
                ' The shop list is left empty in the summary, and only the region ID is read from
                ' it later.
                InsertRegionIntoListView(lvwExportRegionSummary, lvwExportRegion.Items(intCount).SubItems(POSITION_REGIONNAME).Text, "", CType(lvwExportRegion.Items(intCount).SubItems(POSITION_REGIONID).Text, Integer))
            End If
        Next

        'Export data type summary
        lvwExportDataSummary.Items.Clear()

        For intCount = 0 To lvwExportData.Items.Count - 1
            If lvwExportData.Items(intCount).Checked = True Then
                ' Copies the name to SubItems 1 and the ID to SubItems 3, leaving 2 blank, so
                ' POSITION_DATATYPEID reads the ID the same way in both lists.
                lvwItem = New ListViewItem()
                lvwItem.SubItems.Add(lvwExportData.Items(intCount).SubItems(POSITION_DATATYPENAME).Text)
                lvwItem.SubItems.Add("")
                lvwItem.SubItems.Add(lvwExportData.Items(intCount).SubItems(POSITION_DATATYPEID).Text)
                lvwExportDataSummary.Items.Add(lvwItem)
            End If
        Next

        'Export time
        lblExportTimeSummary.Text = ""

    End Sub

    Private Sub cboSelectExportDataGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSelectExportDataGroup.SelectedIndexChanged
        'load export data that have in selected group into listview
        Dim intCount As Integer
        Dim dtbDataTypeTable As DataTable
        Dim strDescription As String
        Dim strDataTypeName As String
        Dim excError As Exception

        ' The combo index picks the group ID from the parallel dataTypeGroupID array.
        dtbDataTypeTable = clsTransferDataTypeSQL.ListDataTypeInCurrentGroup(manageConn, currentDataGroupFor, dataTypeGroupID(cboSelectExportDataGroup.SelectedIndex))

        lvwExportData.Items.Clear()
        For intCount = 0 To dtbDataTypeTable.Rows.Count - 1
            If Not IsDBNull(dtbDataTypeTable.Rows(intCount)("DataTypeName")) Then
                ' A null DataTypeName falls back to the name clsImportExportData returns for the
                ' ID.
                strDataTypeName = dtbDataTypeTable.Rows(intCount)("DataTypeName")
            Else
                strDataTypeName = clsImportExportData.ReturnDataTypeName(CType(dtbDataTypeTable.Rows(intCount)("DataTypeID"), Integer))
            End If

            ' Any error reading the description column, such as a missing column, gives an empty
            ' description, which the fallback lookup below then fills.
            Try
                If Not IsDBNull(dtbDataTypeTable.Rows(intCount)("DataTypeDescription")) Then
                    strDescription = dtbDataTypeTable.Rows(intCount)("DataTypeDescription")
                Else
                    strDescription = ""
                End If

            Catch excError
                strDescription = ""

            End Try

            If strDescription = "" Then
                strDescription = clsImportExportData.ReturnDataTypeDescription(CType(dtbDataTypeTable.Rows(intCount)("DataTypeID"), Integer))
            End If


            InsertDataTypeAndDescriptionIntoListview(lvwExportData, CType(dtbDataTypeTable.Rows(intCount)("DataTypeID"), Integer), strDataTypeName, strDescription)


        Next
    End Sub

    ''' <summary>
    ''' Fills the combo and dataTypeGroupID together, one entry per row, so a combo index always
    ''' maps to its group ID.
    ''' </summary>
    Private Sub LoadDataTypeGroupIntoCombo()
        Dim intCount As Integer
        Dim dtbDataGroupTable As DataTable

        dtbDataGroupTable = clsTransferDataTypeSQL.ListDataTypeGroup(manageConn, currentDataGroupFor)

        ' Bounds of -1 give an empty array, which is then grown by one for each row with ReDim
        ' Preserve.
        ReDim dataTypeGroupID(-1)

        cboSelectExportDataGroup.Items.Clear()
        For intCount = 0 To dtbDataGroupTable.Rows.Count - 1
            ReDim Preserve dataTypeGroupID(intCount)
            cboSelectExportDataGroup.Items.Add(dtbDataGroupTable.Rows(intCount)("DataGroupName"))
            dataTypeGroupID(intCount) = CType(dtbDataGroupTable.Rows(intCount)("DataTypeGroupID"), Integer)
        Next

        If dtbDataGroupTable.Rows.Count > 0 Then
            ' Selecting the first group raises SelectedIndexChanged, which fills lvwExportData;
            ' with no groups the list stays as it is.
            cboSelectExportDataGroup.SelectedIndex = 0
        End If

    End Sub

    Private Sub chkSelectAllRegion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelectAllRegion.CheckedChanged
        Dim intCount As Integer

        For intCount = 0 To Me.lvwExportRegion.Items.Count - 1
            ' Each change raises lvwExportRegion_ItemCheck, so Next and the region flag follow the
            ' select-all box.
            Me.lvwExportRegion.Items(intCount).Checked = chkSelectAllRegion.Checked
        Next

    End Sub

    Private Sub xcmdExportSelectedProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdExportSelectedProduct.Click
        Dim frmSelectedForm As New frmExportDataSelectedProduct

        ' Shown modally; this form waits until the product dialog closes.
        frmSelectedForm.ShowDialog()

    End Sub
End Class
