<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransferDataDirectLink
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTransferDataDirectLink))
        Me.grbSelectRegion = New System.Windows.Forms.GroupBox()
        Me.xcmdExportSelectedProduct = New MyXPButton.MyXPButton()
        Me.chkSelectAllRegion = New System.Windows.Forms.CheckBox()
        Me.lblSelectRegion = New System.Windows.Forms.Label()
        Me.lvwExportRegion = New System.Windows.Forms.ListView()
        Me.chdSelectRegion = New System.Windows.Forms.ColumnHeader()
        Me.chdRegionName = New System.Windows.Forms.ColumnHeader()
        Me.chdShopInRegion = New System.Windows.Forms.ColumnHeader()
        Me.grbSelectExportData = New System.Windows.Forms.GroupBox()
        Me.cboSelectExportDataGroup = New System.Windows.Forms.ComboBox()
        Me.lblSelectExportData = New System.Windows.Forms.Label()
        Me.lvwExportData = New System.Windows.Forms.ListView()
        Me.chdSelectData = New System.Windows.Forms.ColumnHeader()
        Me.chdDataName = New System.Windows.Forms.ColumnHeader()
        Me.chdDataDescription = New System.Windows.Forms.ColumnHeader()
        Me.xcmdExportPrevious = New MyXPButton.MyXPButton()
        Me.xcmdExportNext = New MyXPButton.MyXPButton()
        Me.xcmdExportData = New MyXPButton.MyXPButton()
        Me.grbExportSummary = New System.Windows.Forms.GroupBox()
        Me.lblExportSummary = New System.Windows.Forms.Label()
        Me.lblExportTimeSummary = New System.Windows.Forms.Label()
        Me.lblExportDataSummary = New System.Windows.Forms.Label()
        Me.lblExportRegionSummary = New System.Windows.Forms.Label()
        Me.lvwExportDataSummary = New System.Windows.Forms.ListView()
        Me.chdExportDataSummary = New System.Windows.Forms.ColumnHeader()
        Me.chdExportDataTypeSummary = New System.Windows.Forms.ColumnHeader()
        Me.lvwExportRegionSummary = New System.Windows.Forms.ListView()
        Me.chdExportRegionSummary = New System.Windows.Forms.ColumnHeader()
        Me.chdExportSummaryRegionName = New System.Windows.Forms.ColumnHeader()
        Me.grbExportTimeCriteria = New System.Windows.Forms.GroupBox()
        Me.lblExportTimeCriteria = New System.Windows.Forms.Label()
        Me.dtpExportDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.lblExportDataFrom = New System.Windows.Forms.Label()
        Me.lblExportDataTo = New System.Windows.Forms.Label()
        Me.dtpExportDateTo = New System.Windows.Forms.DateTimePicker()
        Me.optExportDataFromLastestDate = New System.Windows.Forms.RadioButton()
        Me.optExportDataAll = New System.Windows.Forms.RadioButton()
        Me.optExportDataSelectDate = New System.Windows.Forms.RadioButton()
        Me.xcmdCancel = New MyXPButton.MyXPButton()
        Me.pnlTransferDataProgress = New System.Windows.Forms.Panel()
        Me.pgbDataProgress = New System.Windows.Forms.ProgressBar()
        Me.lblDataProgress = New System.Windows.Forms.Label()
        Me.grbSelectRegion.SuspendLayout()
        Me.grbSelectExportData.SuspendLayout()
        Me.grbExportSummary.SuspendLayout()
        Me.grbExportTimeCriteria.SuspendLayout()
        Me.pnlTransferDataProgress.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbSelectRegion
        '
        Me.grbSelectRegion.Controls.Add(Me.xcmdExportSelectedProduct)
        Me.grbSelectRegion.Controls.Add(Me.chkSelectAllRegion)
        Me.grbSelectRegion.Controls.Add(Me.lblSelectRegion)
        Me.grbSelectRegion.Controls.Add(Me.lvwExportRegion)
        Me.grbSelectRegion.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.grbSelectRegion.Location = New System.Drawing.Point(8, 8)
        Me.grbSelectRegion.Name = "grbSelectRegion"
        Me.grbSelectRegion.Size = New System.Drawing.Size(736, 424)
        Me.grbSelectRegion.TabIndex = 10
        Me.grbSelectRegion.TabStop = False
        '
        'xcmdExportSelectedProduct
        '
        Me.xcmdExportSelectedProduct.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdExportSelectedProduct.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdExportSelectedProduct.BtnStyle = MyXPButton.emunType.XPStyle.UseColor
        Me.xcmdExportSelectedProduct.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdExportSelectedProduct.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdExportSelectedProduct.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdExportSelectedProduct.ForeColor = System.Drawing.Color.Navy
        Me.xcmdExportSelectedProduct.Location = New System.Drawing.Point(496, 24)
        Me.xcmdExportSelectedProduct.Name = "xcmdExportSelectedProduct"
        Me.xcmdExportSelectedProduct.Size = New System.Drawing.Size(208, 40)
        Me.xcmdExportSelectedProduct.TabIndex = 15
        Me.xcmdExportSelectedProduct.Text = "Export Selected Product"
        '
        'chkSelectAllRegion
        '
        Me.chkSelectAllRegion.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.chkSelectAllRegion.ForeColor = System.Drawing.Color.Navy
        Me.chkSelectAllRegion.Location = New System.Drawing.Point(16, 40)
        Me.chkSelectAllRegion.Name = "chkSelectAllRegion"
        Me.chkSelectAllRegion.Size = New System.Drawing.Size(168, 32)
        Me.chkSelectAllRegion.TabIndex = 2
        Me.chkSelectAllRegion.Text = "Select All"
        '
        'lblSelectRegion
        '
        Me.lblSelectRegion.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblSelectRegion.ForeColor = System.Drawing.Color.Navy
        Me.lblSelectRegion.Location = New System.Drawing.Point(16, 16)
        Me.lblSelectRegion.Name = "lblSelectRegion"
        Me.lblSelectRegion.Size = New System.Drawing.Size(280, 24)
        Me.lblSelectRegion.TabIndex = 1
        Me.lblSelectRegion.Text = "Select Region To Export Data"
        '
        'lvwExportRegion
        '
        Me.lvwExportRegion.CheckBoxes = True
        Me.lvwExportRegion.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdSelectRegion, Me.chdRegionName, Me.chdShopInRegion})
        Me.lvwExportRegion.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lvwExportRegion.GridLines = True
        Me.lvwExportRegion.Location = New System.Drawing.Point(8, 72)
        Me.lvwExportRegion.Name = "lvwExportRegion"
        Me.lvwExportRegion.Size = New System.Drawing.Size(696, 344)
        Me.lvwExportRegion.TabIndex = 0
        Me.lvwExportRegion.UseCompatibleStateImageBehavior = False
        Me.lvwExportRegion.View = System.Windows.Forms.View.Details
        '
        'chdSelectRegion
        '
        Me.chdSelectRegion.Text = ""
        Me.chdSelectRegion.Width = 45
        '
        'chdRegionName
        '
        Me.chdRegionName.Text = "Region Name"
        Me.chdRegionName.Width = 272
        '
        'chdShopInRegion
        '
        Me.chdShopInRegion.Text = "Shop In Region"
        Me.chdShopInRegion.Width = 349
        '
        'grbSelectExportData
        '
        Me.grbSelectExportData.Controls.Add(Me.cboSelectExportDataGroup)
        Me.grbSelectExportData.Controls.Add(Me.lblSelectExportData)
        Me.grbSelectExportData.Controls.Add(Me.lvwExportData)
        Me.grbSelectExportData.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.grbSelectExportData.Location = New System.Drawing.Point(8, 8)
        Me.grbSelectExportData.Name = "grbSelectExportData"
        Me.grbSelectExportData.Size = New System.Drawing.Size(736, 424)
        Me.grbSelectExportData.TabIndex = 7
        Me.grbSelectExportData.TabStop = False
        '
        'cboSelectExportDataGroup
        '
        Me.cboSelectExportDataGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectExportDataGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cboSelectExportDataGroup.Location = New System.Drawing.Point(178, 16)
        Me.cboSelectExportDataGroup.Name = "cboSelectExportDataGroup"
        Me.cboSelectExportDataGroup.Size = New System.Drawing.Size(328, 24)
        Me.cboSelectExportDataGroup.TabIndex = 3
        '
        'lblSelectExportData
        '
        Me.lblSelectExportData.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblSelectExportData.ForeColor = System.Drawing.Color.Navy
        Me.lblSelectExportData.Location = New System.Drawing.Point(8, 16)
        Me.lblSelectExportData.Name = "lblSelectExportData"
        Me.lblSelectExportData.Size = New System.Drawing.Size(136, 24)
        Me.lblSelectExportData.TabIndex = 2
        Me.lblSelectExportData.Text = "Export DataType"
        '
        'lvwExportData
        '
        Me.lvwExportData.CheckBoxes = True
        Me.lvwExportData.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdSelectData, Me.chdDataName, Me.chdDataDescription})
        Me.lvwExportData.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lvwExportData.GridLines = True
        Me.lvwExportData.Location = New System.Drawing.Point(8, 48)
        Me.lvwExportData.Name = "lvwExportData"
        Me.lvwExportData.Size = New System.Drawing.Size(706, 360)
        Me.lvwExportData.TabIndex = 1
        Me.lvwExportData.UseCompatibleStateImageBehavior = False
        Me.lvwExportData.View = System.Windows.Forms.View.Details
        '
        'chdSelectData
        '
        Me.chdSelectData.Text = ""
        Me.chdSelectData.Width = 41
        '
        'chdDataName
        '
        Me.chdDataName.Text = "DataType"
        Me.chdDataName.Width = 161
        '
        'chdDataDescription
        '
        Me.chdDataDescription.Text = "Description"
        Me.chdDataDescription.Width = 476
        '
        'xcmdExportPrevious
        '
        Me.xcmdExportPrevious.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdExportPrevious.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdExportPrevious.BtnStyle = MyXPButton.emunType.XPStyle.UseColor
        Me.xcmdExportPrevious.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdExportPrevious.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdExportPrevious.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdExportPrevious.ForeColor = System.Drawing.Color.Navy
        Me.xcmdExportPrevious.Location = New System.Drawing.Point(8, 440)
        Me.xcmdExportPrevious.Name = "xcmdExportPrevious"
        Me.xcmdExportPrevious.Size = New System.Drawing.Size(131, 49)
        Me.xcmdExportPrevious.TabIndex = 13
        Me.xcmdExportPrevious.Text = "<<"
        '
        'xcmdExportNext
        '
        Me.xcmdExportNext.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdExportNext.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdExportNext.BtnStyle = MyXPButton.emunType.XPStyle.UseColor
        Me.xcmdExportNext.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdExportNext.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdExportNext.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdExportNext.ForeColor = System.Drawing.Color.Navy
        Me.xcmdExportNext.Location = New System.Drawing.Point(160, 440)
        Me.xcmdExportNext.Name = "xcmdExportNext"
        Me.xcmdExportNext.Size = New System.Drawing.Size(131, 49)
        Me.xcmdExportNext.TabIndex = 14
        Me.xcmdExportNext.Text = ">>"
        '
        'xcmdExportData
        '
        Me.xcmdExportData.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdExportData.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdExportData.BtnStyle = MyXPButton.emunType.XPStyle.UseColor
        Me.xcmdExportData.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdExportData.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdExportData.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdExportData.ForeColor = System.Drawing.Color.Navy
        Me.xcmdExportData.Image = CType(resources.GetObject("xcmdExportData.Image"), System.Drawing.Image)
        Me.xcmdExportData.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.xcmdExportData.Location = New System.Drawing.Point(160, 440)
        Me.xcmdExportData.Name = "xcmdExportData"
        Me.xcmdExportData.Size = New System.Drawing.Size(131, 49)
        Me.xcmdExportData.TabIndex = 15
        Me.xcmdExportData.Text = "Export Data"
        '
        'grbExportSummary
        '
        Me.grbExportSummary.Controls.Add(Me.lblExportSummary)
        Me.grbExportSummary.Controls.Add(Me.lblExportTimeSummary)
        Me.grbExportSummary.Controls.Add(Me.lblExportDataSummary)
        Me.grbExportSummary.Controls.Add(Me.lblExportRegionSummary)
        Me.grbExportSummary.Controls.Add(Me.lvwExportDataSummary)
        Me.grbExportSummary.Controls.Add(Me.lvwExportRegionSummary)
        Me.grbExportSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.grbExportSummary.Location = New System.Drawing.Point(8, 8)
        Me.grbExportSummary.Name = "grbExportSummary"
        Me.grbExportSummary.Size = New System.Drawing.Size(736, 424)
        Me.grbExportSummary.TabIndex = 16
        Me.grbExportSummary.TabStop = False
        '
        'lblExportSummary
        '
        Me.lblExportSummary.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblExportSummary.ForeColor = System.Drawing.Color.Navy
        Me.lblExportSummary.Location = New System.Drawing.Point(16, 16)
        Me.lblExportSummary.Name = "lblExportSummary"
        Me.lblExportSummary.Size = New System.Drawing.Size(280, 24)
        Me.lblExportSummary.TabIndex = 30
        Me.lblExportSummary.Text = "Export Data Summary"
        '
        'lblExportTimeSummary
        '
        Me.lblExportTimeSummary.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblExportTimeSummary.ForeColor = System.Drawing.Color.Navy
        Me.lblExportTimeSummary.Location = New System.Drawing.Point(16, 368)
        Me.lblExportTimeSummary.Name = "lblExportTimeSummary"
        Me.lblExportTimeSummary.Size = New System.Drawing.Size(688, 40)
        Me.lblExportTimeSummary.TabIndex = 6
        Me.lblExportTimeSummary.Text = "Time Criteria"
        '
        'lblExportDataSummary
        '
        Me.lblExportDataSummary.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblExportDataSummary.ForeColor = System.Drawing.Color.Navy
        Me.lblExportDataSummary.Location = New System.Drawing.Point(408, 40)
        Me.lblExportDataSummary.Name = "lblExportDataSummary"
        Me.lblExportDataSummary.Size = New System.Drawing.Size(144, 24)
        Me.lblExportDataSummary.TabIndex = 5
        Me.lblExportDataSummary.Text = "Selected Data Type"
        '
        'lblExportRegionSummary
        '
        Me.lblExportRegionSummary.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblExportRegionSummary.ForeColor = System.Drawing.Color.Navy
        Me.lblExportRegionSummary.Location = New System.Drawing.Point(16, 40)
        Me.lblExportRegionSummary.Name = "lblExportRegionSummary"
        Me.lblExportRegionSummary.Size = New System.Drawing.Size(144, 24)
        Me.lblExportRegionSummary.TabIndex = 4
        Me.lblExportRegionSummary.Text = "Selected Region"
        '
        'lvwExportDataSummary
        '
        Me.lvwExportDataSummary.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdExportDataSummary, Me.chdExportDataTypeSummary})
        Me.lvwExportDataSummary.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lvwExportDataSummary.GridLines = True
        Me.lvwExportDataSummary.Location = New System.Drawing.Point(376, 64)
        Me.lvwExportDataSummary.Name = "lvwExportDataSummary"
        Me.lvwExportDataSummary.Size = New System.Drawing.Size(328, 288)
        Me.lvwExportDataSummary.TabIndex = 3
        Me.lvwExportDataSummary.UseCompatibleStateImageBehavior = False
        Me.lvwExportDataSummary.View = System.Windows.Forms.View.Details
        '
        'chdExportDataSummary
        '
        Me.chdExportDataSummary.Text = ""
        Me.chdExportDataSummary.Width = 23
        '
        'chdExportDataTypeSummary
        '
        Me.chdExportDataTypeSummary.Text = "Data Type"
        Me.chdExportDataTypeSummary.Width = 287
        '
        'lvwExportRegionSummary
        '
        Me.lvwExportRegionSummary.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdExportRegionSummary, Me.chdExportSummaryRegionName})
        Me.lvwExportRegionSummary.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lvwExportRegionSummary.GridLines = True
        Me.lvwExportRegionSummary.Location = New System.Drawing.Point(8, 64)
        Me.lvwExportRegionSummary.Name = "lvwExportRegionSummary"
        Me.lvwExportRegionSummary.Size = New System.Drawing.Size(360, 288)
        Me.lvwExportRegionSummary.TabIndex = 2
        Me.lvwExportRegionSummary.UseCompatibleStateImageBehavior = False
        Me.lvwExportRegionSummary.View = System.Windows.Forms.View.Details
        '
        'chdExportRegionSummary
        '
        Me.chdExportRegionSummary.Text = ""
        Me.chdExportRegionSummary.Width = 19
        '
        'chdExportSummaryRegionName
        '
        Me.chdExportSummaryRegionName.Text = "Region Name"
        Me.chdExportSummaryRegionName.Width = 310
        '
        'grbExportTimeCriteria
        '
        Me.grbExportTimeCriteria.Controls.Add(Me.lblExportTimeCriteria)
        Me.grbExportTimeCriteria.Controls.Add(Me.dtpExportDateFrom)
        Me.grbExportTimeCriteria.Controls.Add(Me.lblExportDataFrom)
        Me.grbExportTimeCriteria.Controls.Add(Me.lblExportDataTo)
        Me.grbExportTimeCriteria.Controls.Add(Me.dtpExportDateTo)
        Me.grbExportTimeCriteria.Controls.Add(Me.optExportDataFromLastestDate)
        Me.grbExportTimeCriteria.Controls.Add(Me.optExportDataAll)
        Me.grbExportTimeCriteria.Controls.Add(Me.optExportDataSelectDate)
        Me.grbExportTimeCriteria.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.grbExportTimeCriteria.Location = New System.Drawing.Point(8, 8)
        Me.grbExportTimeCriteria.Name = "grbExportTimeCriteria"
        Me.grbExportTimeCriteria.Size = New System.Drawing.Size(736, 424)
        Me.grbExportTimeCriteria.TabIndex = 17
        Me.grbExportTimeCriteria.TabStop = False
        '
        'lblExportTimeCriteria
        '
        Me.lblExportTimeCriteria.Font = New System.Drawing.Font("Tahoma", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblExportTimeCriteria.ForeColor = System.Drawing.Color.Navy
        Me.lblExportTimeCriteria.Location = New System.Drawing.Point(40, 24)
        Me.lblExportTimeCriteria.Name = "lblExportTimeCriteria"
        Me.lblExportTimeCriteria.Size = New System.Drawing.Size(280, 24)
        Me.lblExportTimeCriteria.TabIndex = 29
        Me.lblExportTimeCriteria.Text = "Export Time"
        '
        'dtpExportDateFrom
        '
        Me.dtpExportDateFrom.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpExportDateFrom.Location = New System.Drawing.Point(152, 128)
        Me.dtpExportDateFrom.Name = "dtpExportDateFrom"
        Me.dtpExportDateFrom.Size = New System.Drawing.Size(168, 26)
        Me.dtpExportDateFrom.TabIndex = 2
        '
        'lblExportDataFrom
        '
        Me.lblExportDataFrom.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblExportDataFrom.ForeColor = System.Drawing.Color.Navy
        Me.lblExportDataFrom.Location = New System.Drawing.Point(88, 128)
        Me.lblExportDataFrom.Name = "lblExportDataFrom"
        Me.lblExportDataFrom.Size = New System.Drawing.Size(56, 24)
        Me.lblExportDataFrom.TabIndex = 28
        Me.lblExportDataFrom.Text = "From"
        '
        'lblExportDataTo
        '
        Me.lblExportDataTo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblExportDataTo.ForeColor = System.Drawing.Color.Navy
        Me.lblExportDataTo.Location = New System.Drawing.Point(328, 128)
        Me.lblExportDataTo.Name = "lblExportDataTo"
        Me.lblExportDataTo.Size = New System.Drawing.Size(32, 24)
        Me.lblExportDataTo.TabIndex = 27
        Me.lblExportDataTo.Text = "To"
        '
        'dtpExportDateTo
        '
        Me.dtpExportDateTo.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpExportDateTo.Location = New System.Drawing.Point(360, 128)
        Me.dtpExportDateTo.Name = "dtpExportDateTo"
        Me.dtpExportDateTo.Size = New System.Drawing.Size(168, 26)
        Me.dtpExportDateTo.TabIndex = 3
        '
        'optExportDataFromLastestDate
        '
        Me.optExportDataFromLastestDate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.optExportDataFromLastestDate.ForeColor = System.Drawing.Color.Navy
        Me.optExportDataFromLastestDate.Location = New System.Drawing.Point(48, 56)
        Me.optExportDataFromLastestDate.Name = "optExportDataFromLastestDate"
        Me.optExportDataFromLastestDate.Size = New System.Drawing.Size(272, 24)
        Me.optExportDataFromLastestDate.TabIndex = 0
        Me.optExportDataFromLastestDate.Text = "Export From Last Export Time"
        '
        'optExportDataAll
        '
        Me.optExportDataAll.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.optExportDataAll.ForeColor = System.Drawing.Color.Navy
        Me.optExportDataAll.Location = New System.Drawing.Point(48, 184)
        Me.optExportDataAll.Name = "optExportDataAll"
        Me.optExportDataAll.Size = New System.Drawing.Size(320, 24)
        Me.optExportDataAll.TabIndex = 4
        Me.optExportDataAll.Text = "Export All Data"
        '
        'optExportDataSelectDate
        '
        Me.optExportDataSelectDate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.optExportDataSelectDate.ForeColor = System.Drawing.Color.Navy
        Me.optExportDataSelectDate.Location = New System.Drawing.Point(48, 100)
        Me.optExportDataSelectDate.Name = "optExportDataSelectDate"
        Me.optExportDataSelectDate.Size = New System.Drawing.Size(168, 24)
        Me.optExportDataSelectDate.TabIndex = 1
        Me.optExportDataSelectDate.Text = "Export Between Date"
        '
        'xcmdCancel
        '
        Me.xcmdCancel.AdjustImageLocation = New System.Drawing.Point(0, 0)
        Me.xcmdCancel.BtnShape = MyXPButton.emunType.BtnShape.Rectangle
        Me.xcmdCancel.BtnStyle = MyXPButton.emunType.XPStyle.UseColor
        Me.xcmdCancel.ButtonColorA = System.Drawing.Color.FromArgb(CType(CType(250, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.xcmdCancel.ButtonColorB = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(234, Byte), Integer))
        Me.xcmdCancel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.xcmdCancel.ForeColor = System.Drawing.Color.Navy
        Me.xcmdCancel.Image = CType(resources.GetObject("xcmdCancel.Image"), System.Drawing.Image)
        Me.xcmdCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.xcmdCancel.Location = New System.Drawing.Point(599, 440)
        Me.xcmdCancel.Name = "xcmdCancel"
        Me.xcmdCancel.Size = New System.Drawing.Size(131, 49)
        Me.xcmdCancel.TabIndex = 18
        Me.xcmdCancel.Text = "Cancel"
        '
        'pnlTransferDataProgress
        '
        Me.pnlTransferDataProgress.Controls.Add(Me.pgbDataProgress)
        Me.pnlTransferDataProgress.Controls.Add(Me.lblDataProgress)
        Me.pnlTransferDataProgress.Location = New System.Drawing.Point(109, 196)
        Me.pnlTransferDataProgress.Name = "pnlTransferDataProgress"
        Me.pnlTransferDataProgress.Size = New System.Drawing.Size(520, 104)
        Me.pnlTransferDataProgress.TabIndex = 19
        Me.pnlTransferDataProgress.Visible = False
        '
        'pgbDataProgress
        '
        Me.pgbDataProgress.Location = New System.Drawing.Point(40, 56)
        Me.pgbDataProgress.Name = "pgbDataProgress"
        Me.pgbDataProgress.Size = New System.Drawing.Size(416, 24)
        Me.pgbDataProgress.TabIndex = 3
        '
        'lblDataProgress
        '
        Me.lblDataProgress.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblDataProgress.ForeColor = System.Drawing.Color.Navy
        Me.lblDataProgress.Location = New System.Drawing.Point(48, 16)
        Me.lblDataProgress.Name = "lblDataProgress"
        Me.lblDataProgress.Size = New System.Drawing.Size(416, 40)
        Me.lblDataProgress.TabIndex = 2
        '
        'frmTransferDataDirectLink
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(756, 504)
        Me.Controls.Add(Me.xcmdCancel)
        Me.Controls.Add(Me.xcmdExportPrevious)
        Me.Controls.Add(Me.xcmdExportNext)
        Me.Controls.Add(Me.xcmdExportData)
        Me.Controls.Add(Me.grbExportSummary)
        Me.Controls.Add(Me.grbSelectRegion)
        Me.Controls.Add(Me.grbSelectExportData)
        Me.Controls.Add(Me.pnlTransferDataProgress)
        Me.Controls.Add(Me.grbExportTimeCriteria)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTransferDataDirectLink"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Transfer Data Direct Link"
        Me.grbSelectRegion.ResumeLayout(False)
        Me.grbSelectExportData.ResumeLayout(False)
        Me.grbExportSummary.ResumeLayout(False)
        Me.grbExportTimeCriteria.ResumeLayout(False)
        Me.pnlTransferDataProgress.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grbSelectExportData As System.Windows.Forms.GroupBox
    Friend WithEvents lvwExportRegion As System.Windows.Forms.ListView
    Friend WithEvents chdSelectRegion As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdRegionName As System.Windows.Forms.ColumnHeader
    Friend WithEvents grbSelectRegion As System.Windows.Forms.GroupBox
    Friend WithEvents lvwExportData As System.Windows.Forms.ListView
    Friend WithEvents chdSelectData As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdDataName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdDataDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents grbExportTimeCriteria As System.Windows.Forms.GroupBox
    Friend WithEvents lvwExportRegionSummary As System.Windows.Forms.ListView
    Friend WithEvents chdExportRegionSummary As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdExportSummaryRegionName As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwExportDataSummary As System.Windows.Forms.ListView
    Friend WithEvents chdExportDataSummary As System.Windows.Forms.ColumnHeader
    Friend WithEvents chdExportDataTypeSummary As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblExportRegionSummary As System.Windows.Forms.Label
    Friend WithEvents lblExportDataSummary As System.Windows.Forms.Label
    Friend WithEvents lblExportTimeSummary As System.Windows.Forms.Label
    Friend WithEvents xcmdExportPrevious As MyXPButton.MyXPButton
    Friend WithEvents xcmdExportNext As MyXPButton.MyXPButton
    Friend WithEvents xcmdExportData As MyXPButton.MyXPButton
    Friend WithEvents xcmdCancel As MyXPButton.MyXPButton
    Friend WithEvents lblExportDataFrom As System.Windows.Forms.Label
    Friend WithEvents lblExportDataTo As System.Windows.Forms.Label
    Friend WithEvents optExportDataSelectDate As System.Windows.Forms.RadioButton
    Friend WithEvents optExportDataAll As System.Windows.Forms.RadioButton
    Friend WithEvents optExportDataFromLastestDate As System.Windows.Forms.RadioButton
    Friend WithEvents pnlTransferDataProgress As System.Windows.Forms.Panel
    Friend WithEvents pgbDataProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDataProgress As System.Windows.Forms.Label
    Friend WithEvents dtpExportDateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpExportDateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents chdShopInRegion As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblSelectExportData As System.Windows.Forms.Label
    Friend WithEvents lblSelectRegion As System.Windows.Forms.Label
    Friend WithEvents cboSelectExportDataGroup As System.Windows.Forms.ComboBox
    Friend WithEvents grbExportSummary As System.Windows.Forms.GroupBox
    Friend WithEvents lblExportTimeCriteria As System.Windows.Forms.Label
    Friend WithEvents lblExportSummary As System.Windows.Forms.Label
    Friend WithEvents chkSelectAllRegion As System.Windows.Forms.CheckBox
    Friend WithEvents xcmdExportSelectedProduct As MyXPButton.MyXPButton
End Class
