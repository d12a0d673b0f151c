' A Windows Forms wizard where the user picks target regions and data types, and in Advance mode a
' time range, then either writes export files for each pair of source and target shop or sends the
' data over a direct database link. The pages are driven by currentExportStep through
' SetExportStepForm. That routine shows one group box at a time and enables Next from per-step
' flags, which the ItemCheck and option handlers keep up to date. Entering the summary page copies
' the checked regions and data types into the summary list views, and the export routines read
' only those lists. Each export routine takes the shared GlobalVariable.bolExportDataWorking flag
' before it starts, so only one export runs at a time.
Imports pRoMiSe_ManageData_Class

Public Class frmExportDataWizzard
    Inherits System.Windows.Forms.Form

#Region "Constant Field"
    ''' <summary>
    ''' Sub-item positions in the region list views. InsertRegionIntoListView starts from a new
    ''' ListViewItem, whose sub-item 0 is the item's own empty text, so the added name, shop list
    ''' and region ID land at 1, 2 and 3.
    ''' </summary>
    Private Const POSITION_REGIONNAME As Integer = 1
    Private Const POSITION_SHOPINREGION As Integer = 2
    Private Const POSITION_REGIONID As Integer = 3

    ''' <summary>
    ''' Sub-item positions read from the data type lists. DisplayExportSummary copies the name from
    ''' position 1 and writes it at 1, an empty string at 2 and the ID at 3; the export routines
    ''' read the ID back from position 3 of the summary rows.
    ''' </summary>
    Private Const POSITION_DATATYPENAME As Integer = 1
    Private Const POSITION_DATATYPEDESCRIPTION As Integer = 1
    Private Const POSITION_DATATYPEID As Integer = 3
