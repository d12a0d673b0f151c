' Lets the user choose a data type group and edit which data types belong to it, and in what
' order, then save that order or export the setting to other regions. The form's load step picks
' which side's groups are edited and fills the combo. The combo's selection then fills two list
' views: the group's current members on the right and the remaining data types on the left. The
' move and reorder buttons only shuffle items between the lists. Nothing is written to the
' database until Save replaces the stored membership with the right-hand list.
Imports pRoMiSe_ManageData_Class
Public Class frmSetDataTypeGroup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Subitem indexes in each list view row; Save reads the data type ID back from subitem 2, so
    ''' rows added to either list must keep the ID in that column.
    ''' </summary>
    Const POSITION_DATATYPENAME As Integer = 1
    Const POSITION_DATATYPEID As Integer = 2
    ''' <summary>
    ''' Set once on load from the program type and passed to every group query, insert and delete on
    ''' this form.
    ''' </summary>
    Private currentDataGroupFor As Integer
    ''' <summary>
    ''' Parallel to the combo's items: entry i holds the group ID for the combo item at index i.
    ''' </summary>
    Private dataTypeGroupID() As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.BackColor = Color.Lavender
    End Sub

    ''' <summary>
    ''' Rebuilds the combo and the ID array together so their indexes stay aligned.
    ''' </summary>
    Private Sub LoadDataTypeGroupIntoCombo()
        Dim dt As DataTable

        dt = clsTransferDataTypeSQL.ListDataTypeGroup(manageConn, currentDataGroupFor)

        ' Empties the array first, so no IDs are left over from an earlier load.
        ReDim dataTypeGroupID(-1)

        cboDataTypeGroup.Items.Clear()
        Dim i As Integer
        For i = 0 To dt.Rows.Count - 1
            ReDim Preserve dataTypeGroupID(i)
            cboDataTypeGroup.Items.Add(dt.Rows(i)("DataGroupName"))
            dataTypeGroupID(i) = CInt(dt.Rows(i)("DataTypeGroupID"))
        Next
        ' Selecting the first item raises SelectedIndexChanged, which fills both list views. With
        ' no groups, the combo stays unselected and the lists are left as they were.
        If dt.Rows.Count > 0 Then
            cboDataTypeGroup.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Fills the right list with the chosen group's members in the order the query returns them,
    ''' then fills the left list with every data type not among those members.
    ''' </summary>
    Private Sub cboDataTypeGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDataTypeGroup.SelectedIndexChanged
        Dim selectedDataTypeGroupID As Integer
        Dim dt As DataTable
        Dim i As Integer
        Dim strInsertedID As String

        selectedDataTypeGroupID = dataTypeGroupID(cboDataTypeGroup.SelectedIndex)

        dt = clsTransferDataTypeSQL.ListDataTypeInCurrentGroup(manageConn, currentDataGroupFor, selectedDataTypeGroupID)

        lvwSelectDataType.Items.Clear()
        strInsertedID = ""
        Dim strDataTypeName As String
        For i = 0 To dt.Rows.Count - 1
            Try
                ' A missing or unreadable name is treated as empty, so the fallback lookup below
                ' supplies it from the data type ID.
                If Not IsDBNull(dt.Rows(i)("DataTypeName")) Then
                    strDataTypeName = CStr(dt.Rows(i)("DataTypeName"))
                Else
                    strDataTypeName = ""
                End If
            Catch ex As Exception
                strDataTypeName = ""
            End Try
            If strDataTypeName = "" Then
                strDataTypeName = clsImportExportData.ReturnDataTypeName(CInt(dt.Rows(i)("DataTypeID")))
            End If
            InsertDataTypeIntoListview(lvwSelectDataType, CInt(dt.Rows(i)("DataTypeID")), strDataTypeName)
            ' Collects member IDs as a comma-separated text, e.g. IDs 4 and 7 give "4, 7, " before
            ' trimming.
            strInsertedID = strInsertedID & dt.Rows(i)("DataTypeID") & ", "
        Next
        If strInsertedID <> "" Then
            ' Drops the trailing ", ", so "4, 7, " becomes "4, 7".
            strInsertedID = Mid(strInsertedID, 1, Len(strInsertedID) - 2)
        Else
            ' With no members, "-1" is sent so the not-in-group query still receives a value.
            strInsertedID = "-1"
        End If
        dt = clsTransferDataTypeSQL.ListDataTypeNotInGroupOfDataType(manageConn, currentDataGroupFor, strInsertedID)

        lvwDataType.Items.Clear()
        For i = 0 To dt.Rows.Count - 1
            Try
                If Not IsDBNull(dt.Rows(i)("DataTypeName")) Then
                    strDataTypeName = CStr(dt.Rows(i)("DataTypeName"))
                Else
                    strDataTypeName = ""
                End If
            Catch ex As Exception
                strDataTypeName = ""
            End Try
            If strDataTypeName = "" Then
                strDataTypeName = clsImportExportData.ReturnDataTypeName(CInt(dt.Rows(i)("DataTypeID")))
            End If
            InsertDataTypeIntoListview(lvwDataType, CInt(dt.Rows(i)("DataTypeID")), strDataTypeName)
        Next

    End Sub

    Private Sub frmSetDataTypeGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetTextInControl()


        ' The export button is shown only in Advance export mode.
        If userExportMode = ExportMode.Advance Then
            xcmdExportTransferDataType.Visible = True
        Else
            xcmdExportTransferDataType.Visible = False
        End If


        ' A head-quarter program edits shop groups, and a branch program edits head-quarter
        ' groups. Any other program type leaves the field at its default of zero.
        Select Case programType
            Case ProgramFor.HeadQuarter
                currentDataGroupFor = DataGroupFor.Shop
            Case ProgramFor.Branch
                currentDataGroupFor = DataGroupFor.HeadQuarter
        End Select

        ' Runs last, because loading the combo needs currentDataGroupFor to be set.
        LoadDataTypeGroupIntoCombo()

    End Sub

    ''' <summary>
    ''' Always takes the item at index 0. After each removal i is set back by one, so the loop's
    ''' increment returns it to 0, and the loop stops once the source is empty. For example, with 3
    ''' items, index 0 is moved three times.
    ''' </summary>
    Private Sub MoveAllItemBetweenListview(ByVal lvwFrom As ListView, ByVal lvwTo As ListView)
        Dim i As Integer
        Dim tmp As ListViewItem
        For i = 0 To lvwFrom.Items.Count - 1
            If lvwFrom.Items.Count = 0 Then
                Exit Sub
            End If
            tmp = lvwFrom.Items(i)
            ' An item must be removed from its current list view before it can be added to
            ' another.
            tmp.Remove()
            lvwTo.Items.Add(tmp)
            i = i - 1
        Next
    End Sub

    ''' <summary>
    ''' Moves one item to the end of the target list. A negative index or an empty source does
    ''' nothing.
    ''' </summary>
    Private Sub MoveItemBetweenListview(ByVal lvwFrom As ListView, ByVal lvwTo As ListView, ByVal fromIndex As Integer)
        Dim itmTmp As ListViewItem

        If fromIndex < 0 Then
            Exit Sub
        End If

        If lvwFrom.Items.Count = 0 Then
            Exit Sub
        End If

        itmTmp = lvwFrom.Items(fromIndex)

        itmTmp.Remove()
        lvwTo.Items.Add(itmTmp)

    End Sub

    Private Sub xcmdSelectAllDataType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdSelectAllDataType.Click
        Call MoveAllItemBetweenListview(lvwDataType, lvwSelectDataType)
    End Sub

    Private Sub xcmdSelectDataType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdSelectDataType.Click
        If lvwDataType.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        ' Only the first selected item is moved, even when several are selected.
        Call MoveItemBetweenListview(lvwDataType, lvwSelectDataType, lvwDataType.SelectedItems(0).Index)
    End Sub

    Private Sub xcmdRemoveDataType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdRemoveDataType.Click
        If lvwSelectDataType.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Call MoveItemBetweenListview(lvwSelectDataType, lvwDataType, lvwSelectDataType.SelectedItems(0).Index)
    End Sub

    Private Sub xcmdRemoveAllDataType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdRemoveAllDataType.Click
        Call MoveAllItemBetweenListview(lvwSelectDataType, lvwDataType)
    End Sub

    ''' <summary>
    ''' Swaps the selected item with the one above it by removing it and inserting it one place
    ''' higher. For example, the item at index 2 ends up at index 1. The top item stays where it is.
    ''' </summary>
    Private Sub xcmdMoveDataTypeUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdMoveDataTypeUp.Click
        Dim itmTmp As ListViewItem
        Dim newIndex As Integer

        If lvwSelectDataType.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        itmTmp = lvwSelectDataType.SelectedItems(0)

        newIndex = itmTmp.Index - 1
        If newIndex < 0 Then
            Exit Sub
        End If

        itmTmp.Remove()
        lvwSelectDataType.Items.Insert(newIndex, itmTmp)
        ' Reselects the moved item so repeated clicks keep moving the same row.
        itmTmp.Selected = True

    End Sub

    Private Sub xcmdMoveDataTypeDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdMoveDataTypeDown.Click
        Dim itmTmp As ListViewItem
        Dim newIndex As Integer

        If lvwSelectDataType.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        itmTmp = lvwSelectDataType.SelectedItems(0)

        newIndex = itmTmp.Index + 1
        ' The last item cannot move down.
        If newIndex >= lvwSelectDataType.Items.Count Then
            Exit Sub
        End If

        itmTmp.Remove()
        lvwSelectDataType.Items.Insert(newIndex, itmTmp)
        itmTmp.Selected = True

    End Sub

    Private Sub lvwDataType_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwDataType.DoubleClick
        Call MoveItemBetweenListview(lvwDataType, lvwSelectDataType, lvwDataType.SelectedItems(0).Index)
    End Sub

    Private Sub lvwSelectDataType_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwSelectDataType.DoubleClick
        Call MoveItemBetweenListview(lvwSelectDataType, lvwDataType, lvwSelectDataType.SelectedItems(0).Index)
    End Sub

    ''' <summary>
    ''' Replaces the group's stored membership with the right-hand list. Members are deleted first,
    ''' then each row is inserted with a 1-based sequence taken from its list position. For example,
    ''' three rows are stored as 1, 2 and 3, so the on-screen order becomes the saved order.
    ''' </summary>
    Private Sub xcmdSaveData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdSaveData.Click
        '1. Delete all data in current group
        Dim selectedDataTypeGroupID As Integer

        ' With no group chosen there is nothing to save.
        If cboDataTypeGroup.SelectedIndex < 0 Then Exit Sub
        selectedDataTypeGroupID = dataTypeGroupID(cboDataTypeGroup.SelectedIndex)

        clsTransferDataTypeSQL.DeleteAllDataTypeInCurrentGroup(manageConn, currentDataGroupFor, selectedDataTypeGroupID)

        '2. Save all data in current list 
        Dim i As Integer
        For i = 0 To lvwSelectDataType.Items.Count - 1
            ' The ID comes from subitem POSITION_DATATYPEID. A row whose text there is not numeric
            ' makes CInt throw partway through, after the delete has already run.
            clsTransferDataTypeSQL.InsertDataTypeInCurrentGroup(manageConn, currentDataGroupFor, selectedDataTypeGroupID, CInt(lvwSelectDataType.Items(i).SubItems(POSITION_DATATYPEID).Text), i + 1)
        Next

        System.Windows.Forms.MessageBox.Show(langManageData.GetLanguageText(3, 90, "ทำการบันทึกข้อมูลเสร็จสิ้น"), langManageData.GetLanguageText(3, 91, "Save Data Success."), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub xcmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdClose.Click
        Me.Close()
    End Sub

    Private Sub xcmdExportTransferDataType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdExportTransferDataType.Click
        ' A shared flag lets only one export run at a time. If an export is already running, a
        ' warning is shown and nothing is exported.
        If bolExportDataWorking = True Then
            Dim strMessageNotice As String

            strMessageNotice = langManageData.GetLanguageText(3, 35, "There is other export data process is running. Program can allow only 1 export data process run at a time. Please try again later.")
            Windows.Forms.MessageBox.Show(strMessageNotice, langManageData.GetLanguageText(3, 36, "Other Export Data Process Running."), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The flag is set before the work starts and cleared in Finally, so a failed export does
        ' not leave it stuck. On failure the exception passes on and the success message is
        ' skipped.
        bolExportDataWorking = True
        Try
            Dim fromShopID As String
            Dim dtShopIn As DataTable
            Dim dtShopNotIn As DataTable

            fromShopID = CStr(LoginRegionID)

            dtShopIn = clsListRegion.ListShopNameInRegion(manageConn, fromShopID)
            dtShopNotIn = clsListRegion.ListShopNameNotInCurrentRegion(manageConn, CInt(fromShopID))

            Dim intTotalShopCom As Integer
            Dim i As Integer
            Dim j As Integer

            intTotalShopCom = dtShopIn.Rows.Count * dtShopNotIn.Rows.Count
            If intTotalShopCom = 0 Then
                intTotalShopCom = 1
            End If

            ' Exports once for every pair of a row in the login region and a row outside it. The
            ' product levels are taken from each side and the region ID from the outside row, so 2
            ' rows inside and 3 outside give 6 exports.
            For i = 0 To dtShopIn.Rows.Count - 1
                For j = 0 To dtShopNotIn.Rows.Count - 1
                    clsImportExportData.ExportDataToSendFolder(-1, manageConn, CInt(dtShopNotIn.Rows(j)("RegionID")), CInt(dtShopIn.Rows(i)("ProductLevelID")), CInt(dtShopNotIn.Rows(j)("ProductLevelID")), "", "", LoginStaffID, ProgramCommandData.cmdTransferDataType)
                Next
            Next
        Finally
            bolExportDataWorking = False
        End Try

        System.Windows.Forms.MessageBox.Show(langManageData.GetLanguageText(3, 92, "Export Transfer DataType Success."), langManageData.GetLanguageText(3, 93, "Export Success."), MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Sets captions through the language lookup, passing a default text for each. The arrow
    ''' buttons and the number columns get fixed text.
    ''' </summary>
    Private Sub SetTextInControl()
        lblDataTypeGroup.Text = langManageData.GetLanguageText(3, 86, "กลุ่มของชนิดข้อมูล")
        xcmdSelectAllDataType.Text = ">>"
        xcmdRemoveAllDataType.Text = "<<"
        xcmdRemoveDataType.Text = "<"
        xcmdSelectDataType.Text = ">"
        xcmdSaveData.Text = langManageData.GetLanguageText(1, 17, "Save")
        xcmdClose.Text = langManageData.GetLanguageText(1, 3, "Close")
        chdDataTypeNo.Text = ""
        chdDataType.Text = langManageData.GetLanguageText(3, 87, "ชนิดข้อมูล")
        chdSelectDataTypeNo.Text = ""
        chdSelectDataType.Text = langManageData.GetLanguageText(3, 87, "ชนิดข้อมูล")
        xcmdExportTransferDataType.Text = langManageData.GetLanguageText(3, 88, "Export Setting")
        Me.Text = langManageData.GetLanguageText(3, 89, "กำหนดค่าและลำดับชนิดการส่งข้อมูล")
    End Sub
End Class
