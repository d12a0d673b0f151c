' Lets the user choose which data types go into the export setting and, in centralize mode, into
' the transfer-to-branch setting, by moving entries between an available and a selected list box
' on each tab. Each list box is paired with a DataTable whose rows line up index-for-index with
' the list items. Every move handler updates the list and its table together, so a list index can
' be used as a row index. Load builds the tables, fills the available lists through
' ExportDataInControlModule, then moves the IDs saved in GlobalVariable.xmlProfile across to the
' selected side. SaveAndApplySetting, reached from OK or Apply, writes the selected IDs back as
' comma-separated text.
Option Strict Off
Option Explicit On

Public Class frmSetScheduleSynchronizeData
    Inherits System.Windows.Forms.Form

    ' Declare DataTableVariable
#Region "Declare Variable"
    ''' <summary>
    ''' Available export data types. Row i holds the data shown by item i of lstExportData, and a
    ''' row is removed here whenever its item moves to the selected list.
    ''' </summary>
    Dim dtExportDataType As DataTable
    ''' <summary>
    ''' Selected export data types, paired with lstSelectExportData in the same way.
    ''' SaveAndApplySetting reads the IDs to save from this table, not from the list box.
    ''' </summary>
    Dim dtSelectExportDataType As DataTable

    ''' <summary>
    ''' Transfer-to-branch counterparts of the two export tables. Load creates them only in
    ''' centralize mode, so outside it they stay Nothing and the transfer tab is removed.
    ''' </summary>
    Dim dtTransferDataType As DataTable
    Dim dtSelectTransferDataType As DataTable
#End Region

