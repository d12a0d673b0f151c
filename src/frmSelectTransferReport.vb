Imports System.IO

''' <summary>
''' Log Report: the user picks a report and its criteria, and the result is listed. The file and
''' import reports show a row a shop (and day) and a column a data type; choosing a shop lists its
''' files below.
''' </summary>
Public Class frmSelectTransferReport
    ''' <summary>
    ''' The values are the item positions of cboReportType in the order SetTextInControl adds them,
    ''' because xcmdShowReport_Click casts SelectedIndex straight to this type. BatchDetail is last,
    ''' so removing its item outside centralize mode shifts no other position.
    ''' </summary>
    Private Enum ReportType
        SendFolderFile = 0
        ReceiveFolderFile = 1
        ImportOfMonth = 2
        ImportOfDay = 3
        TransferLog = 4
        SynchronizeLog = 5
        ImportLog = 6
        BatchDetail = 7
    End Enum

    Private clsTransferLogSQL As New ManageUserTransferLogMySQL
    Private clsImportLogSQL As New ImportLogMySQLClass
    ''' <summary>Shop IDs in the order of the shop combos' items; item 0 is All (-1).</summary>
    Private shopID() As Integer
    ''' <summary>
    ''' The report last shown. It changes only when Show Report is clicked, so the row selection
    ''' handler loads the file list of the report on screen, not of what the combo shows now.
    ''' </summary>
    Private currentReport As ReportType

    Public Sub New()
        InitializeComponent()
        Me.BackColor = Color.Lavender
    End Sub

    ''' <summary>
    ''' The order matters. SetTextInControl fills cboReportType before BatchDetail may be removed
    ''' from it, and the report temp tables exist before any report can be run.
    ''' </summary>
    Private Sub frmSelectTransferReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetTextInControl()
        ' These temp tables live while the form is open and are dropped again in the Closing
        ' handler. Every report fills them through the one shared manageConn.
        clsImportExportReportSQL.CreateImportExportFileReportTableTemp(manageConn)
        clsImportExportReportSQL.CreateTempTableForImportDetailReport(manageConn)

        Dim dtShop As DataTable = clsTransferLogSQL.ListAllShop(manageConn)
        ' ReDim to Rows.Count gives Rows.Count + 1 slots: slot 0 for All and slot i + 1 for row i.
        ' The combos get items in the same order, so a combo's SelectedIndex indexes shopID
        ' directly; three shops give indices 0 to 3.
        ReDim shopID(dtShop.Rows.Count)
        shopID(0) = -1
        cboFromShop.Items.Add(langManageData.GetLanguageText(4, 20, "All"))
        cboToShop.Items.Add(langManageData.GetLanguageText(4, 20, "All"))
        For i As Integer = 0 To dtShop.Rows.Count - 1
            shopID(i + 1) = CInt(dtShop.Rows(i)("ProductLevelID"))
            cboFromShop.Items.Add(dtShop.Rows(i)("ProductLevelName"))
            cboToShop.Items.Add(dtShop.Rows(i)("ProductLevelName"))
        Next
        cboFromShop.SelectedIndex = 0
        cboToShop.SelectedIndex = 0

        For Each row As DataRow In clsImportExportReportSQL.ListTransferLogYear(manageConn).Rows
            ' A NULL year row is left out, so only real years are offered.
            If Not IsDBNull(row("LogYear")) Then cboYear.Items.Add(row("LogYear").ToString())
        Next
        ' Without any logged year the current year is offered, so cboYear is never empty and
        ' CInt(cboYear.Text) in the month report always gets a number.
        If cboYear.Items.Count = 0 Then cboYear.Items.Add(CStr(Now.Year))
        cboYear.SelectedIndex = cboYear.Items.Count - 1
        For month As Integer = 1 To 12
            cboMonth.Items.Add(CStr(month))
        Next
        ' Now.Month runs 1 to 12 while the items sit at 0 to 11, so 1 is taken off here and added
        ' back when the month report passes the month.
        cboMonth.SelectedIndex = Now.Month - 1

        ' The batch report exists only in centralize mode.
        If Not isCentralizeMode Then cboReportType.Items.RemoveAt(ReportType.BatchDetail)
        ' Selecting index 0 after any removal always lands on Files Waiting In Send Folder,
        ' whichever mode is on.
        cboReportType.SelectedIndex = 0
    End Sub

    Private Sub frmSelectTransferReport_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Drops both temp tables created in Load, once for each opening of the form.
        clsImportExportReportSQL.DropImportExportFileReportTempTable(manageConn)
        clsImportExportReportSQL.DropImportDetailReportTempTable(manageConn)
    End Sub

    Private Sub SetTextInControl()
        Me.Text = langManageData.GetLanguageText(4, 1, "Log Report")
        lblReportType.Text = langManageData.GetLanguageText(4, 2, "Report")
        ' Cleared first so that cboReportType holds exactly the eight items, in the order the
        ' ReportType values expect.
        cboReportType.Items.Clear()
        cboReportType.Items.AddRange(New Object() {langManageData.GetLanguageText(4, 3, "Files Waiting In Send Folder"),
                                                   langManageData.GetLanguageText(4, 4, "Files In Receive Folder"),
                                                   langManageData.GetLanguageText(4, 5, "Import Data Of Month"),
                                                   langManageData.GetLanguageText(4, 6, "Import Data Of Day"),
                                                   langManageData.GetLanguageText(4, 7, "Transfer Log"),
                                                   langManageData.GetLanguageText(4, 8, "Synchronize Log"),
                                                   langManageData.GetLanguageText(4, 9, "Import Log"),
                                                   langManageData.GetLanguageText(4, 10, "Batch Detail")})
        lblFromDate.Text = langManageData.GetLanguageText(4, 11, "From Date")
        lblToDate.Text = langManageData.GetLanguageText(4, 12, "To Date")
        lblYearMonth.Text = langManageData.GetLanguageText(4, 13, "Year / Month")
        lblFromShop.Text = langManageData.GetLanguageText(4, 14, "From Shop")
        lblToShop.Text = langManageData.GetLanguageText(4, 15, "To Shop")
        lblFileDetail.Text = langManageData.GetLanguageText(4, 16, "Files Of The Chosen Shop")
        xcmdShowReport.Text = langManageData.GetLanguageText(4, 17, "Show Report")
        xcmdClose.Text = strTextClose
    End Sub

    Private Sub xcmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdClose.Click
        Me.Close()
    End Sub

    Private Sub xcmdShowReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles xcmdShowReport.Click
        ' The date literals are already quoted, because FormatDateForMySQL wraps them in single
        ' quotes.
        Dim fromDate As String = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(dtpFromDate.Value.Date)
        ' One day past the chosen To Date, so every time on the To Date itself falls before the
        ' bound; a To Date of 5 March gives the literal for 6 March.
        Dim toDate As String = pRoMiSeUtil.pRoMiSeUtil.FormatDateForMySQL(dtpToDate.Value.Date.AddDays(1))
        ' The cast is valid because the enum values equal the combo positions. When BatchDetail
        ' has been removed, no index 7 can be selected.
        currentReport = CType(cboReportType.SelectedIndex, ReportType)
        ' Clears the file list so a list that belongs to a shop of an earlier report is not left
        ' on screen.
        lvwFileDetail.Items.Clear()

        Select Case currentReport
            Case ReportType.SendFolderFile, ReportType.ReceiveFolderFile
                ' The send and receive reports first rebuild the file temp table from the files
                ' now on disk. The generated rows are then pivoted with region and shop as keys
                ' and the file time under each data type.
                LoadFolderIntoReportTable(If(currentReport = ReportType.SendFolderFile, "Send", "Receive"))
                ShowTable(PivotDataTypes(clsImportExportReportSQL.GenerateImportExportFileDataReport(manageConn, currentReport = ReportType.SendFolderFile, LoginRegionID),
                                         clsImportExportReportSQL.ListDataTypeColumnFromImportFileDataTempTable(manageConn), {"RegionName", "ProductLevelName"}, "FileDateTime"))
            Case ReportType.ImportOfMonth
                clsImportExportReportSQL.ClearDataInImportDetailReportTempTable(manageConn)
                ' Regions come from the shops outside the login region. Distinct is needed because
                ' the list has one row for each shop, and each region must be inserted once for
                ' the chosen month (index + 1) and year.
                For Each regionID As Integer In clsListRegion.ListShopNameNotInCurrentRegion(manageConn, LoginRegionID).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("RegionID"))).Distinct()
                    clsImportExportReportSQL.InsertDataIntoImportDetailReportTempTableByRegion(manageConn, regionID, cboMonth.SelectedIndex + 1, CInt(cboYear.Text))
                Next
                clsImportExportReportSQL.InsertImportDetailDataTypeTemp(manageConn)
                ShowTable(PivotDataTypes(clsImportExportReportSQL.GenerateImportDetailReportByRegion(manageConn, LoginRegionID),
                                         clsImportExportReportSQL.ListDataTypeColumnFromTransferLogTempTable(manageConn), {"LogDay", "ProductLevelName"}, "LogDateTime"))
            Case ReportType.ImportOfDay
                ' The day report uses only From Date. The temp table is cleared first, so rows of
                ' an earlier run do not add up.
                clsImportExportReportSQL.ClearDataInImportDetailReportTempTable(manageConn)
                clsImportExportReportSQL.InsertDataIntoImportDetailReportTempTableByDate(manageConn, dtpFromDate.Value.Date, LoginRegionID)
                clsImportExportReportSQL.InsertImportDetailDataTypeTemp(manageConn)
                ShowTable(PivotDataTypes(clsImportExportReportSQL.GenerateImportDetailReportByDate(manageConn, LoginRegionID),
                                         clsImportExportReportSQL.ListDataTypeColumnFromTransferLogTempTable(manageConn), {"RegionName", "ProductLevelName"}, "LogDateTime"))
            Case ReportType.TransferLog
                ' shopID maps each combo position to its shop, and gives -1 for All.
                ShowTable(clsTransferLogSQL.GetTransferLogReport(manageConn, fromDate, toDate, shopID(cboFromShop.SelectedIndex), shopID(cboToShop.SelectedIndex)),
                          "TransferDateTime", "FromProductLevelName", "ToProductLevelName", "DataTypeName", "Success")
            Case ReportType.SynchronizeLog
                ShowTable(clsTransferLogSQL.GetSynchronizeLogReport(manageConn), "RegionID", "ProductLevelName", "SuccessSynchronizeDataFrom", "LastSynchronizeDate")
            Case ReportType.ImportLog
                ' The import log uses From Shop only; To Shop plays no part here.
                ShowTable(clsImportLogSQL.GetImportLogDetail(manageConn, shopID(cboFromShop.SelectedIndex), fromDate, toDate, "Order by ImportTime"),
                          "ImportTime", "ImportFrom", "ImportTo", "ImportDetail", "ExportDate", "StaffCode")
            Case ReportType.BatchDetail
                ' The batch query takes one shop, so "All" runs it for each shop of the list.
                Dim dtBatch As New DataTable
                ' With All (index 0), Skip(1) drops the -1 slot so each real shop is queried once;
                ' otherwise a one-element array holds the chosen shop.
                For Each batchShopID As Integer In If(cboFromShop.SelectedIndex = 0, shopID.Skip(1).ToArray(), {shopID(cboFromShop.SelectedIndex)})
                    ' Merge appends each shop's rows. The first Merge also gives the empty dtBatch
                    ' its columns, so no schema has to be set up first.
                    dtBatch.Merge(clsTransferLogSQL.GetTransferBatchDetailReport(manageConn, fromDate, toDate, batchShopID))
                Next
                ShowTable(dtBatch, "BatchID", "CreateBatchDateTime", "FromShopName", "ToShopName", "DataTypeName", "FileName", "ExportDateTime", "ImportDateTime", "LogResultCode")
        End Select
    End Sub

    ''' <summary>
    ''' Reads the names of the folder's files into the report tables.
    ''' </summary>
    Private Sub LoadFolderIntoReportTable(ByVal folderName As String)
        ' The temp table is cleared on every run, so the report shows only the files now in the
        ' folder.
        clsImportExportReportSQL.ClearDataInImportExportFileReportTempTable(manageConn)
        Dim folder As String = Path.Combine(strManageDataDirectory, folderName)
        ' A missing folder yields an empty report. InsertExportFileDataTypeTemp still runs below.
        If Directory.Exists(folder) Then
            ' ExchangeFiles returns only .xml and .sql names with five underscore parts whose
            ' first four are integers, so parts is never Nothing and Split index 4 always exists.
            For Each filePath As String In pRoMiSeExportImportDataProcess.ExchangeFiles(folder)
                Dim parts() As Integer = pRoMiSeExportImportDataProcess.FileNameParts(filePath)
                Dim fileTime As Date
                ' The fifth part is the file time. A name whose fifth part is not exactly fourteen
                ' digits in the form yyyyMMddHHmmss is left out of the report.
                If Not Date.TryParseExact(Path.GetFileNameWithoutExtension(filePath).Split("_"c)(4), "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture,
                                          Globalization.DateTimeStyles.None, fileTime) Then Continue For
                ' parts holds ToRegionID, DataTypeID, FromShopID and ToShopID in that order;
                ' ToShopID is passed as text.
                clsImportExportReportSQL.InsertDataIntoImportExportFileReportTempTable(manageConn, parts(0), parts(1), parts(2), CStr(parts(3)), fileTime, Path.GetFileName(filePath))
            Next
        End If
        clsImportExportReportSQL.InsertExportFileDataTypeTemp(manageConn)
    End Sub

    ''' <summary>
    ''' One row for each value of the key columns, with the shop's ID as its ProductLevelID, and one
    ''' column for each data type holding the time in valueColumn of that row's data type.
    ''' </summary>
    Private Function PivotDataTypes(ByVal dtReport As DataTable, ByVal dtDataTypeColumn As DataTable, ByVal keyColumns() As String, ByVal valueColumn As String) As DataTable
        Dim dtPivot As New DataTable
        ' ProductLevelID comes first and is typed Integer. ShowTable hides it and keeps it in each
        ' item's Tag.
        dtPivot.Columns.Add("ProductLevelID", GetType(Integer))
        For Each column As String In keyColumns
            dtPivot.Columns.Add(column)
        Next
        ' Maps DataTypeID to its column name. Two data types with the same name would make the
        ' second Columns.Add throw, since DataTable column names must be unique.
        Dim dataTypeColumn As New Dictionary(Of Integer, String)
        For Each row As DataRow In dtDataTypeColumn.Rows
            dataTypeColumn(CInt(row("DataTypeID"))) = CStr(row("DataTypeName"))
            dtPivot.Columns.Add(CStr(row("DataTypeName")))
        Next

        Dim pivotRow As New Dictionary(Of String, DataRow)
        For Each row As DataRow In dtReport.Rows
            ' The key joins the shop ID with the key column values. Shop 10 in region North gives
            ' "10|North|Shop A", so all rows of one shop (and day) fall into one pivot row.
            Dim key As String = row("ProductLevelID") & "|" & String.Join("|", keyColumns.Select(Function(c) row(c).ToString()))
            If Not pivotRow.ContainsKey(key) Then
                ' Rows.Add with one value fills ProductLevelID and leaves the other columns DBNull
                ' until the rows of that key fill them.
                pivotRow(key) = dtPivot.Rows.Add(row("ProductLevelID"))
                For Each column As String In keyColumns
                    pivotRow(key)(column) = row(column)
                Next
            End If
            ' Rows with no time, or whose data type has no column, are skipped. A later row of the
            ' same key and type overwrites an earlier one, so the cell keeps the last in dtReport
            ' order.
            If Not IsDBNull(row(valueColumn)) AndAlso dataTypeColumn.ContainsKey(CInt(row("DataType"))) Then
                pivotRow(key)(dataTypeColumn(CInt(row("DataType")))) = CDate(row(valueColumn)).ToString("yyyy-MM-dd HH:mm:ss")
            End If
        Next
        Return dtPivot
    End Function

    ''' <summary>
    ''' Lists the table's columns (all but ProductLevelID when none are named) in lvwReport; each
    ''' item keeps its row's ProductLevelID, when there is one, in its Tag.
    ''' </summary>
    Private Sub ShowTable(ByVal dtReport As DataTable, ByVal ParamArray columns() As String)
        ' With no names given, which is how every pivoted report is shown, all columns except
        ' ProductLevelID are listed in table order.
        If columns.Length = 0 Then columns = dtReport.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).Where(Function(c) c <> "ProductLevelID").ToArray()
        FillListView(lvwReport, dtReport, columns)
        ' Relies on FillListView adding one item for each row in row order, so item i belongs to
        ' row i.
        For i As Integer = 0 To dtReport.Rows.Count - 1
            ' Reports without a ProductLevelID column leave Tag Nothing, which the selection
            ' handler ignores.
            If dtReport.Columns.Contains("ProductLevelID") Then lvwReport.Items(i).Tag = dtReport.Rows(i)("ProductLevelID")
        Next
    End Sub

    ''' <summary>Column names of the reports with their English captions, in the order of their text IDs.</summary>
    Private Shared ReadOnly ColumnCaptions() As String = {"RegionName|Region", "ProductLevelName|Shop", "LogDay|Day", "FileName|File Name", "FileDateTime|File Time",
        "DataTypeName|Data Type", "TransferDateTime|Transfer Time", "FromProductLevelName|From Shop", "ToProductLevelName|To Shop", "Success|Success",
        "RegionID|Region ID", "SuccessSynchronizeDataFrom|Synchronized", "LastSynchronizeDate|Last Synchronize", "ImportTime|Import Time", "ImportFrom|Import From",
        "ImportTo|Import To", "ImportDetail|Detail", "ExportDate|Export Time", "StaffCode|Staff", "BatchID|Batch", "CreateBatchDateTime|Batch Time",
        "FromShopName|From Shop", "ToShopName|To Shop", "ExportDateTime|Export Time", "LogResultCode|Result", "ImportDateTime|Import Time"}

    ''' <summary>The caption of a report column; a data type column keeps its name.</summary>
    Private Shared Function Caption(ByVal columnName As String) As String
        ' Matching the name followed by "|" keeps ExportDate from hitting the ExportDateTime
        ' entry. A column not in the list, such as a data type name, returns -1 and keeps its own
        ' name.
        Dim index As Integer = Array.FindIndex(ColumnCaptions, Function(c) c.StartsWith(columnName & "|"))
        If index = -1 Then Return columnName
        ' The text ID is 30 plus the entry's position: FileName at position 3 reads text 4/33.
        ' Inserting an entry anywhere but the end moves the ID of every later entry.
        Return langManageData.GetLanguageText(4, 30 + index, ColumnCaptions(index).Split("|"c)(1))
    End Function

    Private Shared Sub FillListView(ByVal lvwData As ListView, ByVal dtData As DataTable, ByVal columns() As String)
        lvwData.Items.Clear()
        ' Both columns and items are cleared, because each report has its own set of columns.
        lvwData.Columns.Clear()
        For Each column As String In columns
            lvwData.Columns.Add(Caption(column), 120)
        Next
        For Each row As DataRow In dtData.Rows
            ' Dates are shown in one fixed format. DBNull.ToString gives an empty string, so
            ' missing values show as blank cells.
            lvwData.Items.Add(New ListViewItem(columns.Select(Function(c) If(TypeOf row(c) Is Date, CDate(row(c)).ToString("yyyy-MM-dd HH:mm:ss"), row(c).ToString())).ToArray()))
        Next
    End Sub

    ''' <summary>
    ''' Choosing a shop of a file or day report lists its files.
    ''' </summary>
    Private Sub lvwReport_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwReport.SelectedIndexChanged
        ' Nothing is done with no selection or with a report whose rows carry no shop ID.
        If lvwReport.SelectedItems.Count = 0 OrElse lvwReport.SelectedItems(0).Tag Is Nothing Then Exit Sub
        Dim selectedShopID As Integer = CInt(lvwReport.SelectedItems(0).Tag)
        Dim dtFile As DataTable
        ' Only the file reports and the day report have file lists for each shop. The month
        ' report's rows carry a Tag but leave through Case Else.
        Select Case currentReport
            Case ReportType.SendFolderFile, ReportType.ReceiveFolderFile
                dtFile = clsImportExportReportSQL.ListFileInfoforImportExportFileDataReport(manageConn, currentReport = ReportType.SendFolderFile, selectedShopID)
            Case ReportType.ImportOfDay
                ' Reads the From Date control now, not as it stood when the report was shown.
                dtFile = clsImportExportReportSQL.ListFileInfoforImportDetailReport(manageConn, selectedShopID, dtpFromDate.Value.Date)
            Case Else
                Exit Sub
        End Select
        FillListView(lvwFileDetail, dtFile, {"ProductLevelName", "DataTypeName", "FileName", "FileDateTime"})
    End Sub
End Class