#End Region

    ''' <summary>
    ''' Chosen once at construction. It decides the captions in SetTextInButton, the data group
    ''' picked on Load, and which routine the export button runs.
    ''' </summary>
    Public Enum ExportDataWizzardFormType
        ExportDataWizzard = 0
        TransferDataDirectLink = 1
    End Enum

    ''' <summary>
    ''' Wizard pages in display order. SelectTime is only reached in Advance export mode; Normal
    ''' mode goes from SelectDataType straight to ExportSummary.
    ''' </summary>
    Private Enum ExportStep
        SelectRegion = 0
        SelectDataType = 1
        SelectTime = 2
        ExportSummary = 3
    End Enum

    ''' <summary>
    ''' Set only in the constructor and read by Load, SetTextInButton and the export button.
    ''' </summary>
    Private _formType As ExportDataWizzardFormType
    Private currentExportStep As ExportStep
    ''' <summary>
    ''' Each flag records whether its page has a valid choice. SetExportStepForm reads it to enable
    ''' Next when the page is shown, and the ItemCheck and option handlers set it while the page is
    ''' open.
    ''' </summary>
    Private bolSelectExportRegion As Boolean
    Private bolSelectExportData As Boolean
    Private bolSelectExportTime As Boolean

    ''' <summary>
    ''' Holds a DataGroupFor value set on Load. It is passed to the queries that list data type
    ''' groups and data types, so it decides which ones the user can pick.
    ''' </summary>
    Private currentDataGroupFor As Integer
    ''' <summary>
    ''' Parallel to the combo box items: entry k is the group ID of combo item k, filled in the same
    ''' order by LoadDataTypeGroupIntoCombo.
    ''' </summary>
    Private dataTypeGroupID() As Integer

    Public Sub New(ByVal formType As ExportDataWizzardFormType)

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.BackColor = System.Drawing.Color.Lavender
        ' _formType must be set before SetTextInButton, because the captions it writes depend on
        ' it.
        Me._formType = formType
        Me.SetTextInButton()
    End Sub

    Private Sub xcmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Moves back one page. From the summary it returns to SelectTime in Advance mode and to
    ''' SelectDataType in Normal mode, which mirrors the forward path. On the first page it just
    ''' redraws that page.
    ''' </summary>
    Private Sub xcmdExportPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdExportPrevious.Click

        Select Case Me.currentExportStep
            Case ExportStep.SelectRegion
                Me.SetExportStepForm(ExportStep.SelectRegion)
            Case ExportStep.SelectDataType
                Me.SetExportStepForm(ExportStep.SelectRegion)
            Case ExportStep.SelectTime
                Me.SetExportStepForm(ExportStep.SelectDataType)
            Case ExportStep.ExportSummary
                ' An export mode other than these two leaves the wizard on the summary page.
                Select Case GlobalVariable.userExportMode
                    Case ExportMode.Advance
                        Me.SetExportStepForm(ExportStep.SelectTime)
                    Case ExportMode.Normal
                        Me.SetExportStepForm(ExportStep.SelectDataType)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Moves forward one page, and in Normal mode the time page is skipped.
    ''' </summary>
    Private Sub xcmdExportNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdExportNext.Click

        Select Case Me.currentExportStep
            Case ExportStep.SelectRegion
                Me.SetExportStepForm(ExportStep.SelectDataType)
            Case ExportStep.SelectDataType
                Select Case GlobalVariable.userExportMode
                    Case ExportMode.Advance
                        Me.SetExportStepForm(ExportStep.SelectTime)
                    Case ExportMode.Normal
                        Me.SetExportStepForm(ExportStep.ExportSummary)
                End Select
            Case ExportStep.SelectTime
                Me.SetExportStepForm(ExportStep.ExportSummary)
            ' Next is hidden on the summary page, so this case only redraws the same page.
            Case ExportStep.ExportSummary
                Me.SetExportStepForm(ExportStep.ExportSummary)
        End Select
    End Sub

    ''' <summary>
    ''' The single place that switches pages. It stores the step, shows only that step's group box,
    ''' and shows the export button only on the summary. It enables Next from the step's flag, so a
    ''' page without a valid choice cannot be left forward.
    ''' </summary>
    Private Sub SetExportStepForm(ByVal setToStep As ExportStep)
        Me.currentExportStep = setToStep

        Select Case Me.currentExportStep
            Case ExportStep.SelectRegion
                Me.xcmdExportPrevious.Enabled = False
                ' On a fresh load the flag is false, so Next stays disabled until a region is
                ' checked.
                If Me.bolSelectExportRegion Then
                    Me.xcmdExportNext.Enabled = True
                Else
                    Me.xcmdExportNext.Enabled = False
                End If
                Me.xcmdExportNext.Visible = True
                Me.xcmdExportData.Visible = False
                Me.grbSelectRegion.Visible = True
                Me.grbSelectExportData.Visible = False
                Me.grbExportTimeCriteria.Visible = False
                Me.grbExportSummary.Visible = False
            Case ExportStep.SelectDataType
                Me.xcmdExportPrevious.Enabled = True
                If Me.bolSelectExportData Then
                    Me.xcmdExportNext.Enabled = True
                Else
                    Me.xcmdExportNext.Enabled = False
                End If
                Me.xcmdExportNext.Visible = True
                Me.xcmdExportData.Visible = False
                Me.grbSelectRegion.Visible = False
                Me.grbSelectExportData.Visible = True
                Me.grbExportTimeCriteria.Visible = False
                Me.grbExportSummary.Visible = False
            Case ExportStep.SelectTime
                Me.xcmdExportPrevious.Enabled = True
                If Me.bolSelectExportTime Then
                    Me.xcmdExportNext.Enabled = True
                Else
                    Me.xcmdExportNext.Enabled = False
                End If
                Me.xcmdExportNext.Visible = True
                Me.xcmdExportData.Visible = False
                Me.grbSelectRegion.Visible = False
                Me.grbSelectExportData.Visible = False
                Me.grbExportTimeCriteria.Visible = True
                Me.grbExportSummary.Visible = False
            ' The summary page swaps Next for the export button; Previous stays enabled so the
            ' choices can still be changed.
            Case ExportStep.ExportSummary
                Me.xcmdExportPrevious.Enabled = True
                Me.xcmdExportNext.Enabled = False
                Me.xcmdExportNext.Visible = False
                Me.xcmdExportData.Visible = True
                Me.grbSelectRegion.Visible = False
                Me.grbSelectExportData.Visible = False
                Me.grbExportTimeCriteria.Visible = False
                Me.grbExportSummary.Visible = True
                ' The summary lists are rebuilt each time this page is entered, so choices changed
                ' on earlier pages are picked up before any export runs.
                Me.DisplayExportSummary()
        End Select
    End Sub

    ''' <summary>
    ''' The export button is only visible on the summary page, so the summary lists are already
    ''' filled when either routine runs.
    ''' </summary>
    Private Sub xcmdExportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdExportData.Click
        Select Case Me._formType
            Case ExportDataWizzardFormType.ExportDataWizzard
                Me.ExportDataWizzard()
            Case ExportDataWizzardFormType.TransferDataDirectLink
                Me.TransferDataDirectLink()
        End Select
    End Sub

    ''' <summary>
    ''' A variant of the file export that passes all chosen data type IDs in one call per pair of
    ''' source and target shop. Its progress count is therefore source shops times target rows. In
    ''' Normal mode its date strings stay empty, because it has no per-type override.
    ''' </summary>
    Private Sub ExportDataWizzardNew()
        Dim currentDataIndex As Integer
        Dim currentRegionIndex As Integer
        Dim batchDetailID As Integer
        Dim bolNormalExportSuccess As Boolean
        Dim strTempQuery As String
        Dim datShopInRegionTable As DataTable
        Dim datRegionTable As DataTable
        Dim dataTypeExportIndex() As Integer
        Dim i, j, progressMaximum As Integer
        Dim loadDateFrom, loadDateTo As Date
        Dim loadDateFromText, loadDateToText As String
        Dim strTempRegion As String
        Dim strProgressString As String
        Dim currentProgress As Integer

        ' The guard is shared across the program: a second export is refused with a message
        ' instead of running alongside the first. The flag is set before the Try, so the Finally
        ' clears it only for a run that got the guard.
        If GlobalVariable.bolExportDataWorking Then
            strTempQuery = GlobalVariable.langManageData.GetLanguageText(3, 35, "There is other export data process is running. Program can allow only 1 export data process run at a time. Please try again later.")
            MessageBox.Show(strTempQuery, GlobalVariable.langManageData.GetLanguageText(3, 36, "Other Export Data Process Running."), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Else
            GlobalVariable.bolExportDataWorking = True
        End If
        Try
            loadDateFromText = ""
            loadDateToText = ""
            Me.pnlTransferDataProgress.Visible = True
            Me.pnlTransferDataProgress.BringToFront()
            ' Shows the progress panel in front of the wizard pages before any query runs,
            ' starting at a count of zero.
            TransferImportExportModule.SetDisplayProgress(Me.lblDataProgress, Me.pgbDataProgress, TextInControl.strTextPrepareDataForExport, 0)

            If GlobalVariable.userExportMode = ExportMode.Advance Then
                'Advance Mode
                '=========================================================================================================
                If Me.optExportDataSelectDate.Checked Then
                    ' The two pickers are swapped when From is later than To. Example: From on day
                    ' 10 and To on day 3 give a start of day 3 and an end of day 11, the day after
                    ' the later pick. Calling .Date drops the time of day before formatting.
                    If Me.dtpExportDateFrom.Value > Me.dtpExportDateTo.Value Then
                        loadDateFrom = Me.dtpExportDateTo.Value
                        loadDateFromText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(loadDateFrom.Date)
                        loadDateTo = Me.dtpExportDateFrom.Value.AddDays(1)
                        loadDateToText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(loadDateTo.Date)
                    Else
                        loadDateFrom = Me.dtpExportDateFrom.Value
                        loadDateFromText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(loadDateFrom.Date)
                        loadDateTo = Me.dtpExportDateTo.Value.AddDays(1)
                        loadDateToText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(loadDateTo.Date)
                    End If
                Else
                    ' The latest-date option leaves both strings empty, and the all-data option
                    ' spans from twenty years back to tomorrow. With none of the three options
                    ' checked, the strings stay at their empty start values.
                    If Me.optExportDataFromLastestDate.Checked Then
                        loadDateFromText = ""
                        loadDateToText = ""
                    Else
                        If Me.optExportDataAll.Checked Then
                            loadDateFromText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddYears(-20))
                            loadDateToText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddDays(1))
                        End If
                    End If
                End If
            End If

            ' Source rows are the shops in the login region; each row's ProductLevelID is used as
            ' the sending shop.
            strTempQuery = CStr(GlobalVariable.LoginRegionID)
            datShopInRegionTable = GlobalVariable.clsListRegion.ListShopNameInRegion(GlobalVariable.manageConn, strTempQuery)

            strTempRegion = ""
            ' Builds a comma list of the chosen region IDs from the summary list, and the trailing
            ' separator is cut below. Example: IDs 4 and 7 give "4, 7, " and then "4, 7".
            For currentRegionIndex = 0 To Me.lvwExportRegionSummary.Items.Count - 1
                strTempRegion = strTempRegion & Me.lvwExportRegionSummary.Items(currentRegionIndex).SubItems.Item(Me.POSITION_REGIONID).Text & ", "
            Next
            If strTempRegion <> "" Then
                strTempRegion = Mid$(strTempRegion, 1, Len(strTempRegion) - 2)
                datRegionTable = GlobalVariable.clsListRegion.ListShopNameInRegion(GlobalVariable.manageConn, strTempRegion)
            Else
                ' With no region chosen, an empty table is used, so the target loop runs zero
                ' times and no column is read.
                datRegionTable = New DataTable
            End If
            'Effect of Region
            progressMaximum = datShopInRegionTable.Rows.Count * datRegionTable.Rows.Count
            ' Kept at least 1 so the progress bar gets a nonzero range even when either table is
            ' empty.
            If progressMaximum = 0 Then
                progressMaximum = 1
            End If
            Me.pgbDataProgress.Maximum = progressMaximum

            'Make Select Data Type ExportDataTypeIndex Array
            '================================================================================================
            ReDim dataTypeExportIndex(-1)
            ' Grows the array by one slot per summary row, so it holds the IDs in summary order;
            ' with no rows it stays an empty array.
            For currentDataIndex = 0 To Me.lvwExportDataSummary.Items.Count - 1
                ReDim Preserve dataTypeExportIndex(currentDataIndex)
                dataTypeExportIndex(currentDataIndex) = CInt(Me.lvwExportDataSummary.Items(currentDataIndex).SubItems.Item(Me.POSITION_DATATYPEID).Text)
            Next
            '================================================================================================

            bolNormalExportSuccess = True

            ' Outer loop over source shops. In centralize mode each source shop gets one batch
            ' detail ID that all its exports share; otherwise -1 is passed.
            For i = 0 To datShopInRegionTable.Rows.Count - 1

                If GlobalVariable.isCentralizeMode Then
                    batchDetailID = GlobalVariable.clsImportExportData.CreateNewBatchDetailForExportData(GlobalVariable.manageConn, CInt(datShopInRegionTable.Rows(i)("ProductLevelID")))
                Else
                    batchDetailID = -1
                End If

                For j = 0 To datRegionTable.Rows.Count - 1

                    ' The label is set and repainted on each pass, then SetDisplayProgress writes
                    ' the detailed text with the current count. Refresh repaints at once, because
                    ' the loop runs on the UI thread and the form would not otherwise repaint
                    ' until the loop ends.
                    Me.lblDataProgress.Text = GlobalVariable.langManageData.GetLanguageText(3, 39, "Export Data ")
                    Me.lblDataProgress.Refresh()
                    currentProgress = currentProgress + 1
                    Me.pgbDataProgress.Value = currentProgress
                    Me.pgbDataProgress.Refresh()

                    strProgressString = TransferImportExportModule.ReturnExportDataStringForProgressbar(-1, CStr(datRegionTable.Rows(j)("ProductLevelName")))
                    TransferImportExportModule.SetDisplayProgress(Me.lblDataProgress, Me.pgbDataProgress, strProgressString, currentProgress)
                    ' A false result marks the run as failed, but the loop goes on, so the
                    ' remaining pairs are still exported.
                    If GlobalVariable.clsImportExportData.ExportDataToSendFolder(dataTypeExportIndex, GlobalVariable.manageConn, CInt(datRegionTable.Rows(j)("RegionID")), CInt(datShopInRegionTable.Rows(i)("ProductLevelID")), CInt(datRegionTable.Rows(j)("ProductLevelID")), loadDateFromText, loadDateToText, GlobalVariable.LoginStaffID, batchDetailID, ProgramCommandData.Normal) = False Then
                        bolNormalExportSuccess = False
                    End If
                Next
            Next
        Finally
            GlobalVariable.bolExportDataWorking = False
            Me.pnlTransferDataProgress.Visible = False
        End Try
        ' Runs only when no exception escaped; an exception passes through the Finally and skips
        ' both the balloon and the Close.
        If bolNormalExportSuccess = False Then
            NotifyIconAndContextModule.DisplayNotifyBallonMessage(GlobalVariable.langManageData.GetLanguageText(3, 37, "Export Data Is Not Success. Please Check Error Log."), NotifyIconEx.NotifyIconEx.NotifyInfoFlags.Error, 500)
        Else
            NotifyIconAndContextModule.DisplayNotifyBallonMessage(GlobalVariable.langManageData.GetLanguageText(3, 38, "Export Data Success."), NotifyIconEx.NotifyIconEx.NotifyInfoFlags.Info, 500)
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes export files. For each source shop, each chosen data type and each chosen target row,
    ''' it calls ExportDataToSendFolder once. It then reports the combined result in a tray balloon
    ''' and closes the form.
    ''' </summary>
    Private Sub ExportDataWizzard()
        Dim currentDataIndex As Integer
        Dim currentRegionIndex As Integer
        Dim batchDetailID As Integer
        Dim bolNormalExportSuccess As Boolean
        Dim strTempQuery As String
        Dim strExportDataType As String
        Dim datShopInRegionTable As DataTable
        Dim datRegionTable As DataTable
        Dim i, j, progressMaximum As Integer
        Dim loadDateFrom, loadDateTo As Date
        Dim loadDateFromText, loadDateToText As String
        Dim strTempRegion As String
        Dim strProgressString As String
        Dim currentProgress As Integer

        ' Same single-export guard and message as the other routines.
        If GlobalVariable.bolExportDataWorking Then
            strTempQuery = GlobalVariable.langManageData.GetLanguageText(3, 35, "There is other export data process is running. Program can allow only 1 export data process run at a time. Please try again later.")
            MessageBox.Show(strTempQuery, GlobalVariable.langManageData.GetLanguageText(3, 36, "Other Export Data Process Running."), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Else
            GlobalVariable.bolExportDataWorking = True
        End If
        Try
            loadDateFromText = ""
            loadDateToText = ""
            Me.pnlTransferDataProgress.Visible = True
            Me.pnlTransferDataProgress.BringToFront()
            TransferImportExportModule.SetDisplayProgress(Me.lblDataProgress, Me.pgbDataProgress, TextInControl.strTextPrepareDataForExport, 0)

            If GlobalVariable.userExportMode = ExportMode.Advance Then
                'Advance Mode
                '=========================================================================================================
                If Me.optExportDataSelectDate.Checked Then
                    ' Same range rule as in the variant above: the dates are swapped if reversed,
                    ' and the end is one day past the later date. In Advance mode these strings
                    ' apply to every data type, because the per-type override below runs only in
                    ' Normal mode.
                    If Me.dtpExportDateFrom.Value > Me.dtpExportDateTo.Value Then
                        loadDateFrom = Me.dtpExportDateTo.Value
                        loadDateFromText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(loadDateFrom.Date)
                        loadDateTo = Me.dtpExportDateFrom.Value.AddDays(1)
                        loadDateToText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(loadDateTo.Date)
                    Else
                        loadDateFrom = Me.dtpExportDateFrom.Value
                        loadDateFromText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(loadDateFrom.Date)
                        loadDateTo = Me.dtpExportDateTo.Value.AddDays(1)
                        loadDateToText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(loadDateTo.Date)
                    End If
                Else
                    If Me.optExportDataFromLastestDate.Checked Then
                        loadDateFromText = ""
                        loadDateToText = ""
                    Else
                        If Me.optExportDataAll.Checked Then
                            loadDateFromText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddYears(-20))
                            loadDateToText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddDays(1))
                        End If
                    End If
                End If
            End If

            ' Source shops come from the login region, and target rows come from the regions
            ' listed in the summary.
            strTempQuery = CStr(GlobalVariable.LoginRegionID)
            datShopInRegionTable = GlobalVariable.clsListRegion.ListShopNameInRegion(GlobalVariable.manageConn, strTempQuery)

            strTempRegion = ""
            For currentRegionIndex = 0 To Me.lvwExportRegionSummary.Items.Count - 1
                strTempRegion = strTempRegion & Me.lvwExportRegionSummary.Items(currentRegionIndex).SubItems.Item(Me.POSITION_REGIONID).Text & ", "
            Next
            If strTempRegion <> "" Then
                strTempRegion = Mid$(strTempRegion, 1, Len(strTempRegion) - 2)
                datRegionTable = GlobalVariable.clsListRegion.ListShopNameInRegion(GlobalVariable.manageConn, strTempRegion)
            Else
                datRegionTable = New DataTable
            End If

            'Effect of Region
            progressMaximum = Me.lvwExportDataSummary.Items.Count * datShopInRegionTable.Rows.Count * datRegionTable.Rows.Count
            ' Example: 2 data types, 3 source shops and 4 target rows give 24 export calls and a
            ' progress maximum of 24.
            If progressMaximum = 0 Then
                progressMaximum = 1
            End If
            Me.pgbDataProgress.Maximum = progressMaximum

            bolNormalExportSuccess = True

            ' The batch detail is created once per source shop, before its data types are
            ' exported, so in centralize mode all exports of that shop share it.
            For i = 0 To datShopInRegionTable.Rows.Count - 1

                If GlobalVariable.isCentralizeMode Then
                    batchDetailID = GlobalVariable.clsImportExportData.CreateNewBatchDetailForExportData(GlobalVariable.manageConn, CInt(datShopInRegionTable.Rows(i)("ProductLevelID")))
                Else
                    batchDetailID = -1
                End If

                For currentDataIndex = 0 To Me.lvwExportDataSummary.Items.Count - 1

                    ' In Normal mode the range is chosen per data type ID, replacing the Advance
                    ' range logic. The IDs in the first list get twenty years back to tomorrow,
                    ' the IDs in the third list get empty strings, and ID 4 depends on program
                    ' type. Unlisted IDs fall to the wide range.
                    If GlobalVariable.userExportMode = ExportMode.Normal Then
                        'Import Mode Is  Normal, Override All Loaddate setting to make export system export data since begin of program.
                        strExportDataType = Me.lvwExportDataSummary.Items(currentDataIndex).SubItems.Item(Me.POSITION_DATATYPEID).Text
                        Select Case strExportDataType
                            Case "1", "2", "3", "10", "11", "13", "15", "16", "17", "18", "20", "23", "22"
                                loadDateFromText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddYears(-20))
                                loadDateToText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddDays(1))

                            Case "4"
                                'Centralize Even Smallest Unit Export Smallest Data, And Send To Send Folder
                                Select Case GlobalVariable.programType
                                    ' A headquarters program leaves the range empty for this type,
                                    ' and a branch program uses the wide range. Any other program
                                    ' type keeps the strings left by the previous data type, or
                                    ' the empty start values on the first pass.
                                    Case ProgramFor.HeadQuarter
                                        loadDateFromText = ""
                                        loadDateToText = ""
                                    Case ProgramFor.Branch
                                        loadDateFromText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddYears(-20))
                                        loadDateToText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddDays(1))
                                End Select

                            Case "5", "6", "7", "8", "9", "19", "12", "14", "21"
                                loadDateFromText = ""
                                loadDateToText = ""

                            Case Else
                                loadDateFromText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddYears(-20))
                                loadDateToText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddDays(1))

                        End Select
                    End If

                    ' Inner loop over target rows; each pass makes exactly one export call and one
                    ' progress step.
                    For j = 0 To datRegionTable.Rows.Count - 1

                        Me.lblDataProgress.Text = GlobalVariable.langManageData.GetLanguageText(3, 39, "Export Data ")
                        Me.lblDataProgress.Refresh()
                        currentProgress = currentProgress + 1
                        ' Value must never pass Maximum, or the progress bar throws. This count rises
                        ' once per innermost call, which is data types × source shops × target shops,
                        ' so it ends exactly at progressMaximum.
                        Me.pgbDataProgress.Value = currentProgress
                        Me.pgbDataProgress.Refresh()

                        ' The progress text names the current data type and the target shop of
                        ' this call.
                        strProgressString = TransferImportExportModule.ReturnExportDataStringForProgressbar(CInt(Me.lvwExportDataSummary.Items(currentDataIndex).SubItems.Item(Me.POSITION_DATATYPEID).Text), CStr(datRegionTable.Rows(j)("ProductLevelName")))
                        TransferImportExportModule.SetDisplayProgress(Me.lblDataProgress, Me.pgbDataProgress, strProgressString, currentProgress)
                        ' The target's RegionID, the source shop's ProductLevelID and the target's
                        ' ProductLevelID identify the pair. batchDetailID is -1 outside centralize
                        ' mode.
                        If GlobalVariable.clsImportExportData.ExportDataToSendFolder(CInt(Me.lvwExportDataSummary.Items(currentDataIndex).SubItems.Item(Me.POSITION_DATATYPEID).Text), GlobalVariable.manageConn, CInt(datRegionTable.Rows(j)("RegionID")), CInt(datShopInRegionTable.Rows(i)("ProductLevelID")), CInt(datRegionTable.Rows(j)("ProductLevelID")), loadDateFromText, loadDateToText, GlobalVariable.LoginStaffID, batchDetailID, ProgramCommandData.Normal) = False Then
                            bolNormalExportSuccess = False
                        End If
                    Next
                Next
            Next
        Finally
            ' The flag is cleared, also after an error, so the next export can start.
            GlobalVariable.bolExportDataWorking = False
            Me.pnlTransferDataProgress.Visible = False
        End Try
        ' A single failed call anywhere in the three loops turns the whole run into the error
        ' balloon.
        If bolNormalExportSuccess = False Then
            NotifyIconAndContextModule.DisplayNotifyBallonMessage(GlobalVariable.langManageData.GetLanguageText(3, 37, "Export Data Is Not Success. Please Check Error Log."), NotifyIconEx.NotifyIconEx.NotifyInfoFlags.Error, 500)
        Else
            NotifyIconAndContextModule.DisplayNotifyBallonMessage(GlobalVariable.langManageData.GetLanguageText(3, 38, "Export Data Success."), NotifyIconEx.NotifyIconEx.NotifyInfoFlags.Info, 500)
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Transfers directly to each target database. It builds one list of criteria, each holding a
    ''' data type and a date range. Then, for each source shop and target row, it passes that list
    ''' with the target's IP address and database name to DirectExportImportData.
    ''' </summary>
    Private Sub TransferDataDirectLink()
        Dim currentDataIndex As Integer
        Dim currentRegionIndex As Integer
        Dim strTempQuery As String
        Dim strExportDataType As String
        Dim datShopInRegionTable As DataTable
        Dim datRegionTable As DataTable
        Dim i, j, progressMaximum As Integer
        Dim loadDateFrom, loadDateTo As Date
        Dim loadDateFromText, loadDateToText As String
        Dim strTempRegion As String
        Dim strProgressString As String
        Dim currentProgress As Integer
        Dim newTransferDataCriteria As TransferDataCriteria
        Dim newTransferDataCriteriaList As List(Of TransferDataCriteria)
        Dim targetIPAddress, targetDatabaseName As String

        If GlobalVariable.bolExportDataWorking Then
            strTempQuery = GlobalVariable.langManageData.GetLanguageText(3, 35, "There is other export data process is running. Program can allow only 1 export data process run at a time. Please try again later.")
            MessageBox.Show(strTempQuery, GlobalVariable.langManageData.GetLanguageText(3, 36, "Other Export Data Process Running."), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Else
            GlobalVariable.bolExportDataWorking = True
        End If
        Try
            Me.pnlTransferDataProgress.Visible = True
            Me.pnlTransferDataProgress.BringToFront()
            TransferImportExportModule.SetDisplayProgress(Me.lblDataProgress, Me.pgbDataProgress, TextInControl.strTextPrepareDataForExport, 0)

            ' Same range rule as the file export; the values computed here are reset below before
            ' they are used.
            If GlobalVariable.userExportMode = ExportMode.Advance Then
                'Advance Mode
                '=========================================================================================================
                If Me.optExportDataSelectDate.Checked Then
                    If Me.dtpExportDateFrom.Value > Me.dtpExportDateTo.Value Then
                        loadDateFrom = Me.dtpExportDateTo.Value
                        loadDateFromText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(loadDateFrom.Date)
                        loadDateTo = Me.dtpExportDateFrom.Value.AddDays(1)
                        loadDateToText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(loadDateTo.Date)
                    Else
                        loadDateFrom = Me.dtpExportDateFrom.Value
                        loadDateFromText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(loadDateFrom.Date)
                        loadDateTo = Me.dtpExportDateTo.Value.AddDays(1)
                        loadDateToText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(loadDateTo.Date)
                    End If
                Else
                    If Me.optExportDataFromLastestDate.Checked Then
                        loadDateFromText = ""
                        loadDateToText = ""
                    Else
                        If Me.optExportDataAll.Checked Then
                            loadDateFromText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddYears(-20))
                            loadDateToText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddDays(1))
                        End If
                    End If
                End If
            End If

            strTempQuery = CStr(GlobalVariable.LoginRegionID)
            datShopInRegionTable = GlobalVariable.clsListRegion.ListShopNameInRegion(GlobalVariable.manageConn, strTempQuery)

            strTempRegion = ""
            For currentRegionIndex = 0 To Me.lvwExportRegionSummary.Items.Count - 1
                strTempRegion = strTempRegion & Me.lvwExportRegionSummary.Items(currentRegionIndex).SubItems.Item(Me.POSITION_REGIONID).Text & ", "
            Next
            If strTempRegion <> "" Then
                strTempRegion = Mid$(strTempRegion, 1, Len(strTempRegion) - 2)
                datRegionTable = GlobalVariable.clsListRegion.ListShopNameInRegion(GlobalVariable.manageConn, strTempRegion)
            Else
                datRegionTable = New DataTable
            End If

            ' Reset here, so each criterion's range comes only from the per-type rule below, in
            ' either export mode.
            loadDateFromText = ""
            loadDateToText = ""
            newTransferDataCriteriaList = New List(Of TransferDataCriteria)
            For currentDataIndex = 0 To Me.lvwExportDataSummary.Items.Count - 1

                strExportDataType = Me.lvwExportDataSummary.Items(currentDataIndex).SubItems.Item(Me.POSITION_DATATYPEID).Text
                ' Same per-type mapping as the Normal mode of ExportDataWizzard. For ID 4 with a
                ' program type that is neither headquarters nor branch, the strings keep the
                ' previous type's values.
                Select Case strExportDataType
                    Case "1", "2", "3", "10", "11", "13", "15", "16", "17", "18", "20", "23", "22"
                        loadDateFromText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddYears(-20))
                        loadDateToText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddDays(1))

                    Case "4"
                        'Centralize Even Smallest Unit Export Smallest Data, And Send To Send Folder
                        Select Case GlobalVariable.programType
                            Case ProgramFor.HeadQuarter
                                loadDateFromText = ""
                                loadDateToText = ""
                            Case ProgramFor.Branch
                                loadDateFromText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddYears(-20))
                                loadDateToText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddDays(1))
                        End Select

                    Case "5", "6", "7", "8", "9", "19", "12", "14", "21"
                        loadDateFromText = ""
                        loadDateToText = ""

                    Case Else
                        loadDateFromText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddYears(-20))
                        loadDateToText = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(Now.AddDays(1))

                End Select
                ' One criterion per chosen data type, in summary order; the list is built once and
                ' reused for every shop pair.
                newTransferDataCriteria = TransferDataCriteria.NewDataCriteria(CInt(Me.lvwExportDataSummary.Items(currentDataIndex).SubItems.Item(Me.POSITION_DATATYPEID).Text), loadDateFromText, loadDateToText)
                newTransferDataCriteriaList.Add(newTransferDataCriteria)
            Next

            'Effect of Region
            progressMaximum = datShopInRegionTable.Rows.Count * datRegionTable.Rows.Count
            ' Progress counts one step per pair of source and target, since all data types go in
            ' one call. Example: 3 source shops and 4 target rows give a maximum of 12.
            If progressMaximum = 0 Then
                progressMaximum = 1
            End If
            Me.pgbDataProgress.Maximum = progressMaximum

            ' Outer loop over source shops, inner loop over target rows. No batch detail is
            ' created on this path.
            For i = 0 To datShopInRegionTable.Rows.Count - 1
                For j = 0 To datRegionTable.Rows.Count - 1

                    Me.lblDataProgress.Text = GlobalVariable.langManageData.GetLanguageText(3, 39, "Export Data ")
                    Me.lblDataProgress.Refresh()
                    currentProgress = currentProgress + 1
                    Me.pgbDataProgress.Value = currentProgress
                    Me.pgbDataProgress.Refresh()

                    ' Null connection fields become empty strings, so the call always gets a
                    ' string for the address and the database name.
                    If IsDBNull(datRegionTable.Rows(j)("IPAddress")) = False Then
                        targetIPAddress = CStr(datRegionTable.Rows(j)("IPAddress"))
                    Else
                        targetIPAddress = ""
                    End If
                    If IsDBNull(datRegionTable.Rows(j)("DatabaseName")) = False Then
                        targetDatabaseName = CStr(datRegionTable.Rows(j)("DatabaseName"))
                    Else
                        targetDatabaseName = ""
                    End If

                    strProgressString = TransferImportExportModule.ReturnExportDataStringForProgressbar(-1, CStr(datRegionTable.Rows(j)("ProductLevelName")))
                    TransferImportExportModule.SetDisplayProgress(Me.lblDataProgress, Me.pgbDataProgress, strProgressString, currentProgress)
                    ' Both the source and target RegionIDs are passed, together with both
                    ' ProductLevelIDs and the logged-in staff ID.
                    GlobalVariable.clsImportExportData.DirectExportImportData(newTransferDataCriteriaList, GlobalVariable.manageConn, targetIPAddress, targetDatabaseName, CInt(datShopInRegionTable.Rows(i)("RegionID")), CInt(datRegionTable.Rows(j)("RegionID")), CInt(datShopInRegionTable.Rows(i)("ProductLevelID")), CInt(datRegionTable.Rows(j)("ProductLevelID")), GlobalVariable.LoginStaffID)
                Next
            Next
        Finally
            GlobalVariable.bolExportDataWorking = False
            Me.pnlTransferDataProgress.Visible = False
        End Try
        ' Reached only when no exception escaped; no per-call result is checked in this routine.
        NotifyIconAndContextModule.DisplayNotifyBallonMessage(GlobalVariable.langManageData.GetLanguageText(3, 38, "Export Data Success."), NotifyIconEx.NotifyIconEx.NotifyInfoFlags.Info, 500)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Adds one row to a region list view. The new item's own text stays empty, so the three values
    ''' go to sub-items 1, 2 and 3, matching the POSITION_ constants.
    ''' </summary>
    Private Sub InsertRegionIntoListView(ByVal lvwData As Windows.Forms.ListView, ByVal regionName As String, ByVal shopInRegion As String, ByVal regionID As Integer)
        Dim itemList As New ListViewItem

        itemList.SubItems.Add(regionName)
        itemList.SubItems.Add(shopInRegion)
        itemList.SubItems.Add(CStr(regionID))
        lvwData.Items.Add(itemList)
    End Sub

    ''' <summary>
    ''' Fills the region list with one row per region outside the login region, listing that
    ''' region's shop names. It groups consecutive rows that share a RegionID, so a region whose
    ''' rows are not adjacent in the query result appears more than once.
    ''' </summary>
    Private Sub LoadAllRegionNotCurrentRegionIntoListview()
        Dim currentExportRegionID As Integer
        Dim currentRegionIndex As Integer
        Dim tempRegionString, strRegionName As String
        Dim datTable As DataTable
        Dim bolInsertText As Boolean

        tempRegionString = ""
        strRegionName = ""
        datTable = GlobalVariable.clsListRegion.ListShopNameNotInCurrentRegion(GlobalVariable.manageConn, GlobalVariable.LoginRegionID)

        Me.lvwExportRegion.Items.Clear()
        ' With no other region there is nothing to list.
        If datTable.Rows.Count = 0 Then Exit Sub
        ' Runs one pass past the last row. Example: rows (R1,A), (R1,B), (R2,C). Pass 2 sees R2,
        ' writes R1 with "A, B" and starts R2. Pass 3 is the extra one and writes R2 with "C".
        For currentRegionIndex = 0 To datTable.Rows.Count
            ' The extra pass writes the last pending region and then leaves.
            If currentRegionIndex = datTable.Rows.Count Then
                bolInsertText = True
            ElseIf currentRegionIndex = 0 Then
                bolInsertText = False
                currentExportRegionID = CInt(datTable.Rows(currentRegionIndex)("RegionID"))
                ' A region without a name is shown by its ID.
                If IsDBNull(datTable.Rows(currentRegionIndex)("RegionName")) = False Then
                    strRegionName = CStr(datTable.Rows(currentRegionIndex)("RegionName"))
                Else
                    strRegionName = CStr(datTable.Rows(currentRegionIndex)("RegionID"))
                End If
            Else
                ' A change of RegionID closes the region collected so far.
                If currentExportRegionID <> datTable.Rows(currentRegionIndex)("RegionID") Then
                    bolInsertText = True
                Else
                    bolInsertText = False
                End If
            End If

            If bolInsertText Then
                'Insert Old Infomation into ListView..
                If Trim(tempRegionString) <> "" Then
                    tempRegionString = Mid$(tempRegionString, 1, Len(tempRegionString) - 2)
                End If
                Call Me.InsertRegionIntoListView(lvwExportRegion, strRegionName, tempRegionString, currentExportRegionID)
                tempRegionString = ""
                ' On the extra pass there is no row to read, so the routine stops right after
                ' writing.
                If currentRegionIndex = datTable.Rows.Count Then
                    Exit Sub
                End If
                currentExportRegionID = CInt(datTable.Rows(currentRegionIndex)("RegionID"))
                If IsDBNull(datTable.Rows(currentRegionIndex)("RegionName")) = False Then
                    strRegionName = CStr(datTable.Rows(currentRegionIndex)("RegionName"))
                Else
                    strRegionName = CStr(datTable.Rows(currentRegionIndex)("RegionID"))
                End If
            End If

            ' Every real row appends its shop name, including the first row of a region that was
            ' just started above.
            tempRegionString = tempRegionString & datTable.Rows(currentRegionIndex)("ProductLevelName") & ", "
        Next
    End Sub

    ''' <summary>
    ''' Resets the step flags, picks the data group, fills the group combo and the region list, and
    ''' opens the wizard on its first page.
    ''' </summary>
    Private Sub frmExportDataWizzard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.bolSelectExportRegion = False
        Me.bolSelectExportData = False
        Me.bolSelectExportTime = False
        Select Case Me._formType
            Case ExportDataWizzardFormType.ExportDataWizzard
                ' The DataGroupFor value depends on both form type and program type; the direct
                ' link uses the opposite pairing to the file export. Any other program type leaves
                ' the field unchanged.
                Select Case GlobalVariable.programType
                    Case ProgramFor.HeadQuarter
                        Me.currentDataGroupFor = DataGroupFor.Shop
                    Case ProgramFor.Branch
                        Me.currentDataGroupFor = DataGroupFor.HeadQuarter
                End Select
            Case ExportDataWizzardFormType.TransferDataDirectLink
                Select Case GlobalVariable.programType
                    Case ProgramFor.HeadQuarter
                        Me.currentDataGroupFor = DataGroupFor.HeadQuarter
                    Case ProgramFor.Branch
                        Me.currentDataGroupFor = DataGroupFor.Shop
                End Select
        End Select
        ' Must follow the data group choice. Selecting the first group inside this call raises
        ' SelectedIndexChanged, which fills the data type list.
        Call Me.LoadDataTypeGroupIntoCombo()

        Me.xcmdExportSelectedProduct.Visible = GlobalVariable.clsTransferDataTypeSQL.IsProgramCanTransferProduct(GlobalVariable.manageConn, Me.currentDataGroupFor)
        Me.xcmdExportSelectedProduct.Visible = False

        Call Me.LoadAllRegionNotCurrentRegionIntoListview()
        Call Me.SetTextInButton()

        Select Case GlobalVariable.userExportMode
            Case ExportMode.Normal
                ' In Normal mode the group combo is hidden but still filled, so the data type list
                ' shows the first group.
                Me.cboSelectExportDataGroup.Visible = False
            Case ExportMode.Advance
                Me.cboSelectExportDataGroup.Visible = True
        End Select
        ' Checking this option fires optExportData_CheckedChanged, which sets bolSelectExportTime
        ' and enables Next. It has to come before the next call, which sets Next again from the
        ' region flag.
        Me.optExportDataFromLastestDate.Checked = True
        ' On a fresh load no region is checked, so the wizard opens with Next disabled.
        Me.SetExportStepForm(ExportStep.SelectRegion)
    End Sub

    ''' <summary>
    ''' Called from the constructor and again on Load. The first block depends on _formType; the
    ''' captions after it are the same for both form types.
    ''' </summary>
    Private Sub SetTextInButton()
        Select Case Me._formType
            Case ExportDataWizzardFormType.ExportDataWizzard
                Me.xcmdExportSelectedProduct.Text = GlobalVariable.langManageData.GetLanguageText(3, 1, "Export Selected Product")
                Me.lblSelectRegion.Text = GlobalVariable.langManageData.GetLanguageText(3, 2, "Select Region For Export Data")
                Me.lblSelectExportData.Text = GlobalVariable.langManageData.GetLanguageText(3, 3, "Export Data Type")
                Me.chdDataName.Text = GlobalVariable.langManageData.GetLanguageText(3, 4, "Data Type")
                Me.xcmdExportData.Text = GlobalVariable.langManageData.GetLanguageText(3, 5, "Export Data")
                Me.chdExportDataTypeSummary.Text = GlobalVariable.langManageData.GetLanguageText(3, 6, "Export Data Type")
                Me.lblExportSummary.Text = GlobalVariable.langManageData.GetLanguageText(3, 7, "Export Data Summary")
                Me.lblExportTimeCriteria.Text = GlobalVariable.langManageData.GetLanguageText(3, 8, "Export Time")
                Me.optExportDataFromLastestDate.Text = GlobalVariable.langManageData.GetLanguageText(3, 9, "Export From Last Export Time")
                Me.optExportDataAll.Text = GlobalVariable.langManageData.GetLanguageText(3, 10, "Export All Data")
                Me.Text = GlobalVariable.langManageData.GetLanguageText(3, 11, "Export Data Wizzard")
            Case ExportDataWizzardFormType.TransferDataDirectLink
                Me.xcmdExportSelectedProduct.Text = GlobalVariable.langManageData.GetLanguageText(3, 12, "Transfer Data Selected Product")
                Me.lblSelectRegion.Text = GlobalVariable.langManageData.GetLanguageText(3, 13, "Select Region For Transfer Data")
                Me.lblSelectExportData.Text = GlobalVariable.langManageData.GetLanguageText(3, 14, "Transfer Data Type")
                Me.chdDataName.Text = GlobalVariable.langManageData.GetLanguageText(3, 15, "Data Type")
                Me.xcmdExportData.Text = GlobalVariable.langManageData.GetLanguageText(3, 16, "Transfer Data")
                Me.chdExportDataTypeSummary.Text = GlobalVariable.langManageData.GetLanguageText(3, 17, "Transfer Data Type")
                Me.lblExportSummary.Text = GlobalVariable.langManageData.GetLanguageText(3, 18, "Transfer Data Summary")
                Me.lblExportTimeCriteria.Text = GlobalVariable.langManageData.GetLanguageText(3, 19, "Transfer Time")
                Me.optExportDataFromLastestDate.Text = GlobalVariable.langManageData.GetLanguageText(3, 20, "Transfer From Last Transfer Time")
                Me.optExportDataAll.Text = GlobalVariable.langManageData.GetLanguageText(3, 21, "Transfer All Data")
                Me.Text = GlobalVariable.langManageData.GetLanguageText(3, 22, "Transfer Data Direct Link")
        End Select

        ' Captions shared by both form types; the arrow buttons keep fixed symbols rather than
        ' language texts.
        Me.chkSelectAllRegion.Text = GlobalVariable.langManageData.GetLanguageText(3, 23, "Select All")
        Me.chdRegionName.Text = GlobalVariable.langManageData.GetLanguageText(3, 24, "Region Name")
        Me.chdShopInRegion.Text = GlobalVariable.langManageData.GetLanguageText(3, 25, "Shop In Region")
        Me.chdDataDescription.Text = GlobalVariable.langManageData.GetLanguageText(3, 26, "Description")
        Me.xcmdExportPrevious.Text = "<<"
        Me.xcmdExportNext.Text = ">>"
        Me.lblExportTimeSummary.Text = GlobalVariable.langManageData.GetLanguageText(3, 27, "Time Criteria")
        Me.lblExportDataSummary.Text = GlobalVariable.langManageData.GetLanguageText(3, 28, "DataType")
        Me.lblExportRegionSummary.Text = GlobalVariable.langManageData.GetLanguageText(3, 29, "Region")
        Me.chdExportSummaryRegionName.Text = GlobalVariable.langManageData.GetLanguageText(3, 30, "Region Name")
        Me.lblExportDataFrom.Text = GlobalVariable.langManageData.GetLanguageText(3, 31, "From")
        Me.lblExportDataTo.Text = GlobalVariable.langManageData.GetLanguageText(3, 32, "To")
        Me.optExportDataSelectDate.Text = GlobalVariable.langManageData.GetLanguageText(3, 33, "Export Between Date")
        Me.xcmdCancel.Text = GlobalVariable.langManageData.GetLanguageText(3, 34, "Cancel")
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the item's Checked value changes. The item's new state therefore
    ''' comes from e.NewValue, and the scan skips e.Index, whose Checked still holds the old value.
    ''' Next is enabled when at least one data type will be checked.
    ''' </summary>
    Private Sub lvwExportData_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvwExportData.ItemCheck
        Dim bolCheckedDataType As Boolean
        Dim currentIndex As Integer

        bolCheckedDataType = False

        If e.NewValue = CheckState.Checked Then
            bolCheckedDataType = True
        Else
            For currentIndex = 0 To Me.lvwExportData.Items.Count - 1
                If currentIndex <> e.Index Then
                    If Me.lvwExportData.Items(currentIndex).Checked = True Then
                        bolCheckedDataType = True
                        Exit For
                    End If
                End If
            Next
        End If

        If bolCheckedDataType Then
            Me.xcmdExportNext.Enabled = True
            Me.bolSelectExportData = True
        Else
            Me.xcmdExportNext.Enabled = False
            Me.bolSelectExportData = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule as for the data type list, applied to regions. Checking Select All fires this
    ''' handler once per item.
    ''' </summary>
    Private Sub lvwExportRegion_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvwExportRegion.ItemCheck
        Dim bolCheckedDataType As Boolean
        Dim currentIndex As Integer

        bolCheckedDataType = False

        If e.NewValue = CheckState.Checked Then
            bolCheckedDataType = True
        Else
            For currentIndex = 0 To Me.lvwExportRegion.Items.Count - 1
                If currentIndex <> e.Index Then
                    If Me.lvwExportRegion.Items(currentIndex).Checked = True Then
                        bolCheckedDataType = True
                        Exit For
                    End If
                End If
            Next
        End If

        If bolCheckedDataType Then
            Me.xcmdExportNext.Enabled = True
            Me.bolSelectExportRegion = True
        Else
            Me.xcmdExportNext.Enabled = False
            Me.bolSelectExportRegion = False
        End If
    End Sub

    ''' <summary>
    ''' Shared handler for the three time options; with any one of them checked, the time page may
    ''' be left forward. Checking one radio button also fires this handler for the one being
    ''' cleared.
    ''' </summary>
    Private Sub optExportData_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optExportDataAll.CheckedChanged, optExportDataFromLastestDate.CheckedChanged, optExportDataSelectDate.CheckedChanged
        Me.bolSelectExportTime = Me.optExportDataAll.Checked Or Me.optExportDataFromLastestDate.Checked Or Me.optExportDataSelectDate.Checked
        If Me.bolSelectExportTime Then
            Me.xcmdExportNext.Enabled = True
        Else
            Me.xcmdExportNext.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the checked regions and data types into the summary lists that the export routines
    ''' read.
    ''' </summary>
    Private Sub DisplayExportSummary()
        Dim currentIndex As Integer
        Dim ListItemList As ListViewItem

        Me.lvwExportRegionSummary.Items.Clear()
        'Display Region Summary
        '===============================================================================================================
        For currentIndex = 0 To Me.lvwExportRegion.Items.Count - 1
            ' Only checked regions are copied, and the shop column is left empty in the summary.
            If Me.lvwExportRegion.Items(currentIndex).Checked Then
                Me.InsertRegionIntoListView(Me.lvwExportRegionSummary, Me.lvwExportRegion.Items(currentIndex).SubItems(Me.POSITION_REGIONNAME).Text, "", CInt(Me.lvwExportRegion.Items(currentIndex).SubItems(Me.POSITION_REGIONID).Text))
            End If
        Next

        'Display DataType Summary
        '=================================================================================================================
        Me.lvwExportDataSummary.Items.Clear()
        ' Data summary rows get the name at 1, an empty string at 2 and the ID at 3, so the ID
        ' sits at the same position as in the region summary.
        For currentIndex = 0 To Me.lvwExportData.Items.Count - 1
            If Me.lvwExportData.Items(currentIndex).Checked Then
                'Insert New Item Into Me.lvwExportDataSummary Listview.
                ListItemList = New ListViewItem
                ListItemList.SubItems.Add(Me.lvwExportData.Items(currentIndex).SubItems(Me.POSITION_DATATYPENAME).Text)
                ListItemList.SubItems.Add("")
                ListItemList.SubItems.Add(Me.lvwExportData.Items(currentIndex).SubItems(Me.POSITION_DATATYPEID).Text)
                Me.lvwExportDataSummary.Items.Add(ListItemList)
            End If
        Next

        Me.lblExportTimeSummary.Text = ""
    End Sub

    ''' <summary>
    ''' Fills the data type list from the group picked in the combo; the combo index selects the
    ''' group ID through the parallel dataTypeGroupID array. Clearing the list drops any earlier
    ''' checks.
    ''' </summary>
    Private Sub cboSelectExportDataGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSelectExportDataGroup.SelectedIndexChanged
        Dim currentIndex As Integer
        Dim datDataType As DataTable
        Dim dataTypeDescription, dataTypeName As String

        datDataType = GlobalVariable.clsTransferDataTypeSQL.ListDataTypeInCurrentGroup(GlobalVariable.manageConn, Me.currentDataGroupFor, Me.dataTypeGroupID(Me.cboSelectExportDataGroup.SelectedIndex))
        Me.lvwExportData.Items.Clear()

        For currentIndex = 0 To datDataType.Rows.Count - 1
            ' A missing name falls back to ReturnDataTypeName for the row's ID.
            If IsDBNull(datDataType.Rows(currentIndex)("DataTypeName")) = False Then
                dataTypeName = CType(datDataType.Rows(currentIndex)("DataTypeName"), String)
            Else
                dataTypeName = GlobalVariable.clsImportExportData.ReturnDataTypeName(CInt(datDataType.Rows(currentIndex)("DataTypeID")))
            End If
            ' Any error while reading the description column is treated as no description. An
            ' empty description is then filled in from ReturnDataTypeDescription.
            Try
                If IsDBNull(datDataType.Rows(currentIndex)("DataTypeDescription")) = False Then
                    dataTypeDescription = CType(datDataType.Rows(currentIndex)("DataTypeDescription"), String)
                Else
                    dataTypeDescription = ""
                End If
            Catch ex As Exception
                dataTypeDescription = ""
            End Try
            If dataTypeDescription = "" Then
                dataTypeDescription = GlobalVariable.clsImportExportData.ReturnDataTypeDescription(CInt(datDataType.Rows(currentIndex)("DataTypeID")))
            End If
            ExportDataInControlModule.InsertDataTypeAndDescriptionIntoListview(Me.lvwExportData, CInt(datDataType.Rows(currentIndex)("DataTypeID")), dataTypeName, dataTypeDescription)
        Next
    End Sub

    ''' <summary>
    ''' Fills the combo and the parallel ID array in the same row order, so index k in both refers
    ''' to the same group.
    ''' </summary>
    Private Sub LoadDataTypeGroupIntoCombo()
        Dim datSelectDataType As DataTable
        Dim i As Integer

        datSelectDataType = GlobalVariable.clsTransferDataTypeSQL.ListDataTypeGroup(GlobalVariable.manageConn, Me.currentDataGroupFor)
        ' Starts from an empty array so that a reload does not keep old IDs.
        ReDim Me.dataTypeGroupID(-1)
        Me.cboSelectExportDataGroup.Items.Clear()

        For i = 0 To datSelectDataType.Rows.Count - 1
            ReDim Preserve Me.dataTypeGroupID(i)
            Me.cboSelectExportDataGroup.Items.Add(datSelectDataType.Rows(i)("DataGroupName"))
            Me.dataTypeGroupID(i) = CInt(datSelectDataType.Rows(i)("DataTypeGroupID"))
        Next
        ' With no groups nothing is selected, and the data type list is not refilled.
        If datSelectDataType.Rows.Count > 0 Then
            Me.cboSelectExportDataGroup.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Setting each item's Checked raises the region ItemCheck handler, which updates the region
    ''' flag and Next.
    ''' </summary>
    Private Sub chkSelectAllRegion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelectAllRegion.CheckedChanged
        Dim currentIndex As Integer

        For currentIndex = 0 To Me.lvwExportRegion.Items.Count - 1
            Me.lvwExportRegion.Items(currentIndex).Checked = Me.chkSelectAllRegion.Checked
        Next
    End Sub

    ''' <summary>
    ''' Opens the selected-product form modally, and this wizard waits until it closes.
    ''' </summary>
    Private Sub xcmdExportSelectedProduct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdExportSelectedProduct.Click
        Dim newForm As New frmExportDataSelectedProduct

        newForm.ShowDialog()
    End Sub

End Class
