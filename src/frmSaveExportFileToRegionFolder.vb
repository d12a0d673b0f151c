' Lists every region other than the login region together with its shops, lets the user tick
' regions, and then either copies an export file into a folder for each region or builds SQL files
' from a chosen master file, depending on the mode given to the constructor. Load fills the list
' view and disables the action button, ItemCheck keeps that button enabled while at least one row
' is ticked, and the action button's handler branches on the stored mode. Both actions join the
' region IDs of ticked rows into one comma-separated string and pass it, with manageConn, to
' shared helpers. All captions and messages come from langManageData, with English fallback text.
Imports MyXPButton
Public Class frmSaveExportFileToRegionFolder

    ''' <summary>
    ''' Subitem indices must match the order of the SubItems.Add calls in InsertRegionIntoListView;
    ''' index 0 is the item's own blank text, so the region name is at 1.
    ''' </summary>
    Private Const POSITION_REGIONNAME As Integer = 1
    Private Const POSITION_SHOPINREGION As Integer = 2
    Private Const POSITION_REGIONID As Integer = 3

    Public Enum DisplayFormType
        CopyFileToEachRegion = 0
        CrateSQLFileFromMasterFile = 1
    End Enum
    Public Sub New(ByVal displayType As DisplayFormType)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _displayFormFor = displayType
        Me.BackColor = Color.Lavender
        SetTextInButton()

    End Sub

    Private _displayFormFor As DisplayFormType

    Private Sub xcmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdCancel.Click
        Me.Close()
    End Sub

    Private Sub xcmdCopyExportFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdCopyExportFile.Click
        ' Only the two enum values are handled; any other value leaves the click with no effect.
        Select Case _displayFormFor
            Case DisplayFormType.CopyFileToEachRegion
                CopyExportFileToRegionFolder()
            Case DisplayFormType.CrateSQLFileFromMasterFile
                CreateSQLFileForRegion()
        End Select
    End Sub

    Private Sub CopyExportFileToRegionFolder()

        Dim regionIDList, strMessage As String
        regionIDList = ""

        Dim row_trace As Integer
        For row_trace = 0 To lvwExportRegion.Items.Count - 1
            If lvwExportRegion.Items.Item(row_trace).Checked = True Then
                regionIDList = regionIDList & _
                lvwExportRegion.Items.Item(row_trace).SubItems(POSITION_REGIONID).Text & ", "
            End If
        Next

        If regionIDList <> "" Then
            regionIDList = Mid(regionIDList, 1, Len(regionIDList) - 2)
        Else
            strMessage = "Please select region to copy export file."
            MessageBox.Show(langManageData.GetLanguageText(3, 75, strMessage), langManageData.GetLanguageText(3, 76, "Invalid Data"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Cancelling the folder dialog ends the method without copying anything and without a
        ' message.
        If fbdlgCopyFolder.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        Try

            clsImportExportData.CopyExportFileToEachRegionFolder(manageConn, _
            fbdlgCopyFolder.SelectedPath, regionIDList)

        Catch ex As Exception
            ' On failure the full exception text is shown, and the method returns so the success
            ' message is not shown.
            MessageBox.Show(ex.ToString, "!! Error !!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        strMessage = "Copy file to destination folder success."
        MessageBox.Show(langManageData.GetLanguageText(3, 77, strMessage), langManageData.GetLanguageText(3, 78, "Copy File Success."), MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub CreateSQLFileForRegion()

        Dim regionIDList, strCurrentRegionID, strMessage As String
        regionIDList = ""

        Dim row_trace As Integer
        ' Builds the same trimmed ID list as the copy path, for example "3, 7".
        For row_trace = 0 To lvwExportRegion.Items.Count - 1
            If lvwExportRegion.Items.Item(row_trace).Checked = True Then
                regionIDList = regionIDList & _
                lvwExportRegion.Items.Item(row_trace).SubItems(POSITION_REGIONID).Text & ", "
            End If
        Next

        If regionIDList <> "" Then
            regionIDList = Mid(regionIDList, 1, Len(regionIDList) - 2)
        Else
            strMessage = "Please select region to create SQL file."
            MessageBox.Show(langManageData.GetLanguageText(3, 79, strMessage), langManageData.GetLanguageText(3, 76, "Invalid Data"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Cancelling the file dialog stops here, before any database query.
        If ofdlgSQLMasterFile.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        strCurrentRegionID = LoginRegionID
        ' Shops of the login region are looked up by its single ID, and shops of the ticked
        ' regions are looked up by the joined ID list.
        Dim dtblShopInCurrentRegion As DataTable = clsListRegion.ListShopNameInRegion(manageConn, strCurrentRegionID)
        Dim dtblShopInSelectRegion As DataTable = clsListRegion.ListShopNameInRegion(manageConn, regionIDList)
        ' lRegionID stays -1 throughout this method, so the test below passes for every row whose
        ' RegionID is not -1.
        Dim lRegionID As Integer = -1

        ' The generator is called once for each pair of a login-region shop row and a
        ' ticked-region shop row. For example, 2 login-region shops and 3 ticked-region shop rows
        ' give 6 calls, each passing the master file, the target RegionID and both
        ' ProductLevelIDs.
        For RowIndex As Integer = 0 To dtblShopInCurrentRegion.Rows.Count - 1

            For regionIndex As Integer = 0 To dtblShopInSelectRegion.Rows.Count - 1
                If lRegionID <> dtblShopInSelectRegion.Rows(regionIndex).Item("RegionID") Then
                    clsImportExportData.GenerateSQLFileToSendFolder(ofdlgSQLMasterFile.FileName, manageConn, _
                                                                    dtblShopInSelectRegion.Rows(regionIndex).Item("RegionID"), _
                                                                    dtblShopInCurrentRegion.Rows(RowIndex).Item("ProductLevelID"), _
                                                                    dtblShopInSelectRegion.Rows(regionIndex).Item("ProductLevelID"))
                End If
            Next
        Next

        strMessage = "Create SQL file success."
        MessageBox.Show(langManageData.GetLanguageText(3, 80, strMessage), langManageData.GetLanguageText(3, 81, "Create SQL File Success."), MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    Private Sub InsertRegionIntoListView(ByVal lvwData As ListView, ByVal regionName As String, ByVal shopInRegion As String, ByVal regionID As Integer)

        Dim itemListView As ListViewItem

        ' The item is created with empty text, so the first column is blank and the three values
        ' below land at subitems 1, 2 and 3.
        itemListView = New ListViewItem()
        itemListView.SubItems.Add(regionName) ' add item for some subitem
        itemListView.SubItems.Add(shopInRegion) ' add item for some subitem
        ' The integer ID is stored as subitem text, and the action methods later read it back from
        ' that text.
        itemListView.SubItems.Add(regionID)
        lvwData.Items.Add(itemListView)

    End Sub

    ''' <summary>
    ''' Rows come one per shop, and a new region is detected only when RegionID differs from the
    ''' previous row, so rows of one region must arrive next to each other. Each region's shop names
    ''' are joined into one list-view row.
    ''' </summary>
    Private Sub LoadAllRegionNotCurrentRegionIntoListview()

        Dim regionName As String
        Dim lRegionID As Integer
        Dim bolNewRegion As Boolean
        Dim shopInRegion As String
        Dim dtblRegion As DataTable
        regionName = ""
        shopInRegion = ""

        dtblRegion = clsListRegion.ListShopNameNotInCurrentRegion(manageConn, LoginRegionID)
        lvwExportRegion.Items.Clear()
        ' With no other region there is nothing to list.
        If dtblRegion.Rows.Count = 0 Then Exit Sub
        ' The loop runs one step past the last row so that the final region is also written out.
        ' For example, rows (2,A), (2,B), (5,C) collect "A, B, ", write region 2 as "A, B" when
        ' row 2 is reached, start region 5 with "C, ", and write it as "C" on the extra pass.
        For rowIndex As Integer = 0 To dtblRegion.Rows.Count
            If rowIndex = dtblRegion.Rows.Count Then
                bolNewRegion = True
            ElseIf rowIndex = 0 Then
                bolNewRegion = False
                lRegionID = dtblRegion.Rows(rowIndex).Item("RegionID")
                If Not IsDBNull(dtblRegion.Rows(rowIndex).Item("RegionName")) Then
                    regionName = dtblRegion.Rows(rowIndex).Item("RegionName")
                Else
                    ' When RegionName is null, the region ID is shown as the name.
                    regionName = dtblRegion.Rows(rowIndex).Item("RegionID")
                End If
            Else
                If lRegionID <> dtblRegion.Rows(rowIndex).Item("RegionID") Then
                    bolNewRegion = True
                Else
                    bolNewRegion = False
                End If
            End If
            If bolNewRegion = True Then
                If Trim(shopInRegion) <> "" Then
                    shopInRegion = Mid(shopInRegion, 1, Len(shopInRegion) - 2)
                End If
                InsertRegionIntoListView(lvwExportRegion, regionName, _
                shopInRegion, lRegionID)

                shopInRegion = "" 'Set empty for next.
                If rowIndex = dtblRegion.Rows.Count Then
                    Exit For
                Else
                    lRegionID = dtblRegion.Rows(rowIndex).Item("RegionID")
                    If Not IsDBNull(dtblRegion.Rows(rowIndex).Item("RegionName")) Then
                        regionName = dtblRegion.Rows(rowIndex).Item("RegionName")
                    Else
                        regionName = dtblRegion.Rows(rowIndex).Item("RegionID")
                    End If
                End If
            End If
            shopInRegion = shopInRegion & (dtblRegion.Rows(rowIndex).Item("ProductLevelName") & ", ")
        Next

    End Sub

    Private Sub frmSaveExportFileToRegionFolder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadAllRegionNotCurrentRegionIntoListview()
        ' No row is ticked yet, so the action stays disabled until ItemCheck enables it.
        xcmdCopyExportFile.Enabled = False
    End Sub

    Private Sub SetTextInButton()

        chkSelectAllRegion.Text = langManageData.GetLanguageText(3, 65, "Select All")
        chdRegionName.Text = langManageData.GetLanguageText(3, 66, "Region Name")
        chdShopInRegion.Text = langManageData.GetLanguageText(3, 67, "Shop In Region")
        xcmdCancel.Text = langManageData.GetLanguageText(3, 68, "Cancel")

        Select Case _displayFormFor
            Case DisplayFormType.CopyFileToEachRegion
                lblSelectRegion.Text = langManageData.GetLanguageText(3, 69, "Select Region to copy export file")
                xcmdCopyExportFile.Text = langManageData.GetLanguageText(3, 70, "Copy File")
                Me.Text = langManageData.GetLanguageText(3, 71, "Copy Export File To Region Folder")

            Case DisplayFormType.CrateSQLFileFromMasterFile
                lblSelectRegion.Text = langManageData.GetLanguageText(3, 72, "Select Region to SQL file")
                xcmdCopyExportFile.Text = langManageData.GetLanguageText(3, 73, "Create File")
                Me.Text = langManageData.GetLanguageText(3, 74, "Creat SQL File For Region")
        End Select
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the item's Checked value changes. So the changing item is judged by
    ''' e.NewValue, and only the other items are scanned by their Checked value.
    ''' </summary>
    Private Sub lvwExportRegion_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvwExportRegion.ItemCheck

        Dim commandButtonEanble As Boolean
        Dim row_trace As Integer
        commandButtonEanble = False

        If e.NewValue = CheckState.Checked Then
            commandButtonEanble = True
        Else
            For row_trace = 0 To lvwExportRegion.Items.Count - 1
                If row_trace <> e.Index Then
                    If lvwExportRegion.Items(row_trace).Checked = True Then
                        commandButtonEanble = True
                        Exit For
                    End If
                End If
            Next
        End If

        If commandButtonEanble Then
            xcmdCopyExportFile.Enabled = True
        Else
            xcmdCopyExportFile.Enabled = False
        End If

    End Sub

    Private Sub chkSelectAllRegion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelectAllRegion.CheckedChanged
        Dim row_trace As Integer
        For row_trace = 0 To lvwExportRegion.Items.Count - 1
            ' Each change of a row's Checked value raises ItemCheck, so the action button follows
            ' the select-all box, including being disabled when everything is unticked.
            lvwExportRegion.Items.Item(row_trace).Checked = chkSelectAllRegion.Checked
        Next
    End Sub

End Class