#Region "Controls"
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Runs designer initialization, then gives the form, the tab control and both tab pages the
    ''' same lavender background.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        MyBase.BackColor = System.Drawing.Color.Lavender
        tbcExportSchedule.BackColor = System.Drawing.Color.Lavender
        tbpExportData.BackColor = System.Drawing.Color.Lavender
        tbpTransferToBranch.BackColor = System.Drawing.Color.Lavender

    End Sub

#End Region
    ''' <summary>
    ''' Double-clicking an entry on either side goes through the matching move button's handler, so
    ''' the move logic lives in one place per direction.
    ''' </summary>
    Private Sub lstSelectTransferData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelectTransferData.DoubleClick
        xcmdRemoveSelectTransferData.PerformClick()
    End Sub
    Private Sub lstTransferData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTransferData.DoubleClick
        xcmdSelectTransferData.PerformClick()
    End Sub
    ''' <summary>
    ''' Moves every available transfer entry to the selected side. The entries are appended after
    ''' anything already selected, so earlier picks stay ahead of them in the saved order.
    ''' </summary>
    Private Sub xcmdSelectTransferDataAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdSelectTransferDataAll.Click

        ' Declare variable
        Dim intIndex As Integer
        ' Check Data in listbox 
        If lstTransferData.Items.Count = 0 Then
            Exit Sub
        End If

        ' Have Data 
        For intIndex = 0 To lstTransferData.Items.Count - 1
            lstSelectTransferData.Items.Add(lstTransferData.Items(intIndex))
            ' The row is read at the same index as the list item. Nothing is removed inside this
            ' loop, so every index stays valid until both sides are cleared after it.
            Call ExportDataInControlModule.InsertDataIntoExportDataTypeDataTable(dtSelectTransferDataType, dtTransferDataType.Rows(intIndex)("DataTypeID"), dtTransferDataType.Rows(intIndex)("DataTypeName"), dtTransferDataType.Rows(intIndex)("DataTypeDescription"))
        Next
        ' The table is cleared before the list, so for a moment the list holds more items than the
        ' table has rows. The range check in the SelectedIndexChanged handler covers this.
        dtTransferDataType.Rows.Clear()
        lstTransferData.Items.Clear()

    End Sub

    ''' <summary>
    ''' Moves every highlighted available entry to the end of the selected side, taking them in the
    ''' ascending index order that SelectedIndices reports.
    ''' </summary>
    Private Sub xcmdSelectTransferData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdSelectTransferData.Click

        ' Declare variable 
        Dim IntNumOfSelectItem As Integer
        Dim intSelectIndex As Integer
        If lstTransferData.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' The upper bound is fixed when the loop starts, but the decrement at the end of each pass
        ' puts the counter back to 0. Each pass therefore takes the first selected index that
        ' remains, and the loop ends through the Count = 0 check below. Example: items 1 and 4 are
        ' highlighted. Pass one moves item 1, the other highlighted item now sits at index 3, pass
        ' two moves it, and then no selection is left.
        For IntNumOfSelectItem = 0 To lstTransferData.SelectedIndices.Count - 1

            ' Check Last Item
            If lstTransferData.SelectedIndices.Count = 0 Then
                ' This check is what stops the loop once the last highlighted item has been moved.
                Exit Sub
            End If
            ' Index of Items 
            intSelectIndex = lstTransferData.SelectedIndices.Item(IntNumOfSelectItem)

            lstSelectTransferData.Items.Add(lstTransferData.Items(intSelectIndex))

            ' The target row is added right after the target list item, so both stay in the same
            ' order on the selected side.
            Call ExportDataInControlModule.InsertDataIntoExportDataTypeDataTable(dtSelectTransferDataType, dtTransferDataType.Rows(intSelectIndex)("DataTypeID"), dtTransferDataType.Rows(intSelectIndex)("DataTypeName"), dtTransferDataType.Rows(intSelectIndex)("DataTypeDescription"))
            ' Remove Data From datatable and from listbox
            dtTransferDataType.Rows.RemoveAt(intSelectIndex)
            ' The row is removed before the list item. A SelectedIndexChanged raised by this
            ' removal can therefore see a table one row shorter than the list.
            lstTransferData.Items.RemoveAt(intSelectIndex)
            ' Undoes the For step, so the next pass reads SelectedIndices(0) again.
            IntNumOfSelectItem = IntNumOfSelectItem - 1

        Next

    End Sub

    ''' <summary>
    ''' Mirror of xcmdSelectTransferData_Click. Highlighted selected entries go to the end of the
    ''' available list and table, not back to their first positions.
    ''' </summary>
    Private Sub xcmdRemoveTransferSelectData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdRemoveSelectTransferData.Click

        ' Declare variable 
        Dim IntNumOfSelectItem As Integer
        Dim intSelectIndex As Integer
        If lstSelectTransferData.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' Uses the same counter reset as the select handler, so the loop ends through the Count =
        ' 0 check and not through its upper bound.
        For IntNumOfSelectItem = 0 To lstSelectTransferData.SelectedIndices.Count - 1
            If lstSelectTransferData.SelectedIndices.Count = 0 Then
                Exit Sub
            End If

            ' Index of Items 
            intSelectIndex = lstSelectTransferData.SelectedIndices.Item(IntNumOfSelectItem)

            lstTransferData.Items.Add(lstSelectTransferData.Items(intSelectIndex))
            Call ExportDataInControlModule.InsertDataIntoExportDataTypeDataTable(dtTransferDataType, dtSelectTransferDataType.Rows(intSelectIndex)("DataTypeID"), dtSelectTransferDataType.Rows(intSelectIndex)("DataTypeName"), dtSelectTransferDataType.Rows(intSelectIndex)("DataTypeDescription"))
            ' Remove Data From datatable and from listbox
            dtSelectTransferDataType.Rows.RemoveAt(intSelectIndex)
            lstSelectTransferData.Items.RemoveAt(intSelectIndex)
            IntNumOfSelectItem = IntNumOfSelectItem - 1

        Next

    End Sub

    ''' <summary>
    ''' Returns every selected transfer entry to the end of the available side. The selected table
    ''' is read by index inside the loop and is cleared only afterwards.
    ''' </summary>
    Private Sub xcmdRemoveSelectTransferDataAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdRemoveSelectTransferDataAll.Click
        ' Declare variable
        Dim intIndex As Integer

        ' Check data from listbox
        If lstSelectTransferData.Items.Count = 0 Then
            Exit Sub
        End If
        ' Have data 
        For intIndex = 0 To lstSelectTransferData.Items.Count - 1

            lstTransferData.Items.Add(lstSelectTransferData.Items(intIndex))
            Call ExportDataInControlModule.InsertDataIntoExportDataTypeDataTable(dtTransferDataType, dtSelectTransferDataType.Rows(intIndex)("DataTypeID"), dtSelectTransferDataType.Rows(intIndex)("DataTypeName"), dtSelectTransferDataType.Rows(intIndex)("DataTypeDescription"))

        Next
        dtSelectTransferDataType.Rows.Clear()
        lstSelectTransferData.Items.Clear()
    End Sub

    ''' <summary>
    ''' Shows the description of the highlighted available entry by reading the table row at the
    ''' list index. When several items are highlighted, SelectedIndex gives the lowest one.
    ''' </summary>
    Private Sub lstTransferData_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTransferData.SelectedIndexChanged
        ' A value of -1 means nothing is highlighted, for example after the list was cleared, so
        ' the label is blanked.
        If lstTransferData.SelectedIndex = -1 Then
            lblTransferDataDescription.Text = ""
            Exit Sub
        End If
        ' Guards the moment inside the move handlers when a table row is gone but its list item is
        ' not yet removed. Without this check the row lookup below would run past the end of the
        ' table.
        If lstTransferData.SelectedIndex >= dtTransferDataType.Rows.Count Then
            lblTransferDataDescription.Text = ""
            Exit Sub
        End If

        lblTransferDataDescription.Text = dtTransferDataType.Rows(lstTransferData.SelectedIndex)("DataTypeDescription")

    End Sub

    ''' <summary>
    ''' Uses the same label as the available list, so whichever list changed selection last decides
    ''' the text shown.
    ''' </summary>
    Private Sub lstSelectTransferData_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelectTransferData.SelectedIndexChanged
        If lstSelectTransferData.SelectedIndex = -1 Then
            lblTransferDataDescription.Text = ""
            Exit Sub
        End If
        If lstSelectTransferData.SelectedIndex >= dtSelectTransferDataType.Rows.Count Then
            lblTransferDataDescription.Text = ""
            Exit Sub
        End If
        lblTransferDataDescription.Text = dtSelectTransferDataType.Rows(lstSelectTransferData.SelectedIndex)("DataTypeDescription")
    End Sub

    ''' <summary>
    ''' The export-tab handlers below repeat the transfer-tab ones, using the export tables, the
    ''' export lists and lblExportDataDescription.
    ''' </summary>
    Private Sub lstSelectExportData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelectExportData.DoubleClick
        xcmdRemoveSelectExportData.PerformClick()
    End Sub
    Private Sub lstExportData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstExportData.DoubleClick
        xcmdSelectExportData.PerformClick()
    End Sub
    ''' <summary>
    ''' Copies all available export rows by index while both sides are still intact, then clears the
    ''' available list and table together.
    ''' </summary>
    Private Sub xcmdSelectExportDataAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdSelectExportDataAll.Click

        ' Declare variable
        Dim intIndex As Integer
        ' Check Data in listbox 
        If lstExportData.Items.Count = 0 Then
            Exit Sub
        End If

        ' Have Data 
        For intIndex = 0 To lstExportData.Items.Count - 1
            lstSelectExportData.Items.Add(lstExportData.Items(intIndex))
            Call ExportDataInControlModule.InsertDataIntoExportDataTypeDataTable(dtSelectExportDataType, dtExportDataType.Rows(intIndex)("DataTypeID"), dtExportDataType.Rows(intIndex)("DataTypeName"), dtExportDataType.Rows(intIndex)("DataTypeDescription"))
        Next
        dtExportDataType.Rows.Clear()
        lstExportData.Items.Clear()

    End Sub

    Private Sub xcmdSelectExportData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdSelectExportData.Click

        ' Declare variable 
        Dim IntNumOfSelectItem As Integer
        Dim intSelectIndex As Integer
        If lstExportData.SelectedIndex = -1 Then
            Exit Sub
        End If

        ' The counter is reset to 0 on each pass, as in the transfer handler. The loop therefore
        ' ends through the Count = 0 check, each time taking the first highlighted item that
        ' remains.
        For IntNumOfSelectItem = 0 To lstExportData.SelectedIndices.Count - 1

            ' Check Last Item
            If lstExportData.SelectedIndices.Count = 0 Then
                Exit Sub
            End If
            ' Index of Items 
            intSelectIndex = lstExportData.SelectedIndices.Item(IntNumOfSelectItem)

            lstSelectExportData.Items.Add(lstExportData.Items(intSelectIndex))

            ' The list item and its row are added together, which keeps index i of
            ' lstSelectExportData pointing at row i of dtSelectExportDataType.
            Call ExportDataInControlModule.InsertDataIntoExportDataTypeDataTable(dtSelectExportDataType, dtExportDataType.Rows(intSelectIndex)("DataTypeID"), dtExportDataType.Rows(intSelectIndex)("DataTypeName"), dtExportDataType.Rows(intSelectIndex)("DataTypeDescription"))
            ' Remove Data From datatable and from listbox
            dtExportDataType.Rows.RemoveAt(intSelectIndex)
            lstExportData.Items.RemoveAt(intSelectIndex)
            IntNumOfSelectItem = IntNumOfSelectItem - 1

        Next

    End Sub


    ''' <summary>
    ''' Puts highlighted selected export entries back at the end of the available list and table,
    ''' one per pass, with the same counter reset.
    ''' </summary>
    Private Sub xcmdRemoveExportSelectData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdRemoveSelectExportData.Click

        ' Declare variable 
        Dim IntNumOfSelectItem As Integer
        Dim intSelectIndex As Integer
        If lstSelectExportData.SelectedIndex = -1 Then
            Exit Sub
        End If

        For IntNumOfSelectItem = 0 To lstSelectExportData.SelectedIndices.Count - 1
            If lstSelectExportData.SelectedIndices.Count = 0 Then
                Exit Sub
            End If

            ' Index of Items 
            intSelectIndex = lstSelectExportData.SelectedIndices.Item(IntNumOfSelectItem)

            lstExportData.Items.Add(lstSelectExportData.Items(intSelectIndex))
            Call ExportDataInControlModule.InsertDataIntoExportDataTypeDataTable(dtExportDataType, dtSelectExportDataType.Rows(intSelectIndex)("DataTypeID"), dtSelectExportDataType.Rows(intSelectIndex)("DataTypeName"), dtSelectExportDataType.Rows(intSelectIndex)("DataTypeDescription"))
            ' Remove Data From datatable and from listbox
            dtSelectExportDataType.Rows.RemoveAt(intSelectIndex)
            lstSelectExportData.Items.RemoveAt(intSelectIndex)
            IntNumOfSelectItem = IntNumOfSelectItem - 1

        Next

    End Sub

    ''' <summary>
    ''' Returns all selected export entries to the available side, reading rows by index before
    ''' clearing both selected sides.
    ''' </summary>
    Private Sub xcmdRemoveSelectExportDataAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdRemoveSelectExportDataAll.Click
        ' Declare variable
        Dim intIndex As Integer

        ' Check data from listbox
        If lstSelectExportData.Items.Count = 0 Then
            Exit Sub
        End If
        ' Have data 
        For intIndex = 0 To lstSelectExportData.Items.Count - 1

            lstExportData.Items.Add(lstSelectExportData.Items(intIndex))
            Call ExportDataInControlModule.InsertDataIntoExportDataTypeDataTable(dtExportDataType, dtSelectExportDataType.Rows(intIndex)("DataTypeID"), dtSelectExportDataType.Rows(intIndex)("DataTypeName"), dtSelectExportDataType.Rows(intIndex)("DataTypeDescription"))

        Next
        dtSelectExportDataType.Rows.Clear()
        lstSelectExportData.Items.Clear()
    End Sub

    ''' <summary>
    ''' Uses the same two guards as the transfer description handler: nothing is highlighted, or the
    ''' table is briefly shorter than the list during a move.
    ''' </summary>
    Private Sub lstExportData_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstExportData.SelectedIndexChanged
        If lstExportData.SelectedIndex = -1 Then
            lblExportDataDescription.Text = ""
            Exit Sub
        End If
        If lstExportData.SelectedIndex >= dtExportDataType.Rows.Count Then
            lblExportDataDescription.Text = ""
            Exit Sub
        End If

        lblExportDataDescription.Text = dtExportDataType.Rows(lstExportData.SelectedIndex)("DataTypeDescription")

    End Sub

    ''' <summary>
    ''' Uses the same label as lstExportData, so the text follows whichever export list changed
    ''' selection last.
    ''' </summary>
    Private Sub lstSelectExportData_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSelectExportData.SelectedIndexChanged
        If lstSelectExportData.SelectedIndex = -1 Then
            lblExportDataDescription.Text = ""
            Exit Sub
        End If
        If lstSelectExportData.SelectedIndex >= dtSelectExportDataType.Rows.Count Then
            lblExportDataDescription.Text = ""
            Exit Sub
        End If
        lblExportDataDescription.Text = dtSelectExportDataType.Rows(lstSelectExportData.SelectedIndex)("DataTypeDescription")
    End Sub

    Private Sub xcmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdOk.Click

        Call SaveAndApplySetting()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without saving. Anything already written by Apply stays in the profile, because
    ''' nothing here restores it.
    ''' </summary>
    Private Sub xcmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Saves without closing, so the user can keep editing after applying.
    ''' </summary>
    Private Sub xcmdApplySetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdApplySetting.Click

        Call SaveAndApplySetting()

    End Sub
    ''' <summary>
    ''' Builds the text for each tab from the DataTypeID column of the selected table, in row order,
    ''' and writes it under the ManageDataSetting section of xmlProfile.
    ''' </summary>
    Private Sub SaveAndApplySetting()

        Dim strDatatypeIDOnExportProgram, strDatatypeIDOnTransferProgram As String
        Dim ni As Integer

        ' With no rows an empty string is saved, which InitailReadScheduleFromXMLFile reads back
        ' as an empty selection.
        If dtSelectExportDataType.Rows.Count = 0 Then
            strDatatypeIDOnExportProgram = ""
        Else
            strDatatypeIDOnExportProgram = ""
            For ni = 0 To dtSelectExportDataType.Rows.Count - 1
                ' Each ID is trimmed and followed by ", ". Trim removes spaces such as the leading
                ' one a piece split from saved text can keep. Example: IDs 3 and 7 give "3, 7, "
                ' after the loop.
                strDatatypeIDOnExportProgram = strDatatypeIDOnExportProgram & Trim(dtSelectExportDataType.Rows(ni)("DataTypeID")) & ", "
            Next ni

            ' Drops the trailing ", ", so the example becomes "3, 7". This branch runs only with
            ' at least one row, so the string is always at least two characters long here.
            strDatatypeIDOnExportProgram = Mid(strDatatypeIDOnExportProgram, 1, Len(strDatatypeIDOnExportProgram) - 2)
        End If

        GlobalVariable.xmlProfile.SetValue("ManageDataSetting", "ExportDataType", strDatatypeIDOnExportProgram)


        ' The transfer key is written only in centralize mode. Otherwise the transfer tables are
        ' Nothing and the stored value is left as it was.
        If GlobalVariable.isCentralizeMode = True Then

            '===========================================================================================
            If dtSelectTransferDataType.Rows.Count = 0 Then
                strDatatypeIDOnTransferProgram = ""
            Else
                strDatatypeIDOnTransferProgram = ""
                For ni = 0 To dtSelectTransferDataType.Rows.Count - 1
                    strDatatypeIDOnTransferProgram = strDatatypeIDOnTransferProgram & Trim(dtSelectTransferDataType.Rows(ni)("DataTypeID")) & ", "
                Next ni

                strDatatypeIDOnTransferProgram = Mid(strDatatypeIDOnTransferProgram, 1, Len(strDatatypeIDOnTransferProgram) - 2)
            End If
            ' The key name must stay the same as the one InitailReadScheduleFromXMLFile reads, or
            ' saved transfer picks will not be restored.
            GlobalVariable.xmlProfile.SetValue("ManageDataSetting", "TranferToBranchDataType", strDatatypeIDOnTransferProgram)


        End If

    End Sub

    ''' <summary>
    ''' Restores the saved selection. For each saved ID, in saved order, it finds the matching
    ''' available row, moves the list item and the row to the selected side, and removes both from
    ''' the available side.
    ''' </summary>
    Private Sub InitailReadScheduleFromXMLFile()

        Dim strExportDataTypeIDListArray(), strTransferDataTypeIDListArray() As String
        Dim ni, intNumOfDataIndexOnDT As Integer
        Dim strDatatypeIDOnExportProgram, strDatatypeIDOnTransferProgram As String
        Dim strDataTypeName, strDataTypeDescription As String

        strDatatypeIDOnExportProgram = Trim(GlobalVariable.xmlProfile.GetValue("ManageDataSetting", "ExportDataType", ""))
        If strDatatypeIDOnExportProgram = "" Then
            ' ReDim to -1 makes an empty array, so the matching loop below runs zero times when
            ' the key is empty or missing.
            ReDim strExportDataTypeIDListArray(-1)
        Else
            ' Splitting "3, 7" on the comma gives "3" and " 7". The second piece keeps the space
            ' left by the ", " separator.
            strExportDataTypeIDListArray = strDatatypeIDOnExportProgram.Split(",")
        End If

        strDatatypeIDOnTransferProgram = Trim(GlobalVariable.xmlProfile.GetValue("ManageDataSetting", "TranferToBranchDataType", ""))
        If strDatatypeIDOnTransferProgram = "" Then
            ReDim strTransferDataTypeIDListArray(-1)
        Else
            strTransferDataTypeIDListArray = strDatatypeIDOnTransferProgram.Split(",")
        End If

        ' The selected list and table start empty, so only IDs from the profile end up on the
        ' selected side.
        Call Me.lstSelectExportData.Items.Clear()
        Call Me.dtSelectExportDataType.Rows.Clear()

        For ni = 0 To strExportDataTypeIDListArray.Length - 1

            For intNumOfDataIndexOnDT = 0 To Me.dtExportDataType.Rows.Count - 1

                ' With Option Strict Off, the Integer ID is compared with the text piece through a
                ' numeric conversion. An ID with no matching available row is skipped without
                ' error. A repeated ID finds nothing the second time, because its row was already
                ' moved.
                If CInt(Me.dtExportDataType.Rows(intNumOfDataIndexOnDT)("DataTypeID")) = strExportDataTypeIDListArray(ni) Then
                    ' Takes the list item at the row's index. This relies on
                    ' LoadExportDataInListBox having filled the list and the table in the same
                    ' order.
                    Call Me.lstSelectExportData.Items.Add(Me.lstExportData.Items(intNumOfDataIndexOnDT))
                    strDataTypeName = Me.dtExportDataType.Rows(intNumOfDataIndexOnDT)("DataTypeName")
                    strDataTypeDescription = Me.dtExportDataType.Rows(intNumOfDataIndexOnDT)("DataTypeDescription")
                    ' Passes the split text piece as the ID, not the row's own value.
                    ' SaveAndApplySetting trims it when writing it back.
                    Call ExportDataInControlModule.InsertDataIntoExportDataTypeDataTable(Me.dtSelectExportDataType, strExportDataTypeIDListArray(ni), strDataTypeName, strDataTypeDescription)

                    Call Me.lstExportData.Items.RemoveAt(intNumOfDataIndexOnDT)
                    Call Me.dtExportDataType.Rows.RemoveAt(intNumOfDataIndexOnDT)
                    ' The row was just removed, so continuing with the inner loop's fixed upper
                    ' bound would run past the end of the shortened table; leaving here also stops
                    ' the search after the first match.
                    Exit For
                End If

            Next intNumOfDataIndexOnDT
        Next ni

        '-------------Check the "Transfer to Branch" list box-------------------
        If GlobalVariable.isCentralizeMode = True Then
            ' The transfer tables exist only in centralize mode. Outside it, the transfer key read
            ' above is ignored.
            Call Me.lstSelectTransferData.Items.Clear()
            Call Me.dtSelectTransferDataType.Rows.Clear()

            For ni = 0 To strTransferDataTypeIDListArray.Length - 1

                For intNumOfDataIndexOnDT = 0 To Me.dtTransferDataType.Rows.Count - 1

                    ' Uses the same numeric matching, skip and duplicate rules as the export loop.
                    If CInt(Me.dtTransferDataType.Rows(intNumOfDataIndexOnDT)("DataTypeID")) = strTransferDataTypeIDListArray(ni) Then
                        Call Me.lstSelectTransferData.Items.Add(Me.lstTransferData.Items(intNumOfDataIndexOnDT))
                        strDataTypeName = Me.dtTransferDataType.Rows(intNumOfDataIndexOnDT)("DataTypeName")
                        strDataTypeDescription = Me.dtTransferDataType.Rows(intNumOfDataIndexOnDT)("DataTypeDescription")
                        Call ExportDataInControlModule.InsertDataIntoExportDataTypeDataTable(Me.dtSelectTransferDataType, strTransferDataTypeIDListArray(ni), strDataTypeName, strDataTypeDescription)

                        Call Me.lstTransferData.Items.RemoveAt(intNumOfDataIndexOnDT)
                        ' The row is removed at the same index as the list item, keeping the
                        ' available transfer list and table aligned for later moves.
                        Call Me.dtTransferDataType.Rows.RemoveAt(intNumOfDataIndexOnDT)
                        Exit For
                    End If

                Next intNumOfDataIndexOnDT
            Next ni
        End If
    End Sub
    ''' <summary>
    ''' Sets up the form in a fixed order: tables and their columns, captions, available lists, then
    ''' the saved selection.
    ''' </summary>
    Private Sub frmSetScheduleSynchronizeData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Me.dtExportDataType = New DataTable
        Me.dtSelectExportDataType = New DataTable
        ' Both tables of a pair get their columns from the same call, so rows can be moved between
        ' them by column name.
        Call ExportDataInControlModule.CreateColumnForExportDataTypeDataTable(Me.dtExportDataType)
        Call ExportDataInControlModule.CreateColumnForExportDataTypeDataTable(Me.dtSelectExportDataType)

        If GlobalVariable.isCentralizeMode = True Then
            Me.dtTransferDataType = New DataTable
            Me.dtSelectTransferDataType = New DataTable
            Call ExportDataInControlModule.CreateColumnForExportDataTypeDataTable(Me.dtTransferDataType)
            Call ExportDataInControlModule.CreateColumnForExportDataTypeDataTable(Me.dtSelectTransferDataType)
        End If
        ' Set ข้อความใน Tab control
        ' The captions come from TextInControl and replace the designer texts.
        Call SetTextInButton()

        '===========================================================================================
        ' Load Export Data จาก DB Setup
        ' The available lists have to be filled before InitailReadScheduleFromXMLFile runs at the
        ' end of Load, because that step moves saved IDs out of them.
        Call ExportDataInControlModule.LoadExportDataInListBox(GlobalVariable.programType, Me.lstExportData, dtExportDataType)

        '===========================================================================================
        If GlobalVariable.isCentralizeMode = False Then
            ' Without centralize mode the transfer tab is removed, so its lists are not shown.
            ' Their handlers use the transfer tables, which were left Nothing above.
            Me.tbcExportSchedule.TabPages.Remove(tbpTransferToBranch)

        Else

            '===========================================================================================
            Select Case GlobalVariable.programType
                ' The transfer list is loaded for the matching program type. Any other programType
                ' value leaves the transfer list and its table empty.
                Case ProgramFor.HeadQuarter
                    Call ExportDataInControlModule.LoadExportDataInListBox(ProgramFor.HeadQuarter, Me.lstTransferData, dtTransferDataType)
                Case ProgramFor.Branch
                    Call ExportDataInControlModule.LoadExportDataInListBox(ProgramFor.Branch, Me.lstTransferData, dtTransferDataType)
            End Select
        End If


        '===========================================================================================
        Call Me.InitailReadScheduleFromXMLFile()

    End Sub
    ''' <summary>
    ''' Replaces the designer captions of the buttons, group boxes, list labels and window title
    ''' with the texts held in TextInControl.
    ''' </summary>
    Private Sub SetTextInButton()

        '------Set Text in Button-------------------
        Me.xcmdOk.Text = TextInControl.strTextOK
        Me.xcmdCancel.Text = TextInControl.strTextCancel
        Me.xcmdApplySetting.Text = TextInControl.strTextApply
        '-------------------------------------------

        ' จัดการข้อความใน GroupBox
        Me.grbExportDataSetting.Text = TextInControl.strTextExportDataGroupBox
        Me.grbTransferDataSetting.Text = TextInControl.strTextTransferDataGroupBox
        Me.lblExportData.Text = TextInControl.strTextAvailableExportDataType
        Me.lblSelectExportData.Text = TextInControl.strTextSelectExportDataType
        Me.lblTransferData.Text = TextInControl.strTextAvailableTransferDataType
        Me.lblSelectTransferData.Text = TextInControl.strTextSelectTransferDataType
        Me.grbExportDataDescription.Text = TextInControl.strTextDataDescription
        Me.Text = TextInControl.strTextHeader_SetExportSchedule

    End Sub
#End Region

End Class
